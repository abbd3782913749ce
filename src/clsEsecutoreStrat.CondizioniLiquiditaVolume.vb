' Evaluates three kinds of strategy rule condition: available liquidity, traded volume, and
' account balance or exposure. Each compares a computed amount against ParCond.RiferimentoDec with
' a six-way operator, returns the Boolean outcome, and writes a readable summary into sintesi. The
' liquidity and volume methods share one flow. They pick the current market (m_mercato) or another
' market by id, optionally narrow to an odds range through Cond_GetQuoteDaRangeLiqVol, convert the
' odds to ladder rows with getRigaQuota, and sum ladder cells. Both can sum the whole market or
' single runners. In Qualsiasi_VM mode they reset, then fill, a named selection-id dictionary on
' m_strategiaMercato, and then raise VariatoIDSEL_STRAT.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlTypes
Imports SyriRen.modStrategie
Imports SyriRen.modStrategie.STRTG_condizioni
Imports SyriRen.modStrategie.STRTG_eventiEsecutori
Imports SyriRen.modStrategie.STRTG_RegoleTipo
Imports BFEO = Betfair.ESAClient.Protocol.Order

Partial Public Class clsEsecutoreStrat

#Region "Eventi"

#End Region

#Region "Istanze Correlate"

#End Region
    ''' <summary>
    ''' Returns whether the summed liquidity meets the condition. stopparegola tells the caller to
    ''' halt the rule: it is True on market or range failure, on a non-manual selection failure and
    ''' on any exception, and False on a manual-selection failure. sintesi always receives either
    ''' the summary or the error text.
    ''' </summary>
    Private Function Condizione_LiquididaDisp(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Dim Esito As Boolean
        Dim esito_1 As Boolean
        Try
            ' CType throws if ParametriCond is not a clPC_VolumeLiquidita; the Catch below turns
            ' that into stopparegola = True and a False result.
            Dim ParCond As clPC_VolumeLiquidita = CType(co.ParametriCond, clPC_VolumeLiquidita)
            Dim bt_mkt As clsBTMercato = Nothing
            ' When the condition targets another market, a failed lookup is logged under the rule
            ' name and stops the rule. No sintesi is written on this path.
            If co.AltroMercato = True Then
                bt_mkt = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If bt_mkt Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                bt_mkt = m_mercato
            End If
            ' True only when the market's maximum ladder row is 349; every getRigaQuota call below
            ' receives this flag so odds map to rows of the matching ladder.
            Dim ladderClassica As Boolean = bt_mkt.RigaLadderMax = 349
            ' The decimal constructor with value 101 and scale 2 gives 1.01. Together with 1000
            ' this is the default filter range, kept when tipoRangeQuote is Qualsiasi.
            Dim rlquotaFiltro_dec As Decimal = New Decimal(101, 0, 0, False, 2)
            Dim rlquotaFiltro_lay As Decimal = 1000D
            Dim disponibilita_Filtrata As Decimal = 0
            ' Whole-market branch: one total is summed across every runner and compared once
            ' against the reference.
            If ParCond.tuttoilmercato Then
                If ParCond.tipoRangeQuote <> STRTG_tipoRangeQuote.Qualsiasi Then
                    Dim err As String = ""
                    ' Runner index 0 asks for the market-wide range. On failure, err becomes the
                    ' summary and the rule is stopped.
                    If Cond_GetQuoteDaRangeLiqVol(ParCond, bt_mkt, 0, rlquotaFiltro_dec, rlquotaFiltro_lay, err, nomeregola) Then 'Determina i valori delle quote di filtro (...Filtro_dec..Filtro_lay)
                        'ad es. se la condizione è 2.0 - 2.8 gli assegna  rlquotaFiltro_dec = 2.0 e rlquotaFiltro_lay =2.8
                        If rlquotaFiltro_lay < rlquotaFiltro_dec Then
                            ' Swaps the bounds so rlquotaFiltro_dec is the lower odds, e.g. a
                            ' range returned as 2.8 and 2.0 becomes dec = 2.0, lay = 2.8.
                            Dim sc As Decimal = rlquotaFiltro_dec
                            rlquotaFiltro_dec = rlquotaFiltro_lay
                            rlquotaFiltro_lay = sc
                        End If
                    Else
                        sintesi = err
                        stopparegola = True
                        Return False
                    End If
                End If
                Dim Ladder_lay As Integer
                Dim Ladder_Dec As Integer
                ' The row of the upper odds opens the loop and the row of the lower odds closes
                ' it. If the first row is greater than the second, the For loop runs zero times
                ' and the total stays 0.
                Ladder_lay = getRigaQuota(rlquotaFiltro_lay, ladderClassica)
                Ladder_Dec = getRigaQuota(rlquotaFiltro_dec, ladderClassica)
                ' Banca sums availabletoback and Punta sums availabletolay. Any other side
                ' value adds nothing, so the total stays 0 and is compared as such.
                If ParCond.lato = STRTG_tipoLato.Banca Then
                    ' Runners are indexed from 1 to numero_runners; each adds every ladder cell
                    ' between the two rows inclusive.
                    For sid As Integer = 1 To bt_mkt.numero_runners
                        For r As Integer = Ladder_lay To Ladder_Dec
                            disponibilita_Filtrata += bt_mkt.BTRunner(sid).availabletoback(r)
                        Next
                    Next
                ElseIf ParCond.lato = STRTG_tipoLato.Punta Then
                    For sid As Integer = 1 To bt_mkt.numero_runners
                        For r As Integer = Ladder_lay To Ladder_Dec
                            disponibilita_Filtrata += bt_mkt.BTRunner(sid).availabletolay(r)
                        Next
                    Next
                End If
                Dim stringaquota As String
                stringaquota = My.Resources.RisorseBT.Quota & " "
                ' The summary shows a single odds value when both bounds match, otherwise
                ' "lower->upper", e.g. "2.0->2.8".
                If rlquotaFiltro_dec = rlquotaFiltro_lay Then
                    stringaquota = stringaquota & rlquotaFiltro_dec.ToString
                Else
                    stringaquota = stringaquota & rlquotaFiltro_dec.ToString & "->" & rlquotaFiltro_lay.ToString
                End If
                ' Amounts use the currency format "C2" with BTNUMBERFORMAT. The summary is built
                ' before comparing, so it is set whatever the outcome.
                sintesi = "LIQ. " & My.Resources.RisorseBT.Lato & " " & GetEnumDescriptionLoc(ParCond.lato) & " (" & stringaquota & ") | " & disponibilita_Filtrata.ToString("C2", BTNUMBERFORMAT) & _
                    " " & GetEnumDescription(ParCond.operatore) & " " & ParCond.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                ' Worked case: cells of 30 and 25 give 55; with MaggioreUguale and reference 50
                ' the result is True. An operator outside the six cases returns False.
                Select Case ParCond.operatore
                    Case STRTG_tipoOperatoreConfronto.Minore
                        Return CBool(disponibilita_Filtrata < ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.MinoreUguale
                        Return CBool(disponibilita_Filtrata <= ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.Uguale
                        Return CBool(disponibilita_Filtrata = ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                        Return CBool(disponibilita_Filtrata >= ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.Maggiore
                        Return CBool(disponibilita_Filtrata > ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.Diverso
                        Return CBool(disponibilita_Filtrata <> ParCond.RiferimentoDec)
                    Case Else
                        Return False
                End Select

            Else
                ' Per-selection branch. listasel receives the runner indices chosen by the
                ' condition's selection mode; it stays empty in Qualsiasi_VM mode, where every
                ' runner is examined.
                Dim listasel As New List(Of Integer)
                If ParCond.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                    ' When selections cannot be resolved, a manual choice reports the one-based
                    ' selection number and lets the rule continue. Any other mode logs the error
                    ' and stops the rule.
                    If GetSelIDSbyPAR(listasel, bt_mkt, ParCond) = False Then
                        If ParCond.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                            sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (ParCond.SelezioneManuale + 1).ToString & ")"
                            stopparegola = False
                        Else
                            addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                            sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                            stopparegola = True
                        End If
                        Return False
                    End If
                End If
                ' The named dictionary is cleared before the loop, so after this call it holds
                ' only the runners that pass this evaluation.
                If ParCond.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    m_strategiaMercato.ResetDicIDSel(ParCond.NomeVMIDsel)
                End If

                sintesi = "LIQ. " & My.Resources.RisorseBT.Lato & " " & GetEnumDescriptionLoc(ParCond.lato)

                ' Runners are visited in index order 1 to numero_runners. Only those in listasel,
                ' or all of them in Qualsiasi_VM mode, are evaluated.
                For sid As Integer = 1 To bt_mkt.numero_runners
                    If ParCond.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Or listasel.Contains(sid) Then
                        ' Each runner starts from zero. The filter bounds, however, carry over
                        ' between runners when tipoRangeQuote is Qualsiasi, so the 1.01 to 1000
                        ' defaults apply to each runner.
                        disponibilita_Filtrata = 0
                        If ParCond.tipoRangeQuote <> STRTG_tipoRangeQuote.Qualsiasi Then
                            Dim err As String = ""
                            ' The range is resolved per runner (sid), so each selection can get
                            ' its own odds bounds. Any failure stops the rule at once, even if
                            ' earlier runners already matched.
                            If Cond_GetQuoteDaRangeLiqVol(ParCond, bt_mkt, sid, rlquotaFiltro_dec, rlquotaFiltro_lay, err, nomeregola) Then 'Determina i valori delle quote di filtro (...Filtro_dec..Filtro_lay)
                                'ad es. se la condizione è 2.0 - 2.8 gli assegna  rlquotaFiltro_dec = 2.0 e rlquotaFiltro_lay =2.8
                                If rlquotaFiltro_lay < rlquotaFiltro_dec Then
                                    Dim sc As Decimal = rlquotaFiltro_dec
                                    rlquotaFiltro_dec = rlquotaFiltro_lay
                                    rlquotaFiltro_lay = sc
                                End If
                            Else
                                stopparegola = True
                                sintesi = err
                                Return False
                            End If
                        End If
                        Dim Ladder_lay As Integer
                        Dim Ladder_Dec As Integer
                        Ladder_lay = getRigaQuota(rlquotaFiltro_lay, ladderClassica)
                        Ladder_Dec = getRigaQuota(rlquotaFiltro_dec, ladderClassica)

                        ' Unlike the whole-market branch, any side other than Banca sums
                        ' availabletolay here.
                        If ParCond.lato = STRTG_tipoLato.Banca Then
                            For r As Integer = Ladder_lay To Ladder_Dec
                                disponibilita_Filtrata += bt_mkt.BTRunner(sid).availabletoback(r)
                            Next
                        Else
                            For r As Integer = Ladder_lay To Ladder_Dec
                                disponibilita_Filtrata += bt_mkt.BTRunner(sid).availabletolay(r)
                            Next
                        End If

                        Select Case ParCond.operatore
                            Case STRTG_tipoOperatoreConfronto.Minore
                                esito_1 = CBool(disponibilita_Filtrata < ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.MinoreUguale
                                esito_1 = CBool(disponibilita_Filtrata <= ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.Uguale
                                esito_1 = CBool(disponibilita_Filtrata = ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                                esito_1 = CBool(disponibilita_Filtrata >= ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.Maggiore
                                esito_1 = CBool(disponibilita_Filtrata > ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.Diverso
                                esito_1 = CBool(disponibilita_Filtrata <> ParCond.RiferimentoDec)
                        End Select
                        ' With a specific selection mode, the first listed runner reached in index
                        ' order decides the result. The method returns at once, so any further
                        ' entries in listasel are not evaluated.
                        If ParCond.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                            Dim stringaquota As String
                            stringaquota = My.Resources.RisorseBT.Quota & " "
                            If rlquotaFiltro_dec = rlquotaFiltro_lay Then
                                stringaquota = stringaquota & rlquotaFiltro_dec.ToString
                            Else
                                stringaquota = stringaquota & rlquotaFiltro_dec.ToString & "->" & rlquotaFiltro_lay.ToString
                            End If
                            sintesi = sintesi & " (" & stringaquota & ") | " & bt_mkt.BTRunner(sid).selectionNameWH & " | " & disponibilita_Filtrata.ToString("C2", BTNUMBERFORMAT) & _
                                " " & GetEnumDescription(ParCond.operatore) & " " & ParCond.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                            Return esito_1
                        Else
                            ' Qualsiasi_VM mode: every passing runner is recorded and appended to
                            ' the summary, and one match is enough to make the overall result
                            ' True.
                            If esito_1 Then
                                ' Ids are stored only when a dictionary name is set. The reset
                                ' above runs regardless of the name.
                                If ParCond.NomeVMIDsel.Trim.Length > 0 Then
                                    m_strategiaMercato.AddIDSelToDic(ParCond.NomeVMIDsel, sid)
                                End If
                                Dim stringaquota As String
                                stringaquota = My.Resources.RisorseBT.Quota & " "
                                If rlquotaFiltro_dec = rlquotaFiltro_lay Then
                                    stringaquota = stringaquota & rlquotaFiltro_dec.ToString
                                Else
                                    stringaquota = stringaquota & rlquotaFiltro_dec.ToString & "/" & rlquotaFiltro_lay.ToString
                                End If
                                ' Each matching runner adds its own line. Bounds are separated by
                                ' "/" and the amount uses plain ToString rather than the currency
                                ' format.
                                sintesi = sintesi & " (" & stringaquota & "): " & bt_mkt.BTRunner(sid).selectionNameWH & " :" & disponibilita_Filtrata.ToString & " " & vbCrLf
                                Esito = True
                            End If

                        End If
                    End If
                Next
                ' Raised after the loop and only in Qualsiasi_VM mode, so listeners see the
                ' dictionary once it has been fully rebuilt, including when it ends up empty.
                If ParCond.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    RaiseEvent VariatoIDSEL_STRAT(Me)
                End If
                Return Esito
            End If
        Catch ex As Exception
            ' On any exception the rule is stopped, the exception message becomes the summary, and
            ' the result is False.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same structure as Condizione_LiquididaDisp but sums traded volume instead of available
    ''' liquidity. The result, summary and stopparegola follow the same rules, including return on
    ''' the first listed runner and dictionary filling in Qualsiasi_VM mode.
    ''' </summary>
    Private Function Condizione_VolumeScambiato(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Dim Esito As Boolean
        Dim esito_1 As Boolean
        Try
            Dim ParCond As clPC_VolumeLiquidita = CType(co.ParametriCond, clPC_VolumeLiquidita)
            Dim bt_mkt As clsBTMercato = Nothing
            If co.AltroMercato = True Then
                bt_mkt = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If bt_mkt Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                bt_mkt = m_mercato
            End If
            ' Same ladder flag and 1.01 to 1000 default bounds as in the liquidity method; here
            ' the bounds only matter when a range is set.
            Dim ladderClassica As Boolean = bt_mkt.RigaLadderMax = 349
            Dim rlquotaFiltro_dec As Decimal = New Decimal(101, 0, 0, False, 2)
            Dim rlquotaFiltro_lay As Decimal = 1000D
            If ParCond.tuttoilmercato Then
                Dim volumeFiltrato As Decimal = 0
                ' Without an odds range the market book's totalMatched is used directly and no
                ' ladder rows are read.
                If ParCond.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi Then
                    volumeFiltrato = bt_mkt.btMarketbook.totalMatched

                Else
                    Dim err As String = ""
                    If Cond_GetQuoteDaRangeLiqVol(ParCond, bt_mkt, 0, rlquotaFiltro_dec, rlquotaFiltro_lay, err, nomeregola) Then 'Determina i valori delle quote di filtro (...Filtro_dec..Filtro_lay)
                        'ad es. se la condizione è 2.0 - 2.8 gli assegna  rlquotaFiltro_dec = 2.0 e rlquotaFiltro_lay =2.8
                        If rlquotaFiltro_lay < rlquotaFiltro_dec Then
                            Dim sc As Decimal = rlquotaFiltro_dec
                            rlquotaFiltro_dec = rlquotaFiltro_lay
                            rlquotaFiltro_lay = sc
                        End If
                        Dim Ladder_lay As Integer
                        Dim Ladder_Dec As Integer
                        Ladder_lay = getRigaQuota(rlquotaFiltro_lay, ladderClassica)
                        Ladder_Dec = getRigaQuota(rlquotaFiltro_dec, ladderClassica)
                        ' Market-wide volume per odds level is read from BTRunner(0), while
                        ' individual selections below use indices from 1 upward.
                        For r As Integer = Ladder_lay To Ladder_Dec
                            volumeFiltrato += bt_mkt.BTRunner(0).Volumi(r)
                        Next
                    Else
                        stopparegola = True
                        sintesi = err
                        Return False
                    End If
                End If
                ' This summary prints both amounts with plain ToString, not the currency format
                ' used elsewhere.
                sintesi = My.Resources.RisorseBT.CONDIZIONE_VolumeScambiato & ": " & volumeFiltrato.ToString & " "
                sintesi = sintesi & GetEnumDescription(ParCond.operatore) & " " & ParCond.RiferimentoDec.ToString
                ' There is no Case Else, so an operator outside the six listed leaves the function
                ' returning its default, False.
                Select Case ParCond.operatore
                    Case STRTG_tipoOperatoreConfronto.Minore
                        Return CBool(volumeFiltrato < ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.MinoreUguale
                        Return CBool(volumeFiltrato <= ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.Uguale
                        Return CBool(volumeFiltrato = ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                        Return CBool(volumeFiltrato >= ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.Maggiore
                        Return CBool(volumeFiltrato > ParCond.RiferimentoDec)
                    Case STRTG_tipoOperatoreConfronto.Diverso
                        Return CBool(volumeFiltrato <> ParCond.RiferimentoDec)
                End Select
            Else
                ' Sel plays the role of listasel in the liquidity method: filled by GetSelIDSbyPAR
                ' except in Qualsiasi_VM mode.
                Dim Sel As New List(Of Integer)
                If ParCond.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                    If GetSelIDSbyPAR(Sel, bt_mkt, ParCond) = False Then
                        If ParCond.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                            sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (ParCond.SelezioneManuale + 1).ToString & ")"
                            stopparegola = False
                        Else
                            addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                            sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                            stopparegola = True
                        End If
                        Return False
                    End If
                End If
                If ParCond.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    m_strategiaMercato.ResetDicIDSel(ParCond.NomeVMIDsel)
                End If

                sintesi = My.Resources.RisorseBT.Volume_selezione & " "
                ' volumescambiato is declared inside the loop, so each runner starts from 0.
                For runnerid As Integer = 1 To bt_mkt.numero_runners
                    Dim volumescambiato As Decimal = 0D


                    If ParCond.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Or Sel.Contains(runnerid) Then
                        If ParCond.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi Then
                            ' idB0SuMarketBook gives the runner's position in
                            ' btMarketbook.runners, whose totalMatched is that selection's full
                            ' traded volume.
                            volumescambiato = bt_mkt.btMarketbook.runners(bt_mkt.BTRunner(runnerid).idB0SuMarketBook).totalMatched
                        Else
                            Dim err As String = ""
                            ' Each runner gets its own range lookup; a failure stops the rule and
                            ' returns False at once.
                            If Cond_GetQuoteDaRangeLiqVol(ParCond, bt_mkt, runnerid, rlquotaFiltro_dec, rlquotaFiltro_lay, err, nomeregola) Then 'Determina i valori delle quote di filtro (...Filtro_dec..Filtro_lay)
                                'ad es. se la condizione è 2.0 - 2.8 gli assegna  rlquotaFiltro_dec = 2.0 e rlquotaFiltro_lay =2.8
                                If rlquotaFiltro_lay < rlquotaFiltro_dec Then
                                    Dim sc As Decimal = rlquotaFiltro_dec
                                    rlquotaFiltro_dec = rlquotaFiltro_lay
                                    rlquotaFiltro_lay = sc
                                End If
                                Dim Ladder_lay As Integer
                                Dim Ladder_Dec As Integer
                                Ladder_lay = getRigaQuota(rlquotaFiltro_lay, ladderClassica)
                                Ladder_Dec = getRigaQuota(rlquotaFiltro_dec, ladderClassica)
                                ' Sums the runner's per-row volumes between the two ladder rows
                                ' inclusive; if the first row exceeds the second, nothing is
                                ' added.
                                For r As Integer = Ladder_lay To Ladder_Dec
                                    volumescambiato += bt_mkt.BTRunner(runnerid).Volumi(r)
                                Next
                            Else
                                stopparegola = True
                                sintesi = err
                                Return False
                            End If
                        End If
                        Select Case ParCond.operatore
                            Case STRTG_tipoOperatoreConfronto.Minore
                                esito_1 = CBool(volumescambiato < ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.MinoreUguale
                                esito_1 = CBool(volumescambiato <= ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.Uguale
                                esito_1 = CBool(volumescambiato = ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                                esito_1 = CBool(volumescambiato >= ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.Maggiore
                                esito_1 = CBool(volumescambiato > ParCond.RiferimentoDec)
                            Case STRTG_tipoOperatoreConfronto.Diverso
                                esito_1 = CBool(volumescambiato <> ParCond.RiferimentoDec)
                        End Select
                        ' A specific selection mode returns the first evaluated runner's outcome,
                        ' with both amounts in the currency format.
                        If ParCond.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                            sintesi = sintesi & "(" & bt_mkt.BTRunner(runnerid).selectionNameWH & "): " & _
                              volumescambiato.ToString("C2", BTNUMBERFORMAT) & " " & _
                              GetEnumDescription(ParCond.operatore) & " " & ParCond.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                            Return esito_1
                        Else
                            ' In Qualsiasi_VM mode each passing runner is optionally stored under
                            ' NomeVMIDsel and listed on its own line, and any single match makes
                            ' the result True.
                            If esito_1 Then
                                'Aggiungi l'id al dizionario
                                If ParCond.NomeVMIDsel.Trim.Length > 0 Then
                                    m_strategiaMercato.AddIDSelToDic(ParCond.NomeVMIDsel, runnerid)
                                End If
                                sintesi = sintesi & "(" & bt_mkt.BTRunner(runnerid).selectionNameWH & "): " & volumescambiato.ToString & vbCrLf
                                Esito = True
                            End If
                        End If
                    End If
                Next

                ' The change event fires after the dictionary has been rebuilt, mirroring the
                ' liquidity method.
                If ParCond.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    RaiseEvent VariatoIDSEL_STRAT(Me)
                End If
                Return Esito
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Compares an account figure with the reference: GLOB_AccountSaldo when tuttoilmercato is
    ''' True, otherwise GLOB_AccountEsposizione. The summary shows only the label, operator and
    ''' reference, not the current figure. stopparegola changes only when an exception occurs.
    ''' </summary>
    Private Function Condizione_StatoConto(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim ParCond As clPC_RiferimentoValore = CType(co.ParametriCond, clPC_RiferimentoValore)
            Dim rif As Decimal
            ' The same tuttoilmercato flag here selects balance versus exposure rather than market
            ' versus selection.
            If ParCond.tuttoilmercato = True Then 'Condizione globale
                sintesi = My.Resources.RisorseBT.CONDIZIONE_SaldoContoBetfair & " " & GetEnumDescription(ParCond.operatore) & " " & ParCond.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                rif = GLOB_AccountSaldo
            Else
                sintesi = My.Resources.RisorseBT.Esposizione & " " & GetEnumDescription(ParCond.operatore) & " " & ParCond.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                rif = GLOB_AccountEsposizione
            End If

            ' Example: with exposure 120, operator Minore and reference 150, the result is True;
            ' an unknown operator gives False.
            Select Case ParCond.operatore
                Case STRTG_tipoOperatoreConfronto.Minore
                    Return CBool(rif < ParCond.RiferimentoDec)
                Case STRTG_tipoOperatoreConfronto.MinoreUguale
                    Return CBool(rif <= ParCond.RiferimentoDec)
                Case STRTG_tipoOperatoreConfronto.Uguale
                    Return CBool(rif = ParCond.RiferimentoDec)
                Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                    Return CBool(rif >= ParCond.RiferimentoDec)
                Case STRTG_tipoOperatoreConfronto.Maggiore
                    Return CBool(rif > ParCond.RiferimentoDec)
                Case STRTG_tipoOperatoreConfronto.Diverso
                    Return CBool(rif <> ParCond.RiferimentoDec)
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            ' Any exception, including a failed cast of ParametriCond, stops the rule and puts the
            ' exception message in sintesi.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            sintesi = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function
End Class
