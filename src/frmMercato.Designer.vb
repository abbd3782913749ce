Partial Class frmMercato
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMercato))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.chklegenda = New System.Windows.Forms.CheckBox()
        Me.BtnCopiaPredictor = New System.Windows.Forms.Button()
        Me.chkPredictorQuoteReali = New System.Windows.Forms.CheckBox()
        Me.gbCartRossi = New System.Windows.Forms.GroupBox()
        Me.lblFattCartRossi = New System.Windows.Forms.Label()
        Me.TrackBar3 = New System.Windows.Forms.TrackBar()
        Me.gbIntensita = New System.Windows.Forms.GroupBox()
        Me.lblNome2 = New System.Windows.Forms.Label()
        Me.lblNome1 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.lblLambda1 = New System.Windows.Forms.Label()
        Me.lblLambda2 = New System.Windows.Forms.Label()
        Me.BtnLambdaReset = New System.Windows.Forms.Button()
        Me.BtnPredictorCentra = New System.Windows.Forms.Button()
        Me.chkLineeMisura = New System.Windows.Forms.CheckBox()
        Me.gbSelezioni = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnTu = New System.Windows.Forms.Button()
        Me.chkLBSelezioni = New System.Windows.Forms.CheckedListBox()
        Me.FormsPlot1 = New ScottPlot.FormsPlot()
        Me.SplitTrading = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TP_Ladder = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel_Ladders = New NoScrollTableLayoutPanel()
        Me.TP_Griglia = New System.Windows.Forms.TabPage()
        Me.PanelGriglia = New System.Windows.Forms.Panel()
        Me.chkHideLosers = New System.Windows.Forms.CheckBox()
        Me.PanelStakeGriglia = New System.Windows.Forms.Panel()
        Me.BtnCloseStakes = New System.Windows.Forms.Button()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.griglia = New System.Windows.Forms.DataGridView()
        Me.BtnOpzioniGriglia = New System.Windows.Forms.Button()
        Me.rbAbbina = New System.Windows.Forms.RadioButton()
        Me.chkSP = New System.Windows.Forms.CheckBox()
        Me.CmbCrescDecresc = New System.Windows.Forms.ComboBox()
        Me.rbProponi = New System.Windows.Forms.RadioButton()
        Me.cmbOrdinaGrid = New System.Windows.Forms.ComboBox()
        Me.chkSovrascriviP = New System.Windows.Forms.CheckBox()
        Me.chkOrdinaGridAuto = New System.Windows.Forms.CheckBox()
        Me.DUDPunta = New System.Windows.Forms.DomainUpDown()
        Me.DUDBanca = New System.Windows.Forms.DomainUpDown()
        Me.chkSovrascriviB = New System.Windows.Forms.CheckBox()
        Me.TS_HiddenRunners = New System.Windows.Forms.ToolStrip()
        Me.TP_Scommesse = New System.Windows.Forms.TabPage()
        Me.LVCasi = New System.Windows.Forms.ListView()
        Me.CHSelVincente = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQMP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQMB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNonAbb = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHParzABB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAbb = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHProfittoL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHProfittoN = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chkNascondiRisImposs = New System.Windows.Forms.CheckBox()
        Me.TP_InAttesa = New System.Windows.Forms.TabPage()
        Me.lvPending = New System.Windows.Forms.ListView()
        Me.CHAttesaColore = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaTipologia = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaSelezione = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaData = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaIdRif = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaStake = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaPAtt = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaPEsec = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaSmart = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaInsegui = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaCancella = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAttesaEdit = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TP_LogEventi = New System.Windows.Forms.TabPage()
        Me.lvLog = New System.Windows.Forms.ListView()
        Me.CH_LOG_Contatore = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_LOG_DataOra = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_LOG_Tag = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_LOG_Descrizione = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_LOG_Conferma = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_LOG_BetID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TP_Predictor = New System.Windows.Forms.TabPage()
        Me.TP_EqPrices = New System.Windows.Forms.TabPage()
        Me.lvQuoteEq = New System.Windows.Forms.ListView()
        Me.CHMercato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQPEQ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQBEQ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TP_ValoriMemorizzati = New System.Windows.Forms.TabPage()
        Me.lvStoredValues = New System.Windows.Forms.ListView()
        Me.CHMercatoSel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNomeSV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTipoSV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHValoreSV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNotaSV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDataOraSV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHModDaSV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStrip_VM = New System.Windows.Forms.ToolStrip()
        Me.TSB_VM_DeleteAll = New System.Windows.Forms.ToolStripButton()
        Me.TSB_VM_DeleteSelected = New System.Windows.Forms.ToolStripButton()
        Me.TP_Stats = New System.Windows.Forms.TabPage()
        Me.splitContStatistiche = New System.Windows.Forms.SplitContainer()
        Me.PicStats = New System.Windows.Forms.PictureBox()
        Me.lblH2H = New System.Windows.Forms.Label()
        Me.lvH2H = New System.Windows.Forms.ListView()
        Me.CH_H2H_Data = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_H2H_competition = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_H2H_Home = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_H2H_Away = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_H2H_Ris = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_H2H_Luogo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imlPages = New System.Windows.Forms.ImageList(Me.components)
        Me.TP_Traderscopio = New System.Windows.Forms.TabPage()
        Me.CtlTraderscopio1 = New SyriRen.ctlTraderscopio()
        Me.lvOrdini = New System.Windows.Forms.ListView()
        Me.CHBetId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSelezione = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTipo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPersist = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDataInser = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQuotaRich = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStake = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStakeEs = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStakeRim = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQuotaMedEs = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDataEsec = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHseVince = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHsePerde = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHCancella = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHEdit = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHBetRef = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStripLVOrdini = New System.Windows.Forms.ToolStrip()
        Me.TSB_LVOrdiniDetach = New System.Windows.Forms.ToolStripButton()
        Me.TSL_Chiusura = New System.Windows.Forms.ToolStripLabel()
        Me.TSB_NonAbb = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Parz = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Tot = New System.Windows.Forms.ToolStripButton()
        Me.TSB_HideBetsPanel = New System.Windows.Forms.ToolStripButton()
        Me.lblTempoTrascorso = New System.Windows.Forms.Label()
        Me.lblRisultato = New System.Windows.Forms.Label()
        Me.ProbBar1 = New SyriRen.ProbBar()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSL_Scommesse = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSS_StatoMercato = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_LastUpdate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSS_RitardoScomm = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_BetDelayModels = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSL_PLMIN = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSL_PLMAX = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSS_TotaleAbbinate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TS_Liquidita = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSS_LastSusp = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSL_Vuota = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSB_Info = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_SalvaLog = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_OrdinaRunners = New System.Windows.Forms.ToolStripDropDownButton()
        Me.UltimaQuotaScambiataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdinaPerAbbinateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdinaPerQuotaBancaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdinaPerQuotaPuntaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdinaPerPosizioneBetfairToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AscendenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiscendenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusUPDATEBOOKFREQUENCY = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSB_AddMonitorMercati = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_Centra = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSDD_QuoteVirtuali = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_QuoteVirtuali_SI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QuoteVirtuali_NO = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSL_STRATPLAY = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_STRATSTOP = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimeBar1 = New SyriRen.TimeBar()
        Me.lblScore = New System.Windows.Forms.Label()
        Me.lblhome = New System.Windows.Forms.Label()
        Me.lblAway = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnWindowDetach = New System.Windows.Forms.Button()
        Me.BtnWindowMin = New System.Windows.Forms.Button()
        Me.BtnPreferiti = New System.Windows.Forms.Button()
        Me.BtnWindowMax = New System.Windows.Forms.Button()
        Me.BtnWindowClose = New System.Windows.Forms.Button()
        Me.lblScommesseA = New System.Windows.Forms.Label()
        Me.lblScommesseP = New System.Windows.Forms.Label()
        Me.lblScommesseE = New System.Windows.Forms.Label()
        Me.BtnTopMost = New System.Windows.Forms.Button()
        Me.lblInGioco = New System.Windows.Forms.Label()
        Me.lblNomeEventoOrario = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Opzioni = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Opzioni = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TipoQuotaCashoutTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisponibileTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Disponibile1TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.DavantiAlBookTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.PiùRedditiziaTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.PulsantiStakeGrigliaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_VaiEvento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MostraBarraInferiorePerTutteLeLadderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreaSegnaleTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSLINPLAY = New System.Windows.Forms.ToolStripLabel()
        Me.TSSEP_INGIOCO = New System.Windows.Forms.ToolStripSeparator()
        Me.TSDD_MercatiMonitorati = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_Excel = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Tipsters = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Nota = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Abbinate = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Cancella_Tutte = New System.Windows.Forms.ToolStripButton()
        Me.DDCancella = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CancellaTutteCTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaTuttiGliStopLossToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaTutteLeScommesseCondizionateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Strat1 = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Strat1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_Strat2 = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Strat2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_Strat3 = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Strat3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_Strat4 = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Strat4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSB_Strat5 = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Strat5 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ScommMulti = New System.Windows.Forms.ToolStripDropDownButton()
        Me.PuntaMultiplaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BancaMultiplaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_BTN_Cashout = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Dutching_Button = New System.Windows.Forms.ToolStripDropDownButton()
        Me.DutchingPuntaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DutchingBancaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DDB_Grafici = New System.Windows.Forms.ToolStripDropDownButton()
        Me.GraficiMercatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CandlestickSelezioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSB_Video = New System.Windows.Forms.ToolStripButton()
        Me.TSBFormazioni = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Animazione = New System.Windows.Forms.ToolStripButton()
        Me.TSL_CashoutTot = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Next = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_SI1 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SI2 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SI3 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SI4 = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SI5 = New System.Windows.Forms.ToolStripButton()
        Me.PanelScore = New System.Windows.Forms.Panel()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblPossesso = New System.Windows.Forms.Label()
        Me.picaway = New System.Windows.Forms.PictureBox()
        Me.pichome = New System.Windows.Forms.PictureBox()
        Me.PanelScoreTennis = New System.Windows.Forms.Panel()
        Me.lblTennisSet = New System.Windows.Forms.Label()
        Me.lblTennisSetA = New System.Windows.Forms.Label()
        Me.lblTennisSetH = New System.Windows.Forms.Label()
        Me.lblSet = New System.Windows.Forms.Label()
        Me.lblset1 = New System.Windows.Forms.Label()
        Me.lblset2 = New System.Windows.Forms.Label()
        Me.lblStatusTennis = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblset5 = New System.Windows.Forms.Label()
        Me.lblset4 = New System.Windows.Forms.Label()
        Me.lblset3 = New System.Windows.Forms.Label()
        Me.lblSet5A = New System.Windows.Forms.Label()
        Me.lblSet5H = New System.Windows.Forms.Label()
        Me.lblSet4A = New System.Windows.Forms.Label()
        Me.lblSet4H = New System.Windows.Forms.Label()
        Me.lblSet3A = New System.Windows.Forms.Label()
        Me.lblSet3H = New System.Windows.Forms.Label()
        Me.lblSet2A = New System.Windows.Forms.Label()
        Me.lblSet2H = New System.Windows.Forms.Label()
        Me.lblSet1A = New System.Windows.Forms.Label()
        Me.lblSet1H = New System.Windows.Forms.Label()
        Me.lblTennisPuntiA = New System.Windows.Forms.Label()
        Me.lblTennisPuntiH = New System.Windows.Forms.Label()
        Me.PbServingA = New System.Windows.Forms.PictureBox()
        Me.PbServingH = New System.Windows.Forms.PictureBox()
        Me.lblAwayTennis = New System.Windows.Forms.Label()
        Me.lblHomeTennis = New System.Windows.Forms.Label()
        Me.btnCompetizione = New System.Windows.Forms.Button()
        Me.AltriMercati_CMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PanelRaceTime = New System.Windows.Forms.Panel()
        Me.lblPercBanca = New System.Windows.Forms.Label()
        Me.lblPercPunta = New System.Windows.Forms.Label()
        Me.PanelTitolo = New System.Windows.Forms.Panel()
        Me.picSegnale = New System.Windows.Forms.PictureBox()
        Me.PicWindowIcon = New System.Windows.Forms.PictureBox()
        Me.ContextMenuMode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FinestraCompletaTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrigliaTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.LadderTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraderscopioTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.picFlag = New System.Windows.Forms.PictureBox()
        Me.lblWindowTitolo = New System.Windows.Forms.Label()
        Me.BtnTipoMercato = New System.Windows.Forms.Button()
        Me.ContextMenuVisibilita = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BarraPulsantiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarraTempoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarraRisultatoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarraProbabilitàTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarraDiStatoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AttivaTutteTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisattivaTutteTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelProb = New System.Windows.Forms.Panel()
        Me.MenuStrategie = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TT_Arbitro = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.gbCartRossi.SuspendLayout()
        CType(Me.TrackBar3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbIntensita.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSelezioni.SuspendLayout()
        CType(Me.SplitTrading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitTrading.Panel1.SuspendLayout()
        Me.SplitTrading.Panel2.SuspendLayout()
        Me.SplitTrading.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TP_Ladder.SuspendLayout()
        Me.TP_Griglia.SuspendLayout()
        Me.PanelGriglia.SuspendLayout()
        Me.PanelStakeGriglia.SuspendLayout()
        CType(Me.griglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Scommesse.SuspendLayout()
        Me.TP_InAttesa.SuspendLayout()
        Me.TP_LogEventi.SuspendLayout()
        Me.TP_Predictor.SuspendLayout()
        Me.TP_EqPrices.SuspendLayout()
        Me.TP_ValoriMemorizzati.SuspendLayout()
        Me.ToolStrip_VM.SuspendLayout()
        Me.TP_Stats.SuspendLayout()
        CType(Me.splitContStatistiche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContStatistiche.Panel1.SuspendLayout()
        Me.splitContStatistiche.Panel2.SuspendLayout()
        Me.splitContStatistiche.SuspendLayout()
        CType(Me.PicStats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Traderscopio.SuspendLayout()
        Me.ToolStripLVOrdini.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.PanelScore.SuspendLayout()
        CType(Me.picaway, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pichome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelScoreTennis.SuspendLayout()
        CType(Me.PbServingA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbServingH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTitolo.SuspendLayout()
        CType(Me.picSegnale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicWindowIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuMode.SuspendLayout()
        CType(Me.picFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuVisibilita.SuspendLayout()
        Me.PanelProb.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chklegenda)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnCopiaPredictor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkPredictorQuoteReali)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbCartRossi)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbIntensita)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnPredictorCentra)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkLineeMisura)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbSelezioni)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.FormsPlot1)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        '
        'chklegenda
        '
        resources.ApplyResources(Me.chklegenda, "chklegenda")
        Me.chklegenda.Name = "chklegenda"
        Me.HelpProvider1.SetShowHelp(Me.chklegenda, CType(resources.GetObject("chklegenda.ShowHelp"), Boolean))
        Me.chklegenda.UseVisualStyleBackColor = True
        '
        'BtnCopiaPredictor
        '
        resources.ApplyResources(Me.BtnCopiaPredictor, "BtnCopiaPredictor")
        Me.BtnCopiaPredictor.Name = "BtnCopiaPredictor"
        Me.HelpProvider1.SetShowHelp(Me.BtnCopiaPredictor, CType(resources.GetObject("BtnCopiaPredictor.ShowHelp"), Boolean))
        Me.BtnCopiaPredictor.UseVisualStyleBackColor = True
        '
        'chkPredictorQuoteReali
        '
        resources.ApplyResources(Me.chkPredictorQuoteReali, "chkPredictorQuoteReali")
        Me.chkPredictorQuoteReali.Checked = True
        Me.chkPredictorQuoteReali.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPredictorQuoteReali.Name = "chkPredictorQuoteReali"
        Me.HelpProvider1.SetShowHelp(Me.chkPredictorQuoteReali, CType(resources.GetObject("chkPredictorQuoteReali.ShowHelp"), Boolean))
        Me.chkPredictorQuoteReali.UseVisualStyleBackColor = True
        '
        'gbCartRossi
        '
        resources.ApplyResources(Me.gbCartRossi, "gbCartRossi")
        Me.gbCartRossi.Controls.Add(Me.lblFattCartRossi)
        Me.gbCartRossi.Controls.Add(Me.TrackBar3)
        Me.gbCartRossi.Name = "gbCartRossi"
        Me.HelpProvider1.SetShowHelp(Me.gbCartRossi, CType(resources.GetObject("gbCartRossi.ShowHelp"), Boolean))
        Me.gbCartRossi.TabStop = False
        '
        'lblFattCartRossi
        '
        resources.ApplyResources(Me.lblFattCartRossi, "lblFattCartRossi")
        Me.lblFattCartRossi.Name = "lblFattCartRossi"
        Me.HelpProvider1.SetShowHelp(Me.lblFattCartRossi, CType(resources.GetObject("lblFattCartRossi.ShowHelp"), Boolean))
        '
        'TrackBar3
        '
        resources.ApplyResources(Me.TrackBar3, "TrackBar3")
        Me.TrackBar3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.TrackBar3.Maximum = 100
        Me.TrackBar3.Name = "TrackBar3"
        Me.HelpProvider1.SetShowHelp(Me.TrackBar3, CType(resources.GetObject("TrackBar3.ShowHelp"), Boolean))
        Me.TrackBar3.TickFrequency = 10
        Me.TrackBar3.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBar3.Value = 80
        '
        'gbIntensita
        '
        resources.ApplyResources(Me.gbIntensita, "gbIntensita")
        Me.gbIntensita.Controls.Add(Me.lblNome2)
        Me.gbIntensita.Controls.Add(Me.lblNome1)
        Me.gbIntensita.Controls.Add(Me.TrackBar1)
        Me.gbIntensita.Controls.Add(Me.TrackBar2)
        Me.gbIntensita.Controls.Add(Me.lblLambda1)
        Me.gbIntensita.Controls.Add(Me.lblLambda2)
        Me.gbIntensita.Controls.Add(Me.BtnLambdaReset)
        Me.gbIntensita.Name = "gbIntensita"
        Me.HelpProvider1.SetShowHelp(Me.gbIntensita, CType(resources.GetObject("gbIntensita.ShowHelp"), Boolean))
        Me.gbIntensita.TabStop = False
        '
        'lblNome2
        '
        resources.ApplyResources(Me.lblNome2, "lblNome2")
        Me.lblNome2.Name = "lblNome2"
        Me.HelpProvider1.SetShowHelp(Me.lblNome2, CType(resources.GetObject("lblNome2.ShowHelp"), Boolean))
        '
        'lblNome1
        '
        resources.ApplyResources(Me.lblNome1, "lblNome1")
        Me.lblNome1.Name = "lblNome1"
        Me.HelpProvider1.SetShowHelp(Me.lblNome1, CType(resources.GetObject("lblNome1.ShowHelp"), Boolean))
        '
        'TrackBar1
        '
        Me.TrackBar1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.TrackBar1, "TrackBar1")
        Me.TrackBar1.Maximum = 500
        Me.TrackBar1.Name = "TrackBar1"
        Me.HelpProvider1.SetShowHelp(Me.TrackBar1, CType(resources.GetObject("TrackBar1.ShowHelp"), Boolean))
        Me.TrackBar1.TickFrequency = 20
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'TrackBar2
        '
        Me.TrackBar2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.TrackBar2, "TrackBar2")
        Me.TrackBar2.Maximum = 500
        Me.TrackBar2.Name = "TrackBar2"
        Me.HelpProvider1.SetShowHelp(Me.TrackBar2, CType(resources.GetObject("TrackBar2.ShowHelp"), Boolean))
        Me.TrackBar2.TickFrequency = 20
        Me.TrackBar2.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblLambda1
        '
        resources.ApplyResources(Me.lblLambda1, "lblLambda1")
        Me.lblLambda1.Name = "lblLambda1"
        Me.HelpProvider1.SetShowHelp(Me.lblLambda1, CType(resources.GetObject("lblLambda1.ShowHelp"), Boolean))
        '
        'lblLambda2
        '
        resources.ApplyResources(Me.lblLambda2, "lblLambda2")
        Me.lblLambda2.Name = "lblLambda2"
        Me.HelpProvider1.SetShowHelp(Me.lblLambda2, CType(resources.GetObject("lblLambda2.ShowHelp"), Boolean))
        '
        'BtnLambdaReset
        '
        resources.ApplyResources(Me.BtnLambdaReset, "BtnLambdaReset")
        Me.BtnLambdaReset.Name = "BtnLambdaReset"
        Me.HelpProvider1.SetShowHelp(Me.BtnLambdaReset, CType(resources.GetObject("BtnLambdaReset.ShowHelp"), Boolean))
        Me.BtnLambdaReset.UseVisualStyleBackColor = True
        '
        'BtnPredictorCentra
        '
        resources.ApplyResources(Me.BtnPredictorCentra, "BtnPredictorCentra")
        Me.BtnPredictorCentra.Name = "BtnPredictorCentra"
        Me.HelpProvider1.SetShowHelp(Me.BtnPredictorCentra, CType(resources.GetObject("BtnPredictorCentra.ShowHelp"), Boolean))
        Me.BtnPredictorCentra.UseVisualStyleBackColor = True
        '
        'chkLineeMisura
        '
        resources.ApplyResources(Me.chkLineeMisura, "chkLineeMisura")
        Me.chkLineeMisura.Name = "chkLineeMisura"
        Me.HelpProvider1.SetShowHelp(Me.chkLineeMisura, CType(resources.GetObject("chkLineeMisura.ShowHelp"), Boolean))
        Me.chkLineeMisura.UseVisualStyleBackColor = True
        '
        'gbSelezioni
        '
        resources.ApplyResources(Me.gbSelezioni, "gbSelezioni")
        Me.gbSelezioni.Controls.Add(Me.Button1)
        Me.gbSelezioni.Controls.Add(Me.BtnTu)
        Me.gbSelezioni.Controls.Add(Me.chkLBSelezioni)
        Me.gbSelezioni.Name = "gbSelezioni"
        Me.HelpProvider1.SetShowHelp(Me.gbSelezioni, CType(resources.GetObject("gbSelezioni.ShowHelp"), Boolean))
        Me.gbSelezioni.TabStop = False
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, CType(resources.GetObject("Button1.ShowHelp"), Boolean))
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtnTu
        '
        resources.ApplyResources(Me.BtnTu, "BtnTu")
        Me.BtnTu.Name = "BtnTu"
        Me.HelpProvider1.SetShowHelp(Me.BtnTu, CType(resources.GetObject("BtnTu.ShowHelp"), Boolean))
        Me.BtnTu.UseVisualStyleBackColor = True
        '
        'chkLBSelezioni
        '
        resources.ApplyResources(Me.chkLBSelezioni, "chkLBSelezioni")
        Me.chkLBSelezioni.FormattingEnabled = True
        Me.chkLBSelezioni.Name = "chkLBSelezioni"
        Me.HelpProvider1.SetShowHelp(Me.chkLBSelezioni, CType(resources.GetObject("chkLBSelezioni.ShowHelp"), Boolean))
        '
        'FormsPlot1
        '
        resources.ApplyResources(Me.FormsPlot1, "FormsPlot1")
        Me.FormsPlot1.Name = "FormsPlot1"
        Me.HelpProvider1.SetShowHelp(Me.FormsPlot1, CType(resources.GetObject("FormsPlot1.ShowHelp"), Boolean))
        '
        'SplitTrading
        '
        resources.ApplyResources(Me.SplitTrading, "SplitTrading")
        Me.SplitTrading.Name = "SplitTrading"
        '
        'SplitTrading.Panel1
        '
        Me.SplitTrading.Panel1.Controls.Add(Me.TabControl1)
        Me.HelpProvider1.SetShowHelp(Me.SplitTrading.Panel1, CType(resources.GetObject("SplitTrading.Panel1.ShowHelp"), Boolean))
        '
        'SplitTrading.Panel2
        '
        Me.SplitTrading.Panel2.Controls.Add(Me.lvOrdini)
        Me.SplitTrading.Panel2.Controls.Add(Me.ToolStripLVOrdini)
        Me.HelpProvider1.SetShowHelp(Me.SplitTrading.Panel2, CType(resources.GetObject("SplitTrading.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitTrading, CType(resources.GetObject("SplitTrading.ShowHelp"), Boolean))
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TP_Ladder)
        Me.TabControl1.Controls.Add(Me.TP_Griglia)
        Me.TabControl1.Controls.Add(Me.TP_Scommesse)
        Me.TabControl1.Controls.Add(Me.TP_InAttesa)
        Me.TabControl1.Controls.Add(Me.TP_LogEventi)
        Me.TabControl1.Controls.Add(Me.TP_Predictor)
        Me.TabControl1.Controls.Add(Me.TP_EqPrices)
        Me.TabControl1.Controls.Add(Me.TP_ValoriMemorizzati)
        Me.TabControl1.Controls.Add(Me.TP_Stats)
        Me.TabControl1.Controls.Add(Me.TP_Traderscopio)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        '
        'TP_Ladder
        '
        Me.TP_Ladder.Controls.Add(Me.TableLayoutPanel_Ladders)
        resources.ApplyResources(Me.TP_Ladder, "TP_Ladder")
        Me.TP_Ladder.Name = "TP_Ladder"
        Me.HelpProvider1.SetShowHelp(Me.TP_Ladder, CType(resources.GetObject("TP_Ladder.ShowHelp"), Boolean))
        Me.TP_Ladder.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel_Ladders
        '
        resources.ApplyResources(Me.TableLayoutPanel_Ladders, "TableLayoutPanel_Ladders")
        Me.TableLayoutPanel_Ladders.Name = "TableLayoutPanel_Ladders"
        Me.HelpProvider1.SetShowHelp(Me.TableLayoutPanel_Ladders, CType(resources.GetObject("TableLayoutPanel_Ladders.ShowHelp"), Boolean))
        '
        'TP_Griglia
        '
        Me.TP_Griglia.Controls.Add(Me.PanelGriglia)
        resources.ApplyResources(Me.TP_Griglia, "TP_Griglia")
        Me.TP_Griglia.Name = "TP_Griglia"
        Me.HelpProvider1.SetShowHelp(Me.TP_Griglia, CType(resources.GetObject("TP_Griglia.ShowHelp"), Boolean))
        Me.TP_Griglia.UseVisualStyleBackColor = True
        '
        'PanelGriglia
        '
        Me.PanelGriglia.Controls.Add(Me.chkHideLosers)
        Me.PanelGriglia.Controls.Add(Me.PanelStakeGriglia)
        Me.PanelGriglia.Controls.Add(Me.griglia)
        Me.PanelGriglia.Controls.Add(Me.BtnOpzioniGriglia)
        Me.PanelGriglia.Controls.Add(Me.rbAbbina)
        Me.PanelGriglia.Controls.Add(Me.chkSP)
        Me.PanelGriglia.Controls.Add(Me.CmbCrescDecresc)
        Me.PanelGriglia.Controls.Add(Me.rbProponi)
        Me.PanelGriglia.Controls.Add(Me.cmbOrdinaGrid)
        Me.PanelGriglia.Controls.Add(Me.chkSovrascriviP)
        Me.PanelGriglia.Controls.Add(Me.chkOrdinaGridAuto)
        Me.PanelGriglia.Controls.Add(Me.DUDPunta)
        Me.PanelGriglia.Controls.Add(Me.DUDBanca)
        Me.PanelGriglia.Controls.Add(Me.chkSovrascriviB)
        Me.PanelGriglia.Controls.Add(Me.TS_HiddenRunners)
        resources.ApplyResources(Me.PanelGriglia, "PanelGriglia")
        Me.PanelGriglia.Name = "PanelGriglia"
        Me.HelpProvider1.SetShowHelp(Me.PanelGriglia, CType(resources.GetObject("PanelGriglia.ShowHelp"), Boolean))
        '
        'chkHideLosers
        '
        resources.ApplyResources(Me.chkHideLosers, "chkHideLosers")
        Me.chkHideLosers.Name = "chkHideLosers"
        Me.HelpProvider1.SetShowHelp(Me.chkHideLosers, CType(resources.GetObject("chkHideLosers.ShowHelp"), Boolean))
        Me.chkHideLosers.UseVisualStyleBackColor = True
        '
        'PanelStakeGriglia
        '
        Me.PanelStakeGriglia.Controls.Add(Me.BtnCloseStakes)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton10)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton9)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton8)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton7)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton6)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton5)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton4)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton3)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton2)
        Me.PanelStakeGriglia.Controls.Add(Me.RadioButton1)
        resources.ApplyResources(Me.PanelStakeGriglia, "PanelStakeGriglia")
        Me.PanelStakeGriglia.Name = "PanelStakeGriglia"
        Me.HelpProvider1.SetShowHelp(Me.PanelStakeGriglia, CType(resources.GetObject("PanelStakeGriglia.ShowHelp"), Boolean))
        '
        'BtnCloseStakes
        '
        resources.ApplyResources(Me.BtnCloseStakes, "BtnCloseStakes")
        Me.BtnCloseStakes.Name = "BtnCloseStakes"
        Me.HelpProvider1.SetShowHelp(Me.BtnCloseStakes, CType(resources.GetObject("BtnCloseStakes.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnCloseStakes, resources.GetString("BtnCloseStakes.ToolTip"))
        Me.BtnCloseStakes.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        resources.ApplyResources(Me.RadioButton10, "RadioButton10")
        Me.RadioButton10.Name = "RadioButton10"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton10, CType(resources.GetObject("RadioButton10.ShowHelp"), Boolean))
        Me.RadioButton10.Tag = "10"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        resources.ApplyResources(Me.RadioButton9, "RadioButton9")
        Me.RadioButton9.Name = "RadioButton9"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton9, CType(resources.GetObject("RadioButton9.ShowHelp"), Boolean))
        Me.RadioButton9.Tag = "9"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        resources.ApplyResources(Me.RadioButton8, "RadioButton8")
        Me.RadioButton8.Name = "RadioButton8"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton8, CType(resources.GetObject("RadioButton8.ShowHelp"), Boolean))
        Me.RadioButton8.Tag = "8"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        resources.ApplyResources(Me.RadioButton7, "RadioButton7")
        Me.RadioButton7.Name = "RadioButton7"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton7, CType(resources.GetObject("RadioButton7.ShowHelp"), Boolean))
        Me.RadioButton7.Tag = "7"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        resources.ApplyResources(Me.RadioButton6, "RadioButton6")
        Me.RadioButton6.Name = "RadioButton6"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton6, CType(resources.GetObject("RadioButton6.ShowHelp"), Boolean))
        Me.RadioButton6.Tag = "6"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        resources.ApplyResources(Me.RadioButton5, "RadioButton5")
        Me.RadioButton5.Name = "RadioButton5"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton5, CType(resources.GetObject("RadioButton5.ShowHelp"), Boolean))
        Me.RadioButton5.Tag = "5"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        resources.ApplyResources(Me.RadioButton4, "RadioButton4")
        Me.RadioButton4.Name = "RadioButton4"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton4, CType(resources.GetObject("RadioButton4.ShowHelp"), Boolean))
        Me.RadioButton4.Tag = "4"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        resources.ApplyResources(Me.RadioButton3, "RadioButton3")
        Me.RadioButton3.Name = "RadioButton3"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton3, CType(resources.GetObject("RadioButton3.ShowHelp"), Boolean))
        Me.RadioButton3.Tag = "3"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Name = "RadioButton2"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton2, CType(resources.GetObject("RadioButton2.ShowHelp"), Boolean))
        Me.RadioButton2.Tag = "2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton1, CType(resources.GetObject("RadioButton1.ShowHelp"), Boolean))
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Tag = "1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'griglia
        '
        Me.griglia.AllowDrop = True
        Me.griglia.AllowUserToAddRows = False
        Me.griglia.AllowUserToDeleteRows = False
        Me.griglia.AllowUserToResizeColumns = False
        Me.griglia.AllowUserToResizeRows = False
        resources.ApplyResources(Me.griglia, "griglia")
        Me.griglia.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = CType(ORDINICOLONNAEDIT, System.Windows.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.griglia.DefaultCellStyle = DataGridViewCellStyle1
        Me.griglia.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.griglia.MultiSelect = False
        Me.griglia.Name = "griglia"
        Me.griglia.ReadOnly = True
        Me.griglia.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.HelpProvider1.SetShowHelp(Me.griglia, CType(resources.GetObject("griglia.ShowHelp"), Boolean))
        '
        'BtnOpzioniGriglia
        '
        resources.ApplyResources(Me.BtnOpzioniGriglia, "BtnOpzioniGriglia")
        Me.BtnOpzioniGriglia.Name = "BtnOpzioniGriglia"
        Me.HelpProvider1.SetShowHelp(Me.BtnOpzioniGriglia, CType(resources.GetObject("BtnOpzioniGriglia.ShowHelp"), Boolean))
        Me.BtnOpzioniGriglia.UseVisualStyleBackColor = True
        '
        'rbAbbina
        '
        resources.ApplyResources(Me.rbAbbina, "rbAbbina")
        Me.rbAbbina.Name = "rbAbbina"
        Me.HelpProvider1.SetShowHelp(Me.rbAbbina, CType(resources.GetObject("rbAbbina.ShowHelp"), Boolean))
        Me.rbAbbina.UseVisualStyleBackColor = True
        '
        'chkSP
        '
        resources.ApplyResources(Me.chkSP, "chkSP")
        Me.chkSP.Name = "chkSP"
        Me.HelpProvider1.SetShowHelp(Me.chkSP, CType(resources.GetObject("chkSP.ShowHelp"), Boolean))
        Me.chkSP.UseVisualStyleBackColor = True
        '
        'CmbCrescDecresc
        '
        Me.CmbCrescDecresc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCrescDecresc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCrescDecresc.FormattingEnabled = True
        resources.ApplyResources(Me.CmbCrescDecresc, "CmbCrescDecresc")
        Me.CmbCrescDecresc.Name = "CmbCrescDecresc"
        Me.HelpProvider1.SetShowHelp(Me.CmbCrescDecresc, CType(resources.GetObject("CmbCrescDecresc.ShowHelp"), Boolean))
        '
        'rbProponi
        '
        resources.ApplyResources(Me.rbProponi, "rbProponi")
        Me.rbProponi.Checked = True
        Me.rbProponi.Name = "rbProponi"
        Me.HelpProvider1.SetShowHelp(Me.rbProponi, CType(resources.GetObject("rbProponi.ShowHelp"), Boolean))
        Me.rbProponi.TabStop = True
        Me.rbProponi.UseVisualStyleBackColor = True
        '
        'cmbOrdinaGrid
        '
        Me.cmbOrdinaGrid.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOrdinaGrid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdinaGrid.FormattingEnabled = True
        resources.ApplyResources(Me.cmbOrdinaGrid, "cmbOrdinaGrid")
        Me.cmbOrdinaGrid.Name = "cmbOrdinaGrid"
        Me.HelpProvider1.SetShowHelp(Me.cmbOrdinaGrid, CType(resources.GetObject("cmbOrdinaGrid.ShowHelp"), Boolean))
        '
        'chkSovrascriviP
        '
        resources.ApplyResources(Me.chkSovrascriviP, "chkSovrascriviP")
        Me.chkSovrascriviP.Name = "chkSovrascriviP"
        Me.HelpProvider1.SetShowHelp(Me.chkSovrascriviP, CType(resources.GetObject("chkSovrascriviP.ShowHelp"), Boolean))
        Me.chkSovrascriviP.UseVisualStyleBackColor = True
        '
        'chkOrdinaGridAuto
        '
        resources.ApplyResources(Me.chkOrdinaGridAuto, "chkOrdinaGridAuto")
        Me.chkOrdinaGridAuto.Name = "chkOrdinaGridAuto"
        Me.HelpProvider1.SetShowHelp(Me.chkOrdinaGridAuto, CType(resources.GetObject("chkOrdinaGridAuto.ShowHelp"), Boolean))
        Me.chkOrdinaGridAuto.UseVisualStyleBackColor = True
        '
        'DUDPunta
        '
        resources.ApplyResources(Me.DUDPunta, "DUDPunta")
        Me.DUDPunta.Name = "DUDPunta"
        Me.HelpProvider1.SetShowHelp(Me.DUDPunta, CType(resources.GetObject("DUDPunta.ShowHelp"), Boolean))
        '
        'DUDBanca
        '
        resources.ApplyResources(Me.DUDBanca, "DUDBanca")
        Me.DUDBanca.Name = "DUDBanca"
        Me.HelpProvider1.SetShowHelp(Me.DUDBanca, CType(resources.GetObject("DUDBanca.ShowHelp"), Boolean))
        '
        'chkSovrascriviB
        '
        resources.ApplyResources(Me.chkSovrascriviB, "chkSovrascriviB")
        Me.chkSovrascriviB.Name = "chkSovrascriviB"
        Me.HelpProvider1.SetShowHelp(Me.chkSovrascriviB, CType(resources.GetObject("chkSovrascriviB.ShowHelp"), Boolean))
        Me.chkSovrascriviB.UseVisualStyleBackColor = True
        '
        'TS_HiddenRunners
        '
        Me.TS_HiddenRunners.AllowItemReorder = True
        resources.ApplyResources(Me.TS_HiddenRunners, "TS_HiddenRunners")
        Me.TS_HiddenRunners.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS_HiddenRunners.Name = "TS_HiddenRunners"
        Me.HelpProvider1.SetShowHelp(Me.TS_HiddenRunners, CType(resources.GetObject("TS_HiddenRunners.ShowHelp"), Boolean))
        Me.TS_HiddenRunners.ShowItemToolTips = False
        '
        'TP_Scommesse
        '
        Me.TP_Scommesse.Controls.Add(Me.LVCasi)
        Me.TP_Scommesse.Controls.Add(Me.chkNascondiRisImposs)
        resources.ApplyResources(Me.TP_Scommesse, "TP_Scommesse")
        Me.TP_Scommesse.Name = "TP_Scommesse"
        Me.HelpProvider1.SetShowHelp(Me.TP_Scommesse, CType(resources.GetObject("TP_Scommesse.ShowHelp"), Boolean))
        Me.TP_Scommesse.UseVisualStyleBackColor = True
        '
        'LVCasi
        '
        resources.ApplyResources(Me.LVCasi, "LVCasi")
        Me.LVCasi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHSelVincente, Me.CHQMP, Me.CHSP, Me.CHQMB, Me.CHSB, Me.CHNonAbb, Me.CHParzABB, Me.CHAbb, Me.CHProfittoL, Me.CHProfittoN})
        Me.LVCasi.GridLines = True
        Me.LVCasi.Name = "LVCasi"
        Me.LVCasi.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.LVCasi, CType(resources.GetObject("LVCasi.ShowHelp"), Boolean))
        Me.LVCasi.UseCompatibleStateImageBehavior = False
        Me.LVCasi.View = System.Windows.Forms.View.Details
        '
        'CHSelVincente
        '
        resources.ApplyResources(Me.CHSelVincente, "CHSelVincente")
        '
        'CHQMP
        '
        resources.ApplyResources(Me.CHQMP, "CHQMP")
        '
        'CHSP
        '
        resources.ApplyResources(Me.CHSP, "CHSP")
        '
        'CHQMB
        '
        resources.ApplyResources(Me.CHQMB, "CHQMB")
        '
        'CHSB
        '
        resources.ApplyResources(Me.CHSB, "CHSB")
        '
        'CHNonAbb
        '
        resources.ApplyResources(Me.CHNonAbb, "CHNonAbb")
        '
        'CHParzABB
        '
        resources.ApplyResources(Me.CHParzABB, "CHParzABB")
        '
        'CHAbb
        '
        resources.ApplyResources(Me.CHAbb, "CHAbb")
        '
        'CHProfittoL
        '
        resources.ApplyResources(Me.CHProfittoL, "CHProfittoL")
        '
        'CHProfittoN
        '
        resources.ApplyResources(Me.CHProfittoN, "CHProfittoN")
        '
        'chkNascondiRisImposs
        '
        resources.ApplyResources(Me.chkNascondiRisImposs, "chkNascondiRisImposs")
        Me.chkNascondiRisImposs.Name = "chkNascondiRisImposs"
        Me.HelpProvider1.SetShowHelp(Me.chkNascondiRisImposs, CType(resources.GetObject("chkNascondiRisImposs.ShowHelp"), Boolean))
        Me.chkNascondiRisImposs.UseVisualStyleBackColor = True
        '
        'TP_InAttesa
        '
        Me.TP_InAttesa.Controls.Add(Me.lvPending)
        resources.ApplyResources(Me.TP_InAttesa, "TP_InAttesa")
        Me.TP_InAttesa.Name = "TP_InAttesa"
        Me.HelpProvider1.SetShowHelp(Me.TP_InAttesa, CType(resources.GetObject("TP_InAttesa.ShowHelp"), Boolean))
        Me.TP_InAttesa.UseVisualStyleBackColor = True
        '
        'lvPending
        '
        Me.lvPending.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHAttesaColore, Me.CHAttesaTipologia, Me.CHAttesaSelezione, Me.CHAttesaData, Me.CHAttesaIdRif, Me.CHAttesaStake, Me.CHAttesaPAtt, Me.CHAttesaPEsec, Me.CHAttesaSmart, Me.CHAttesaInsegui, Me.CHAttesaCancella, Me.CHAttesaEdit})
        resources.ApplyResources(Me.lvPending, "lvPending")
        Me.lvPending.FullRowSelect = True
        Me.lvPending.GridLines = True
        Me.lvPending.HideSelection = True
        Me.lvPending.MultiSelect = False
        Me.lvPending.Name = "lvPending"
        Me.lvPending.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvPending, CType(resources.GetObject("lvPending.ShowHelp"), Boolean))
        Me.lvPending.UseCompatibleStateImageBehavior = False
        Me.lvPending.View = System.Windows.Forms.View.Details
        '
        'CHAttesaColore
        '
        resources.ApplyResources(Me.CHAttesaColore, "CHAttesaColore")
        '
        'CHAttesaTipologia
        '
        resources.ApplyResources(Me.CHAttesaTipologia, "CHAttesaTipologia")
        '
        'CHAttesaSelezione
        '
        resources.ApplyResources(Me.CHAttesaSelezione, "CHAttesaSelezione")
        '
        'CHAttesaData
        '
        resources.ApplyResources(Me.CHAttesaData, "CHAttesaData")
        '
        'CHAttesaIdRif
        '
        resources.ApplyResources(Me.CHAttesaIdRif, "CHAttesaIdRif")
        '
        'CHAttesaStake
        '
        resources.ApplyResources(Me.CHAttesaStake, "CHAttesaStake")
        '
        'CHAttesaPAtt
        '
        resources.ApplyResources(Me.CHAttesaPAtt, "CHAttesaPAtt")
        '
        'CHAttesaPEsec
        '
        resources.ApplyResources(Me.CHAttesaPEsec, "CHAttesaPEsec")
        '
        'CHAttesaSmart
        '
        resources.ApplyResources(Me.CHAttesaSmart, "CHAttesaSmart")
        '
        'CHAttesaInsegui
        '
        resources.ApplyResources(Me.CHAttesaInsegui, "CHAttesaInsegui")
        '
        'CHAttesaCancella
        '
        resources.ApplyResources(Me.CHAttesaCancella, "CHAttesaCancella")
        '
        'CHAttesaEdit
        '
        resources.ApplyResources(Me.CHAttesaEdit, "CHAttesaEdit")
        '
        'TP_LogEventi
        '
        Me.TP_LogEventi.Controls.Add(Me.lvLog)
        resources.ApplyResources(Me.TP_LogEventi, "TP_LogEventi")
        Me.TP_LogEventi.Name = "TP_LogEventi"
        Me.HelpProvider1.SetShowHelp(Me.TP_LogEventi, CType(resources.GetObject("TP_LogEventi.ShowHelp"), Boolean))
        Me.TP_LogEventi.UseVisualStyleBackColor = True
        '
        'lvLog
        '
        Me.lvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_LOG_Contatore, Me.CH_LOG_DataOra, Me.CH_LOG_Tag, Me.CH_LOG_Descrizione, Me.CH_LOG_Conferma, Me.CH_LOG_BetID})
        resources.ApplyResources(Me.lvLog, "lvLog")
        Me.lvLog.FullRowSelect = True
        Me.lvLog.GridLines = True
        Me.lvLog.MultiSelect = False
        Me.lvLog.Name = "lvLog"
        Me.lvLog.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvLog, CType(resources.GetObject("lvLog.ShowHelp"), Boolean))
        Me.lvLog.UseCompatibleStateImageBehavior = False
        Me.lvLog.View = System.Windows.Forms.View.Details
        '
        'CH_LOG_Contatore
        '
        resources.ApplyResources(Me.CH_LOG_Contatore, "CH_LOG_Contatore")
        '
        'CH_LOG_DataOra
        '
        resources.ApplyResources(Me.CH_LOG_DataOra, "CH_LOG_DataOra")
        '
        'CH_LOG_Tag
        '
        resources.ApplyResources(Me.CH_LOG_Tag, "CH_LOG_Tag")
        '
        'CH_LOG_Descrizione
        '
        resources.ApplyResources(Me.CH_LOG_Descrizione, "CH_LOG_Descrizione")
        '
        'CH_LOG_Conferma
        '
        resources.ApplyResources(Me.CH_LOG_Conferma, "CH_LOG_Conferma")
        '
        'CH_LOG_BetID
        '
        resources.ApplyResources(Me.CH_LOG_BetID, "CH_LOG_BetID")
        '
        'TP_Predictor
        '
        Me.TP_Predictor.Controls.Add(Me.SplitContainer1)
        resources.ApplyResources(Me.TP_Predictor, "TP_Predictor")
        Me.TP_Predictor.Name = "TP_Predictor"
        Me.HelpProvider1.SetShowHelp(Me.TP_Predictor, CType(resources.GetObject("TP_Predictor.ShowHelp"), Boolean))
        Me.TP_Predictor.UseVisualStyleBackColor = True
        '
        'TP_EqPrices
        '
        Me.TP_EqPrices.Controls.Add(Me.lvQuoteEq)
        resources.ApplyResources(Me.TP_EqPrices, "TP_EqPrices")
        Me.TP_EqPrices.Name = "TP_EqPrices"
        Me.HelpProvider1.SetShowHelp(Me.TP_EqPrices, CType(resources.GetObject("TP_EqPrices.ShowHelp"), Boolean))
        Me.TP_EqPrices.UseVisualStyleBackColor = True
        '
        'lvQuoteEq
        '
        Me.lvQuoteEq.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHMercato, Me.CHSel, Me.CHQP, Me.CHQPEQ, Me.CHQBEQ, Me.CHQB})
        resources.ApplyResources(Me.lvQuoteEq, "lvQuoteEq")
        Me.lvQuoteEq.GridLines = True
        Me.lvQuoteEq.MultiSelect = False
        Me.lvQuoteEq.Name = "lvQuoteEq"
        Me.lvQuoteEq.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvQuoteEq, CType(resources.GetObject("lvQuoteEq.ShowHelp"), Boolean))
        Me.lvQuoteEq.UseCompatibleStateImageBehavior = False
        Me.lvQuoteEq.View = System.Windows.Forms.View.Details
        '
        'CHMercato
        '
        resources.ApplyResources(Me.CHMercato, "CHMercato")
        '
        'CHSel
        '
        resources.ApplyResources(Me.CHSel, "CHSel")
        '
        'CHQP
        '
        resources.ApplyResources(Me.CHQP, "CHQP")
        '
        'CHQPEQ
        '
        resources.ApplyResources(Me.CHQPEQ, "CHQPEQ")
        '
        'CHQBEQ
        '
        resources.ApplyResources(Me.CHQBEQ, "CHQBEQ")
        '
        'CHQB
        '
        resources.ApplyResources(Me.CHQB, "CHQB")
        '
        'TP_ValoriMemorizzati
        '
        Me.TP_ValoriMemorizzati.Controls.Add(Me.lvStoredValues)
        Me.TP_ValoriMemorizzati.Controls.Add(Me.ToolStrip_VM)
        resources.ApplyResources(Me.TP_ValoriMemorizzati, "TP_ValoriMemorizzati")
        Me.TP_ValoriMemorizzati.Name = "TP_ValoriMemorizzati"
        Me.HelpProvider1.SetShowHelp(Me.TP_ValoriMemorizzati, CType(resources.GetObject("TP_ValoriMemorizzati.ShowHelp"), Boolean))
        '
        'lvStoredValues
        '
        Me.lvStoredValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHMercatoSel, Me.CHNomeSV, Me.CHTipoSV, Me.CHValoreSV, Me.CHNotaSV, Me.CHDataOraSV, Me.CHModDaSV})
        resources.ApplyResources(Me.lvStoredValues, "lvStoredValues")
        Me.lvStoredValues.FullRowSelect = True
        Me.lvStoredValues.GridLines = True
        Me.lvStoredValues.Name = "lvStoredValues"
        Me.lvStoredValues.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvStoredValues, CType(resources.GetObject("lvStoredValues.ShowHelp"), Boolean))
        Me.lvStoredValues.UseCompatibleStateImageBehavior = False
        Me.lvStoredValues.View = System.Windows.Forms.View.Details
        '
        'CHMercatoSel
        '
        resources.ApplyResources(Me.CHMercatoSel, "CHMercatoSel")
        '
        'CHNomeSV
        '
        resources.ApplyResources(Me.CHNomeSV, "CHNomeSV")
        '
        'CHTipoSV
        '
        resources.ApplyResources(Me.CHTipoSV, "CHTipoSV")
        '
        'CHValoreSV
        '
        resources.ApplyResources(Me.CHValoreSV, "CHValoreSV")
        '
        'CHNotaSV
        '
        resources.ApplyResources(Me.CHNotaSV, "CHNotaSV")
        '
        'CHDataOraSV
        '
        resources.ApplyResources(Me.CHDataOraSV, "CHDataOraSV")
        '
        'CHModDaSV
        '
        resources.ApplyResources(Me.CHModDaSV, "CHModDaSV")
        '
        'ToolStrip_VM
        '
        Me.ToolStrip_VM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_VM_DeleteAll, Me.TSB_VM_DeleteSelected})
        resources.ApplyResources(Me.ToolStrip_VM, "ToolStrip_VM")
        Me.ToolStrip_VM.Name = "ToolStrip_VM"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip_VM, CType(resources.GetObject("ToolStrip_VM.ShowHelp"), Boolean))
        '
        'TSB_VM_DeleteAll
        '
        resources.ApplyResources(Me.TSB_VM_DeleteAll, "TSB_VM_DeleteAll")
        Me.TSB_VM_DeleteAll.Name = "TSB_VM_DeleteAll"
        '
        'TSB_VM_DeleteSelected
        '
        resources.ApplyResources(Me.TSB_VM_DeleteSelected, "TSB_VM_DeleteSelected")
        Me.TSB_VM_DeleteSelected.Name = "TSB_VM_DeleteSelected"
        '
        'TP_Stats
        '
        Me.TP_Stats.Controls.Add(Me.splitContStatistiche)
        resources.ApplyResources(Me.TP_Stats, "TP_Stats")
        Me.TP_Stats.Name = "TP_Stats"
        Me.HelpProvider1.SetShowHelp(Me.TP_Stats, CType(resources.GetObject("TP_Stats.ShowHelp"), Boolean))
        Me.TP_Stats.UseVisualStyleBackColor = True
        '
        'splitContStatistiche
        '
        resources.ApplyResources(Me.splitContStatistiche, "splitContStatistiche")
        Me.splitContStatistiche.Name = "splitContStatistiche"
        '
        'splitContStatistiche.Panel1
        '
        Me.splitContStatistiche.Panel1.Controls.Add(Me.PicStats)
        Me.HelpProvider1.SetShowHelp(Me.splitContStatistiche.Panel1, CType(resources.GetObject("splitContStatistiche.Panel1.ShowHelp"), Boolean))
        '
        'splitContStatistiche.Panel2
        '
        Me.splitContStatistiche.Panel2.Controls.Add(Me.lblH2H)
        Me.splitContStatistiche.Panel2.Controls.Add(Me.lvH2H)
        Me.HelpProvider1.SetShowHelp(Me.splitContStatistiche.Panel2, CType(resources.GetObject("splitContStatistiche.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.splitContStatistiche, CType(resources.GetObject("splitContStatistiche.ShowHelp"), Boolean))
        '
        'PicStats
        '
        resources.ApplyResources(Me.PicStats, "PicStats")
        Me.PicStats.Name = "PicStats"
        Me.HelpProvider1.SetShowHelp(Me.PicStats, CType(resources.GetObject("PicStats.ShowHelp"), Boolean))
        Me.PicStats.TabStop = False
        '
        'lblH2H
        '
        resources.ApplyResources(Me.lblH2H, "lblH2H")
        Me.lblH2H.Name = "lblH2H"
        Me.HelpProvider1.SetShowHelp(Me.lblH2H, CType(resources.GetObject("lblH2H.ShowHelp"), Boolean))
        '
        'lvH2H
        '
        resources.ApplyResources(Me.lvH2H, "lvH2H")
        Me.lvH2H.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_H2H_Data, Me.CH_H2H_competition, Me.CH_H2H_Home, Me.CH_H2H_Away, Me.CH_H2H_Ris, Me.CH_H2H_Luogo})
        Me.lvH2H.FullRowSelect = True
        Me.lvH2H.GridLines = True
        Me.lvH2H.HideSelection = True
        Me.lvH2H.MultiSelect = False
        Me.lvH2H.Name = "lvH2H"
        Me.lvH2H.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvH2H, CType(resources.GetObject("lvH2H.ShowHelp"), Boolean))
        Me.lvH2H.SmallImageList = Me.imlPages
        Me.lvH2H.UseCompatibleStateImageBehavior = False
        Me.lvH2H.View = System.Windows.Forms.View.Details
        '
        'CH_H2H_Data
        '
        resources.ApplyResources(Me.CH_H2H_Data, "CH_H2H_Data")
        '
        'CH_H2H_competition
        '
        resources.ApplyResources(Me.CH_H2H_competition, "CH_H2H_competition")
        '
        'CH_H2H_Home
        '
        resources.ApplyResources(Me.CH_H2H_Home, "CH_H2H_Home")
        '
        'CH_H2H_Away
        '
        resources.ApplyResources(Me.CH_H2H_Away, "CH_H2H_Away")
        '
        'CH_H2H_Ris
        '
        resources.ApplyResources(Me.CH_H2H_Ris, "CH_H2H_Ris")
        '
        'CH_H2H_Luogo
        '
        resources.ApplyResources(Me.CH_H2H_Luogo, "CH_H2H_Luogo")
        '
        'imlPages
        '
        Me.imlPages.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlPages.ImageStream = CType(resources.GetObject("imlPages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlPages.TransparentColor = System.Drawing.Color.Transparent
        Me.imlPages.Images.SetKeyName(0, "LOG")
        Me.imlPages.Images.SetKeyName(1, "GRID")
        Me.imlPages.Images.SetKeyName(2, "LADDER")
        Me.imlPages.Images.SetKeyName(3, "SCOMMESSE")
        Me.imlPages.Images.SetKeyName(4, "INATTESA")
        Me.imlPages.Images.SetKeyName(5, "PREDICTOR")
        Me.imlPages.Images.SetKeyName(6, "EQUIVALENTI")
        Me.imlPages.Images.SetKeyName(7, "STORED")
        Me.imlPages.Images.SetKeyName(8, "BT")
        Me.imlPages.Images.SetKeyName(9, "STATS")
        Me.imlPages.Images.SetKeyName(10, "TRADERSCOPIO")
        '
        'TP_Traderscopio
        '
        Me.TP_Traderscopio.Controls.Add(Me.CtlTraderscopio1)
        resources.ApplyResources(Me.TP_Traderscopio, "TP_Traderscopio")
        Me.TP_Traderscopio.Name = "TP_Traderscopio"
        Me.HelpProvider1.SetShowHelp(Me.TP_Traderscopio, CType(resources.GetObject("TP_Traderscopio.ShowHelp"), Boolean))
        Me.TP_Traderscopio.UseVisualStyleBackColor = True
        '
        'CtlTraderscopio1
        '
        resources.ApplyResources(Me.CtlTraderscopio1, "CtlTraderscopio1")
        Me.CtlTraderscopio1.Name = "CtlTraderscopio1"
        '
        'lvOrdini
        '
        Me.lvOrdini.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHBetId, Me.CHSelezione, Me.CHTipo, Me.CHLato, Me.CHPersist, Me.CHDataInser, Me.CHQuotaRich, Me.CHStake, Me.CHStakeEs, Me.CHStakeRim, Me.CHQuotaMedEs, Me.CHStato, Me.CHDataEsec, Me.CHseVince, Me.CHsePerde, Me.CHCancella, Me.CHEdit, Me.CHBetRef})
        resources.ApplyResources(Me.lvOrdini, "lvOrdini")
        Me.lvOrdini.FullRowSelect = True
        Me.lvOrdini.GridLines = True
        Me.lvOrdini.HideSelection = True
        Me.lvOrdini.MultiSelect = False
        Me.lvOrdini.Name = "lvOrdini"
        Me.lvOrdini.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvOrdini, CType(resources.GetObject("lvOrdini.ShowHelp"), Boolean))
        Me.lvOrdini.SmallImageList = Me.imlPages
        Me.lvOrdini.UseCompatibleStateImageBehavior = False
        Me.lvOrdini.View = System.Windows.Forms.View.Details
        '
        'CHBetId
        '
        resources.ApplyResources(Me.CHBetId, "CHBetId")
        '
        'CHSelezione
        '
        resources.ApplyResources(Me.CHSelezione, "CHSelezione")
        '
        'CHTipo
        '
        resources.ApplyResources(Me.CHTipo, "CHTipo")
        '
        'CHLato
        '
        resources.ApplyResources(Me.CHLato, "CHLato")
        '
        'CHPersist
        '
        resources.ApplyResources(Me.CHPersist, "CHPersist")
        '
        'CHDataInser
        '
        resources.ApplyResources(Me.CHDataInser, "CHDataInser")
        '
        'CHQuotaRich
        '
        resources.ApplyResources(Me.CHQuotaRich, "CHQuotaRich")
        '
        'CHStake
        '
        resources.ApplyResources(Me.CHStake, "CHStake")
        '
        'CHStakeEs
        '
        resources.ApplyResources(Me.CHStakeEs, "CHStakeEs")
        '
        'CHStakeRim
        '
        resources.ApplyResources(Me.CHStakeRim, "CHStakeRim")
        '
        'CHQuotaMedEs
        '
        resources.ApplyResources(Me.CHQuotaMedEs, "CHQuotaMedEs")
        '
        'CHStato
        '
        resources.ApplyResources(Me.CHStato, "CHStato")
        '
        'CHDataEsec
        '
        resources.ApplyResources(Me.CHDataEsec, "CHDataEsec")
        '
        'CHseVince
        '
        resources.ApplyResources(Me.CHseVince, "CHseVince")
        '
        'CHsePerde
        '
        resources.ApplyResources(Me.CHsePerde, "CHsePerde")
        '
        'CHCancella
        '
        resources.ApplyResources(Me.CHCancella, "CHCancella")
        '
        'CHEdit
        '
        resources.ApplyResources(Me.CHEdit, "CHEdit")
        '
        'CHBetRef
        '
        resources.ApplyResources(Me.CHBetRef, "CHBetRef")
        '
        'ToolStripLVOrdini
        '
        Me.ToolStripLVOrdini.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripLVOrdini.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_LVOrdiniDetach, Me.TSL_Chiusura, Me.TSB_NonAbb, Me.TSB_Parz, Me.TSB_Tot, Me.TSB_HideBetsPanel})
        resources.ApplyResources(Me.ToolStripLVOrdini, "ToolStripLVOrdini")
        Me.ToolStripLVOrdini.Name = "ToolStripLVOrdini"
        Me.HelpProvider1.SetShowHelp(Me.ToolStripLVOrdini, CType(resources.GetObject("ToolStripLVOrdini.ShowHelp"), Boolean))
        '
        'TSB_LVOrdiniDetach
        '
        Me.TSB_LVOrdiniDetach.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_LVOrdiniDetach, "TSB_LVOrdiniDetach")
        Me.TSB_LVOrdiniDetach.Name = "TSB_LVOrdiniDetach"
        '
        'TSL_Chiusura
        '
        resources.ApplyResources(Me.TSL_Chiusura, "TSL_Chiusura")
        Me.TSL_Chiusura.Name = "TSL_Chiusura"
        '
        'TSB_NonAbb
        '
        Me.TSB_NonAbb.Checked = True
        Me.TSB_NonAbb.CheckOnClick = True
        Me.TSB_NonAbb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSB_NonAbb.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_NonAbb, "TSB_NonAbb")
        Me.TSB_NonAbb.Name = "TSB_NonAbb"
        '
        'TSB_Parz
        '
        Me.TSB_Parz.Checked = True
        Me.TSB_Parz.CheckOnClick = True
        Me.TSB_Parz.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSB_Parz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_Parz, "TSB_Parz")
        Me.TSB_Parz.Name = "TSB_Parz"
        '
        'TSB_Tot
        '
        Me.TSB_Tot.Checked = True
        Me.TSB_Tot.CheckOnClick = True
        Me.TSB_Tot.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSB_Tot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_Tot, "TSB_Tot")
        Me.TSB_Tot.Name = "TSB_Tot"
        '
        'TSB_HideBetsPanel
        '
        Me.TSB_HideBetsPanel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_HideBetsPanel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_HideBetsPanel, "TSB_HideBetsPanel")
        Me.TSB_HideBetsPanel.Name = "TSB_HideBetsPanel"
        '
        'lblTempoTrascorso
        '
        Me.lblTempoTrascorso.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.lblTempoTrascorso, "lblTempoTrascorso")
        Me.lblTempoTrascorso.ForeColor = System.Drawing.Color.Navy
        Me.lblTempoTrascorso.Name = "lblTempoTrascorso"
        Me.HelpProvider1.SetShowHelp(Me.lblTempoTrascorso, CType(resources.GetObject("lblTempoTrascorso.ShowHelp"), Boolean))
        '
        'lblRisultato
        '
        resources.ApplyResources(Me.lblRisultato, "lblRisultato")
        Me.lblRisultato.BackColor = System.Drawing.Color.White
        Me.lblRisultato.Name = "lblRisultato"
        Me.HelpProvider1.SetShowHelp(Me.lblRisultato, CType(resources.GetObject("lblRisultato.ShowHelp"), Boolean))
        '
        'ProbBar1
        '
        resources.ApplyResources(Me.ProbBar1, "ProbBar1")
        Me.ProbBar1.BackColor = System.Drawing.Color.White
        Me.ProbBar1.btmkt = Nothing
        Me.ProbBar1.Name = "ProbBar1"
        Me.HelpProvider1.SetShowHelp(Me.ProbBar1, CType(resources.GetObject("ProbBar1.ShowHelp"), Boolean))
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSL_Scommesse, Me.TSS_StatoMercato, Me.TSL_LastUpdate, Me.TSS_RitardoScomm, Me.TSL_BetDelayModels, Me.TSSL_PLMIN, Me.TSSL_PLMAX, Me.TSS_TotaleAbbinate, Me.TS_Liquidita, Me.TSS_LastSusp, Me.TSSL_Vuota, Me.TSB_Info, Me.TSB_SalvaLog, Me.TSB_OrdinaRunners, Me.StatusUPDATEBOOKFREQUENCY, Me.TSB_AddMonitorMercati, Me.TSB_Centra, Me.TSDD_QuoteVirtuali, Me.TSL_STRATPLAY, Me.TSL_STRATSTOP})
        Me.StatusStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.HelpProvider1.SetShowHelp(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.ShowHelp"), Boolean))
        Me.StatusStrip1.ShowItemToolTips = True
        '
        'TSSL_Scommesse
        '
        resources.ApplyResources(Me.TSSL_Scommesse, "TSSL_Scommesse")
        Me.TSSL_Scommesse.BackColor = System.Drawing.SystemColors.Control
        Me.TSSL_Scommesse.Name = "TSSL_Scommesse"
        '
        'TSS_StatoMercato
        '
        Me.TSS_StatoMercato.Margin = New System.Windows.Forms.Padding(2, 3, 2, 2)
        Me.TSS_StatoMercato.Name = "TSS_StatoMercato"
        resources.ApplyResources(Me.TSS_StatoMercato, "TSS_StatoMercato")
        '
        'TSL_LastUpdate
        '
        Me.TSL_LastUpdate.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.TSL_LastUpdate.Name = "TSL_LastUpdate"
        resources.ApplyResources(Me.TSL_LastUpdate, "TSL_LastUpdate")
        '
        'TSS_RitardoScomm
        '
        Me.TSS_RitardoScomm.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.TSS_RitardoScomm.Margin = New System.Windows.Forms.Padding(2, 3, 2, 2)
        Me.TSS_RitardoScomm.Name = "TSS_RitardoScomm"
        Me.TSS_RitardoScomm.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        resources.ApplyResources(Me.TSS_RitardoScomm, "TSS_RitardoScomm")
        '
        'TSL_BetDelayModels
        '
        Me.TSL_BetDelayModels.Name = "TSL_BetDelayModels"
        resources.ApplyResources(Me.TSL_BetDelayModels, "TSL_BetDelayModels")
        '
        'TSSL_PLMIN
        '
        Me.TSSL_PLMIN.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        resources.ApplyResources(Me.TSSL_PLMIN, "TSSL_PLMIN")
        Me.TSSL_PLMIN.Name = "TSSL_PLMIN"
        '
        'TSSL_PLMAX
        '
        resources.ApplyResources(Me.TSSL_PLMAX, "TSSL_PLMAX")
        Me.TSSL_PLMAX.Name = "TSSL_PLMAX"
        '
        'TSS_TotaleAbbinate
        '
        Me.TSS_TotaleAbbinate.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.TSS_TotaleAbbinate.Name = "TSS_TotaleAbbinate"
        resources.ApplyResources(Me.TSS_TotaleAbbinate, "TSS_TotaleAbbinate")
        '
        'TS_Liquidita
        '
        Me.TS_Liquidita.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.TS_Liquidita.Name = "TS_Liquidita"
        resources.ApplyResources(Me.TS_Liquidita, "TS_Liquidita")
        '
        'TSS_LastSusp
        '
        Me.TSS_LastSusp.Name = "TSS_LastSusp"
        resources.ApplyResources(Me.TSS_LastSusp, "TSS_LastSusp")
        '
        'TSSL_Vuota
        '
        Me.TSSL_Vuota.Name = "TSSL_Vuota"
        resources.ApplyResources(Me.TSSL_Vuota, "TSSL_Vuota")
        Me.TSSL_Vuota.Spring = True
        '
        'TSB_Info
        '
        Me.TSB_Info.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Info.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Info, "TSB_Info")
        Me.TSB_Info.Name = "TSB_Info"
        Me.TSB_Info.ShowDropDownArrow = False
        '
        'TSB_SalvaLog
        '
        Me.TSB_SalvaLog.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_SalvaLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SalvaLog, "TSB_SalvaLog")
        Me.TSB_SalvaLog.Margin = New System.Windows.Forms.Padding(5, 2, 5, 0)
        Me.TSB_SalvaLog.Name = "TSB_SalvaLog"
        Me.TSB_SalvaLog.ShowDropDownArrow = False
        '
        'TSB_OrdinaRunners
        '
        Me.TSB_OrdinaRunners.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_OrdinaRunners.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_OrdinaRunners.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UltimaQuotaScambiataToolStripMenuItem, Me.OrdinaPerAbbinateToolStripMenuItem, Me.OrdinaPerQuotaBancaToolStripMenuItem, Me.OrdinaPerQuotaPuntaToolStripMenuItem, Me.OrdinaPerPosizioneBetfairToolStripMenuItem, Me.ToolStripSeparator4, Me.AscendenteToolStripMenuItem, Me.DiscendenteToolStripMenuItem})
        resources.ApplyResources(Me.TSB_OrdinaRunners, "TSB_OrdinaRunners")
        Me.TSB_OrdinaRunners.Margin = New System.Windows.Forms.Padding(5, 2, 5, 0)
        Me.TSB_OrdinaRunners.Name = "TSB_OrdinaRunners"
        '
        'UltimaQuotaScambiataToolStripMenuItem
        '
        Me.UltimaQuotaScambiataToolStripMenuItem.Name = "UltimaQuotaScambiataToolStripMenuItem"
        resources.ApplyResources(Me.UltimaQuotaScambiataToolStripMenuItem, "UltimaQuotaScambiataToolStripMenuItem")
        '
        'OrdinaPerAbbinateToolStripMenuItem
        '
        Me.OrdinaPerAbbinateToolStripMenuItem.Name = "OrdinaPerAbbinateToolStripMenuItem"
        resources.ApplyResources(Me.OrdinaPerAbbinateToolStripMenuItem, "OrdinaPerAbbinateToolStripMenuItem")
        '
        'OrdinaPerQuotaBancaToolStripMenuItem
        '
        Me.OrdinaPerQuotaBancaToolStripMenuItem.Name = "OrdinaPerQuotaBancaToolStripMenuItem"
        resources.ApplyResources(Me.OrdinaPerQuotaBancaToolStripMenuItem, "OrdinaPerQuotaBancaToolStripMenuItem")
        '
        'OrdinaPerQuotaPuntaToolStripMenuItem
        '
        Me.OrdinaPerQuotaPuntaToolStripMenuItem.Name = "OrdinaPerQuotaPuntaToolStripMenuItem"
        resources.ApplyResources(Me.OrdinaPerQuotaPuntaToolStripMenuItem, "OrdinaPerQuotaPuntaToolStripMenuItem")
        '
        'OrdinaPerPosizioneBetfairToolStripMenuItem
        '
        Me.OrdinaPerPosizioneBetfairToolStripMenuItem.Name = "OrdinaPerPosizioneBetfairToolStripMenuItem"
        resources.ApplyResources(Me.OrdinaPerPosizioneBetfairToolStripMenuItem, "OrdinaPerPosizioneBetfairToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'AscendenteToolStripMenuItem
        '
        Me.AscendenteToolStripMenuItem.Checked = True
        Me.AscendenteToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AscendenteToolStripMenuItem.Name = "AscendenteToolStripMenuItem"
        resources.ApplyResources(Me.AscendenteToolStripMenuItem, "AscendenteToolStripMenuItem")
        '
        'DiscendenteToolStripMenuItem
        '
        Me.DiscendenteToolStripMenuItem.Name = "DiscendenteToolStripMenuItem"
        resources.ApplyResources(Me.DiscendenteToolStripMenuItem, "DiscendenteToolStripMenuItem")
        '
        'StatusUPDATEBOOKFREQUENCY
        '
        Me.StatusUPDATEBOOKFREQUENCY.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusUPDATEBOOKFREQUENCY.Margin = New System.Windows.Forms.Padding(5, 3, 5, 2)
        Me.StatusUPDATEBOOKFREQUENCY.Name = "StatusUPDATEBOOKFREQUENCY"
        resources.ApplyResources(Me.StatusUPDATEBOOKFREQUENCY, "StatusUPDATEBOOKFREQUENCY")
        '
        'TSB_AddMonitorMercati
        '
        Me.TSB_AddMonitorMercati.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_AddMonitorMercati.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_AddMonitorMercati, "TSB_AddMonitorMercati")
        Me.TSB_AddMonitorMercati.Name = "TSB_AddMonitorMercati"
        Me.TSB_AddMonitorMercati.ShowDropDownArrow = False
        '
        'TSB_Centra
        '
        Me.TSB_Centra.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Centra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Centra, "TSB_Centra")
        Me.TSB_Centra.Margin = New System.Windows.Forms.Padding(5, 2, 5, 0)
        Me.TSB_Centra.Name = "TSB_Centra"
        Me.TSB_Centra.ShowDropDownArrow = False
        '
        'TSDD_QuoteVirtuali
        '
        Me.TSDD_QuoteVirtuali.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSDD_QuoteVirtuali.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSDD_QuoteVirtuali.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_QuoteVirtuali_SI, Me.TSMI_QuoteVirtuali_NO})
        resources.ApplyResources(Me.TSDD_QuoteVirtuali, "TSDD_QuoteVirtuali")
        Me.TSDD_QuoteVirtuali.Name = "TSDD_QuoteVirtuali"
        '
        'TSMI_QuoteVirtuali_SI
        '
        Me.TSMI_QuoteVirtuali_SI.Name = "TSMI_QuoteVirtuali_SI"
        resources.ApplyResources(Me.TSMI_QuoteVirtuali_SI, "TSMI_QuoteVirtuali_SI")
        '
        'TSMI_QuoteVirtuali_NO
        '
        Me.TSMI_QuoteVirtuali_NO.Name = "TSMI_QuoteVirtuali_NO"
        resources.ApplyResources(Me.TSMI_QuoteVirtuali_NO, "TSMI_QuoteVirtuali_NO")
        '
        'TSL_STRATPLAY
        '
        Me.TSL_STRATPLAY.Name = "TSL_STRATPLAY"
        resources.ApplyResources(Me.TSL_STRATPLAY, "TSL_STRATPLAY")
        '
        'TSL_STRATSTOP
        '
        Me.TSL_STRATSTOP.Name = "TSL_STRATSTOP"
        resources.ApplyResources(Me.TSL_STRATSTOP, "TSL_STRATSTOP")
        '
        'TimeBar1
        '
        resources.ApplyResources(Me.TimeBar1, "TimeBar1")
        Me.TimeBar1.BackColor = System.Drawing.Color.White
        Me.TimeBar1.minutobarra = 0
        Me.TimeBar1.minutovero = 0
        Me.TimeBar1.Name = "TimeBar1"
        Me.TimeBar1.risultato1t = ""
        Me.HelpProvider1.SetShowHelp(Me.TimeBar1, CType(resources.GetObject("TimeBar1.ShowHelp"), Boolean))
        Me.TimeBar1.tempopartita = 0
        '
        'lblScore
        '
        Me.lblScore.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblScore, "lblScore")
        Me.lblScore.ForeColor = System.Drawing.Color.Navy
        Me.lblScore.Name = "lblScore"
        Me.HelpProvider1.SetShowHelp(Me.lblScore, CType(resources.GetObject("lblScore.ShowHelp"), Boolean))
        '
        'lblhome
        '
        Me.lblhome.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblhome, "lblhome")
        Me.lblhome.ForeColor = System.Drawing.Color.Black
        Me.lblhome.Name = "lblhome"
        Me.HelpProvider1.SetShowHelp(Me.lblhome, CType(resources.GetObject("lblhome.ShowHelp"), Boolean))
        '
        'lblAway
        '
        Me.lblAway.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblAway, "lblAway")
        Me.lblAway.ForeColor = System.Drawing.Color.Black
        Me.lblAway.Name = "lblAway"
        Me.HelpProvider1.SetShowHelp(Me.lblAway, CType(resources.GetObject("lblAway.ShowHelp"), Boolean))
        '
        'BtnWindowDetach
        '
        resources.ApplyResources(Me.BtnWindowDetach, "BtnWindowDetach")
        Me.BtnWindowDetach.Name = "BtnWindowDetach"
        Me.HelpProvider1.SetShowHelp(Me.BtnWindowDetach, CType(resources.GetObject("BtnWindowDetach.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnWindowDetach, resources.GetString("BtnWindowDetach.ToolTip"))
        Me.BtnWindowDetach.UseVisualStyleBackColor = True
        '
        'BtnWindowMin
        '
        resources.ApplyResources(Me.BtnWindowMin, "BtnWindowMin")
        Me.BtnWindowMin.Name = "BtnWindowMin"
        Me.HelpProvider1.SetShowHelp(Me.BtnWindowMin, CType(resources.GetObject("BtnWindowMin.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnWindowMin, resources.GetString("BtnWindowMin.ToolTip"))
        Me.BtnWindowMin.UseVisualStyleBackColor = True
        '
        'BtnPreferiti
        '
        resources.ApplyResources(Me.BtnPreferiti, "BtnPreferiti")
        Me.BtnPreferiti.Name = "BtnPreferiti"
        Me.HelpProvider1.SetShowHelp(Me.BtnPreferiti, CType(resources.GetObject("BtnPreferiti.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnPreferiti, resources.GetString("BtnPreferiti.ToolTip"))
        Me.BtnPreferiti.UseVisualStyleBackColor = True
        '
        'BtnWindowMax
        '
        resources.ApplyResources(Me.BtnWindowMax, "BtnWindowMax")
        Me.BtnWindowMax.Name = "BtnWindowMax"
        Me.HelpProvider1.SetShowHelp(Me.BtnWindowMax, CType(resources.GetObject("BtnWindowMax.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnWindowMax, resources.GetString("BtnWindowMax.ToolTip"))
        Me.BtnWindowMax.UseVisualStyleBackColor = True
        '
        'BtnWindowClose
        '
        resources.ApplyResources(Me.BtnWindowClose, "BtnWindowClose")
        Me.BtnWindowClose.Name = "BtnWindowClose"
        Me.HelpProvider1.SetShowHelp(Me.BtnWindowClose, CType(resources.GetObject("BtnWindowClose.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnWindowClose, resources.GetString("BtnWindowClose.ToolTip"))
        Me.BtnWindowClose.UseVisualStyleBackColor = True
        '
        'lblScommesseA
        '
        resources.ApplyResources(Me.lblScommesseA, "lblScommesseA")
        Me.lblScommesseA.Name = "lblScommesseA"
        Me.HelpProvider1.SetShowHelp(Me.lblScommesseA, CType(resources.GetObject("lblScommesseA.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblScommesseA, resources.GetString("lblScommesseA.ToolTip"))
        '
        'lblScommesseP
        '
        resources.ApplyResources(Me.lblScommesseP, "lblScommesseP")
        Me.lblScommesseP.ForeColor = System.Drawing.Color.Orange
        Me.lblScommesseP.Name = "lblScommesseP"
        Me.HelpProvider1.SetShowHelp(Me.lblScommesseP, CType(resources.GetObject("lblScommesseP.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblScommesseP, resources.GetString("lblScommesseP.ToolTip"))
        '
        'lblScommesseE
        '
        resources.ApplyResources(Me.lblScommesseE, "lblScommesseE")
        Me.lblScommesseE.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblScommesseE.Name = "lblScommesseE"
        Me.HelpProvider1.SetShowHelp(Me.lblScommesseE, CType(resources.GetObject("lblScommesseE.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblScommesseE, resources.GetString("lblScommesseE.ToolTip"))
        '
        'BtnTopMost
        '
        resources.ApplyResources(Me.BtnTopMost, "BtnTopMost")
        Me.BtnTopMost.Name = "BtnTopMost"
        Me.HelpProvider1.SetShowHelp(Me.BtnTopMost, CType(resources.GetObject("BtnTopMost.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnTopMost, resources.GetString("BtnTopMost.ToolTip"))
        Me.BtnTopMost.UseVisualStyleBackColor = True
        '
        'lblInGioco
        '
        resources.ApplyResources(Me.lblInGioco, "lblInGioco")
        Me.lblInGioco.Name = "lblInGioco"
        Me.HelpProvider1.SetShowHelp(Me.lblInGioco, CType(resources.GetObject("lblInGioco.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblInGioco, resources.GetString("lblInGioco.ToolTip"))
        '
        'lblNomeEventoOrario
        '
        resources.ApplyResources(Me.lblNomeEventoOrario, "lblNomeEventoOrario")
        Me.lblNomeEventoOrario.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblNomeEventoOrario.Name = "lblNomeEventoOrario"
        Me.HelpProvider1.SetShowHelp(Me.lblNomeEventoOrario, CType(resources.GetObject("lblNomeEventoOrario.ShowHelp"), Boolean))
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Opzioni, Me.TSDD_Opzioni, Me.TSLINPLAY, Me.TSSEP_INGIOCO, Me.TSDD_MercatiMonitorati, Me.TSB_Excel, Me.TSB_Tipsters, Me.TSB_Nota, Me.TSB_Abbinate, Me.TSB_Cancella_Tutte, Me.DDCancella, Me.ToolStripSeparator3, Me.TSB_Strat1, Me.TSDD_Strat1, Me.TSB_Strat2, Me.TSDD_Strat2, Me.TSB_Strat3, Me.TSDD_Strat3, Me.TSB_Strat4, Me.TSDD_Strat4, Me.TSB_Strat5, Me.TSDD_Strat5, Me.ToolStripSeparator5, Me.TSB_ScommMulti, Me.TS_BTN_Cashout, Me.TSB_Dutching_Button, Me.ToolStripSeparator1, Me.DDB_Grafici, Me.TSB_Video, Me.TSBFormazioni, Me.TSB_Animazione, Me.TSL_CashoutTot, Me.ToolStripButton1, Me.TSB_Next, Me.ToolStripSeparator2, Me.TSB_SI1, Me.TSB_SI2, Me.TSB_SI3, Me.TSB_SI4, Me.TSB_SI5})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'TSB_Opzioni
        '
        Me.TSB_Opzioni.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Opzioni, "TSB_Opzioni")
        Me.TSB_Opzioni.Name = "TSB_Opzioni"
        '
        'TSDD_Opzioni
        '
        Me.TSDD_Opzioni.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.TSDD_Opzioni.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TipoQuotaCashoutTSMI, Me.PulsantiStakeGrigliaToolStripMenuItem, Me.TSMI_VaiEvento, Me.ToolStripMenuItem1, Me.MostraBarraInferiorePerTutteLeLadderToolStripMenuItem, Me.NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem, Me.ToolStripMenuItem4, Me.CreaSegnaleTSMI})
        resources.ApplyResources(Me.TSDD_Opzioni, "TSDD_Opzioni")
        Me.TSDD_Opzioni.Name = "TSDD_Opzioni"
        '
        'TipoQuotaCashoutTSMI
        '
        Me.TipoQuotaCashoutTSMI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisponibileTSMI, Me.Disponibile1TSMI, Me.DavantiAlBookTSMI, Me.PiùRedditiziaTSMI})
        Me.TipoQuotaCashoutTSMI.Name = "TipoQuotaCashoutTSMI"
        resources.ApplyResources(Me.TipoQuotaCashoutTSMI, "TipoQuotaCashoutTSMI")
        '
        'DisponibileTSMI
        '
        Me.DisponibileTSMI.Checked = True
        Me.DisponibileTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisponibileTSMI.Name = "DisponibileTSMI"
        resources.ApplyResources(Me.DisponibileTSMI, "DisponibileTSMI")
        '
        'Disponibile1TSMI
        '
        Me.Disponibile1TSMI.Name = "Disponibile1TSMI"
        resources.ApplyResources(Me.Disponibile1TSMI, "Disponibile1TSMI")
        '
        'DavantiAlBookTSMI
        '
        Me.DavantiAlBookTSMI.Name = "DavantiAlBookTSMI"
        resources.ApplyResources(Me.DavantiAlBookTSMI, "DavantiAlBookTSMI")
        '
        'PiùRedditiziaTSMI
        '
        Me.PiùRedditiziaTSMI.Name = "PiùRedditiziaTSMI"
        resources.ApplyResources(Me.PiùRedditiziaTSMI, "PiùRedditiziaTSMI")
        '
        'PulsantiStakeGrigliaToolStripMenuItem
        '
        Me.PulsantiStakeGrigliaToolStripMenuItem.Name = "PulsantiStakeGrigliaToolStripMenuItem"
        resources.ApplyResources(Me.PulsantiStakeGrigliaToolStripMenuItem, "PulsantiStakeGrigliaToolStripMenuItem")
        '
        'TSMI_VaiEvento
        '
        Me.TSMI_VaiEvento.Name = "TSMI_VaiEvento"
        resources.ApplyResources(Me.TSMI_VaiEvento, "TSMI_VaiEvento")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'MostraBarraInferiorePerTutteLeLadderToolStripMenuItem
        '
        Me.MostraBarraInferiorePerTutteLeLadderToolStripMenuItem.Name = "MostraBarraInferiorePerTutteLeLadderToolStripMenuItem"
        resources.ApplyResources(Me.MostraBarraInferiorePerTutteLeLadderToolStripMenuItem, "MostraBarraInferiorePerTutteLeLadderToolStripMenuItem")
        '
        'NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem
        '
        Me.NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem.Name = "NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem"
        resources.ApplyResources(Me.NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem, "NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'CreaSegnaleTSMI
        '
        Me.CreaSegnaleTSMI.Name = "CreaSegnaleTSMI"
        resources.ApplyResources(Me.CreaSegnaleTSMI, "CreaSegnaleTSMI")
        '
        'TSLINPLAY
        '
        resources.ApplyResources(Me.TSLINPLAY, "TSLINPLAY")
        Me.TSLINPLAY.Name = "TSLINPLAY"
        '
        'TSSEP_INGIOCO
        '
        Me.TSSEP_INGIOCO.Name = "TSSEP_INGIOCO"
        resources.ApplyResources(Me.TSSEP_INGIOCO, "TSSEP_INGIOCO")
        '
        'TSDD_MercatiMonitorati
        '
        Me.TSDD_MercatiMonitorati.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSDD_MercatiMonitorati, "TSDD_MercatiMonitorati")
        Me.TSDD_MercatiMonitorati.Name = "TSDD_MercatiMonitorati"
        '
        'TSB_Excel
        '
        Me.TSB_Excel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Excel, "TSB_Excel")
        Me.TSB_Excel.Name = "TSB_Excel"
        '
        'TSB_Tipsters
        '
        Me.TSB_Tipsters.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Tipsters, "TSB_Tipsters")
        Me.TSB_Tipsters.Name = "TSB_Tipsters"
        '
        'TSB_Nota
        '
        Me.TSB_Nota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Nota, "TSB_Nota")
        Me.TSB_Nota.Name = "TSB_Nota"
        '
        'TSB_Abbinate
        '
        Me.TSB_Abbinate.Checked = True
        Me.TSB_Abbinate.CheckOnClick = True
        Me.TSB_Abbinate.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.TSB_Abbinate, "TSB_Abbinate")
        Me.TSB_Abbinate.Name = "TSB_Abbinate"
        '
        'TSB_Cancella_Tutte
        '
        resources.ApplyResources(Me.TSB_Cancella_Tutte, "TSB_Cancella_Tutte")
        Me.TSB_Cancella_Tutte.Name = "TSB_Cancella_Tutte"
        '
        'DDCancella
        '
        Me.DDCancella.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.DDCancella.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CancellaTutteCTToolStripMenuItem, Me.CancellaTuttiGliStopLossToolStripMenuItem, Me.CancellaTutteLeScommesseCondizionateToolStripMenuItem})
        resources.ApplyResources(Me.DDCancella, "DDCancella")
        Me.DDCancella.Name = "DDCancella"
        '
        'CancellaTutteCTToolStripMenuItem
        '
        Me.CancellaTutteCTToolStripMenuItem.Name = "CancellaTutteCTToolStripMenuItem"
        resources.ApplyResources(Me.CancellaTutteCTToolStripMenuItem, "CancellaTutteCTToolStripMenuItem")
        '
        'CancellaTuttiGliStopLossToolStripMenuItem
        '
        Me.CancellaTuttiGliStopLossToolStripMenuItem.Name = "CancellaTuttiGliStopLossToolStripMenuItem"
        resources.ApplyResources(Me.CancellaTuttiGliStopLossToolStripMenuItem, "CancellaTuttiGliStopLossToolStripMenuItem")
        '
        'CancellaTutteLeScommesseCondizionateToolStripMenuItem
        '
        Me.CancellaTutteLeScommesseCondizionateToolStripMenuItem.Name = "CancellaTutteLeScommesseCondizionateToolStripMenuItem"
        resources.ApplyResources(Me.CancellaTutteLeScommesseCondizionateToolStripMenuItem, "CancellaTutteLeScommesseCondizionateToolStripMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'TSB_Strat1
        '
        Me.TSB_Strat1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Strat1, "TSB_Strat1")
        Me.TSB_Strat1.Name = "TSB_Strat1"
        Me.TSB_Strat1.Tag = "1"
        '
        'TSDD_Strat1
        '
        Me.TSDD_Strat1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        resources.ApplyResources(Me.TSDD_Strat1, "TSDD_Strat1")
        Me.TSDD_Strat1.Name = "TSDD_Strat1"
        Me.TSDD_Strat1.Tag = "1"
        '
        'TSB_Strat2
        '
        Me.TSB_Strat2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Strat2, "TSB_Strat2")
        Me.TSB_Strat2.Name = "TSB_Strat2"
        Me.TSB_Strat2.Tag = "2"
        '
        'TSDD_Strat2
        '
        Me.TSDD_Strat2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        resources.ApplyResources(Me.TSDD_Strat2, "TSDD_Strat2")
        Me.TSDD_Strat2.Name = "TSDD_Strat2"
        Me.TSDD_Strat2.Tag = "2"
        '
        'TSB_Strat3
        '
        Me.TSB_Strat3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Strat3, "TSB_Strat3")
        Me.TSB_Strat3.Name = "TSB_Strat3"
        Me.TSB_Strat3.Tag = "3"
        '
        'TSDD_Strat3
        '
        Me.TSDD_Strat3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        resources.ApplyResources(Me.TSDD_Strat3, "TSDD_Strat3")
        Me.TSDD_Strat3.Name = "TSDD_Strat3"
        Me.TSDD_Strat3.Tag = "3"
        '
        'TSB_Strat4
        '
        Me.TSB_Strat4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Strat4, "TSB_Strat4")
        Me.TSB_Strat4.Name = "TSB_Strat4"
        Me.TSB_Strat4.Tag = "4"
        '
        'TSDD_Strat4
        '
        Me.TSDD_Strat4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        resources.ApplyResources(Me.TSDD_Strat4, "TSDD_Strat4")
        Me.TSDD_Strat4.Name = "TSDD_Strat4"
        Me.TSDD_Strat4.Tag = "4"
        '
        'TSB_Strat5
        '
        Me.TSB_Strat5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Strat5, "TSB_Strat5")
        Me.TSB_Strat5.Name = "TSB_Strat5"
        Me.TSB_Strat5.Tag = "5"
        '
        'TSDD_Strat5
        '
        Me.TSDD_Strat5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        resources.ApplyResources(Me.TSDD_Strat5, "TSDD_Strat5")
        Me.TSDD_Strat5.Name = "TSDD_Strat5"
        Me.TSDD_Strat5.Tag = "5"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'TSB_ScommMulti
        '
        Me.TSB_ScommMulti.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PuntaMultiplaToolStripMenuItem, Me.BancaMultiplaToolStripMenuItem})
        resources.ApplyResources(Me.TSB_ScommMulti, "TSB_ScommMulti")
        Me.TSB_ScommMulti.Name = "TSB_ScommMulti"
        '
        'PuntaMultiplaToolStripMenuItem
        '
        Me.PuntaMultiplaToolStripMenuItem.Name = "PuntaMultiplaToolStripMenuItem"
        resources.ApplyResources(Me.PuntaMultiplaToolStripMenuItem, "PuntaMultiplaToolStripMenuItem")
        '
        'BancaMultiplaToolStripMenuItem
        '
        Me.BancaMultiplaToolStripMenuItem.Name = "BancaMultiplaToolStripMenuItem"
        resources.ApplyResources(Me.BancaMultiplaToolStripMenuItem, "BancaMultiplaToolStripMenuItem")
        '
        'TS_BTN_Cashout
        '
        Me.TS_BTN_Cashout.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        resources.ApplyResources(Me.TS_BTN_Cashout, "TS_BTN_Cashout")
        Me.TS_BTN_Cashout.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TS_BTN_Cashout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TS_BTN_Cashout.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.TS_BTN_Cashout.Name = "TS_BTN_Cashout"
        Me.TS_BTN_Cashout.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'TSB_Dutching_Button
        '
        Me.TSB_Dutching_Button.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DutchingPuntaToolStripMenuItem, Me.DutchingBancaToolStripMenuItem})
        resources.ApplyResources(Me.TSB_Dutching_Button, "TSB_Dutching_Button")
        Me.TSB_Dutching_Button.Name = "TSB_Dutching_Button"
        '
        'DutchingPuntaToolStripMenuItem
        '
        Me.DutchingPuntaToolStripMenuItem.Name = "DutchingPuntaToolStripMenuItem"
        resources.ApplyResources(Me.DutchingPuntaToolStripMenuItem, "DutchingPuntaToolStripMenuItem")
        '
        'DutchingBancaToolStripMenuItem
        '
        Me.DutchingBancaToolStripMenuItem.Name = "DutchingBancaToolStripMenuItem"
        resources.ApplyResources(Me.DutchingBancaToolStripMenuItem, "DutchingBancaToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'DDB_Grafici
        '
        Me.DDB_Grafici.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GraficiMercatoToolStripMenuItem, Me.CandlestickSelezioniToolStripMenuItem})
        resources.ApplyResources(Me.DDB_Grafici, "DDB_Grafici")
        Me.DDB_Grafici.Name = "DDB_Grafici"
        '
        'GraficiMercatoToolStripMenuItem
        '
        resources.ApplyResources(Me.GraficiMercatoToolStripMenuItem, "GraficiMercatoToolStripMenuItem")
        Me.GraficiMercatoToolStripMenuItem.Name = "GraficiMercatoToolStripMenuItem"
        '
        'CandlestickSelezioniToolStripMenuItem
        '
        Me.CandlestickSelezioniToolStripMenuItem.Name = "CandlestickSelezioniToolStripMenuItem"
        resources.ApplyResources(Me.CandlestickSelezioniToolStripMenuItem, "CandlestickSelezioniToolStripMenuItem")
        '
        'TSB_Video
        '
        resources.ApplyResources(Me.TSB_Video, "TSB_Video")
        Me.TSB_Video.Name = "TSB_Video"
        '
        'TSBFormazioni
        '
        resources.ApplyResources(Me.TSBFormazioni, "TSBFormazioni")
        Me.TSBFormazioni.Name = "TSBFormazioni"
        '
        'TSB_Animazione
        '
        resources.ApplyResources(Me.TSB_Animazione, "TSB_Animazione")
        Me.TSB_Animazione.Name = "TSB_Animazione"
        '
        'TSL_CashoutTot
        '
        Me.TSL_CashoutTot.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_CashoutTot.Name = "TSL_CashoutTot"
        resources.ApplyResources(Me.TSL_CashoutTot, "TSL_CashoutTot")
        '
        'ToolStripButton1
        '
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'TSB_Next
        '
        resources.ApplyResources(Me.TSB_Next, "TSB_Next")
        Me.TSB_Next.Name = "TSB_Next"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSB_SI1
        '
        Me.TSB_SI1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SI1, "TSB_SI1")
        Me.TSB_SI1.Name = "TSB_SI1"
        '
        'TSB_SI2
        '
        Me.TSB_SI2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SI2, "TSB_SI2")
        Me.TSB_SI2.Name = "TSB_SI2"
        '
        'TSB_SI3
        '
        Me.TSB_SI3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SI3, "TSB_SI3")
        Me.TSB_SI3.Name = "TSB_SI3"
        '
        'TSB_SI4
        '
        Me.TSB_SI4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SI4, "TSB_SI4")
        Me.TSB_SI4.Name = "TSB_SI4"
        '
        'TSB_SI5
        '
        Me.TSB_SI5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SI5, "TSB_SI5")
        Me.TSB_SI5.Name = "TSB_SI5"
        '
        'PanelScore
        '
        resources.ApplyResources(Me.PanelScore, "PanelScore")
        Me.PanelScore.BackColor = System.Drawing.SystemColors.Control
        Me.PanelScore.Controls.Add(Me.lblInfo)
        Me.PanelScore.Controls.Add(Me.lblPossesso)
        Me.PanelScore.Controls.Add(Me.picaway)
        Me.PanelScore.Controls.Add(Me.pichome)
        Me.PanelScore.Controls.Add(Me.lblTempoTrascorso)
        Me.PanelScore.Controls.Add(Me.lblhome)
        Me.PanelScore.Controls.Add(Me.lblScore)
        Me.PanelScore.Controls.Add(Me.lblAway)
        Me.PanelScore.Controls.Add(Me.lblRisultato)
        Me.PanelScore.Name = "PanelScore"
        Me.HelpProvider1.SetShowHelp(Me.PanelScore, CType(resources.GetObject("PanelScore.ShowHelp"), Boolean))
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        Me.HelpProvider1.SetShowHelp(Me.lblInfo, CType(resources.GetObject("lblInfo.ShowHelp"), Boolean))
        '
        'lblPossesso
        '
        Me.lblPossesso.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.lblPossesso, "lblPossesso")
        Me.lblPossesso.Name = "lblPossesso"
        Me.HelpProvider1.SetShowHelp(Me.lblPossesso, CType(resources.GetObject("lblPossesso.ShowHelp"), Boolean))
        '
        'picaway
        '
        resources.ApplyResources(Me.picaway, "picaway")
        Me.picaway.Name = "picaway"
        Me.HelpProvider1.SetShowHelp(Me.picaway, CType(resources.GetObject("picaway.ShowHelp"), Boolean))
        Me.picaway.TabStop = False
        '
        'pichome
        '
        resources.ApplyResources(Me.pichome, "pichome")
        Me.pichome.Name = "pichome"
        Me.HelpProvider1.SetShowHelp(Me.pichome, CType(resources.GetObject("pichome.ShowHelp"), Boolean))
        Me.pichome.TabStop = False
        '
        'PanelScoreTennis
        '
        resources.ApplyResources(Me.PanelScoreTennis, "PanelScoreTennis")
        Me.PanelScoreTennis.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelScoreTennis.Controls.Add(Me.lblTennisSet)
        Me.PanelScoreTennis.Controls.Add(Me.lblTennisSetA)
        Me.PanelScoreTennis.Controls.Add(Me.lblTennisSetH)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet)
        Me.PanelScoreTennis.Controls.Add(Me.lblset1)
        Me.PanelScoreTennis.Controls.Add(Me.lblset2)
        Me.PanelScoreTennis.Controls.Add(Me.lblStatusTennis)
        Me.PanelScoreTennis.Controls.Add(Me.Label1)
        Me.PanelScoreTennis.Controls.Add(Me.lblset5)
        Me.PanelScoreTennis.Controls.Add(Me.lblset4)
        Me.PanelScoreTennis.Controls.Add(Me.lblset3)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet5A)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet5H)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet4A)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet4H)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet3A)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet3H)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet2A)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet2H)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet1A)
        Me.PanelScoreTennis.Controls.Add(Me.lblSet1H)
        Me.PanelScoreTennis.Controls.Add(Me.lblTennisPuntiA)
        Me.PanelScoreTennis.Controls.Add(Me.lblTennisPuntiH)
        Me.PanelScoreTennis.Controls.Add(Me.PbServingA)
        Me.PanelScoreTennis.Controls.Add(Me.PbServingH)
        Me.PanelScoreTennis.Controls.Add(Me.lblAwayTennis)
        Me.PanelScoreTennis.Controls.Add(Me.lblHomeTennis)
        Me.PanelScoreTennis.Name = "PanelScoreTennis"
        Me.HelpProvider1.SetShowHelp(Me.PanelScoreTennis, CType(resources.GetObject("PanelScoreTennis.ShowHelp"), Boolean))
        '
        'lblTennisSet
        '
        resources.ApplyResources(Me.lblTennisSet, "lblTennisSet")
        Me.lblTennisSet.ForeColor = System.Drawing.Color.LightGray
        Me.lblTennisSet.Name = "lblTennisSet"
        Me.HelpProvider1.SetShowHelp(Me.lblTennisSet, CType(resources.GetObject("lblTennisSet.ShowHelp"), Boolean))
        '
        'lblTennisSetA
        '
        resources.ApplyResources(Me.lblTennisSetA, "lblTennisSetA")
        Me.lblTennisSetA.ForeColor = System.Drawing.Color.White
        Me.lblTennisSetA.Name = "lblTennisSetA"
        Me.HelpProvider1.SetShowHelp(Me.lblTennisSetA, CType(resources.GetObject("lblTennisSetA.ShowHelp"), Boolean))
        '
        'lblTennisSetH
        '
        resources.ApplyResources(Me.lblTennisSetH, "lblTennisSetH")
        Me.lblTennisSetH.ForeColor = System.Drawing.Color.White
        Me.lblTennisSetH.Name = "lblTennisSetH"
        Me.HelpProvider1.SetShowHelp(Me.lblTennisSetH, CType(resources.GetObject("lblTennisSetH.ShowHelp"), Boolean))
        '
        'lblSet
        '
        resources.ApplyResources(Me.lblSet, "lblSet")
        Me.lblSet.ForeColor = System.Drawing.Color.LightGreen
        Me.lblSet.Name = "lblSet"
        Me.HelpProvider1.SetShowHelp(Me.lblSet, CType(resources.GetObject("lblSet.ShowHelp"), Boolean))
        '
        'lblset1
        '
        resources.ApplyResources(Me.lblset1, "lblset1")
        Me.lblset1.ForeColor = System.Drawing.Color.LightGray
        Me.lblset1.Name = "lblset1"
        Me.HelpProvider1.SetShowHelp(Me.lblset1, CType(resources.GetObject("lblset1.ShowHelp"), Boolean))
        '
        'lblset2
        '
        resources.ApplyResources(Me.lblset2, "lblset2")
        Me.lblset2.ForeColor = System.Drawing.Color.LightGray
        Me.lblset2.Name = "lblset2"
        Me.HelpProvider1.SetShowHelp(Me.lblset2, CType(resources.GetObject("lblset2.ShowHelp"), Boolean))
        '
        'lblStatusTennis
        '
        resources.ApplyResources(Me.lblStatusTennis, "lblStatusTennis")
        Me.lblStatusTennis.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusTennis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblStatusTennis.Name = "lblStatusTennis"
        Me.HelpProvider1.SetShowHelp(Me.lblStatusTennis, CType(resources.GetObject("lblStatusTennis.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.LightGray
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'lblset5
        '
        resources.ApplyResources(Me.lblset5, "lblset5")
        Me.lblset5.ForeColor = System.Drawing.Color.LightGray
        Me.lblset5.Name = "lblset5"
        Me.HelpProvider1.SetShowHelp(Me.lblset5, CType(resources.GetObject("lblset5.ShowHelp"), Boolean))
        '
        'lblset4
        '
        resources.ApplyResources(Me.lblset4, "lblset4")
        Me.lblset4.ForeColor = System.Drawing.Color.LightGray
        Me.lblset4.Name = "lblset4"
        Me.HelpProvider1.SetShowHelp(Me.lblset4, CType(resources.GetObject("lblset4.ShowHelp"), Boolean))
        '
        'lblset3
        '
        resources.ApplyResources(Me.lblset3, "lblset3")
        Me.lblset3.ForeColor = System.Drawing.Color.LightGray
        Me.lblset3.Name = "lblset3"
        Me.HelpProvider1.SetShowHelp(Me.lblset3, CType(resources.GetObject("lblset3.ShowHelp"), Boolean))
        '
        'lblSet5A
        '
        resources.ApplyResources(Me.lblSet5A, "lblSet5A")
        Me.lblSet5A.ForeColor = System.Drawing.Color.White
        Me.lblSet5A.Name = "lblSet5A"
        Me.HelpProvider1.SetShowHelp(Me.lblSet5A, CType(resources.GetObject("lblSet5A.ShowHelp"), Boolean))
        '
        'lblSet5H
        '
        resources.ApplyResources(Me.lblSet5H, "lblSet5H")
        Me.lblSet5H.ForeColor = System.Drawing.Color.White
        Me.lblSet5H.Name = "lblSet5H"
        Me.HelpProvider1.SetShowHelp(Me.lblSet5H, CType(resources.GetObject("lblSet5H.ShowHelp"), Boolean))
        '
        'lblSet4A
        '
        resources.ApplyResources(Me.lblSet4A, "lblSet4A")
        Me.lblSet4A.ForeColor = System.Drawing.Color.White
        Me.lblSet4A.Name = "lblSet4A"
        Me.HelpProvider1.SetShowHelp(Me.lblSet4A, CType(resources.GetObject("lblSet4A.ShowHelp"), Boolean))
        '
        'lblSet4H
        '
        resources.ApplyResources(Me.lblSet4H, "lblSet4H")
        Me.lblSet4H.ForeColor = System.Drawing.Color.White
        Me.lblSet4H.Name = "lblSet4H"
        Me.HelpProvider1.SetShowHelp(Me.lblSet4H, CType(resources.GetObject("lblSet4H.ShowHelp"), Boolean))
        '
        'lblSet3A
        '
        resources.ApplyResources(Me.lblSet3A, "lblSet3A")
        Me.lblSet3A.ForeColor = System.Drawing.Color.White
        Me.lblSet3A.Name = "lblSet3A"
        Me.HelpProvider1.SetShowHelp(Me.lblSet3A, CType(resources.GetObject("lblSet3A.ShowHelp"), Boolean))
        '
        'lblSet3H
        '
        resources.ApplyResources(Me.lblSet3H, "lblSet3H")
        Me.lblSet3H.ForeColor = System.Drawing.Color.White
        Me.lblSet3H.Name = "lblSet3H"
        Me.HelpProvider1.SetShowHelp(Me.lblSet3H, CType(resources.GetObject("lblSet3H.ShowHelp"), Boolean))
        '
        'lblSet2A
        '
        resources.ApplyResources(Me.lblSet2A, "lblSet2A")
        Me.lblSet2A.ForeColor = System.Drawing.Color.White
        Me.lblSet2A.Name = "lblSet2A"
        Me.HelpProvider1.SetShowHelp(Me.lblSet2A, CType(resources.GetObject("lblSet2A.ShowHelp"), Boolean))
        '
        'lblSet2H
        '
        resources.ApplyResources(Me.lblSet2H, "lblSet2H")
        Me.lblSet2H.ForeColor = System.Drawing.Color.White
        Me.lblSet2H.Name = "lblSet2H"
        Me.HelpProvider1.SetShowHelp(Me.lblSet2H, CType(resources.GetObject("lblSet2H.ShowHelp"), Boolean))
        '
        'lblSet1A
        '
        resources.ApplyResources(Me.lblSet1A, "lblSet1A")
        Me.lblSet1A.ForeColor = System.Drawing.Color.White
        Me.lblSet1A.Name = "lblSet1A"
        Me.HelpProvider1.SetShowHelp(Me.lblSet1A, CType(resources.GetObject("lblSet1A.ShowHelp"), Boolean))
        '
        'lblSet1H
        '
        resources.ApplyResources(Me.lblSet1H, "lblSet1H")
        Me.lblSet1H.ForeColor = System.Drawing.Color.White
        Me.lblSet1H.Name = "lblSet1H"
        Me.HelpProvider1.SetShowHelp(Me.lblSet1H, CType(resources.GetObject("lblSet1H.ShowHelp"), Boolean))
        '
        'lblTennisPuntiA
        '
        resources.ApplyResources(Me.lblTennisPuntiA, "lblTennisPuntiA")
        Me.lblTennisPuntiA.ForeColor = System.Drawing.Color.White
        Me.lblTennisPuntiA.Name = "lblTennisPuntiA"
        Me.HelpProvider1.SetShowHelp(Me.lblTennisPuntiA, CType(resources.GetObject("lblTennisPuntiA.ShowHelp"), Boolean))
        '
        'lblTennisPuntiH
        '
        resources.ApplyResources(Me.lblTennisPuntiH, "lblTennisPuntiH")
        Me.lblTennisPuntiH.ForeColor = System.Drawing.Color.White
        Me.lblTennisPuntiH.Name = "lblTennisPuntiH"
        Me.HelpProvider1.SetShowHelp(Me.lblTennisPuntiH, CType(resources.GetObject("lblTennisPuntiH.ShowHelp"), Boolean))
        '
        'PbServingA
        '
        resources.ApplyResources(Me.PbServingA, "PbServingA")
        Me.PbServingA.Name = "PbServingA"
        Me.HelpProvider1.SetShowHelp(Me.PbServingA, CType(resources.GetObject("PbServingA.ShowHelp"), Boolean))
        Me.PbServingA.TabStop = False
        '
        'PbServingH
        '
        resources.ApplyResources(Me.PbServingH, "PbServingH")
        Me.PbServingH.Name = "PbServingH"
        Me.HelpProvider1.SetShowHelp(Me.PbServingH, CType(resources.GetObject("PbServingH.ShowHelp"), Boolean))
        Me.PbServingH.TabStop = False
        '
        'lblAwayTennis
        '
        resources.ApplyResources(Me.lblAwayTennis, "lblAwayTennis")
        Me.lblAwayTennis.ForeColor = System.Drawing.Color.White
        Me.lblAwayTennis.Name = "lblAwayTennis"
        Me.HelpProvider1.SetShowHelp(Me.lblAwayTennis, CType(resources.GetObject("lblAwayTennis.ShowHelp"), Boolean))
        '
        'lblHomeTennis
        '
        resources.ApplyResources(Me.lblHomeTennis, "lblHomeTennis")
        Me.lblHomeTennis.ForeColor = System.Drawing.Color.White
        Me.lblHomeTennis.Name = "lblHomeTennis"
        Me.HelpProvider1.SetShowHelp(Me.lblHomeTennis, CType(resources.GetObject("lblHomeTennis.ShowHelp"), Boolean))
        '
        'btnCompetizione
        '
        Me.btnCompetizione.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnCompetizione, "btnCompetizione")
        Me.btnCompetizione.ForeColor = System.Drawing.Color.White
        Me.btnCompetizione.Name = "btnCompetizione"
        Me.HelpProvider1.SetShowHelp(Me.btnCompetizione, CType(resources.GetObject("btnCompetizione.ShowHelp"), Boolean))
        Me.btnCompetizione.UseVisualStyleBackColor = False
        '
        'AltriMercati_CMS
        '
        Me.AltriMercati_CMS.Name = "AltriMercati_CMS"
        Me.HelpProvider1.SetShowHelp(Me.AltriMercati_CMS, CType(resources.GetObject("AltriMercati_CMS.ShowHelp"), Boolean))
        resources.ApplyResources(Me.AltriMercati_CMS, "AltriMercati_CMS")
        '
        'PanelRaceTime
        '
        resources.ApplyResources(Me.PanelRaceTime, "PanelRaceTime")
        Me.PanelRaceTime.BackColor = System.Drawing.Color.White
        Me.PanelRaceTime.Name = "PanelRaceTime"
        Me.HelpProvider1.SetShowHelp(Me.PanelRaceTime, CType(resources.GetObject("PanelRaceTime.ShowHelp"), Boolean))
        '
        'lblPercBanca
        '
        resources.ApplyResources(Me.lblPercBanca, "lblPercBanca")
        Me.lblPercBanca.Name = "lblPercBanca"
        Me.HelpProvider1.SetShowHelp(Me.lblPercBanca, CType(resources.GetObject("lblPercBanca.ShowHelp"), Boolean))
        '
        'lblPercPunta
        '
        resources.ApplyResources(Me.lblPercPunta, "lblPercPunta")
        Me.lblPercPunta.Name = "lblPercPunta"
        Me.HelpProvider1.SetShowHelp(Me.lblPercPunta, CType(resources.GetObject("lblPercPunta.ShowHelp"), Boolean))
        '
        'PanelTitolo
        '
        resources.ApplyResources(Me.PanelTitolo, "PanelTitolo")
        Me.PanelTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelTitolo.Controls.Add(Me.picSegnale)
        Me.PanelTitolo.Controls.Add(Me.lblScommesseE)
        Me.PanelTitolo.Controls.Add(Me.lblScommesseP)
        Me.PanelTitolo.Controls.Add(Me.lblScommesseA)
        Me.PanelTitolo.Controls.Add(Me.BtnPreferiti)
        Me.PanelTitolo.Controls.Add(Me.BtnWindowDetach)
        Me.PanelTitolo.Controls.Add(Me.PicWindowIcon)
        Me.PanelTitolo.Controls.Add(Me.picFlag)
        Me.PanelTitolo.Controls.Add(Me.lblWindowTitolo)
        Me.PanelTitolo.Controls.Add(Me.BtnWindowMin)
        Me.PanelTitolo.Controls.Add(Me.BtnWindowMax)
        Me.PanelTitolo.Controls.Add(Me.BtnWindowClose)
        Me.PanelTitolo.Controls.Add(Me.BtnTopMost)
        Me.PanelTitolo.Name = "PanelTitolo"
        Me.HelpProvider1.SetShowHelp(Me.PanelTitolo, CType(resources.GetObject("PanelTitolo.ShowHelp"), Boolean))
        '
        'picSegnale
        '
        resources.ApplyResources(Me.picSegnale, "picSegnale")
        Me.picSegnale.BackColor = System.Drawing.Color.Transparent
        Me.picSegnale.Name = "picSegnale"
        Me.HelpProvider1.SetShowHelp(Me.picSegnale, CType(resources.GetObject("picSegnale.ShowHelp"), Boolean))
        Me.picSegnale.TabStop = False
        '
        'PicWindowIcon
        '
        Me.PicWindowIcon.BackColor = System.Drawing.Color.Transparent
        Me.PicWindowIcon.ContextMenuStrip = Me.ContextMenuMode
        resources.ApplyResources(Me.PicWindowIcon, "PicWindowIcon")
        Me.PicWindowIcon.Name = "PicWindowIcon"
        Me.HelpProvider1.SetShowHelp(Me.PicWindowIcon, CType(resources.GetObject("PicWindowIcon.ShowHelp"), Boolean))
        Me.PicWindowIcon.TabStop = False
        '
        'ContextMenuMode
        '
        Me.ContextMenuMode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FinestraCompletaTSMI, Me.GrigliaTSMI, Me.LadderTSMI, Me.TraderscopioTSMI})
        Me.ContextMenuMode.Name = "ContextMenuMode"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuMode, CType(resources.GetObject("ContextMenuMode.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuMode, "ContextMenuMode")
        '
        'FinestraCompletaTSMI
        '
        Me.FinestraCompletaTSMI.Checked = True
        Me.FinestraCompletaTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FinestraCompletaTSMI.Name = "FinestraCompletaTSMI"
        resources.ApplyResources(Me.FinestraCompletaTSMI, "FinestraCompletaTSMI")
        '
        'GrigliaTSMI
        '
        Me.GrigliaTSMI.Name = "GrigliaTSMI"
        resources.ApplyResources(Me.GrigliaTSMI, "GrigliaTSMI")
        '
        'LadderTSMI
        '
        Me.LadderTSMI.Name = "LadderTSMI"
        resources.ApplyResources(Me.LadderTSMI, "LadderTSMI")
        '
        'TraderscopioTSMI
        '
        Me.TraderscopioTSMI.Name = "TraderscopioTSMI"
        resources.ApplyResources(Me.TraderscopioTSMI, "TraderscopioTSMI")
        '
        'picFlag
        '
        Me.picFlag.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picFlag, "picFlag")
        Me.picFlag.Name = "picFlag"
        Me.HelpProvider1.SetShowHelp(Me.picFlag, CType(resources.GetObject("picFlag.ShowHelp"), Boolean))
        Me.picFlag.TabStop = False
        '
        'lblWindowTitolo
        '
        resources.ApplyResources(Me.lblWindowTitolo, "lblWindowTitolo")
        Me.lblWindowTitolo.Name = "lblWindowTitolo"
        Me.HelpProvider1.SetShowHelp(Me.lblWindowTitolo, CType(resources.GetObject("lblWindowTitolo.ShowHelp"), Boolean))
        '
        'BtnTipoMercato
        '
        resources.ApplyResources(Me.BtnTipoMercato, "BtnTipoMercato")
        Me.BtnTipoMercato.Name = "BtnTipoMercato"
        Me.HelpProvider1.SetShowHelp(Me.BtnTipoMercato, CType(resources.GetObject("BtnTipoMercato.ShowHelp"), Boolean))
        Me.BtnTipoMercato.UseVisualStyleBackColor = True
        '
        'ContextMenuVisibilita
        '
        Me.ContextMenuVisibilita.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BarraPulsantiTSMI, Me.BarraTempoTSMI, Me.BarraRisultatoTSMI, Me.BarraProbabilitàTSMI, Me.BarraDiStatoTSMI, Me.ToolStripMenuItem2, Me.AttivaTutteTSMI, Me.DisattivaTutteTSMI})
        Me.ContextMenuVisibilita.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuVisibilita, CType(resources.GetObject("ContextMenuVisibilita.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuVisibilita, "ContextMenuVisibilita")
        '
        'BarraPulsantiTSMI
        '
        Me.BarraPulsantiTSMI.Checked = True
        Me.BarraPulsantiTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BarraPulsantiTSMI.Name = "BarraPulsantiTSMI"
        resources.ApplyResources(Me.BarraPulsantiTSMI, "BarraPulsantiTSMI")
        '
        'BarraTempoTSMI
        '
        Me.BarraTempoTSMI.Checked = True
        Me.BarraTempoTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BarraTempoTSMI.Name = "BarraTempoTSMI"
        resources.ApplyResources(Me.BarraTempoTSMI, "BarraTempoTSMI")
        '
        'BarraRisultatoTSMI
        '
        Me.BarraRisultatoTSMI.Checked = True
        Me.BarraRisultatoTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BarraRisultatoTSMI.Name = "BarraRisultatoTSMI"
        resources.ApplyResources(Me.BarraRisultatoTSMI, "BarraRisultatoTSMI")
        '
        'BarraProbabilitàTSMI
        '
        Me.BarraProbabilitàTSMI.Checked = True
        Me.BarraProbabilitàTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BarraProbabilitàTSMI.Name = "BarraProbabilitàTSMI"
        resources.ApplyResources(Me.BarraProbabilitàTSMI, "BarraProbabilitàTSMI")
        '
        'BarraDiStatoTSMI
        '
        Me.BarraDiStatoTSMI.Checked = True
        Me.BarraDiStatoTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BarraDiStatoTSMI.Name = "BarraDiStatoTSMI"
        resources.ApplyResources(Me.BarraDiStatoTSMI, "BarraDiStatoTSMI")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'AttivaTutteTSMI
        '
        Me.AttivaTutteTSMI.Name = "AttivaTutteTSMI"
        resources.ApplyResources(Me.AttivaTutteTSMI, "AttivaTutteTSMI")
        '
        'DisattivaTutteTSMI
        '
        Me.DisattivaTutteTSMI.Name = "DisattivaTutteTSMI"
        resources.ApplyResources(Me.DisattivaTutteTSMI, "DisattivaTutteTSMI")
        '
        'PanelProb
        '
        Me.PanelProb.Controls.Add(Me.lblPercPunta)
        Me.PanelProb.Controls.Add(Me.BtnTipoMercato)
        Me.PanelProb.Controls.Add(Me.lblPercBanca)
        Me.PanelProb.Controls.Add(Me.ProbBar1)
        Me.PanelProb.Controls.Add(Me.btnCompetizione)
        resources.ApplyResources(Me.PanelProb, "PanelProb")
        Me.PanelProb.Name = "PanelProb"
        Me.HelpProvider1.SetShowHelp(Me.PanelProb, CType(resources.GetObject("PanelProb.ShowHelp"), Boolean))
        '
        'MenuStrategie
        '
        Me.MenuStrategie.Name = "MenuStrategie"
        Me.HelpProvider1.SetShowHelp(Me.MenuStrategie, CType(resources.GetObject("MenuStrategie.ShowHelp"), Boolean))
        resources.ApplyResources(Me.MenuStrategie, "MenuStrategie")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'TT_Arbitro
        '
        Me.TT_Arbitro.OwnerDraw = True
        '
        'frmMercato
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblInGioco)
        Me.Controls.Add(Me.lblNomeEventoOrario)
        Me.Controls.Add(Me.SplitTrading)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TimeBar1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PanelTitolo)
        Me.Controls.Add(Me.PanelScoreTennis)
        Me.Controls.Add(Me.PanelScore)
        Me.Controls.Add(Me.PanelRaceTime)
        Me.Controls.Add(Me.PanelProb)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.KeyPreview = True
        Me.Name = "frmMercato"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.gbCartRossi.ResumeLayout(False)
        Me.gbCartRossi.PerformLayout()
        CType(Me.TrackBar3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbIntensita.ResumeLayout(False)
        Me.gbIntensita.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSelezioni.ResumeLayout(False)
        Me.SplitTrading.Panel1.ResumeLayout(False)
        Me.SplitTrading.Panel2.ResumeLayout(False)
        Me.SplitTrading.Panel2.PerformLayout()
        CType(Me.SplitTrading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitTrading.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TP_Ladder.ResumeLayout(False)
        Me.TP_Griglia.ResumeLayout(False)
        Me.PanelGriglia.ResumeLayout(False)
        Me.PanelGriglia.PerformLayout()
        Me.PanelStakeGriglia.ResumeLayout(False)
        CType(Me.griglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Scommesse.ResumeLayout(False)
        Me.TP_Scommesse.PerformLayout()
        Me.TP_InAttesa.ResumeLayout(False)
        Me.TP_LogEventi.ResumeLayout(False)
        Me.TP_Predictor.ResumeLayout(False)
        Me.TP_EqPrices.ResumeLayout(False)
        Me.TP_ValoriMemorizzati.ResumeLayout(False)
        Me.TP_ValoriMemorizzati.PerformLayout()
        Me.ToolStrip_VM.ResumeLayout(False)
        Me.ToolStrip_VM.PerformLayout()
        Me.TP_Stats.ResumeLayout(False)
        Me.splitContStatistiche.Panel1.ResumeLayout(False)
        Me.splitContStatistiche.Panel2.ResumeLayout(False)
        Me.splitContStatistiche.Panel2.PerformLayout()
        CType(Me.splitContStatistiche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContStatistiche.ResumeLayout(False)
        CType(Me.PicStats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Traderscopio.ResumeLayout(False)
        Me.ToolStripLVOrdini.ResumeLayout(False)
        Me.ToolStripLVOrdini.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.PanelScore.ResumeLayout(False)
        CType(Me.picaway, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pichome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelScoreTennis.ResumeLayout(False)
        Me.PanelScoreTennis.PerformLayout()
        CType(Me.PbServingA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbServingH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTitolo.ResumeLayout(False)
        Me.PanelTitolo.PerformLayout()
        CType(Me.picSegnale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicWindowIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuMode.ResumeLayout(False)
        CType(Me.picFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuVisibilita.ResumeLayout(False)
        Me.PanelProb.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
