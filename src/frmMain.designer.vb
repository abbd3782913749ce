Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMain))
        SplitContainerMain = New SplitContainer()
        btnAccedi = New Button()
        PicLogoBF = New PictureBox()
        lblsuggerimento = New LinkLabel()
        picLogoBT = New PictureBox()
        MenuStrip1 = New MenuStrip()
        PromoToolStripMenuItem = New ToolStripMenuItem()
        OffertaPerTeToolStripMenuItem = New ToolStripMenuItem()
        LoginToolStripMenuItem1 = New ToolStripMenuItem()
        TSMI_Login = New ToolStripMenuItem()
        TSMI_AggiornaSaldo = New ToolStripMenuItem()
        TSMI_GraficoSaldo = New ToolStripMenuItem()
        TSMI_Logout = New ToolStripMenuItem()
        StrumentiToolStripMenuItem = New ToolStripMenuItem()
        TSMI_Opzioni = New ToolStripMenuItem()
        TSMI_ModalitàSimulazione = New ToolStripMenuItem()
        CancellaTuttiGliOrdiniSuiMercatiTSMI = New ToolStripMenuItem()
        OutputStrategieToolStripMenuItem = New ToolStripMenuItem()
        ValoriMemTSMI = New ToolStripMenuItem()
        ToolStripMenuItem4 = New ToolStripSeparator()
        TestConnessioneToolStripMenuItem = New ToolStripMenuItem()
        MonitorAPIToolStripMenuItem = New ToolStripMenuItem()
        TSMI_StatoRisultatiLive = New ToolStripMenuItem()
        ToolStripMenuItem5 = New ToolStripSeparator()
        CalcolatriceToolStripMenuItem = New ToolStripMenuItem()
        DisabilitaTuttiISuoniTSMI = New ToolStripMenuItem()
        Encript_TSMI = New ToolStripMenuItem()
        DecriptToolStripMenuItem = New ToolStripMenuItem()
        LogDebugToolStripMenuItem = New ToolStripMenuItem()
        FunzioniToolStripMenuItem = New ToolStripMenuItem()
        TSMI_MonitorMercati = New ToolStripMenuItem()
        TSMI_TabelloneMercati = New ToolStripMenuItem()
        TSMI_Preferiti = New ToolStripMenuItem()
        TSMI_BetsStatus = New ToolStripMenuItem()
        TSMI_MarketsFilter = New ToolStripMenuItem()
        TSMI_MieiMercati = New ToolStripMenuItem()
        ToolStripMenuItem9 = New ToolStripSeparator()
        GestoreStrategieToolStripMenuItem = New ToolStripMenuItem()
        TSMI_MarketsProcessor = New ToolStripMenuItem()
        SegnaliMenuTSMI = New ToolStripMenuItem()
        ToolStripMenuItem3 = New ToolStripSeparator()
        TSMI_EventiTerminati = New ToolStripMenuItem()
        ToolStripMenuItem6 = New ToolStripSeparator()
        TSMI_TT = New ToolStripMenuItem()
        TSMI_MM = New ToolStripMenuItem()
        ToolStripMenuItem8 = New ToolStripSeparator()
        ChatsToolStripMenuItem = New ToolStripMenuItem()
        MercatiToolStripMenuItem = New ToolStripMenuItem()
        ChiudiTutteLeFinestreMercatoToolStripMenuItem = New ToolStripMenuItem()
        ToolStripMenuItem7 = New ToolStripSeparator()
        MercatiRecentiTSMI = New ToolStripMenuItem()
        ToolStripMenuItem10 = New ToolStripSeparator()
        HelpToolStripMenuItem = New ToolStripMenuItem()
        TSMI_GuidaDelProgramma = New ToolStripMenuItem()
        TSMI_News = New ToolStripMenuItem()
        AreaClientiToolStripMenuItem = New ToolStripMenuItem()
        YoutubeToolStripMenuItem = New ToolStripMenuItem()
        TSMI_AperturaContoBeftair = New ToolStripMenuItem()
        GiocoResponsabileToolStripMenuItem = New ToolStripMenuItem()
        GuidaExchangeTSMI = New ToolStripMenuItem()
        BetfairChargesToolStripMenuItem = New ToolStripMenuItem()
        InformazioniBFTSMI = New ToolStripMenuItem()
        ToolStripMenuItem2 = New ToolStripSeparator()
        AcquistoAbbonamentoRapidoToolStripMenuItem = New ToolStripMenuItem()
        RinnovoAbbonamentoRapidoToolStripMenuItem = New ToolStripMenuItem()
        InserisciChiaveDiRegistrazioneToolStripMenuItem = New ToolStripMenuItem()
        DatiLicenzaXTTSMI = New ToolStripMenuItem()
        ToolStripMenuItem1 = New ToolStripSeparator()
        InformazioniSuSyriRenToolStripMenuItem = New ToolStripMenuItem()
        StatusStrip1 = New StatusStrip()
        TSS_Login = New ToolStripStatusLabel()
        Status_Account = New ToolStripStatusLabel()
        Status_Account2 = New ToolStripStatusLabel()
        TSS_AggiornaSaldo = New ToolStripDropDownButton()
        TSL_idutente = New ToolStripStatusLabel()
        ToolStripStatusLabel1 = New ToolStripStatusLabel()
        TSSL_Status = New ToolStripStatusLabel()
        TSL_Simulazione = New ToolStripStatusLabel()
        TSSL_Processors = New ToolStripStatusLabel()
        TSSL_Segnali = New ToolStripStatusLabel()
        TSSL_Monitorati = New ToolStripStatusLabel()
        TSStatoDati = New ToolStripStatusLabel()
        TSSTimerSessione = New ToolStripStatusLabel()
        TSS_Connessione = New ToolStripStatusLabel()
        TSSL_Sounds = New ToolStripStatusLabel()
        tmrKeepAlive = New Timer(components)
        ToolStrip1 = New ToolStrip()
        TSBSelettoreEventi = New ToolStripButton()
        TSBFiltroMercati = New ToolStripButton()
        TSBMonitorMercati = New ToolStripButton()
        TSB_TabelloneMercati = New ToolStripButton()
        TSBStatoOrdini = New ToolStripButton()
        TSB_TT = New ToolStripButton()
        TSB_Automazione = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        TSB_BTOpzioni = New ToolStripButton()
        TSB_OpzioniSL = New ToolStripButton()
        TSB_Fillorkill = New ToolStripButton()
        TSB_StopLoss = New ToolStripButton()
        TSB_CancNonAbbSel = New ToolStripButton()
        TSDDB_Ripeti = New ToolStripDropDownButton()
        TSCB_Ripetizioni = New ToolStripComboBox()
        ComboOffset = New ToolStripComboBox()
        ToolStripButtonSmart = New ToolStripButton()
        ToolStripButtonTrading = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        TSBConfermaScomm = New ToolStripButton()
        ToolStripSeparator4 = New ToolStripSeparator()
        TSCmbPersistenza = New ToolStripComboBox()
        TSLabelPersistenza = New ToolStripLabel()
        ToolStripSeparator5 = New ToolStripSeparator()
        TSBANCAText = New ToolStripTextBox()
        TSDD_TipoStakeBanca = New ToolStripDropDownButton()
        StakeBancaToolStripMenuItem = New ToolStripMenuItem()
        ResponsabilitàToolStripMenuItem = New ToolStripMenuItem()
        ProfittoTickToolStripMenuItemB = New ToolStripMenuItem()
        PayoutBToolStripMenuItem = New ToolStripMenuItem()
        SaldoBancaToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator3 = New ToolStripSeparator()
        TSPUNTAText = New ToolStripTextBox()
        TSDD_TipoStakePunta = New ToolStripDropDownButton()
        StakePuntaToolStripMenuItem = New ToolStripMenuItem()
        ProfittoToolStripMenuItem = New ToolStripMenuItem()
        ProfittoTickToolStripMenuItemP = New ToolStripMenuItem()
        PayoutPToolStripMenuItem = New ToolStripMenuItem()
        SaldoPuntaToolStripMenuItem = New ToolStripMenuItem()
        ToolTip1 = New ToolTip(components)
        MenuStakes = New ContextMenuStrip(components)
        ToolStripNews = New ToolStrip()
        TSL_Notizia = New ToolStripLabel()
        TSB_Notizia = New ToolStripButton()
        TSL_News_Counter = New ToolStripLabel()
        tmrMonitorAPI = New Timer(components)
        tmrSaldo = New Timer(components)
        ImlFlags = New ImageList(components)
        tmrHeartBeat = New Timer(components)
        imlStrategia = New ImageList(components)
        HelpProvider1 = New HelpProvider()
        tmrConnectionStatus = New Timer(components)
        tmrPulitoreMercati = New Timer(components)
        Timer60sec = New Timer(components)
        tmr1secSCT = New Timer(components)
        CType(SplitContainerMain, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainerMain.Panel2.SuspendLayout()
        SplitContainerMain.SuspendLayout()
        CType(PicLogoBF, ComponentModel.ISupportInitialize).BeginInit()
        CType(picLogoBT, ComponentModel.ISupportInitialize).BeginInit()
        MenuStrip1.SuspendLayout()
        StatusStrip1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        ToolStripNews.SuspendLayout()
        SuspendLayout()
        ' SplitContainerMain
        resources.ApplyResources(SplitContainerMain, "SplitContainerMain")
        SplitContainerMain.Name = "SplitContainerMain"
        ' SplitContainerMain.Panel1
        resources.ApplyResources(SplitContainerMain.Panel1, "SplitContainerMain.Panel1")
        HelpProvider1.SetShowHelp(SplitContainerMain.Panel1, CBool(resources.GetObject("SplitContainerMain.Panel1.ShowHelp")))
        ' SplitContainerMain.Panel2
        SplitContainerMain.Panel2.AllowDrop = True
        SplitContainerMain.Panel2.Controls.Add(btnAccedi)
        SplitContainerMain.Panel2.Controls.Add(PicLogoBF)
        SplitContainerMain.Panel2.Controls.Add(lblsuggerimento)
        SplitContainerMain.Panel2.Controls.Add(picLogoBT)
        HelpProvider1.SetShowHelp(SplitContainerMain.Panel2, CBool(resources.GetObject("SplitContainerMain.Panel2.ShowHelp")))
        HelpProvider1.SetShowHelp(SplitContainerMain, CBool(resources.GetObject("SplitContainerMain.ShowHelp")))
        ' btnAccedi
        btnAccedi.BackColor = Color.FromArgb(CByte(0), CByte(127), CByte(255))
        resources.ApplyResources(btnAccedi, "btnAccedi")
        btnAccedi.ForeColor = Color.White
        btnAccedi.Name = "btnAccedi"
        HelpProvider1.SetShowHelp(btnAccedi, CBool(resources.GetObject("btnAccedi.ShowHelp")))
        btnAccedi.Tag = "ncs"
        btnAccedi.UseVisualStyleBackColor = False
        ' PicLogoBF
        resources.ApplyResources(PicLogoBF, "PicLogoBF")
        PicLogoBF.Name = "PicLogoBF"
        HelpProvider1.SetShowHelp(PicLogoBF, CBool(resources.GetObject("PicLogoBF.ShowHelp")))
        PicLogoBF.TabStop = False
        ' lblsuggerimento
        resources.ApplyResources(lblsuggerimento, "lblsuggerimento")
        lblsuggerimento.Name = "lblsuggerimento"
        HelpProvider1.SetShowHelp(lblsuggerimento, CBool(resources.GetObject("lblsuggerimento.ShowHelp")))
        lblsuggerimento.TabStop = True
        lblsuggerimento.UseCompatibleTextRendering = True
        ' picLogoBT
        resources.ApplyResources(picLogoBT, "picLogoBT")
        picLogoBT.Name = "picLogoBT"
        HelpProvider1.SetShowHelp(picLogoBT, CBool(resources.GetObject("picLogoBT.ShowHelp")))
        picLogoBT.TabStop = False
        ' MenuStrip1
        MenuStrip1.BackColor = SystemColors.Control
        MenuStrip1.ImageScalingSize = New Size(20, 20)
        MenuStrip1.Items.AddRange(New ToolStripItem() {PromoToolStripMenuItem, LoginToolStripMenuItem1, StrumentiToolStripMenuItem, FunzioniToolStripMenuItem, MercatiToolStripMenuItem, HelpToolStripMenuItem})
        resources.ApplyResources(MenuStrip1, "MenuStrip1")
        MenuStrip1.Name = "MenuStrip1"
        HelpProvider1.SetShowHelp(MenuStrip1, CBool(resources.GetObject("MenuStrip1.ShowHelp")))
        ' PromoToolStripMenuItem
        PromoToolStripMenuItem.BackColor = Color.Gold
        PromoToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {OffertaPerTeToolStripMenuItem})
        PromoToolStripMenuItem.Name = "PromoToolStripMenuItem"
        resources.ApplyResources(PromoToolStripMenuItem, "PromoToolStripMenuItem")
        ' OffertaPerTeToolStripMenuItem
        resources.ApplyResources(OffertaPerTeToolStripMenuItem, "OffertaPerTeToolStripMenuItem")
        OffertaPerTeToolStripMenuItem.Name = "OffertaPerTeToolStripMenuItem"
        ' LoginToolStripMenuItem1
        LoginToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {TSMI_Login, TSMI_AggiornaSaldo, TSMI_GraficoSaldo, TSMI_Logout})
        LoginToolStripMenuItem1.Name = "LoginToolStripMenuItem1"
        resources.ApplyResources(LoginToolStripMenuItem1, "LoginToolStripMenuItem1")
        ' TSMI_Login
        TSMI_Login.Name = "TSMI_Login"
        resources.ApplyResources(TSMI_Login, "TSMI_Login")
        ' TSMI_AggiornaSaldo
        resources.ApplyResources(TSMI_AggiornaSaldo, "TSMI_AggiornaSaldo")
        TSMI_AggiornaSaldo.Name = "TSMI_AggiornaSaldo"
        ' TSMI_GraficoSaldo
        resources.ApplyResources(TSMI_GraficoSaldo, "TSMI_GraficoSaldo")
        TSMI_GraficoSaldo.Name = "TSMI_GraficoSaldo"
        ' TSMI_Logout
        resources.ApplyResources(TSMI_Logout, "TSMI_Logout")
        TSMI_Logout.Name = "TSMI_Logout"
        ' StrumentiToolStripMenuItem
        StrumentiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {TSMI_Opzioni, TSMI_ModalitàSimulazione, CancellaTuttiGliOrdiniSuiMercatiTSMI, OutputStrategieToolStripMenuItem, ValoriMemTSMI, ToolStripMenuItem4, TestConnessioneToolStripMenuItem, MonitorAPIToolStripMenuItem, TSMI_StatoRisultatiLive, ToolStripMenuItem5, CalcolatriceToolStripMenuItem, DisabilitaTuttiISuoniTSMI, Encript_TSMI, DecriptToolStripMenuItem, LogDebugToolStripMenuItem})
        StrumentiToolStripMenuItem.Name = "StrumentiToolStripMenuItem"
        resources.ApplyResources(StrumentiToolStripMenuItem, "StrumentiToolStripMenuItem")
        ' TSMI_Opzioni
        resources.ApplyResources(TSMI_Opzioni, "TSMI_Opzioni")
        TSMI_Opzioni.Name = "TSMI_Opzioni"
        ' TSMI_ModalitàSimulazione
        TSMI_ModalitàSimulazione.CheckOnClick = True
        resources.ApplyResources(TSMI_ModalitàSimulazione, "TSMI_ModalitàSimulazione")
        TSMI_ModalitàSimulazione.Name = "TSMI_ModalitàSimulazione"
        ' CancellaTuttiGliOrdiniSuiMercatiTSMI
        resources.ApplyResources(CancellaTuttiGliOrdiniSuiMercatiTSMI, "CancellaTuttiGliOrdiniSuiMercatiTSMI")
        CancellaTuttiGliOrdiniSuiMercatiTSMI.Name = "CancellaTuttiGliOrdiniSuiMercatiTSMI"
        ' OutputStrategieToolStripMenuItem
        resources.ApplyResources(OutputStrategieToolStripMenuItem, "OutputStrategieToolStripMenuItem")
        OutputStrategieToolStripMenuItem.Name = "OutputStrategieToolStripMenuItem"
        ' ValoriMemTSMI
        resources.ApplyResources(ValoriMemTSMI, "ValoriMemTSMI")
        ValoriMemTSMI.Name = "ValoriMemTSMI"
        ' ToolStripMenuItem4
        ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(ToolStripMenuItem4, "ToolStripMenuItem4")
        ' TestConnessioneToolStripMenuItem
        resources.ApplyResources(TestConnessioneToolStripMenuItem, "TestConnessioneToolStripMenuItem")
        TestConnessioneToolStripMenuItem.Name = "TestConnessioneToolStripMenuItem"
        ' MonitorAPIToolStripMenuItem
        resources.ApplyResources(MonitorAPIToolStripMenuItem, "MonitorAPIToolStripMenuItem")
        MonitorAPIToolStripMenuItem.Name = "MonitorAPIToolStripMenuItem"
        ' TSMI_StatoRisultatiLive
        resources.ApplyResources(TSMI_StatoRisultatiLive, "TSMI_StatoRisultatiLive")
        TSMI_StatoRisultatiLive.Name = "TSMI_StatoRisultatiLive"
        ' ToolStripMenuItem5
        ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(ToolStripMenuItem5, "ToolStripMenuItem5")
        ' CalcolatriceToolStripMenuItem
        resources.ApplyResources(CalcolatriceToolStripMenuItem, "CalcolatriceToolStripMenuItem")
        CalcolatriceToolStripMenuItem.Name = "CalcolatriceToolStripMenuItem"
        ' DisabilitaTuttiISuoniTSMI
        DisabilitaTuttiISuoniTSMI.CheckOnClick = True
        resources.ApplyResources(DisabilitaTuttiISuoniTSMI, "DisabilitaTuttiISuoniTSMI")
        DisabilitaTuttiISuoniTSMI.Name = "DisabilitaTuttiISuoniTSMI"
        ' Encript_TSMI
        Encript_TSMI.Name = "Encript_TSMI"
        resources.ApplyResources(Encript_TSMI, "Encript_TSMI")
        ' DecriptToolStripMenuItem
        DecriptToolStripMenuItem.Name = "DecriptToolStripMenuItem"
        resources.ApplyResources(DecriptToolStripMenuItem, "DecriptToolStripMenuItem")
        ' LogDebugToolStripMenuItem
        LogDebugToolStripMenuItem.Name = "LogDebugToolStripMenuItem"
        resources.ApplyResources(LogDebugToolStripMenuItem, "LogDebugToolStripMenuItem")
        ' FunzioniToolStripMenuItem
        FunzioniToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {TSMI_MonitorMercati, TSMI_TabelloneMercati, TSMI_Preferiti, TSMI_BetsStatus, TSMI_MarketsFilter, TSMI_MieiMercati, ToolStripMenuItem9, GestoreStrategieToolStripMenuItem, TSMI_MarketsProcessor, SegnaliMenuTSMI, ToolStripMenuItem3, TSMI_EventiTerminati, ToolStripMenuItem6, TSMI_TT, TSMI_MM, ToolStripMenuItem8, ChatsToolStripMenuItem})
        FunzioniToolStripMenuItem.Name = "FunzioniToolStripMenuItem"
        resources.ApplyResources(FunzioniToolStripMenuItem, "FunzioniToolStripMenuItem")
        ' TSMI_MonitorMercati
        resources.ApplyResources(TSMI_MonitorMercati, "TSMI_MonitorMercati")
        TSMI_MonitorMercati.Name = "TSMI_MonitorMercati"
        ' TSMI_TabelloneMercati
        resources.ApplyResources(TSMI_TabelloneMercati, "TSMI_TabelloneMercati")
        TSMI_TabelloneMercati.Name = "TSMI_TabelloneMercati"
        ' TSMI_Preferiti
        resources.ApplyResources(TSMI_Preferiti, "TSMI_Preferiti")
        TSMI_Preferiti.Name = "TSMI_Preferiti"
        ' TSMI_BetsStatus
        resources.ApplyResources(TSMI_BetsStatus, "TSMI_BetsStatus")
        TSMI_BetsStatus.Name = "TSMI_BetsStatus"
        ' TSMI_MarketsFilter
        resources.ApplyResources(TSMI_MarketsFilter, "TSMI_MarketsFilter")
        TSMI_MarketsFilter.Name = "TSMI_MarketsFilter"
        ' TSMI_MieiMercati
        resources.ApplyResources(TSMI_MieiMercati, "TSMI_MieiMercati")
        TSMI_MieiMercati.Name = "TSMI_MieiMercati"
        ' ToolStripMenuItem9
        ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        resources.ApplyResources(ToolStripMenuItem9, "ToolStripMenuItem9")
        ' GestoreStrategieToolStripMenuItem
        resources.ApplyResources(GestoreStrategieToolStripMenuItem, "GestoreStrategieToolStripMenuItem")
        GestoreStrategieToolStripMenuItem.Name = "GestoreStrategieToolStripMenuItem"
        ' TSMI_MarketsProcessor
        resources.ApplyResources(TSMI_MarketsProcessor, "TSMI_MarketsProcessor")
        TSMI_MarketsProcessor.Name = "TSMI_MarketsProcessor"
        ' SegnaliMenuTSMI
        resources.ApplyResources(SegnaliMenuTSMI, "SegnaliMenuTSMI")
        SegnaliMenuTSMI.Name = "SegnaliMenuTSMI"
        ' ToolStripMenuItem3
        ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(ToolStripMenuItem3, "ToolStripMenuItem3")
        ' TSMI_EventiTerminati
        resources.ApplyResources(TSMI_EventiTerminati, "TSMI_EventiTerminati")
        TSMI_EventiTerminati.Name = "TSMI_EventiTerminati"
        ' ToolStripMenuItem6
        ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(ToolStripMenuItem6, "ToolStripMenuItem6")
        ' TSMI_TT
        resources.ApplyResources(TSMI_TT, "TSMI_TT")
        TSMI_TT.Name = "TSMI_TT"
        ' TSMI_MM
        resources.ApplyResources(TSMI_MM, "TSMI_MM")
        TSMI_MM.Name = "TSMI_MM"
        ' ToolStripMenuItem8
        ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        resources.ApplyResources(ToolStripMenuItem8, "ToolStripMenuItem8")
        ' ChatsToolStripMenuItem
        resources.ApplyResources(ChatsToolStripMenuItem, "ChatsToolStripMenuItem")
        ChatsToolStripMenuItem.Name = "ChatsToolStripMenuItem"
        ' MercatiToolStripMenuItem
        MercatiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ChiudiTutteLeFinestreMercatoToolStripMenuItem, ToolStripMenuItem7, MercatiRecentiTSMI, ToolStripMenuItem10})
        MercatiToolStripMenuItem.Name = "MercatiToolStripMenuItem"
        resources.ApplyResources(MercatiToolStripMenuItem, "MercatiToolStripMenuItem")
        ' ChiudiTutteLeFinestreMercatoToolStripMenuItem
        ChiudiTutteLeFinestreMercatoToolStripMenuItem.Name = "ChiudiTutteLeFinestreMercatoToolStripMenuItem"
        resources.ApplyResources(ChiudiTutteLeFinestreMercatoToolStripMenuItem, "ChiudiTutteLeFinestreMercatoToolStripMenuItem")
        ' ToolStripMenuItem7
        ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(ToolStripMenuItem7, "ToolStripMenuItem7")
        ' MercatiRecentiTSMI
        MercatiRecentiTSMI.Name = "MercatiRecentiTSMI"
        resources.ApplyResources(MercatiRecentiTSMI, "MercatiRecentiTSMI")
        ' ToolStripMenuItem10
        ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        resources.ApplyResources(ToolStripMenuItem10, "ToolStripMenuItem10")
        ' HelpToolStripMenuItem
        HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {TSMI_GuidaDelProgramma, TSMI_News, AreaClientiToolStripMenuItem, YoutubeToolStripMenuItem, TSMI_AperturaContoBeftair, GiocoResponsabileToolStripMenuItem, GuidaExchangeTSMI, BetfairChargesToolStripMenuItem, InformazioniBFTSMI, ToolStripMenuItem2, AcquistoAbbonamentoRapidoToolStripMenuItem, RinnovoAbbonamentoRapidoToolStripMenuItem, InserisciChiaveDiRegistrazioneToolStripMenuItem, DatiLicenzaXTTSMI, ToolStripMenuItem1, InformazioniSuSyriRenToolStripMenuItem})
        HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(HelpToolStripMenuItem, "HelpToolStripMenuItem")
        ' TSMI_GuidaDelProgramma
        resources.ApplyResources(TSMI_GuidaDelProgramma, "TSMI_GuidaDelProgramma")
        TSMI_GuidaDelProgramma.Name = "TSMI_GuidaDelProgramma"
        ' TSMI_News
        resources.ApplyResources(TSMI_News, "TSMI_News")
        TSMI_News.Name = "TSMI_News"
        ' AreaClientiToolStripMenuItem
        resources.ApplyResources(AreaClientiToolStripMenuItem, "AreaClientiToolStripMenuItem")
        AreaClientiToolStripMenuItem.Name = "AreaClientiToolStripMenuItem"
        ' YoutubeToolStripMenuItem
        resources.ApplyResources(YoutubeToolStripMenuItem, "YoutubeToolStripMenuItem")
        YoutubeToolStripMenuItem.Name = "YoutubeToolStripMenuItem"
        ' TSMI_AperturaContoBeftair
        resources.ApplyResources(TSMI_AperturaContoBeftair, "TSMI_AperturaContoBeftair")
        TSMI_AperturaContoBeftair.Name = "TSMI_AperturaContoBeftair"
        ' GiocoResponsabileToolStripMenuItem
        resources.ApplyResources(GiocoResponsabileToolStripMenuItem, "GiocoResponsabileToolStripMenuItem")
        GiocoResponsabileToolStripMenuItem.Name = "GiocoResponsabileToolStripMenuItem"
        ' GuidaExchangeTSMI
        resources.ApplyResources(GuidaExchangeTSMI, "GuidaExchangeTSMI")
        GuidaExchangeTSMI.Name = "GuidaExchangeTSMI"
        ' BetfairChargesToolStripMenuItem
        BetfairChargesToolStripMenuItem.Name = "BetfairChargesToolStripMenuItem"
        resources.ApplyResources(BetfairChargesToolStripMenuItem, "BetfairChargesToolStripMenuItem")
        ' InformazioniBFTSMI
        InformazioniBFTSMI.Name = "InformazioniBFTSMI"
        resources.ApplyResources(InformazioniBFTSMI, "InformazioniBFTSMI")
        ' ToolStripMenuItem2
        ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(ToolStripMenuItem2, "ToolStripMenuItem2")
        ' AcquistoAbbonamentoRapidoToolStripMenuItem
        resources.ApplyResources(AcquistoAbbonamentoRapidoToolStripMenuItem, "AcquistoAbbonamentoRapidoToolStripMenuItem")
        AcquistoAbbonamentoRapidoToolStripMenuItem.Name = "AcquistoAbbonamentoRapidoToolStripMenuItem"
        ' RinnovoAbbonamentoRapidoToolStripMenuItem
        resources.ApplyResources(RinnovoAbbonamentoRapidoToolStripMenuItem, "RinnovoAbbonamentoRapidoToolStripMenuItem")
        RinnovoAbbonamentoRapidoToolStripMenuItem.Name = "RinnovoAbbonamentoRapidoToolStripMenuItem"
        ' InserisciChiaveDiRegistrazioneToolStripMenuItem
        resources.ApplyResources(InserisciChiaveDiRegistrazioneToolStripMenuItem, "InserisciChiaveDiRegistrazioneToolStripMenuItem")
        InserisciChiaveDiRegistrazioneToolStripMenuItem.Name = "InserisciChiaveDiRegistrazioneToolStripMenuItem"
        ' DatiLicenzaXTTSMI
        DatiLicenzaXTTSMI.Name = "DatiLicenzaXTTSMI"
        resources.ApplyResources(DatiLicenzaXTTSMI, "DatiLicenzaXTTSMI")
        ' ToolStripMenuItem1
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(ToolStripMenuItem1, "ToolStripMenuItem1")
        ' InformazioniSuSyriRenToolStripMenuItem
        resources.ApplyResources(InformazioniSuSyriRenToolStripMenuItem, "InformazioniSuSyriRenToolStripMenuItem")
        InformazioniSuSyriRenToolStripMenuItem.Name = "InformazioniSuSyriRenToolStripMenuItem"
        ' StatusStrip1
        StatusStrip1.ImageScalingSize = New Size(20, 20)
        StatusStrip1.Items.AddRange(New ToolStripItem() {TSS_Login, Status_Account, Status_Account2, TSS_AggiornaSaldo, TSL_idutente, ToolStripStatusLabel1, TSSL_Status, TSL_Simulazione, TSSL_Processors, TSSL_Segnali, TSSL_Monitorati, TSStatoDati, TSSTimerSessione, TSS_Connessione, TSSL_Sounds})
        resources.ApplyResources(StatusStrip1, "StatusStrip1")
        StatusStrip1.Name = "StatusStrip1"
        HelpProvider1.SetShowHelp(StatusStrip1, CBool(resources.GetObject("StatusStrip1.ShowHelp")))
        StatusStrip1.ShowItemToolTips = True
        ' TSS_Login
        TSS_Login.Margin = New Padding(5, 2, 5, 0)
        TSS_Login.Name = "TSS_Login"
        resources.ApplyResources(TSS_Login, "TSS_Login")
        TSS_Login.ToolTipText = My.Resources.RisorseBT.Eseguire_Accesso
        ' Status_Account
        Status_Account.BorderSides = ToolStripStatusLabelBorderSides.Left
        resources.ApplyResources(Status_Account, "Status_Account")
        Status_Account.Name = "Status_Account"
        ' Status_Account2
        Status_Account2.Name = "Status_Account2"
        resources.ApplyResources(Status_Account2, "Status_Account2")
        ' TSS_AggiornaSaldo
        TSS_AggiornaSaldo.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSS_AggiornaSaldo, "TSS_AggiornaSaldo")
        TSS_AggiornaSaldo.Name = "TSS_AggiornaSaldo"
        TSS_AggiornaSaldo.ShowDropDownArrow = False
        ' TSL_idutente
        TSL_idutente.Name = "TSL_idutente"
        resources.ApplyResources(TSL_idutente, "TSL_idutente")
        ' ToolStripStatusLabel1
        ToolStripStatusLabel1.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(ToolStripStatusLabel1, "ToolStripStatusLabel1")
        ' TSSL_Status
        TSSL_Status.BorderSides = ToolStripStatusLabelBorderSides.Left
        TSSL_Status.Name = "TSSL_Status"
        resources.ApplyResources(TSSL_Status, "TSSL_Status")
        TSSL_Status.Spring = True
        ' TSL_Simulazione
        TSL_Simulazione.BackColor = Color.FromArgb(CByte(255), CByte(128), CByte(0))
        TSL_Simulazione.Name = "TSL_Simulazione"
        resources.ApplyResources(TSL_Simulazione, "TSL_Simulazione")
        TSL_Simulazione.Tag = "ncs"
        ' TSSL_Processors
        TSSL_Processors.BackColor = Color.DeepSkyBlue
        TSSL_Processors.Name = "TSSL_Processors"
        resources.ApplyResources(TSSL_Processors, "TSSL_Processors")
        TSSL_Processors.Tag = "ncs"
        ' TSSL_Segnali
        TSSL_Segnali.Name = "TSSL_Segnali"
        resources.ApplyResources(TSSL_Segnali, "TSSL_Segnali")
        ' TSSL_Monitorati
        TSSL_Monitorati.BorderSides = ToolStripStatusLabelBorderSides.Left Or ToolStripStatusLabelBorderSides.Right
        TSSL_Monitorati.Name = "TSSL_Monitorati"
        resources.ApplyResources(TSSL_Monitorati, "TSSL_Monitorati")
        ' TSStatoDati
        TSStatoDati.Margin = New Padding(3, 3, 3, 2)
        TSStatoDati.Name = "TSStatoDati"
        resources.ApplyResources(TSStatoDati, "TSStatoDati")
        ' TSSTimerSessione
        TSSTimerSessione.Name = "TSSTimerSessione"
        resources.ApplyResources(TSSTimerSessione, "TSSTimerSessione")
        ' TSS_Connessione
        TSS_Connessione.DisplayStyle = ToolStripItemDisplayStyle.Image
        TSS_Connessione.Margin = New Padding(3, 3, 3, 2)
        TSS_Connessione.Name = "TSS_Connessione"
        resources.ApplyResources(TSS_Connessione, "TSS_Connessione")
        ' TSSL_Sounds
        resources.ApplyResources(TSSL_Sounds, "TSSL_Sounds")
        TSSL_Sounds.Name = "TSSL_Sounds"
        ' tmrKeepAlive
        tmrKeepAlive.Interval = 900000
        ' ToolStrip1
        ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip1.ImageScalingSize = New Size(20, 20)
        ToolStrip1.Items.AddRange(New ToolStripItem() {TSBSelettoreEventi, TSBFiltroMercati, TSBMonitorMercati, TSB_TabelloneMercati, TSBStatoOrdini, TSB_TT, TSB_Automazione, ToolStripSeparator1, TSB_BTOpzioni, TSB_OpzioniSL, TSB_Fillorkill, TSB_StopLoss, TSB_CancNonAbbSel, TSDDB_Ripeti, ComboOffset, ToolStripButtonSmart, ToolStripButtonTrading, ToolStripSeparator2, TSBConfermaScomm, ToolStripSeparator4, TSCmbPersistenza, TSLabelPersistenza, ToolStripSeparator5, TSBANCAText, TSDD_TipoStakeBanca, ToolStripSeparator3, TSPUNTAText, TSDD_TipoStakePunta})
        resources.ApplyResources(ToolStrip1, "ToolStrip1")
        ToolStrip1.Name = "ToolStrip1"
        HelpProvider1.SetShowHelp(ToolStrip1, CBool(resources.GetObject("ToolStrip1.ShowHelp")))
        ' TSBSelettoreEventi
        TSBSelettoreEventi.Checked = True
        TSBSelettoreEventi.CheckOnClick = True
        TSBSelettoreEventi.CheckState = CheckState.Checked
        TSBSelettoreEventi.ForeColor = SystemColors.ControlText
        resources.ApplyResources(TSBSelettoreEventi, "TSBSelettoreEventi")
        TSBSelettoreEventi.Name = "TSBSelettoreEventi"
        ' TSBFiltroMercati
        resources.ApplyResources(TSBFiltroMercati, "TSBFiltroMercati")
        TSBFiltroMercati.Name = "TSBFiltroMercati"
        ' TSBMonitorMercati
        resources.ApplyResources(TSBMonitorMercati, "TSBMonitorMercati")
        TSBMonitorMercati.Name = "TSBMonitorMercati"
        ' TSB_TabelloneMercati
        resources.ApplyResources(TSB_TabelloneMercati, "TSB_TabelloneMercati")
        TSB_TabelloneMercati.Name = "TSB_TabelloneMercati"
        ' TSBStatoOrdini
        resources.ApplyResources(TSBStatoOrdini, "TSBStatoOrdini")
        TSBStatoOrdini.Name = "TSBStatoOrdini"
        ' TSB_TT
        resources.ApplyResources(TSB_TT, "TSB_TT")
        TSB_TT.Name = "TSB_TT"
        ' TSB_Automazione
        resources.ApplyResources(TSB_Automazione, "TSB_Automazione")
        TSB_Automazione.Name = "TSB_Automazione"
        ' ToolStripSeparator1
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(ToolStripSeparator1, "ToolStripSeparator1")
        ' TSB_BTOpzioni
        resources.ApplyResources(TSB_BTOpzioni, "TSB_BTOpzioni")
        TSB_BTOpzioni.Name = "TSB_BTOpzioni"
        ' TSB_OpzioniSL
        TSB_OpzioniSL.Alignment = ToolStripItemAlignment.Right
        TSB_OpzioniSL.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_OpzioniSL, "TSB_OpzioniSL")
        TSB_OpzioniSL.Name = "TSB_OpzioniSL"
        ' TSB_Fillorkill
        TSB_Fillorkill.Alignment = ToolStripItemAlignment.Right
        TSB_Fillorkill.CheckOnClick = True
        TSB_Fillorkill.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Fillorkill, "TSB_Fillorkill")
        TSB_Fillorkill.Name = "TSB_Fillorkill"
        ' TSB_StopLoss
        TSB_StopLoss.Alignment = ToolStripItemAlignment.Right
        TSB_StopLoss.CheckOnClick = True
        TSB_StopLoss.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSB_StopLoss, "TSB_StopLoss")
        TSB_StopLoss.Name = "TSB_StopLoss"
        ' TSB_CancNonAbbSel
        TSB_CancNonAbbSel.Alignment = ToolStripItemAlignment.Right
        TSB_CancNonAbbSel.CheckOnClick = True
        TSB_CancNonAbbSel.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_CancNonAbbSel, "TSB_CancNonAbbSel")
        TSB_CancNonAbbSel.Name = "TSB_CancNonAbbSel"
        ' TSDDB_Ripeti
        TSDDB_Ripeti.Alignment = ToolStripItemAlignment.Right
        TSDDB_Ripeti.DropDownItems.AddRange(New ToolStripItem() {TSCB_Ripetizioni})
        resources.ApplyResources(TSDDB_Ripeti, "TSDDB_Ripeti")
        TSDDB_Ripeti.Name = "TSDDB_Ripeti"
        ' TSCB_Ripetizioni
        TSCB_Ripetizioni.DropDownStyle = ComboBoxStyle.DropDownList
        TSCB_Ripetizioni.DropDownWidth = 140
        resources.ApplyResources(TSCB_Ripetizioni, "TSCB_Ripetizioni")
        TSCB_Ripetizioni.Name = "TSCB_Ripetizioni"
        ' ComboOffset
        ComboOffset.Alignment = ToolStripItemAlignment.Right
        ComboOffset.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(ComboOffset, "ComboOffset")
        ComboOffset.Name = "ComboOffset"
        ' ToolStripButtonSmart
        ToolStripButtonSmart.Alignment = ToolStripItemAlignment.Right
        ToolStripButtonSmart.CheckOnClick = True
        ToolStripButtonSmart.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(ToolStripButtonSmart, "ToolStripButtonSmart")
        ToolStripButtonSmart.Name = "ToolStripButtonSmart"
        ' ToolStripButtonTrading
        ToolStripButtonTrading.Alignment = ToolStripItemAlignment.Right
        ToolStripButtonTrading.CheckOnClick = True
        ToolStripButtonTrading.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(ToolStripButtonTrading, "ToolStripButtonTrading")
        ToolStripButtonTrading.Name = "ToolStripButtonTrading"
        ' ToolStripSeparator2
        ToolStripSeparator2.Alignment = ToolStripItemAlignment.Right
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(ToolStripSeparator2, "ToolStripSeparator2")
        ' TSBConfermaScomm
        TSBConfermaScomm.Alignment = ToolStripItemAlignment.Right
        TSBConfermaScomm.Checked = True
        TSBConfermaScomm.CheckOnClick = True
        TSBConfermaScomm.CheckState = CheckState.Checked
        TSBConfermaScomm.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSBConfermaScomm, "TSBConfermaScomm")
        TSBConfermaScomm.Name = "TSBConfermaScomm"
        ' ToolStripSeparator4
        ToolStripSeparator4.Alignment = ToolStripItemAlignment.Right
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(ToolStripSeparator4, "ToolStripSeparator4")
        ' TSCmbPersistenza
        TSCmbPersistenza.Alignment = ToolStripItemAlignment.Right
        TSCmbPersistenza.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(TSCmbPersistenza, "TSCmbPersistenza")
        TSCmbPersistenza.Items.AddRange(New Object() {resources.GetString("TSCmbPersistenza.Items"), resources.GetString("TSCmbPersistenza.Items1")})
        TSCmbPersistenza.Name = "TSCmbPersistenza"
        ' TSLabelPersistenza
        TSLabelPersistenza.Alignment = ToolStripItemAlignment.Right
        TSLabelPersistenza.Name = "TSLabelPersistenza"
        resources.ApplyResources(TSLabelPersistenza, "TSLabelPersistenza")
        ' ToolStripSeparator5
        ToolStripSeparator5.Alignment = ToolStripItemAlignment.Right
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(ToolStripSeparator5, "ToolStripSeparator5")
        ' TSBANCAText
        TSBANCAText.Alignment = ToolStripItemAlignment.Right
        TSBANCAText.BackColor = Color.White
        TSBANCAText.Name = "TSBANCAText"
        TSBANCAText.Overflow = ToolStripItemOverflow.Never
        TSBANCAText.ShortcutsEnabled = False
        resources.ApplyResources(TSBANCAText, "TSBANCAText")
        ' TSDD_TipoStakeBanca
        TSDD_TipoStakeBanca.Alignment = ToolStripItemAlignment.Right
        TSDD_TipoStakeBanca.DropDownItems.AddRange(New ToolStripItem() {StakeBancaToolStripMenuItem, ResponsabilitàToolStripMenuItem, ProfittoTickToolStripMenuItemB, PayoutBToolStripMenuItem, SaldoBancaToolStripMenuItem})
        resources.ApplyResources(TSDD_TipoStakeBanca, "TSDD_TipoStakeBanca")
        TSDD_TipoStakeBanca.Name = "TSDD_TipoStakeBanca"
        TSDD_TipoStakeBanca.Overflow = ToolStripItemOverflow.Never
        TSDD_TipoStakeBanca.Tag = "S"
        ' StakeBancaToolStripMenuItem
        resources.ApplyResources(StakeBancaToolStripMenuItem, "StakeBancaToolStripMenuItem")
        StakeBancaToolStripMenuItem.Name = "StakeBancaToolStripMenuItem"
        StakeBancaToolStripMenuItem.Tag = "S"
        ' ResponsabilitàToolStripMenuItem
        resources.ApplyResources(ResponsabilitàToolStripMenuItem, "ResponsabilitàToolStripMenuItem")
        ResponsabilitàToolStripMenuItem.Name = "ResponsabilitàToolStripMenuItem"
        ResponsabilitàToolStripMenuItem.Tag = "L"
        ' ProfittoTickToolStripMenuItemB
        resources.ApplyResources(ProfittoTickToolStripMenuItemB, "ProfittoTickToolStripMenuItemB")
        ProfittoTickToolStripMenuItemB.Name = "ProfittoTickToolStripMenuItemB"
        ProfittoTickToolStripMenuItemB.Tag = "T"
        ' PayoutBToolStripMenuItem
        resources.ApplyResources(PayoutBToolStripMenuItem, "PayoutBToolStripMenuItem")
        PayoutBToolStripMenuItem.Name = "PayoutBToolStripMenuItem"
        PayoutBToolStripMenuItem.Tag = "Y"
        ' SaldoBancaToolStripMenuItem
        resources.ApplyResources(SaldoBancaToolStripMenuItem, "SaldoBancaToolStripMenuItem")
        SaldoBancaToolStripMenuItem.Name = "SaldoBancaToolStripMenuItem"
        SaldoBancaToolStripMenuItem.Tag = "D"
        ' ToolStripSeparator3
        ToolStripSeparator3.Alignment = ToolStripItemAlignment.Right
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(ToolStripSeparator3, "ToolStripSeparator3")
        ' TSPUNTAText
        TSPUNTAText.Alignment = ToolStripItemAlignment.Right
        TSPUNTAText.BackColor = Color.White
        TSPUNTAText.Name = "TSPUNTAText"
        TSPUNTAText.Overflow = ToolStripItemOverflow.Never
        TSPUNTAText.ShortcutsEnabled = False
        resources.ApplyResources(TSPUNTAText, "TSPUNTAText")
        ' TSDD_TipoStakePunta
        TSDD_TipoStakePunta.Alignment = ToolStripItemAlignment.Right
        TSDD_TipoStakePunta.DropDownItems.AddRange(New ToolStripItem() {StakePuntaToolStripMenuItem, ProfittoToolStripMenuItem, ProfittoTickToolStripMenuItemP, PayoutPToolStripMenuItem, SaldoPuntaToolStripMenuItem})
        resources.ApplyResources(TSDD_TipoStakePunta, "TSDD_TipoStakePunta")
        TSDD_TipoStakePunta.Name = "TSDD_TipoStakePunta"
        TSDD_TipoStakePunta.Overflow = ToolStripItemOverflow.Never
        TSDD_TipoStakePunta.Tag = "S"
        ' StakePuntaToolStripMenuItem
        resources.ApplyResources(StakePuntaToolStripMenuItem, "StakePuntaToolStripMenuItem")
        StakePuntaToolStripMenuItem.Name = "StakePuntaToolStripMenuItem"
        StakePuntaToolStripMenuItem.Tag = "S"
        ' ProfittoToolStripMenuItem
        resources.ApplyResources(ProfittoToolStripMenuItem, "ProfittoToolStripMenuItem")
        ProfittoToolStripMenuItem.Name = "ProfittoToolStripMenuItem"
        ProfittoToolStripMenuItem.Tag = "P"
        ' ProfittoTickToolStripMenuItemP
        resources.ApplyResources(ProfittoTickToolStripMenuItemP, "ProfittoTickToolStripMenuItemP")
        ProfittoTickToolStripMenuItemP.Name = "ProfittoTickToolStripMenuItemP"
        ProfittoTickToolStripMenuItemP.Tag = "T"
        ' PayoutPToolStripMenuItem
        resources.ApplyResources(PayoutPToolStripMenuItem, "PayoutPToolStripMenuItem")
        PayoutPToolStripMenuItem.Name = "PayoutPToolStripMenuItem"
        PayoutPToolStripMenuItem.Tag = "Y"
        ' SaldoPuntaToolStripMenuItem
        resources.ApplyResources(SaldoPuntaToolStripMenuItem, "SaldoPuntaToolStripMenuItem")
        SaldoPuntaToolStripMenuItem.Name = "SaldoPuntaToolStripMenuItem"
        SaldoPuntaToolStripMenuItem.Tag = "D"
        ' MenuStakes
        MenuStakes.ImageScalingSize = New Size(20, 20)
        MenuStakes.Name = "MenuStakes"
        HelpProvider1.SetShowHelp(MenuStakes, CBool(resources.GetObject("MenuStakes.ShowHelp")))
        resources.ApplyResources(MenuStakes, "MenuStakes")
        ' ToolStripNews
        ToolStripNews.BackColor = Color.Goldenrod
        ToolStripNews.Items.AddRange(New ToolStripItem() {TSL_Notizia, TSB_Notizia, TSL_News_Counter})
        resources.ApplyResources(ToolStripNews, "ToolStripNews")
        ToolStripNews.Name = "ToolStripNews"
        HelpProvider1.SetShowHelp(ToolStripNews, CBool(resources.GetObject("ToolStripNews.ShowHelp")))
        ' TSL_Notizia
        resources.ApplyResources(TSL_Notizia, "TSL_Notizia")
        TSL_Notizia.ForeColor = Color.White
        TSL_Notizia.Name = "TSL_Notizia"
        TSL_Notizia.Tag = "ncs"
        ' TSB_Notizia
        TSB_Notizia.BackColor = SystemColors.ControlLight
        TSB_Notizia.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSB_Notizia, "TSB_Notizia")
        TSB_Notizia.Name = "TSB_Notizia"
        ' TSL_News_Counter
        TSL_News_Counter.Alignment = ToolStripItemAlignment.Right
        resources.ApplyResources(TSL_News_Counter, "TSL_News_Counter")
        TSL_News_Counter.ForeColor = SystemColors.ButtonHighlight
        TSL_News_Counter.Name = "TSL_News_Counter"
        ' tmrMonitorAPI
        tmrMonitorAPI.Enabled = True
        tmrMonitorAPI.Interval = 1000
        ' tmrSaldo
        tmrSaldo.Interval = 10000
        ' ImlFlags
        ImlFlags.ColorDepth = ColorDepth.Depth16Bit
        ImlFlags.ImageStream = CType(resources.GetObject("ImlFlags.ImageStream"), ImageListStreamer)
        ImlFlags.TransparentColor = Color.Transparent
        ImlFlags.Images.SetKeyName(0, "JP")
        ImlFlags.Images.SetKeyName(1, "IT")
        ImlFlags.Images.SetKeyName(2, "KR")
        ImlFlags.Images.SetKeyName(3, "IE")
        ImlFlags.Images.SetKeyName(4, "AR")
        ImlFlags.Images.SetKeyName(5, "BR")
        ImlFlags.Images.SetKeyName(6, "CL")
        ImlFlags.Images.SetKeyName(7, "CN")
        ImlFlags.Images.SetKeyName(8, "CO")
        ImlFlags.Images.SetKeyName(9, "CR")
        ImlFlags.Images.SetKeyName(10, "DE")
        ImlFlags.Images.SetKeyName(11, "ES")
        ImlFlags.Images.SetKeyName(12, "FI")
        ImlFlags.Images.SetKeyName(13, "FR")
        ImlFlags.Images.SetKeyName(14, "DZ")
        ImlFlags.Images.SetKeyName(15, "CS")
        ImlFlags.Images.SetKeyName(16, "DK")
        ImlFlags.Images.SetKeyName(17, "EC")
        ImlFlags.Images.SetKeyName(18, "GB")
        ImlFlags.Images.SetKeyName(19, "GT")
        ImlFlags.Images.SetKeyName(20, "HR")
        ImlFlags.Images.SetKeyName(21, "JO")
        ImlFlags.Images.SetKeyName(22, "MX")
        ImlFlags.Images.SetKeyName(23, "PE")
        ImlFlags.Images.SetKeyName(24, "RO")
        ImlFlags.Images.SetKeyName(25, "SE")
        ImlFlags.Images.SetKeyName(26, "UY")
        ImlFlags.Images.SetKeyName(27, "US")
        ImlFlags.Images.SetKeyName(28, "PA")
        ImlFlags.Images.SetKeyName(29, "LT")
        ImlFlags.Images.SetKeyName(30, "MY")
        ImlFlags.Images.SetKeyName(31, "PY")
        ImlFlags.Images.SetKeyName(32, "UA")
        ImlFlags.Images.SetKeyName(33, "PT")
        ImlFlags.Images.SetKeyName(34, "TR")
        ImlFlags.Images.SetKeyName(35, "NL")
        ImlFlags.Images.SetKeyName(36, "BE")
        ImlFlags.Images.SetKeyName(37, "CH")
        ImlFlags.Images.SetKeyName(38, "AT")
        ImlFlags.Images.SetKeyName(39, "LV")
        ImlFlags.Images.SetKeyName(40, "BG")
        ImlFlags.Images.SetKeyName(41, "PL")
        ImlFlags.Images.SetKeyName(42, "CZ")
        ImlFlags.Images.SetKeyName(43, "NO")
        ImlFlags.Images.SetKeyName(44, "GR")
        ImlFlags.Images.SetKeyName(45, "SK")
        ImlFlags.Images.SetKeyName(46, "SI")
        ImlFlags.Images.SetKeyName(47, "BO")
        ImlFlags.Images.SetKeyName(48, "HU")
        ImlFlags.Images.SetKeyName(49, "AMICHEVOLE")
        ImlFlags.Images.SetKeyName(50, "CHAMPIONS")
        ImlFlags.Images.SetKeyName(51, "EE")
        ImlFlags.Images.SetKeyName(52, "IL")
        ImlFlags.Images.SetKeyName(53, "TN")
        ImlFlags.Images.SetKeyName(54, "MA")
        ImlFlags.Images.SetKeyName(55, "VE")
        ImlFlags.Images.SetKeyName(56, "AZ")
        ImlFlags.Images.SetKeyName(57, "MT")
        ImlFlags.Images.SetKeyName(58, "TJ")
        ImlFlags.Images.SetKeyName(59, "HN")
        ImlFlags.Images.SetKeyName(60, "TH")
        ImlFlags.Images.SetKeyName(61, "PS")
        ImlFlags.Images.SetKeyName(62, "SG")
        ImlFlags.Images.SetKeyName(63, "KW")
        ImlFlags.Images.SetKeyName(64, "IS")
        ImlFlags.Images.SetKeyName(65, "CONMEBOL")
        ImlFlags.Images.SetKeyName(66, "AU")
        ImlFlags.Images.SetKeyName(67, "BH")
        ImlFlags.Images.SetKeyName(68, "CONFERENCE")
        ImlFlags.Images.SetKeyName(69, "EULEAGUE")
        ImlFlags.Images.SetKeyName(70, "EG")
        ImlFlags.Images.SetKeyName(71, "BA")
        ImlFlags.Images.SetKeyName(72, "MK")
        ImlFlags.Images.SetKeyName(73, "JM")
        ImlFlags.Images.SetKeyName(74, "NI")
        ImlFlags.Images.SetKeyName(75, "HK")
        ImlFlags.Images.SetKeyName(76, "AM")
        ImlFlags.Images.SetKeyName(77, "KE")
        ImlFlags.Images.SetKeyName(78, "SV")
        ImlFlags.Images.SetKeyName(79, "NI")
        ImlFlags.Images.SetKeyName(80, "GE")
        ImlFlags.Images.SetKeyName(81, "AD")
        ImlFlags.Images.SetKeyName(82, "RW")
        ImlFlags.Images.SetKeyName(83, "UA")
        ImlFlags.Images.SetKeyName(84, "ID")
        ImlFlags.Images.SetKeyName(85, "LY")
        ImlFlags.Images.SetKeyName(86, "OM")
        ImlFlags.Images.SetKeyName(87, "CM")
        ImlFlags.Images.SetKeyName(88, "MU")
        ImlFlags.Images.SetKeyName(89, "SM")
        ImlFlags.Images.SetKeyName(90, "LU")
        ImlFlags.Images.SetKeyName(91, "LS")
        ImlFlags.Images.SetKeyName(92, "FJ")
        ImlFlags.Images.SetKeyName(93, "BI")
        ImlFlags.Images.SetKeyName(94, "PH")
        ImlFlags.Images.SetKeyName(95, "RU")
        ImlFlags.Images.SetKeyName(96, "CY")
        ImlFlags.Images.SetKeyName(97, "AO")
        ImlFlags.Images.SetKeyName(98, "MM")
        ImlFlags.Images.SetKeyName(99, "GI")
        ImlFlags.Images.SetKeyName(100, "LB")
        ImlFlags.Images.SetKeyName(101, "LA")
        ImlFlags.Images.SetKeyName(102, "ZM")
        ImlFlags.Images.SetKeyName(103, "XK")
        ImlFlags.Images.SetKeyName(104, "UG")
        ImlFlags.Images.SetKeyName(105, "BF")
        ImlFlags.Images.SetKeyName(106, "TZ")
        ImlFlags.Images.SetKeyName(107, "GM")
        ImlFlags.Images.SetKeyName(108, "AL")
        ImlFlags.Images.SetKeyName(109, "LR")
        ImlFlags.Images.SetKeyName(110, "MR")
        ImlFlags.Images.SetKeyName(111, "NO")
        ImlFlags.Images.SetKeyName(112, "AE")
        ImlFlags.Images.SetKeyName(113, "IR")
        ImlFlags.Images.SetKeyName(114, "AR")
        ImlFlags.Images.SetKeyName(115, "CS")
        ImlFlags.Images.SetKeyName(116, "QA")
        ImlFlags.Images.SetKeyName(117, "AZ")
        ImlFlags.Images.SetKeyName(118, "IC")
        ImlFlags.Images.SetKeyName(119, "GB-WLS")
        ImlFlags.Images.SetKeyName(120, "IQ")
        ImlFlags.Images.SetKeyName(121, "GH")
        ImlFlags.Images.SetKeyName(122, "ET")
        ImlFlags.Images.SetKeyName(123, "SD")
        ImlFlags.Images.SetKeyName(124, "UZ")
        ImlFlags.Images.SetKeyName(125, "FI")
        ImlFlags.Images.SetKeyName(126, "LT")
        ImlFlags.Images.SetKeyName(127, "CALCIO")
        ImlFlags.Images.SetKeyName(128, "CD")
        ImlFlags.Images.SetKeyName(129, "GB-NIR")
        ImlFlags.Images.SetKeyName(130, "PY")
        ImlFlags.Images.SetKeyName(131, "GB-SCT")
        ImlFlags.Images.SetKeyName(132, "AW")
        ImlFlags.Images.SetKeyName(133, "KZ")
        ImlFlags.Images.SetKeyName(134, "BY")
        ImlFlags.Images.SetKeyName(135, "MD")
        ImlFlags.Images.SetKeyName(136, "FO")
        ImlFlags.Images.SetKeyName(137, "ME")
        ImlFlags.Images.SetKeyName(138, "NG")
        ImlFlags.Images.SetKeyName(139, "GN")
        ImlFlags.Images.SetKeyName(140, "MN")
        ImlFlags.Images.SetKeyName(141, "SN")
        ImlFlags.Images.SetKeyName(142, "MO")
        ImlFlags.Images.SetKeyName(143, "SN")
        ImlFlags.Images.SetKeyName(144, "ZW")
        ImlFlags.Images.SetKeyName(145, "KG")
        ImlFlags.Images.SetKeyName(146, "SY")
        ImlFlags.Images.SetKeyName(147, "VN")
        ImlFlags.Images.SetKeyName(148, "ML")
        ImlFlags.Images.SetKeyName(149, "TM")
        ImlFlags.Images.SetKeyName(150, "TW")
        ImlFlags.Images.SetKeyName(151, "MW")
        ImlFlags.Images.SetKeyName(152, "CN")
        ImlFlags.Images.SetKeyName(153, "TJ")
        ImlFlags.Images.SetKeyName(154, "GA")
        ImlFlags.Images.SetKeyName(155, "BD")
        ImlFlags.Images.SetKeyName(156, "CA")
        ImlFlags.Images.SetKeyName(157, "JO")
        ImlFlags.Images.SetKeyName(158, "BT")
        ImlFlags.Images.SetKeyName(159, "CG")
        ImlFlags.Images.SetKeyName(160, "MV")
        ImlFlags.Images.SetKeyName(161, "COPASUD")
        ImlFlags.Images.SetKeyName(162, "CONCACAF")
        ImlFlags.Images.SetKeyName(163, "QUAL_EURO")
        ImlFlags.Images.SetKeyName(164, "FOOTBALLAM")
        ImlFlags.Images.SetKeyName(165, "YOUTH_LEAGUE")
        ImlFlags.Images.SetKeyName(166, "KH")
        ImlFlags.Images.SetKeyName(167, "NZ")
        ImlFlags.Images.SetKeyName(168, "CW")
        ImlFlags.Images.SetKeyName(169, "GOLF")
        ImlFlags.Images.SetKeyName(170, "ICEHOCKEY")
        ImlFlags.Images.SetKeyName(171, "CRICKET")
        ImlFlags.Images.SetKeyName(172, "DARTS")
        ImlFlags.Images.SetKeyName(173, "BOXING")
        ImlFlags.Images.SetKeyName(174, "VOLLEY")
        ImlFlags.Images.SetKeyName(175, "CYCLING")
        ImlFlags.Images.SetKeyName(176, "MOTOR")
        ImlFlags.Images.SetKeyName(177, "WINTER")
        ImlFlags.Images.SetKeyName(178, "POLITICS")
        ImlFlags.Images.SetKeyName(179, "GREYHOUND")
        ImlFlags.Images.SetKeyName(180, "COPPA_AFRICA")
        ImlFlags.Images.SetKeyName(181, "COPPA_ASIA")
        ImlFlags.Images.SetKeyName(182, "ATLANTIC_CUP")
        ImlFlags.Images.SetKeyName(183, "BB")
        ImlFlags.Images.SetKeyName(184, "UEFALEAGUEW")
        ImlFlags.Images.SetKeyName(185, "TT")
        ImlFlags.Images.SetKeyName(186, "DO")
        ImlFlags.Images.SetKeyName(187, "AG")
        ImlFlags.Images.SetKeyName(188, "UEFANATIONS")
        ImlFlags.Images.SetKeyName(189, "FIFA_SERIES")
        ImlFlags.Images.SetKeyName(190, "SNOOKER")
        ImlFlags.Images.SetKeyName(191, "AUSTRALIAN_RULES")
        ImlFlags.Images.SetKeyName(192, "HANDBALL")
        ImlFlags.Images.SetKeyName(193, "ESPORTS")
        ImlFlags.Images.SetKeyName(194, "BASEBALL")
        ImlFlags.Images.SetKeyName(195, "GAELIC")
        ImlFlags.Images.SetKeyName(196, "QUAL_EURO_FEM")
        ImlFlags.Images.SetKeyName(197, "TENNIS")
        ImlFlags.Images.SetKeyName(198, "EURO24")
        ImlFlags.Images.SetKeyName(199, "OLYMPICS")
        ImlFlags.Images.SetKeyName(200, "ATHLETICS")
        ImlFlags.Images.SetKeyName(201, "SWIMMING")
        ImlFlags.Images.SetKeyName(202, "BADMINTON")
        ImlFlags.Images.SetKeyName(203, "BASKET")
        ImlFlags.Images.SetKeyName(204, "TABLETENNIS")
        ImlFlags.Images.SetKeyName(205, "BEACHVOLLEY")
        ImlFlags.Images.SetKeyName(206, "SURFING")
        ImlFlags.Images.SetKeyName(207, "WATERPOLO")
        ImlFlags.Images.SetKeyName(208, "HOCKEY")
        ImlFlags.Images.SetKeyName(209, "RUGBY")
        ImlFlags.Images.SetKeyName(210, "MARTARTS")
        ImlFlags.Images.SetKeyName(211, "SA")
        ImlFlags.Images.SetKeyName(212, "QUAL_EURO_U21")
        ImlFlags.Images.SetKeyName(213, "HORSERACING")
        ImlFlags.Images.SetKeyName(214, "CHESS")
        ImlFlags.Images.SetKeyName(215, "POOL")
        ImlFlags.Images.SetKeyName(216, "YACHTING")
        ImlFlags.Images.SetKeyName(217, "RUGBY_LEAGUE")
        ImlFlags.Images.SetKeyName(218, "SPECIALBETS")
        ImlFlags.Images.SetKeyName(219, "ZA")
        ImlFlags.Images.SetKeyName(220, "IN")
        ImlFlags.Images.SetKeyName(221, "WORLD")
        ImlFlags.Images.SetKeyName(222, "EUROPEI")
        ImlFlags.Images.SetKeyName(223, "GP")
        ImlFlags.Images.SetKeyName(224, "BW")
        ImlFlags.Images.SetKeyName(225, "SR")
        ImlFlags.Images.SetKeyName(226, "OM")
        ImlFlags.Images.SetKeyName(227, "SO")
        ImlFlags.Images.SetKeyName(228, "CURRENTAFFAIRS")
        ImlFlags.Images.SetKeyName(229, "CLUBWC")
        ImlFlags.Images.SetKeyName(230, "CAF")
        ImlFlags.Images.SetKeyName(231, "RS")
        ' tmrHeartBeat
        tmrHeartBeat.Interval = 60000
        ' imlStrategia
        imlStrategia.ColorDepth = ColorDepth.Depth16Bit
        imlStrategia.ImageStream = CType(resources.GetObject("imlStrategia.ImageStream"), ImageListStreamer)
        imlStrategia.TransparentColor = Color.Transparent
        imlStrategia.Images.SetKeyName(0, "S")
        imlStrategia.Images.SetKeyName(1, "R")
        imlStrategia.Images.SetKeyName(2, "C")
        imlStrategia.Images.SetKeyName(3, "A")
        imlStrategia.Images.SetKeyName(4, "AND")
        imlStrategia.Images.SetKeyName(5, "OR")
        imlStrategia.Images.SetKeyName(6, "MINMAX")
        imlStrategia.Images.SetKeyName(7, "CN")
        imlStrategia.Images.SetKeyName(8, "VP")
        imlStrategia.Images.SetKeyName(9, "VPS")
        imlStrategia.Images.SetKeyName(10, "VPP")
        imlStrategia.Images.SetKeyName(11, "VM")
        imlStrategia.Images.SetKeyName(12, "DEC")
        imlStrategia.Images.SetKeyName(13, "INT")
        imlStrategia.Images.SetKeyName(14, "STR")
        imlStrategia.Images.SetKeyName(15, "NOTAND")
        imlStrategia.Images.SetKeyName(16, "NOTOR")
        imlStrategia.Images.SetKeyName(17, "NOTMINMAX")
        imlStrategia.Images.SetKeyName(18, "AZFALSE")
        imlStrategia.Images.SetKeyName(19, "AZ")
        imlStrategia.Images.SetKeyName(20, "ODD")
        imlStrategia.Images.SetKeyName(21, "DATETIME")
        imlStrategia.Images.SetKeyName(22, "IDSELMAIN")
        imlStrategia.Images.SetKeyName(23, "LISTIDSEL")
        imlStrategia.Images.SetKeyName(24, "DASEL")
        imlStrategia.Images.SetKeyName(25, "DAMKT")
        ' HelpProvider1
        resources.ApplyResources(HelpProvider1, "HelpProvider1")
        ' tmrConnectionStatus
        tmrConnectionStatus.Interval = 5000
        ' tmrPulitoreMercati
        tmrPulitoreMercati.Enabled = True
        tmrPulitoreMercati.Interval = 600000
        ' Timer60sec
        Timer60sec.Interval = 60000
        ' tmr1secSCT
        tmr1secSCT.Interval = 1000
        ' frmMain
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(SplitContainerMain)
        Controls.Add(ToolStrip1)
        Controls.Add(ToolStripNews)
        Controls.Add(StatusStrip1)
        Controls.Add(MenuStrip1)
        HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), HelpNavigator))
        IsMdiContainer = True
        KeyPreview = True
        MainMenuStrip = MenuStrip1
        Name = "frmMain"
        HelpProvider1.SetShowHelp(Me, CBool(resources.GetObject("$this.ShowHelp")))
        SplitContainerMain.Panel2.ResumeLayout(False)
        SplitContainerMain.Panel2.PerformLayout()
        CType(SplitContainerMain, ComponentModel.ISupportInitialize).EndInit()
        SplitContainerMain.ResumeLayout(False)
        CType(PicLogoBF, ComponentModel.ISupportInitialize).EndInit()
        CType(picLogoBT, ComponentModel.ISupportInitialize).EndInit()
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ToolStripNews.ResumeLayout(False)
        ToolStripNews.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
End Class
