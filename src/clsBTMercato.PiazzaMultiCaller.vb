' Places a batch of bets on one market and then attaches everything that depends on their outcome.
' The method first waits for the request backlog to drop. It then removes BACK orders on results
' judged impossible and checks each remaining order against the market liability cap. Next it
' registers the orders as in progress (runner list, running stake total, confirmation list and
' timers), sends the whole batch through the simulator or the exchange API, and clears that
' in-progress state as soon as the reply arrives. An error reply marks every order as failed. A
' JSON reply records the placed bets and links signals, pending orders, stop losses, fill-or-kill
' timers and repeat bets to each returned bet id.
Imports Newtonsoft.Json
Imports SyriRen.My.Resources

Partial Public Class clsBTMercato

    ''' <summary>
    ''' Because this is an Async Sub, callers cannot await it, and any exception ends in the Catch
    ''' below. listaparametriscommesse is changed in place: orders on impossible results are removed
    ''' and empty customerOrderRef values are filled in.
    ''' </summary>
    Public Async Sub API_PiazzaScommessaMultiCaller(ByVal idMercatoEsecStrategia As String, idEsecutore1a5 As Integer, customerStrategyRef As String, nomeregola As String,
                                     tagperlog As String, pre_descrizione_log As String, listaparametriscommesse As List(Of ParametriPiazzaOrdine))

        ' Polls every 100 ms until RichiesteInElaborazione is no greater than
        ' LETTURAPLFINALEDELTATSEC. Nothing in this method changes either value, so the wait ends
        ' only when other code lowers the count.
        Do Until RichiesteInElaborazione <= LETTURAPLFINALEDELTATSEC : Await Task.Delay(100) : Loop

        ' Collects one text line per order. The line is built as each order is registered and
        ' reused in the trading log and the strategy log after the reply.
        Dim testoOrdini As String = ""
        ' True only while runners and the running stake are registered as in progress, so the
        ' Catch knows whether it has to undo that registration.
        Dim inCorsoImpostati As Boolean = False
            Try

                Dim EsecStrategia As clsEsecutoreStrat = Nothing
                If idMercatoEsecStrategia <> "" Then
                    Dim MERCATO_ As clsBTMercato
                    ' The strategy executor may belong to another market. In that case it is
                    ' looked up on that market, not on this one.
                    If idMercatoEsecStrategia <> Me.idMercato Then
                        MERCATO_ = getBTMercatobyID(idMercatoEsecStrategia)
                    Else
                        MERCATO_ = Me
                    End If
                    ' idEsecutore1a5 is one-based, so 1 reads EsecutoriStrategia(0). Zero or less
                    ' leaves EsecStrategia as Nothing, and later steps then skip the strategy log
                    ' and the strategy counters.
                    If idEsecutore1a5 > 0 Then EsecStrategia = MERCATO_.EsecutoriStrategia(idEsecutore1a5 - 1)
                End If

                If BTOptions.Risultati.BloccaPuntaImposs Then
                    ' Iterates over a copy so that Remove on the original list does not break the
                    ' enumeration.
                    For Each ord In listaparametriscommesse.ToList()
                        Dim iBTR = Me.getiBTRDaIdeHandicap(ord.selectionID, ord.handicap)
                        ' The check runs only when at least one result source is available. LAY
                        ' orders are never filtered here.
                        If BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili Then
                            If ord.betside = ModApiBetfair.Side.BACK Then
                                ' The runner's zero-based catalogue index plus one is passed as
                                ' its position.
                                If ERisultatoImpossibile(idEvento, Me.btMarketcatalogue.runners(Me.BTRunner(iBTR).idB0SuMarketCat).runnerName, Me.btMarketcatalogue.description.marketType, Me.BTRunner(iBTR).idB0SuMarketCat + 1) Then
                                    Dim descrizione As String = RisorseBT.ErrorePuntaImpossibile & " | " & Me.GetTestoParametriOrdine(ord)
                                    ScriviLogFile("Error", descrizione, Me.idMercato)
                                    ' Manual calls (empty market id) always show the timed popup.
                                    ' Strategy calls show it only when AutomazioneMessaggiErrore
                                    ' is on.
                                    If idMercatoEsecStrategia = "" Or BTOptions.Generale.AutomazioneMessaggiErrore Then
                                        MessaggioErroreTemporizzato(descrizione, 300, 220, 10000)
                                    End If
                                    If EsecStrategia IsNot Nothing Then EsecStrategia.addLogStrategia(descrizione, nomeregola)
                                    ' A removed order never reaches the liability check or
                                    ' placement and is not added to m_OrdiniFalliti.
                                    listaparametriscommesse.Remove(ord)
                                End If
                            End If
                        End If
                    Next
                End If

                ' If every order was removed, nothing is sent and nothing is logged as failed.
                If listaparametriscommesse.Count > 0 Then
                    'CONTROLLO SE POSSO PIAZZARE ----------------------
                    For Each ord In listaparametriscommesse
                        m_OrdiniDaConfermare.Add(ord.id)
                        Dim plmax As Decimal = 0
                        ' For the order's own runner, a LAY subtracts its liability. For example,
                        ' PLSeVince 5 with stake 10 at 3.0 gives 5 - 10*2 = -15. For every other
                        ' runner, a BACK subtracts the stake, e.g. 0 - 10 = -10. In the remaining
                        ' cases plmax keeps the value from the previous runner.
                        For i As Integer = 1 To Me.numero_runners
                            Dim iBTR As Integer = Me.getiBTRDaIdeHandicap(ord.selectionID, ord.handicap)
                            If i = iBTR Then
                                If ord.betside <> ModApiBetfair.Side.BACK Then plmax = Me.BTRunner(i).PLSeVince - (ord.Size * (ord.quota - 1))
                            Else
                                If ord.betside = ModApiBetfair.Side.BACK Then plmax = Me.BTRunner(i).PLSeVince - ord.Size
                            End If
                            ' The comparison is against the negated cap. With
                            ' Maximum_Liability_Market at 12, a plmax of -15 is below -12 and
                            ' trips the check.
                            If plmax < -BTOptions.Trading.Maximum_Liability_Market Then
                                Dim descrizione As String = String.Format(RisorseBT.Scommessa_Strategia_Esp_MKT_Superata, (-plmax).ToString("C2", BTNUMBERFORMAT), BTOptions.Trading.Maximum_Liability_Market.ToString("C2", BTNUMBERFORMAT))
                                ScriviLogFile("Error", descrizione, Me.idMercato)
                                ' Strategy runs only log the breach and carry on placing. Without
                                ' an executor the user is asked, and Cancel leaves the method
                                ' before anything is registered as in progress.
                                If EsecStrategia IsNot Nothing Then
                                    If BTOptions.Generale.AutomazioneMessaggiErrore Then MessaggioErroreTemporizzato(descrizione, 300, 220, 10000)
                                    EsecStrategia.addLogStrategia(descrizione, nomeregola)
                                Else
                                    If ShowBT_MSGBOX(GLOB_MAINFORM, String.Format(RisorseBT.Avvertenza_Massima_Esposizione_MKT, (-plmax).ToString("C2", BTNUMBERFORMAT), BTOptions.Trading.Maximum_Liability_Market.ToString("C2", BTNUMBERFORMAT)),
                                           RisorseBT.Avvertenza, BTMSGBoxIcon.question, RisorseBT.NO, RisorseBT.SI) = MsgBoxResult.Cancel Then
                                        Exit Sub
                                    End If
                                End If
                                ' Stops scanning runners for this order after the first breach, so
                                ' each order raises at most one warning.
                                Exit For
                            End If

                        Next
                    Next
                    ' The running stake is reset so it reflects only this batch. It is rebuilt
                    ' order by order below and reset again after the reply or in the Catch.
                    Me.ImportoScommesseInCorso = 0
                    inCorsoImpostati = True
                    Dim PENDING_ORD As Boolean
                    For Each nuovoordine In listaparametriscommesse
                        Dim iBTR As Integer = Me.getiBTRDaIdeHandicap(nuovoordine.selectionID, nuovoordine.handicap)
                        Me.ListaIBTRScommesseInCorso.Add(iBTR)
                        m_OrdiniDaConfermare.Add(nuovoordine.id)
                        Dim ultimaQuotaMAN As Decimal = 0
                        ' A nonzero persistenza forces the order. Otherwise the order is forced
                        ' when its price would match the best available price at once. For
                        ' example, a BACK at 2.0 against a best back of 2.1 qualifies, since 2.0
                        ' <= 2.1. With an empty ladder, ultimaQuotaMAN stays 0, so a BACK never
                        ' qualifies and a LAY always does.
                        Dim forzaMan As Boolean = CBool(nuovoordine.persistenza)
                        If Not forzaMan Then
                            If nuovoordine.betside = ModApiBetfair.Side.BACK Then
                                If btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToBack.Count > 0 Then
                                    ultimaQuotaMAN = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToBack(0).price
                                End If
                                forzaMan = nuovoordine.quota <= ultimaQuotaMAN
                            Else
                                If btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToLay.Count > 0 Then
                                    ultimaQuotaMAN = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToLay(0).price
                                End If
                                forzaMan = nuovoordine.quota >= ultimaQuotaMAN
                            End If
                        End If

                        ' A timer is added for each order unless the market's bet delay models
                        ' include PASSIVE and the order is not forced. PENDING_ORD becomes True
                        ' once any timer is added and is passed only to the simulator.
                        If Not (btMarketbook.betDelayModels.Count > 0 And btMarketbook.betDelayModels.Contains(BetDelayModel.PASSIVE) And Not forzaMan) Then
                            PENDING_ORD = True
                            Me.TIMERS_add(iBTR, nuovoordine.id, nuovoordine.betside, nuovoordine.quota, nuovoordine.Size)
                        End If

                        Me.ImportoScommesseInCorso += nuovoordine.Size
                        testoOrdini += Me.GetTestoParametriOrdine(nuovoordine) + vbCrLf
                        ' Each order gets its own green market-log line, keyed by its id and
                        ' prefixed with pre_descrizione_log when that is not empty.
                        Me.AddLogMercato(nuovoordine.id,
                                         IIf(pre_descrizione_log.Length > 0, pre_descrizione_log & " | ", "").ToString & GetTestoParametriOrdine(nuovoordine), temaSelezionato.testoLVverde, False, tagperlog)
                        ' The default BetTag is filled in after the log text is built and before
                        ' the batch is sent.
                        If nuovoordine.customerOrderRef = "" Then nuovoordine.customerOrderRef = BTOptions.Trading.BetTag
                    Next
                    For Each nuovoordine In listaparametriscommesse
                        m_OrdiniDaConfermare.Add(nuovoordine.id)
                    Next
                    ' Called only after every order has been registered in the in-progress and
                    ' confirmation lists.
                    Me.performMonitorOnBet()

                    'PIAZZO ------------------------------------
                    'PROBLEMA A VOLTE ERRORE INTERNO SERVER
                    'LU SCOMMESSA COMUNQUE VIENE PIAZZATA

                    ' NON CANCELLO TIMEOUT XKE IN REALTA' QUESTO DIVENTA CORRETTO
                    '    ANCHE SE RESITUISCE ERRORE

                    Dim RispostaDalleApi As String
                    If ModoSIMULAZIONE Then
                        RispostaDalleApi = Await SIMUL_PiazzaScommessaMulti(listaparametriscommesse, PENDING_ORD)
                    Else
                        ' numtent counts the calls made, so the regulator retry below can tell the
                        ' first reply from the second.
                        Dim numtent As Integer = 0
                        Do
                            RispostaDalleApi = Await API_PiazzaScommessaMultiAsync(listaparametriscommesse, customerStrategyRef)

                            numtent += 1
                            ' With the option on, a regulator error on the first call logs the
                            ' second-attempt notice, and on a later call logs the error itself.
                            If BTOptions.Betfair.RegulatorNotAvailableTrick AndAlso RispostaDalleApi.Contains(RisorseBT.API_ERR_REGULATOR_IS_NOT_AVAILABLE) Then
                                If numtent = 1 Then
                                    Me.AddLogMercato("", RisorseBT.SecondoTentativoRegulatorError, temaSelezionato.testoLVrosso, True, tagperlog)
                                Else
                                    Me.AddLogMercato("", RisorseBT.API_ERR_REGULATOR_IS_NOT_AVAILABLE, temaSelezionato.testoLVrosso, True, tagperlog)
                                End If
                            End If
                            ' The loop runs at most twice. A second call happens only when the
                            ' option is on, the batch holds a single order, and the first reply
                            ' contained the regulator error.
                            If Not (BTOptions.Betfair.RegulatorNotAvailableTrick AndAlso listaparametriscommesse.Count = 1 AndAlso numtent = 1 AndAlso RispostaDalleApi.Contains(RisorseBT.API_ERR_REGULATOR_IS_NOT_AVAILABLE)) Then Exit Do
                        Loop
                    End If

                    ' In-progress state is cleared as soon as the reply arrives, whatever the
                    ' reply says.
                    For Each nuovoordine In listaparametriscommesse
                        Dim iBTR As Integer = Me.getiBTRDaIdeHandicap(nuovoordine.selectionID, nuovoordine.handicap)
                        Me.ListaIBTRScommesseInCorso.Remove(iBTR)
                    Next
                    Me.ImportoScommesseInCorso = 0
                    inCorsoImpostati = False
                    ' Reply convention: an empty reply means a generic failure, a leading # is
                    ' followed by an error text, and anything else is a JSON list of placed
                    ' orders.
                    If RispostaDalleApi.Length > 0 Then
                        If RispostaDalleApi.StartsWith("#") Then
                            'ERRORE
                            For Each parametriOrdine In listaparametriscommesse
                                Me.AddLogMercato(parametriOrdine.id, IIf(pre_descrizione_log <> "", pre_descrizione_log & " | ", "").ToString & "" & RispostaDalleApi.Substring(1), temaSelezionato.testoLVrosso, False, tagperlog)
                                ' Failed ids go to m_OrdiniFalliti. The Catch checks this list to
                                ' avoid adding them twice.
                                Me.m_OrdiniFalliti.Add(parametriOrdine.id)
                            Next
                            ' The popup and strategy log show the error text with the leading #
                            ' removed.
                            If idMercatoEsecStrategia = "" Or BTOptions.Generale.AutomazioneMessaggiErrore Then MessaggioErroreTemporizzato(RispostaDalleApi.Substring(1), 300, 220, 10000)
                            If EsecStrategia IsNot Nothing Then EsecStrategia.addLogStrategia(RisorseBT.Fallito & " | " & RispostaDalleApi.Substring(1), nomeregola)

                            ScriviLogFile("Trading", RisorseBT.PIAZZA_SCOMMESSA_MULTIPLA & " " & pre_descrizione_log & vbCrLf & testoOrdini & vbCrLf & RisorseBT.Errore.ToUpper & ": " & RispostaDalleApi.Substring(1), Me.idMercato)
                        Else
                            'SUCCESSO
                            Dim lista As New List(Of String)
                            ' Each deserialized entry carries idBT (the order id sent), idBF (the
                            ' exchange bet id), iBTR and placedate, which the follow-up setup
                            ' below reads.
                            Dim jsonArray As List(Of clOrdineScommessa) = JsonConvert.DeserializeObject(Of List(Of clOrdineScommessa))(RispostaDalleApi)
                            ' Becomes True only if the list has at least one entry. An empty JSON
                            ' list skips the sound, the success log and all follow-up setup.
                            Dim successo As Boolean = False
                            For Each item As clOrdineScommessa In jsonArray.ToList()
                                successo = True
                                m_OrdiniBuonFine.Add(item)
                                lista.Add(item.idBF)
                                If EsecStrategia IsNot Nothing Then
                                    EsecStrategia.NroScommStrategiaEX += 1
                                    ' Counts each placed bet on the executor and records the
                                    ' runner it was placed on.
                                    EsecStrategia.addScommSuRunner(Me.BTRunner(item.iBTR).selectionId)
                                End If
                            Next

                            If successo Then
                                ' The sound plays when sounds are not globally disabled and either
                                ' the market's window is open with the MKT option, or the market
                                ' is monitored with the MON option.
                                If Not GLOB_DisabilitaSuoni AndAlso ((BTOptions.Suoni.Suono2_placed_MKT And listaIDFinestreMercato.Contains(Me.idMercato)) Or (BTOptions.Suoni.Suono2_placed_MON And m_monitor)) Then
                                    ' The [APPLICATION]\ and [PROGRAMDATA]\ placeholders in the
                                    ' configured path are replaced before checking that the file
                                    ' exists and before playing it.
                                    If IO.File.Exists(BTOptions.Suoni.FileWav2.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                                        PlayWavAsync(BTOptions.Suoni.FileWav2.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                                    End If
                                End If

                                ScriviLogFile("Trading", RisorseBT.PIAZZA_SCOMMESSA_MULTIPLA & " " & IIf(pre_descrizione_log <> "", pre_descrizione_log & " | ", "").ToString & vbCrLf & testoOrdini & vbCrLf & RisorseBT.Successo.ToUpper & " | Bet Id: " & String.Join(", ", lista), Me.idMercato)
                                If EsecStrategia IsNot Nothing Then EsecStrategia.addLogStrategia(RisorseBT.Piazzata & " | " & testoOrdini, nomeregola)
                                For Each ordine As ParametriPiazzaOrdine In listaparametriscommesse
                                    Dim iBTR As Integer = Me.getiBTRDaIdeHandicap(ordine.selectionID, ordine.handicap)
                                    ' Every order in the batch needs a result with a matching
                                    ' idBT, because the setup below reads risordineBF.idBF.
                                    Dim risordineBF As clOrdineScommessa = jsonArray.Find(Function(p) p.idBT = ordine.id)

                                    'GESTIONE SEGNALE
                                    If ordine.idSegnale.Length > 0 Then
                                        ' Each signal id is recorded only once in the executor's
                                        ' list of placed signals.
                                        If Not EsecStrategia.listaIDSegnaliPiazzati.Contains(ordine.idSegnale) Then EsecStrategia.listaIDSegnaliPiazzati.Add(ordine.idSegnale)
                                        ' If the signal is found, it takes the new bet id, the
                                        ' order's strategy ref and the placement time.
                                        ' prenota_Agg_bet_segnali then flags that the signals need
                                        ' updating.
                                        Dim segn As cl_Segnale = GLOB_GestoreSegnali.getListaSegnali().Find(Function(p) p.id = ordine.idSegnale)
                                        If segn IsNot Nothing Then
                                            'SEGNALE PIAZZATO CORRETTAMENTE
                                            segn.betID = risordineBF.idBF
                                            segn.strategyname = ordine.customerOrderRef
                                            segn.lastBetDateTime = risordineBF.placedate
                                            prenota_Agg_bet_segnali = True
                                        End If
                                    End If

                                    ' An attached pending order becomes a child of the placed bet.
                                    ' It gets the bet id as parent, a fresh id from staccaID, the
                                    ' current time, and the parent's persistence and order ref.
                                    If ordine.eventualepending IsNot Nothing Then
                                        ordine.eventualepending.idOrdinePadre = risordineBF.idBF
                                        ordine.eventualepending.DataCreazione = Now
                                        ordine.eventualepending.id = staccaID()
                                        ordine.eventualepending.persistenza = ordine.persistenza
                                        ordine.eventualepending.customerOrderRef = ordine.customerOrderRef
                                        Me.mkt_pendingOrders.Add(ordine.eventualepending)
                                    End If

                                    ' An attached stop loss is linked the same way, but it does
                                    ' not take customerOrderRef.
                                    If ordine.eventualestop IsNot Nothing Then
                                        ordine.eventualestop.idOrdinePadre = risordineBF.idBF
                                        ordine.eventualestop.DataCreazione = Now
                                        ordine.eventualestop.id = staccaID()
                                        ordine.eventualestop.Persistenza = ordine.persistenza
                                        Me.mkt_stopLosses.Add(ordine.eventualestop)
                                    End If

                                    ' Fill-or-kill bets are registered as timed bets keyed by
                                    ' exchange bet id, with the order's ladder row and side.
                                    If ordine.fillOrKill Then
                                        ' The second argument to getRigaQuota is the Boolean
                                        ' result of Me.RigaLadderMax = 349, not a number.
                                        Dim newScommTemp As New ScommessaTemporizzata With {.idmercato = Me.btMarketbook.marketId, .idscommessa = risordineBF.idBF,
                                            .tempopiazz = Now, .indicerunner_iBTR1 = iBTR, .latoback = ordine.betside = ModApiBetfair.Side.BACK,
                        .quotariga = getRigaQuota(ordine.quota, Me.RigaLadderMax = 349)}
                                        ' The order's own fokseconds wins when it is positive.
                                        ' Otherwise the global FOK_TIME applies.
                                        If ordine.fokseconds > 0 Then
                                            newScommTemp.temposec = ordine.fokseconds
                                        Else
                                            newScommTemp.temposec = BTOptions.Trading.FOK_TIME
                                        End If
                                        newScommTemp.descrizione = Me.GetTestoParametriOrdine(ordine)
                                        ScommesseTemporizzate.Add(newScommTemp)
                                    End If
                                    'GESTIONE SCOMMESSA DA RIPETERE
                                    If ordine.SCDaRipetere _
                                AndAlso ((ordine.betside = ModApiBetfair.Side.BACK And getRigaQuota(ordine.quota, Me.RigaLadderMax = 349) + ordine.deltaticks <= Me.RigaLadderMax) _
                                Or (ordine.betside = ModApiBetfair.Side.LAY And getRigaQuota(ordine.quota, Me.RigaLadderMax = 349) - ordine.deltaticks >= 0)) Then
                                        'Se effettivamente ripetibile poi la do in pasto all'API, oltre ad evitare errori
                                        '   dopo salvataggio, serve anche a evitare che una scommessa ripetuta, inserisca sotto e sopra la quota minima/massima la scommessa da ripetere, nel caso sia collegata
                                        '   a stop/pending order.
                                        '   PER ESEMPIO SCOMM DA RIPETERE con stop loss collegato andrebbe a piazzare indefinitamente una scommessa ripetuta sopra e sotto al raggiungimento prefissato sotto-sopra
                                        Dim newScommDaRipetere As New clScommessaDaRipetere
                                        ' Registered only when shifting the order's ladder row by
                                        ' deltaticks stays on the ladder: up for BACK, down for
                                        ' LAY. For example, with RigaLadderMax 349, a BACK on row
                                        ' 345 with deltaticks 10 would reach 355, so it is not
                                        ' repeated.
                                        With newScommDaRipetere
                                            .persistenza = ordine.persistenza
                                            .quotaScommessa = ordine.quota
                                            .lato = ordine.betside
                                            .sizeScommessa = ordine.Size
                                            .iBTR = iBTR
                                            .idOrdine = risordineBF.idBF
                                            ' deltaTicks is copied only when a pending order is
                                            ' attached. Otherwise it keeps its default.
                                            If ordine.eventualepending IsNot Nothing Then .deltaTicks = ordine.deltaticks
                                            .RipetizioniRichieste = ordine.NRORipetizioni
                                            .RipetizioniEseguite = 0
                                            ' When a stop loss is attached, its activation and
                                            ' placement ticks and its smart and chase flags are
                                            ' copied so each repetition can recreate it.
                                            If ordine.eventualestop IsNot Nothing Then
                                                .StopLoss = True
                                                .SLAttivaATicks = ordine.eventualestop.deltatickattiva
                                                .SLPiazzaATicks = ordine.eventualestop.deltatickpiazza
                                                .SLSmart = ordine.eventualestop.smart
                                                .SLInsegui = ordine.eventualestop.insegui
                                            End If
                                            .inseguimentoRip = BTOptions.Trading.RIP_INSEGUI
                                            If BTOptions.Trading.RIP_INSEGUI Then
                                                If .lato = ModApiBetfair.Side.BACK Then
                                                    ' Stores how many rows the order sits from the best
                                                    ' price. For a BACK this is the best back row minus
                                                    ' the order row, e.g. 120 - 117 = 3. For a LAY it is
                                                    ' the order row minus the best lay row.
                                                    .deltaTicksInseguimentoRip = CInt(Me.getBestRowAvToBack(iBTR, False) - getRigaQuota(ordine.quota, Me.RigaLadderMax = 349))
                                                Else
                                                    .deltaTicksInseguimentoRip = CInt(getRigaQuota(ordine.quota, Me.RigaLadderMax = 349) - Me.getBestRowAvToLay(iBTR, False))
                                                End If
                                            Else
                                                .deltaTicksInseguimentoRip = 0
                                            End If
                                        End With
                                        ' The repeat bet is keyed by the exchange bet id, with no
                                        ' repetitions done yet.
                                        Me.mkt_ordinidaripetere.Add(newScommDaRipetere)
                                    End If
                                Next
                            End If

                        End If

                    Else
                        ' An empty reply carries no error text, so each order is logged with the
                        ' generic batch-failure message.
                        For Each parametriOrdine In listaparametriscommesse
                            Me.AddLogMercato(parametriOrdine.id, RisorseBT.PIAZZA_SCOMMESSA_MULTIPLA & ": " & RisorseBT.Errore, temaSelezionato.testoLVrosso, False, tagperlog)
                            Me.m_OrdiniFalliti.Add(parametriOrdine.id)
                        Next
                    End If

                End If

            Catch ex As Exception
                Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
                Dim firma As String = NomeMetodo(metodo)
                ' The in-progress registration is undone only if it was made, so an exception
                ' during the earlier checks leaves these lists untouched.
                If inCorsoImpostati Then
                    For Each ordF In listaparametriscommesse
                        Me.ListaIBTRScommesseInCorso.Remove(Me.getiBTRDaIdeHandicap(ordF.selectionID, ordF.handicap))
                    Next
                    Me.ImportoScommesseInCorso = 0
                End If
                For Each ordF In listaparametriscommesse
                    ' Orders already failed or already confirmed in m_OrdiniBuonFine are skipped.
                    ' An exception after success therefore does not also mark placed bets as
                    ' failed.
                    If Not Me.m_OrdiniFalliti.Contains(ordF.id) AndAlso Not m_OrdiniBuonFine.Any(Function(p) p.idBT = ordF.id) Then Me.m_OrdiniFalliti.Add(ordF.id)
                Next
                ' The log entry carries the method name from reflection together with the
                ' exception message.
                ScriviLogFile("Error", firma & " | " & ex.Message, Me.idMercato)
            End Try

        End Sub

    End Class
