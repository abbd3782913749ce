' Lavoro 19, risultati live: il ricevitore del programma (cl_ricevitoreRIS) con [General]
' ServerRisultati puntato sul sostituto dei server di Betfair, che risponde anche come server
' risultati con i dati di dati.json: risultato live, tipster, classifica ed eventi terminati
' arrivano nelle liste del programma, e l'elenco eventi mostra il calcio col punteggio. Poi le
' regole dei risultati esatti (ERisultatoImpossibile, ERisultatoAttuale, ERisultatoProssimo) sul
' punteggio live.
Imports SyriRen
Imports SyriRen.mod_RisultatiBT

<Collection("Betfair")>
Public Class Lavoro19Risultati

    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub RisultatiTipsterClassificaETerminateDalSostituto()
        amb.Accedi()
        Try
            AmbienteProva.ScriviINI("General", "ServerRisultati", "127.0.0.1:" & AmbienteProva.Porta)
            BTOptions.Risultati.RisultatiLiveAttivi = True
            ' come doOpzioni: il client del login, poi il ricevitore che chiede subito ogni flusso
            AmbienteProva.SuUI(Sub()
                                   CreateClientRIS()
                                   Dim ricevitore As New cl_ricevitoreRIS()
                               End Sub)
            Assert.True(AmbienteProva.Attendi(Function() getRisBTEvento("33000002") IsNot Nothing AndAlso getTipsterByEventID("33000002") IsNot Nothing AndAlso
                                                         getStandingsByLeagueID("81") IsNot Nothing AndAlso listaTerminate.Count > 0), AmbienteProva.UscitaServer())
            ' Juventus v Napoli è in corso: goal di casa al 12'
            Assert.Equal("1 - 0", getRisBTEvento("33000002").GetRisultato())
            Assert.Equal("Double chance : Juventus or draw", getTipsterByEventID("33000002").advice)
            Assert.Equal("Inter", getStandingsByLeagueID("81").dati.First().TeamName)
            Assert.Contains(listaTerminate, Function(t) t.nomeevento = "Roma v Lazio" AndAlso t.risultato = "2 - 1")
        Finally
            BTOptions.Risultati.RisultatiLiveAttivi = False
            AmbienteProva.ScriviINI("General", "ServerRisultati", "")
            ListaBTRis = New List(Of cls_BTRis)
        End Try
    End Sub

    <Fact>
    Public Sub ElencoEventiDelCalcioColPunteggioLive()
        amb.Accedi()
        AmbienteProva.FormPrincipale()
        Dim ev As frmEventi = GLOB_frmeventi
        Try
            AmbienteProva.ScriviINI("General", "ServerRisultati", "127.0.0.1:" & AmbienteProva.Porta)
            BTOptions.Risultati.RisultatiLiveAttivi = True
            ' come DoLogin con i risultati live attivi: il ricevitore passa all'elenco eventi
            AmbienteProva.SuUI(Sub()
                                   CreateClientRIS()
                                   ev.SetRicevitore(New cl_ricevitoreRIS())
                                   ListEventTypes()
                                   ev.SR_ElencaSports(False)
                                   ev.txtFiltro.Text = ""
                                   ev.rbIngiocoEntrambi.Checked = True
                                   ev.DateTimePicker1.Checked = False
                               End Sub)
            Assert.True(AmbienteProva.Attendi(Function() getRisBTEvento("33000002") IsNot Nothing AndAlso getRisBTEvento("33000001") IsNot Nothing), AmbienteProva.UscitaServer())
            AmbienteProva.SuUIAttendi(Function() ev.SR_LeggiListaEventi())
            Dim righe = AmbienteProva.SuUI(Function() ev.lvEventi.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.SubItems(1).Text, Function(i) i.SubItems(3).Text))
            Assert.True(righe.ContainsKey("Inter v Milan"))
            Assert.Equal("1 - 0", righe("Juventus v Napoli"))
        Finally
            AmbienteProva.SuUI(Sub() ev.SetRicevitore(Nothing))
            BTOptions.Risultati.RisultatiLiveAttivi = False
            AmbienteProva.ScriviINI("General", "ServerRisultati", "")
            ListaBTRis = New List(Of cls_BTRis)
        End Try
    End Sub

    <Fact>
    Public Sub RisultatiEsattiSulPunteggioLive()
        Dim prima = ListaBTRis
        ListaBTRis = New List(Of cls_BTRis) From {New cls_BTRis With {.idevento = "9", .GoalAtt_H = 1, .GoalAtt_A = 0}}
        Try
            Const CS As String = "CORRECT_SCORE"
            ' già superati: meno goal di quelli segnati da una delle due squadre
            Assert.True(ERisultatoImpossibile("9", "0 - 0", CS, 1))
            Assert.True(ERisultatoImpossibile("9", "0 - 3", CS, 4))
            Assert.False(ERisultatoImpossibile("9", "1 - 0", CS, 5))
            Assert.False(ERisultatoImpossibile("9", "2 - 1", CS, 6))
            Assert.False(ERisultatoImpossibile("9", "Any Other Home Win", CS, 16))
            ' senza risultato live per l'evento nessuna regola scatta
            Assert.False(ERisultatoImpossibile("8", "0 - 0", CS, 1))

            Assert.True(ERisultatoAttuale("9", "1 - 0", CS, 5))
            Assert.False(ERisultatoAttuale("9", "0 - 1", CS, 2))

            Assert.True(ERisultatoProssimo(1, 0, "2 - 0", CS))
            Assert.True(ERisultatoProssimo(1, 0, "1 - 1", CS))
            Assert.False(ERisultatoProssimo(1, 0, "2 - 1", CS))
            Assert.False(ERisultatoProssimo(1, 0, "1 - 0", CS))
        Finally
            ListaBTRis = prima
        End Try
    End Sub

End Class
