' Builds the market window: it stores the results receiver it is given, then sizes, themes and
' lays out the form's controls in a fixed order. The fields below hold shared state that other
' parts of the class read and update: highlighted-row and mouse-slot indices, column positions in
' the main grid, sort directions for two list views, and cached match details. The constructor
' depends on InitializeComponent having created every control first. It then reads options and an
' INI key to decide which tabs and panels appear. It finishes by subscribing to the favourites
' event and setting the resize flag.
Imports Betfair.ESAClient.Cache
Imports SyriRen.modInterop
Imports SyriRen.modStrutture
Imports Newtonsoft.Json

Imports ScottPlot

Partial Public Class frmMercato
    Inherits Form

    ''' <summary>
    ''' Public, so code outside the form can switch the end-of-market mode; it starts at normale.
    ''' </summary>
    Public modo_FinMercato As modoFinMercato = modoFinMercato.normale
    ''' <summary>
    ''' ReadOnly keeps this lock object from being replaced, so every SyncLock on it uses the same
    ''' instance.
    ''' </summary>
    Private ReadOnly thisLock As New Object
    Private m_dataAperturaFinestra As Date = Date.MinValue
    ''' <summary>
    ''' Each row index below starts at -1, which no ListView row can have, so no row counts as
    ''' highlighted until one is set.
    ''' </summary>
    Private lvpending_riga_cancella_evid As Integer = -1
    Private lvpending_riga_edit_evid As Integer = -1
    Private lvordini_riga_cancella_evid As Integer = -1
    Private lvordini_riga_edit_evid As Integer = -1
    Private lvordini_riga_persist_evid As Integer = -1
    Private lvquoteeq_riga_evid_P As Integer = -1
    Private lvquoteeq_riga_evid_B As Integer = -1
    Private Detach_Offset As Integer = 20
    Private DragRows_Offset As Integer = 10
    ''' <summary>
    ''' In VB the bound 4 is the upper index, so this array has five slots (0 to 4), all Nothing
    ''' until filled.
    ''' </summary>
    Private myfrmAutomazione(4) As frmAutomazioneExec
    Private m_primavoltaingiocoInQuestaFRM As Boolean = False
    Private m_MarketType As String = ""
    ''' <summary>
    ''' These mouse-tracking indices also start at -1, meaning no slot or predefined strategy is
    ''' under the pointer.
    ''' </summary>
    Private m_AS_SlotOccupatoMouse As Integer = -1
    Private m_StrategiaPredefSottoMouse As Integer = -1
    Private m_AS_IndicePredefMouse As Integer = -1
    Private m_AS_SlotVuotoMouse As Integer = -1
    Private ALTEZZARIGHEGRIGLIA As Integer = STAT_larghezzavalori
    ''' <summary>
    ''' Zero-based column positions in griglia; they must match the order in which the grid's
    ''' columns are created, or clicks and drawing will hit the wrong column.
    ''' </summary>
    Private GRIGLIACOLPULSANTEGRAF As Integer = 0
    Private GRIGLIACOLSELEZIONE As Integer = 1
    Private GRIGLIACOLCASHOUT As Integer = 2
    Private GRIGLIACOLONNAUVS As Integer = 3
    Private GRIGLIACOLONNAWOM As Integer = 7
    Private GRIGLIACOLONNASCALPER As Integer = 11
    Private GRIGLIACOLONNAVOLUME As Integer = 12
    ''' <summary>
    ''' Shares its value with ORDINICOLONNASEVINCE, so changing that constant also moves this grid
    ''' column.
    ''' </summary>
    Private GRIGLIACOLONNAGRAFICO As Integer = ORDINICOLONNASEVINCE
    Private GRIGLIACOLONNAAUTOMAZIONE As Integer = 14
    ''' <summary>
    ''' One sort direction per column, all None to start; 18 entries for lvOrdini and 12 for
    ''' lvPending, so a column index past these counts would fall outside the array.
    ''' </summary>
    Private lvOrdiniSort As SortOrder() = Enumerable.Repeat(SortOrder.None, 18).ToArray()
    Private lvPendingSort As SortOrder() = Enumerable.Repeat(SortOrder.None, 12).ToArray()
    Private betDelayRappresentato As Integer = -1
    Private m_lastBtnCashOutAmount As Decimal = -10000000D
    Private m_nomearbitro As String = ""
    Private m_nomestadio As String = ""
    Private m_risultatoCalcio As String = ""
    Private m_SistemaGiocoH As String = ""
    Private m_SistemaGiocoA As String = ""

#Region "Codice inizializzazione"

    ''' <summary>
    ''' The receiver is only stored here; ByRef would let this constructor reassign the caller's
    ''' variable, but the code never does.
    ''' </summary>
    Public Sub New(ByRef ricevitoreris As cl_ricevitoreRIS)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        'roba su cui non voglio disegnare
        m_RicevitoreRis = ricevitoreris
        ' Brushes are created before any layout or theme code below, so later paint handlers find
        ' them ready.
        InitializeGraphicsResources() '  initialize the GDI brushes




        ' Enables double buffering on the form itself, so it redraws without flicker.
        DoubleBuffered = True

        PicWindowIcon.ContextMenuStrip = Nothing ' menu maximize non funzionante nel sistema


        ' Only the primary screen's width is checked, not the screen where the form opens. With a
        ' width of 1366 the form takes MinimumSize and bold 12-point team labels. With 1920 it
        ' opens at 1200x700.
        Dim schermo As Screen = Screen.PrimaryScreen  'se primary screen è < 1550 di larghezza ridimensiona
        If schermo.Bounds.Width < 1550 Then
            Me.Size = MinimumSize
            lblhome.Font = font12Bold
            lblAway.Font = font12Bold
        Else
            Me.Size = New Size(1200, 700)
        End If
        ' Moving the labels into SplitTrading.Panel1 makes them children of that panel.
        ' BringToFront must come after the Parent change, because z-order is kept per parent.
        lblInGioco.Parent = SplitTrading.Panel1
        lblInGioco.BringToFront()
        lblNomeEventoOrario.Parent = SplitTrading.Panel1
        lblNomeEventoOrario.BringToFront()


        XdaDX_ScNA = 73
        XdaDX_ScPA = 57
        XdaDX_ScTA = 41

        ' Created before anything can add ladders to it, so later code never finds it Nothing.
        listaladders = New List(Of bookladder)


        'listviews
        If GLOB_ISTEMASCURO Then
            ' Only the dark theme turns grid lines off; the light theme keeps each list view's
            ' designer setting.
            lvOrdini.GridLines = False
            LVCasi.GridLines = False
            lvLog.GridLines = False
            lvQuoteEq.GridLines = False
            lvPending.GridLines = False
            lvH2H.GridLines = False
        End If
        'sistemando questi label, per farli diventare invisibili
        lblRisultato.BackColor = temaSelezionato.listvwlighterBG
        lblhome.BackColor = temaSelezionato.listvwlighterBG
        lblAway.BackColor = temaSelezionato.listvwlighterBG
        lblScore.BackColor = temaSelezionato.listvwlighterBG


        PanelScoreTennis.BackColor = Color.DarkGray
        lblHomeTennis.ForeColor = Color.White
        lblAwayTennis.ForeColor = Color.White
        lblTennisPuntiH.ForeColor = Color.White
        lblTennisPuntiA.ForeColor = Color.White

        ' These three pages are always removed from the tab strip. The page objects still exist,
        ' so later lines can still set properties on them.
        TabControl1.TabPages.Remove(TP_Predictor)
        TabControl1.TabPages.Remove(TP_EqPrices)
        TabControl1.TabPages.Remove(TP_ValoriMemorizzati)

        'rimozione dei tabs se disabilitati
        If Not BTOptions.FinestraMercato.schedaLadder Then
            TabControl1.TabPages.Remove(TP_Ladder)
        End If
        If Not BTOptions.FinestraMercato.schedaTraderscopio Then
            TabControl1.TabPages.Remove(TP_Traderscopio)
        End If
        If Not BTOptions.FinestraMercato.schedaRiepilogo Then
            TabControl1.TabPages.Remove(TP_Scommesse)
        End If
        If Not BTOptions.FinestraMercato.schedaPending Then
            TabControl1.TabPages.Remove(TP_InAttesa)
        End If
        If Not BTOptions.FinestraMercato.schedaStatistiche Then
            TabControl1.TabPages.Remove(TP_Stats)
        End If
        If Not BTOptions.FinestraMercato.schedaLog Then
            TabControl1.TabPages.Remove(TP_LogEventi)
        End If

        ' The track bar holds an integer scaled by 100. A value of 150 becomes 1.5 and shows as
        ' "1.5", with the separator taken from BTNUMBERFORMAT.
        lblFattCartRossi.Text = CType(TrackBar3.Value / 100, Double).ToString("#0.0", BTNUMBERFORMAT)
        ' Detaching ScottPlot's default right-click handler stops its built-in menu from opening
        ' on the chart.
        RemoveHandler FormsPlot1.RightClicked, AddressOf FormsPlot1.DefaultRightClickEvent
        With FormsPlot1.Plot.AddAnnotation("© " & Now.Year.ToString & ChrW(160) & GLOB_APPNAME, 6)
            .background = False
            .Font.Size = 9
            .Font.Color = Color.Blue
            .Border = False
        End With
        ' Refresh redraws the chart so the new annotation shows at once.
        FormsPlot1.Refresh()


        ' Each up-down list must be filled before SelectedItem is set. The selection only takes
        ' when the string exactly matches an item, so "1.01" is formatted with the same
        ' BTNUMBERFORMAT the list presumably uses.
        fillUPDownQuote(DUDPunta, True)
        DUDPunta.SelectedItem = "1000"

        fillUPDownQuote(DUDBanca, True)
        DUDBanca.SelectedItem = (1.01).ToString("#.##", BTNUMBERFORMAT)

        'rendo doublebuffered le listview, che altrimenti fanno casino
        lvQuoteEq.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(lvQuoteEq, True, Nothing)

        PanelRaceTime.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(PanelRaceTime, True, Nothing)


        lvPending.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(lvPending, True, Nothing)
        LVCasi.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(LVCasi, True, Nothing)
        lvOrdini.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(lvOrdini, True, Nothing)
        lvStoredValues.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(lvStoredValues, True, Nothing)
        TabControl1.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TabControl1, True, Nothing)

        lvH2H.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(lvH2H, True, Nothing)
        PicStats.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(PicStats, True, Nothing)

        TP_Griglia.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_Griglia, True, Nothing)
        TP_Ladder.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_Ladder, True, Nothing)
        TP_Scommesse.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_Scommesse, True, Nothing)
        TP_Predictor.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_Traderscopio, True, Nothing)
        TP_Predictor.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_Predictor, True, Nothing)
        TP_Stats.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_Stats, True, Nothing)
        TP_ValoriMemorizzati.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_ValoriMemorizzati, True, Nothing)
        TP_InAttesa.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_InAttesa, True, Nothing)
        TP_LogEventi.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TP_LogEventi, True, Nothing)

        setShortcuts()

        ' griglia is a DataGridView, so it is double-buffered through a helper instead of the
        ' reflection calls above.
        GridEnableDoubleBuffered(griglia)
        With griglia
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            ' The existing note explains why column reordering stays off; the fixed GRIGLIACOL
            ' indices above also assume columns never move.
            .AllowUserToOrderColumns = False     'se metto true non riesco più a cliccare su nulla in mercato
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .RowHeadersVisible = False             'Toglie il triangolino nella colonna sinistra fissa
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Font = font9bold

            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .DefaultCellStyle.BackColor = temaSelezionato.DatagridCellBG

            ' Turning off header visual styles is what lets the grey header BackColor and bold
            ' font set above actually show.
            .EnableHeadersVisualStyles = False
        End With

        'combo 
        With CmbCrescDecresc
            ' The order of items sets what each SelectedIndex means to the sorting code: 0 is
            ' ascending and 1 is descending.
            .Items.Add(My.Resources.RisorseBT.Ordinamento_Crescente)
            .Items.Add(My.Resources.RisorseBT.Ordinamento_Decrescente)
            .SelectedIndex = 0
        End With

        ' Index 0 selects the exchange's own runner order; indices 1 to 4 follow the item order
        ' added here.
        With cmbOrdinaGrid
            .Items.Add(My.Resources.RisorseBT.Posizione_Betfair)
            .Items.Add(My.Resources.RisorseBT.Ultima_Quota_Scambiata)
            .Items.Add(My.Resources.RisorseBT.Volume_selezione)
            .Items.Add(My.Resources.RisorseBT.Opzioni_Colori_MiglioreQuotaLB)
            .Items.Add(My.Resources.RisorseBT.Opzioni_Colori_MiglioreQuotaLP)
            .SelectedIndex = 0
        End With


        'Modalità notte
        If GLOB_ISTEMASCURO Then
            ' The dark scheme walks all form controls. The two hidden tab pages and the context
            ' menu are not in Me.Controls at this point, so they are themed one by one.
            ApplicaSchemaColori(Me, Me.Controls)
            'app
            ApplicaSchemaColoriAControllo(TP_Predictor)
            ApplicaSchemaColoriAControllo(TP_ValoriMemorizzati)
            ApplicaSchemaColoriAControllo(ContextMenuMode)
            FormsPlot1.Plot.Style(temaSelezionato.listvwlighterBG, temaSelezionato.listvwlighterBG, Color.DarkGray)
            PanelTitolo.BackColor = Color.Black
            lblWindowTitolo.BackColor = Color.Black
        Else
            PanelTitolo.BackColor = SystemColors.InactiveCaption
            ' IdealTextColor picks a text colour that contrasts with the caption background just
            ' set.
            lblWindowTitolo.ForeColor = IdealTextColor(PanelTitolo.BackColor)
        End If

        lblTennisSet.Text = My.Resources.RisorseBT.Tennis_Set_Vinti

        ' The three bet-count labels share the title bar background. Their text colours differ by
        ' theme so the green and orange stay readable on dark or light.
        lblScommesseA.BackColor = PanelTitolo.BackColor
        lblScommesseA.ForeColor = IdealTextColor(lblScommesseA.BackColor)
        lblScommesseE.BackColor = PanelTitolo.BackColor
        'controllo se è tema chiaro o scuro schema colori
        If GLOB_ISTEMASCURO Then
            lblScommesseE.ForeColor = Color.LightGreen
        Else
            lblScommesseE.ForeColor = Color.Green
        End If
        lblScommesseP.BackColor = PanelTitolo.BackColor
        If GLOB_ISTEMASCURO Then
            lblScommesseP.ForeColor = Color.Orange
        Else
            lblScommesseP.ForeColor = Color.DarkOrange
        End If

        DoubleBuffered = True
        ' Undocking lets the title panel be placed by hand at 4,4 instead of filling an edge.
        PanelTitolo.Dock = DockStyle.None
        PanelTitolo.Top = 4
        PanelTitolo.Left = 4

        ' The INI value defaults to "1" when the key is missing; CInt throws if the stored text is
        ' not numeric. A stored "0" unchecks the button and collapses Panel2, hiding the bets
        ' panel.
        TSB_Abbinate.Checked = CInt(leggiChiaveINI(MKTCONFIGSECTION, "BetPanelIsActive", "1")) = 1
        SplitTrading.Panel2Collapsed = Not TSB_Abbinate.Checked


        ' TabControlBG is cast to SolidBrush to read its colour; a brush of any other type would
        ' make this cast throw.
        lblNomeEventoOrario.BackColor = CType(temaSelezionato.TabControlBG, SolidBrush).Color
        lblInGioco.BackColor = CType(temaSelezionato.TabControlBG, SolidBrush).Color

        'sistemo l'help
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("HxdRoEeenpBXbtTCsoGBFS==Y8g0jl8jefS/PQI4nReZCPL9BNREZtm9qc+/0Qa/Rr6PRzPCtbJel137jQlwJKk6SQ8wl+nIZ043aeYbtvXe2C2mGHMDX2kjxiAX8T46/oJJt9YWgKtM+/3f2pkpYp5yILWaWV1ACooCTk2Von7l3x==", API_KEY)
        Else
            If ExchangeJurisdiction = "IT" Then
                HelpProvider1.HelpNamespace = AESD("102aQ2WvQbAO+78LQp4aJe==Z6hlMNnjaxpyfEbvVAxvmKFaedwTmCQgxu3Ba79AkJm0LYofIHMSrrIJ95t/UQRwd2UaGiE7W1xm63zHY6C6/wbFdcXwYToGfnBU5Rzs6ra7AJ42QcwtH2TF+Bk2Btct", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("cua2z4bhLWAsWcqvfgOw8A==8s4ax5fdtohEDAcAnfA5/zT2bNrd6f0jlGtPTZMB3XqHMopuIFpqcCze1qlgD4jSZaLNFmJD9xEFoy6uHQ/U3mmvazWBhntkxJrlr+ttcTc29Rye0L4xTU1EWlNilvePXmHY0cepYKa8t8ZsXJuXqj==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("r0+e8Z2dzRQzwI6rEhhzEt==Kvbcca66BdE5squECDBnj6KAvUbr/zlRTAfThEkRUKcouyAGv9q5oOkKxaX9iYN3Bs6AB5BlF0JKM8UNPAYsG0YZPpfzgaqMfE7D+tPWDMXEYZRcBJgPJ8+r58YJkO+C", API_KEY)
            End If
        End If

        picFlag.BackColor = Color.Transparent
        'modalità notte
        CandlestickSelezioniToolStripMenuItem.Image = My.Resources.RisorseBT._16_candlestick

        ' On the dark theme, the black clock and refresh icons are colour-inverted so they stay
        ' visible, and the white animated gear is used.
        If GLOB_ISTEMASCURO Then
            TSSL_Scommesse.Image = My.Resources.RisorseBT._24_gear_ani_white
            TSS_RitardoScomm.Image = InvertImageColors(My.Resources.RisorseBT._24_clock_black)
            StatusUPDATEBOOKFREQUENCY.Image = InvertImageColors(My.Resources.RisorseBT._24_refresh_black)
        Else
            TSSL_Scommesse.Image = My.Resources.RisorseBT._24_gear_ani_black
            TSS_RitardoScomm.Image = My.Resources.RisorseBT._24_clock_black
            StatusUPDATEBOOKFREQUENCY.Image = My.Resources.RisorseBT._24_refresh_black
            SplitTrading.BackColor = SystemColors.ControlLight ' imposta il colore di sfondo della pagina mercati
        End If
        picSegnale.Image = My.Resources.RisorseBT._16_segnale
        picSegnale.BackColor = Color.Transparent

        ' The window buttons follow the same rule: inverted images on the dark theme, originals on
        ' the light one.
        If GLOB_ISTEMASCURO Then
            BtnWindowClose.Image = InvertImageColors(My.Resources.RisorseBT._12_close)
            BtnWindowMax.Image = InvertImageColors(My.Resources.RisorseBT._12_maximize)
            BtnWindowMin.Image = InvertImageColors(My.Resources.RisorseBT._12_minimize)
            BtnWindowDetach.Image = InvertImageColors(My.Resources.RisorseBT._12_detach)

            TSB_HideBetsPanel.Image = InvertImageColors(My.Resources.RisorseBT._12_close)
            TSB_VM_DeleteSelected.Image = InvertImageColors(My.Resources.RisorseBT._16_cancel)
        Else
            BtnWindowClose.Image = My.Resources.RisorseBT._12_close
            BtnWindowMin.Image = My.Resources.RisorseBT._12_minimize
            BtnWindowMax.Image = My.Resources.RisorseBT._12_maximize
            BtnWindowDetach.Image = My.Resources.RisorseBT._12_detach

            TSB_HideBetsPanel.Image = My.Resources.RisorseBT._12_close
            TSB_VM_DeleteSelected.Image = My.Resources.RisorseBT._16_cancel
        End If
        TSB_VM_DeleteAll.Image = My.Resources.RisorseBT._16_deleteall
        TSB_Info.Image = My.Resources.RisorseBT._16_info
        TSB_AddMonitorMercati.Image = My.Resources.RisorseBT._16_addmonitor
        TSB_SalvaLog.Image = My.Resources.RisorseBT._16_save
        BtnOpzioniGriglia.Image = My.Resources.RisorseBT._16_opzioni

        TSB_Cancella_Tutte.Image = My.Resources.RisorseBT._16_deleteall
        CreaSegnaleTSMI.Image = My.Resources.RisorseBT._16_addsegnale

        TSLINPLAY.Image = My.Resources.RisorseBT._16_notinplay


        TSB_SI1.Image = My.Resources.RisorseBT._16_strat1

        TSB_SI2.Image = My.Resources.RisorseBT._16_strat2

        TSB_SI3.Image = My.Resources.RisorseBT._16_strat3

        TSB_SI4.Image = My.Resources.RisorseBT._16_strat4

        TSB_SI5.Image = My.Resources.RisorseBT._16_strat5

        TSB_Strat1.Image = My.Resources.RisorseBT._16_strategia1

        TSB_Strat2.Image = My.Resources.RisorseBT._16_strategia2

        TSB_Strat3.Image = My.Resources.RisorseBT._16_strategia3

        TSB_Strat4.Image = My.Resources.RisorseBT._16_strategia4

        TSB_Strat5.Image = My.Resources.RisorseBT._16_strategia5

        TSB_Opzioni.Image = My.Resources.RisorseBT._16_opzioni


        'tooltips
        ToolTip1.SetToolTip(lblScommesseA, My.Resources.RisorseBT.SC_Non_Abbinate)
        ToolTip1.SetToolTip(lblScommesseP, My.Resources.RisorseBT.SC_Abbinate_Parzialmente)
        ToolTip1.SetToolTip(lblScommesseE, My.Resources.RisorseBT.SC_Abbinate_totalmente)
        ToolTip1.SetToolTip(lblPercPunta, My.Resources.RisorseBT.Percentuale_book_punta)
        ToolTip1.SetToolTip(lblPercBanca, My.Resources.RisorseBT.Percentuale_book_banca)

        ' Each strategy button's tooltip is the localised word inside brackets, such as
        ' "[Strategia 1]" when the resource holds that text.
        TSB_Strat1.ToolTipText = $"[{My.Resources.RisorseBT.Strategia} 1]"
        TSB_Strat2.ToolTipText = $"[{My.Resources.RisorseBT.Strategia} 2]"
        TSB_Strat3.ToolTipText = $"[{My.Resources.RisorseBT.Strategia} 3]"
        TSB_Strat4.ToolTipText = $"[{My.Resources.RisorseBT.Strategia} 4]"
        TSB_Strat5.ToolTipText = $"[{My.Resources.RisorseBT.Strategia} 5]"

        TSDD_Strat1.ToolTipText = My.Resources.RisorseBT.LOG_Applicazione_Strategia
        TSDD_Strat2.ToolTipText = My.Resources.RisorseBT.LOG_Applicazione_Strategia
        TSDD_Strat3.ToolTipText = My.Resources.RisorseBT.LOG_Applicazione_Strategia
        TSDD_Strat4.ToolTipText = My.Resources.RisorseBT.LOG_Applicazione_Strategia
        TSDD_Strat5.ToolTipText = My.Resources.RisorseBT.LOG_Applicazione_Strategia

        ' Attaching to a module-level event keeps this form reachable from that module for as long
        ' as the handler stays attached.
        AddHandler modPreferiti.AggiornatiPreferiti, AddressOf Me.AggiornatiPreferiti
        ' Set last, after Size has been assigned and all layout above is done.
        m_abilitaresize = True
    End Sub


#End Region

End Class
