' Builds JSON-RPC request bodies for the SportsAPING list methods (countries, market types,
' competitions, venues), posts them through PostHttpClientRequest and deserializes the reply into
' the matching result type with Newtonsoft.Json. Each request function first checks
' StatoConnessioneInternet, assembles its "filter" object by string concatenation, and adds the
' locale from BTOptions.Generale.language. On no connection, an empty reply or any exception, each
' request function returns Nothing. A separate function downloads a text into the shared
' BFLiveVideoString and resets listaeventiconvideo.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Web

Partial Public Module ModApiBetfair


#Region "Paesi e Eventi"

    ''' <summary>
    ''' Asks for the countries that have markets of one sport within a start-time window; idsport
    ''' goes inside quotes, so it is a single id. datafin is read only when dataini is given, so
    ''' callers pass both together.
    ''' </summary>
    Public Async Function listCountries(idsport As String, Optional dataini As Date = Nothing, Optional datafin As Date = Nothing) As Task(Of listCountriesResult)

        Try

            If StatoConnessioneInternet = False Then Return Nothing

            Dim myDataIniz As Date
            Dim myDataFine As Date

            ' An omitted Date equals Date.MinValue, which is what Nothing compares to, so leaving
            ' out dataini selects the default window in the Else branch.
            If dataini <> Nothing Then

                ' DateSerial drops the time of day, giving local midnight; converting to UTC then
                ' shifts it by the local offset. For example, at UTC+2 the start becomes 22:00 UTC
                ' of the previous day.
                myDataIniz = DateSerial(dataini.Year, dataini.Month, dataini.Day)
                myDataIniz = myDataIniz.ToUniversalTime
                myDataFine = DateSerial(datafin.Year, datafin.Month, datafin.Day)
                myDataFine = myDataFine.ToUniversalTime
                ' Adding 24 hours to the UTC form of datafin's local midnight makes the last
                ' selected day fully included.
                myDataFine = myDataFine.AddHours(24)

            Else
                ' Default window runs from 8 hours before now to 12 months after now, both in UTC.
                myDataIniz = Now
                myDataIniz = myDataIniz.ToUniversalTime
                myDataIniz = myDataIniz.AddHours(-8)

                myDataFine = Now
                myDataFine = myDataFine.ToUniversalTime
                myDataFine = myDataFine.AddMonths(12)
            End If

            Dim postData As String = "{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listCountries"", ""params"": { ""filter"": { ""eventTypeIds"": [ """ & idsport & """ ]  , ""marketStartTime"" : {""from"":""" & daDataAStringa(myDataIniz) & """,""to"":""" & daDataAStringa(myDataFine) & """}  }  , ""locale"": """ & BTOptions.Generale.language & """ }, ""id"": 1 }"
            Dim mystringjson As String = Await PostHttpClientRequest(postData)

            If mystringjson IsNot Nothing AndAlso mystringjson.Length > 0 Then
                Dim risultati As listCountriesResult = JsonConvert.DeserializeObject(Of listCountriesResult)(mystringjson)
                Return risultati
            End If

            Return Nothing

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim Methodname As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", (From P In metodo.GetParameters Select CStr(String.Format("{0} {1}", P.ParameterType, P.Name))).ToArray))
            ' Whatever fails in building, posting or parsing ends here with Nothing, the same
            ' value returned for no connection or an empty reply.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Unlike listCompetitions and listVenues, this takes plain lists and has
    ''' GetStringaVirgoletteFromList format them for the JSON arrays; a Nothing or empty list leaves
    ''' that key out of the filter.
    ''' </summary>
    Public Async Function ListMarketTypes(idsport As String, elencopaesi As List(Of String), elencocompetizioni As List(Of String)) As Task(Of listMarketTypes_Root)

        Try

            If StatoConnessioneInternet = False Then Return Nothing

            Dim myfilter As String = """filter"": {  ""eventTypeIds"": [ """ & idsport & """ ]"
            If elencopaesi IsNot Nothing AndAlso elencopaesi.Count > 0 Then myfilter = myfilter & ",""marketCountries"": [ " & GetStringaVirgoletteFromList(elencopaesi) & " ]"

            If elencocompetizioni IsNot Nothing AndAlso elencocompetizioni.Count > 0 Then

                ' The same list is sent under a different filter key depending on the sport id, so
                ' changing the id check changes which key the server receives.
                If idsport = "7" Or idsport = "4339" Then

                    'CORSE ANIMALI
                    myfilter = myfilter & ",""venues"": [ " & GetStringaVirgoletteFromList(elencocompetizioni) & " ]"

                Else

                    'ALTRI SPORT
                    myfilter = myfilter & ",""competitionIds"": [ " & GetStringaVirgoletteFromList(elencocompetizioni) & " ]"

                End If

            End If
            ' This appends the last key and the "}" that closes the filter opened at the start, so
            ' any further filter key must be added before this line.
            myfilter = myfilter & ",""marketBettingTypes"": [""ODDS"",""ASIAN_HANDICAP_DOUBLE_LINE"",""ASIAN_HANDICAP_SINGLE_LINE""]}"

            Dim postData As String = "{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listMarketTypes"", ""params"": {" & myfilter & ",""locale"": """ & BTOptions.Generale.language & """ }, ""id"": 1 }"
            Dim mystringjson As String = Await PostHttpClientRequest(postData)

            ' A Nothing reply raises on Length, and the Catch then returns Nothing.
            If mystringjson.Length > 0 Then
                Dim risultati As listMarketTypes_Root = JsonConvert.DeserializeObject(Of listMarketTypes_Root)(mystringjson)
                Return risultati
            End If

            Return Nothing

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim Methodname As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", (From P In metodo.GetParameters Select CStr(String.Format("{0} {1}", P.ParameterType, P.Name))).ToArray))
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' elencopaesi and elencoeventids are pasted raw into JSON arrays, so the caller must pass
    ''' already quoted, comma-separated values; an empty string omits the key, and Nothing raises on
    ''' Length and ends in the Catch.
    ''' </summary>
    Public Async Function listCompetitions(idsport As String, elencopaesi As String, elencoeventids As String, Optional dataini As Date = Nothing, Optional datafin As Date = Nothing) As Task(Of listCompetitionsResult)

        Try

            If StatoConnessioneInternet = False Then Return Nothing

            Dim filteventid As String = ""
            If elencoeventids.Length > 0 Then filteventid = ", ""eventIds"": [ " & elencoeventids & " ]"

            Dim filtData As String = ""
            ' The date filter uses the same whole-day UTC window as listCountries, but with no
            ' dates there is no marketStartTime restriction at all.
            If dataini <> Nothing Then

                Dim myDataIniz As Date = DateSerial(dataini.Year, dataini.Month, dataini.Day)
                myDataIniz = myDataIniz.ToUniversalTime
                Dim myDataFine As Date = DateSerial(datafin.Year, datafin.Month, datafin.Day)
                myDataFine = myDataFine.ToUniversalTime
                myDataFine = myDataFine.AddHours(24)

                filtData = ", ""marketStartTime"" : {""from"":""" & daDataAStringa(myDataIniz) & """,""to"":""" & daDataAStringa(myDataFine) & """}"

            End If

            Dim filtercountries As String
            If elencopaesi.Length > 0 Then
                ' Both branches end with ", " because the locale key is appended right after the
                ' filter in postData.
                filtercountries = """filter"": {  ""eventTypeIds"": [ """ & idsport & """ ], ""marketCountries"": [ " & elencopaesi & " ] " + filteventid + filtData + "} , "
            Else
                filtercountries = """filter"": {  ""eventTypeIds"": [ """ & idsport & """ ] " + filteventid + filtData + " } , "
            End If

            Dim postData As String = "{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listCompetitions"", ""params"": {" & filtercountries & """locale"": """ & BTOptions.Generale.language & """ }, ""id"": 1 }"
            Dim mystringjson As String = Await PostHttpClientRequest(postData)

            If mystringjson IsNot Nothing AndAlso mystringjson.Length > 0 Then
                Dim risultati As listCompetitionsResult = JsonConvert.DeserializeObject(Of listCompetitionsResult)(mystringjson)
                Return risultati
            End If

            Return Nothing

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim Methodname As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", (From P In metodo.GetParameters Select CStr(String.Format("{0} {1}", P.ParameterType, P.Name))).ToArray))
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same filter construction as listCompetitions, sent to listVenues and deserialized into
    ''' listVenuesResult.
    ''' </summary>
    Public Async Function listVenues(idsport As String, elencopaesi As String, elencoeventids As String, Optional dataini As Date = Nothing, Optional datafin As Date = Nothing) As Task(Of listVenuesResult)

        Try

            If StatoConnessioneInternet = False Then Return Nothing

            Dim filteventid As String
            If elencoeventids.Length > 0 Then
                filteventid = ", ""eventIds"": [ " & elencoeventids & " ]"
            Else
                filteventid = ""
            End If

            Dim filtData As String = ""
            ' With no dataini, no start-time restriction is added; otherwise the window spans
            ' whole local days converted to UTC.
            If dataini <> Nothing Then

                Dim myDataIniz As Date = DateSerial(dataini.Year, dataini.Month, dataini.Day)
                myDataIniz = myDataIniz.ToUniversalTime
                Dim myDataFine As Date = DateSerial(datafin.Year, datafin.Month, datafin.Day)
                myDataFine = myDataFine.ToUniversalTime
                myDataFine = myDataFine.AddHours(24)

                filtData = ", ""marketStartTime"" : {""from"":""" & daDataAStringa(myDataIniz) & """,""to"":""" & daDataAStringa(myDataFine) & """}"

            End If

            Dim filtercountries As String
            If elencopaesi.Length > 0 Then
                ' The filter closes here and the trailing comma is kept so that the locale can
                ' follow in postData.
                filtercountries = """filter"": {  ""eventTypeIds"": [ """ & idsport & """ ], ""marketCountries"": [ " & elencopaesi & " ] " + filteventid + filtData + "} , "
            Else
                filtercountries = """filter"": {  ""eventTypeIds"": [ """ & idsport & """ ] " + filteventid + filtData + " } , "
            End If

            Dim postData As String = "{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listVenues"", ""params"": {" & filtercountries & """locale"": """ & BTOptions.Generale.language & """ }, ""id"": 1 }"

            Dim mystringjson As String = Await PostHttpClientRequest(postData)

            If mystringjson.Length > 0 Then
                Dim risultati As listVenuesResult = JsonConvert.DeserializeObject(Of listVenuesResult)(mystringjson)
                Return risultati
            End If

            Return Nothing

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim Methodname As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", (From P In metodo.GetParameters Select CStr(String.Format("{0} {1}", P.ParameterType, P.Name))).ToArray))
            Return Nothing
        End Try

    End Function

#End Region

#Region "LeggiVideo"

    ''' <summary>
    ''' Downloads a text into BFLiveVideoString and reports success as True or failure as False.
    ''' listaeventiconvideo is replaced with an empty list before the download, so it is empty after
    ''' every call whatever the outcome.
    ''' </summary>
    Public Async Function readLiveVideoString() As Task(Of Boolean)

        ' The address is produced at run time by AESD from a stored string together with API_KEY.
        Dim myweblink As String = AESD("euIBiLJibkC3SthWR1Nd9w==3efWOZh6JLBTpiQx0oCIL6H+bRAc3pXdv+5uMTSfsNrRbBrFm/CdtTLwLdTFZXf3kysV+oRxCbilGGYo7xrsju==", API_KEY)

        listaeventiconvideo = New List(Of String)

        Try

            Using client As New HttpClient
                ' A fresh HttpClient per call, disposed by Using, with a 12-second limit; a
                ' timeout surfaces as an exception and goes to the Catch.
                client.Timeout = TimeSpan.FromSeconds(12)
                BFLiveVideoString = Await client.GetStringAsync(myweblink)
            End Using

            Return True

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim Methodname As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", (From P In metodo.GetParameters Select CStr(String.Format("{0} {1}", P.ParameterType, P.Name))).ToArray))
            ' On failure the shared string is set to empty rather than left with its previous
            ' content, so readers of BFLiveVideoString see no data instead of stale data.
            BFLiveVideoString = ""
            Return False
        End Try

    End Function

#End Region

End Module
