' Handles the market monitor's clickable cells and status totals. A click on the global cashout
' column runs a total cashout. A click on one of the five selection columns opens a runner
' drop-down over that cell. A click on the strategy column opens the strategy log or switches the
' strategy on or off for the current strategy slot. A runner picked in the drop-down goes to the
' market's strategy executor, and EventoCambiatoRunnersSpecificiStrategia writes the chosen
' runner's name back into the row. CalcoloPLChiusiECashout totals the min/max, closed and cashout
' P&L of the monitored markets into the status strip. Throughout, sub-item 3's Tag holds the
' market ID and a column constant of -1 means the column is absent.
Imports Betfair.ESAClient.Protocol
Imports System.Math
Imports Betfair.ESAClient
Imports System.ComponentModel
Imports Betfair.ESASwagger.Model
Imports Betfair.ESASwagger.Client
Imports System.Threading
Imports ScottPlot.Plottable
Imports SyriRen.DBManager
Imports System.IO
Imports System.IO.Compression

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True by CreaCmbSelezioni while it clears and refills cmbSelezioni, so that
    ''' cmbSelezioni_SelectedIndexChanged ignores the index changes caused by the refill and does
    ''' not reassign a runner.
    ''' </summary>
    Private m_cmbSelezioniInattiva As Boolean

    Private Sub lvmonitor_MouseUp(sender As Object, e As MouseEventArgs) Handles lvmonitor.MouseUp
        Try
            ' HitTest maps the click point to a row and cell; a click outside any cell gives no
            ' SubItem and the handler exits.
            Dim Item As ListViewHitTestInfo = lvmonitor.HitTest(e.X, e.Y)
            If Item.SubItem Is Nothing Then Exit Sub
            Dim rectofsubitem As Rectangle
            Dim IDMercatoCliccato As String
            ' Each branch below compares the clicked sub-item by reference with the sub-item at a
            ' configured column index; the "> -1" test short-circuits, so an absent column is
            ' never indexed.
            If Item.Item.Index > -1 Then
                'Se sono sulla colonna del cashout globale...
                If COLONNACASHOUT > -1 AndAlso Item.SubItem Is Item.Item.SubItems(COLONNACASHOUT) Then
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        ' An empty cashout cell means no value is shown, so the click does
                        ' nothing.
                        If Item.SubItem.Text.Length > 0 Then
                            ' The market is looked up from the ID kept in sub-item 3's Tag, and
                            ' the cashout runs only if the market is found and reports a total
                            ' cashout as available.
                            Dim btmkt As clsBTMercato = getBTMercatobyID(Item.Item.SubItems(3).Tag)
                            If btmkt IsNot Nothing Then
                                If btmkt.MKT_cashoutTOT_disponibile Then
                                    'chiedo conferma del cashout totale
                                    If BTOptions.Trading.CONFERMA_SCOMMESSA Then
                                        btmkt.DoCashoutTotale(BTOptions.CashOut.TipoQuotaCashout, Me)
                                    Else
                                        btmkt.DoCashoutTotaleSilent("", Nothing, "", "", BTOptions.CashOut.TipoQuotaCashout, BTOptions.CashOut.Cancella_Sc_Cash_Out, "", "", 1)
                                    End If
                                End If
                            End If    'eseguo il cashout
                        End If
                    End If
                ElseIf COLONNASEL1 > -1 AndAlso Item.SubItem Is Item.Item.SubItems(COLONNASEL1) Then
                    ' Each selection column passes its 1-based position (1 to 5) so the drop-down
                    ' knows which strategy runner it edits; the cell bounds place the drop-down
                    ' over the cell, and the cell text preselects the matching runner.
                    IDMercatoCliccato = Item.Item.SubItems(3).Tag
                    rectofsubitem = Item.SubItem.Bounds
                    CreaCmbSelezioni(1, IDMercatoCliccato, rectofsubitem, Item.SubItem.Text)
                ElseIf COLONNASEL2 > -1 AndAlso Item.SubItem Is Item.Item.SubItems(COLONNASEL2) Then
                    IDMercatoCliccato = Item.Item.SubItems(3).Tag
                    rectofsubitem = Item.SubItem.Bounds
                    CreaCmbSelezioni(2, IDMercatoCliccato, rectofsubitem, Item.SubItem.Text)
                ElseIf COLONNASEL3 > -1 AndAlso Item.SubItem Is Item.Item.SubItems(COLONNASEL3) Then
                    IDMercatoCliccato = Item.Item.SubItems(3).Tag
                    rectofsubitem = Item.SubItem.Bounds
                    CreaCmbSelezioni(3, IDMercatoCliccato, rectofsubitem, Item.SubItem.Text)
                ElseIf COLONNASEL4 > -1 AndAlso Item.SubItem Is Item.Item.SubItems(COLONNASEL4) Then
                    IDMercatoCliccato = Item.Item.SubItems(3).Tag
                    rectofsubitem = Item.SubItem.Bounds
                    CreaCmbSelezioni(4, IDMercatoCliccato, rectofsubitem, Item.SubItem.Text)
                ElseIf COLONNASEL5 > -1 AndAlso Item.SubItem Is Item.Item.SubItems(COLONNASEL5) Then
                    IDMercatoCliccato = Item.Item.SubItems(3).Tag
                    rectofsubitem = Item.SubItem.Bounds
                    CreaCmbSelezioni(5, IDMercatoCliccato, rectofsubitem, Item.SubItem.Text)
                ElseIf COLONNASTRAT > -1 AndAlso Item.SubItem Is Item.Item.SubItems(COLONNASTRAT) Then
                    ' The strategy column reacts only when it shows text and the market is found.
                    If Item.SubItem.Text.Length > 0 Then
                        Dim btmkt As clsBTMercato = getBTMercatobyID(Item.Item.SubItems(3).Tag)
                        If btmkt Is Nothing Then Exit Sub
                        If e.Button = Windows.Forms.MouseButtons.Left Then
                            'apro il log strategia
                            Dim nuovoformlog As Boolean = False
                            'prima vediamo se il form log strategia è già aperto
                            For Each frmlog As frmLogStrategia In Application.OpenForms.OfType(Of frmLogStrategia)()
                                If frmlog.idmercato = btmkt.idMercato AndAlso frmlog.IDESECUTORE1to5 = Me.m_currentStrategySlot Then
                                    frmlog.Show()
                                    frmlog.Activate()
                                    frmlog.WindowState = FormWindowState.Normal
                                    frmlog.BringToFront()
                                    nuovoformlog = True
                                    Exit For
                                End If
                            Next
                            If nuovoformlog = False Then
                                Dim frmnuovolog As New frmLogStrategia
                                frmnuovolog.SetdatiMercato(btmkt, Me.m_currentStrategySlot)
                                ' The new log window is kept above other windows; under the dark
                                ' theme its list is also forced to redraw below the header.
                                frmnuovolog.TopMost = True
                                frmnuovolog.Show()
                                If GLOB_ISTEMASCURO Then
                                    Call forzaRidisegnoOltreHeader(frmnuovolog.ListView1)

                                End If
                            End If
                        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then    'toggle status strategia = ON < né ATTIVA NE DISATTIVATA
                            ' Middle button toggles: a running strategy is set False; otherwise it
                            ' is started.
                            If btmkt.EsecutoriStrategia(Me.m_currentStrategySlot - 1).StatoStrategia Then
                                btmkt.EsecutoriStrategia(Me.m_currentStrategySlot - 1).StatoStrategia = False
                            Else
                                btmkt.EsecutoriStrategia(Me.m_currentStrategySlot - 1).StatoStrategia = True
                            End If
                        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then  ' strategia in standby
                            ' This only starts the strategy, and does nothing when the state is
                            ' already True.
                            If btmkt.EsecutoriStrategia(Me.m_currentStrategySlot - 1).StatoStrategia = False Then
                                btmkt.EsecutoriStrategia(Me.m_currentStrategySlot - 1).StatoStrategia = True
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds and shows the drop-down only when the executor of the current slot has a strategy.
    ''' Index 0 is an empty entry and runners 1..numero_runners follow in order, so a drop-down
    ''' index equals the 1-based BTRunner index. For example, with 3 runners and cell text equal to
    ''' runner 2's name, SelectedIndex becomes 2. If no name matches, idx stays 0 and the empty
    ''' entry is selected.
    ''' </summary>
    Private Sub CreaCmbSelezioni(id1to5 As Integer, idmercato As String, ByRef bounds As Rectangle, testosubitem As String)
        Try
            'metto focus e visibile la combobox
            Dim btmc As clsBTMercato = getBTMercatobyID(idmercato)
            If btmc.EsecutoriStrategia(Me.m_currentStrategySlot - 1).Strategia(False) IsNot Nothing Then
                Dim idx As Integer
                ' BeginUpdate/EndUpdate suspend repainting while the items are replaced.
                cmbSelezioni.BeginUpdate()
                cmbSelezioni.Hide()
                ' The flag is raised before Items.Clear and the SelectedIndex assignment, which
                ' both fire SelectedIndexChanged, and it is lowered only after the drop-down is
                ' shown again.
                Me.m_cmbSelezioniInattiva = True
                cmbSelezioni.Items.Clear()
                cmbSelezioni.Items.Add("")
                For I = 1 To btmc.numero_runners
                    Dim selname As String = btmc.BTRunner(I).selectionNameWH
                    If testosubitem = selname Then idx = I
                    cmbSelezioni.Items.Add(selname)
                Next
                cmbSelezioni.SelectedIndex = idx
                ' The Tag stores "<selection position>,<market ID>"; the change handler splits it
                ' back into these two parts.
                cmbSelezioni.Tag = id1to5.ToString & "," & idmercato
                cmbSelezioni.Bounds = bounds

                cmbSelezioni.Show()
                cmbSelezioni.BringToFront()
                m_cmbSelezioniInattiva = False
                cmbSelezioni.EndUpdate()
                ' Focus lets the user choose a runner straight away.
                cmbSelezioni.Focus()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Shows or collapses the second panel to match the toggle button's checked state. When the
    ''' panel is shown and exactly one row is selected, it loads that market into the grid with
    ''' orders shown and the delete button hidden. With no rows or several rows selected, the grid
    ''' keeps whatever market it already had.
    ''' </summary>
    Private Sub TSB_Book_Click(sender As Object, e As EventArgs) Handles TSB_Book.Click
        Try
            SplitContainer1.Panel2Collapsed = Not TSB_Book.Checked
            If Me.lvmonitor.SelectedItems.Count = 1 Then
                If SplitContainer1.Panel2Collapsed = False Then
                    Dim btmkt As clsBTMercato = getBTMercatobyID(Me.lvmonitor.SelectedItems(0).SubItems(3).Tag)
                    If btmkt IsNot Nothing Then
                        CtlMarketGrid1.setMarket(btmkt)

                        CtlMarketGrid1.MostraOrdini = True
                        CtlMarketGrid1.TSB_Elimina.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the menu each time it opens, from the strategies folder's current contents. If the
    ''' folder is missing it shows a warning, and the menu stays empty because it was cleared first.
    ''' </summary>
    Private Sub MenuStrategie_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles MenuStrategie.Opening
        Try
            Me.MenuStrategie.Items.Clear()
            If IO.Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then
                CreaMenuCartellaStrategie(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, Me.MenuStrategie.Items)
            Else
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Splits the monitored markets into closed ones (non-zero MKT_Chiuso_PL_Lordo) and open ones.
    ''' Closed results are summed for the closed-markets label. Open markets add to the min/max
    ''' P&amp;L totals and, when eligible, to the global cashout. Positive amounts are multiplied by
    ''' MoltiplicatoreCommissioni in the adjusted totals and losses are left unchanged. For example,
    ''' MKT_MaxPL 10 with a multiplier of 0.95 adds 9.50 to maxPL_totale_lordo, while -4 adds -4.
    ''' </summary>
    Private Sub CalcoloPLChiusiECashout()
        Try
            Dim minPL As Decimal
            Dim minPL2, maxPL_totale_netto, maxPL_totale_lordo As Decimal
            Dim valcashouttot As Decimal
            Dim totmkt_chiusi As Integer
            Dim totpl_mkt_chiusi As Decimal
            Dim val As Decimal
            Dim hasmktswithcashoutdisp As Boolean = False
            maxPL_totale_netto = 0
            minPL = 0 : minPL2 = 0 : maxPL_totale_lordo = 0
            valcashouttot = 0
            totmkt_chiusi = 0
            totpl_mkt_chiusi = 0
            ' With an empty list the min/max labels are cleared. The closed-markets label and the
            ' cashout button are still updated below, with zero totals and the cashout controls
            ' hidden.
            If Me.lvmonitor.Items.Count > 0 Then
                For Each mkt In BTListaMercati.FindAll(Function(m As clsBTMercato) m.monitor)
                    ' A closed market whose P&L is exactly 0 is not told apart from an open one
                    ' and goes to the open branch.
                    If mkt.MKT_Chiuso_PL_Lordo <> 0 Then
                        totmkt_chiusi += 1
                        ' The multiplier is applied only to closed-market profits and only when
                        ' the PLNETTO option is on.
                        If mkt.MKT_Chiuso_PL_Lordo > 0 And BTOptions.Generale.PLNETTO Then
                            totpl_mkt_chiusi += mkt.MKT_Chiuso_PL_Lordo * mkt.MoltiplicatoreCommissioni
                        Else
                            totpl_mkt_chiusi += mkt.MKT_Chiuso_PL_Lordo
                        End If
                    Else
                        ' Each market's value is rounded to 2 decimals before it is added, so the
                        ' totals are sums of rounded figures. minPL and maxPL_totale_netto hold
                        ' the raw values; minPL2 and maxPL_totale_lordo hold the
                        ' multiplier-adjusted ones.
                        minPL += Round(mkt.MKT_MinPL, 2)
                        minPL2 += Round(mkt.MKT_MinPL * IIf(mkt.MKT_MinPL > 0, mkt.MoltiplicatoreCommissioni, 1), 2)
                        maxPL_totale_netto += Round(mkt.MKT_MaxPL, 2)
                        maxPL_totale_lordo += Round(mkt.MKT_MaxPL * IIf(mkt.MKT_MaxPL > 0, mkt.MoltiplicatoreCommissioni, 1), 2)
                        ' Cashout counts only for markets with a market book that is not SUSPENDED
                        ' and that report a total cashout as available. For example, a cashout of
                        ' 20 with multiplier 0.95 adds 19.00, while -5 adds -5.00.
                        If mkt.btMarketbook IsNot Nothing Then
                            If mkt.btMarketbook.status <> Betfair.ESAClient.Protocol.MarketStatus.SUSPENDED Then
                                If mkt.MKT_cashoutTOT_disponibile Then
                                    If mkt.MKT_cashoutTOT > 0 Then val = Round(mkt.MKT_cashoutTOT * mkt.MoltiplicatoreCommissioni, 2) Else val = Round(mkt.MKT_cashoutTOT, 2)
                                    valcashouttot += val
                                    hasmktswithcashoutdisp = True
                                End If
                            End If
                        End If
                    End If
                Next
                ' With PLNETTO on, the labels show the multiplier-adjusted totals
                ' (maxPL_totale_lordo, minPL2); otherwise they show the raw ones.
                If BTOptions.Generale.PLNETTO Then
                    Me.TSL_MaxPL.Text = My.Resources.RisorseBT.Max_PL & " (Tot): " & maxPL_totale_lordo.ToString("C2", BTNUMBERFORMAT)
                    Me.TSL_MinPL.Text = My.Resources.RisorseBT.Min_PL & " (Tot): " & minPL2.ToString("C2", BTNUMBERFORMAT)
                    Me.TSL_MaxPL.ForeColor = getColorFromDecimal(maxPL_totale_lordo, False)
                    Me.TSL_MinPL.ForeColor = getColorFromDecimal(minPL2, False)
                Else
                    Me.TSL_MaxPL.Text = My.Resources.RisorseBT.Max_PL & " (Tot): " & maxPL_totale_netto.ToString("C2", BTNUMBERFORMAT)
                    Me.TSL_MinPL.Text = My.Resources.RisorseBT.Min_PL & " (Tot): " & minPL.ToString("C2", BTNUMBERFORMAT)
                    Me.TSL_MaxPL.ForeColor = getColorFromDecimal(maxPL_totale_netto, False)
                    Me.TSL_MinPL.ForeColor = getColorFromDecimal(minPL, False)
                End If
            Else
                Me.TSL_MinPL.Text = ""
                Me.TSL_MaxPL.Text = ""
            End If

            Me.TSS_lblMercatiChiusi.Text = String.Format(My.Resources.RisorseBT.Monitor_Mercati_Chiusi, totpl_mkt_chiusi.ToString("C2", BTNUMBERFORMAT))
            ' The total is stored in TotaleCashoutGlobale and shown on the toolbar button,
            ' coloured by getColorFromDecimal from its value.
            Me.TotaleCashoutGlobale = valcashouttot
            Me.TSB_Cashout_Globale.Text = TotaleCashoutGlobale.ToString("C2", BTNUMBERFORMAT)
            Me.TSB_Cashout_Globale.ForeColor = getColorFromDecimal(TotaleCashoutGlobale, False)
            ' The cashout button and its label are visible only if at least one market added to
            ' the cashout total.
            Me.TSB_Cashout_Globale.Visible = hasmktswithcashoutdisp
            Me.TSL_Cashout.Visible = hasmktswithcashoutdisp
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Applies the runner picked in the drop-down. Changes made while CreaCmbSelezioni is refilling
    ''' the list are ignored. The Tag gives the selection position and the market ID. SelectedIndex
    ''' is the 1-based runner index, and 0 means the empty entry was picked. The choice goes to the
    ''' executor of the current strategy slot, whose change event updates the row. The drop-down is
    ''' hidden afterwards, even when the market is not found.
    ''' </summary>
    Private Sub cmbSelezioni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSelezioni.SelectedIndexChanged
        Try
            If m_cmbSelezioniInattiva Then Exit Sub
            ' The sender is accessed late-bound; a Tag without a comma leaves the drop-down
            ' untouched.
            If sender.tag IsNot Nothing AndAlso sender.tag.contains(",") Then
                Dim res As String() = sender.tag.Split(",")
                Dim esecutore1to5 As Integer = BTCint(res(0))
                Dim idmercato As String = res(1)
                Dim nuovoiBTR As Integer = cmbSelezioni.SelectedIndex
                Dim btmkt As clsBTMercato = getBTMercatobyID(idmercato)
                If btmkt IsNot Nothing Then
                    btmkt.EsecutoriStrategia(Me.m_currentStrategySlot - 1).cambiaRunnerSpecificoStrategia(esecutore1to5, nuovoiBTR)
                End If
                cmbSelezioni.Hide()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the newly chosen runner's name into the selection cell given by indice1a5sel (1 to
    ''' 5), or clears the cell when nuovoiBTR is 0, which matches the drop-down's empty entry.
    ''' Absent columns (-1) are skipped, and a position outside 1..5 changes nothing.
    ''' </summary>
    Private Sub EventoCambiatoRunnersSpecificiStrategia(ByRef sender As Object, ByRef esecutore As Object, indice1a5sel As Integer, nuovoiBTR As Integer)
        Try
            Dim btmkt As clsBTMercato = DirectCast(sender, clsBTMercato)
            'Trovo l'indice della riga
            Dim ITEMSELEZIONATO As ListViewItem
            ' While a deletion is in progress or the row indices are not updated,
            ' btmkt.indiceMonitor may not point at the right row, so the row is found by its tag;
            ' otherwise the stored index is used directly.
            If Me.m_eliminazioneincorso Or m_indiciaggiornati = False Then
                ITEMSELEZIONATO = GetLVItembyTag(Me.lvmonitor, btmkt.idMercato)
            Else
                ITEMSELEZIONATO = Me.lvmonitor.Items(btmkt.indiceMonitor)
            End If
            Select Case indice1a5sel
                Case 1
                    'COLONNASEL1
                    If COLONNASEL1 > -1 Then
                        If nuovoiBTR = 0 Then
                            ITEMSELEZIONATO.SubItems(COLONNASEL1).Text = ""
                        Else
                            ITEMSELEZIONATO.SubItems(COLONNASEL1).Text = btmkt.BTRunner(nuovoiBTR).selectionNameWH
                        End If
                    End If
                Case 2
                    If COLONNASEL2 > -1 Then
                        If nuovoiBTR = 0 Then
                            ITEMSELEZIONATO.SubItems(COLONNASEL2).Text = ""
                        Else
                            ITEMSELEZIONATO.SubItems(COLONNASEL2).Text = btmkt.BTRunner(nuovoiBTR).selectionNameWH
                        End If
                    End If
                Case 3
                    'COLONNASEL3
                    If COLONNASEL3 > -1 Then
                        If nuovoiBTR = 0 Then
                            ITEMSELEZIONATO.SubItems(COLONNASEL3).Text = ""
                        Else
                            ITEMSELEZIONATO.SubItems(COLONNASEL3).Text = btmkt.BTRunner(nuovoiBTR).selectionNameWH
                        End If
                    End If
                Case 4
                    'COLONNASEL4
                    If COLONNASEL4 > -1 Then
                        If nuovoiBTR = 0 Then
                            ITEMSELEZIONATO.SubItems(COLONNASEL4).Text = ""
                        Else
                            ITEMSELEZIONATO.SubItems(COLONNASEL4).Text = btmkt.BTRunner(nuovoiBTR).selectionNameWH
                        End If
                    End If
                Case 5
                    'COLONNASEL5 
                    If COLONNASEL5 > -1 Then
                        If nuovoiBTR = 0 Then
                            ITEMSELEZIONATO.SubItems(COLONNASEL5).Text = ""
                        Else
                            ITEMSELEZIONATO.SubItems(COLONNASEL5).Text = btmkt.BTRunner(nuovoiBTR).selectionNameWH
                        End If
                    End If
            End Select
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Only when the form is visible and the dark theme is active, the monitor list is forced to
    ''' redraw below its header after each resize.
    ''' </summary>
    Private Sub frmMonitorMercati_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            If Me.Visible = True Then
                If GLOB_ISTEMASCURO Then
                    Call forzaRidisegnoOltreHeader(Me.lvmonitor)
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

End Class
