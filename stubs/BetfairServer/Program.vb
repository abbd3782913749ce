' Sostituto in stubs/ dei server di Betfair (login, JSON-RPC scommesse e account, menu di
' navigazione, stream) e del server risultati del programma (GET /, Risultati.vb), su 127.0.0.1 alla
' porta data sulla riga di comando. Una sola porta: una connessione il cui primo byte è '{' è lo
' stream, ogni altra è HTTP/1.1.
' Avvio: mono BetfairServer.exe PORTA [dati.json]
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module Program

    Sub Main(args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8787)
        Dim percorso As String = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dati.json"))
        Dati.Carica(percorso)
        Flusso.Inizializza()
        Dim ascolto As New TcpListener(IPAddress.Loopback, porta)
        ascolto.Start()
        Console.WriteLine("Sostituto dei server di Betfair su 127.0.0.1:" & porta & " (dati: " & percorso & ")")
        Dim orologio As New Thread(AddressOf Flusso.Orologio) With {.IsBackground = True}
        orologio.Start()
        Do
            Dim c As TcpClient = ascolto.AcceptTcpClient()
            Dim t As New Thread(Sub() Connessione(c)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Sub Connessione(c As TcpClient)
        Try
            c.NoDelay = True
            Dim s As NetworkStream = c.GetStream()
            Dim primo As Integer = s.ReadByte()
            If primo = AscW("{"c) Then
                Flusso.Servi(c, s)
            ElseIf primo >= 0 Then
                ServiHttp(s, primo)
            End If
        Catch ex As Exception
        End Try
        c.Close()
    End Sub

    ' HTTP/1.1 minimo: riga di richiesta, intestazioni, corpo di Content-Length byte; connessione tenuta aperta.
    Private Sub ServiHttp(s As NetworkStream, primo As Integer)
        Do
            Dim testa As New StringBuilder()
            If primo >= 0 Then testa.Append(ChrW(primo))
            primo = -1
            Do Until testa.ToString().EndsWith(vbCrLf & vbCrLf)
                Dim b As Integer = s.ReadByte()
                If b < 0 Then Return
                testa.Append(ChrW(b))
            Loop
            Dim righe() As String = testa.ToString().Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim parti() As String = righe(0).Split(" "c)
            Dim intestazioni As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each r In righe.Skip(1)
                Dim i As Integer = r.IndexOf(":"c)
                If i > 0 Then intestazioni(r.Substring(0, i).Trim()) = r.Substring(i + 1).Trim()
            Next
            Dim lunghezza As Integer = If(intestazioni.ContainsKey("Content-Length"), CInt(intestazioni("Content-Length")), 0)
            If intestazioni.ContainsKey("Expect") Then
                Dim continua() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                s.Write(continua, 0, continua.Length)
            End If
            Dim corpo(lunghezza - 1) As Byte
            Dim letti As Integer = 0
            While letti < lunghezza
                Dim n As Integer = s.Read(corpo, letti, lunghezza - letti)
                If n <= 0 Then Return
                letti += n
            End While
            Dim stato As Integer = 200
            Dim risposta As String = Rispondi(parti(0), parti(1), intestazioni, Encoding.UTF8.GetString(corpo), stato)
            Dim uscita() As Byte = Encoding.UTF8.GetBytes(risposta)
            Dim intest As String = "HTTP/1.1 " & stato & If(stato = 200, " OK", " Not Found") & vbCrLf &
                "Content-Type: application/json; charset=utf-8" & vbCrLf &
                "Content-Length: " & uscita.Length & vbCrLf & vbCrLf
            Dim h() As Byte = Encoding.ASCII.GetBytes(intest)
            s.Write(h, 0, h.Length)
            s.Write(uscita, 0, uscita.Length)
            s.Flush()
            If intestazioni.ContainsKey("Connection") AndAlso intestazioni("Connection").ToLower() = "close" Then Return
        Loop
    End Sub

    Private Function Rispondi(metodo As String, url As String, intestazioni As Dictionary(Of String, String), corpo As String, ByRef stato As Integer) As String
        Dim percorso As String = url.Split("?"c)(0).TrimEnd("/"c)
        Dim appKey As String = If(intestazioni.ContainsKey("X-Application"), intestazioni("X-Application"), "")
        Dim token As String = If(intestazioni.ContainsKey("X-Authentication"), intestazioni("X-Authentication"), "")
        Console.WriteLine(metodo & " " & percorso & " " & If(corpo.Length > 200, corpo.Substring(0, 200) & "...", corpo))
        SyncLock Dati.Blocco
            ' Any path ending in /api/login logs in here, whatever the host.
            If percorso = "/api/login" Then Return Accesso(corpo, appKey)
            If percorso = "/api/keepAlive" OrElse percorso = "/api/logout" Then
                ' A token stays valid here until logout, so keepAlive only checks that it exists.
                ' Betfair expires sessions that are not kept alive.
                Dim valida As Boolean = Dati.Sessioni.Contains(token)
                If valida AndAlso percorso = "/api/logout" Then Dati.Sessioni.Remove(token)
                Return JsonConvert.SerializeObject(New With {.token = token, .product = appKey, .status = If(valida, "SUCCESS", "FAIL"), .[error] = If(valida, "", "NO_SESSION")})
            End If
            If percorso.StartsWith("/exchange/betting/rest/v1/") AndAlso percorso.EndsWith("/navigation/menu.json") Then
                Return Scambio.Menu().ToString(Formatting.None)
            End If
            ' Any /exchange/…/json-rpc/v1 path here runs every method, betting and account alike.
            ' Betfair serves betting methods and account methods on separate endpoints.
            If percorso.StartsWith("/exchange/") AndAlso percorso.EndsWith("/json-rpc/v1") AndAlso metodo = "POST" Then
                Return Scambio.JsonRpc(corpo, token)
            End If
            If percorso = "" AndAlso metodo = "GET" Then Return Risultati.Documento()
        End SyncLock
        stato = 404
        Return "{}"
    End Function

    ' Login interattivo: campi del modulo username e password.
    Private Function Accesso(corpo As String, appKey As String) As String
        Dim campi As New Dictionary(Of String, String)
        For Each coppia In corpo.Split("&"c)
            Dim kv() As String = coppia.Split("="c)
            If kv.Length = 2 Then campi(kv(0)) = Decodifica(kv(1))
        Next
        Dim utente As String = If(campi.ContainsKey("username"), campi("username"), "")
        Dim pwd As String = If(campi.ContainsKey("password"), campi("password"), "")
        ' La password può arrivare codificata una volta in più da chi chiama.
        If utente <> Dati.D.utente OrElse (pwd <> Dati.D.password AndAlso Decodifica(pwd) <> Dati.D.password) Then
            Return JsonConvert.SerializeObject(New With {.token = "", .product = appKey, .status = "FAIL", .[error] = "INVALID_USERNAME_OR_PASSWORD"})
        End If
        Dim token As String = Guid.NewGuid().ToString("N")
        Dati.Sessioni.Add(token)
        Dim r As New JObject From {{"token", token}, {"product", appKey}, {"status", "SUCCESS"}, {"error", ""}}
        If Dati.UltimoAccesso.HasValue Then r("lastLoginDate") = Dati.UltimoAccesso.Value
        Dati.UltimoAccesso = Date.UtcNow
        Return r.ToString(Formatting.None)
    End Function

    Private Function Decodifica(s As String) As String
        Return Uri.UnescapeDataString(s.Replace("+", " "))
    End Function

End Module
