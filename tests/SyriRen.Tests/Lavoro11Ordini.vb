' Lavoro 11: la finestra degli ordini (frmOrdini). Una puntata in attesa compare tra le scommesse
' aperte lette con listCurrentOrders; "cancella tutte" (CancellaTutte) la annulla. La lista
' delle scommesse aperte sta nella finestra.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro11Ordini
    Private ReadOnly amb As AmbienteProva

    ''' <summary>
    ''' xUnit supplies the shared AmbienteProva fixture of the "Betfair" collection, so every test
    ''' here works on the same markets and server as the other test classes in that collection.
    ''' </summary>
    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub OrdineApertoInElencoPoiCancellaTutte()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Inter punta 2 € a 5,0: resta in attesa
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 5D, ModApiBetfair.Side.BACK, 2D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        ' Polls the book until the 2 € back at 5 shows all 2 € still remaining, so the order is
        ' unmatched before the window reads it.
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 5 AndAlso o.sizeRemaining = 2)), AmbienteProva.UscitaServer())
        ' The bet id is kept because each row of listAttuali carries it in its Tag, and every
        ' later lookup finds the row by it.
        Dim betId As String = AmbienteProva.SuUI(Function() AmbienteProva.Ordini(m, 1).First(Function(o) o.price = 5 AndAlso o.sizeRemaining = 2).betId)

        ' The form is created, shown and asked to read on the UI thread; the read fills the list
        ' later, which is why the next checks poll with Attendi.
        Dim f As frmOrdini = AmbienteProva.SuUI(Function()
                                                    Dim fo As New frmOrdini
                                                    fo.Show()
                                                    fo.LeggiScommesseAperte()
                                                    Return fo
                                                End Function)
        ' Finally closes the window even when an assert fails, so later tests don't find it open.
        Try
            Assert.True(AmbienteProva.Attendi(Function() f.listAttuali.Items.Cast(Of ListViewItem).Any(Function(i) CStr(i.Tag) = betId)), AmbienteProva.UscitaServer())
            Dim riga As ListViewItem = AmbienteProva.SuUI(Function() f.listAttuali.Items.Cast(Of ListViewItem).First(Function(i) CStr(i.Tag) = betId))
            ' Sub-item 11 must hold the localized EXECUTABLE status text, the same resource string
            ' the window uses.
            Assert.Equal(SyriRen.My.Resources.RisorseBT.OrderStatus_EXECUTABLE, AmbienteProva.SuUI(Function() riga.SubItems(11).Text))

            ' con il solo tennis selezionato la puntata sul calcio, col nome dell'evento letto dal catalogo, esce dalla lista e il conteggio la segue
            Assert.True(AmbienteProva.Attendi(Function() f.listAttuali.Items.Cast(Of ListViewItem).Any(Function(i) CStr(i.Tag) = betId AndAlso i.SubItems(4).Text <> "")), AmbienteProva.UscitaServer())
            ' The sport filter button is picked by its SPORT name prefix and its Tag.
            Dim tennis As ToolStripButton = AmbienteProva.SuUI(Function() f.ToolStrip1.Items.OfType(Of ToolStripButton).First(Function(b) b.Name.StartsWith("SPORT") AndAlso CStr(b.Tag) = "2"))
            AmbienteProva.SuUI(Sub()
                                   tennis.Checked = True
                                   ' Checking the button alone changes nothing in the list; the
                                   ' re-read applies the filter.
                                   f.LeggiScommesseAperte()
                               End Sub)
            Assert.True(AmbienteProva.Attendi(Function() Not f.listAttuali.Items.Cast(Of ListViewItem).Any(Function(i) CStr(i.Tag) = betId)))
            ' The total label must equal the resource format filled with the filtered item count,
            ' not the count before filtering.
            Assert.Equal(String.Format(SyriRen.My.Resources.RisorseBT.Scommesse_Elencate, AmbienteProva.SuUI(Function() f.listAttuali.Items.Count)), AmbienteProva.SuUI(Function() f.lbltotscommaperte.Text))
            ' The filter is cleared before cancelling so the following re-read lists football bets
            ' again.
            AmbienteProva.SuUI(Sub() tennis.Checked = False)

            ' SuUIAttendi runs CancellaTutte on the UI thread and waits for its result, which must
            ' be at least 1 since the pending bet exists.
            Assert.True(AmbienteProva.SuUIAttendi(Function() CancellaTutte()) >= 1)
            AmbienteProva.SuUI(Sub() f.LeggiScommesseAperte())
            Assert.True(AmbienteProva.Attendi(Function() Not f.listAttuali.Items.Cast(Of ListViewItem).Any(Function(i) CStr(i.Tag) = betId)))
        Finally
            AmbienteProva.SuUI(Sub() f.Close())
        End Try
    End Sub

    <Fact>
    Public Sub CancellaSoloNonAbbinateSenzaRiferimentoStrategia()
        Dim m As clsBTMercato = amb.Mercato("1", "33000001", "1.200000001")
        ' Inter punta 3 € a 5,0 a mano (senza riferimento di strategia): resta in attesa, nulla abbinato
        AmbienteProva.SuUI(Sub() m.MKT_gestisciPiazzaScommessa("", Nothing, 5D, ModApiBetfair.Side.BACK, 3D, 1, False, ModApiBetfair.PersistenceType.LAPSE, forzanotrading:=True, forzasilente:=True))
        ' Status EXECUTABLE with the full 3 € remaining proves nothing was matched before the
        ' cancel request.
        Assert.True(AmbienteProva.AttendiLibro(m, Function() AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 5 AndAlso o.sizeRemaining = 3 AndAlso o.status = ModApiBetfair.OrderStatus.EXECUTABLE)), AmbienteProva.UscitaServer())

        ' "cancella le non abbinate per nulla" (sottotipo 1) la annulla
        AmbienteProva.SuUI(Function() m.GestisciCancellaScommesse(1, STRTG_tipoLato.Entrambi, 1.01D, 1000D, STRTG_SottoTipoScNonAbb.Integre, ""))
        ' The order passes once any of the three conditions fails, that is once the book no longer
        ' has it executable at 5 with 3 € remaining.
        Assert.True(AmbienteProva.AttendiLibro(m, Function() Not AmbienteProva.Ordini(m, 1).Any(Function(o) o.price = 5 AndAlso o.sizeRemaining = 3 AndAlso o.status = ModApiBetfair.OrderStatus.EXECUTABLE)), AmbienteProva.UscitaServer())
    End Sub

    <Fact>
    Public Sub ListaScommesseAperteDentroLaFinestra()
        ' la colonna Cancella, l'ultima, si raggiunge scorrendo la lista, che sta nella finestra
        Dim dentro = AmbienteProva.SuUI(Function()
                                            ' Show is needed so the form lays out its controls;
                                            ' selecting TabPage1 puts the list on the visible page
                                            ' before DentroLaForm measures it.
                                            Dim f As New frmOrdini
                                            f.Show()
                                            f.TabControl1.SelectedTab = f.TabPage1
                                            Dim r = DentroLaForm(f.listAttuali)
                                            ' The form is closed inside the same UI call, so only
                                            ' the Boolean result leaves the UI thread.
                                            f.Close()
                                            Return r
                                        End Function)
        Assert.True(dentro)
    End Sub

End Class
