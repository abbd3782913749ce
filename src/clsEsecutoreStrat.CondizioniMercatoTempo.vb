' Evaluates five rule conditions for a strategy executor: market status, whether another strategy
' is applied, time since the last matched bet, time since the market stopped being suspended, and
' book percentage. Each method takes the same arguments and picks either the executor's own market
' (m_mercato) or another market looked up by EXEC_AltroMercatoId. Each returns True when its
' condition holds. Each writes a readable summary into sintesi and may set stopparegola to halt
' the rule. Any exception sets stopparegola, puts the exception message in sintesi and returns
' False. The bet-time condition can also record matching selection numbers into m_strategiaMercato
' and raise VariatoIDSEL_STRAT.
Imports System.Diagnostics.Eventing.Reader
Imports SyriRen.modStrategie
Imports Betfair.ESAClient.Cache
Imports ScottPlot.Colormaps
Imports System.Reflection

Partial Public Class clsEsecutoreStrat

    ''' <summary>
    ''' True when the chosen market's book status equals the configured state. For the suspended
    ''' state, the suspension reason must also match unless any reason is accepted.
    ''' </summary>
    Private Function Condizione_StatoMercato(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Try
            Dim prms As clPC_StatoMercato = co.ParametriCond
            Dim obj As clsBTMercato = Nothing
            ' When the condition targets another market and it cannot be found, the rule is halted
            ' only if inibisciregola is set; otherwise the failure is just logged and the
            ' condition is False.
            If co.AltroMercato Then
                obj = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If obj Is Nothing Then
                    sintesi = My.Resources.RisorseBT.Mercato_Non_Disponibile
                    If prms.inibisciregola Then
                        addLogStrategia((My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO_INIBISCI).Replace("%1", co.nome), nomeregola)
                        stopparegola = True
                    Else
                        addLogStrategia((My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO).Replace("%1", co.nome), nomeregola)
                    End If
                    Return False
                End If
            Else
                obj = m_mercato
            End If
            sintesi = My.Resources.RisorseBT.CONDIZIONE_StatoMercato & ": "
            ' Without a market book there is no status to test, so the condition is False and the
            ' summary says the book is unavailable.
            If obj.btMarketbook Is Nothing Then
                sintesi = sintesi & My.Resources.RisorseBT.Book_non_disponibile
                Return False
            End If
            ' Only open, closed and suspended add a status word to the summary; any other status
            ' leaves it ending with ": " and then fails every case below.
            Select Case obj.btMarketbook.status
                Case MarketStatus.OPEN
                    sintesi = sintesi & My.Resources.RisorseBT.STATO_MERCATO_APERTO
                Case MarketStatus.CLOSED
                    sintesi = sintesi & My.Resources.RisorseBT.STATO_MERCATO_CHIUSO
                Case MarketStatus.SUSPENDED
                    sintesi = sintesi & My.Resources.RisorseBT.STATO_MERCATO_SOSPESO
            End Select
            Select Case prms.statomercato
                Case STRTG_statomercato.Aperto
                    Return obj.btMarketbook.status = MarketStatus.OPEN
                Case STRTG_statomercato.Chiuso
                    Return obj.btMarketbook.status = MarketStatus.CLOSED
                Case STRTG_statomercato.Sospeso
                    ' Example: motivososp = goal and a suspended book with suspendReason "Goal"
                    ' gives True, while suspendReason "Penalty" gives False; with qualsiasi any
                    ' suspended book gives True.
                    Return obj.btMarketbook.status = MarketStatus.SUSPENDED And (prms.motivososp = STRTG_MotivoSospensione.qualsiasi Or (prms.motivososp = STRTG_MotivoSospensione.goal And obj.btMarketbook.suspendReason = "Goal") Or (prms.motivososp = STRTG_MotivoSospensione.penalty And obj.btMarketbook.suspendReason = "Penalty"))
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any exception halts the rule and shows the exception text as the summary.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when some strategy executor on the chosen market runs a strategy whose name starts with
    ''' inizionome, and, if inesecuzione is set, that executor is also currently running.
    ''' </summary>
    Private Function Condizione_StrategiaApplicata(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Try
            Dim prms As clPC_StrategiaApplicata = co.ParametriCond
            Dim obj As clsBTMercato = Nothing
            If co.AltroMercato Then
                obj = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If obj Is Nothing Then
                    sintesi = My.Resources.RisorseBT.Mercato_Non_Disponibile
                    ' Here a missing other market is logged but never halts the rule.
                    addLogStrategia((My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO).Replace("%1", co.nome), nomeregola)
                    Return False
                End If
            Else
                obj = m_mercato
            End If
            sintesi = My.Resources.RisorseBT.CONDIZIONE_StrategiaApplicata & ": " & prms.inizionome
            ' Executors are scanned in collection order and the first one whose strategy name
            ' matches decides the result, so later matching executors are never looked at.
            For Each esec As clsEsecutoreStrat In obj.EsecutoriStrategia
                If esec.Strategia(False) IsNot Nothing Then
                    Dim inizio As String = esec.Strategia(False).nome
                    ' String.StartsWith is case-sensitive here, and an empty inizionome matches
                    ' every named strategy.
                    If inizio.StartsWith(prms.inizionome) Then
                        ' With inesecuzione the result is the running state of that first match,
                        ' so a stopped first match gives False even if a later match is running.
                        If prms.inesecuzione Then
                            If esec.StatoStrategia Then
                                sintesi = sintesi & " " & My.Resources.RisorseBT.SI
                            Else
                                sintesi = sintesi & " " & My.Resources.RisorseBT.NO
                            End If
                            Return esec.StatoStrategia
                        Else
                            sintesi = sintesi & " " & My.Resources.RisorseBT.SI
                            Return True
                        End If
                    End If
                End If
            Next
            ' Reached when no executor's strategy name starts with the prefix.
            sintesi = sintesi & " " & My.Resources.RisorseBT.NO
            Return False
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares the time since my last matched bet with deltat, either for the whole market, for
    ''' configured selections, or for every selection, recording those that pass.
    ''' </summary>
    Private Function Condizione_TempoDaScomm(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Try
            Dim prms As clPC_DeltaTScommesse = co.ParametriCond
            Dim obj As clsBTMercato = Nothing
            If co.AltroMercato Then
                obj = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If obj Is Nothing Then
                    addLogStrategia((My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO).Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                obj = m_mercato
            End If

            Dim VM_SelIDs As New List(Of Integer)
            ' Selection numbers are resolved only for a specific selection mode; whole-market and
            ' any-selection modes skip this and leave the list empty.
            If prms.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM And prms.tuttoilmercato = False Then
                If Not GetSelIDSbyPAR(VM_SelIDs, obj, prms) Then
                    ' A manual selection that cannot be resolved is reported with its 1-based
                    ' number (SelezioneManuale 2 shows "Sel. 3") and does not halt the rule; other
                    ' resolution failures halt it.
                    If prms.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (prms.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                    Else
                        addLogStrategia((My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ).Replace("%1", co.nome), nomeregola)
                        sintesi = (My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ).Replace("%1", co.nome)
                        stopparegola = True
                    End If
                    Return False
                End If
            End If

            ' Whole-market mode reads timestamps from BTRunner(0), the entry the per-selection
            ' loop below never visits.
            If prms.tuttoilmercato Then
                Dim tempo As TimeSpan
                If prms.SoloCompletAbb Then
                    tempo = Now - obj.BTRunner(0).DateTimeLastTotAbb
                Else
                    Dim UltimoIst As DateTime
                    ' Without SoloCompletAbb the later of the two timestamps counts. Example:
                    ' total 10:00:00, partial 10:00:30, Now 10:01:00 gives UltimoIst 10:00:30 and
                    ' tempo 00:00:30, so Minore with deltat 00:01:00 returns True.
                    If obj.BTRunner(0).DateTimeLastTotAbb > obj.BTRunner(0).DateTimeLastParzAbb Then
                        UltimoIst = obj.BTRunner(0).DateTimeLastTotAbb
                    Else
                        UltimoIst = obj.BTRunner(0).DateTimeLastParzAbb
                    End If
                    tempo = Now - UltimoIst
                End If
                ' The summary shows only the Hours, Minutes and Seconds components, while the
                ' comparison uses the whole TimeSpan including days.
                sintesi = My.Resources.RisorseBT.CONDIZIONE_TempoDaUltimoAbbinamento & ": " & String.Format("{0:D2}:{1:D2}:{2:D2}", tempo.Hours, tempo.Minutes, tempo.Seconds) & " " & modStrategie.GetEnumDescription(prms.operatore) & " " & prms.deltat.ToString
                Select Case prms.operatore
                    Case STRTG_tipoOperatoreConfronto.Minore
                        Return tempo < prms.deltat
                    Case STRTG_tipoOperatoreConfronto.MinoreUguale
                        Return tempo <= prms.deltat
                    Case STRTG_tipoOperatoreConfronto.Uguale
                        Return tempo = prms.deltat
                    Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                        Return tempo >= prms.deltat
                    Case STRTG_tipoOperatoreConfronto.Maggiore
                        Return tempo > prms.deltat
                    Case STRTG_tipoOperatoreConfronto.Diverso
                        Return tempo <> prms.deltat
                    Case Else
                        Return False
                End Select
            Else
                sintesi = My.Resources.RisorseBT.CONDIZIONE_TempoDaUltimoAbbinamento & ": "
                Dim result As Boolean = False
                Dim trovato As Boolean = False
                Dim tempo As TimeSpan
                ' Selections are numbered from 1 to numero_runners, the same numbers
                ' GetSelIDSbyPAR put in VM_SelIDs.
                For i As Integer = 1 To obj.numero_runners
                    If (prms.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM) Or (VM_SelIDs.Contains(i)) Or (prms.tuttoilmercato) Then
                        If prms.SoloCompletAbb Then
                            ' A selection with none of my matched bets makes the whole condition
                            ' False at once; in any-selection mode this ends the scan early, so no
                            ' IDs after it are recorded and the event below is not raised.
                            If obj.BTRunner(i).NroScAbbinateTotalmente = 0 Then
                                sintesi = My.Resources.RisorseBT.CONDIZIONE_TempoDaUltimoAbbinamento & ": " & My.Resources.RisorseBT.Nessuna_mia_scommessa
                                Return False  'la condizione viene semprte false se non ho nessuna scommessa in quella selezione
                            End If
                        Else
                            If obj.BTRunner(i).NroScAbbinateTotalmente + obj.BTRunner(i).NroScAbbinateParzialmente = 0 Then
                                sintesi = My.Resources.RisorseBT.CONDIZIONE_TempoDaUltimoAbbinamento & ": " & My.Resources.RisorseBT.Nessuna_mia_scommessa
                                Return False  'la condizione viene semprte false se non ho nessuna scommessa in quella selezione
                            End If
                        End If
                        If prms.SoloCompletAbb Then
                            tempo = Now - obj.BTRunner(i).DateTimeLastTotAbb
                        Else
                            Dim UltimoIst As DateTime
                            If obj.BTRunner(i).DateTimeLastTotAbb > obj.BTRunner(i).DateTimeLastParzAbb Then
                                UltimoIst = obj.BTRunner(i).DateTimeLastTotAbb
                            Else
                                UltimoIst = obj.BTRunner(i).DateTimeLastParzAbb
                            End If
                            tempo = Now - UltimoIst
                        End If
                        ' Same comparison as in whole-market mode, but stored in result so
                        ' any-selection mode can keep scanning.
                        Select Case prms.operatore
                            Case STRTG_tipoOperatoreConfronto.Minore
                                result = tempo < prms.deltat
                            Case STRTG_tipoOperatoreConfronto.MinoreUguale
                                result = tempo <= prms.deltat
                            Case STRTG_tipoOperatoreConfronto.Uguale
                                result = tempo = prms.deltat
                            Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                                result = tempo >= prms.deltat
                            Case STRTG_tipoOperatoreConfronto.Maggiore
                                result = tempo > prms.deltat
                            Case STRTG_tipoOperatoreConfronto.Diverso
                                result = tempo <> prms.deltat
                        End Select
                        ' In a specific selection mode the first listed selection reached in
                        ' ascending order decides the result and the summary, and the remaining
                        ' ones are not checked.
                        If (prms.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM) Then
                            sintesi = sintesi & String.Format("{0:D2}:{1:D2}:{2:D2}", tempo.Hours, tempo.Minutes, tempo.Seconds) & " " & modStrategie.GetEnumDescription(prms.operatore) & " " & prms.deltat.ToString
                            Return result
                        Else
                            If result Then
                                sintesi = sintesi & String.Format("{0:D2}:{1:D2}:{2:D2}", tempo.Hours, tempo.Minutes, tempo.Seconds) & " " & modStrategie.GetEnumDescription(prms.operatore) & " " & prms.deltat.ToString & vbCrLf
                                ' Each selection that passes is added under the configured name
                                ' when one is set, so later rules can reuse the set of selections
                                ' found.
                                If prms.NomeVMIdSel.Trim.Length > 0 Then
                                    m_strategiaMercato.AddIDSelToDic(prms.NomeVMIdSel, i)
                                End If
                                trovato = True
                            End If
                        End If
                    End If
                Next
                ' Raised after a complete any-selection scan, whether or not any selection passed.
                If prms.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    RaiseEvent VariatoIDSEL_STRAT(Me)
                End If
                ' In any-selection mode this is True when at least one selection passed.
                Return trovato
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares how long the chosen market has been open again since its last suspension with
    ''' deltat; a missing other market halts the rule only when inibiscireg is set.
    ''' </summary>
    Private Function Condizione_TempoNonSospeso(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Try
            Dim prms As clPC_DeltaT = co.ParametriCond
            Dim obj As clsBTMercato = Nothing
            If co.AltroMercato Then
                obj = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If obj Is Nothing Then
                    If prms.inibiscireg Then
                        addLogStrategia((My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO_INIBISCI).Replace("%1", co.nome), nomeregola)
                        stopparegola = True
                    Else
                        addLogStrategia((My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO).Replace("%1", co.nome), nomeregola)
                    End If
                    Return False
                End If
            Else
                obj = m_mercato
            End If
            Dim tempo As TimeSpan
            If obj.btMarketbook Is Nothing Then
                sintesi = My.Resources.RisorseBT.CONDIZIONE_TempoNonSospesoMKT & ": " & My.Resources.RisorseBT.Book_non_disponibile
                Return False
            End If
            ' While suspended the elapsed time counts as zero, so for example Maggiore with deltat
            ' 00:00:30 is False until the market reopens and 30 seconds pass after
            ' MKT_dataNuovamenteAperto.
            If obj.btMarketbook.status = MarketStatus.SUSPENDED Then
                tempo = TimeSpan.FromSeconds(0)
            Else
                tempo = Now - obj.MKT_dataNuovamenteAperto
            End If
            ' As in the bet-time condition, the text omits the days of tempo but the comparison
            ' does not.
            sintesi = My.Resources.RisorseBT.CONDIZIONE_TempoNonSospesoMKT & ": " & String.Format("{0:D2}:{1:D2}:{2:D2}", tempo.Hours, tempo.Minutes, tempo.Seconds) & " " & modStrategie.GetEnumDescription(prms.operatore) & " " & prms.deltat.ToString
            Select Case prms.operatore
                Case STRTG_tipoOperatoreConfronto.Minore
                    Return tempo < prms.deltat
                Case STRTG_tipoOperatoreConfronto.MinoreUguale
                    Return tempo <= prms.deltat
                Case STRTG_tipoOperatoreConfronto.Uguale
                    Return tempo = prms.deltat
                Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                    Return tempo >= prms.deltat
                Case STRTG_tipoOperatoreConfronto.Maggiore
                    Return tempo > prms.deltat
                Case STRTG_tipoOperatoreConfronto.Diverso
                    Return tempo <> prms.deltat
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares the back or lay book percentage of the chosen market, scaled to percent, with
    ''' RiferimentoDec; a missing other market always halts the rule.
    ''' </summary>
    Private Function Condizione_PercentBook(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean
        Try
            Dim prms As clPC_RiferimentoValore = co.ParametriCond
            Dim obj As clsBTMercato = Nothing
            If co.AltroMercato Then
                obj = modMain.getBTMercatobyID(co.EXEC_AltroMercatoId)
                If obj Is Nothing Then
                    addLogStrategia((My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO).Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                obj = m_mercato
            End If
            Dim perc As Decimal
            If prms.lato = STRTG_tipoLato.Punta Then
                ' The market value is a fraction, so 1.025 becomes 102.5 and is shown as "102.5"
                ' with one decimal.
                perc = obj.MKT_PercentualePunta * 100
                ' A stored value of -1 becomes -100, which is treated as not computable and shown
                ' as "n.c.".
                If perc = -100 Then
                    sintesi = My.Resources.RisorseBT.Percentuale_book_punta & ": n.c."
                Else
                    sintesi = My.Resources.RisorseBT.Percentuale_book_punta & ": " & FormatNumber(perc, 1) & " "
                End If
            Else
                perc = obj.MKT_PercentualeBanca * 100
                If perc = -100 Then
                    sintesi = My.Resources.RisorseBT.Percentuale_book_banca & ": n.c."
                Else
                    sintesi = My.Resources.RisorseBT.Percentuale_book_banca & ": " & FormatNumber(perc, 1) & " "
                End If
            End If
            ' A non-computable percentage makes the condition False without reading the operator.
            If perc = -100 Then
                Return False
            Else
                sintesi = sintesi & modStrategie.GetEnumDescription(prms.operatore) & " " & prms.RiferimentoDec.ToString
            End If
            ' RiferimentoDec is compared in percent units, so a reference of 100 with Maggiore
            ' holds for 102.5 but not for 99.8.
            Select Case prms.operatore
                Case STRTG_tipoOperatoreConfronto.Minore
                    Return perc < prms.RiferimentoDec
                Case STRTG_tipoOperatoreConfronto.MinoreUguale
                    Return perc <= prms.RiferimentoDec
                Case STRTG_tipoOperatoreConfronto.Uguale
                    Return perc = prms.RiferimentoDec
                Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                    Return perc >= prms.RiferimentoDec
                Case STRTG_tipoOperatoreConfronto.Maggiore
                    Return perc > prms.RiferimentoDec
                Case STRTG_tipoOperatoreConfronto.Diverso
                    Return perc <> prms.RiferimentoDec
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Exceptions are handled the same way in every condition here: the rule is halted and
            ' sintesi carries the exception message.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

End Class
