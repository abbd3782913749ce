' Processes each market book snapshot for one market and brings the market object's runners,
' ladders, charts, orders and events up to date. In simulation mode it first rebuilds the
' simulated ladders from the book and matches the simulated orders, both against the best prices
' and against each other. It then handles the change into SUSPENDED, CLOSED or OPEN once per
' change, by comparing against the previous status. It also tracks the in-play state. On OPEN
' books it recomputes traded volumes, ladder arrays, book percentages, cashouts and strategy
' checks. The flag m_primaelab_book_fatta stays False until the end of the first pass, so every
' step of that pass treats the book as initial rather than live.
Imports SyriRen.ModApiBetfair
Imports SyriRen.modLadder
Imports SyriRen.modMain
Imports SyriRen.modStrategie
Imports Betfair.ESAClient.Protocol

Partial Public Class clsBTMercato

#Region "Dichiarazioni"

    ''' <summary>
    ''' Runners are read from index 1 to numero_runners, and each is tied to its book entry through
    ''' idB0SuMarketBook. Slot 0 of BTRunner holds market-wide totals (Volumi(0), NroScNonAbbinate).
    ''' The method contains no Await, so it runs to the end on the caller's thread. Any exception is
    ''' logged, and the rest of that book's processing is skipped.
    ''' </summary>
    Private Async Sub M_ElaboraMarketBook()

        ' These early exits leave ultimoAggBook unchanged, unlike the Catch path, which still
        ' stamps it.
        If numero_runners = 0 Then Exit Sub
        If btMarketbook Is Nothing Then Exit Sub

        Try

            ' The link between catalogue runners and book runners is built once, and then retried
            ' on each book until M_AggiornaRif_MKTC_MKTB returns True. The idB0SuMarketBook
            ' indexes used everywhere below depend on it.
            If Not m_creato_rif_CAT_BOOK AndAlso btMarketbook IsNot Nothing Then
                m_creato_rif_CAT_BOOK = M_AggiornaRif_MKTC_MKTB()
            End If

            ' The status is read once, so every branch below works from the same value. It becomes
            ' m_statomercato_prec once the status handling has finished.
            Dim m_status As MarketStatus = btMarketbook.status

            ' The simulated ladders are rebuilt from the real book on each pass. Resting simulated
            ' orders added to them below therefore last only until the next book replaces the
            ' lists.
            If ModoSIMULAZIONE Then

                'Aggiornamento volumi a disposizione simulazione
                For i = 1 To Me.numero_runners
                    ' New PriceSize objects are created rather than reusing the book's entries.
                    ' The size increases made when a resting order merges into a level therefore
                    ' change only the simulated copy.
                    Me.BTRunner(i).ATLSimul = New List(Of PriceSize)
                    ' idB0SuMarketBook gives the position of this runner inside
                    ' btMarketbook.runners. Catalogue order and book order are not assumed to
                    ' match.
                    Dim idBK As Integer = Me.BTRunner(i).idB0SuMarketBook
                    For Each ptd In btMarketbook.runners(idBK).ex.availableToLay
                        Me.BTRunner(i).ATLSimul.Add(New PriceSize With {.price = ptd.price, .size = ptd.size})
                    Next
                    Me.BTRunner(i).ATBSimul = New List(Of PriceSize)
                    For Each ptd In btMarketbook.runners(idBK).ex.availableToBack
                        Me.BTRunner(i).ATBSimul.Add(New PriceSize With {.price = ptd.price, .size = ptd.size})
                    Next

                Next

                '---------------------------  MATCH ORDINI CON le ABBINATE  --------------------------------------------------
                Dim contaruners As Integer = 0
                For Each rk In btMarketbook.runners
                    contaruners = contaruners + 1
                    ' The loop walks the book's runners only to count them. Each BTRunner slot
                    ' reads its own mapped entry through idB0SuMarketBook, not rk.
                    Dim exSimul = btMarketbook.runners(Me.BTRunner(contaruners).idB0SuMarketBook).ex
                    ' An empty side yields 0. For a back order that means price <= 0, so no match
                    ' for any positive price. Example: a back at 2.0 with best back 2.1 matches at
                    ' 2.1; a back at 2.2 does not.
                    Dim bestSimulBack = If(exSimul.availableToBack.Count > 0, exSimul.availableToBack(0).price, 0)
                    Dim bestSimulLay = If(exSimul.availableToLay.Count > 0, exSimul.availableToLay(0).price, 0)
                    '--------------------------------------------------------------------------------------------------------
                    '                                   MATCH DEGLI ORDINI SIMULAZIONE
                    '                           Cerco i book order da abbinare e li abbino.
                    '--------------------------------------------------------------------------------------------------------
                    'ORDINI PUNTA in MATCHING SIMULAZIONE: punta se l'order è: back e order.price <= bestaviblebuy
                    For Each bko In Me.BTRunner(contaruners).OrdiniSIMULAZIONE.FindAll(Function(x) (x.status = OrderStatus.EXECUTABLE) OrElse (x.status = OrderStatus.EXECUTION_COMPLETE And x.sizeRemaining > 0))

                        ' Only orders that are executable, or marked complete but with size left,
                        ' are examined. A match fills the whole order in one step at the current
                        ' best price. The available size at that price is not compared with the
                        ' order size.
                        If bko.side = Side.BACK Then
                            ' The best prices are read from this book, so simulated orders are
                            ' matched against the prices offered now.
                            If bko.price <= bestSimulBack Then
                                ' The fill records the full order size. The average price is the
                                ' book's best price, not the price requested, so a back at 2.0
                                ' against best 2.1 shows 2.1.
                                bko.status = OrderStatus.EXECUTION_COMPLETE
                                bko.sizeMatched = bko.size
                                bko.avgPriceMatched = bestSimulBack
                                bko.sizeRemaining = 0
                                bko.lastMatchedDate = Now
                            Else
                                'CASO IN CUI NON MATCHA IMMEDIATAMENTE
                                'AGGIORNO ONDA LA MAPPA di Abbinate.

                                'AGGIORNARE LA MAPPA.
                                Dim pz As New PriceSize With {.price = bko.price, .size = bko.sizeRemaining}

                                ' An unmatched back order rests on the simulated lay side, which
                                ' is kept in ascending price order. It is inserted before the
                                ' first higher price, merged into an equal price, or appended when
                                ' highest. Example: ATL [2.0, 2.2] with a back at 2.1 gives [2.0,
                                ' 2.1, 2.2]; a back at 2.2 adds its remainder to the 2.2 level.
                                Dim inserted As Boolean = False
                                For Each pzz In BTRunner(contaruners).ATLSimul
                                    If pz.price < pzz.price Then
                                        ' Changing the list inside For Each works here only
                                        ' because Exit For follows at once. Continuing the
                                        ' enumeration after Insert would throw
                                        ' InvalidOperationException.
                                        Me.BTRunner(contaruners).ATLSimul.Insert(Me.BTRunner(contaruners).ATLSimul.IndexOf(pzz), pz)
                                        inserted = True
                                        Exit For
                                    ElseIf pz.price = pzz.price Then
                                        pzz.size += pz.size
                                        inserted = True
                                        Exit For
                                    End If
                                Next

                                If Not inserted Then
                                    Me.BTRunner(contaruners).ATLSimul.Add(pz)
                                End If

                            End If
                        ElseIf bko.side = Side.LAY Then
                            ' A best lay price of 0 means there was no lay price, so that case must
                            ' not count as a match.
                            If bko.price >= bestSimulLay And bestSimulLay > 0 Then
                                ' A lay that crosses is filled in full at the best lay price.
                                ' Example: a lay at 3.0 with best lay 2.9 records avgPriceMatched
                                ' 2.9.
                                bko.status = OrderStatus.EXECUTION_COMPLETE
                                bko.sizeMatched = bko.size
                                bko.avgPriceMatched = bestSimulLay
                                bko.sizeRemaining = 0
                                bko.lastMatchedDate = Now
                            Else
                                'CASO IN CUI NON MATCHA IMMEDIATAMENTE
                                'AGGIORNO ANCHE LA MAPPA.

                                'AGGIORNARE LA MAPPA DELLE ABBINATE!!!
                                Dim pz As New PriceSize With {.price = bko.price, .size = bko.sizeRemaining}

                                ' An unmatched lay order rests on the simulated back side, which
                                ' is kept in descending price order. It goes before the first
                                ' lower price, merges into an equal one, or is appended when
                                ' lowest. Example: ATB [3.0, 2.8] with a lay at 2.9 gives [3.0,
                                ' 2.9, 2.8].
                                Dim inserted As Boolean = False
                                For Each pzz In BTRunner(contaruners).ATBSimul
                                    If pz.price > pzz.price Then
                                        Me.BTRunner(contaruners).ATBSimul.Insert(Me.BTRunner(contaruners).ATBSimul.IndexOf(pzz), pz)
                                        inserted = True
                                        Exit For
                                    ElseIf pz.price = pzz.price Then
                                        pzz.size += pz.size
                                        inserted = True
                                        Exit For
                                    End If
                                Next

                                If Not inserted Then
                                    Me.BTRunner(contaruners).ATBSimul.Add(pz)
                                End If

                            End If
                        End If
                    Next
                    '--------------------------------------------------------------------------------------------------------
                    'ORDINI MATCH SIMULAZIONE esecuzione o parziale.
                    '--------------------------------------------------------------------------------------------------------
                    For Each bkLAY In BTRunner(contaruners).OrdiniSIMULAZIONE.FindAll(Function(x) ((x.status = OrderStatus.EXECUTABLE) OrElse (x.status = OrderStatus.EXECUTION_COMPLETE And x.sizeRemaining > 0)) AndAlso (x.side = Side.LAY)).OrderBy(Function(z) z.price).ToList
                        ' Simulated orders of the same runner are then crossed against each other.
                        ' Lays are taken cheapest first and backs dearest first, so the widest
                        ' crossing pairs meet first. Orders filled against the book above now have
                        ' sizeRemaining 0 and drop out of both selections.
                        For Each bkBACK In BTRunner(contaruners).OrdiniSIMULAZIONE.FindAll(Function(x) ((x.status = OrderStatus.EXECUTABLE) OrElse (x.status = OrderStatus.EXECUTION_COMPLETE And x.sizeRemaining > 0)) AndAlso (x.side = Side.BACK)).OrderByDescending(Function(z) z.price).ToList
                            'BACK: order.sizeRemaining > 0 E bkLAY.price <= bkBACK.price:
                            '   1) nel caso bkLAY.placeddate < di bkBACK.placeddate:
                            '       bkLAY.avgPrice = bkBACK.price  /  bkBACK.avgPrice = bkBACK.price
                            '   2) nel caso bkLAY.placeddate > di bkBACK.placeddate:
                            '       bkLAY.avgPrice = bkLAY.price  /  bkBACK.avgPrice = bkLAY.price
                            If bkLAY.sizeRemaining > 0 And bkBACK.sizeRemaining > 0 Then
                                ' A pair crosses when the back price is at or above the lay price.
                                If bkBACK.price >= bkLAY.price Then
                                    ' The quantity matched is the smaller remainder. Example: lay
                                    ' remaining 10 and back remaining 4 gives 4 matched, leaving
                                    ' the lay with 6.
                                    Dim qtaAbb = Math.Min(bkLAY.sizeRemaining, bkBACK.sizeRemaining)
                                    'ASSEGNO IL PREZZO MEDIO IN BASE ALLA placeddate:
                                    Dim prezzoAbb = If(bkBACK.placeddate > bkLAY.placeddate, bkLAY.price, bkBACK.price)
                                    ' The match price is that of the order placed first (the lay's
                                    ' price when the back came later). The running average is
                                    ' weighted by size, and must be computed before sizeMatched
                                    ' grows below, or the new quantity would count twice. Example:
                                    ' 4 matched at 2.0, then 6 at 2.2, gives (2.0*4 + 2.2*6)/10 =
                                    ' 2.12.
                                    bkBACK.avgPriceMatched = (bkBACK.avgPriceMatched * bkBACK.sizeMatched + prezzoAbb * qtaAbb) / (bkBACK.sizeMatched + qtaAbb)
                                    bkLAY.avgPriceMatched = (bkLAY.avgPriceMatched * bkLAY.sizeMatched + prezzoAbb * qtaAbb) / (bkLAY.sizeMatched + qtaAbb)
                                    bkLAY.sizeMatched += qtaAbb
                                    bkBACK.sizeMatched += qtaAbb
                                    bkBACK.sizeRemaining -= qtaAbb
                                    bkLAY.sizeRemaining -= qtaAbb

                                    ' The remainder is clamped to 0 and the order marked complete.
                                    ' Later inner iterations then skip it through the
                                    ' sizeRemaining > 0 test.
                                    If bkBACK.sizeRemaining <= 0 Then
                                        bkBACK.status = OrderStatus.EXECUTION_COMPLETE
                                        bkBACK.sizeRemaining = 0
                                    End If
                                    If bkLAY.sizeRemaining <= 0 Then
                                        bkLAY.status = OrderStatus.EXECUTION_COMPLETE
                                        bkLAY.sizeRemaining = 0
                                    End If

                                End If
                            End If

                        Next

                    Next

                Next

            End If


            '****************************** STATUS ********************** 
            If m_status = MarketStatus.SUSPENDED Then
                ' This block runs only on the first SUSPENDED book after another status, because
                ' m_statomercato_prec is updated on every pass once the status handling has
                ' finished.
                If m_statomercato_prec <> MarketStatus.SUSPENDED Then
                    ' A running race timer gets a final RaceTimerTick with the (True, False) flags
                    ' before it is stopped.
                    If m_RaceTimer.Enabled Then
                        RaiseEvent RaceTimerTick(Me, True, False)
                        m_RaceTimer.Stop()
                    End If

                    ' On the very first book the market was already suspended when first seen. It
                    ' is then reported with False, and no suspension time or log line is recorded.
                    If m_primaelab_book_fatta Then
                        MKT_datasospeso = Now
                        AddLogMercato("", My.Resources.RisorseBT.MERCATO_SOSPESO, temaSelezionato.testoLVblu, False, "", "")
                        RaiseEvent DivieneSospeso(Me, True)
                    Else
                        RaiseEvent DivieneSospeso(Me, False)
                    End If
                    'REIMPOSTAZIONI
                    StatoPrevisioneVincita = False

                    ' Each runner's chart gets a suspension-start mark. The matching end mark is
                    ' added when the market reopens from SUSPENDED.
                    For i = 1 To numero_runners
                        BTRunner(i).puntigrafico.Add(New modMain.PuntoGrafico With {.tipoPunto = modMain.tipoPuntoGrafico.INIZIOSOSP, _
                                                                                    .datatempo = Now})
                    Next

                    ' The conditional-bet deletion is called only when at least one stop loss is
                    ' registered. Its arguments cover both sides and prices from 1.01 to 1000.
                    If mkt_stopLosses.Count > 0 Then
                        DeleteScommessaCond("", True, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True, "")
                    End If
                    ' The flag is left for other code to refresh the current orders after the
                    ' suspension.
                    PRENOTA_AggOrdiniAttuali = True
                    If modMain.GLOB_frmeventi IsNot Nothing Then
                        modMain.GLOB_frmeventi.SR_NOTIFICA_UpdateMercato(Me, True, False)
                    End If

                    ' Orders waiting to be repeated are discarded by replacing the list.
                    mkt_ordinidaripetere = New List(Of clScommessaDaRipetere)
                    ' Automatic cashouts set to switch off on suspension are disabled, for the
                    ' market total and for each runner. VariatoCOAutoSel is raised for each runner
                    ' affected.
                    If cashoutAutoTOT_DisSosp Then cashoutAutoTOT_ON = False
                    For i = 1 To numero_runners
                        If BTRunner(i).CashoutSELautomaticoDisattivaSosp Then
                            BTRunner(i).CashoutSELautomaticoON = False
                            RaiseEvent VariatoCOAutoSel(Me, i)
                        End If

                        ' The ladder arrays are replaced with empty ones of RigaLadderMax + 1
                        ' elements (VB array bounds). Prices from before the suspension are
                        ' therefore not kept while the market is suspended.
                        BTRunner(i).availabletoback = New Decimal(RigaLadderMax) {}
                        BTRunner(i).availabletolay = New Decimal(RigaLadderMax) {}

                    Next

                    ' The timers are reset on entering suspension, as they also are on closing.
                    TIMERS_Reset()

                End If

            ElseIf m_status = MarketStatus.CLOSED Then
                ' This block runs on the first CLOSED book after another status.
                If m_statomercato_prec <> MarketStatus.CLOSED Then
                    ' -1 marks the book percentages as unavailable. The OPEN branch uses the same
                    ' sentinel when any runner lacks a price.
                    MKT_PercentualePunta = -1
                    MKT_PercentualeBanca = -1

                    ' The catalogue-to-book runner link is rebuilt before settlement, so winners
                    ' and runner order reflect the closed book.
                    M_AggiornaRif_MKTC_MKTB()
                    For i = 1 To numero_runners
                        BTRunner(i).MKT_Chiuso_PL_Lordo = 0
                    Next

                    ' Simulated settlement: each runner adds cash flow 1 when EIBTRVincente says
                    ' it won, and cash flow 2 otherwise. The amount goes to both its own total and
                    ' the market total.
                    If ModoSIMULAZIONE Then
                        MKT_Chiuso_PL_Lordo = 0
                        ' market_Win is reassigned for each runner. It therefore holds the current
                        ' runner's outcome when that runner's orders are recorded just below.
                        Dim market_Win As Boolean
                        For i = 1 To Me.numero_runners
                            If EIBTRVincente(i) Then
                                BTRunner(i).MKT_Chiuso_PL_Lordo += BTRunner(i).FLUSSICASHOUT(1)
                                MKT_Chiuso_PL_Lordo += BTRunner(i).FLUSSICASHOUT(1)

                                market_Win = True
                            Else
                                BTRunner(i).MKT_Chiuso_PL_Lordo += BTRunner(i).FLUSSICASHOUT(2)
                                MKT_Chiuso_PL_Lordo += BTRunner(i).FLUSSICASHOUT(2)
                                market_Win = False
                            End If

                            '----------------------------- RECORD IN ClearedOrderSummary se SIMULAZIONE ---------------------------------------
                            For Each bko In BTRunner(i).OrdiniSIMULAZIONE.FindAll(Function(x) x.status = OrderStatus.EXECUTION_COMPLETE And x.sizeMatched > 0)

                                ' Dates are stored in UTC, matching the form of cleared-order data
                                ' from the exchange.
                                Dim cASSUM As New ClearedOrderSummary With {.betId = bko.betId, .eventId = idEvento, .eventTypeId = idSport, .marketId = idMercato, .handicap = BTRunner(i).handicap, _
                                                                            .selectionId = BTRunner(i).selectionId}
                                cASSUM.placedDate = bko.placedDate.ToUniversalTime
                                cASSUM.settledDate = Now.ToUniversalTime
                                cASSUM.betCount = 1
                                cASSUM.persistenceType = bko.persistenceType
                                cASSUM.lastMatchedDate = bko.lastMatchedDate.ToUniversalTime
                                cASSUM.priceMatched = bko.avgPriceMatched
                                cASSUM.orderType = OrderType.LIMIT
                                cASSUM.priceRequested = bko.price
                                ' The settled size is the full order size, not sizeMatched.
                                cASSUM.sizeSettled = bko.size
                                cASSUM.side = bko.side
                                cASSUM.customerOrderRef = bko.CustomerOrderRef
                                cASSUM.customerStrategyRef = bko.CustomerStrategyRef
                                cASSUM.commission = 0
                                ' A back wins on a winning runner, and a lay wins on a losing
                                ' runner.
                                cASSUM.betOutcome = IIf((market_Win = True And bko.side = Side.BACK) Or (market_Win = False And bko.side = Side.LAY), "WON", "LOST")
                                With cASSUM
                                    .itemDescription = New Itemdescription
                                    .itemDescription.marketDesc = Me.btMarketcatalogue.marketName
                                    .itemDescription.eventDesc = Me.btMarketcatalogue.event.name
                                    .itemDescription.runnerDesc = BTRunner(i).selectionNameWH

                                    ' Worked profits for size 10 matched at 3.0: a back that won
                                    ' gives (3.0-1)*10 = 20, and one that lost gives -10. A lay
                                    ' that won gives +10, and one that lost gives -(3.0-1)*10 =
                                    ' -20. Commission on each record stays 0.
                                    If bko.side = Side.BACK Then
                                        If .betOutcome = "WON" Then
                                            .profit = (.priceMatched - 1) * .sizeSettled
                                        Else
                                            .profit = -(.sizeSettled)
                                        End If
                                    ElseIf bko.side = Side.LAY Then
                                        If .betOutcome = "WON" Then
                                            .profit = .sizeSettled
                                        Else
                                            .profit = -(.priceMatched - 1) * .sizeSettled
                                        End If
                                    End If
                                End With
                                SIMULclearedOrders.Add(cASSUM)
                            Next

                        Next
                        ' Commission is charged only on a positive gross market result, and placed
                        ' on the last cleared record. It is the gross result times marketBaseRate
                        ' percent. Example: gross 50 at rate 5 gives 2.5.
                        If MKT_Chiuso_PL_Lordo > 0 Then
                            SIMULclearedOrders.Last.commission = MKT_Chiuso_PL_Lordo * CDec(btMarketcatalogue.description.marketBaseRate) / 100
                        End If

                        AddLogMercato("", My.Resources.RisorseBT.Risultato_Lordo_Finale & ": " & MKT_Chiuso_PL_Lordo.ToString("C2", BTNUMBERFORMAT), temaSelezionato.testoLVblu, False, "", "")
                        ' In simulation the final P/L is known at this point. In live mode
                        ' tryGetPLFinale, called after the status handling, fetches it instead.
                        LettiPLFinali = True
                        RaiseEvent OttenutiPLFinali(Me)

                    End If



                    ' m_mercatoCHIUSO makes the closing cleanup happen once per instance, even if
                    ' the status leaves CLOSED and returns to it.
                    If Not Me.m_mercatoCHIUSO Then
                        If m_RaceTimer.Enabled Then
                            RaiseEvent RaceTimerTick(Me, True, False)
                            m_RaceTimer.Stop()
                        End If

                        ' As with suspension, a market already closed on the first book is
                        ' reported with False, and MKT_datachiusura is left unset.
                        If m_primaelab_book_fatta Then
                            MKT_datachiusura = Now
                            RaiseEvent DivieneChiuso(Me, True)
                            AddLogMercato("", My.Resources.RisorseBT.MERCATO_CHIUSO & ", " & My.Resources.RisorseBT.VINCENTE & " " & GetNomiVincitori(), temaSelezionato.testoLVblu, False, "", "")
                        Else
                            RaiseEvent DivieneChiuso(Me, False)
                        End If
                        ' The runner count is recomputed after closing, once runner states are
                        ' final.
                        numero_runners_AWLP = ContaRunnersAWLP()

                        ' Pending orders, trading stop losses and conditional bets are all removed
                        ' on both sides, over the 1.01 to 1000 price span.
                        DeletePendingOrder("", True, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                        DeleteStopLossTrading("", modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                        DeleteScommessaCond("", False, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True, "")

                        StatoPrevisioneVincita = False
                        cashoutAutoTOT_ON = False
                        For i = 1 To numero_runners

                            BTRunner(i).puntigrafico.Add(New modMain.PuntoGrafico With {.tipoPunto = modMain.tipoPuntoGrafico.CHIUSURA, _
                                                                                        .datatempo = Now})
                            BTRunner(i).availabletoback = New Decimal(RigaLadderMax) {}
                            BTRunner(i).availabletolay = New Decimal(RigaLadderMax) {}
                            ' PLSeVince is zeroed only in live mode. Simulation keeps the value
                            ' computed for its own settlement.
                            If Not ModoSIMULAZIONE Then
                                BTRunner(i).PLSeVince = 0
                            End If
                        Next

                        If Not GLOB_mymarkets Is Nothing Then
                            ' Slot 0 holds the market-wide bet counts. If any bet was still
                            ' unmatched or partly matched, GLOB_mymarkets is flagged.
                            If BTRunner(0).NroScAbbinateParzialmente > 0 Or BTRunner(0).NroScNonAbbinate > 0 Then
                                GLOB_mymarkets.prenotato = True
                            End If
                        End If
                        If Not GLOB_GestoreSegnali Is Nothing Then
                            GLOB_GestoreSegnali.NotificaChiusuraMercato(idMercato, idEvento)
                        End If
                        ' The flag is set only after all the cleanup, so an exception part-way
                        ' through lets the cleanup run again on the next closed book.
                        m_mercatoCHIUSO = True
                    End If

                    If modMain.GLOB_frmeventi IsNot Nothing Then
                        modMain.GLOB_frmeventi.SR_NOTIFICA_UpdateMercato(Me, True, False)
                    End If

                    TIMERS_Reset()

                End If

            ElseIf m_status = MarketStatus.OPEN Then
                ' This block runs on the first OPEN book after another status.
                If m_statomercato_prec <> MarketStatus.OPEN Then

                    'SE PRIMA ELABORAZIONE BOOK. 
                    If m_primaelab_book_fatta Then
                        MKT_dataNuovamenteAperto = Now
                        RaiseEvent DivieneAperto(Me, True)

                        ' The suspension-end chart mark is added only when the previous status was
                        ' SUSPENDED, pairing with the mark added on suspension.
                        If m_statomercato_prec = MarketStatus.SUSPENDED Then
                            For i = 1 To numero_runners
                                BTRunner(i).puntigrafico.Add(New modMain.PuntoGrafico With {.tipoPunto = modMain.tipoPuntoGrafico.FINESOSP, _
                                                                                            .datatempo = Now})
                            Next
                        End If

                        AddLogMercato("", My.Resources.RisorseBT.Il_mercato_e_aperto, temaSelezionato.testoLVblu, False, "", "")
                    Else
                        RaiseEvent DivieneAperto(Me, False)
                    End If

                    If modMain.GLOB_frmeventi IsNot Nothing Then
                        modMain.GLOB_frmeventi.SR_NOTIFICA_UpdateMercato(Me, True, False)
                    End If

                End If
            End If

            ' In live mode the final P/L is requested on every book, whatever the status.
            If Not ModoSIMULAZIONE Then
                tryGetPLFinale()
            End If

            'ES: ELIMINO ESECUTORI STRAT SPENTI MA SE TERMIANTI A CHIUSURA MERCATO
            If m_status = MarketStatus.CLOSED Then
                ' Strategies marked DisapplicaSeChiuso are removed once DeltaTDisapplica has
                ' passed since closing. Because this check runs on every closed book, removal
                ' happens on the first book after that delay. A market first seen already closed
                ' has no closing time, and is never cleared this way.
                For Each es In EsecutoriStrategia
                    If es.Strategia(False) IsNot Nothing Then
                        If es.Strategia(False).DisapplicaSeChiuso Then
                            If MKT_datachiusura <> Nothing AndAlso Now - MKT_datachiusura > es.Strategia(False).DeltaTDisapplica Then
                                es.StatoStrategia = False
                                es.Strategia(False) = Nothing
                            End If
                        End If
                    End If
                Next
            End If

#Region "INGIOCO"
            ' The status is stored after all transition blocks, so the next book compares against
            ' this one and each transition fires once.
            m_statomercato_prec = m_status

            'PER IL TENNIS DEVO ASSOLUTAMENTE usare la dataingioco del mercato WINNER cosi tutti i relativi mercati avranno lo stesso tempo di partita!
            If btMarketbook.inplay Then

                ' For the two sport ids tested here, a missing in-play start time is copied from
                ' the first market of the same event whose name is Match Odds.
                If (idSport = "7" = True) Or (idSport = "4339" = True) Then
                    If Me.MKT_dataingioco = Nothing Then
                        For Each gl In BTListaMercati.FindAll(Function(y) (y.idEvento = Me.idEvento) And (y.btMarketcatalogue.marketName = "Match Odds"))
                            Me.MKT_dataingioco = gl.MKT_dataingioco
                            Exit For
                        Next
                    End If

                    '*********** AVVIO DEL TEMPO SE OPEN *** HO appena sbloccato le scommes:
                    If (btMarketbook.status = MarketStatus.OPEN) AndAlso (RACE_TotSecs > 0) Then

                        ' Comparing a Date with Nothing compares it with its default value, so
                        ' this means an in-play time is set. The timer starts only while elapsed
                        ' time is under RACE_TotSecs seconds and it is not already running, and
                        ' the start sends RaiseEvent flags (False, True).
                        If MKT_dataingioco > Nothing Then
                            If RACE_timeelapsed.TotalMilliseconds < (Me.RACE_TotSecs * 1000) Then
                                If Not Me.m_RaceTimer.Enabled Then
                                    Me.m_RaceTimer.Start()
                                    RaiseEvent RaceTimerTick(Me, False, True)
                                End If
                            End If
                        End If
                    End If
                End If

                ' This block runs once when in-play begins, whether detected on a live book or on
                ' the first book.
                If Not MKT_ingioco Then

                    If m_primaelab_book_fatta Then

                        ' When in-play begins on a later book, the current time replaces any time
                        ' copied from the sibling market above. On the first book the real start
                        ' is unknown, so the time is left as it was.
                        MKT_dataingioco = Now

                        ' Starting prices are captured once per instance. BestAvToBack and
                        ' BestAvToLay still hold the previous book's values here, because the OPEN
                        ' block recomputes them further down.
                        If Not m_startingPricesMemorizzati Then
                            For i = 1 To numero_runners
                                BTRunner(i).StartingBATB = BTRunner(i).BestAvToBack
                                BTRunner(i).StartingBATL = BTRunner(i).BestAvToLay
                            Next
                            m_startingPricesMemorizzati = True
                        End If
                    End If

                    MKT_ingioco = True

                    ' The flag tells handlers whether in-play was detected live (True) or was
                    ' already the case on the first book (False).
                    RaiseEvent MKTPassaInGioco(Me, m_primaelab_book_fatta)

                    ' Find returns Nothing for non-football events or unknown ones, and then no
                    ' badge load is started.
                    Dim gl_evento As clGaglEventoCalcio = listaGaglEventiCalcio.Find(Function(y) (y.eventId = idEvento))
                    'SE NON è UN EVENTO CALCIO O NON TROVO IL GLEVENTO CALCIO GLI OBBIETTIVI .NETTI NON SONO CALCOLATI
                    If gl_evento IsNot Nothing Then
                        ' This is an Async Sub, so the caller does not wait for it. The badge load
                        ' is started without waiting for it, so the rest of the method (the
                        ' OPEN-market processing included) finishes before the caller gets
                        ' control back.
                        Dim caricamentoIMG = gl_evento.caricaIMGgagliardetti()
                    End If

                    '**************************************************************************************************************************************************************
                    AddLogMercato("", IIf(m_primaelab_book_fatta, Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(My.Resources.RisorseBT.IN_GIOCO.ToLower) & " (" & My.Resources.RisorseBT.Adesso & ")", My.Resources.RisorseBT.Il_mercato_risulta_in_gioco), temaSelezionato.testoLVblu, False, "", "")
                End If

            Else
                ' On leaving in-play, the race timer for those two sports is stopped. The exit
                ' event is raised only if the market was in play.
                If MKT_ingioco Then
                    If (idSport = "7" = True) Or (idSport = "4339" = True) Then
                        If m_RaceTimer.Enabled Then m_RaceTimer.Stop()
                    End If
                    RaiseEvent MKTEsceDaInGioco(Me)
                End If
                MKT_ingioco = False
            End If

#End Region

            ' The bulk of the recalculation runs only on OPEN books, so suspended and closed
            ' markets keep their last computed figures.
            If m_status = MarketStatus.OPEN Then
                'ABBINATE MERCATO
                If btMarketbook.LastMatchTime IsNot Nothing Then

                    ' Matched totals are compared to the cent, and a rise is reported with the
                    ' last match time converted to local time. Example: 1000.00 before and 1012.50
                    ' now raises an increment of 12.50.
                    If Math.Round(btMarketbook.totalMatched, 2) - MKT_totalmatched > 0 Then
                        RaiseEvent IncrementoAbbinate(btMarketbook.LastMatchTime.Value.ToLocalTime, Math.Round(btMarketbook.totalMatched, 2) - MKT_totalmatched)

                        ' Clearing these flags makes the volume and UQS views re-sort after new
                        ' matching.
                        ordinamentoVolumiDisp = False
                        ordinamentoUQSDisp = False
                        MKT_EvidenziaTotalMatched = True
                    Else
                        ' On a later book with no rise, the highlight is cleared once the current
                        ' time is past the last match time.
                        If MKT_EvidenziaTotalMatched Then   'EVIDENZIAZIONE PER UNA DIEC
                            Dim temp As TimeSpan = Now - btMarketbook.LastMatchTime.Value.ToLocalTime
                            If temp.TotalSeconds > 0 Then
                                MKT_EvidenziaTotalMatched = False
                            End If
                        End If
                    End If
                Else
                    MKT_EvidenziaTotalMatched = False
                End If
                ' The total is stored on every OPEN book, even without a last match time, for the
                ' next comparison.
                MKT_totalmatched = Math.Round(btMarketbook.totalMatched, 2)

                '******************************************************************************************************
                'CALCOLLO VOLUME MASSIMO NEI VOLUMI
                '******************************************************************************************************
                maxVolRunner = 0
                Dim marketRunner As Runner
                ' maxVolRunner ends as the largest runner total matched. The same loop also adds
                ' chart points.
                For i = 1 To numero_runners
                    marketRunner = btMarketbook.runners(BTRunner(i).idB0SuMarketBook)
                    If marketRunner.totalMatched > maxVolRunner Then
                        maxVolRunner = marketRunner.totalMatched
                    End If
                    ' A chart point is added only when the runner's matched total rose since the
                    ' last book and the stored previous value is not negative. The point's volume
                    ' is half the rise: 500 to 540 gives 20. The chart's max and min follow the
                    ' last traded price.
                    If Math.Round(marketRunner.totalMatched, 2) > BTRunner(i).Prec_abbinate_runner_grafico AndAlso BTRunner(i).Prec_abbinate_runner_grafico >= 0 Then
                        'SE POSITIVO SONO SICURO DI AVERE FATTO ALMENO UN GIRO:
                        If marketRunner.lastPriceTraded > 0 Then

                            BTRunner(i).puntigrafico.Add(New modMain.PuntoGrafico With {.tipoPunto = modMain.tipoPuntoGrafico.QUOTA, _
                                                                                        .quota = marketRunner.lastPriceTraded, _
                                                                                        .datatempo = Now,
                                                                                        .volume = (Math.Round(marketRunner.totalMatched, 2) - BTRunner(i).Prec_abbinate_runner_grafico) / 2,
                                                                                        .statoingioco = Me.MKT_ingioco})

                            If marketRunner.lastPriceTraded > BTRunner(i).MaxPuntoGrafico Then
                                BTRunner(i).MaxPuntoGrafico = marketRunner.lastPriceTraded
                            End If
                            If marketRunner.lastPriceTraded < BTRunner(i).MinPuntoGrafico Then
                                BTRunner(i).MinPuntoGrafico = marketRunner.lastPriceTraded
                            End If
                        End If
                    End If

                    ' The previous total is stored on every pass, including passes that add no
                    ' point.
                    BTRunner(i).Prec_abbinate_runner_grafico = Math.Round(marketRunner.totalMatched, 2)
                Next

                'CALC ESPOSIZIONE CORRENTE
                CalcEsposizioneMappaFlussi()
                CalcolaCashoutDisponibili()

                '******************************************************************************************************
                'VOLUMI CON COLORAZIONE
                '******************************************************************************************************
                Dim pennello As System.Drawing.Brush = Nothing
                ' Per-runner traded-volume pass: it fills the volume ladder, detects trades by
                ' comparing with VolumiPrec, and updates the PIQ and VR figures.
                For i = 1 To Me.numero_runners


                    ' ThisTradedAmount restarts at 0 on each book and adds up the trades found at
                    ' the last-traded row.
                    BTRunner(i).ThisTradedAmount = 0
                    Dim idB0Runner As Integer = BTRunner(i).idB0SuMarketBook

                    'ASSEGNAZIONE TOTALE MATCHED**************************+
                    If btMarketbook.runners(idB0Runner).totalMatched > 0 Then
                        ' TotalMatched changes only on a positive value, so a zero in the book
                        ' keeps the earlier figure.
                        BTRunner(i).TotalMatched = btMarketbook.runners(idB0Runner).totalMatched

                    End If

                    Dim last_pricetoclass As Decimal = Math.Round(btMarketbook.runners(idB0Runner).lastPriceTraded, 2)
                    ' The last traded price is rounded to cents and turned into a ladder row. The
                    ' tick change is the previous row minus the current row, and is computed only
                    ' after a rise of at least 0.02 in the runner's matched total, with earlier
                    ' values known. Example: row 40 before and 42 now gives -2.
                    Dim indexCelleLadder As Integer = modLadder.getRigaQuota(last_pricetoclass, Me.RigaLadderMax = 349)
                    If Math.Round(btMarketbook.runners(idB0Runner).totalMatched, 2) - BTRunner(i).PrecTotalMatched >= 0.02 AndAlso BTRunner(i).PrecTotalMatched > 0 AndAlso BTRunner(i).LastPricePrec > 0 Then
                        BTRunner(i).lastpriceVarTicks = -indexCelleLadder + modLadder.getRigaQuota(BTRunner(i).LastPricePrec, Me.RigaLadderMax = 349)

                    End If

                    With BTRunner(i)
                        ' RIGAMIN starts above the top row and RIGAMAX at -1, so the first traded
                        ' level replaces both. With no traded volume they keep these values.
                        .RIGAMIN = Me.RigaLadderMax + 1
                        .RIGAMAX = -1
                        .RIGAVOLMAX = -1
                        .VolumeMax = 0
                        .ActualTradedAmount = 0

                        For Each r1 In btMarketbook.runners(idB0Runner).ex.tradedVolume
                            Dim price_ As Decimal = r1.price
                            ' Only prices on the classic valid-price list are handled, so every
                            ' row index comes from a known quote.
                            If listaQuoteValideClassicLadder.Contains(price_) Then
                                ' Slot 0's volume cell is increased by each valid level's size on
                                ' every book.
                                BTRunner(0).Volumi(0) += Math.Round(r1.size, 2)

                                If price_ > .maxTradedPrice Then
                                    .maxTradedPrice = price_
                                    ' On the first book the time of the traded high or low is
                                    ' unknown, so it is left as Nothing. Later it is stamped when
                                    ' a new extreme appears.
                                    If Not m_primaelab_book_fatta Then
                                        .maxTradedPriceTime = Nothing
                                    Else
                                        .maxTradedPriceTime = Now
                                    End If
                                End If
                                If price_ < .minTradedPrice Then
                                    .minTradedPrice = price_
                                    If Not m_primaelab_book_fatta Then
                                        .minTradedPriceTime = Nothing
                                    Else
                                        .minTradedPriceTime = Now
                                    End If
                                End If
                                Dim indexRigaVolumi As Integer = modLadder.getRigaQuota(price_, Me.RigaLadderMax = 349)
                                If indexRigaVolumi > .RIGAMAX Then .RIGAMAX = indexRigaVolumi
                                If indexRigaVolumi < .RIGAMIN Then .RIGAMIN = indexRigaVolumi

                                ' The row holds the book's cumulative traded size at that price,
                                ' overwritten each book. Rows missing from the book keep their
                                ' last value.
                                .Volumi(indexRigaVolumi) = Math.Round(r1.size, 2)

                                If .Volumi(indexRigaVolumi) > .VolumeMax Then
                                    .VolumeMax = .Volumi(indexRigaVolumi)
                                    .RIGAVOLMAX = indexRigaVolumi
                                End If
                                'SCRITTURA DA ABBINATA:
                                'IL PREZZO DOVRA ESSERE MEMORIZZATO SU LabelLastPrice
                                'LA DISTANZAPREZZO VERRA CALCOLATA IN BASE a indexCellaQuota - indexcellaabbinata

                                If (Me.m_primaelab_book_fatta = True) AndAlso (.Volumi(indexRigaVolumi) - .VolumiPrec(indexRigaVolumi) > 0.01) Then

                                    ' From the second book onward, a row whose volume rose by more
                                    ' than 0.01 counts as a trade. At the last-traded row the
                                    ' amount is half the rise. The side is Punta when the previous
                                    ' best back is at or above the price, Banca when the previous
                                    ' best lay is at or below it, and otherwise Entrambi.
                                    If indexRigaVolumi = indexCelleLadder Then
                                        .LastTradedAmount = (.Volumi(indexRigaVolumi) - .VolumiPrec(indexRigaVolumi)) / 2
                                        .ActualTradedAmount = .LastTradedAmount
                                        .ThisTradedAmount += .LastTradedAmount
                                        .LastTradeTime = Now

                                        'BACK-LAY (COSTANTE, PUNTO)
                                        If .BestAvToBack >= last_pricetoclass Then
                                            .LastTradedSide = STRTG_tipoLato.Punta
                                        ElseIf .BestAvToLay <= last_pricetoclass Then
                                            .LastTradedSide = STRTG_tipoLato.Banca
                                        Else
                                            .LastTradedSide = STRTG_tipoLato.Entrambi
                                        End If

                                        If .LastPricePrec > 0 Then
                                            ' Percent change from the previous last price: 2.00 to
                                            ' 2.10 gives 5.
                                            .lastpriceVarPerc = (last_pricetoclass - .LastPricePrec) / (.LastPricePrec) * 100
                                        End If


                                        ' The blink brush shows the price direction. The three
                                        ' branches cover every comparison, so each trade event
                                        ' carries a brush.
                                        If last_pricetoclass > BTRunner(i).LastPricePrec Then
                                            pennello = New System.Drawing.SolidBrush(BTOptions.Colori.COLOREBLINKCRESC)
                                        ElseIf last_pricetoclass < BTRunner(i).LastPricePrec Then
                                            pennello = New System.Drawing.SolidBrush(BTOptions.Colori.COLOREBLINKDECR)
                                        ElseIf last_pricetoclass = BTRunner(i).LastPricePrec Then
                                            pennello = New System.Drawing.SolidBrush(BTOptions.Colori.COLOREBLINKCOST)
                                        End If
                                        RaiseEvent ScambioAvvenuto(Me, True, .LastTradedSide, last_pricetoclass, indexCelleLadder,
                                                                   .LastTradedAmount, i, pennello)
                                    Else
                                        ' A rise at any other row is reported with the False flag,
                                        ' both sides, half the rise and no brush.
                                        RaiseEvent ScambioAvvenuto(Me, False, STRTG_tipoLato.Entrambi, price_, indexRigaVolumi,
                                                                   (.Volumi(indexRigaVolumi) - .VolumiPrec(indexRigaVolumi)) / 2, i, Nothing)
                                    End If
                                End If

                                ' Queue (PIQ) and VR adjustments run only on classic ladders,
                                ' where rows map one-to-one to prices.
                                If Me.btMarketcatalogue.description.priceLadderDescription.type = PriceLadderType.CLASSIC Then
                                    '*************************************************************************************************************************
                                    'GESTIONE PRENOTAZIONE VOLUMI (DEDUZIONE VOLUME CICLO CORRENTE)
                                    'IL CPROCESSING AVVIENE A LIVELLA DI ABBINATA, QUALSIASI IN CUI SIA RILEVATO INCREMENTO DI VOLUME
                                    '*************************************************************************************************************************
                                    If BTOptions.Ladder.ColonnaPIQAttiva AndAlso .PIQ(indexRigaVolumi) > 0 AndAlso .Volumi(indexRigaVolumi) > .VolumiPrec(indexRigaVolumi) Then
                                        'RIMOZIONE VOLUMIE DALLA COLONNA PIQ PER VALOREDELLLA VARIAZIONE DI VOLUME RAPPRESENTATO DALLA CELLE VOLUME TOTALE
                                        .PIQ(indexRigaVolumi) -= (.Volumi(indexRigaVolumi) - .VolumiPrec(indexRigaVolumi)) / 2
                                        ' The queue estimate falls by half the volume rise and
                                        ' stops at zero. Example: PIQ 30 with a rise of 20 leaves
                                        ' 20.
                                        If .PIQ(indexRigaVolumi) < 0 Then .PIQ(indexRigaVolumi) = 0
                                    End If

                                    ' VR receives the full rise, not half. It runs only from the
                                    ' second OPEN pass, because m_VR_IniziatoVR is set once this
                                    ' pass has finished.
                                    If Me.m_VR_IniziatoVR AndAlso .Volumi(indexRigaVolumi) > .VolumiPrec(indexRigaVolumi) Then
                                        'DEDUZIONE VOLUME DELCICLO CORRENTE SULLA SOMMA DELLA TOTALITA
                                        .VR.addVolume(.Volumi(indexRigaVolumi) - .VolumiPrec(indexRigaVolumi), indexRigaVolumi)
                                    End If
                                End If

                            End If
                        Next

                        'AGGIORNO IL TOTALE PREC
                        If Me.m_VR_IniziatoVR Then
                            ' VR recalculates once per runner, after all of its levels have been
                            ' added.
                            .VR.Ricalcola()
                        End If
                        ' These values feed the next book's tick-change and trade checks.
                        .PrecTotalMatched = Math.Round(btMarketbook.runners(idB0Runner).totalMatched, 2)
                        .LastPricePrec = last_pricetoclass

                    End With
                Next

                For i = 1 To Me.numero_runners
                    ' VolumiPrec is copied only after every runner's trade detection. Copying
                    ' earlier would make every rise read as zero.
                    Array.Copy(BTRunner(i).Volumi, BTRunner(i).VolumiPrec, BTRunner(i).Volumi.Length)
                Next

                ' From here on, the VR figures take part on later OPEN books.
                m_VR_IniziatoVR = True
                '******************************************************************************************************
                '*********** Percentuali punta/banca **************************************************************
                '******************************************************************************************************
                MKT_PercentualePunta = 0.0
                ' Both book percentages restart from 0 on each book and are summed over active
                ' runners below.
                MKT_PercentualeBanca = 0.0
                Me.PercPuntaNonCalcolabile = False
                Me.PercBancaNonCalcolabile = False
                For i = 1 To Me.numero_runners
                    Dim idB0Runner As Integer = BTRunner(i).idB0SuMarketBook
                    ' Only ACTIVE runners are refreshed and counted. Others keep their last ladder
                    ' arrays and add nothing to the percentages.
                    If btMarketbook.runners(idB0Runner).status = RunnerStatus.ACTIVE Then

                        With BTRunner(i)
                            ' New arrays each book, so price levels no longer offered do not
                            ' linger in the ladder.
                            .availabletoback = New Decimal(RigaLadderMax) {}
                            .availabletolay = New Decimal(RigaLadderMax) {}
                            .migliori3RigheBack = New List(Of Long)
                            .migliori3RigheLay = New List(Of Long)
                            .totaleavtobackPRIME = 0
                            .totaleavtolayPRIME = 0

                            .TOTVAvtoBack = 0
                            .TOTVAvtoLay = 0

                            .MaxAvailabletoBack = 0
                            .MaxAvailabletoLay = 0

                            Dim indexRiga As Long

                            If btMarketbook.runners(idB0Runner).ex.availableToBack.Count > 0 Then
                                ' The first entry is taken as the best price.
                                .BestAvToBack = btMarketbook.runners(idB0Runner).ex.availableToBack(0).price
                            Else
                                ' An empty side flags the percentage as not computable and sets
                                ' the best price to 0.
                                Me.PercPuntaNonCalcolabile = True
                                .BestAvToBack = 0
                            End If

                            If btMarketbook.runners(idB0Runner).ex.availableToLay.Count > 0 Then
                                .BestAvToLay = btMarketbook.runners(idB0Runner).ex.availableToLay(0).price
                            Else
                                Me.PercBancaNonCalcolabile = True
                                .BestAvToLay = 0
                            End If

                            ' The percentage is the sum of 1/best price. One runner without a
                            ' price sets -1, and it stays -1 for the rest of the loop. Example:
                            ' best backs 2.0, 4.0 and 4.0 give 0.5 + 0.25 + 0.25 = 1.0.
                            If .BestAvToBack > 0 And MKT_PercentualePunta <> -1 Then
                                MKT_PercentualePunta = MKT_PercentualePunta + (1 / .BestAvToBack)
                            Else
                                MKT_PercentualePunta = -1
                            End If

                            If .BestAvToLay > 0 And MKT_PercentualeBanca <> -1 Then
                                MKT_PercentualeBanca = MKT_PercentualeBanca + (1 / .BestAvToLay)
                            Else
                                MKT_PercentualeBanca = -1
                            End If

                            ' The best row stays -1 when that side has no prices.
                            .BestRowToBack = -1
                            .BestRowToLay = -1

                            Dim contaRighe As Integer = 0
                            For Each ptd In btMarketbook.runners(idB0Runner).ex.availableToBack
                                contaRighe = contaRighe + 1
                                ' The first level gives the best row, and the first three levels
                                ' fill the top-three row lists.
                                indexRiga = modLadder.getRigaQuota(ptd.price, Me.RigaLadderMax = 349)
                                If contaRighe = 1 Then .BestRowToBack = indexRiga
                                If contaRighe <= 3 Then .migliori3RigheBack.Add(indexRiga)

                                Dim volumeLivello As Decimal = ptd.size

                                .availabletoback(indexRiga) = volumeLivello
                                .TOTVAvtoBack += (volumeLivello)
                                ' The PRIME totals sum the first NUMEROQUOTE_TENDENZ levels, or
                                ' every level when that setting is 0. Example: with 3, only the
                                ' three best sizes count.
                                If contaRighe <= BTOptions.Ladder.NUMEROQUOTE_TENDENZ Or BTOptions.Ladder.NUMEROQUOTE_TENDENZ = 0 Then
                                    .totaleavtobackPRIME += (volumeLivello)
                                End If
                                If volumeLivello > .MaxAvailabletoBack Then .MaxAvailabletoBack = volumeLivello
                            Next

                            contaRighe = 0
                            For Each ptd In btMarketbook.runners(idB0Runner).ex.availableToLay
                                contaRighe = contaRighe + 1
                                indexRiga = modLadder.getRigaQuota(ptd.price, Me.RigaLadderMax = 349)
                                If contaRighe = 1 Then .BestRowToLay = indexRiga
                                If contaRighe <= 3 Then .migliori3RigheLay.Add(indexRiga)

                                Dim volumeLay As Decimal = ptd.size

                                .availabletolay(indexRiga) = volumeLay
                                .TOTVAvtoLay = .TOTVAvtoLay + volumeLay
                                ' The lay side follows the same rule as the back side: PRIME
                                ' covers the first NUMEROQUOTE_TENDENZ levels, or all when it is
                                ' 0.
                                If contaRighe <= BTOptions.Ladder.NUMEROQUOTE_TENDENZ Or BTOptions.Ladder.NUMEROQUOTE_TENDENZ = 0 Then
                                    .totaleavtolayPRIME = .totaleavtolayPRIME + (volumeLay)
                                End If
                                If volumeLay > .MaxAvailabletoLay Then .MaxAvailabletoLay = volumeLay
                            Next
                        End With
                    End If
                Next
                ' A result of 0 from the QP positions is replaced by 1 before it is passed to the
                ' total cashout calculation.
                Dim numrunner_qpiu_eleggibile = CalcolaPosizioniQP()

                If numrunner_qpiu_eleggibile = 0 Then numrunner_qpiu_eleggibile = 1

                CalcolaPosizioniQB()
                calcolaCashoutTotale(numrunner_qpiu_eleggibile)

                '*************************************** CASHOUT AUTO TOTALE ***********************************
                If cashoutAutoTOT_ON Then
                    Dim temp_ As Decimal = MKT_cashoutTOT
                    ' In net mode only a positive total is multiplied by
                    ' MoltiplicatoreCommissioni. The cashout fires at or above the threshold.
                    ' Example: 20 times 0.95 is 19, which meets a threshold of 19.
                    If cashoutAutoTOT_Netto Then
                        If temp_ > 0 Then
                            temp_ = temp_ * MoltiplicatoreCommissioni
                        End If
                    End If

                    If temp_ >= cashoutAutoTOT_VAL Then
                        ' The auto flag is cleared before the cashout call, so a single book fires
                        ' at most one attempt, whatever its result.
                        cashoutAutoTOT_ON = False
                        Dim esecutore As clsEsecutoreStrat = Nothing
                        ' The result text of the silent cashout is written to the trading log file
                        ' for this market.
                        Dim esitoCashout As String = DoCashoutTotaleSilent("", esecutore, "", "", TipoQuotaCashout, cashoutAutoTOT_Canc, "", "", 1D)
                        ScriviLogFile("Trading", esitoCashout, Me.idMercato)

                    End If
                End If

                'VALUTAZIONE WOMS
                ValutaWOMS()

                'VALUTAZIONI STRATEGIA
                valutaOrdiniPending()

                ' Pending orders, stop losses and timer maps are checked only on OPEN books, after
                ' the prices and cashouts above are fresh.
                valutaStopLosses()

                TIMERS_ValutaMappe()

            End If


            ' Runner-count changes are checked only when the book version differs from the last
            ' one processed.
            If m_lastmktversion <> btMarketbook.version Then
                'AGGIORNO QUINDI ANCHE ACTIVE RUNNERS
                If btMarketbook.numberOfActiveRunners <> m_active_runners Then

                    ' The change is logged, and the runner link rebuilt, only when a count was
                    ' already known and the market is not closed. The first count is simply
                    ' stored.
                    If m_active_runners > 0 And Not (m_status = MarketStatus.CLOSED) Then
                        AddLogMercato("", String.Format(My.Resources.RisorseBT.Numero_Selezioni_Variato, btMarketbook.numberOfActiveRunners.ToString & " / " & btMarketbook.numberOfRunners.ToString),
                                      modOpzioni.temaSelezionato.listviewTesto, True, "", "")
                        M_AggiornaRif_MKTC_MKTB()
                        numero_runners_AWLP = ContaRunnersAWLP()
                        RaiseEvent VariazioneActiveRunners(Me)

                    End If
                    m_active_runners = btMarketbook.numberOfActiveRunners
                    ' The flag asks for the potential wins to be refreshed after the runner count
                    ' changes.
                    m_prenotaAGGVincitePot = True
                End If

            End If
            ' BSP reconciliation is reported once per instance.
            If btMarketbook.bspReconciled AndAlso Not BSP_Reconciled Then
                RaiseEvent EventoBSP_Reconciled(Me)
                BSP_Reconciled = True
            End If

            Me.calcolaTIMELABEL()

            ' The version is stored after the comparison, so the next book can detect a change.
            m_lastmktversion = btMarketbook.version

            ' ElaboratoBook is raised for every processed book, whatever the status.
            RaiseEvent ElaboratoBook(Me)

            If Not btMarketcatalogue.description.marketType = "COMBINED_TOTAL" Then
                ' The winner count is taken once, from the first book reporting winners, except
                ' for COMBINED_TOTAL markets.
                If NumeroVincitori = 0 And btMarketbook.numberOfWinners > 0 Then
                    NumeroVincitori = btMarketbook.numberOfWinners
                    RaiseEvent GotWinnersNumber(Me)
                End If
            End If


            If Me.m_DiTipoOver_Under Then
                CompilaOverUnderFrmEventi()
            End If
            If Me.m_DiTipoRisultatoEsatto Then
                ' The radar refreshes only when the events form's over/under list is tagged with
                ' this event. The ?. operator skips the lookup when there is no form.
                If idEvento = modMain.GLOB_frmeventi?.lvOverUnder.Tag Then
                    Dim frmEv As frmEventi = modMain.GLOB_frmeventi
                    If frmEv IsNot Nothing Then
                        Dim market_catalogue = Me.btMarketcatalogue
                        Dim market_book = Me.btMarketbook
                        frmEv.SR_AggiornaRadarRes(market_catalogue, market_book)
                        btMarketbook = market_book
                        Me.btMarketcatalogue = market_catalogue
                    End If
                End If
            End If

            ' Set at the very end, so every check in the first pass sees False: no trade
            ' detection, no timestamps, and events sent with False.
            m_primaelab_book_fatta = True

            'MUTO POINT PER LA CANDELA
            If m_status <> MarketStatus.CLOSED Then
                ' A candle point is added on each book until the market closes.
                OHLC_Aggiungi()
            End If

            ' The update time is stamped on success and also in the Catch block, so a failed book
            ' still counts as the latest update.
            ultimoAggBook = Now

        Catch ex As Exception
            ' The exception is logged with this method's details. Steps after the failure are
            ' skipped for this book only.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ultimoAggBook = Now
        End Try
    End Sub

#End Region

End Class
