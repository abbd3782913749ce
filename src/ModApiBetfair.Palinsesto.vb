' Defines JSON-mapped classes for exchange replies and two HTTP helpers. PostHttpClientRequest
' sends a JSON body through the shared HTTPClientBF, keeps request counters under thisLock, and
' returns the reply text. GetPalinsesto builds a navigation-menu URL from the jurisdiction and
' language and fetches it with a short-lived HttpClient. It then deserializes the result into a
' BetfairNodesRoot whose children nest BetfairNode objects to any depth. Both helpers catch every
' exception and report failure through their return value instead of throwing.
Imports System.Diagnostics.Process
Imports System.Net
Imports System.Threading
Imports System.Web
Imports Betfair.ESAClient.Auth
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Text
Imports System.Text.Json
Imports Betfair.ESASwagger.Model
Imports System.Net.Http.Headers
Imports System.Runtime.CompilerServices
Imports SyriRen.ModApiBetfair.Itemdescription



Partial Module ModApiBetfair

    Partial Public Class Itemdescription
        Public Property marketType() As String
        Public Property marketStartTime() As DateTime
        Public Property runnerDesc() As String
        Public Property numberOfWinners() As Integer
    End Class

    ''' <summary>
    ''' Envelope of a JSON-RPC reply: result holds one entry per event type, each pairing the type
    ''' with its market count, and id is the JSON-RPC request id.
    ''' </summary>
    Public Class listEventTypes_Root
        Public Property jsonrpc As String
        Public Property result As List(Of ListEventTypesResult)
        Public Property id As Integer
    End Class

    Public Class ListEventTypesResult
        Public Property eventType() As Eventtype
        Public Property marketCount As Integer
    End Class

    Public Class Eventtype
        Public Property id() As String
        Public Property name() As String
    End Class

    ''' <summary>
    ''' Root of the navigation tree; id is an Integer here while BetfairNode.id is a String, so ids
    ''' from the two levels must be compared as text.
    ''' </summary>
    Public Class BetfairNodesRoot
        Public Property type As String
        Public Property name As String
        Public Property id As Integer
        Public Property children As List(Of BetfairNode)
    End Class

    ''' <summary>
    ''' A single class serves every node kind at every depth, so properties a kind lacks stay
    ''' Nothing; NullValueHandling.Ignore skips explicit JSON nulls, and the Date? and Integer?
    ''' types keep a missing time or winner count distinct from zero.
    ''' </summary>
    Public Class BetfairNode
        <JsonProperty("type", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property type As String

        <JsonProperty("name", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property name As String

        <JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property id As String

        <JsonProperty("countryCode", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property countryCode As String

        <JsonProperty("children", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property children As List(Of BetfairNode)

        <JsonProperty("startTime", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property startTime As Date?

        <JsonProperty("venue", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property venue As String

        <JsonProperty("raceNumber", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property raceNumber As String

        <JsonProperty("exchangeId", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property exchangeId As String

        <JsonProperty("marketType", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property marketType As String

        <JsonProperty("numberOfWinners", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property numberOfWinners As Integer?

        <JsonProperty("marketStartTime", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property marketStartTime As Date?
    End Class

    ''' <summary>
    ''' Posts jsonString to the base address of HTTPClientBF through an empty relative URI. Returns
    ''' Nothing when that client does not exist yet and an empty string on any failure, so callers
    ''' must treat both as no data.
    ''' </summary>
    Public Async Function PostHttpClientRequest(ByVal jsonString As String) As Task(Of String)
        Try
            If HTTPClientBF Is Nothing Then Return Nothing
            Dim jsonstringContent As StringContent = New StringContent(jsonString, Encoding.UTF8, "application/json")
            ' RichiesteAlSecondo counts every attempt. RichiesteInElaborazione counts in-flight
            ' calls and is decremented on both the success and the error path, so it returns to
            ' its earlier value.
            SyncLock thisLock
                RichiesteAlSecondo += 1
                RichiesteInElaborazione += 1
            End SyncLock
            ' ConfigureAwait(False) lets the rest of the method resume on a pool thread, so
            ' nothing after this point may touch UI state.
            Dim response As HttpResponseMessage = Await HTTPClientBF.PostAsync("", jsonstringContent).ConfigureAwait(False)
            If Not response.IsSuccessStatusCode Then
                jsonstringContent.Dispose()
                response.Dispose()
            End If
            ' On a non-success status this throws HttpRequestException, which sends control to the
            ' Catch so the call is counted as an error.
            response.EnsureSuccessStatusCode()
            Dim responseJson = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
            jsonstringContent.Dispose()
            response.Dispose()

            SyncLock thisLock
                RichiesteInElaborazione -= 1
            End SyncLock
            Return responseJson
        Catch ex As Exception
            SyncLock thisLock
                RichiesteErrore += 1
                RichiesteInElaborazione -= 1
            End SyncLock
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing on any exception, including the 5-second timeout or malformed JSON.
    ''' </summary>
    Public Async Function GetPalinsesto() As Task(Of BetfairNodesRoot)
        Try
            Dim url As String
            ' IT and ES each get their own base address from AESD, and every other value uses a
            ' third; the language code and menu path are then appended.
            If ExchangeJurisdiction = "IT" Then
                url = AESD("i5MHs8U8G2fF44ohwELsZr==rbvkt04UGSjtXO1Ec9QCX0J/+PoAJjUZkVqH0VO28a26WhjRRhXJR/LUm9YQbkTPX5o+xR8ZDGHqO/2xLq4z1B==", API_KEY) & BTOptions.Generale.language & "/navigation/menu.json"
            ElseIf ExchangeJurisdiction = "ES" Then
                url = AESD("++8q+5cF9NPTNzyGuac/pD==/tmInHXjFcM8t9mXQXezFX5+sHGhJsTfIHs+NFELVe7p5W52piMegWaqu7ngEsgbJdOsfjLn6b7v6mC6qP5Wty==", API_KEY) & BTOptions.Generale.language & "/navigation/menu.json"
            Else
                url = AESD("6etOApU1nkTAqhRiUcvhYr==KUr8Sd013UgNiC2HS8N9cNLYY+/ygHurwvqXcp/ME1k3U6grTPmKw0irQrCpjqfGU//j+9+F8ipAkYXEDtG4yv==", API_KEY) & BTOptions.Generale.language & "/navigation/menu.json"
            End If
            ' A non-empty ServerLocaleBF overrides the jurisdiction choice and builds the URL
            ' through UrlApiBF with the same language and path.
            If ServerLocaleBF().Length > 0 Then url = UrlApiBF("/exchange/betting/rest/v1/" & BTOptions.Generale.language & "/navigation/menu.json")

            ' Automatic decompression matches the Accept-Encoding header set below, so
            ' responseBytes arrive already inflated.
            Dim httpClientHandler As HttpClientHandler = New HttpClientHandler()
            httpClientHandler.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate
            ' A new client is made for each call; disposing it through Using also disposes the
            ' handler.
            Using client As HttpClient = New HttpClient(httpClientHandler)

            With client
                .DefaultRequestHeaders.Accept.Clear()
                .DefaultRequestHeaders.TryAddWithoutValidation("Accept", "application/json")
                .DefaultRequestHeaders.TryAddWithoutValidation("Accept-Encoding", "gzip, deflate")
                .DefaultRequestHeaders.TryAddWithoutValidation("Connection", "keep-alive")
                ' Unlike TryAddWithoutValidation, Add throws if the value is rejected as a header,
                ' and the Catch turns that into Nothing.
                .DefaultRequestHeaders.Add("X-Application", ApiKey)
                .DefaultRequestHeaders.Add("X-Authentication", sessToken)
                .Timeout = TimeSpan.FromSeconds(5)
            End With

            Using response As HttpResponseMessage = Await client.GetAsync(New Uri(url))
            ' The bytes are decoded explicitly as UTF-8, whatever charset the reply declares.
            Dim responseBytes = Await response.Content.ReadAsByteArrayAsync()
            Return JsonConvert.DeserializeObject(Of BetfairNodesRoot)(Encoding.UTF8.GetString(responseBytes, 0, responseBytes.Length))
            End Using
            End Using
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim s As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From param In x.GetParameters Select String.Format("{0} {1}", param.ParameterType, param.Name)).ToArray))
            Return Nothing
        End Try
    End Function

End Module
