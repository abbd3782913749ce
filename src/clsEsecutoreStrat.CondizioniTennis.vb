' Evaluates tennis, football, runner-status and trading-position conditions for a strategy rule.
' Each function reads its settings from co.ParametriCond and returns True when the condition
' holds. It also writes a readable summary into sintesi and sets stopparegola when the rule must
' halt. Tennis and football checks first look up live results for m_mercato.idEvento and stop the
' rule on missing data only when co.RISArrestaSeND is set. Point and goal checks read flags kept
' elsewhere in the class and book their reset through the m_prenotareset_* fields. Selection
' checks resolve the target market, then test either the listed runners or, in Qualsiasi_VM mode,
' every runner, storing the matches under a named list on m_strategiaMercato.
Imports System.Diagnostics.CodeAnalysis
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model

Partial Public Class clsEsecutoreStrat

    '-------------- tennis
    '------------------------------
''' <summary>
''' se giocatore 1 fa un punto, allora TennisA...per giocatore 2 TennisB
''' </summary>
    Private Function Condizione_TennisPuntoVinto(ByRef co As modStrategie.clCondizione,
                                              ByRef stopparegola As Boolean,
                                              ByRef sintesi As String,
                                              nomeregola As String) As Boolean
        ' Every failure inside the body ends in the Catch below, which stops the rule and shows
        ' the exception text as the summary.
        Try
            Dim par1 As modStrategie.clPC_ValoreBooleano
            ' The parameter is read as a boolean value: True tests the point flag of player A
            ' (home), False that of player B (away).
            par1 = co.ParametriCond

            ' The result object is not read further here; it only decides whether live tennis
            ' results exist for the event.
            Dim tsc = modBFTennisScores.getTBResultsByEventID(m_mercato.idEvento)

            If (tsc Is Nothing) Then
                ' Without results the condition is False in every case, but the rule is stopped
                ' and logged only when the condition asks for it.
                If co.RISArrestaSeND Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            Else
                If par1.valore = True Then
                    sintesi = My.Resources.RisorseBT.Cond_Tennis_Punto_A
                    ' TennisAPunto is returned as it stands; the flag is not cleared here, and the
                    ' reset is booked whatever the returned value is.
                    Dim ris As Boolean = TennisAPunto
                    m_prenotareset_tennis_punto_vintoA = True
                    Return ris
                Else
                    sintesi = My.Resources.RisorseBT.Cond_Tennis_Punto_B
                    Dim ris As Boolean = TennisBPunto
                    m_prenotareset_tennis_punto_vintoB = True
                    Return ris
                End If
            End If
        Catch ex As Exception
            ' Any exception stops the rule and puts its message in sintesi; the current method's
            ' full signature is formatted into MethodName through reflection.
            Dim met = Reflection.MethodBase.GetCurrentMethod()
            Dim MethodName As String = String.Format("{0}.{1}({2})", met.ReflectedType.FullName, met.Name, String.Join(",", met.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    Private Function Condizione_TennisServizio(ByRef co As modStrategie.clCondizione,
                                                ByRef stopparegola As Boolean,
                                                ByRef sintesi As String,
                                                nomeregola As String) As Boolean
        ' Checks whether the chosen player (par1.valore True = home, False = away) is serving,
        ' based on the live tennis score.
        Try
            Dim par1 As modStrategie.clPC_ValoreBooleano
            par1 = co.ParametriCond

            Dim tsc = modBFTennisScores.getTBResultsByEventID(m_mercato.idEvento)

            If (tsc Is Nothing) Then
                If co.RISArrestaSeND Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            Else
                ' The summary names whoever is serving; if neither side reports serving, sintesi
                ' keeps the value it came in with.
                If tsc.score.home.isServing() Then
                    sintesi = My.Resources.RisorseBT.Servizio_Giocatore_A
                Else
                    If tsc.score.away.isServing() Then
                        sintesi = My.Resources.RisorseBT.Servizio_Giocatore_B
                    End If
                End If

                ' The result depends only on the chosen side's serving state, not on the summary
                ' set above.
                If par1.valore Then
                    Return tsc.score.home.isServing
                Else
                    Return tsc.score.away.isServing
                End If

            End If

        Catch ex As Exception
            Dim met = Reflection.MethodBase.GetCurrentMethod()
            Dim MethodName As String = String.Format("{0}.{1}({2})", met.ReflectedType.FullName, met.Name, String.Join(",", met.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    'stato selezione TENNIS    punteggi
    Private Function Condizione_TennisPT(ByRef co As modStrategie.clCondizione,
                                              ByRef stopparegola As Boolean,
                                              ByRef sintesi As String,
                                              nomeregola As String) As Boolean
        ' bolvisto is always True, so a parameter value of 0 leaves PuntoOK unchanged and acts as
        ' "any value" for that slot.
        Dim bolvisto As Boolean = True
        Try

            ' Index 0 of Nset, Ngames and Nscore refers to the home player and index 1 to the away
            ' player; all six slots are ANDed together.
            Dim par1 As modStrategie.clPC_TennisPunteggio
            par1 = co.ParametriCond

            Dim tsc = modBFTennisScores.getTBResultsByEventID(m_mercato.idEvento)

            If (tsc Is Nothing) Then
                If co.RISArrestaSeND Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            Else

                ' PuntoOK starts True and can only be turned False, so the result is True only if
                ' every non-zero slot matches.
                Dim PuntoOK As Boolean = True
                'SETS
                Select Case par1.Nset(0)
                    Case 0
                        PuntoOK = PuntoOK And bolvisto
                    Case Else
                        ' Set and game parameters are offset by one so that 0 can mean "any". For
                        ' example, Nset(0) = 2 requires the home player to have exactly 1 set.
                        PuntoOK = PuntoOK And (BTCint(tsc.score.home.sets) = (par1.Nset(0) - 1))
                End Select
                Select Case par1.Nset(1)
                    Case 0
                        PuntoOK = PuntoOK And bolvisto
                    Case Else
                        PuntoOK = PuntoOK And (BTCint(tsc.score.away.sets) = (par1.Nset(1) - 1))
                End Select
                'Games
                Select Case par1.Ngames(0)
                    Case 0
                        PuntoOK = PuntoOK And bolvisto
                    Case Else
                        ' Same offset for games: Ngames(0) = 4 matches when the home player has 3
                        ' games in the current set.
                        PuntoOK = PuntoOK And (BTCint(tsc.score.home.games) = (par1.Ngames(0) - 1))
                End Select

                Select Case par1.Ngames(1)
                    Case 0
                        PuntoOK = PuntoOK And bolvisto
                    Case Else
                        PuntoOK = PuntoOK And (BTCint(tsc.score.away.games) = (par1.Ngames(1) - 1))
                End Select

                'Punti
                Select Case par1.Nscore(0)
                    ' Score codes 1 to 5 require the point score to be "0", "15", "30", "40" or
                    ' "A" as text. A code outside 0 to 5 matches no case and leaves PuntoOK
                    ' unchanged.
                    Case 0
                        PuntoOK = PuntoOK And bolvisto
                    Case 1
                        PuntoOK = PuntoOK And tsc.score.home.score = "0"
                    Case 2
                        PuntoOK = PuntoOK And tsc.score.home.score = "15"
                    Case 3
                        PuntoOK = PuntoOK And tsc.score.home.score = "30"
                    Case 4
                        PuntoOK = PuntoOK And tsc.score.home.score = "40"
                    Case 5
                        PuntoOK = PuntoOK And tsc.score.home.score = "A"
                End Select
                Select Case par1.Nscore(1)
                    Case 0
                        PuntoOK = PuntoOK And bolvisto
                    Case 1
                        PuntoOK = PuntoOK And tsc.score.away.score = "0"
                    Case 2
                        PuntoOK = PuntoOK And tsc.score.away.score = "15"
                    Case 3
                        PuntoOK = PuntoOK And tsc.score.away.score = "30"
                    Case 4
                        PuntoOK = PuntoOK And tsc.score.away.score = "40"
                    Case 5
                        PuntoOK = PuntoOK And tsc.score.away.score = "A"
                End Select
                ' The summary always shows the actual sets, games and points, whether or not they
                ' matched the requested values.
                sintesi = "Sets: " & tsc.score.home.sets.ToString & "-" & tsc.score.away.sets.ToString
                sintesi = sintesi & " | Games: " & tsc.score.home.games.ToString & "-" & tsc.score.away.games.ToString
                sintesi = sintesi & " | Score: " & tsc.score.home.score & "-" & tsc.score.away.score

                Return PuntoOK

            End If

        Catch ex As Exception
            Dim met = Reflection.MethodBase.GetCurrentMethod()
            Dim MethodName As String = String.Format("{0}.{1}({2})", met.ReflectedType.FullName, met.Name, String.Join(",", met.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function


    '------------------------------------------------------------------------------------------------------------
    ' CALCIO    CALCIO 
    'col evento (goal A o goal B) si setta qules prende il tempo e si attendono T second

    Private Function Condizione_CalcioGoalSegnato(ByRef co As modStrategie.clCondizione,
                                                    ByRef stopparegola As Boolean,
                                                    ByRef sintesi As String,
                                                    nomeregola As String) As Boolean
        ' Par.valore picks the team (0 home, 1 away, 2 either) and par.valore2 is the number of
        ' seconds that must pass after the goal before the condition can fire.
        Try
            Dim par As modStrategie.clPC_ValoreInteger
            par = co.ParametriCond

            ' Only checks that football results exist for the event; the goal flags and times used
            ' below are fields kept by the class.
            Dim sc = SyriRen.mod_RisultatiBT.getRisBTEvento(m_mercato.idEvento)

            If (sc Is Nothing) Then
                If co.RISArrestaSeND Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                End If
                Return False
            Else
                ' A valore outside 0 to 2 matches no branch, so the function ends without an
                ' explicit Return and yields the Boolean default, False.
                If par.valore = 0 Then
                    sintesi = My.Resources.RisorseBT.Cond_Calcio_Goal_H
                    ' Needs the goal time to be later than the strategy start and at least valore2
                    ' seconds old. For example, a goal at 20:00:00 with valore2 = 30 gives False
                    ' at 20:00:25 and the flag's value from 20:00:30 on.
                    If (DateDiff(DateInterval.Second, ESE_OraCalcioHFattoGoal, Now) >= par.valore2) AndAlso (ESE_OraCalcioHFattoGoal > DataAvvioStrategia) Then
                        Dim ris As Boolean = ESE_CalcioHFattoGoal
                        ' The goal flag is read, not cleared; its reset is booked for later. The
                        ' recorded goal time stays, so the time test keeps passing until that time
                        ' changes.
                        m_prenotareset_calcioFattoGoalH = True
                        Return ris
                    Else
                        Return False
                    End If
                ElseIf par.valore = 1 Then
                    sintesi = My.Resources.RisorseBT.Cond_Calcio_Goal_A
                    If (DateDiff(DateInterval.Second, ESE_OraCalcioAFattoGoal, Now) >= par.valore2) AndAlso (ESE_OraCalcioAFattoGoal > DataAvvioStrategia) Then
                        Dim ris As Boolean = ESE_CalcioAFattoGoal
                        m_prenotareset_calcioFattoGoalA = True
                        Return ris
                    Else
                        Return False
                    End If
                ElseIf par.valore = 2 Then
                    sintesi = My.Resources.RisorseBT.Cond_Calcio_Goal_HA
                    ' Fires when either team's goal passes the same delay and start-time test. The
                    ' non-short-circuit And/Or evaluates both sides every time.
                    If ((DateDiff(DateInterval.Second, ESE_OraCalcioHFattoGoal, Now) >= par.valore2) And ESE_OraCalcioHFattoGoal > DataAvvioStrategia) Or ((DateDiff(DateInterval.Second, ESE_OraCalcioAFattoGoal, Now) >= par.valore2) And ESE_OraCalcioAFattoGoal > DataAvvioStrategia) Then
                        Dim ris As Boolean = ESE_CalcioHFattoGoal Or ESE_CalcioAFattoGoal
                        ' Pushing both goal times to Date.MaxValue makes the elapsed seconds
                        ' negative, so this branch cannot fire again until a new goal time is
                        ' recorded.
                        ESE_OraCalcioHFattoGoal = Date.MaxValue
                        ESE_OraCalcioAFattoGoal = Date.MaxValue
                        m_prenotareset_calcioFattoGoal = True
                        Return ris
                    Else
                        Return False
                    End If
                End If
            End If

        Catch ex As Exception
            Dim met = Reflection.MethodBase.GetCurrentMethod()
            Dim MethodName As String = String.Format("{0}.{1}({2})", met.ReflectedType.FullName, met.Name, String.Join(",", met.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function
    '----------------------------------------- STATO SELEZIONE -----------------
    Private Function Condizione_StatoSel(ByRef co As modStrategie.clCondizione,
                                        ByRef stopparegola As Boolean,
                                        ByRef sintesi As String,
                                        nomeregola As String) As Boolean
        ' Compares a runner's status in the market book with par.statoselezione, either for the
        ' selected runners or for every runner in the market.
        Try
            Dim par As modStrategie.clPC_StatoSelezione
            par = co.ParametriCond


            ' When co.AltroMercato is set, the condition reads another market looked up by id; an
            ' unknown id stops the rule. Otherwise it reads the strategy's own market.
            Dim mercatoAlternativo As clsBTMercato = Nothing
            If co.AltroMercato Then
                mercatoAlternativo = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercatoAlternativo Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercatoAlternativo = m_mercato
            End If

            'BT ricerco gli ID delle selezioni
            Dim ok As Boolean = True
            Dim listaSel As New List(Of Integer)
            ' For every mode except Qualsiasi_VM, GetSelIDSbyPAR fills listaSel with 1-based
            ' runner indices, matching the loop counter below.
            If par.ParametriSel.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                ok = GetSelIDSbyPAR(listaSel, mercatoAlternativo, par.ParametriSel)
                If Not ok Then
                    ' A manual selection that cannot be resolved only makes the condition False
                    ' without stopping the rule. The message shows the selection number 1-based.
                    If par.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.ParametriSel.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    Else
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                        stopparegola = True
                        Return False
                    End If
                End If
            End If

            Dim trovatacondizione As Boolean = False
            ' In Qualsiasi_VM mode the named id list is emptied first, so after the scan it holds
            ' only the runners that match in this evaluation.
            If par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                m_strategiaMercato.ResetDicIDSel(par.ParametriSel.NomeVMIDsel)
            End If
            For ID As Integer = 1 To mercatoAlternativo.numero_runners
                'prendo l'idbettfair della selezione ID
                Dim selIDBF As Integer = mercatoAlternativo.BTRunner(ID).idB0SuMarketBook
                If (par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM) Or (listaSel.Contains(ID)) Then
                    Dim statoSelezione As RunnerStatus = mercatoAlternativo.btMarketbook.runners(selIDBF).status
                    'gestione visualizzazione runners ai quali viene applicata la condizione
                    If par.ParametriSel.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                        sintesi = My.Resources.RisorseBT.CONDIZIONE_StatoSelezione & " (" & mercatoAlternativo.BTRunner(ID).selectionNameWH & "): "
                        If statoSelezione = par.statoselezione Then
                            sintesi = sintesi & statoSelezione.ToString & " = " & par.statoselezione.ToString
                            Return True
                        Else
                            sintesi = sintesi & statoSelezione.ToString & " <> " & par.statoselezione.ToString
                            Return False
                        End If
                    Else
                        If statoSelezione = par.statoselezione Then
                            ' A matching runner is recorded only when a list name was given; the
                            ' condition can still be True with a blank name.
                            If par.ParametriSel.NomeVMIDsel.Trim.Length > 0 Then
                                m_strategiaMercato.AddIDSelToDic(par.ParametriSel.NomeVMIDsel, ID)
                            End If
                            trovatacondizione = True
                        End If
                    End If
                End If
            Next
            ' The event is raised after every Qualsiasi_VM scan, including scans that found no
            ' match.
            If par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                RaiseEvent VariatoIDSEL_STRAT(Me)
            End If
            Return trovatacondizione

        Catch ex As Exception
            Dim met = Reflection.MethodBase.GetCurrentMethod()
            Dim MethodName As String = String.Format("{0}.{1}({2})", met.ReflectedType.FullName, met.Name, String.Join(",", met.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    '----------------------------------------- POSIZIONE DI TRADING SULLA SELEZIONE -----------------
    Private Function Condizione_PosTradingSel(ByRef co As modStrategie.clCondizione,
                                        ByRef stopparegola As Boolean,
                                        ByRef sintesi As String,
                                        nomeregola As String) As Boolean
        ' Classifies a runner's trading position as equalised, back-side (PUNTA) or lay-side
        ' (BANCA), and returns True when the enabled flag for that class is 1.
        Try
            Dim par As modStrategie.clPC_RiferimentoValore
            par = co.ParametriCond

            Dim mercatoAlternativo As clsBTMercato = Nothing
            If co.AltroMercato Then
                mercatoAlternativo = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercatoAlternativo Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercatoAlternativo = m_mercato
            End If

            'BT ricerco gli ID delle selezioni
            Dim ok As Boolean = True
            Dim listaSel As New List(Of Integer)
            If par.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                ' This parameter type carries the selection fields itself, so par is passed
                ' directly as the selection settings.
                ok = GetSelIDSbyPAR(listaSel, mercatoAlternativo, par)
                If Not ok Then
                    If par.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    Else
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                        stopparegola = True
                        Return False
                    End If
                End If
            End If

            ' As in the runner-status condition, the named id list is cleared before a
            ' Qualsiasi_VM scan and refilled with matches.
            Dim trovatacondizione As Boolean = False
            If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                m_strategiaMercato.ResetDicIDSel(par.NomeVMIdSel)
            End If

            For ID As Integer = 1 To mercatoAlternativo.numero_runners
                If (par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM) Or (listaSel.Contains(ID)) Then
                    ' The position is the difference between the runner's first and second
                    ' cash-out flows. A positive value falls in the PUNTA class and a negative one
                    ' in the BANCA class.
                    Dim tpl As Decimal = mercatoAlternativo.BTRunner(ID).FLUSSICASHOUT(1) - mercatoAlternativo.BTRunner(ID).FLUSSICASHOUT(2)     'tradingPOS per selezione
                    If par.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                        sintesi = My.Resources.RisorseBT.CONDIZIONE_PosizioneTradingSelezione & ": " & tpl.ToString("C2", BTNUMBERFORMAT)
                        ' RiferimentoDec is the tolerance band. With 0.50, a position of 0.30 or
                        ' exactly 0.50 counts as equalised (needs RiferimentoLng = 1), 2.00 counts
                        ' as PUNTA (needs RiferimentoInt = 1) and -2.00 counts as BANCA (needs
                        ' idrif = 1).
                        If Math.Abs(tpl) <= par.RiferimentoDec Then
                            sintesi = sintesi & " " & My.Resources.RisorseBT.POS_TRADING_EQUALIZZATA
                            Return (par.RiferimentoLng = 1)
                        ElseIf tpl > par.RiferimentoDec Then
                            sintesi = sintesi & " " & My.Resources.RisorseBT.STRTG_tipoLato_PUNTA
                            Return (par.RiferimentoInt = 1)
                        ElseIf tpl < -par.RiferimentoDec Then
                            sintesi = sintesi & " " & My.Resources.RisorseBT.STRTG_tipoLato_BANCA
                            Return (par.idrif = 1)
                        Else
                            Return False
                        End If
                    Else
                        ' In Qualsiasi_VM mode each runner is classified with the same bands, and
                        ' the loop continues through all runners instead of returning.
                        Dim condizioneSoddisfatta As Boolean
                        If Math.Abs(tpl) <= par.RiferimentoDec Then
                            condizioneSoddisfatta = (par.RiferimentoLng = 1)
                        ElseIf tpl > par.RiferimentoDec Then
                            condizioneSoddisfatta = (par.RiferimentoInt = 1)
                        ElseIf tpl < -par.RiferimentoDec Then
                            condizioneSoddisfatta = (par.idrif = 1)
                        End If
                        If condizioneSoddisfatta Then
                            ' Each matching runner adds one line to sintesi, appended to whatever
                            ' text sintesi already held, naming the runner, its position and its
                            ' class.
                            sintesi = sintesi & My.Resources.RisorseBT.CONDIZIONE_PosizioneTradingSelezione & ", " & mercatoAlternativo.BTRunner(ID).selectionNameWH & ": " & tpl.ToString("C2", BTNUMBERFORMAT)
                            If Math.Abs(tpl) <= par.RiferimentoDec Then
                                sintesi = sintesi & " " & My.Resources.RisorseBT.POS_TRADING_EQUALIZZATA
                            ElseIf tpl > par.RiferimentoDec Then
                                sintesi = sintesi & " " & My.Resources.RisorseBT.STRTG_tipoLato_PUNTA
                            ElseIf tpl < -par.RiferimentoDec Then
                                sintesi = sintesi & " " & My.Resources.RisorseBT.STRTG_tipoLato_BANCA
                            End If
                            sintesi = sintesi & vbCrLf
                            ' The runner index is stored under the named list only when a name is
                            ' set, for use by later steps that read m_strategiaMercato.
                            If par.NomeVMIdSel.Trim.Length > 0 Then
                                m_strategiaMercato.AddIDSelToDic(par.NomeVMIdSel, ID)
                            End If
                            trovatacondizione = True
                        End If
                    End If
                End If
            Next
            ' Listeners are notified once per scan, after all runners are checked and the named
            ' list is complete.
            If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                RaiseEvent VariatoIDSEL_STRAT(Me)
            End If
            Return trovatacondizione

        Catch ex As Exception
            Dim met = Reflection.MethodBase.GetCurrentMethod()
            Dim MethodName As String = String.Format("{0}.{1}({2})", met.ReflectedType.FullName, met.Name, String.Join(",", met.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

End Class
