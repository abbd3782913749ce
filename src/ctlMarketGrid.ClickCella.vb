' Routes clicks on the market grid by column to actions on the market book: cashout, void, back or
' lay bets at the price held in the cell's Tag, opening or cancelling an order by its id,
' cancelling orders through small icons in column 0, and starting, stopping or adding strategies
' in the strategy column. Each action works on the runner index stored in the clicked row's Tag,
' and nothing happens unless a book is attached and its status is OPEN. Adding a strategy shows a
' context menu built recursively from the strategies folder, with one submenu per subfolder and
' one item per readable .bts file; each item's Tag holds the file path and its click goes to
' MenuStrategie_Clicked. Two handlers for the book's ElaboratoBook and DivieneAperto events refill
' the grid through CompilaGridBook and then update toolbar state such as the total cashout button
' and the cancel button. Exceptions in each handler are passed to LogError and not rethrown.
Partial Public Class ctlMarketGrid
    Inherits System.Windows.Forms.UserControl

    'OFFSET PER COLONNE: SERVIRA' PER AVERE COLONNE CON PIU'ELEMENTI IN SUBCOLUMNS_____________

    '___________________________________________________________________________________

    Const LARGRETTANGOLISCOMM As Integer = 14
    ''' <summary>
    ''' The column tests run in order and only the first match acts. Every branch uses ibtr, the
    ''' runner index taken from the row's Tag, rather than e.RowIndex, so the row position and the
    ''' runner index are kept apart.
    ''' </summary>
    Private Sub grid_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grid.CellMouseClick
        Try

            ' Clicks on a market that is not OPEN are dropped here, so no bet, void or cashout is
            ' sent while it is suspended or closed.
            If m_mercato_book Is Nothing Then Exit Sub
            If m_mercato_book IsNot Nothing AndAlso m_mercato_book.btMarketbook.status <> ModApiBetfair.MarketStatus.OPEN Then Exit Sub

            ' A column header click arrives with RowIndex -1, and the Rows indexer then throws, so
            ' the handler ends in the Catch without acting.
            Dim ibtr As Integer = grid.Rows(e.RowIndex).Tag
            If e.ColumnIndex = COLONNA_CASHOUT Then
                'CASHOUT______________________________________________________
                If m_mercato_book.BTRunner(ibtr).CASHOUTDISPONIBILE IsNot Nothing AndAlso m_mercato_book.BTRunner(ibtr).CASHOUTDISPONIBILE.valoreCashOut <> 0 Then
                    ' Cashout is only offered when the runner has a cashout object whose value is
                    ' non-zero. The cashout price type comes from the options.
                    m_mercato_book.DoCashoutSelezione(Me.ParentForm, modOpzioni.BTOptions.CashOut.TipoQuotaCashout, ibtr, -1, True, False)
                End If
            ElseIf e.ColumnIndex = 1 Then
                'CANCELLA SCOMM__________________________________________________________________
                Dim messerroreVOID As String = ""

                ' Voids the runner's bets. The error text is written into messerroreVOID and is
                ' not read here.
                m_mercato_book.doVoidSelezione(Me.ParentForm, ibtr, False, modOpzioni.BTOptions.CashOut.Cancella_Sc_Void, frmMain.getTipoPersistenzaSel(), messerroreVOID)

            ElseIf e.ColumnIndex >= 2 And e.ColumnIndex <= 2 + m_NRO_Col_PuntaBanca - 1 Then
                'PIAZZA BACK SE IL FLAG AbbinaSelezione E' SU BANCA, SE NO PIAZZA LAY
                If IsNumeric(grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag) Then
                    Dim quota As Decimal = grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag
                    ' TSL_Abbina decides the side. When it is checked, a BACK bet is placed using
                    ' the back stake textbox. When it is unchecked, a LAY bet is placed using the
                    ' lay textbox. The final stake comes from ModificaStakeDaToolBar, given the
                    ' ladder row, side, price and toolbar amount.
                    If TSL_Abbina.Checked Then
                        Dim stake As Decimal = ModificaStakeDaToolBar(m_mercato_book.RigaLadderMax, Side.BACK, quota, ValoreDecDaTXT(frmMain.TSPUNTAText.Text), False)
                        m_mercato_book.MKT_gestisciPiazzaScommessa("", Me.ParentForm, quota, Side.BACK, stake, ibtr, False, frmMain.getTipoPersistenzaSel, False, modOpzioni.BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)
                    Else
                        Dim stake As Decimal = ModificaStakeDaToolBar(m_mercato_book.RigaLadderMax, Side.LAY, quota, ValoreDecDaTXT(frmMain.TSBANCAText.Text), False)
                        m_mercato_book.MKT_gestisciPiazzaScommessa("", Me.ParentForm, quota, Side.LAY, stake, ibtr, False, frmMain.getTipoPersistenzaSel, False, modOpzioni.BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)
                    End If
                End If

            ElseIf e.ColumnIndex >= COLONNA_PRIMABANCA And e.ColumnIndex <= COLONNA_PRIMABANCA + m_NRO_Col_PuntaBanca - 1 Then
                'PIAZZA LAY SE SPREAD TRADING
                If IsNumeric(grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag) Then
                    ' This mirrors the first price block: checked gives LAY and unchecked gives
                    ' BACK. Toggling TSL_Abbina therefore swaps the meaning of both blocks
                    ' together.
                    Dim quota As Decimal = grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag
                    If TSL_Abbina.Checked Then
                        Dim stake As Decimal = ModificaStakeDaToolBar(m_mercato_book.RigaLadderMax, Side.LAY, quota, ValoreDecDaTXT(frmMain.TSBANCAText.Text), False)
                        m_mercato_book.MKT_gestisciPiazzaScommessa("", Me.ParentForm, quota, Side.LAY, stake, ibtr, False, frmMain.getTipoPersistenzaSel, False, modOpzioni.BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)
                    Else
                        Dim stake As Decimal = ModificaStakeDaToolBar(m_mercato_book.RigaLadderMax, Side.BACK, quota, ValoreDecDaTXT(frmMain.TSPUNTAText.Text), False)
                        m_mercato_book.MKT_gestisciPiazzaScommessa("", Me.ParentForm, quota, Side.BACK, stake, ibtr, False, frmMain.getTipoPersistenzaSel, False, modOpzioni.BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)
                    End If
                End If

            ElseIf (m_mostraordini) AndAlso (e.ColumnIndex > COLONNA_CASHOUT AndAlso e.ColumnIndex <= COLONNA_CASHOUT + 5 + 1) Then
                'APRI FINESTRA SCOMESSA:
                If m_mostraordini AndAlso m_mercato_book IsNot Nothing Then
                    ' Order columns run from COLONNA_CASHOUT+1 to COLONNA_CASHOUT+6 while
                    ' m_mostraordini is on; with COLONNA_CASHOUT at 10 that is 11 to 16. The cell
                    ' Value holds an order id, and an empty value means the slot has no order.
                    Dim objID As String = grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

                    If objID <> "" Then
                        ' Ctrl+click opens the modify window. The top-most windows are released
                        ' and the parent form is set as GLOB_TOPMOSTFORM for the duration of the
                        ' call, then the flag is cleared and the top-most state is restored.
                        If (Control.ModifierKeys And Keys.Control) Then
                            UnTopMostAll()
                            GLOB_TOPMOSTFORM = Me.ParentForm
                            m_mercato_book.MKT_gestisciModificaScommessa(objID, modOpzioni.BTOptions.CashOut.TipoQuotaCashout)
                            GLOB_TOPMOSTFORM = Nothing
                            ReTopMostAll(Me.ParentForm)
                        Else
                            ' A plain click cancels just this order, through the same list-based
                            ' cancel that the column 0 icons use.
                            m_mercato_book.CancellaScommesseConID(BTOptions.Trading.BetTag, New List(Of String)({objID}), "", False)
                        End If
                    End If
                End If
            ElseIf e.ColumnIndex = 0 Then
                'CLICK SU COLONNA 0
                If e.Button = MouseButtons.Right Then
                    'grafico
                    ApriGraficoBF(ibtr)
                Else
                    'DETERMINA SE E' STATO CLICCATO SUGLI ICONI DI CANCELLAZIONE SCOMMESSE NON ABBINATE*
                    Dim cellRect As Rectangle = grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)

                    ' The icons sit in a band from Y 2 to 11 inside the cell, and each icon is
                    ' LARGRETTANGOLISCOMM (14) pixels wide. They are placed by offsets from the
                    ' cell's right edge. For example, with a cell width of 200 and XdaDX_ScNA at
                    ' 50, a click at X 150 to 164 hits the unmatched icon. The first range is
                    ' inclusive and the other two are exclusive.
                    Dim altsc As Integer = 11
                    Dim startsc As Integer = 2

                    ' e.X and e.Y are relative to the cell, which is why they are compared with
                    ' the cell width and not with cellRect.X.
                    If BTOptions.TradingGrid.MostraScomm AndAlso (e.Y >= startsc And e.Y <= altsc) Then
                        If (e.X >= cellRect.Width - XdaDX_ScNA And e.X <= cellRect.Width - XdaDX_ScNA + LARGRETTANGOLISCOMM) Then
                            'sono sulle scom. non abbinate
                            If m_mercato_book.BTRunner(ibtr).NroScNonAbbinate > 0 Then
                                Dim listdaCanc As New List(Of String)
                                Dim listOrdini As List(Of BookOrder)
                                ' Simulated orders are kept on the runner. Real orders are read
                                ' from the book's runner list at idB0SuMarketbook, because that
                                ' index is looked up separately from ibtr.
                                If ModoSIMULAZIONE Then
                                    listOrdini = m_mercato_book.BTRunner(ibtr).OrdiniSIMULAZIONE
                                Else
                                    listOrdini = m_mercato_book.btMarketbook.runners(m_mercato_book.BTRunner(ibtr).idB0SuMarketbook).orders
                                End If
                                ' Unmatched means EXECUTABLE with sizeMatched 0. All such ids are
                                ' gathered and cancelled in one call.
                                For Each ord As BookOrder In listOrdini.FindAll(Function(o As BookOrder)
                                                                                    Return (o.status = OrderStatus.EXECUTABLE) And (o.sizeMatched = 0)
                                                                                End Function)
                                    listdaCanc.Add(ord.betId)
                                Next
                                m_mercato_book.CancellaScommesseConID(BTOptions.Trading.BetTag, listdaCanc, "", False)
                            End If

                        ElseIf (e.X > cellRect.Width - XdaDX_ScPA And e.X < cellRect.Width - XdaDX_ScPA + LARGRETTANGOLISCOMM) Then
                            'sono sulle scom. mezz abbinate
                            If m_mercato_book.BTRunner(ibtr).NroScAbbinateParzialmente > 0 Then
                                Dim listdaCanc As New List(Of String)
                                Dim listOrdini As List(Of BookOrder)
                                If ModoSIMULAZIONE Then
                                    listOrdini = m_mercato_book.BTRunner(ibtr).OrdiniSIMULAZIONE
                                Else
                                    listOrdini = m_mercato_book.btMarketbook.runners(m_mercato_book.BTRunner(ibtr).idB0SuMarketbook).orders
                                End If
                                ' Partly matched means EXECUTABLE with some size already matched.
                                ' Their ids are cancelled together in one call.
                                For Each ord As BookOrder In listOrdini.FindAll(Function(o As BookOrder)
                                                                                    Return (o.status = OrderStatus.EXECUTABLE) And (o.sizeMatched > 0)
                                                                                End Function)
                                    listdaCanc.Add(ord.betId)
                                Next
                                m_mercato_book.CancellaScommesseConID(BTOptions.Trading.BetTag, listdaCanc, "", False)
                            End If

                        ElseIf (e.X > cellRect.Width - XdaDX_ScTA And e.X < cellRect.Width - XdaDX_ScTA + LARGRETTANGOLISCOMM) Then
                            'sono sulle scom. totalm abbinate
                            If Not ModoSIMULAZIONE AndAlso m_mercato_book.BTRunner(ibtr).NroScAbbinateTotalmente > 0 Then
                                ' The fully matched icon only opens the orders window, and only
                                ' outside simulation mode.
                                ApriFinestraOrdini(True)
                            End If
                        End If
                    End If
                End If
            ElseIf e.ColumnIndex = COLONNA_STRAT Then
                ' m_AS_SlotOccupatoMouse and m_AS_SlotVuotoMouse are used as 1-based slot numbers,
                ' with 0 meaning no slot, hence the -1 when indexing EsecutoriStrategia.
                If e.Button = MouseButtons.Right Then
                    ' A right-click works in two steps. The first click on a running strategy
                    ' stops it by setting StatoStrategia to False, and a later right-click on the
                    ' stopped strategy clears the slot.
                    If m_AS_SlotOccupatoMouse > 0 Then
                        If m_mercato_book.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)(False) IsNot Nothing Then
                            If m_mercato_book.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1).StatoStrategia Then
                                m_mercato_book.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1).StatoStrategia = False
                            Else
                                m_mercato_book.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)(False) = Nothing
                            End If
                        End If
                    End If
                Else

                    ' A left-click on an occupied slot restarts it if it is stopped. An occupied
                    ' slot is tested before an empty one.
                    If m_AS_SlotOccupatoMouse > 0 Then
                        'se c'è gia' una strategia
                        If m_mercato_book.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)(False) IsNot Nothing Then
                            If Not m_mercato_book.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1).StatoStrategia Then
                                m_mercato_book.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1).StatoStrategia = True
                            End If
                        End If
                    ElseIf m_AS_SlotVuotoMouse > 0 Then 'se non ce n'e' gia' una
                        ' For an empty slot, ibtr is recorded so the menu click knows the runner.
                        ' The menu opens at the click point, converted from cell coordinates to
                        ' grid coordinates: a cell at X 300 with a click at X 12 gives X 312.
                        If m_mercato_book.EsecutoriStrategia(m_AS_SlotVuotoMouse - 1)(False) Is Nothing Then
                            ' permette di aggiungere a una cella se è vuota e se è stato toccato un bottone vuoto

                            Dim cellRect As Rectangle = grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
                            ibtr_cliccato_Strategia = ibtr
                            MostraMenuStrategie(m_AS_SlotVuotoMouse, New Point(cellRect.X + e.Location.X, cellRect.Y + e.Location.Y))
                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            ' Failures are logged only, so a failed click leaves the grid unchanged with no
            ' message shown.
            LogError(ex)
        End Try
    End Sub

#Region "Menu Strategie a parte stoplimit e zerslot"
    ''' <summary>
    ''' The menu is rebuilt from disk on every call, so files added since the last call appear. Its
    ''' Tag stores the 1-based slot number for the click handler. If the folder is missing, only a
    ''' warning box is shown and no menu opens.
    ''' </summary>
    Private Sub MostraMenuStrategie(ByVal indiceesecutore As Integer, ByRef punto As Point)
        Try
            MenuStrategie.Items.Clear()
            MenuStrategie.Renderer = New clBTRender()


            ' The path is built by plain concatenation, so the separator must come from one of the
            ' two parts.
            Dim cartella_MieStrategie As String = GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME
            'Cartella STRATEGIE 
            'scansione di tutti i files *.bts

            If Not System.IO.Directory.Exists(cartella_MieStrategie) Then
                ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Else
                CreaMenuCartellaStrategie(cartella_MieStrategie, Me.MenuStrategie.Items)
                MenuStrategie.Tag = indiceesecutore
                MenuStrategie.Show(Me.grid, punto)
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the menu recursively: subfolders first, each as a submenu filled by a nested call,
    ''' then the strategy files of this folder. An exception stops filling the current level, and
    ''' items already added stay in place.
    ''' </summary>
    Private Sub CreaMenuCartellaStrategie(ByVal cartella As String, ByRef dditems As ToolStripItemCollection)

        Try
            Dim dizfile As New Dictionary(Of String, String)
            For Each cartella_i As String In System.IO.Directory.GetDirectories(cartella)
                Dim Item_cartella As ToolStripMenuItem = dditems.Add(IO.Path.GetFileName(cartella_i))
                Item_cartella.Image = My.Resources.RisorseBT._16_folder
                Item_cartella.ForeColor = modOpzioni.temaSelezionato.menuItemFG
                Item_cartella.BackColor = modOpzioni.temaSelezionato.menuItemBG
                Item_cartella.ImageScaling = ToolStripItemImageScaling.None
                CreaMenuCartellaStrategie(cartella_i, Item_cartella.DropDownItems)
            Next
            For Each filedastrat As String In (From s In System.IO.Directory.GetFiles(cartella, "*.bts") Order By s).ToList
                Dim ts As modStrategie.clStrategia = modStrategie.LeggiStrategiaDaFile(filedastrat)

                ' A file is skipped if it can't be read (Nothing), is password-locked, or is
                ' marked to be hidden from the menu.
                If ts IsNot Nothing AndAlso ts.PWprotected(False) <> modStrategie.STRTG_protectionStatus.Locked AndAlso Not ts.NascondiDaMenuApplicazione Then
                    ' A trailing comma marks strategies that must be started from a selection. The
                    ' mark travels in the dictionary key and is stripped when the item is built.
                    If ts.StrategiaRichiedeStartDaSelezione Then filedastrat = filedastrat & ","
                    ' The key is the file path, so two files that share a strategy name still give
                    ' two items.
                    dizfile.Add(filedastrat, ts.nome)
                End If

            Next

            ' Items are ordered by strategy name, not by file name.
            For Each kvp As KeyValuePair(Of String, String) In dizfile.OrderBy(Function(d) d.Value)

                Dim it As ToolStripItem = dditems.Add(kvp.Value)

                Dim daselezione As Boolean = False
                Dim keyfile As String = kvp.Key
                If keyfile.EndsWith(",") Then
                    daselezione = True
                    keyfile = keyfile.TrimEnd(","c)
                End If

                it.Tag = keyfile
                Dim im As Image

                ' The path is lowercased before comparison, so it only matches when the entries in
                ' GLOB_strategieImmediate(1..5) are stored in lowercase. Any other file gets the
                ' generic automation icon.
                If keyfile.ToLower = modStrategie.GLOB_strategieImmediate(1) Then
                    im = My.Resources.RisorseBT._16_strat1
                ElseIf keyfile.ToLower = modStrategie.GLOB_strategieImmediate(2) Then
                    im = My.Resources.RisorseBT._16_strat2
                ElseIf keyfile.ToLower = modStrategie.GLOB_strategieImmediate(3) Then
                    im = My.Resources.RisorseBT._16_strat3
                ElseIf keyfile.ToLower = modStrategie.GLOB_strategieImmediate(4) Then
                    im = My.Resources.RisorseBT._16_strat4
                ElseIf keyfile.ToLower = modStrategie.GLOB_strategieImmediate(5) Then
                    im = My.Resources.RisorseBT._16_strat5
                Else
                    im = My.Resources.RisorseBT._16_automaz
                End If

                If daselezione Then

                    ' Marks selection-started strategies with a white "S" on a 10×10 coral square
                    ' drawn at 6,6 on the icon.
                    Dim g As Graphics = Graphics.FromImage(im)
                    Dim r As New Rectangle()
                    r.X = 6
                    r.Y = 6
                    r.Width = 10
                    r.Height = 10

                    g.FillRectangle(Brushes.LightCoral, r)
                    g.DrawRectangle(Pens.DarkRed, r)
                    g.DrawString("S", Me.m_font8Bold, Brushes.White, r, New StringFormat With {
                                                                                        .Alignment = StringAlignment.Center,
                                                                                        .LineAlignment = StringAlignment.Center})

                End If

                it.Image = im
                it.ImageScaling = ToolStripItemImageScaling.None
                it.ForeColor = modOpzioni.temaSelezionato.menuItemFG
                it.BackColor = modOpzioni.temaSelezionato.menuItemBG

                ' Every strategy item shares one click handler, which tells them apart by the file
                ' path in the Tag.
                AddHandler it.Click, AddressOf Me.MenuStrategie_Clicked


            Next

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex)
        End Try

    End Sub

#End Region

#Region "Sottoscrizione CLIENT"

    ''' <summary>
    ''' Runs after each processing of the book: the grid is refilled first, then the toolbar is
    ''' brought in line with the new state.
    ''' </summary>
    Private Sub m_mercato_book_ElaboratoBook(ByRef sender As Object) Handles m_mercato_book.ElaboratoBook
        Try

            If m_mercato_book IsNot Nothing Then

                TSL_InPlay.Visible = m_mercato_book.btMarketbook.status <> ModApiBetfair.MarketStatus.CLOSED

                CompilaGridBook()

                If m_mercato_book.btMarketbook.status = ModApiBetfair.MarketStatus.OPEN Then
                    ' The total cashout is excluded when the book percentage check is on and the
                    ' lay book is at or below MinPercBookB or the back book is at or above
                    ' MaxPercBookP. The options are percentages and the book values are fractions;
                    ' for example, MinPercBookB 95 excludes a lay book of 0.95 or less. It is also
                    ' excluded while any bet is still in progress.
                    Dim escludesuPercento_cashout As Boolean = (BTOptions.CashOut.ControllaPercBook AndAlso
                                                                ((m_mercato_book.MKT_PercentualeBanca <= (BTOptions.CashOut.MinPercBookB / 100)) Or
                                                                 (m_mercato_book.MKT_PercentualePunta >= (BTOptions.CashOut.MaxPercBookP / 100)))) Or
                                                                   (m_mercato_book.ListaIBTRScommesseInCorso.Count > 0)

                    If (Not m_mercato_book.MKT_cashoutTOT_disponibile) Or escludesuPercento_cashout Then
                        If TS_BTN_Cashout.Visible Then
                            TS_BTN_Cashout.Visible = False
                        End If
                    Else

                        ' Text and colour are only rewritten when the total differs from
                        ' m_lastBtnCashOutAmount, the cached last shown value. With PLNETTO set, a
                        ' positive amount is shown multiplied by the commission multiplier, while
                        ' zero or negative amounts are shown as is.
                        If m_lastBtnCashOutAmount <> m_mercato_book.MKT_cashoutTOT Then
                            If (m_mercato_book.MKT_cashoutTOT > 0) Then
                                If BTOptions.Generale.PLNETTO Then
                                    TS_BTN_Cashout.Text = (m_mercato_book.MKT_cashoutTOT * m_mercato_book.MoltiplicatoreCommissioni).ToString("C2", modMain.BTNUMBERFORMAT)
                                Else
                                    TS_BTN_Cashout.Text = m_mercato_book.MKT_cashoutTOT.ToString("C2", modMain.BTNUMBERFORMAT)
                                End If
                            ElseIf (m_mercato_book.MKT_cashoutTOT <= 0) Then
                                TS_BTN_Cashout.Text = m_mercato_book.MKT_cashoutTOT.ToString("C2", modMain.BTNUMBERFORMAT)
                            End If
                            TS_BTN_Cashout.ForeColor = modMain.getColorFromDecimal(m_mercato_book.MKT_cashoutTOT, True)
                            m_lastBtnCashOutAmount = m_mercato_book.MKT_cashoutTOT
                        End If

                        ' The background is set only when the button changes from hidden to shown.
                        ' It is highlighted when automatic total cashout is on, using a different
                        ' colour for the dark theme, and otherwise takes the theme's button
                        ' colour.
                        If m_mercato_book.MKT_cashoutTOT_disponibile And m_mercato_book.ListaIBTRScommesseInCorso.Count = 0 Then
                            If Not TS_BTN_Cashout.Visible Then
                                TS_BTN_Cashout.Visible = True
                                If m_mercato_book.cashoutAutoTOT_ON Then
                                    If GLOB_ISTEMASCURO Then
                                        TS_BTN_Cashout.BackColor = Color.DarkBlue
                                    Else
                                        TS_BTN_Cashout.BackColor = Color.LightYellow
                                    End If
                                Else
                                    TS_BTN_Cashout.BackColor = modOpzioni.temaSelezionato.buttonBG
                                End If
                            End If
                        End If
                    End If


                End If

                If m_mercato_book.btMarketbook.status <> ModApiBetfair.MarketStatus.OPEN Then
                    TSB_CancellaSc.Enabled = False
                Else
                    ' Enabled while the market is OPEN and the counts on BTRunner(0) show
                    ' unmatched or partly matched bets, or while any stop loss is in the list.
                    TSB_CancellaSc.Enabled = (m_mercato_book.BTRunner(0).NroScNonAbbinate > 0) Or (m_mercato_book.BTRunner(0).NroScAbbinateParzialmente > 0) Or (m_mercato_book.mkt_stopLosses.Count > 0)
                End If

            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When the market opens, the dutching and multiple-bet buttons are enabled, the grid is
    ''' refilled, and the in-play label is shown unless the market is CLOSED.
    ''' </summary>
    Private Sub m_mercato_book_DivieneAperto(ByRef sender As Object, ByVal dastatoprecedente As Boolean) Handles m_mercato_book.DivieneAperto
        If m_mercato_book IsNot Nothing AndAlso m_mercato_book.idMercato = m_mercato_book.idMercato Then
            'abilita tsdutching:
            TSB_Dutching.Enabled = True
            TSB_ScommMulti.Enabled = True

            CompilaGridBook()
            TSL_InPlay.Visible = m_mercato_book.btMarketbook.status <> ModApiBetfair.MarketStatus.CLOSED
        End If
    End Sub

#End Region


End Class
