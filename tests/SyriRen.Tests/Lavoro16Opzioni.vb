' Lavoro 16, opzioni: le opzioni correnti entrano nella finestra frmOpzioni e ne escono con il
' salvataggio nell'INI (DaSetOpzioniAFRMOpzioni e DaFRMOpzioniASetOpzioni, come doOpzioni dopo OK);
' la lettura del programma all'avvio (ConfigLeggiPreForm e ConfigLeggi di frmMain) le ritrova.
' Il tema di colori scelto al login si rilegge dall'INI.
Imports SyriRen

''' <summary>
''' Options tests share the "Betfair" collection; they change the global BTOptions and put it back
''' in Finally.
''' </summary>
<Collection("Betfair")>
Public Class Lavoro16Opzioni
    Private ReadOnly amb As AmbienteProva

    Public Sub New(a As AmbienteProva)
        amb = a
    End Sub

    <Fact>
    Public Sub OpzioniSalvateDallaFinestraERilette()
        ' le opzioni si aprono dopo il login (la finestra legge gli sport dell'utente)
        amb.Accedi()
        Dim f = Principale()
        ' Both the object reference and the values are kept: the reread creates a new SetOpzioni,
        ' while the changes below are made on the old one.
        Dim prima As SetOpzioni = BTOptions
        Dim vecchi = (prima.Generale.NMAXmktMonitor, prima.FinestraMercato.mostraStato, prima.Trading.TRADING_TICKS, prima.Trading.Maximum_Liability,
                      prima.LinearCharts.ZoomAuto, prima.CandleStickCharts.ZoomAuto)
        Try
            AmbienteProva.SuUI(Sub()
                                   ' Each option gets a distinct value, so a wrong round trip
                                   ' through the window or the INI shows up in the assertions.
                                   BTOptions.Generale.NMAXmktMonitor = 77
                                   BTOptions.FinestraMercato.mostraStato = False
                                   BTOptions.Trading.TRADING_TICKS = 5
                                   BTOptions.Trading.Maximum_Liability = 250.5D
                                   BTOptions.LinearCharts.ZoomAuto = 0
                                   BTOptions.CandleStickCharts.ZoomAuto = 1
                                   Dim opz As New frmOpzioni
                                   opz.Inizializza()
                                   DaSetOpzioniAFRMOpzioni(opz, BTOptions)
                                   DaFRMOpzioniASetOpzioni(opz, BTOptions, True)
                                   opz.Dispose()
                                   ' The flag is cleared before the reread, so the True asserted
                                   ' afterwards shows that ConfigLeggi ran to the end.
                                   ImpostaCampo(f, "m_lettaconfig", False)
                                   Chiama(f, "ConfigLeggiPreForm")
                                   Chiama(f, "ConfigLeggi")
                               End Sub)
            ' letture nuove (ConfigLeggiPreForm crea il SetOpzioni), giunte fino in fondo
            Assert.NotSame(prima, BTOptions)
            Assert.True(CBool(Campo(f, "m_lettaconfig")))
            Assert.Equal(77, BTOptions.Generale.NMAXmktMonitor)
            Assert.False(BTOptions.FinestraMercato.mostraStato)
            Assert.Equal(5, BTOptions.Trading.TRADING_TICKS)
            Assert.Equal(250.5D, BTOptions.Trading.Maximum_Liability)
            ' zoom dei grafici a linea e a candele salvati ciascuno nella propria chiave
            Assert.Equal(0, BTOptions.LinearCharts.ZoomAuto)
            Assert.Equal(1, BTOptions.CandleStickCharts.ZoomAuto)
        Finally
            ' The old reference is restored first, then its values, because the changes above were
            ' made on that object.
            BTOptions = prima
            With prima
                .Generale.NMAXmktMonitor = vecchi.Item1
                .FinestraMercato.mostraStato = vecchi.Item2
                .Trading.TRADING_TICKS = vecchi.Item3
                .Trading.Maximum_Liability = vecchi.Item4
                .LinearCharts.ZoomAuto = vecchi.Item5
                .CandleStickCharts.ZoomAuto = vecchi.Item6
            End With
        End Try
    End Sub

    <Fact>
    Public Sub TemaScuroDallINI()
        ' This test does not log in; it needs only the main form and the INI.
        Dim f = Principale()
        Dim prima As SetOpzioni = BTOptions
        Try
            AmbienteProva.ScriviINI("Colors", "ColorTheme", "1")
            AmbienteProva.SuUI(Sub() Chiama(f, "ConfigLeggiPreForm"))
            ' Theme "1" must select the dark theme object, set the global flag and store the dark
            ' scheme in the options.
            Assert.Same(temaScuro, temaSelezionato)
            Assert.True(GLOB_ISTEMASCURO)
            Assert.Equal(clOPT_Colors.TipiSchemaColori.Scuro, BTOptions.Colori.SchemaColori)

            AmbienteProva.ScriviINI("Colors", "ColorTheme", "0")
            ' Rereading with "0" shows the choice follows the INI in both directions.
            AmbienteProva.SuUI(Sub() Chiama(f, "ConfigLeggiPreForm"))
            Assert.Same(temaStandard, temaSelezionato)
            Assert.False(GLOB_ISTEMASCURO)
        Finally
            ' The reference, the theme and the flag are all reset, since the reads above changed
            ' all three.
            BTOptions = prima
            temaSelezionato = temaStandard
            GLOB_ISTEMASCURO = False
        End Try
    End Sub

    <Fact>
    Public Sub PredefinitiLadder_OgniAltezzaDiSchedaAlSuoValore()
        amb.Accedi()
        Principale()
        Dim altezze As Decimal() = AmbienteProva.SuUI(Function()
                                                          Dim opz As New frmOpzioni
                                                          opz.Inizializza()
                                                          ' Two heights are set to 50 first, so the default
                                                          ' button must overwrite changed values and not just
                                                          ' leave them as they were.
                                                          opz.NudSchedaLadder2.Value = 50
                                                          opz.NudSchedaLadder5.Value = 50
                                                          Chiama(opz, "BtnDefaultLadder_Click", Nothing, EventArgs.Empty)
                                                          Dim r = {opz.NudSchedaLadder1.Value, opz.NudSchedaLadder2.Value, opz.NudSchedaLadder3.Value, opz.NudSchedaLadder4.Value, opz.NudSchedaLadder5.Value}
                                                          opz.Dispose()
                                                          Return r
                                                      End Function)
        ' gli stessi valori che la lettura dell'INI dà in mancanza delle chiavi
        Assert.Equal({255D, 255D, 255D, 255D, 100D}, altezze)
    End Sub

    <Fact>
    Public Sub SchedaPredictor_LettaDalSuoControllo()
        amb.Accedi()
        Principale()
        Dim vecchi = (BTOptions.FinestraMercato.schedaRiepilogo, BTOptions.FinestraMercato.schedaPredictor)
        Try
            ' riepilogo sì, predictor no: ognuna delle due schede resta com'era
            AmbienteProva.SuUI(Sub()
                                   ' Opposite values make the test fail if either tab were read
                                   ' from the other's control.
                                   BTOptions.FinestraMercato.schedaRiepilogo = True
                                   BTOptions.FinestraMercato.schedaPredictor = False
                                   Dim opz As New frmOpzioni
                                   opz.Inizializza()
                                   DaSetOpzioniAFRMOpzioni(opz, BTOptions)
                                   DaFRMOpzioniASetOpzioni(opz, BTOptions, False)
                                   opz.Dispose()
                               End Sub)
            Assert.True(BTOptions.FinestraMercato.schedaRiepilogo)
            Assert.False(BTOptions.FinestraMercato.schedaPredictor)
        Finally
            ' Only the two flags changed here are restored; the BTOptions reference stays the same
            ' object.
            BTOptions.FinestraMercato.schedaRiepilogo = vecchi.Item1
            BTOptions.FinestraMercato.schedaPredictor = vecchi.Item2
        End Try
    End Sub

End Class
