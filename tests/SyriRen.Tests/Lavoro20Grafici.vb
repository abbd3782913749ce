' Lavoro 20, grafici: la finestra frmChart aperta sul mercato (SetDatiMercato, come dal menu della
' finestra del mercato) disegna lo storico del mercato: a ogni campione del timer dello storico il
' mercato avvisa il grafico, che passa al grafico (stand-in di ScottPlot) le serie delle selezioni.
' Il traderscopio della finestra del mercato ha l'altezza per le righe delle selezioni. Il grafico a
' candele (frmCandleStickChart) calcola l'RSI delle chiusure della selezione.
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

    <Fact>
    Public Sub RSIDellaCandelaInFormazioneContataUnaVolta()
        ' l'ultima candela si muove e l'evento delle candele arriva due volte con lo stesso numero
        ' di candele: l'RSI resta quello ricalcolato da capo (RicreaPlots)
        Dim esito = RSICandele({10, 11, 10, 12, 11, 13, 12}, Sub(f, candele)
                                                               candele.Last.Close = 14
                                                               Chiama(f, "m_btmercato_EventoAddOHLC", Campo(f, "m_btmercato"))
                                                               Chiama(f, "m_btmercato_EventoAddOHLC", Campo(f, "m_btmercato"))
                                                           End Sub)
        Assert.Equal(esito.Item2.Last, esito.Item1.Last)
    End Sub

    <Fact>
    Public Sub RSIACentoSeLaQuotaSaleSempre()
        Dim esito = RSICandele({10, 11, 12, 13, 14, 15, 16, 17}, Sub(f, candele)
                                                                   End Sub)
        Assert.Equal({100.0, 100.0, 100.0}, esito.Item2.Skip(5))
    End Sub

    ''' <summary>
    ''' Apre frmCandleStickChart sulla prima selezione, con candele dalle chiusure date e RSI a 5
    ''' periodi, esegue azione e restituisce l'RSI dopo l'azione e quello ricalcolato da capo.
    ''' </summary>
    Private Function RSICandele(chiusure As Double(), azione As Action(Of frmCandleStickChart, List(Of BT_OHLC))) As (Double(), Double())
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Return AmbienteProva.SuUI(Function()
                                      Dim r = m.BTRunner(1)
                                      Dim candele = r.listaOHLC, volumi = r.listaVolumiOHLC
                                      r.listaOHLC = chiusure.Select(Function(c, i) New BT_OHLC With {.Open = c, .High = c, .Low = c, .Close = c, .DateTime = Date.Today.AddMinutes(i), .TimeSpan = TimeSpan.FromMinutes(1)}).ToList
                                      r.listaVolumiOHLC = chiusure.Select(Function(c) 0.0).ToList
                                      Dim f As New frmCandleStickChart
                                      Try
                                          f.setMercato(m, 1)
                                          ' l'indice 1 della tendina è il periodo 5
                                          f.TSCMB_NPeriodiRSI.SelectedIndex = 1
                                          Chiama(f, "RicreaPlots")
                                          azione(f, r.listaOHLC)
                                          Dim dopo = CType(Campo(f, "rsi"), Double()).ToArray
                                          Chiama(f, "RicreaPlots")
                                          Return (dopo, CType(Campo(f, "rsi"), Double()).ToArray)
                                      Finally
                                          f.Dispose()
                                          r.listaOHLC = candele
                                          r.listaVolumiOHLC = volumi
                                      End Try
                                  End Function)
    End Function

End Class
