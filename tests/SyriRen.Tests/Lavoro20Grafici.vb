' Lavoro 20, grafici: dal menu della finestra del mercato si aprono il grafico delle quote
' (frmChart, una serie per selezione) e quello a candele (frmCandleStickChart); il sostituto di
' ScottPlot ne disegna l'immagine.
Imports System.Drawing
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro20Grafici
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub GraficiDelMercatoDisegnati()
        amb.Mercato("1", "33000001", "1.200000001")
        Dim fm As frmMercato = AmbienteProva.SuUI(Function() Application.OpenForms.OfType(Of frmMercato).First(Function(x) x.FRMMKT_idMercato = "1.200000001"))
        AmbienteProva.SuUI(Sub()
                               CType(Campo(fm, "GraficiMercatoToolStripMenuItem"), ToolStripItem).PerformClick()
                               CType(Campo(fm, "CandlestickSelezioniToolStripMenuItem"), ToolStripItem).PerformClick()
                           End Sub)
        Assert.True(AmbienteProva.Attendi(Function() Application.OpenForms.OfType(Of frmChart).Any(Function(c) c.Visible) AndAlso Application.OpenForms.OfType(Of frmCandleStickChart).Any(Function(c) c.Visible)))
        Dim colori As Integer = AmbienteProva.SuUI(Function()
                                                      Dim grafico As ScottPlot.FormsPlot = Campo(Application.OpenForms.OfType(Of frmChart).First(), "FormsPlot1")
                                                      Using bmp As Bitmap = grafico.Plot.GetBitmap()
                                                          Dim visti As New HashSet(Of Integer)
                                                          For x = 0 To bmp.Width - 1 Step 7
                                                              For y = 0 To bmp.Height - 1 Step 7
                                                                  visti.Add(bmp.GetPixel(x, y).ToArgb)
                                                              Next
                                                          Next
                                                          Return visti.Count
                                                      End Using
                                                  End Function)
        ' sfondo, griglia, assi, testi e le linee delle selezioni: ben più di due colori
        Assert.True(colori > 4, colori.ToString)
        AmbienteProva.SuUI(Sub()
                               For Each c In Application.OpenForms.OfType(Of frmCandleStickChart).ToList() : c.Close() : Next
                               For Each c In Application.OpenForms.OfType(Of frmChart).ToList() : c.Hide() : Next
                           End Sub)
    End Sub

End Class
