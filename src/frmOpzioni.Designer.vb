Partial Class frmOpzioni
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioni))
        Me.TabOpzioni = New System.Windows.Forms.TabControl()
        Me.Page_Generale = New System.Windows.Forms.TabPage()
        Me.GroupBox40 = New System.Windows.Forms.GroupBox()
        Me.chkAddSignalsToMonitor = New System.Windows.Forms.CheckBox()
        Me.BtnDefaultGen = New System.Windows.Forms.Button()
        Me.chkPromemoriaLic = New System.Windows.Forms.CheckBox()
        Me.chkConfermaAddPref = New System.Windows.Forms.CheckBox()
        Me.chkConfermaAddMon = New System.Windows.Forms.CheckBox()
        Me.CmbLingua = New System.Windows.Forms.ComboBox()
        Me.labelLingua = New System.Windows.Forms.Label()
        Me.chkBarraPulsantiCompatta = New System.Windows.Forms.CheckBox()
        Me.GroupBox30 = New System.Windows.Forms.GroupBox()
        Me.chkRegistraDatiStorici = New System.Windows.Forms.CheckBox()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.chkColSRDefault = New System.Windows.Forms.CheckBox()
        Me.chkOverUnderSR = New System.Windows.Forms.CheckBox()
        Me.BtnDownColSR = New System.Windows.Forms.Button()
        Me.BtnUpColSR = New System.Windows.Forms.Button()
        Me.lv_ColonneSR = New System.Windows.Forms.ListView()
        Me.CH_ColSelCOLONNA = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.BtnNeColSR = New System.Windows.Forms.Button()
        Me.BtnTuColSR = New System.Windows.Forms.Button()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.NUD_MonitorMkt = New System.Windows.Forms.NumericUpDown()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.chkMessaggiAutomazione = New System.Windows.Forms.CheckBox()
        Me.txtTelegram = New System.Windows.Forms.TextBox()
        Me.lblIDTelegram = New System.Windows.Forms.Label()
        Me.chkModoTimer = New System.Windows.Forms.CheckBox()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.rbPercSaldo = New System.Windows.Forms.RadioButton()
        Me.rbPercEsposizione = New System.Windows.Forms.RadioButton()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.lblWOM3 = New System.Windows.Forms.Label()
        Me.lblWOM2 = New System.Windows.Forms.Label()
        Me.lblWOM1 = New System.Windows.Forms.Label()
        Me.rbWOM3 = New System.Windows.Forms.RadioButton()
        Me.rbWOM2 = New System.Windows.Forms.RadioButton()
        Me.rbWOM1 = New System.Windows.Forms.RadioButton()
        Me.chkConfermaChiusura = New System.Windows.Forms.CheckBox()
        Me.chkplnetto = New System.Windows.Forms.CheckBox()
        Me.Page_Colori = New System.Windows.Forms.TabPage()
        Me.GroupBox31 = New System.Windows.Forms.GroupBox()
        Me.lvColoriTipoMercato = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.lvAltriColori = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.BtnDefaultColors = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lvColoriSel = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lvColoriGL = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Page_FinestraMkt = New System.Windows.Forms.TabPage()
        Me.GroupBox41 = New System.Windows.Forms.GroupBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.BtnAddStrat = New System.Windows.Forms.Button()
        Me.lvStratauto = New System.Windows.Forms.ListView()
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.BtnDelStrat = New System.Windows.Forms.Button()
        Me.lblNomeStrat = New System.Windows.Forms.Label()
        Me.BtnSelStrategia = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.CmbTipoMercato = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.BtnDefaultMkt = New System.Windows.Forms.Button()
        Me.gbSchedeFMKT = New System.Windows.Forms.GroupBox()
        Me.chkFMKTPending = New System.Windows.Forms.CheckBox()
        Me.chkFMKTPredictor = New System.Windows.Forms.CheckBox()
        Me.chkFMKTSchedaRiepilogo = New System.Windows.Forms.CheckBox()
        Me.chkFMKTSchedaLog = New System.Windows.Forms.CheckBox()
        Me.chkFMKTSchedaStatistiche = New System.Windows.Forms.CheckBox()
        Me.chkFMKTSchedaLadder = New System.Windows.Forms.CheckBox()
        Me.chkFMKTSchedaTradescopio = New System.Windows.Forms.CheckBox()
        Me.chkBarraProb = New System.Windows.Forms.CheckBox()
        Me.chkBarraPulsanti = New System.Windows.Forms.CheckBox()
        Me.chkBarraStato = New System.Windows.Forms.CheckBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.lblCompactModes = New System.Windows.Forms.Label()
        Me.rbOpenSoloTS = New System.Windows.Forms.RadioButton()
        Me.rbOpenSoloGriglia = New System.Windows.Forms.RadioButton()
        Me.rbOpenSoloLadder = New System.Windows.Forms.RadioButton()
        Me.rbOpenTraderscopio = New System.Windows.Forms.RadioButton()
        Me.rbOpenLadder = New System.Windows.Forms.RadioButton()
        Me.rbOpenGrid = New System.Windows.Forms.RadioButton()
        Me.chkApriMktIngrandita = New System.Windows.Forms.CheckBox()
        Me.chkUnaFinestraMercato = New System.Windows.Forms.CheckBox()
        Me.GroupBox33 = New System.Windows.Forms.GroupBox()
        Me.chkFMmostraLastSusp = New System.Windows.Forms.CheckBox()
        Me.chkFMmostraAbbinate = New System.Windows.Forms.CheckBox()
        Me.chkFMFreqAgg = New System.Windows.Forms.CheckBox()
        Me.chkFMmostraStato = New System.Windows.Forms.CheckBox()
        Me.chkFMmostraLiq = New System.Windows.Forms.CheckBox()
        Me.chkFMmostraMaxMinPL = New System.Windows.Forms.CheckBox()
        Me.chkFMmostraLastUpdate = New System.Windows.Forms.CheckBox()
        Me.chkFMmostraBetDelay = New System.Windows.Forms.CheckBox()
        Me.Page_Griglia = New System.Windows.Forms.TabPage()
        Me.chkCellsBlinkOn = New System.Windows.Forms.CheckBox()
        Me.BtnDefaultGrid = New System.Windows.Forms.Button()
        Me.chkGrigliaPrevisioneEsito = New System.Windows.Forms.CheckBox()
        Me.ChkRigaTitoliGriglia = New System.Windows.Forms.CheckBox()
        Me.chkGrigliaNascSel = New System.Windows.Forms.CheckBox()
        Me.chkGridColoreNome = New System.Windows.Forms.CheckBox()
        Me.gbColonneGriglia = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.NUD_Scalper_Lay = New System.Windows.Forms.NumericUpDown()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.NUD_Scalper_Back = New System.Windows.Forms.NumericUpDown()
        Me.lblOffsetScalper = New System.Windows.Forms.Label()
        Me.chkGrigliaColScalper = New System.Windows.Forms.CheckBox()
        Me.chkGridColPulsCandle = New System.Windows.Forms.CheckBox()
        Me.chkAutomazioneGriglia = New System.Windows.Forms.CheckBox()
        Me.chkGridColUQS = New System.Windows.Forms.CheckBox()
        Me.chkGridColVolumi = New System.Windows.Forms.CheckBox()
        Me.chkGraficoGriglia = New System.Windows.Forms.CheckBox()
        Me.chkGridShowWOM = New System.Windows.Forms.CheckBox()
        Me.gbGrigliaClick = New System.Windows.Forms.GroupBox()
        Me.rbProponi = New System.Windows.Forms.RadioButton()
        Me.rbAbbina = New System.Windows.Forms.RadioButton()
        Me.grGraficoGriglia = New System.Windows.Forms.GroupBox()
        Me.lbltipograficogrid = New System.Windows.Forms.Label()
        Me.cmbTimeFrameGriglia = New System.Windows.Forms.ComboBox()
        Me.rbGraficoGrigliaBarre = New System.Windows.Forms.RadioButton()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.rbGraficoGrigliaLinee = New System.Windows.Forms.RadioButton()
        Me.chkProgressivoGriglia = New System.Windows.Forms.CheckBox()
        Me.chkGrigliaMostraSc = New System.Windows.Forms.CheckBox()
        Me.chkPulsantiStakeGriglia = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UDNColBanca = New System.Windows.Forms.NumericUpDown()
        Me.UDNColPunta = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PageLadder = New System.Windows.Forms.TabPage()
        Me.NudSchedaLadder5 = New System.Windows.Forms.NumericUpDown()
        Me.NudSchedaLadder4 = New System.Windows.Forms.NumericUpDown()
        Me.NudSchedaLadder3 = New System.Windows.Forms.NumericUpDown()
        Me.NudSchedaLadder2 = New System.Windows.Forms.NumericUpDown()
        Me.NudSchedaLadder1 = New System.Windows.Forms.NumericUpDown()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.chkCentraLadderSosp = New System.Windows.Forms.CheckBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.NUD_AutoCentraL = New System.Windows.Forms.NumericUpDown()
        Me.BtnDefaultLadder = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TS_Ladder1ROrder = New System.Windows.Forms.ToolStrip()
        Me.TSL_Ladder_1R_Pos = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_Ladder_1R_Wom = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_Ladder_1R_LTP = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_Ladder_1R_Matched = New System.Windows.Forms.ToolStripLabel()
        Me.GroupBox39 = New System.Windows.Forms.GroupBox()
        Me.chkPanel3R = New System.Windows.Forms.CheckBox()
        Me.chkLadderSintesiSc = New System.Windows.Forms.CheckBox()
        Me.chkPanel1R = New System.Windows.Forms.CheckBox()
        Me.chkMostraUVSinRigaUQS = New System.Windows.Forms.CheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.NUP_NLadders = New System.Windows.Forms.NumericUpDown()
        Me.chkPuntaSX = New System.Windows.Forms.CheckBox()
        Me.cmbAltCelle = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.chkAutoCentraLadders = New System.Windows.Forms.CheckBox()
        Me.gbVolumi = New System.Windows.Forms.GroupBox()
        Me.UDTimeRec = New System.Windows.Forms.NumericUpDown()
        Me.chkladdervolumeperc = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkVolumiRec = New System.Windows.Forms.CheckBox()
        Me.cmblargcelle = New System.Windows.Forms.ComboBox()
        Me.lbllarghcelle = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.chkUQSNomeSel = New System.Windows.Forms.CheckBox()
        Me.chkAbbNonAbbLadder = New System.Windows.Forms.CheckBox()
        Me.chkProgressivoLadder = New System.Windows.Forms.CheckBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.cmbTimeFrameGrSX = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.rbGraficoLadderCandele = New System.Windows.Forms.RadioButton()
        Me.rbGraficoLadderScambi = New System.Windows.Forms.RadioButton()
        Me.lblTipoGrSX = New System.Windows.Forms.Label()
        Me.chkgraficosxladder = New System.Windows.Forms.CheckBox()
        Me.chkladdergrafprob = New System.Windows.Forms.CheckBox()
        Me.cmbLargGraf = New System.Windows.Forms.ComboBox()
        Me.lbllarggr = New System.Windows.Forms.Label()
        Me.chkStartingPrices = New System.Windows.Forms.CheckBox()
        Me.chkQuotaPiazzaSL = New System.Windows.Forms.CheckBox()
        Me.cmbquoteTendenza = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkTrackingMouse = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RBColPB3 = New System.Windows.Forms.RadioButton()
        Me.RBColPB2 = New System.Windows.Forms.RadioButton()
        Me.RBColPB1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.RBOrdina4 = New System.Windows.Forms.RadioButton()
        Me.RBOrdina3 = New System.Windows.Forms.RadioButton()
        Me.cmbPreselTabLadder = New System.Windows.Forms.ComboBox()
        Me.RBOrdina2 = New System.Windows.Forms.RadioButton()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.RBOrdina1 = New System.Windows.Forms.RadioButton()
        Me.chkPulsStakeLadder = New System.Windows.Forms.CheckBox()
        Me.chkAttivaGrafico = New System.Windows.Forms.CheckBox()
        Me.GroupBox32 = New System.Windows.Forms.GroupBox()
        Me.chkMieScommSuColPrezzo = New System.Windows.Forms.CheckBox()
        Me.chkColonnaVolumi = New System.Windows.Forms.CheckBox()
        Me.chkColCashout = New System.Windows.Forms.CheckBox()
        Me.chkPIQ = New System.Windows.Forms.CheckBox()
        Me.PageBetfair = New System.Windows.Forms.TabPage()
        Me.chkMarketVersion = New System.Windows.Forms.CheckBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.lvEventTypes = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.BtnDefaultBF = New System.Windows.Forms.Button()
        Me.chkRegulatorNotAvailable = New System.Windows.Forms.CheckBox()
        Me.chkMostraIdUtente = New System.Windows.Forms.CheckBox()
        Me.chkGestioneSessione = New System.Windows.Forms.CheckBox()
        Me.gbApiStreaming = New System.Windows.Forms.GroupBox()
        Me.chkESAResubscribe = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.NUD_StreamFreq = New System.Windows.Forms.NumericUpDown()
        Me.NUP_Conflation = New System.Windows.Forms.NumericUpDown()
        Me.lblms = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.NUP_MaxRichiesteSec = New System.Windows.Forms.NumericUpDown()
        Me.rbAPIStream = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.rbAPING = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NUD_NGFreq = New System.Windows.Forms.NumericUpDown()
        Me.chkNascondiSaldo = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkHeartBeat = New System.Windows.Forms.CheckBox()
        Me.CBTimeSaldo = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chksaldo = New System.Windows.Forms.CheckBox()
        Me.chkQuoteVirt = New System.Windows.Forms.CheckBox()
        Me.Page_Trading = New System.Windows.Forms.TabPage()
        Me.chkScommesseSubito = New System.Windows.Forms.CheckBox()
        Me.chkAutoRemoveSoloNoSc = New System.Windows.Forms.CheckBox()
        Me.BtnDefaultTrading = New System.Windows.Forms.Button()
        Me.chkConfermaScomm = New System.Windows.Forms.CheckBox()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.chkNetButton = New System.Windows.Forms.CheckBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.NUD_MonitorAutoRemove = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkMonitorAutoRemove = New System.Windows.Forms.CheckBox()
        Me.chkAddToMonitorOnBet = New System.Windows.Forms.CheckBox()
        Me.GroupBox24 = New System.Windows.Forms.GroupBox()
        Me.NUP_Market_liabilitylimit = New SyriRen.ctlUpDownStake()
        Me.lblValuta3 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.NUP_liabilitylimit = New SyriRen.ctlUpDownStake()
        Me.lblValuta = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.chkIPR = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.UDTradingOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkScommesseSmart = New System.Windows.Forms.CheckBox()
        Me.chkTrading = New System.Windows.Forms.CheckBox()
        Me.Page_CashOut = New System.Windows.Forms.TabPage()
        Me.BtnDefaultCO = New System.Windows.Forms.Button()
        Me.gb_Colonna_CO_Ladder = New System.Windows.Forms.GroupBox()
        Me.rbLadderColCash_sel = New System.Windows.Forms.RadioButton()
        Me.rbLadderColCash_Distr = New System.Windows.Forms.RadioButton()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.chkConfermaVoid = New System.Windows.Forms.CheckBox()
        Me.chkCancellaScVoid = New System.Windows.Forms.CheckBox()
        Me.GroupBox25 = New System.Windows.Forms.GroupBox()
        Me.chkCOAltraSel = New System.Windows.Forms.CheckBox()
        Me.chkEscludiMieScCashOut = New System.Windows.Forms.CheckBox()
        Me.NUD_PercPunta = New SyriRen.ctlUpDownStake()
        Me.NUD_PercBanca = New SyriRen.ctlUpDownStake()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.chkCashoutPercBook = New System.Windows.Forms.CheckBox()
        Me.chkConfermaCashOut = New System.Windows.Forms.CheckBox()
        Me.chkCancellaScCashOut = New System.Windows.Forms.CheckBox()
        Me.gbtipoquota = New System.Windows.Forms.GroupBox()
        Me.rb_tq_davantialbook = New System.Windows.Forms.RadioButton()
        Me.rb_tq_disponibilepm1 = New System.Windows.Forms.RadioButton()
        Me.rb_tq_redditizia = New System.Windows.Forms.RadioButton()
        Me.rb_tq_disponibile = New System.Windows.Forms.RadioButton()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.NUP_AutoCashoutGlob = New SyriRen.ctlUpDownStake()
        Me.NUP_AutoCashoutSelez = New SyriRen.ctlUpDownStake()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblvaluta2 = New System.Windows.Forms.Label()
        Me.lblvaluta1 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.chkQuoteLive = New System.Windows.Forms.CheckBox()
        Me.Page_Grafici = New System.Windows.Forms.TabPage()
        Me.BtnDefaultGrafici = New System.Windows.Forms.Button()
        Me.GroupBox38 = New System.Windows.Forms.GroupBox()
        Me.CmbSecondiRTCharts = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkRealTimeChartVol = New System.Windows.Forms.CheckBox()
        Me.GroupBox37 = New System.Windows.Forms.GroupBox()
        Me.CmbChartFreq = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.rbLinZoomAuto2 = New System.Windows.Forms.RadioButton()
        Me.rbLinZoomAuto1 = New System.Windows.Forms.RadioButton()
        Me.rbLinZoomAuto0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.CmbRSI = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.rbCSZoomAuto2 = New System.Windows.Forms.RadioButton()
        Me.rbCSZoomAuto1 = New System.Windows.Forms.RadioButton()
        Me.rbCSZoomAuto0 = New System.Windows.Forms.RadioButton()
        Me.CmbChartTimeframe = New System.Windows.Forms.ComboBox()
        Me.lblTimeframe = New System.Windows.Forms.Label()
        Me.chkCandleStickVolume = New System.Windows.Forms.CheckBox()
        Me.Page_Suoni = New System.Windows.Forms.TabPage()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.BtnDefaultFemale8 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale8 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep8 = New System.Windows.Forms.Button()
        Me.chkSuonaPartMatchedMON = New System.Windows.Forms.CheckBox()
        Me.BtnTest8 = New System.Windows.Forms.Button()
        Me.chkSuonaPartMatched = New System.Windows.Forms.CheckBox()
        Me.lblWav8 = New System.Windows.Forms.Label()
        Me.BtnSelFileWav8 = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.BtnDefaultFemale6 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale6 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep6 = New System.Windows.Forms.Button()
        Me.ChkSuonaMKTClosedMon = New System.Windows.Forms.CheckBox()
        Me.BtnTest6 = New System.Windows.Forms.Button()
        Me.BtnSelFileWav6 = New System.Windows.Forms.Button()
        Me.ChkSuonaMKTClosed = New System.Windows.Forms.CheckBox()
        Me.lblWav6 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.BtnDefaultFemale5 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale5 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep5 = New System.Windows.Forms.Button()
        Me.ChkSuonaInplayMon = New System.Windows.Forms.CheckBox()
        Me.BtnTest5 = New System.Windows.Forms.Button()
        Me.ChkSuonaInplay = New System.Windows.Forms.CheckBox()
        Me.lblWav5 = New System.Windows.Forms.Label()
        Me.BtnSelFileWav5 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.BtnDefaultFemale3 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale3 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep3 = New System.Windows.Forms.Button()
        Me.ChkSuonaCancelledMon = New System.Windows.Forms.CheckBox()
        Me.BtnTest3 = New System.Windows.Forms.Button()
        Me.ChkSuonaCancelled = New System.Windows.Forms.CheckBox()
        Me.lblWav3 = New System.Windows.Forms.Label()
        Me.BtnSelFileWav3 = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.BtnDefaultFemale2 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale2 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep2 = New System.Windows.Forms.Button()
        Me.ChkSuonaPlacedMon = New System.Windows.Forms.CheckBox()
        Me.BtnTest2 = New System.Windows.Forms.Button()
        Me.ChkSuonaPlaced = New System.Windows.Forms.CheckBox()
        Me.lblWav2 = New System.Windows.Forms.Label()
        Me.BtnSelFileWav2 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.BtnDefaultFemale1 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale1 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep1 = New System.Windows.Forms.Button()
        Me.chkSuonaMatchedMon = New System.Windows.Forms.CheckBox()
        Me.BtnTest1 = New System.Windows.Forms.Button()
        Me.chkSuonaMatched = New System.Windows.Forms.CheckBox()
        Me.lblWav1 = New System.Windows.Forms.Label()
        Me.BtnSelFileWav1 = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.BtnDefaultFemale4 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale4 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep4 = New System.Windows.Forms.Button()
        Me.ChkSuonaMKTSuspendedMon = New System.Windows.Forms.CheckBox()
        Me.BtnTest4 = New System.Windows.Forms.Button()
        Me.ChkSuonaMKTSuspended = New System.Windows.Forms.CheckBox()
        Me.lblWav4 = New System.Windows.Forms.Label()
        Me.BtnSelFileWav4 = New System.Windows.Forms.Button()
        Me.Page_Suoni_2 = New System.Windows.Forms.TabPage()
        Me.GroupBox36 = New System.Windows.Forms.GroupBox()
        Me.chkSuonaAccountDown = New System.Windows.Forms.CheckBox()
        Me.BtnDefaultBeep12 = New System.Windows.Forms.Button()
        Me.BtnTest12 = New System.Windows.Forms.Button()
        Me.lblwav12 = New System.Windows.Forms.Label()
        Me.BtnSelFileWav12 = New System.Windows.Forms.Button()
        Me.GroupBox35 = New System.Windows.Forms.GroupBox()
        Me.chkSuonaAccountUp = New System.Windows.Forms.CheckBox()
        Me.BtnDefaultBeep11 = New System.Windows.Forms.Button()
        Me.BtnTest11 = New System.Windows.Forms.Button()
        Me.lblwav11 = New System.Windows.Forms.Label()
        Me.BtnSelFileWav11 = New System.Windows.Forms.Button()
        Me.GroupBox34 = New System.Windows.Forms.GroupBox()
        Me.chkGoalAnnSoundNoClosed = New System.Windows.Forms.CheckBox()
        Me.BtnDefaultFemale10 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale10 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep10 = New System.Windows.Forms.Button()
        Me.chkSuonaGoalAnnMon = New System.Windows.Forms.CheckBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.BtnTest10 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.BtnSelFileWav10 = New System.Windows.Forms.Button()
        Me.chkSuonaGoalAnn = New System.Windows.Forms.CheckBox()
        Me.lblWav10 = New System.Windows.Forms.Label()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.lblUnitaTempo = New System.Windows.Forms.Label()
        Me.CmbUnitaTempo = New System.Windows.Forms.ComboBox()
        Me.NUD_TimeBeforeStart = New System.Windows.Forms.NumericUpDown()
        Me.BtnDefaultFemale9 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale9 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep9 = New System.Windows.Forms.Button()
        Me.chkSuonaPrimaMon = New System.Windows.Forms.CheckBox()
        Me.BtnTest9 = New System.Windows.Forms.Button()
        Me.BtnSelFileWav9 = New System.Windows.Forms.Button()
        Me.chkSuonaPrima = New System.Windows.Forms.CheckBox()
        Me.lblwav9 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.chkGoalSoundNoClosed = New System.Windows.Forms.CheckBox()
        Me.BtnDefaultFemale7 = New System.Windows.Forms.Button()
        Me.BtnDefaultMale7 = New System.Windows.Forms.Button()
        Me.BtnDefaultBeep7 = New System.Windows.Forms.Button()
        Me.chkSuonaGoalMon = New System.Windows.Forms.CheckBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.BtnTest7 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.BtnSelFileWav7 = New System.Windows.Forms.Button()
        Me.chkSuonaGoal = New System.Windows.Forms.CheckBox()
        Me.lblwav7 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Page_Risultati = New System.Windows.Forms.TabPage()
        Me.BtnDefaultLive = New System.Windows.Forms.Button()
        Me.chkCartelliniBarraRis = New System.Windows.Forms.CheckBox()
        Me.chkBloccaPuntaScImp = New System.Windows.Forms.CheckBox()
        Me.lbldisclaimerRIS = New System.Windows.Forms.Label()
        Me.chkRisultatiImposs = New System.Windows.Forms.CheckBox()
        Me.chkLiveResults = New System.Windows.Forms.CheckBox()
        Me.GroupEventiBarraTempi = New System.Windows.Forms.GroupBox()
        Me.chkEventiVar = New System.Windows.Forms.CheckBox()
        Me.chkEventiCorners = New System.Windows.Forms.CheckBox()
        Me.ChkEventiSostituzioni = New System.Windows.Forms.CheckBox()
        Me.chkEventiTiri = New System.Windows.Forms.CheckBox()
        Me.chkEventiCartellini = New System.Windows.Forms.CheckBox()
        Me.chkEventiGoals = New System.Windows.Forms.CheckBox()
        Me.chkScoreBar = New System.Windows.Forms.CheckBox()
        Me.chkTimeBar = New System.Windows.Forms.CheckBox()
        Me.Page_ShortCuts = New System.Windows.Forms.TabPage()
        Me.BtnSC_Default = New System.Windows.Forms.Button()
        Me.gbShortCut = New System.Windows.Forms.GroupBox()
        Me.lbldescrSC = New System.Windows.Forms.Label()
        Me.BtnSetSC = New System.Windows.Forms.Button()
        Me.txtSC_Key = New System.Windows.Forms.TextBox()
        Me.chkSC_ALT = New System.Windows.Forms.CheckBox()
        Me.chkSC_CTRL = New System.Windows.Forms.CheckBox()
        Me.chkSC_SHIFT = New System.Windows.Forms.CheckBox()
        Me.lvShortCuts = New System.Windows.Forms.ListView()
        Me.CH_Attivo = New System.Windows.Forms.ColumnHeader()
        Me.CH_Descrizione = New System.Windows.Forms.ColumnHeader()
        Me.CH_Scorciatoia = New System.Windows.Forms.ColumnHeader()
        Me.Page_RaceTimes = New System.Windows.Forms.TabPage()
        Me.lvRaceTimes = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.NUD_Race_Time = New System.Windows.Forms.NumericUpDown()
        Me.BtnDefaultRaceTimes = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Page_Log = New System.Windows.Forms.TabPage()
        Me.BtnApriLog = New System.Windows.Forms.Button()
        Me.lvFilesLog = New System.Windows.Forms.ListView()
        Me.CHNomeFile = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CHDimensioniFile = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Label23 = New System.Windows.Forms.Label()
        Me.NUP_Del_Log = New System.Windows.Forms.NumericUpDown()
        Me.chkcancellalog = New System.Windows.Forms.CheckBox()
        Me.chkattivalog = New System.Windows.Forms.CheckBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.BtnCFGAdd = New System.Windows.Forms.Button()
        Me.BtnCFGDelete = New System.Windows.Forms.Button()
        Me.BtnCFGImposta = New System.Windows.Forms.Button()
        Me.BtnCFGSave = New System.Windows.Forms.Button()
        Me.BtnCFGRename = New System.Windows.Forms.Button()
        Me.cmbConfigurazioni = New System.Windows.Forms.ComboBox()
        Me.lblConfigurazioniSalvate = New System.Windows.Forms.Label()
        Me.BtnEsportaSet = New System.Windows.Forms.Button()
        Me.BtnImportaSet = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TabOpzioni.SuspendLayout
        Me.Page_Generale.SuspendLayout
        Me.GroupBox40.SuspendLayout
        Me.GroupBox30.SuspendLayout
        Me.GroupBox29.SuspendLayout
        Me.GroupBox28.SuspendLayout
        CType(Me.NUD_MonitorMkt,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox27.SuspendLayout
        Me.GroupBox20.SuspendLayout
        Me.GroupBox18.SuspendLayout
        Me.Page_Colori.SuspendLayout
        Me.GroupBox31.SuspendLayout
        Me.GroupBox14.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.Page_FinestraMkt.SuspendLayout
        Me.GroupBox41.SuspendLayout
        Me.gbSchedeFMKT.SuspendLayout
        Me.GroupBox16.SuspendLayout
        Me.GroupBox33.SuspendLayout
        Me.Page_Griglia.SuspendLayout
        Me.gbColonneGriglia.SuspendLayout
        CType(Me.NUD_Scalper_Lay,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NUD_Scalper_Back,System.ComponentModel.ISupportInitialize).BeginInit
        Me.gbGrigliaClick.SuspendLayout
        Me.grGraficoGriglia.SuspendLayout
        CType(Me.UDNColBanca,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.UDNColPunta,System.ComponentModel.ISupportInitialize).BeginInit
        Me.PageLadder.SuspendLayout
        CType(Me.NudSchedaLadder5,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NudSchedaLadder4,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NudSchedaLadder3,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NudSchedaLadder2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NudSchedaLadder1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NUD_AutoCentraL,System.ComponentModel.ISupportInitialize).BeginInit
        Me.TS_Ladder1ROrder.SuspendLayout
        Me.GroupBox39.SuspendLayout
        CType(Me.NUP_NLadders,System.ComponentModel.ISupportInitialize).BeginInit
        Me.gbVolumi.SuspendLayout
        CType(Me.UDTimeRec,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox13.SuspendLayout
        Me.GroupBox12.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.GroupBox7.SuspendLayout
        Me.GroupBox32.SuspendLayout
        Me.PageBetfair.SuspendLayout
        Me.gbApiStreaming.SuspendLayout
        CType(Me.NUD_StreamFreq,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NUP_Conflation,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NUP_MaxRichiesteSec,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NUD_NGFreq,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Page_Trading.SuspendLayout
        Me.GroupBox22.SuspendLayout
        CType(Me.NUD_MonitorAutoRemove,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox24.SuspendLayout
        Me.GroupBox21.SuspendLayout
        CType(Me.UDTradingOffset,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Page_CashOut.SuspendLayout
        Me.gb_Colonna_CO_Ladder.SuspendLayout
        Me.GroupBox26.SuspendLayout
        Me.GroupBox25.SuspendLayout
        Me.gbtipoquota.SuspendLayout
        Me.GroupBox17.SuspendLayout
        Me.Page_Grafici.SuspendLayout
        Me.GroupBox38.SuspendLayout
        Me.GroupBox37.SuspendLayout
        Me.GroupBox23.SuspendLayout
        Me.Page_Suoni.SuspendLayout
        Me.GroupBox15.SuspendLayout
        Me.GroupBox10.SuspendLayout
        Me.GroupBox9.SuspendLayout
        Me.GroupBox6.SuspendLayout
        Me.GroupBox5.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.GroupBox8.SuspendLayout
        Me.Page_Suoni_2.SuspendLayout
        Me.GroupBox36.SuspendLayout
        Me.GroupBox35.SuspendLayout
        Me.GroupBox34.SuspendLayout
        Me.GroupBox19.SuspendLayout
        CType(Me.NUD_TimeBeforeStart,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox11.SuspendLayout
        Me.Page_Risultati.SuspendLayout
        Me.GroupEventiBarraTempi.SuspendLayout
        Me.Page_ShortCuts.SuspendLayout
        Me.gbShortCut.SuspendLayout
        Me.Page_RaceTimes.SuspendLayout
        CType(Me.NUD_Race_Time,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Page_Log.SuspendLayout
        CType(Me.NUP_Del_Log,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'TabOpzioni
        '
        resources.ApplyResources(Me.TabOpzioni, "TabOpzioni")
        Me.TabOpzioni.Controls.Add(Me.Page_Generale)
        Me.TabOpzioni.Controls.Add(Me.Page_Colori)
        Me.TabOpzioni.Controls.Add(Me.Page_FinestraMkt)
        Me.TabOpzioni.Controls.Add(Me.Page_Griglia)
        Me.TabOpzioni.Controls.Add(Me.PageLadder)
        Me.TabOpzioni.Controls.Add(Me.PageBetfair)
        Me.TabOpzioni.Controls.Add(Me.Page_Trading)
        Me.TabOpzioni.Controls.Add(Me.Page_CashOut)
        Me.TabOpzioni.Controls.Add(Me.Page_Grafici)
        Me.TabOpzioni.Controls.Add(Me.Page_Suoni)
        Me.TabOpzioni.Controls.Add(Me.Page_Suoni_2)
        Me.TabOpzioni.Controls.Add(Me.Page_Risultati)
        Me.TabOpzioni.Controls.Add(Me.Page_ShortCuts)
        Me.TabOpzioni.Controls.Add(Me.Page_RaceTimes)
        Me.TabOpzioni.Controls.Add(Me.Page_Log)
        Me.TabOpzioni.Name = "TabOpzioni"
        Me.TabOpzioni.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabOpzioni, CType(resources.GetObject("TabOpzioni.ShowHelp"),Boolean))
        '
        'Page_Generale
        '
        Me.Page_Generale.Controls.Add(Me.GroupBox40)
        Me.Page_Generale.Controls.Add(Me.BtnDefaultGen)
        Me.Page_Generale.Controls.Add(Me.chkPromemoriaLic)
        Me.Page_Generale.Controls.Add(Me.chkConfermaAddPref)
        Me.Page_Generale.Controls.Add(Me.chkConfermaAddMon)
        Me.Page_Generale.Controls.Add(Me.CmbLingua)
        Me.Page_Generale.Controls.Add(Me.labelLingua)
        Me.Page_Generale.Controls.Add(Me.chkBarraPulsantiCompatta)
        Me.Page_Generale.Controls.Add(Me.GroupBox30)
        Me.Page_Generale.Controls.Add(Me.GroupBox29)
        Me.Page_Generale.Controls.Add(Me.GroupBox28)
        Me.Page_Generale.Controls.Add(Me.GroupBox27)
        Me.Page_Generale.Controls.Add(Me.chkModoTimer)
        Me.Page_Generale.Controls.Add(Me.GroupBox20)
        Me.Page_Generale.Controls.Add(Me.GroupBox18)
        Me.Page_Generale.Controls.Add(Me.chkConfermaChiusura)
        Me.Page_Generale.Controls.Add(Me.chkplnetto)
        resources.ApplyResources(Me.Page_Generale, "Page_Generale")
        Me.Page_Generale.Name = "Page_Generale"
        Me.HelpProvider1.SetShowHelp(Me.Page_Generale, CType(resources.GetObject("Page_Generale.ShowHelp"),Boolean))
        Me.Page_Generale.UseVisualStyleBackColor = true
        '
        'GroupBox40
        '
        Me.GroupBox40.Controls.Add(Me.chkAddSignalsToMonitor)
        resources.ApplyResources(Me.GroupBox40, "GroupBox40")
        Me.GroupBox40.Name = "GroupBox40"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox40, CType(resources.GetObject("GroupBox40.ShowHelp"),Boolean))
        Me.GroupBox40.TabStop = false
        '
        'chkAddSignalsToMonitor
        '
        resources.ApplyResources(Me.chkAddSignalsToMonitor, "chkAddSignalsToMonitor")
        Me.chkAddSignalsToMonitor.Name = "chkAddSignalsToMonitor"
        Me.HelpProvider1.SetShowHelp(Me.chkAddSignalsToMonitor, CType(resources.GetObject("chkAddSignalsToMonitor.ShowHelp"),Boolean))
        Me.chkAddSignalsToMonitor.UseVisualStyleBackColor = true
        '
        'BtnDefaultGen
        '
        resources.ApplyResources(Me.BtnDefaultGen, "BtnDefaultGen")
        Me.BtnDefaultGen.Name = "BtnDefaultGen"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultGen, CType(resources.GetObject("BtnDefaultGen.ShowHelp"),Boolean))
        Me.BtnDefaultGen.UseVisualStyleBackColor = true
        '
        'chkPromemoriaLic
        '
        resources.ApplyResources(Me.chkPromemoriaLic, "chkPromemoriaLic")
        Me.chkPromemoriaLic.Name = "chkPromemoriaLic"
        Me.HelpProvider1.SetShowHelp(Me.chkPromemoriaLic, CType(resources.GetObject("chkPromemoriaLic.ShowHelp"),Boolean))
        Me.chkPromemoriaLic.UseVisualStyleBackColor = true
        '
        'chkConfermaAddPref
        '
        resources.ApplyResources(Me.chkConfermaAddPref, "chkConfermaAddPref")
        Me.chkConfermaAddPref.Name = "chkConfermaAddPref"
        Me.HelpProvider1.SetShowHelp(Me.chkConfermaAddPref, CType(resources.GetObject("chkConfermaAddPref.ShowHelp"),Boolean))
        Me.chkConfermaAddPref.UseVisualStyleBackColor = true
        '
        'chkConfermaAddMon
        '
        resources.ApplyResources(Me.chkConfermaAddMon, "chkConfermaAddMon")
        Me.chkConfermaAddMon.Name = "chkConfermaAddMon"
        Me.HelpProvider1.SetShowHelp(Me.chkConfermaAddMon, CType(resources.GetObject("chkConfermaAddMon.ShowHelp"),Boolean))
        Me.chkConfermaAddMon.UseVisualStyleBackColor = true
        '
        'CmbLingua
        '
        Me.CmbLingua.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLingua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLingua.FormattingEnabled = true
        resources.ApplyResources(Me.CmbLingua, "CmbLingua")
        Me.CmbLingua.Name = "CmbLingua"
        Me.HelpProvider1.SetShowHelp(Me.CmbLingua, CType(resources.GetObject("CmbLingua.ShowHelp"),Boolean))
        '
        'labelLingua
        '
        resources.ApplyResources(Me.labelLingua, "labelLingua")
        Me.labelLingua.Name = "labelLingua"
        Me.HelpProvider1.SetShowHelp(Me.labelLingua, CType(resources.GetObject("labelLingua.ShowHelp"),Boolean))
        '
        'chkBarraPulsantiCompatta
        '
        resources.ApplyResources(Me.chkBarraPulsantiCompatta, "chkBarraPulsantiCompatta")
        Me.chkBarraPulsantiCompatta.Name = "chkBarraPulsantiCompatta"
        Me.HelpProvider1.SetShowHelp(Me.chkBarraPulsantiCompatta, CType(resources.GetObject("chkBarraPulsantiCompatta.ShowHelp"),Boolean))
        Me.chkBarraPulsantiCompatta.UseVisualStyleBackColor = true
        '
        'GroupBox30
        '
        Me.GroupBox30.Controls.Add(Me.chkRegistraDatiStorici)
        resources.ApplyResources(Me.GroupBox30, "GroupBox30")
        Me.GroupBox30.Name = "GroupBox30"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox30, CType(resources.GetObject("GroupBox30.ShowHelp"),Boolean))
        Me.GroupBox30.TabStop = false
        '
        'chkRegistraDatiStorici
        '
        resources.ApplyResources(Me.chkRegistraDatiStorici, "chkRegistraDatiStorici")
        Me.chkRegistraDatiStorici.Name = "chkRegistraDatiStorici"
        Me.HelpProvider1.SetShowHelp(Me.chkRegistraDatiStorici, CType(resources.GetObject("chkRegistraDatiStorici.ShowHelp"),Boolean))
        Me.chkRegistraDatiStorici.UseVisualStyleBackColor = true
        '
        'GroupBox29
        '
        Me.GroupBox29.Controls.Add(Me.chkColSRDefault)
        Me.GroupBox29.Controls.Add(Me.chkOverUnderSR)
        Me.GroupBox29.Controls.Add(Me.BtnDownColSR)
        Me.GroupBox29.Controls.Add(Me.BtnUpColSR)
        Me.GroupBox29.Controls.Add(Me.lv_ColonneSR)
        Me.GroupBox29.Controls.Add(Me.BtnNeColSR)
        Me.GroupBox29.Controls.Add(Me.BtnTuColSR)
        resources.ApplyResources(Me.GroupBox29, "GroupBox29")
        Me.GroupBox29.Name = "GroupBox29"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox29, CType(resources.GetObject("GroupBox29.ShowHelp"),Boolean))
        Me.GroupBox29.TabStop = false
        '
        'chkColSRDefault
        '
        resources.ApplyResources(Me.chkColSRDefault, "chkColSRDefault")
        Me.chkColSRDefault.Name = "chkColSRDefault"
        Me.HelpProvider1.SetShowHelp(Me.chkColSRDefault, CType(resources.GetObject("chkColSRDefault.ShowHelp"),Boolean))
        Me.chkColSRDefault.UseVisualStyleBackColor = true
        '
        'chkOverUnderSR
        '
        resources.ApplyResources(Me.chkOverUnderSR, "chkOverUnderSR")
        Me.chkOverUnderSR.Name = "chkOverUnderSR"
        Me.HelpProvider1.SetShowHelp(Me.chkOverUnderSR, CType(resources.GetObject("chkOverUnderSR.ShowHelp"),Boolean))
        Me.chkOverUnderSR.UseVisualStyleBackColor = true
        '
        'BtnDownColSR
        '
        resources.ApplyResources(Me.BtnDownColSR, "BtnDownColSR")
        Me.BtnDownColSR.Name = "BtnDownColSR"
        Me.HelpProvider1.SetShowHelp(Me.BtnDownColSR, CType(resources.GetObject("BtnDownColSR.ShowHelp"),Boolean))
        Me.BtnDownColSR.UseVisualStyleBackColor = true
        '
        'BtnUpColSR
        '
        resources.ApplyResources(Me.BtnUpColSR, "BtnUpColSR")
        Me.BtnUpColSR.Name = "BtnUpColSR"
        Me.HelpProvider1.SetShowHelp(Me.BtnUpColSR, CType(resources.GetObject("BtnUpColSR.ShowHelp"),Boolean))
        Me.BtnUpColSR.UseVisualStyleBackColor = true
        '
        'lv_ColonneSR
        '
        Me.lv_ColonneSR.CheckBoxes = true
        Me.lv_ColonneSR.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_ColSelCOLONNA})
        Me.lv_ColonneSR.FullRowSelect = true
        Me.lv_ColonneSR.GridLines = true
        resources.ApplyResources(Me.lv_ColonneSR, "lv_ColonneSR")
        Me.lv_ColonneSR.Name = "lv_ColonneSR"
        Me.lv_ColonneSR.OwnerDraw = true
        Me.HelpProvider1.SetShowHelp(Me.lv_ColonneSR, CType(resources.GetObject("lv_ColonneSR.ShowHelp"),Boolean))
        Me.lv_ColonneSR.UseCompatibleStateImageBehavior = false
        Me.lv_ColonneSR.View = System.Windows.Forms.View.Details
        '
        'CH_ColSelCOLONNA
        '
        resources.ApplyResources(Me.CH_ColSelCOLONNA, "CH_ColSelCOLONNA")
        '
        'BtnNeColSR
        '
        resources.ApplyResources(Me.BtnNeColSR, "BtnNeColSR")
        Me.BtnNeColSR.Name = "BtnNeColSR"
        Me.HelpProvider1.SetShowHelp(Me.BtnNeColSR, CType(resources.GetObject("BtnNeColSR.ShowHelp"),Boolean))
        Me.BtnNeColSR.UseVisualStyleBackColor = true
        '
        'BtnTuColSR
        '
        resources.ApplyResources(Me.BtnTuColSR, "BtnTuColSR")
        Me.BtnTuColSR.Name = "BtnTuColSR"
        Me.HelpProvider1.SetShowHelp(Me.BtnTuColSR, CType(resources.GetObject("BtnTuColSR.ShowHelp"),Boolean))
        Me.BtnTuColSR.UseVisualStyleBackColor = true
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.Label36)
        Me.GroupBox28.Controls.Add(Me.NUD_MonitorMkt)
        Me.GroupBox28.Controls.Add(Me.Label35)
        resources.ApplyResources(Me.GroupBox28, "GroupBox28")
        Me.GroupBox28.Name = "GroupBox28"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox28, CType(resources.GetObject("GroupBox28.ShowHelp"),Boolean))
        Me.GroupBox28.TabStop = false
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        Me.HelpProvider1.SetShowHelp(Me.Label36, CType(resources.GetObject("Label36.ShowHelp"),Boolean))
        '
        'NUD_MonitorMkt
        '
        resources.ApplyResources(Me.NUD_MonitorMkt, "NUD_MonitorMkt")
        Me.NUD_MonitorMkt.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NUD_MonitorMkt.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUD_MonitorMkt.Name = "NUD_MonitorMkt"
        Me.HelpProvider1.SetShowHelp(Me.NUD_MonitorMkt, CType(resources.GetObject("NUD_MonitorMkt.ShowHelp"),Boolean))
        Me.NUD_MonitorMkt.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        Me.HelpProvider1.SetShowHelp(Me.Label35, CType(resources.GetObject("Label35.ShowHelp"),Boolean))
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.chkMessaggiAutomazione)
        Me.GroupBox27.Controls.Add(Me.txtTelegram)
        Me.GroupBox27.Controls.Add(Me.lblIDTelegram)
        resources.ApplyResources(Me.GroupBox27, "GroupBox27")
        Me.GroupBox27.Name = "GroupBox27"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox27, CType(resources.GetObject("GroupBox27.ShowHelp"),Boolean))
        Me.GroupBox27.TabStop = false
        '
        'chkMessaggiAutomazione
        '
        resources.ApplyResources(Me.chkMessaggiAutomazione, "chkMessaggiAutomazione")
        Me.chkMessaggiAutomazione.Name = "chkMessaggiAutomazione"
        Me.HelpProvider1.SetShowHelp(Me.chkMessaggiAutomazione, CType(resources.GetObject("chkMessaggiAutomazione.ShowHelp"),Boolean))
        Me.chkMessaggiAutomazione.UseVisualStyleBackColor = true
        '
        'txtTelegram
        '
        resources.ApplyResources(Me.txtTelegram, "txtTelegram")
        Me.txtTelegram.Name = "txtTelegram"
        Me.HelpProvider1.SetShowHelp(Me.txtTelegram, CType(resources.GetObject("txtTelegram.ShowHelp"),Boolean))
        '
        'lblIDTelegram
        '
        resources.ApplyResources(Me.lblIDTelegram, "lblIDTelegram")
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

End Class
