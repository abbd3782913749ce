' Runs two kinds of strategy-rule action on a Betfair market: a dutching action that splits money
' across several runners, and a message action that sends text to a window, the log, a file, the
' output pane or the monitor note. Both pick the target market the same way, using either the
' executor's own market or another one looked up by id. Both report through ByRef arguments: a
' summary string, and a stop flag that halts the current rule. Any exception is turned into that
' summary with the stop flag set.
Imports System.Web

Partial Public Class clsEsecutoreStrat

    ''' <summary>
    ''' Returns True only after LanciaDutching has been called. Every rejection sets sintesi to a
    ''' resource message and returns False, and most also set stopparegola. The runners, prices,
    ''' stake and stake split are computed first, and each is checked before any order is sent.
    ''' </summary>
    Private Function Azione_Dutching(ByRef az As clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean

        Try
            Dim avm As clPA_Dutching = az.ParametriAz
            Dim mercatoaz As clsBTMercato = Nothing
            ' When the action targets another market and that market is not found, the rule is
            ' stopped rather than falling back to the executor's own market.
            If az.AltroMercato = True Then
                mercatoaz = modMain.getBTMercatobyID(az.EXEC_AltroMercatoId)
                If mercatoaz Is Nothing Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                mercatoaz = m_mercato
            End If
            ' The flag is True only when the market's maximum ladder row equals that literal. It
            ' is passed to every ladder conversion below, so prices and rows are mapped with the
            ' same ladder.
            Dim lad As Boolean = 349 = mercatoaz.RigaLadderMax
            ' A suspended or closed market only fails this run: stopparegola is left unchanged, so
            ' the rule can be tried again later.
            If mercatoaz.btMarketbook.status = MarketStatus.SUSPENDED Then
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_SOSPESO
                Return False
            End If
            If mercatoaz.btMarketbook.status = MarketStatus.CLOSED Then
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_CHIUSO
                Return False
            End If

            '--------determino gli ID esatti dei runner-------'
            Dim SelezioniBackVinc As New List(Of Integer) 'questa lista conterra' gli ID dei runner di betfair coinvolti nell'azione

            'se e' attivo il discriminatore "dutching sui runner in lista" prendo gli id dei runner indicati nelle variabili
            If avm.selDaListaId = True Then

                ' If the named list is absent, the collection stays empty and the count check
                ' further down rejects the action.
                If m_strategiaMercato.ESEC_dicSelIDS.ContainsKey(avm.nomeListaIdSel) Then
                    SelezioniBackVinc = m_strategiaMercato.ESEC_dicSelIDS(avm.nomeListaIdSel)
                End If

            Else 'altrimenti uso le posizioni del runner


                ' Each configured position is mapped to a 1-based index into BTRunner. Positions
                ' outside 1..runner count are skipped without an error.
                For Each nmpos In avm.listaposizioni
                    Dim nmposN As Integer
                    If avm.invertipos = True Then
                        ' Counts from the end, so with 8 runners position 1 becomes 8 and position
                        ' 3 becomes 6.
                        nmposN = mercatoaz.btMarketcatalogue.runners.Count + 1 - nmpos
                    Else
                        nmposN = nmpos
                    End If
                    'uso a seconda del tipo di selezione...
                    If nmposN <= mercatoaz.btMarketcatalogue.runners.Count And nmposN >= 1 Then

                        ' For every mode except PosBetfair, the index is that of the first runner
                        ' whose ranking for the chosen criterion equals the position. If no runner
                        ' has that rank, nothing is added.
                        Select Case avm.criterioOrdSelezioni

                            ' The catalogue order is used directly as the index.
                            Case STRTG_tipoSelezione.PosBetfair

                                SelezioniBackVinc.Add(nmposN)

                            Case STRTG_tipoSelezione.PosQuoteP

                                For nm = 1 To mercatoaz.btMarketcatalogue.runners.Count
                                    If mercatoaz.BTRunner(nm).PosSelezioneQP = nmposN Then
                                        SelezioniBackVinc.Add(nm)
                                        Exit For
                                    End If
                                Next


                            Case STRTG_tipoSelezione.PosQuoteB

                                For nm = 1 To mercatoaz.btMarketcatalogue.runners.Count
                                    If mercatoaz.BTRunner(nm).PosSelezioneQB = nmposN Then
                                        SelezioniBackVinc.Add(nm)
                                        Exit For
                                    End If
                                Next


                            Case STRTG_tipoSelezione.PosVolume

                                ' The volume, UQS and P/L rankings are computed on demand only
                                ' when the market's ready flag is False, so they are not rebuilt
                                ' on every call.
                                If mercatoaz.ordinamentoVolumiDisp = False Then
                                    mercatoaz.CalcolaPosizioniVolumi()
                                End If

                                For nm = 1 To mercatoaz.btMarketcatalogue.runners.Count
                                    If mercatoaz.BTRunner(nm).PosSelezione_V = nmposN Then
                                        SelezioniBackVinc.Add(nm)
                                        Exit For
                                    End If
                                Next


                            Case STRTG_tipoSelezione.PosUQS

                                If mercatoaz.ordinamentoUQSDisp = False Then
                                    mercatoaz.CalcolaPosizioniUQS()
                                End If

                                For nm = 1 To mercatoaz.btMarketcatalogue.runners.Count
                                    If mercatoaz.BTRunner(nm).PosSelezione_UQS = nmposN Then
                                        SelezioniBackVinc.Add(nm)
                                        Exit For
                                    End If
                                Next

                            Case STRTG_tipoSelezione.PLSeVince
                                If mercatoaz.ordinamentoPLDisp = False Then
                                    mercatoaz.CalcolaPosizioniPL()
                                End If

                                For nm = 1 To mercatoaz.btMarketcatalogue.runners.Count
                                    If mercatoaz.BTRunner(nm).PosSelezione_PL = nmposN Then
                                        SelezioniBackVinc.Add(nm)
                                        Exit For
                                    End If
                                Next

                        End Select
                    End If
                Next
            End If
            ' Also reached when every position fell out of range or matched no ranked runner.
            If SelezioniBackVinc.Count = 0 Then
                sintesi = My.Resources.RisorseBT.Errore_Strategia_Dutching_Selezione
                stopparegola = True
                Return False
            End If
            'ho determinato la quote
            Dim Quote As New List(Of Decimal)
            ' Running sum of 1/price over the chosen runners, which is the combined implied
            ' probability. For example, prices 2 and 4 give 0.5 + 0.25 = 0.75.
            Dim sommaprob As Decimal = 0
            For Each selbvid In SelezioniBackVinc
                ' The BTRunner index is translated into the runner's index within
                ' btMarketbook.runners, and the best available back and lay prices are read from
                ' there.
                Dim selid As Long = mercatoaz.BTRunner(selbvid).idB0SuMarketBook
                ' The whole action is rejected as soon as any selected runner already holds
                ' exactly the per-runner bet limit. A limit of 0 turns the check off.
                If getNScommsuRunner(mercatoaz.BTRunner(selbvid).selectionId) = m_strategiaMercato.NmaxScommRunner And m_strategiaMercato.NmaxScommRunner > 0 Then
                    sintesi = My.Resources.RisorseBT.STRTG_NMaxScSel
                    stopparegola = True
                    Return False
                End If
                Dim backdisp As Decimal
                ' An empty side of the book is recorded as 0. For most price modes this then fails
                ' the zero-price check.
                If mercatoaz.btMarketbook.runners(selid).ex.availableToBack.Count > 0 Then
                    backdisp = mercatoaz.btMarketbook.runners(selid).ex.availableToBack(0).price
                Else
                    backdisp = 0
                End If
                Dim laydisp As Decimal
                If mercatoaz.btMarketbook.runners(selid).ex.availableToLay.Count > 0 Then
                    laydisp = mercatoaz.btMarketbook.runners(selid).ex.availableToLay(0).price
                Else
                    laydisp = 0
                End If
                Dim qDutch As Decimal
                ' Each side and mode picks either the best price on one side or a price one ladder
                ' row away from it. The bounds on 1000 and 1.01 keep the row step off the ends of
                ' the ladder.
                If avm.lato = STRTG_tipoLato.Punta Then
                    Select Case avm.modoquote

                        Case STRTG_tipoQuoteCashoutGlob.quotadisponibile
                            qDutch = backdisp
                        Case STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
                            If backdisp < 1000 And backdisp > 0 Then
                                qDutch = modLadder.getQuotaRiga(modLadder.getRigaQuota(backdisp, lad) - 1, lad)
                            Else
                                qDutch = 0
                            End If
                        Case STRTG_tipoQuoteCashoutGlob.davantialbook
                            If laydisp > 1.01 Then
                                qDutch = modLadder.getQuotaRiga(modLadder.getRigaQuota(laydisp, lad) + 1, lad)
                            Else
                                qDutch = 0
                            End If
                        ' For Punta this takes the lay price, and for Banca it takes the back
                        ' price. In each case the price comes from the opposite side of the book.
                        Case STRTG_tipoQuoteCashoutGlob.piuredditizia
                            qDutch = laydisp

                    End Select

                ElseIf avm.lato = STRTG_tipoLato.Banca Then
                    Select Case avm.modoquote

                        Case STRTG_tipoQuoteCashoutGlob.quotadisponibile
                            qDutch = laydisp
                        Case STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
                            If laydisp > 1.01 Then
                                qDutch = modLadder.getQuotaRiga(modLadder.getRigaQuota(laydisp, lad) + 1, lad)
                            Else
                                qDutch = 0
                            End If
                        Case STRTG_tipoQuoteCashoutGlob.davantialbook
                            If backdisp < 1000 And backdisp > 0 Then
                                qDutch = modLadder.getQuotaRiga(modLadder.getRigaQuota(backdisp, lad) - 1, lad)
                            Else
                                qDutch = 0
                            End If
                        Case STRTG_tipoQuoteCashoutGlob.piuredditizia
                            qDutch = backdisp

                    End Select
                End If

                ' A zero price means no usable price was found, and it would also cause a division
                ' by zero in the probability sum.
                If qDutch = 0 Then
                    sintesi = My.Resources.RisorseBT.Errore_Strategia_Dutching_Quota
                    stopparegola = True
                    Return False
                End If
                ' In ticks mode the shift subtracts deltaticks from the ladder row. A result
                ' outside 0..RigaLadderMax becomes 0 and is rejected below.
                If avm.deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                    Dim quotanewrow As Long = modLadder.getRigaQuota(qDutch, lad)
                    quotanewrow = quotanewrow - avm.deltaticks
                    If quotanewrow >= 0 And quotanewrow <= mercatoaz.RigaLadderMax Then
                        qDutch = modLadder.getQuotaRiga(quotanewrow, lad)
                    Else
                        qDutch = 0
                    End If
                ElseIf avm.deltaTipo = STRTG_tipoDeltaQuota.quota Then
                    ' The shifted value is snapped to a valid ladder price, for example 2.0 plus a
                    ' delta of 0.03 becomes the nearest valid price to 2.03.
                    qDutch = QuotaValidaPiuVicina(qDutch + avm.deltaDec, lad)
                ElseIf avm.deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                    ' Percentage of the whole price: 10% on 3.0 gives 3.3 before snapping.
                    qDutch = QuotaValidaPiuVicina(qDutch + (avm.deltaDec / 100) * qDutch, lad)
                ElseIf avm.deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                    ' Percentage of the price minus one: 10% on 3.0 gives 3.0 + 0.2 = 3.2 before
                    ' snapping.
                    qDutch = QuotaValidaPiuVicina(qDutch + (avm.deltaDec / 100) * (qDutch - 1), lad)

                End If

                If qDutch = 0 Then
                    sintesi = My.Resources.RisorseBT.Errore_Strategia_Dutching_Quota
                    stopparegola = True
                    Return False
                End If

                ' Quote stays parallel to SelezioniBackVinc, and the stake loop below relies on
                ' that shared order.
                sommaprob += 1 / qDutch
                Quote.Add(qDutch)
            Next

            ' When backing, an implied total above the number of winners cannot profit on every
            ' outcome. With one winner, prices 1.5 and 2 sum to about 1.167 and are rejected. When
            ' laying, the check applies only if every runner is selected and the sum is below the
            ' number of winners.
            If avm.lato = STRTG_tipoLato.Punta Then
                If mercatoaz.btMarketbook.numberOfWinners > 0 Then
                    If sommaprob > mercatoaz.btMarketbook.numberOfWinners Then
                        sintesi = String.Format(My.Resources.RisorseBT.Dutching_Warning_Punta, (mercatoaz.btMarketbook.numberOfWinners * 100).ToString & "%")
                        Return False
                    End If
                End If
            ElseIf avm.lato = STRTG_tipoLato.Banca Then
                If mercatoaz.btMarketbook.numberOfWinners > 0 Then
                    If SelezioniBackVinc.Count = mercatoaz.btMarketcatalogue.runners.Count And sommaprob < mercatoaz.btMarketbook.numberOfWinners Then
                        sintesi = String.Format(My.Resources.RisorseBT.Dutching_Warning_Banca, (mercatoaz.btMarketbook.numberOfWinners * 100).ToString & "%")
                        Return False
                    End If
                End If
            End If

            'compute stake
            Dim stk As Decimal
            ' The stake comes from one of several sources. For example, percsaldo at 5 with a
            ' balance of 200 gives 10.00.
            If avm.tipostake = STRTG_tipoStake.fisso Then
                stk = avm.valorestake
            ElseIf avm.tipostake = STRTG_tipoStake.perccassa Then
                ' Uses the balance plus the exposure as the bankroll.
                stk = Math.Round((avm.valorestake / 100) * (GLOB_AccountEsposizione + GLOB_AccountSaldo), 2)
            ElseIf avm.tipostake = STRTG_tipoStake.percsaldo Then
                stk = Math.Round((avm.valorestake / 100) * GLOB_AccountSaldo, 2)
            ElseIf avm.tipostake = STRTG_tipoStake.valorepredefinito Then
                ' The predefined value is matched by its id.
                Dim vp As clValorePredefinito = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = avm.idStakePredef)
                If vp IsNot Nothing Then
                    stk = vp.valoredec
                Else
                    sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                    Return False
                End If
            ElseIf avm.tipostake = STRTG_tipoStake.formula Then
                ' The formula is resolved against the action's market. formulaQM below resolves
                ' the same formula against the executor's own market.
                stk = Math.Round(DecimalDaFormula(ValutaEspressione(mercatoaz.SostituisciVariabiliEspressione(avm.formulaStake, Me))), 2)
            ElseIf avm.tipostake = STRTG_tipoStake.formulaQM Then
                stk = Math.Round(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(avm.formulaStake, Me))), 2)
            ElseIf avm.tipostake = STRTG_tipoStake.valoreMem Then
                ' If the stored value is not found, stk stays 0 and the minimum-stake check
                ' rejects the action.
                Dim sv As clBT_StoredValue = Nothing
                If avm.svStakeDove = STRTG_SVDove.selezione Then
                    sv = mercatoaz.MarketStoredValues.Find(Function(x) x.nome = avm.svStakeNome)
                ElseIf avm.svStakeDove = STRTG_SVDove.mercato Then
                    sv = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = avm.svStakeNome)
                ElseIf avm.svStakeDove = STRTG_SVDove.strategia Then
                    sv = modMain.ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = avm.svStakeNome)
                End If
                ' selezione searches the market's stored values, mercato searches the strategy's
                ' values, and strategia searches the application-wide list.
                If sv IsNot Nothing Then
                    stk = sv.valoredec
                End If
            End If

            'controllo validita' stake
            If stk < 0.01 Then
                sintesi = My.Resources.RisorseBT.StakeBasso
                stopparegola = True
                Return False
            End If

            'compute minimum profit sui winners
            Dim minprofit As Decimal
            ' StakeDisponibile treats the stake as the total amount to spread. ProfittoRichiesto
            ' treats it as the net profit wanted, so the total becomes P/(1/sum - 1). With P = 10
            ' and sum = 0.75 that gives 10/0.333 = 30.
            If avm.tipoDutching = STRTG_tipoDutching.StakeDisponibile Then
                minprofit = stk
            ElseIf avm.tipoDutching = STRTG_tipoDutching.ProfittoRichiesto Then
                Dim ProfittoRichiesto As Decimal = stk
                If sommaprob > 0 Then
                    minprofit = ProfittoRichiesto / ((1 / sommaprob) - 1)
                Else
                    minprofit = 0
                End If
            End If

            'compute stakes
            Dim stakes As New List(Of Decimal)
            For n = 1 To SelezioniBackVinc.Count
                ' Each stake equals total/sum/price, so every winning runner returns the same
                ' amount. With total 10, sum 0.75 and prices 2 and 4, the stakes are 6.67 and
                ' 3.33, and either one returns about 13.33. With total 30 the stakes are 20 and
                ' 10, and either one returns 40, a profit of 10.
                stakes.Add(Math.Round((((minprofit * 1) / sommaprob) * 1) / Quote(n - 1), 2))
                Dim iprcheck As Boolean = False
                If avm.lato = STRTG_tipoLato.Banca Then
                    ' The first stake that fails the profit-ratio check aborts the whole action
                    ' before anything is placed. The check used depends on the side.
                    iprcheck = VerificaProfitRatioLay(Quote(n - 1), stakes(n - 1)) = False
                Else
                    iprcheck = VerificaProfitRatioBack(Quote(n - 1), stakes(n - 1)) = False
                End If
                If iprcheck = True Then
                    sintesi = My.Resources.RisorseBT.Dutching_IPR
                    Return False
                End If
            Next

            ' The market-wide limit counts all of the new bets together: 3 existing bets plus 4
            ' selections against a limit of 6 is rejected. A limit of 0 turns the check off.
            If NroScommStrategiaEX + SelezioniBackVinc.Count > m_strategiaMercato.NmaxScommMercato And m_strategiaMercato.NmaxScommMercato > 0 Then
                sintesi = My.Resources.RisorseBT.STRTG_NMaxScMkt_Dutching
                stopparegola = True
                Return False
            End If
            'PIAZZO SERIE DI BACK IN IPOTESI DI MULTINEWORDERS
            Dim nomepiazza As String = ""
            ' A blank or all-space id is passed as an empty name.
            If avm.idPiazza IsNot Nothing Then
                If avm.idPiazza.Trim.Length > 0 Then nomepiazza = avm.idPiazza.Trim
            End If
            ' The result from LanciaDutching is appended to sintesi, not assigned to it.
            ' Persistence 0 maps to LAPSE and any other value maps to PERSIST. Stakes and Quote
            ' are passed in the same order as the selections.
            sintesi &= mercatoaz.LanciaDutching(avm.cancellascommesse, SelezioniBackVinc, avm.lato = STRTG_tipoLato.Punta, stakes, Quote, m_mercato.idMercato, indiceEsecutore1to5, m_strategiaMercato.nome, m_strategiaMercato.id, nomeregola,
                                                IIf(avm.persistenza = 0, PersistenceType.LAPSE, PersistenceType.PERSIST), avm.fok_istantaneo, nomepiazza)
        Catch ex As Exception
            sintesi = ex.Message
            stopparegola = True
            Return False
        End Try


        Return True

    End Function


    ''' <summary>
    ''' sintesiregola is the summary of the rule so far and can be appended to the message. The
    ''' outcome of this action goes into sintesiazione.
    ''' </summary>
    Private Function Azione_MostraMessaggio(ByRef az As clAzione, ByRef stopparegola As Boolean, sintesiregola As String, ByRef sintesiazione As String, nomeregola As String) As Boolean

        Try
            Dim msg As String = ""
            Dim avm As clPA_Messaggio = az.ParametriAz
            Dim mercatoaz As clsBTMercato = Nothing
            If az.AltroMercato = True Then
                mercatoaz = modMain.getBTMercatobyID(az.EXEC_AltroMercatoId)
                If mercatoaz Is Nothing Then
                    sintesiazione = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                mercatoaz = m_mercato
            End If

            ' Variables in the text are filled in using the action's market, and the executor's
            ' own market is also passed in. Empty text leaves msg empty, so the rule summary alone
            ' may become the message.
            If avm.testo.Length > 0 Then msg = mercatoaz.FillVariabiliEmail(avm.testo, m_mercato, Me)
            If avm.sintesiregola = True Then msg &= vbCrLf & sintesiregola
            msg = msg.Trim

            ' Values outside 0 to 4 do nothing and still return True, leaving sintesiazione
            ' unchanged.
            Select Case avm.dove
                Case 0
                    ' Shows a non-modal 300x200 window with a timeout of 10000.
                    Dim f As New frmMSG With {.TIMEOUT = 10000, .Height = 200, .Width = 300}
                    f.lblmsg.Text = msg
                    f.Show()
                    sintesiazione = My.Resources.RisorseBT.Messaggio_Finestra
                Case 1
                    addLogStrategia(msg, nomeregola)
                    sintesiazione = ""
                ' Only a failed file write stops the rule, and the error text from ScriviMsgInFile
                ' becomes the summary.
                Case 2
                    Dim errfile As String = ""
                    If modMain.ScriviMsgInFile(msg, avm.File_NomeFile, avm.File_ConOrario, errfile) = True Then
                        sintesiazione = My.Resources.RisorseBT.Messaggio_File
                    Else
                        sintesiazione = errfile
                        stopparegola = True
                        Return False
                    End If
                ' The same File_ConOrario flag used for file writes is passed to the strategy
                ' output.
                Case 3
                    modMain.AddOutputStrategia(msg, avm.File_ConOrario)
                    sintesiazione = My.Resources.RisorseBT.STRTG_Messaggio_Mostrato_Output
                ' Sets the monitor note of the action's market, which may not be the executor's
                ' own market.
                Case 4
                    mercatoaz.NotaMonitor = msg
                    sintesiazione = My.Resources.RisorseBT.STRTG_Messaggio_Mostrato_Nota
            End Select
        Catch ex As Exception
            sintesiazione = ex.Message
            stopparegola = True
            Return False
        End Try

        Return True

    End Function


End Class
