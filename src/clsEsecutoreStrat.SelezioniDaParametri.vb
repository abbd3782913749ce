' Turns a strategy's selection rule into runner indices of a market. The rule object picks a mode
' (a rank by price, volume, UQS or profit, a name match, a cloth or stall number, a manual pick,
' the start or last matched runner, or a stored list), and the function adds the matching index to
' the caller's list. Rank modes first fix a 1-based position, possibly counted from the end. They
' then build the market's rankings when the ready flag is off and scan the runners for that rank.
' The return value tells whether a runner was found.
Imports System.Reflection
Imports System.Text.Json.Serialization
Imports BetfairClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class clsEsecutoreStrat

    ''' <summary>
    ''' par is late-bound, so each member read from it is resolved at run time, and a missing member
    ''' raises an error that the Catch turns into False. Indices added are BTRunner indices; where a
    ''' scan walks the catalogue, positions are converted through BTR1_FROM_CAT1.
    ''' </summary>
    Private Function GetSelIDSbyPAR(ByRef listaidsel As List(Of Integer), ByRef mercatoricerca As clsBTMercato, ByRef par As Object) As Boolean

        Dim posiz As Integer

        Try

            ' Every mode except the two name modes, manual choice and Qualsiasi_VM must carry a
            ' valorepos between 1 and the runner count, even modes that later ignore posiz;
            ' otherwise the call fails at once.
            If par.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.NomeContiene And par.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.NomeEsatto And par.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.SceltaManuale And par.sceltaselezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                If par.valorepos = 0 Or par.valorepos > mercatoricerca.btMarketcatalogue.runners.Count Then
                    Return False
                End If
                ' Inverting counts from the last runner: with 8 runners and valorepos 2, posiz is
                ' 9 - 2 = 7.
                If par.invertipos Then
                    posiz = (mercatoricerca.btMarketcatalogue.runners.Count + 1) - par.valorepos
                Else
                    posiz = par.valorepos
                End If
            End If

            Select Case par.sceltaSelezione

                Case modStrategie.STRTG_tipoSelezione.PosBetfair
                    ' The position follows the catalogue's runner order and is mapped to the
                    ' BTRunner index.
                    listaidsel.Add(mercatoricerca.BTR1_FROM_CAT1(posiz))
                    Return True

                Case modStrategie.STRTG_tipoSelezione.PosQuoteP

                    ' Looks for the runner whose stored rank equals posiz; if none has it, control
                    ' drops to the final False.
                    For i = 1 To mercatoricerca.numero_runners

                        If mercatoricerca.BTRunner(i).PosSelezioneQP = posiz Then
                            listaidsel.Add(i)
                            Return True
                        End If
                    Next

                Case modStrategie.STRTG_tipoSelezione.PosQuoteB

                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezioneQB = posiz Then
                            listaidsel.Add(i)
                            Return True
                        End If
                    Next
                Case modStrategie.STRTG_tipoSelezione.PosVolume
                    ' Rankings are recalculated only while the ready flag is False, so later calls
                    ' reuse rankings that are already built.
                    If mercatoricerca.ordinamentoVolumiDisp = False Then mercatoricerca.CalcolaPosizioniVolumi()
                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_V = posiz Then
                            listaidsel.Add(i)
                            Return True
                        End If
                    Next
                Case modStrategie.STRTG_tipoSelezione.PosUQS
                    If mercatoricerca.ordinamentoUQSDisp = False Then mercatoricerca.CalcolaPosizioniUQS()
                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_UQS = posiz Then
                            listaidsel.Add(i)
                            Return True
                        End If
                    Next

                Case modStrategie.STRTG_tipoSelezione.NomeContiene
                    If par.nomecontiene.Length > 0 Then
                        For i = 1 To mercatoricerca.numero_runners
                            ' The label is the name, a space, a plus sign only for positive
                            ' handicaps, then the handicap as #.##. Handicap 1.5 gives "Over
                            ' +1.5"; handicap 0 formats as an empty string, so the label ends in
                            ' the space. Matching is case-insensitive, and the first runner whose
                            ' label contains the text wins.
                            If (mercatoricerca.btMarketcatalogue.runners(i - 1).runnerName & " " & IIf(mercatoricerca.btMarketcatalogue.runners(i - 1).handicap > 0, "+", "") & mercatoricerca.btMarketcatalogue.runners(i - 1).handicap.ToString("#.##")).ToLower.Contains((par.nomecontiene.ToString).ToLower) Then
                                listaidsel.Add(mercatoricerca.BTR1_FROM_CAT1(i))
                                Return True
                            End If
                        Next
                    End If

                Case modStrategie.STRTG_tipoSelezione.NomeEsatto
                    If par.nomecontiene.Length > 0 Then
                        For i = 1 To mercatoricerca.numero_runners
                            ' Uses the same label as NomeContiene, but the whole lowercased label
                            ' must equal the text.
                            If ((mercatoricerca.btMarketcatalogue.runners(i - 1).runnerName & " " & IIf(mercatoricerca.btMarketcatalogue.runners(i - 1).handicap > 0, "+", "") & mercatoricerca.btMarketcatalogue.runners(i - 1).handicap.ToString("#.##")).ToLower = par.nomecontiene.ToLower) Then
                                listaidsel.Add(mercatoricerca.BTR1_FROM_CAT1(i))
                                Return True
                            End If
                        Next
                    End If
                Case modStrategie.STRTG_tipoSelezione.PLSeVince
                    If mercatoricerca.ordinamentoPLDisp = False Then mercatoricerca.CalcolaPosizioniPL()
                    For i = 1 To mercatoricerca.numero_runners
                        If mercatoricerca.BTRunner(i).PosSelezione_PL = posiz Then
                            listaidsel.Add(i)
                            Return True
                        End If
                    Next
                Case modStrategie.STRTG_tipoSelezione.SaddleClothNumber
                    If mercatoricerca.ordinamentoSaddleClothDisp = False Then mercatoricerca.CalcolaPosizioniSaddleClothN()
                    Dim sclothN As Integer
                    For i = 1 To mercatoricerca.numero_runners
                        ' A result of 0 compares equal to Nothing, so a runner without a nonzero
                        ' cloth number never matches.
                        sclothN = BTCint(mercatoricerca.btMarketcatalogue.runners(i - 1).metadata.CLOTH_NUMBER)
                        If sclothN <> Nothing AndAlso sclothN = posiz Then
                            listaidsel.Add(mercatoricerca.BTR1_FROM_CAT1(i))
                            Return True
                        End If
                    Next
                Case modStrategie.STRTG_tipoSelezione.StallNumber
                    If mercatoricerca.ordinamentoStallNDisp = False Then mercatoricerca.CalcolaPosizioniStallN()
                    Dim stallN As Integer
                    For i = 1 To mercatoricerca.numero_runners
                        ' Stall draw follows the same rule as the cloth number: a zero value never
                        ' matches.
                        stallN = BTCint(mercatoricerca.btMarketcatalogue.runners(i - 1).metadata.STALL_DRAW)
                        If stallN <> Nothing AndAlso stallN = posiz Then
                            listaidsel.Add(mercatoricerca.BTR1_FROM_CAT1(i))
                            Return True
                        End If
                    Next

                Case modStrategie.STRTG_tipoSelezione.SceltaManuale
                    If m_strategiaMercato.indexSelezioniManualiL IsNot Nothing AndAlso m_strategiaMercato.indexSelezioniManualiH IsNot Nothing Then
                        ' The manual-choice arrays are read at SelezioneManuale + 1, and an id of
                        ' 0 there means that no runner was chosen for the slot.
                        If m_strategiaMercato.indexSelezioniManualiL(par.SelezioneManuale + 1) <> 0 Then
                            For i = 1 To mercatoricerca.numero_runners
                                If mercatoricerca.btMarketcatalogue.runners(i - 1).selectionId = m_strategiaMercato.indexSelezioniManualiL(par.SelezioneManuale + 1) Then
                                    ' A runner matches only if both selectionId and handicap
                                    ' agree, because one id can appear with several handicaps in
                                    ' the same market.
                                    If mercatoricerca.btMarketcatalogue.runners(i - 1).handicap = Convert.ToDouble(m_strategiaMercato.indexSelezioniManualiH(par.SelezioneManuale + 1)) Then
                                        listaidsel.Add(mercatoricerca.BTR1_FROM_CAT1(i))
                                        Return True
                                    End If
                                End If
                            Next
                        End If
                    End If

                Case modStrategie.STRTG_tipoSelezione.SelezioneApplStratPredef
                    ' Finds the runner the strategy was started on, from the selection id and
                    ' handicap stored on m_strategiaMercato.
                    Dim iBTRSelezioneIniziale As Integer = mercatoricerca.getiBTRDaIdeHandicap(m_strategiaMercato.ESEC_StartSelectionId, Convert.ToDouble(m_strategiaMercato.ESEC_StartSelectionHandicap))
                    ' The index is added and True is returned only for a positive index.
                    If iBTRSelezioneIniziale > 0 Then listaidsel.Add(iBTRSelezioneIniziale)
                    Return iBTRSelezioneIniziale > 0


                Case modStrategie.STRTG_tipoSelezione.DaUltimaGiocata
                    ' Uses the index of the runner last matched on this market; a value of 0 or
                    ' less means there is none.
                    If mercatoricerca.lastindex_matched_btr1 > 0 Then listaidsel.Add(mercatoricerca.lastindex_matched_btr1)
                    Return mercatoricerca.lastindex_matched_btr1 > 0

                Case modStrategie.STRTG_tipoSelezione.Qualsiasi_VM
                    If m_strategiaMercato.ESEC_dicSelIDS.ContainsKey(par.NomeVMIDsel) Then
                        ' Because listaidsel is ByRef, the caller's variable now refers to the
                        ' list held in ESEC_dicSelIDS instead of receiving items, so later changes
                        ' to it alter the stored entry.
                        listaidsel = m_strategiaMercato.ESEC_dicSelIDS(par.NomeVMIDsel)
                        Return True
                    Else
                        Return False
                    End If

            End Select


            ' Reached when no scan finds a runner, the name text is empty or the manual arrays are
            ' missing.
            Return False
        Catch ex As Exception
            ' Any exception, including a member that is missing on par, ends in False, so a caller
            ' cannot tell an error from no match.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try

    End Function


End Class
