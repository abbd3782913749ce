' Evaluates four kinds of strategy-rule condition for the strategy executor: a profit/loss figure
' against a reference value, a football match's score, the match clock, and the market type. Each
' method casts the condition's ParametriCond to the parameter class it expects and returns True
' when the condition holds. It builds a readable explanation in sintesi and sets stopparegola when
' the rule must halt, such as when a market cannot be found or missing results are set to stop it.
' Any exception is caught, its message is put in sintesi and the rule is stopped. The score and
' clock checks always read the event of m_mercato; the other two can target another market looked
' up by id.
Partial Public Class clsEsecutoreStrat




    Private Function Condizione_ProfittoPerdita(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            ' If ParametriCond is not a clPC_RiferimentoValore, the conversion throws and the
            ' Catch block stops the rule.
            Dim p As modStrategie.clPC_RiferimentoValore = co.ParametriCond
            Dim m As clsBTMercato = Nothing

            ' A condition aimed at another market that cannot be resolved both logs the problem
            ' and stops the rule, since nothing meaningful can be compared.
            If co.AltroMercato Then
                m = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If m Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                m = m_mercato
            End If

            Dim pl As Decimal
            Dim rif As Decimal
            ' RiferimentoInt2 chooses where the reference comes from. 0 uses the fixed decimal. 1
            ' uses a predefined value of the strategy market. 2 evaluates a formula after
            ' substituting variables from market m. Any other value leaves rif at 0.
            If p.RiferimentoInt2 = 0 Then
                rif = p.RiferimentoDec
            ElseIf p.RiferimentoInt2 = 1 Then
                Dim vp As modStrategie.clValorePredefinito
                ' The predefined value is matched by its id, held in p.idrif.
                vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(ByVal val As modStrategie.clValorePredefinito) val.id = p.idrif)
                If Not vp Is Nothing Then
                    rif = vp.valoredec
                Else
                    ' A missing predefined value returns False without setting stopparegola,
                    ' unlike a missing market.
                    sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                    Return False
                End If
            ElseIf p.RiferimentoInt2 = 2 Then
                ' Math.Round on a Decimal rounds half to even, so a formula result of 1.225
                ' becomes 1.22 and 1.235 becomes 1.24.
                rif = Math.Round(DecimalDaFormula(modMain.ValutaEspressione(m.SostituisciVariabiliEspressione(p.RiferimentoFormula, Me))), 2)
            End If

            ' Whole-market mode: RiferimentoLng 0 compares the market's minimum P/L, and any other
            ' value compares the maximum.
            If p.tuttoilmercato Then
                If p.RiferimentoLng = 0 Then
                    pl = m.MKT_MinPL
                    sintesi = String.Format(My.Resources.RisorseBT.Profitto_Min, pl.ToString("C2", modMain.BTNUMBERFORMAT)) & " "
                Else
                    pl = m.MKT_MaxPL
                    sintesi = String.Format(My.Resources.RisorseBT.Profitto_Max, pl.ToString("C2", modMain.BTNUMBERFORMAT)) & " "
                End If

                sintesi = sintesi & modStrategie.GetEnumDescription(p.operatore) & " " & rif.ToString

                ' An operator outside the six handled values makes the condition False.
                Select Case p.operatore

                    Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                        Return (pl < rif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                        Return (pl <= rif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                        Return (pl = rif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                        Return (pl >= rif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                        Return (pl > rif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                        Return (pl <> rif)
                    Case Else
                        Return False
                End Select
            Else
                ' Per-runner mode: GetSelIDSbyPAR fills lstSel with the runner indices that the
                ' parameters select.
                Dim lstSel As New List(Of Integer)
                Dim res As Boolean
                Dim b As Boolean = False
                ' A failed selection lookup matters only outside Qualsiasi_VM. A manual choice
                ' reports its selection number as 1-based, so SelezioneManuale 0 shows as "Sel.
                ' 1", and the rule keeps running. Any other mode logs and stops the rule.
                If Not GetSelIDSbyPAR(lstSel, m, p) AndAlso p.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                    If p.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " " & "(Sel. " & (p.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    Else
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        stopparegola = True
                        Return False
                    End If
                End If

                ' For Qualsiasi_VM the named id list is cleared first, so after the loop it holds
                ' only the runners that matched in this evaluation.
                If p.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then m_strategiaMercato.ResetDicIDSel(p.NomeVMIdSel)

                ' Runners are indexed from 1 to numero_runners, matching the indices in lstSel.
                For i As Integer = 1 To m.numero_runners
                    If ((p.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM) Or (lstSel.Contains(i))) Then
                        pl = m.BTRunner(i).PLSeVince
                        ' There is no Case Else, so with an operator outside the six values res
                        ' keeps its earlier value, which starts as False.
                        Select Case p.operatore

                            Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                                res = (pl < rif)
                            Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                                res = (pl <= rif)
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                                res = (pl = rif)
                            Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                                res = (pl >= rif)
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                                res = (pl > rif)
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                                res = (pl <> rif)
                        End Select

                        ' Outside Qualsiasi_VM the method returns on the first runner found in
                        ' lstSel. Only the lowest-indexed selected runner is tested: with lstSel
                        ' {3, 5}, only runner 3 is compared.
                        If p.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                            sintesi = m.BTRunner(i).selectionNameWH & ", " & _
                            String.Format(My.Resources.RisorseBT.Profitto_Selezione, pl.ToString("C2", modMain.BTNUMBERFORMAT)) & " " & _
                            modStrategie.GetEnumDescription(p.operatore) & " " & _
                            rif.ToString
                            Return res
                        Else
                            ' In Qualsiasi_VM every matching runner is added to the named list
                            ' when NomeVMIdSel is not blank. Because sintesi is overwritten on
                            ' each match, it ends up describing the last matching runner, and b
                            ' records that at least one matched.
                            If res Then
                                If p.NomeVMIdSel.Trim.Length > 0 Then m_strategiaMercato.AddIDSelToDic(p.NomeVMIdSel, i)

                                sintesi = m.BTRunner(i).selectionNameWH & ", " & _
                               String.Format(My.Resources.RisorseBT.Profitto_Selezione, pl.ToString("C2", modMain.BTNUMBERFORMAT)) & " " & _
                               modStrategie.GetEnumDescription(p.operatore) & " " & _
                               rif.ToString & vbNewLine
                                b = True
                            End If
                        End If
                    End If
                Next

                ' The event is raised after the scan even when no runner matched, so listeners
                ' also see a list that was just emptied.
                If p.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then RaiseEvent VariatoIDSEL_STRAT(Me)

                Return (b)
            End If

        Catch ex As Exception
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Compares the event's score with expected home and away goals, where a negative expected
    ''' value accepts any count. Unavailable results give False and stop the rule only when
    ''' RISArrestaSeND is set.
    ''' </summary>
    Private Function Condizione_CalcioRisPartita(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Try
            Dim pp As modStrategie.clPC_RisPartita = co.ParametriCond
            Dim ris As mod_RisultatiBT.cls_BTRis = mod_RisultatiBT.getRisBTEvento(m_mercato.idEvento)
            ' VB's Or does not short-circuit, but neither operand dereferences ris, so evaluating
            ' both is harmless.
            If Not (mod_RisultatiBT.BTRIS_RisultatiBTDisponibili Or mod_RisultatiBT.BTRIS_RisultatiBFDisponibili) Or ris Is Nothing Then
                If co.RISArrestaSeND Then
                    Call addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            Else
                If pp.fineprimotempo Then
                    ' Goal counts below zero are treated as not yet known, so the half-time score
                    ' is only compared once both sides have a value.
                    If (ris.GoalF1T_H > -1 And ris.GoalF1T_A > -1) Then
                        ' With golcasa -1 and golfuori 0, a half-time score of 2-0 matches and 2-1
                        ' does not.
                        If ((pp.golcasa < 0 Or pp.golcasa = ris.GoalF1T_H) And (pp.golfuori < 0 Or pp.golfuori = ris.GoalF1T_A)) Then
                            sintesi = My.Resources.RisorseBT.CONDIZIONE_RisultatoPartita & " " & My.Resources.RisorseBT.Fine_Primo_Tempo & ": " & ris.GoalF1T_H.ToString & " - " & ris.GoalF1T_A.ToString
                            Return True
                        Else
                            ' A half-time mismatch leaves sintesi as the caller passed it.
                            Return False
                        End If
                    Else
                        sintesi = My.Resources.RisorseBT.CONDIZIONE_RisultatoPartita & ": " & My.Resources.RisorseBT.Dato_Non_Disponibile
                        Return False
                    End If
                Else
                    If (ris.GoalAtt_H > -1 And ris.GoalAtt_A > -1) Then
                        If ((pp.golcasa < 0 Or pp.golcasa = ris.GoalAtt_H) And (pp.golfuori < 0 Or pp.golfuori = ris.GoalAtt_A)) Then
                            ' The summary shows wildcards as "?", for example "1 - 0 = ? - 0". IIf
                            ' evaluates both branches, which is harmless here because each is a
                            ' simple ToString.
                            sintesi = My.Resources.RisorseBT.Risultato_attuale & " " & _
ris.GoalAtt_H.ToString & " - " & ris.GoalAtt_A.ToString & " = " & _
IIf(pp.golcasa < 0, "? - ", pp.golcasa.ToString & " - ") & IIf(pp.golfuori < 0, "?", pp.golfuori.ToString)
                            Return True
                        Else
                            sintesi = My.Resources.RisorseBT.Risultato_attuale & " " & _
ris.GoalAtt_H.ToString & " - " & ris.GoalAtt_A.ToString & " <> " & _
IIf(pp.golcasa < 0, "? - ", pp.golcasa.ToString & " - ") & IIf(pp.golfuori < 0, "?", pp.golfuori.ToString)
                            Return False
                        End If
                    Else
                        sintesi = My.Resources.RisorseBT.CONDIZIONE_RisultatoPartita & ": " & My.Resources.RisorseBT.Dato_Non_Disponibile
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks the match clock. tempopartita is 1 or 2 for a half and 3 for the interval.
    ''' RiferimentoLng selects the phase where the minute test applies: 0 for the first half only, 1
    ''' for the second, 2 for either, and 3 for the interval.
    ''' </summary>
    Private Function Condizione_CalcioTempoPartita(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim p As modStrategie.clPC_RiferimentoValore = co.ParametriCond
            Dim ris As mod_RisultatiBT.cls_BTRis = mod_RisultatiBT.getRisBTEvento(m_mercato.idEvento)
            If Not (mod_RisultatiBT.BTRIS_RisultatiBTDisponibili Or mod_RisultatiBT.BTRIS_RisultatiBFDisponibili) Or ris Is Nothing Then
                If co.RISArrestaSeND Then
                    Call addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            Else

                ' Text is appended to sintesi rather than assigned, so whatever the caller passed
                ' in is kept in front.
                If ris.tempopartita = 1 Then
                    sintesi = sintesi & My.Resources.RisorseBT.TempoPartita1T & ", "
                ElseIf ris.tempopartita = 2 Then
                    sintesi = sintesi & My.Resources.RisorseBT.TempoPartita2T & ", "
                ElseIf ris.tempopartita = 3 Then
                    sintesi = sintesi & My.Resources.RisorseBT.TempoPartitaIntervallo
                End If

                If ((p.RiferimentoLng = 2 And (ris.tempopartita = 1 Or ris.tempopartita = 2)) Or (p.RiferimentoLng = 0 And ris.tempopartita = 1) Or (p.RiferimentoLng = 1 And ris.tempopartita = 2)) Then
                    Dim min As Integer = ris.MinutoVero
                    ' The second-half minute is counted from the start of that half, so a
                    ' MinutoVero of 60 becomes 15 before it is compared with RiferimentoInt.
                    If ris.tempopartita = 2 Then min -= 45

                    sintesi = sintesi & " " & My.Resources.RisorseBT.TempoPartitaMinuto & " " & min.ToString & " " & modStrategie.GetEnumDescription(p.operatore) & " " & p.RiferimentoInt.ToString
                    Select Case p.operatore
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                            Return (min < p.RiferimentoInt)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                            Return (min <= p.RiferimentoInt)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                            Return (min = p.RiferimentoInt)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                            Return (min >= p.RiferimentoInt)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                            Return (min > p.RiferimentoInt)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                            Return (min <> p.RiferimentoInt)
                        Case Else
                            Return False
                    End Select
                ElseIf p.RiferimentoLng = 3 And ris.tempopartita = 3 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Compares the market catalogue's marketType text with the description of the configured enum
    ''' value. Equality of those strings decides the result.
    ''' </summary>
    Private Function Condizione_TipoMercato(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim p As modStrategie.clPC_TipoMercato = co.ParametriCond

            Dim m As clsBTMercato = Nothing
            ' An unresolved other market also sets sintesi here, so the failure is visible in the
            ' summary as well as in the log.
            If co.AltroMercato Then
                m = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If m Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    sintesi = My.Resources.RisorseBT.Mercato_Non_Disponibile
                    stopparegola = True
                    Return False
                End If
            Else
                m = m_mercato
            End If

            ' This line needs btMarketcatalogue and its description to be present. If either is
            ' Nothing, the exception is caught and the rule is stopped.
            sintesi = My.Resources.RisorseBT.CONDIZIONE_TipoMercato & ": " & m.btMarketcatalogue.description.marketType
            If m.btMarketcatalogue.description.marketType = modStrategie.GetEnumDescription(p.tipomercato) Then
                sintesi = sintesi & " = " & modStrategie.GetEnumDescription(p.tipomercato)
                Return True
            Else
                sintesi = sintesi & " <> " & modStrategie.GetEnumDescription(p.tipomercato)
                Return False
            End If
        Catch ex As Exception
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

End Class
