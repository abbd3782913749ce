' Lavoro 20, grafici: la finestra frmChart aperta sul mercato (SetDatiMercato, come dal menu della
' finestra del mercato) disegna lo storico del mercato: a ogni campione del timer dello storico il
' mercato avvisa il grafico, che passa al grafico (stand-in di ScottPlot) le serie delle selezioni.
' Il traderscopio della finestra del mercato ha l'altezza per le righe delle selezioni.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro20Grafici
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub GraficoDalloStoricoDelMercato()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim esito = AmbienteProva.SuUI(Function()
                                           Dim f As New frmChart
                                           f.SetDatiMercato(m)
                                           ' il grafico si ridisegna ogni 3 campioni (PassoAggTicks)
                                           For i = 1 To 3
                                               Chiama(m, "m_HistoryTimer_Tick", Nothing, EventArgs.Empty)
                                           Next
                                           Dim serie As ScottPlot.Plottable.ScatterPlot = CType(Campo(f, "scatteredplots"), Array).GetValue(0)
                                           Dim r = (serie.Xs, serie.Ys, serie.Label, m.HistoryRunnerData(0).datix, m.HistoryRunnerData(0).lastprices)
                                           f.Dispose()
                                           Return r
                                       End Function)
        Assert.True(esito.Item4.Length >= 3)
        Assert.Equal(esito.Item4, esito.Item1)
        ' la vista predefinita è l'ultima quota scambiata, in scala logaritmica
        Assert.Equal(esito.Item5.Select(Function(q) Math.Log10(q)).ToArray(), esito.Item2)
        Assert.Contains("Inter", esito.Item3)
    End Sub

    <Fact>
    Public Sub TraderscopioMostraLeRigheDelleSelezioni()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim esito = AmbienteProva.SuUI(Function()
                                           Dim f = Application.OpenForms.OfType(Of frmMercato).First(Function(x) x.FRMMKT_idMercato = "1.200000001")
                                           f.TabControl1.SelectedTab = f.TP_Traderscopio
                                           ' sotto l'intestazione una riga per selezione (ctlTraderscopio.Disegno.vb)
                                           Dim ts = f.CtlTraderscopio1
                                           Return (ts.PanelTraderscopio.Height, 25 + CInt(Campo(ts, "SPAZIOTITOLO")) + m.numero_runners_AWLP * CInt(Campo(ts, "m_altezzariga_ts")))
                                       End Function)
        Assert.True(esito.Item1 >= esito.Item2, esito.ToString())
    End Sub

End Class
