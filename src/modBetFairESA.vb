' Keeps the application's clsBTMercato objects in step with Betfair's Exchange Stream API through
' the ESAClient library. ESA_Login gets a session, either from credentials or from an existing
' token, and creates the shared _clientCache with OnMarketChanged and OnOrderChanged attached to
' its caches. On success it also builds oMarketDataFilter. ResubscribeMarkets reads both
' _clientCache and oMarketDataFilter, so it must run after a successful login. The two handlers
' find the market by id, rewrite its marketbook prices, statuses and orders, and stamp
' ESA_MarketChanged, while ESAStop stops and drops the cache.
Imports System.Web
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Protocol

Module modBetFairESA

    ''' <summary>
    ''' Raised by each handler once a snapshot passes the market id check; this module never resets
    ''' it.
    ''' </summary>
    Public RichiesteAlSecondoESA As Integer
    ''' <summary>
    ''' Raised when a handler starts work on a snapshot and lowered when it leaves, so it counts
    ''' handler calls still in progress.
    ''' </summary>
    Public RichiesteInElaborazioneESA As Integer
    Public ESAapicallsQueue As Queue
    Public ESAapicallsdateQueue As Queue
    ''' <summary>
    ''' Variabile per scodamento richieste da inviare a betfair per connessione ESA. Siccome attivando l'FLE
    ''' le richieste sono sotolineari, vengono prenotate in GLOB_ApiCallsQueue e quindi processate in ordine
    ''' in un'apposita coda
    ''' </summary>
    Public GLOB_PrenotaSottoscrizioneESA As Boolean
    ''' <summary>
    ''' Set by ResubscribeMarkets to the number of running markets sent in the last subscription; it
    ''' is zero when only "0" was sent.
    ''' </summary>
    Public NUMEROMERCATISOTTOSCRITTIESA As Integer

    ''' <summary>
    ''' Port used for the stream connection in both login paths.
    ''' </summary>
    Private _port As Integer = 443

    ''' <summary>
    ''' Created by ESA_Login and set to Nothing by ESAStop; ResubscribeMarkets dereferences it, so
    ''' it needs a login first.
    ''' </summary>
    Public _clientCache As Betfair.ESAClient.ClientCache
    ''' <summary>
    ''' Rebuilt from scratch on every ResubscribeMarkets call, so each subscription replaces the
    ''' previous market set rather than adding to it.
    ''' </summary>
    Private m_listamercati As List(Of String)

    ''' <summary>
    ''' Built after each successful login and attached to the cache before every market
    ''' subscription.
    ''' </summary>
    Private oMarketDataFilter As Betfair.ESASwagger.Model.MarketDataFilter
    Private listFields As List(Of Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum?)

    ''' <summary>
    ''' Sends the stream one subscription covering every market flagged isRunning, together with an
    ''' order subscription. It also clears the reservation flag that queues subscription requests.
    ''' </summary>
    Public Sub ResubscribeMarkets()
        Try

            ' The work needs a market list, ESA mode turned on and a non-empty session token. If
            ' any is missing, nothing is sent, but the reservation flag below is still cleared.
            If (Not modMain.BTListaMercati Is Nothing) AndAlso (SyriRen.BTOptions.Betfair.modoESA) AndAlso (Not sessToken.Length = 0) Then
                m_listamercati = New List(Of String)
                For Each btmercato As clsBTMercato In modMain.BTListaMercati
                    If (btmercato.isRunning) Then
                        m_listamercati.Add(btmercato.idMercato)
                    End If

                Next
                NUMEROMERCATISOTTOSCRITTIESA = m_listamercati.Count
                If m_listamercati.Count = 0 Then
                    ' With no running market the cache is sent the single id "0" instead of an
                    ' empty array, and the connection is neither restarted nor given a filter.
                    _clientCache.SubscribeMarkets("0")
                Else

                    ' Login sets AutoReconnect to False, so a stopped connection only comes back
                    ' because it is started here before subscribing.
                    If _clientCache.Status = ConnectionStatus.STOPPED Then
                        _clientCache.Start()
                    End If

                    ' Conflation and filter are set before SubscribeMarkets so that the request
                    ' sent there carries the current option values.
                    _clientCache.ConflatMs = SyriRen.BTOptions.Betfair.ESA_ConflateMS
                    _clientCache.MarketDataFilter = oMarketDataFilter

                    _clientCache.SubscribeMarkets(m_listamercati.ToArray)
                    _clientCache.SubscribeOrders()
                End If
            End If
            ' Reached only when no exception occurs; after a failure GLOB_PrenotaSottoscrizioneESA
            ' stays True and the reservation stays pending.
            GLOB_PrenotaSottoscrizioneESA = False
        Catch ex As Exception
            Dim MName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            LogError(ex, MName)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when a session is obtained, and fills errormsg on failure. An empty
    ''' tokensessione means a credential login; otherwise the given token is reused. Both paths set
    ''' sessToken and may replace _clientCache.
    ''' </summary>
    Public Function ESA_Login(ByVal appkey As String, ByVal username As String, ByVal password As String, ByRef errormsg As String, Optional ByVal tokensessione As String = "") As Boolean
        Dim _appKeySession As Betfair.ESAClient.Auth.AppKeyAndSessionProvider
        Dim sessione As Betfair.ESAClient.Auth.AppKeyAndSession
        Dim stringidentity As String
        ' Starts at False, so every path that does not explicitly succeed reports failure.
        ESA_Login = False
        Try
            stringidentity = IDENTITYSSO
            If tokensessione = "" Then
                ' The password is URL-encoded before it reaches the session provider; this happens
                ' only on the credential path.
                password = HttpUtility.UrlEncode(password)
                _appKeySession = New AppKeyAndSessionProvider(stringidentity, appkey, username, password)
                sessione = _appKeySession.GetOrCreateNewSession()
                sessToken = sessione.Session
                ' The provider's raw login reply in _risposta is parsed as a JSON object to read
                ' status, lastLoginDate and error.
                Dim results As Dictionary(Of String, Object) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(_appKeySession._risposta)


                If results.ContainsKey("status") Then
                    ' Only "SUCCESS" counts as a login. Any other status leaves the result False
                    ' and errormsg untouched, because the error branch runs only when there is no
                    ' status key.
                    If results("status") = "SUCCESS" Then

                        If Not results.ContainsKey("lastLoginDate") Then
                            ' With no lastLoginDate in the reply, the minimum date is used so the
                            ' session log line still has a value.
                            lastLoginDate = DateTime.MinValue
                        Else
                            ' CType here depends on the system date format; a failed conversion
                            ' lands in the catch block, which turns it into the date-format
                            ' message.
                            lastLoginDate = CType(results.Item("lastLoginDate"), DateTime).ToLocalTime
                        End If
                        ' Without ESA mode the credential login still succeeds but creates no
                        ' stream client, so _clientCache keeps whatever it held before.
                        If SyriRen.BTOptions.Betfair.modoESA Then
                            Dim path = "stream-api.betfair.com"
                            Dim client = New Client(path, _port, _appKeySession)
                            ' Automatic reconnection is off; ResubscribeMarkets restarts a stopped
                            ' connection instead.
                            client.AutoReconnect = False
                            _clientCache = New ClientCache(client)
                            ''associate event onmarketchanged
                            AddHandler _clientCache.MarketCache.MarketChanged, AddressOf OnMarketChanged
                            AddHandler _clientCache.OrderCache.OrderMarketChanged, AddressOf OnOrderChanged
                        End If
                        ESA_Login = True
                    End If

                ElseIf results.ContainsKey("error") Then
                    errormsg = CStr(results.Item("error"))

                End If
            Else
                ' Token path: no credential request is made and no reply is parsed. It uses the
                ' module-level ApiKey rather than the appkey argument, always builds the stream
                ' client whatever the ESA mode, and leaves lastLoginDate unchanged.
                Dim path = "stream-api.betfair.com"
                _appKeySession = New AppKeyAndSessionProvider(path, ApiKey, "", "")
                ' The session is set on the provider before GetOrCreateNewSession is called, and
                ' sessToken is read back from that same field.
                _appKeySession._session = New AppKeyAndSession(ApiKey, tokensessione)
                _appKeySession.GetOrCreateNewSession()
                sessToken = _appKeySession._session.Session
                Dim client = New Client(path, _port, _appKeySession)
                client.AutoReconnect = False
                _clientCache = New ClientCache(client)
                ''associate event onmarketchanged
                AddHandler _clientCache.MarketCache.MarketChanged, AddressOf OnMarketChanged
                AddHandler _clientCache.OrderCache.OrderMarketChanged, AddressOf OnOrderChanged
                ESA_Login = True
            End If

            If ESA_Login = True Then
                ' The session log line is written only for the IT jurisdiction; on the token path
                ' it shows the lastLoginDate from an earlier login.
                If ExchangeJurisdiction = "IT" Then
                    ScriviLogFile("Login", String.Format(My.Resources.RisorseBT.LOG_Sessione, lastLoginDate.ToLocalTime.ToString("G", BTDATEFORMAT)), "")
                End If
                ' The filter asks for traded prices, all offers, best display offers, traded
                ' volume, last traded price, projected SP and the market definition, capped at 10
                ' ladder levels. These are the fields OnMarketChanged reads.
                oMarketDataFilter = New Betfair.ESASwagger.Model.MarketDataFilter
                listFields = New List(Of Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum?)
                listFields.Add(Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum.ExTraded)
                listFields.Add(Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum.ExAllOffers)
                listFields.Add(Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum.ExBestOffersDisp)
                listFields.Add(Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum.ExTradedVol)
                listFields.Add(Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum.ExLtp)
                listFields.Add(Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum.SpProjected)
                listFields.Add(Betfair.ESASwagger.Model.MarketDataFilter.FieldsEnum.ExMarketDef)
                oMarketDataFilter.Fields = listFields
                oMarketDataFilter.LadderLevels = 10
            Else
                ESA_Login = False
            End If
        Catch ex As Exception
            ' Known messages are turned into user text. The date case is matched on a fragment of
            ' the conversion error message, and "CLOSED" and bad-credential messages are mapped to
            ' resource strings.
            If ex.Message.Contains("to type 'Date' is not valid") Then
                errormsg = "Errore di conversione della data. Verificare le impostazioni del sistema operativo per quanto riguarda il formato di rappresentazione delle date."
            Else
                If ex.Message = "CLOSED" Then
                    errormsg = My.Resources.RisorseBT.ERR_LOGIN_CLOSED
                ElseIf ex.Message = "INVALID_USERNAME_OR_PASSWORD" Then
                    errormsg = My.Resources.RisorseBT.ERR_LOGIN_INVALID_USERNAME_OR_PASSWORD
                Else
                    errormsg = ex.Message
                End If
            End If
            If BTOptions.Log.LogAttivo Then
                ' A STRONG_AUTH_CODE_REQUIRED error is returned in errormsg but is not written to
                ' the log.
                If errormsg <> "STRONG_AUTH_CODE_REQUIRED" Then
                    ScriviLogFile("Error", My.Resources.RisorseBT.Errore_Login & ": " & errormsg, "")
                End If
            End If
            Dim MName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})", MName.ReflectedType.FullName, MName.Name, String.Join(",", MName.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ESA_Login = False
        End Try
    End Function

    ''' <summary>
    ''' Stops the stream and drops the cache; a second call does nothing. ResubscribeMarkets then
    ''' needs a new ESA_Login before it can subscribe.
    ''' </summary>
    Public Sub ESAStop()
        If Not _clientCache Is Nothing Then
            _clientCache.Stop()
            _clientCache = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Merges each runner's unmatched orders from an order snapshot into that runner's orders list
    ''' in the market's marketbook, keyed by betId.
    ''' </summary>
    Private Sub OnOrderChanged(sender As Object, e As Betfair.ESAClient.Cache.OrderMarketChangedEventArgs)
        Dim s As Betfair.ESAClient.Cache.OrderMarketSnap

        Try
            s = e.OrderMarket.Snap
            ' A snapshot without a market id is dropped before the counters change, so the
            ' decrement at the end is skipped too.
            If s.MarketId = Nothing Then
                s = Nothing
                Exit Sub
            End If
            RichiesteAlSecondoESA += 1
            RichiesteInElaborazioneESA += 1
            Dim mercato As clsBTMercato = getBTMercatobyID(s.MarketId)

            If Not mercato Is Nothing AndAlso Not mercato.btMarketbook Is Nothing Then
                For Each runnerBook In mercato.btMarketbook.runners
                    Dim runnerintercettato As Runner = runnerBook
                    Dim handicap
                    ' Comparing a numeric value with Nothing tests it against zero. A zero
                    ' handicap therefore becomes Nothing, and the match below compares against
                    ' Nothing.
                    If runnerintercettato.handicap <> Nothing Then
                        handicap = runnerintercettato.handicap
                    Else
                        handicap = Nothing
                    End If

                    ' The stream runner is matched on both selection id and handicap; the
                    ' non-short-circuit And evaluates both sides.
                    Dim sr = e.Snap.OrderMarketRunners.ToList.Find(Function(r) r.RunnerId.SelectionId = runnerintercettato.selectionId And
                                                                                                r.RunnerId.Handicap = handicap)
                    If Not sr Is Nothing Then
                        ' A runner with no orders list gets an empty one, so merging also works
                        ' for a runner's first order.
                        If runnerintercettato.orders Is Nothing Then
                            runnerintercettato.orders = New List(Of BookOrder)
                        End If
                        ' Only UnmatchedOrders are read; the values are converted to a list on
                        ' every pass to reach item iII by index.
                        For iII = 0 To sr.UnmatchedOrders.Count - 1
                            Dim orderitem = sr.UnmatchedOrders.Values.ToList(iII)
                            Dim orderidintercettato = orderitem.Id
                            Dim sizeSuppliedninercettato = orderitem.S
                            Dim sizeRemainingintercettato = orderitem.Sr
                            Dim sizeCancelledintercettato = orderitem.Sc
                            Dim statusintercettato As OrderStatus
                            ' Stream status 0 maps to EXECUTABLE and 1 to EXECUTION_COMPLETE; any
                            ' other value leaves the enum's default.
                            Select Case orderitem.Status
                                Case(0)
                                    statusintercettato = OrderStatus.EXECUTABLE
                                Case(1)
                                    statusintercettato = OrderStatus.EXECUTION_COMPLETE
                            End Select
                            Dim persistenceTypeintercettato As PersistenceType
                            ' Persistence 0, 1 and 2 map to LAPSE, PERSIST and MARKET_ON_CLOSE in
                            ' that order.
                            Select Case orderitem.Pt
                                Case(0)
                                    persistenceTypeintercettato = PersistenceType.LAPSE
                                Case(1)
                                    persistenceTypeintercettato = PersistenceType.PERSIST
                                Case(2)
                                    persistenceTypeintercettato = PersistenceType.MARKET_ON_CLOSE
                            End Select

                            ' A missing average matched price is stored as 0.
                            Dim avgPriceMatchedintercettato As Decimal = If(orderitem.Avp Is Nothing, 0, orderitem.Avp)
                            Dim priceintercettato As Decimal = orderitem.P
                            ' Pd is milliseconds since 1970. For example, 1,500 gives 1970-01-01
                            ' 00:00:01.5.
                            Dim placedDateintercettato As Date = fromLongToDate(orderitem.Pd)
                            Dim sizeMatchedintercettato As Decimal = orderitem.Sm
                            Dim sizeLapsedintercettato As Decimal = orderitem.Sl
                            ' Side 0 is BACK and any other value is LAY.
                            Dim bSide As Boolean = If(orderitem.Side = 0, True, False)
                            Dim ordersideintercettato As Side
                            If bSide = True Then
                                ordersideintercettato = Side.BACK
                            Else
                                ordersideintercettato = Side.LAY
                            End If
                            Dim sizeVoidedintercettato As Decimal = orderitem.Sv
                            Dim bspLiabilityintercettato As Decimal = 0
                            If Not orderitem.Bsp Is Nothing Then
                                bspLiabilityintercettato = orderitem.Bsp
                            End If
                            Dim cancelledDateIntercettato As Date = Nothing
                            If Not orderitem.Cd Is Nothing Then
                                cancelledDateIntercettato = fromLongToDate(orderitem.Cd)
                            End If

                            Dim orderIntercettato As BookOrder
                            ' Order type 0 is LIMIT, 1 LIMIT_ON_CLOSE and 2 MARKET_ON_CLOSE. The
                            ' three branches differ only in orderType, and any other value leaves
                            ' orderIntercettato as Nothing.
                            Select Case orderitem.Ot 'OrderType
                                Case(0)
                                    orderIntercettato = New BookOrder With {.betId = orderidintercettato, .size = sizeSuppliedninercettato, .sizeRemaining = sizeRemainingintercettato, .sizeCancelled = sizeCancelledintercettato, .orderType = OrderType.LIMIT, .side = ordersideintercettato, .sizeMatched = sizeMatchedintercettato, .sizeLapsed = sizeLapsedintercettato, .sizeVoided = sizeVoidedintercettato, .price = priceintercettato, .avgPriceMatched = avgPriceMatchedintercettato, .persistenceType = persistenceTypeintercettato, .placedDate = placedDateintercettato, .status = statusintercettato, .bspLiability = bspLiabilityintercettato}
                                Case(2)
                                    orderIntercettato = New BookOrder With {.betId = orderidintercettato, .size = sizeSuppliedninercettato, .sizeRemaining = sizeRemainingintercettato, .sizeCancelled = sizeCancelledintercettato, .orderType = OrderType.MARKET_ON_CLOSE, .side = ordersideintercettato, .sizeMatched = sizeMatchedintercettato, .sizeLapsed = sizeLapsedintercettato, .sizeVoided = sizeVoidedintercettato, .price = priceintercettato, .avgPriceMatched = avgPriceMatchedintercettato, .persistenceType = persistenceTypeintercettato, .placedDate = placedDateintercettato, .status = statusintercettato, .bspLiability = bspLiabilityintercettato}
                                Case(1)
                                    orderIntercettato = New BookOrder With {.betId = orderidintercettato, .size = sizeSuppliedninercettato, .sizeRemaining = sizeRemainingintercettato, .sizeCancelled = sizeCancelledintercettato, .orderType = OrderType.LIMIT_ON_CLOSE, .side = ordersideintercettato, .sizeMatched = sizeMatchedintercettato, .sizeLapsed = sizeLapsedintercettato, .sizeVoided = sizeVoidedintercettato, .price = priceintercettato, .avgPriceMatched = avgPriceMatchedintercettato, .persistenceType = persistenceTypeintercettato, .placedDate = placedDateintercettato, .status = statusintercettato, .bspLiability = bspLiabilityintercettato}
                            End Select

                            ' An order is kept while it has remaining or matched size, or is not
                            ' LIMIT. A LIMIT order with 0 remaining and 0 matched, such as one
                            ' fully cancelled, is removed by betId; a kept order replaces its old
                            ' entry and moves to the end of the list.
                            If (sizeRemainingintercettato > 0 Or sizeMatchedintercettato > 0 Or orderIntercettato.orderType <> OrderType.LIMIT) Then
                                Dim oldorder As BookOrder = runnerintercettato.orders.Find(Function(o) o.betId = orderidintercettato)
                                If Not oldorder Is Nothing Then
                                    runnerintercettato.orders.Remove(oldorder)
                                    runnerintercettato.orders.Add(orderIntercettato)
                                Else
                                    runnerintercettato.orders.Add(orderIntercettato)
                                End If


                            Else
                                Dim oldorder As BookOrder = runnerintercettato.orders.Find(Function(o) o.betId = orderidintercettato)
                                If Not oldorder Is Nothing Then
                                    runnerintercettato.orders.Remove(oldorder)
                                End If

                            End If

                            orderitem = Nothing
                        Next 'order
                    End If
                Next 'runner
                ' The update time is stamped after all runners are processed, whether or not any
                ' order changed.
                mercato.ESA_MarketChanged = Now
            End If
        Catch ex As Exception
            Dim MName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})", MName.ReflectedType.FullName, MName.Name, String.Join(",", MName.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
        ' Runs after the Try block, so it balances the increment even when processing throws.
        RichiesteInElaborazioneESA -= 1
    End Sub

    ''' <summary>
    ''' Converts milliseconds after midnight 1 January 1970 into a DateTime. For example, 86,400,000
    ''' gives 2 January 1970; if AddMilliseconds throws, the default DateTime is returned.
    ''' </summary>
    Private Function fromLongToDate(ByVal ldate As Long) As DateTime
        Try
            fromLongToDate = New DateTime(1970, 1, 1, 0, 0, 0, 0).AddMilliseconds(ldate)
        Catch ex As Exception
            Dim MName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})", MName.ReflectedType.FullName, MName.Name, String.Join(",", MName.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Function


    ''' <summary>
    ''' Copies a market snapshot into the marketbook of the matching market. It sets market and
    ''' runner statuses, rebuilds both price ladders in account currency and traded volume, and
    ''' works out total matched and total available money.
    ''' </summary>
    Private Sub OnMarketChanged(sender As Object, e As Betfair.ESAClient.Cache.MarketChangedEventArgs)
        Try

            Dim s As Betfair.ESAClient.Cache.MarketSnap
            s = e.Snap
            If s.MarketId = Nothing Then
                Exit Sub
            End If
            RichiesteAlSecondoESA += 1
            RichiesteInElaborazioneESA += 1

            ' The market is found by its catalogue marketId, and markets without a catalogue are
            ' skipped.
            Dim mercato As clsBTMercato = modMain.BTListaMercati.Find(Function(m) m.btMarketcatalogue IsNot Nothing AndAlso m.btMarketcatalogue.marketId = s.MarketId)

            If ((Not IsNothing(mercato)) AndAlso Not IsNothing((mercato.btMarketbook))) Then
                mercato.btMarketbook.suspendReason = s.MarketDefinition.SuspendReason
                ' Bet delay models are replaced only when the definition lists them; names other
                ' than PASSIVE and DYNAMIC are dropped.
                If (Not (s.MarketDefinition.BetDelayModels Is Nothing)) Then
                    mercato.btMarketbook.betDelayModels = New List(Of BetDelayModel)
                    For Each modello As String In s.MarketDefinition.BetDelayModels
                        If modello = "PASSIVE" Then
                            mercato.btMarketbook.betDelayModels.Add(BetDelayModel.PASSIVE)
                        ElseIf modello = "DYNAMIC" Then
                            mercato.btMarketbook.betDelayModels.Add(BetDelayModel.DYNAMIC)
                        End If
                    Next
                End If

                ' Market status 0, 1, 2 and 3 map to INACTIVE, OPEN, SUSPENDED and CLOSED; other
                ' values leave the status unchanged.
                Select Case s.MarketDefinition.Status
                    Case(2)
                        mercato.btMarketbook.status = MarketStatus.SUSPENDED
                    Case(3)
                        mercato.btMarketbook.status = MarketStatus.CLOSED
                    Case(0)
                        mercato.btMarketbook.status = MarketStatus.INACTIVE
                    Case(1)
                        mercato.btMarketbook.status = MarketStatus.OPEN
                End Select
            End If

            ' Each early exit lowers the in-progress counter itself, because Exit Sub skips the
            ' decrement after the Try block.
            If mercato Is Nothing Then
                RichiesteInElaborazioneESA -= 1
                Exit Sub
            End If
            If mercato.btMarketbook Is Nothing Then
                RichiesteInElaborazioneESA -= 1
                Exit Sub
            End If

            mercato.btMarketbook.inplay = s.MarketDefinition.InPlay

            ' Sums every back and lay size across runners in account currency and becomes
            ' totalAvailable; traded volume is not added.
            Dim imoneypool As Decimal = 0
            For itot As Integer = 0 To mercato.btMarketbook.runners.Count - 1
                Dim runnerBook As Runner = mercato.btMarketbook.runners.Item(itot)
                Dim handicap
                If runnerBook.handicap <> Nothing Then
                    handicap = runnerBook.handicap
                Else
                    handicap = Nothing
                End If
                Dim sr = e.Snap.MarketRunners.ToList.Find(Function(r) r.RunnerId.SelectionId = runnerBook.selectionId And r.RunnerId.Handicap = handicap)
                ' Runners without a match in the snapshot keep their previous status, prices and
                ' SP values unchanged.
                If Not sr Is Nothing Then
                    'define runner state
                    Select Case sr.Definition.Status
                        Case(2)
                            runnerBook.status = RunnerStatus.LOSER
                        Case(1)
                            runnerBook.status = RunnerStatus.WINNER
                        Case(0)
                            runnerBook.status = RunnerStatus.ACTIVE
                        Case(3)
                            runnerBook.status = RunnerStatus.REMOVED
                        Case(6)
                            runnerBook.status = RunnerStatus.PLACED
                        Case(5)
                            runnerBook.status = RunnerStatus.HIDDEN
                        Case(4)
                            runnerBook.status = RunnerStatus.REMOVED_VACANT
                    End Select

                    Dim AvailableToLay As New List(Of PriceSize)
                    For i As Integer = 0 To sr.Prices.AvailableToLay.Count - 1
                        ' Stream sizes are multiplied by RATEVERSUSGBP and passed through RoundUp
                        ' to 2 decimals; the same converted size feeds both the ladder and the
                        ' money pool.
                        Dim dxImporto As Decimal = RoundUp(sr.Prices.AvailableToLay(i).Size * RATEVERSUSGBP, 2)
                        AvailableToLay.Add(New PriceSize With {.price = sr.Prices.AvailableToLay(i).Price, .size = dxImporto})
                        imoneypool += dxImporto
                    Next

                    'aggiunta gestione prezzi virtuali
                    If BTOptions.Betfair.QUOTEVIRTUALIBOOK Then
                        ' Merges best-display prices into the lay ladder in ascending price order.
                        ' An equal price overwrites the size and adds the difference to the pool.
                        ' Otherwise the entry goes before the first higher price, or at the end.
                        ' For example, lay 2.0 and 2.04 with 2.02 for 5 puts 2.02 at index 1 and
                        ' adds 5; a zero price or size is ignored.
                        For i As Integer = 0 To sr.Prices.BestDisplayAvailableToLay.Count - 1
                            Dim pzvirtuale As New PriceSize With {.price = sr.Prices.BestDisplayAvailableToLay(i).Price, .size = RoundUp(sr.Prices.BestDisplayAvailableToLay(i).Size * RATEVERSUSGBP, 2)}
                            If pzvirtuale.price > 0 And pzvirtuale.size > 0 Then
                                Dim bTrovato As Boolean = False
                                Dim prezzoLivello As Decimal
                                For f As Integer = 1 To AvailableToLay.Count
                                    prezzoLivello = CDec(AvailableToLay(f - 1).price)
                                    If pzvirtuale.price = prezzoLivello Then 'trovato prezzo interessato
                                        imoneypool += (pzvirtuale.size - AvailableToLay(f - 1).size)
                                        AvailableToLay(f - 1).size = pzvirtuale.size
                                        bTrovato = True
                                        Exit For
                                    ElseIf pzvirtuale.price < prezzoLivello Then
                                        AvailableToLay.Insert(f - 1, pzvirtuale)
                                        imoneypool += pzvirtuale.size
                                        bTrovato = True
                                        Exit For
                                    End If
                                Next
                                If bTrovato = False Then
                                    AvailableToLay.Add(pzvirtuale)
                                    imoneypool += pzvirtuale.size
                                End If
                            End If
                        Next
                    End If

                    ' The runner gets a new list, replacing the previous ladder instead of merging
                    ' into it.
                    runnerBook.ex.availableToLay = AvailableToLay

                    Dim availabletoback As New List(Of PriceSize)
                    For i As Integer = 0 To sr.Prices.AvailableToBack.Count - 1
                        Dim dxImporto As Decimal = RoundUp(sr.Prices.AvailableToBack(i).Size * RATEVERSUSGBP, 2)
                        availabletoback.Add(New PriceSize With {.price = sr.Prices.AvailableToBack(i).Price, .size = dxImporto})
                        imoneypool += dxImporto
                    Next

                    'aggiunta gestione prezzi virtuali
                    If BTOptions.Betfair.QUOTEVIRTUALIBOOK Then
                        ' Same merge as the lay side, but the back ladder is in descending order,
                        ' so an entry goes before the first lower price. For example, back 3.0 and
                        ' 2.9 with 2.95 puts 2.95 at index 1.
                        For i As Integer = 0 To sr.Prices.BestDisplayAvailableToBack.Count - 1
                            Dim pzvirtuale As New PriceSize With {.price = sr.Prices.BestDisplayAvailableToBack(i).Price, .size = RoundUp(sr.Prices.BestDisplayAvailableToBack(i).Size * RATEVERSUSGBP, 2)}
                            If pzvirtuale.price > 0 And pzvirtuale.size > 0 Then
                                Dim bTrovato As Boolean = False
                                Dim prezzoLivello As Decimal
                                For f As Integer = 1 To availabletoback.Count
                                    prezzoLivello = CDec(availabletoback(f - 1).price)
                                    If pzvirtuale.price = prezzoLivello Then 'trovato prezzo interessato
                                        imoneypool += (pzvirtuale.size - availabletoback(f - 1).size)
                                        availabletoback(f - 1).size = pzvirtuale.size
                                        bTrovato = True
                                        Exit For
                                    ElseIf pzvirtuale.price > prezzoLivello Then
                                        availabletoback.Insert(f - 1, pzvirtuale)
                                        imoneypool += pzvirtuale.size
                                        bTrovato = True
                                        Exit For
                                    End If
                                Next
                                If bTrovato = False Then
                                    availabletoback.Add(pzvirtuale)
                                    imoneypool += pzvirtuale.size
                                End If
                            End If
                        Next
                    End If

                    runnerBook.ex.availableToBack = availabletoback

                    Dim tradedVolume As New List(Of PriceSize)
                    For i As Integer = 0 To sr.Prices.Traded.Count - 1
                        ' Traded volume is converted with Math.Round rather than RoundUp and does
                        ' not count towards the pool.
                        tradedVolume.Add(New PriceSize With {.price = sr.Prices.Traded(i).Price, .size = Math.Round(sr.Prices.Traded(i).Size * RATEVERSUSGBP, 2)})
                    Next
                    runnerBook.ex.tradedVolume = tradedVolume

                    runnerBook.lastPriceTraded = sr.Prices.LastTradedPrice
                    runnerBook.totalMatched = Math.Round(sr.Prices.TradedVolume * RATEVERSUSGBP, 2)

                    ' Starting prices are written only when the runner already has an sp object;
                    ' ActualSp changes only when the definition carries a BSP.
                    If Not runnerBook.sp Is Nothing Then
                        runnerBook.sp.farPrice = sr.Prices.StartingPriceFar
                        runnerBook.sp.nearPrice = sr.Prices.StartingPriceNear
                        If Not sr.Definition.Bsp Is Nothing Then
                            runnerBook.sp.ActualSp = sr.Definition.Bsp
                        End If
                    End If

                End If
            Next
            ' LastMatchTime moves only when the converted total grows. For example, 1000.00 to
            ' 1000.50 stamps it, while an unchanged 1000.00 does not.
            Dim dxMatched As Decimal = Math.Round(e.Snap.TradedVolume * RATEVERSUSGBP, 2)
            If dxMatched > mercato.btMarketbook.totalMatched Then
                mercato.btMarketbook.LastMatchTime = Now
            End If
            mercato.btMarketbook.totalMatched = dxMatched
            ' The pool is rounded once here, after all runners have been added, rather than level
            ' by level.
            mercato.btMarketbook.totalAvailable = Math.Round(imoneypool, 2)
            mercato.btMarketbook.betDelay = s.MarketDefinition.BetDelay
            mercato.btMarketbook.numberOfActiveRunners = s.MarketDefinition.NumberOfActiveRunners
            mercato.btMarketbook.bspReconciled = s.MarketDefinition.BspReconciled
            mercato.btMarketbook.complete = s.MarketDefinition.Complete
            mercato.btMarketbook.version = s.MarketDefinition.Version
            mercato.ESA_MarketChanged = Now
        Catch ex As Exception
            Dim MName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})", MName.ReflectedType.FullName, MName.Name, String.Join(",", MName.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
        ' Balances the increment made after the market id check, including when the Try block
        ' threw.
        RichiesteInElaborazioneESA -= 1
    End Sub

End Module
