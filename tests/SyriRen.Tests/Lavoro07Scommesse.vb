' Lavoro 7: le scommesse. Una puntata singola dalla funzione d'ordine del mercato
' (MKT_gestisciPiazzaScommessa, come senza finestra di conferma) resta non abbinata sul sostituto e
' si annulla dalla sua riga della scala; una bancata a quota disponibile si abbina subito. Una
' scommessa condizionata già raggiunta dal libro parte una volta sola e lascia la lista del mercato;
' una condizionata inseguita segue la quota che si allontana e parte quando torna. Col trading subito
' la bancata e la sua contropuntata, in una sola chiamata, si confermano ciascuna col suo bet id. Nel
' dialogo d'ordine una banca-punta senza puntata sulla prima gamba non si può inviare, e col trading
' smart il secondo stake cambiato con la prima quota vuota non ferma i ricalcoli. Un clic sulla scala
' annulla l'ordine ancora vivo, non uno più recente già abbinato alla stessa quota; su una riga con
' un pending e una condizionata, un clic sulla metà della condizionata lascia il pending.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro07Scommesse
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub PuntataNonAbbinataPoiAnnullata()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Inter punta 2 € a 3,0: sopra la migliore quota 2,1, resta in attesa
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3D, ModApiBetfair.Side.BACK, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 3 AndAlso o.side = ModApiBetfair.Side.BACK AndAlso o.sizeRemaining = 2)), AmbienteProva.UscitaServer())

        AmbienteProva.SuUI(Sub() m.CancellaScommesseSuRiga(CInt(getRigaQuota(3D, True)), ModApiBetfair.Side.BACK, 1))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() Not AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 3 AndAlso o.sizeRemaining > 0)))
    End Sub

    <Fact>
    Public Sub ClicSullaScalaAnnullaLOrdineAncoraVivo()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Inter punta 2 € a 3,5: resta in attesa
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3.5D, ModApiBetfair.Side.BACK, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 3.5F AndAlso o.sizeRemaining = 2)), AmbienteProva.UscitaServer())
        ' un aggiornamento del libro come dal timer del mercato porta l'ordine sulla scala
        AmbienteProva.SuUIAttendi(Function() m.AggiornaMarkeBook())
        AmbienteProva.SuUI(Sub()
                               Dim f = Application.OpenForms.OfType(Of frmMercato).First(Function(x) x.FRMMKT_idMercato = "1.200000001")
                               Dim lad = CType(Campo(f, "listaladders"), List(Of bookladder)).First(Function(l) CInt(Campo(l, "iBTR_selezionato")) = 1)
                               ' il libro ha a 3,5 anche una puntata più recente già tutta abbinata
                               Dim viva As BookOrder = AmbienteProva.Ordini(m, 1).First(Function(o) o.price = 3.5F AndAlso o.sizeRemaining = 2)
                               AmbienteProva.Ordini(m, 1).Add(New BookOrder With {.betId = "999", .side = ModApiBetfair.Side.BACK, .price = 3.5F, .size = 2, .sizeMatched = 2,
                                   .status = ModApiBetfair.OrderStatus.EXECUTION_COMPLETE, .placedDate = viva.placedDate.AddSeconds(1)})
                               ' clic sinistro sulla colonna delle puntate, alla riga di 3,5
                               Chiama(lad, "ClicksuCellaLadder", CInt(getRigaQuota(3.5D, True)), CInt(Campo(lad, "COLONNASCOMMESSEBACK")), MouseButtons.Left, 0.1D)
                           End Sub)
        Assert.True(AmbienteProva.AttendiLibro(m, Function() Not AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 3.5F AndAlso o.sizeRemaining > 0)), AmbienteProva.UscitaServer())
    End Sub

    <Fact>
    Public Sub ClicSullaMetaDellaCondizionataLasciaIlPending()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim t As clOPT_Trading = BTOptions.Trading
        Dim prima = (t.TRADING_ATTIVO, t.TRADING_SUBITO, t.TRADING_TICKS, t.SL_ATTIVO)
        Dim riga As Integer = CInt(getRigaQuota(1.93D, True))
        Dim sc As clStopLoss = Nothing
        Try
            t.TRADING_ATTIVO = True : t.TRADING_SUBITO = False : t.TRADING_TICKS = 3 : t.SL_ATTIVO = False
            ' Inter banca 2 € a 1,9 (non abbinata) col trading: la sua puntata d'uscita attende a 1,93
            AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 1.9D, ModApiBetfair.Side.LAY, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzasilente:=True))
            Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 1.9F AndAlso o.sizeRemaining = 2)), AmbienteProva.UscitaServer())
            Assert.True(AmbienteProva.Attendi(Function() m.mkt_pendingOrders.Any(Function(p) p.QuotaPendingRiga = riga AndAlso p.lato = ModApiBetfair.Side.BACK)))
            ' e una bancata condizionata a 1,93, sotto la migliore quota per bancare (2,12): non parte
            AmbienteProva.SuUI(Function() m.GestisciPiazzaScCondizionata(Nothing, "0", 1.93D, False, 2D, 1, True, 1.93D))
            sc = AmbienteProva.SuUI(Function() m.mkt_stopLosses.Last())
            ' un aggiornamento del libro come dal timer del mercato porta entrambe sulla scala, alla riga di 1,93
            AmbienteProva.SuUIAttendi(Function() m.AggiornaMarkeBook())
            ' clic sinistro sulla metà destra della cella nella colonna delle puntate, quella della
            ' condizionata: il pending resta
            AmbienteProva.SuUI(Sub()
                                   Dim f = Application.OpenForms.OfType(Of frmMercato).First(Function(x) x.FRMMKT_idMercato = "1.200000001")
                                   Dim lad = CType(Campo(f, "listaladders"), List(Of bookladder)).First(Function(l) CInt(Campo(l, "iBTR_selezionato")) = 1)
                                   Chiama(lad, "ClicksuCellaLadder", riga, CInt(Campo(lad, "COLONNASCOMMESSEBACK")), MouseButtons.Left, 0.9D)
                               End Sub)
            Assert.True(AmbienteProva.SuUI(Function() m.mkt_pendingOrders.Any(Function(p) p.QuotaPendingRiga = riga AndAlso p.lato = ModApiBetfair.Side.BACK)))
        Finally
            t.TRADING_ATTIVO = prima.Item1 : t.TRADING_SUBITO = prima.Item2 : t.TRADING_TICKS = prima.Item3 : t.SL_ATTIVO = prima.Item4
            AmbienteProva.SuUI(Sub()
                                   If sc IsNot Nothing Then m.DeleteScommessaCond(sc.id)
                                   m.CancellaScommesseSuRiga(CInt(getRigaQuota(1.9D, True)), ModApiBetfair.Side.LAY, 1)
                               End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub BancataAQuotaDisponibileAbbinata()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Pareggio banca 2 € a 3,55, la migliore quota disponibile per bancare: si abbina subito
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3.55D, ModApiBetfair.Side.LAY, 2D, 3, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 3).Any(Function(o) o.side = ModApiBetfair.Side.LAY AndAlso o.sizeMatched = 2)), AmbienteProva.UscitaServer())
    End Sub

    <Fact>
    Public Sub TradingSubitoConfermaCiascunOrdine()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        Dim t As clOPT_Trading = BTOptions.Trading
        Dim prima = (t.TRADING_ATTIVO, t.TRADING_SUBITO, t.TRADING_TICKS)
        Try
            t.TRADING_ATTIVO = True : t.TRADING_SUBITO = True : t.TRADING_TICKS = 3
            ' Milan banca 2 € a 3,85 e nella stessa chiamata punta 2 € a 4,0 (3 tick sopra): non abbinate
            Dim n As Integer = AmbienteProva.SuUI(Function() m.ListaLog.Count)
            AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 3.85D, ModApiBetfair.Side.LAY, 2D, 2, False, ModApiBetfair.PersistenceType.LAPSE, forzasilente:=True))
            Dim righe = AmbienteProva.SuUI(Function() m.ListaLog.Skip(n).Where(Function(r) r.idOperazione <> "").ToList())
            Assert.Equal(2, righe.Count)
            ' ogni riga del registro del mercato si conferma col bet id del suo ordine sul sostituto
            Assert.True(AmbienteProva.AttendiLibro(m, Function() righe.Select(Function(r) r.BetIdBF).Distinct().Count() = 2 AndAlso
                            righe.All(Function(r) AmbienteProva.Ordini(m, 2).Any(Function(o) o.betId = r.BetIdBF))), "bet id delle righe: " & String.Join(" / ", righe.Select(Function(r) r.BetIdBF)))
        Finally
            t.TRADING_ATTIVO = prima.Item1 : t.TRADING_SUBITO = prima.Item2 : t.TRADING_TICKS = prima.Item3
        End Try
    End Sub

    <Fact>
    Public Sub BancaPuntaSenzaPrimaPuntataNonSiInvia()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' dialogo d'ordine: Inter banca 0 € a 2,2, poi punta 2 € a 2,3
        Dim f As frmScommessaSingola = AmbienteProva.SuUI(Function()
                                                              Dim d As New frmScommessaSingola With {.caricamento = True}
                                                              d.setModoOrdine(m, 1, False)
                                                              d.RBBancaPunta.Checked = True
                                                              d.UDQuota1.SelectedItem = (2.2D).ToString("#.##", BTNUMBERFORMAT)
                                                              d.UDQuota2.SelectedItem = (2.3D).ToString("#.##", BTNUMBERFORMAT)
                                                              d.UDStake2.Value = 2D
                                                              d.aggiornaFinestra()
                                                              Return d
                                                          End Function)
        Try
            ' il pulsante d'invio segue il libro del mercato, come a ogni suo aggiornamento
            AmbienteProva.SuUI(Sub() Chiama(f, "mybtmkt_ElaboratoBook", m))
            Assert.False(AmbienteProva.SuUI(Function() f.BtnInvia.Enabled))
        Finally
            AmbienteProva.SuUI(Sub()
                                   Chiama(f, "BtnAnnulla_Click", Nothing, EventArgs.Empty)
                                   f.Dispose()
                               End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub SecondoStakeConPrimaQuotaVuota()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' dialogo d'ordine punta-banca col trading smart: la prima quota è vuota, la seconda è 2,3
        Dim f As frmScommessaSingola = AmbienteProva.SuUI(Function()
                                                              Dim d As New frmScommessaSingola With {.caricamento = True}
                                                              d.setModoOrdine(m, 1, False)
                                                              d.RBPuntaBanca.Checked = True
                                                              d.chkSmartTrading.Checked = True
                                                              d.UDQuota1.Text = ""
                                                              d.UDQuota2.SelectedItem = (2.3D).ToString("#.##", BTNUMBERFORMAT)
                                                              d.caricamento = False
                                                              Return d
                                                          End Function)
        Try
            ' cambiato il secondo stake, il dialogo non resta in caricamento: i ricalcoli seguenti si fanno
            AmbienteProva.SuUI(Sub() f.UDStake2.Value = 2D)
            Assert.False(AmbienteProva.SuUI(Function() f.caricamento))
        Finally
            AmbienteProva.SuUI(Sub()
                                   Chiama(f, "BtnAnnulla_Click", Nothing, EventArgs.Empty)
                                   f.Dispose()
                               End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub CondizionataParteUnaVolta()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Inter punta 2 € a 6,0 quando la migliore quota per puntare è almeno 2,0: lo è già (2,1)
        AmbienteProva.SuUI(Function() m.GestisciPiazzaScCondizionata(Nothing, "0", 2D, True, 2D, 1, True, 6D))
        Dim sc As clStopLoss = AmbienteProva.SuUI(Function() m.mkt_stopLosses.Last())
        ' tre aggiornamenti del libro come dal timer del mercato: il primo la fa partire
        For i As Integer = 1 To 3
            AmbienteProva.SuUIAttendi(Function() m.AggiornaMarkeBook())
            Threading.Thread.Sleep(300)
        Next
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 6)), AmbienteProva.UscitaServer())
        Assert.Equal(1, AmbienteProva.SuUI(Function() AmbienteProva.Ordini(m, 1).FindAll(Function(o) o.price = 6 AndAlso o.side = ModApiBetfair.Side.BACK).Count))
        Assert.DoesNotContain(sc, AmbienteProva.SuUI(Function() m.mkt_stopLosses.ToList()))
    End Sub

    <Fact>
    Public Sub CondizionataInseguitaSegueLaMiglioreDelDialogo()
        Dim m As clsBTMercato = amb.Mercato("7", "33000004", "1.200000005")
        ' Vento del Nord banca 2 € a 4,4 quando la migliore quota per bancare scende a 4,4 (ora 4,6),
        ' inseguendo la migliore quota PUNTA (4,5), come dice il suo dialogo
        AmbienteProva.SuUI(Function() m.GestisciPiazzaScCondizionata(Nothing, "0", 4.4D, False, 2D, 2, True, 4.4D, True))
        Dim sc As clStopLoss = AmbienteProva.SuUI(Function() m.mkt_stopLosses.Last())
        Assert.Equal(4.5D, sc.QuotaAvailableRif)
        Dim resta As Action(Of Decimal) = Sub(q)
                                              For i As Integer = 1 To 3
                                                  Threading.Thread.Sleep(300)
                                                  AmbienteProva.AggiornaLibro(m)
                                              Next
                                              Assert.Equal(q, sc.prezzoattivazione)
                                              Assert.Equal(q, sc.prezzoesecuzione)
                                          End Sub
        ' senza movimenti resta a 4,4
        resta(4.4D)

        ' si punta tutto il 4,5 (40 €): la migliore punta scende a 4,4, verso l'attivazione, e la condizionata resta
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 4.5D, ModApiBetfair.Side.BACK, 40D, 2, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() m.BTRunner(2).BestAvToBack = 4.4D), AmbienteProva.UscitaServer())
        resta(4.4D)

        ' si banca tutto il 4,6 (35 €) e poi 2 € a 4,6 restano offerti: la migliore punta sale a 4,6, una
        ' riga sopra il riferimento, e la condizionata di una riga, a 4,5
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 4.6D, ModApiBetfair.Side.LAY, 35D, 2, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() m.BTRunner(2).BestAvToLay = 4.7D), AmbienteProva.UscitaServer())
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 4.6D, ModApiBetfair.Side.LAY, 2D, 2, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() sc.prezzoattivazione = 4.5D AndAlso sc.prezzoesecuzione = 4.5D), sc.prezzoattivazione & " / " & sc.prezzoesecuzione)
        Assert.Equal(getRigaQuota(4.4D, True) - 1, sc.rigaattivazione)

        ' annullata la bancata a 4,6 la migliore punta torna a 4,4 e la condizionata resta a 4,5
        AmbienteProva.SuUI(Sub() m.CancellaScommesseSuRiga(CInt(getRigaQuota(4.6D, True)), ModApiBetfair.Side.LAY, 2))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() m.BTRunner(2).BestAvToBack = 4.4D), AmbienteProva.UscitaServer())
        resta(4.5D)
        ' una puntata di 2 € a 4,5 porta la migliore banca a 4,5: la condizionata banca una volta 2 € a
        ' 4,5 e lascia la lista del mercato
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 4.5D, ModApiBetfair.Side.BACK, 2D, 2, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 2).Any(Function(o) o.side = ModApiBetfair.Side.LAY AndAlso o.price = 4.5F)), AmbienteProva.UscitaServer())
        resta(4.5D)
        Assert.Equal(1, AmbienteProva.SuUI(Function() AmbienteProva.Ordini(m, 2).FindAll(Function(o) o.side = ModApiBetfair.Side.LAY AndAlso o.price = 4.5F AndAlso o.size = 2).Count))
        Assert.DoesNotContain(sc, AmbienteProva.SuUI(Function() m.mkt_stopLosses.ToList()))
    End Sub

End Class
