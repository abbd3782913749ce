' Lavoro 6: la finestra del mercato (frmMercato) aperta come dall'elenco eventi, con le quote del
' sostituto, con le barre e l'etichetta del tempo dentro la finestra, e le caselle degli stake della
' barra principale; le regole della scala delle quote (righe, tick, arrotondamento) e degli stake.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro06Mercato
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub FinestraMercatoConQuote()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Assert.NotNull(m)
        Assert.True(AmbienteProva.SuUI(Function() Application.OpenForms.OfType(Of frmMercato).Any(Function(f) f.FRMMKT_idMercato = "1.200000001")))
        Assert.Equal(3, m.numero_runners)
        Assert.Equal(349, m.RigaLadderMax)
        ' Inter: migliore punta 2,1 e migliore banca 2,12 (dati.json)
        Assert.Equal(2.1D, m.getBestAvToBack(1, False))
        Assert.Equal(2.12D, m.getBestAvToLay(1, False))
        Assert.Contains("Inter", m.BTRunner(1).selectionNameWH)
    End Sub

    <Fact>
    Public Sub BarreEStatoInGiocoDentroLaFinestra()
        amb.Mercato("1", "33000001", "1.200000001")
        Dim esito = AmbienteProva.SuUI(Function()
                                           Dim f = Application.OpenForms.OfType(Of frmMercato).First(Function(x) x.FRMMKT_idMercato = "1.200000001")
                                           Return {DentroLaForm(f.StatusStrip1), DentroLaForm(f.ToolStrip1), DentroLaForm(f.lblInGioco),
                                               f.StatusUPDATEBOOKFREQUENCY.Visible AndAlso f.StatusStrip1.ClientRectangle.Contains(f.StatusUPDATEBOOKFREQUENCY.Bounds)}
                                       End Function)
        Assert.Equal({True, True, True, True}, esito)
    End Sub

    <Fact>
    Public Sub CaselleStakeDellaBarraPrincipale()
        Dim p = AmbienteProva.FormPrincipale()
        ' la barra dà alle caselle la loro larghezza preferita: deve bastare a uno stake come 100,00
        Dim l = AmbienteProva.SuUI(Function() (TextRenderer.MeasureText("100,00", p.TSPUNTAText.Font).Width,
                                               p.TSPUNTAText.GetPreferredSize(Drawing.Size.Empty).Width, p.TSBANCAText.GetPreferredSize(Drawing.Size.Empty).Width))
        Assert.True(l.Item2 >= l.Item1 AndAlso l.Item3 >= l.Item1, l.ToString())
    End Sub

    <Fact>
    Public Sub StaccataLaFinestraRestaDovEra()
        amb.Mercato("1", "33000001", "1.200000002")
        Dim pos = AmbienteProva.SuUI(Function()
                                         Dim f = Application.OpenForms.OfType(Of frmMercato).First(Function(x) x.FRMMKT_idMercato = "1.200000002")
                                         f.WindowState = FormWindowState.Normal
                                         f.Location = New Drawing.Point(60, 40)
                                         ' il pulsante sposta la finestra di 10 px in alto a sinistra
                                         Dim atteso = f.Parent.PointToScreen(New Drawing.Point(50, 30))
                                         f.BtnWindowDetach.PerformClick()
                                         Dim esito = (atteso, f.Location, f.TopLevel)
                                         f.Close()
                                         Return esito
                                     End Function)
        Assert.True(pos.Item3)
        Assert.Equal(pos.Item1, pos.Item2)
    End Sub

End Class

Public Class Lavoro06Scala

    Public Sub New()
        CreaMappeRighePrezzo()
    End Sub

    <Fact>
    Public Sub ScalaClassicaRigheETick()
        Assert.Equal(1000D, getQuotaRiga(0, True))
        Assert.Equal(1.01D, getQuotaRiga(349, True))
        Assert.Equal(250L, getRigaQuota(2D, True))
        Assert.Equal(3D, getQuotaRiga(200, True))
        ' un tick sopra e sotto, attraverso i cambi di passo
        Assert.Equal(2.02D, getQuotaConOffset(2D, 1, 349))
        Assert.Equal(1.99D, getQuotaConOffset(2D, -1, 349))
        Assert.Equal(3.05D, getQuotaConOffset(3D, 1, 349))
        Assert.Equal(2.98D, getQuotaConOffset(3D, -1, 349))
        Assert.Equal(6.2D, getQuotaConOffset(6D, 1, 349))
        ' oltre i limiti della scala: 0
        Assert.Equal(0D, getQuotaConOffset(1000D, 1, 349))
        Assert.Equal(0D, getQuotaConOffset(1.01D, -1, 349))
        ' scala fine: passi di 0,01
        Assert.Equal(3.01D, getQuotaConOffset(3D, 1, 99899))
    End Sub

    <Fact>
    Public Sub QuotaValidaPiuVicinaArrotonda()
        Assert.Equal(2D, QuotaValidaPiuVicina(2.01D, True))
        Assert.Equal(4.1D, QuotaValidaPiuVicina(4.07D, True))
        Assert.Equal(3.05D, QuotaValidaPiuVicina(3.04D, True))
        Assert.Equal(1000D, QuotaValidaPiuVicina(5000D, True))
        Assert.Equal(1.01D, QuotaValidaPiuVicina(0.5D, True))
        Assert.Equal(4.07D, QuotaValidaPiuVicina(4.071D, False))
    End Sub

    <Fact>
    Public Sub StakeDaResponsabilita()
        Assert.Equal(5D, getStakeXResponsabilita(3D, 10D))
        Assert.Equal(20D, getStakeXResponsabilita(1.5D, 10D))
        Assert.Equal(0D, getStakeXResponsabilita(1D, 10D))
    End Sub

End Class
