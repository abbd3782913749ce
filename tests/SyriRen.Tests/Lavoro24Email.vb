' Lavoro 24, avvisi per e-mail delle strategie: l'azione "invia e-mail" di un esecutore di
' strategia si collega con MailKit al server SMTP indicato nei suoi parametri (qui un ascoltatore
' SMTP minimo su 127.0.0.1), si autentica e consegna il messaggio con oggetto e testo.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro24Email
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    ''' <summary>Risponde come un server SMTP a una sessione e restituisce i comandi e il messaggio ricevuti.</summary>
    Private Shared Function AscoltaSMTP(l As TcpListener) As Task(Of String)
        Return Task.Run(Function()
                            Dim ricevuto As New Text.StringBuilder
                            Using c = l.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                                w.WriteLine("220 prova")
                                Dim dati As Boolean = False
                                Do
                                    Dim riga As String = r.ReadLine()
                                    If riga Is Nothing Then Exit Do
                                    ricevuto.AppendLine(riga)
                                    If dati Then
                                        If riga = "." Then dati = False : w.WriteLine("250 ok")
                                    ElseIf riga.StartsWith("EHLO") Then
                                        w.WriteLine("250-prova") : w.WriteLine("250 AUTH PLAIN LOGIN")
                                    ElseIf riga.StartsWith("AUTH") Then
                                        w.WriteLine("235 ok")
                                    ElseIf riga.StartsWith("DATA") Then
                                        dati = True : w.WriteLine("354 via")
                                    ElseIf riga.StartsWith("QUIT") Then
                                        w.WriteLine("221 ciao") : Exit Do
                                    Else
                                        w.WriteLine("250 ok")
                                    End If
                                Loop
                            End Using
                            Return ricevuto.ToString()
                        End Function)
    End Function

    <Fact>
    Public Sub AzioneEmailConsegnata()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim ascolto = AscoltaSMTP(l)
        Dim az As New modStrategie.clAzione With {.tipo = modStrategie.STRTG_tipoAzione.InviaEmail, .ParametriAz = New modStrategie.clPA_Email With {
            .SMTP_Server = "127.0.0.1", .SMTP_Port = CType(l.LocalEndpoint, IPEndPoint).Port, .username = "utente", .password = "segreto",
            .fromName = "Prova", .fromAddress = "da@prova.example", .toAddress = "a@prova.example", .subject = "Avviso", .message = "Testo avviso", .allegasintesiregola = True}}
        Dim argomenti As Object() = {az, False, "", "sintesi regola"}
        Dim esito As Boolean = AmbienteProva.SuUI(Function() CBool(Chiama(m.EsecutoriStrategia(0), "Azione_InviaEmail", argomenti)))
        l.Stop()
        Assert.True(esito, CStr(argomenti(2)))
        Assert.False(CBool(argomenti(1)))
        Dim sessione As String = ascolto.Result
        Assert.Contains("RCPT TO:<a@prova.example>", sessione)
        Assert.Contains("Subject: Avviso", sessione)
        Assert.Contains("Testo avviso", sessione)
        Assert.Contains("sintesi regola", sessione)
    End Sub

End Class
