' Sostituto della libreria client dello stream Exchange di Betfair: login di identità
' (Betfair.ESAClient.Auth), solo i membri che il programma usa.
Imports System.Net
Imports Newtonsoft.Json.Linq

Namespace Betfair.ESAClient.Auth

    ''' <summary>Chiave applicazione e token di sessione usati dallo stream.</summary>
    Public Class AppKeyAndSession
        Public ReadOnly Property AppKey As String
        Public ReadOnly Property Session As String

        Public Sub New(appKey As String, session As String)
            Me.AppKey = appKey
            Me.Session = session
        End Sub
    End Class

    ''' <summary>
    ''' Fa il login interattivo su {host}/api/login (http se host è di loopback, https altrimenti)
    ''' e tiene la sessione ottenuta. _risposta è il JSON grezzo della risposta.
    ''' </summary>
    Public Class AppKeyAndSessionProvider
        Public _session As AppKeyAndSession
        Public _risposta As String
        Friend ReadOnly Host As String
        Friend ReadOnly AppKey As String
        Private ReadOnly m_utente As String
        Private ReadOnly m_password As String

        ''' <param name="password">va passata già codificata per URL: entra così nel corpo del form</param>
        Public Sub New(ssoHost As String, appKey As String, username As String, password As String)
            Host = ssoHost
            Me.AppKey = appKey
            m_utente = username
            m_password = password
        End Sub

        Public Function GetOrCreateNewSession() As AppKeyAndSession
            If _session IsNot Nothing Then Return _session
            Using wc As New WebClient
                wc.Headers("X-Application") = AppKey
                wc.Headers("Accept") = "application/json"
                wc.Headers("Content-Type") = "application/x-www-form-urlencoded"
                _risposta = wc.UploadString(If(IsLoopback(Host), "http://", "https://") & Host & "/api/login",
                                            "username=" & Uri.EscapeDataString(m_utente) & "&password=" & m_password)
            End Using
            Dim risp = JObject.Parse(_risposta)
            If CStr(risp("status")) <> "SUCCESS" Then Throw New Exception(CStr(risp("error")))
            _session = New AppKeyAndSession(AppKey, CStr(risp("token")))
            Return _session
        End Function

        ''' <summary>Vero se host (con o senza ":porta") è un indirizzo di loopback.</summary>
        Friend Shared Function IsLoopback(host As String) As Boolean
            Dim ip As IPAddress = Nothing
            Dim nome = host.Split(":"c)(0)
            Return nome = "localhost" OrElse (IPAddress.TryParse(nome, ip) AndAlso IPAddress.IsLoopback(ip))
        End Function
    End Class

End Namespace
