' Holds two strategy-rule handlers of the partial class: an action that builds bet orders for
' chosen runners of the current market or of another market, and a condition that compares a
' runner's share of the market's matched volume with a reference percentage. Both resolve the
' market (m_mercato or one found with getBTMercatobyID), turn the rule's selection settings into
' 1-based runner indexes through GetSelIDSbyPAR, and report through the ByRef sintesi text and the
' stopparegola flag. The action converts trading and stop-loss deltas into ladder tick counts and
' computes the stake. It then asks the market object for order parameters, and either hands the
' whole batch to API_PiazzaScommessaMultiCaller (other market) or appends it to
' listaPiazzaScCiclo. The condition either answers for one selected runner or, for Qualsiasi_VM,
' records every matching runner in a strategy dictionary and raises VariatoIDSEL_STRAT.
Imports System.Math
Imports SyriRen.ModApiBetfair.API
Imports SyriRen.modStrategie
Imports Newtonsoft.Json
Partial Public Class clsEsecutoreStrat


    ''' <summary>
    ''' Returns True only when at least one order was built and then dispatched or queued. Hitting a
    ''' bet limit, a missing market, a failed selection lookup, a too-small stake or an exception
    ''' sets stopparegola to True. A suspended or closed market, a missing predefined value or no
    ''' order built returns False and leaves stopparegola as the caller passed it.
    ''' </summary>
    Private Function Azione_PiazzaScommessa(ByRef az As clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            ' A NmaxScommMercato of 0 or less turns the market-wide limit off. With a limit of 3
            ' and NroScommStrategiaEX already 3, the action stops here.
            If NroScommStrategiaEX >= m_strategiaMercato.NmaxScommMercato And m_strategiaMercato.NmaxScommMercato > 0 Then
                sintesi = My.Resources.RisorseBT.STRTG_NMaxScMkt
                stopparegola = True
                Return False
            End If
            Dim parazione As clPA_PiazzaScommessa = az.ParametriAz
            Dim mercato As clsBTMercato = Nothing
            ' The other market is looked up by the id stored on the action. If it is not found,
            ' the rule is stopped rather than falling back to m_mercato.
            If az.AltroMercato Then
                mercato = getBTMercatobyID(az.EXEC_AltroMercatoId)
                If mercato Is Nothing Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                mercato = m_mercato
            End If


            ' This flag is passed to every QuotaValidaPiuVicina and getRigaQuota call below, so
            ' price snapping and row counting use the same ladder variant as the market whose last
            ' ladder row is 349.
            Dim prezzoAgressivo As Boolean = mercato.RigaLadderMax = 349
            '***** TROVO LA SELEZIONE CORRETTA
            If mercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_SOSPESO
                Return False
            End If
            If mercato.btMarketbook.status = MarketStatus.CLOSED Then
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_CHIUSO
                Return False
            End If
            Dim dettaglDIOps As String = ""
            ' nomeregola is ByVal, so the 32-character cut affects only the name sent with the
            ' orders below, not the caller's string.
            If nomeregola.Length > 32 Then
                nomeregola = nomeregola.Substring(0, 32)
            End If


            ' SelIDS holds 1-based runner indexes matched against indRun in the loop. It stays
            ' empty when TutteLeSelezioni is set.
            Dim SelIDS As New List(Of Integer)
            If parazione.TutteLeSelezioni = False Then
                If GetSelIDSbyPAR(SelIDS, mercato, parazione) = False Then
                    ' A failed manual selection does not stop the rule. The number shown is
                    ' 1-based: SelezioneManuale 0 is reported as "(Sel. 1)".
                    If parazione.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (parazione.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                    Else
                        stopparegola = True
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE
                    End If
                    Return False
                End If
            End If

            ' listaComposta gathers one ParametriPiazzaOrdine per runner whose order was built.
            ' dettaglDIOps collects their readable description for the summary.
            Dim listaComposta As New List(Of ParametriPiazzaOrdine)
            Dim almenoUnoPiazzato As Boolean
            For indRun = 1 To mercato.numero_runners
                ' Example with runners 1 to 4 and SelIDS {2}: the plain mode picks runner 2,
                ' TutteTranneSel picks 1, 3 and 4, and TutteLeSelezioni picks all four.
                If (SelIDS.Contains(indRun) And parazione.TutteTranneSel = False) Or parazione.TutteLeSelezioni Or (parazione.TutteTranneSel And Not SelIDS.Contains(indRun)) Then
                    '***** Trovo la quota della selezione
                    If getNScommsuRunner(mercato.BTRunner(indRun).selectionId) >= m_strategiaMercato.NmaxScommRunner And m_strategiaMercato.NmaxScommRunner > 0 Then
                        sintesi = My.Resources.RisorseBT.STRTG_NMaxScSel
                        stopparegola = True
                        Return False
                    End If
                    ' GetQuotaFromParam receives sintesi. A result of 0 or less skips this runner
                    ' and appends the price-not-computed message at the end of the branch.
                    Dim quota As Decimal = GetQuotaFromParam(parazione, indRun, mercato, sintesi)
                    If quota > 0 Then

                        ' These three tick counts default to 0 when trading or stop-loss is off or
                        ' the delta type matches no branch, and are passed as they are to
                        ' API_GetParametriScommesse.
                        Dim nTicksTradingEFF As Integer
                        Dim nTicksSL_DA As Integer

                        Dim nTicksSL_A As Integer
                        ' In every mode except ticks, the exit price is quota plus the delta for
                        ' Banca and quota minus it otherwise. It is snapped to a valid ladder
                        ' price, and the difference of the two ladder rows becomes the tick count.
                        ' Example with quota 2.00 and tradingdeltadec 5: perc_quota moves by 5% of
                        ' 2.00 = 0.10 (to 2.10 for Banca), and perc_quota_meno_uno moves by 5% of
                        ' 1.00 = 0.05 (to 2.05).
                        If parazione.trading Then
                            ' In ticks mode the configured count is used directly, without looking
                            ' at the ladder.
                            If parazione.tradingdeltaTipo = STRTG_tipoDeltaQuota.ticks Then
                                nTicksTradingEFF = parazione.tradingNTicks
                            ElseIf parazione.tradingdeltaTipo = STRTG_tipoDeltaQuota.quota Then
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + parazione.tradingdeltadec), prezzoAgressivo)
                                    nTicksTradingEFF = -getRigaQuota(nQuotaTradingProv, prezzoAgressivo) + getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - parazione.tradingdeltadec), prezzoAgressivo)
                                    nTicksTradingEFF = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                End If
                            ElseIf parazione.tradingdeltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + (parazione.tradingdeltadec / 100 * quota)), prezzoAgressivo)
                                    nTicksTradingEFF = -getRigaQuota(nQuotaTradingProv, prezzoAgressivo) + getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - (parazione.tradingdeltadec / 100 * quota)), prezzoAgressivo)
                                    nTicksTradingEFF = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                End If
                            ElseIf parazione.tradingdeltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + (parazione.tradingdeltadec / 100 * (quota - 1))), prezzoAgressivo)
                                    nTicksTradingEFF = -getRigaQuota(nQuotaTradingProv, prezzoAgressivo) + getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - (parazione.tradingdeltadec / 100 * (quota - 1))), prezzoAgressivo)
                                    nTicksTradingEFF = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                End If
                            End If
                        End If
                        ' Stop-loss uses the same conversions as trading but in the opposite
                        ' direction: for Banca the stop prices lie below quota, for the other side
                        ' above. The Attiva_A settings fill nTicksSL_DA, and the Piazza_A settings
                        ' fill nTicksSL_A.
                        If parazione.SL_attivo Then
                            If parazione.Attiva_A_deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                                nTicksSL_DA = parazione.SL_Attiva_A
                            ElseIf parazione.Attiva_A_deltaTipo = STRTG_tipoDeltaQuota.quota Then
                                ' The row subtraction order is swapped per side, so each side
                                ' measures the distance from quota toward its own stop price.
                                ' Example with quota mode, quota 3.00 and delta 0.20: Banca snaps
                                ' 2.80, and the other side snaps 3.20.
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - parazione.Attiva_A_deltadec), prezzoAgressivo)
                                    nTicksSL_DA = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + parazione.Attiva_A_deltadec), prezzoAgressivo)
                                    nTicksSL_DA = getRigaQuota(quota, prezzoAgressivo) - getRigaQuota(nQuotaTradingProv, prezzoAgressivo)
                                End If
                            ElseIf parazione.Attiva_A_deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - (parazione.Attiva_A_deltadec / 100 * quota)), prezzoAgressivo)
                                    nTicksSL_DA = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + (parazione.Attiva_A_deltadec / 100 * quota)), prezzoAgressivo)
                                    nTicksSL_DA = getRigaQuota(quota, prezzoAgressivo) - getRigaQuota(nQuotaTradingProv, prezzoAgressivo)
                                End If
                            ElseIf parazione.Attiva_A_deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - (parazione.Attiva_A_deltadec / 100 * (quota - 1))), prezzoAgressivo)
                                    nTicksSL_DA = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + (parazione.Attiva_A_deltadec / 100 * (quota - 1))), prezzoAgressivo)
                                    nTicksSL_DA = getRigaQuota(quota, prezzoAgressivo) - getRigaQuota(nQuotaTradingProv, prezzoAgressivo)
                                End If
                            End If
                            ' The second stop-loss offset is derived independently of the first
                            ' and may use a different delta type.
                            If parazione.Piazza_A_deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                                nTicksSL_A = parazione.SL_Piazza_A
                            ElseIf parazione.Piazza_A_deltaTipo = STRTG_tipoDeltaQuota.quota Then
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - parazione.Piazza_A_deltadec), prezzoAgressivo)
                                    nTicksSL_A = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + parazione.Piazza_A_deltadec), prezzoAgressivo)
                                    nTicksSL_A = getRigaQuota(quota, prezzoAgressivo) - getRigaQuota(nQuotaTradingProv, prezzoAgressivo)
                                End If
                            ElseIf parazione.Piazza_A_deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - (parazione.Piazza_A_deltadec / 100 * quota)), prezzoAgressivo)
                                    nTicksSL_A = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + (parazione.Piazza_A_deltadec / 100 * quota)), prezzoAgressivo)
                                    nTicksSL_A = getRigaQuota(quota, prezzoAgressivo) - getRigaQuota(nQuotaTradingProv, prezzoAgressivo)
                                End If
                            ElseIf parazione.Piazza_A_deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                                Dim nQuotaTradingProv As Decimal
                                If parazione.lato = STRTG_tipoLato.Banca Then
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota - (parazione.Piazza_A_deltadec / 100 * (quota - 1))), prezzoAgressivo)
                                    nTicksSL_A = getRigaQuota(nQuotaTradingProv, prezzoAgressivo) - getRigaQuota(quota, prezzoAgressivo)
                                Else
                                    nQuotaTradingProv = QuotaValidaPiuVicina((quota + (parazione.Piazza_A_deltadec / 100 * (quota - 1))), prezzoAgressivo)
                                    nTicksSL_A = getRigaQuota(quota, prezzoAgressivo) - getRigaQuota(nQuotaTradingProv, prezzoAgressivo)
                                End If
                            End If
                        End If
                        '***** CALCOLO LO STAKE
                        Dim stake As Decimal = 0
                        ' Stake modes: fisso uses the value as is. perccassa takes a percentage of
                        ' saldo plus esposizione; for example, 5% with saldo 200 and esposizione
                        ' 50 gives 12.50. percsaldo takes a percentage of saldo alone. Results are
                        ' rounded to 2 decimals.
                        If parazione.tipostake = STRTG_tipoStake.fisso Then
                            stake = parazione.stake
                        ElseIf parazione.tipostake = STRTG_tipoStake.perccassa Then
                            stake = Round(parazione.stake / 100 * (GLOB_AccountEsposizione + GLOB_AccountSaldo), 2)
                        ElseIf parazione.tipostake = STRTG_tipoStake.percsaldo Then
                            stake = Round(parazione.stake / 100 * GLOB_AccountSaldo, 2)
                        Else
                            '***** se VALORE PREDEFINITO
                            If parazione.tipostake = STRTG_tipoStake.valorepredefinito Then
                                ' A predefined value is found by id in the strategy's list. If
                                ' none matches, the action returns False without stopping the
                                ' rule.
                                Dim vpp As clValorePredefinito = m_strategiaMercato.ValoriPredefiniti.Find(Function(vp As clValorePredefinito) vp.id = parazione.idStakePredef)
                                If vpp IsNot Nothing Then
                                    stake = vpp.valoredec
                                Else
                                    sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                                    Return False
                                End If
                            ElseIf parazione.tipostake = STRTG_tipoStake.formula Then
                                ' formula evaluates its variables against the chosen market, which
                                ' may be the other market, while formulaQM below always uses
                                ' m_mercato.
                                stake = Round(DecimalDaFormula(ValutaEspressione(mercato.SostituisciVariabiliEspressione(parazione.formulaStake, Me))), 2)
                            ElseIf parazione.tipostake = STRTG_tipoStake.formulaQM Then
                                stake = Round(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(parazione.formulaStake, Me))), 2)
                            ElseIf parazione.tipostake = STRTG_tipoStake.valoreMem Then
                                ' A stored value is found by name in the runner, market, strategy
                                ' or application scope. If it is not found, stake stays 0 and the
                                ' 0.01 check below stops the rule.
                                Dim VM As clBT_StoredValue = Nothing
                                Select Case parazione.svStakeDove
                                    Case STRTG_SVDove.selezione
                                        VM = mercato.BTRunner(indRun).Runner_Stored_Values.Find(Function(VAR As clBT_StoredValue) VAR.nome = parazione.svStakeNome)
                                    Case STRTG_SVDove.mercato
                                        VM = mercato.MarketStoredValues.Find(Function(VAR As clBT_StoredValue) VAR.nome = parazione.svStakeNome)
                                    Case STRTG_SVDove.strategia
                                        VM = ValoriMemorizzatiStrategia.Find(Function(VAR As clBT_StoredValue) VAR.nome = parazione.svStakeNome)
                                    Case STRTG_SVDove.applicazione
                                        VM = ValoriMemorizzatiApplicazione.Find(Function(VAR As clBT_StoredValue) VAR.nome = parazione.svStakeNome)
                                End Select
                                If VM IsNot Nothing Then
                                    stake = VM.valoredec

                                End If


                            End If

                        End If
                        Dim lato As Side
                        If parazione.lato = STRTG_tipoLato.Punta Then
                            lato = Side.BACK
                        Else
                            lato = Side.LAY
                        End If
                        Dim stakeEFF As Decimal
                        ' Only the first flag that is set, in this order, transforms the stake. In
                        ' the percsaldo case, a BACK bet takes the percentage of saldo directly
                        ' (10% of 300 = 30.00), while a LAY bet treats that amount as liability
                        ' through getStakeXResponsabilita.
                        If parazione.profittoresponsabilita Then
                            stakeEFF = getStakeXResponsabilita(quota, stake)
                        ElseIf parazione.profitto1tick Then
                            stakeEFF = getStakeFrom1TickProfit(mercato.RigaLadderMax, stake, lato, quota, 1, parazione.tradingSmart)
                        ElseIf parazione.payoutstake Then
                            stakeEFF = getStakeFromPayout(stake, quota)
                        ElseIf parazione.percsaldo Then
                            If lato = Side.BACK Then
                                stakeEFF = Round((stake / 100) * GLOB_AccountSaldo, 2)
                            Else
                                stakeEFF = getStakeXResponsabilita(quota, ((stake / 100) * GLOB_AccountSaldo))
                            End If

                        Else
                            stakeEFF = stake
                        End If


                        ' A computed stake under 0.01, including 0 from a missing stored value,
                        ' stops the rule and discards orders built for earlier runners.
                        If stakeEFF < 0.01 Then
                            sintesi = My.Resources.RisorseBT.StakeBasso
                            stopparegola = True
                            Return False
                        End If
                        '***** Piazzo l'ordine

                        Dim dettaglioErr As String = ""


                        Dim idPiazza As String = ""

                        ' A Nothing or blank idPiazza is sent as an empty string; otherwise it is
                        ' sent trimmed.
                        If parazione.idPiazza IsNot Nothing AndAlso parazione.idPiazza.Trim.Length > 0 Then
                            idPiazza = parazione.idPiazza.Trim
                        End If
                        ' Both calls pass m_mercato.idMercato as the first argument, even for
                        ' another market. Only the other-market call forwards fok_istantaneo; the
                        ' current-market call passes False in that position.
                        Dim PorLadder As New List(Of ParametriPiazzaOrdine)
                        If az.AltroMercato Then
                            PorLadder = mercato.API_GetParametriScommesse(m_mercato.idMercato, indiceEsecutore1to5, nomeregola, IIf(parazione.lato = STRTG_tipoLato.Punta, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY), quota, stakeEFF, indRun, parazione.fillorkill, IIf(parazione.persistenza = 0, ModApiBetfair.PersistenceType.LAPSE, ModApiBetfair.PersistenceType.PERSIST), parazione.trading, dettaglioErr, parazione.fokseconds, nTicksTradingEFF, parazione.tradingSmart, BTOptions.Trading.TRADING_SUBITO, parazione.SL_attivo, nTicksSL_DA, nTicksSL_A, True, parazione.SL_Insegui, True, parazione.SL_Smart, parazione.ripetisuccesso, parazione.NRO_Rip, nomeregola, m_strategiaMercato.id, parazione.fok_istantaneo, idPiazza)
                        Else
                            PorLadder = m_mercato.API_GetParametriScommesse(m_mercato.idMercato, indiceEsecutore1to5, nomeregola, IIf(parazione.lato = STRTG_tipoLato.Punta, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY), quota, stakeEFF, indRun, parazione.fillorkill, IIf(parazione.persistenza = 0, ModApiBetfair.PersistenceType.LAPSE, ModApiBetfair.PersistenceType.PERSIST), parazione.trading, dettaglioErr, parazione.fokseconds, nTicksTradingEFF, parazione.tradingSmart, BTOptions.Trading.TRADING_SUBITO, parazione.SL_attivo, nTicksSL_DA, nTicksSL_A, True, parazione.SL_Insegui, True, parazione.SL_Smart, parazione.ripetisuccesso, parazione.NRO_Rip, nomeregola, m_strategiaMercato.id, False, idPiazza)
                        End If


                        ' Only the first returned element is used. When it is Nothing,
                        ' dettaglioErr is added to sintesi and the loop goes on with the next
                        ' runner.
                        If PorLadder(0) IsNot Nothing Then
                            If az.AltroMercato Then
                                dettaglDIOps &= mercato.GetTestoParametriOrdine(PorLadder(0)) & vbCrLf
                            Else
                                dettaglDIOps &= m_mercato.GetTestoParametriOrdine(PorLadder(0)) & vbCrLf
                            End If

                            listaComposta.Add(PorLadder(0))
                            almenoUnoPiazzato = True
                        Else
                            sintesi &= dettaglioErr & vbCrLf
                        End If
                    Else
                        sintesi &= My.Resources.RisorseBT.STRTG_ERRORE_QNC & " [" & mercato.BTRunner(indRun).selectionNameWH & "]" & vbCrLf

                    End If
                End If
            Next
            ' The header and order details are appended after any per-runner error lines already
            ' in sintesi.
            If listaComposta.Count > 0 Then
                sintesi &= My.Resources.RisorseBT.Inviata_a_Mercato & ":" & vbCrLf & dettaglDIOps

            End If
            ' When no order was built, sintesi keeps the accumulated errors and stopparegola is
            ' left unchanged.
            If Not almenoUnoPiazzato Then
                Return False
            End If
            ' Orders for another market go out as one batch at once. Orders for the current market
            ' are only appended to the class-level listaPiazzaScCiclo, so they are dispatched
            ' elsewhere together with other actions of the same cycle.
            If az.AltroMercato Then
                mercato.API_PiazzaScommessaMultiCaller(m_mercato.idMercato, indiceEsecutore1to5, m_strategiaMercato.id, nomeregola, m_strategiaMercato.nome, My.Resources.RisorseBT.Strategia, listaComposta)
            Else
                For Each ppo As ParametriPiazzaOrdine In listaComposta
                    listaPiazzaScCiclo.Add(ppo)
                Next
            End If
            Return True
        Catch ex As Exception
            Dim mt As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim procedureName As String = String.Format("{0}.{1}({2})", mt.ReflectedType.FullName, mt.Name, String.Join(",", mt.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any exception replaces sintesi with its message, stops the rule and makes the action
            ' report failure.
            sintesi = ex.Message
            stopparegola = True

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Computes each considered runner's matched volume as a percentage of the market's total
    ''' matched and compares it with RiferimentoDec using the configured operator. With a fixed
    ''' selection it returns the comparison for one runner; with Qualsiasi_VM it returns True if any
    ''' runner matches.
    ''' </summary>
    Private Function Condizione_VolumePercentuale(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim parazione As clPC_RiferimentoValore = co.ParametriCond
            Dim mercato As clsBTMercato = Nothing
            ' Unlike the action, a missing other market or failed selection lookup is written to
            ' the strategy log with co.nome substituted for %1, rather than put into sintesi.
            If co.AltroMercato Then
                mercato = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercato Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercato = m_mercato
            End If
            Dim SelIDS As New List(Of Integer)
            ' Qualsiasi_VM checks every runner, so no selection lookup is needed.
            If parazione.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                If GetSelIDSbyPAR(SelIDS, mercato, parazione) = False Then
                    If parazione.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (parazione.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                    Else
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        stopparegola = True
                    End If
                    Return False
                End If
            End If

            Dim vincolo As Boolean

            ' sintesi is overwritten here, so results always begin with the condition label.
            sintesi = My.Resources.RisorseBT.CONDIZIONE_VolumePercentuale & ": "
            If parazione.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                ' The named selection entry is passed to ResetDicIDSel before the loop adds
                ' matches to it with AddIDSelToDic.
                m_strategiaMercato.ResetDicIDSel(parazione.NomeVMIdSel)
            End If
            For indRun = 1 To mercato.numero_runners

                If parazione.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Or SelIDS.Contains(indRun) Then

                    Dim percentNum As Decimal
                    ' A market with nothing matched yields 0% instead of dividing by zero.
                    ' Example: a runner with 250 matched out of 1000 gives 25. idB0SuMarketBook
                    ' maps the runner to its position in the market book's runners array.
                    If mercato.btMarketbook.totalMatched > 0 Then
                        percentNum = (mercato.btMarketbook.runners(mercato.BTRunner(indRun).idB0SuMarketBook).totalMatched / mercato.btMarketbook.totalMatched) * 100
                    Else
                        percentNum = 0
                    End If

                    ' An operator not listed here leaves vincolo at its last value, which is False
                    ' for the first runner. Uguale compares decimals exactly, so 24.999 does not
                    ' equal 25.
                    Select Case parazione.operatore
                        Case STRTG_tipoOperatoreConfronto.Minore
                            vincolo = percentNum < parazione.RiferimentoDec

                        Case STRTG_tipoOperatoreConfronto.MinoreUguale
                            vincolo = percentNum <= parazione.RiferimentoDec

                        Case STRTG_tipoOperatoreConfronto.Uguale
                            vincolo = percentNum = parazione.RiferimentoDec

                        Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                            vincolo = percentNum >= parazione.RiferimentoDec

                        Case STRTG_tipoOperatoreConfronto.Maggiore
                            vincolo = percentNum > parazione.RiferimentoDec

                        Case STRTG_tipoOperatoreConfronto.Diverso
                            vincolo = percentNum <> parazione.RiferimentoDec


                    End Select
                    ' With a fixed selection, the method returns on the lowest-indexed runner
                    ' found in SelIDS, so later selected runners are never compared. If SelIDS is
                    ' empty, the loop ends and the method returns False.
                    If parazione.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                        '***** Devo interrompere e uscire quando trovo una selezione che NON soddisfa
                        sintesi = sintesi & FormatNumber(percentNum, 2) & " % " & GetEnumDescription(parazione.operatore) & " " & parazione.RiferimentoDec.ToString & " %"
                        Return vincolo
                    Else
                        ' A match sets the function result without leaving the loop, so all
                        ' runners are still scanned and each match adds a line to sintesi. A blank
                        ' NomeVMIdSel records nothing in the dictionary.
                        If vincolo = True Then
                            sintesi = sintesi & FormatNumber(percentNum, 2) & " % " & GetEnumDescription(parazione.operatore) & " " & parazione.RiferimentoDec.ToString & " %" & vbCrLf
                            If parazione.NomeVMIdSel.Trim.Length > 0 Then
                                m_strategiaMercato.AddIDSelToDic(parazione.NomeVMIdSel, indRun)
                            End If
                            Condizione_VolumePercentuale = True
                        End If
                    End If


                End If

            Next
            ' The event is raised after every Qualsiasi_VM scan, even when no runner matched.
            If parazione.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                RaiseEvent VariatoIDSEL_STRAT(Me)
            End If



        Catch ex As Exception
            Dim mt As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim procedureName As String = String.Format("{0}.{1}({2})", mt.ReflectedType.FullName, mt.Name, String.Join(",", mt.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any exception stops the rule, puts its message in sintesi and makes the condition
            ' false.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function

End Class
