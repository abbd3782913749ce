' Handles every mouse click on the market grid by checking which column was hit and, for some
' cells, where inside the cell the pointer landed. The row's Tag holds the runner index used for
' all runner lookups. Clicks on price cells place orders, or cancel and modify resting orders at
' that price. Other columns run the scalper pair, cashout, starting-price orders, charts, hiding a
' runner, bulk cancels and strategy slots. Most trading branches run only while the market book
' status is OPEN, and any exception is logged and shown as a timed message instead of escaping the
' handler.
Imports Betfair.ESAClient
Imports ModApiBetfair
Imports Betfair.ESAClient.DataModels
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Enums
Imports System.ComponentModel

Partial Public Class frmMercato
    Inherits Form

    Private Async Sub griglia_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles griglia.CellMouseClick
        Try
            ' The activity time is refreshed on every click, even on the header row, before any
            ' other check.
            LASTACTIVITYTIME = Now
            ' A row index of -1 is the column header row, so header clicks do nothing beyond the
            ' timestamp.
            If e.RowIndex >= 0 Then
                ' ibtr indexes BTRunner and pettorine directly, but btMarketcatalogue.runners only
                ' as ibtr - 1, so it is one-based against the catalogue list.
                Dim ibtr As Integer = CInt(griglia.Rows(e.RowIndex).Tag)
                ' This rectangle gives the cell's height and width, which the later branches use
                ' to split it into click zones.
                Dim rect As Rectangle = griglia.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)

                ' The chart button opens one of two chart kinds, depending on the m_grid_parteinf2
                ' flag.
                If e.ColumnIndex = GRIGLIACOLPULSANTEGRAF Then
                    If m_grid_parteinf2 Then
                        ApriGraficoBF(CInt(griglia.Rows(e.RowIndex).Tag))
                    Else
                        ApriGraficiCandele(True, Nothing, CInt(griglia.Rows(e.RowIndex).Tag))
                    End If

                ElseIf e.ColumnIndex = GRIGLIACOLONNASCALPER And m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                    ' Both legs take the opposite side's best price: the lay leg starts from the
                    ' best back price and the back leg from the best lay price.
                    Dim quotaL As Decimal = m_btmercato.BTRunner(ibtr).BestAvToBack
                    Dim quotaP As Decimal = m_btmercato.BTRunner(ibtr).BestAvToLay
                    ' A best price of 0 means that side has no price, so both must be at least
                    ' 1.01 before any offset is applied.
                    If quotaL >= 1.01 And quotaP >= 1.01 Then
                        ' Each leg gets its own configured tick offset, and the result is checked
                        ' again because the offset can push it outside 1.01 to 1000.
                        quotaL = getQuotaConOffset(quotaL, BTOptions.TradingGrid.Scalper_Offset_Lay, m_btmercato.RigaLadderMax)
                        quotaP = getQuotaConOffset(quotaP, BTOptions.TradingGrid.Scalper_Offset_Back, m_btmercato.RigaLadderMax)
                        If quotaL >= 1.01 AndAlso quotaL <= 1000D AndAlso quotaP >= 1.01 AndAlso quotaP <= 1000D Then
                            ' Stakes are computed per side from the toolbar's selected stake at
                            ' the final, offset price.
                            Dim stakeP As Decimal = ModificaStakeDaToolBar(m_btmercato.RigaLadderMax, ModApiBetfair.Side.BACK, quotaP, MKT_getGridStakeSelected(ModApiBetfair.Side.BACK), False)
                            Dim stakeL As Decimal = ModificaStakeDaToolBar(m_btmercato.RigaLadderMax, ModApiBetfair.Side.LAY, quotaL, MKT_getGridStakeSelected(ModApiBetfair.Side.LAY), False)
                            ' With confirmation on, both legs go to a single-bet dialog that is
                            ' pre-filled with the computed prices, stakes and the main form's
                            ' persistence. The user can edit them there before anything is placed.
                            If BTOptions.Trading.CONFERMA_SCOMMESSA Then
                                Dim frmScommessa As New frmScommessaSingola()
                                frmScommessa.setModoOrdine(m_btmercato, ibtr, False)
                                ' The caricamento flag stays True while the dialog's controls are
                                ' filled and is cleared just before the dialog is shown.
                                frmScommessa.caricamento = True
                                frmScommessa.lblNomeEvento.Text = m_btmercato.getTitoloMercato(False)
                                frmScommessa.RBPBSubito.Checked = True
                                frmScommessa.GBTipoScommessa.Visible = False
                                frmScommessa.UDStake1.Value = stakeP
                                frmScommessa.UDStake2.Value = stakeL
                                ' Prices are written in the same "#0.##" format as the items in
                                ' the price lists, so SelectedItem can match them.
                                frmScommessa.UDQuota1.SelectedItem = quotaP.ToString("#0.##", BTNUMBERFORMAT)
                                frmScommessa.UDQuota2.SelectedItem = quotaL.ToString("#0.##", BTNUMBERFORMAT)
                                If GLOB_MAINFORM.getTipoPersistenzaSel() = ModApiBetfair.PersistenceType.LAPSE Then
                                    frmScommessa.RBPersistNessuna.Checked = True
                                Else
                                    frmScommessa.RBPersistTieni.Checked = True
                                End If
                                frmScommessa.aggiornaFinestra()
                                frmScommessa.AggiornaPrevisioneScommessa()
                                frmScommessa.BtnInvia.Select()
                                frmScommessa.caricamento = False
                                ' Top-most windows are dropped first so the modal dialog is not
                                ' hidden behind them.
                                UnTopMostAll()
                                frmScommessa.ShowDialog(Me)
                                ' After OK, the prices, stakes and persistence are read back from
                                ' the dialog, so any edits override the computed values.
                                If frmScommessa.DialogResult = DialogResult.OK Then
                                    Dim tipoPersistenza As ModApiBetfair.PersistenceType
                                    quotaP = ValoreDecDaTXT(frmScommessa.UDQuota1.Text)
                                    quotaL = ValoreDecDaTXT(frmScommessa.UDQuota2.Text)
                                    stakeP = frmScommessa.UDStake1.Value
                                    stakeL = frmScommessa.UDStake2.Value
                                    If frmScommessa.RBPersistNessuna.Checked Then
                                        tipoPersistenza = ModApiBetfair.PersistenceType.LAPSE
                                    ElseIf frmScommessa.RBPersistTieni.Checked Then
                                        tipoPersistenza = ModApiBetfair.PersistenceType.PERSIST
                                    ElseIf frmScommessa.rbPersistSP.Checked Then
                                        tipoPersistenza = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE
                                    End If
                                    m_btmercato.MKT_gestisciPiazzaScommessa(My.Resources.RisorseBT.Pagina_griglia, Me, quotaP, ModApiBetfair.Side.BACK, stakeP, ibtr, False, tipoPersistenza, False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, True, False)
                                    m_btmercato.MKT_gestisciPiazzaScommessa(My.Resources.RisorseBT.Pagina_griglia, Me, quotaL, ModApiBetfair.Side.LAY, stakeL, ibtr, False, tipoPersistenza, False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, True, False)
                                End If
                                ' A form shown with ShowDialog is not disposed when it closes, so
                                ' it is disposed explicitly here.
                                frmScommessa.Dispose()
                            Else
                                ' Without confirmation, both legs are placed at once with the
                                ' persistence currently selected on the main form.
                                m_btmercato.MKT_gestisciPiazzaScommessa(My.Resources.RisorseBT.Pagina_griglia, Me, quotaP, ModApiBetfair.Side.BACK, stakeP, ibtr, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, True, False)
                                m_btmercato.MKT_gestisciPiazzaScommessa(My.Resources.RisorseBT.Pagina_griglia, Me, quotaL, ModApiBetfair.Side.LAY, stakeL, ibtr, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, True, False)
                            End If
                        Else
                            ' This message covers prices that the offset moved outside 1.01 to
                            ' 1000.
                            MessaggioErroreTemporizzato(My.Resources.RisorseBT.Quota_Non_Valida, 300, 150, 10000, -1, -1, False)
                        End If
                    Else
                        ' This message covers a missing best price on either side.
                        MessaggioErroreTemporizzato(My.Resources.RisorseBT.Quota_Non_Valida, 300, 150, 10000, -1, -1, False)
                    End If

                ElseIf e.ColumnIndex = GRIGLIACOLCASHOUT And m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                    ' A left click opens the cashout window or cashes out directly. A right click
                    ' sets automatic cashout for the runner.
                    If e.Button = MouseButtons.Left Then
                        Dim frmParent As Form
                        ' When the grid tab is detached, the hosting form is four parents above
                        ' the grid, and it becomes the owner for the cashout windows.
                        If tabGrid_staccata Then
                            frmParent = CType(griglia.Parent.Parent.Parent.Parent, Form)
                        Else
                            frmParent = Me
                        End If
                        ' The detailed cashout window opens only when the pointer is over the
                        ' second cashout area and either FLUSSICASHOUT entry is non-zero.
                        ' Otherwise a direct cashout runs, but only if one is available with a
                        ' positive price.
                        If m_MouseOnCashoutGrid2 AndAlso (m_btmercato.BTRunner(ibtr).FLUSSICASHOUT(1) <> 0 Or m_btmercato.BTRunner(ibtr).FLUSSICASHOUT(2) <> 0) Then
                            ' ToList takes a snapshot first, because closing forms changes
                            ' Application.OpenForms while it is being enumerated. Only one such
                            ' window is kept open.
                            For Each frmAperto As frmCashoutAv In Application.OpenForms.OfType(Of frmCashoutAv)().ToList()
                                frmAperto.Close()
                                frmAperto.Dispose()
                            Next
                            Dim frmCash As New frmCashoutAv()
                            frmCash.setMKT(m_btmercato, ibtr, frmParent)
                            frmCash.StartPosition = FormStartPosition.Manual
                            griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).GetContentBounds(e.RowIndex)
                            ' The window opens at the pointer and is pulled back inside the right
                            ' screen edge. For example, with a right edge of 1920, a width of 400
                            ' and a pointer X of 1700, X becomes 1520.
                            frmCash.Location = Control.MousePosition
                            If frmCash.Location.X + frmCash.Size.Width > Screen.GetBounds(frmParent).Right Then
                                frmCash.Location = New Point(Screen.GetBounds(frmParent).Right - frmCash.Size.Width, frmCash.Location.Y)
                            End If
                            ' The window copies its owner's TopMost so it stays above the owner.
                            frmCash.TopMost = frmParent.TopMost
                            frmCash.Show(frmParent)
                        ElseIf m_btmercato.BTRunner(ibtr).CASHOUTDISPONIBILE IsNot Nothing AndAlso m_btmercato.BTRunner(ibtr).CASHOUTDISPONIBILE.quota > 0 Then
                            m_btmercato.DoCashoutSelezione(frmParent, BTOptions.CashOut.TipoQuotaCashout, ibtr, -1, True, False)
                        End If
                    ElseIf e.Button = MouseButtons.Right Then
                        ' Automatic cashout setup runs between UnTopMostAll and ReTopMostAll(Me),
                        ' so top-most windows are restored afterwards.
                        UnTopMostAll()
                        m_btmercato.SetCashoutAutomaticoSel(ibtr)
                        ReTopMostAll(Me)
                    End If

                ElseIf (e.ColumnIndex > PRIMACOLONNAPUNTA - 1 And e.ColumnIndex <= PRIMACOLONNAPUNTA - 1 + BTOptions.TradingGrid.NUMCOLONNEPUNTA Or e.ColumnIndex > PRIMACOLONNAPUNTA + BTOptions.TradingGrid.NUMCOLONNEPUNTA And e.ColumnIndex <= PRIMACOLONNAPUNTA + BTOptions.TradingGrid.NUMCOLONNEPUNTA + BTOptions.TradingGrid.NUMCOLONNEBANCA) And m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                    ' This branch covers two blocks of price columns: PRIMACOLONNAPUNTA up to
                    ' PRIMACOLONNAPUNTA-1+NUMCOLONNEPUNTA, then the NUMCOLONNEBANCA columns after
                    ' the single column that sits between the blocks. For example, with a start of
                    ' 5 and three columns in each block, columns 5–7 and 9–11 qualify and column 8
                    ' does not. Only ACTIVE runners proceed.
                    If m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(ibtr).idB0SuMarketBook).status = ModApiBetfair.RunnerStatus.ACTIVE Then
                        ' Each price cell's Tag holds the price it shows.
                        Dim quota As Decimal = CDec(griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag)
                        ' The second argument is True only when RigaLadderMax equals 349, and the
                        ' same ladder row is used to read the order maps.
                        Dim riga As Long = getRigaQuota(quota, m_btmercato.RigaLadderMax = 349)
                        Dim importoOrdini, importoPending As Decimal
                        With m_btmercato.BTRunner(ibtr)
                            ' The first block is paired with the L maps and the second block with
                            ' the B maps. These amounts decide whether a click places an order or
                            ' acts on existing ones.
                            If e.ColumnIndex > PRIMACOLONNAPUNTA - 1 And e.ColumnIndex <= PRIMACOLONNAPUNTA - 1 + BTOptions.TradingGrid.NUMCOLONNEPUNTA Then
                                importoOrdini = .Map_OrdiniL(riga)
                                importoPending = .MappaPendingL(riga)
                            Else
                                importoOrdini = .Map_OrdiniB(riga)
                                importoPending = .MappaPendingB(riga)
                            End If
                        End With
                        ' And binds tighter than Or here. A click in the upper two thirds of the
                        ' cell always places an order. A click in the lower third places one only
                        ' when the cell has no orders and no pending orders; otherwise it cancels
                        ' or modifies them.
                        If e.Y < rect.Height * 2 / 3 Or importoOrdini = 0 And importoPending = 0 Then
                            Dim lato As ModApiBetfair.Side
                            ' The side is BACK for an ATB column with rbAbbina checked, or an ATL
                            ' column with rbProponi checked. Every other combination is LAY.
                            If griglia.Columns(e.ColumnIndex).Tag = "ATB" And rbAbbina.Checked Or griglia.Columns(e.ColumnIndex).Tag = "ATL" And rbProponi.Checked Then
                                lato = ModApiBetfair.Side.BACK
                            Else
                                lato = ModApiBetfair.Side.LAY
                            End If
                            Dim quotaOrdine As Decimal
                            If lato = ModApiBetfair.Side.BACK Then
                                ' The override checkboxes replace the clicked price with the value
                                ' typed in DUDPunta or DUDBanca for that side.
                                If chkSovrascriviP.Checked Then
                                    quotaOrdine = ValoreDecDaTXT(DUDPunta.Text)
                                Else
                                    quotaOrdine = CDec(griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag)
                                End If
                            ElseIf chkSovrascriviB.Checked Then
                                quotaOrdine = ValoreDecDaTXT(DUDBanca.Text)
                            Else
                                quotaOrdine = CDec(griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag)
                            End If
                            ' A price below 1.01 can come from an empty cell or an override box
                            ' that parses to less than 1.01. It switches to ordering at the best
                            ' opposite price.
                            If quotaOrdine >= 1.01 Then
                                Dim stake As Decimal = ModificaStakeDaToolBar(m_btmercato.RigaLadderMax, lato, quotaOrdine, MKT_getGridStakeSelected(lato), False)
                                ' The toolbar stake is adjusted once more by
                                ' GetValoreStakeModTasti for the runner, side and ladder row of
                                ' the order price.
                                stake = m_btmercato.GetValoreStakeModTasti(stake, ibtr, lato, getRigaQuota(quotaOrdine, m_btmercato.RigaLadderMax = 349))
                                ' The Alt state is passed to the order call, and a right click
                                ' sets the flag that this path passes as True.
                                Dim conAlt As Boolean = (Control.ModifierKeys And Keys.Alt) = Keys.Alt
                                m_btmercato.MKT_gestisciPiazzaScommessa(My.Resources.RisorseBT.Pagina_griglia, Me, quotaOrdine, lato, stake, ibtr, e.Button = MouseButtons.Right, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, conAlt)
                            Else
                                If lato = ModApiBetfair.Side.BACK Then
                                    ' With no opposite price (0), the fallback is the extreme of
                                    ' the range: 1000 for a back and 1.01 for a lay.
                                    quotaOrdine = m_btmercato.BTRunner(ibtr).BestAvToLay
                                    If quotaOrdine = 0 Then
                                        quotaOrdine = 1000D
                                    End If
                                Else
                                    quotaOrdine = m_btmercato.BTRunner(ibtr).BestAvToBack
                                    If quotaOrdine = 0 Then
                                        quotaOrdine = 1.01D
                                    End If
                                End If
                                Dim stakeMercato As Decimal = ModificaStakeDaToolBar(m_btmercato.RigaLadderMax, lato, quotaOrdine, MKT_getGridStakeSelected(lato), False)
                                stakeMercato = m_btmercato.GetValoreStakeModTasti(stakeMercato, ibtr, lato, getRigaQuota(quotaOrdine, m_btmercato.RigaLadderMax = 349))
                                m_btmercato.MKT_gestisciPiazzaScommessa(My.Resources.RisorseBT.Pagina_griglia, Me, quotaOrdine, lato, stakeMercato, ibtr, True, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)
                            End If
                        Else
                            ' Lower-third clicks on the first block act on LAY orders, and clicks
                            ' on the second block act on BACK orders, both at exactly the cell's
                            ' price.
                            If e.ColumnIndex > PRIMACOLONNAPUNTA - 1 And e.ColumnIndex <= PRIMACOLONNAPUNTA - 1 + BTOptions.TradingGrid.NUMCOLONNEPUNTA Then
                                If quota > 0 Then
                                    ' Live orders take priority. Pending orders are only touched
                                    ' when no executable order sits at that price.
                                    If importoOrdini > 0 Then
                                        Dim listaId As New List(Of String)
                                        Dim ordini As List(Of BookOrder)
                                        ' In simulation, orders come from the runner's simulated
                                        ' list instead of the market book runner's orders.
                                        If ModoSIMULAZIONE Then
                                            ordini = m_btmercato.BTRunner(ibtr).OrdiniSIMULAZIONE
                                        Else
                                            ordini = m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(ibtr).idB0SuMarketBook).orders
                                        End If
                                        ' Only EXECUTABLE orders whose side and price match
                                        ' exactly are collected.
                                        For Each ordine As BookOrder In ordini.FindAll(Function(o) o.status = ModApiBetfair.OrderStatus.EXECUTABLE And o.side = ModApiBetfair.Side.LAY And o.price = quota)
                                            listaId.Add(ordine.betId)
                                        Next
                                        ' With Ctrl, the first matching bet is opened for
                                        ' modification, with GLOB_TOPMOSTFORM set to this form for
                                        ' the duration of the call. Without Ctrl, every matching
                                        ' bet is cancelled.
                                        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                                            UnTopMostAll()
                                            GLOB_TOPMOSTFORM = Me
                                            m_btmercato.MKT_gestisciModificaScommessa(listaId.First(), BTOptions.CashOut.TipoQuotaCashout)
                                            GLOB_TOPMOSTFORM = Nothing
                                            ReTopMostAll(ParentForm)
                                        Else
                                            m_btmercato.CancellaScommesseConID(BTOptions.Trading.BetTag, listaId, "", False)
                                        End If
                                    ElseIf importoPending > 0 Then
                                        ' Only the first matching pending order is deleted and
                                        ' logged, because of Exit For. A further click removes the
                                        ' next one.
                                        For Each pending As pendingOrder In m_btmercato.mkt_pendingOrders.FindAll(Function(p) p.IBTR = ibtr And p.lato = ModApiBetfair.Side.LAY And p.QuotaPending = quota)
                                            m_btmercato.DeletePendingOrder(pending.id, True, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
                                            m_btmercato.AddLogMercato("", My.Resources.RisorseBT.CANCELLA_SCOMMESSA & "  " & My.Resources.RisorseBT.CHIUSURA_TRADE & " " & pending.idOrdinePadre & " " & m_btmercato.BTRunner(ibtr).selectionNameWH & " @ " & CStr(pending.QuotaPending), temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                                            Exit For
                                        Next
                                    End If
                                End If
                            Else
                                ' ModifierKeys is masked to Ctrl only, so the value is Keys.None
                                ' unless Ctrl is held.
                                Dim tastoCtrl As Keys = Control.ModifierKeys And Keys.Control
                                If quota > 0 Then
                                    If importoOrdini > 0 Then
                                        Dim listaId As New List(Of String)
                                        Dim ordini As List(Of BookOrder)
                                        If ModoSIMULAZIONE Then
                                            ordini = m_btmercato.BTRunner(ibtr).OrdiniSIMULAZIONE
                                        Else
                                            ordini = m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(ibtr).idB0SuMarketBook).orders
                                        End If
                                        For Each ordine As BookOrder In ordini.FindAll(Function(o) o.status = ModApiBetfair.OrderStatus.EXECUTABLE And o.side = ModApiBetfair.Side.BACK And o.price = quota)
                                            listaId.Add(ordine.betId)
                                        Next
                                        If tastoCtrl <> Keys.None Then
                                            UnTopMostAll()
                                            GLOB_TOPMOSTFORM = Me
                                            m_btmercato.MKT_gestisciModificaScommessa(listaId.First(), BTOptions.CashOut.TipoQuotaCashout)
                                            GLOB_TOPMOSTFORM = Nothing
                                            ReTopMostAll(ParentForm)
                                            ' The back side also brings this form to the front
                                            ' after the top-most windows are restored.
                                            BringToFront()
                                        Else
                                            m_btmercato.CancellaScommesseConID(BTOptions.Trading.BetTag, listaId, "", False)
                                        End If
                                    ElseIf importoPending > 0 Then
                                        For Each pending As pendingOrder In m_btmercato.mkt_pendingOrders.FindAll(Function(p) p.IBTR = ibtr And p.lato = ModApiBetfair.Side.BACK And p.QuotaPending = quota)
                                            m_btmercato.DeletePendingOrder(pending.id, True, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
                                            m_btmercato.AddLogMercato("", My.Resources.RisorseBT.CANCELLA_SCOMMESSA & "  " & My.Resources.RisorseBT.CHIUSURA_TRADE & " " & pending.idOrdinePadre & " " & m_btmercato.BTRunner(ibtr).selectionNameWH & " @ " & CStr(pending.QuotaPending), temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                                            Exit For
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If

                ElseIf e.ColumnIndex = GRIGLIACOLONNAVOLUME Then
                    ' The volume column opens the volume chart for any market status.
                    MostraGraficoVolumi()

                ElseIf e.ColumnIndex = GRIGLIACOLONNAUVS Then
                    MostraGraficoUQS()

                ElseIf e.ColumnIndex = GRIGLIACOLONNAWOM And BTOptions.TradingGrid.Colonna_WOM Then
                    ' The SP order dialog is used only when chkSP is checked, the starting price
                    ' is not yet reconciled and the market is open. If any of these fails, a click
                    ' shows the WOM chart.
                    If chkSP.Checked And Not m_btmercato.btMarketbook.bspReconciled And m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                        ' The SP dialog opens only outside simulation and for clicks in the top 20
                        ' pixels. Other clicks in this state do nothing.
                        If Not ModoSIMULAZIONE And e.Y <= 20 Then
                            Dim frmSP As New frmScommessaSP()
                            ' The half of the column clicked sets the side. With a width of 60, X
                            ' 10 chooses punta, X 45 chooses banca, and X exactly 30 leaves both
                            ' unchecked.
                            frmSP.rbPunta.Checked = e.X < CInt(griglia.Columns(e.ColumnIndex).Width / 2)
                            frmSP.rbBanca.Checked = e.X > CInt(griglia.Columns(e.ColumnIndex).Width / 2)
                            ' For idSport "7", the runner's pettorine image is used when it
                            ' exists; otherwise the runner's colour fills the box.
                            If m_btmercato.idSport = "7" AndAlso m_btmercato.pettorine IsNot Nothing AndAlso m_btmercato.pettorine(ibtr) IsNot Nothing Then
                                frmSP.pbSimboloRunner.BackgroundImage = m_btmercato.pettorine(ibtr)
                                frmSP.pbSimboloRunner.BackgroundImageLayout = ImageLayout.Center
                                frmSP.pbSimboloRunner.BorderStyle = BorderStyle.None
                            Else
                                frmSP.pbSimboloRunner.BackColor = GetColoreSelezione(ibtr)
                            End If
                            frmSP.MoltiplicatoreCommissioni = m_btmercato.MoltiplicatoreCommissioni
                            frmSP.lblSelezione.Text = m_btmercato.btMarketcatalogue.runners(ibtr - 1).runnerName
                            frmSP.CtlUpDownStake1.Value = MKT_getGridStakeSelected(ModApiBetfair.Side.BACK)
                            ' Saved INI flags decide whether the last stake and price are
                            ' restored.
                            frmSP.chkKeepStake.Checked = leggiChiaveINI("Trading", "SPStakeKeep", "0") = "1"
                            frmSP.chkKeepOdd.Checked = leggiChiaveINI("Trading", "SPOddKeep", "0") = "1"
                            If frmSP.rbPunta.Checked Then
                                If frmSP.chkKeepOdd.Checked Then
                                    ' The saved price falls back to the current best back price if
                                    ' the key is absent. The lay side uses the best lay price the
                                    ' same way.
                                    frmSP.UDQuota1.SelectedItem = leggiChiaveINIDec("Trading", "SPOddValueB", m_btmercato.BTRunner(ibtr).BestAvToBack).ToString("#0.##", BTNUMBERFORMAT)
                                Else
                                    frmSP.UDQuota1.SelectedItem = m_btmercato.BTRunner(ibtr).BestAvToBack.ToString("#0.##", BTNUMBERFORMAT)
                                End If
                            ElseIf frmSP.chkKeepOdd.Checked Then
                                frmSP.UDQuota1.SelectedItem = leggiChiaveINIDec("Trading", "SPOddValueL", m_btmercato.BTRunner(ibtr).BestAvToLay).ToString("#0.##", BTNUMBERFORMAT)
                            Else
                                frmSP.UDQuota1.SelectedItem = m_btmercato.BTRunner(ibtr).BestAvToLay.ToString("#0.##", BTNUMBERFORMAT)
                            End If
                            If frmSP.chkKeepStake.Checked Then
                                ' A restored stake defaults to 1 when no value was saved.
                                frmSP.CtlUpDownStake1.Value = leggiChiaveINIDec("Trading", "SPStakeValue", 1D)
                            End If
                            frmSP.ShowDialog(Me)
                            If frmSP.DialogResult = DialogResult.OK Then
                                Dim parametri As New ParametriPiazzaOrdine()
                                parametri.selectionID = m_btmercato.btMarketcatalogue.runners(ibtr - 1).selectionId
                                ' The dialog's stake is sent as liability.
                                parametri.betside = IIf(frmSP.rbPunta.Checked, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY)
                                parametri.liability = frmSP.CtlUpDownStake1.Value
                                ' With a price limit, a LIMIT_ON_CLOSE order carries the dialog's
                                ' price. Without one, a MARKET_ON_CLOSE order is sent with no
                                ' price.
                                If frmSP.chkSetOddLimit.Checked Then
                                    parametri.quota = ValoreDecDaTXT(frmSP.UDQuota1.Text)
                                    parametri.tipoOrdine = ModApiBetfair.OrderType.LIMIT_ON_CLOSE
                                Else
                                    parametri.tipoOrdine = ModApiBetfair.OrderType.MARKET_ON_CLOSE
                                End If
                                m_btmercato.API_PiazzaSP_Caller(parametri)
                            End If
                            frmSP.Close()
                            frmSP.Dispose()
                        End If
                    Else
                        MostraGraficoWOM()
                    End If

                ElseIf e.ColumnIndex = GRIGLIACOLONNAGRAFICO Then
                    ' The chart form is created once and reused, so its title and market data are
                    ' set only on the first click.
                    If myfrmchart Is Nothing Then
                        myfrmchart = New frmChart()
                        myfrmchart.Text = m_btmercato.getTitoloMercato(False)
                        myfrmchart.SetDatiMercato(m_btmercato)
                    End If
                    ' Each click switches the chart to its last-traded-price view, restores it
                    ' from minimized and brings it forward.
                    myfrmchart.UltimaQuotaScambiataToolStripMenuItem.PerformClick()
                    myfrmchart.Show()
                    myfrmchart.WindowState = FormWindowState.Normal
                    myfrmchart.BringToFront()

                ElseIf e.ColumnIndex = GRIGLIACOLSELEZIONE Then
                    Dim gestito As Boolean
                    ' The hide hotspot is a 5-pixel strip from Height-15 (exclusive) to Height-10,
                    ' spanning X from 3 to ORDINICOLONNASEVINCE. For example, with a cell height
                    ' of 40, Y values 26 to 30 hit it.
                    If BTOptions.TradingGrid.abilitaNascondiSel AndAlso (e.Y > rect.Height - 15 And e.Y <= rect.Height - 10) And e.X >= 3 And e.X <= ORDINICOLONNASEVINCE Then
                        griglia.Rows(e.RowIndex).Visible = False
                        ' The toolbar button keeps the runner name and the hidden row's index in
                        ' its Tag, so the click handler can find the row again.
                        Dim btnNascosto As New ToolStripButton() With {
                            .Text = m_btmercato.btMarketcatalogue.runners(ibtr - 1).runnerName,
                            .Tag = e.RowIndex
                        }
                        If m_btmercato.idSport = "7" AndAlso m_btmercato.pettorine IsNot Nothing AndAlso m_btmercato.pettorine(ibtr) IsNot Nothing Then
                            btnNascosto.Image = m_btmercato.pettorine(ibtr)
                        End If
                        AddHandler btnNascosto.Click, AddressOf BUTTONHIDDENRUNNERCLICK
                        TS_HiddenRunners.Items.Add(btnNascosto)
                        TS_HiddenRunners.Visible = True
                        ' Showing the toolbar changes the layout, so the form's controls are
                        ' repositioned.
                        RiposizionaControlliForm()
                        gestito = True
                        If tabGrid_staccata Then
                            griglia.Focus()
                        End If
                    End If
                    ' The bet icons occupy a band from Height-12 to Height-3. Three 14-pixel
                    ' hotspots sit at distances from the right edge given by XdaDX_ScNA,
                    ' XdaDX_ScPA and XdaDX_ScTA.
                    If BTOptions.TradingGrid.MostraScomm And m_btmercato.btMarketbook.status = MarketStatus.OPEN AndAlso (e.Y >= rect.Height - 12 And e.Y <= rect.Height - 12 + 9) Then
                        If e.X >= rect.Width - XdaDX_ScNA And e.X <= rect.Width - XdaDX_ScNA + 14 Then
                            If m_btmercato.BTRunner(ibtr).NroScNonAbbinate > 0 Then
                                Dim listaId As New List(Of String)
                                Dim ordini As List(Of BookOrder)
                                If ModoSIMULAZIONE Then
                                    ordini = m_btmercato.BTRunner(ibtr).OrdiniSIMULAZIONE
                                Else
                                    ordini = m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(ibtr).idB0SuMarketBook).orders
                                End If
                                ' Unmatched means EXECUTABLE with nothing matched. The filter
                                ' takes the runner's orders on both sides.
                                For Each ordine As BookOrder In ordini.FindAll(Function(o) o.status = ModApiBetfair.OrderStatus.EXECUTABLE And o.sizeMatched = 0)
                                    listaId.Add(ordine.betId)
                                Next
                                m_btmercato.CancellaScommesseConID(BTOptions.Trading.BetTag, listaId, "", False)
                                gestito = True
                            End If
                        ElseIf e.X > rect.Width - XdaDX_ScPA And e.X < rect.Width - XdaDX_ScPA + 14 Then
                            If m_btmercato.BTRunner(ibtr).NroScAbbinateParzialmente > 0 Then
                                Dim listaId As New List(Of String)
                                Dim ordini As List(Of BookOrder)
                                If ModoSIMULAZIONE Then
                                    ordini = m_btmercato.BTRunner(ibtr).OrdiniSIMULAZIONE
                                Else
                                    ordini = m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(ibtr).idB0SuMarketBook).orders
                                End If
                                ' Partially matched means EXECUTABLE with some size already
                                ' matched.
                                For Each ordine As BookOrder In ordini.FindAll(Function(o) o.status = ModApiBetfair.OrderStatus.EXECUTABLE And o.sizeMatched > 0)
                                    listaId.Add(ordine.betId)
                                Next
                                m_btmercato.CancellaScommesseConID(BTOptions.Trading.BetTag, listaId, "", False)
                                gestito = True
                            End If
                        ElseIf e.X > rect.Width - XdaDX_ScTA And e.X < rect.Width - XdaDX_ScTA + 14 Then
                            ' The fully matched icon opens the orders window only outside
                            ' simulation, yet marks the click as handled either way, so no detail
                            ' window follows.
                            If Not ModoSIMULAZIONE AndAlso m_btmercato.BTRunner(ibtr).NroScAbbinateTotalmente > 0 Then
                                ApriFinestraOrdini(True)
                            End If
                            gestito = True
                        End If
                    End If
                    ' Clicks not taken by a hotspot and right of X 15 open a runner detail: horse
                    ' detail for idSport "7", or handicap detail for double-line Asian handicap
                    ' markets.
                    If Not gestito And e.X > 15 Then
                        If m_btmercato.idSport = "7" Then
                            m_btmercato.ShowHorseDetail(CInt(griglia.Rows(e.RowIndex).Tag))
                        ElseIf m_btmercato.btMarketcatalogue.description.bettingType = "ASIAN_HANDICAP_DOUBLE_LINE" Then
                            m_btmercato.ShowHandicapDetail(CInt(griglia.Rows(e.RowIndex).Tag))
                        End If
                    End If

                ElseIf e.ColumnIndex = GRIGLIACOLONNAAUTOMAZIONE And m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                    ' The slot fields are one-based with 0 meaning none, which is why each access
                    ' subtracts 1.
                    If e.Button = MouseButtons.Right Then
                        ' A right click on an occupied slot first stops a running strategy. A
                        ' second right click on the stopped slot clears it.
                        If m_AS_SlotOccupatoMouse > 0 AndAlso m_btmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)(False) IsNot Nothing Then
                            If m_btmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1).StatoStrategia Then
                                m_btmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1).StatoStrategia = False
                            Else
                                m_btmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)(False) = Nothing
                            End If
                        End If
                    Else
                        ' A left click on an occupied, stopped slot starts it again.
                        If m_AS_SlotOccupatoMouse > 0 Then
                            If m_btmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)(False) IsNot Nothing AndAlso Not m_btmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1).StatoStrategia Then
                                m_btmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1).StatoStrategia = True
                            End If
                        ElseIf m_AS_SlotVuotoMouse > 0 AndAlso m_btmercato.EsecutoriStrategia(m_AS_SlotVuotoMouse - 1)(False) Is Nothing Then
                            ' The menu point is the cell's origin plus the click offset. For
                            ' example, a cell at (300, 80) clicked at (12, 5) puts the menu at
                            ' (312, 85). The runner is stored first so the menu's selection can
                            ' use it.
                            Dim rettangolo As Rectangle = griglia.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
                            m_AS_IBTRMouse = ibtr
                            MostraMenuStrategieGrid(m_AS_SlotVuotoMouse, New Point(rettangolo.X + e.Location.X, rettangolo.Y + e.Location.Y))
                        End If
                        ' An immediate strategy under the pointer is applied on every left click,
                        ' whatever happened to the slots above.
                        If m_StrategiaPredefSottoMouse > 0 AndAlso GLOB_strategieImmediate(m_StrategiaPredefSottoMouse).Length > 0 Then
                            m_btmercato.ApplicaImmStrategia(0, GLOB_strategieImmediate(m_StrategiaPredefSottoMouse), ibtr, False)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged with the current method and shown briefly, so a failed click does
            ' not end the handler with an unhandled exception.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            MessaggioErroreTemporizzato(ex.Message, 300, 150, 10000, -1, -1, False)
        End Try
    End Sub

End Class
