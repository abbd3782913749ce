Imports SyriRen.My.Resources

Partial Class bookladder
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' This handles one click on a ladder cell. The column decides the action, and the button and
    ''' Ctrl, Shift or Alt pick the variant. perclarghezza is compared with 0.5, 0.33 and 0.66, so
    ''' it is expected as a 0–1 position across the cell.
    ''' </summary>
    Private Sub ClicksuCellaLadder(riga As Integer, colonna As Integer, pulsante As Windows.Forms.MouseButtons, perclarghezza As Decimal)
        ' Any exception ends the click with a message and a log entry, and the steps after the
        ' failing one, including the reselect, do not run.
        Try
            ' The modifier keys are read once at the start and drive every branch below.
            Dim Ctrello As Boolean = ((Control.ModifierKeys And Keys.Control) = Keys.Control)
            Dim Shifterello As Boolean = ((Control.ModifierKeys And Keys.Shift) = Keys.Shift)
            Dim Altello As Boolean = ((Control.ModifierKeys And Keys.Alt) = Keys.Alt)
            Dim bbook As BookOrder = Nothing
            ' This is stamped on every click, including clicks that end up doing nothing.
            LASTACTIVITYTIME = Now

            If colonna = COLONNASCOMMESSEBACK Then
                With BL_BTmercato.BTRunner(iBTR_selezionato)
                    Dim fermoloss As Decimal = .MappaSL_B(riga)
                    Dim saltaPending As Boolean = False
                    Dim saltaStopLoss As Boolean = False
                    Dim saltaScommesse As Boolean = False
                    ' A True flag skips that kind of item below. When two or three kinds share
                    ' the row, perclarghezza picks the one the click acts on. With only one kind,
                    ' no flag is set and that kind is handled.
                    ' Stop losses and conditional bets (SL plus SC) count together here.
                    If .Map_OrdiniBQ(riga) > 0 AndAlso .MappaPendingBQ(riga) > 0 AndAlso (.MappaSL_BQ(riga) + .MappaSC_BQ(riga)) = 0 Then
                        ' The left half (below 0.5) acts on the bets and the right half on the
                        ' pending order.
                        If perclarghezza < 0.5 Then saltaPending = True Else saltaScommesse = True
                    End If
                    If .Map_OrdiniBQ(riga) = 0 AndAlso .MappaPendingBQ(riga) > 0 AndAlso (.MappaSL_BQ(riga) + .MappaSC_BQ(riga)) > 0 Then
                        ' The left half acts on the pending order and the right half on the stop
                        ' loss.
                        If perclarghezza < 0.5 Then saltaStopLoss = True Else saltaPending = True
                    End If
                    If .Map_OrdiniBQ(riga) > 0 AndAlso .MappaPendingBQ(riga) = 0 AndAlso (.MappaSL_BQ(riga) + .MappaSC_BQ(riga)) > 0 Then
                        ' The left half acts on the bets and the right half on the stop loss.
                        If perclarghezza < 0.5 Then saltaStopLoss = True Else saltaScommesse = True
                    End If
                    ' With bets, pending and stop loss all present, the cell splits into thirds.
                    ' Below 0.33 only the bets are handled, from 0.33 to 0.66 only the pending
                    ' order, and from 0.66 up only the stop loss. For example, 0.5 sets
                    ' saltaScommesse and saltaStopLoss, so only the pending block runs.
                    If .Map_OrdiniBQ(riga) > 0 AndAlso .MappaPendingBQ(riga) > 0 AndAlso (.MappaSL_BQ(riga) + .MappaSC_BQ(riga)) > 0 Then
                        If perclarghezza < 0.33 Then
                            saltaStopLoss = True
                            saltaPending = True
                        ElseIf perclarghezza < 0.66 Then
                            saltaScommesse = True
                            saltaStopLoss = True
                        Else
                            saltaScommesse = True
                            saltaPending = True
                        End If
                    End If

                    If .Map_OrdiniBQ(riga) > 0 And saltaScommesse = False Then
                        ' The right button cancels this row's back bets, or with Shift creates a
                        ' stop loss for them. The left button works on a single order.
                        If pulsante = Windows.Forms.MouseButtons.Right Then
                            If Shifterello Then
                                BL_BTmercato.CreaSLDiScommesseSuRiga(riga, ModApiBetfair.Side.BACK, iBTR_selezionato)
                            Else
                                BL_BTmercato.CancellaScommesseSuRiga(riga, ModApiBetfair.Side.BACK, iBTR_selezionato)
                            End If
                        ElseIf pulsante = Windows.Forms.MouseButtons.Left Then

                            Dim lBTOrders As List(Of BookOrder)
                            ' In simulation mode the orders come from the runner's simulated list.
                            ' Otherwise they come from the market book runner at
                            ' m_mbook_runner_index_b0.
                            If ModoSIMULAZIONE Then
                                lBTOrders = BL_BTmercato.BTRunner(iBTR_selezionato).OrdiniSIMULAZIONE
                            Else
                                'SERVERINFO: mi agsnciso sugli ordini qua
                                lBTOrders = BL_BTmercato.btMarketbook.runners.Item(m_mbook_runner_index_b0).orders
                            End If

                            If Ctrello Then
                                Dim qq As Decimal = BLGetQuotaDaRiga(riga)
                                If lBTOrders IsNot Nothing Then
                                    ' Ctrl modifies the most recently placed back order at this
                                    ' price that still has size remaining. On equal placedDate the
                                    ' first one found is kept.
                                    For Each bColl In lBTOrders.FindAll(Function(e) e.side = ModApiBetfair.Side.BACK And e.sizeRemaining > 0 And e.price = qq)
                                        If bbook Is Nothing Then
                                            bbook = bColl
                                        Else
                                            If bColl.placedDate > bbook.placedDate Then
                                                bbook = bColl
                                            End If
                                        End If
                                    Next
                                End If
                                If bbook IsNot Nothing Then
                                    ' Topmost windows are released before the modify call and
                                    ' restored on the parent form after it, so keep the pair
                                    ' around the call.
                                    UnTopMostAll()
                                    BL_BTmercato.MKT_gestisciModificaScommessa(bbook.betId, BTOptions.CashOut.TipoQuotaCashout)
                                    ReTopMostAll(Me.ParentForm)
                                End If
                            ElseIf Shifterello Then
                                BL_BTmercato.CreaPendingDiScommesseSuRiga(riga, ModApiBetfair.Side.BACK, iBTR_selezionato)
                            Else
                                If lBTOrders IsNot Nothing Then
                                    Dim qq As Decimal = BLGetQuotaDaRiga(riga)
                                    ' Without modifiers, the newest back order at this price that
                                    ' still has size remaining is cancelled.
                                    For Each bColl In lBTOrders.FindAll(Function(e) e.side = ModApiBetfair.Side.BACK And e.sizeRemaining > 0 And e.price = qq)
                                        If bbook Is Nothing Then
                                            bbook = bColl
                                        Else
                                            If bColl.placedDate > bbook.placedDate Then
                                                bbook = bColl
                                            End If
                                        End If
                                    Next

                                    If bbook IsNot Nothing Then
                                        Dim listaidschedechiuse As New List(Of String)
                                        listaidschedechiuse.Add(bbook.betId)
                                        ' Only that single bet id is sent. The price in the label
                                        ' uses "#.##", so 2.50 shows as 2.5.
                                        BL_BTmercato.CancellaScommesseConID(BTOptions.Trading.BetTag, listaidschedechiuse, RisorseBT.STRTG_tipoLato_PUNTA & " " & bbook.sizeRemaining.ToString("C2", BTNUMBERFORMAT) & " @ " & qq.ToString("#.##", BTNUMBERFORMAT), False)
                                    End If
                                End If
                            End If
                        End If

                    End If

                    If .MappaPendingBQ(riga) > 0 And saltaPending = False Then

                        ' One click deletes only the first pending order on this row and side,
                        ' even when several exist.
                        For Each pendel In BL_BTmercato.mkt_pendingOrders.FindAll(Function(e) e.QuotaPendingRiga = riga AndAlso e.lato = ModApiBetfair.Side.BACK)
                            BL_BTmercato.DeletePendingOrder(pendel.id, True, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
                            Exit For
                        Next
                    End If
                    If ((.MappaSL_BQ(riga) > 0) Or (.MappaSC_BQ(riga) > 0)) And saltaStopLoss = False Then

                        ' As with pending orders, only the first stop loss or conditional bet on
                        ' the row is touched per click.
                        For Each slel In BL_BTmercato.mkt_stopLosses.FindAll(Function(e) e.rigaattivazione = riga AndAlso e.lato = ModApiBetfair.Side.BACK)
                            If Ctrello Then
                                ' Ctrl hands the existing id to GestisciPiazzaScCondizionata and
                                ' deletes nothing. Placements from the price columns pass "0"
                                ' instead.
                                BL_BTmercato.GestisciPiazzaScCondizionata(Me.ParentForm, slel.id, 0.0R, True, 0, iBTR_selezionato, False, 0, BTOptions.Trading.SL_INSEGUI, BTOptions.Trading.SL_MANTIENISESOSPESO, "", "", "")
                            Else
                                ' Conditional bets and trading stop losses go through different
                                ' delete calls. On this side each deletion is logged with its
                                ' execution and activation prices.
                                If slel.ScommessaCondizionata Then
                                    BL_BTmercato.DeleteScommessaCond(slel.id, False, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False, "")
                                    BL_BTmercato.AddLogMercato(0, RisorseBT.Cancella & " " & RisorseBT.SCOMMESSA_CONDIZIONATA & " " & BL_BTmercato.BTRunner(iBTR_selezionato).selectionNameWH & " " & IIf(slel.lato = ModApiBetfair.Side.LAY, RisorseBT.STRTG_tipoLato_BANCA & " @ ", RisorseBT.STRTG_tipoLato_PUNTA & " @ ") & slel.prezzoesecuzione.ToString() & " " & RisorseBT.ATTIVAZIONE & "  @ " & slel.prezzoattivazione.ToString(), temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                                Else
                                    BL_BTmercato.DeleteStopLossTrading(slel.id, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
                                    BL_BTmercato.AddLogMercato("", RisorseBT.Cancella & " " & RisorseBT.STOP_LOSS_TRADE & " " & BL_BTmercato.BTRunner(iBTR_selezionato).selectionNameWH & " " & IIf(slel.lato = ModApiBetfair.Side.LAY, RisorseBT.STRTG_tipoLato_BANCA & " @ ", RisorseBT.STRTG_tipoLato_PUNTA & " @ ") & slel.prezzoesecuzione.ToString() & " " & RisorseBT.ATTIVAZIONE & "  @ " & slel.prezzoattivazione.ToString(), temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                                End If
                            End If
                            Exit For
                        Next

                    End If
                End With
            End If

            'Scommesse da lato lay 
            If colonna = COLONNASCOMMESSELAY Then
                With BL_BTmercato.BTRunner(iBTR_selezionato)
                    Dim saltaScommesse As Boolean = False
                    Dim saltaStopLoss As Boolean = False
                    Dim saltaPending As Boolean = False

                    ' Stop losses and conditional bets (SL plus SC) count together here.
                    If .Map_OrdiniLQ(riga) > 0 AndAlso .MappaPendingLQ(riga) > 0 AndAlso (.MappaSL_LQ(riga) + .MappaSC_LQ(riga)) = 0 Then
                        ' The left half acts on the pending order and the right half on the bets.
                        If perclarghezza < 0.5 Then saltaScommesse = True Else saltaPending = True
                    End If
                    If .Map_OrdiniLQ(riga) > 0 AndAlso .MappaPendingLQ(riga) = 0 AndAlso (.MappaSL_LQ(riga) + .MappaSC_LQ(riga)) > 0 Then
                        ' The left half acts on the stop loss and the right half on the bets.
                        If perclarghezza < 0.5 Then saltaScommesse = True Else saltaStopLoss = True
                    End If
                    If .Map_OrdiniLQ(riga) = 0 AndAlso .MappaPendingLQ(riga) > 0 AndAlso (.MappaSL_LQ(riga) + .MappaSC_LQ(riga)) > 0 Then
                        ' The left half acts on the stop loss and the right half on the pending
                        ' order.
                        If perclarghezza < 0.5 Then saltaPending = True Else saltaStopLoss = True
                    End If
                    ' The thirds run in the same order as the back side: below 0.33 bets, from
                    ' 0.33 to 0.66 pending, from 0.66 up stop loss.
                    If .Map_OrdiniLQ(riga) > 0 AndAlso .MappaPendingLQ(riga) > 0 AndAlso (.MappaSL_LQ(riga) + .MappaSC_LQ(riga)) > 0 Then
                        If perclarghezza < 0.33 Then
                            saltaStopLoss = True
                            saltaPending = True
                        ElseIf perclarghezza < 0.66 Then
                            saltaScommesse = True
                            saltaStopLoss = True
                        Else
                            saltaScommesse = True
                            saltaPending = True
                        End If
                    End If

                    If .Map_OrdiniLQ(riga) > 0 And saltaScommesse = False Then
                        If pulsante = Windows.Forms.MouseButtons.Right Then
                            If Shifterello Then
                                BL_BTmercato.CreaSLDiScommesseSuRiga(riga, ModApiBetfair.Side.LAY, iBTR_selezionato)
                            Else
                                BL_BTmercato.CancellaScommesseSuRiga(riga, ModApiBetfair.Side.LAY, iBTR_selezionato)
                            End If
                        ElseIf pulsante = Windows.Forms.MouseButtons.Left Then

                            Dim lBTOrders As List(Of BookOrder)

                            If ModoSIMULAZIONE Then
                                lBTOrders = BL_BTmercato.BTRunner(iBTR_selezionato).OrdiniSIMULAZIONE
                            Else
                                'SERVERINFO: mi agsnciso sugli ordini qua
                                lBTOrders = BL_BTmercato.btMarketbook.runners.Item(m_mbook_runner_index_b0).orders
                            End If
                            If Ctrello Then
                                Dim qq As Decimal = BLGetQuotaDaRiga(riga)
                                For Each bColl In lBTOrders.FindAll(Function(e) e.side = ModApiBetfair.Side.LAY And e.sizeRemaining > 0 And e.price = qq)
                                    If bbook Is Nothing Then
                                        bbook = bColl
                                    Else
                                        If bColl.placedDate > bbook.placedDate Then
                                            bbook = bColl
                                        End If
                                    End If
                                Next

                                If bbook IsNot Nothing Then
                                    UnTopMostAll()
                                    BL_BTmercato.MKT_gestisciModificaScommessa(bbook.betId, BTOptions.CashOut.TipoQuotaCashout)
                                    ReTopMostAll(Me.ParentForm)
                                End If
                            ElseIf Shifterello Then
                                BL_BTmercato.CreaPendingDiScommesseSuRiga(riga, ModApiBetfair.Side.LAY, iBTR_selezionato)
                            Else
                                Dim qq As Decimal = BLGetQuotaDaRiga(riga)
                                For Each bColl In lBTOrders.FindAll(Function(e) e.side = ModApiBetfair.Side.LAY And e.sizeRemaining > 0 And e.price = qq)
                                    If bbook Is Nothing Then
                                        bbook = bColl
                                    Else
                                        If bColl.placedDate > bbook.placedDate Then
                                            bbook = bColl
                                        End If
                                    End If
                                Next

                                If bbook IsNot Nothing Then
                                    Dim listaidschedechiuse As New List(Of String)
                                    listaidschedechiuse.Add(bbook.betId)
                                    BL_BTmercato.CancellaScommesseConID(BTOptions.Trading.BetTag, listaidschedechiuse, RisorseBT.STRTG_tipoLato_BANCA & " " & bbook.sizeRemaining.ToString("C2", BTNUMBERFORMAT) & " @ " & qq.ToString("#.##", BTNUMBERFORMAT), False)
                                End If

                            End If
                        End If

                    End If

                    If .MappaPendingLQ(riga) > 0 And saltaPending = False Then

                        For Each pendel In BL_BTmercato.mkt_pendingOrders.FindAll(Function(e) e.QuotaPendingRiga = riga AndAlso e.lato = ModApiBetfair.Side.LAY)
                            BL_BTmercato.DeletePendingOrder(pendel.id, True, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
                            Exit For
                        Next
                    End If
                    If ((.MappaSL_LQ(riga) > 0) Or (.MappaSC_LQ(riga) > 0)) And saltaStopLoss = False Then

                        For Each slel In BL_BTmercato.mkt_stopLosses.FindAll(Function(e) e.rigaattivazione = riga AndAlso e.lato = ModApiBetfair.Side.LAY)
                            If Ctrello Then
                                BL_BTmercato.GestisciPiazzaScCondizionata(Me.ParentForm, slel.id, 0, False, 0, iBTR_selezionato, False, 0, BTOptions.Trading.SL_INSEGUI, BTOptions.Trading.SL_MANTIENISESOSPESO, BTOptions.Trading.BetTag, "", "")
                            Else
                                If slel.ScommessaCondizionata Then
                                    BL_BTmercato.DeleteScommessaCond(slel.id, False, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False, "")
                                Else
                                    BL_BTmercato.DeleteStopLossTrading(slel.id, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
                                End If
                            End If
                            Exit For
                        Next
                    End If
                End With
            End If

            If colonna = COLONNAAVTOBACK Then
                If pulsante = Windows.Forms.MouseButtons.Left Then
                    m_evidenziaCOLONNAAVTOBACK(riga) = True
                    ' The flag is cleared by a background task after VELOCITAREAZIONECLICK * 100
                    ' ms, so a value of 3 gives 300 ms. The task is not awaited, so the bet below
                    ' is placed while the highlight is still set, and the flag is cleared from a
                    ' thread-pool thread.
                    Dim v2 = Task.Run(Sub()
                                          Threading.Thread.Sleep(BTOptions.Ladder.VELOCITAREAZIONECLICK * 100)
                                          m_evidenziaCOLONNAAVTOBACK(riga) = False
                                      End Sub)
                End If

                Dim latoda As ModApiBetfair.Side
                ' PuntaASX decides the side. This column backs when it is set and lays otherwise,
                ' and COLONNAAVTOLAY does the reverse.
                If BTOptions.Ladder.PuntaASX Then latoda = ModApiBetfair.Side.BACK Else latoda = ModApiBetfair.Side.LAY

                If pulsante = Windows.Forms.MouseButtons.Left Then

                    Dim qqt As Decimal = BLGetQuotaDaRiga(riga)
                    Dim ValoreStake As Decimal = ModificaStakeDaToolBar(m_RigaLadderMax, latoda, qqt, BL_getStakeSelectedNonMod(latoda), False)
                    ' The toolbar stake is adjusted for the modifier keys. Anything under 0.01
                    ' shows a message and places nothing.
                    ValoreStake = BL_BTmercato.GetValoreStakeModTasti(ValoreStake, iBTR_selezionato, latoda, riga)
                    If ValoreStake < 0.01 Then
                        MessaggioErroreTemporizzato(RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                    Else
                        BL_BTmercato.MKT_gestisciPiazzaScommessa("Ladder", Me.ParentForm, qqt, latoda, ValoreStake, iBTR_selezionato, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, Altello)
                    End If
                ElseIf pulsante = Windows.Forms.MouseButtons.Right Then

                    Dim qq As Decimal = BLGetQuotaDaRiga(riga)
                    If qq > 0 Then
                        ' Right-click places a conditional bet only beyond the opposite best
                        ' price: a back below the best available to lay, or a lay above the best
                        ' available to back. A price of zero does nothing.
                        If ((latoda = ModApiBetfair.Side.BACK) And qq < BL_BTmercato.BTRunner(iBTR_selezionato).BestAvToLay) Or ((latoda = ModApiBetfair.Side.LAY) And qq > BL_BTmercato.BTRunner(iBTR_selezionato).BestAvToBack) Then
                            Dim stakeDivisoquotapuntata As Decimal = 0.0R

                            ' The stake is the gap between FLUSSICASHOUT(1) and FLUSSICASHOUT(2)
                            ' divided by the price, rounded to two decimals. It is used only when
                            ' the gap runs the right way for this side. For example, a back with
                            ' 10 and 30 at price 4 gives |10 − 30| / 4 = 5.00.
                            If latoda = ModApiBetfair.Side.BACK And BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1) < BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2) Then
                                stakeDivisoquotapuntata = Math.Round(Math.Abs(((BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1) - BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2)) / qq)), 2)
                            ElseIf latoda = ModApiBetfair.Side.LAY And BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1) > BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2) Then
                                stakeDivisoquotapuntata = Math.Round(Math.Abs(((BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1) - BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2)) / qq)), 2)
                            End If
                            ' With no usable gap the toolbar stake is used instead. Below 0.01 the
                            ' whole click ends here, so the reselect at the end is skipped too.
                            If stakeDivisoquotapuntata = 0 Then
                                stakeDivisoquotapuntata = ModificaStakeDaToolBar(m_RigaLadderMax, latoda, qq, BL_getStakeSelectedNonMod(latoda), True)
                                If stakeDivisoquotapuntata < 0.01 Then
                                    MessaggioErroreTemporizzato(RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                                    Exit Sub
                                End If
                            End If

                            ' The offset in ticks is negative for back and positive for lay. For
                            ' example, SCCOND_TICKS_PIAZZA = 2 gives −2 or +2 from the clicked
                            ' price.
                            Dim offsetTicks As Integer = BTOptions.Trading.SCCOND_TICKS_PIAZZA
                            If latoda = ModApiBetfair.Side.BACK Then
                                offsetTicks = -offsetTicks
                            End If

                            ' "0" is passed as the id here. The boolean passes whether the side is
                            ' back.
                            BL_BTmercato.GestisciPiazzaScCondizionata(Me.ParentForm, "0", qq, latoda = ModApiBetfair.Side.BACK, stakeDivisoquotapuntata, iBTR_selezionato, False, getQuotaConOffset(qq, offsetTicks, m_RigaLadderMax), BTOptions.Trading.SL_INSEGUI, BTOptions.Trading.SL_MANTIENISESOSPESO, "", "", "")
                        End If
                    End If
                End If
            End If


            If colonna = COLONNAAVTOLAY Then

                If pulsante = Windows.Forms.MouseButtons.Left Then
                    m_evidenziaCOLONNAAVTOLAY(riga) = True
                    Dim v2 = Task.Run(Sub()
                                          Threading.Thread.Sleep(BTOptions.Ladder.VELOCITAREAZIONECLICK * 100)
                                          m_evidenziaCOLONNAAVTOLAY(riga) = False
                                      End Sub)
                End If

                Dim latoda As ModApiBetfair.Side
                If BTOptions.Ladder.PuntaASX Then latoda = ModApiBetfair.Side.LAY Else latoda = ModApiBetfair.Side.BACK

                If pulsante = Windows.Forms.MouseButtons.Left Then

                    Dim qqt As Decimal = BLGetQuotaDaRiga(riga)
                    Dim ValoreStake As Decimal = ModificaStakeDaToolBar(m_RigaLadderMax, latoda, qqt, BL_getStakeSelectedNonMod(latoda), False)
                    ValoreStake = BL_BTmercato.GetValoreStakeModTasti(ValoreStake, iBTR_selezionato, latoda, riga)
                    If ValoreStake < 0.01 Then
                        MessaggioErroreTemporizzato(RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                    Else
                        BL_BTmercato.MKT_gestisciPiazzaScommessa("Ladder", Me.ParentForm, qqt, latoda, ValoreStake, iBTR_selezionato, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, Altello)
                    End If
                ElseIf pulsante = Windows.Forms.MouseButtons.Right Then

                    Dim qq As Decimal = BLGetQuotaDaRiga(riga)
                    If qq > 0 Then
                        If ((latoda = ModApiBetfair.Side.BACK) And qq < BL_BTmercato.BTRunner(iBTR_selezionato).BestAvToLay) Or ((latoda = ModApiBetfair.Side.LAY) And qq > BL_BTmercato.BTRunner(iBTR_selezionato).BestAvToBack) Then

                            Dim stakeDivisoquotapuntata As Decimal = 0.0R

                            If latoda = ModApiBetfair.Side.BACK And BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1) < BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2) Then
                                stakeDivisoquotapuntata = Math.Round(Math.Abs(((BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1) - BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2)) / qq)), 2)
                            ElseIf latoda = ModApiBetfair.Side.LAY And BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1) > BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2) Then
                                stakeDivisoquotapuntata = Math.Round(Math.Abs(((BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1) - BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2)) / qq)), 2)
                            End If
                            If stakeDivisoquotapuntata = 0 Then
                                stakeDivisoquotapuntata = ModificaStakeDaToolBar(m_RigaLadderMax, latoda, qq, BL_getStakeSelectedNonMod(latoda), False)
                                If stakeDivisoquotapuntata < 0.01 Then
                                    MessaggioErroreTemporizzato(RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                                    Exit Sub
                                End If
                            End If
                            ' This is the same sign rule written the other way round: it starts
                            ' negative and flips for lay.
                            Dim offsetTicks As Integer = -BTOptions.Trading.SCCOND_TICKS_PIAZZA
                            If latoda = ModApiBetfair.Side.LAY Then offsetTicks = -offsetTicks
                            BL_BTmercato.GestisciPiazzaScCondizionata(Me.ParentForm, "0", qq, latoda = ModApiBetfair.Side.BACK, stakeDivisoquotapuntata, iBTR_selezionato, False, getQuotaConOffset(qq, offsetTicks, m_RigaLadderMax), BTOptions.Trading.SL_INSEGUI, BTOptions.Trading.SL_MANTIENISESOSPESO, "", "", "")
                        End If
                    End If
                End If
            End If

            If colonna = COLONNACASHOUT Then
                If BTOptions.Ladder.ColonnaCashoutAttiva Then

                    ' Cash out acts only when the column is enabled and currently drawn. The right
                    ' button is passed as the last flag.
                    If m_DisegnareColCashout Then
                        BL_BTmercato.DoCashoutSelezione(Me.ParentForm, BTOptions.CashOut.TipoQuotaCashout, iBTR_selezionato, riga, CashOutDistribuitoTSMI.Checked, pulsante = Windows.Forms.MouseButtons.Right)
                    End If
                End If
            End If

            If colonna = COLONNAPREZZO Then
                If pulsante = Windows.Forms.MouseButtons.Right Then
                    ' Right-click replaces any pin on this row with one in the current highlight
                    ' colour, so this path never leaves two pins on a row. Any other button only
                    ' unpins.
                    Dim findpin = BL_BTmercato.BTRunner(iBTR_selezionato).listapins.Find(Function(t) t.riga = riga)
                    If findpin IsNot Nothing Then
                        BL_BTmercato.BTRunner(iBTR_selezionato).listapins.Remove(findpin)
                    End If
                    Dim pende As New cl_pin With {.riga = riga, .penna = New Pen(m_ColoreEvidenziatore, 3)}
                    BL_BTmercato.BTRunner(iBTR_selezionato).listapins.Add(pende)
                Else
                    Dim findpin = BL_BTmercato.BTRunner(iBTR_selezionato).listapins.Find(Function(e) e.riga = riga)
                    If findpin IsNot Nothing Then
                        BL_BTmercato.BTRunner(iBTR_selezionato).listapins.Remove(findpin)
                    End If
                End If
            End If
            ' When the parent is a watch list, the control is reselected after the click.
            If TypeOf ParentForm Is frmWatchList Then Me.Select()
        Catch ex As Exception
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


End Class
