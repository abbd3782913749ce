' AmbienteProva: ambiente comune dei test. Una cartella temporanea fa da cartella dei file comuni
' del programma (con il suo INI); il sostituto dei server di Betfair (stubs/BetfairServer) gira come
' processo su una porta libera di 127.0.0.1 per tutta l'esecuzione e la chiave INI
' [BetFair] ServerLocale vi punta il programma. Utente del sostituto: demo / demo.
' Form e chiamate asincrone del programma girano su un solo thread d'interfaccia con il suo ciclo
' di messaggi (SuUI, SuUIAttendi), come nel programma: le continuazioni tornano su quel thread.
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports SyriRen

' I test toccano lo stato globale del programma (moduli, INI, sessione): uno alla volta.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class AmbienteProva
    Implements IDisposable

    Public Shared ReadOnly Property Porta As Integer
    Public Shared ReadOnly Property Cartella As String
    Private Shared server As Process
    Private Shared ReadOnly registroServer As New Text.StringBuilder
    Private Shared contestoUI As SynchronizationContext
    Private Shared principale As frmMain

    Shared Sub New()
        ' La cartella dei file comuni termina col separatore: il programma vi accoda i nomi.
        _Cartella = Path.Combine(Path.GetTempPath(), "SyriRenProva" & Process.GetCurrentProcess().Id) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(_Cartella)
        ImpostaCartella()
        ' Il thread non tocca i campi Shared della classe: il costruttore Shared è ancora in corso.
        Dim pronto As New ManualResetEvent(False)
        Dim contesto As SynchronizationContext = Nothing
        Dim t As New Thread(Sub()
                                contesto = New WindowsFormsSynchronizationContext()
                                SynchronizationContext.SetSynchronizationContext(contesto)
                                pronto.Set()
                                Application.Run()
                            End Sub) With {.IsBackground = True, .Name = "UI"}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        pronto.WaitOne()
        contestoUI = contesto
        ' All'uscita del processo il ciclo di messaggi termina prima che Mono interrompa i thread: un
        ' thread d'interfaccia ancora vivo a volte non si lascia interrompere e Mono lo attende per sempre.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                           contesto.Post(Sub() Application.ExitThread(), Nothing)
                                                           t.Join(TimeSpan.FromSeconds(10))
                                                       End Sub
    End Sub

    ''' <summary>Esegue f sul thread d'interfaccia e ne restituisce il risultato (eccezioni comprese).</summary>
    Public Shared Function SuUI(Of T)(f As Func(Of T), Optional secondi As Integer = 60) As T
        Dim r As T
        Dim errore As Exception = Nothing
        Dim fatto As New ManualResetEvent(False)
        contestoUI.Post(Sub()
                            Try
                                r = f()
                            Catch ex As Exception
                                errore = ex
                            Finally
                                fatto.Set()
                            End Try
                        End Sub, Nothing)
        If Not fatto.WaitOne(TimeSpan.FromSeconds(secondi)) Then Throw New TimeoutException("Il thread d'interfaccia non ha risposto (finestra modale aperta?)")
        If errore IsNot Nothing Then ExceptionDispatchInfo.Capture(errore).Throw()
        Return r
    End Function

    Public Shared Sub SuUI(a As Action, Optional secondi As Integer = 60)
        SuUI(Function()
                 a()
                 Return True
             End Function, secondi)
    End Sub

    ''' <summary>Avvia sul thread d'interfaccia una funzione asincrona del programma e ne attende il risultato.</summary>
    Public Shared Function SuUIAttendi(Of T)(f As Func(Of Task(Of T)), Optional secondi As Integer = 60) As T
        Dim compito As Task(Of T) = SuUI(f)
        If Not compito.Wait(TimeSpan.FromSeconds(secondi)) Then Throw New TimeoutException("Chiamata asincrona non terminata")
        Return compito.Result
    End Function

    Public Shared Sub SuUIAttendi(f As Func(Of Task), Optional secondi As Integer = 60)
        Dim compito As Task = SuUI(f)
        If Not compito.Wait(TimeSpan.FromSeconds(secondi)) Then Throw New TimeoutException("Chiamata asincrona non terminata")
    End Sub

    ''' <summary>Attende che la condizione, valutata sul thread d'interfaccia, diventi vera.</summary>
    Public Shared Function Attendi(condizione As Func(Of Boolean), Optional secondi As Integer = 20) As Boolean
        Dim limite As Date = Now.AddSeconds(secondi)
        Do
            If SuUI(condizione) Then Return True
            Thread.Sleep(100)
        Loop While Now < limite
        Return False
    End Function

    ''' <summary>
    ''' La finestra principale del programma, creata e mostrata una volta come all'avvio. Il costruttore
    ''' vuole la cartella comune del programma (la crea se manca), poi i test tornano alla loro.
    ''' </summary>
    Public Shared Function FormPrincipale() As frmMain
        If principale Is Nothing Then
            SuUI(Sub()
                     Dim nome As String = If(ExchangeJurisdiction = "IT", "SyriRen", If(ExchangeJurisdiction = "ES", "SyriRen España", "SyriRen International"))
                     Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & nome & "\")
                     ' l'istanza predefinita (My.Forms), come la finestra principale all'avvio: il codice
                     ' del programma che nomina frmMain trova questa e non ne crea un'altra
                     Dim f As frmMain = SyriRen.My.MyProject.Forms.frmMain
                     GLOBAL_cartellafilescomuni = Cartella
                     f.Show()
                     principale = f
                 End Sub, 120)
        End If
        Return principale
    End Function

    ''' <summary>Punta il programma sulla cartella temporanea e prepara le opzioni come all'avvio.</summary>
    Public Shared Sub ImpostaCartella()
        GLOBAL_cartellafilescomuni = Cartella
        GLOBAL_nomefileini = "SyriRen.ini"
        If BTOptions Is Nothing Then
            BTOptions = New SetOpzioni
            BTOptions.Generale.language = "it"
        End If
    End Sub

    Public Sub New()
        ImpostaCartella()
        If server Is Nothing Then AvviaServer()
        scriviChiaveINI("BetFair", "ServerLocale", "127.0.0.1:" & Porta)
        If ApiKey = "" Then ApiKey = "chiaveprova"
    End Sub

    Private Shared Sub AvviaServer()
        Dim base As String = Path.GetDirectoryName(GetType(AmbienteProva).Assembly.Location)
        Dim configurazione As String = New DirectoryInfo(base).Parent.Name
        Dim exe As String = Path.GetFullPath(Path.Combine(base, "..", "..", "..", "..", "..", "stubs", "BetfairServer", "bin", configurazione, "net48", "BetfairServer.exe"))
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        _Porta = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim su_mono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
        Dim psi As New ProcessStartInfo(If(su_mono, "mono", exe), If(su_mono, """" & exe & """ ", "") & Porta) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True}
        server = Process.Start(psi)
        AddHandler server.OutputDataReceived, Sub(s, e)
                                                  SyncLock registroServer
                                                      If registroServer.Length < 200000 Then registroServer.AppendLine(e.Data)
                                                  End SyncLock
                                              End Sub
        server.BeginOutputReadLine()
        Dim limite As Date = Now.AddSeconds(30)
        Do
            Try
                Using c As New TcpClient()
                    c.Connect(IPAddress.Loopback, Porta)
                End Using
                Exit Do
            Catch ex As SocketException
                If Now > limite OrElse server.HasExited Then Throw New Exception("Il sostituto dei server di Betfair non parte: " & exe)
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Sub

    ''' <summary>Le righe scritte dal sostituto finora (le richieste ricevute), per i messaggi dei test.</summary>
    Public Shared Function UscitaServer() As String
        SyncLock registroServer
            Return registroServer.ToString()
        End SyncLock
    End Function

    ''' <summary>
    ''' Login demo/demo con la funzione del programma e client delle chiamate come dopo DoLogin;
    ''' se la sessione è già aperta la riusa.
    ''' </summary>
    Public Sub Accedi()
        If sessToken <> "" AndAlso HTTPClientBF IsNot Nothing Then
            Dim e As String = ""
            If KeepAlive(e) Then Return
        End If
        Dim errore As String = ""
        If Not BFSessionLogin("demo", "demo", errore) Then Throw New Exception("Login sul sostituto fallito: " & errore)
        CreateClientBF()
        CreateClientBFAccount()
        If BTListaMercati Is Nothing Then AvviaServizi()
    End Sub

    ''' <summary>
    ''' Lo stato che DoLogin prepara dopo il controllo dell'abbonamento ("qui iniziano i servizi"):
    ''' il sostituto rifiuta sempre l'abbonamento, quindi i test lo preparano come fa DoLogin.
    ''' </summary>
    Private Shared Sub AvviaServizi()
        BTListaMercati = New List(Of clsBTMercato)()
        ListaMKTMonitorati = New List(Of String)()
        ListaBTRis = New List(Of mod_RisultatiBT.cls_BTRis)
        BTListaTipsters = New List(Of clTipsters)
        BTListaH2H = New List(Of BT_H2HDiEvento)
        listaTerminate = New List(Of mod_RisultatiBT.cls_BTRisTerminate)
        listaGaglEventiCalcio = New List(Of clGaglEventoCalcio)
        ScommesseTemporizzate = New List(Of ScommessaTemporizzata)
        listaIDFinestreMercato = New List(Of String)
        listaIDLadderTabellone = New List(Of String)
        idMercatiLambdaNotificati = New List(Of String)
        SIMULclearedOrders = New List(Of ModApiBetfair.ClearedOrderSummary)
        listaRegistroSuoni = New List(Of registrosuono)
        NGapicallsQueue = New Queue
        NGapicallsdateQueue = New Queue
        ESAapicallsQueue = New Queue
        ESAapicallsdateQueue = New Queue
        PREF_LeggiPreferiti(GLOBAL_cartellafilescomuni & "pref.dat", "", False)
        SuUI(Sub() GLOB_GestoreSegnali = New modSegnali.clGestoreSegnali())
        ListEventTypes()
    End Sub

    ''' <summary>
    ''' Apre la finestra del mercato come dall'elenco eventi (creaFinestraMercato della finestra
    ''' principale) e restituisce il mercato del programma.
    ''' </summary>
    Public Function Mercato(idsport As String, idevento As String, idmercato As String) As clsBTMercato
        Accedi()
        Dim f As frmMain = FormPrincipale()
        ' creaFinestraMercato crea il mercato e ne legge il libro prima di aprire la finestra: il
        ' mercato resta nella lista dei mercati anche se la finestra non si apre (lo verifica il lavoro 6)
        SuUIAttendi(Function() f.creaFinestraMercato(idsport, idevento, idmercato))
        Dim m As clsBTMercato = getBTMercatobyID(idmercato)
        If m Is Nothing Then Throw New Exception("Mercato " & idmercato & " non creato")
        Return m
    End Function

    ''' <summary>Rilegge dal sostituto il libro del mercato (quote, ordini, posizioni).</summary>
    Public Shared Sub AggiornaLibro(m As clsBTMercato)
        SuUIAttendi(Function() m.M_AggiornaDATIbookAsync(False))
    End Sub

    ''' <summary>Gli ordini del programma su una selezione, dal libro del mercato.</summary>
    Public Shared Function Ordini(m As clsBTMercato, iBTR As Integer) As List(Of BookOrder)
        Return If(m.btMarketbook.runners(m.BTRunner(iBTR).idB0SuMarketBook).orders, New List(Of BookOrder))
    End Function

    ''' <summary>Rilegge il libro finché la condizione non è vera (al più 20 s).</summary>
    Public Shared Function AttendiLibro(m As clsBTMercato, condizione As Func(Of Boolean)) As Boolean
        Dim limite As Date = Now.AddSeconds(20)
        Do
            AggiornaLibro(m)
            If SuUI(condizione) Then Return True
            Thread.Sleep(200)
        Loop While Now < limite
        Return False
    End Function

    ''' <summary>Scrive un INI di prova nella cartella comune (valori [sezione] chiave=valore).</summary>
    Public Shared Sub ScriviINI(sezione As String, chiave As String, valore As String)
        ImpostaCartella()
        scriviChiaveINI(sezione, chiave, valore)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' All'uscita Mono interrompe il thread d'interfaccia anche mentre disegna: con la sessione
        ' chiusa il gestore delle eccezioni non gestite del programma non apre la finestra modale
        ' del logout, che terrebbe vivo il processo. Il recupero della sessione si segna già in corso
        ' (2): la sessione chiusa non lo avvia dal timer di frmMain mentre il processo esce.
        sessToken = ""
        StatoRilogin = 2
        Try
            If server IsNot Nothing AndAlso Not server.HasExited Then server.Kill()
        Catch
        End Try
        server = Nothing
    End Sub

End Class

''' <summary>I test che parlano col sostituto di Betfair condividono un solo server.</summary>
<CollectionDefinition("Betfair")>
Public Class CollezioneBetfair
    Implements ICollectionFixture(Of AmbienteProva)
End Class
