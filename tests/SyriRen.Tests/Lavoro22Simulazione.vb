' Lavoro 22, modalità simulazione: con la simulazione attiva una puntata dalla funzione d'ordine
' del mercato resta negli ordini simulati della selezione e non arriva al sostituto di Betfair.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro22Simulazione
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub PuntataSimulataNonInviata()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim richieste As Integer = AmbienteProva.UscitaServer().Split(vbLf).Count(Function(r) r.Contains("placeOrders"))
        Try
            AmbienteProva.SuUI(Sub()
                                   ModoSIMULAZIONE = True
                                   m.ResetModoSimulazione()
                                   m.MKT_gestisciPiazzaScommessa("", Nothing, 3D, ModApiBetfair.Side.BACK, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True)
                               End Sub)
            Assert.True(AmbienteProva.Attendi(Function() m.BTRunner(1).OrdiniSIMULAZIONE.Any(Function(o) o.price = 3 AndAlso o.size = 2 AndAlso o.side = ModApiBetfair.Side.BACK)))
            Assert.Equal(richieste, AmbienteProva.UscitaServer().Split(vbLf).Count(Function(r) r.Contains("placeOrders")))
        Finally
            AmbienteProva.SuUI(Sub()
                                   ModoSIMULAZIONE = False
                                   m.ResetModoSimulazione()
                               End Sub)
        End Try
    End Sub

End Class
