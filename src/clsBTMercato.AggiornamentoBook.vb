' Refreshes this market's book from the Betfair betting API and runs strategy automation on it.
' M_AggiornaDATIbookAsync throttles by a per-second request count, posts a JSON-RPC listMarketBook
' call, flags a relogin on a session error, and stores the first returned book in btMarketbook.
' AggiornaMarkeBook polls unless modoESA and PrimaNGStreaming are both true, in which case it
' reuses the held book. Either way it then processes the book with M_ElaboraMarketBook and runs
' each active strategy executor. AggBook only fetches and processes. StatoRilogin,
' PrimaNGStreaming and btMarketbook are shared between these calls.
Option Explicit On
Imports System.Reflection
Imports SyriRen.clsEsecutoreStrat

Partial Public Class clsBTMercato


#Region "PROPRIETA"

    ''' <summary>
    ''' esegue aggiorna book
    ''' </summary>
    Public Async Function AggiornaMarkeBook() As Task
        ' Any exception from fetching, processing or strategies is caught below and logged, not
        ' rethrown.
        Try
            'verifica se ho i dati sul server o se richiederli in automatico
            If StatoRilogin > 0 Then Exit Function

            'aggiorno il book del mercato

            If modOpzioni.BTOptions.Betfair.modoESA = False Or PrimaNGStreaming = False Then



                ' The modoESA flag is passed on, so the book is re-indexed with
                ' M_AggiornaRif_MKTC_MKTB only in that mode.
                Dim resultOk As Boolean = Await Me.M_AggiornaDATIbookAsync(modOpzioni.BTOptions.Betfair.modoESA)

                If resultOk = True Then
                    If btMarketbook IsNot Nothing Then

                        ' Recounted on each successful fetch so the count matches the freshly
                        ' stored book.
                        numero_runners_AWLP = ContaRunnersAWLP()

                        If modOpzioni.BTOptions.Betfair.modoESA = True Then
                            PrimaNGStreaming = True
                        End If

                        ' The book is processed before any strategy runs, so strategies see the
                        ' updated state.
                        M_ElaboraMarketBook()

                        ' Executors with no strategy, or with StatoStrategia false, are skipped.
                        For Each evStrat As clsEsecutoreStrat In EsecutoriStrategia
                            If evStrat.Strategia(False) IsNot Nothing Then
                                If evStrat.StatoStrategia Then evStrat.STRTG_EseguiAutomazione()
                            End If
                        Next

                        ' Once set with modoESA on, the next call takes the Else branch and works
                        ' on the held book instead of polling.
                        PrimaNGStreaming = True
                    End If
                End If

                ' An empty session token starts a relogin. Later calls then exit at the top until
                ' StatoRilogin is back to 0.
                If ModApiBetfair.sessToken.Length = 0 AndAlso StatoRilogin = 0 Then
                    StatoRilogin = 1
                End If

            Else

                'EXP 02/01/2023 modalita AWLP
                '??? se sono in una modalità e ho dati sul market book
                If btMarketbook IsNot Nothing And PrimaNGStreaming = True Then
                    '??? cerco di elaborarli
                    M_ElaboraMarketBook()

                    ' Same strategy loop as the polling path, run against the book already held.
                    For Each evStrat As clsEsecutoreStrat In EsecutoriStrategia
                        If evStrat.Strategia(False) IsNot Nothing Then
                            If evStrat.StatoStrategia Then evStrat.STRTG_EseguiAutomazione()
                        End If
                    Next
                Else

                    ' Clearing the flag sends the next call back to the polling branch, so a fresh
                    ' book is fetched.
                    PrimaNGStreaming = False

                End If

            End If



        Catch ex As Exception

            ' The log line carries the declaring type, method name and parameter list, tagged with
            ' the market id.
            With MethodBase.GetCurrentMethod()
                Dim timeOutMessage As String = String.Format("{0}.{1}({2})",
                                                             .ReflectedType.FullName,
                                                             .Name,
                                                             String.Join(",", .GetParameters().
                                                             Select(Function(o) String.Format("{0} {1}",
                                                                                              o.ParameterType, o.Name)).ToArray()))
                modMain.ScriviLogFile("Error", timeOutMessage & " " & ex.Message, (idMercato))

            End With


        End Try
    End Function

    ''' <summary>
    ''' esegue aggiorna book
    ''' </summary>
    Public Async Sub AggBook()
        Try
            ' Unlike AggiornaMarkeBook, this runs no strategies and touches neither
            ' PrimaNGStreaming nor StatoRilogin. Being Async Sub, callers cannot await it.
            If Await Me.M_AggiornaDATIbookAsync(modOpzioni.BTOptions.Betfair.modoESA) Then
                If btMarketbook IsNot Nothing Then
                    M_ElaboraMarketBook()
                End If
            End If
        Catch ex As Exception

            With MethodBase.GetCurrentMethod()
                Dim timeOutMessage As String = String.Format("{0}.{1}({2})",
                                                             .ReflectedType.FullName,
                                                             .Name,
                                                             String.Join(",", .GetParameters().
                                                             Select(Function(o) String.Format("{0} {1}",
                                                                                              o.ParameterType, o.Name)).ToArray()))
                modMain.ScriviLogFile("Error", timeOutMessage & " " & ex.Message, (idMercato))

            End With


        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a new book was stored in btMarketbook. Every failure path returns
    ''' False and leaves the previous book in place.
    ''' </summary>
    Public Async Function M_AggiornaDATIbookAsync(reindicizzaMKTC_MKTB As Boolean) As Task(Of Boolean)

        Try

            ' Throttle: with a limit of 5, a count of 6 skips the request, while a count of
            ' exactly 5 still goes through.
            If RichiesteAlSecondo > modOpzioni.BTOptions.Betfair.MaxRichiesteSecNG Then
                ' The skip counter is updated under the lock because calls for the book can
                ' overlap.
                SyncLock thisLock
                    RichiesteSkipped += 1
                End SyncLock
                Return False
            End If

            ' Requests this single market with all offers, traded volume and SP available.
            ' Virtualised prices follow QUOTEVIRTUALIBOOK, and amounts are in ACCOUNTCURRENCY.
            Dim returnValue As String = Await PostHttpClientRequest("{""jsonrpc"": ""2.0""," &
                   """method"" : ""SportsAPING/v1.0/listMarketBook""," &
                   "  ""params"": {""marketIds"": [ """ & idMercato & """ ]," &
                   " ""priceProjection"": {""priceData"": [""EX_ALL_OFFERS"", ""EX_TRADED"", ""SP_AVAILABLE"" ], " &
                   """virtualise"": """ & IIf(BTOptions.Betfair.QUOTEVIRTUALIBOOK = True, "true", "false").ToString() & """ }," &
                   """orderProjection"":""ALL""," &
                   " ""MatchProjection"":""NO_ROLLUP""," &
                   "  ""currencyCode"": """ & ACCOUNTCURRENCY & """ }," &
                   """id"": 1" &
                   " }")

            ' A null or empty response counts as a failed fetch.
            If returnValue IsNot Nothing AndAlso returnValue.Length > 0 Then
                ' Errors are detected by substring, so any body containing APINGException is
                ' parsed as an error object.
                If returnValue.Contains("APINGException") Then
                    'messaggio exception
                    Dim deSerialized As BFAPIError = Newtonsoft.Json.JsonConvert.DeserializeObject(Of BFAPIError)(returnValue)
                    Dim APINGException As String = deSerialized.ErroreBF.data.APINGException.errorCode
                    Select Case APINGException

                        ' On an expired session, the message goes to the market log and, if
                        ' logging is on, to the file. A relogin is then requested unless one is
                        ' already running.
                        Case "INVALID_SESSION_INFORMATION"
                            AddLogMercato("",
                           My.Resources.RisorseBT.API_ERR_INVALID_SESSION_INFORMATION,
                           temaSelezionato.testoLVrosso, False, "", "")
                            If BTOptions.Log.LogAttivo = True Then
                                modMain.ScriviLogFile("Error",
                                                 "BTRef: 18 " & My.Resources.RisorseBT.API_ERR_INVALID_SESSION_INFORMATION,
                                                  (idMercato))
                            End If
                            If StatoRilogin = 0 Then
                                StatoRilogin = 1
                            End If

                            Return False

                        ' Other API error codes are neither logged nor retried; the fetch simply
                        ' fails.
                        Case Else
                            Return False

                    End Select

                Else

                    ' in JSON = text
                    Dim deSerialized As ListMarketBookRoot = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ListMarketBookRoot)(returnValue)
                    ' unSerialized ricarica nel mercato

                    If deSerialized.result Is Nothing Then

                        Return False

                    Else

                        ' Only the first result is used, since the request names just one market.
                        If deSerialized.result.Count = 0 Then
                            Return False
                        Else
                            btMarketbook = deSerialized.result.Item(0)
                            ' Re-indexing runs after the new book is assigned, so it works on the
                            ' fresh data.
                            If reindicizzaMKTC_MKTB = True Then
                                M_AggiornaRif_MKTC_MKTB()
                            End If

                            Return True

                        End If

                    End If


                End If

            Else
                Return False
            End If
        Catch ex As Exception

            With MethodBase.GetCurrentMethod()
                Dim timeOutMessage As String = String.Format("{0}.{1}({2})",
                                                             .ReflectedType.FullName,
                                                             .Name,
                                                             String.Join(",", .GetParameters().
                                                             Select(Function(o) String.Format("{0} {1}",
                                                                                              o.ParameterType, o.Name)).ToArray()))
                modMain.ScriviLogFile("Error", timeOutMessage & " " & ex.Message, (idMercato))

            End With


            ' Callers see False rather than an exception when the request or parsing fails.
            Return False

            End Try
    End Function

#End Region

End Class
