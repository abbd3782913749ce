' Lavoro 10: lo stop-loss. Su una puntata abbinata lo stop-loss creato dalla riga della scala è una
' bancata sopra la quota di ingresso (tick di attivazione e di piazzamento delle opzioni); sulla stessa
' riga una seconda volta lo toglie. La voce "Cancella tutti gli stop loss" della finestra del mercato
' li toglie tutti e lascia le scommesse condizionate. Uno stop-loss inseguito segue la quota che va a
' favore e parte quando va contro. Uno spostamento della puntata che il cambio rifiuta lascia lo
' stop-loss alle sue quote.
' Annullate dal menu tutte le chiusure trade, l'elenco "In attesa" non ne tiene righe.
' Una chiusura trade si annulla dalla sua riga e non parte più; annullate per runner restano quelle
' degli altri.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro10StopLoss
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub StopLossSullaRigaDellaPuntata()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Milan punta 2 € a 3,9 (abbinata)
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3.9D, ModApiBetfair.Side.BACK, 2D, 2, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 2).Any(Function(o) o.price = 3.9F AndAlso o.sizeMatched > 0)), AmbienteProva.UscitaServer())

        BTOptions.Trading.SL_TICKS_ATTIVA = 2
        BTOptions.Trading.SL_TICKS_PIAZZA = 3
        Dim riga As Integer = CInt(getRigaQuota(3.9D, True))
        Dim prima As Integer = AmbienteProva.SuUI(Function() m.ContaStopLossTrading())
        AmbienteProva.SuUI(Sub() m.CreaSLDiScommesseSuRiga(riga, ModApiBetfair.Side.BACK, 2))
        Assert.Equal(prima + 1, AmbienteProva.SuUI(Function() m.ContaStopLossTrading()))
        Dim sl As clStopLoss = m.mkt_stopLosses.Last()
        Assert.Equal(ModApiBetfair.Side.LAY, sl.lato)
        Assert.Equal(riga - 2, sl.rigaattivazione)
        Assert.Equal(riga - 3, sl.rigaesecuzione)
        ' 3,9 + 2 e 3 tick: 4,0 e 4,1
        Assert.Equal(4D, getQuotaRiga(sl.rigaattivazione, True))
        Assert.Equal(4.1D, getQuotaRiga(sl.rigaesecuzione, True))

        AmbienteProva.SuUI(Sub() m.CreaSLDiScommesseSuRiga(riga, ModApiBetfair.Side.BACK, 2))
        Assert.Equal(prima, AmbienteProva.SuUI(Function() m.ContaStopLossTrading()))
    End Sub

    <Fact>
    Public Sub MenuCancellaTuttiGliStopLoss()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Pareggio punta 2 € a 3,5 (abbinata), con lo stop-loss a 3,65 / 3,7
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3.5D, ModApiBetfair.Side.BACK, 2D, 3, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 3).Any(Function(o) o.price = 3.5F AndAlso o.sizeMatched > 0)), AmbienteProva.UscitaServer())
        BTOptions.Trading.SL_TICKS_ATTIVA = 3
        BTOptions.Trading.SL_TICKS_PIAZZA = 4
        AmbienteProva.SuUI(Sub() m.CreaSLDiScommesseSuRiga(CInt(getRigaQuota(3.5D, True)), ModApiBetfair.Side.BACK, 3))
        Assert.NotEqual(0, AmbienteProva.SuUI(Function() m.ContaStopLossTrading()))
        ' Inter banca condizionata a 1,5 (la migliore banca è 2,12: non parte)
        AmbienteProva.SuUI(Function() m.GestisciPiazzaScCondizionata(Nothing, "0", 1.5D, False, 2D, 1, True, 1.5D))
        Dim sc As clStopLoss = AmbienteProva.SuUI(Function() m.mkt_stopLosses.Last())
        Assert.True(sc.ScommessaCondizionata)

        ' menu Cancella della finestra del mercato: "Cancella tutti gli stop loss", attiva dopo il
        ' libro seguente; la condizionata resta
        Dim voce As ToolStripMenuItem = AmbienteProva.SuUI(Function() Application.OpenForms.OfType(Of frmMercato).First(Function(f) f.FRMMKT_idMercato = "1.200000001").CancellaTuttiGliStopLossToolStripMenuItem)
        AmbienteProva.AggiornaLibro(m)
        Assert.True(AmbienteProva.Attendi(Function() voce.Enabled))
        AmbienteProva.SuUI(Sub() voce.PerformClick())
        Assert.Equal(0, AmbienteProva.SuUI(Function() m.ContaStopLossTrading()))
        Assert.Contains(sc, AmbienteProva.SuUI(Function() m.mkt_stopLosses.ToList()))
        AmbienteProva.SuUI(Sub() m.DeleteScommessaCond(sc.id))
    End Sub

    <Fact>
    Public Sub StopLossInseguitoSegueEParte()
        Dim m As clsBTMercato = amb.Mercato("7", "33000004", "1.200000005")
        ' Lampo Rosso punta 2 € a 3,2 (abbinata); una puntata non abbinata a 3,25 porta la migliore
        ' banca da 3,3 a 3,25
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3.2D, ModApiBetfair.Side.BACK, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 3.2F AndAlso o.sizeMatched = 2)), AmbienteProva.UscitaServer())
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3.25D, ModApiBetfair.Side.BACK, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() m.BTRunner(1).BestAvToLay = 3.25D), AmbienteProva.UscitaServer())

        ' stop-loss inseguito: 3,2 + 3 e 4 tick, 3,35 e 3,4
        BTOptions.Trading.SL_TICKS_ATTIVA = 3
        BTOptions.Trading.SL_TICKS_PIAZZA = 4
        BTOptions.Trading.SL_INSEGUI = True
        AmbienteProva.SuUI(Sub() m.CreaSLDiScommesseSuRiga(CInt(getRigaQuota(3.2D, True)), ModApiBetfair.Side.BACK, 1))
        BTOptions.Trading.SL_INSEGUI = False
        Dim sl As clStopLoss = AmbienteProva.SuUI(Function() m.mkt_stopLosses.Last())
        ' il primo libro le dà il riferimento (la migliore punta) e non la sposta
        Assert.True(AmbienteProva.AttendiLibro(m, Function() sl.QuotaAvailableRif > 0))
        Assert.Equal(3.35D, sl.prezzoattivazione)

        ' a favore: si punta il resto di 3,2 (58 €), la migliore punta scende a 3,15 e lo stop di un tick
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3.2D, ModApiBetfair.Side.BACK, 58D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() sl.prezzoattivazione = 3.3D AndAlso sl.prezzoesecuzione = 3.35D), sl.prezzoattivazione & " / " & sl.prezzoesecuzione)

        ' contro: annullata la puntata a 3,25 la migliore banca torna a 3,3 e lo stop parte
        AmbienteProva.SuUI(Sub() m.CancellaScommesseSuRiga(CInt(getRigaQuota(3.25D, True)), ModApiBetfair.Side.BACK, 1))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.side = ModApiBetfair.Side.LAY AndAlso o.price = 3.35F AndAlso o.sizeMatched = 2)), AmbienteProva.UscitaServer())
        Assert.DoesNotContain(sl, AmbienteProva.SuUI(Function() m.mkt_stopLosses.ToList()))
    End Sub

    <Fact>
    Public Sub SpostamentoRifiutatoLasciaLoStopLoss()
        Dim m As clsBTMercato = amb.Mercato("7", "33000004", "1.200000005")
        ' Vento del Nord punta 2 € a 5 (non abbinata), con lo stop-loss 2 e 3 tick sopra: 5,2 e 5,3
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 5D, ModApiBetfair.Side.BACK, 2D, 2, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 2).Any(Function(o) o.price = 5 AndAlso o.sizeRemaining = 2)), AmbienteProva.UscitaServer())
        BTOptions.Trading.SL_TICKS_ATTIVA = 2
        BTOptions.Trading.SL_TICKS_PIAZZA = 3
        Dim riga As Integer = CInt(getRigaQuota(5D, True))
        AmbienteProva.SuUI(Sub() m.CreaSLDiScommesseSuRiga(riga, ModApiBetfair.Side.BACK, 2))
        Dim sl As clStopLoss = AmbienteProva.SuUI(Function() m.mkt_stopLosses.Last())

        ' spostata a 5,05, che non è una quota della scala: il cambio rifiuta la sostituzione, la
        ' puntata resta a 5 e lo stop-loss alle sue quote
        AmbienteProva.SuUI(Sub() m.GestisciSpostaScommessa(5D, 5.05D, ModApiBetfair.Side.BACK, 2))
        Assert.True(AmbienteProva.Attendi(Function() Not m.ListaIBTRScommesseInCorso.Contains(2)))
        Assert.Equal({riga - 2L, riga - 3L}, {sl.rigaattivazione, sl.rigaesecuzione})
        Assert.Equal({5.2D, 5.3D, 5D}, {sl.prezzoattivazione, sl.prezzoesecuzione, sl.prezzooriginale})
        Assert.False(sl.SLspostamentopadre)
        AmbienteProva.SuUI(Sub() m.CreaSLDiScommesseSuRiga(riga, ModApiBetfair.Side.BACK, 2))
        AmbienteProva.SuUI(Sub() m.CancellaScommesseSuRiga(riga, ModApiBetfair.Side.BACK, 2))
    End Sub

    <Fact>
    Public Sub MenuCancellaTutteCT_ElencoInAttesaSenzaRighe()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Inter: due puntate da 2 € a 2,5 (non abbinate), ciascuna con la sua chiusura trade
        For i = 1 To 2
            AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 2.5D, ModApiBetfair.Side.BACK, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Next
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Where(Function(o) o.price = 2.5F AndAlso o.sizeRemaining > 0).Count() = 2), AmbienteProva.UscitaServer())
        Dim riga As Integer = CInt(getRigaQuota(2.5D, True))
        AmbienteProva.SuUI(Sub() m.CreaPendingDiScommesseSuRiga(riga, ModApiBetfair.Side.BACK, 1))
        Dim ids As String() = AmbienteProva.SuUI(Function() m.mkt_pendingOrders.Select(Function(p) p.id).ToArray())
        Assert.True(ids.Length >= 2)
        Dim frm As frmMercato = AmbienteProva.SuUI(Function() Application.OpenForms.OfType(Of frmMercato).First(Function(f) f.FRMMKT_idMercato = "1.200000001"))
        Dim righe As Func(Of Integer) = Function() frm.lvPending.Items.Cast(Of ListViewItem).Count(Function(r) ids.Contains(CStr(r.Tag)))
        Assert.Equal(ids.Length, AmbienteProva.SuUI(righe))

        ' menu Cancella della finestra del mercato: "Cancella tutte CT"
        AmbienteProva.AggiornaLibro(m)
        Assert.True(AmbienteProva.Attendi(Function() frm.CancellaTutteCTToolStripMenuItem.Enabled))
        AmbienteProva.SuUI(Sub() frm.CancellaTutteCTToolStripMenuItem.PerformClick())
        Assert.Equal(0, AmbienteProva.SuUI(Function() m.mkt_pendingOrders.Count))
        Assert.Equal(0, AmbienteProva.SuUI(righe))
        AmbienteProva.SuUI(Sub() m.CancellaScommesseSuRiga(riga, ModApiBetfair.Side.BACK, 1))
    End Sub

    <Fact>
    Public Sub ChiusuraTradeCancellataDallaSuaRiga()
        Dim m As clsBTMercato = amb.Mercato("7", "33000004", "1.200000005")
        ' Piccolo Principe punta 2 € a 9,2 (non abbinata, tra 9,0 e 9,4) con la chiusura trade due
        ' tick sotto: banca a 8,8
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 9.2D, ModApiBetfair.Side.BACK, 2D, 4, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 4).Any(Function(o) o.price = 9.2F AndAlso o.sizeRemaining = 2)), AmbienteProva.UscitaServer())
        BTOptions.Trading.TRADING_TICKS = 2
        AmbienteProva.SuUI(Sub() m.CreaPendingDiScommesseSuRiga(getRigaQuota(9.2D, True), ModApiBetfair.Side.BACK, 4))
        Dim po As pendingOrder = AmbienteProva.SuUI(Function() m.mkt_pendingOrders.Single(Function(p) p.iBTR = 4 AndAlso p.QuotaPending = 8.8D))
        Assert.Equal(8.8D, po.QuotaPending)

        ' cella "Cancella" della sua riga nella lista "In attesa" della finestra del mercato
        Dim f As frmMercato = AmbienteProva.SuUI(Function() Application.OpenForms.OfType(Of frmMercato).First(Function(x) x.FRMMKT_idMercato = "1.200000005"))
        AmbienteProva.SuUI(Sub()
                               f.TabControl1.SelectedTab = f.TP_InAttesa
                               f.CompilaLVPending()
                               Dim cella As Drawing.Rectangle = f.lvPending.Items.Cast(Of ListViewItem).First(Function(i) CStr(i.Tag) = po.id).SubItems(10).Bounds
                               Chiama(f, "lvPending_MouseUp", f.lvPending, New MouseEventArgs(MouseButtons.Left, 1, cella.X + 2, cella.Y + 2, 0))
                           End Sub)
        Assert.DoesNotContain(po, AmbienteProva.SuUI(Function() m.mkt_pendingOrders.ToList()))

        ' la puntata si abbina (bancata 2 € a 9,2): nessuna chiusura a 8,8 parte
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 9.2D, ModApiBetfair.Side.LAY, 2D, 4, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 4).Any(Function(o) o.side = ModApiBetfair.Side.BACK AndAlso o.price = 9.2F AndAlso o.sizeMatched = 2)), AmbienteProva.UscitaServer())
        For i As Integer = 1 To 3
            Threading.Thread.Sleep(300)
            AmbienteProva.AggiornaLibro(m)
        Next
        Assert.DoesNotContain(AmbienteProva.Ordini(m, 4), Function(o) o.price = 8.8F)
    End Sub

    <Fact>
    Public Sub ChiusureTradeCancellatePerSelezione()
        Dim m As clsBTMercato = amb.Mercato("7", "33000004", "1.200000005")
        ' Stella Alpina e Piccolo Principe puntano 2 € a 12 (non abbinate), con le chiusure trade
        BTOptions.Trading.TRADING_TICKS = 2
        For Each r As Integer In {3, 4}
            AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 12D, ModApiBetfair.Side.BACK, 2D, r, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
            Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, r).Any(Function(o) o.price = 12 AndAlso o.sizeRemaining = 2)), AmbienteProva.UscitaServer())
            AmbienteProva.SuUI(Sub() m.CreaPendingDiScommesseSuRiga(getRigaQuota(12D, True), ModApiBetfair.Side.BACK, r))
        Next
        Dim po3 As pendingOrder = AmbienteProva.SuUI(Function() m.mkt_pendingOrders.Single(Function(p) p.iBTR = 3 AndAlso p.QuotaPending = 11))
        Dim po4 As pendingOrder = AmbienteProva.SuUI(Function() m.mkt_pendingOrders.Single(Function(p) p.iBTR = 4 AndAlso p.QuotaPending = 11))

        ' azione di strategia "cancella chiusure trade" sulla sola Stella Alpina
        AmbienteProva.SuUI(Sub() m.DeletePendingOrder("", True, STRTG_tipoLato.Entrambi, 3, 1.01D, 1000D))
        Dim restano As List(Of pendingOrder) = AmbienteProva.SuUI(Function() m.mkt_pendingOrders.ToList())
        Assert.DoesNotContain(po3, restano)
        Assert.Contains(po4, restano)
        ' la chiusura trade rimasta e le due puntate non restano al test che segue
        AmbienteProva.SuUI(Sub() m.DeletePendingOrder("", True, STRTG_tipoLato.Entrambi, 4, 1.01D, 1000D))
        For Each r As Integer In {3, 4}
            AmbienteProva.SuUI(Sub() m.CancellaScommesseSuRiga(CInt(getRigaQuota(12D, True)), ModApiBetfair.Side.BACK, r))
        Next
    End Sub

End Class
