' Lavoro 8: il dutching (frmDutching) su Under/Over: con stake totale fisso gli stake vanno in
' proporzione inversa alle quote (stessa vincita su ogni esito) e sommano il totale; le puntate
' della griglia partono con LanciaDutching come dopo OK. In bancata con profitto minimo ogni esito
' rende almeno il profitto chiesto.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro08Dutching
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub StakeDelDutchingEPiazzamento()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000002")
        Dim f As frmDutching = ApriDutching(m, False, 0)
        Dim righe = AmbienteProva.SuUI(Function()
                                           Dim r = f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(x) New With {
                                                   .iBTR = CInt(x.Tag),
                                                   .quota = ValoreDecDaTXT(CStr(x.Cells(f.COLONNAQUOTA).Value)),
                                                   .stake = ValoreDecDaTXT(CStr(x.Cells(f.COLONNASTAKE).Value))}).ToList()
                                           f.Close()
                                           Return r
                                       End Function)
        Assert.Equal(2, righe.Count)
        ' Under 1,95 e Over 2,02: 5,09 e 4,91
        Assert.Equal({1.95D, 2.02D}, righe.Select(Function(r) r.quota).ToArray())
        Assert.Equal({5.09D, 4.91D}, righe.Select(Function(r) r.stake).ToArray())
        Assert.InRange(Math.Abs(righe(0).stake * righe(0).quota - righe(1).stake * righe(1).quota), 0D, 0.02D)

        Dim esito As String = AmbienteProva.SuUI(Function() m.LanciaDutching(False, righe.Select(Function(r) r.iBTR).ToList(), True, righe.Select(Function(r) r.stake).ToList(), righe.Select(Function(r) r.quota).ToList(), "", 0, "", "", "", ModApiBetfair.PersistenceType.LAPSE, False))
        ' LanciaDutching restituisce il testo del registro (una riga per puntata), "" solo se fallisce
        Assert.Contains("Dutching 2/2", esito)
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.size = 5.09F) AndAlso AmbienteProva.Ordini(m, 2).Any(Function(o) o.size = 4.91F)), AmbienteProva.UscitaServer())
    End Sub

    <Fact>
    Public Sub DutchingInBancataConProfittoMinimo()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Bancata di tutti e tre gli esiti (2,12, 3,95, 3,55: book 100,66 %) con profitto minimo di
        ' 10 €: stake positivi e su ogni esito almeno il profitto chiesto.
        Dim f As frmDutching = ApriDutching(m, True, 1)
        Dim righe = AmbienteProva.SuUI(Function()
                                           Dim r = f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(x) New With {
                                                   .stake = ValoreDecDaTXT(CStr(x.Cells(f.COLONNASTAKE).Value)),
                                                   .pl = ValoreDecDaTXT(CStr(x.Cells(9).Value))}).ToList()
                                           f.Close()
                                           Return r
                                       End Function)
        Assert.Equal(3, righe.Count)
        Assert.All(righe, Sub(r) Assert.True(r.stake > 0D, r.ToString()))
        Assert.All(righe, Sub(r) Assert.InRange(r.pl, 9.95D, 10.1D))
    End Sub

    ''' <summary>
    ''' Come ApriFrmDutching del mercato: le righe nascono senza spunta, l'utente sceglie lato, tipo
    ''' e stake di 10 € e le selezioni (menu Tutte); la griglia prende le quote dal libro che arriva.
    ''' </summary>
    Private Shared Function ApriDutching(m As clsBTMercato, banca As Boolean, tipo As Integer) As frmDutching
        Dim f As frmDutching = AmbienteProva.SuUI(Function()
                                                      Dim d As New frmDutching
                                                      If banca Then d.rbBanca.Checked = True Else d.rbPunta.Checked = True
                                                      d.SetDati(m, True)
                                                      d.Show()
                                                      d.cmbTipoDutching.SelectedIndex = tipo
                                                      If banca Then d.UDStake2.Value = 10D Else d.UDStake1.Value = 10D
                                                      d.TutteToolStripMenuItem.PerformClick()
                                                      Return d
                                                  End Function)
        AmbienteProva.AggiornaLibro(m)
        Return f
    End Function

End Class
