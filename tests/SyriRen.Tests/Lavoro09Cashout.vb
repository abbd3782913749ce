' Lavoro 9: il cash-out. Dopo una puntata abbinata su Sinner il cash-out della selezione propone la
' bancata che pareggia i due esiti (flussi dal libro del sostituto) e, eseguito senza conferma
' (DoCashoutSelezione), porta la posizione in pari. Il cash-out totale (frmCashOUTTot) tiene la
' quota scritta a mano.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro09Cashout
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub CashoutSelezionePareggiaLaPosizione()
        Dim m As clsBTMercato = amb.Mercato("2", "33000003", "1.200000004")
        ' Sinner punta 10 € a 1,72 (abbinata): +7,20 se vince, -10 se perde
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 1.72D, ModApiBetfair.Side.BACK, 10D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() m.BTRunner(1).FLUSSICASHOUT(1) = 7.2D AndAlso m.BTRunner(1).FLUSSICASHOUT(2) = -10D), AmbienteProva.UscitaServer())

        ' bancata a 1,73 di (7,20 + 10) / 1,73 = 9,94: -0,06 su entrambi gli esiti
        Dim c As clCashout = AmbienteProva.SuUI(Function() m.ValutaCashoutDisponibileSel(STRTG_tipoQuoteCashoutGlob.quotadisponibile, 1, 0D, True, False))
        Assert.Equal(ModApiBetfair.Side.LAY, c.lato)
        Assert.Equal(1.73D, c.quota)
        Assert.Equal(9.94D, c.stake)
        Assert.Equal(-0.06D, c.valoreCashOut)

        ' cash-out totale con la quota scritta a mano (quote live tolte): il ricalcolo a ogni libro
        ' la tiene e ne calcola lo stake
        Dim manuale As String = (1.8D).ToString("#.##", BTNUMBERFORMAT)
        Dim riga = AmbienteProva.SuUI(Function()
                                          Dim f As New frmCashOUTTot
                                          f.SetDati(m, STRTG_tipoQuoteCashoutGlob.quotadisponibile)
                                          For Each r As DataGridViewRow In f.DataGridView1.Rows
                                              r.Cells(0).Value = CInt(r.Tag) = 1
                                              r.Cells(4).Value = False
                                              If CInt(r.Tag) = 1 Then r.Cells(5).Value = manuale
                                          Next
                                          Chiama(f, "AggiornaTabella")
                                          Dim r1 As DataGridViewRow = f.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Tag) = 1)
                                          Dim esito = (CStr(r1.Cells(5).Value), ValoreDecDaTXT(CStr(r1.Cells(6).Value)))
                                          f.Dispose()
                                          Return esito
                                      End Function)
        Assert.Equal(manuale, riga.Item1)
        ' bancata a 1,80 di (7,20 + 10) / 1,80 = 9,56
        Assert.Equal(9.56D, riga.Item2)

        BTOptions.CashOut.Conferma_Cash_Out = False
        AmbienteProva.SuUI(Sub() m.DoCashoutSelezione(Nothing, STRTG_tipoQuoteCashoutGlob.quotadisponibile, 1))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() Math.Abs(m.BTRunner(1).FLUSSICASHOUT(1) - m.BTRunner(1).FLUSSICASHOUT(2)) <= 0.02D), AmbienteProva.UscitaServer())
    End Sub

End Class
