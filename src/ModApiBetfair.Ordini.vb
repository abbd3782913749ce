' Cancels open bets and reads settled bets through the Betfair Sports API, sending hand-built
' JSON-RPC strings through PostHttpClientRequest, and declares enums for the API's text values.
' CancellaTutte depends on ModoSIMULAZIONE: in simulation it clears bets held locally on each
' loaded market; otherwise it lists executable orders and calls SCOMM_CancellaAsync once per
' distinct market. SCOMM_CancellaAsync sends a cancelOrders request for the given bet ids, or with
' an empty instruction list when there are none, and reports success only on a SUCCESS status.
' BTLeggiScommesseChiuse24h asks for orders settled in a 24-hour window. Each method catches its
' own exceptions, writes its signature to debug output and returns 0, Nothing or False.
Imports System.Web
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports Betfair.ESAClient.Auth
Imports Newtonsoft.Json
Imports Betfair.ESAClient.Protocol
Imports System.Threading
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports System.Net.Http
Imports Betfair.ESASwagger.Model

Partial Public Module ModApiBetfair


  ''' <summary>
  ''' Member names are spelled exactly as the API's uppercase text values, so renaming one breaks
  ''' the match with those values.
  ''' </summary>
  Public Enum PersistenceType
    LAPSE
    PERSIST
    MARKET_ON_CLOSE
  End Enum
  Public Enum OrderStatus
    PENDING
    EXECUTION_COMPLETE
    EXECUTABLE
    EXPIRED
  End Enum
  Public Enum OrderType
    LIMIT
    LIMIT_ON_CLOSE
    MARKET_ON_CLOSE
  End Enum
  Public Enum Side
    BACK
    LAY
  End Enum

  Public Enum InstructionReportStatus
    SUCCESS
    FAILURE
    TIMEOUT
  End Enum
  Public Enum ExecutionReportStatus
    SUCCESS
    FAILURE
    PROCESSED_WITH_ERRORS
    TIMEOUT
  End Enum
  Public Enum ExecutionReportErrorCode
    ERROR_IN_MATCHER
    PROCESSED_WITH_ERRORS
    BET_ACTION_ERROR
    INVALID_ACCOUNT_STATE
    INVALID_WALLET_STATUS
    INSUFFICIENT_FUNDS
    LOSS_LIMIT_EXCEEDED
    MARKET_SUSPENDED
    MARKET_NOT_OPEN_FOR_BETTING
    DUPLICATE_TRANSACTION
    INVALID_ORDER
    INVALID_MARKET_ID
    PERMISSION_DENIED
    DUPLICATE_BETIDS
    NO_ACTION_REQUIRED
    SERVICE_UNAVAILABLE
    REJECTED_BY_REGULATOR
    NO_CHASING
    REGULATOR_IS_NOT_AVAILABLE
    TOO_MANY_INSTRUCTIONS
    INVALID_MARKET_VERSION
    INVALID_PROFIT_RATIO
  End Enum
  Public Enum InstructionReportErrorCode
    INVALID_BET_SIZE
    INVALID_RUNNER
    BET_TAKEN_OR_LAPSED
    BET_IN_PROGRESS
    RUNNER_REMOVED
    MARKET_NOT_OPEN_FOR_BETTING
    LOSS_LIMIT_EXCEEDED
    MARKET_NOT_OPEN_FOR_BSP_BETTING
    INVALID_PRICE_EDIT
    INVALID_ODDS
    INSUFFICIENT_FUNDS
    INVALID_PERSISTENCE_TYPE
    ERROR_IN_MATCHER
    INVALID_BACK_LAY_COMBINATION
    ERROR_IN_ORDER
    INVALID_BID_TYPE
    INVALID_BET_ID
    CANCELLED_NOT_PLACED
    RELATED_ACTION_FAILED
    NO_ACTION_REQUIRED
    INVALID_PROFIT_RATIO
    INVALID_CUSTOMER_ORDER_REF
  End Enum
  ''' <summary>
  ''' GROUP and EVENT are bracketed because they collide with Visual Basic keywords; the brackets
  ''' keep the names exactly as written.
  ''' </summary>
  Public Enum NodeTypeEnum
    EVENT_TYPE
    [GROUP]
    [EVENT]
    RACE
    MARKET
  End Enum

  'GESTIONE SCOMMESSE ED ORDINI---------------------------------------------------

  Public Async Function CancellaTutte() As Task(Of Integer)
    ' The result counts bets touched, not confirmed cancellations; any exception returns 0, even
    ' if some markets were already cancelled.
    Try
      '----------------CANCELLA TUTTE
      Dim NumeroScommesseModificate As Integer
      ' Only this flag decides whether the cancellation sound plays at the end.
      Dim ScommesseCancellate As Boolean
      If ModoSIMULAZIONE Then
        ' Only runner index 0 of each market is checked; for example, 2 partly matched and 3
        ' unmatched bets there add 5 to the count.
        For Each m As clsBTMercato In modMain.BTListaMercati
          '---------------------------------------
          If (m.BTRunner(0).NroScAbbinateParzialmente > 0 Or m.BTRunner(0).NroScNonAbbinate > 0) Then
            NumeroScommesseModificate += (m.BTRunner(0).NroScAbbinateParzialmente + m.BTRunner(0).NroScNonAbbinate)
            ' Passes runner 0, both sides and the bounds 1.01 and 1000. It then removes
            ' conditional bets and trading stop losses for both sides, so nothing pending is left
            ' to re-place bets.
            m.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000D)
            m.DeleteScommessaCond("", False, STRTG_tipoLato.Entrambi)
            m.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi)
            ScommesseCancellate = True
          End If
        Next
        '---------------------------------------------------------------
      Else
        '---------------------------------------------------------------
        '----------------------SCOMMESSE VERE
        '---------------------------------------------
        Dim jsonstring As String = Await PostHttpClientRequest("{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listCurrentOrders"",  ""params"": {""marketIds"": [ ], ""orderProjection"": ""EXECUTABLE"",""dateRange"":{} } ,""id"": 1 }")
        ' An empty reply skips the real-bet branch and returns 0; a Nothing reply throws here and
        ' also ends in 0.
        If jsonstring.Length > 0 Then
          Dim mercati As List(Of String) = New List(Of String)
          Dim risposta As listCurrentOrders_results = Newtonsoft.Json.JsonConvert.DeserializeObject(Of listCurrentOrders_results)(jsonstring)
          For Each betfairorder As CurrentOrderSummary In risposta.result.currentOrders
            ' Every order is counted, even when several share a market: 3 orders on market A and 1
            ' on B return 4 but send only two cancel requests.
            NumeroScommesseModificate += 1
            ' The market id is recorded before the cancel call, so a market whose cancellation
            ' fails is not retried for its later orders.
            If mercati.Contains(betfairorder.marketId) = False Then
              Dim par_Elimina As New modMain.ParametriCancellaOrdine
              par_Elimina.tagStrategia = BTOptions.Trading.BetTag
              par_Elimina.idMercato = betfairorder.marketId
              mercati.Add(par_Elimina.idMercato)
              ' No listaidgiocate is set, so SCOMM_CancellaAsync sends empty instructions aimed at
              ' the whole market.
              If Await ModApiBetfair.SCOMM_CancellaAsync(par_Elimina) Then
                Dim nmercato As clsBTMercato = BTListaMercati.Find(Function(b) b.idMercato = betfairorder.marketId)
                ' The null-conditional call skips logging when the market is not in
                ' BTListaMercati; par_Elimina.id is never assigned here.
                nmercato?.AddLogMercato(par_Elimina.id,
                                                  My.Resources.RisorseBT.Cancellazione_Scommesse_Mercato, temaSelezionato.testoLVverde, True, BTOptions.Trading.BetTag)
                ScommesseCancellate = True
                '---------------------------------------------
              End If
              ' Blocks the calling thread for 200 ms after each distinct market's request; it is
              ' not an awaited delay.
              Threading.Thread.Sleep(200)
            End If
          Next
        End If
        '---------------------------------------------------------------
      End If
      '---------------------------------------------------------------
      If ScommesseCancellate Then
        ' Both placeholders are expanded before the existence check, and the same expanded path is
        ' passed to Play, which runs in the background after any current sound is stopped.
        If GLOB_DisabilitaSuoni = False AndAlso BTOptions.Suoni.Suono3_cancelled_MKT AndAlso IO.File.Exists(BTOptions.Suoni.FileWav3.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
          My.Computer.Audio.Stop()
          My.Computer.Audio.Play(BTOptions.Suoni.FileWav3.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni), AudioPlayMode.Background)
        End If
      End If
      Return NumeroScommesseModificate
    Catch ex As Exception
      Debug.WriteLine(String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, String.Join(
                                                                                                                      ",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())))
      Return 0
    End Try
  End Function
  Public Async Function BTLeggiScommesseChiuse24h() As Task(Of List(Of ClearedOrderSummary))
    Try
      '---------------------------------------------
      If ValidSession() = False Then
        Return Nothing
      End If
      '--------------------------------------
      Dim Da24h As DateTime = Now
      Da24h = Da24h.AddHours(-24)
      ' Now already has local kind, so ToLocalTime leaves it unchanged: at 15:00 the window runs
      ' from 15:00 yesterday to 15:00 today.
      Dim dadata24hLocal As DateTime = Da24h.ToLocalTime
      Dim adata24hLocal As DateTime = dadata24hLocal.AddHours(24)
      '--------------
      Dim jsonstring As String = Await PostHttpClientRequest("{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listClearedOrders"",  ""params"": {""betStatus"": ""SETTLED"", ""includeItemDescription"":""true"", ""groupBy"": ""MARKET"", ""settledDateRange"" : {""from"":""" & DaDataAStringa(dadata24hLocal) & """,""to"":""" & DaDataAStringa(adata24hLocal) & """}} ,""id"": 1 }")
      If jsonstring.Length > 0 Then
        Dim scom As listClearedOrders_Root = JsonConvert.DeserializeObject(Of listClearedOrders_Root)(jsonstring)
        ' A reply without result, such as an error reply, falls through to Nothing, so callers
        ' must handle Nothing as well as a list.
        If scom.result IsNot Nothing Then
          Return scom.result.clearedOrders
        End If
      End If
    Catch ex As Exception
      Debug.WriteLine(String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, String.Join(
                                                                                                                      ",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())))
    End Try
    Return Nothing
  End Function
  ''' <summary>
  ''' The argument must be a ParametriCancellaOrdine; any other type throws in the cast and ends in
  ''' False.
  ''' </summary>
  Public Async Function SCOMM_CancellaAsync(ByVal iparametri As Object) As Task(Of Boolean)
    Try
      Dim idgiocate As String = ""
      Dim par_annulla As modMain.ParametriCancellaOrdine = CType(iparametri, modMain.ParametriCancellaOrdine)
      If par_annulla.listaidgiocate IsNot Nothing Then
        ' Each id becomes a betId object followed by a comma; ids "1" and "2" give {"betId": "1"
        ' },{"betId": "2" }, and Mid then trims the final comma.
        For Each bid As String In par_annulla.listaidgiocate
          idgiocate &= "{""betId"": """ & bid & """ },"
        Next
        If idgiocate.Length > 0 Then idgiocate = Mid(idgiocate, 1, idgiocate.Length - 1)
      End If
      Dim REQUEST As String
      ' A Nothing or empty id list both lead to an empty instruction array for the market.
      If par_annulla.listaidgiocate IsNot Nothing AndAlso par_annulla.listaidgiocate.Count > 0 Then
        REQUEST = "{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/cancelOrders"", ""params"":{""marketId"": """ & par_annulla.idMercato & """ , ""instructions"":[" & idgiocate & "]}, ""id"": 1}"
      Else 'query senza selezioni
        REQUEST = "{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/cancelOrders"", ""params"":{""marketId"": """ & par_annulla.idMercato & """ , ""instructions"":[ ]}, ""id"": 1}"
      End If
      '---------------------------------------------------------------
      'ESEMPIO DI RICHIESTA PER L'ANNULLAMENTO DI UNO O PIU' BET
      ' {
      '	"params":
      '	{
      '		"instructions": [
      '										{"betId": "101486593888"},
      '										{"betId": "101486593889"}
      '									],
      '		"marketId": "1.111111111"
      '	},
      '	"jsonrpc": "2.0",
      '	"method": "SportsAPING/v1.0/cancelOrders",
      '	"id":1
      '}
      '---------------------------------------------------------------
      Dim jsonstring As String = Await PostHttpClientRequest(REQUEST)
      ' A missing root or result returns False. Only SUCCESS returns True, so
      ' PROCESSED_WITH_ERRORS counts as a failure even if some bets were cancelled.
      Dim errcode As CancelExecutionReportRoot = Newtonsoft.Json.JsonConvert.DeserializeObject(Of CancelExecutionReportRoot)(jsonstring)
      If errcode Is Nothing Then Return False
      If errcode.result Is Nothing Then Return False
      If errcode.result.status = ExecutionReportStatus.SUCCESS Then
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Debug.WriteLine(String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, String.Join(
                                                                                                                      ",", System.Reflection.MethodInfo.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())))
    End Try
    Return False
  End Function

End Module
