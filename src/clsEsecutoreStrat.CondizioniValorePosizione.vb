' Evaluates three kinds of strategy rule condition against a betting market: a named stored value,
' a runner's rank under a chosen ordering, and whether a bet is in progress. It also rescales a
' value as a percentage of the account balance or of the market's worst loss. Each condition
' resolves its market first, either another market looked up by `co.EXEC_AltroMercatoId` or
' `m_mercato`. It then gets the selected runner indices from `GetSelIDSbyPAR` and checks runners 1
' to `numero_runners`. Results go back through the ByRef `stopparegola` and `sintesi`. In
' `Qualsiasi_VM` mode, each condition clears the `m_strategiaMercato` dictionary named by
' `NomeVMIdSel`, records every matching runner index there, and then raises `VariatoIDSEL_STRAT`.
Imports System.Reflection
Imports System.Web.HttpUtility

Partial Public Class clsEsecutoreStrat


#Region "Condizioni"
    ''' <summary>
    ''' Finds the stored value named `par.nome` in one scope and passes it to
    ''' `Cond_ValoreMemorizzatoSV` for the comparison. The scopes are the strategy list, the
    ''' application list, the market's own list, or each selected runner's list. When the name is
    ''' not found, the condition logs a message and sets `stopparegola`, so the rule is stopped
    ''' rather than simply evaluated as false.
    ''' </summary>
    Private Function Condizione_ValoreMemorizzato(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Try
            Dim par As modStrategie.clPC_StoredVaue = co.ParametriCond
            Dim sv As modStrategie.clBT_StoredValue
            Dim mercatoBT As clsBTMercato = Nothing
            ' `MemSuStrategia` is tested before `MemSuApplicazione`, so if both flags are set the
            ' strategy list wins. Both of these scopes pass Nothing as the market.
            If par.MemSuStrategia Then
                sv = ValoriMemorizzatiStrategia.Find(Function(x) (x.nome = par.nome))
                If sv Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_ValoreMemorizzato_NomeNonT, nomeregola)
                    stopparegola = True
                    Return False
                End If
                Return Cond_ValoreMemorizzatoSV(Nothing, sv, par, sintesi)
            ElseIf par.MemSuApplicazione Then
                sv = modMain.ValoriMemorizzatiApplicazione.Find(Function(x) (x.nome = par.nome))
                If sv Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_ValoreMemorizzato_NomeNonT, nomeregola)
                    stopparegola = True
                    Return False
                End If
                Return Cond_ValoreMemorizzatoSV(Nothing, sv, par, sintesi)
            End If

            ' The market is resolved only after the strategy and application branches have
            ' returned, so those scopes never fail because another market is missing.
            If co.AltroMercato Then
                mercatoBT = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercatoBT Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercatoBT = m_mercato
            End If
            If par.valoredelmercato Then
                sv = mercatoBT.MarketStoredValues.Find(Function(x) (x.nome = par.nome))
                If sv Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_ValoreMemorizzato_NomeNonT, nomeregola)
                    stopparegola = True
                    Return False
                End If
                Return Cond_ValoreMemorizzatoSV(mercatoBT, sv, par, sintesi)
            Else
                ' Per-runner branch: the value is searched in each selected runner's own stored
                ' values rather than in the market's list.
                Dim selids As New List(Of Integer)
                If Not GetSelIDSbyPAR(selids, mercatoBT, par) Then
                    ' A failed manual choice only fails the condition (`stopparegola` False) and
                    ' shows the 1-based selection, e.g. `SelezioneManuale` 0 is shown as "(Sel.
                    ' 1)". Any other selection failure is logged and stops the rule.
                    If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    End If
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
                Dim nVerificaRunner As Boolean = False
                Dim nTrovatoVM As Boolean = False
                ' Clearing the dictionary before the loop means it ends holding only the runners
                ' that matched in this evaluation.
                If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                    m_strategiaMercato.ResetDicIDSel(par.NomeVMIdSel)
                End If
                ' Runners are numbered from 1, the same numbering used in `selids` and in the
                ' dictionary entries.
                For i As Integer = 1 To mercatoBT.numero_runners
                    'verifica delle condizioni impostate per ogni runner del mercato: le condizioni sono verificata per ogni runner
                    If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Or selids.Contains(i) Then
                        sv = mercatoBT.BTRunner(i).Runner_Stored_Values.Find(Function(x) (x.nome = par.nome))
                        If sv IsNot Nothing Then
                            nTrovatoVM = True
                            ' Each runner's summary goes into a separate string and is appended to
                            ' `sintesi` only when that runner passes. `sintesi` therefore gathers
                            ' passing runners only, added after whatever text it already held.
                            Dim sint As String = ""
                            If Cond_ValoreMemorizzatoSV(mercatoBT, sv, par, sint) Then
                                sintesi &= sint
                                nVerificaRunner = True
                                ' A blank `NomeVMIdSel` still lets every runner be tested, but no
                                ' index is recorded.
                                If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM AndAlso par.NomeVMIdSel.Trim.Length > 0 Then
                                    m_strategiaMercato.AddIDSelToDic(par.NomeVMIdSel, i)
                                End If
                            End If
                        End If
                    End If
                Next
                ' The event fires after the loop even when no runner matched, so listeners see the
                ' cleared dictionary too.
                If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then RaiseEvent VariatoIDSEL_STRAT(Me)
                ' When no runner holds the value the message is logged and the rule stops. When
                ' the value exists but no runner satisfies it, the check simply fails.
                If nVerificaRunner Then
                    Return True
                ElseIf nTrovatoVM Then
                    Return False
                Else
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_ValoreMemorizzato_NomeNonT, nomeregola)
                    stopparegola = True
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Any exception stops the rule and puts the exception message into `sintesi`.
            Dim m As MethodBase = MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                          m.ReflectedType.FullName,
                          m.Name,
                          String.Join(",", (From x In m.GetParameters() Select String.Format("{0} {1}", x.ParameterType, x.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Computes each considered runner's 1-based position under the ordering in `par.tipoOrd`,
    ''' optionally reversed, and compares it with `ValoreRif` using `par.operatore`. Outside
    ''' `Qualsiasi_VM` mode the result of the first selected runner, in index order, is returned at
    ''' once. In `Qualsiasi_VM` mode every runner is tested and the result is True when any runner
    ''' matches.
    ''' </summary>
    Private Function Condizione_PosSelOrd(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Dim par As modStrategie.clPC_PosSelOrd = co.ParametriCond
        Dim mercatoBT As clsBTMercato = Nothing

        If co.AltroMercato Then
            mercatoBT = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
            If mercatoBT Is Nothing Then
                addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                stopparegola = True
                Return False
            End If
        Else
            mercatoBT = m_mercato
        End If

        Dim selids As New List(Of Integer)
        ' `Qualsiasi_VM` skips selection lookup, so `selids` stays empty and the loop condition
        ' alone admits every runner.
        If Not par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
            If Not GetSelIDSbyPAR(selids, mercatoBT, par) Then
                If par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.ParametriSel.SelezioneManuale + 1).ToString & ")"
                    stopparegola = False
                    Return False
                End If
                addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                stopparegola = True
                Return False
            End If
        End If
        If par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
            ' The null-conditional call means that when `m_strategiaMercato` is Nothing the
            ' dictionary is simply not updated here or at the add below.
            m_strategiaMercato?.ResetDicIDSel(par.ParametriSel.NomeVMIDsel)
        End If
        For i As Integer = 1 To mercatoBT.numero_runners
            'verifica delle condizioni impostate per ogni runner del mercato: le condizioni sono verificata per ogni runner
            If par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Or selids.Contains(i) Then
                Dim posoper As Integer = 0
                ' The Betfair position adds one to `idB0SuMarketCat`, so a value of 0 gives
                ' position 1. Volume, UQS and PL rankings are calculated on demand only when their
                ' availability flag is not set. Any other `tipoOrd` leaves `posoper` at 0.
                Select Case par.tipoOrd
                    Case modStrategie.STRTG_tipoSelezione.PosBetfair
                        posoper = mercatoBT.BTRunner(i).idB0SuMarketCat + 1
                    Case modStrategie.STRTG_tipoSelezione.PosQuoteP
                        posoper = mercatoBT.BTRunner(i).PosSelezioneQP
                    Case modStrategie.STRTG_tipoSelezione.PosQuoteB
                        posoper = mercatoBT.BTRunner(i).PosSelezioneQB
                    Case modStrategie.STRTG_tipoSelezione.PosVolume
                        If Not mercatoBT.ordinamentoVolumiDisp Then mercatoBT.CalcolaPosizioniVolumi()
                        posoper = mercatoBT.BTRunner(i).PosSelezione_V
                    Case modStrategie.STRTG_tipoSelezione.PosUQS
                        If Not mercatoBT.ordinamentoUQSDisp Then mercatoBT.CalcolaPosizioniUQS()
                        posoper = mercatoBT.BTRunner(i).PosSelezione_UQS
                    Case modStrategie.STRTG_tipoSelezione.PLSeVince
                        If Not mercatoBT.ordinamentoPLDisp Then mercatoBT.CalcolaPosizioniPL()
                        posoper = mercatoBT.BTRunner(i).PosSelezione_PL
                End Select

                ' Reversal counts from the other end among active runners. For example, with 5
                ' active runners, position 2 becomes 5 - 2 + 1 = 4.
                If par.inverti Then posoper = mercatoBT.btMarketbook.numberOfActiveRunners - posoper + 1
                ' `sintesi` is overwritten, not appended, and the function returns on the first
                ' selected runner. An operator not listed makes the condition False.
                If Not par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                    sintesi = My.Resources.RisorseBT.CONDIZIONE_PosSelOrd & ": " & posoper.ToString & modStrategie.GetEnumDescription(par.operatore) & " " & par.ValoreRif.ToString

                    Select Case par.operatore
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Minore : Return (posoper < par.ValoreRif)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale : Return (posoper <= par.ValoreRif)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale : Return (posoper = par.ValoreRif)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale : Return (posoper >= par.ValoreRif)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore : Return (posoper > par.ValoreRif)
                        Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso : Return (posoper <> par.ValoreRif)
                        Case Else
                            Return False
                    End Select
                End If
                ' `ris` defaults to False, so an unlisted operator counts as no match. The loop
                ' continues to the remaining runners.
                Dim ris As Boolean
                Select Case par.operatore
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Minore : ris = (posoper < par.ValoreRif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale : ris = (posoper <= par.ValoreRif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale : ris = (posoper = par.ValoreRif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale : ris = (posoper >= par.ValoreRif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore : ris = (posoper > par.ValoreRif)
                    Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso : ris = (posoper <> par.ValoreRif)
                End Select
                If ris Then
                    If par.ParametriSel.NomeVMIDsel.Trim.Length > 0 Then
                        m_strategiaMercato?.AddIDSelToDic(par.ParametriSel.NomeVMIDsel, i)
                    End If
                    ' Each matching runner adds its own line ending in CRLF, so `sintesi` lists
                    ' all matches.
                    sintesi &= My.Resources.RisorseBT.CONDIZIONE_PosSelOrd & ", " & mercatoBT.BTRunner(i).selectionNameWH & ": " & posoper.ToString & modStrategie.GetEnumDescription(par.operatore) & " " & par.ValoreRif.ToString & vbCrLf
                    ' Setting the function result instead of returning keeps the loop going. If no
                    ' runner matches, the result stays at its default False.
                    Condizione_PosSelOrd = True

                End If

            End If
        Next


        If par.ParametriSel.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then RaiseEvent VariatoIDSEL_STRAT(Me)


    End Function
    ''' <summary>
    ''' Checks whether a bet is in progress, either anywhere on the market or on selected runners,
    ''' by looking in `ListaIBTRScommesseInCorso`.
    ''' </summary>
    Private Function Condizione_ScommessaInCorso(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Try
            Dim par As modStrategie.clPC_RiferimentoValore = co.ParametriCond
            Dim ris As Boolean
            Dim mercatoBT As clsBTMercato = Nothing

            If co.AltroMercato Then
                mercatoBT = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercatoBT Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercatoBT = m_mercato
            End If

            ' The whole-market check returns before any selection lookup. It does not touch the
            ' dictionary or raise the event, and it is True when the list has any entry.
            If par.tuttoilmercato Then
                ris = mercatoBT.ListaIBTRScommesseInCorso.Count > 0
                sintesi = My.Resources.RisorseBT.CONDIZIONE_ScommessaInPiazzamento & ": "
                If ris Then sintesi &= My.Resources.RisorseBT.SI Else sintesi &= My.Resources.RisorseBT.NO
                Return ris
            End If

            Dim selids As New List(Of Integer)
            If Not par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                If Not GetSelIDSbyPAR(selids, mercatoBT, par) Then
                    If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    End If
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                    sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                    stopparegola = True
                    Return False
                End If
            End If
            If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                m_strategiaMercato.ResetDicIDSel(par.NomeVMIdSel)
            End If
            For i As Integer = 1 To mercatoBT.numero_runners
                'verifica delle condizioni impostate per ogni runner del mercato: le condizioni sono verificata per ogni runner
                If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Or selids.Contains(i) Then
                    ' The list is tested with the runner's 1-based index `i`.
                    ris = mercatoBT.ListaIBTRScommesseInCorso.Contains(i)
                    ' Outside `Qualsiasi_VM` mode, only the first selected runner in index order
                    ' decides the result and the summary.
                    If Not par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                        sintesi = My.Resources.RisorseBT.CONDIZIONE_ScommessaInPiazzamento & ": "
                        If ris Then
                            sintesi &= My.Resources.RisorseBT.SI
                        Else
                            sintesi &= My.Resources.RisorseBT.NO
                        End If
                        sintesi &= " (" & mercatoBT.BTRunner(i).selectionNameWH & ")"
                        Return ris
                    Else
                        ' In `Qualsiasi_VM` mode `sintesi` is replaced at each match, so it ends
                        ' naming the last matching runner. The function result is True when any
                        ' runner has a bet in progress.
                        If ris Then
                            If par.NomeVMIdSel.Trim.Length > 0 Then
                                m_strategiaMercato.AddIDSelToDic(par.NomeVMIdSel, i)
                            End If
                            sintesi = My.Resources.RisorseBT.CONDIZIONE_ScommessaInPiazzamento & ": " & My.Resources.RisorseBT.SI & " (" & mercatoBT.BTRunner(i).selectionNameWH & ")"
                            Condizione_ScommessaInCorso = True
                        End If
                    End If
                End If
            Next

            If par.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then RaiseEvent VariatoIDSEL_STRAT(Me)

        Catch ex As Exception
            Dim m As MethodBase = MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                          m.ReflectedType.FullName,
                          m.Name,
                          String.Join(",", (From x In m.GetParameters() Select String.Format("{0} {1}", x.ParameterType, x.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function
#End Region
    ''' <summary>
    ''' Rescales `valore` according to `par.RiferimentoInt` and returns it. It also sets
    ''' `addendumsintesi` to a text showing the division used.
    ''' </summary>
    Private Function Cond_CashoutDisponibileModValore(ByRef par As modStrategie.clPC_RiferimentoValore,
                                                      ByVal valore As Decimal,
                                                      ByRef mercatoBT As clsBTMercato,
                                                      ByRef addendumsintesi As String,
                                              Optional ByVal valorediriferimento As Decimal = -1) As Decimal

        Try

            ' Percentage of the account balance, e.g. `valore` 50 with `GLOB_AccountSaldo` 200
            ' gives 50 / 200 * 100 = 25. A balance of zero or less yields 0 and avoids dividing by
            ' zero.
            If par.RiferimentoInt = 1 Then
                Dim oval As Decimal = valore
                If GLOB_AccountSaldo > 0 Then
                    valore = ((valore / GLOB_AccountSaldo) * 100)
                Else
                    valore = 0
                End If
                addendumsintesi = " (" & My.Resources.RisorseBT.Condizione_Cashout_riferimento_perc_cassa & ": " & FormatNumber(oval, 2) & "/" & FormatNumber(GLOB_AccountSaldo, 2) & "=" & FormatNumber(valore, 2) & " %)"
            ElseIf par.RiferimentoInt = 2 Then
                Dim oval As Decimal = valore
                ' `MKT_MinPL` is only used when negative. Negating both sides makes the ratio
                ' positive, e.g. `valore` 20 with `MKT_MinPL` -80 gives -20 / -80 * 100 = 25.
                ' Otherwise the result is 0.
                If mercatoBT.MKT_MinPL < 0 Then
                    valore = (((-valore) / (mercatoBT.MKT_MinPL)) * 100)
                Else
                    valore = 0
                End If
                addendumsintesi = " (" & My.Resources.RisorseBT.Condizione_Cashout_riferimento_perc_esposizione & ": " & FormatNumber(oval, 2) & "/" & FormatNumber(-mercatoBT.MKT_MinPL, 2) & "=" & FormatNumber(valore, 2) & " %)"
            ElseIf par.RiferimentoInt = 0 Then
                addendumsintesi = ""
            End If

            Return (valore)
        Catch ex As Exception
            Dim m As MethodBase = MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                          m.ReflectedType.FullName,
                          m.Name,
                          String.Join(",", (From x In m.GetParameters() Select String.Format("{0} {1}", x.ParameterType, x.Name)).ToArray()))
        End Try

    End Function

End Class
