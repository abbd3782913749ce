Partial Class frmEditAzione
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in "Progettazione Windows Form".  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditAzione))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.lblNomeAzione = New System.Windows.Forms.Label()
        Me.txtNomeAzione = New System.Windows.Forms.TextBox()
        Me.CmbTipoAzione = New System.Windows.Forms.ComboBox()
        Me.lblTipoAzione = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TP1_PiazzaScommessa = New System.Windows.Forms.TabPage()
        Me.PanelPiazza = New System.Windows.Forms.Panel()
        Me.Stake_Piazza = New SyriRen.ctlStakeSelector()
        Me.txtPiazzaTag = New System.Windows.Forms.TextBox()
        Me.lblTag = New System.Windows.Forms.Label()
        Me.chkFOKIstPiazza = New System.Windows.Forms.CheckBox()
        Me.Quota_Scommessa = New SyriRen.ctlSingolaQuota()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbTutteTranneSel = New System.Windows.Forms.RadioButton()
        Me.rbTutteLeSelezioni = New System.Windows.Forms.RadioButton()
        Me.rbSelezioneIndicata = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NUP_Piazza_FokTime = New System.Windows.Forms.NumericUpDown()
        Me.chkpiazzafok = New System.Windows.Forms.CheckBox()
        Me.GroupStopLoss = New System.Windows.Forms.GroupBox()
        Me.CmbDeltaTipoAttivaA = New System.Windows.Forms.ComboBox()
        Me.CmbDeltaTipoPiazzaA = New System.Windows.Forms.ComboBox()
        Me.chkInseguiSL = New System.Windows.Forms.CheckBox()
        Me.chkSmartSL = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NUP_SL_ATTIVA = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkStopLoss = New System.Windows.Forms.CheckBox()
        Me.NUD_Dec_Attiva_A = New System.Windows.Forms.NumericUpDown()
        Me.NUD_Dec_Piazza_A = New SyriRen.ctlUpDownStake()
        Me.NUP_SL_PIAZZA = New System.Windows.Forms.NumericUpDown()
        Me.GroupTrading = New System.Windows.Forms.GroupBox()
        Me.NUD_NR_RIP = New System.Windows.Forms.NumericUpDown()
        Me.chkRipetiSuccesso = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CmbDeltaTipoTrading = New System.Windows.Forms.ComboBox()
        Me.chkSmart = New System.Windows.Forms.CheckBox()
        Me.chkTrading = New System.Windows.Forms.CheckBox()
        Me.NUP_TicksTrading = New System.Windows.Forms.NumericUpDown()
        Me.NUD_DecTrading = New SyriRen.ctlUpDownStake()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbPuntaBanca = New System.Windows.Forms.ComboBox()
        Me.CmbPersistenza = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TP13_ApriFinestra = New System.Windows.Forms.TabPage()
        Me.PanelApriFinestra = New System.Windows.Forms.Panel()
        Me.rbApriSoloTS = New System.Windows.Forms.RadioButton()
        Me.rbApriSoloGriglia = New System.Windows.Forms.RadioButton()
        Me.rbApriSoloLadder = New System.Windows.Forms.RadioButton()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.rbApriTS = New System.Windows.Forms.RadioButton()
        Me.rbApriLadder = New System.Windows.Forms.RadioButton()
        Me.rbApriGriglia = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TP15_SpostaSc = New System.Windows.Forms.TabPage()
        Me.PanelSposta = New System.Windows.Forms.Panel()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.rbSpostaDaTag = New System.Windows.Forms.RadioButton()
        Me.rbSpostaDaQuota = New System.Windows.Forms.RadioButton()
        Me.labelSpostaTicks = New System.Windows.Forms.Label()
        Me.NUD_SpostaTicks = New System.Windows.Forms.NumericUpDown()
        Me.gb_nuovaquotasposta = New System.Windows.Forms.GroupBox()
        Me.rbSpostaTicks = New System.Windows.Forms.RadioButton()
        Me.rbSpostaQuota = New System.Windows.Forms.RadioButton()
        Me.txtSpostaTag = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Quota_Sposta_Da = New SyriRen.ctlSingolaQuota()
        Me.lblSposta_Lato = New System.Windows.Forms.Label()
        Me.cmbPuntaBancaSposta = New System.Windows.Forms.ComboBox()
        Me.lbl_sposta_DA = New System.Windows.Forms.Label()
        Me.Quota_Sposta_A = New SyriRen.ctlSingolaQuota()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.rbTutteTranneSposta = New System.Windows.Forms.RadioButton()
        Me.rbTutteLeSelSposta = New System.Windows.Forms.RadioButton()
        Me.rbSelIndicataSposta = New System.Windows.Forms.RadioButton()
        Me.TP8_PiazzaScCond = New System.Windows.Forms.TabPage()
        Me.PanelPiazzaScCond = New System.Windows.Forms.Panel()
        Me.txtTagScCond = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Stake_Piazza_Sc_Cond = New SyriRen.ctlStakeSelector()
        Me.Quota_Piazzamento = New SyriRen.ctlSingolaQuota()
        Me.Quota_Attivazione = New SyriRen.ctlSingolaQuota()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkMantieniScCond = New System.Windows.Forms.CheckBox()
        Me.chkInseguiScCond = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmbPuntaBancaScCond = New System.Windows.Forms.ComboBox()
        Me.TP2_CancellaScommessa = New System.Windows.Forms.TabPage()
        Me.PanelCancella = New System.Windows.Forms.Panel()
        Me.lblTagCanc = New System.Windows.Forms.Label()
        Me.gbSottoTipoCanc = New System.Windows.Forms.GroupBox()
        Me.rbNonAbbinateParz = New System.Windows.Forms.RadioButton()
        Me.rbNonAbbIntegre = New System.Windows.Forms.RadioButton()
        Me.rbNonAbbTutte = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RangeQuoteCancella = New SyriRen.ctlRangeQuote()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkCancNonAbb = New System.Windows.Forms.CheckBox()
        Me.chkCancScCond = New System.Windows.Forms.CheckBox()
        Me.chkCancChiusureTrade = New System.Windows.Forms.CheckBox()
        Me.chkCancSL = New System.Windows.Forms.CheckBox()
        Me.chkCancTutteSel = New System.Windows.Forms.CheckBox()
        Me.CmbPuntaBancaCanc = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTagCanc = New System.Windows.Forms.TextBox()
        Me.TP11_Dutching = New System.Windows.Forms.TabPage()
        Me.PanelDutching = New System.Windows.Forms.Panel()
        Me.txtDutchingNomeListaId = New System.Windows.Forms.TextBox()
        Me.lblNomeListaIdDutching = New System.Windows.Forms.Label()
        Me.rbListaSelDaCond = New System.Windows.Forms.RadioButton()
        Me.rbListaSelIndicate = New System.Windows.Forms.RadioButton()
        Me.txtDutchingTag = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CmbDeltaTipo = New System.Windows.Forms.ComboBox()
        Me.NUP_Ticks = New System.Windows.Forms.NumericUpDown()
        Me.CmbPiuMeno = New System.Windows.Forms.ComboBox()
        Me.CmbTipoImportoDutching = New System.Windows.Forms.ComboBox()
        Me.cmbNomiMercatiDutching = New System.Windows.Forms.ComboBox()
        Me.lblDutchingNomiRif = New System.Windows.Forms.Label()
        Me.lblValuta = New System.Windows.Forms.Label()
        Me.chkDutchingFOKIst = New System.Windows.Forms.CheckBox()
        Me.cmbPersistenzaDutching = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblNotaDutching = New System.Windows.Forms.Label()
        Me.BtnSelTutte = New System.Windows.Forms.Button()
        Me.BtnSelNessuna = New System.Windows.Forms.Button()
        Me.lblstakedutching = New System.Windows.Forms.Label()
        Me.chkInvertiDutching = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbCriterioSelezioniDutching = New System.Windows.Forms.ComboBox()
        Me.lblTipoDutching = New System.Windows.Forms.Label()
        Me.CmbTipoDutching = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbDutchingTipoQuote = New System.Windows.Forms.ComboBox()
        Me.lblposizioniDutching = New System.Windows.Forms.Label()
        Me.chkListPosizioniDutching = New System.Windows.Forms.CheckedListBox()
        Me.chkCancScommDutching = New System.Windows.Forms.CheckBox()
        Me.lblLatoDutching = New System.Windows.Forms.Label()
        Me.CmbPuntaBancaDutching = New System.Windows.Forms.ComboBox()
        Me.UDStakeDutching = New SyriRen.ctlUpDownStake()
        Me.txtNomeSVImportoDut = New System.Windows.Forms.TextBox()
        Me.txtFormulaImportoDut = New System.Windows.Forms.TextBox()
        Me.CmbImportoDutVP = New System.Windows.Forms.ComboBox()
        Me.CmbSVDoveImportoDut = New System.Windows.Forms.ComboBox()
        Me.NUP_Dec = New System.Windows.Forms.NumericUpDown()
        Me.TP3_Mostramessaggio = New System.Windows.Forms.TabPage()
        Me.PanelMessaggio = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkSintesi = New System.Windows.Forms.CheckBox()
        Me.txtMessaggio = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbMsgNote = New System.Windows.Forms.RadioButton()
        Me.rbMsgFinOutput = New System.Windows.Forms.RadioButton()
        Me.BtnFileMsg = New System.Windows.Forms.Button()
        Me.chkMsgConData = New System.Windows.Forms.CheckBox()
        Me.txtMsgNomeFile = New System.Windows.Forms.TextBox()
        Me.rbMsgFile = New System.Windows.Forms.RadioButton()
        Me.rbMsgLogAutomazione = New System.Windows.Forms.RadioButton()
        Me.rbMsgFinestra = New System.Windows.Forms.RadioButton()
        Me.TP4_Cashout = New System.Windows.Forms.TabPage()
        Me.PanelCashout = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.NUD_percCO = New System.Windows.Forms.NumericUpDown()
        Me.lblpercCO = New System.Windows.Forms.Label()
        Me.txtCashoutTag = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.gbTipoCO = New System.Windows.Forms.GroupBox()
        Me.rbCO_Selez = New System.Windows.Forms.RadioButton()
        Me.rbCO_Distr = New System.Windows.Forms.RadioButton()
        Me.cmbPersistenzaCashOut = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Quota_Cashout = New SyriRen.ctlSingolaQuota()
        Me.chkCashoutTot = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkcancscomm = New System.Windows.Forms.CheckBox()
        Me.CmbTipoQuotaCashout = New System.Windows.Forms.ComboBox()
        Me.TP5_RiproduciSuono = New System.Windows.Forms.TabPage()
        Me.PanelSuono = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblPercorsoSuono = New System.Windows.Forms.Label()
        Me.TP6_ResettaEsecRegola = New System.Windows.Forms.TabPage()
        Me.PanelResettaRegola = New System.Windows.Forms.Panel()
        Me.lblsecondipausa = New System.Windows.Forms.Label()
        Me.NUD_Pausa = New System.Windows.Forms.NumericUpDown()
        Me.lblRegola = New System.Windows.Forms.Label()
        Me.CmbRegola = New System.Windows.Forms.ComboBox()
        Me.lblPausaRegola = New System.Windows.Forms.Label()
        Me.gbStatoRegola = New System.Windows.Forms.GroupBox()
        Me.rbRegolaAttiva = New System.Windows.Forms.RadioButton()
        Me.rbRegolaDisattiva = New System.Windows.Forms.RadioButton()
        Me.TP7_Email = New System.Windows.Forms.TabPage()
        Me.PanelEmail = New System.Windows.Forms.Panel()
        Me.chkEmailSintesi = New System.Windows.Forms.CheckBox()
        Me.NUPEmail_Port = New System.Windows.Forms.NumericUpDown()
        Me.lblEmailPort = New System.Windows.Forms.Label()
        Me.txtEmailMessage = New System.Windows.Forms.TextBox()
        Me.lblEmailMessage = New System.Windows.Forms.Label()
        Me.lblEmailSubject = New System.Windows.Forms.Label()
        Me.txtEmailSubject = New System.Windows.Forms.TextBox()
        Me.lblEmailToAddress = New System.Windows.Forms.Label()
        Me.txtEmailToAddress = New System.Windows.Forms.TextBox()
        Me.chkEmailSSLTLS = New System.Windows.Forms.CheckBox()
        Me.lblEmailFromAddress = New System.Windows.Forms.Label()
        Me.txtEmailFromAddress = New System.Windows.Forms.TextBox()
        Me.lblEmailFromName = New System.Windows.Forms.Label()
        Me.txtEmailFromName = New System.Windows.Forms.TextBox()
        Me.txtEmailPassword = New System.Windows.Forms.TextBox()
        Me.txtEmailUsername = New System.Windows.Forms.TextBox()
        Me.lblEmailPassword = New System.Windows.Forms.Label()
        Me.lblEmailUser = New System.Windows.Forms.Label()
        Me.txtEmailSmtp = New System.Windows.Forms.TextBox()
        Me.lblemailsmtp = New System.Windows.Forms.Label()
        Me.TP9_ArrestaStrategia = New System.Windows.Forms.TabPage()
        Me.PanelArrestaStrat = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbStratArresta3 = New System.Windows.Forms.RadioButton()
        Me.rbStratArresta2 = New System.Windows.Forms.RadioButton()
        Me.rbStratArresta1 = New System.Windows.Forms.RadioButton()
        Me.rbStratArresta0 = New System.Windows.Forms.RadioButton()
        Me.TP10_Telegram = New System.Windows.Forms.TabPage()
        Me.Panel_Telegram = New System.Windows.Forms.Panel()
        Me.txtMSGTelegram = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TP11_Stored_Values = New System.Windows.Forms.TabPage()
        Me.Panel_Stored_Values = New System.Windows.Forms.Panel()
        Me.chkVMSomma = New System.Windows.Forms.CheckBox()
        Me.gbSVDove = New System.Windows.Forms.GroupBox()
        Me.rbSVDove_Appl = New System.Windows.Forms.RadioButton()
        Me.rbSVDove_Strat = New System.Windows.Forms.RadioButton()
        Me.rbSVDove_SelMkt = New System.Windows.Forms.RadioButton()
        Me.gbSVFisso = New System.Windows.Forms.GroupBox()
        Me.rbSVTipoDateTime = New System.Windows.Forms.RadioButton()
        Me.rbSVTipoOdd = New System.Windows.Forms.RadioButton()
        Me.rbSVTipoDec = New System.Windows.Forms.RadioButton()
        Me.rbSVTipoInt = New System.Windows.Forms.RadioButton()
        Me.rbSVTipoSTR = New System.Windows.Forms.RadioButton()
        Me.NUD_SV_Int = New System.Windows.Forms.NumericUpDown()
        Me.NUD_SV_Dec = New SyriRen.ctlUpDownStake()
        Me.txtSVValore = New System.Windows.Forms.TextBox()
        Me.SVDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.DUD_SVOdd = New System.Windows.Forms.DomainUpDown()
        Me.txtNotaSV = New System.Windows.Forms.TextBox()
        Me.lblNotaSV = New System.Windows.Forms.Label()
        Me.txtSVNome = New System.Windows.Forms.TextBox()
        Me.lblNomeValSV = New System.Windows.Forms.Label()
        Me.gbSV = New System.Windows.Forms.GroupBox()
        Me.lblFormulaSV = New System.Windows.Forms.Label()
        Me.txtFormulaSV = New System.Windows.Forms.TextBox()
        Me.CmbTipoSVSelezione = New System.Windows.Forms.ComboBox()
        Me.cmbTipoSVMercato = New System.Windows.Forms.ComboBox()
        Me.chkSVTutteSel = New System.Windows.Forms.CheckBox()
        Me.rbSV_Mercato = New System.Windows.Forms.RadioButton()
        Me.rbSV_Selezione = New System.Windows.Forms.RadioButton()
        Me.TP12_Add_Preferiti = New System.Windows.Forms.TabPage()
        Me.PanelAddPreferiti = New System.Windows.Forms.Panel()
        Me.txtNotaPref = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TP14_EvidenziaSelezione = New System.Windows.Forms.TabPage()
        Me.PanelEvidenziaSel = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblEvidenziaSel = New System.Windows.Forms.Label()
        Me.NUD_EvidenziaSel = New System.Windows.Forms.NumericUpDown()
        Me.btnEvidColore = New System.Windows.Forms.Button()
        Me.TP16_PiazzaSegnali = New System.Windows.Forms.TabPage()
        Me.Panel_PiazzaSegnali = New System.Windows.Forms.Panel()
        Me.txtProvider = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CmbPersistenzaSegnali = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtPiazzaSuSegnaliTag = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkSegnaliModula = New System.Windows.Forms.CheckBox()
        Me.chkQuotaSegnale = New System.Windows.Forms.CheckBox()
        Me.gb_SegnaliBanca = New System.Windows.Forms.GroupBox()
        Me.chkIgnoraLimitiQuoteBanca = New System.Windows.Forms.CheckBox()
        Me.StakeBancaSegnali = New SyriRen.ctlStakeSelector()
        Me.chkSegnaliBanca = New System.Windows.Forms.CheckBox()
        Me.Quota_Segnale_Banca = New SyriRen.ctlSingolaQuota()
        Me.gb_SegnaliPunta = New System.Windows.Forms.GroupBox()
        Me.chkIgnoraLimitiQuotePunta = New System.Windows.Forms.CheckBox()
        Me.StakePuntaSegnali = New SyriRen.ctlStakeSelector()
        Me.chkSegnaliPunta = New System.Windows.Forms.CheckBox()
        Me.Quota_Segnale_Punta = New SyriRen.ctlSingolaQuota()
        Me.chkSegnaliSoloMaiPiazz = New System.Windows.Forms.CheckBox()
        Me.PanelSelezione = New System.Windows.Forms.Panel()
        Me.Selezione1 = New SyriRen.ctlSelezione()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CmbMercatoAzione = New System.Windows.Forms.ComboBox()
        Me.rbAltroMercato = New System.Windows.Forms.RadioButton()
        Me.rbQuestoMercato = New System.Windows.Forms.RadioButton()
        Me.PanelParametri = New System.Windows.Forms.Panel()
        Me.GroupMercato = New System.Windows.Forms.GroupBox()
        Me.rbTuttiMercatiMonitor = New System.Windows.Forms.RadioButton()
        Me.CmbPriorita = New System.Windows.Forms.ComboBox()
        Me.lblPriorita = New System.Windows.Forms.Label()
        Me.BtnCreaNome = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkAutoRename = New System.Windows.Forms.CheckBox()
        Me.chkNoLog = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.TabControl1.SuspendLayout()
        Me.TP1_PiazzaScommessa.SuspendLayout()
        Me.PanelPiazza.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NUP_Piazza_FokTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupStopLoss.SuspendLayout()
        CType(Me.NUP_SL_ATTIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Dec_Attiva_A, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUP_SL_PIAZZA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTrading.SuspendLayout()
        CType(Me.NUD_NR_RIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUP_TicksTrading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP13_ApriFinestra.SuspendLayout()
        Me.PanelApriFinestra.SuspendLayout()
        Me.TP15_SpostaSc.SuspendLayout()
        Me.PanelSposta.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.NUD_SpostaTicks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_nuovaquotasposta.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TP8_PiazzaScCond.SuspendLayout()
        Me.PanelPiazzaScCond.SuspendLayout()
        Me.TP2_CancellaScommessa.SuspendLayout()
        Me.PanelCancella.SuspendLayout()
        Me.gbSottoTipoCanc.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TP11_Dutching.SuspendLayout()
        Me.PanelDutching.SuspendLayout()
        CType(Me.NUP_Ticks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUP_Dec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP3_Mostramessaggio.SuspendLayout()
        Me.PanelMessaggio.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TP4_Cashout.SuspendLayout()
        Me.PanelCashout.SuspendLayout()
        CType(Me.NUD_percCO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTipoCO.SuspendLayout()
        Me.TP5_RiproduciSuono.SuspendLayout()
        Me.PanelSuono.SuspendLayout()
        Me.TP6_ResettaEsecRegola.SuspendLayout()
        Me.PanelResettaRegola.SuspendLayout()
        CType(Me.NUD_Pausa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStatoRegola.SuspendLayout()
        Me.TP7_Email.SuspendLayout()
        Me.PanelEmail.SuspendLayout()
        CType(Me.NUPEmail_Port, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP9_ArrestaStrategia.SuspendLayout()
        Me.PanelArrestaStrat.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TP10_Telegram.SuspendLayout()
        Me.Panel_Telegram.SuspendLayout()
        Me.TP11_Stored_Values.SuspendLayout()
        Me.Panel_Stored_Values.SuspendLayout()
        Me.gbSVDove.SuspendLayout()
        Me.gbSVFisso.SuspendLayout()
        CType(Me.NUD_SV_Int, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSV.SuspendLayout()
        Me.TP12_Add_Preferiti.SuspendLayout()
        Me.PanelAddPreferiti.SuspendLayout()
        Me.TP14_EvidenziaSelezione.SuspendLayout()
        Me.PanelEvidenziaSel.SuspendLayout()
        CType(Me.NUD_EvidenziaSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP16_PiazzaSegnali.SuspendLayout()
        Me.Panel_PiazzaSegnali.SuspendLayout()
        Me.gb_SegnaliBanca.SuspendLayout()
        Me.gb_SegnaliPunta.SuspendLayout()
        Me.PanelSelezione.SuspendLayout()
        Me.GroupMercato.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.HelpProvider1.SetShowHelp(Me.BtnAnnulla, CType(resources.GetObject("BtnAnnulla.ShowHelp"), Boolean))
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        resources.ApplyResources(Me.BtnOk, "BtnOk")
        Me.BtnOk.Name = "BtnOk"
        Me.HelpProvider1.SetShowHelp(Me.BtnOk, CType(resources.GetObject("BtnOk.ShowHelp"), Boolean))
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'lblNomeAzione
        '
        resources.ApplyResources(Me.lblNomeAzione, "lblNomeAzione")
        Me.lblNomeAzione.Name = "lblNomeAzione"
        Me.HelpProvider1.SetShowHelp(Me.lblNomeAzione, CType(resources.GetObject("lblNomeAzione.ShowHelp"), Boolean))
        '
        'txtNomeAzione
        '
        resources.ApplyResources(Me.txtNomeAzione, "txtNomeAzione")
        Me.txtNomeAzione.Name = "txtNomeAzione"
        Me.HelpProvider1.SetShowHelp(Me.txtNomeAzione, CType(resources.GetObject("txtNomeAzione.ShowHelp"), Boolean))
        '
        'CmbTipoAzione
        '
        resources.ApplyResources(Me.CmbTipoAzione, "CmbTipoAzione")
        Me.CmbTipoAzione.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoAzione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoAzione.FormattingEnabled = True
        Me.CmbTipoAzione.Name = "CmbTipoAzione"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoAzione, CType(resources.GetObject("CmbTipoAzione.ShowHelp"), Boolean))
        '
        'lblTipoAzione
        '
        resources.ApplyResources(Me.lblTipoAzione, "lblTipoAzione")
        Me.lblTipoAzione.Name = "lblTipoAzione"
        Me.HelpProvider1.SetShowHelp(Me.lblTipoAzione, CType(resources.GetObject("lblTipoAzione.ShowHelp"), Boolean))
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TP1_PiazzaScommessa)
        Me.TabControl1.Controls.Add(Me.TP13_ApriFinestra)
        Me.TabControl1.Controls.Add(Me.TP15_SpostaSc)
        Me.TabControl1.Controls.Add(Me.TP8_PiazzaScCond)
        Me.TabControl1.Controls.Add(Me.TP2_CancellaScommessa)
        Me.TabControl1.Controls.Add(Me.TP11_Dutching)
        Me.TabControl1.Controls.Add(Me.TP3_Mostramessaggio)
        Me.TabControl1.Controls.Add(Me.TP4_Cashout)
        Me.TabControl1.Controls.Add(Me.TP5_RiproduciSuono)
        Me.TabControl1.Controls.Add(Me.TP6_ResettaEsecRegola)
        Me.TabControl1.Controls.Add(Me.TP7_Email)
        Me.TabControl1.Controls.Add(Me.TP9_ArrestaStrategia)
        Me.TabControl1.Controls.Add(Me.TP10_Telegram)
        Me.TabControl1.Controls.Add(Me.TP11_Stored_Values)
        Me.TabControl1.Controls.Add(Me.TP12_Add_Preferiti)
        Me.TabControl1.Controls.Add(Me.TP14_EvidenziaSelezione)
        Me.TabControl1.Controls.Add(Me.TP16_PiazzaSegnali)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        '
        'TP1_PiazzaScommessa
        '
        Me.TP1_PiazzaScommessa.Controls.Add(Me.PanelPiazza)
        resources.ApplyResources(Me.TP1_PiazzaScommessa, "TP1_PiazzaScommessa")
        Me.TP1_PiazzaScommessa.Name = "TP1_PiazzaScommessa"
        Me.HelpProvider1.SetShowHelp(Me.TP1_PiazzaScommessa, CType(resources.GetObject("TP1_PiazzaScommessa.ShowHelp"), Boolean))
        Me.TP1_PiazzaScommessa.UseVisualStyleBackColor = True
        '
        'PanelPiazza
        '
        Me.PanelPiazza.Controls.Add(Me.Stake_Piazza)
        Me.PanelPiazza.Controls.Add(Me.txtPiazzaTag)
        Me.PanelPiazza.Controls.Add(Me.lblTag)
        Me.PanelPiazza.Controls.Add(Me.chkFOKIstPiazza)
        Me.PanelPiazza.Controls.Add(Me.Quota_Scommessa)
        Me.PanelPiazza.Controls.Add(Me.GroupBox6)
        Me.PanelPiazza.Controls.Add(Me.Label6)
        Me.PanelPiazza.Controls.Add(Me.NUP_Piazza_FokTime)
        Me.PanelPiazza.Controls.Add(Me.chkpiazzafok)
        Me.PanelPiazza.Controls.Add(Me.GroupStopLoss)
        Me.PanelPiazza.Controls.Add(Me.GroupTrading)
        Me.PanelPiazza.Controls.Add(Me.Label2)
        Me.PanelPiazza.Controls.Add(Me.cmbPuntaBanca)
        Me.PanelPiazza.Controls.Add(Me.CmbPersistenza)
        Me.PanelPiazza.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.PanelPiazza, "PanelPiazza")
        Me.PanelPiazza.Name = "PanelPiazza"
        Me.HelpProvider1.SetShowHelp(Me.PanelPiazza, CType(resources.GetObject("PanelPiazza.ShowHelp"), Boolean))
        '
        'Stake_Piazza
        '
        resources.ApplyResources(Me.Stake_Piazza, "Stake_Piazza")
        Me.Stake_Piazza.Name = "Stake_Piazza"
        Me.HelpProvider1.SetShowHelp(Me.Stake_Piazza, CType(resources.GetObject("Stake_Piazza.ShowHelp"), Boolean))
        '
        'txtPiazzaTag
        '
        resources.ApplyResources(Me.txtPiazzaTag, "txtPiazzaTag")
        Me.txtPiazzaTag.Name = "txtPiazzaTag"
        Me.HelpProvider1.SetShowHelp(Me.txtPiazzaTag, CType(resources.GetObject("txtPiazzaTag.ShowHelp"), Boolean))
        '
        'lblTag
        '
        resources.ApplyResources(Me.lblTag, "lblTag")
        Me.lblTag.Name = "lblTag"
        Me.HelpProvider1.SetShowHelp(Me.lblTag, CType(resources.GetObject("lblTag.ShowHelp"), Boolean))
        '
        'chkFOKIstPiazza
        '
        resources.ApplyResources(Me.chkFOKIstPiazza, "chkFOKIstPiazza")
        Me.chkFOKIstPiazza.Name = "chkFOKIstPiazza"
        Me.HelpProvider1.SetShowHelp(Me.chkFOKIstPiazza, CType(resources.GetObject("chkFOKIstPiazza.ShowHelp"), Boolean))
        Me.chkFOKIstPiazza.UseVisualStyleBackColor = True
        '
        'Quota_Scommessa
        '
        resources.ApplyResources(Me.Quota_Scommessa, "Quota_Scommessa")
        Me.Quota_Scommessa.Name = "Quota_Scommessa"
        Me.HelpProvider1.SetShowHelp(Me.Quota_Scommessa, CType(resources.GetObject("Quota_Scommessa.ShowHelp"), Boolean))
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.rbTutteTranneSel)
        Me.GroupBox6.Controls.Add(Me.rbTutteLeSelezioni)
        Me.GroupBox6.Controls.Add(Me.rbSelezioneIndicata)
        Me.GroupBox6.Name = "GroupBox6"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox6, CType(resources.GetObject("GroupBox6.ShowHelp"), Boolean))
        Me.GroupBox6.TabStop = False
        '
        'rbTutteTranneSel
        '
        resources.ApplyResources(Me.rbTutteTranneSel, "rbTutteTranneSel")
        Me.rbTutteTranneSel.Name = "rbTutteTranneSel"
        Me.HelpProvider1.SetShowHelp(Me.rbTutteTranneSel, CType(resources.GetObject("rbTutteTranneSel.ShowHelp"), Boolean))
        Me.rbTutteTranneSel.UseVisualStyleBackColor = True
        '
        'rbTutteLeSelezioni
        '
        resources.ApplyResources(Me.rbTutteLeSelezioni, "rbTutteLeSelezioni")
        Me.rbTutteLeSelezioni.Name = "rbTutteLeSelezioni"
        Me.HelpProvider1.SetShowHelp(Me.rbTutteLeSelezioni, CType(resources.GetObject("rbTutteLeSelezioni.ShowHelp"), Boolean))
        Me.rbTutteLeSelezioni.UseVisualStyleBackColor = True
        '
        'rbSelezioneIndicata
        '
        resources.ApplyResources(Me.rbSelezioneIndicata, "rbSelezioneIndicata")
        Me.rbSelezioneIndicata.Checked = True
        Me.rbSelezioneIndicata.Name = "rbSelezioneIndicata"
        Me.HelpProvider1.SetShowHelp(Me.rbSelezioneIndicata, CType(resources.GetObject("rbSelezioneIndicata.ShowHelp"), Boolean))
        Me.rbSelezioneIndicata.TabStop = True
        Me.rbSelezioneIndicata.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        '
        'NUP_Piazza_FokTime
        '
        resources.ApplyResources(Me.NUP_Piazza_FokTime, "NUP_Piazza_FokTime")
        Me.NUP_Piazza_FokTime.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NUP_Piazza_FokTime.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_Piazza_FokTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_Piazza_FokTime.Name = "NUP_Piazza_FokTime"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Piazza_FokTime, CType(resources.GetObject("NUP_Piazza_FokTime.ShowHelp"), Boolean))
        Me.NUP_Piazza_FokTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkpiazzafok
        '
        resources.ApplyResources(Me.chkpiazzafok, "chkpiazzafok")
        Me.chkpiazzafok.Name = "chkpiazzafok"
        Me.HelpProvider1.SetShowHelp(Me.chkpiazzafok, CType(resources.GetObject("chkpiazzafok.ShowHelp"), Boolean))
        Me.chkpiazzafok.UseVisualStyleBackColor = True
        '
        'GroupStopLoss
        '
        resources.ApplyResources(Me.GroupStopLoss, "GroupStopLoss")
        Me.GroupStopLoss.Controls.Add(Me.CmbDeltaTipoAttivaA)
        Me.GroupStopLoss.Controls.Add(Me.CmbDeltaTipoPiazzaA)
        Me.GroupStopLoss.Controls.Add(Me.chkInseguiSL)
        Me.GroupStopLoss.Controls.Add(Me.chkSmartSL)
        Me.GroupStopLoss.Controls.Add(Me.Label12)
        Me.GroupStopLoss.Controls.Add(Me.NUP_SL_ATTIVA)
        Me.GroupStopLoss.Controls.Add(Me.Label1)
        Me.GroupStopLoss.Controls.Add(Me.chkStopLoss)
        Me.GroupStopLoss.Controls.Add(Me.NUD_Dec_Attiva_A)
        Me.GroupStopLoss.Controls.Add(Me.NUD_Dec_Piazza_A)
        Me.GroupStopLoss.Controls.Add(Me.NUP_SL_PIAZZA)
        Me.GroupStopLoss.Name = "GroupStopLoss"
        Me.HelpProvider1.SetShowHelp(Me.GroupStopLoss, CType(resources.GetObject("GroupStopLoss.ShowHelp"), Boolean))
        Me.GroupStopLoss.TabStop = False
        '
        'CmbDeltaTipoAttivaA
        '
        Me.CmbDeltaTipoAttivaA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbDeltaTipoAttivaA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbDeltaTipoAttivaA, "CmbDeltaTipoAttivaA")
        Me.CmbDeltaTipoAttivaA.FormattingEnabled = True
        Me.CmbDeltaTipoAttivaA.Name = "CmbDeltaTipoAttivaA"
        Me.HelpProvider1.SetShowHelp(Me.CmbDeltaTipoAttivaA, CType(resources.GetObject("CmbDeltaTipoAttivaA.ShowHelp"), Boolean))
        '
        'CmbDeltaTipoPiazzaA
        '
        Me.CmbDeltaTipoPiazzaA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbDeltaTipoPiazzaA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbDeltaTipoPiazzaA, "CmbDeltaTipoPiazzaA")
        Me.CmbDeltaTipoPiazzaA.FormattingEnabled = True
        Me.CmbDeltaTipoPiazzaA.Name = "CmbDeltaTipoPiazzaA"
        Me.HelpProvider1.SetShowHelp(Me.CmbDeltaTipoPiazzaA, CType(resources.GetObject("CmbDeltaTipoPiazzaA.ShowHelp"), Boolean))
        '
        'chkInseguiSL
        '
        resources.ApplyResources(Me.chkInseguiSL, "chkInseguiSL")
        Me.chkInseguiSL.Name = "chkInseguiSL"
        Me.HelpProvider1.SetShowHelp(Me.chkInseguiSL, CType(resources.GetObject("chkInseguiSL.ShowHelp"), Boolean))
        Me.chkInseguiSL.UseVisualStyleBackColor = True
        '
        'chkSmartSL
        '
        resources.ApplyResources(Me.chkSmartSL, "chkSmartSL")
        Me.chkSmartSL.Name = "chkSmartSL"
        Me.HelpProvider1.SetShowHelp(Me.chkSmartSL, CType(resources.GetObject("chkSmartSL.ShowHelp"), Boolean))
        Me.chkSmartSL.UseVisualStyleBackColor = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.HelpProvider1.SetShowHelp(Me.Label12, CType(resources.GetObject("Label12.ShowHelp"), Boolean))
        '
        'NUP_SL_ATTIVA
        '
        resources.ApplyResources(Me.NUP_SL_ATTIVA, "NUP_SL_ATTIVA")
        Me.NUP_SL_ATTIVA.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        Me.NUP_SL_ATTIVA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_SL_ATTIVA.Name = "NUP_SL_ATTIVA"
        Me.HelpProvider1.SetShowHelp(Me.NUP_SL_ATTIVA, CType(resources.GetObject("NUP_SL_ATTIVA.ShowHelp"), Boolean))
        Me.NUP_SL_ATTIVA.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'chkStopLoss
        '
        resources.ApplyResources(Me.chkStopLoss, "chkStopLoss")
        Me.chkStopLoss.Name = "chkStopLoss"
        Me.HelpProvider1.SetShowHelp(Me.chkStopLoss, CType(resources.GetObject("chkStopLoss.ShowHelp"), Boolean))
        Me.chkStopLoss.UseVisualStyleBackColor = True
        '
        'NUD_Dec_Attiva_A
        '
        Me.NUD_Dec_Attiva_A.DecimalPlaces = 2
        resources.ApplyResources(Me.NUD_Dec_Attiva_A, "NUD_Dec_Attiva_A")
        Me.NUD_Dec_Attiva_A.Name = "NUD_Dec_Attiva_A"
        Me.HelpProvider1.SetShowHelp(Me.NUD_Dec_Attiva_A, CType(resources.GetObject("NUD_Dec_Attiva_A.ShowHelp"), Boolean))
        '
        'NUD_Dec_Piazza_A
        '
        Me.NUD_Dec_Piazza_A.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUD_Dec_Piazza_A, "NUD_Dec_Piazza_A")
        Me.NUD_Dec_Piazza_A.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_Dec_Piazza_A.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_Dec_Piazza_A.Name = "NUD_Dec_Piazza_A"
        Me.HelpProvider1.SetShowHelp(Me.NUD_Dec_Piazza_A, CType(resources.GetObject("NUD_Dec_Piazza_A.ShowHelp"), Boolean))
        Me.NUD_Dec_Piazza_A.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'NUP_SL_PIAZZA
        '
        resources.ApplyResources(Me.NUP_SL_PIAZZA, "NUP_SL_PIAZZA")
        Me.NUP_SL_PIAZZA.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        Me.NUP_SL_PIAZZA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_SL_PIAZZA.Name = "NUP_SL_PIAZZA"
        Me.HelpProvider1.SetShowHelp(Me.NUP_SL_PIAZZA, CType(resources.GetObject("NUP_SL_PIAZZA.ShowHelp"), Boolean))
        Me.NUP_SL_PIAZZA.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupTrading
        '
        resources.ApplyResources(Me.GroupTrading, "GroupTrading")
        Me.GroupTrading.Controls.Add(Me.NUD_NR_RIP)
        Me.GroupTrading.Controls.Add(Me.chkRipetiSuccesso)
        Me.GroupTrading.Controls.Add(Me.Label19)
        Me.GroupTrading.Controls.Add(Me.CmbDeltaTipoTrading)
        Me.GroupTrading.Controls.Add(Me.chkSmart)
        Me.GroupTrading.Controls.Add(Me.chkTrading)
        Me.GroupTrading.Controls.Add(Me.NUP_TicksTrading)
        Me.GroupTrading.Controls.Add(Me.NUD_DecTrading)
        Me.GroupTrading.Name = "GroupTrading"
        Me.HelpProvider1.SetShowHelp(Me.GroupTrading, CType(resources.GetObject("GroupTrading.ShowHelp"), Boolean))
        Me.GroupTrading.TabStop = False
        '
        'NUD_NR_RIP
        '
        resources.ApplyResources(Me.NUD_NR_RIP, "NUD_NR_RIP")
        Me.NUD_NR_RIP.Name = "NUD_NR_RIP"
        Me.HelpProvider1.SetShowHelp(Me.NUD_NR_RIP, CType(resources.GetObject("NUD_NR_RIP.ShowHelp"), Boolean))
        Me.NUD_NR_RIP.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkRipetiSuccesso
        '
        resources.ApplyResources(Me.chkRipetiSuccesso, "chkRipetiSuccesso")
        Me.chkRipetiSuccesso.Name = "chkRipetiSuccesso"
        Me.HelpProvider1.SetShowHelp(Me.chkRipetiSuccesso, CType(resources.GetObject("chkRipetiSuccesso.ShowHelp"), Boolean))
        Me.chkRipetiSuccesso.UseVisualStyleBackColor = True
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        Me.HelpProvider1.SetShowHelp(Me.Label19, CType(resources.GetObject("Label19.ShowHelp"), Boolean))
        '
        'CmbDeltaTipoTrading
        '
        Me.CmbDeltaTipoTrading.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbDeltaTipoTrading.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbDeltaTipoTrading, "CmbDeltaTipoTrading")
        Me.CmbDeltaTipoTrading.FormattingEnabled = True
        Me.CmbDeltaTipoTrading.Name = "CmbDeltaTipoTrading"
        Me.HelpProvider1.SetShowHelp(Me.CmbDeltaTipoTrading, CType(resources.GetObject("CmbDeltaTipoTrading.ShowHelp"), Boolean))
        '
        'chkSmart
        '
        resources.ApplyResources(Me.chkSmart, "chkSmart")
        Me.chkSmart.Name = "chkSmart"
        Me.HelpProvider1.SetShowHelp(Me.chkSmart, CType(resources.GetObject("chkSmart.ShowHelp"), Boolean))
        Me.chkSmart.UseVisualStyleBackColor = True
        '
        'chkTrading
        '
        resources.ApplyResources(Me.chkTrading, "chkTrading")
        Me.chkTrading.Name = "chkTrading"
        Me.HelpProvider1.SetShowHelp(Me.chkTrading, CType(resources.GetObject("chkTrading.ShowHelp"), Boolean))
        Me.chkTrading.UseVisualStyleBackColor = True
        '
        'NUP_TicksTrading
        '
        resources.ApplyResources(Me.NUP_TicksTrading, "NUP_TicksTrading")
        Me.NUP_TicksTrading.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        Me.NUP_TicksTrading.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_TicksTrading.Name = "NUP_TicksTrading"
        Me.HelpProvider1.SetShowHelp(Me.NUP_TicksTrading, CType(resources.GetObject("NUP_TicksTrading.ShowHelp"), Boolean))
        Me.NUP_TicksTrading.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUD_DecTrading
        '
        resources.ApplyResources(Me.NUD_DecTrading, "NUD_DecTrading")
        Me.NUD_DecTrading.BackColor = System.Drawing.Color.White
        Me.NUD_DecTrading.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_DecTrading.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_DecTrading.Name = "NUD_DecTrading"
        Me.HelpProvider1.SetShowHelp(Me.NUD_DecTrading, CType(resources.GetObject("NUD_DecTrading.ShowHelp"), Boolean))
        Me.NUD_DecTrading.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'cmbPuntaBanca
        '
        Me.cmbPuntaBanca.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPuntaBanca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPuntaBanca.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPuntaBanca, "cmbPuntaBanca")
        Me.cmbPuntaBanca.Name = "cmbPuntaBanca"
        Me.HelpProvider1.SetShowHelp(Me.cmbPuntaBanca, CType(resources.GetObject("cmbPuntaBanca.ShowHelp"), Boolean))
        '
        'CmbPersistenza
        '
        Me.CmbPersistenza.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPersistenza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPersistenza.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPersistenza, "CmbPersistenza")
        Me.CmbPersistenza.Name = "CmbPersistenza"
        Me.HelpProvider1.SetShowHelp(Me.CmbPersistenza, CType(resources.GetObject("CmbPersistenza.ShowHelp"), Boolean))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        '
        'TP13_ApriFinestra
        '
        Me.TP13_ApriFinestra.Controls.Add(Me.PanelApriFinestra)
        resources.ApplyResources(Me.TP13_ApriFinestra, "TP13_ApriFinestra")
        Me.TP13_ApriFinestra.Name = "TP13_ApriFinestra"
        Me.HelpProvider1.SetShowHelp(Me.TP13_ApriFinestra, CType(resources.GetObject("TP13_ApriFinestra.ShowHelp"), Boolean))
        Me.TP13_ApriFinestra.UseVisualStyleBackColor = True
        '
        'PanelApriFinestra
        '
        Me.PanelApriFinestra.Controls.Add(Me.rbApriSoloTS)
        Me.PanelApriFinestra.Controls.Add(Me.rbApriSoloGriglia)
        Me.PanelApriFinestra.Controls.Add(Me.rbApriSoloLadder)
        Me.PanelApriFinestra.Controls.Add(Me.Label28)
        Me.PanelApriFinestra.Controls.Add(Me.rbApriTS)
        Me.PanelApriFinestra.Controls.Add(Me.rbApriLadder)
        Me.PanelApriFinestra.Controls.Add(Me.rbApriGriglia)
        Me.PanelApriFinestra.Controls.Add(Me.Label18)
        resources.ApplyResources(Me.PanelApriFinestra, "PanelApriFinestra")
        Me.PanelApriFinestra.Name = "PanelApriFinestra"
        Me.HelpProvider1.SetShowHelp(Me.PanelApriFinestra, CType(resources.GetObject("PanelApriFinestra.ShowHelp"), Boolean))
        '
        'rbApriSoloTS
        '
        resources.ApplyResources(Me.rbApriSoloTS, "rbApriSoloTS")
        Me.rbApriSoloTS.Name = "rbApriSoloTS"
        Me.HelpProvider1.SetShowHelp(Me.rbApriSoloTS, CType(resources.GetObject("rbApriSoloTS.ShowHelp"), Boolean))
        Me.rbApriSoloTS.UseVisualStyleBackColor = True
        '
        'rbApriSoloGriglia
        '
        resources.ApplyResources(Me.rbApriSoloGriglia, "rbApriSoloGriglia")
        Me.rbApriSoloGriglia.Name = "rbApriSoloGriglia"
        Me.HelpProvider1.SetShowHelp(Me.rbApriSoloGriglia, CType(resources.GetObject("rbApriSoloGriglia.ShowHelp"), Boolean))
        Me.rbApriSoloGriglia.UseVisualStyleBackColor = True
        '
        'rbApriSoloLadder
        '
        resources.ApplyResources(Me.rbApriSoloLadder, "rbApriSoloLadder")
        Me.rbApriSoloLadder.Name = "rbApriSoloLadder"
        Me.HelpProvider1.SetShowHelp(Me.rbApriSoloLadder, CType(resources.GetObject("rbApriSoloLadder.ShowHelp"), Boolean))
        Me.rbApriSoloLadder.UseVisualStyleBackColor = True
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        Me.HelpProvider1.SetShowHelp(Me.Label28, CType(resources.GetObject("Label28.ShowHelp"), Boolean))
        '
        'rbApriTS
        '
        resources.ApplyResources(Me.rbApriTS, "rbApriTS")
        Me.rbApriTS.Name = "rbApriTS"
        Me.HelpProvider1.SetShowHelp(Me.rbApriTS, CType(resources.GetObject("rbApriTS.ShowHelp"), Boolean))
        Me.rbApriTS.UseVisualStyleBackColor = True
        '
        'rbApriLadder
        '
        resources.ApplyResources(Me.rbApriLadder, "rbApriLadder")
        Me.rbApriLadder.Name = "rbApriLadder"
        Me.HelpProvider1.SetShowHelp(Me.rbApriLadder, CType(resources.GetObject("rbApriLadder.ShowHelp"), Boolean))
        Me.rbApriLadder.UseVisualStyleBackColor = True
        '
        'rbApriGriglia
        '
        resources.ApplyResources(Me.rbApriGriglia, "rbApriGriglia")
        Me.rbApriGriglia.Checked = True
        Me.rbApriGriglia.Name = "rbApriGriglia"
        Me.HelpProvider1.SetShowHelp(Me.rbApriGriglia, CType(resources.GetObject("rbApriGriglia.ShowHelp"), Boolean))
        Me.rbApriGriglia.TabStop = True
        Me.rbApriGriglia.UseVisualStyleBackColor = True
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.HelpProvider1.SetShowHelp(Me.Label18, CType(resources.GetObject("Label18.ShowHelp"), Boolean))
        '
        'TP15_SpostaSc
        '
        Me.TP15_SpostaSc.Controls.Add(Me.PanelSposta)
        resources.ApplyResources(Me.TP15_SpostaSc, "TP15_SpostaSc")
        Me.TP15_SpostaSc.Name = "TP15_SpostaSc"
        Me.HelpProvider1.SetShowHelp(Me.TP15_SpostaSc, CType(resources.GetObject("TP15_SpostaSc.ShowHelp"), Boolean))
        Me.TP15_SpostaSc.UseVisualStyleBackColor = True
        '
        'PanelSposta
        '
        Me.PanelSposta.Controls.Add(Me.GroupBox8)
        Me.PanelSposta.Controls.Add(Me.labelSpostaTicks)
        Me.PanelSposta.Controls.Add(Me.NUD_SpostaTicks)
        Me.PanelSposta.Controls.Add(Me.gb_nuovaquotasposta)
        Me.PanelSposta.Controls.Add(Me.txtSpostaTag)
        Me.PanelSposta.Controls.Add(Me.Label27)
        Me.PanelSposta.Controls.Add(Me.Quota_Sposta_Da)
        Me.PanelSposta.Controls.Add(Me.lblSposta_Lato)
        Me.PanelSposta.Controls.Add(Me.cmbPuntaBancaSposta)
        Me.PanelSposta.Controls.Add(Me.lbl_sposta_DA)
        Me.PanelSposta.Controls.Add(Me.Quota_Sposta_A)
        Me.PanelSposta.Controls.Add(Me.GroupBox7)
        resources.ApplyResources(Me.PanelSposta, "PanelSposta")
        Me.PanelSposta.Name = "PanelSposta"
        Me.HelpProvider1.SetShowHelp(Me.PanelSposta, CType(resources.GetObject("PanelSposta.ShowHelp"), Boolean))
        '
        'GroupBox8
        '
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Controls.Add(Me.rbSpostaDaTag)
        Me.GroupBox8.Controls.Add(Me.rbSpostaDaQuota)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'rbSpostaDaTag
        '
        resources.ApplyResources(Me.rbSpostaDaTag, "rbSpostaDaTag")
        Me.rbSpostaDaTag.Name = "rbSpostaDaTag"
        Me.HelpProvider1.SetShowHelp(Me.rbSpostaDaTag, CType(resources.GetObject("rbSpostaDaTag.ShowHelp"), Boolean))
        Me.rbSpostaDaTag.UseVisualStyleBackColor = True
        '
        'rbSpostaDaQuota
        '
        resources.ApplyResources(Me.rbSpostaDaQuota, "rbSpostaDaQuota")
        Me.rbSpostaDaQuota.Checked = True
        Me.rbSpostaDaQuota.Name = "rbSpostaDaQuota"
        Me.rbSpostaDaQuota.TabStop = True
        Me.rbSpostaDaQuota.UseVisualStyleBackColor = True
        '
        'labelSpostaTicks
        '
        resources.ApplyResources(Me.labelSpostaTicks, "labelSpostaTicks")
        Me.labelSpostaTicks.Name = "labelSpostaTicks"
        Me.HelpProvider1.SetShowHelp(Me.labelSpostaTicks, CType(resources.GetObject("labelSpostaTicks.ShowHelp"), Boolean))
        '
        'NUD_SpostaTicks
        '
        resources.ApplyResources(Me.NUD_SpostaTicks, "NUD_SpostaTicks")
        Me.NUD_SpostaTicks.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUD_SpostaTicks.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.NUD_SpostaTicks.Name = "NUD_SpostaTicks"
        Me.HelpProvider1.SetShowHelp(Me.NUD_SpostaTicks, CType(resources.GetObject("NUD_SpostaTicks.ShowHelp"), Boolean))
        '
        'gb_nuovaquotasposta
        '
        resources.ApplyResources(Me.gb_nuovaquotasposta, "gb_nuovaquotasposta")
        Me.gb_nuovaquotasposta.Controls.Add(Me.rbSpostaTicks)
        Me.gb_nuovaquotasposta.Controls.Add(Me.rbSpostaQuota)
        Me.gb_nuovaquotasposta.Name = "gb_nuovaquotasposta"
        Me.HelpProvider1.SetShowHelp(Me.gb_nuovaquotasposta, CType(resources.GetObject("gb_nuovaquotasposta.ShowHelp"), Boolean))
        Me.gb_nuovaquotasposta.TabStop = False
        '
        'rbSpostaTicks
        '
        resources.ApplyResources(Me.rbSpostaTicks, "rbSpostaTicks")
        Me.rbSpostaTicks.Name = "rbSpostaTicks"
        Me.HelpProvider1.SetShowHelp(Me.rbSpostaTicks, CType(resources.GetObject("rbSpostaTicks.ShowHelp"), Boolean))
        Me.rbSpostaTicks.UseVisualStyleBackColor = True
        '
        'rbSpostaQuota
        '
        resources.ApplyResources(Me.rbSpostaQuota, "rbSpostaQuota")
        Me.rbSpostaQuota.Checked = True
        Me.rbSpostaQuota.Name = "rbSpostaQuota"
        Me.HelpProvider1.SetShowHelp(Me.rbSpostaQuota, CType(resources.GetObject("rbSpostaQuota.ShowHelp"), Boolean))
        Me.rbSpostaQuota.TabStop = True
        Me.rbSpostaQuota.UseVisualStyleBackColor = True
        '
        'txtSpostaTag
        '
        resources.ApplyResources(Me.txtSpostaTag, "txtSpostaTag")
        Me.txtSpostaTag.Name = "txtSpostaTag"
        Me.HelpProvider1.SetShowHelp(Me.txtSpostaTag, CType(resources.GetObject("txtSpostaTag.ShowHelp"), Boolean))
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        Me.HelpProvider1.SetShowHelp(Me.Label27, CType(resources.GetObject("Label27.ShowHelp"), Boolean))
        '
        'Quota_Sposta_Da
        '
        resources.ApplyResources(Me.Quota_Sposta_Da, "Quota_Sposta_Da")
        Me.Quota_Sposta_Da.Name = "Quota_Sposta_Da"
        Me.HelpProvider1.SetShowHelp(Me.Quota_Sposta_Da, CType(resources.GetObject("Quota_Sposta_Da.ShowHelp"), Boolean))
        '
        'lblSposta_Lato
        '
        resources.ApplyResources(Me.lblSposta_Lato, "lblSposta_Lato")
        Me.lblSposta_Lato.Name = "lblSposta_Lato"
        Me.HelpProvider1.SetShowHelp(Me.lblSposta_Lato, CType(resources.GetObject("lblSposta_Lato.ShowHelp"), Boolean))
        '
        'cmbPuntaBancaSposta
        '
        Me.cmbPuntaBancaSposta.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPuntaBancaSposta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPuntaBancaSposta.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPuntaBancaSposta, "cmbPuntaBancaSposta")
        Me.cmbPuntaBancaSposta.Name = "cmbPuntaBancaSposta"
        Me.HelpProvider1.SetShowHelp(Me.cmbPuntaBancaSposta, CType(resources.GetObject("cmbPuntaBancaSposta.ShowHelp"), Boolean))
        '
        'lbl_sposta_DA
        '
        resources.ApplyResources(Me.lbl_sposta_DA, "lbl_sposta_DA")
        Me.lbl_sposta_DA.Name = "lbl_sposta_DA"
        Me.HelpProvider1.SetShowHelp(Me.lbl_sposta_DA, CType(resources.GetObject("lbl_sposta_DA.ShowHelp"), Boolean))
        '
        'Quota_Sposta_A
        '
        resources.ApplyResources(Me.Quota_Sposta_A, "Quota_Sposta_A")
        Me.Quota_Sposta_A.Name = "Quota_Sposta_A"
        Me.HelpProvider1.SetShowHelp(Me.Quota_Sposta_A, CType(resources.GetObject("Quota_Sposta_A.ShowHelp"), Boolean))
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.rbTutteTranneSposta)
        Me.GroupBox7.Controls.Add(Me.rbTutteLeSelSposta)
        Me.GroupBox7.Controls.Add(Me.rbSelIndicataSposta)
        Me.GroupBox7.Name = "GroupBox7"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox7, CType(resources.GetObject("GroupBox7.ShowHelp"), Boolean))
        Me.GroupBox7.TabStop = False
        '
        'rbTutteTranneSposta
        '
        resources.ApplyResources(Me.rbTutteTranneSposta, "rbTutteTranneSposta")
        Me.rbTutteTranneSposta.Name = "rbTutteTranneSposta"
        Me.HelpProvider1.SetShowHelp(Me.rbTutteTranneSposta, CType(resources.GetObject("rbTutteTranneSposta.ShowHelp"), Boolean))
        Me.rbTutteTranneSposta.UseVisualStyleBackColor = True
        '
        'rbTutteLeSelSposta
        '
        resources.ApplyResources(Me.rbTutteLeSelSposta, "rbTutteLeSelSposta")
        Me.rbTutteLeSelSposta.Name = "rbTutteLeSelSposta"
        Me.HelpProvider1.SetShowHelp(Me.rbTutteLeSelSposta, CType(resources.GetObject("rbTutteLeSelSposta.ShowHelp"), Boolean))
        Me.rbTutteLeSelSposta.UseVisualStyleBackColor = True
        '
        'rbSelIndicataSposta
        '
        resources.ApplyResources(Me.rbSelIndicataSposta, "rbSelIndicataSposta")
        Me.rbSelIndicataSposta.Checked = True
        Me.rbSelIndicataSposta.Name = "rbSelIndicataSposta"
        Me.HelpProvider1.SetShowHelp(Me.rbSelIndicataSposta, CType(resources.GetObject("rbSelIndicataSposta.ShowHelp"), Boolean))
        Me.rbSelIndicataSposta.TabStop = True
        Me.rbSelIndicataSposta.UseVisualStyleBackColor = True
        '
        'TP8_PiazzaScCond
        '
        Me.TP8_PiazzaScCond.Controls.Add(Me.PanelPiazzaScCond)
        resources.ApplyResources(Me.TP8_PiazzaScCond, "TP8_PiazzaScCond")
        Me.TP8_PiazzaScCond.Name = "TP8_PiazzaScCond"
        Me.HelpProvider1.SetShowHelp(Me.TP8_PiazzaScCond, CType(resources.GetObject("TP8_PiazzaScCond.ShowHelp"), Boolean))
        Me.TP8_PiazzaScCond.UseVisualStyleBackColor = True
        '
        'PanelPiazzaScCond
        '
        Me.PanelPiazzaScCond.Controls.Add(Me.txtTagScCond)
        Me.PanelPiazzaScCond.Controls.Add(Me.Label26)
        Me.PanelPiazzaScCond.Controls.Add(Me.Stake_Piazza_Sc_Cond)
        Me.PanelPiazzaScCond.Controls.Add(Me.Quota_Piazzamento)
        Me.PanelPiazzaScCond.Controls.Add(Me.Quota_Attivazione)
        Me.PanelPiazzaScCond.Controls.Add(Me.Label16)
        Me.PanelPiazzaScCond.Controls.Add(Me.Label15)
        Me.PanelPiazzaScCond.Controls.Add(Me.chkMantieniScCond)
        Me.PanelPiazzaScCond.Controls.Add(Me.chkInseguiScCond)
        Me.PanelPiazzaScCond.Controls.Add(Me.Label13)
        Me.PanelPiazzaScCond.Controls.Add(Me.CmbPuntaBancaScCond)
        resources.ApplyResources(Me.PanelPiazzaScCond, "PanelPiazzaScCond")
        Me.PanelPiazzaScCond.Name = "PanelPiazzaScCond"
        Me.HelpProvider1.SetShowHelp(Me.PanelPiazzaScCond, CType(resources.GetObject("PanelPiazzaScCond.ShowHelp"), Boolean))
        '
        'txtTagScCond
        '
        resources.ApplyResources(Me.txtTagScCond, "txtTagScCond")
        Me.txtTagScCond.Name = "txtTagScCond"
        Me.HelpProvider1.SetShowHelp(Me.txtTagScCond, CType(resources.GetObject("txtTagScCond.ShowHelp"), Boolean))
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        Me.HelpProvider1.SetShowHelp(Me.Label26, CType(resources.GetObject("Label26.ShowHelp"), Boolean))
        '
        'Stake_Piazza_Sc_Cond
        '
        resources.ApplyResources(Me.Stake_Piazza_Sc_Cond, "Stake_Piazza_Sc_Cond")
        Me.Stake_Piazza_Sc_Cond.Name = "Stake_Piazza_Sc_Cond"
        Me.HelpProvider1.SetShowHelp(Me.Stake_Piazza_Sc_Cond, CType(resources.GetObject("Stake_Piazza_Sc_Cond.ShowHelp"), Boolean))
        '
        'Quota_Piazzamento
        '
        resources.ApplyResources(Me.Quota_Piazzamento, "Quota_Piazzamento")
        Me.Quota_Piazzamento.Name = "Quota_Piazzamento"
        Me.HelpProvider1.SetShowHelp(Me.Quota_Piazzamento, CType(resources.GetObject("Quota_Piazzamento.ShowHelp"), Boolean))
        '
        'Quota_Attivazione
        '
        resources.ApplyResources(Me.Quota_Attivazione, "Quota_Attivazione")
        Me.Quota_Attivazione.Name = "Quota_Attivazione"
        Me.HelpProvider1.SetShowHelp(Me.Quota_Attivazione, CType(resources.GetObject("Quota_Attivazione.ShowHelp"), Boolean))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.HelpProvider1.SetShowHelp(Me.Label16, CType(resources.GetObject("Label16.ShowHelp"), Boolean))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.HelpProvider1.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
        '
        'chkMantieniScCond
        '
        resources.ApplyResources(Me.chkMantieniScCond, "chkMantieniScCond")
        Me.chkMantieniScCond.Name = "chkMantieniScCond"
        Me.HelpProvider1.SetShowHelp(Me.chkMantieniScCond, CType(resources.GetObject("chkMantieniScCond.ShowHelp"), Boolean))
        Me.chkMantieniScCond.UseVisualStyleBackColor = True
        '
        'chkInseguiScCond
        '
        resources.ApplyResources(Me.chkInseguiScCond, "chkInseguiScCond")
        Me.chkInseguiScCond.Name = "chkInseguiScCond"
        Me.HelpProvider1.SetShowHelp(Me.chkInseguiScCond, CType(resources.GetObject("chkInseguiScCond.ShowHelp"), Boolean))
        Me.chkInseguiScCond.UseVisualStyleBackColor = True
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.HelpProvider1.SetShowHelp(Me.Label13, CType(resources.GetObject("Label13.ShowHelp"), Boolean))
        '
        'CmbPuntaBancaScCond
        '
        Me.CmbPuntaBancaScCond.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPuntaBancaScCond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPuntaBancaScCond.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPuntaBancaScCond, "CmbPuntaBancaScCond")
        Me.CmbPuntaBancaScCond.Name = "CmbPuntaBancaScCond"
        Me.HelpProvider1.SetShowHelp(Me.CmbPuntaBancaScCond, CType(resources.GetObject("CmbPuntaBancaScCond.ShowHelp"), Boolean))
        '
        'TP2_CancellaScommessa
        '
        Me.TP2_CancellaScommessa.Controls.Add(Me.PanelCancella)
        resources.ApplyResources(Me.TP2_CancellaScommessa, "TP2_CancellaScommessa")
        Me.TP2_CancellaScommessa.Name = "TP2_CancellaScommessa"
        Me.HelpProvider1.SetShowHelp(Me.TP2_CancellaScommessa, CType(resources.GetObject("TP2_CancellaScommessa.ShowHelp"), Boolean))
        Me.TP2_CancellaScommessa.UseVisualStyleBackColor = True
        '
        'PanelCancella
        '
        Me.PanelCancella.Controls.Add(Me.lblTagCanc)
        Me.PanelCancella.Controls.Add(Me.gbSottoTipoCanc)
        Me.PanelCancella.Controls.Add(Me.GroupBox5)
        Me.PanelCancella.Controls.Add(Me.GroupBox3)
        Me.PanelCancella.Controls.Add(Me.chkCancTutteSel)
        Me.PanelCancella.Controls.Add(Me.CmbPuntaBancaCanc)
        Me.PanelCancella.Controls.Add(Me.Label4)
        Me.PanelCancella.Controls.Add(Me.txtTagCanc)
        resources.ApplyResources(Me.PanelCancella, "PanelCancella")
        Me.PanelCancella.Name = "PanelCancella"
        Me.HelpProvider1.SetShowHelp(Me.PanelCancella, CType(resources.GetObject("PanelCancella.ShowHelp"), Boolean))
        '
        'lblTagCanc
        '
        resources.ApplyResources(Me.lblTagCanc, "lblTagCanc")
        Me.lblTagCanc.Name = "lblTagCanc"
        Me.HelpProvider1.SetShowHelp(Me.lblTagCanc, CType(resources.GetObject("lblTagCanc.ShowHelp"), Boolean))
        '
        'gbSottoTipoCanc
        '
        resources.ApplyResources(Me.gbSottoTipoCanc, "gbSottoTipoCanc")
        Me.gbSottoTipoCanc.Controls.Add(Me.rbNonAbbinateParz)
        Me.gbSottoTipoCanc.Controls.Add(Me.rbNonAbbIntegre)
        Me.gbSottoTipoCanc.Controls.Add(Me.rbNonAbbTutte)
        Me.gbSottoTipoCanc.Name = "gbSottoTipoCanc"
        Me.HelpProvider1.SetShowHelp(Me.gbSottoTipoCanc, CType(resources.GetObject("gbSottoTipoCanc.ShowHelp"), Boolean))
        Me.gbSottoTipoCanc.TabStop = False
        '
        'rbNonAbbinateParz
        '
        resources.ApplyResources(Me.rbNonAbbinateParz, "rbNonAbbinateParz")
        Me.rbNonAbbinateParz.Name = "rbNonAbbinateParz"
        Me.HelpProvider1.SetShowHelp(Me.rbNonAbbinateParz, CType(resources.GetObject("rbNonAbbinateParz.ShowHelp"), Boolean))
        Me.rbNonAbbinateParz.UseVisualStyleBackColor = True
        '
        'rbNonAbbIntegre
        '
        resources.ApplyResources(Me.rbNonAbbIntegre, "rbNonAbbIntegre")
        Me.rbNonAbbIntegre.Name = "rbNonAbbIntegre"
        Me.HelpProvider1.SetShowHelp(Me.rbNonAbbIntegre, CType(resources.GetObject("rbNonAbbIntegre.ShowHelp"), Boolean))
        Me.rbNonAbbIntegre.UseVisualStyleBackColor = True
        '
        'rbNonAbbTutte
        '
        resources.ApplyResources(Me.rbNonAbbTutte, "rbNonAbbTutte")
        Me.rbNonAbbTutte.Checked = True
        Me.rbNonAbbTutte.Name = "rbNonAbbTutte"
        Me.HelpProvider1.SetShowHelp(Me.rbNonAbbTutte, CType(resources.GetObject("rbNonAbbTutte.ShowHelp"), Boolean))
        Me.rbNonAbbTutte.TabStop = True
        Me.rbNonAbbTutte.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.RangeQuoteCancella)
        Me.GroupBox5.Name = "GroupBox5"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox5, CType(resources.GetObject("GroupBox5.ShowHelp"), Boolean))
        Me.GroupBox5.TabStop = False
        '
        'RangeQuoteCancella
        '
        resources.ApplyResources(Me.RangeQuoteCancella, "RangeQuoteCancella")
        Me.RangeQuoteCancella.Name = "RangeQuoteCancella"
        Me.HelpProvider1.SetShowHelp(Me.RangeQuoteCancella, CType(resources.GetObject("RangeQuoteCancella.ShowHelp"), Boolean))
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkCancNonAbb)
        Me.GroupBox3.Controls.Add(Me.chkCancScCond)
        Me.GroupBox3.Controls.Add(Me.chkCancChiusureTrade)
        Me.GroupBox3.Controls.Add(Me.chkCancSL)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        '
        'chkCancNonAbb
        '
        resources.ApplyResources(Me.chkCancNonAbb, "chkCancNonAbb")
        Me.chkCancNonAbb.Name = "chkCancNonAbb"
        Me.HelpProvider1.SetShowHelp(Me.chkCancNonAbb, CType(resources.GetObject("chkCancNonAbb.ShowHelp"), Boolean))
        Me.chkCancNonAbb.UseVisualStyleBackColor = True
        '
        'chkCancScCond
        '
        resources.ApplyResources(Me.chkCancScCond, "chkCancScCond")
        Me.chkCancScCond.Name = "chkCancScCond"
        Me.HelpProvider1.SetShowHelp(Me.chkCancScCond, CType(resources.GetObject("chkCancScCond.ShowHelp"), Boolean))
        Me.chkCancScCond.UseVisualStyleBackColor = True
        '
        'chkCancChiusureTrade
        '
        resources.ApplyResources(Me.chkCancChiusureTrade, "chkCancChiusureTrade")
        Me.chkCancChiusureTrade.Name = "chkCancChiusureTrade"
        Me.HelpProvider1.SetShowHelp(Me.chkCancChiusureTrade, CType(resources.GetObject("chkCancChiusureTrade.ShowHelp"), Boolean))
        Me.chkCancChiusureTrade.UseVisualStyleBackColor = True
        '
        'chkCancSL
        '
        resources.ApplyResources(Me.chkCancSL, "chkCancSL")
        Me.chkCancSL.Name = "chkCancSL"
        Me.HelpProvider1.SetShowHelp(Me.chkCancSL, CType(resources.GetObject("chkCancSL.ShowHelp"), Boolean))
        Me.chkCancSL.UseVisualStyleBackColor = True
        '
        'chkCancTutteSel
        '
        resources.ApplyResources(Me.chkCancTutteSel, "chkCancTutteSel")
        Me.chkCancTutteSel.Name = "chkCancTutteSel"
        Me.HelpProvider1.SetShowHelp(Me.chkCancTutteSel, CType(resources.GetObject("chkCancTutteSel.ShowHelp"), Boolean))
        Me.chkCancTutteSel.UseVisualStyleBackColor = True
        '
        'CmbPuntaBancaCanc
        '
        Me.CmbPuntaBancaCanc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPuntaBancaCanc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPuntaBancaCanc.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPuntaBancaCanc, "CmbPuntaBancaCanc")
        Me.CmbPuntaBancaCanc.Name = "CmbPuntaBancaCanc"
        Me.HelpProvider1.SetShowHelp(Me.CmbPuntaBancaCanc, CType(resources.GetObject("CmbPuntaBancaCanc.ShowHelp"), Boolean))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'txtTagCanc
        '
        resources.ApplyResources(Me.txtTagCanc, "txtTagCanc")
        Me.txtTagCanc.Name = "txtTagCanc"
        Me.HelpProvider1.SetShowHelp(Me.txtTagCanc, CType(resources.GetObject("txtTagCanc.ShowHelp"), Boolean))
        '
        'TP11_Dutching
        '
        Me.TP11_Dutching.Controls.Add(Me.PanelDutching)
        resources.ApplyResources(Me.TP11_Dutching, "TP11_Dutching")
        Me.TP11_Dutching.Name = "TP11_Dutching"
        Me.HelpProvider1.SetShowHelp(Me.TP11_Dutching, CType(resources.GetObject("TP11_Dutching.ShowHelp"), Boolean))
        Me.TP11_Dutching.UseVisualStyleBackColor = True
        '
        'PanelDutching
        '
        Me.PanelDutching.Controls.Add(Me.txtDutchingNomeListaId)
        Me.PanelDutching.Controls.Add(Me.lblNomeListaIdDutching)
        Me.PanelDutching.Controls.Add(Me.rbListaSelDaCond)
        Me.PanelDutching.Controls.Add(Me.rbListaSelIndicate)
        Me.PanelDutching.Controls.Add(Me.txtDutchingTag)
        Me.PanelDutching.Controls.Add(Me.Label22)
        Me.PanelDutching.Controls.Add(Me.CmbDeltaTipo)
        Me.PanelDutching.Controls.Add(Me.NUP_Ticks)
        Me.PanelDutching.Controls.Add(Me.CmbPiuMeno)
        Me.PanelDutching.Controls.Add(Me.CmbTipoImportoDutching)
        Me.PanelDutching.Controls.Add(Me.cmbNomiMercatiDutching)
        Me.PanelDutching.Controls.Add(Me.lblDutchingNomiRif)
        Me.PanelDutching.Controls.Add(Me.lblValuta)
        Me.PanelDutching.Controls.Add(Me.chkDutchingFOKIst)
        Me.PanelDutching.Controls.Add(Me.cmbPersistenzaDutching)
        Me.PanelDutching.Controls.Add(Me.Label11)
        Me.PanelDutching.Controls.Add(Me.lblNotaDutching)
        Me.PanelDutching.Controls.Add(Me.BtnSelTutte)
        Me.PanelDutching.Controls.Add(Me.BtnSelNessuna)
        Me.PanelDutching.Controls.Add(Me.lblstakedutching)
        Me.PanelDutching.Controls.Add(Me.chkInvertiDutching)
        Me.PanelDutching.Controls.Add(Me.Label14)
        Me.PanelDutching.Controls.Add(Me.cmbCriterioSelezioniDutching)
        Me.PanelDutching.Controls.Add(Me.lblTipoDutching)
        Me.PanelDutching.Controls.Add(Me.CmbTipoDutching)
        Me.PanelDutching.Controls.Add(Me.Label7)
        Me.PanelDutching.Controls.Add(Me.cmbDutchingTipoQuote)
        Me.PanelDutching.Controls.Add(Me.lblposizioniDutching)
        Me.PanelDutching.Controls.Add(Me.chkListPosizioniDutching)
        Me.PanelDutching.Controls.Add(Me.chkCancScommDutching)
        Me.PanelDutching.Controls.Add(Me.lblLatoDutching)
        Me.PanelDutching.Controls.Add(Me.CmbPuntaBancaDutching)
        Me.PanelDutching.Controls.Add(Me.UDStakeDutching)
        Me.PanelDutching.Controls.Add(Me.txtNomeSVImportoDut)
        Me.PanelDutching.Controls.Add(Me.txtFormulaImportoDut)
        Me.PanelDutching.Controls.Add(Me.CmbImportoDutVP)
        Me.PanelDutching.Controls.Add(Me.CmbSVDoveImportoDut)
        Me.PanelDutching.Controls.Add(Me.NUP_Dec)
        resources.ApplyResources(Me.PanelDutching, "PanelDutching")
        Me.PanelDutching.Name = "PanelDutching"
        Me.HelpProvider1.SetShowHelp(Me.PanelDutching, CType(resources.GetObject("PanelDutching.ShowHelp"), Boolean))
        '
        'txtDutchingNomeListaId
        '
        resources.ApplyResources(Me.txtDutchingNomeListaId, "txtDutchingNomeListaId")
        Me.txtDutchingNomeListaId.Name = "txtDutchingNomeListaId"
        Me.HelpProvider1.SetShowHelp(Me.txtDutchingNomeListaId, CType(resources.GetObject("txtDutchingNomeListaId.ShowHelp"), Boolean))
        '
        'lblNomeListaIdDutching
        '
        resources.ApplyResources(Me.lblNomeListaIdDutching, "lblNomeListaIdDutching")
        Me.lblNomeListaIdDutching.Name = "lblNomeListaIdDutching"
        Me.HelpProvider1.SetShowHelp(Me.lblNomeListaIdDutching, CType(resources.GetObject("lblNomeListaIdDutching.ShowHelp"), Boolean))
        '
        'rbListaSelDaCond
        '
        resources.ApplyResources(Me.rbListaSelDaCond, "rbListaSelDaCond")
        Me.rbListaSelDaCond.Name = "rbListaSelDaCond"
        Me.HelpProvider1.SetShowHelp(Me.rbListaSelDaCond, CType(resources.GetObject("rbListaSelDaCond.ShowHelp"), Boolean))
        Me.rbListaSelDaCond.UseVisualStyleBackColor = True
        '
        'rbListaSelIndicate
        '
        resources.ApplyResources(Me.rbListaSelIndicate, "rbListaSelIndicate")
        Me.rbListaSelIndicate.Checked = True
        Me.rbListaSelIndicate.Name = "rbListaSelIndicate"
        Me.HelpProvider1.SetShowHelp(Me.rbListaSelIndicate, CType(resources.GetObject("rbListaSelIndicate.ShowHelp"), Boolean))
        Me.rbListaSelIndicate.TabStop = True
        Me.rbListaSelIndicate.UseVisualStyleBackColor = True
        '
        'txtDutchingTag
        '
        resources.ApplyResources(Me.txtDutchingTag, "txtDutchingTag")
        Me.txtDutchingTag.Name = "txtDutchingTag"
        Me.HelpProvider1.SetShowHelp(Me.txtDutchingTag, CType(resources.GetObject("txtDutchingTag.ShowHelp"), Boolean))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        Me.HelpProvider1.SetShowHelp(Me.Label22, CType(resources.GetObject("Label22.ShowHelp"), Boolean))
        '
        'CmbDeltaTipo
        '
        Me.CmbDeltaTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbDeltaTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDeltaTipo.FormattingEnabled = True
        resources.ApplyResources(Me.CmbDeltaTipo, "CmbDeltaTipo")
        Me.CmbDeltaTipo.Name = "CmbDeltaTipo"
        Me.HelpProvider1.SetShowHelp(Me.CmbDeltaTipo, CType(resources.GetObject("CmbDeltaTipo.ShowHelp"), Boolean))
        '
        'NUP_Ticks
        '
        resources.ApplyResources(Me.NUP_Ticks, "NUP_Ticks")
        Me.NUP_Ticks.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        Me.NUP_Ticks.Name = "NUP_Ticks"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Ticks, CType(resources.GetObject("NUP_Ticks.ShowHelp"), Boolean))
        '
        'CmbPiuMeno
        '
        Me.CmbPiuMeno.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPiuMeno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPiuMeno.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuMeno, "CmbPiuMeno")
        Me.CmbPiuMeno.Name = "CmbPiuMeno"
        Me.HelpProvider1.SetShowHelp(Me.CmbPiuMeno, CType(resources.GetObject("CmbPiuMeno.ShowHelp"), Boolean))
        '
        'CmbTipoImportoDutching
        '
        Me.CmbTipoImportoDutching.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoImportoDutching.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoImportoDutching.FormattingEnabled = True
        resources.ApplyResources(Me.CmbTipoImportoDutching, "CmbTipoImportoDutching")
        Me.CmbTipoImportoDutching.Name = "CmbTipoImportoDutching"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoImportoDutching, CType(resources.GetObject("CmbTipoImportoDutching.ShowHelp"), Boolean))
        '
        'cmbNomiMercatiDutching
        '
        resources.ApplyResources(Me.cmbNomiMercatiDutching, "cmbNomiMercatiDutching")
        Me.cmbNomiMercatiDutching.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbNomiMercatiDutching.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNomiMercatiDutching.FormattingEnabled = True
        Me.cmbNomiMercatiDutching.Name = "cmbNomiMercatiDutching"
        Me.HelpProvider1.SetShowHelp(Me.cmbNomiMercatiDutching, CType(resources.GetObject("cmbNomiMercatiDutching.ShowHelp"), Boolean))
        '
        'lblDutchingNomiRif
        '
        resources.ApplyResources(Me.lblDutchingNomiRif, "lblDutchingNomiRif")
        Me.lblDutchingNomiRif.Name = "lblDutchingNomiRif"
        Me.HelpProvider1.SetShowHelp(Me.lblDutchingNomiRif, CType(resources.GetObject("lblDutchingNomiRif.ShowHelp"), Boolean))
        '
        'lblValuta
        '
        resources.ApplyResources(Me.lblValuta, "lblValuta")
        Me.lblValuta.Name = "lblValuta"
        Me.HelpProvider1.SetShowHelp(Me.lblValuta, CType(resources.GetObject("lblValuta.ShowHelp"), Boolean))
        '
        'chkDutchingFOKIst
        '
        resources.ApplyResources(Me.chkDutchingFOKIst, "chkDutchingFOKIst")
        Me.chkDutchingFOKIst.Name = "chkDutchingFOKIst"
        Me.HelpProvider1.SetShowHelp(Me.chkDutchingFOKIst, CType(resources.GetObject("chkDutchingFOKIst.ShowHelp"), Boolean))
        Me.chkDutchingFOKIst.UseVisualStyleBackColor = True
        '
        'cmbPersistenzaDutching
        '
        Me.cmbPersistenzaDutching.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPersistenzaDutching.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPersistenzaDutching.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPersistenzaDutching, "cmbPersistenzaDutching")
        Me.cmbPersistenzaDutching.Name = "cmbPersistenzaDutching"
        Me.HelpProvider1.SetShowHelp(Me.cmbPersistenzaDutching, CType(resources.GetObject("cmbPersistenzaDutching.ShowHelp"), Boolean))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
        '
        'lblNotaDutching
        '
        resources.ApplyResources(Me.lblNotaDutching, "lblNotaDutching")
        Me.lblNotaDutching.Name = "lblNotaDutching"
        Me.HelpProvider1.SetShowHelp(Me.lblNotaDutching, CType(resources.GetObject("lblNotaDutching.ShowHelp"), Boolean))
        '
        'BtnSelTutte
        '
        resources.ApplyResources(Me.BtnSelTutte, "BtnSelTutte")
        Me.BtnSelTutte.Name = "BtnSelTutte"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelTutte, CType(resources.GetObject("BtnSelTutte.ShowHelp"), Boolean))
        Me.BtnSelTutte.UseVisualStyleBackColor = True
        '
        'BtnSelNessuna
        '
        resources.ApplyResources(Me.BtnSelNessuna, "BtnSelNessuna")
        Me.BtnSelNessuna.Name = "BtnSelNessuna"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelNessuna, CType(resources.GetObject("BtnSelNessuna.ShowHelp"), Boolean))
        Me.BtnSelNessuna.UseVisualStyleBackColor = True
        '
        'lblstakedutching
        '
        resources.ApplyResources(Me.lblstakedutching, "lblstakedutching")
        Me.lblstakedutching.Name = "lblstakedutching"
        Me.HelpProvider1.SetShowHelp(Me.lblstakedutching, CType(resources.GetObject("lblstakedutching.ShowHelp"), Boolean))
        '
        'chkInvertiDutching
        '
        resources.ApplyResources(Me.chkInvertiDutching, "chkInvertiDutching")
        Me.chkInvertiDutching.Name = "chkInvertiDutching"
        Me.HelpProvider1.SetShowHelp(Me.chkInvertiDutching, CType(resources.GetObject("chkInvertiDutching.ShowHelp"), Boolean))
        Me.chkInvertiDutching.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        Me.HelpProvider1.SetShowHelp(Me.Label14, CType(resources.GetObject("Label14.ShowHelp"), Boolean))
        '
        'cmbCriterioSelezioniDutching
        '
        Me.cmbCriterioSelezioniDutching.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCriterioSelezioniDutching.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCriterioSelezioniDutching.FormattingEnabled = True
        resources.ApplyResources(Me.cmbCriterioSelezioniDutching, "cmbCriterioSelezioniDutching")
        Me.cmbCriterioSelezioniDutching.Name = "cmbCriterioSelezioniDutching"
        Me.HelpProvider1.SetShowHelp(Me.cmbCriterioSelezioniDutching, CType(resources.GetObject("cmbCriterioSelezioniDutching.ShowHelp"), Boolean))
        '
        'lblTipoDutching
        '
        resources.ApplyResources(Me.lblTipoDutching, "lblTipoDutching")
        Me.lblTipoDutching.Name = "lblTipoDutching"
        Me.HelpProvider1.SetShowHelp(Me.lblTipoDutching, CType(resources.GetObject("lblTipoDutching.ShowHelp"), Boolean))
        '
        'CmbTipoDutching
        '
        Me.CmbTipoDutching.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoDutching.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoDutching.FormattingEnabled = True
        resources.ApplyResources(Me.CmbTipoDutching, "CmbTipoDutching")
        Me.CmbTipoDutching.Name = "CmbTipoDutching"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoDutching, CType(resources.GetObject("CmbTipoDutching.ShowHelp"), Boolean))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        '
        'cmbDutchingTipoQuote
        '
        Me.cmbDutchingTipoQuote.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDutchingTipoQuote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDutchingTipoQuote.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDutchingTipoQuote, "cmbDutchingTipoQuote")
        Me.cmbDutchingTipoQuote.Name = "cmbDutchingTipoQuote"
        Me.HelpProvider1.SetShowHelp(Me.cmbDutchingTipoQuote, CType(resources.GetObject("cmbDutchingTipoQuote.ShowHelp"), Boolean))
        '
        'lblposizioniDutching
        '
        resources.ApplyResources(Me.lblposizioniDutching, "lblposizioniDutching")
        Me.lblposizioniDutching.Name = "lblposizioniDutching"
        Me.HelpProvider1.SetShowHelp(Me.lblposizioniDutching, CType(resources.GetObject("lblposizioniDutching.ShowHelp"), Boolean))
        '
        'chkListPosizioniDutching
        '
        Me.chkListPosizioniDutching.CheckOnClick = True
        resources.ApplyResources(Me.chkListPosizioniDutching, "chkListPosizioniDutching")
        Me.chkListPosizioniDutching.FormattingEnabled = True
        Me.chkListPosizioniDutching.Name = "chkListPosizioniDutching"
        Me.HelpProvider1.SetShowHelp(Me.chkListPosizioniDutching, CType(resources.GetObject("chkListPosizioniDutching.ShowHelp"), Boolean))
        '
        'chkCancScommDutching
        '
        resources.ApplyResources(Me.chkCancScommDutching, "chkCancScommDutching")
        Me.chkCancScommDutching.Name = "chkCancScommDutching"
        Me.HelpProvider1.SetShowHelp(Me.chkCancScommDutching, CType(resources.GetObject("chkCancScommDutching.ShowHelp"), Boolean))
        Me.chkCancScommDutching.UseVisualStyleBackColor = True
        '
        'lblLatoDutching
        '
        resources.ApplyResources(Me.lblLatoDutching, "lblLatoDutching")
        Me.lblLatoDutching.Name = "lblLatoDutching"
        Me.HelpProvider1.SetShowHelp(Me.lblLatoDutching, CType(resources.GetObject("lblLatoDutching.ShowHelp"), Boolean))
        '
        'CmbPuntaBancaDutching
        '
        Me.CmbPuntaBancaDutching.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPuntaBancaDutching.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPuntaBancaDutching.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPuntaBancaDutching, "CmbPuntaBancaDutching")
        Me.CmbPuntaBancaDutching.Name = "CmbPuntaBancaDutching"
        Me.HelpProvider1.SetShowHelp(Me.CmbPuntaBancaDutching, CType(resources.GetObject("CmbPuntaBancaDutching.ShowHelp"), Boolean))
        '
        'UDStakeDutching
        '
        Me.UDStakeDutching.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.UDStakeDutching, "UDStakeDutching")
        Me.UDStakeDutching.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UDStakeDutching.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UDStakeDutching.Name = "UDStakeDutching"
        Me.HelpProvider1.SetShowHelp(Me.UDStakeDutching, CType(resources.GetObject("UDStakeDutching.ShowHelp"), Boolean))
        Me.UDStakeDutching.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'txtNomeSVImportoDut
        '
        resources.ApplyResources(Me.txtNomeSVImportoDut, "txtNomeSVImportoDut")
        Me.txtNomeSVImportoDut.Name = "txtNomeSVImportoDut"
        Me.HelpProvider1.SetShowHelp(Me.txtNomeSVImportoDut, CType(resources.GetObject("txtNomeSVImportoDut.ShowHelp"), Boolean))
        '
        'txtFormulaImportoDut
        '
        resources.ApplyResources(Me.txtFormulaImportoDut, "txtFormulaImportoDut")
        Me.txtFormulaImportoDut.Name = "txtFormulaImportoDut"
        Me.HelpProvider1.SetShowHelp(Me.txtFormulaImportoDut, CType(resources.GetObject("txtFormulaImportoDut.ShowHelp"), Boolean))
        '
        'CmbImportoDutVP
        '
        resources.ApplyResources(Me.CmbImportoDutVP, "CmbImportoDutVP")
        Me.CmbImportoDutVP.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbImportoDutVP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbImportoDutVP.FormattingEnabled = True
        Me.CmbImportoDutVP.Name = "CmbImportoDutVP"
        Me.HelpProvider1.SetShowHelp(Me.CmbImportoDutVP, CType(resources.GetObject("CmbImportoDutVP.ShowHelp"), Boolean))
        '
        'CmbSVDoveImportoDut
        '
        Me.CmbSVDoveImportoDut.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmbSVDoveImportoDut.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSVDoveImportoDut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbSVDoveImportoDut, "CmbSVDoveImportoDut")
        Me.CmbSVDoveImportoDut.FormattingEnabled = True
        Me.CmbSVDoveImportoDut.Name = "CmbSVDoveImportoDut"
        Me.HelpProvider1.SetShowHelp(Me.CmbSVDoveImportoDut, CType(resources.GetObject("CmbSVDoveImportoDut.ShowHelp"), Boolean))
        '
        'NUP_Dec
        '
        Me.NUP_Dec.DecimalPlaces = 2
        resources.ApplyResources(Me.NUP_Dec, "NUP_Dec")
        Me.NUP_Dec.Name = "NUP_Dec"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Dec, CType(resources.GetObject("NUP_Dec.ShowHelp"), Boolean))
        '
        'TP3_Mostramessaggio
        '
        Me.TP3_Mostramessaggio.Controls.Add(Me.PanelMessaggio)
        resources.ApplyResources(Me.TP3_Mostramessaggio, "TP3_Mostramessaggio")
        Me.TP3_Mostramessaggio.Name = "TP3_Mostramessaggio"
        Me.HelpProvider1.SetShowHelp(Me.TP3_Mostramessaggio, CType(resources.GetObject("TP3_Mostramessaggio.ShowHelp"), Boolean))
        Me.TP3_Mostramessaggio.UseVisualStyleBackColor = True
        '
        'PanelMessaggio
        '
        Me.PanelMessaggio.Controls.Add(Me.Label9)
        Me.PanelMessaggio.Controls.Add(Me.chkSintesi)
        Me.PanelMessaggio.Controls.Add(Me.txtMessaggio)
        Me.PanelMessaggio.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.PanelMessaggio, "PanelMessaggio")
        Me.PanelMessaggio.Name = "PanelMessaggio"
        Me.HelpProvider1.SetShowHelp(Me.PanelMessaggio, CType(resources.GetObject("PanelMessaggio.ShowHelp"), Boolean))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        '
        'chkSintesi
        '
        resources.ApplyResources(Me.chkSintesi, "chkSintesi")
        Me.chkSintesi.Name = "chkSintesi"
        Me.HelpProvider1.SetShowHelp(Me.chkSintesi, CType(resources.GetObject("chkSintesi.ShowHelp"), Boolean))
        Me.chkSintesi.UseVisualStyleBackColor = True
        '
        'txtMessaggio
        '
        resources.ApplyResources(Me.txtMessaggio, "txtMessaggio")
        Me.txtMessaggio.Name = "txtMessaggio"
        Me.HelpProvider1.SetShowHelp(Me.txtMessaggio, CType(resources.GetObject("txtMessaggio.ShowHelp"), Boolean))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.rbMsgNote)
        Me.GroupBox1.Controls.Add(Me.rbMsgFinOutput)
        Me.GroupBox1.Controls.Add(Me.BtnFileMsg)
        Me.GroupBox1.Controls.Add(Me.chkMsgConData)
        Me.GroupBox1.Controls.Add(Me.txtMsgNomeFile)
        Me.GroupBox1.Controls.Add(Me.rbMsgFile)
        Me.GroupBox1.Controls.Add(Me.rbMsgLogAutomazione)
        Me.GroupBox1.Controls.Add(Me.rbMsgFinestra)
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'rbMsgNote
        '
        resources.ApplyResources(Me.rbMsgNote, "rbMsgNote")
        Me.rbMsgNote.Name = "rbMsgNote"
        Me.HelpProvider1.SetShowHelp(Me.rbMsgNote, CType(resources.GetObject("rbMsgNote.ShowHelp"), Boolean))
        Me.rbMsgNote.TabStop = True
        Me.rbMsgNote.UseVisualStyleBackColor = True
        '
        'rbMsgFinOutput
        '
        resources.ApplyResources(Me.rbMsgFinOutput, "rbMsgFinOutput")
        Me.rbMsgFinOutput.Name = "rbMsgFinOutput"
        Me.HelpProvider1.SetShowHelp(Me.rbMsgFinOutput, CType(resources.GetObject("rbMsgFinOutput.ShowHelp"), Boolean))
        Me.rbMsgFinOutput.TabStop = True
        Me.rbMsgFinOutput.UseVisualStyleBackColor = True
        '
        'BtnFileMsg
        '
        resources.ApplyResources(Me.BtnFileMsg, "BtnFileMsg")
        Me.BtnFileMsg.Name = "BtnFileMsg"
        Me.HelpProvider1.SetShowHelp(Me.BtnFileMsg, CType(resources.GetObject("BtnFileMsg.ShowHelp"), Boolean))
        Me.BtnFileMsg.UseVisualStyleBackColor = True
        '
        'chkMsgConData
        '
        resources.ApplyResources(Me.chkMsgConData, "chkMsgConData")
        Me.chkMsgConData.Name = "chkMsgConData"
        Me.HelpProvider1.SetShowHelp(Me.chkMsgConData, CType(resources.GetObject("chkMsgConData.ShowHelp"), Boolean))
        Me.chkMsgConData.UseVisualStyleBackColor = True
        '
        'txtMsgNomeFile
        '
        resources.ApplyResources(Me.txtMsgNomeFile, "txtMsgNomeFile")
        Me.txtMsgNomeFile.Name = "txtMsgNomeFile"
        Me.txtMsgNomeFile.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtMsgNomeFile, CType(resources.GetObject("txtMsgNomeFile.ShowHelp"), Boolean))
        '
        'rbMsgFile
        '
        resources.ApplyResources(Me.rbMsgFile, "rbMsgFile")
        Me.rbMsgFile.Name = "rbMsgFile"
        Me.HelpProvider1.SetShowHelp(Me.rbMsgFile, CType(resources.GetObject("rbMsgFile.ShowHelp"), Boolean))
        Me.rbMsgFile.TabStop = True
        Me.rbMsgFile.UseVisualStyleBackColor = True
        '
        'rbMsgLogAutomazione
        '
        resources.ApplyResources(Me.rbMsgLogAutomazione, "rbMsgLogAutomazione")
        Me.rbMsgLogAutomazione.Name = "rbMsgLogAutomazione"
        Me.HelpProvider1.SetShowHelp(Me.rbMsgLogAutomazione, CType(resources.GetObject("rbMsgLogAutomazione.ShowHelp"), Boolean))
        Me.rbMsgLogAutomazione.TabStop = True
        Me.rbMsgLogAutomazione.UseVisualStyleBackColor = True
        '
        'rbMsgFinestra
        '
        resources.ApplyResources(Me.rbMsgFinestra, "rbMsgFinestra")
        Me.rbMsgFinestra.Checked = True
        Me.rbMsgFinestra.Name = "rbMsgFinestra"
        Me.HelpProvider1.SetShowHelp(Me.rbMsgFinestra, CType(resources.GetObject("rbMsgFinestra.ShowHelp"), Boolean))
        Me.rbMsgFinestra.TabStop = True
        Me.rbMsgFinestra.UseVisualStyleBackColor = True
        '
        'TP4_Cashout
        '
        Me.TP4_Cashout.Controls.Add(Me.PanelCashout)
        resources.ApplyResources(Me.TP4_Cashout, "TP4_Cashout")
        Me.TP4_Cashout.Name = "TP4_Cashout"
        Me.HelpProvider1.SetShowHelp(Me.TP4_Cashout, CType(resources.GetObject("TP4_Cashout.ShowHelp"), Boolean))
        Me.TP4_Cashout.UseVisualStyleBackColor = True
        '
        'PanelCashout
        '
        Me.PanelCashout.Controls.Add(Me.Label29)
        Me.PanelCashout.Controls.Add(Me.NUD_percCO)
        Me.PanelCashout.Controls.Add(Me.lblpercCO)
        Me.PanelCashout.Controls.Add(Me.txtCashoutTag)
        Me.PanelCashout.Controls.Add(Me.Label25)
        Me.PanelCashout.Controls.Add(Me.gbTipoCO)
        Me.PanelCashout.Controls.Add(Me.cmbPersistenzaCashOut)
        Me.PanelCashout.Controls.Add(Me.Label3)
        Me.PanelCashout.Controls.Add(Me.Quota_Cashout)
        Me.PanelCashout.Controls.Add(Me.chkCashoutTot)
        Me.PanelCashout.Controls.Add(Me.Label10)
        Me.PanelCashout.Controls.Add(Me.chkcancscomm)
        Me.PanelCashout.Controls.Add(Me.CmbTipoQuotaCashout)
        resources.ApplyResources(Me.PanelCashout, "PanelCashout")
        Me.PanelCashout.Name = "PanelCashout"
        Me.HelpProvider1.SetShowHelp(Me.PanelCashout, CType(resources.GetObject("PanelCashout.ShowHelp"), Boolean))
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        Me.HelpProvider1.SetShowHelp(Me.Label29, CType(resources.GetObject("Label29.ShowHelp"), Boolean))
        '
        'NUD_percCO
        '
        resources.ApplyResources(Me.NUD_percCO, "NUD_percCO")
        Me.NUD_percCO.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_percCO.Name = "NUD_percCO"
        Me.NUD_percCO.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblpercCO
        '
        resources.ApplyResources(Me.lblpercCO, "lblpercCO")
        Me.lblpercCO.Name = "lblpercCO"
        Me.HelpProvider1.SetShowHelp(Me.lblpercCO, CType(resources.GetObject("lblpercCO.ShowHelp"), Boolean))
        '
        'txtCashoutTag
        '
        resources.ApplyResources(Me.txtCashoutTag, "txtCashoutTag")
        Me.txtCashoutTag.Name = "txtCashoutTag"
        Me.HelpProvider1.SetShowHelp(Me.txtCashoutTag, CType(resources.GetObject("txtCashoutTag.ShowHelp"), Boolean))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        Me.HelpProvider1.SetShowHelp(Me.Label25, CType(resources.GetObject("Label25.ShowHelp"), Boolean))
        '
        'gbTipoCO
        '
        Me.gbTipoCO.Controls.Add(Me.rbCO_Selez)
        Me.gbTipoCO.Controls.Add(Me.rbCO_Distr)
        resources.ApplyResources(Me.gbTipoCO, "gbTipoCO")
        Me.gbTipoCO.Name = "gbTipoCO"
        Me.HelpProvider1.SetShowHelp(Me.gbTipoCO, CType(resources.GetObject("gbTipoCO.ShowHelp"), Boolean))
        Me.gbTipoCO.TabStop = False
        '
        'rbCO_Selez
        '
        resources.ApplyResources(Me.rbCO_Selez, "rbCO_Selez")
        Me.rbCO_Selez.Name = "rbCO_Selez"
        Me.HelpProvider1.SetShowHelp(Me.rbCO_Selez, CType(resources.GetObject("rbCO_Selez.ShowHelp"), Boolean))
        Me.rbCO_Selez.UseVisualStyleBackColor = True
        '
        'rbCO_Distr
        '
        resources.ApplyResources(Me.rbCO_Distr, "rbCO_Distr")
        Me.rbCO_Distr.Checked = True
        Me.rbCO_Distr.Name = "rbCO_Distr"
        Me.HelpProvider1.SetShowHelp(Me.rbCO_Distr, CType(resources.GetObject("rbCO_Distr.ShowHelp"), Boolean))
        Me.rbCO_Distr.TabStop = True
        Me.rbCO_Distr.UseVisualStyleBackColor = True
        '
        'cmbPersistenzaCashOut
        '
        Me.cmbPersistenzaCashOut.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPersistenzaCashOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPersistenzaCashOut.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPersistenzaCashOut, "cmbPersistenzaCashOut")
        Me.cmbPersistenzaCashOut.Name = "cmbPersistenzaCashOut"
        Me.HelpProvider1.SetShowHelp(Me.cmbPersistenzaCashOut, CType(resources.GetObject("cmbPersistenzaCashOut.ShowHelp"), Boolean))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'Quota_Cashout
        '
        resources.ApplyResources(Me.Quota_Cashout, "Quota_Cashout")
        Me.Quota_Cashout.Name = "Quota_Cashout"
        Me.HelpProvider1.SetShowHelp(Me.Quota_Cashout, CType(resources.GetObject("Quota_Cashout.ShowHelp"), Boolean))
        '
        'chkCashoutTot
        '
        resources.ApplyResources(Me.chkCashoutTot, "chkCashoutTot")
        Me.chkCashoutTot.Name = "chkCashoutTot"
        Me.HelpProvider1.SetShowHelp(Me.chkCashoutTot, CType(resources.GetObject("chkCashoutTot.ShowHelp"), Boolean))
        Me.chkCashoutTot.UseVisualStyleBackColor = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        '
        'chkcancscomm
        '
        resources.ApplyResources(Me.chkcancscomm, "chkcancscomm")
        Me.chkcancscomm.Name = "chkcancscomm"
        Me.HelpProvider1.SetShowHelp(Me.chkcancscomm, CType(resources.GetObject("chkcancscomm.ShowHelp"), Boolean))
        Me.chkcancscomm.UseVisualStyleBackColor = True
        '
        'CmbTipoQuotaCashout
        '
        Me.CmbTipoQuotaCashout.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoQuotaCashout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoQuotaCashout.FormattingEnabled = True
        resources.ApplyResources(Me.CmbTipoQuotaCashout, "CmbTipoQuotaCashout")
        Me.CmbTipoQuotaCashout.Name = "CmbTipoQuotaCashout"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoQuotaCashout, CType(resources.GetObject("CmbTipoQuotaCashout.ShowHelp"), Boolean))
        '
        'TP5_RiproduciSuono
        '
        Me.TP5_RiproduciSuono.Controls.Add(Me.PanelSuono)
        resources.ApplyResources(Me.TP5_RiproduciSuono, "TP5_RiproduciSuono")
        Me.TP5_RiproduciSuono.Name = "TP5_RiproduciSuono"
        Me.HelpProvider1.SetShowHelp(Me.TP5_RiproduciSuono, CType(resources.GetObject("TP5_RiproduciSuono.ShowHelp"), Boolean))
        Me.TP5_RiproduciSuono.UseVisualStyleBackColor = True
        '
        'PanelSuono
        '
        Me.PanelSuono.Controls.Add(Me.Button1)
        Me.PanelSuono.Controls.Add(Me.Button2)
        Me.PanelSuono.Controls.Add(Me.lblPercorsoSuono)
        resources.ApplyResources(Me.PanelSuono, "PanelSuono")
        Me.PanelSuono.Name = "PanelSuono"
        Me.HelpProvider1.SetShowHelp(Me.PanelSuono, CType(resources.GetObject("PanelSuono.ShowHelp"), Boolean))
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, CType(resources.GetObject("Button1.ShowHelp"), Boolean))
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.HelpProvider1.SetShowHelp(Me.Button2, CType(resources.GetObject("Button2.ShowHelp"), Boolean))
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblPercorsoSuono
        '
        resources.ApplyResources(Me.lblPercorsoSuono, "lblPercorsoSuono")
        Me.lblPercorsoSuono.Name = "lblPercorsoSuono"
        Me.HelpProvider1.SetShowHelp(Me.lblPercorsoSuono, CType(resources.GetObject("lblPercorsoSuono.ShowHelp"), Boolean))
        '
        'TP6_ResettaEsecRegola
        '
        Me.TP6_ResettaEsecRegola.Controls.Add(Me.PanelResettaRegola)
        resources.ApplyResources(Me.TP6_ResettaEsecRegola, "TP6_ResettaEsecRegola")
        Me.TP6_ResettaEsecRegola.Name = "TP6_ResettaEsecRegola"
        Me.HelpProvider1.SetShowHelp(Me.TP6_ResettaEsecRegola, CType(resources.GetObject("TP6_ResettaEsecRegola.ShowHelp"), Boolean))
        Me.TP6_ResettaEsecRegola.UseVisualStyleBackColor = True
        '
        'PanelResettaRegola
        '
        Me.PanelResettaRegola.Controls.Add(Me.lblsecondipausa)
        Me.PanelResettaRegola.Controls.Add(Me.NUD_Pausa)
        Me.PanelResettaRegola.Controls.Add(Me.lblRegola)
        Me.PanelResettaRegola.Controls.Add(Me.CmbRegola)
        Me.PanelResettaRegola.Controls.Add(Me.lblPausaRegola)
        Me.PanelResettaRegola.Controls.Add(Me.gbStatoRegola)
        resources.ApplyResources(Me.PanelResettaRegola, "PanelResettaRegola")
        Me.PanelResettaRegola.Name = "PanelResettaRegola"
        Me.HelpProvider1.SetShowHelp(Me.PanelResettaRegola, CType(resources.GetObject("PanelResettaRegola.ShowHelp"), Boolean))
        '
        'lblsecondipausa
        '
        resources.ApplyResources(Me.lblsecondipausa, "lblsecondipausa")
        Me.lblsecondipausa.Name = "lblsecondipausa"
        Me.HelpProvider1.SetShowHelp(Me.lblsecondipausa, CType(resources.GetObject("lblsecondipausa.ShowHelp"), Boolean))
        '
        'NUD_Pausa
        '
        resources.ApplyResources(Me.NUD_Pausa, "NUD_Pausa")
        Me.NUD_Pausa.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_Pausa.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_Pausa.Name = "NUD_Pausa"
        Me.HelpProvider1.SetShowHelp(Me.NUD_Pausa, CType(resources.GetObject("NUD_Pausa.ShowHelp"), Boolean))
        Me.NUD_Pausa.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblRegola
        '
        resources.ApplyResources(Me.lblRegola, "lblRegola")
        Me.lblRegola.Name = "lblRegola"
        Me.HelpProvider1.SetShowHelp(Me.lblRegola, CType(resources.GetObject("lblRegola.ShowHelp"), Boolean))
        '
        'CmbRegola
        '
        resources.ApplyResources(Me.CmbRegola, "CmbRegola")
        Me.CmbRegola.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbRegola.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRegola.FormattingEnabled = True
        Me.CmbRegola.Name = "CmbRegola"
        Me.HelpProvider1.SetShowHelp(Me.CmbRegola, CType(resources.GetObject("CmbRegola.ShowHelp"), Boolean))
        '
        'lblPausaRegola
        '
        resources.ApplyResources(Me.lblPausaRegola, "lblPausaRegola")
        Me.lblPausaRegola.Name = "lblPausaRegola"
        Me.HelpProvider1.SetShowHelp(Me.lblPausaRegola, CType(resources.GetObject("lblPausaRegola.ShowHelp"), Boolean))
        '
        'gbStatoRegola
        '
        resources.ApplyResources(Me.gbStatoRegola, "gbStatoRegola")
        Me.gbStatoRegola.Controls.Add(Me.rbRegolaAttiva)
        Me.gbStatoRegola.Controls.Add(Me.rbRegolaDisattiva)
        Me.gbStatoRegola.Name = "gbStatoRegola"
        Me.HelpProvider1.SetShowHelp(Me.gbStatoRegola, CType(resources.GetObject("gbStatoRegola.ShowHelp"), Boolean))
        Me.gbStatoRegola.TabStop = False
        '
        'rbRegolaAttiva
        '
        resources.ApplyResources(Me.rbRegolaAttiva, "rbRegolaAttiva")
        Me.rbRegolaAttiva.Checked = True
        Me.rbRegolaAttiva.Name = "rbRegolaAttiva"
        Me.HelpProvider1.SetShowHelp(Me.rbRegolaAttiva, CType(resources.GetObject("rbRegolaAttiva.ShowHelp"), Boolean))
        Me.rbRegolaAttiva.TabStop = True
        Me.rbRegolaAttiva.UseVisualStyleBackColor = True
        '
        'rbRegolaDisattiva
        '
        resources.ApplyResources(Me.rbRegolaDisattiva, "rbRegolaDisattiva")
        Me.rbRegolaDisattiva.Name = "rbRegolaDisattiva"
        Me.HelpProvider1.SetShowHelp(Me.rbRegolaDisattiva, CType(resources.GetObject("rbRegolaDisattiva.ShowHelp"), Boolean))
        Me.rbRegolaDisattiva.UseVisualStyleBackColor = True
        '
        'TP7_Email
        '
        Me.TP7_Email.Controls.Add(Me.PanelEmail)
        resources.ApplyResources(Me.TP7_Email, "TP7_Email")
        Me.TP7_Email.Name = "TP7_Email"
        Me.HelpProvider1.SetShowHelp(Me.TP7_Email, CType(resources.GetObject("TP7_Email.ShowHelp"), Boolean))
        Me.TP7_Email.UseVisualStyleBackColor = True
        '
        'PanelEmail
        '
        Me.PanelEmail.Controls.Add(Me.chkEmailSintesi)
        Me.PanelEmail.Controls.Add(Me.NUPEmail_Port)
        Me.PanelEmail.Controls.Add(Me.lblEmailPort)
        Me.PanelEmail.Controls.Add(Me.txtEmailMessage)
        Me.PanelEmail.Controls.Add(Me.lblEmailMessage)
        Me.PanelEmail.Controls.Add(Me.lblEmailSubject)
        Me.PanelEmail.Controls.Add(Me.txtEmailSubject)
        Me.PanelEmail.Controls.Add(Me.lblEmailToAddress)
        Me.PanelEmail.Controls.Add(Me.txtEmailToAddress)
        Me.PanelEmail.Controls.Add(Me.chkEmailSSLTLS)
        Me.PanelEmail.Controls.Add(Me.lblEmailFromAddress)
        Me.PanelEmail.Controls.Add(Me.txtEmailFromAddress)
        Me.PanelEmail.Controls.Add(Me.lblEmailFromName)
        Me.PanelEmail.Controls.Add(Me.txtEmailFromName)
        Me.PanelEmail.Controls.Add(Me.txtEmailPassword)
        Me.PanelEmail.Controls.Add(Me.txtEmailUsername)
        Me.PanelEmail.Controls.Add(Me.lblEmailPassword)
        Me.PanelEmail.Controls.Add(Me.lblEmailUser)
        Me.PanelEmail.Controls.Add(Me.txtEmailSmtp)
        Me.PanelEmail.Controls.Add(Me.lblemailsmtp)
        resources.ApplyResources(Me.PanelEmail, "PanelEmail")
        Me.PanelEmail.Name = "PanelEmail"
        Me.HelpProvider1.SetShowHelp(Me.PanelEmail, CType(resources.GetObject("PanelEmail.ShowHelp"), Boolean))
        '
        'chkEmailSintesi
        '
        resources.ApplyResources(Me.chkEmailSintesi, "chkEmailSintesi")
        Me.chkEmailSintesi.Name = "chkEmailSintesi"
        Me.HelpProvider1.SetShowHelp(Me.chkEmailSintesi, CType(resources.GetObject("chkEmailSintesi.ShowHelp"), Boolean))
        Me.chkEmailSintesi.UseVisualStyleBackColor = True
        '
        'NUPEmail_Port
        '
        resources.ApplyResources(Me.NUPEmail_Port, "NUPEmail_Port")
        Me.NUPEmail_Port.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUPEmail_Port.Name = "NUPEmail_Port"
        Me.HelpProvider1.SetShowHelp(Me.NUPEmail_Port, CType(resources.GetObject("NUPEmail_Port.ShowHelp"), Boolean))
        Me.NUPEmail_Port.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'lblEmailPort
        '
        resources.ApplyResources(Me.lblEmailPort, "lblEmailPort")
        Me.lblEmailPort.Name = "lblEmailPort"
        Me.HelpProvider1.SetShowHelp(Me.lblEmailPort, CType(resources.GetObject("lblEmailPort.ShowHelp"), Boolean))
        '
        'txtEmailMessage
        '
        resources.ApplyResources(Me.txtEmailMessage, "txtEmailMessage")
        Me.txtEmailMessage.Name = "txtEmailMessage"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailMessage, CType(resources.GetObject("txtEmailMessage.ShowHelp"), Boolean))
        '
        'lblEmailMessage
        '
        resources.ApplyResources(Me.lblEmailMessage, "lblEmailMessage")
        Me.lblEmailMessage.Name = "lblEmailMessage"
        Me.HelpProvider1.SetShowHelp(Me.lblEmailMessage, CType(resources.GetObject("lblEmailMessage.ShowHelp"), Boolean))
        '
        'lblEmailSubject
        '
        resources.ApplyResources(Me.lblEmailSubject, "lblEmailSubject")
        Me.lblEmailSubject.Name = "lblEmailSubject"
        Me.HelpProvider1.SetShowHelp(Me.lblEmailSubject, CType(resources.GetObject("lblEmailSubject.ShowHelp"), Boolean))
        '
        'txtEmailSubject
        '
        resources.ApplyResources(Me.txtEmailSubject, "txtEmailSubject")
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailSubject, CType(resources.GetObject("txtEmailSubject.ShowHelp"), Boolean))
        '
        'lblEmailToAddress
        '
        resources.ApplyResources(Me.lblEmailToAddress, "lblEmailToAddress")
        Me.lblEmailToAddress.Name = "lblEmailToAddress"
        Me.HelpProvider1.SetShowHelp(Me.lblEmailToAddress, CType(resources.GetObject("lblEmailToAddress.ShowHelp"), Boolean))
        '
        'txtEmailToAddress
        '
        resources.ApplyResources(Me.txtEmailToAddress, "txtEmailToAddress")
        Me.txtEmailToAddress.Name = "txtEmailToAddress"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailToAddress, CType(resources.GetObject("txtEmailToAddress.ShowHelp"), Boolean))
        '
        'chkEmailSSLTLS
        '
        resources.ApplyResources(Me.chkEmailSSLTLS, "chkEmailSSLTLS")
        Me.chkEmailSSLTLS.Name = "chkEmailSSLTLS"
        Me.HelpProvider1.SetShowHelp(Me.chkEmailSSLTLS, CType(resources.GetObject("chkEmailSSLTLS.ShowHelp"), Boolean))
        Me.chkEmailSSLTLS.UseVisualStyleBackColor = True
        '
        'lblEmailFromAddress
        '
        resources.ApplyResources(Me.lblEmailFromAddress, "lblEmailFromAddress")
        Me.lblEmailFromAddress.Name = "lblEmailFromAddress"
        Me.HelpProvider1.SetShowHelp(Me.lblEmailFromAddress, CType(resources.GetObject("lblEmailFromAddress.ShowHelp"), Boolean))
        '
        'txtEmailFromAddress
        '
        resources.ApplyResources(Me.txtEmailFromAddress, "txtEmailFromAddress")
        Me.txtEmailFromAddress.Name = "txtEmailFromAddress"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailFromAddress, CType(resources.GetObject("txtEmailFromAddress.ShowHelp"), Boolean))
        '
        'lblEmailFromName
        '
        resources.ApplyResources(Me.lblEmailFromName, "lblEmailFromName")
        Me.lblEmailFromName.Name = "lblEmailFromName"
        Me.HelpProvider1.SetShowHelp(Me.lblEmailFromName, CType(resources.GetObject("lblEmailFromName.ShowHelp"), Boolean))
        '
        'txtEmailFromName
        '
        resources.ApplyResources(Me.txtEmailFromName, "txtEmailFromName")
        Me.txtEmailFromName.Name = "txtEmailFromName"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailFromName, CType(resources.GetObject("txtEmailFromName.ShowHelp"), Boolean))
        '
        'txtEmailPassword
        '
        resources.ApplyResources(Me.txtEmailPassword, "txtEmailPassword")
        Me.txtEmailPassword.Name = "txtEmailPassword"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailPassword, CType(resources.GetObject("txtEmailPassword.ShowHelp"), Boolean))
        '
        'txtEmailUsername
        '
        resources.ApplyResources(Me.txtEmailUsername, "txtEmailUsername")
        Me.txtEmailUsername.Name = "txtEmailUsername"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailUsername, CType(resources.GetObject("txtEmailUsername.ShowHelp"), Boolean))
        '
        'lblEmailPassword
        '
        resources.ApplyResources(Me.lblEmailPassword, "lblEmailPassword")
        Me.lblEmailPassword.Name = "lblEmailPassword"
        Me.HelpProvider1.SetShowHelp(Me.lblEmailPassword, CType(resources.GetObject("lblEmailPassword.ShowHelp"), Boolean))
        '
        'lblEmailUser
        '
        resources.ApplyResources(Me.lblEmailUser, "lblEmailUser")
        Me.lblEmailUser.Name = "lblEmailUser"
        Me.HelpProvider1.SetShowHelp(Me.lblEmailUser, CType(resources.GetObject("lblEmailUser.ShowHelp"), Boolean))
        '
        'txtEmailSmtp
        '
        resources.ApplyResources(Me.txtEmailSmtp, "txtEmailSmtp")
        Me.txtEmailSmtp.Name = "txtEmailSmtp"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailSmtp, CType(resources.GetObject("txtEmailSmtp.ShowHelp"), Boolean))
        '
        'lblemailsmtp
        '
        resources.ApplyResources(Me.lblemailsmtp, "lblemailsmtp")
        Me.lblemailsmtp.Name = "lblemailsmtp"
        Me.HelpProvider1.SetShowHelp(Me.lblemailsmtp, CType(resources.GetObject("lblemailsmtp.ShowHelp"), Boolean))
        '
        'TP9_ArrestaStrategia
        '
        Me.TP9_ArrestaStrategia.Controls.Add(Me.PanelArrestaStrat)
        resources.ApplyResources(Me.TP9_ArrestaStrategia, "TP9_ArrestaStrategia")
        Me.TP9_ArrestaStrategia.Name = "TP9_ArrestaStrategia"
        Me.HelpProvider1.SetShowHelp(Me.TP9_ArrestaStrategia, CType(resources.GetObject("TP9_ArrestaStrategia.ShowHelp"), Boolean))
        Me.TP9_ArrestaStrategia.UseVisualStyleBackColor = True
        '
        'PanelArrestaStrat
        '
        Me.PanelArrestaStrat.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.PanelArrestaStrat, "PanelArrestaStrat")
        Me.PanelArrestaStrat.Name = "PanelArrestaStrat"
        Me.HelpProvider1.SetShowHelp(Me.PanelArrestaStrat, CType(resources.GetObject("PanelArrestaStrat.ShowHelp"), Boolean))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.rbStratArresta3)
        Me.GroupBox2.Controls.Add(Me.rbStratArresta2)
        Me.GroupBox2.Controls.Add(Me.rbStratArresta1)
        Me.GroupBox2.Controls.Add(Me.rbStratArresta0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'rbStratArresta3
        '
        resources.ApplyResources(Me.rbStratArresta3, "rbStratArresta3")
        Me.rbStratArresta3.Name = "rbStratArresta3"
        Me.HelpProvider1.SetShowHelp(Me.rbStratArresta3, CType(resources.GetObject("rbStratArresta3.ShowHelp"), Boolean))
        Me.rbStratArresta3.UseVisualStyleBackColor = True
        '
        'rbStratArresta2
        '
        resources.ApplyResources(Me.rbStratArresta2, "rbStratArresta2")
        Me.rbStratArresta2.Name = "rbStratArresta2"
        Me.HelpProvider1.SetShowHelp(Me.rbStratArresta2, CType(resources.GetObject("rbStratArresta2.ShowHelp"), Boolean))
        Me.rbStratArresta2.UseVisualStyleBackColor = True
        '
        'rbStratArresta1
        '
        resources.ApplyResources(Me.rbStratArresta1, "rbStratArresta1")
        Me.rbStratArresta1.Name = "rbStratArresta1"
        Me.HelpProvider1.SetShowHelp(Me.rbStratArresta1, CType(resources.GetObject("rbStratArresta1.ShowHelp"), Boolean))
        Me.rbStratArresta1.UseVisualStyleBackColor = True
        '
        'rbStratArresta0
        '
        resources.ApplyResources(Me.rbStratArresta0, "rbStratArresta0")
        Me.rbStratArresta0.Checked = True
        Me.rbStratArresta0.Name = "rbStratArresta0"
        Me.HelpProvider1.SetShowHelp(Me.rbStratArresta0, CType(resources.GetObject("rbStratArresta0.ShowHelp"), Boolean))
        Me.rbStratArresta0.TabStop = True
        Me.rbStratArresta0.UseVisualStyleBackColor = True
        '
        'TP10_Telegram
        '
        Me.TP10_Telegram.Controls.Add(Me.Panel_Telegram)
        resources.ApplyResources(Me.TP10_Telegram, "TP10_Telegram")
        Me.TP10_Telegram.Name = "TP10_Telegram"
        Me.HelpProvider1.SetShowHelp(Me.TP10_Telegram, CType(resources.GetObject("TP10_Telegram.ShowHelp"), Boolean))
        Me.TP10_Telegram.UseVisualStyleBackColor = True
        '
        'Panel_Telegram
        '
        Me.Panel_Telegram.Controls.Add(Me.txtMSGTelegram)
        Me.Panel_Telegram.Controls.Add(Me.Label17)
        resources.ApplyResources(Me.Panel_Telegram, "Panel_Telegram")
        Me.Panel_Telegram.Name = "Panel_Telegram"
        Me.HelpProvider1.SetShowHelp(Me.Panel_Telegram, CType(resources.GetObject("Panel_Telegram.ShowHelp"), Boolean))
        '
        'txtMSGTelegram
        '
        resources.ApplyResources(Me.txtMSGTelegram, "txtMSGTelegram")
        Me.txtMSGTelegram.Name = "txtMSGTelegram"
        Me.HelpProvider1.SetShowHelp(Me.txtMSGTelegram, CType(resources.GetObject("txtMSGTelegram.ShowHelp"), Boolean))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.HelpProvider1.SetShowHelp(Me.Label17, CType(resources.GetObject("Label17.ShowHelp"), Boolean))
        '
        'TP11_Stored_Values
        '
        Me.TP11_Stored_Values.Controls.Add(Me.Panel_Stored_Values)
        resources.ApplyResources(Me.TP11_Stored_Values, "TP11_Stored_Values")
        Me.TP11_Stored_Values.Name = "TP11_Stored_Values"
        Me.HelpProvider1.SetShowHelp(Me.TP11_Stored_Values, CType(resources.GetObject("TP11_Stored_Values.ShowHelp"), Boolean))
        Me.TP11_Stored_Values.UseVisualStyleBackColor = True
        '
        'Panel_Stored_Values
        '
        Me.Panel_Stored_Values.Controls.Add(Me.chkVMSomma)
        Me.Panel_Stored_Values.Controls.Add(Me.gbSVDove)
        Me.Panel_Stored_Values.Controls.Add(Me.gbSVFisso)
        Me.Panel_Stored_Values.Controls.Add(Me.txtNotaSV)
        Me.Panel_Stored_Values.Controls.Add(Me.lblNotaSV)
        Me.Panel_Stored_Values.Controls.Add(Me.txtSVNome)
        Me.Panel_Stored_Values.Controls.Add(Me.lblNomeValSV)
        Me.Panel_Stored_Values.Controls.Add(Me.gbSV)
        resources.ApplyResources(Me.Panel_Stored_Values, "Panel_Stored_Values")
        Me.Panel_Stored_Values.Name = "Panel_Stored_Values"
        Me.HelpProvider1.SetShowHelp(Me.Panel_Stored_Values, CType(resources.GetObject("Panel_Stored_Values.ShowHelp"), Boolean))
        '
        'chkVMSomma
        '
        resources.ApplyResources(Me.chkVMSomma, "chkVMSomma")
        Me.chkVMSomma.Name = "chkVMSomma"
        Me.HelpProvider1.SetShowHelp(Me.chkVMSomma, CType(resources.GetObject("chkVMSomma.ShowHelp"), Boolean))
        Me.chkVMSomma.UseVisualStyleBackColor = True
        '
        'gbSVDove
        '
        Me.gbSVDove.Controls.Add(Me.rbSVDove_Appl)
        Me.gbSVDove.Controls.Add(Me.rbSVDove_Strat)
        Me.gbSVDove.Controls.Add(Me.rbSVDove_SelMkt)
        resources.ApplyResources(Me.gbSVDove, "gbSVDove")
        Me.gbSVDove.Name = "gbSVDove"
        Me.HelpProvider1.SetShowHelp(Me.gbSVDove, CType(resources.GetObject("gbSVDove.ShowHelp"), Boolean))
        Me.gbSVDove.TabStop = False
        '
        'rbSVDove_Appl
        '
        resources.ApplyResources(Me.rbSVDove_Appl, "rbSVDove_Appl")
        Me.rbSVDove_Appl.Name = "rbSVDove_Appl"
        Me.HelpProvider1.SetShowHelp(Me.rbSVDove_Appl, CType(resources.GetObject("rbSVDove_Appl.ShowHelp"), Boolean))
        Me.rbSVDove_Appl.UseVisualStyleBackColor = True
        '
        'rbSVDove_Strat
        '
        resources.ApplyResources(Me.rbSVDove_Strat, "rbSVDove_Strat")
        Me.rbSVDove_Strat.Name = "rbSVDove_Strat"
        Me.HelpProvider1.SetShowHelp(Me.rbSVDove_Strat, CType(resources.GetObject("rbSVDove_Strat.ShowHelp"), Boolean))
        Me.rbSVDove_Strat.UseVisualStyleBackColor = True
        '
        'rbSVDove_SelMkt
        '
        resources.ApplyResources(Me.rbSVDove_SelMkt, "rbSVDove_SelMkt")
        Me.rbSVDove_SelMkt.Checked = True
        Me.rbSVDove_SelMkt.Name = "rbSVDove_SelMkt"
        Me.HelpProvider1.SetShowHelp(Me.rbSVDove_SelMkt, CType(resources.GetObject("rbSVDove_SelMkt.ShowHelp"), Boolean))
        Me.rbSVDove_SelMkt.TabStop = True
        Me.rbSVDove_SelMkt.UseVisualStyleBackColor = True
        '
        'gbSVFisso
        '
        resources.ApplyResources(Me.gbSVFisso, "gbSVFisso")
        Me.gbSVFisso.Controls.Add(Me.rbSVTipoDateTime)
        Me.gbSVFisso.Controls.Add(Me.rbSVTipoOdd)
        Me.gbSVFisso.Controls.Add(Me.rbSVTipoDec)
        Me.gbSVFisso.Controls.Add(Me.rbSVTipoInt)
        Me.gbSVFisso.Controls.Add(Me.rbSVTipoSTR)
        Me.gbSVFisso.Controls.Add(Me.NUD_SV_Int)
        Me.gbSVFisso.Controls.Add(Me.NUD_SV_Dec)
        Me.gbSVFisso.Controls.Add(Me.txtSVValore)
        Me.gbSVFisso.Controls.Add(Me.SVDateTimePicker)
        Me.gbSVFisso.Controls.Add(Me.DUD_SVOdd)
        Me.gbSVFisso.Name = "gbSVFisso"
        Me.HelpProvider1.SetShowHelp(Me.gbSVFisso, CType(resources.GetObject("gbSVFisso.ShowHelp"), Boolean))
        Me.gbSVFisso.TabStop = False
        '
        'rbSVTipoDateTime
        '
        resources.ApplyResources(Me.rbSVTipoDateTime, "rbSVTipoDateTime")
        Me.rbSVTipoDateTime.Name = "rbSVTipoDateTime"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoDateTime, CType(resources.GetObject("rbSVTipoDateTime.ShowHelp"), Boolean))
        Me.rbSVTipoDateTime.UseVisualStyleBackColor = True
        '
        'rbSVTipoOdd
        '
        resources.ApplyResources(Me.rbSVTipoOdd, "rbSVTipoOdd")
        Me.rbSVTipoOdd.Name = "rbSVTipoOdd"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoOdd, CType(resources.GetObject("rbSVTipoOdd.ShowHelp"), Boolean))
        Me.rbSVTipoOdd.UseVisualStyleBackColor = True
        '
        'rbSVTipoDec
        '
        resources.ApplyResources(Me.rbSVTipoDec, "rbSVTipoDec")
        Me.rbSVTipoDec.Checked = True
        Me.rbSVTipoDec.Name = "rbSVTipoDec"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoDec, CType(resources.GetObject("rbSVTipoDec.ShowHelp"), Boolean))
        Me.rbSVTipoDec.TabStop = True
        Me.rbSVTipoDec.UseVisualStyleBackColor = True
        '
        'rbSVTipoInt
        '
        resources.ApplyResources(Me.rbSVTipoInt, "rbSVTipoInt")
        Me.rbSVTipoInt.Name = "rbSVTipoInt"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoInt, CType(resources.GetObject("rbSVTipoInt.ShowHelp"), Boolean))
        Me.rbSVTipoInt.UseVisualStyleBackColor = True
        '
        'rbSVTipoSTR
        '
        resources.ApplyResources(Me.rbSVTipoSTR, "rbSVTipoSTR")
        Me.rbSVTipoSTR.Name = "rbSVTipoSTR"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoSTR, CType(resources.GetObject("rbSVTipoSTR.ShowHelp"), Boolean))
        Me.rbSVTipoSTR.UseVisualStyleBackColor = True
        '
        'NUD_SV_Int
        '
        resources.ApplyResources(Me.NUD_SV_Int, "NUD_SV_Int")
        Me.NUD_SV_Int.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_SV_Int.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.NUD_SV_Int.Name = "NUD_SV_Int"
        Me.HelpProvider1.SetShowHelp(Me.NUD_SV_Int, CType(resources.GetObject("NUD_SV_Int.ShowHelp"), Boolean))
        '
        'NUD_SV_Dec
        '
        Me.NUD_SV_Dec.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUD_SV_Dec, "NUD_SV_Dec")
        Me.NUD_SV_Dec.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NUD_SV_Dec.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.NUD_SV_Dec.Name = "NUD_SV_Dec"
        Me.HelpProvider1.SetShowHelp(Me.NUD_SV_Dec, CType(resources.GetObject("NUD_SV_Dec.ShowHelp"), Boolean))
        Me.NUD_SV_Dec.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'txtSVValore
        '
        resources.ApplyResources(Me.txtSVValore, "txtSVValore")
        Me.txtSVValore.Name = "txtSVValore"
        Me.HelpProvider1.SetShowHelp(Me.txtSVValore, CType(resources.GetObject("txtSVValore.ShowHelp"), Boolean))
        '
        'SVDateTimePicker
        '
        resources.ApplyResources(Me.SVDateTimePicker, "SVDateTimePicker")
        Me.SVDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.SVDateTimePicker.Name = "SVDateTimePicker"
        Me.HelpProvider1.SetShowHelp(Me.SVDateTimePicker, CType(resources.GetObject("SVDateTimePicker.ShowHelp"), Boolean))
        '
        'DUD_SVOdd
        '
        resources.ApplyResources(Me.DUD_SVOdd, "DUD_SVOdd")
        Me.DUD_SVOdd.Name = "DUD_SVOdd"
        Me.HelpProvider1.SetShowHelp(Me.DUD_SVOdd, CType(resources.GetObject("DUD_SVOdd.ShowHelp"), Boolean))
        '
        'txtNotaSV
        '
        resources.ApplyResources(Me.txtNotaSV, "txtNotaSV")
        Me.txtNotaSV.Name = "txtNotaSV"
        Me.HelpProvider1.SetShowHelp(Me.txtNotaSV, CType(resources.GetObject("txtNotaSV.ShowHelp"), Boolean))
        '
        'lblNotaSV
        '
        resources.ApplyResources(Me.lblNotaSV, "lblNotaSV")
        Me.lblNotaSV.Name = "lblNotaSV"
        Me.HelpProvider1.SetShowHelp(Me.lblNotaSV, CType(resources.GetObject("lblNotaSV.ShowHelp"), Boolean))
        '
        'txtSVNome
        '
        resources.ApplyResources(Me.txtSVNome, "txtSVNome")
        Me.txtSVNome.Name = "txtSVNome"
        Me.HelpProvider1.SetShowHelp(Me.txtSVNome, CType(resources.GetObject("txtSVNome.ShowHelp"), Boolean))
        '
        'lblNomeValSV
        '
        resources.ApplyResources(Me.lblNomeValSV, "lblNomeValSV")
        Me.lblNomeValSV.Name = "lblNomeValSV"
        Me.HelpProvider1.SetShowHelp(Me.lblNomeValSV, CType(resources.GetObject("lblNomeValSV.ShowHelp"), Boolean))
        '
        'gbSV
        '
        resources.ApplyResources(Me.gbSV, "gbSV")
        Me.gbSV.Controls.Add(Me.lblFormulaSV)
        Me.gbSV.Controls.Add(Me.txtFormulaSV)
        Me.gbSV.Controls.Add(Me.CmbTipoSVSelezione)
        Me.gbSV.Controls.Add(Me.cmbTipoSVMercato)
        Me.gbSV.Controls.Add(Me.chkSVTutteSel)
        Me.gbSV.Controls.Add(Me.rbSV_Mercato)
        Me.gbSV.Controls.Add(Me.rbSV_Selezione)
        Me.gbSV.Name = "gbSV"
        Me.HelpProvider1.SetShowHelp(Me.gbSV, CType(resources.GetObject("gbSV.ShowHelp"), Boolean))
        Me.gbSV.TabStop = False
        '
        'lblFormulaSV
        '
        resources.ApplyResources(Me.lblFormulaSV, "lblFormulaSV")
        Me.lblFormulaSV.Name = "lblFormulaSV"
        Me.HelpProvider1.SetShowHelp(Me.lblFormulaSV, CType(resources.GetObject("lblFormulaSV.ShowHelp"), Boolean))
        '
        'txtFormulaSV
        '
        resources.ApplyResources(Me.txtFormulaSV, "txtFormulaSV")
        Me.txtFormulaSV.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFormulaSV.Name = "txtFormulaSV"
        Me.HelpProvider1.SetShowHelp(Me.txtFormulaSV, CType(resources.GetObject("txtFormulaSV.ShowHelp"), Boolean))
        '
        'CmbTipoSVSelezione
        '
        resources.ApplyResources(Me.CmbTipoSVSelezione, "CmbTipoSVSelezione")
        Me.CmbTipoSVSelezione.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoSVSelezione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoSVSelezione.FormattingEnabled = True
        Me.CmbTipoSVSelezione.Name = "CmbTipoSVSelezione"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoSVSelezione, CType(resources.GetObject("CmbTipoSVSelezione.ShowHelp"), Boolean))
        '
        'cmbTipoSVMercato
        '
        resources.ApplyResources(Me.cmbTipoSVMercato, "cmbTipoSVMercato")
        Me.cmbTipoSVMercato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTipoSVMercato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoSVMercato.FormattingEnabled = True
        Me.cmbTipoSVMercato.Name = "cmbTipoSVMercato"
        Me.HelpProvider1.SetShowHelp(Me.cmbTipoSVMercato, CType(resources.GetObject("cmbTipoSVMercato.ShowHelp"), Boolean))
        '
        'chkSVTutteSel
        '
        resources.ApplyResources(Me.chkSVTutteSel, "chkSVTutteSel")
        Me.chkSVTutteSel.Name = "chkSVTutteSel"
        Me.HelpProvider1.SetShowHelp(Me.chkSVTutteSel, CType(resources.GetObject("chkSVTutteSel.ShowHelp"), Boolean))
        Me.chkSVTutteSel.UseVisualStyleBackColor = True
        '
        'rbSV_Mercato
        '
        resources.ApplyResources(Me.rbSV_Mercato, "rbSV_Mercato")
        Me.rbSV_Mercato.Checked = True
        Me.rbSV_Mercato.Name = "rbSV_Mercato"
        Me.HelpProvider1.SetShowHelp(Me.rbSV_Mercato, CType(resources.GetObject("rbSV_Mercato.ShowHelp"), Boolean))
        Me.rbSV_Mercato.TabStop = True
        Me.rbSV_Mercato.UseVisualStyleBackColor = True
        '
        'rbSV_Selezione
        '
        resources.ApplyResources(Me.rbSV_Selezione, "rbSV_Selezione")
        Me.rbSV_Selezione.Name = "rbSV_Selezione"
        Me.HelpProvider1.SetShowHelp(Me.rbSV_Selezione, CType(resources.GetObject("rbSV_Selezione.ShowHelp"), Boolean))
        Me.rbSV_Selezione.UseVisualStyleBackColor = True
        '
        'TP12_Add_Preferiti
        '
        Me.TP12_Add_Preferiti.Controls.Add(Me.PanelAddPreferiti)
        resources.ApplyResources(Me.TP12_Add_Preferiti, "TP12_Add_Preferiti")
        Me.TP12_Add_Preferiti.Name = "TP12_Add_Preferiti"
        Me.HelpProvider1.SetShowHelp(Me.TP12_Add_Preferiti, CType(resources.GetObject("TP12_Add_Preferiti.ShowHelp"), Boolean))
        Me.TP12_Add_Preferiti.UseVisualStyleBackColor = True
        '
        'PanelAddPreferiti
        '
        Me.PanelAddPreferiti.Controls.Add(Me.txtNotaPref)
        Me.PanelAddPreferiti.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.PanelAddPreferiti, "PanelAddPreferiti")
        Me.PanelAddPreferiti.Name = "PanelAddPreferiti"
        Me.HelpProvider1.SetShowHelp(Me.PanelAddPreferiti, CType(resources.GetObject("PanelAddPreferiti.ShowHelp"), Boolean))
        '
        'txtNotaPref
        '
        resources.ApplyResources(Me.txtNotaPref, "txtNotaPref")
        Me.txtNotaPref.Name = "txtNotaPref"
        Me.HelpProvider1.SetShowHelp(Me.txtNotaPref, CType(resources.GetObject("txtNotaPref.ShowHelp"), Boolean))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'TP14_EvidenziaSelezione
        '
        Me.TP14_EvidenziaSelezione.Controls.Add(Me.PanelEvidenziaSel)
        resources.ApplyResources(Me.TP14_EvidenziaSelezione, "TP14_EvidenziaSelezione")
        Me.TP14_EvidenziaSelezione.Name = "TP14_EvidenziaSelezione"
        Me.HelpProvider1.SetShowHelp(Me.TP14_EvidenziaSelezione, CType(resources.GetObject("TP14_EvidenziaSelezione.ShowHelp"), Boolean))
        Me.TP14_EvidenziaSelezione.UseVisualStyleBackColor = True
        '
        'PanelEvidenziaSel
        '
        Me.PanelEvidenziaSel.Controls.Add(Me.Label20)
        Me.PanelEvidenziaSel.Controls.Add(Me.lblEvidenziaSel)
        Me.PanelEvidenziaSel.Controls.Add(Me.NUD_EvidenziaSel)
        Me.PanelEvidenziaSel.Controls.Add(Me.btnEvidColore)
        resources.ApplyResources(Me.PanelEvidenziaSel, "PanelEvidenziaSel")
        Me.PanelEvidenziaSel.Name = "PanelEvidenziaSel"
        Me.HelpProvider1.SetShowHelp(Me.PanelEvidenziaSel, CType(resources.GetObject("PanelEvidenziaSel.ShowHelp"), Boolean))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        Me.HelpProvider1.SetShowHelp(Me.Label20, CType(resources.GetObject("Label20.ShowHelp"), Boolean))
        '
        'lblEvidenziaSel
        '
        resources.ApplyResources(Me.lblEvidenziaSel, "lblEvidenziaSel")
        Me.lblEvidenziaSel.Name = "lblEvidenziaSel"
        Me.HelpProvider1.SetShowHelp(Me.lblEvidenziaSel, CType(resources.GetObject("lblEvidenziaSel.ShowHelp"), Boolean))
        '
        'NUD_EvidenziaSel
        '
        resources.ApplyResources(Me.NUD_EvidenziaSel, "NUD_EvidenziaSel")
        Me.NUD_EvidenziaSel.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.NUD_EvidenziaSel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_EvidenziaSel.Name = "NUD_EvidenziaSel"
        Me.HelpProvider1.SetShowHelp(Me.NUD_EvidenziaSel, CType(resources.GetObject("NUD_EvidenziaSel.ShowHelp"), Boolean))
        Me.NUD_EvidenziaSel.Value = New Decimal(New Integer() {30000, 0, 0, 0})
        '
        'btnEvidColore
        '
        Me.btnEvidColore.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.btnEvidColore, "btnEvidColore")
        Me.btnEvidColore.Name = "btnEvidColore"
        Me.HelpProvider1.SetShowHelp(Me.btnEvidColore, CType(resources.GetObject("btnEvidColore.ShowHelp"), Boolean))
        Me.btnEvidColore.UseVisualStyleBackColor = False
        '
        'TP16_PiazzaSegnali
        '
        Me.TP16_PiazzaSegnali.Controls.Add(Me.Panel_PiazzaSegnali)
        resources.ApplyResources(Me.TP16_PiazzaSegnali, "TP16_PiazzaSegnali")
        Me.TP16_PiazzaSegnali.Name = "TP16_PiazzaSegnali"
        Me.HelpProvider1.SetShowHelp(Me.TP16_PiazzaSegnali, CType(resources.GetObject("TP16_PiazzaSegnali.ShowHelp"), Boolean))
        Me.TP16_PiazzaSegnali.UseVisualStyleBackColor = True
        '
        'Panel_PiazzaSegnali
        '
        Me.Panel_PiazzaSegnali.Controls.Add(Me.txtProvider)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.Label24)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.CmbPersistenzaSegnali)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.Label23)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.txtPiazzaSuSegnaliTag)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.Label21)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.chkSegnaliModula)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.chkQuotaSegnale)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.gb_SegnaliBanca)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.gb_SegnaliPunta)
        Me.Panel_PiazzaSegnali.Controls.Add(Me.chkSegnaliSoloMaiPiazz)
        resources.ApplyResources(Me.Panel_PiazzaSegnali, "Panel_PiazzaSegnali")
        Me.Panel_PiazzaSegnali.Name = "Panel_PiazzaSegnali"
        Me.HelpProvider1.SetShowHelp(Me.Panel_PiazzaSegnali, CType(resources.GetObject("Panel_PiazzaSegnali.ShowHelp"), Boolean))
        '
        'txtProvider
        '
        resources.ApplyResources(Me.txtProvider, "txtProvider")
        Me.txtProvider.Name = "txtProvider"
        Me.HelpProvider1.SetShowHelp(Me.txtProvider, CType(resources.GetObject("txtProvider.ShowHelp"), Boolean))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        Me.HelpProvider1.SetShowHelp(Me.Label24, CType(resources.GetObject("Label24.ShowHelp"), Boolean))
        '
        'CmbPersistenzaSegnali
        '
        Me.CmbPersistenzaSegnali.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPersistenzaSegnali.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPersistenzaSegnali.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPersistenzaSegnali, "CmbPersistenzaSegnali")
        Me.CmbPersistenzaSegnali.Name = "CmbPersistenzaSegnali"
        Me.HelpProvider1.SetShowHelp(Me.CmbPersistenzaSegnali, CType(resources.GetObject("CmbPersistenzaSegnali.ShowHelp"), Boolean))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        Me.HelpProvider1.SetShowHelp(Me.Label23, CType(resources.GetObject("Label23.ShowHelp"), Boolean))
        '
        'txtPiazzaSuSegnaliTag
        '
        resources.ApplyResources(Me.txtPiazzaSuSegnaliTag, "txtPiazzaSuSegnaliTag")
        Me.txtPiazzaSuSegnaliTag.Name = "txtPiazzaSuSegnaliTag"
        Me.HelpProvider1.SetShowHelp(Me.txtPiazzaSuSegnaliTag, CType(resources.GetObject("txtPiazzaSuSegnaliTag.ShowHelp"), Boolean))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        Me.HelpProvider1.SetShowHelp(Me.Label21, CType(resources.GetObject("Label21.ShowHelp"), Boolean))
        '
        'chkSegnaliModula
        '
        resources.ApplyResources(Me.chkSegnaliModula, "chkSegnaliModula")
        Me.chkSegnaliModula.Name = "chkSegnaliModula"
        Me.HelpProvider1.SetShowHelp(Me.chkSegnaliModula, CType(resources.GetObject("chkSegnaliModula.ShowHelp"), Boolean))
        Me.chkSegnaliModula.UseVisualStyleBackColor = True
        '
        'chkQuotaSegnale
        '
        resources.ApplyResources(Me.chkQuotaSegnale, "chkQuotaSegnale")
        Me.chkQuotaSegnale.Name = "chkQuotaSegnale"
        Me.HelpProvider1.SetShowHelp(Me.chkQuotaSegnale, CType(resources.GetObject("chkQuotaSegnale.ShowHelp"), Boolean))
        Me.chkQuotaSegnale.UseVisualStyleBackColor = True
        '
        'gb_SegnaliBanca
        '
        resources.ApplyResources(Me.gb_SegnaliBanca, "gb_SegnaliBanca")
        Me.gb_SegnaliBanca.Controls.Add(Me.chkIgnoraLimitiQuoteBanca)
        Me.gb_SegnaliBanca.Controls.Add(Me.StakeBancaSegnali)
        Me.gb_SegnaliBanca.Controls.Add(Me.chkSegnaliBanca)
        Me.gb_SegnaliBanca.Controls.Add(Me.Quota_Segnale_Banca)
        Me.gb_SegnaliBanca.Name = "gb_SegnaliBanca"
        Me.HelpProvider1.SetShowHelp(Me.gb_SegnaliBanca, CType(resources.GetObject("gb_SegnaliBanca.ShowHelp"), Boolean))
        Me.gb_SegnaliBanca.TabStop = False
        '
        'chkIgnoraLimitiQuoteBanca
        '
        resources.ApplyResources(Me.chkIgnoraLimitiQuoteBanca, "chkIgnoraLimitiQuoteBanca")
        Me.chkIgnoraLimitiQuoteBanca.Name = "chkIgnoraLimitiQuoteBanca"
        Me.HelpProvider1.SetShowHelp(Me.chkIgnoraLimitiQuoteBanca, CType(resources.GetObject("chkIgnoraLimitiQuoteBanca.ShowHelp"), Boolean))
        Me.chkIgnoraLimitiQuoteBanca.UseVisualStyleBackColor = True
        '
        'StakeBancaSegnali
        '
        resources.ApplyResources(Me.StakeBancaSegnali, "StakeBancaSegnali")
        Me.StakeBancaSegnali.Name = "StakeBancaSegnali"
        Me.HelpProvider1.SetShowHelp(Me.StakeBancaSegnali, CType(resources.GetObject("StakeBancaSegnali.ShowHelp"), Boolean))
        '
        'chkSegnaliBanca
        '
        resources.ApplyResources(Me.chkSegnaliBanca, "chkSegnaliBanca")
        Me.chkSegnaliBanca.Name = "chkSegnaliBanca"
        Me.HelpProvider1.SetShowHelp(Me.chkSegnaliBanca, CType(resources.GetObject("chkSegnaliBanca.ShowHelp"), Boolean))
        Me.chkSegnaliBanca.UseVisualStyleBackColor = True
        '
        'Quota_Segnale_Banca
        '
        resources.ApplyResources(Me.Quota_Segnale_Banca, "Quota_Segnale_Banca")
        Me.Quota_Segnale_Banca.Name = "Quota_Segnale_Banca"
        Me.HelpProvider1.SetShowHelp(Me.Quota_Segnale_Banca, CType(resources.GetObject("Quota_Segnale_Banca.ShowHelp"), Boolean))
        '
        'gb_SegnaliPunta
        '
        resources.ApplyResources(Me.gb_SegnaliPunta, "gb_SegnaliPunta")
        Me.gb_SegnaliPunta.Controls.Add(Me.chkIgnoraLimitiQuotePunta)
        Me.gb_SegnaliPunta.Controls.Add(Me.StakePuntaSegnali)
        Me.gb_SegnaliPunta.Controls.Add(Me.chkSegnaliPunta)
        Me.gb_SegnaliPunta.Controls.Add(Me.Quota_Segnale_Punta)
        Me.gb_SegnaliPunta.Name = "gb_SegnaliPunta"
        Me.HelpProvider1.SetShowHelp(Me.gb_SegnaliPunta, CType(resources.GetObject("gb_SegnaliPunta.ShowHelp"), Boolean))
        Me.gb_SegnaliPunta.TabStop = False
        '
        'chkIgnoraLimitiQuotePunta
        '
        resources.ApplyResources(Me.chkIgnoraLimitiQuotePunta, "chkIgnoraLimitiQuotePunta")
        Me.chkIgnoraLimitiQuotePunta.Name = "chkIgnoraLimitiQuotePunta"
        Me.HelpProvider1.SetShowHelp(Me.chkIgnoraLimitiQuotePunta, CType(resources.GetObject("chkIgnoraLimitiQuotePunta.ShowHelp"), Boolean))
        Me.chkIgnoraLimitiQuotePunta.UseVisualStyleBackColor = True
        '
        'StakePuntaSegnali
        '
        resources.ApplyResources(Me.StakePuntaSegnali, "StakePuntaSegnali")
        Me.StakePuntaSegnali.Name = "StakePuntaSegnali"
        Me.HelpProvider1.SetShowHelp(Me.StakePuntaSegnali, CType(resources.GetObject("StakePuntaSegnali.ShowHelp"), Boolean))
        '
        'chkSegnaliPunta
        '
        resources.ApplyResources(Me.chkSegnaliPunta, "chkSegnaliPunta")
        Me.chkSegnaliPunta.Name = "chkSegnaliPunta"
        Me.HelpProvider1.SetShowHelp(Me.chkSegnaliPunta, CType(resources.GetObject("chkSegnaliPunta.ShowHelp"), Boolean))
        Me.chkSegnaliPunta.UseVisualStyleBackColor = True
        '
        'Quota_Segnale_Punta
        '
        resources.ApplyResources(Me.Quota_Segnale_Punta, "Quota_Segnale_Punta")
        Me.Quota_Segnale_Punta.Name = "Quota_Segnale_Punta"
        Me.HelpProvider1.SetShowHelp(Me.Quota_Segnale_Punta, CType(resources.GetObject("Quota_Segnale_Punta.ShowHelp"), Boolean))
        '
        'chkSegnaliSoloMaiPiazz
        '
        resources.ApplyResources(Me.chkSegnaliSoloMaiPiazz, "chkSegnaliSoloMaiPiazz")
        Me.chkSegnaliSoloMaiPiazz.Name = "chkSegnaliSoloMaiPiazz"
        Me.HelpProvider1.SetShowHelp(Me.chkSegnaliSoloMaiPiazz, CType(resources.GetObject("chkSegnaliSoloMaiPiazz.ShowHelp"), Boolean))
        Me.chkSegnaliSoloMaiPiazz.UseVisualStyleBackColor = True
        '
        'PanelSelezione
        '
        Me.PanelSelezione.BackColor = System.Drawing.Color.White
        Me.PanelSelezione.Controls.Add(Me.Selezione1)
        resources.ApplyResources(Me.PanelSelezione, "PanelSelezione")
        Me.PanelSelezione.Name = "PanelSelezione"
        Me.HelpProvider1.SetShowHelp(Me.PanelSelezione, CType(resources.GetObject("PanelSelezione.ShowHelp"), Boolean))
        '
        'Selezione1
        '
        resources.ApplyResources(Me.Selezione1, "Selezione1")
        Me.Selezione1.Name = "Selezione1"
        Me.Selezione1.PerAzione = True
        Me.HelpProvider1.SetShowHelp(Me.Selezione1, CType(resources.GetObject("Selezione1.ShowHelp"), Boolean))
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CmbMercatoAzione
        '
        resources.ApplyResources(Me.CmbMercatoAzione, "CmbMercatoAzione")
        Me.CmbMercatoAzione.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbMercatoAzione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMercatoAzione.FormattingEnabled = True
        Me.CmbMercatoAzione.Name = "CmbMercatoAzione"
        Me.HelpProvider1.SetShowHelp(Me.CmbMercatoAzione, CType(resources.GetObject("CmbMercatoAzione.ShowHelp"), Boolean))
        '
        'rbAltroMercato
        '
        resources.ApplyResources(Me.rbAltroMercato, "rbAltroMercato")
        Me.rbAltroMercato.Name = "rbAltroMercato"
        Me.HelpProvider1.SetShowHelp(Me.rbAltroMercato, CType(resources.GetObject("rbAltroMercato.ShowHelp"), Boolean))
        Me.rbAltroMercato.UseVisualStyleBackColor = True
        '
        'rbQuestoMercato
        '
        resources.ApplyResources(Me.rbQuestoMercato, "rbQuestoMercato")
        Me.rbQuestoMercato.Checked = True
        Me.rbQuestoMercato.Name = "rbQuestoMercato"
        Me.HelpProvider1.SetShowHelp(Me.rbQuestoMercato, CType(resources.GetObject("rbQuestoMercato.ShowHelp"), Boolean))
        Me.rbQuestoMercato.TabStop = True
        Me.rbQuestoMercato.UseVisualStyleBackColor = True
        '
        'PanelParametri
        '
        Me.PanelParametri.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.PanelParametri, "PanelParametri")
        Me.PanelParametri.Name = "PanelParametri"
        Me.HelpProvider1.SetShowHelp(Me.PanelParametri, CType(resources.GetObject("PanelParametri.ShowHelp"), Boolean))
        '
        'GroupMercato
        '
        Me.GroupMercato.Controls.Add(Me.rbTuttiMercatiMonitor)
        Me.GroupMercato.Controls.Add(Me.CmbMercatoAzione)
        Me.GroupMercato.Controls.Add(Me.rbQuestoMercato)
        Me.GroupMercato.Controls.Add(Me.rbAltroMercato)
        resources.ApplyResources(Me.GroupMercato, "GroupMercato")
        Me.GroupMercato.Name = "GroupMercato"
        Me.HelpProvider1.SetShowHelp(Me.GroupMercato, CType(resources.GetObject("GroupMercato.ShowHelp"), Boolean))
        Me.GroupMercato.TabStop = False
        '
        'rbTuttiMercatiMonitor
        '
        resources.ApplyResources(Me.rbTuttiMercatiMonitor, "rbTuttiMercatiMonitor")
        Me.rbTuttiMercatiMonitor.Name = "rbTuttiMercatiMonitor"
        Me.HelpProvider1.SetShowHelp(Me.rbTuttiMercatiMonitor, CType(resources.GetObject("rbTuttiMercatiMonitor.ShowHelp"), Boolean))
        Me.rbTuttiMercatiMonitor.UseVisualStyleBackColor = True
        '
        'CmbPriorita
        '
        resources.ApplyResources(Me.CmbPriorita, "CmbPriorita")
        Me.CmbPriorita.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPriorita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPriorita.FormattingEnabled = True
        Me.CmbPriorita.Name = "CmbPriorita"
        Me.HelpProvider1.SetShowHelp(Me.CmbPriorita, CType(resources.GetObject("CmbPriorita.ShowHelp"), Boolean))
        '
        'lblPriorita
        '
        resources.ApplyResources(Me.lblPriorita, "lblPriorita")
        Me.lblPriorita.Name = "lblPriorita"
        Me.HelpProvider1.SetShowHelp(Me.lblPriorita, CType(resources.GetObject("lblPriorita.ShowHelp"), Boolean))
        '
        'BtnCreaNome
        '
        resources.ApplyResources(Me.BtnCreaNome, "BtnCreaNome")
        Me.BtnCreaNome.Name = "BtnCreaNome"
        Me.HelpProvider1.SetShowHelp(Me.BtnCreaNome, CType(resources.GetObject("BtnCreaNome.ShowHelp"), Boolean))
        Me.BtnCreaNome.UseVisualStyleBackColor = True
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupMercato, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelSelezione, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelParametri, 0, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.HelpProvider1.SetShowHelp(Me.TableLayoutPanel1, CType(resources.GetObject("TableLayoutPanel1.ShowHelp"), Boolean))
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblNomeAzione)
        Me.GroupBox4.Controls.Add(Me.txtNomeAzione)
        Me.GroupBox4.Controls.Add(Me.BtnCreaNome)
        Me.GroupBox4.Controls.Add(Me.lblTipoAzione)
        Me.GroupBox4.Controls.Add(Me.CmbTipoAzione)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        '
        'chkAutoRename
        '
        resources.ApplyResources(Me.chkAutoRename, "chkAutoRename")
        Me.chkAutoRename.Name = "chkAutoRename"
        Me.HelpProvider1.SetShowHelp(Me.chkAutoRename, CType(resources.GetObject("chkAutoRename.ShowHelp"), Boolean))
        Me.chkAutoRename.UseVisualStyleBackColor = True
        '
        'chkNoLog
        '
        resources.ApplyResources(Me.chkNoLog, "chkNoLog")
        Me.chkNoLog.Name = "chkNoLog"
        Me.HelpProvider1.SetShowHelp(Me.chkNoLog, CType(resources.GetObject("chkNoLog.ShowHelp"), Boolean))
        Me.chkNoLog.UseVisualStyleBackColor = True
        '
        'frmEditAzione
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.chkNoLog)
        Me.Controls.Add(Me.chkAutoRename)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblPriorita)
        Me.Controls.Add(Me.CmbPriorita)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.Name = "frmEditAzione"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TabControl1.ResumeLayout(False)
        Me.TP1_PiazzaScommessa.ResumeLayout(False)
        Me.PanelPiazza.ResumeLayout(False)
        Me.PanelPiazza.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.NUP_Piazza_FokTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupStopLoss.ResumeLayout(False)
        Me.GroupStopLoss.PerformLayout()
        CType(Me.NUP_SL_ATTIVA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Dec_Attiva_A, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUP_SL_PIAZZA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTrading.ResumeLayout(False)
        Me.GroupTrading.PerformLayout()
        CType(Me.NUD_NR_RIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUP_TicksTrading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP13_ApriFinestra.ResumeLayout(False)
        Me.PanelApriFinestra.ResumeLayout(False)
        Me.PanelApriFinestra.PerformLayout()
        Me.TP15_SpostaSc.ResumeLayout(False)
        Me.PanelSposta.ResumeLayout(False)
        Me.PanelSposta.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.NUD_SpostaTicks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_nuovaquotasposta.ResumeLayout(False)
        Me.gb_nuovaquotasposta.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TP8_PiazzaScCond.ResumeLayout(False)
        Me.PanelPiazzaScCond.ResumeLayout(False)
        Me.PanelPiazzaScCond.PerformLayout()
        Me.TP2_CancellaScommessa.ResumeLayout(False)
        Me.PanelCancella.ResumeLayout(False)
        Me.PanelCancella.PerformLayout()
        Me.gbSottoTipoCanc.ResumeLayout(False)
        Me.gbSottoTipoCanc.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TP11_Dutching.ResumeLayout(False)
        Me.PanelDutching.ResumeLayout(False)
        Me.PanelDutching.PerformLayout()
        CType(Me.NUP_Ticks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUP_Dec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP3_Mostramessaggio.ResumeLayout(False)
        Me.PanelMessaggio.ResumeLayout(False)
        Me.PanelMessaggio.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TP4_Cashout.ResumeLayout(False)
        Me.PanelCashout.ResumeLayout(False)
        Me.PanelCashout.PerformLayout()
        CType(Me.NUD_percCO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTipoCO.ResumeLayout(False)
        Me.gbTipoCO.PerformLayout()
        Me.TP5_RiproduciSuono.ResumeLayout(False)
        Me.PanelSuono.ResumeLayout(False)
        Me.TP6_ResettaEsecRegola.ResumeLayout(False)
        Me.PanelResettaRegola.ResumeLayout(False)
        Me.PanelResettaRegola.PerformLayout()
        CType(Me.NUD_Pausa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStatoRegola.ResumeLayout(False)
        Me.gbStatoRegola.PerformLayout()
        Me.TP7_Email.ResumeLayout(False)
        Me.PanelEmail.ResumeLayout(False)
        Me.PanelEmail.PerformLayout()
        CType(Me.NUPEmail_Port, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP9_ArrestaStrategia.ResumeLayout(False)
        Me.PanelArrestaStrat.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TP10_Telegram.ResumeLayout(False)
        Me.Panel_Telegram.ResumeLayout(False)
        Me.Panel_Telegram.PerformLayout()
        Me.TP11_Stored_Values.ResumeLayout(False)
        Me.Panel_Stored_Values.ResumeLayout(False)
        Me.Panel_Stored_Values.PerformLayout()
        Me.gbSVDove.ResumeLayout(False)
        Me.gbSVDove.PerformLayout()
        Me.gbSVFisso.ResumeLayout(False)
        Me.gbSVFisso.PerformLayout()
        CType(Me.NUD_SV_Int, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSV.ResumeLayout(False)
        Me.gbSV.PerformLayout()
        Me.TP12_Add_Preferiti.ResumeLayout(False)
        Me.PanelAddPreferiti.ResumeLayout(False)
        Me.PanelAddPreferiti.PerformLayout()
        Me.TP14_EvidenziaSelezione.ResumeLayout(False)
        Me.PanelEvidenziaSel.ResumeLayout(False)
        Me.PanelEvidenziaSel.PerformLayout()
        CType(Me.NUD_EvidenziaSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP16_PiazzaSegnali.ResumeLayout(False)
        Me.Panel_PiazzaSegnali.ResumeLayout(False)
        Me.Panel_PiazzaSegnali.PerformLayout()
        Me.gb_SegnaliBanca.ResumeLayout(False)
        Me.gb_SegnaliBanca.PerformLayout()
        Me.gb_SegnaliPunta.ResumeLayout(False)
        Me.gb_SegnaliPunta.PerformLayout()
        Me.PanelSelezione.ResumeLayout(False)
        Me.GroupMercato.ResumeLayout(False)
        Me.GroupMercato.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
