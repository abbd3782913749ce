Partial Public Class clsBTMercato


    Public Async Sub API_SpostaScommessaCaller(ByVal idist As String, ByVal listaidgiocate As List(Of String), ByVal vecchioprezzo As Decimal, ByVal nuovoPrezzo As Decimal, ByVal lato As ModApiBetfair.Side, ByVal iBTR As Integer, ByVal staketot As Decimal, ByVal cisonopersist As Boolean)

        Try

            ' Polls every 100 ms until the count of in-flight exchange requests drops to
            ' LETTURAPLFINALEDELTATSEC or below, so this move is not sent on top of a busy queue.
            Do While ModApiBetfair.RichiesteInElaborazione > LETTURAPLFINALEDELTATSEC
                Await Task.Delay(100)
            Loop

            m_OrdiniDaConfermare.Add(idist)

            ' Nothing makes this 0. If the chosen side of the ladder is empty, a back counts as
            ' not matching (new price <= 0 is false) and a lay counts as matching (new price >= 0
            ' is true).
            Dim prezzoSuMatching As Decimal = Nothing
            Dim prezzoSuMatchingPersistente As Boolean = cisonopersist

            If lato = ModApiBetfair.Side.BACK Then
                If Not prezzoSuMatchingPersistente Then
                    If btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToBack.Count > 0 Then
                        prezzoSuMatching = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToBack(0).price
                    End If
                    ' A back at or below the best price available to back would match at once.
                    prezzoSuMatchingPersistente = (nuovoPrezzo <= prezzoSuMatching)
                End If
            Else
                If Not prezzoSuMatchingPersistente Then
                    If btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToLay.Count > 0 Then
                        prezzoSuMatching = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).ex.availableToLay(0).price
                    End If
                    ' A lay at or above the best price available to lay would match at once.
                    prezzoSuMatchingPersistente = (nuovoPrezzo >= prezzoSuMatching)
                End If
            End If


            ' The forced timer is skipped only on a PASSIVE delay market when the new price would
            ' not match at once. Every other case goes through TIMERS_add.
            If btMarketbook.betDelayModels IsNot Nothing AndAlso btMarketbook.betDelayModels.Count > 0 AndAlso btMarketbook.betDelayModels.Contains(BetDelayModel.PASSIVE) AndAlso Not prezzoSuMatchingPersistente Then
                'non serve mettere il tempo perché in questo caso la scommessa non viene abbinata subito.
            Else
                'serve a mettere il tempo di sleep forzato per rispettare le regole di Betfair
                TIMERS_add(iBTR, idist, lato, nuovoPrezzo, staketot)
            End If

            ' Marks this runner and stake as in flight until the replace call returns. Both are
            ' cleared right after the call, whatever its outcome.
            ListaIBTRScommesseInCorso.Add(iBTR)
            ImportoScommesseInCorso = staketot

            ' The move is measured in ladder rows, not price. Example: old price on row 10 and new
            ' price on row 13 gives 3, so a stop loss executing on row 20 moves to row 23.
            Dim deltaRighe As Long = getRigaQuota(nuovoPrezzo, RigaLadderMax = 349) - getRigaQuota(vecchioprezzo, RigaLadderMax = 349)

            ' Completed pending orders keep their state. Only live ones are flagged as having a
            ' parent on the move.
            For Each oo As pendingOrder In mkt_pendingOrders.FindAll(Function(x) listaidgiocate.Contains(x.idOrdinePadre) AndAlso x.statusTrig <> "EXECUTION_COMPLETE")
                oo.ScommessaPadreInSpostamento = True
            Next

            ' Each stop loss's rows, prices and flag as they were before the shift.
            Dim slPrimaDelloSpostamento As New List(Of (sl As clStopLoss, rigaesecuzione As Long, prezzoesecuzione As Decimal, rigaattivazione As Long, prezzoattivazione As Decimal, prezzooriginale As Decimal, spostamentopadre As Boolean))
            For Each ss As clStopLoss In mkt_stopLosses.FindAll(Function(x) listaidgiocate.Contains(x.idOrdinePadre))

                slPrimaDelloSpostamento.Add((ss, ss.rigaesecuzione, ss.prezzoesecuzione, ss.rigaattivazione, ss.prezzoattivazione, ss.prezzooriginale, ss.SLspostamentopadre))
                ss.SLspostamentopadre = True
                ' The stop losses are shifted before the exchange answers. On no response or
                ' failure they are put back after the call.
                ss.prezzooriginale = nuovoPrezzo

                'qui mi trovo il delta rispetto alla riga su cui è attivo o esegue.
                Dim delta As Long = getRigaQuota(ss.prezzoesecuzione, RigaLadderMax = 349) + deltaRighe
                ' A stop loss that would go past the top of the ladder is deleted rather than
                ' clamped.
                If delta > RigaLadderMax Then
                    DeleteStopLossTrading(ss.id, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                Else
                    ss.rigaesecuzione = delta
                    ss.prezzoesecuzione = getQuotaRiga(ss.rigaesecuzione, RigaLadderMax = 349)

                    'qui lo gestisco come quando cancello e lascio la scalata
                    If getRigaQuota(ss.prezzoattivazione, RigaLadderMax = 349) + deltaRighe > RigaLadderMax Then
                        DeleteStopLossTrading(ss.id, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                    Else
                        ss.rigaattivazione = getRigaQuota(ss.prezzoattivazione, RigaLadderMax = 349) + deltaRighe
                        ss.prezzoattivazione = getQuotaRiga(ss.rigaattivazione, RigaLadderMax = 349)
                    End If

                End If

            Next


            Dim rr As ModApiBetfair.ReplaceExecutionReport = Nothing

            If ModoSIMULAZIONE Then
                rr = Await SIMUL_SpostaScommessa(listaidgiocate, vecchioprezzo, nuovoPrezzo)
            Else
                rr = Await API_SpostaScommessaAsync(iBTR, listaidgiocate, vecchioprezzo, nuovoPrezzo)
            End If


            ListaIBTRScommesseInCorso.Remove(iBTR)
            ImportoScommesseInCorso = Nothing

            ' No response or failure: the old bet is taken as unchanged, so each stop loss gets
            ' back its rows, prices and flag and is evaluated again. One deleted during the shift
            ' stays deleted.
            If rr Is Nothing OrElse rr.status = ModApiBetfair.ExecutionReportStatus.FAILURE Then
                For Each prima In slPrimaDelloSpostamento
                    prima.sl.rigaesecuzione = prima.rigaesecuzione
                    prima.sl.prezzoesecuzione = prima.prezzoesecuzione
                    prima.sl.rigaattivazione = prima.rigaattivazione
                    prima.sl.prezzoattivazione = prima.prezzoattivazione
                    prima.sl.prezzooriginale = prima.prezzooriginale
                    prima.sl.SLspostamentopadre = prima.spostamentopadre
                Next
            End If

            Dim sl As String = $"{My.Resources.RisorseBT.SPOSTA_SCOMMESSA} | MarketId: {idMercato} | BetId: {String.Join(",", listaidgiocate)} | {My.Resources.RisorseBT.Quota}: {vecchioprezzo.ToString} --> {nuovoPrezzo.ToString}"

            If rr Is Nothing Then
                'qui non ho avuto risposta da Betfair quindi non so se scommessa è stata spostata
                AddLogMercato(idist.ToString, My.Resources.RisorseBT.SPOSTA_SCOMMESSA & ": " & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA, temaSelezionato.testoLVrosso, False, BTOptions.Trading.BetTag, "")
                ' With no answer the move's outcome is unknown, so the order is recorded as failed
                ' and nothing is remapped.
                m_OrdiniFalliti.Add(idist)
            ElseIf rr.status = ModApiBetfair.ExecutionReportStatus.FAILURE Then
                AddLogMercato(idist.ToString, My.Resources.RisorseBT.SPOSTA_SCOMMESSA & ": " & rr.errorCode, temaSelezionato.testoLVrosso, False, BTOptions.Trading.BetTag, "")
                m_OrdiniFalliti.Add(idist)
                ' Only the first pending order linked to any of the moved bets is deleted.
                Dim po As pendingOrder = mkt_pendingOrders.Find(Function(x) listaidgiocate.Contains(x.idOrdinePadre))
                If po IsNot Nothing Then DeletePendingOrder(po.id, True, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
                ScriviLogFile("Trading", sl & " | " & My.Resources.RisorseBT.Errore & ": " & rr.errorCode, idMercato)
            ElseIf rr.status = ModApiBetfair.ExecutionReportStatus.PROCESSED_WITH_ERRORS Then
                ' Partial outcome: no ids are remapped and the order goes to neither the failed
                ' nor the succeeded list.
                AddLogMercato(idist.ToString, My.Resources.RisorseBT.SPOSTA_SCOMMESSA & ": " & rr.errorCode, temaSelezionato.testoLVrosso, False, BTOptions.Trading.BetTag, "")
                'qui penso debba essere andato parzialmente a buon fine.
            ElseIf rr.status = ModApiBetfair.ExecutionReportStatus.SUCCESS Then

                deltaRighe = getRigaQuota(nuovoPrezzo, RigaLadderMax = 349) - getRigaQuota(vecchioprezzo, RigaLadderMax = 349)

                Dim nuoveListaid As New List(Of String)

                For Each ssr As ModApiBetfair.ReplaceInstructionreport In rr.instructionReports

                    ' A replace cancels the old bet and places a new one. Every link that held the
                    ' old id must be pointed at the new id, or it stays tied to a bet that no
                    ' longer exists.
                    Dim vecchioid As String = ssr.cancelInstructionReport.instruction.betId
                    Dim nuovoid As String = ssr.placeInstructionReport.betId
                    nuoveListaid.Add(nuovoid)

                    ' Only the first live pending order per old bet is updated.
                    Dim po As pendingOrder = mkt_pendingOrders.Find(Function(x) x.idOrdinePadre = vecchioid AndAlso x.statusTrig <> "EXECUTION_COMPLETE")
                    If po IsNot Nothing Then
                        po.TriggerIdFuturo = nuovoid
                        po.QuotaPendingRiga += deltaRighe
                        po.QuotaPending = getQuotaRiga(po.QuotaPendingRiga, RigaLadderMax = 349)
                        po.OrdinePadreQuota = nuovoPrezzo
                        If po.smart Then
                            ' Keeps the parent-price times quantity value across the new pending
                            ' price. Example: 10 * 3.0 / 2.5 = 12.00.
                            po.qtaAncoraDaOrdinare = Math.Round(po.qtaAncoraDaOrdinare * po.OrdinePadreQuota / po.QuotaPending, 2)
                        End If

                    End If
                    For Each ssl As clStopLoss In mkt_stopLosses.FindAll(Function(x) x.idOrdinePadre = vecchioid)
                        ssl.TriggerIdFuturo = nuovoid
                        ssl.prezzooriginale = nuovoPrezzo
                    Next


                    For Each ors As clScommessaDaRipetere In mkt_ordinidaripetere
                        ' A repeat order whose idOrdine matches does not also have its idTrigger
                        ' checked.
                        If ors.idOrdine = vecchioid Then
                            ors.idOrdine = nuovoid
                        ElseIf ors.idTrigger = vecchioid Then
                            ors.idTrigger = nuovoid
                        End If
                    Next

                    For Each os As clPiazzateStrat In m_ordiniStratTaggati
                        If os.BetID = vecchioid Then
                            os.BetID = nuovoid
                            os.quota = nuovoPrezzo
                        End If
                    Next
                Next

                ' A success record is added only when the report carried at least one new bet id.
                If nuoveListaid.Count > 0 Then
                    m_OrdiniBuonFine.Add(New clOrdineScommessa With {.idBT = idist, .idBF = String.Join(",", nuoveListaid), .iBTR = iBTR, .placedate = Now})
                End If

                ScriviLogFile("Trading", sl & " | " & My.Resources.RisorseBT.Successo.ToUpper, idMercato)

                RaiseEvent EventoCambiateScommesseMercato()
                GLOB_frmeventi?.SR_NOTIFICA_UpdateBetsOnMarketList(Me)

            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            m_OrdiniFalliti.Add(idist)
        End Try

    End Sub

    Public Async Sub API_CancellaScommessaCaller(ByVal iparametri As ParametriCancellaOrdine)

        Try

            Do While ModApiBetfair.RichiesteInElaborazione > LETTURAPLFINALEDELTATSEC
                Await Task.Delay(100)
            Loop

            Dim RisCancella As String = ""

            Dim nomecomando As String
            ' A positive quantity means reduce the stake. Zero or less means cancel the whole bet.
            If iparametri.qtaDaCancellare > 0 Then
                nomecomando = My.Resources.RisorseBT.RIDUCI_STAKE_SCOMMESSA
            Else
                nomecomando = My.Resources.RisorseBT.CANCELLA_SCOMMESSA
            End If

            Dim sl As String = $"{nomecomando} | MarketId: {iparametri.idMercato} | BetIds: {String.Join(", ", iparametri.listaidgiocate)}"

            m_OrdiniDaConfermare.Add(iparametri.id)

            If ModoSIMULAZIONE Then
                RisCancella = SIMUL_CancellaScommessa(iparametri)
            Else
                RisCancella = Await API_CancellaScommessaAsync(iparametri)
            End If

            ' A leading "#" marks an error, with the message after it. Otherwise the result is the
            ' bet id text that was cancelled.
            If RisCancella.StartsWith("#") Then
                AddLogMercato(iparametri.id, $"{nomecomando}: " & RisCancella.Substring(1), temaSelezionato.testoLVrosso, False, iparametri.tagStrategia, "")

                m_OrdiniFalliti.Add(iparametri.id)

                'il popup di errore si dà solo se la cancellazione non arriva da fine FOK
                If Not iparametri.daFineFOK Then
                    MessaggioErroreTemporizzato($"{sl}{vbCrLf}{vbCrLf}{RisCancella.Substring(1)}", 300, 220, 10000, -1, -1, False)
                    ScriviLogFile("Trading", sl & " | " & My.Resources.RisorseBT.Errore & ": " & RisCancella.Substring(1), idMercato)
                End If

            Else
                m_OrdiniBuonFine.Add(New clOrdineScommessa With {.idBT = iparametri.id, .idBF = RisCancella, .iBTR = 0, .placedate = Now})
                ScriviLogFile("Trading", sl & " | " & My.Resources.RisorseBT.Successo.ToUpper, idMercato)
                ' The sound plays only if it is enabled for an open market window or for the
                ' monitor, and only if the file exists once the [APPLICATION] and [PROGRAMDATA]
                ' placeholders are replaced.
                If Not GLOB_DisabilitaSuoni _
                   AndAlso ((BTOptions.Suoni.Suono3_cancelled_MKT And listaIDFinestreMercato.Contains(idMercato)) Or (BTOptions.Suoni.Suono3_cancelled_MON And m_monitor)) _
                   AndAlso IO.File.Exists(BTOptions.Suoni.FileWav3.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                    modSoundFallbackPlayer.PlayWavAsync(BTOptions.Suoni.FileWav3.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                End If

                'qui devo cancellare eventualmente le scommesse temporizzare salvate
                For Each ss In ScommesseTemporizzate.ToList
                    ' The whole result string is matched, and at most one timed bet is removed.
                    If ss.idscommessa = RisCancella Then
                        ScommesseTemporizzate.Remove(ss)
                        Exit For
                    End If
                Next

                'qui devo rimuovere eventuali ordini da ripetere
                For Each oa As clScommessaDaRipetere In mkt_ordinidaripetere.FindAll(Function(x) x.idOrdine = RisCancella OrElse x.idTrigger = RisCancella).ToList
                    mkt_ordinidaripetere.Remove(oa)
                Next

                'qui, se andata a buon fine, rimuovo gli stop loss 
                If iparametri.qtaDaCancellare = 0 Then

                    For Each cbfiglio As String In iparametri.listaidgiocate
                        DeleteStopLossTradingDiPadre(cbfiglio)
                    Next

                End If

                If iparametri.listaidgiocate.Count > 0 Then
                    AddLogMercato(iparametri.id, $"{nomecomando} {iparametri.tagAggiuntivoLog}: " & String.Join(", ", iparametri.listaidgiocate), temaSelezionato.testoLVverde, False, iparametri.tagStrategia, "")
                Else
                    AddLogMercato(iparametri.id, $"{nomecomando} {iparametri.tagAggiuntivoLog}", temaSelezionato.testoLVverde, False, iparametri.tagStrategia, "")
                End If

                ' While the market is suspended, the exposure map is recalculated here.
                If btMarketbook.status = MarketStatus.SUSPENDED Then
                    'qui ricalcolo la mappa flussi e aggiorno gli importi sulle griglie(!)
                    CalcEsposizioneMappaFlussi()
                End If

            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            m_OrdiniFalliti.Add(iparametri.id)
        End Try

    End Sub


End Class
