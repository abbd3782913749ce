' Places one or more orders for a runner of this market and records each outcome in the market's
' bookkeeping lists. The method waits for in-flight API requests to drop below a threshold, then
' gets the order parameter sets from API_GetParametriScommesse. For each set it registers a timer,
' logs the order, and sends it through the simulator or the live API, retrying once on a
' regulator-unavailable reply. A reply starting with "#" is an error and ends the whole call; an
' empty reply is a failure; any other reply is used as the Betfair bet id and is linked to pending
' orders, stop losses, fill-or-kill timers, repeat entries and the strategy executor.
' ListaIBTRScommesseInCorso and ImportoScommesseInCorso mark the order in flight while it is sent,
' and the Catch block undoes them if an exception hits at that point.
Partial Public Class clsBTMercato
    ''' <summary>
    ''' Being an Async Sub, callers cannot await it, so results are recorded in
    ''' m_OrdiniDaConfermare, m_OrdiniBuonFine and m_OrdiniFalliti instead of being returned.
    ''' idEsecutore1a5 is 1-based: 3 selects EsecutoriStrategia(2), and 0 or less means no executor.
    ''' </summary>
    Public Async Sub API_PiazzaScommessaCaller(idMercatoEsecStrategia As String, idEsecutore1a5 As Integer, nomeregola As String, tagLogMercato As String, lato As ModApiBetfair.Side, quota As Decimal, stake As Decimal, iBTR As Integer, fillorkill As Boolean, persistenza As ModApiBetfair.PersistenceType, istrading As Boolean, Optional ByVal fokseconds As Integer = 0, Optional ByVal deltaticks As Integer = 0, Optional ByVal issmart As Boolean = False, Optional ByVal addStopLoss As Boolean = False, Optional ByVal SLAttivaATicks As Integer = 0, Optional ByVal SLPiazzaATicks As Integer = 0, Optional ByVal SLInseguiSovrascrivi As Boolean = False, Optional ByVal SLInseguiValore As Boolean = False, Optional ByVal SLSmartSovrascrivi As Boolean = False, Optional ByVal SLSmartValore As Boolean = False, Optional ByVal ScDaRipetere As Boolean = False, Optional ByVal nroripetizioni As Integer = 0, Optional idPadreDelPending As String = "", Optional idTriggerDiRipetizione As String = "", Optional customerOrderRef As String = "", Optional customerStrategyRef As String = "", Optional eultimopezzochiusuratrading As Boolean = False, Optional fok_istantaneo As Boolean = False, Optional tagAutomazione As String = "")
        ' Counts attempts in the live-mode retry loop, where at most two attempts are made.
        Dim contatentativi As Integer
        ' Set just before an order is sent and reset once its reply arrives, so the Catch block
        ' can tell whether an order was in flight.
        Dim idOrdineInCorso As String = ""
        Dim esecutore As clsEsecutoreStrat
        Try
            ' Without a market book the price check below cannot run, so nothing is placed.
            If btMarketbook IsNot Nothing Then
                ' Throttle: polls every 100 ms until the pending-request count is no longer above
                ' LETTURAPLFINALEDELTATSEC.
                Do While ModApiBetfair.RichiesteInElaborazione > LETTURAPLFINALEDELTATSEC
                    Await Task.Delay(100)
                Loop

                Dim rispostaErrore As String = ""
                ' An empty reference falls back to the configured bet tag, and the resolved value
                ' is later copied onto any pending order created here.
                If customerOrderRef = "" Then
                    customerOrderRef = modOpzioni.BTOptions.Trading.BetTag
                End If
                ' A Nothing result means no order is placed; otherwise the loop below sends one
                ' order per returned parameter set.
                Dim listaParametri As List(Of modMain.ParametriPiazzaOrdine) = API_GetParametriScommesse(idMercatoEsecStrategia, idEsecutore1a5, nomeregola, lato, quota, stake, iBTR, fillorkill, persistenza, istrading, rispostaErrore, fokseconds, deltaticks, issmart, modOpzioni.BTOptions.Trading.TRADING_SUBITO, addStopLoss, SLAttivaATicks, SLPiazzaATicks, SLInseguiSovrascrivi, SLInseguiValore, SLSmartSovrascrivi, SLSmartValore, ScDaRipetere, nroripetizioni, customerOrderRef, customerStrategyRef, fok_istantaneo, tagAutomazione)

                esecutore = Nothing
                If idMercatoEsecStrategia <> "" Then
                    Dim mercato As clsBTMercato
                    ' The strategy may belong to another market, whose executor list is then used
                    ' instead of this one's.
                    If idMercatoEsecStrategia <> idMercato Then
                        mercato = modMain.getBTMercatobyID(idMercatoEsecStrategia)
                    Else
                        mercato = Me
                    End If
                    If idEsecutore1a5 > 0 Then
                        esecutore = mercato.EsecutoriStrategia(idEsecutore1a5 - 1)
                    End If
                End If

                If listaParametri IsNot Nothing Then
                    performMonitorOnBet()

                    For Each parametri As modMain.ParametriPiazzaOrdine In listaParametri
                        Dim quotaMigliore As Decimal = 0D
                        ' Only LAPSE orders are compared with the best available price; other
                        ' persistence types count as acceptable.
                        Dim quotaOk As Boolean = persistenza <> ModApiBetfair.PersistenceType.LAPSE
                        If Not quotaOk Then
                            If parametri.betside = ModApiBetfair.Side.BACK Then
                                If btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToBack.Count > 0 Then
                                    quotaMigliore = CDec(btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToBack(0).price)
                                End If
                                ' BACK is acceptable when the requested price is at or below the
                                ' best back price, e.g. 2.0 against 2.02. With no back offers
                                ' quotaMigliore stays 0, so any positive price fails.
                                quotaOk = quota <= quotaMigliore
                            Else
                                If btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToLay.Count > 0 Then
                                    quotaMigliore = CDec(btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToLay(0).price)
                                End If
                                ' LAY is acceptable when the requested price is at or above the
                                ' best lay price. With no lay offers quotaMigliore stays 0, so any
                                ' positive price passes.
                                quotaOk = quota >= quotaMigliore
                            End If
                        End If

                        ' The timer is skipped only when the market lists the PASSIVE bet delay
                        ' model and the price check failed; in every other case it is added.
                        If Not ((btMarketbook.betDelayModels.Count > 0 AndAlso btMarketbook.betDelayModels.Contains(BetDelayModel.PASSIVE)) And Not quotaOk) Then
                            TIMERS_add(iBTR, parametri.id, lato, quota, stake)
                        End If

                        ' Marks this runner and amount as having an order in flight. Both are
                        ' reset right after the reply, or in the Catch block if an exception
                        ' interrupts the send.
                        ListaIBTRScommesseInCorso.Add(iBTR)
                        idOrdineInCorso = parametri.id
                        AddLogMercato(parametri.id, IIf(tagLogMercato.Length > 0, tagLogMercato & " | ", "").ToString() & GetTestoParametriOrdine(parametri), modOpzioni.temaSelezionato.testoLVverde, False, IIf(idMercatoEsecStrategia <> "", nomeregola, modOpzioni.BTOptions.Trading.BetTag).ToString(), "")
                        ' Overwritten, not added to, so it holds only the size of the current
                        ' order.
                        ImportoScommesseInCorso = parametri.Size
                        ' The id goes into the to-confirm list before sending, and then into
                        ' either the success or the failure list.
                        m_OrdiniDaConfermare.Add(parametri.id)

                        Dim risposta As String
                        ' Simulation mode uses the simulator and never retries.
                        If modMain.ModoSIMULAZIONE Then
                            risposta = Await SIMUL_PiazzaScommessa(parametri)
                        Else
                            contatentativi = 0
                            ' A second attempt is made only if the trick option is on and the
                            ' first reply contains the regulator error. The first failure logs the
                            ' retry notice. If the second reply also fails, the error itself is
                            ' logged and the loop ends because the counter is 2.
                            Do
                                contatentativi += 1
                                risposta = Await API_PiazzaScommessaAsync(parametri)
                                If modOpzioni.BTOptions.Betfair.RegulatorNotAvailableTrick AndAlso risposta.Contains(My.Resources.RisorseBT.API_ERR_REGULATOR_IS_NOT_AVAILABLE) Then
                                    If contatentativi = 1 Then
                                        AddLogMercato("", My.Resources.RisorseBT.SecondoTentativoRegulatorError, modOpzioni.temaSelezionato.testoLVrosso, True, IIf(idMercatoEsecStrategia <> "", nomeregola, modOpzioni.BTOptions.Trading.BetTag).ToString(), "")
                                    Else
                                        AddLogMercato("", My.Resources.RisorseBT.API_ERR_REGULATOR_IS_NOT_AVAILABLE, modOpzioni.temaSelezionato.testoLVrosso, True, IIf(idMercatoEsecStrategia <> "", nomeregola, modOpzioni.BTOptions.Trading.BetTag).ToString(), "")
                                    End If
                                End If
                            Loop While modOpzioni.BTOptions.Betfair.RegulatorNotAvailableTrick AndAlso (contatentativi = 1 AndAlso risposta.Contains(My.Resources.RisorseBT.API_ERR_REGULATOR_IS_NOT_AVAILABLE))
                        End If

                        ' Clears the in-flight markers before handling the reply, so an early exit
                        ' below leaves none behind.
                        ListaIBTRScommesseInCorso.Remove(iBTR)
                        ImportoScommesseInCorso = 0D
                        idOrdineInCorso = ""

                        ' A non-empty reply is either "#" followed by an error text or, otherwise,
                        ' the Betfair bet id.
                        If risposta.Length > 0 Then
                            If risposta.StartsWith("#") Then
                                Dim messaggio As String = My.Resources.RisorseBT.PIAZZA_SCOMMESSA & " " & tagLogMercato & " | MarketId: " & idMercato & vbCrLf & GetTestoParametriOrdine(parametri) & vbCrLf & My.Resources.RisorseBT.Errore.ToUpper() & ": " & risposta.Substring(1)
                                ' The timed popup appears for manual orders (no strategy id) or
                                ' when error popups for automations are enabled. The file log and
                                ' market log are written in every case.
                                If idMercatoEsecStrategia = "" Or modOpzioni.BTOptions.Generale.AutomazioneMessaggiErrore Then
                                    modMain.MessaggioErroreTemporizzato(messaggio, 300, 220, 10000, -1, -1, False)
                                End If
                                If esecutore IsNot Nothing Then
                                    esecutore.addLogStrategia(messaggio, nomeregola)
                                End If
                                modMain.ScriviLogFile("Error", messaggio, idMercato)
                                AddLogMercato(parametri.id, My.Resources.RisorseBT.PIAZZA_SCOMMESSA & ": " & risposta.Substring(1) & vbCrLf & vbCrLf & GetTestoParametriOrdine(parametri), modOpzioni.temaSelezionato.testoLVrosso, False, IIf(idMercatoEsecStrategia <> "", nomeregola, modOpzioni.BTOptions.Trading.BetTag).ToString(), "")
                                m_OrdiniFalliti.Add(parametri.id)
                                ' Returning here skips any remaining parameter sets, though
                                ' earlier successes in this call stay recorded.
                                Exit Sub
                            End If

                            If esecutore IsNot Nothing Then
                                ' Counts the success on the executor and notes the runner's
                                ' selectionId, so the strategy can see it already bet on that
                                ' runner.
                                esecutore.NroScommStrategiaEX += 1
                                esecutore.addScommSuRunner(CStr(BTRunner(iBTR).selectionId))
                            End If

                            modMain.ScriviLogFile("Trading", My.Resources.RisorseBT.PIAZZA_SCOMMESSA & " " & tagLogMercato & " | " & GetTestoParametriOrdine(parametri) & " | " & My.Resources.RisorseBT.Successo.ToUpper() & " | Bet Id: " & risposta, idMercato)
                            ' Links the internal id to the Betfair bet id, with the runner index
                            ' and placement time.
                            m_OrdiniBuonFine.Add(New modMain.clOrdineScommessa With {.idBT = parametri.id, .idBF = risposta, .iBTR = iBTR, .placedate = Now})

                            ' The attached pending order is bound to the new bet id and given a
                            ' new internal id, then queued for this market.
                            If parametri.eventualepending IsNot Nothing Then
                                parametri.eventualepending.idOrdinePadre = risposta
                                parametri.eventualepending.DataCreazione = Now
                                parametri.eventualepending.id = modMain.staccaID()
                                parametri.eventualepending.customerOrderRef = customerOrderRef
                                parametri.eventualepending.customerStrategyRef = customerStrategyRef
                                mkt_pendingOrders.Add(parametri.eventualepending)
                            End If

                            ' The attached stop loss is bound the same way and takes the parent
                            ' order's persistence type.
                            If parametri.eventualestop IsNot Nothing Then
                                parametri.eventualestop.idOrdinePadre = risposta
                                parametri.eventualestop.DataCreazione = Now
                                parametri.eventualestop.id = modMain.staccaID()
                                parametri.eventualestop.Persistenza = parametri.persistenza
                                mkt_stopLosses.Add(parametri.eventualestop)
                            End If

                            ' Fill-or-kill bets are queued with their market, bet id, side and
                            ' ladder row. The lifetime is fokseconds when positive, otherwise the
                            ' FOK_TIME option.
                            If parametri.fillOrKill Then
                                Dim scommessaTemp As New modMain.ScommessaTemporizzata With {.idmercato = btMarketbook.marketId, .idscommessa = risposta, .tempopiazz = Now, .indicerunner_iBTR1 = iBTR, .latoback = parametri.betside = ModApiBetfair.Side.BACK, .quotariga = CInt(modLadder.getRigaQuota(quota, RigaLadderMax = 349))}
                                If fokseconds > 0 Then
                                    scommessaTemp.temposec = fokseconds
                                Else
                                    scommessaTemp.temposec = modOpzioni.BTOptions.Trading.FOK_TIME
                                End If
                                scommessaTemp.descrizione = GetTestoParametriOrdine(parametri)
                                modMain.ScommesseTemporizzate.Add(scommessaTemp)
                            End If

                            ' And binds tighter than Or here. The sound plays when sounds are not
                            ' disabled, either this market's window is open with the market-sound
                            ' option or the monitor option is set with m_monitor, and the WAV path
                            ' exists after its placeholders are replaced.
                            If Not modMain.GLOB_DisabilitaSuoni AndAlso (modOpzioni.BTOptions.Suoni.Suono2_placed_MKT And modMain.listaIDFinestreMercato.Contains(idMercato) Or modOpzioni.BTOptions.Suoni.Suono2_placed_MON And m_monitor) AndAlso System.IO.File.Exists(modOpzioni.BTOptions.Suoni.FileWav2.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", modMain.GLOBAL_cartellafilescomuni)) Then
                                modSoundFallbackPlayer.PlayWavAsync(modOpzioni.BTOptions.Suoni.FileWav2.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", modMain.GLOBAL_cartellafilescomuni))
                            End If

                            If ScDaRipetere Then
                                ' A repeat is queued only if the shifted row stays inside the
                                ' ladder. BACK needs row + deltaticks <= RigaLadderMax; LAY needs
                                ' row - deltaticks >= 0. Example with RigaLadderMax 349: row 340
                                ' plus 5 gives 345 and is queued, while plus 12 gives 352 and is
                                ' skipped.
                                If lato = ModApiBetfair.Side.BACK And modLadder.getRigaQuota(quota, RigaLadderMax = 349) + deltaticks <= RigaLadderMax Or lato = ModApiBetfair.Side.LAY And modLadder.getRigaQuota(quota, RigaLadderMax = 349) - deltaticks >= 0 Then
                                    Dim ripetere As New modMain.clScommessaDaRipetere
                                    With ripetere
                                        .persistenza = persistenza
                                        .quotaScommessa = quota
                                        .lato = lato
                                        .sizeScommessa = stake
                                        .iBTR = iBTR
                                        .idOrdine = risposta
                                        .deltaTicks = deltaticks
                                        .RipetizioniRichieste = nroripetizioni
                                        .RipetizioniEseguite = 0
                                        .StopLoss = addStopLoss
                                        .SLAttivaATicks = SLAttivaATicks
                                        .SLPiazzaATicks = SLPiazzaATicks
                                        ' The stop-loss smart and chase flags are copied only when
                                        ' the order carried a stop loss; otherwise the defaults
                                        ' stay.
                                        If parametri.eventualestop IsNot Nothing Then
                                            .SLSmart = parametri.eventualestop.smart
                                            .SLInsegui = parametri.eventualestop.insegui
                                        End If
                                        .inseguimentoRip = modOpzioni.BTOptions.Trading.RIP_INSEGUI
                                        ' Chase mode stores the row gap between the best available
                                        ' price and the order's price. For BACK it is the best
                                        ' back row minus the order row, e.g. 120 - 118 = 2; for
                                        ' LAY it is the order row minus the best lay row.
                                        If modOpzioni.BTOptions.Trading.RIP_INSEGUI Then
                                            Dim deltaInseguimento As Integer
                                            If .lato = ModApiBetfair.Side.BACK Then
                                                deltaInseguimento = CInt(getBestRowAvToBack(iBTR, False) - modLadder.getRigaQuota(quota, RigaLadderMax = 349))
                                            Else
                                                deltaInseguimento = CInt(modLadder.getRigaQuota(quota, RigaLadderMax = 349) - getBestRowAvToLay(iBTR, False))
                                            End If
                                            .deltaTicksInseguimentoRip = deltaInseguimento
                                        Else
                                            .deltaTicksInseguimentoRip = 0
                                        End If
                                    End With
                                    ' Stored under the new bet id, which later orders use through
                                    ' idPadreDelPending.
                                    mkt_ordinidaripetere.Add(ripetere)
                                End If
                            Else
                                ' A non-repeating order may be a child of a pending order or a
                                ' re-placed repetition, and gets linked to its origin.
                                Dim stopLoss As modMain.clStopLoss
                                Dim ordineRipetuto As modMain.clScommessaDaRipetere
                                ' For an order launched from a pending order, the new bet id is
                                ' added to the parent's stop loss. If it is the last closing piece
                                ' of a trade, it also becomes that stop loss's last closing order
                                ' and the trigger of the parent's repeat entry.
                                If idPadreDelPending.Length > 0 Then
                                    If eultimopezzochiusuratrading Then
                                        ordineRipetuto = mkt_ordinidaripetere.Find(Function(x) x.idOrdine = idPadreDelPending)
                                        If ordineRipetuto IsNot Nothing Then
                                            ordineRipetuto.idTrigger = risposta
                                        End If
                                    End If
                                    stopLoss = mkt_stopLosses.Find(Function(x) x.idOrdinePadre = idPadreDelPending)
                                    If stopLoss IsNot Nothing Then
                                        stopLoss.listaIdPendingLanciati.Add(risposta)
                                        If eultimopezzochiusuratrading Then
                                            stopLoss.idUltimoOrdineChiusuraTrading = risposta
                                        End If
                                    End If
                                ElseIf idTriggerDiRipetizione.Length > 0 Then
                                    ' For a re-placed repetition, the entry now tracks the new
                                    ' bet, and clearing idTrigger stops the same trigger from
                                    ' matching it again.
                                    Dim ripetizione As modMain.clScommessaDaRipetere = mkt_ordinidaripetere.Find(Function(x) x.idTrigger = idTriggerDiRipetizione)
                                    If ripetizione IsNot Nothing Then
                                        ripetizione.idOrdine = risposta
                                        ripetizione.idTrigger = ""
                                    End If
                                End If
                            End If
                        Else
                            ' An empty reply counts as a failure, but unlike a "#" error the loop
                            ' goes on with the next parameter set.
                            AddLogMercato(parametri.id, My.Resources.RisorseBT.PIAZZA_SCOMMESSA & ": " & My.Resources.RisorseBT.Errore, modOpzioni.temaSelezionato.testoLVrosso, False, IIf(idMercatoEsecStrategia <> "", nomeregola, modOpzioni.BTOptions.Trading.BetTag).ToString(), "")
                            m_OrdiniFalliti.Add(parametri.id)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Logs the exception under this method's name.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            modMain.ScriviLogFile("Error", NomeMetodo(metodo) & ": " & ex.Message, idMercato)
            ' In-flight state is undone and the order marked failed only when the exception came
            ' between sending and reply handling. Exceptions raised later leave the outcome lists
            ' as they are.
            If idOrdineInCorso <> "" Then
                ListaIBTRScommesseInCorso.Remove(iBTR)
                ImportoScommesseInCorso = 0D
                m_OrdiniFalliti.Add(idOrdineInCorso)
            End If
        End Try
    End Sub
End Class
