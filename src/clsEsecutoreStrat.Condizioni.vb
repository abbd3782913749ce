' Evaluates the conditions of a strategy rule on a Betfair market. Each condition is a private
' function with the same signature: it reads its settings by converting co.ParametriCond to a
' parameter class, reports a readable summary through the ByRef sintesi, and returns whether the
' condition holds. The functions that accept AltroMercato work on another market looked up by id,
' or otherwise on the executor's own m_mercato. Setting stopparegola to True tells the caller that
' the rule cannot go on, for example when a market, rule or selection is missing or an exception
' is caught. The bet-counting condition can also store matching selection ids in a named strategy
' variable and raise VariatoIDSEL_STRAT.
Imports SyriRen.modStrategie
Imports SyriRen.modMain
Imports SyriRen.modApiBetfair
Imports SyriRen.ModApiBetfair.modPublicTypeApiBetfair
Imports SyriRen.ModApiBetfair.BetfairExceptions
Imports System.ComponentModel

Partial Public Class clsEsecutoreStrat

#Region "Valutazione delle Condizioni"
    ''' <summary>
    ''' Compares a goal count for the event with cpel.RiferimentoInt. RiferimentoLng chooses the
    ''' period: 0 takes the current score, 1 the first half and 2 the second half. A goal field of
    ''' -1 means the value is not available, so the condition returns False and sintesi says the
    ''' data is missing. With any other RiferimentoLng value the count stays 0.
    ''' </summary>
    Private Function Condizione_CalcioNGolPartita(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim cpel As clPC_RiferimentoValore = co.ParametriCond

            ' Fetched before the availability check, because the next condition must also reject a
            ' Nothing result.
            Dim resbf As mod_RisultatiBT.cls_BTRis = getRisBTEvento(m_mercato.idEvento)

            ' Se non ho risultati né da fonti Betfair né da fonti esterne restituisco false
            If Not (mod_RisultatiBT.BTRIS_RisultatiBTDisponibili Or mod_RisultatiBT.BTRIS_RisultatiBFDisponibili) Or resbf Is Nothing Then

                ' The rule is stopped only when the condition is set to stop on missing results;
                ' otherwise it just evaluates to False.
                If co.RISArrestaSeND Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If

                Return False
            End If

            Dim goltotpart As Integer

            ' Leggo il numero totali di goal della partita
            If cpel.RiferimentoLng = 0 Then
                ' Both sides must be non-negative, because adding a -1 placeholder would produce a
                ' wrong total.
                If resbf.GoalAtt_H > -1 And resbf.GoalAtt_A > -1 Then
                    goltotpart = resbf.GoalAtt_H + resbf.GoalAtt_A
                Else
                    sintesi = My.Resources.RisorseBT.CONDIZIONE_NumeroGoalsPartita & ": " & My.Resources.RisorseBT.Dato_Non_Disponibile
                    Return False
                End If
            ElseIf cpel.RiferimentoLng = 1 Then
                ' When tempopartita is 2, the stored half-time fields GoalF1T_H/A are used; in any
                ' other phase the running totals stand for the first-half count.
                If resbf.tempopartita = 2 Then
                    If resbf.GoalF1T_A > -1 And resbf.GoalF1T_H > -1 Then
                        goltotpart = resbf.GoalF1T_H + resbf.GoalF1T_A
                    Else
                        sintesi = My.Resources.RisorseBT.CONDIZIONE_NumeroGoalsPartita & ": " & My.Resources.RisorseBT.Dato_Non_Disponibile
                        Return False
                    End If
                Else
                    If resbf.GoalAtt_H > -1 And resbf.GoalAtt_A > -1 Then
                        goltotpart = resbf.GoalAtt_H + resbf.GoalAtt_A
                    Else
                        sintesi = My.Resources.RisorseBT.CONDIZIONE_NumeroGoalsPartita & ": " & My.Resources.RisorseBT.Dato_Non_Disponibile
                        Return False
                    End If
                End If
            ElseIf cpel.RiferimentoLng = 2 Then
                ' Goal del Secondo Tempo
                If resbf.tempopartita = 2 Then
                    ' All four fields are needed because the second-half figure is a difference
                    ' between the current score and the half-time score.
                    If resbf.GoalF1T_A > -1 And resbf.GoalF1T_H > -1 And resbf.GoalAtt_H > -1 And resbf.GoalAtt_A > -1 Then
                        ' Example: a current score of 3-1 and a half-time score of 1-0 give 4 - 1
                        ' = 3 second-half goals.
                        goltotpart = resbf.GoalAtt_H + resbf.GoalAtt_A - resbf.GoalF1T_H - resbf.GoalF1T_A
                    Else
                        sintesi = My.Resources.RisorseBT.CONDIZIONE_NumeroGoalsPartita & ": " & My.Resources.RisorseBT.Dato_Non_Disponibile
                        Return False
                    End If
                Else
                    ' Outside phase 2 the second-half count is simply 0 without any data check, so
                    ' a comparison such as "= 0" or "< 1" is already true.
                    goltotpart = 0
                End If

            End If

            ' The summary is built before the comparison so that it shows the measured count, the
            ' operator text and the reference, whatever the outcome.
            sintesi = My.Resources.RisorseBT.CONDIZIONE_NumeroGoalsPartita & ": " & goltotpart.ToString & " " & GetEnumDescription(cpel.operatore) & " " & cpel.RiferimentoInt.ToString

            ' Example: 3 goals with Maggiore and a reference of 2 return True. An operator not
            ' listed returns False.
            Select Case cpel.operatore
                Case STRTG_tipoOperatoreConfronto.Minore
                    Return goltotpart < cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.MinoreUguale
                    Return goltotpart <= cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.Uguale
                    Return goltotpart = cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                    Return goltotpart >= cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.Maggiore
                    Return goltotpart > cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.Diverso
                    Return goltotpart <> cpel.RiferimentoInt
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any exception stops the rule and passes its message back through sintesi.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Valuta condizione di tipo "Conta Scommesse"
    ''' </summary>
    ''' <param name="co">Condizione</param>
    ''' <param name="nomeregola">Nome della regola</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Condizione_ContaScommesse(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        ' 0 - Conta np, 1 - Conta stake della media
        Try
            ' cont holds the counting settings: side, bet-status filters, odds range, selection
            ' choice, operator, integer and decimal references, and tipocalcolo (0 counts items, 1
            ' adds stake, 2 adds stake still to be ordered).
            Dim cont As clPC_ContaScommesse = co.ParametriCond

            Dim merc As clsBTMercato = Nothing

            If co.AltroMercato Then

                ' An unknown market id is logged and stops the rule instead of falling back to the
                ' current market.
                merc = getBTMercatobyID(co.EXEC_AltroMercatoId)

                If merc Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                merc = Me.m_mercato
            End If

            Dim rs1 As Boolean = False
            Dim condizioneOK As Boolean = False

            ' The default odds range is wide enough to let any price through when tipoRangeQuote
            ' is Qualsiasi. Otherwise Cond_GetQuoteDaRangeConta replaces it for each tested
            ' selection.
            Dim qtamin As Decimal = 1.01
            Dim qtamax As Decimal = 1000

            ' Filled by GetSelIDSbyPAR with selection numbers that the loop below compares with x,
            ' which runs from 1 to numero_runners.
            Dim listaselid As New List(Of Integer) ' Lista degli idSel da testare

            ' Calcola le IDSEL da includere nel conteggio; ritorna False se non ci sono selezioni individuate
            If Not cont.tuttoilmercato AndAlso cont.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM AndAlso Not GetSelIDSbyPAR(listaselid, merc, cont) Then
                ' A manual selection that cannot be resolved reports its 1-based number
                ' (SelezioneManuale + 1) and leaves the rule running. Any other failure to resolve
                ' a selection is logged and stops the rule.
                If cont.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (cont.SelezioneManuale + 1).ToString & ")"
                    stopparegola = False
                Else
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                    sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                    stopparegola = True
                End If

                Return False
            End If

            ' Ciclo su tutti i dati passati
            For x = 1 To merc.numero_runners
                'Scommesse regolari
                If (cont.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Or listaselid.Contains(x)) Or cont.tuttoilmercato Then
                    ' condizioni sulle quote
                    If cont.tuttoilmercato Then ' Tutto il mercato
                        ' In whole-market mode the range is resolved with selection 0, meaning the
                        ' whole market rather than the runner x.
                        If cont.tipoRangeQuote <> STRTG_tipoRangeQuote.Qualsiasi Then
                            Dim msg As String = ""

                            If Cond_GetQuoteDaRangeConta(cont, merc, 0, qtamin, qtamax, msg, nomeregola) Then
                                ' The swap keeps qtamin <= qtamax, so a range resolved as 3.5 to
                                ' 2.0 becomes 2.0 to 3.5 and the inclusive price tests below still
                                ' match.
                                If qtamax < qtamin Then
                                    Dim appo = qtamin
                                    qtamin = qtamax
                                    qtamax = appo
                                End If
                            Else
                                sintesi = msg
                                stopparegola = True
                                Return False
                            End If
                        End If
                    ElseIf cont.tipoRangeQuote <> STRTG_tipoRangeQuote.Qualsiasi Then
                        Dim msg As String = ""

                        ' In per-selection mode the odds range is resolved for runner x, so each
                        ' selection can have its own bounds.
                        If Cond_GetQuoteDaRangeConta(cont, merc, x, qtamin, qtamax, msg, nomeregola) Then
                            If qtamax < qtamin Then
                                Dim appo = qtamin
                                qtamin = qtamax
                                qtamax = appo
                            End If
                        Else
                            sintesi = msg
                            stopparegola = True
                            Return False
                        End If
                    End If


                    ' The helper counts ordinary bets for the side, status filters and odds range;
                    ' selection 0 means the whole market. Stop losses and pending closing orders
                    ' are added to this base below.
                    Dim numscomm = Condizione_ContaScommesse_Conta(merc, cont.lato, IIf(cont.tuttoilmercato, 0, x), cont.tipoNonAbb, cont.tipoParzAbb, cont.tipoAbb, qtamin, qtamax, cont.tipocalcolo)


                    ' Scommesse in trading
                    If cont.scommcond Or cont.stoplosses Then
                        ' Stoploss
                        For Each sl As clStopLoss In merc.mkt_stopLosses
                            ' The item's side must agree with the counted side: BACK items count
                            ' for Punta or Entrambi, LAY items count for Banca or Entrambi.
                            If (sl.lato = Side.BACK And (cont.lato = STRTG_tipoLato.Entrambi Or cont.lato = STRTG_tipoLato.Punta)) Or (sl.lato = Side.LAY And (cont.lato = STRTG_tipoLato.Entrambi Or cont.lato = STRTG_tipoLato.Banca)) Then
                                ' The activation price is tested against the inclusive range.
                                ' Example: with the range 2.0 to 3.5, a stop loss at 3.5 counts
                                ' and one at 3.6 does not.
                                If (cont.tuttoilmercato Or sl.iBTR = x) AndAlso (sl.prezzoattivazione >= qtamin And sl.prezzoattivazione <= qtamax) Then ' la selezione fa parte del range
                                    ' Conditional bets count only when scommcond is set, and plain
                                    ' stop losses only when stoplosses is set. tipocalcolo 1 adds
                                    ' stakeCaricato and 0 adds one; with 2 these items add
                                    ' nothing.
                                    If sl.ScommessaCondizionata Then ' Scommessa condizionata

                                        If cont.scommcond Then
                                            If cont.tipocalcolo = 1 Then
                                                ' Stake
                                                numscomm += sl.stakeCaricato
                                            ElseIf cont.tipocalcolo = 0 Then
                                                ' 0 - Conta np
                                                numscomm += 1
                                            End If
                                        End If


                                    ElseIf cont.stoplosses Then
                                        ' Stop Loss

                                        If cont.tipocalcolo = 1 Then
                                            ' Stake
                                            numscomm += sl.stakeCaricato
                                        ElseIf cont.tipocalcolo = 0 Then
                                            ' 0 - Conta np
                                            numscomm += 1
                                        End If

                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' Chiusure trading
                    If cont.chiusuretrading Then
                        ' For pending closing orders, tipocalcolo 1 adds the originally ordered
                        ' quantity, 2 adds the quantity still to be ordered, and 0 adds one per
                        ' order. Price is checked against QuotaPending.
                        For Each ord As pendingOrder In merc.mkt_pendingOrders
                            If (ord.lato = Side.BACK And (cont.lato = STRTG_tipoLato.Entrambi Or cont.lato = STRTG_tipoLato.Punta)) Or (ord.lato = Side.LAY And (cont.lato = STRTG_tipoLato.Entrambi Or cont.lato = STRTG_tipoLato.Banca)) Then
                                If (cont.tuttoilmercato Or ord.iBTR = x) AndAlso (ord.QuotaPending >= qtamin And ord.QuotaPending <= qtamax) Then ' la selezione fa parte del range

                                    If cont.tipocalcolo = 1 Then
                                        ' Stake
                                        numscomm += ord.qtaoriginaleordinata
                                    ElseIf cont.tipocalcolo = 2 Then
                                        ' 2 - Stake da ordinare
                                        numscomm += ord.qtaAncoraDaOrdinare
                                    ElseIf cont.tipocalcolo = 0 Then
                                        ' 0 - Conta np
                                        numscomm += 1
                                    End If


                                End If
                            End If
                        Next
                    End If

                    ' The stake modes compare the decimal total with RiferimentoDec. Example: a
                    ' total stake of 12.5 with MaggioreUguale and a reference of 10 gives True.
                    If cont.tipocalcolo > 0 Then

                        Select Case cont.operatore
                            Case STRTG_tipoOperatoreConfronto.Minore
                                rs1 = numscomm < cont.RiferimentoDec

                            Case STRTG_tipoOperatoreConfronto.MinoreUguale
                                rs1 = numscomm <= cont.RiferimentoDec

                            Case STRTG_tipoOperatoreConfronto.Uguale
                                rs1 = numscomm = cont.RiferimentoDec

                            Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                                rs1 = numscomm >= cont.RiferimentoDec

                            Case STRTG_tipoOperatoreConfronto.Maggiore
                                rs1 = numscomm > cont.RiferimentoDec

                            Case STRTG_tipoOperatoreConfronto.Diverso
                                rs1 = numscomm <> cont.RiferimentoDec
                        End Select
                    Else
                        ' The count mode compares with RiferimentoInt. CInt rounds to the nearest
                        ' whole number, and a value ending in .5 goes to the even neighbour.
                        Dim numscommInt As Integer = CInt(numscomm)
                        Select Case cont.operatore
                            Case STRTG_tipoOperatoreConfronto.Minore
                                rs1 = numscommInt < cont.RiferimentoInt

                            Case STRTG_tipoOperatoreConfronto.MinoreUguale
                                rs1 = numscommInt <= cont.RiferimentoInt

                            Case STRTG_tipoOperatoreConfronto.Uguale
                                rs1 = numscommInt = cont.RiferimentoInt

                            Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                                rs1 = numscommInt >= cont.RiferimentoInt

                            Case STRTG_tipoOperatoreConfronto.Maggiore
                                rs1 = numscommInt > cont.RiferimentoInt

                            Case STRTG_tipoOperatoreConfronto.Diverso
                                rs1 = numscommInt <> cont.RiferimentoInt
                        End Select
                    End If


                    If cont.tuttoilmercato Or cont.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then ' se è tutto il mercato o è una selezione singola esce subito; altrimenti memorizza l'ID per tenere traccia della quantità maggiore 

                        ' The summary uses the same reference that was compared: the integer in
                        ' count mode, or the decimal formatted as currency in the stake modes.
                        sintesi = numscomm.ToString & " " & GetEnumDescription(cont.operatore) & " "

                        If cont.tipocalcolo = 0 Then
                            sintesi &= cont.RiferimentoInt.ToString
                        Else
                            sintesi &= cont.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                        End If

                        ' In whole-market mode the first pass covers the whole market, and in
                        ' single-selection mode the first runner found in listaselid settles the
                        ' result. Either way the loop stops here.
                        Return rs1
                    Else
                        ' In Qualsiasi_VM mode every runner is tested. Each passing runner is
                        ' added to the variable named in NomeVMIdSel, if a name is given, and
                        ' sintesi keeps the summary of the last one that passed.
                        If rs1 Then

                            If cont.NomeVMIdSel.Trim.Length > 0 Then
                                m_strategiaMercato.AddIDSelToDic(cont.NomeVMIdSel, x)
                            End If

                            sintesi = numscomm.ToString & " " & GetEnumDescription(cont.operatore) & " "

                            If cont.tipocalcolo = 0 Then
                                sintesi &= cont.RiferimentoInt.ToString
                            Else
                                sintesi &= cont.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                            End If

                            condizioneOK = True

                        End If

                    End If

                End If

            Next

            ' The event is raised after the whole loop in Qualsiasi_VM mode, even when no
            ' selection passed.
            If cont.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                RaiseEvent VariatoIDSEL_STRAT(Me)
            End If

            ' True if at least one runner passed in Qualsiasi_VM mode. False when none passed or
            ' the market has no runners.
            Return condizioneOK

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' An exception here stops the rule and its message becomes the summary.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Compares how many times another rule of the running strategy has executed with
    ''' cpel.RiferimentoLng. cpel.idrif identifies that rule, and RiferimentoInt chooses which
    ''' executions count: 0 true ones, 1 false ones, 2 both. With no strategy running, the result is
    ''' False without stopping the rule; a missing rule is logged and stops it.
    ''' </summary>
    Private Function Condizione_NEsecRegola(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean

        Try
            ' Without a running strategy there is no rule list to search.
            If Me.m_strategiaMercato Is Nothing Then
                sintesi = My.Resources.RisorseBT.Non_Ci_Sono_Strat_In_Esec
                Return False
            End If

            Dim cpel As clPC_RiferimentoValore = co.ParametriCond

            ' Cerca la regola da valutare
            Dim regola As clRegola = Me.m_strategiaMercato.regole.Find(Function(x) x.id = cpel.idrif)

            If Not regola Is Nothing Then ' Se trova la regola la valuta 

                Dim numeroesec As Long

                ' Example: 4 true runs and 3 false runs with RiferimentoInt 2 give 7. Any other
                ' selector value leaves numeroesec at 0.
                Select Case cpel.RiferimentoInt
                    Case 2 ' Tutte
                        numeroesec = regola.ESEC_NumeroEsecEffettive + regola.ESEC_NumeroEsecEffettiveFalse
                    Case 0 ' Vere
                        numeroesec = regola.ESEC_NumeroEsecEffettive
                    Case 1 ' Non Vere
                        numeroesec = regola.ESEC_NumeroEsecEffettiveFalse
                End Select

                sintesi = My.Resources.RisorseBT.CONDIZIONE_NumeroEsecRegola & " [" & regola.nome & "]: " & numeroesec.ToString & " " & GetEnumDescription(cpel.operatore) & " " & cpel.RiferimentoLng.ToString

                ' An operator not listed leaves the Select without a Return, so the function
                ' returns the default False.
                Select Case cpel.operatore
                    Case STRTG_tipoOperatoreConfronto.Minore
                        Return numeroesec < cpel.RiferimentoLng

                    Case STRTG_tipoOperatoreConfronto.MinoreUguale
                        Return numeroesec <= cpel.RiferimentoLng

                    Case STRTG_tipoOperatoreConfronto.Uguale
                        Return numeroesec = cpel.RiferimentoLng

                    Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                        Return numeroesec >= cpel.RiferimentoLng

                    Case STRTG_tipoOperatoreConfronto.Maggiore
                        Return numeroesec > cpel.RiferimentoLng

                    Case STRTG_tipoOperatoreConfronto.Diverso
                        Return numeroesec <> cpel.RiferimentoLng
                End Select
            Else
                ' The referenced id is not among the strategy's rules, so the rule cannot be
                ' evaluated and is stopped.
                addLogStrategia(My.Resources.RisorseBT.MSGERR_RegolaNonTrovata.Replace("%1", co.nome), nomeregola)
                stopparegola = True
                Return False
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Evaluates a user formula. The chosen market first replaces the variables in the text, with
    ''' the executor passed for context, and the substituted expression is shown in sintesi.
    ''' ValutaEspressione then evaluates it, and an error lands in the Catch and stops the rule.
    ''' </summary>
    Private Function Condizione_Formula(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim cpel As clPC_Formula = co.ParametriCond

            Dim merc As clsBTMercato = Nothing

            If co.AltroMercato Then

                merc = getBTMercatobyID(co.EXEC_AltroMercatoId)

                If merc Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                merc = Me.m_mercato
            End If


            ' Substitution happens on the chosen market, so with AltroMercato the variables are
            ' read from that market.
            Dim formula = merc.SostituisciVariabiliEspressione(cpel.formula, Me)

            sintesi = My.Resources.RisorseBT.CONDIZIONE_Formula & ": " & formula

            ' Only a result whose text is "true", in any letter case, passes; a number or any
            ' other text gives False.
            Return ValutaEspressione(formula).ToLower = "true"

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks the market's in-play state against a setting: 1 needs the market in play, 0 needs it
    ''' not in play, and 2 needs a market that cannot turn in play. A boolean parameter is mapped to
    ''' 1 or 0, so it can never select 2.
    ''' </summary>
    Private Function Condizione_MercatoInGioco(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim cpel As clPC_ValoreInteger
            If TypeOf co.ParametriCond Is clPC_ValoreBooleano Then
                Dim cpel1 As clPC_ValoreBooleano = co.ParametriCond
                cpel = New clPC_ValoreInteger
                If cpel1.valore Then
                    cpel.valore = 1
                Else
                    cpel.valore = 0
                End If
            ElseIf TypeOf co.ParametriCond Is clPC_ValoreInteger Then
                cpel = co.ParametriCond
            End If

            Dim merc As clsBTMercato = Nothing

            If co.AltroMercato Then

                merc = getBTMercatobyID(co.EXEC_AltroMercatoId)

                If merc Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                merc = Me.m_mercato
            End If


            ' turnInPlayEnabled comes from the catalogue description and tells whether the market
            ' can go in play at all.
            If merc.btMarketcatalogue.description.turnInPlayEnabled Then
                sintesi = My.Resources.RisorseBT.CONDIZIONE_MercatoInGioco & ": " & IIf(merc.MKT_ingioco, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO)
                ' In VB And binds tighter than Or, so this reads (1 and in play) or (0 and not in
                ' play). A setting of 2 fails here.
                Return cpel.valore = 1 And merc.MKT_ingioco = True Or cpel.valore = 0 And merc.MKT_ingioco = False
            Else
                sintesi = My.Resources.RisorseBT.CONDIZIONE_MercatoInGioco & ": " & My.Resources.RisorseBT.Non_Sarà_in_gioco
                ' When the market cannot turn in play only setting 2 passes, so requiring "in
                ' play" or "not in play" is always False.
                Return cpel.valore = 2
            End If


        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Compares a runner count with cpel.RiferimentoInt. tuttoilmercato chooses the active runners
    ''' from the market book; otherwise all runners listed in the catalogue are counted. Example: 10
    ''' listed runners with 2 removed count 8 in the first case and 10 in the second.
    ''' </summary>
    Private Function Condizione_NSelMercato(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim cpel As clPC_RiferimentoValore = co.ParametriCond

            Dim merc As clsBTMercato = Nothing

            If co.AltroMercato Then

                merc = getBTMercatobyID(co.EXEC_AltroMercatoId)

                If merc Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                merc = Me.m_mercato
            End If

            Dim cnt As Integer

            If cpel.tuttoilmercato Then
                cnt = merc.btMarketbook.numberOfActiveRunners
            Else
                cnt = merc.btMarketcatalogue.runners.Count
            End If

            sintesi = My.Resources.RisorseBT.CONDIZIONE_NumeroSelezioniMercato & " (" & cnt.ToString & ") " & GetEnumDescription(cpel.operatore) & " " & cpel.RiferimentoInt.ToString

            ' An operator not listed falls through the Select, and the function returns the
            ' default False.
            Select Case cpel.operatore
                Case STRTG_tipoOperatoreConfronto.Minore
                    Return cnt < cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.MinoreUguale
                    Return cnt <= cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.Uguale
                    Return cnt = cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                    Return cnt >= cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.Maggiore
                    Return cnt > cpel.RiferimentoInt

                Case STRTG_tipoOperatoreConfronto.Diverso
                    Return cnt <> cpel.RiferimentoInt
            End Select


        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any exception stops the rule and reports its message in sintesi.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function


#End Region

End Class
