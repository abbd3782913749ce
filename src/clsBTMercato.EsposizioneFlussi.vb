' Recomputes the user's own order state for every runner of the market: matched and unmatched
' counters, remaining and executed totals, per-price ladder maps, and the two cash-flow legs each
' runner contributes. When the matched total has moved, it derives the profit or loss for each
' runner winning, or for each combination of winners, and publishes the best and worst outcomes. A
' second pass compares every order with the snapshot kept from the previous call to decide whether
' bet-change notifications must be raised. BTRunner(0) serves as the market-wide aggregate, while
' real runners occupy indexes 1 to numero_runners.
Imports System.Reflection

Partial Public Class clsBTMercato

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Questo metodo riassegna il Matched del mercato e calcola esposizione e flussi dei runner
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub CalcEsposizioneMappaFlussi()
        Try

            ' Sum of sizeMatched over every EXECUTABLE or EXECUTION_COMPLETE order of all runners,
            ' both sides. It is compared with the previous pass's MKT_TotMyBetsMatched to decide
            ' whether the P&L range must be recalculated.
            Dim MktMatched As Decimal = 0

            ' Shared by both passes and all runners. It becomes True when a match event fires or
            ' when any order differs from the previous snapshot, and drives the final notification
            ' block.
            Dim nFound As Boolean = False

            ' The aggregate counters on runner 0 restart from zero, and each runner's own counters
            ' are reset inside the loop, so every value reflects only the orders reported in this
            ' pass.
            BTRunner(0).NroScAbbinateTotalmente = 0
            BTRunner(0).NroScAbbinateTotalmente_P = 0
            BTRunner(0).NroScAbbinateTotalmente_B = 0
            BTRunner(0).NroScAbbinateParzialmente = 0
            BTRunner(0).NroScAbbinateParzialmente_P = 0
            BTRunner(0).NroScAbbinateParzialmente_B = 0
            BTRunner(0).NroScNonAbbinate = 0
            BTRunner(0).NroScNonAbbinate_P = 0
            BTRunner(0).NroScNonAbbinate_B = 0

            BTRunner(0).ImportoTotaleOrdiniBExec = 0
            BTRunner(0).ImportoTotaleOrdiniLExec = 0

            ' The per-row ladder maps are rebuilt only when the market id is in either list;
            ' otherwise they keep whatever they held from earlier.
            Dim IsIdLadderTabellone As Boolean = (listaIDFinestreMercato.Contains(Me.idMercato) Or listaIDLadderTabellone.Contains(Me.idMercato))

            ' Collects the bet ids of EXECUTABLE orders across all runners; it is used after the
            ' loop to drop tagged strategy orders that are no longer live.
            Dim lisBetId As New List(Of String)

            For n = 1 To numero_runners

                Dim runnerMonitor As clBT_Runner = Me.BTRunner(n)
                With runnerMonitor
                    .ImportoTotaleOrdiniBRim = 0
                    .ImportoTotaleOrdiniBExec = 0
                    .ImportoTotaleOrdiniLRim = 0
                    .ImportoTotaleOrdiniLExec = 0
                    .ExecBStakeXAvgP = 0
                    .ExecLStakeXAvgP = 0

                    .NroScAbbinateTotalmente = 0
                    .NroScAbbinateTotalmente_P = 0
                    .NroScAbbinateTotalmente_B = 0
                    .NroScAbbinateParzialmente = 0
                    .NroScAbbinateParzialmente_P = 0
                    .NroScAbbinateParzialmente_B = 0
                    .NroScNonAbbinate = 0
                    .NroScNonAbbinate_P = 0
                    .NroScNonAbbinate_B = 0

                    ' Leg 1 accumulates the runner's net result if it wins, and leg 2 its net
                    ' result if it loses. Both are rebuilt from zero on every pass.
                    .FLUSSICASHOUT(1) = 0
                    .FLUSSICASHOUT(2) = 0

                    If IsIdLadderTabellone Then

                        ' Each array gets RigaLadderMax + 1 elements, so rows 0 to RigaLadderMax
                        ' are addressable. Allocating new arrays discards the previous pass's
                        ' per-row totals.
                        .Map_OrdiniB = New Decimal(RigaLadderMax) {}
                        .Map_OrdiniBQ = New Integer(RigaLadderMax) {}

                        .Map_OrdiniL = New Decimal(RigaLadderMax) {}
                        .Map_OrdiniLQ = New Integer(RigaLadderMax) {}

                        .Map_OrdiniB_Mant = New Integer(RigaLadderMax) {}
                        .Map_OrdiniL_Mant = New Integer(RigaLadderMax) {}

                    End If

                    ' In simulation mode the runner's simulated orders are read; otherwise the
                    ' orders come from the market book entry at idB0SuMarketBook. A Nothing list
                    ' skips the runner, leaving its totals at zero.
                    Dim listaOrdini As List(Of BookOrder)
                    If ModoSIMULAZIONE Then
                        listaOrdini = .OrdiniSIMULAZIONE
                    Else
                        listaOrdini = btMarketbook.runners(.idB0SuMarketBook).orders
                    End If

                    If Not listaOrdini Is Nothing Then

                        ' Iterates over a copy of the list, so changes to the underlying list
                        ' during the loop do not affect the enumeration.
                        For Each ord In listaOrdini.ToList

                            If ord.status = OrderStatus.EXECUTABLE Then

                                ' Only EXECUTABLE orders count as live for bet ids, ladder maps
                                ' and remaining totals.
                                lisBetId.Add(ord.betId)

                                ' The row is the ladder index for the order's price; the second
                                ' argument is True only when the ladder's last row is 349.
                                Dim rigaOrdine As Long = getRigaQuota(ord.price, RigaLadderMax = 349)

                                If IsIdLadderTabellone Then
                                    ' sui ladder calcolo le rimanenze come prenotate

                                    If ord.side = Side.BACK Then
                                        ' For each price row the code keeps the summed remaining
                                        ' stake, the number of orders, and the number of PERSIST
                                        ' orders, separately for back and lay.
                                        .Map_OrdiniB(rigaOrdine) += ord.sizeRemaining
                                        .Map_OrdiniBQ(rigaOrdine) += 1
                                        If ord.persistenceType = PersistenceType.PERSIST Then
                                            .Map_OrdiniB_Mant(rigaOrdine) += 1
                                        End If

                                    Else
                                        .Map_OrdiniL(rigaOrdine) += ord.sizeRemaining
                                        .Map_OrdiniLQ(rigaOrdine) += 1
                                        If ord.persistenceType = PersistenceType.PERSIST Then
                                            .Map_OrdiniL_Mant(rigaOrdine) += 1
                                        End If

                                    End If

                                End If

                                ' importo totale ordini rimasti
                                If ord.side = Side.BACK Then
                                    .ImportoTotaleOrdiniBRim += ord.sizeRemaining
                                Else
                                    .ImportoTotaleOrdiniLRim += ord.sizeRemaining
                                End If
                            End If

                            ' Classification by matched and remaining size: sizeMatched > 0 with
                            ' sizeRemaining > 0 is partial, sizeMatched > 0 with sizeRemaining 0
                            ' is total, and sizeMatched 0 is unmatched. Suffix _P counts BACK
                            ' orders and _B counts LAY orders.
                            If ord.status = OrderStatus.EXECUTABLE Or ord.status = OrderStatus.EXECUTION_COMPLETE Then

                                If ord.sizeMatched > 0 Then

                                    MktMatched += ord.sizeMatched ' per controllare anche modifiche interne

                                    If ord.sizeRemaining > 0 Then
                                        BTRunner(0).NroScAbbinateParzialmente += 1
                                        .NroScAbbinateParzialmente += 1

                                        If ord.side = Side.BACK Then
                                            BTRunner(0).NroScAbbinateParzialmente_P += 1
                                            .NroScAbbinateParzialmente_P += 1
                                        Else
                                            BTRunner(0).NroScAbbinateParzialmente_B += 1
                                            .NroScAbbinateParzialmente_B += 1
                                        End If

                                    Else

                                        BTRunner(0).NroScAbbinateTotalmente += 1
                                        .NroScAbbinateTotalmente += 1
                                        If ord.side = Side.BACK Then
                                            BTRunner(0).NroScAbbinateTotalmente_P += 1
                                            .NroScAbbinateTotalmente_P += 1
                                        Else
                                            BTRunner(0).NroScAbbinateTotalmente_B += 1
                                            .NroScAbbinateTotalmente_B += 1
                                        End If

                                    End If

                                    ' Events, logs and timestamps for a partial match happen only
                                    ' when TryAddParzAbb returns True and MKT_TotMyBetsMatched,
                                    ' which still holds the previous pass's total here, is above
                                    ' -1.
                                    If ord.sizeRemaining > 0 Then
                                        ' segnalo che parte dell'ordine è stato matchato

                                        Dim prof As Decimal = 0
                                        If TryAddParzAbb(ord, prof) Then ' tryadd fa anche un check sulla profondità
                                            If MKT_TotMyBetsMatched > -1 Then
                                                RaiseEvent OrdineParzialmenteAbbinato(Me, ord.betId, prof, ord.sizeRemaining, ord.avgPriceMatched, n, ord.side = Side.BACK)
                                                Me.lastindex_matched_btr1 = n
                                                If GLOB_mymarkets IsNot Nothing Then GLOB_mymarkets.prenotato = True
                                                AddLogMercato(ord.betId, String.Format(My.Resources.RisorseBT.LOG_Parzialmente_abb, ord.sizeMatched.ToString("C2", BTNUMBERFORMAT), ord.sizeRemaining.ToString("C2", BTNUMBERFORMAT)), temaSelezionato.listviewTesto, False, "", ord.betId)
                                                .DateTimeLastParzAbb = Now
                                                .PriceLastAbb = ord.avgPriceMatched
                                                BTRunner(0).DateTimeLastParzAbb = Now

                                                ScriviLogFile("Trading", My.Resources.RisorseBT.Ordine_Parzialmente_Abb & ":  " & ord.betId & " | " & IIf(ord.side = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA) & " | Matched: " & ord.sizeMatched.ToString("C2", BTNUMBERFORMAT) & " | Remaining: " & ord.sizeRemaining.ToString("C2", BTNUMBERFORMAT) & " [ " & BTRunner(n).selectionNameWH & "]" & vbNewLine & My.Resources.RisorseBT.Mercato & ": " & getTitoloMercato(False), Me.idMercato)

                                                nFound = True
                                            End If
                                        End If
                                    Else
                                        ' Requires the full size to be matched, so an order with
                                        ' nothing remaining because part of it did not match does
                                        ' not count. The Find check records each bet id only once
                                        ' across passes.
                                        If ord.size = ord.sizeMatched Then
                                            If m_listaOrdComplAbb.Find(Function(o) o.betid = ord.betId) Is Nothing Then

                                                Dim objord As New modMain.OrdTotAbb With {
                                                    .betid = ord.betId,
                                                    .quotarich = ord.price,
                                                    .datatotabb = Now,
                                                    .quotamediaabb = ord.avgPriceMatched,
                                                    .simulationmode = ModoSIMULAZIONE
                                                }

                                                ' The record is added even when the -1 gate below
                                                ' suppresses the event, so that bet will not raise a
                                                ' full-match event on a later pass.
                                                m_listaOrdComplAbb.Add(objord)

                                                If MKT_TotMyBetsMatched > -1 Then
                                                    RaiseEvent OrdineCompletamenteAbbinato(Me, ord.betId, ord.sizeMatched, ord.avgPriceMatched, n, ord.side = Side.BACK)
                                                    Me.lastindex_matched_btr1 = n
                                                    If GLOB_mymarkets IsNot Nothing Then GLOB_mymarkets.prenotato = True
                                                    AddLogMercato(ord.betId, String.Format(My.Resources.RisorseBT.LOG_Completamente_abb, ord.sizeMatched.ToString("C2", BTNUMBERFORMAT), ord.avgPriceMatched.ToString), temaSelezionato.listviewTesto, False, "", ord.betId)
                                                    .DateTimeLastTotAbb = Now
                                                    .PriceLastAbb = ord.avgPriceMatched
                                                    BTRunner(0).DateTimeLastTotAbb = Now
                                                    ScriviLogFile("Trading", My.Resources.RisorseBT.Ordine_Completamente_Abb & ": " & ord.betId & " | " & IIf(ord.side = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString & " | Matched: " & ord.sizeMatched.ToString("C2", BTNUMBERFORMAT) & " [ " & BTRunner(n).selectionNameWH & "]" & vbNewLine & My.Resources.RisorseBT.Mercato & ": " & getTitoloMercato(False), Me.idMercato)
                                                    nFound = True
                                                End If

                                                ' Runs once per newly recorded fully matched bet,
                                                ' independently of the -1 gate.
                                                VerificaSeDaRipetere(ord.betId)
                                                ' A stop loss whose last trade-closing bet is the
                                                ' fully matched one is deleted and listeners are told the pending stop
                                                ' losses changed.
                                                Dim sl As modMain.clStopLoss = Me.mkt_stopLosses.Find(Function(s) s.idUltimoOrdineChiusuraTrading = ord.betId)
                                                If Not sl Is Nothing Then
                                                    DeleteStopLossTrading(sl.id, STRTG_tipoLato.Entrambi, sl.iBTR, 1.01D, 1000, True)
                                                    RaiseEvent EventoVariatiPendingSLMercato(Me)
                                                End If


                                            End If
                                        End If
                                    End If
                                Else
                                    ' Orders with nothing matched, whether still executable or
                                    ' complete, are counted as unmatched on both the runner and
                                    ' the aggregate.
                                    BTRunner(0).NroScNonAbbinate += 1
                                    .NroScNonAbbinate += 1
                                    If ord.side = Side.BACK Then
                                        BTRunner(0).NroScNonAbbinate_P += 1
                                        .NroScNonAbbinate_P += 1
                                    Else
                                        BTRunner(0).NroScNonAbbinate_B += 1
                                        .NroScNonAbbinate_B += 1
                                    End If
                                End If

                                ' Example: back 10 at average 3.0 adds 20 to leg 1 and subtracts
                                ' 10 from leg 2; lay 10 at 2.0 subtracts 10 from leg 1 and adds 10
                                ' to leg 2. Leg 1 is rounded to cents order by order.
                                ' ExecBStakeXAvgP divided by ImportoTotaleOrdiniBExec gives the
                                ' stake-weighted average back price.
                                If ord.side = Side.BACK Then
                                    ' importo totale ordini eseguiti
                                    .ImportoTotaleOrdiniBExec += ord.sizeMatched
                                    BTRunner(0).ImportoTotaleOrdiniBExec += CDec(ord.sizeMatched)
                                    ' vincita in caso di vittoria
                                    .FLUSSICASHOUT(1) += Math.Round(ord.sizeMatched * (ord.avgPriceMatched - 1), 2)
                                    ' se esce dice uscita da banca = proventi di punta +/- commissioni
                                    .FLUSSICASHOUT(2) -= CDec(ord.sizeMatched)
                                    ' interno
                                    .ExecBStakeXAvgP += ord.sizeMatched * ord.avgPriceMatched
                                Else

                                    ' importo totale ordini eseguiti
                                    .ImportoTotaleOrdiniLExec += ord.sizeMatched
                                    BTRunner(0).ImportoTotaleOrdiniLExec += CDec(ord.sizeMatched)
                                    .FLUSSICASHOUT(1) -= Math.Round(ord.sizeMatched * (ord.avgPriceMatched - 1), 2)
                                    .FLUSSICASHOUT(2) += CDec(ord.sizeMatched)
                                    ' This is the lay counterpart of the stake-weighted price sum;
                                    ' divided by ImportoTotaleOrdiniLExec it gives the weighted
                                    ' average lay price.
                                    .ExecLStakeXAvgP += (CDec(ord.sizeMatched) * CDec(ord.avgPriceMatched))

                                End If

                            End If
                        Next ord

                    End If

                End With
            Next n

            ' A tagged strategy order survives only while its BetID belongs to some EXECUTABLE
            ' order seen above. Completed, cancelled or vanished bets are removed, and ToList lets
            ' removal happen during iteration.
            If Not m_ordiniStratTaggati Is Nothing Then
                For Each strO In m_ordiniStratTaggati.ToList
                    If Not lisBetId.Contains(strO.BetID) Then
                        m_ordiniStratTaggati.Remove(strO)
                    End If
                Next
            End If

            ' Both totals are compared at two decimals, and the flag forces a recalculation even
            ' when they are equal. The flag is cleared at once so the forced recalculation happens
            ' one time.
            If Math.Round(MktMatched, 2) <> Math.Round(MKT_TotMyBetsMatched, 2) Or m_prenotaAGGVincitePot Then

                m_prenotaAGGVincitePot = False

                ' The names run opposite to their use: minPLSeVince starts at -100000000 and
                ' climbs to the highest outcome, while maxPLSeVince starts at 100000000 and falls
                ' to the lowest.
                Dim maxPLSeVince As Decimal = 100000000
                Dim minPLSeVince As Decimal = -100000000
                ' With one winner, a runner's P&L is its own leg 1 plus every other runner's leg
                ' 2. Example: runner 1 legs (20, -10) and runner 2 legs (-10, 10) give 20 + 10 =
                ' 30 if runner 1 wins and -10 - 10 = -20 if runner 2 wins.
                If btMarketbook.numberOfWinners = 1 Then
                    For n = 1 To numero_runners
                        BTRunner(n).PLSeVince = BTRunner(n).FLUSSICASHOUT(1)
                        For r = 1 To numero_runners
                            If r <> n Then
                                BTRunner(n).PLSeVince += BTRunner(r).FLUSSICASHOUT(2)
                            End If
                        Next
                        If BTRunner(n).PLSeVince > minPLSeVince Then minPLSeVince = BTRunner(n).PLSeVince
                        If BTRunner(n).PLSeVince < maxPLSeVince Then maxPLSeVince = BTRunner(n).PLSeVince
                    Next
                ElseIf btMarketbook.numberOfWinners > 1 And btMarketbook.numberOfWinners < 6 Then
                    ' lc holds the runner indexes of the scenario being evaluated: n first, then
                    ' the other winners. calcoloRangePLScenario is called once per combination
                    ' that includes n.
                    Dim lc As New List(Of Integer)
                    ' prima inizializzo tutti i minimi e massimi
                    For n = 1 To numero_runners
                        ' Sentinel starting values for runner n, set before any scenario for n is
                        ' evaluated.
                        BTRunner(n).PLSeVince = -100000000
                        BTRunner(n).PLSeVinceMin = 100000000
                        lc.Add(n)
                        If btMarketbook.numberOfWinners = 2 Then
                            For n1 = 1 To numero_runners
                                If Not lc.Contains(n1) Then
                                    lc.Add(n1)
                                    calcoloRangePLScenario(lc, n, minPLSeVince, maxPLSeVince)
                                    lc.Remove(n1)
                                End If
                            Next
                        ElseIf btMarketbook.numberOfWinners = 3 Then
                            ' The loops pick strictly ascending indexes and skip n through
                            ' lc.Contains, so each combination occurs once. Example: 4 runners, 3
                            ' winners, n = 2 gives (1,3), (1,4) and (3,4).
                            For n1 = 1 To numero_runners - 1
                                If Not lc.Contains(n1) Then
                                    lc.Add(n1)
                                    For k As Integer = n1 + 1 To numero_runners
                                        If Not lc.Contains(k) Then
                                            lc.Add(k)
                                            calcoloRangePLScenario(lc, n, minPLSeVince, maxPLSeVince)
                                            lc.Remove(k)
                                        End If
                                    Next
                                    lc.Remove(n1)
                                End If
                            Next
                        ElseIf btMarketbook.numberOfWinners = 4 Then
                            For n1 = 1 To numero_runners - 2
                                If Not lc.Contains(n1) Then
                                    lc.Add(n1)
                                    For k As Integer = n1 + 1 To numero_runners - 1
                                        If Not lc.Contains(k) Then
                                            lc.Add(k)
                                            For k1 As Integer = k + 1 To numero_runners
                                                If Not lc.Contains(k1) Then
                                                    lc.Add(k1)
                                                    calcoloRangePLScenario(lc, n, minPLSeVince, maxPLSeVince)
                                                    lc.Remove(k1)
                                                End If
                                            Next
                                            lc.Remove(k)
                                        End If
                                    Next
                                    lc.Remove(n1)
                                End If
                            Next

                        ElseIf btMarketbook.numberOfWinners = 5 Then

                            For n1 = 1 To numero_runners - 3
                                If Not lc.Contains(n1) Then
                                    lc.Add(n1)
                                    For k As Integer = n1 + 1 To numero_runners - 2
                                        If Not lc.Contains(k) Then
                                            lc.Add(k)
                                            For k1 As Integer = k + 1 To numero_runners - 1
                                                If Not lc.Contains(k1) Then
                                                    lc.Add(k1)
                                                    For k2 As Integer = k1 + 1 To numero_runners
                                                        If Not lc.Contains(k2) Then
                                                            lc.Add(k2)
                                                            calcoloRangePLScenario(lc, n, minPLSeVince, maxPLSeVince)
                                                            lc.Remove(k2)
                                                        End If
                                                    Next
                                                    lc.Remove(k1)
                                                End If
                                            Next
                                            lc.Remove(k)
                                        End If
                                    Next
                                    lc.Remove(n1)
                                End If
                            Next
                        End If
                        ' Removing n leaves lc empty, ready for the next runner.
                        lc.Remove(n)
                        ' After all scenarios for n, the runner's PLSeVince feeds the highest
                        ' outcome and its PLSeVinceMin feeds the lowest.
                        If BTRunner(n).PLSeVince > minPLSeVince Then minPLSeVince = BTRunner(n).PLSeVince
                        If BTRunner(n).PLSeVinceMin < maxPLSeVince Then maxPLSeVince = BTRunner(n).PLSeVinceMin
                    Next
                End If

                ' Both extremes leave their sentinels only when at least one runner was processed
                ' with 1 to 5 winners. With 0 or 6 or more winners, MKT_MinPL and MKT_MaxPL stay
                ' untouched.
                If maxPLSeVince < 100000000 And minPLSeVince > -100000000 Then
                    ' MKT_MinPL receives the lowest outcome and MKT_MaxPL the highest. The event
                    ' is raised and the ordering flag cleared only when either value actually
                    ' changed.
                    If minPLSeVince <> MKT_MaxPL Or maxPLSeVince <> MKT_MinPL Then
                        MKT_MinPL = maxPLSeVince
                        MKT_MaxPL = minPLSeVince
                        RaiseEvent EventoVariatoPLMaxMin(Me)
                        ordinamentoPLDisp = False
                    End If
                End If


                ' Raised every time the recalculation branch runs, even when the extremes did not
                ' change.
                RaiseEvent EventoAbbinamentoAvvenuto(Me) ' grafico e ladder

            End If

            ' Stored only after the gates above have used the old value, so the next pass compares
            ' against this pass's total.
            MKT_TotMyBetsMatched = MktMatched

            ' Second pass: detects orders that are new or changed compared with the snapshot taken
            ' on the previous call.
            For n = 1 To numero_runners
                Dim runnerMonitor As clBT_Runner = Me.BTRunner(n)
                ' verifica se ci sono cambiamenti nelle scommesse
                Dim lstScommesseTemp As List(Of BookOrder)
                If ModoSIMULAZIONE Then
                    lstScommesseTemp = runnerMonitor.OrdiniSIMULAZIONE
                Else
                    lstScommesseTemp = btMarketbook.runners(runnerMonitor.idB0SuMarketBook).orders
                End If

                If Not lstScommesseTemp Is Nothing Then
                    For Each ord In lstScommesseTemp

                        ' An order counts as unchanged only when a previous order has the same bet
                        ' id, average matched price, remaining, matched and voided sizes, and
                        ' placed date.
                        Dim foundPrecOrderLoop As Boolean = False

                        If Not runnerMonitor.OrdiniPrec Is Nothing Then
                            For Each ordpLoop In runnerMonitor.OrdiniPrec
                                If ordpLoop.betId = ord.betId AndAlso
                                    ordpLoop.avgPriceMatched = ord.avgPriceMatched AndAlso
                                    ordpLoop.sizeRemaining = ord.sizeRemaining AndAlso
                                    ordpLoop.sizeMatched = ord.sizeMatched AndAlso
                                    ordpLoop.placedDate = ord.placedDate AndAlso
                                    ordpLoop.sizeVoided = ord.sizeVoided Then
                                    foundPrecOrderLoop = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Not foundPrecOrderLoop Then ' non c'era
                            ' For a new or changed order, the PIQ row at its price is set to the
                            ' size available on the opposite side at exactly that price minus the
                            ' order's remaining stake, floored at 0. If no opposite-side level has
                            ' that price, PIQ is left unchanged.
                            If BTOptions.Ladder.ColonnaPIQAttiva AndAlso RigaLadderMax = 349 Then
                                Dim rigaOrdine As Long = getRigaQuota(ord.price, RigaLadderMax = 349)
                                Dim idB0SuMarketBook As Integer = runnerMonitor.idB0SuMarketBook
                                If ord.side = Side.BACK Then
                                    With btMarketbook.runners(idB0SuMarketBook).ex
                                        For i1 = 1 To .availableToLay.Count
                                            If .availableToLay(i1 - 1).price = ord.price Then
                                                runnerMonitor.PIQ(rigaOrdine) = .availableToLay(i1 - 1).size - ord.sizeRemaining
                                                If runnerMonitor.PIQ(rigaOrdine) < 0 Then runnerMonitor.PIQ(rigaOrdine) = 0
                                                Exit For
                                            End If
                                        Next
                                    End With
                                ElseIf ord.side = Side.LAY Then
                                    With btMarketbook.runners(idB0SuMarketBook).ex
                                        For i1 = 1 To .availableToBack.Count
                                            If .availableToBack(i1 - 1).price = ord.price Then
                                                runnerMonitor.PIQ(rigaOrdine) = .availableToBack(i1 - 1).size - ord.sizeRemaining
                                                If runnerMonitor.PIQ(rigaOrdine) < 0 Then runnerMonitor.PIQ(rigaOrdine) = 0
                                                Exit For
                                            End If
                                        Next
                                    End With
                                End If
                            End If
                            ' Any new or changed order, on any runner, is enough to trigger the
                            ' notifications at the end.
                            nFound = True
                        Else
                            ' For an unchanged order, PIQ can only decrease. Example: stored 50,
                            ' available 80, remaining 20 gives 60, which is not lower, so it stays
                            ' 50; if available drops to 60, then 40 replaces it.
                            If BTOptions.Ladder.ColonnaPIQAttiva AndAlso RigaLadderMax = 349 Then
                                Dim rigaOrdine As Long = getRigaQuota(ord.price, RigaLadderMax = 349)
                                Dim idB0SuMarketBook As Integer = runnerMonitor.idB0SuMarketBook
                                If ord.side = Side.BACK Then
                                    With btMarketbook.runners(idB0SuMarketBook).ex
                                        For i1 = 1 To .availableToLay.Count
                                            If .availableToLay(i1 - 1).price = ord.price Then
                                                ' Exits without writing when the recomputed value
                                                ' would not lower the stored PIQ.
                                                If .availableToLay(i1 - 1).size - ord.sizeRemaining >= runnerMonitor.PIQ(rigaOrdine) Then Exit For
                                                runnerMonitor.PIQ(rigaOrdine) = .availableToLay(i1 - 1).size - ord.sizeRemaining
                                                If runnerMonitor.PIQ(rigaOrdine) < 0 Then runnerMonitor.PIQ(rigaOrdine) = 0
                                                Exit For
                                            End If
                                        Next
                                    End With
                                ElseIf ord.side = Side.LAY Then
                                    With btMarketbook.runners(idB0SuMarketBook).ex
                                        For i1 = 1 To .availableToBack.Count
                                            If .availableToBack(i1 - 1).price = ord.price Then
                                                If .availableToBack(i1 - 1).size - ord.sizeRemaining >= runnerMonitor.PIQ(rigaOrdine) Then Exit For
                                                runnerMonitor.PIQ(rigaOrdine) = .availableToBack(i1 - 1).size - ord.sizeRemaining
                                                If runnerMonitor.PIQ(rigaOrdine) < 0 Then runnerMonitor.PIQ(rigaOrdine) = 0
                                                Exit For
                                            End If
                                        Next
                                    End With
                                End If
                            End If
                        End If
                    Next

                    ' The check for orders that disappeared runs only while nFound is still False,
                    ' so once any runner has reported a change, later runners skip it.
                    If Not nFound Then
                        If Not runnerMonitor.OrdiniPrec Is Nothing Then
                            For Each ordp In runnerMonitor.OrdiniPrec
                                Dim found As Boolean = False
                                For Each ord In lstScommesseTemp
                                    If ordp.betId = ord.betId AndAlso
                                        ordp.avgPriceMatched = ord.avgPriceMatched AndAlso
                                        ordp.sizeRemaining = ord.sizeRemaining AndAlso
                                        ordp.sizeMatched = ord.sizeMatched AndAlso
                                        ordp.placedDate = ord.placedDate AndAlso
                                        ordp.sizeVoided = ord.sizeVoided Then
                                        found = True
                                        Exit For
                                    End If
                                Next
                                If Not found Then
                                    nFound = True
                                    Exit For
                                End If
                            Next
                        Else
                            ' With no snapshot yet, any current order counts as a change, while an
                            ' empty list does not.
                            If lstScommesseTemp.Count > 0 Then
                                nFound = True
                            End If
                        End If
                    End If
                End If

                ' The snapshot is replaced with a fresh list on every pass, and becomes empty when
                ' the runner has no order list.
                runnerMonitor.OrdiniPrec = New List(Of BookOrder)
                If Not lstScommesseTemp Is Nothing Then
                    runnerMonitor.OrdiniPrec = lstScommesseTemp.ToList
                End If

            Next

            ' The forcing flag raises the notifications even without detected changes and is
            ' cleared so it acts only once.
            If nFound Or m_ForzaEvCambScommSimulChanged Then
                RaiseEvent EventoCambiateScommesseMercato()
                GLOB_frmeventi?.SR_NOTIFICA_UpdateBetsOnMarketList(Me)
                PRENOTA_AggOrdiniAttuali = True
                m_ForzaEvCambScommSimulChanged = False
                GLOB_frmeventi?.SR_NOTIFICA_UpdateMercato(Me, False, True)
            End If


        Catch ex As Exception
            ' Any exception ends the method at the point where it occurred; counters, maps and
            ' snapshots keep the values they had reached, and nothing is rethrown.
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
