' Lavoro 24, avvisi e-mail: l'azione "invia e-mail" di una strategia (Azione_InviaEmail
' dell'esecutore del mercato, con MailKit) consegna il messaggio a un piccolo server SMTP del test
' su 127.0.0.1, che annuncia AUTH come i server veri: arrivano credenziali, destinatario e oggetto
' con le variabili del mercato sostituite. L'editor dell'azione (frmEditAzione) ne mostra tutti i campi.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports SyriRen
Imports SyriRen.modStrategie
Imports R = SyriRen.My.Resources.RisorseBT

''' <summary>
''' Sends a strategy's e-mail action to a one-message SMTP server started on a loopback port chosen
''' by the system, then checks the recorded dialogue for the PLAIN credentials, the recipient and
''' the subject with its variables replaced. The server runs as a background task that returns the
''' transcript once the client quits. The action is invoked by name on the market's strategy
''' executor after a named strategy is assigned, and that assignment is undone in Finally. A second
''' test opens the action editor and checks that every e-mail field lies inside the form, restoring
''' the trading-ticks option afterwards.
''' </summary>
<Collection("Betfair")>
Public Class Lavoro24Email
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    ''' <summary>Un server SMTP minimo per un solo messaggio; restituisce il dialogo ricevuto.</summary>
    Private Shared Function ServerSMTP(l As TcpListener) As Task(Of String)
        ' Only one client is accepted. The task finishes when the client sends QUIT or closes the
        ' stream, and its result is every command and body line received.
        Return Task.Run(Function()
                            Dim ricevuto As New StringBuilder
                            ' AutoFlush sends each reply at once, and CRLF line endings match the
                            ' SMTP protocol. The Using block closes the client and the stream when
                            ' the loop ends.
                            Using c = l.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s, Encoding.ASCII), w As New StreamWriter(s, Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                                w.WriteLine("220 localhost ESMTP")
                                Do
                                    Dim riga = r.ReadLine()
                                    If riga Is Nothing Then Exit Do
                                    ricevuto.AppendLine(riga)
                                    ' Only the first word counts, so for example "MAIL FROM:<...>"
                                    ' becomes "MAIL" and is answered by the Case Else reply.
                                    Dim comando = riga.Split(" "c)(0).ToUpperInvariant()
                                    Select Case comando
                                        ' A single write produces a three-line EHLO reply, with
                                        ' "250-" on the continuation lines and "250 " on the last.
                                        ' The AUTH PLAIN line leads the client to authenticate.
                                        Case "EHLO" : w.WriteLine("250-localhost" & vbCrLf & "250-AUTH PLAIN" & vbCrLf & "250 8BITMIME")
                                        Case "AUTH" : w.WriteLine("235 2.7.0 Authentication successful")
                                        Case "DATA"
                                            w.WriteLine("354 Start mail input")
                                            ' Body lines are recorded up to the lone "."
                                            ' terminator, which itself is not recorded.
                                            Do
                                                riga = r.ReadLine()
                                                If riga Is Nothing OrElse riga = "." Then Exit Do
                                                ricevuto.AppendLine(riga)
                                            Loop
                                            w.WriteLine("250 2.0.0 OK")
                                        Case "QUIT"
                                            w.WriteLine("221 Bye")
                                            Exit Do
                                        Case Else : w.WriteLine("250 OK")
                                    End Select
                                Loop
                            End Using
                            Return ricevuto.ToString()
                        End Function)
    End Function

    <Fact>
    Public Sub AzioneInviaEmailConsegnaAlServerSMTP()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim ese As clsEsecutoreStrat = m.EsecutoriStrategia(0)
        ' Port 0 lets the system pick a free port, which the action then reads back from
        ' LocalEndpoint.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim dialogo = ServerSMTP(l)
        Try
            Dim az As New clAzione With {.tipo = STRTG_tipoAzione.InviaEmail, .ParametriAz = New clPA_Email With {
                .SMTP_Server = "127.0.0.1", .SMTP_Port = CType(l.LocalEndpoint, IPEndPoint).Port, .username = "utente", .password = "segreta",
                .fromName = "Banco", .fromAddress = "banco@example.org", .toAddress = "trader@example.org",
                .subject = "Avviso " & R.VARIABILI_EMAIL_NOME_STRATEGIA & " " & R.VARIABILI_EMAIL_ID_MERCATO, .message = "Prova"}}
            ' The third element is shown as the assertion message if sending fails.
            Dim argomenti As Object() = {az, False, "", "regola"}
            Dim inviata = AmbienteProva.SuUI(Function()
                                                 ' The strategy name "Avvisi" is what the name
                                                 ' placeholder in the subject must turn into.
                                                 ese.Strategia(False) = New clStrategia With {.nome = "Avvisi"}
                                                 Return CBool(Chiama(ese, "Azione_InviaEmail", argomenti))
                                             End Function)
            Assert.True(inviata, CStr(argomenti(2)))
            ' The server is given up to ten seconds, so reading Result afterwards does not block.
            Assert.True(dialogo.Wait(10000))
            Dim testo = dialogo.Result
            ' PLAIN: Base64 di "\0utente\0segreta"
            Assert.Contains("AUTH PLAIN " & Convert.ToBase64String(Encoding.ASCII.GetBytes(vbNullChar & "utente" & vbNullChar & "segreta")), testo)
            Assert.Contains("RCPT TO:<trader@example.org>", testo)
            Assert.Contains("Subject: Avviso Avvisi 1.200000001", testo)
        Finally
            ' The listener is stopped and the strategy cleared even when an assertion fails.
            l.Stop()
            AmbienteProva.SuUI(Sub() ese.Strategia(False) = Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub EditorAzioneEmail_CampiVisibili()
        amb.Accedi()
        Principale()
        ' l'editor parte dai tick di trading delle opzioni (almeno 1)
        Dim tick = BTOptions.Trading.TRADING_TICKS
        BTOptions.Trading.TRADING_TICKS = 2
        Dim fuori = AmbienteProva.SuUI(Function()
                                           Dim f As New frmEditAzione
                                           f.Show()
                                           ' Selecting the action type by its enum name is what
                                           ' brings up the e-mail fields checked below.
                                           f.CmbTipoAzione.SelectedValue = STRTG_tipoAzione.InviaEmail.ToString
                                           Dim campi As Control() = {f.txtEmailSmtp, f.NUPEmail_Port, f.txtEmailUsername, f.txtEmailPassword, f.txtEmailFromName,
                                               f.txtEmailFromAddress, f.chkEmailSSLTLS, f.txtEmailToAddress, f.txtEmailSubject, f.txtEmailMessage, f.chkEmailSintesi}
                                           ' The names of any fields outside the form are
                                           ' collected, so an empty array means every field is
                                           ' visible.
                                           Dim r = campi.Where(Function(c) Not DentroLaForm(c)).Select(Function(c) c.Name).ToArray()
                                           f.Close()
                                           Return r
                                       End Function)
        BTOptions.Trading.TRADING_TICKS = tick
        Assert.Empty(fuori)
    End Sub

End Class
