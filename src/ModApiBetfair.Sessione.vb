' ModApiBetfair: sessione Betfair (login, keep-alive, logout), client HTTP delle API-NG di trading,
' contatori delle richieste, heartbeat, elenco sport e video live.
' Gli indirizzi sono quelli di Betfair per giurisdizione; con la chiave INI BetFair/ServerLocale
' (127.0.0.1:PORTA) tutte le chiamate vanno a quell'indirizzo, con gli stessi percorsi.
Imports System.Globalization
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

Partial Public Module ModApiBetfair

#Region "Sessione"

    Public sessToken As String = ""
    Public ApiKey As String = ""
    Public BFUser As String = ""
    Public lastLoginDate As Date = Date.MinValue

    ''' <summary>Dati dell'account letti da getAccountDetails.</summary>
    Public BFnome As String = ""
    Public BFcognome As String = ""
    Public BFAccountCountry As String = ""
    ''' <summary>Scadenza dell'abbonamento letta dallo storico sottoscrizioni.</summary>
    Public BFScadenza As Date = Date.MinValue

    ''' <summary>
    ''' Indirizzo del server indicato nell'INI (BetFair/ServerLocale), "" se non impostato.
    ''' </summary>
    Friend Function ServerLocaleBF() As String
        Return leggiChiaveINI("BetFair", "ServerLocale", "")
    End Function

    ''' <summary>
    ''' URL completo di un percorso delle API Betfair per la giurisdizione corrente.
    ''' </summary>
    Friend Function UrlApiBF(percorso As String) As String
        Dim locale As String = ServerLocaleBF()
        If locale.Length > 0 Then Return "http://" & locale & percorso
        Select Case ExchangeJurisdiction
            Case "IT" : Return "https://api.betfair.it" & percorso
            Case "ES" : Return "https://api.betfair.es" & percorso
            Case Else : Return "https://api.betfair.com" & percorso
        End Select
    End Function

    ''' <summary>
    ''' Crea un client JSON-RPC verso un servizio Betfair con le intestazioni di applicazione e sessione.
    ''' </summary>
    Friend Function CreaClientJsonBF(percorso As String) As HttpClient
        Dim handler As New HttpClientHandler With {.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate}
        Dim client As New HttpClient(handler) With {.BaseAddress = New Uri(UrlApiBF(percorso)), .Timeout = TimeSpan.FromSeconds(15)}
        client.DefaultRequestHeaders.TryAddWithoutValidation("Accept", "application/json")
        client.DefaultRequestHeaders.Add("X-Application", ApiKey)
        client.DefaultRequestHeaders.Add("X-Authentication", sessToken)
        Return client
    End Function

    ''' <summary>
    ''' Login: con ServerLocale impostato l'identità è quella del server locale al posto di IDENTITYSSO.
    ''' </summary>
    Public Function BFSessionLogin(utente As String, password As String, ByRef errore As String) As Boolean
        Dim locale As String = ServerLocaleBF()
        If locale.Length > 0 Then IDENTITYSSO = locale
        Return ESA_Login(ApiKey, utente, password, errore)
    End Function

    ''' <summary>
    ''' Chiamata al servizio di identità (keepAlive, logout); True se lo stato è SUCCESS.
    ''' </summary>
    Private Function ChiamataIdentita(percorso As String, ByRef errore As String) As Boolean
        Try
            Dim locale As String = ServerLocaleBF()
            Dim url As String = If(locale.Length > 0, "http://" & locale, "https://" & IDENTITYSSO) & percorso
            Using client As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
                client.DefaultRequestHeaders.TryAddWithoutValidation("Accept", "application/json")
                client.DefaultRequestHeaders.Add("X-Application", ApiKey)
                client.DefaultRequestHeaders.Add("X-Authentication", sessToken)
                ' Sent from a pool thread: waited on from the interface thread (the keep-alive and logout
                ' timers), Mono would post the reply back to that same blocked thread.
                Dim risposta As String = Task.Run(Function() client.PostAsync(url, New StringContent("")).Result.Content.ReadAsStringAsync()).Result
                Dim esito As Dictionary(Of String, Object) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(risposta)
                If CStr(esito("status")) = "SUCCESS" Then Return True
                errore = CStr(esito("error"))
            End Using
        Catch ex As Exception
            errore = ex.Message
        End Try
        Return False
    End Function

    Public Function KeepAlive(ByRef errore As String) As Boolean
        Return ChiamataIdentita("/api/keepAlive", errore)
    End Function

    ''' <summary>
    ''' Chiude la sessione Betfair e il flusso ESA.
    ''' </summary>
    Public Function LogoutSessione(ByRef messaggio As String) As Boolean
        Dim esito As Boolean = ChiamataIdentita("/api/logout", messaggio)
        If esito Then ESAStop()
        Return esito
    End Function

#End Region

#Region "Client trading e contatori"

    ''' <summary>Client delle richieste di trading (betting JSON-RPC), usato da PostHttpClientRequest.</summary>
    Public HTTPClientBF As HttpClient

    Public thisLock As New Object
    Public RichiesteAlSecondo As Integer
    Public RichiesteInElaborazione As Integer
    Public RichiesteSkipped As Integer
    Public RichiesteErrore As Integer
    ''' <summary>Campioni di richieste al secondo e relativi istanti (OADate) per il grafico API.</summary>
    Public NGapicallsQueue As Queue
    Public NGapicallsdateQueue As Queue

    Public Sub CreateClientBF()
        HTTPClientBF?.Dispose()
        HTTPClientBF = CreaClientJsonBF("/exchange/betting/json-rpc/v1")
    End Sub

    ''' <summary>
    ''' Data in formato ISO 8601 UTC, come la vogliono i filtri delle API Betfair.
    ''' </summary>
    Public Function daDataAStringa(data As Date) As String
        Return data.ToUniversalTime.ToString("yyyy-MM-ddTHH:mm:ssZ", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Tipo dei punti del grafico usati per le candele: le quote abbinate.</summary>
    Public Enum tipodato
        Backed = tipoPuntoGrafico.QUOTA
        Layed = tipoPuntoGrafico.QUOTA
    End Enum

#End Region

#Region "Sport e palinsesto"

    Public lastPalinsesto As Date
    Public lastListEventTypes As Date

    ''' <summary>
    ''' Legge l'elenco degli sport in modSports.listasports.
    ''' </summary>
    Public Sub ListEventTypes()
        Try
            Dim risposta As String = PostHttpClientRequest("{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listEventTypes"", ""params"": {""filter"": {}, ""locale"": """ & BTOptions.Generale.language & """}, ""id"": 1}").Result
            Dim sport As listEventTypes_Root = JsonConvert.DeserializeObject(Of listEventTypes_Root)(risposta)
            If sport?.result IsNot Nothing Then
                modSports.listasports = sport.result
                lastListEventTypes = Now
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Video"

    Public BFLiveVideoString As String = ""
    Public listaeventiconvideo As New List(Of String)
    Public lastLiveVideo As Date

    ''' <summary>
    ''' True se l'evento compare nell'elenco degli eventi con video live.
    ''' </summary>
    Public Function isVideoAvailable(idevento As String) As Boolean
        If String.IsNullOrEmpty(BFLiveVideoString) OrElse listaeventiconvideo Is Nothing Then Return False
        If listaeventiconvideo.Count = 0 Then
            For Each m As RegularExpressions.Match In RegularExpressions.Regex.Matches(BFLiveVideoString, "\d+")
                listaeventiconvideo.Add(m.Value)
            Next
        End If
        Return listaeventiconvideo.Contains(idevento)
    End Function

#End Region

#Region "Heartbeat"

    Private HTTPClientHB As HttpClient

    Public Sub CreateClientHB()
        HTTPClientHB?.Dispose()
        HTTPClientHB = CreaClientJsonBF("/exchange/heartbeat/json-rpc/v1")
    End Sub

    ''' <summary>
    ''' Heartbeat: se non arriva entro il tempo indicato Betfair annulla le scommesse non abbinate.
    ''' </summary>
    Private Sub HBInvia(secondi As Integer)
        Try
            If HTTPClientHB Is Nothing Then Exit Sub
            HTTPClientHB.PostAsync("", New StringContent("{""jsonrpc"": ""2.0"", ""method"": ""HeartbeatAPING/v1.0/heartbeat"", ""params"": {""preferredTimeoutSeconds"": " & secondi.ToString & "}, ""id"": 1}", Encoding.UTF8, "application/json")).Wait()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub HBPerformHeartBeat()
        HBInvia(180)
    End Sub

    ''' <summary>
    ''' Un timeout di 0 secondi disattiva l'heartbeat sul server.
    ''' </summary>
    Public Sub HBDisattivaHeartBeat()
        HBInvia(0)
        HTTPClientHB?.Dispose()
        HTTPClientHB = Nothing
    End Sub

#End Region

End Module
