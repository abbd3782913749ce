' Places betting orders on one market, either simulated or through the Betfair placeOrders
' JSON-RPC call. Simulated orders are built as BookOrder objects and added to the matching
' runner's OrdiniSIMULAZIONE list, with btMarketbook.betDelay seconds of delay where it applies.
' The multi-order methods return a JSON array of clOrdineScommessa that pairs each request id with
' its bet id and runner index. The single simulated method returns the bet id. Failures come back
' as a string starting with "#" followed by a message instead of an exception, so callers must
' check the first character.
Imports ScottPlot.Plottable

Partial Public Class clsBTMercato

#Region "FUNZIONI ESTERNE SU OGGETTO"


    ''' <summary>
    ''' Place Multi Orders
    ''' </summary>
    ''' <param name="iparametri"></param>
    ''' <param name="creatimer">False istantaneo, TRUE usa Betfair.Delay</param>
    ''' <returns></returns>
    Public Async Function SIMUL_PiazzaScommessaMulti(iparametri As Object, creatimer As Boolean) As Task(Of String)
        ' The cast runs outside the Try, so a wrong argument type reaches the caller as an
        ' exception rather than as a "#" string.
        Dim paramCollection As List(Of ParametriPiazzaOrdine) = CType(iparametri, List(Of ParametriPiazzaOrdine))
        Try
            Dim idB0 As String

            ' The delay is in seconds, so betDelay 5 waits 5000 ms before any order is added; when
            ' creatimer is False, orders are added at once.
            If creatimer AndAlso btMarketbook.betDelay > 0 Then
                Await Task.Delay(btMarketbook.betDelay * 1000)
            End If

            Dim ordini As New List(Of clOrdineScommessa)
            For Each par As ParametriPiazzaOrdine In paramCollection
                Dim iBTR As Integer = getiBTRDaIdeHandicap(par.selectionID, par.handicap)
                Dim nScommessa As New BookOrder
                nScommessa.side = par.betside
                nScommessa.orderType = OrderType.LIMIT
                nScommessa.size = Convert.ToSingle(par.Size)
                nScommessa.sizeRemaining = Convert.ToSingle(par.Size)
                nScommessa.price = Convert.ToSingle(par.quota)
                nScommessa.persistenceType = par.persistenza
                nScommessa.placedDate = Now()
                nScommessa.status = OrderStatus.EXECUTABLE
                ' Each simulated order gets a fresh id from staccaID, so the request id in par.id
                ' is kept only in the returned idBT field.
                nScommessa.betId = staccaID()
                nScommessa.CustomerOrderRef = par.customerOrderRef
                nScommessa.CustomerStrategyRef = par.customerStrategyRef
                ' sizeRemaining equals size, so the order starts fully unmatched in the runner's
                ' simulated list.
                BTRunner(iBTR).OrdiniSIMULAZIONE.Add(nScommessa)
                ordini.Add(New clOrdineScommessa With {
                           .idBT = par.id,
                           .idBF = nScommessa.betId,
                           .iBTR = iBTR,
                           .placedate = Now()})
                ' In VB, comparing a string with Nothing treats Nothing as "", so this skips null,
                ' empty and all-blank tags alike.
                If par.tagAutomazione <> Nothing AndAlso par.tagAutomazione.Trim.Length > 0 Then AddOrdineTaggato(nScommessa.betId, par.tagAutomazione.Trim, nScommessa.price)
            Next
            ' An empty parameter list serializes to "[]".
            idB0 = Newtonsoft.Json.JsonConvert.SerializeObject(ordini)

            Return idB0
        Catch exc As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' The "#" prefix marks an error for the caller; the exception message follows it.
            Return "#" & exc.Message
        End Try

    End Function

    Private Async Function API_PiazzaScommessaMultiAsync(iparametri As Object, customerStrategyRef As String) As Task(Of String)
        Dim paramCollection As List(Of ParametriPiazzaOrdine) = CType(iparametri, List(Of ParametriPiazzaOrdine))
        Try
            Dim schedeOrdini As String = ""
            For Each par As ParametriPiazzaOrdine In paramCollection
                ' Each instruction is built by string concatenation. The size is formatted to at
                ' most two decimals, and a decimal comma is replaced by a point, so 10.456 becomes
                ' "10.46" in any culture. The handicap uses the invariant culture instead.
                schedeOrdini &= "{""selectionId"": """ & par.selectionID.ToString() & """,""handicap"": """ & par.handicap.ToString(Globalization.CultureInfo.InvariantCulture) & """,""side"": """ & par.betside.ToString & """,""orderType"": """ & par.tipoOrdine.ToString & """,""customerOrderRef"": """ & par.customerOrderRef & """,""limitOrder"": {""size"": """ & par.Size.ToString("#.##").Replace(",", ".") & """,""price"": """ & par.quota.ToString().Replace(",", ".") & """,""persistenceType"": """ & par.persistenza.ToString & """"
                If par.fokistantaneo Then
                    ' minFillSize equals the full size, so with FILL_OR_KILL the exchange either
                    ' matches the whole stake at once or cancels the order.
                    schedeOrdini &= ",""timeInForce"":""FILL_OR_KILL"",""minFillSize"":""" & par.Size.ToString("#.##").Replace(",", ".") & """"
                End If
                ' This closes limitOrder and the instruction object and leaves a trailing comma;
                ' the step below removes the last comma so the instructions array stays valid
                ' JSON.
                schedeOrdini &= "}},"
            Next
            If schedeOrdini.Length > 0 Then
                schedeOrdini = Left(schedeOrdini, schedeOrdini.Length - 1)
            End If
            Dim customerstrategy As String = ""
            If customerStrategyRef.Length > 0 Then customerstrategy = ",""customerStrategyRef"":""" & customerStrategyRef & """"
            Dim MarketVersion As String = ""
            If BTOptions.Betfair.UsaMarketVersion Then
                ' When the option is set, the version of the last market book read is sent with
                ' the orders.
                MarketVersion = ",""marketVersion"":{""version"":""" & btMarketbook.version.ToString & """}"
            End If
            ' All instructions go in one placeOrders request for idMercato, so the exchange
            ' returns one report for the whole batch.
            Dim rispostadaTradingAPI As String = Await ModApiBetfair.PostHttpClientRequest("{""jsonrpc"": ""2.0"",""method"": ""SportsAPING/v1.0/placeOrders"",""params"": {""marketId"": """ & idMercato & """ , ""instructions"":[" & schedeOrdini & "]" & MarketVersion & customerstrategy & "},""id"": 1 }")
            ' An empty response skips parsing and falls through to the no-response error at the
            ' end.
            If rispostadaTradingAPI.Length > 0 Then
                Dim rispostadaAPI As placeOrders_Root = Newtonsoft.Json.JsonConvert.DeserializeObject(Of placeOrders_Root)(rispostadaTradingAPI)
                If rispostadaAPI.result Is Nothing Then
                    Return "#" & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA
                End If
                If rispostadaAPI.result.status = ExecutionReportStatus.FAILURE Then
                    Dim Errore As String = TraduzioneErroreAPI(rispostadaAPI.result.errorCode.ToString)
                    ' On FAILURE, the market-level error and the first instruction's error are
                    ' both translated and returned on two lines.
                    Dim ErroreAPI As String = TraduzioneErroreAPI(rispostadaAPI.result.instructionReports(0).errorCode.ToString)
                    Return "#" & Errore & vbNewLine & ErroreAPI
                ElseIf rispostadaAPI.result.status = ExecutionReportStatus.SUCCESS Or rispostadaAPI.result.status = ExecutionReportStatus.PROCESSED_WITH_ERRORS Then
                    Dim idB0 As String
                    Dim ordini As New List(Of clOrdineScommessa)
                    Dim idAggiunti As New List(Of String)
                    For Each ordinerepo As PlaceInstructionReport In rispostadaAPI.result.instructionReports
                        If ordinerepo.status = InstructionReportStatus.SUCCESS Then
                            ' Reports are matched back to requests by selection, handicap and
                            ' side. idAggiunti stops one request from being claimed twice, so two
                            ' BACK orders on the same selection are paired with reports in list
                            ' order.
                            Dim par = paramCollection.Find(Function(x) x.selectionID.ToString() = ordinerepo.instruction.selectionId.ToString() AndAlso Convert.ToDouble(x.handicap) = Convert.ToDouble(ordinerepo.instruction.handicap) AndAlso x.betside.ToString() = ordinerepo.instruction.side.ToString() AndAlso Not idAggiunti.Contains(x.id))
                            If par IsNot Nothing Then
                                Dim iBTR As Integer = getiBTRDaIdeHandicap(par.selectionID, par.handicap)
                                ordini.Add(New clOrdineScommessa With {
                                           .idBT = par.id,
                                           .idBF = ordinerepo.betId,
                                           .iBTR = iBTR,
                                           .placedate = ordinerepo.placedDate.Value})
                                idAggiunti.Add(par.id)
                                ' The tag is stored with the requested price par.quota, not with a
                                ' price from the report.
                                If par.tagAutomazione <> Nothing AndAlso par.tagAutomazione.Trim.Length > 0 Then AddOrdineTaggato(ordinerepo.betId, par.tagAutomazione.Trim, par.quota)
                            End If

                            ' The market is flagged for every successful report, even one that
                            ' matched no request.
                            If GLOB_mymarkets IsNot Nothing Then GLOB_mymarkets.prenotato = True
                        End If
                    Next
                    idB0 = Newtonsoft.Json.JsonConvert.SerializeObject(ordini)

                    Return idB0
                Else
                    ' Any other status, such as a timeout, gives a generic error.
                    Return "#" & My.Resources.RisorseBT.Errore
                End If
            End If
            Return "#" & My.Resources.RisorseBT.MSGERR_NESSUNA_RISPOSTA
        Catch exc As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return "#" & exc.Message
        End Try

    End Function

    ''' <summary>
    ''' Piazza Scommessa Singola
    ''' </summary>
    ''' <param name="iparametri"></param>
    ''' <returns></returns>
    Public Async Function SIMUL_PiazzaScommessa(ByVal iparametri As ParametriPiazzaOrdine) As Task(Of String)
        Dim par As ParametriPiazzaOrdine = iparametri
        Try
            ' With no market book the function returns Nothing, not a bet id or a "#" string.
            If btMarketbook Is Nothing Then
                Exit Function
            End If
            Dim nScommessa As New BookOrder
            nScommessa.side = par.betside
            nScommessa.orderType = OrderType.LIMIT
            nScommessa.size = Convert.ToSingle(par.Size)
            nScommessa.sizeRemaining = Convert.ToSingle(par.Size)
            nScommessa.price = Convert.ToSingle(par.quota)
            nScommessa.persistenceType = par.persistenza
            nScommessa.placedDate = Now
            nScommessa.status = OrderStatus.EXECUTABLE
            ' Unlike the multi version, the bet id is the caller's own par.id.
            nScommessa.betId = par.id
            nScommessa.CustomerOrderRef = par.customerOrderRef
            nScommessa.CustomerStrategyRef = par.customerStrategyRef
            Dim ibtr As Integer = getiBTRDaIdeHandicap(par.selectionID, par.handicap)
            Dim idB0 As Decimal = 0
            ' rifquota is True when the order crosses the best price. Orders whose persistence is
            ' not LAPSE are always treated as crossing, so they are delayed whenever betDelay is
            ' above 0.
            Dim rifquota As Boolean = par.persistenza <> PersistenceType.LAPSE
            If rifquota = False Then
                ' verifica se ha superato la Migliore quota
                If par.betside = Side.BACK Then
                    ' A BACK crosses when its price is at or below the best back price. With no
                    ' back prices the best stays 0, so a positive price never crosses.
                    If btMarketbook.runners(BTRunner(ibtr).idB0SuMarketBook).ex.availableToBack.Count > 0 Then
                        idB0 = btMarketbook.runners(BTRunner(ibtr).idB0SuMarketBook).ex.availableToBack(0).price
                    End If
                    ' verifica che non abbia superato la miglior quota
                    rifquota = par.quota <= idB0
                Else
                    ' A LAY at or above the best lay price crosses. With no lay prices the best
                    ' stays 0, so a LAY never crosses.
                    If btMarketbook.runners(BTRunner(ibtr).idB0SuMarketBook).ex.availableToLay.Count > 0 Then
                        idB0 = btMarketbook.runners(BTRunner(ibtr).idB0SuMarketBook).ex.availableToLay(0).price
                    End If
                    ' verifica che non abbia superato la miglior quota
                    rifquota = idB0 > 0 AndAlso par.quota >= idB0
                End If
            End If

            ' The order is added at once if betDelay is 0 or less, or if the market uses the
            ' PASSIVE delay model and the order does not cross. For example, with betDelay 5 and
            ' best back 2.0, a LAPSE BACK at 2.1 is added immediately, while one at 1.9 waits 5000
            ' ms.
            If (btMarketbook.betDelayModels.Count > 0 And btMarketbook.betDelayModels.Contains(BetDelayModel.PASSIVE) And rifquota = False) OrElse btMarketbook.betDelay <= 0 Then
                BTRunner(ibtr).OrdiniSIMULAZIONE.Add(nScommessa)
                If par.tagAutomazione <> Nothing AndAlso par.tagAutomazione.Trim.Length > 0 Then AddOrdineTaggato(nScommessa.betId, par.tagAutomazione.Trim, nScommessa.price)
                If GLOB_mymarkets IsNot Nothing Then GLOB_mymarkets.prenotato = True
                Return nScommessa.betId
            Else

                ' placedDate was set before this wait, so the stored time comes before the
                ' simulated delay.
                Await Task.Delay(btMarketbook.betDelay * 1000)
                BTRunner(ibtr).OrdiniSIMULAZIONE.Add(nScommessa)
                If par.tagAutomazione <> Nothing AndAlso par.tagAutomazione.Trim.Length > 0 Then AddOrdineTaggato(nScommessa.betId, par.tagAutomazione.Trim, nScommessa.price)
                If GLOB_mymarkets IsNot Nothing Then GLOB_mymarkets.prenotato = True
                Return nScommessa.betId
            End If
        Catch exc As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' As in the other methods, an exception becomes "#" plus its message.
            Return "#" & exc.Message
        End Try
    End Function

#End Region


End Class
