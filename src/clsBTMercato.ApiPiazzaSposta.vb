' Sends order placement and price-replacement requests for the current market (idMercato) as
' hand-built JSON-RPC strings through PostHttpClientRequest, and parses the replies with Json.NET.
' Placement reports back as a plain string: the bet id on success, or a message prefixed with "#"
' on any error. A simulated replace edits the orders held in BTRunner(...).OrdiniSIMULAZIONE and
' builds a replace report shaped like the real one, so callers can treat both paths alike. Every
' path reads shared market state from btMarketbook and the options in modOpzioni.
Option Explicit On
Option Strict Off

Imports ESAClient
Imports ESASwagger
Imports ESASwagger.Api
Imports ESASwagger.Client
Imports ESASwagger.Model
Imports Newtonsoft.Json

Imports System.Reflection

Partial Public Class clsBTMercato

    ''' <summary>
    ''' Builds a single instruction whose JSON shape depends on tipoOrdine, posts it, and returns
    ''' either the bet id or "#" plus a message, so callers tell success from failure by the leading
    ''' "#".
    ''' </summary>
    Private Async Function API_PiazzaScommessaAsync(parametri As ParametriPiazzaOrdine) As Task(Of String)
        Try
            Dim paramStrategy As String = "" 'padding x json stategies
            ' Each optional fragment starts with a comma so it can be spliced in right after the
            ' instructions array; for example "abc" adds ,"customerStrategyRef":"abc".
            If parametri.customerStrategyRef.Length > 0 Then paramStrategy = ",""customerStrategyRef"":""" & parametri.customerStrategyRef & """"


            Dim paramVersion As String = ""
            ' When the option is on, the request carries the market book version last read, tying
            ' the order to that state of the market.
            If modOpzioni.BTOptions.Betfair.UsaMarketVersion Then
                paramVersion = ",""marketVersion"":{""version"":""" & btMarketbook.version.ToString & """}"
            End If

            Dim sRequest As String = ""
            ' Numbers are formatted in the current culture and then have commas replaced with
            ' dots, so a decimal-comma locale still gives JSON-style decimals: a liability of 12.5
            ' formats as "12,5" and is sent as "12.5".
            If parametri.tipoOrdine = OrderType.LIMIT_ON_CLOSE Then
                sRequest = "{""jsonrpc"": ""2.0"",""method"": ""SportsAPING/v1.0/placeOrders"",""params"": {""marketId"": """ & idMercato &
                    """ , ""instructions"":[{""selectionId"": """ & parametri.selectionID.ToString & """,""handicap"": """ & parametri.handicap.ToString("#0.##").Replace(",", ".") &
                    """,""side"": """ & parametri.betside.ToString & """,""orderType"": ""LIMIT_ON_CLOSE"",""limitOnCloseOrder"":{""price"":""" & parametri.quota.ToString.Replace(",", ".") &
                    """,""liability"":""" & parametri.liability.ToString("#.##").Replace(",", ".") & """},""customerOrderRef"":""" &
                    parametri.customerOrderRef & """}]" & paramVersion & paramStrategy & "},""id"": 1 }"

            ElseIf parametri.tipoOrdine = OrderType.MARKET_ON_CLOSE Then
                ' A market-on-close order sends only a liability and no price.
                sRequest = "{""jsonrpc"": ""2.0"",""method"": ""SportsAPING/v1.0/placeOrders"",""params"": {""marketId"": """ & idMercato &
                    """ , ""instructions"":[{""selectionId"": """ & parametri.selectionID.ToString & """,""handicap"": """ & parametri.handicap.ToString("#0.##").Replace(",", ".") &
                    """,""side"": """ & parametri.betside.ToString & """,""orderType"": ""MARKET_ON_CLOSE"",""marketOnCloseOrder"":{""liability"":""" & parametri.liability.ToString("#.##").Replace(",", ".") &
                    """ },""customerOrderRef"":""" & parametri.customerOrderRef & """}]" & paramVersion & paramStrategy & "},""id"": 1 }"

            ElseIf parametri.tipoOrdine = OrderType.LIMIT Then
                ' With fokistantaneo set, FILL_OR_KILL is added with minFillSize equal to the full
                ' size, so the order must match completely or not at all.
                sRequest = "{""jsonrpc"": ""2.0"",""method"": ""SportsAPING/v1.0/placeOrders"",""params"": {""marketId"": """ & idMercato &
                                    """ , ""instructions"":[{""selectionId"": """ & parametri.selectionID.ToString & """,""handicap"": """ & parametri.handicap.ToString("#0.##").Replace(",", ".") &
                                    """,""side"": """ & parametri.betside.ToString & """,""orderType"": ""LIMIT"",""customerOrderRef"":""" & parametri.customerOrderRef &
                                    """,""limitOrder"": {""size"": """ & parametri.Size.ToString("#.##").Replace(",", ".") & """,""price"": """ & parametri.quota.ToString.Replace(",", ".") &
                                    """,""persistenceType"": """ & parametri.persistenza.ToString & """" & _
                        IIf(parametri.fokistantaneo, ",""timeInForce"":""FILL_OR_KILL"",""minFillSize"":""" & parametri.Size.ToString("#.##").Replace(",", ".") & """", "") & "}}]" & paramVersion & paramStrategy & "},""id"": 1 }"
            End If

            ' An empty reply is treated like a missing result and reported as no response.
            Dim Risposta As String = Await PostHttpClientRequest(sRequest)

            If Risposta.Length > 0 Then
                Dim placeOrders As placeOrders_Root = JsonConvert.DeserializeObject(Of placeOrders_Root)(Risposta)
                If placeOrders.result Is Nothing Then Return "#" & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA

                If placeOrders.result.status = ExecutionReportStatus.FAILURE Then
                    ' The translated error of the first instruction and the translated error of
                    ' the whole report are joined on two lines after the "#".
                    Dim err1 As String = TraduzioneErroreAPI(placeOrders.result.instructionReports(0).errorCode.ToString)
                    Dim err2 As String = TraduzioneErroreAPI(placeOrders.result.errorCode.ToString)
                    Return "#" + err1 + vbNewLine + err2

                ElseIf placeOrders.result.status = ExecutionReportStatus.SUCCESS Then
                    ' After a successful placement, the shared market entry, if one exists, is
                    ' flagged as prenotato.
                    If GLOB_mymarkets IsNot Nothing Then
                        GLOB_mymarkets.prenotato = True
                    End If

                    ' A non-blank automation tag is recorded against the new bet id together with
                    ' the requested price.
                    If parametri.tagAutomazione <> Nothing AndAlso parametri.tagAutomazione.Trim.Length > 0 Then AddOrdineTaggato(placeOrders.result.instructionReports(0).betId, parametri.tagAutomazione.Trim, parametri.quota)
                    Return placeOrders.result.instructionReports(0).betId
                Else
                    ' Any other status is passed back by its enum name behind "#".
                    Return "#" & placeOrders.result.status.ToString
                End If


            Else
                Return "#" & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            ' Exceptions follow the same "#" error convention as API failures.
            Return "#" & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Simulates a replace: matching simulated orders on runners 1 to numero_runners are repriced,
    ''' given new ids and reported as cancel-plus-place pairs in the same way a real replace reports
    ''' them.
    ''' </summary>
    Private Async Function SIMUL_SpostaScommessa(listaidgiocate As List(Of String), vecchioprezzo As Decimal, nuovoPrezzo As Decimal) As Task(Of ReplaceExecutionReport)

        Try
            Dim listainstructionReports As New List(Of ReplaceInstructionreport)
            Dim prezzomig As Decimal
            Dim ordinecombaciato As Boolean = False
            For irr As Integer = 1 To numero_runners
                ' FindAll returns a separate list, so removing from and adding to
                ' OrdiniSIMULAZIONE inside this loop does not disturb the enumeration.
                For Each ordinesim In BTRunner(irr).OrdiniSIMULAZIONE.FindAll(Function(op) listaidgiocate.Contains(op.betId))
                    BTRunner(irr).OrdiniSIMULAZIONE.Remove(ordinesim)
                    ordinesim.price = nuovoPrezzo
                    Dim idoriginario As String = ordinesim.betId
                    ' The order takes a fresh id, while the cancel report below keeps the original
                    ' id so callers can map old bets to new ones.
                    ordinesim.betId = staccaID()
                    BTRunner(irr).OrdiniSIMULAZIONE.Add(ordinesim)

                    Dim itemcancel As New Cancelinstructionreport

                    itemcancel.status = InstructionReportStatus.SUCCESS
                    itemcancel.instruction = New CancelInstruction() With {.betId = idoriginario}

                    Dim itemplace As New PlaceInstructionReport
                    itemplace.betId = ordinesim.betId
                    itemplace.placedDate = Now
                    itemplace.status = InstructionReportStatus.SUCCESS
                    itemplace.instruction = New PlaceInstruction With {.selectionId = BTRunner(irr).selectionId, .handicap = BTRunner(irr).handicap, .side = ordinesim.side, .orderType = ordinesim.orderType.ToString,
                        .limitOrder = New Limitorder With {.price = ordinesim.price, .size = ordinesim.size, .persistenceType = ordinesim.persistenceType}}

                    listainstructionReports.Add(New ReplaceInstructionreport With {.cancelInstructionReport = itemcancel, .status = InstructionReportStatus.SUCCESS.ToString, .placeInstructionReport = itemplace})


                    ' Reset for each order, so an empty side of the book leaves the best price at
                    ' 0.
                    prezzomig = 0

                    ' Market-on-close persistence is left out of the would-match check.
                    If ordinesim.persistenceType <> PersistenceType.MARKET_ON_CLOSE Then
                        If ordinesim.side = Side.BACK Then
                            If btMarketbook.runners.Item(BTRunner(irr).idB0SuMarketBook).ex.availableToBack.Count > 0 Then
                                prezzomig = btMarketbook.runners.Item(BTRunner(irr).idB0SuMarketBook).ex.availableToBack(0).price
                            End If
                            ' A back order counts as matching when its price is at or below the
                            ' best back price; with best back 2.10, a new price of 2.0 matches.
                            ' When the back side is empty the best price stays 0, so no positive
                            ' price matches.
                            ordinecombaciato = ordinecombaciato Or ordinesim.price <= prezzomig
                        Else
                            If btMarketbook.runners.Item(BTRunner(irr).idB0SuMarketBook).ex.availableToLay.Count > 0 Then
                                prezzomig = btMarketbook.runners.Item(BTRunner(irr).idB0SuMarketBook).ex.availableToLay(0).price
                            End If
                            ' A lay order matches at or above the best lay price; when the lay
                            ' side is empty the best price stays 0, so any positive price counts
                            ' as matched.
                            ordinecombaciato = ordinecombaciato Or ordinesim.price >= prezzomig
                        End If
                    End If

                Next
            Next

            ' The bet delay is waited out only when the PASSIVE delay model applies, no moved
            ' order would match and the delay is positive; betDelay is in seconds, so a delay of 5
            ' waits 5000 ms.
            If btMarketbook.betDelayModels.Count > 0 And btMarketbook.betDelayModels.Contains(BetDelayModel.PASSIVE) And Not ordinecombaciato AndAlso btMarketbook.betDelay > 0 Then
                Await Task.Delay(btMarketbook.betDelay * 1000)
            End If


            ' SUCCESS is returned even when no id was found, in which case the report list is
            ' empty.
            Return New ReplaceExecutionReport() With {.instructionReports = listainstructionReports, .status = ExecutionReportStatus.SUCCESS, .marketId = idMercato}
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            Return New ReplaceExecutionReport() With {.status = ExecutionReportStatus.FAILURE, .marketId = idMercato}
        End Try
    End Function

    Private Async Function API_SpostaScommessaAsync(iBTR As Integer, listaidgiocate As List(Of String), vecchioprezzo As Decimal, nuovoPrezzo As Decimal) As Task(Of ReplaceExecutionReport)

        Try

            Dim listareplace As New List(Of String)
            For Each idgioc As String In listaidgiocate
                ' One instruction per bet id, all moved to nuovoPrezzo rounded to two decimals
                ' with Math.Round's default banker's rounding: 2.125 becomes 2.12. Unlike the
                ' placement request, newPrice is sent as an unquoted number.
                listareplace.Add("{""betId"": """ & idgioc & """, ""newPrice"": " & Math.Round(nuovoPrezzo, 2).ToString("#0.##").Replace(",", ".") & "}")
            Next

            Dim LeggiRisposta As String = Await PostHttpClientRequest("{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/replaceOrders"", ""params"":{" &
                                                          """marketId"": """ & idMercato & """ ," & " ""instructions"":[ " & String.Join(",", listareplace) & "]" & _
                                             IIf(modOpzioni.BTOptions.Betfair.UsaMarketVersion, ",""marketVersion"":{""version"":""" & btMarketbook.version.ToString & """}", "") & "},""id"": 1 }")

            ' Callers must handle Nothing from an empty reply, a null parse result or an
            ' exception, as well as failure statuses inside a returned report.
            If LeggiRisposta = "" Then Return Nothing


            Dim risposta As replaceExecutionReport_Root = JsonConvert.DeserializeObject(Of replaceExecutionReport_Root)(LeggiRisposta)

            If risposta IsNot Nothing Then
                Return risposta.result
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            Return Nothing
        End Try

    End Function

End Class
