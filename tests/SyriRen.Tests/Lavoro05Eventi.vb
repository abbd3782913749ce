' Lavoro 5: l'elenco eventi (frmEventi agganciato nella finestra principale): sport, eventi letti con
' listEvents e filtro per nome, mercati dell'evento letti con listMarketCatalogue; il filtro delle
' selezioni del selettore eventi (frmSelettore) lascia solo i mercati che lo rispettano.
Imports SyriRen

<Collection("Betfair")>
Public Class Lavoro05Eventi
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    Private Shared Function Nomi(lv As ListView, colonna As Integer) As List(Of String)
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(colonna).Text).ToList()
    End Function

    <Fact>
    Public Sub EventiEMercatiDelCalcio()
        amb.Accedi()
        AmbienteProva.FormPrincipale()
        Dim ev As frmEventi = GLOB_frmeventi
        AmbienteProva.SuUI(Sub()
                               ListEventTypes()
                               ev.SR_ElencaSports(False)
                               ev.txtFiltro.Text = ""
                               ev.rbIngiocoEntrambi.Checked = True
                               ' senza giorno scelto (da tre mesi fa a un anno avanti): gli eventi a qualsiasi ora
                               ev.DateTimePicker1.Checked = False
                           End Sub)
        AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiListaEventi())
        Dim eventi As List(Of String) = AmbienteProva.SuUI(Function() Nomi(ev.lvEventi, 1))
        Assert.Contains("Inter v Milan", eventi)
        Assert.Contains("Juventus v Napoli", eventi)
        Assert.DoesNotContain("Sinner - Alcaraz", eventi)

        ' colonne dei risultati tolte (come dopo l'accesso), mostrate e tolte di nuovo: il numero
        ' dei mercati torna sotto la sua intestazione
        Dim conteggi As List(Of String) = AmbienteProva.SuUI(Function()
                                                                 ev.SR_SetColonneRisAttive(False)
                                                                 ev.SR_SetColonneRisAttive(True)
                                                                 ev.SR_SetColonneRisAttive(False)
                                                                 Dim c As List(Of String) = Nomi(ev.lvEventi, ev.CHNumMerc.Index)
                                                                 If ev.DevonoEsserciColonneRis() Then ev.SR_SetColonneRisAttive(True)
                                                                 Return c
                                                             End Function)
        Assert.DoesNotContain("", conteggi)

        AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiCatalogoMercati(False, "33000001"))
        Dim mercati As List(Of String) = AmbienteProva.SuUI(Function() ev.lvMercati.Items.Cast(Of ListViewItem).Select(Function(i) CStr(i.Tag)).ToList())
        Assert.Contains("1.200000001", mercati)
        Assert.Contains("1.200000002", mercati)

        ' filtro per nome, senza distinzione di maiuscole
        AmbienteProva.SuUI(Sub() ev.txtFiltro.Text = "JUVE")
        AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiListaEventi())
        Assert.Equal({"Juventus v Napoli"}, AmbienteProva.SuUI(Function() Nomi(ev.lvEventi, 1)))
        AmbienteProva.SuUI(Sub() ev.txtFiltro.Text = "")
    End Sub

    <Fact>
    Public Sub SenzaSessioneNessunElenco()
        AmbienteProva.FormPrincipale()
        Dim ev As frmEventi = GLOB_frmeventi
        Dim vecchio As String = sessToken
        Try
            sessToken = ""
            AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiListaEventi())
            Assert.Equal(SyriRen.My.Resources.RisorseBT.Sessione_terminata, AmbienteProva.SuUI(Function() ev.lblTitoloEventi.Text))
        Finally
            sessToken = vecchio
        End Try
    End Sub

    <Fact>
    Public Sub FiltroSelezioniDelSelettore_SoloIMercatiCheLoRispettano()
        amb.Accedi()
        Dim f = AmbienteProva.FormPrincipale()
        ' il selettore come dal pulsante della finestra principale, sul calcio
        Dim sel As frmSelettore = AmbienteProva.SuUI(Function()
                                                         Chiama(f, "TSBFiltroMercati_Click", Nothing, EventArgs.Empty)
                                                         Return GLOB_frmselettore
                                                     End Function)
        ' caricato l'elenco dell'apertura (il giorno locale), "nessun intervallo orario": i mercati a qualsiasi ora
        Assert.True(AmbienteProva.Attendi(Function() Not CBool(Campo(sel, "m_blocca_aggLista")) AndAlso sel.ListSelettore.Items.Count > 0))
        AmbienteProva.SuUI(Sub() sel.RBTime6.Checked = True)
        Assert.True(AmbienteProva.Attendi(Function() Not CBool(Campo(sel, "m_blocca_aggLista")) AndAlso sel.ListSelettore.Items.Count > 1))
        ' passata la raffica di richieste dell'apertura: oltre il limite al secondo il libro non si legge
        Assert.True(AmbienteProva.Attendi(Function() RichiesteAlSecondo = 0))
        ' un filtro come da frmFiltroSelezioni (OK e Cerca): una selezione qualsiasi con punta fra 1,9 e 2
        Dim filtro As New clFiltroSelezioni With {.nome = "1", .SEL_sceltaSelezione = FiltroSel_TipoSelezione.QualsiasiSelezione,
                                                  .bAVTOBACK = True, .minAVTOBACK = 1.9D, .maxAVTOBACK = 2D}
        AmbienteProva.SuUI(Sub()
                               CType(Campo(sel, "QuestoFiltroMercati"), clFiltroMercati).listaFiltriSelezioni.Add(filtro)
                               Chiama(sel, "AggiornaListaSelettore")
                           End Sub)
        Assert.True(AmbienteProva.Attendi(Function() Not CBool(Campo(sel, "m_blocca_aggLista")) AndAlso
                                              Not Application.OpenForms.OfType(Of frmLoading).Any(Function(l) l.Visible)), "selettore bloccato")
        Assert.Equal({"1.200000002"}, AmbienteProva.SuUI(Function() sel.ListSelettore.Items.Cast(Of ListViewItem).Select(Function(i) CStr(i.Tag)).ToArray()))
    End Sub

    <Fact>
    Public Sub AzzeraFiltriDelSelettore_RipristinaInGiocoSalvato()
        amb.Accedi()
        Dim f = AmbienteProva.FormPrincipale()
        Dim sel As frmSelettore = AmbienteProva.SuUI(Function()
                                                         Chiama(f, "TSBFiltroMercati_Click", Nothing, EventArgs.Empty)
                                                         Return GLOB_frmselettore
                                                     End Function)
        Assert.True(AmbienteProva.Attendi(Function() Not CBool(Campo(sel, "m_blocca_aggLista"))))
        ' "non in gioco" salvato come scelta dell'utente (saveSel scrive InPlay=0)
        AmbienteProva.ScriviINI("MarketSelector", "InPlay", "0")
        Try
            Dim prima = AmbienteProva.SuUI(Function() Campo(sel, "QuestoFiltroMercati"))
            AmbienteProva.SuUI(Sub() Chiama(sel, "TSB_ResetFilters_Click", Nothing, EventArgs.Empty))
            ' il filtro vuoto è l'ultimo passo dell'azzeramento
            Assert.True(AmbienteProva.Attendi(Function() Campo(sel, "QuestoFiltroMercati") IsNot prima))
            Assert.True(AmbienteProva.SuUI(Function() sel.rbInGiocoNo.Checked))
        Finally
            AmbienteProva.ScriviINI("MarketSelector", "InPlay", "2")
            AmbienteProva.SuUI(Sub() sel.rbInGiocoEntrambi.Checked = True)
        End Try
    End Sub

    <Fact>
    Public Sub PreferitiIlleggibili_IlSalvataggioNonSovrascriveIlFile()
        ' un file dei preferiti guasto letto all'accesso: il salvataggio all'uscita lo lascia com'è
        Dim nome As String = AmbienteProva.Cartella & "pref_guasto.dat"
        Dim guasto As Byte() = {1, 2, 3, 4, 5}
        IO.File.WriteAllBytes(nome, guasto)
        AmbienteProva.SuUI(Sub() PREF_LeggiPreferiti(nome, "", False))
        PREF_ScriviPreferiti(nome, "")
        Assert.Equal(guasto, IO.File.ReadAllBytes(nome))
    End Sub

    <Fact>
    Public Sub FiltroSelezioniNegato_PassaLaSelezioneFuoriDalleQuote()
        ' "Nega" con la sola ultima quota fra 2 e 3: passa la selezione a 5, non quella a 2,5
        Dim filtro As New clFiltroSelezioni With {.bLTP = True, .minLTP = 2D, .maxLTP = 3D, .nega = True}
        Dim mc As New MarketCatalogue With {.runners = New List(Of RunnerCatalog) From {New RunnerCatalog With {.selectionId = 1}, New RunnerCatalog With {.selectionId = 2}}}
        Dim mb As New MarketBook With {.runners = New List(Of Runner) From {New Runner With {.selectionId = 1, .lastPriceTraded = 5}, New Runner With {.selectionId = 2, .lastPriceTraded = 2.5}}}
        Assert.True(ApplicaFiltroSelezioniARunner(filtro, mb, mc, Nothing, 1))
        Assert.False(ApplicaFiltroSelezioniARunner(filtro, mb, mc, Nothing, 2))
    End Sub

End Class
