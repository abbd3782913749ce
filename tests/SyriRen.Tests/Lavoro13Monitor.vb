' Lavoro 13, monitor dei mercati (modMonitorati, frmMonitorMercati): un mercato aggiunto al monitor
' viene caricato dal sostituto di Betfair e compare una volta sola nell'elenco del monitor; il
' limite di mercati monitorati ferma le aggiunte.
Imports System.Threading
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro13Monitor

    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    Private Function Voce(idmercato As String, idevento As String) As List(Of clSimpleMarketIDS)
        Return New List(Of clSimpleMarketIDS) From {New clSimpleMarketIDS With {.idmercato = idmercato, .idevento = idevento, .idSport = "1"}}
    End Function

    <Fact>
    Public Sub MercatoAggiuntoAlMonitor_UnaRigaNellElenco()
        amb.Accedi()
        Principale()
        AmbienteProva.SuUI(Sub()
                               If BTListaMercati Is Nothing Then BTListaMercati = New List(Of clsBTMercato)
                               BTListaMercati.RemoveAll(Function(m) m.monitor)
                               BTOptions.Generale.NMAXmktMonitor = 50
                               AddMarketsToMonitor(Nothing, Voce("1.200000002", "33000001"), True)
                           End Sub)
        Assert.True(AmbienteProva.Attendi(Function() BTMercatiMonitorConta() = 1), "mercato non aggiunto al monitor")
        Dim righe = AmbienteProva.SuUI(Function()
                                           Dim f As New frmMonitorMercati
                                           f.inizializzaForm(Nothing)
                                           f.MonitorAggiornaLista()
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
                               BTOptions.Generale.NMAXmktMonitor = 1
                               AddMarketsToMonitor(Nothing, Voce("1.200000001", "33000001"), True)
                           End Sub)
        Assert.True(AmbienteProva.Attendi(Function() BTMercatiMonitorConta() = 1))
        AmbienteProva.SuUI(Sub() AddMarketsToMonitor(Nothing, Voce("1.200000003", "33000002"), True))
        Thread.Sleep(1500)
        Assert.Equal(1, AmbienteProva.SuUI(Function() BTMercatiMonitorConta()))
        Assert.Null(AmbienteProva.SuUI(Function() getBTMercatobyID("1.200000003")))
        BTOptions.Generale.NMAXmktMonitor = 50
    End Sub

End Class
