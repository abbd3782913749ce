' Evaluates three kinds of strategy condition on a betting-exchange market: available cash-out,
' traded amount per selection, and account profit/loss since a start time. Each condition function
' resolves the market to read (its own or another one by id), works out the expected threshold,
' compares the observed value using the configured operator, and writes a readable summary into
' sintesi. The ByRef stopparegola flag tells the caller whether a failure should stop the rule.
' When the selection choice is Qualsiasi_VM, the matching runner indices are collected in
' m_strategiaMercato under pc.NomeVMIdSel, and VariatoIDSEL_STRAT is raised after the scan.
Imports Betfair.ESAClient.Orders
Imports Newtonsoft.Json
Imports ScottPlot
Imports ScottPlot.Drawing
Imports ScottPlot.Plottable
Imports ScottPlot.Renderable
Imports SyriRen.clsBetFairData
Imports ModApiBetfair


Imports System.Net.Http


Partial Public Class clsEsecutoreStrat

#Region "Variabili Mercato"
#End Region
#Region "Gestione Condizioni"


    ''' <summary>
    ''' Controlla condizione di cashoutDisponibile
    ''' </summary>
    Private Function Condizione_CashoutDisponibile(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        ' Any exception in the body ends in the Catch, which stops the rule and puts the exception
        ' message in the summary.
        Try
            Dim pc As modStrategie.clPC_RiferimentoValore = co.ParametriCond
            Dim res As Boolean
            Dim valprevisto As Decimal
            Dim m As clsBTMercato = Nothing
            ' A condition can target another market by id. If that market cannot be found, the
            ' error is logged and the rule is stopped.
            If co.AltroMercato = True Then
                m = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If m Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                m = m_mercato
            End If
            Dim valscambiato As Decimal
            ' RiferimentoInt2 picks the threshold source: 0 is a fixed decimal, 1 is a predefined
            ' strategy value looked up by idrif, and 2 is a formula with market variables
            ' substituted. Any other value leaves valprevisto at 0.
            If pc.RiferimentoInt2 = 0 Then
                valprevisto = pc.RiferimentoDec
            ElseIf pc.RiferimentoInt2 = 1 Then
                'verificare valore predefinito
                Dim vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = pc.idrif)
                If Not (vp Is Nothing) Then
                    valprevisto = vp.valoredec
                Else
                    ' A missing predefined value returns False without setting stopparegola, so
                    ' the rule is not stopped on this path.
                    sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                    Return False
                End If
            ElseIf pc.RiferimentoInt2 = 2 Then
                'variabile mercato
                valprevisto = Math.Round(DecimalDaFormula(ValutaEspressione(m.SostituisciVariabiliEspressione(pc.RiferimentoFormula, Me))), 2)
            End If
            ' Extra text appended to every summary line. It starts empty and is handed to
            ' Cond_CashoutDisponibileModValore with each value.
            Dim datoaggiuntivo As String = ""
            ' Three modes are tried in this order: whole-market total when tuttoilmercato is set,
            ' then the global total when RiferimentoLng is 1, then per-runner values.
            ' tuttoilmercato therefore takes precedence over RiferimentoLng.
            If pc.tuttoilmercato Then
                If m.MKT_cashoutTOT_disponibile Then
                    valscambiato = m.MKT_cashoutTOT
                    ' The raw total goes through Cond_CashoutDisponibileModValore first, so both
                    ' the comparison and the summary use the returned value.
                    valscambiato = Cond_CashoutDisponibileModValore(pc, valscambiato, m, datoaggiuntivo, valprevisto)
                    ' There is no Case Else. An unrecognised operator leaves res at its default of
                    ' False.
                    Select Case pc.operatore
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                            res = valscambiato < valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                            res = valscambiato <= valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                            res = valscambiato = valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                            res = valscambiato >= valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                            res = valscambiato > valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                            res = valscambiato <> valprevisto
                    End Select
                    sintesi = My.Resources.RisorseBT.Cash_out_totale & ": " & valscambiato.ToString("C2", BTNUMBERFORMAT) + " " + modStrategie.GetEnumDescription(pc.operatore) + " " + valprevisto.ToString("C2", BTNUMBERFORMAT) + datoaggiuntivo
                    Return res
                Else
                    ' When the whole-market total is not available, the condition is false but the
                    ' rule keeps running.
                    sintesi = My.Resources.RisorseBT.Cash_Out_Totale_Non_Disponibile
                    Return False
                End If
            ElseIf pc.RiferimentoLng = 1 Then
                ' Without the monitor form the global total counts as 0. For example, operator
                ' Minore with a threshold of 10 would then be true.
                If Not (GLOB_frmmonitor Is Nothing) Then
                    valscambiato = GLOB_frmmonitor.TotaleCashoutGlobale
                Else
                    valscambiato = 0
                End If
                valscambiato = Cond_CashoutDisponibileModValore(pc, valscambiato, m, datoaggiuntivo, valprevisto)
                sintesi = My.Resources.RisorseBT.Cash_Out_Globale & ": " & valscambiato.ToString("C2", BTNUMBERFORMAT) + " " + modStrategie.GetEnumDescription(pc.operatore) + " " + valprevisto.ToString("C2", BTNUMBERFORMAT) + datoaggiuntivo
                Select Case pc.operatore
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                        res = valscambiato < valprevisto
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                        res = valscambiato <= valprevisto
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                        res = valscambiato = valprevisto
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                        res = valscambiato >= valprevisto
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                        res = valscambiato > valprevisto
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                        res = valscambiato <> valprevisto
                End Select
                Return res
            End If
            ' Holds the 1-based runner indices chosen by GetSelIDSbyPAR. It stays empty in
            ' Qualsiasi_VM mode, where every runner is scanned.
            Dim sels As New List(Of Integer)
            'scelta selezioni 

            If pc.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then

                If GetSelIDSbyPAR(sels, m, pc) = False Then
                    ' A failed manual selection reports the 1-based number (SelezioneManuale 0
                    ' shows as "Sel. 1") and leaves the rule running. Any other selection failure
                    ' is logged and stops the rule.
                    If pc.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (pc.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                    Else
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        stopparegola = True
                    End If
                    Return False
                End If

            End If
            If pc.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                ' The stored indices are cleared before the scan, so afterwards they hold only the
                ' runners that matched in this evaluation.
                m_strategiaMercato.ResetDicIDSel(pc.NomeVMIdSel)
            End If
            Dim ritorno As Boolean = False
            ' Runners are addressed from 1 to numero_runners, the same numbering used in sels and
            ' stored in the dictionary.
            For i = 1 To m.numero_runners
                If pc.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Or sels.Contains(i) Then
                    valscambiato = m.BTRunner(i).CASHOUTDISPONIBILE.valoreCashOut
                    ' The header is rewritten on every pass until the first match. After that,
                    ' ritorno stays True and the accumulated match lines are kept.
                    If Not ritorno Then sintesi = My.Resources.RisorseBT.CashOutSelezione

                    valscambiato = Cond_CashoutDisponibileModValore(pc, valscambiato, m, datoaggiuntivo, valprevisto)
                    Select Case pc.operatore
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                            res = valscambiato < valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                            res = valscambiato <= valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                            res = valscambiato = valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                            res = valscambiato >= valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                            res = valscambiato > valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                            res = valscambiato <> valprevisto
                    End Select
                    ' With explicit selections, only the first runner in index order that appears
                    ' in sels is evaluated, and its result is returned straight away.
                    If pc.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                        sintesi = sintesi + vbNewLine + m.BTRunner(i).selectionNameWH + ": " + valscambiato.ToString("C2", BTNUMBERFORMAT) + " " + modStrategie.GetEnumDescription(pc.operatore) + " " + valprevisto.ToString("C2", BTNUMBERFORMAT) + datoaggiuntivo
                        Return res
                    Else
                        ' In Qualsiasi_VM mode every matching runner is recorded (when a variable
                        ' name is given) and adds a summary line. The result is True if at least
                        ' one runner matched.
                        If res = True Then
                            If pc.NomeVMIdSel.Trim.Length > 0 Then
                                m_strategiaMercato.AddIDSelToDic(pc.NomeVMIdSel, i)
                            End If
                            sintesi = sintesi + vbNewLine + m.BTRunner(i).selectionNameWH + ": " + valscambiato.ToString("C2", BTNUMBERFORMAT) + " " + modStrategie.GetEnumDescription(pc.operatore) + " " + valprevisto.ToString("C2", BTNUMBERFORMAT) + datoaggiuntivo
                            ritorno = True
                        End If

                    End If

                End If

            Next
            ' The event is raised whenever the mode is Qualsiasi_VM, even if nothing matched, so
            ' listeners also see a cleared list.
            If pc.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                RaiseEvent VariatoIDSEL_STRAT(Me)
            End If
            Return ritorno
        Catch ex As Exception
            Dim x As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
            ' On an exception the rule is stopped and the message becomes the summary.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Verifica se è scambiato un determinato valore
    ''' </summary>
    Private Function Condizione_ValoreScambiato(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim pc As modStrategie.clPC_RiferimentoValore = co.ParametriCond
            Dim valprevisto As Decimal, res As Boolean, valscambiato As Decimal
            Dim m As clsBTMercato = Nothing
            If co.AltroMercato = True Then
                m = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If m Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                m = m_mercato
            End If

            ' Unlike the cash-out check, selections are resolved before the threshold. A selection
            ' error is therefore reported even when the predefined value is also missing.
            Dim sels As New List(Of Integer)
            'scelta selezioni 
            If pc.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                If GetSelIDSbyPAR(sels, m, pc) = False Then
                    If pc.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (pc.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    Else
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        stopparegola = True
                        Return False
                    End If
                End If

            End If

            ' Threshold sources work as in the cash-out check: 0 fixed, 1 predefined value, 2
            ' rounded formula, anything else 0.
            If pc.RiferimentoInt2 = 0 Then
                valprevisto = pc.RiferimentoDec
            ElseIf pc.RiferimentoInt2 = 1 Then
                'verificare valore predefinito
                Dim vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = pc.idrif)
                If Not (vp Is Nothing) Then
                    valprevisto = vp.valoredec
                Else
                    sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                    Return False
                End If
            ElseIf pc.RiferimentoInt2 = 2 Then
                'variabile mercato
                valprevisto = Math.Round(DecimalDaFormula(ValutaEspressione(m.SostituisciVariabiliEspressione(pc.RiferimentoFormula, Me))), 2)
            End If
            ' The stored indices are cleared before scanning in Qualsiasi_VM mode, so only runners
            ' matching now are kept.
            If pc.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                m_strategiaMercato.ResetDicIDSel(pc.NomeVMIdSel)
            End If

            Dim ritorno As Boolean = False
            For i = 1 To m.numero_runners
                If pc.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Or sels.Contains(i) Then
                    ' RiferimentoLng encodes the accepted sides in digits. Punta counts when the
                    ' units digit is 1, Banca counts for 10, 11, 110 or 111, and Entrambi counts
                    ' above 99. For example, 11 accepts Punta and Banca but not Entrambi, while
                    ' 100 accepts only Entrambi. Any other side stays False.
                    Dim sidesdastudiare As Boolean = False
                    Select Case m.BTRunner(i).LastTradedSide
                        Case modStrategie.STRTG_tipoLato.Punta
                            sidesdastudiare = (pc.RiferimentoLng Mod 10) = 1
                        Case modStrategie.STRTG_tipoLato.Banca
                            sidesdastudiare = pc.RiferimentoLng = 10 Or pc.RiferimentoLng = 11 Or pc.RiferimentoLng = 110 Or pc.RiferimentoLng = 111
                        Case modStrategie.STRTG_tipoLato.Entrambi
                            sidesdastudiare = pc.RiferimentoLng > 99
                    End Select
                    ' RiferimentoInt 0 reads LastTradedAmount, and any other value reads
                    ' ActualTradedAmount. A runner whose side is not accepted compares as 0, so
                    ' Minore 5 would still match it.
                    If pc.RiferimentoInt = 0 Then
                        If Not ritorno Then sintesi = My.Resources.RisorseBT.TipoValore_UVS
                        If sidesdastudiare Then
                            valscambiato = m.BTRunner(i).LastTradedAmount
                        Else
                            valscambiato = 0
                        End If

                    Else
                        If Not ritorno Then sintesi = My.Resources.RisorseBT.TipoValore_VSA
                        If sidesdastudiare Then
                            valscambiato = m.BTRunner(i).ActualTradedAmount
                        Else
                            valscambiato = 0
                        End If
                    End If
                    ' No Case Else: an unknown operator leaves res False.
                    Select Case pc.operatore
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                            res = valscambiato < valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                            res = valscambiato <= valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                            res = valscambiato = valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                            res = valscambiato >= valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                            res = valscambiato > valprevisto
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                            res = valscambiato <> valprevisto
                    End Select
                    ' With explicit selections, the first listed runner decides the result.
                    ' Summary parts are joined with spaces, without the runner name.
                    If pc.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                        sintesi = sintesi + " " + valscambiato.ToString("C2", BTNUMBERFORMAT) + " " + modStrategie.GetEnumDescription(pc.operatore) + " " + valprevisto.ToString("C2", BTNUMBERFORMAT)
                        Return res
                    Else
                        ' Matches are recorded under NomeVMIdSel only when a name is given. The
                        ' summary grows by one comparison per matching runner.
                        If res = True Then
                            If pc.NomeVMIdSel.Trim.Length > 0 Then
                                m_strategiaMercato.AddIDSelToDic(pc.NomeVMIdSel, i)
                            End If
                            sintesi = sintesi + " " + valscambiato.ToString("C2", BTNUMBERFORMAT) + " " + modStrategie.GetEnumDescription(pc.operatore) + " " + valprevisto.ToString("C2", BTNUMBERFORMAT)
                            ritorno = True
                        End If

                    End If


                End If

            Next
            ' Listeners are notified after every Qualsiasi_VM scan, including scans with no match.
            If pc.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                RaiseEvent VariatoIDSEL_STRAT(Me)
            End If
            Return ritorno
        Catch ex As Exception
            Dim x As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
            ' An exception stops the rule and replaces the summary with its message.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Verifica Conto P/L 
    ''' </summary>
    Private Function Condizione_PLCONTO(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            ' ParametriCond is read as a P/L parameter set for this condition type.
            Dim pc As modStrategie.clPC_PLConto = co.ParametriCond
            Dim datainizio As Date
            ' The start time is local midnight today when oggi is set. Otherwise NroUltimeOre is
            ' taken as minutes when minuti is set, and as hours when it is not. For example, 3 at
            ' 15:00 gives 12:00 in hours mode and 14:57 in minutes mode.
            If pc.oggi = True Then
                datainizio = DateSerial(Now.Year, Now.Month, Now.Day)
                datainizio = DateTime.SpecifyKind(datainizio, DateTimeKind.Local)
            ElseIf pc.minuti Then
                datainizio = Now.ToLocalTime.AddMinutes(-pc.NroUltimeOre)
            Else
                datainizio = Now.ToLocalTime.AddHours(-pc.NroUltimeOre)
            End If
            Dim plcontoottenuto As Decimal = CDec(getPLContoDaData(pc.listaidSportStr, pc.listatipimercato, datainizio))
            ' The comparison text is appended to whatever sintesi already holds, not assigned.
            sintesi = sintesi + plcontoottenuto.ToString("C2", BTNUMBERFORMAT) + " " + modStrategie.GetEnumDescription(pc.operatore) + " " + CDec(pc.RiferimentoDec).ToString("C2", BTNUMBERFORMAT)
            Select Case pc.operatore
                Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                    Return plcontoottenuto < CDec(pc.RiferimentoDec)
                Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                    Return plcontoottenuto <= CDec(pc.RiferimentoDec)
                Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                    Return plcontoottenuto = CDec(pc.RiferimentoDec)
                Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                    Return plcontoottenuto >= CDec(pc.RiferimentoDec)
                Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                    Return plcontoottenuto > CDec(pc.RiferimentoDec)
                Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                    Return plcontoottenuto <> CDec(pc.RiferimentoDec)
                ' An unrecognised operator makes the condition false.
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Dim x As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
            sintesi = ex.Message
            ' An exception stops the rule, with the message as the summary.
            stopparegola = True
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sums net profit (profit minus commission) of cleared orders settled at or after datebegin,
    ''' filtered by sport ids and market types. It returns 0 when no cleared-order list is loaded.
    ''' </summary>
    Private Function getPLContoDaData(idsports As List(Of String), tipimercati As List(Of String), datebegin As Date) As Decimal

        Try
            If BTlistaOrdiniChiusi Is Nothing Then
                Return 0
            End If
            Dim valoretotale As Decimal = 0
            ' A list whose first element is "0" matches every sport or market type. Or does not
            ' short-circuit, so idsports(0) and tipimercati(0) are read for every order; an empty
            ' list throws and the Catch path returns 0. datebegin is converted to UTC before
            ' comparing with settledDate.
            For Each co As ClearedOrderSummary In BTlistaOrdiniChiusi.FindAll(Function(x) (idsports.Contains(x.eventTypeId) Or idsports(0) = "0") And (tipimercati.Contains(x.itemDescription.marketType) Or tipimercati(0) = "0") And x.settledDate >= datebegin.ToUniversalTime)

                ' Each order adds profit minus commission. For example, a profit of 10.00 with
                ' 0.50 commission adds 9.50.
                valoretotale = Convert.ToDouble(valoretotale) + (co.profit - co.commission)
            Next
            Return valoretotale

        Catch ex As Exception
            ' After an exception the function reaches its end without a Return, so it yields the
            ' default of 0.
            Dim x As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

        End Try
    End Function
#End Region
   
End Class
