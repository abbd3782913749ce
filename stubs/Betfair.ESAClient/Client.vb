' Sostituto della libreria client dello stream Exchange di Betfair: connessione allo stream
' (Betfair.ESAClient.Client) e cache che la usa (ClientCache). Protocollo: JSON su righe CRLF;
' il client manda per primo l'autenticazione, poi le sottoscrizioni, e legge connection,
' status, mcm e ocm. Se l'host di identità del provider è di loopback lo stream è su quello
' stesso indirizzo in TCP semplice, altrimenti su host:porta in TLS.
Imports System.IO
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Threading
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Betfair.ESAClient

    Public Class Client
        Private ReadOnly m_host As String
        Private ReadOnly m_porta As Integer
        Private ReadOnly m_provider As AppKeyAndSessionProvider
        Private m_tcp As TcpClient
        Private m_scrittore As StreamWriter
        Private m_ultimoId As Integer
        Friend Cache As ClientCache

        ''' <summary>Registrato e basta: a connessione caduta lo stato passa comunque a STOPPED.</summary>
        Public Property AutoReconnect As Boolean = True
        Public Property Status As ConnectionStatus = ConnectionStatus.STOPPED

        Public Sub New(hostName As String, port As Integer, sessionProvider As AppKeyAndSessionProvider)
            m_host = hostName
            m_porta = port
            m_provider = sessionProvider
        End Sub

        ''' <summary>Si connette e si autentica; lancia un'eccezione con il codice d'errore se il server rifiuta.</summary>
        Public Sub Start()
            Dim sessione = m_provider.GetOrCreateNewSession()
            Dim tcp As TcpClient
            Dim flusso As Stream
            If AppKeyAndSessionProvider.IsLoopback(m_provider.Host) Then
                Dim parti = m_provider.Host.Split(":"c)
                tcp = New TcpClient(parti(0), If(parti.Length > 1, CInt(parti(1)), 80))
                flusso = tcp.GetStream
            Else
                tcp = New TcpClient(m_host, m_porta)
                Dim ssl As New SslStream(tcp.GetStream)
                ssl.AuthenticateAsClient(m_host)
                flusso = ssl
            End If
            m_tcp = tcp
            Status = ConnectionStatus.CONNECTED
            Dim lettore As New StreamReader(flusso, New Text.UTF8Encoding(False))
            m_scrittore = New StreamWriter(flusso, New Text.UTF8Encoding(False)) With {.NewLine = vbCrLf, .AutoFlush = True}
            Dim idAuth = Invia(New With {.op = "authentication", .appKey = sessione.AppKey, .session = sessione.Session})
            ' Attende lo status della richiesta di autenticazione (prima arriva "connection").
            Do
                Dim riga = lettore.ReadLine()
                If riga Is Nothing Then Throw New IOException("Connessione chiusa dal server")
                Dim msg = JsonConvert.DeserializeObject(Of ChangeMessage)(riga)
                If msg.Op = "status" AndAlso msg.Id = idAuth Then
                    If msg.StatusCode <> "SUCCESS" Then
                        tcp.Close()
                        Status = ConnectionStatus.DISCONNECTED
                        Throw New Exception(msg.ErrorCode)
                    End If
                    Exit Do
                End If
            Loop
            Status = ConnectionStatus.AUTHENTICATED
            Dim t As New Thread(Sub() Leggi(tcp, lettore)) With {.IsBackground = True, .Name = "ESA"}
            t.Start()
        End Sub

        Public Sub [Stop]()
            Status = ConnectionStatus.STOPPED
            Disconnect()
        End Sub

        Public Sub Disconnect()
            If m_tcp IsNot Nothing Then m_tcp.Close()
        End Sub

        ''' <summary>Manda un messaggio con un nuovo id; senza connessione non manda nulla. Rende l'id.</summary>
        Friend Function Invia(messaggio As Object) As Integer
            Dim id = Interlocked.Increment(m_ultimoId)
            Dim j = JObject.FromObject(messaggio, JsonSerializer.Create(New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore}))
            j.First.AddAfterSelf(New JProperty("id", id))
            Dim riga = j.ToString(Formatting.None)
            If m_scrittore Is Nothing OrElse m_tcp Is Nothing OrElse Not m_tcp.Connected Then Return id
            SyncLock m_scrittore
                m_scrittore.WriteLine(riga)
            End SyncLock
            Return id
        End Function

        ''' <summary>Legge i messaggi fino alla chiusura e li passa alla cache.</summary>
        Private Sub Leggi(tcp As TcpClient, lettore As StreamReader)
            Try
                Do
                    Dim riga = lettore.ReadLine()
                    If riga Is Nothing Then Exit Do
                    Dim msg = JsonConvert.DeserializeObject(Of ChangeMessage)(riga)
                    Select Case msg.Op
                        Case "mcm"
                            For Each mc In If(msg.Mc, New List(Of MarketChange))
                                Cache?.MarketCache.OnMarketChange(mc)
                            Next
                        Case "ocm"
                            For Each oc In If(msg.Oc, New List(Of OrderMarketChange))
                                Cache?.OrderCache.OnOrderChange(oc)
                            Next
                        Case "status"
                            ' Un rifiuto che chiude la connessione (sessione non valida) chiede un nuovo login.
                            If msg.ConnectionClosed Then Status = ConnectionStatus.DISCONNECTED
                    End Select
                Loop
            Catch ex As Exception
            End Try
            tcp.Close()
            If tcp Is m_tcp AndAlso Status <> ConnectionStatus.DISCONNECTED Then Status = ConnectionStatus.STOPPED
        End Sub
    End Class

    ''' <summary>Client più le cache dei mercati e degli ordini che i suoi messaggi aggiornano.</summary>
    Public Class ClientCache
        Public ReadOnly Property Client As Client
        Public ReadOnly Property MarketCache As New MarketCache
        Public ReadOnly Property OrderCache As New OrderCache
        Public Property ConflatMs As Long?
        Public Property MarketDataFilter As MarketDataFilter

        Public Sub New(client As Client)
            Me.Client = client
            client.Cache = Me
        End Sub

        Public ReadOnly Property Status As ConnectionStatus
            Get
                Return Client.Status
            End Get
        End Property

        Public Sub Start()
            Client.Start()
        End Sub

        Public Sub [Stop]()
            Client.Stop()
        End Sub

        Public Sub SubscribeMarkets(ParamArray markets As String())
            Client.Invia(New With {.op = "marketSubscription", .marketFilter = New With {.marketIds = markets},
                                   .marketDataFilter = MarketDataFilter?.PerMessaggio, .conflateMs = ConflatMs})
            If Client.Status = ConnectionStatus.AUTHENTICATED Then Client.Status = ConnectionStatus.SUBSCRIBED
        End Sub

        Public Sub SubscribeOrders()
            Client.Invia(New With {.op = "orderSubscription", .orderFilter = New With {.includeOverallPosition = True}, .segmentationEnabled = False})
        End Sub
    End Class

End Namespace
