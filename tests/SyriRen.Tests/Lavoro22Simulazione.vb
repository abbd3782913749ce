' Lavoro 22, modalità simulazione: con la simulazione accesa (ModoSIMULAZIONE e il reset dei
' mercati, come SimulationModeSwitch) una puntata dalla funzione d'ordine del mercato resta nel
' programma come ordine simulato della selezione e non arriva al sostituto di Betfair; una bancata
' simulata abbinata da due puntate simulate mostra l'abbinato sommato delle due.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro22Simulazione
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    ''' <summary>Accende o spegne la simulazione come SimulationModeSwitch: il modo e il reset del mercato.</summary>
    Private Shared Sub Simulazione(m As clsBTMercato, accesa As Boolean)
        AmbienteProva.SuUI(Sub()
                               ModoSIMULAZIONE = accesa
                               m.ResetModoSimulazione()
                           End Sub)
    End Sub

    <Fact>
    Public Sub PuntataSimulataNonVaAllExchange()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Try
            Simulazione(m, True)
            AmbienteProva.SuUI(Sub()
                                   ' Inter punta 2,34 € a 4,1: sopra la migliore quota, resta in attesa
                                   m.MKT_gestisciPiazzaScommessa("", Nothing, 4.1D, ModApiBetfair.Side.BACK, 2.34D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True)
                               End Sub)
            Assert.True(AmbienteProva.Attendi(Function() m.BTRunner(1).OrdiniSIMULAZIONE.Count = 1))
            Dim o As BookOrder = m.BTRunner(1).OrdiniSIMULAZIONE(0)
            Assert.Equal(4.1, o.price, 3)
            Assert.Equal(2.34, o.sizeRemaining, 3)
            Assert.Equal(ModApiBetfair.Side.BACK, o.side)
            Assert.False(String.IsNullOrEmpty(o.betId))
        Finally
            Simulazione(m, False)
        End Try
        ' il libro letto dal sostituto non ha la puntata
        AmbienteProva.AggiornaLibro(m)
        Assert.DoesNotContain(AmbienteProva.Ordini(m, 1), Function(b) Math.Abs(b.price - 4.1) < 0.001 AndAlso Math.Abs(b.size - 2.34) < 0.001)
    End Sub

    <Fact>
    Public Sub BancataSimulataAbbinataDaDuePuntate()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Try
            Simulazione(m, True)
            ' Inter (punta 2,1 / banca 2,12): banca 5 € a 2,0 e punta 2 € e 3 € a 2,2, fuori dal
            ' libro restano in attesa e si abbinano tra loro
            AmbienteProva.SuUI(Sub()
                                   m.MKT_gestisciPiazzaScommessa("", Nothing, 2D, ModApiBetfair.Side.LAY, 5D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True)
                                   m.MKT_gestisciPiazzaScommessa("", Nothing, 2.2D, ModApiBetfair.Side.BACK, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True)
                                   m.MKT_gestisciPiazzaScommessa("", Nothing, 2.2D, ModApiBetfair.Side.BACK, 3D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True)
                               End Sub)
            Assert.True(AmbienteProva.Attendi(Function() m.BTRunner(1).OrdiniSIMULAZIONE.Count = 3 AndAlso m.BTRunner(1).OrdiniSIMULAZIONE.TrueForAll(Function(o) o.sizeRemaining = 0)))
            Dim bancata As BookOrder = m.BTRunner(1).OrdiniSIMULAZIONE.Find(Function(o) o.side = ModApiBetfair.Side.LAY)
            Assert.Equal(5, bancata.sizeMatched, 3)
        Finally
            Simulazione(m, False)
        End Try
    End Sub

End Class
