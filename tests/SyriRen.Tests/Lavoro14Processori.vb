' Lavoro 14, processori di mercato (frmMarketProcessor, clMKTProcessor): controllo di completezza di
' un processore prima dell'avvio, e avvio/arresto con il suo registro e l'azzeramento dei contatori.
Imports SyriRen

''' <summary>
''' Processor tests share the "Betfair" collection and its environment, and run one after another
''' with the other classes in it.
''' </summary>
<Collection("Betfair")>
Public Class Lavoro14Processori

    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub Completezza_DaSportAFileStrategia()
        amb.Accedi()
        Principale()
        ListEventTypes()
        Dim f = AmbienteProva.SuUI(Function() New frmMarketProcessor())
        ' The processor has signals, a reference time and a maximum, but no sport, so the first
        ' completeness check must stop on the sport.
        Dim p As New clMKTProcessor With {.name = "P1", .usasegnali = True, .refTimeSeconds = 3600, .maxmarketsinreftime = 5}
        Dim errore As String = ""
        Assert.False(f.VerificaCompletezza(p, errore))
        Assert.Equal(Global.SyriRen.My.Resources.RisorseBT.DM_Processor_Sport, errore)
        p.idSport = "1"
        ' Once the sport is set, a path to a file that does not exist moves the reported error to
        ' the strategy file.
        p.percorsostrategia = AmbienteProva.Cartella & "manca.bts"
        Assert.False(f.VerificaCompletezza(p, errore))
        Assert.Equal(Global.SyriRen.My.Resources.RisorseBT.DM_Processor_File_Strategia, errore)
        ' An empty file is enough to pass, so the check tested here is on the file's existence and
        ' not its content.
        IO.File.WriteAllText(p.percorsostrategia, "")
        Assert.True(f.VerificaCompletezza(p, errore))
        ' con un filtro dei mercati al posto dei segnali il filtro deve esistere
        p.usasegnali = False
        p.idFiltro = "inesistente"
        ' Only the failure is checked here, not which message is returned.
        Assert.False(f.VerificaCompletezza(p, errore))
        AmbienteProva.SuUI(Sub() f.Dispose())
    End Sub

    <Fact>
    Public Sub AvvioEArresto_RegistroEContatori()
        ' The counter starts at 4 so the assertion after starting shows that start resets it to 0.
        Dim p As New clMKTProcessor With {.name = "P2", .ESEC_MarketAddedInRefTime = 4}
        Dim notifiche As Integer
        ' Counts LogAggiunto events, so the final total of 2 shows exactly one notification per
        ' log entry.
        AddHandler p.LogAggiunto, Sub(ByRef s As Object) notifiche += 1
        p.status = True
        Assert.Equal(0, p.ESEC_MarketAddedInRefTime)
        Assert.NotNull(p.listaidmktapplicati)
        Assert.Single(p.listalog)
        Assert.Contains(Global.SyriRen.My.Resources.RisorseBT.Processor_avviato, p.listalog(0).descrizione)
        ' riassegnare lo stesso stato non cambia nulla
        p.status = True
        ' A second True adds no entry, so repeating the same status writes nothing to the log.
        Assert.Single(p.listalog)
        p.status = False
        Assert.Equal(2, p.listalog.Count)
        Assert.Contains(Global.SyriRen.My.Resources.RisorseBT.Processor_arrestato, p.listalog(1).descrizione)
        ' Stopping clears the last-run date back to Date.MinValue.
        Assert.Equal(Date.MinValue, p.datelastrun)
        Assert.Equal(2, notifiche)
    End Sub

    <Fact>
    Public Sub DaFiltro_NuovoMercatoConLaStrategiaSenzaSelezione()
        amb.Accedi()
        Principale()
        Dim strategia As String = FileProva("processore.str")
        Assert.True(SalvaStrategiaSuFile(strategia, New modStrategie.clStrategia With {.nome = "Proc"}))
        Dim filtro As New clFiltroMercati With {.nomeFiltro = "Tennis", .operativita = 2, .ingioco = 2}
        ' Sport "2" and the filter on that sport point the processor at the tennis market
        ' 1.200000004.
        Dim p As New clMKTProcessor With {.name = "P3", .idSport = "2", .idFiltro = filtro.id, .percorsostrategia = strategia,
            .nomestrategia = "Proc", .iniziotraore = 6, .refTimeSeconds = 3600, .maxmarketsinreftime = 5}
        p.status = True
        Dim f = AmbienteProva.SuUI(Function() New frmMarketProcessor())
        Dim gia As clsBTMercato = Nothing
        Try
            ' il mercato di tennis deve essere nuovo per il programma; nessun processore selezionato nella finestra
            AmbienteProva.SuUI(Sub()
                                   If ListaFiltriMercati Is Nothing Then ListaFiltriMercati = New List(Of clFiltroMercati)
                                   ListaFiltriMercati.Add(filtro)
                                   BTOptions.Generale.NMAXmktMonitor = 50
                                   ' Any existing copy of the market is removed but kept in gia,
                                   ' so the processor sees it as new and Finally can put it back.
                                   gia = getBTMercatobyID("1.200000004")
                                   If gia IsNot Nothing Then BTListaMercati.Remove(gia)
                               End Sub)
            ' The log is joined as the failure message, so a failed run shows the processor's own
            ' reasons.
            Assert.True(AmbienteProva.SuUIAttendi(Function() f.ExecProcessor(p)), String.Join(vbLf, p.listalog.Select(Function(l) l.descrizione)))
            Assert.Equal({"1.200000004"}, p.listaidmktapplicati)
        Finally
            AmbienteProva.SuUI(Sub()
                                   ListaFiltriMercati.Remove(filtro)
                                   Dim nuovo As clsBTMercato = getBTMercatobyID("1.200000004")
                                   ' Only an object created by the run is cleaned up: its
                                   ' strategies are detached, it is unmonitored and it is removed
                                   ' from the list.
                                   If nuovo IsNot Nothing AndAlso nuovo IsNot gia Then
                                       For Each ese In nuovo.EsecutoriStrategia
                                           ese.Strategia(False) = Nothing
                                       Next
                                       nuovo.monitor = False
                                       BTListaMercati.Remove(nuovo)
                                   End If
                                   ' The earlier copy is put back only if it is missing, so it is
                                   ' never added twice.
                                   If gia IsNot Nothing AndAlso Not BTListaMercati.Contains(gia) Then BTListaMercati.Add(gia)
                                   f.Dispose()
                               End Sub)
        End Try
    End Sub

End Class
