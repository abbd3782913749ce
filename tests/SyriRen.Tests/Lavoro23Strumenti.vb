' Lavoro 23, strumenti: cifratura e decifratura (AESE/AESD, con una chiave dei test), file di log,
' monitor delle chiamate API (conteggio delle richieste al sostituto di Betfair e grafico di
' frmApiCalls), test di connessione (ping e finestra con le sue cinque righe), finestra Informazioni,
' log debug.
Imports System.IO
Imports SyriRen
Imports R = SyriRen.My.Resources.RisorseBT

''' <summary>
''' Checks the SyriRen tools against the shared AmbienteProva fixture: encryption round trips, the
''' log file, the API-call monitor, the connection test, the About window and the debug log. Most
''' steps run on the UI thread through AmbienteProva.SuUI. Private members are reached by name with
''' Campo and Chiama. The tests change module-level globals such as the log flag, the chart queues,
''' the user names and the session, so they share one xUnit collection and do not run in parallel
''' with its other classes.
''' </summary>
<Collection("Betfair")>
Public Class Lavoro23Strumenti

    ''' <summary>
    ''' The fixture is supplied by xUnit through the constructor and provides Accedi and the market
    ''' helpers.
    ''' </summary>
    Private ReadOnly amb As AmbienteProva
    Private Const CHIAVE As String = "chiave-dei-test-23"

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub Cifratura_AndataERitorno()
        ' testi che danno un cifrato di 16, 32 e 48 byte: in Base64 finiscono con "==", "=" e senza "="
        For Each testo In {"breve", "un testo di venti car", "un testo più lungo di trentadue caratteri!"}
            ' Without the accent each input is 5, 21 and 42 one-byte characters, which 16-byte AES
            ' blocks round up to the 16, 32 and 48 bytes the comment above expects.
            Dim testoAscii As String = testo.Replace("ù", "u")
            Dim c1 As String = AESE(testoAscii, CHIAVE)
            Assert.NotEqual(testoAscii, c1)
            Assert.Equal(testoAscii, AESD(c1, CHIAVE))
            ' un IV nuovo a ogni cifratura: lo stesso testo dà un cifrato diverso
            Assert.NotEqual(c1, AESE(testoAscii, CHIAVE))
        Next
    End Sub

    <Fact>
    Public Sub Decifratura_IngressiNonValidi()
        ' Both empty input and text that is not Base64 must give an empty string rather than an
        ' exception.
        Assert.Equal("", AESD("", CHIAVE))
        Assert.Equal("", AESD("non è base64", CHIAVE))
    End Sub

    <Fact>
    Public Sub Log_RigheConEtichettaEMercato()
        BTOptions.Log.LogAttivo = True
        ' Clearing the name makes ScriviLogFile choose a new file, which the next assertion
        ' expects in the fixture folder with a name starting with "Log".
        NomeFileLog = ""
        ScriviLogFile("Prova", "prima riga" & vbCrLf & "seconda riga", "1.23")
        Assert.StartsWith(AmbienteProva.Cartella & "Log", NomeFileLog)
        Dim righe = File.ReadAllLines(NomeFileLog)
        Assert.Equal(2, righe.Length)
        ' The first tab-separated field is skipped, and the label, the market and the first
        ' message line follow in that order. The second message line becomes its own file line,
        ' ending with a tab and the text.
        Assert.Equal({"Prova", "1.23", "prima riga"}, righe(0).Split(vbTab).Skip(1).Select(Function(s) s.Trim()).ToArray())
        Assert.EndsWith(vbTab & "seconda riga", righe(1))
        BTOptions.Log.LogAttivo = False
    End Sub

    <Fact>
    Public Sub MonitorAPI_ContaLeRichiesteELeDisegna()
        amb.Accedi()
        ' The counter is reset so that a value of at least 1 afterwards can only come from the
        ' catalogue call below.
        RichiesteAlSecondo = 0
        ' One market id is requested, so exactly one catalogue entry must come back.
        Dim catalogo = AmbienteProva.SuUIAttendi(Function() ModApiBetfair.ListMarketCatalogue("", Nothing, Nothing, New List(Of String) From {"1.200000001"}, Nothing, Nothing, Nothing, Nothing, "", 0, "", "", False, False, False, False, "", 10, Nothing, Nothing, False, False))
        Assert.Single(catalogo)
        Assert.True(RichiesteAlSecondo >= 1)
        ' il timer della finestra principale mette in coda un campione al secondo, il monitor li disegna
        NGapicallsQueue = New Queue({3.0, 5.0})
        NGapicallsdateQueue = New Queue({Now.AddSeconds(-1).ToOADate, Now.ToOADate})
        modBetFairESA.ESAapicallsQueue = New Queue({1.0})
        modBetFairESA.ESAapicallsdateQueue = New Queue({Now.ToOADate})
        Dim punti = AmbienteProva.SuUI(Function()
                                           Dim f As New frmApiCalls
                                           f.createchart()
                                           NGapicallsQueue.Enqueue(7.0)
                                           NGapicallsdateQueue.Enqueue(Now.AddSeconds(1).ToOADate)
                                           f.updatechart()
                                           Dim ys As Double() = Campo(f, "scplotsApi").Ys
                                           f.Dispose()
                                           Return ys
                                       End Function)
        Assert.Equal({3.0, 5.0, 7.0}, punti)
    End Sub

    <Fact>
    Public Sub TestConnessione_PingLocale()
        Dim principale = AmbienteProva.FormPrincipale()
        Dim esito As String = Nothing
        Dim argomenti As Object() = {"127.0.0.1", esito}
        ' Reflection writes a ByRef result back into the argument array and not into the local
        ' esito, so the ping result is read from argomenti(1).
        AmbienteProva.SuUI(Function() Chiama(principale, "pingtest", argomenti))
        Assert.Equal("Success", argomenti(1))
    End Sub

    <Fact>
    Public Sub TestConnessione_CinqueRigheVisibili()
        ' le cinque righe come le scrive la finestra principale: etichetta su 35 colonne, esito su 10, RTT
        Dim etichette = {R.TEST_PING_ACCESSO, R.TEST_PING_DATI, R.TEST_PING_DATI_STREAM, R.TEST_PING_RISULTATI, String.Format(R.TEST_SERVIZI_SYRIREN, GLOB_APPNAME)}
        ' Each label is padded to 35 columns, and the result is padded to 10, so "Success" gets
        ' three trailing spaces before the round-trip time.
        Dim testo = String.Join(vbCrLf, etichette.Select(Function(e) String.Format("{0,-35}{1,-10}", e, "Success") & "  (42 ms RTT)"))
        Dim esito = AmbienteProva.SuUI(Function()
                                           Dim f As New frmConnectionTest
                                           f.txtTest.Text = testo
                                           f.Show()
                                           ' The multiline flag, the measured text size, the
                                           ' client size and the in-form check are all captured
                                           ' before Close disposes the form.
                                           Dim r = (f.txtTest.Multiline, TextRenderer.MeasureText(testo, f.txtTest.Font), f.txtTest.ClientSize, DentroLaForm(f.txtTest))
                                           f.Close()
                                           Return r
                                       End Function)
        Assert.True(esito.Item1)
        ' The text must fit the client area in both width and height. The tuple text is used as
        ' the failure message.
        Assert.True(esito.Item2.Width <= esito.Item3.Width AndAlso esito.Item2.Height <= esito.Item3.Height, esito.ToString())
        Assert.True(esito.Item4)
    End Sub

    <Fact>
    Public Sub Informazioni_VersioneEUtente()
        BFnome = "Mario"
        BFcognome = "Rossi"
        Dim testi = AmbienteProva.SuUI(Function()
                                           ' A default theme is assigned when none is selected,
                                           ' before the form is created.
                                           If temaSelezionato Is Nothing Then temaSelezionato = temaStandard
                                           Dim f As New frmAbout
                                           f.Show()
                                           Dim r = {CType(Campo(f, "lblversione"), Label).Text, CType(Campo(f, "lblRegistrataA"), Label).Text}
                                           f.Close()
                                           Return r
                                       End Function)
        Assert.EndsWith(Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString(), testi(0))
        Assert.Contains("Mario", testi(1))
    End Sub

    <Fact>
    Public Sub LogDebug_ElencaGliErrori()
        Dim principale = AmbienteProva.FormPrincipale()
        Dim righe = AmbienteProva.SuUI(Function()
                                           ' Clicking the menu item opens the GLOB_Log_Debug
                                           ' window before the error is reported. The third column
                                           ' of its list must then show the message after a colon.
                                           CType(Campo(principale, "LogDebugToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                                           ErrHandler(New Exception("errore di prova 23"), Reflection.MethodBase.GetCurrentMethod())
                                           Dim lv = CType(Campo(GLOB_Log_Debug, "ListView1"), ListView)
                                           Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text).ToList()
                                       End Function)
        Assert.Contains(righe, Function(t) t.EndsWith(": errore di prova 23"))
    End Sub

End Class
