' Turns a requested bet on one runner into the list of order parameters to send, after checks on
' impossible backs and on liability limits; it also builds dutching batches and the market
' suspension text. API_GetParametriScommesse returns the main order first, optionally carrying a
' pending counter-order and a stop-loss, and appends an immediate counter-order with its own stop
' when one is asked for. A rejected bet is logged to the file and, when a strategy executor is
' involved, to that executor's log. LanciaDutching builds one order per runner and sends them
' together in one multi-placement call, returning a readable log of what it did. Ladder positions
' come from getRigaQuota and getQuotaRiga, which convert between a price and its row index.
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json
Imports SyriRen.modMain
Imports SyriRen.ModApiBetfair
Imports BETFAIR.ESASWAGGER.MODEL
Imports ScottPlot.Drawing.Colormaps

Partial Public Class clsBTMercato

    ''' <summary>
    ''' Validates and builds the orders for one bet on runner iBTR. The result is Nothing when a
    ''' check rejects the bet or the user cancels a warning. It is also Nothing when an exception is
    ''' caught and logged, because no value is assigned on that path. Otherwise the list holds one
    ''' or two entries. deltaticks, subito and smart sizing matter only when istrading is True. The
    ''' SL arguments matter only when addStopLoss is True, and a zero SLAttivaA or SLPiazzaA falls
    ''' back to the trading options.
    ''' </summary>
    Public Function API_GetParametriScommesse(ByVal idMercatoEsecStrategia As String, ByVal idEsecutore1a5 As Integer, ByVal nomeregola As String, lato As Side, quota As Decimal, stake As Decimal, iBTR As Integer, fillorkill As Boolean, persistenza As PersistenceType, istrading As Boolean, ByRef errore As String, fokseconds As Integer, deltaticks As Integer, issmart As Boolean, subito As Boolean, addStopLoss As Boolean, SLAttivaA As Integer, SLPiazzaA As Integer,
                                                   SLInseguiSovrascrivi As Boolean, SLInseguiValore As Boolean, SLSmartSovrascrivi As Boolean, SLSmartValore As Boolean, ScDaRipetere As Boolean, nroripetizioni As Integer, customerOrderRef As String, customerStrategyRef As String, fok_istantaneo As Boolean, tagAutomazione As String) As List(Of modMain.ParametriPiazzaOrdine)

        Dim lista_paramScommessa As New List(Of modMain.ParametriPiazzaOrdine)

        Try
            Dim eventualestrategia As clsEsecutoreStrat = Nothing
            Dim btmercatoCorretto As clsBTMercato = Nothing
            ' An empty market id means a manual bet: no executor is looked up, and the messages
            ' and dialogs below behave as for the user rather than for a strategy.
            If idMercatoEsecStrategia <> "" Then
                If idMercatoEsecStrategia <> Me.idMercato Then
                    btmercatoCorretto = getBTMercatobyID(idMercatoEsecStrategia) 'controllo se il mercato dove va l'ordine è lo stesso in cui gira la strategia 
                Else
                    btmercatoCorretto = Me
                End If

                ' idEsecutore1a5 is a 1-based slot turned into a 0-based index. The executor comes
                ' from the market where the strategy runs, which may differ from this one.
                If idEsecutore1a5 > 0 Then eventualestrategia = btmercatoCorretto.EsecutoriStrategia(idEsecutore1a5 - 1)
            End If

            ' BTRunner is indexed by iBTR, while the catalogue runner list is indexed by
            ' idB0SuMarketCat; every catalogue lookup below uses iRunner for that reason.
            Dim iRunner As Integer = BTRunner(iBTR).idB0SuMarketCat

            Dim erroresuStop As Boolean = False

            'Controllo se punta impossibile
            If BTOptions.Risultati.BloccaPuntaImposs Then
                ' Only back bets are checked, and only when results from at least one of the two
                ' sources are available.
                If (BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili) And (lato = Side.BACK) Then
                    ' When ERisultatoImpossibile returns True, the bet is refused with a message
                    ' giving side, market, runner, stake, price and persistence.
                    If ERisultatoImpossibile(idEvento, btMarketcatalogue.runners(iRunner).runnerName, btMarketcatalogue.description.marketType, iBTR) Then
                        errore = My.Resources.RisorseBT.ErrorePuntaImpossibile & " | " & IIf(lato = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString & " [" & btMarketcatalogue.marketName & " | " & BTRunner(iBTR).selectionNameWH & "] " & stake.ToString("C2", BTNUMBERFORMAT) & " @ " & quota.ToString("#.##", BTNUMBERFORMAT) & " | " & My.Resources.RisorseBT.Persistenza & " " & getDescrPersistenza(persistenza)
                        ScriviLogFile("Error", errore, idMercato)
                        ' The timed popup always appears for manual bets, and for strategies only
                        ' when the automation error option is on.
                        If idMercatoEsecStrategia = "" Or BTOptions.Generale.AutomazioneMessaggiErrore = True Then
                            MessaggioErroreTemporizzato(errore, 300, 220, 10000L, -1, -1, False)
                        End If
                        If eventualestrategia IsNot Nothing Then eventualestrategia.addLogStrategia(errore, nomeregola)
                        Return Nothing
                    End If
                End If
            End If

            'Controllo dell'esposizione massima
            Dim espTotale As Decimal
            ' Liability of the new bet alone: the stake for a back, or stake times (price − 1) for
            ' a lay. For example, laying 10 at 3.00 gives 20.
            If lato = Side.BACK Then
                espTotale = stake
            Else
                espTotale = stake * (quota - 1D)
            End If

            'controllo massime esposizioni sull'evento
            If espTotale > BTOptions.Trading.Maximum_Liability Then
                errore = String.Format(My.Resources.RisorseBT.Scommessa_Strategia_Esposizione_Superata, espTotale.ToString("C2", BTNUMBERFORMAT), BTOptions.Trading.Maximum_Liability.ToString("C2", BTNUMBERFORMAT))
                ' A strategy bet is refused outright. For a manual bet the user is asked, and only
                ' a Cancel result aborts; any other answer lets the bet continue.
                If eventualestrategia IsNot Nothing Then
                    If BTOptions.Generale.AutomazioneMessaggiErrore = True Then
                        MessaggioErroreTemporizzato(errore, 300, 220, 10000L, -1, -1, False)
                    End If
                    eventualestrategia.addLogStrategia(errore, nomeregola)
                    Return Nothing
                Else
                    If ShowBT_MSGBOX(GLOB_MAINFORM, String.Format(My.Resources.RisorseBT.Avvertenza_Massima_Esposizione, espTotale.ToString("C2", BTNUMBERFORMAT), BTOptions.Trading.Maximum_Liability.ToString("C2", BTNUMBERFORMAT)), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                        Return Nothing
                    End If
                End If
            End If

            Dim esposizioneMAX_calc As Decimal = 0
            ' Checks the market-wide limit runner by runner (BTRunner is walked 1-based). The
            ' figure is each runner's current profit if it wins, plus the loss the new bet adds in
            ' that outcome. A lay loses stake × (price − 1) when its own runner wins; a back loses
            ' the stake when any other runner wins. A runner matching neither case keeps the
            ' previous iteration's figure. Example: back 10, another runner at −95 and a limit of
            ' 100 gives −105, which breaches.
            For i1 As Integer = 1 To numero_runners
                'controllo massime esposizioni mercato
                If i1 = iBTR Then
                    If lato <> Side.BACK Then
                        esposizioneMAX_calc = BTRunner(i1).PLSeVince - stake * (quota - 1D)
                    End If
                Else
                    If lato = Side.BACK Then
                        esposizioneMAX_calc = BTRunner(i1).PLSeVince - stake
                    End If
                End If

                'controllo massime esposizioni mercato
                If esposizioneMAX_calc < -BTOptions.Trading.Maximum_Liability_Market Then
                    errore = String.Format(My.Resources.RisorseBT.Scommessa_Strategia_Esp_MKT_Superata, (-esposizioneMAX_calc).ToString("C2", BTNUMBERFORMAT), BTOptions.Trading.Maximum_Liability_Market.ToString("C2", BTNUMBERFORMAT))
                    If eventualestrategia IsNot Nothing Then
                        If BTOptions.Generale.AutomazioneMessaggiErrore = True Then
                            MessaggioErroreTemporizzato(errore, 300, 220, 10000L, -1, -1, False)
                        End If
                        eventualestrategia.addLogStrategia(errore, nomeregola)
                        Return Nothing

                    ElseIf ShowBT_MSGBOX(GLOB_MAINFORM, String.Format(My.Resources.RisorseBT.Avvertenza_Massima_Esposizione_MKT, (-esposizioneMAX_calc).ToString("C2", BTNUMBERFORMAT), BTOptions.Trading.Maximum_Liability_Market.ToString("C2", BTNUMBERFORMAT)), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                        Return Nothing
                    End If
                    ' Only the first breaching runner is reported. After the user accepts that
                    ' warning, the remaining runners are not checked.
                    Exit For
                End If
            Next

            Dim parametriSare As modMain.ParametriPiazzaOrdine = Nothing
            Dim ordine_in_attesa As pendingOrder = Nothing

            Dim rigaLadder As Long

            ' In trading mode the counter-price is the entry price moved deltaticks rows on the
            ' ladder: up for a back entry, down for a lay entry. The Boolean RigaLadderMax = 349
            ' is passed unchanged to every ladder helper call here.
            If istrading Then

                If lato = Side.BACK Then
                    rigaLadder = getRigaQuota(quota, RigaLadderMax = 349) + deltaticks
                Else
                    rigaLadder = getRigaQuota(quota, RigaLadderMax = 349) - deltaticks
                End If

                ' A counter-row below 0 or above RigaLadderMax drops the counter-order without any
                ' message, while the main order still goes ahead.
                If (rigaLadder > RigaLadderMax) Or (rigaLadder < 0) Then
                    ordine_in_attesa = Nothing
                Else
                    'creo pending
                    If subito = False Then
                        ordine_in_attesa = New pendingOrder
                        With ordine_in_attesa
                            .id = staccaID()
                            .idmercatostrategia = idMercatoEsecStrategia
                            .slot1a5strategia = idEsecutore1a5
                            .nomeregola = nomeregola
                            ' The counter side is always the opposite of the entry side.
                            .lato = IIf(lato = Side.BACK, Side.LAY, Side.BACK)
                            .smart = issmart
                            .OrdinePadreQuota = quota
                            .iBTR = iBTR
                            .QuotaPendingRiga = rigaLadder

                            ' Both the counter row and its price are stored, and the price feeds
                            ' the smart sizing just below.
                            .QuotaPending = getQuotaRiga(rigaLadder, RigaLadderMax = 349)
                            .OrdinePadreSize = stake

                            .persistenza = persistenza
                            .customerOrderRef = customerOrderRef
                            .customerStrategyRef = customerStrategyRef

                            ' Smart sizing keeps stake × price constant. For example, entry 10 at
                            ' 2.00 with the counter at 1.80 gives 20 / 1.80 = 11.11 still to
                            ' order.
                            If issmart Then
                                .qtaAncoraDaOrdinare = Math.Round((ordine_in_attesa.OrdinePadreSize * ordine_in_attesa.OrdinePadreQuota) / ordine_in_attesa.QuotaPending, 2)
                            Else
                                .qtaAncoraDaOrdinare = ordine_in_attesa.OrdinePadreSize
                            End If

                        End With
                    Else
                        'piazzo subito
                        parametriSare = New modMain.ParametriPiazzaOrdine
                        With parametriSare

                            .selectionID = btMarketcatalogue.runners(iRunner).selectionId
                            .handicap = btMarketcatalogue.runners(iRunner).handicap
                            .quota = getQuotaRiga(rigaLadder, RigaLadderMax = 349)
                            .betside = CType(IIf(lato = Side.BACK, Side.LAY, Side.BACK), Side)

                            If issmart Then
                                ' Same smart sizing as the pending case, using the counter price
                                ' just set on .quota.
                                .Size = Math.Round((stake * quota) / .quota, 2)
                            Else
                                .Size = stake
                            End If

                            .eventualepending = Nothing
                            ' The immediate counter-order carries no pending of its own and zero
                            ' deltaticks; its stop, if any, is attached further down.
                            .deltaticks = 0

                            .eventualestop = Nothing

                            .fillOrKill = fillorkill
                            .fokseconds = fokseconds
                            .persistenza = persistenza
                            .customerOrderRef = customerOrderRef
                            .customerStrategyRef = customerStrategyRef
                            .SCDaRipetere = ScDaRipetere
                            .NRORipetizioni = nroripetizioni
                            .fokistantaneo = fok_istantaneo
                            .tagAutomazione = tagAutomazione

                        End With

                        ordine_in_attesa = Nothing
                    End If
                End If
            Else
                ordine_in_attesa = Nothing
            End If

            Dim parametriStopLoss As clStopLoss = Nothing
            ' Stop-loss for the main order: it takes the side opposite to the entry and is
            ' anchored at the entry price. Each override flag, or a zero tick value, chooses
            ' between the caller's value and the trading option default.
            If addStopLoss Then
                parametriStopLoss = New clStopLoss
                With parametriStopLoss
                    .id = staccaID()
                    .idmercatostrategia = idMercatoEsecStrategia
                    .slot1a5strategia = idEsecutore1a5
                    .nomeregola = nomeregola
                    .lato = IIf(lato = Side.BACK, Side.LAY, Side.BACK)
                    .prezzooriginale = quota
                    .iBTR = iBTR
                    .Persistenza = persistenza
                    .customerOrderRef = customerOrderRef
                    .customerStrategyRef = customerStrategyRef

                    If SLSmartSovrascrivi Then
                        .smart = SLSmartValore
                    Else
                        .smart = BTOptions.Trading.SL_SMART
                    End If

                    If SLAttivaA = 0 Then
                        .deltatickattiva = BTOptions.Trading.SL_TICKS_ATTIVA
                    Else
                        .deltatickattiva = SLAttivaA
                    End If

                    If SLPiazzaA = 0 Then
                        .deltatickpiazza = BTOptions.Trading.SL_TICKS_PIAZZA
                    Else
                        .deltatickpiazza = SLPiazzaA
                    End If

                    If SLInseguiSovrascrivi Then
                        .insegui = SLInseguiValore
                    Else
                        .insegui = BTOptions.Trading.SL_INSEGUI
                    End If

                    ' For a back entry the trigger and placement rows sit below the entry row; for
                    ' a lay entry they sit above it. For example, a back entry at row 100 with 5
                    ' and 8 ticks gives rows 95 and 92.
                    If lato = Side.BACK Then

                        .rigaattivazione = getRigaQuota(.prezzooriginale, RigaLadderMax = 349) - .deltatickattiva
                        .rigaesecuzione = getRigaQuota(.prezzooriginale, RigaLadderMax = 349) - .deltatickpiazza

                        ' An off-ladder row only sets the flag. A price is still filled for any
                        ' valid row before the whole stop is dropped below.
                        If .rigaattivazione < 0 Then
                            erroresuStop = True
                        Else
                            .prezzoattivazione = getQuotaRiga(.rigaattivazione, RigaLadderMax = 349)
                        End If

                        If .rigaesecuzione < 0 Then
                            erroresuStop = True
                        Else
                            .prezzoesecuzione = getQuotaRiga(.rigaesecuzione, RigaLadderMax = 349)
                        End If

                    Else

                        .rigaattivazione = getRigaQuota(.prezzooriginale, RigaLadderMax = 349) + .deltatickattiva
                        .rigaesecuzione = getRigaQuota(.prezzooriginale, RigaLadderMax = 349) + .deltatickpiazza

                        If .rigaattivazione > RigaLadderMax Then
                            erroresuStop = True
                        Else
                            .prezzoattivazione = getQuotaRiga(.rigaattivazione, RigaLadderMax = 349)
                        End If

                        If .rigaesecuzione > RigaLadderMax Then
                            erroresuStop = True
                        Else
                            .prezzoesecuzione = getQuotaRiga(.rigaesecuzione, RigaLadderMax = 349)
                        End If

                    End If

                    ' Any stop row off the ladder discards the whole stop-loss, but the order is
                    ' still placed without it. erroresuStop is reset before the stop built below
                    ' for the immediate counter-order is checked.
                    If erroresuStop Then
                        parametriStopLoss = Nothing

                    Else

                        .stakeOrigPadre = stake

                        ' The smart stop stake scales the parent stake by original price over
                        ' execution price. For example, 10 at 3.00 executed at 2.50 gives 12.00.
                        If .smart Then
                            .stakeInAttesa = Math.Round((.stakeOrigPadre * .prezzooriginale) / .prezzoesecuzione, 2)
                        Else
                            .stakeInAttesa = .stakeOrigPadre
                        End If
                        ' Nothing has been loaded for the stop yet, so the loaded amount starts at
                        ' zero.
                        .stakeCaricato = 0D

                    End If

                End With
            Else
                parametriStopLoss = Nothing
            End If

            Dim parametriStopLossPending As clStopLoss = Nothing

            ' A second stop-loss protects the immediate counter-order. It is anchored at the
            ' counter price, on the side opposite to the counter bet, and uses the same tick rules
            ' as above. Its size comes from the original stake, not from the counter size.
            If parametriSare IsNot Nothing Then
                If addStopLoss Then
                    erroresuStop = False
                    parametriStopLossPending = New clStopLoss
                    With parametriStopLossPending
                        .id = staccaID()
                        .lato = IIf(parametriSare.betside = Side.BACK, Side.LAY, Side.BACK)
                        .prezzooriginale = parametriSare.quota
                        .iBTR = iBTR
                        .Persistenza = persistenza
                        .customerOrderRef = customerOrderRef
                        .customerStrategyRef = customerStrategyRef

                        If SLSmartSovrascrivi Then
                            .smart = SLSmartValore
                        Else
                            .smart = BTOptions.Trading.SL_SMART
                        End If

                        If SLAttivaA = 0 Then
                            .deltatickattiva = BTOptions.Trading.SL_TICKS_ATTIVA
                        Else
                            .deltatickattiva = SLAttivaA
                        End If

                        If SLPiazzaA = 0 Then
                            .deltatickpiazza = BTOptions.Trading.SL_TICKS_PIAZZA
                        Else
                            .deltatickpiazza = SLPiazzaA
                        End If

                        If SLInseguiSovrascrivi Then
                            .insegui = SLInseguiValore
                        Else
                            .insegui = BTOptions.Trading.SL_INSEGUI
                        End If

                        ' The row direction follows the counter bet's side, so it mirrors the main
                        ' stop.
                        If parametriSare.betside = Side.BACK Then
                            .rigaattivazione = getRigaQuota(.prezzooriginale, RigaLadderMax = 349) - .deltatickattiva
                            .rigaesecuzione = getRigaQuota(.prezzooriginale, RigaLadderMax = 349) - .deltatickpiazza

                            If .rigaattivazione < 0 Then
                                erroresuStop = True
                            Else
                                .prezzoattivazione = getQuotaRiga(.rigaattivazione, RigaLadderMax = 349)
                            End If

                            If .rigaesecuzione < 0 Then
                                erroresuStop = True
                            Else
                                .prezzoesecuzione = getQuotaRiga(.rigaesecuzione, RigaLadderMax = 349)
                            End If

                        Else

                            .rigaattivazione = getRigaQuota(.prezzooriginale, RigaLadderMax = 349) + .deltatickattiva
                            .rigaesecuzione = getRigaQuota(.prezzooriginale, RigaLadderMax = 349) + .deltatickpiazza

                            If .rigaattivazione > RigaLadderMax Then
                                erroresuStop = True
                            Else
                                .prezzoattivazione = getQuotaRiga(.rigaattivazione, RigaLadderMax = 349)
                            End If

                            If .rigaesecuzione > RigaLadderMax Then
                                erroresuStop = True
                            Else
                                .prezzoesecuzione = getQuotaRiga(.rigaesecuzione, RigaLadderMax = 349)
                            End If

                        End If

                        If erroresuStop Then
                            parametriStopLossPending = Nothing
                        Else
                            .stakeOrigPadre = stake
                            If .smart Then
                                .stakeInAttesa = Math.Round((.stakeOrigPadre * .prezzooriginale) / .prezzoesecuzione, 2)
                            Else
                                .stakeInAttesa = .stakeOrigPadre
                            End If
                            .stakeCaricato = 0
                        End If

                        ' This is assigned even when the stop was discarded, so the counter-order
                        ' then carries no stop.
                        parametriSare.eventualestop = parametriStopLossPending

                    End With
                Else
                    parametriStopLossPending = Nothing
                End If
            End If

            ' The main order always uses the caller's price, side and stake unchanged, with the
            ' pending counter-order and the main stop attached.
            Dim parametriSare1 As New modMain.ParametriPiazzaOrdine
            With parametriSare1

                .selectionID = btMarketcatalogue.runners(iRunner).selectionId
                .handicap = btMarketcatalogue.runners(iRunner).handicap
                .quota = quota
                .betside = lato
                .Size = stake
                .eventualepending = ordine_in_attesa
                .deltaticks = deltaticks
                .eventualestop = parametriStopLoss
                .fillOrKill = fillorkill
                .fokseconds = fokseconds
                .persistenza = persistenza
                .customerOrderRef = customerOrderRef
                .customerStrategyRef = customerStrategyRef
                .SCDaRipetere = ScDaRipetere
                .NRORipetizioni = nroripetizioni
                .fokistantaneo = fok_istantaneo
                .tagAutomazione = tagAutomazione

            End With
            ' The main order is always first; the immediate counter-order, when one was built,
            ' follows it.
            lista_paramScommessa.Add(parametriSare1)
            If parametriSare IsNot Nothing Then
                lista_paramScommessa.Add(parametriSare)
            End If
            Return lista_paramScommessa

        Catch ex As Exception
            ' On any exception the error is logged with the method name, and the function ends
            ' returning Nothing.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ScriviLogFile("Error", NomeMetodo(metodo) & " | " & ex.Message, idMercato)
        End Try

    End Function

    ''' <summary>
    ''' Places a dutching batch across runners of this market, pairing listaidBTR, listaquote and
    ''' listastakes by position. The price and stake lists must be at least as long as the runner
    ''' list, or the index access throws and the method returns an empty string. None of the
    ''' liability checks of API_GetParametriScommesse run here. Returns a multi-line text describing
    ''' the cancellation and each order.
    ''' </summary>
    Public Function LanciaDutching(ByVal cancellascommesse As Boolean, ByVal listaidBTR As List(Of Integer), latoback As Boolean, ByVal listastakes As List(Of Decimal), listaquote As List(Of Decimal), idMercatoEsecStrategia As String, idEsecutore1a5 As Integer, nomestrategia As String, customerStrategyRef As String, nomeregola As String, persistenza As PersistenceType, fok_istantaneo As Boolean, Optional tagAzione As String = "") As String
        Try

            LanciaDutching = ""
            Dim lista_paramscommesse As New List(Of modMain.ParametriPiazzaOrdine)

            ' Before placing, this optionally cancels the market's bets on both sides and deletes
            ' trading stop-losses. The cancellation text is added to the returned log.
            If cancellascommesse Then
                Dim errore As String = GestisciCancellaScommesse(0, modStrategie.STRTG_tipoLato.Entrambi, 1.01D, 1000, 0, "")
                DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, -1, 1.01D, 1000, True)
                LanciaDutching &= "Dutching | " & errore & vbNewLine

            End If


            Dim iDutching As Integer = 0
            For Each idBTR As Integer In listaidBTR
                ' iDutching is 1-based for the "n/total" log text, so the list lookups subtract
                ' one.
                iDutching += 1
                Dim parametriSare As New modMain.ParametriPiazzaOrdine

                With parametriSare
                    .selectionID = btMarketcatalogue.runners(BTRunner(idBTR).idB0SuMarketCat).selectionId
                    .handicap = btMarketcatalogue.runners(BTRunner(idBTR).idB0SuMarketCat).handicap
                    .quota = listaquote(iDutching - 1)
                    .betside = CType(IIf(latoback = True, Side.BACK, Side.LAY), Side)
                    .Size = listastakes(iDutching - 1)
                    .persistenza = persistenza
                    .eventualepending = Nothing
                    .eventualestop = Nothing
                    ' Dutching orders are never fill-or-kill and carry no pending counter-order or
                    ' stop-loss.
                    .fillOrKill = False
                    .fokistantaneo = fok_istantaneo
                    .tagAutomazione = tagAzione
                End With

                lista_paramscommesse.Add(parametriSare)
                LanciaDutching &= "Dutching " & iDutching.ToString & "/" & listaidBTR.Count.ToString & " | " & GetTestoParametriOrdine(parametriSare) & vbNewLine

            Next
            ' All orders go in a single multi-placement call. They are tagged with the strategy
            ' name when a strategy launched them, and with the configured bet tag otherwise. The
            ' outcome of the call is not reflected in the returned text.
            If lista_paramscommesse.Count > 0 Then
                API_PiazzaScommessaMultiCaller(idMercatoEsecStrategia, idEsecutore1a5, customerStrategyRef, nomeregola, IIf(idMercatoEsecStrategia <> "", nomestrategia, BTOptions.Trading.BetTag).ToString, "Dutching", lista_paramscommesse)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ' Errors go to the file log and the method returns an empty string. An empty runner
            ' list with no cancellation also returns an empty string.
            ScriviLogFile("Error", NomeMetodo(metodo) & " | " & ex.Message, idMercato)
            LanciaDutching = ""
        End Try

    End Function
    ''' <summary>
    ''' Builds the suspension message for this market: the fixed suspended text, then " | " and
    ''' either a localized reason for the known suspend reasons or the raw reason otherwise. A
    ''' Nothing or empty reason adds nothing.
    ''' </summary>
    Public Function GetTestoSospensione() As String
        Try
            GetTestoSospensione = My.Resources.RisorseBT.MERCATO_SOSPESO

            If btMarketbook.suspendReason IsNot Nothing AndAlso btMarketbook.suspendReason.Length > 0 Then

                ' Only these exact reason strings get a localized text. "Penalty" and "Possible
                ' Penalty" share one text, as do the two red card reasons.
                Select Case btMarketbook.suspendReason

                    Case "Penalty", "Possible Penalty"
                        GetTestoSospensione &= " | " & My.Resources.RisorseBT.SUSPENDREASON_PossiblePenalty

                    Case "Red Card", "Possible Red Card"
                        GetTestoSospensione &= " | " & My.Resources.RisorseBT.SUSPENDREASON_PossibleRedCard

                    Case "Non In Play Market"
                        GetTestoSospensione &= " | " & My.Resources.RisorseBT.SUSPENDREASON_NonInPlayMarket

                    Case "Live Updates Unavailable"
                        GetTestoSospensione &= " | " & My.Resources.RisorseBT.SUSPENDREASON_LiveUpdatesUnavailable

                    Case Else
                        GetTestoSospensione &= " | " & btMarketbook.suspendReason

                End Select

            End If
        Catch ex As Exception
            ' Any exception, including one from a Nothing btMarketbook, makes the method return an
            ' empty string instead of the base text.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            GetTestoSospensione = ""
        End Try
    End Function


End Class
