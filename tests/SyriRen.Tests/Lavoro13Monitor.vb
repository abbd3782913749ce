' Lavoro 13, monitor dei mercati (modMonitorati, frmMonitorMercati): un mercato aggiunto al monitor
' viene caricato dal sostituto di Betfair e compare una volta sola nell'elenco del monitor; il
' limite di mercati monitorati ferma le aggiunte; più mercati in una chiamata entrano tutti e la
' finestra di caricamento si chiude; le colonne scelte in frmSelColonne compaiono nel monitor;
' "Add tutte" vi porta fra le visualizzate tutte le colonne disponibili; un file delle configurazioni
' di colonne illeggibile non è riscritto chiudendo la scelta.
Imports System.Threading
Imports SyriRen

''' <summary>
''' Tests run in the xUnit "Betfair" collection, so they run one after another with the other
''' classes in that collection and share global state such as BTListaMercati and BTOptions; each
''' test sets or restores the parts it relies on.
''' </summary>
<Collection("Betfair")>
Public Class Lavoro13Monitor

    ''' <summary>
    ''' Environment received by the constructor; tests call its Accedi and Mercato before touching
    ''' the program, and its shared members (SuUI, Attendi, ScriviINI) do the work on the UI thread,
    ''' the polling and the INI writes.
    ''' </summary>
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    ''' <summary>
    ''' Builds a one-element list in the shape AddMarketsToMonitor takes, always with sport "1"; for
    ''' several markets in one call, the lists are joined with AddRange, as in the two-market test.
    ''' </summary>
    Private Function Voce(idmercato As String, idevento As String) As List(Of clSimpleMarketIDS)
        Return New List(Of clSimpleMarketIDS) From {New clSimpleMarketIDS With {.idmercato = idmercato, .idevento = idevento, .idSport = "1"}}
    End Function

    <Fact>
    Public Sub MercatoAggiuntoAlMonitor_UnaRigaNellElenco()
        amb.Accedi()
        Principale()
        AmbienteProva.SuUI(Sub()
                               ' Markets already marked as monitored are removed so the count
                               ' checked below starts from zero; without this, markets left by
                               ' earlier tests would make the count exceed 1.
                               If BTListaMercati Is Nothing Then BTListaMercati = New List(Of clsBTMercato)
                               BTListaMercati.RemoveAll(Function(m) m.monitor)
                               ' The limit is set explicitly because the limit test lowers it to 1
                               ' and only resets it when it reaches its last line.
                               BTOptions.Generale.NMAXmktMonitor = 50
                               AddMarketsToMonitor(Nothing, Voce("1.200000002", "33000001"), True)
                           End Sub)
        ' The addition is waited for by polling rather than asserted at once, since the market
        ' appears in the list only after it has been loaded.
        Assert.True(AmbienteProva.Attendi(Function() BTMercatiMonitorConta() = 1), "mercato non aggiunto al monitor")
        Dim righe = AmbienteProva.SuUI(Function()
                                           ' A fresh monitor form is filled from the global list,
                                           ' so the rows reflect BTListaMercati and not an already
                                           ' open monitor.
                                           Dim f As New frmMonitorMercati
                                           f.inizializzaForm(Nothing)
                                           f.MonitorAggiornaLista()
                                           ' Each row is reduced to "first column text|fourth
                                           ' column text" (SubItems(3)), and a one-element
                                           ' expected array shows the market appears exactly once.
                                           Dim r = f.lvmonitor.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(3).Text).ToList()
                                           Return r
                                       End Function)
        Assert.Equal({"Inter v Milan|Under/Over 2,5 gol"}, righe)
    End Sub

    <Fact>
    Public Sub LimiteDelMonitor_NessunaAggiunta()
        amb.Accedi()
        Principale()
        AmbienteProva.SuUI(Sub()
                               If BTListaMercati Is Nothing Then BTListaMercati = New List(Of clsBTMercato)
                               BTListaMercati.RemoveAll(Function(m) m.monitor)
                               ' With the limit at 1, the first addition fills the monitor and the
                               ' second must be refused.
                               BTOptions.Generale.NMAXmktMonitor = 1
                               AddMarketsToMonitor(Nothing, Voce("1.200000001", "33000001"), True)
                           End Sub)
        Assert.True(AmbienteProva.Attendi(Function() BTMercatiMonitorConta() = 1))
        AmbienteProva.SuUI(Sub() AddMarketsToMonitor(Nothing, Voce("1.200000003", "33000002"), True))
        ' Nothing can be polled for an addition that should not happen, so a fixed pause gives any
        ' late addition time to show before counting.
        Thread.Sleep(1500)
        Assert.Equal(1, AmbienteProva.SuUI(Function() BTMercatiMonitorConta()))
        ' A null lookup shows the refused market was not even loaded into the market list, not
        ' merely left unmonitored.
        Assert.Null(AmbienteProva.SuUI(Function() getBTMercatobyID("1.200000003")))
        ' Restores the usual limit; it sits outside Try/Finally, so a failed assertion above
        ' leaves the limit at 1 for later tests.
        BTOptions.Generale.NMAXmktMonitor = 50
    End Sub

    <Fact>
    Public Sub DueMercatiInUnaChiamata_EntrambiAggiuntiELoadingChiuso()
        amb.Accedi()
        Principale()
        ' The confirmation option is global, so its value is saved here and put back in Finally
        ' whatever the outcome.
        Dim conferma As Boolean = BTOptions.Generale.MostraConfermaAddMon
        Try
            AmbienteProva.SuUI(Sub()
                                   BTListaMercati.RemoveAll(Function(m) m.monitor)
                                   BTOptions.Generale.NMAXmktMonitor = 50
                                   BTOptions.Generale.MostraConfermaAddMon = False
                                   Dim lista = Voce("1.200000001", "33000001")
                                   lista.AddRange(Voce("1.200000002", "33000001"))
                                   AddMarketsToMonitor(Nothing, lista)
                               End Sub)
            ' Both conditions are polled together: two monitored markets and no visible loading
            ' window, so the test passes only when the load has finished and its window is gone.
            Assert.True(AmbienteProva.Attendi(Function() BTMercatiMonitorConta() = 2 AndAlso
                                                  Not Application.OpenForms.OfType(Of frmLoading).Any(Function(l) l.Visible)), "mercati non aggiunti o caricamento aperto")
        Finally
            BTOptions.Generale.MostraConfermaAddMon = conferma
        End Try
    End Sub

    <Fact>
    Public Sub DettaglioMercato_InPrimoPianoSalvatoAllaChiusura()
        ' Starts from market 1.200000001; the lookup below uses First, which throws if no
        ' frmMercato with that id is open.
        amb.Mercato("1", "33000001", "1.200000001")
        ' The key is reset to "0" first, so the "1" asserted later can come only from this test's
        ' click.
        AmbienteProva.ScriviINI("TopMostForms", "MarketDetail", "0")
        ' il dettaglio come dal pulsante della finestra del mercato; "in primo piano" premuto, poi chiuso
        Dim dett As frmGenericList = AmbienteProva.SuUI(Function()
                                                            Dim fm = Application.OpenForms.OfType(Of frmMercato).First(Function(x) x.FRMMKT_idMercato = "1.200000001")
                                                            ' Runs the window's handler by name and then reads
                                                            ' the details form from its myfrmDettagli field.
                                                            Chiama(fm, "ToolStripButton1_Click_1", Nothing, EventArgs.Empty)
                                                            Return CType(Campo(fm, "myfrmDettagli"), frmGenericList)
                                                        End Function)
        ' Each window uses a different handler name and INI key, so the shared helper takes both
        ' as arguments.
        PrimoPianoSalvatoAllaChiusura(dett, dett.TSB_OnTop, "BtnOnTop_Click", "MarketDetail")
    End Sub

    <Fact>
    Public Sub WatchList_InPrimoPianoSalvatoAllaChiusura()
        amb.Accedi()
        Dim f = Principale()
        AmbienteProva.ScriviINI("TopMostForms", "WatchList", "0")
        ' aperta dal menu
        Dim wl As frmWatchList = AmbienteProva.SuUI(Function()
                                                        f.InvocaFormWatchList()
                                                        ' The watch list is taken from the global
                                                        ' GLOB_frmwatchlist after the main form opens it;
                                                        ' the assertion below catches a missing window.
                                                        Return GLOB_frmwatchlist
                                                    End Function)
        Assert.NotNull(wl)
        PrimoPianoSalvatoAllaChiusura(wl, wl.TSB_OnTop, "TSB_OnTop_Click", "WatchList")
    End Sub

    ''' <summary>"In primo piano" premuto sulla finestra, poi chiusa (la chiusura la nasconde soltanto): la scelta resta nell'INI.</summary>
    Private Shared Sub PrimoPianoSalvatoAllaChiusura(finestra As Form, pulsante As ToolStripButton, gestore As String, chiave As String)
        Try
            AmbienteProva.SuUI(Sub()
                                   ' The click and the close run in one UI call, so the INI is
                                   ' read only after both have completed.
                                   Chiama(finestra, gestore, Nothing, EventArgs.Empty)
                                   finestra.Close()
                               End Sub)
            ' Reading with default "0" means a key that was never written also fails the
            ' assertion.
            Assert.Equal("1", AmbienteProva.SuUI(Function() leggiChiaveINI("TopMostForms", chiave, "0")))
        Finally
            AmbienteProva.SuUI(Sub()
                                   ' The button, TopMost and visibility are reset, and the key is
                                   ' written back to "0", even on failure, so later tests start
                                   ' with the window not on top.
                                   pulsante.Checked = False
                                   finestra.TopMost = False
                                   finestra.Hide()
                               End Sub)
            AmbienteProva.ScriviINI("TopMostForms", chiave, "0")
        End Try
    End Sub

    <Fact>
    Public Sub ConfigurazioniIlleggibili_NonSovrascritteAllaChiusura()
        ' un MonitorCFG.dat troncato non si legge: aprire e annullare la scelta delle colonne non lo riscrive
        Dim nomefile As String = FileProva("MonitorCFG.dat")
        ' A valid list is serialized first and then cut to its first 100 bytes; Take(100) changes
        ' nothing if the file is shorter, so the test depends on the serialized list being longer
        ' than that.
        SerializzaSuFile(nomefile, New List(Of cl_Configurazione_Monitor) From {New cl_Configurazione_Monitor With {.nome = "mia"}})
        Dim dati As Byte() = IO.File.ReadAllBytes(nomefile).Take(100).ToArray()
        IO.File.WriteAllBytes(nomefile, dati)
        Try
            ApriSelColonne()
            ' Only the visible dialog is taken, so a hidden instance left from an earlier test is
            ' ignored.
            AmbienteProva.SuUI(Sub() Application.OpenForms.OfType(Of frmSelColonne).First(Function(x) x.Visible).BtnAnnulla.PerformClick())
            Assert.True(AmbienteProva.Attendi(Function() Not Application.OpenForms.OfType(Of frmSelColonne).Any(Function(d) d.Visible)))
            ' The bytes are compared with the truncated content, so any rewrite of the file, even
            ' with the same list, fails the test.
            Assert.Equal(dati, IO.File.ReadAllBytes(nomefile))
        Finally
            IO.File.Delete(nomefile)
        End Try
    End Sub

    ''' <summary>Apre il monitor e, come dal suo menu, la scelta delle colonne; la scelta è modale e la si comanda mentre è aperta.</summary>
    Private Function ApriSelColonne() As frmMonitorMercati
        amb.Accedi()
        Dim f = Principale()
        Dim mon As frmMonitorMercati = AmbienteProva.SuUI(Function()
                                                              f.CreaFrmMonitor(True)
                                                              Return GLOB_frmmonitor
                                                          End Function)
        ' The column dialog is modal, so the menu click is queued with BeginInvoke; clicking
        ' directly would keep SuUI from returning until the dialog closed, and the test could not
        ' drive it.
        AmbienteProva.SuUI(Sub() mon.BeginInvoke(Sub() mon.ColonneVisualizzateToolStripMenuItem1.PerformClick()))
        ' The caller receives the monitor only once the dialog is visible and can be driven.
        Assert.True(AmbienteProva.Attendi(Function() Application.OpenForms.OfType(Of frmSelColonne).Any(Function(d) d.Visible)))
        Return mon
    End Function

    <Fact>
    Public Sub ColonnaSceltaInSelColonne_NelMonitor()
        Dim mon As frmMonitorMercati = ApriSelColonne()
        ' come nella prova a mano: via "In gioco", aggiunta "Nota", OK
        Dim scelte As String() = AmbienteProva.SuUI(Function()
                                                        Dim d = Application.OpenForms.OfType(Of frmSelColonne).First(Function(x) x.Visible)
                                                        ' Columns are identified by Tag; First throws if
                                                        ' "CHINGIOCO" is not among the displayed columns, so
                                                        ' the test also checks it starts there.
                                                        d.lvColonneVisualizzate.Items.Cast(Of ListViewItem).First(Function(i) CStr(i.Tag) = "CHINGIOCO").Selected = True
                                                        d.btnRemove.PerformClick()
                                                        d.lvColonneDisponibili.Items.Cast(Of ListViewItem).First(Function(i) CStr(i.Tag) = "CHNota").Selected = True
                                                        d.btnAdd.PerformClick()
                                                        ' The displayed tags are captured before OK, because
                                                        ' the dialog closes afterwards.
                                                        Dim r = d.lvColonneVisualizzate.Items.Cast(Of ListViewItem).Select(Function(i) CStr(i.Tag)).ToArray()
                                                        d.BtnOk.PerformClick()
                                                        Return r
                                                    End Function)
        Assert.Contains("CHNota", scelte)
        Assert.DoesNotContain("CHINGIOCO", scelte)
        ' Skip(4) leaves out the first four monitor columns, which are not among the chosen ones;
        ' this wait has no assertion of its own, and the next line makes the check.
        AmbienteProva.Attendi(Function() mon.lvmonitor.Columns.Cast(Of ColumnHeader).Skip(4).Select(Function(c) CStr(c.Tag)).SequenceEqual(scelte))
        Assert.Equal(scelte, AmbienteProva.SuUI(Function() mon.lvmonitor.Columns.Cast(Of ColumnHeader).Skip(4).Select(Function(c) CStr(c.Tag)).ToArray()))
    End Sub

    <Fact>
    Public Sub AddTutteInSelColonne_TutteLeColonneDisponibili()
        ApriSelColonne()
        ' disponibili e visualizzate prima e dopo "Add tutte"; si esce con Annulla, le colonne restano
        Dim conte As Integer() = AmbienteProva.SuUI(Function()
                                                        Dim d = Application.OpenForms.OfType(Of frmSelColonne).First(Function(x) x.Visible)
                                                        Dim prima As Integer = d.lvColonneDisponibili.Items.Count
                                                        ' The total of both lists before the move is what
                                                        ' the displayed list must hold once every column has
                                                        ' been added.
                                                        Dim tutte As Integer = prima + d.lvColonneVisualizzate.Items.Count
                                                        d.btnAddTutte.PerformClick()
                                                        Dim r = {prima, tutte, d.lvColonneDisponibili.Items.Count, d.lvColonneVisualizzate.Items.Count}
                                                        d.BtnAnnulla.PerformClick()
                                                        Return r
                                                    End Function)
        ' At least two available columns are required, so "Add tutte" moves more than a single
        ' column.
        Assert.True(conte(0) > 1, "meno di due colonne disponibili")
        Assert.Equal(0, conte(2))
        ' Equal counts show that every column ended up displayed and none was lost or duplicated.
        Assert.Equal(conte(1), conte(3))
        Assert.True(AmbienteProva.Attendi(Function() Not Application.OpenForms.OfType(Of frmSelColonne).Any(Function(d) d.Visible)))
    End Sub

    <Fact>
    Public Sub LarghezzeSalvate_RipristinateAllaRiapertura()
        amb.Accedi()
        Principale()
        ' due colonne con le larghezze salvate: ognuna riprende la sua, non quella del designer
        Dim colonne As String = AmbienteProva.SuUI(Function() leggiChiaveINI("MonitorColumns", "Columns", ""))
        Dim larghezze As String = AmbienteProva.SuUI(Function() leggiChiaveINI("MonitorColumns", "ColumnsWidth", ""))
        AmbienteProva.ScriviINI("MonitorColumns", "Columns", "CHINGIOCO,CHSTATO")
        ' The widths 77 and 88 pair positionally with the two column tags written just before.
        AmbienteProva.ScriviINI("MonitorColumns", "ColumnsWidth", "77,88")
        Try
            Dim w As Integer() = AmbienteProva.SuUI(Function()
                                                         Dim f As New frmMonitorMercati
                                                         f.inizializzaForm(Nothing)
                                                         ' Skip(4) leaves out the first four columns, leaving
                                                         ' the two configured ones in INI order.
                                                         Dim r = f.lvmonitor.Columns.Cast(Of ColumnHeader).Skip(4).Select(Function(c) c.Width).ToArray()
                                                         f.Dispose()
                                                         Return r
                                                     End Function)
            ' The exact order {77, 88} shows each column got its own width rather than its
            ' designer width or the other column's width.
            Assert.Equal({77, 88}, w)
        Finally
            AmbienteProva.ScriviINI("MonitorColumns", "Columns", colonne)
            AmbienteProva.ScriviINI("MonitorColumns", "ColumnsWidth", larghezze)
        End Try
    End Sub

    <Fact>
    Public Sub VoceCercataPerTag_TrovataConUnaStringaUguale()
        ' il tag cercato ha lo stesso testo, ma non è la stessa istanza di stringa
        Dim lv As New ListView
        Dim voce = lv.Items.Add("Inter v Milan")
        voce.Tag = "1.200000002"
        ' New String(ToCharArray()) builds a separate instance with the same text, so the lookup
        ' passes only if tags are compared by value; Assert.Same then checks that the very item
        ' added is returned.
        Assert.Same(voce, GetOnlyVisibleLVItembyTag(lv, New String("1.200000002".ToCharArray())))
    End Sub

End Class
