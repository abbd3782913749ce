' Lavoro 22, modalità simulazione: con la simulazione accesa (ModoSIMULAZIONE e il reset dei
' mercati, come SimulationModeSwitch) una puntata dalla funzione d'ordine del mercato resta nel
' programma come ordine simulato della selezione e non arriva al sostituto di Betfair.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro22Simulazione
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub PuntataSimulataNonVaAllExchange()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Try
            AmbienteProva.SuUI(Sub()
                                   ModoSIMULAZIONE = True
                                   m.ResetModoSimulazione()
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
            AmbienteProva.SuUI(Sub()
                                   ModoSIMULAZIONE = False
                                   m.ResetModoSimulazione()
                               End Sub)
        End Try
        ' il libro letto dal sostituto non ha la puntata
        AmbienteProva.AggiornaLibro(m)
        Assert.DoesNotContain(AmbienteProva.Ordini(m, 1), Function(b) Math.Abs(b.price - 4.1) < 0.001 AndAlso Math.Abs(b.size - 2.34) < 0.001)
    End Sub

End Class
