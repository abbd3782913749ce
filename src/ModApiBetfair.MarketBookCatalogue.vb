' Builds JSON-RPC request bodies for the Betfair Sports API methods listMarketBook,
' listClearedOrders and listMarketCatalogue, posts each one through PostHttpClientRequest and
' turns the reply into the module's root types with Json.NET. Each function awaits a single
' request. Instead of throwing, each function returns Nothing when a step fails, so callers must
' check for Nothing. ListMarketBookSemplificato first checks the shared per-second request
' counter. ListMarketCatalogue first checks the connection flag and can then filter the returned
' list against the signals manager or the simulated markets.
Imports SyriRen.Betfair
Imports SyriRen.modMain
Imports MarketProfitAndLoss_Namespace
Imports System.Net.Http
Imports System.Reflection
Imports System.Threading.Thread
Imports System.Web.HttpUtility
Imports Betfair
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Facade
Imports Betfair.ESAClient.Cache
Imports Newtonsoft.Json

Imports Betfair.Navigation

Partial Public Module ModApiBetfair


    ''' <summary>
    ''' Returns prices with the best offers, plus all orders, for the given markets. When the rate
    ''' limit is exceeded the request is dropped rather than queued, so Nothing can mean either a
    ''' skip or a failure.
    ''' </summary>
    Public Async Function ListMarketBookSemplificato(ByVal listaIDMercati As Generic.List(Of String)) As Task(Of ListMarketBookRoot)

        Try

            ' RichiesteAlSecondo is only read here. When it is above the configured maximum, the
            ' call is counted in RichiesteSkipped and no HTTP request is made.
            If RichiesteAlSecondo > BTOptions.Betfair.MaxRichiesteSecNG Then
                ' The lock stops concurrent callers from losing increments of the shared skip
                ' counter.
                SyncLock thisLock
                    RichiesteSkipped = RichiesteSkipped + 1
                End SyncLock
                Return Nothing
            End If

            Dim sPar As String
            sPar = ""
            If listaIDMercati.Count > 0 Then
                sPar = """marketIds"": [ " & GetStringaVirgoletteFromList(listaIDMercati) & " ]"
            End If

            ' The virtualise flag comes from the options and is written as the quoted text true or
            ' false. The currency is always the account currency.
            Dim bet As String = Await PostHttpClientRequest("{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listMarketBook"",  ""params"": {" + sPar + ", ""priceProjection"": {""priceData"": [""EX_BEST_OFFERS""],""virtualise"": """ & IIf(BTOptions.Betfair.QUOTEVIRTUALIBOOK, "true", "false") & """ , ""currencyCode"": """ & ACCOUNTCURRENCY & """ },""orderProjection"":""ALL"" },""id"": 1 }")

            ' Malformed JSON throws into the Catch below, and the function then returns Nothing.
            Dim Mercati As ListMarketBookRoot = JsonConvert.DeserializeObject(Of ListMarketBookRoot)(bet)


            Return Mercati
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Fetches the cleared orders of one market. Only SETTLED bets are requested, so a market that
    ''' is still open yields nothing.
    ''' </summary>
    Public Async Function getPLLordoByMarketID(ByVal idmercato As String) As Task(Of System.Collections.Generic.List(Of ClearedOrderSummary))

        Dim PL As listClearedOrders_Root

        Try

            ' The id is concatenated straight into the JSON text, so it must be a plain market id
            ' with no quote characters.
            Dim bet As String = Await PostHttpClientRequest("{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listClearedOrders"",  ""params"": {""betStatus"": ""SETTLED"", ""includeItemDescription"":""false"", ""marketIds"": [ """ & idmercato & """]  } ,""id"": 1  }")

            PL = JsonConvert.DeserializeObject(Of listClearedOrders_Root)(bet)

            ' Nothing is returned both when the reply has no result and when it has zero cleared
            ' orders, so callers cannot tell an empty market from a failed call.
            If Not PL Is Nothing Then
                If Not PL.result Is Nothing Then
                    If PL.result.clearedOrders.Count > 0 Then
                        Return PL.result.clearedOrders
                    End If
                End If
            End If
            Return Nothing

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return Nothing
        End Try

    End Function


    'ritorna un ID del mercato e conta lo scommesso per il costo BS nella funzione Invio Piazza se richiesta valida
    Public Async Function ListMarketCatalogue(ByVal textquery As String,
                                        ByVal listasportid As List(Of String),
                                      ByVal listaidEventi As List(Of String),
                                    ByVal listaMarketId As List(Of String),
                                   ByVal listanazioni As List(Of String),
                                  ByVal listacompetizioni As List(Of String),
                                   ByVal listavenues As List(Of String),
                                   ByVal listamarketTypeCodes As List(Of String),
                                   ByVal filtrosarannoingioco As String,
                                  ByVal filtroBSPOnly As Integer,
                                ByVal filtroingioco As String,
                                  ByVal filtroinizio As String,
                                ByVal conmieiordini As Boolean,
                                  ByVal primamercatipiuabbinate As Boolean,
                                ByVal anchedescrizione As Boolean,
                                 ByVal ancherunnermetadata As Boolean,
                                Optional ByVal overridelanguage As String = "",
                                Optional ByVal numeromassimorisultati As Integer = 1000,
                                Optional listaBetDelayModels As List(Of String) = Nothing,
                                Optional listaracetypes As List(Of String) = Nothing,
                                Optional soloconsegnali As Boolean = False,
                                Optional msgTooMuchData As Boolean = False) As Task(Of System.Collections.Generic.List(Of MarketCatalogue))

        ' The filter object is built step by step in sPar, and each optional clause gets a leading
        ' comma only when something comes before it. eventTypeIds is always written first, so sPar
        ' is never empty afterwards and every later length check adds the comma.
        Try

            ' With no internet connection, no request is sent and Nothing is returned.
            If Not StatoConnessioneInternet Then
                Return Nothing
            End If

            Dim sPar, sPar1, bet As String

            sPar = ""

            If Not listasportid Is Nothing AndAlso listasportid.Count > 0 Then
                sPar = """eventTypeIds"": [ " & String.Join(",", listasportid) & "  ]"
            Else
                ' An empty eventTypeIds array is still sent when no sport is given.
                sPar = """eventTypeIds"": []"
            End If

            ' textquery must not be Nothing, because reading Length would throw into the Catch and
            ' the call would return Nothing.
            If textquery.Length > 0 Then
                sPar = sPar & ",""textQuery"":  """ & textquery & """  "
            End If

            If Not listaidEventi Is Nothing AndAlso listaidEventi.Count > 0 Then
                sPar = sPar & ",""eventIds"": [ " & GetStringaVirgoletteFromList(listaidEventi) & " ]"
            End If


            ' In live mode the server limits the result to markets with executable or completed
            ' orders. In simulation this clause is skipped, and the list is filtered locally
            ' further down instead.
            If conmieiordini And Not ModoSIMULAZIONE Then 'solo i mercati su cui ho ordini nn cancellati
                If sPar.Length > 0 Then sPar = sPar & ","
                sPar = sPar & """withOrders"" : [ ""EXECUTABLE"",""EXECUTION_COMPLETE""]"
            End If

            ' Unlike the other lists, marketIds is added whenever the list is not Nothing, so an
            ' empty list sends an empty array.
            If Not listaMarketId Is Nothing Then
                If sPar.Length > 0 Then sPar = sPar & ","
                sPar = sPar & """marketIds"": [ " & GetStringaVirgoletteFromList(listaMarketId) & " ]"
            End If

            If Not listanazioni Is Nothing AndAlso listanazioni.Count > 0 Then
                If sPar.Length > 0 Then sPar = sPar & ","
                sPar = sPar & """marketCountries"": [ " & GetStringaVirgoletteFromList(listanazioni) & " ]"
            End If

            ' filtroBSPOnly works as a three-way switch: 0 or below leaves out bspOnly, 1 sends
            ' true, and any other positive value, such as 2, sends false.
            If filtroBSPOnly > 0 Then
                If sPar.Length > 0 Then sPar = sPar & ","
                If filtroBSPOnly = 1 Then
                    sPar = sPar & """bspOnly"": true"

                Else
                    sPar = sPar & """bspOnly"": false"
                End If

            End If

            ' Venues are sent only when the sport list contains one of these ids, and competitions
            ' only when it does not. Supplying both lists therefore never sends both filters.
            If Not listasportid Is Nothing AndAlso (listasportid.Contains("7") Or listasportid.Contains("4339")) Then 'horse/greyhounds racing

                If Not listavenues Is Nothing AndAlso listavenues.Count > 0 Then
                    If sPar.Length > 0 Then sPar = sPar & ","
                    sPar = sPar & """venues"": [ " & GetStringaVirgoletteFromList(listavenues) & " ]"
                End If

            Else

                If Not listacompetizioni Is Nothing AndAlso listacompetizioni.Count > 0 Then
                    If sPar.Length > 0 Then sPar = sPar & ","
                    sPar = sPar & """competitionIds"": [ " & GetStringaVirgoletteFromList(listacompetizioni) & " ]"
                End If

            End If

            If Not listamarketTypeCodes Is Nothing AndAlso listamarketTypeCodes.Count > 0 Then
                If sPar.Length > 0 Then sPar = sPar & ","
                sPar = sPar & """marketTypeCodes"": [ " & GetStringaVirgoletteFromList(listamarketTypeCodes) & " ]"
            End If

            If Not listaBetDelayModels Is Nothing AndAlso listaBetDelayModels.Count > 0 Then
                If sPar.Length > 0 Then sPar = sPar & ","
                sPar = sPar & """betDelayModels"": [ " & GetStringaVirgoletteFromList(listaBetDelayModels) & " ]"
            End If

            If Not listaracetypes Is Nothing AndAlso listaracetypes.Count > 0 Then
                If sPar.Length > 0 Then sPar = sPar & ","
                sPar = sPar & """raceTypes"": [ " & GetStringaVirgoletteFromList(listaracetypes) & " ]"
            End If


            If sPar.Length > 0 Then sPar = sPar & ","

            sPar = sPar & """marketBettingTypes"": [""ODDS"",""ASIAN_HANDICAP_DOUBLE_LINE"",""ASIAN_HANDICAP_SINGLE_LINE""]" 'tutti tranne range

            ' These three arguments are ready-made JSON fragments appended word for word.
            ' filtroingioco and filtroinizio are not checked for Nothing, so they must be at least
            ' empty strings.
            If Not filtrosarannoingioco Is Nothing Then
                If filtrosarannoingioco.Length > 0 Then
                    If sPar.Length > 0 Then sPar = sPar & ","
                    sPar = sPar & filtrosarannoingioco
                End If
            End If

            If filtroingioco.Length > 0 Then
                If sPar.Length > 0 Then sPar = sPar & ","
                sPar = sPar & filtroingioco
            End If

            If filtroinizio.Length > 0 Then
                If sPar.Length > 0 Then sPar = sPar & ","
                sPar = sPar & filtroinizio
            End If

            Dim marketprojectionadd As String
            marketprojectionadd = ""

            ' RUNNER_METADATA is added to the projection list only when requested, and it carries
            ' its own leading comma.
            If ancherunnermetadata Then
                marketprojectionadd = ", ""RUNNER_METADATA"""
            End If

            ' A non-empty override language takes the place of the configured one.
            Dim locale As String = modOpzioni.BTOptions.Generale.language
            If overridelanguage.Length > 0 Then locale = overridelanguage

            ' The two request bodies differ only in MARKET_DESCRIPTION and the optional metadata.
            ' Without anchedescrizione, the metadata flag has no effect.
            If anchedescrizione Then
                ' When primamercatipiuabbinate is set, the sort clause asks the server to return
                ' the most traded markets first, which matters when maxResults cuts the list.
                sPar1 = "{ ""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listMarketCatalogue"", ""params"": { ""filter"":  {" & sPar & "} , ""maxResults"": """ & numeromassimorisultati.ToString() & """,  ""currencyCode"": """ & ACCOUNTCURRENCY & """, ""locale"": """ & locale & """, " & IIf(primamercatipiuabbinate, """sort"": ""MAXIMUM_TRADED"", ", "") & """marketProjection"": [ ""COMPETITION"", ""EVENT"", ""EVENT_TYPE"", ""RUNNER_DESCRIPTION"",  ""MARKET_START_TIME"" , ""MARKET_DESCRIPTION""" & marketprojectionadd & "] }, ""id"": 1 }"
            Else
                sPar1 = "{ ""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listMarketCatalogue"", ""params"": { ""filter"":  {" & sPar & "} , ""maxResults"": """ & numeromassimorisultati.ToString() & """,  ""currencyCode"": """ & ACCOUNTCURRENCY & """, ""locale"": """ & locale & """, " & IIf(primamercatipiuabbinate, """sort"": ""MAXIMUM_TRADED"", ", "") & """marketProjection"": [ ""COMPETITION"", ""EVENT"", ""EVENT_TYPE"", ""RUNNER_DESCRIPTION"",  ""MARKET_START_TIME""] }, ""id"": 1 }"
            End If

            Dim e As String = ""

            bet = Await PostHttpClientRequest(sPar1)

            e = bet

            ' The too-much-data message appears only when the caller asked for it, and parsing
            ' continues below either way.
            If msgTooMuchData AndAlso e.Length > 0 Then
                If e.Contains("TOO_MUCH_DATA") Then
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.ListMarketCatalogue_TooMuchData, 300, 220, 10000, -1, -1, False)
                End If
            End If

            ' A reply containing INVALID_APP_KEY, or an empty reply, is rejected before parsing
            ' and yields Nothing.
            If Not e Is Nothing AndAlso e.Length > 0 AndAlso Not e.Contains("INVALID_APP_KEY") Then

                Dim Mercati As MarketCatalogueRoot = JsonConvert.DeserializeObject(Of MarketCatalogueRoot)(e)

                If Mercati Is Nothing Then Return Nothing

                If Mercati.result Is Nothing Then Return Nothing

                Dim lmc As System.Collections.Generic.List(Of MarketCatalogue) = Mercati.result

                ' Looping over a ToList copy lets Remove change lmc inside the loop without
                ' breaking the enumeration.
                If soloconsegnali Then 'prendi solo mercati che hanno o hanno avuto segnali

                    For Each mt As MarketCatalogue In lmc.ToList
                        ' A market is kept when the signals manager's list holds at least one
                        ' entry with the same market id.
                        Dim alertsegnali As modSegnali.cl_Segnale = modSegnali.GLOB_GestoreSegnali.getListaSegnali.Find(Function(x) x.marketID = mt.marketId)
                        If alertsegnali Is Nothing Then 'qui dentro ci arriva los mercato senza segnali
                            lmc.Remove(mt)
                        End If
                    Next

                End If

                ' In simulation a market is kept only when a local counterpart exists and its
                ' first runner has partly matched, fully matched or unmatched bets. For example,
                ' counts of 0, 0 and 1 keep the market, while counts of all 0 remove it. A market
                ' unknown locally is also removed.
                If conmieiordini And ModoSIMULAZIONE Then 'solo i mercati su cui ho ordini - SIMULAZIONE
                    For Each mt As MarketCatalogue In lmc.ToList
                        Dim m As clsBTMercato = getBTMercatobyID(mt.marketId)
                        If Not m Is Nothing Then
                            If Not (m.BTRunner(0).NroScAbbinateParzialmente > 0 Or m.BTRunner(0).NroScAbbinateTotalmente > 0 Or m.BTRunner(0).NroScNonAbbinate > 0) Then
                                lmc.Remove(mt)
                            End If
                        Else
                            lmc.Remove(mt)
                        End If
                    Next
                End If

                ' This is the deserialized result list itself after filtering, and it can be empty
                ' if every market was removed.
                Return lmc

            Else
                Return Nothing
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any exception, including one raised by the caller-supplied strings or by parsing, is
            ' swallowed here and reaches the caller only as Nothing.
            Return Nothing
        End Try

    End Function




End Module
