' Lavoro 19, risultati live: il ricevitore del programma (cl_ricevitoreRIS) con [General]
' ServerRisultati puntato su un piccolo server HTTP del test, che a ogni GET risponde come il server
' risultati (Base64 di gzip di "intestazione#####corpo#####scontri diretti"): i suggerimenti dei
' tipster e gli scontri diretti arrivano nelle liste del programma. Poi le regole dei risultati
' esatti (ERisultatoImpossibile, ERisultatoAttuale, ERisultatoProssimo) sul punteggio live.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports SyriRen
Imports SyriRen.mod_RisultatiBT

<Collection("Betfair")>
Public Class Lavoro19Risultati

    ''' <summary>Un server HTTP minimo su 127.0.0.1: a ogni richiesta risponde 200 con corpo.</summary>
    Private Shared Function ServerHTTP(corpo As String) As TcpListener
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Task.Run(Sub()
                     Try
                         Do
                             Using c = l.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s, Encoding.ASCII, False, 1024, True)
                                 Do While r.ReadLine() <> ""
                                 Loop
                                 Dim b = Encoding.ASCII.GetBytes(corpo)
                                 Dim testa = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/plain" & vbCrLf & "Content-Length: " & b.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                 s.Write(testa, 0, testa.Length)
                                 s.Write(b, 0, b.Length)
                             End Using
                         Loop
                     Catch
                     End Try
                 End Sub)
        Return l
    End Function

    Private Shared Function Compresso(testo As String) As String
        Using ms As New MemoryStream()
            Using gz As New GZipStream(ms, CompressionMode.Compress, True), w As New StreamWriter(gz)
                w.Write(testo)
            End Using
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    <Fact>
    Public Sub TipsterEScontriDirettiDalServerRisultati()
        Dim dati = "{""dataris"":""2026-01-01T10:00:00"",""aggfreqsec"":600}#####" &
                   "[{""idevento"":""33000001"",""perc1"":""45%"",""advice"":""Vince Inter""}]#####" &
                   "[{""idevento"":""33000001"",""listah2h"":[{""goalH"":2,""goalA"":1}]}]"
        Dim server = ServerHTTP(Compresso(dati))
        Try
            AmbienteProva.ScriviINI("General", "ServerRisultati", "127.0.0.1:" & CType(server.LocalEndpoint, IPEndPoint).Port)
            BTOptions.Risultati.RisultatiLiveAttivi = True
            BTListaTipsters = New List(Of clTipsters)
            ' come doOpzioni: il client del login, poi il ricevitore che chiede subito ogni flusso
            AmbienteProva.SuUI(Sub()
                                   CreateClientRIS()
                                   Dim ricevitore As New cl_ricevitoreRIS()
                               End Sub)
            Assert.True(AmbienteProva.Attendi(Function() getTipsterByEventID("33000001") IsNot Nothing))
            Assert.Equal("Vince Inter", getTipsterByEventID("33000001").advice)
            Assert.Equal(600, BTRIS_TipstersHeader.aggfreqsec)
            Assert.Equal(2, getH2HByEventID("33000001").listah2h.Single().goalH)
        Finally
            BTOptions.Risultati.RisultatiLiveAttivi = False
            AmbienteProva.ScriviINI("General", "ServerRisultati", "")
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub RisultatiEsattiSulPunteggioLive()
        Dim prima = ListaBTRis
        ListaBTRis = New List(Of cls_BTRis) From {New cls_BTRis With {.idevento = "9", .GoalAtt_H = 1, .GoalAtt_A = 0}}
        Try
            Const CS As String = "CORRECT_SCORE"
            ' già superati: meno goal di quelli segnati da una delle due squadre
            Assert.True(ERisultatoImpossibile("9", "0 - 0", CS, 1))
            Assert.True(ERisultatoImpossibile("9", "0 - 3", CS, 4))
            Assert.False(ERisultatoImpossibile("9", "1 - 0", CS, 5))
            Assert.False(ERisultatoImpossibile("9", "2 - 1", CS, 6))
            Assert.False(ERisultatoImpossibile("9", "Any Other Home Win", CS, 16))
            ' senza risultato live per l'evento nessuna regola scatta
            Assert.False(ERisultatoImpossibile("8", "0 - 0", CS, 1))

            Assert.True(ERisultatoAttuale("9", "1 - 0", CS, 5))
            Assert.False(ERisultatoAttuale("9", "0 - 1", CS, 2))

            Assert.True(ERisultatoProssimo(1, 0, "2 - 0", CS))
            Assert.True(ERisultatoProssimo(1, 0, "1 - 1", CS))
            Assert.False(ERisultatoProssimo(1, 0, "2 - 1", CS))
            Assert.False(ERisultatoProssimo(1, 0, "1 - 0", CS))
        Finally
            ListaBTRis = prima
        End Try
    End Sub

End Class
