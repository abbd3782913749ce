Partial Class frmEventi
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventi))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CmbFiltriPredefiniti = New System.Windows.Forms.ComboBox()
        Me.chkFiltro = New System.Windows.Forms.CheckBox()
        Me.chkNormale = New System.Windows.Forms.CheckBox()
        Me.chkHotEvents = New System.Windows.Forms.CheckBox()
        Me.lblRaggruppa = New System.Windows.Forms.Label()
        Me.cmbRaggruppa = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.lbloperativita = New System.Windows.Forms.Label()
        Me.cmbOperativita = New System.Windows.Forms.ComboBox()
        Me.lblsport = New System.Windows.Forms.Label()
        Me.cmbSport = New System.Windows.Forms.ComboBox()
        Me.gbInGioco = New System.Windows.Forms.GroupBox()
        Me.rbIngiocoEntrambi = New System.Windows.Forms.RadioButton()
        Me.rbIngiocoNo = New System.Windows.Forms.RadioButton()
        Me.rbIngiocoSi = New System.Windows.Forms.RadioButton()
        Me.BtnRefreshEventi = New System.Windows.Forms.Button()
        Me.BtnCerca = New System.Windows.Forms.Button()
        Me.BtnCancella = New System.Windows.Forms.Button()
        Me.lvEventi = New SyriRen.UIListView()
        Me.CHPaese = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHEvento = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHopenDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHRisultato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTempoPartita = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTipster = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNumMerc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FiltraEventiPerQuestaNazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AzzeraFiltroNazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Sep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FiltraEventiPerQuestaCompetizioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AzzeraFiltroCompetizioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FiltroRisultatiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_TextRis = New System.Windows.Forms.ToolStripTextBox()
        Me.EventiSenzaRisultatoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AzzeraTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkMieScommesse = New System.Windows.Forms.CheckBox()
        Me.lblTitoloEventi = New System.Windows.Forms.Label()
        Me.lblHotEvents = New System.Windows.Forms.Label()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.BtnTodaysCard = New System.Windows.Forms.Button()
        Me.BtnRemovePref = New System.Windows.Forms.Button()
        Me.lbltitolomercati = New System.Windows.Forms.Label()
        Me.BtnAddMonitor = New System.Windows.Forms.Button()
        Me.BtnAddPref = New System.Windows.Forms.Button()
        Me.picEvento = New System.Windows.Forms.PictureBox()
        Me.lvMercati = New SyriRen.UIListView()
        Me.MKTCH_ApriMerc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_Stato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_Mercato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_Evento = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_Risultato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_TempoPartita = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_Inizio = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_InGioco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_BETTINGTYPE = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_ORDATT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_ORDPART = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_ORDESEG = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_PL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_Abbinate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_Liq = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_NSel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_Vincente = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_VincentelQPunta = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_VincenteQBanca = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_BookPunta = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MKTCH_BookBanca = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblcompetizione = New System.Windows.Forms.Label()
        Me.PicRadarRes = New System.Windows.Forms.PictureBox()
        Me.lvOverUnder = New System.Windows.Forms.ListView()
        Me.CHOU = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU05 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU35 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU45 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU55 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU65 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU75 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOU85 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CmbOverUnder = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Tab_Nazioni = New System.Windows.Forms.TabPage()
        Me.BtnNazOceania = New System.Windows.Forms.Button()
        Me.BtnNazNordAm = New System.Windows.Forms.Button()
        Me.chkAggNazioni = New System.Windows.Forms.CheckBox()
        Me.BtnNazioniAsia = New System.Windows.Forms.Button()
        Me.BtnNazioniAfrica = New System.Windows.Forms.Button()
        Me.BtnNazioniCAm = New System.Windows.Forms.Button()
        Me.BtnlNazSudAmerica = New System.Windows.Forms.Button()
        Me.BtnNazioniEuropa = New System.Windows.Forms.Button()
        Me.listaNazioni = New System.Windows.Forms.ListView()
        Me.CH_Naz = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNome = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BtnNeNaz = New System.Windows.Forms.Button()
        Me.BtnTuNaz = New System.Windows.Forms.Button()
        Me.Tab_Competizioni = New System.Windows.Forms.TabPage()
        Me.BtnNeComp = New System.Windows.Forms.Button()
        Me.BtnTuComp = New System.Windows.Forms.Button()
        Me.ListaCompetizioni = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Tab_Preferiti = New System.Windows.Forms.TabPage()
        Me.BtnNotaPref = New System.Windows.Forms.Button()
        Me.btnPreferiti = New System.Windows.Forms.Button()
        Me.BtnSelPrefTutti = New System.Windows.Forms.Button()
        Me.BtnElimina = New System.Windows.Forms.Button()
        Me.lvPreferiti = New System.Windows.Forms.ListView()
        Me.CHPREF_Paese = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPREF_Inizio = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPREF_evento = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPREF_mercato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPREF_Competizione = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPREF_Note = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblTitoloPreferiti = New System.Windows.Forms.Label()
        Me.Tab_Palinsesto = New System.Windows.Forms.TabPage()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_ExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.TSB_CollapseAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_AddPref = New System.Windows.Forms.ToolStripButton()
        Me.TSB_AddMonitor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS_TEXT = New System.Windows.Forms.ToolStripTextBox()
        Me.TSB_SEARCH = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SearchNext = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSL_Sports = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_Eventi = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_Mercati = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenu_TipiMKT = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tmrUpdateMarkets = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.gbInGioco.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.picEvento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicRadarRes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Tab_Nazioni.SuspendLayout()
        Me.Tab_Competizioni.SuspendLayout()
        Me.Tab_Preferiti.SuspendLayout()
        Me.Tab_Palinsesto.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkFiltro)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkNormale)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkHotEvents)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblRaggruppa)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbRaggruppa)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbloperativita)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbOperativita)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblsport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbSport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbInGioco)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnRefreshEventi)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnCerca)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnCancella)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvEventi)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkMieScommesse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTitoloEventi)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblHotEvents)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtFiltro)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CmbFiltriPredefiniti)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        '
        'CmbFiltriPredefiniti
        '
        resources.ApplyResources(Me.CmbFiltriPredefiniti, "CmbFiltriPredefiniti")
        Me.CmbFiltriPredefiniti.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbFiltriPredefiniti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFiltriPredefiniti.FormattingEnabled = True
        Me.CmbFiltriPredefiniti.Name = "CmbFiltriPredefiniti"
        '
        'chkFiltro
        '
        resources.ApplyResources(Me.chkFiltro, "chkFiltro")
        Me.chkFiltro.Name = "chkFiltro"
        Me.ToolTip1.SetToolTip(Me.chkFiltro, resources.GetString("chkFiltro.ToolTip"))
        Me.chkFiltro.UseVisualStyleBackColor = True
        '
        'chkNormale
        '
        resources.ApplyResources(Me.chkNormale, "chkNormale")
        Me.chkNormale.Checked = True
        Me.chkNormale.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNormale.Name = "chkNormale"
        Me.ToolTip1.SetToolTip(Me.chkNormale, resources.GetString("chkNormale.ToolTip"))
        Me.chkNormale.UseVisualStyleBackColor = True
        '
        'chkHotEvents
        '
        resources.ApplyResources(Me.chkHotEvents, "chkHotEvents")
        Me.chkHotEvents.Name = "chkHotEvents"
        Me.ToolTip1.SetToolTip(Me.chkHotEvents, resources.GetString("chkHotEvents.ToolTip"))
        Me.chkHotEvents.UseVisualStyleBackColor = True
        '
        'lblRaggruppa
        '
        resources.ApplyResources(Me.lblRaggruppa, "lblRaggruppa")
        Me.lblRaggruppa.Name = "lblRaggruppa"
        '
        'cmbRaggruppa
        '
        Me.cmbRaggruppa.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbRaggruppa.DropDownHeight = 700
        Me.cmbRaggruppa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRaggruppa.DropDownWidth = 180
        resources.ApplyResources(Me.cmbRaggruppa, "cmbRaggruppa")
        Me.cmbRaggruppa.FormattingEnabled = True
        Me.cmbRaggruppa.Name = "cmbRaggruppa"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowCheckBox = True
        '
        'lbloperativita
        '
        resources.ApplyResources(Me.lbloperativita, "lbloperativita")
        Me.lbloperativita.Name = "lbloperativita"
        '
        'cmbOperativita
        '
        Me.cmbOperativita.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOperativita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbOperativita, "cmbOperativita")
        Me.cmbOperativita.FormattingEnabled = True
        Me.cmbOperativita.Name = "cmbOperativita"
        '
        'lblsport
        '
        resources.ApplyResources(Me.lblsport, "lblsport")
        Me.lblsport.Name = "lblsport"
        '
        'cmbSport
        '
        Me.cmbSport.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSport.DropDownHeight = 700
        Me.cmbSport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSport.DropDownWidth = 180
        resources.ApplyResources(Me.cmbSport, "cmbSport")
        Me.cmbSport.FormattingEnabled = True
        Me.cmbSport.Name = "cmbSport"
        '
        'gbInGioco
        '
        Me.gbInGioco.Controls.Add(Me.rbIngiocoEntrambi)
        Me.gbInGioco.Controls.Add(Me.rbIngiocoNo)
        Me.gbInGioco.Controls.Add(Me.rbIngiocoSi)
        resources.ApplyResources(Me.gbInGioco, "gbInGioco")
        Me.gbInGioco.Name = "gbInGioco"
        Me.gbInGioco.TabStop = False
        '
        'rbIngiocoEntrambi
        '
        resources.ApplyResources(Me.rbIngiocoEntrambi, "rbIngiocoEntrambi")
        Me.rbIngiocoEntrambi.Checked = True
        Me.rbIngiocoEntrambi.Name = "rbIngiocoEntrambi"
        Me.rbIngiocoEntrambi.TabStop = True
        Me.rbIngiocoEntrambi.UseVisualStyleBackColor = True
        '
        'rbIngiocoNo
        '
        resources.ApplyResources(Me.rbIngiocoNo, "rbIngiocoNo")
        Me.rbIngiocoNo.Name = "rbIngiocoNo"
        Me.rbIngiocoNo.Text = My.Resources.RisorseBT.NO
        Me.rbIngiocoNo.UseVisualStyleBackColor = True
        '
        'rbIngiocoSi
        '
        resources.ApplyResources(Me.rbIngiocoSi, "rbIngiocoSi")
        Me.rbIngiocoSi.Name = "rbIngiocoSi"
        Me.rbIngiocoSi.UseVisualStyleBackColor = True
        '
        'BtnRefreshEventi
        '
        resources.ApplyResources(Me.BtnRefreshEventi, "BtnRefreshEventi")
        Me.BtnRefreshEventi.Name = "BtnRefreshEventi"
        Me.ToolTip1.SetToolTip(Me.BtnRefreshEventi, resources.GetString("BtnRefreshEventi.ToolTip"))
        Me.BtnRefreshEventi.UseVisualStyleBackColor = True
        '
        'BtnCerca
        '
        resources.ApplyResources(Me.BtnCerca, "BtnCerca")
        Me.BtnCerca.Name = "BtnCerca"
        Me.ToolTip1.SetToolTip(Me.BtnCerca, resources.GetString("BtnCerca.ToolTip"))
        Me.BtnCerca.UseVisualStyleBackColor = True
        '
        'BtnCancella
        '
        resources.ApplyResources(Me.BtnCancella, "BtnCancella")
        Me.BtnCancella.Name = "BtnCancella"
        Me.ToolTip1.SetToolTip(Me.BtnCancella, resources.GetString("BtnCancella.ToolTip"))
        Me.BtnCancella.UseVisualStyleBackColor = True
        '
        'lvEventi
        '
        resources.ApplyResources(Me.lvEventi, "lvEventi")
        Me.lvEventi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHPaese, Me.CHEvento, Me.CHopenDate, Me.CHRisultato, Me.CHTempoPartita, Me.CHTipster, Me.CHNumMerc})
        Me.lvEventi.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lvEventi.FullRowSelect = True
        Me.lvEventi.GridLines = True
        Me.lvEventi.MultiSelect = False
        Me.lvEventi.Name = "lvEventi"
        Me.lvEventi.OwnerDraw = True
        Me.lvEventi.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvEventi.UseCompatibleStateImageBehavior = False
        Me.lvEventi.View = System.Windows.Forms.View.Details
        '
        'CHPaese
        '
        resources.ApplyResources(Me.CHPaese, "CHPaese")
        '
        'CHEvento
        '
        resources.ApplyResources(Me.CHEvento, "CHEvento")
        '
        'CHopenDate
        '
        resources.ApplyResources(Me.CHopenDate, "CHopenDate")
        '
        'CHRisultato
        '
        resources.ApplyResources(Me.CHRisultato, "CHRisultato")
        '
        'CHTempoPartita
        '
        resources.ApplyResources(Me.CHTempoPartita, "CHTempoPartita")
        '
        'CHTipster
        '
        resources.ApplyResources(Me.CHTipster, "CHTipster")
        '
        'CHNumMerc
        '
        resources.ApplyResources(Me.CHNumMerc, "CHNumMerc")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FiltraEventiPerQuestaNazioneToolStripMenuItem, Me.AzzeraFiltroNazioniToolStripMenuItem, Me.TSMI_Sep2, Me.FiltraEventiPerQuestaCompetizioneToolStripMenuItem, Me.AzzeraFiltroCompetizioniToolStripMenuItem, Me.TSMI_Sep1, Me.FiltroRisultatiTSMI})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'FiltraEventiPerQuestaNazioneToolStripMenuItem
        '
        resources.ApplyResources(Me.FiltraEventiPerQuestaNazioneToolStripMenuItem, "FiltraEventiPerQuestaNazioneToolStripMenuItem")
        Me.FiltraEventiPerQuestaNazioneToolStripMenuItem.Name = "FiltraEventiPerQuestaNazioneToolStripMenuItem"
        '
        'AzzeraFiltroNazioniToolStripMenuItem
        '
        Me.AzzeraFiltroNazioniToolStripMenuItem.Name = "AzzeraFiltroNazioniToolStripMenuItem"
        resources.ApplyResources(Me.AzzeraFiltroNazioniToolStripMenuItem, "AzzeraFiltroNazioniToolStripMenuItem")
        '
        'TSMI_Sep2
        '
        Me.TSMI_Sep2.Name = "TSMI_Sep2"
        resources.ApplyResources(Me.TSMI_Sep2, "TSMI_Sep2")
        '
        'FiltraEventiPerQuestaCompetizioneToolStripMenuItem
        '
        resources.ApplyResources(Me.FiltraEventiPerQuestaCompetizioneToolStripMenuItem, "FiltraEventiPerQuestaCompetizioneToolStripMenuItem")
        Me.FiltraEventiPerQuestaCompetizioneToolStripMenuItem.Name = "FiltraEventiPerQuestaCompetizioneToolStripMenuItem"
        '
        'AzzeraFiltroCompetizioniToolStripMenuItem
        '
        Me.AzzeraFiltroCompetizioniToolStripMenuItem.Name = "AzzeraFiltroCompetizioniToolStripMenuItem"
        resources.ApplyResources(Me.AzzeraFiltroCompetizioniToolStripMenuItem, "AzzeraFiltroCompetizioniToolStripMenuItem")
        '
        'TSMI_Sep1
        '
        Me.TSMI_Sep1.Name = "TSMI_Sep1"
        resources.ApplyResources(Me.TSMI_Sep1, "TSMI_Sep1")
        '
        'FiltroRisultatiTSMI
        '
        Me.FiltroRisultatiTSMI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS_TextRis, Me.EventiSenzaRisultatoTSMI, Me.ToolStripMenuItem3, Me.AzzeraTSMI})
        Me.FiltroRisultatiTSMI.Name = "FiltroRisultatiTSMI"
        resources.ApplyResources(Me.FiltroRisultatiTSMI, "FiltroRisultatiTSMI")
        '
        'TS_TextRis
        '
        Me.TS_TextRis.Name = "TS_TextRis"
        resources.ApplyResources(Me.TS_TextRis, "TS_TextRis")
        '
        'EventiSenzaRisultatoTSMI
        '
        Me.EventiSenzaRisultatoTSMI.Checked = True
        Me.EventiSenzaRisultatoTSMI.CheckOnClick = True
        Me.EventiSenzaRisultatoTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EventiSenzaRisultatoTSMI.Name = "EventiSenzaRisultatoTSMI"
        resources.ApplyResources(Me.EventiSenzaRisultatoTSMI, "EventiSenzaRisultatoTSMI")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'AzzeraTSMI
        '
        Me.AzzeraTSMI.Name = "AzzeraTSMI"
        resources.ApplyResources(Me.AzzeraTSMI, "AzzeraTSMI")
        '
        'chkMieScommesse
        '
        resources.ApplyResources(Me.chkMieScommesse, "chkMieScommesse")
        Me.chkMieScommesse.Name = "chkMieScommesse"
        Me.chkMieScommesse.UseVisualStyleBackColor = True
        '
        'lblTitoloEventi
        '
        resources.ApplyResources(Me.lblTitoloEventi, "lblTitoloEventi")
        Me.lblTitoloEventi.Name = "lblTitoloEventi"
        '
        'lblHotEvents
        '
        resources.ApplyResources(Me.lblHotEvents, "lblHotEvents")
        Me.lblHotEvents.Name = "lblHotEvents"
        '
        'txtFiltro
        '
        resources.ApplyResources(Me.txtFiltro, "txtFiltro")
        Me.txtFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFiltro.Name = "txtFiltro"
        Me.ToolTip1.SetToolTip(Me.txtFiltro, resources.GetString("txtFiltro.ToolTip"))
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.BtnTodaysCard)
        Me.SplitContainer2.Panel1.Controls.Add(Me.BtnRemovePref)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbltitolomercati)
        Me.SplitContainer2.Panel1.Controls.Add(Me.BtnAddMonitor)
        Me.SplitContainer2.Panel1.Controls.Add(Me.BtnAddPref)
        Me.SplitContainer2.Panel1.Controls.Add(Me.picEvento)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lvMercati)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblcompetizione)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.PicRadarRes)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lvOverUnder)
        Me.SplitContainer2.Panel2.Controls.Add(Me.CmbOverUnder)
        '
        'BtnTodaysCard
        '
        resources.ApplyResources(Me.BtnTodaysCard, "BtnTodaysCard")
        Me.BtnTodaysCard.Name = "BtnTodaysCard"
        Me.BtnTodaysCard.UseVisualStyleBackColor = True
        '
        'BtnRemovePref
        '
        resources.ApplyResources(Me.BtnRemovePref, "BtnRemovePref")
        Me.BtnRemovePref.Name = "BtnRemovePref"
        Me.ToolTip1.SetToolTip(Me.BtnRemovePref, resources.GetString("BtnRemovePref.ToolTip"))
        Me.BtnRemovePref.UseVisualStyleBackColor = True
        '
        'lbltitolomercati
        '
        resources.ApplyResources(Me.lbltitolomercati, "lbltitolomercati")
        Me.lbltitolomercati.Name = "lbltitolomercati"
        '
        'BtnAddMonitor
        '
        resources.ApplyResources(Me.BtnAddMonitor, "BtnAddMonitor")
        Me.BtnAddMonitor.Name = "BtnAddMonitor"
        Me.ToolTip1.SetToolTip(Me.BtnAddMonitor, resources.GetString("BtnAddMonitor.ToolTip"))
        Me.BtnAddMonitor.UseVisualStyleBackColor = True
        '
        'BtnAddPref
        '
        resources.ApplyResources(Me.BtnAddPref, "BtnAddPref")
        Me.BtnAddPref.Name = "BtnAddPref"
        Me.ToolTip1.SetToolTip(Me.BtnAddPref, resources.GetString("BtnAddPref.ToolTip"))
        Me.BtnAddPref.UseVisualStyleBackColor = True
        '
        'picEvento
        '
        resources.ApplyResources(Me.picEvento, "picEvento")
        Me.picEvento.Name = "picEvento"
        Me.picEvento.TabStop = False
        '
        'lvMercati
        '
        resources.ApplyResources(Me.lvMercati, "lvMercati")
        Me.lvMercati.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.MKTCH_ApriMerc, Me.MKTCH_Stato, Me.MKTCH_Mercato, Me.MKTCH_Evento, Me.MKTCH_Risultato, Me.MKTCH_TempoPartita, Me.MKTCH_Inizio, Me.MKTCH_InGioco, Me.MKTCH_BETTINGTYPE, Me.MKTCH_ORDATT, Me.MKTCH_ORDPART, Me.MKTCH_ORDESEG, Me.MKTCH_PL, Me.MKTCH_Abbinate, Me.MKTCH_Liq, Me.MKTCH_NSel, Me.MKTCH_Vincente, Me.MKTCH_VincentelQPunta, Me.MKTCH_VincenteQBanca, Me.MKTCH_BookPunta, Me.MKTCH_BookBanca})
        Me.lvMercati.FullRowSelect = True
        Me.lvMercati.GridLines = True
        Me.lvMercati.Name = "lvMercati"
        Me.lvMercati.OwnerDraw = True
        Me.lvMercati.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvMercati.UseCompatibleStateImageBehavior = False
        Me.lvMercati.View = System.Windows.Forms.View.Details
        '
        'MKTCH_ApriMerc
        '
        resources.ApplyResources(Me.MKTCH_ApriMerc, "MKTCH_ApriMerc")
        '
        'MKTCH_Stato
        '
        resources.ApplyResources(Me.MKTCH_Stato, "MKTCH_Stato")
        '
        'MKTCH_Mercato
        '
        resources.ApplyResources(Me.MKTCH_Mercato, "MKTCH_Mercato")
        '
        'MKTCH_Evento
        '
        resources.ApplyResources(Me.MKTCH_Evento, "MKTCH_Evento")
        '
        'MKTCH_Risultato
        '
        resources.ApplyResources(Me.MKTCH_Risultato, "MKTCH_Risultato")
        '
        'MKTCH_TempoPartita
        '
        resources.ApplyResources(Me.MKTCH_TempoPartita, "MKTCH_TempoPartita")
        '
        'MKTCH_Inizio
        '
        resources.ApplyResources(Me.MKTCH_Inizio, "MKTCH_Inizio")
        '
        'MKTCH_InGioco
        '
        resources.ApplyResources(Me.MKTCH_InGioco, "MKTCH_InGioco")
        '
        'MKTCH_BETTINGTYPE
        '
        resources.ApplyResources(Me.MKTCH_BETTINGTYPE, "MKTCH_BETTINGTYPE")
        '
        'MKTCH_ORDATT
        '
        resources.ApplyResources(Me.MKTCH_ORDATT, "MKTCH_ORDATT")
        '
        'MKTCH_ORDPART
        '
        resources.ApplyResources(Me.MKTCH_ORDPART, "MKTCH_ORDPART")
        '
        'MKTCH_ORDESEG
        '
        resources.ApplyResources(Me.MKTCH_ORDESEG, "MKTCH_ORDESEG")
        '
        'MKTCH_PL
        '
        resources.ApplyResources(Me.MKTCH_PL, "MKTCH_PL")
        '
        'MKTCH_Abbinate
        '
        resources.ApplyResources(Me.MKTCH_Abbinate, "MKTCH_Abbinate")
        '
        'MKTCH_Liq
        '
        resources.ApplyResources(Me.MKTCH_Liq, "MKTCH_Liq")
        '
        'MKTCH_NSel
        '
        resources.ApplyResources(Me.MKTCH_NSel, "MKTCH_NSel")
        '
        'MKTCH_Vincente
        '
        resources.ApplyResources(Me.MKTCH_Vincente, "MKTCH_Vincente")
        '
        'MKTCH_VincentelQPunta
        '
        resources.ApplyResources(Me.MKTCH_VincentelQPunta, "MKTCH_VincentelQPunta")
        '
        'MKTCH_VincenteQBanca
        '
        resources.ApplyResources(Me.MKTCH_VincenteQBanca, "MKTCH_VincenteQBanca")
        '
        'MKTCH_BookPunta
        '
        resources.ApplyResources(Me.MKTCH_BookPunta, "MKTCH_BookPunta")
        '
        'MKTCH_BookBanca
        '
        resources.ApplyResources(Me.MKTCH_BookBanca, "MKTCH_BookBanca")
        '
        'lblcompetizione
        '
        resources.ApplyResources(Me.lblcompetizione, "lblcompetizione")
        Me.lblcompetizione.Name = "lblcompetizione"
        '
        'PicRadarRes
        '
        resources.ApplyResources(Me.PicRadarRes, "PicRadarRes")
        Me.PicRadarRes.Name = "PicRadarRes"
        Me.PicRadarRes.TabStop = False
        '
        'lvOverUnder
        '
        Me.lvOverUnder.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHOU, Me.CHOU05, Me.CHOU15, Me.CHOU25, Me.CHOU35, Me.CHOU45, Me.CHOU55, Me.CHOU65, Me.CHOU75, Me.CHOU85})
        resources.ApplyResources(Me.lvOverUnder, "lvOverUnder")
        Me.lvOverUnder.GridLines = True
        Me.lvOverUnder.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvOverUnder.Items.AddRange(New System.Windows.Forms.ListViewItem() {CType(resources.GetObject("lvOverUnder.Items"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lvOverUnder.Items1"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lvOverUnder.Items2"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lvOverUnder.Items3"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lvOverUnder.Items4"), System.Windows.Forms.ListViewItem)})
        Me.lvOverUnder.Name = "lvOverUnder"
        Me.lvOverUnder.OwnerDraw = True
        Me.lvOverUnder.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvOverUnder.UseCompatibleStateImageBehavior = False
        Me.lvOverUnder.View = System.Windows.Forms.View.Details
        '
        'CHOU
        '
        resources.ApplyResources(Me.CHOU, "CHOU")
        '
        'CHOU05
        '
        resources.ApplyResources(Me.CHOU05, "CHOU05")
        '
        'CHOU15
        '
        resources.ApplyResources(Me.CHOU15, "CHOU15")
        '
        'CHOU25
        '
        resources.ApplyResources(Me.CHOU25, "CHOU25")
        '
        'CHOU35
        '
        resources.ApplyResources(Me.CHOU35, "CHOU35")
        '
        'CHOU45
        '
        resources.ApplyResources(Me.CHOU45, "CHOU45")
        '
        'CHOU55
        '
        resources.ApplyResources(Me.CHOU55, "CHOU55")
        '
        'CHOU65
        '
        resources.ApplyResources(Me.CHOU65, "CHOU65")
        '
        'CHOU75
        '
        resources.ApplyResources(Me.CHOU75, "CHOU75")
        '
        'CHOU85
        '
        resources.ApplyResources(Me.CHOU85, "CHOU85")
        '
        'CmbOverUnder
        '
        resources.ApplyResources(Me.CmbOverUnder, "CmbOverUnder")
        Me.CmbOverUnder.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOverUnder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOverUnder.FormattingEnabled = True
        Me.CmbOverUnder.Name = "CmbOverUnder"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.Tab_Nazioni)
        Me.TabControl1.Controls.Add(Me.Tab_Competizioni)
        Me.TabControl1.Controls.Add(Me.Tab_Preferiti)
        Me.TabControl1.Controls.Add(Me.Tab_Palinsesto)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Tag = "main"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Tab_Nazioni
        '
        Me.Tab_Nazioni.Controls.Add(Me.BtnNazOceania)
        Me.Tab_Nazioni.Controls.Add(Me.BtnNazNordAm)
        Me.Tab_Nazioni.Controls.Add(Me.chkAggNazioni)
        Me.Tab_Nazioni.Controls.Add(Me.BtnNazioniAsia)
        Me.Tab_Nazioni.Controls.Add(Me.BtnNazioniAfrica)
        Me.Tab_Nazioni.Controls.Add(Me.BtnNazioniCAm)
        Me.Tab_Nazioni.Controls.Add(Me.BtnlNazSudAmerica)
        Me.Tab_Nazioni.Controls.Add(Me.BtnNazioniEuropa)
        Me.Tab_Nazioni.Controls.Add(Me.listaNazioni)
        Me.Tab_Nazioni.Controls.Add(Me.BtnNeNaz)
        Me.Tab_Nazioni.Controls.Add(Me.BtnTuNaz)
        resources.ApplyResources(Me.Tab_Nazioni, "Tab_Nazioni")
        Me.Tab_Nazioni.Name = "Tab_Nazioni"
        Me.Tab_Nazioni.Tag = "naz"
        Me.Tab_Nazioni.UseVisualStyleBackColor = True
        '
        'BtnNazOceania
        '
        resources.ApplyResources(Me.BtnNazOceania, "BtnNazOceania")
        Me.BtnNazOceania.Name = "BtnNazOceania"
        Me.BtnNazOceania.UseVisualStyleBackColor = True
        '
        'BtnNazNordAm
        '
        resources.ApplyResources(Me.BtnNazNordAm, "BtnNazNordAm")
        Me.BtnNazNordAm.Name = "BtnNazNordAm"
        Me.BtnNazNordAm.UseVisualStyleBackColor = True
        '
        'chkAggNazioni
        '
        resources.ApplyResources(Me.chkAggNazioni, "chkAggNazioni")
        Me.chkAggNazioni.Name = "chkAggNazioni"
        Me.chkAggNazioni.UseVisualStyleBackColor = True
        '
        'BtnNazioniAsia
        '
        resources.ApplyResources(Me.BtnNazioniAsia, "BtnNazioniAsia")
        Me.BtnNazioniAsia.Name = "BtnNazioniAsia"
        Me.BtnNazioniAsia.UseVisualStyleBackColor = True
        '
        'BtnNazioniAfrica
        '
        resources.ApplyResources(Me.BtnNazioniAfrica, "BtnNazioniAfrica")
        Me.BtnNazioniAfrica.Name = "BtnNazioniAfrica"
        Me.BtnNazioniAfrica.UseVisualStyleBackColor = True
        '
        'BtnNazioniCAm
        '
        resources.ApplyResources(Me.BtnNazioniCAm, "BtnNazioniCAm")
        Me.BtnNazioniCAm.Name = "BtnNazioniCAm"
        Me.BtnNazioniCAm.UseVisualStyleBackColor = True
        '
        'BtnlNazSudAmerica
        '
        resources.ApplyResources(Me.BtnlNazSudAmerica, "BtnlNazSudAmerica")
        Me.BtnlNazSudAmerica.Name = "BtnlNazSudAmerica"
        Me.BtnlNazSudAmerica.UseVisualStyleBackColor = True
        '
        'BtnNazioniEuropa
        '
        resources.ApplyResources(Me.BtnNazioniEuropa, "BtnNazioniEuropa")
        Me.BtnNazioniEuropa.Name = "BtnNazioniEuropa"
        Me.BtnNazioniEuropa.UseVisualStyleBackColor = True
        '
        'listaNazioni
        '
        resources.ApplyResources(Me.listaNazioni, "listaNazioni")
        Me.listaNazioni.CheckBoxes = True
        Me.listaNazioni.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_Naz, Me.CHNome})
        Me.listaNazioni.FullRowSelect = True
        Me.listaNazioni.GridLines = True
        Me.listaNazioni.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.listaNazioni.Name = "listaNazioni"
        Me.listaNazioni.OwnerDraw = True
        Me.listaNazioni.UseCompatibleStateImageBehavior = False
        Me.listaNazioni.View = System.Windows.Forms.View.Details
        '
        'CH_Naz
        '
        resources.ApplyResources(Me.CH_Naz, "CH_Naz")
        '
        'CHNome
        '
        resources.ApplyResources(Me.CHNome, "CHNome")
        '
        'BtnNeNaz
        '
        resources.ApplyResources(Me.BtnNeNaz, "BtnNeNaz")
        Me.BtnNeNaz.Name = "BtnNeNaz"
        Me.ToolTip1.SetToolTip(Me.BtnNeNaz, resources.GetString("BtnNeNaz.ToolTip"))
        Me.BtnNeNaz.UseVisualStyleBackColor = True
        '
        'BtnTuNaz
        '
        resources.ApplyResources(Me.BtnTuNaz, "BtnTuNaz")
        Me.BtnTuNaz.Name = "BtnTuNaz"
        Me.ToolTip1.SetToolTip(Me.BtnTuNaz, resources.GetString("BtnTuNaz.ToolTip"))
        Me.BtnTuNaz.UseVisualStyleBackColor = True
        '
        'Tab_Competizioni
        '
        Me.Tab_Competizioni.Controls.Add(Me.BtnNeComp)
        Me.Tab_Competizioni.Controls.Add(Me.BtnTuComp)
        Me.Tab_Competizioni.Controls.Add(Me.ListaCompetizioni)
        resources.ApplyResources(Me.Tab_Competizioni, "Tab_Competizioni")
        Me.Tab_Competizioni.Name = "Tab_Competizioni"
        Me.Tab_Competizioni.Tag = "comp"
        Me.Tab_Competizioni.UseVisualStyleBackColor = True
        '
        'BtnNeComp
        '
        resources.ApplyResources(Me.BtnNeComp, "BtnNeComp")
        Me.BtnNeComp.Name = "BtnNeComp"
        Me.ToolTip1.SetToolTip(Me.BtnNeComp, resources.GetString("BtnNeComp.ToolTip"))
        Me.BtnNeComp.UseVisualStyleBackColor = True
        '
        'BtnTuComp
        '
        resources.ApplyResources(Me.BtnTuComp, "BtnTuComp")
        Me.BtnTuComp.Name = "BtnTuComp"
        Me.ToolTip1.SetToolTip(Me.BtnTuComp, resources.GetString("BtnTuComp.ToolTip"))
        Me.BtnTuComp.UseVisualStyleBackColor = True
        '
        'ListaCompetizioni
        '
        resources.ApplyResources(Me.ListaCompetizioni, "ListaCompetizioni")
        Me.ListaCompetizioni.CheckBoxes = True
        Me.ListaCompetizioni.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListaCompetizioni.FullRowSelect = True
        Me.ListaCompetizioni.GridLines = True
        Me.ListaCompetizioni.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListaCompetizioni.Name = "ListaCompetizioni"
        Me.ListaCompetizioni.OwnerDraw = True
        Me.ListaCompetizioni.UseCompatibleStateImageBehavior = False
        Me.ListaCompetizioni.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'Tab_Preferiti
        '
        Me.Tab_Preferiti.Controls.Add(Me.BtnNotaPref)
        Me.Tab_Preferiti.Controls.Add(Me.btnPreferiti)
        Me.Tab_Preferiti.Controls.Add(Me.BtnSelPrefTutti)
        Me.Tab_Preferiti.Controls.Add(Me.BtnElimina)
        Me.Tab_Preferiti.Controls.Add(Me.lvPreferiti)
        Me.Tab_Preferiti.Controls.Add(Me.lblTitoloPreferiti)
        resources.ApplyResources(Me.Tab_Preferiti, "Tab_Preferiti")
        Me.Tab_Preferiti.Name = "Tab_Preferiti"
        Me.Tab_Preferiti.Tag = "pref"
        Me.Tab_Preferiti.UseVisualStyleBackColor = True
        '
        'BtnNotaPref
        '
        resources.ApplyResources(Me.BtnNotaPref, "BtnNotaPref")
        Me.BtnNotaPref.Name = "BtnNotaPref"
        Me.ToolTip1.SetToolTip(Me.BtnNotaPref, resources.GetString("BtnNotaPref.ToolTip"))
        Me.BtnNotaPref.UseVisualStyleBackColor = True
        '
        'btnPreferiti
        '
        resources.ApplyResources(Me.btnPreferiti, "btnPreferiti")
        Me.btnPreferiti.Name = "btnPreferiti"
        Me.ToolTip1.SetToolTip(Me.btnPreferiti, resources.GetString("btnPreferiti.ToolTip"))
        Me.btnPreferiti.UseVisualStyleBackColor = True
        '
        'BtnSelPrefTutti
        '
        resources.ApplyResources(Me.BtnSelPrefTutti, "BtnSelPrefTutti")
        Me.BtnSelPrefTutti.Name = "BtnSelPrefTutti"
        Me.ToolTip1.SetToolTip(Me.BtnSelPrefTutti, resources.GetString("BtnSelPrefTutti.ToolTip"))
        Me.BtnSelPrefTutti.UseVisualStyleBackColor = True
        '
        'BtnElimina
        '
        resources.ApplyResources(Me.BtnElimina, "BtnElimina")
        Me.BtnElimina.Name = "BtnElimina"
        Me.ToolTip1.SetToolTip(Me.BtnElimina, resources.GetString("BtnElimina.ToolTip"))
        Me.BtnElimina.UseVisualStyleBackColor = True
        '
        'lvPreferiti
        '
        resources.ApplyResources(Me.lvPreferiti, "lvPreferiti")
        Me.lvPreferiti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHPREF_Paese, Me.CHPREF_Inizio, Me.CHPREF_evento, Me.CHPREF_mercato, Me.CHPREF_Competizione, Me.CHPREF_Note})
        Me.lvPreferiti.FullRowSelect = True
        Me.lvPreferiti.GridLines = True
        Me.lvPreferiti.Name = "lvPreferiti"
        Me.lvPreferiti.OwnerDraw = True
        Me.lvPreferiti.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvPreferiti.UseCompatibleStateImageBehavior = False
        Me.lvPreferiti.View = System.Windows.Forms.View.Details
        '
        'CHPREF_Paese
        '
        resources.ApplyResources(Me.CHPREF_Paese, "CHPREF_Paese")
        '
        'CHPREF_Inizio
        '
        resources.ApplyResources(Me.CHPREF_Inizio, "CHPREF_Inizio")
        '
        'CHPREF_evento
        '
        resources.ApplyResources(Me.CHPREF_evento, "CHPREF_evento")
        '
        'CHPREF_mercato
        '
        resources.ApplyResources(Me.CHPREF_mercato, "CHPREF_mercato")
        '
        'CHPREF_Competizione
        '
        resources.ApplyResources(Me.CHPREF_Competizione, "CHPREF_Competizione")
        '
        'CHPREF_Note
        '
        resources.ApplyResources(Me.CHPREF_Note, "CHPREF_Note")
        '
        'lblTitoloPreferiti
        '
        resources.ApplyResources(Me.lblTitoloPreferiti, "lblTitoloPreferiti")
        Me.lblTitoloPreferiti.Name = "lblTitoloPreferiti"
        '
        'Tab_Palinsesto
        '
        Me.Tab_Palinsesto.Controls.Add(Me.lblLoading)
        Me.Tab_Palinsesto.Controls.Add(Me.TreeView1)
        Me.Tab_Palinsesto.Controls.Add(Me.ToolStrip1)
        Me.Tab_Palinsesto.Controls.Add(Me.StatusStrip1)
        resources.ApplyResources(Me.Tab_Palinsesto, "Tab_Palinsesto")
        Me.Tab_Palinsesto.Name = "Tab_Palinsesto"
        Me.Tab_Palinsesto.UseVisualStyleBackColor = True
        '
        'lblLoading
        '
        resources.ApplyResources(Me.lblLoading, "lblLoading")
        Me.lblLoading.Name = "lblLoading"
        '
        'TreeView1
        '
        resources.ApplyResources(Me.TreeView1, "TreeView1")
        Me.TreeView1.Name = "TreeView1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_ExpandAll, Me.TSB_CollapseAll, Me.ToolStripSeparator1, Me.TSB_AddPref, Me.TSB_AddMonitor, Me.ToolStripSeparator2, Me.TS_TEXT, Me.TSB_SEARCH, Me.TSB_SearchNext})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_ExpandAll
        '
        Me.TSB_ExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_ExpandAll, "TSB_ExpandAll")
        Me.TSB_ExpandAll.Name = "TSB_ExpandAll"
        '
        'TSB_CollapseAll
        '
        Me.TSB_CollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_CollapseAll, "TSB_CollapseAll")
        Me.TSB_CollapseAll.Name = "TSB_CollapseAll"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'TSB_AddPref
        '
        Me.TSB_AddPref.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_AddPref, "TSB_AddPref")
        Me.TSB_AddPref.Name = "TSB_AddPref"
        '
        'TSB_AddMonitor
        '
        Me.TSB_AddMonitor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_AddMonitor, "TSB_AddMonitor")
        Me.TSB_AddMonitor.Name = "TSB_AddMonitor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TS_TEXT
        '
        Me.TS_TEXT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TS_TEXT.Name = "TS_TEXT"
        resources.ApplyResources(Me.TS_TEXT, "TS_TEXT")
        '
        'TSB_SEARCH
        '
        Me.TSB_SEARCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SEARCH, "TSB_SEARCH")
        Me.TSB_SEARCH.Name = "TSB_SEARCH"
        '
        'TSB_SearchNext
        '
        Me.TSB_SearchNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SearchNext, "TSB_SearchNext")
        Me.TSB_SearchNext.Name = "TSB_SearchNext"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Sports, Me.TSL_Eventi, Me.TSL_Mercati})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'TSL_Sports
        '
        Me.TSL_Sports.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.TSL_Sports.Name = "TSL_Sports"
        resources.ApplyResources(Me.TSL_Sports, "TSL_Sports")
        '
        'TSL_Eventi
        '
        Me.TSL_Eventi.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.TSL_Eventi.Name = "TSL_Eventi"
        resources.ApplyResources(Me.TSL_Eventi, "TSL_Eventi")
        '
        'TSL_Mercati
        '
        Me.TSL_Mercati.Name = "TSL_Mercati"
        resources.ApplyResources(Me.TSL_Mercati, "TSL_Mercati")
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "star_yellow.png")
        Me.ImageList1.Images.SetKeyName(1, "earth_find.png")
        Me.ImageList1.Images.SetKeyName(2, "flag_blue.png")
        Me.ImageList1.Images.SetKeyName(3, "flag_yellow.png")
        '
        'ContextMenu_TipiMKT
        '
        Me.ContextMenu_TipiMKT.Name = "ContextMenu_TipiMKT"
        resources.ApplyResources(Me.ContextMenu_TipiMKT, "ContextMenu_TipiMKT")
        '
        'tmrUpdateMarkets
        '
        Me.tmrUpdateMarkets.Interval = 10000
        '
        'frmEventi
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEventi"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.gbInGioco.ResumeLayout(False)
        Me.gbInGioco.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.picEvento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicRadarRes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Tab_Nazioni.ResumeLayout(False)
        Me.Tab_Nazioni.PerformLayout()
        Me.Tab_Competizioni.ResumeLayout(False)
        Me.Tab_Preferiti.ResumeLayout(False)
        Me.Tab_Preferiti.PerformLayout()
        Me.Tab_Palinsesto.ResumeLayout(False)
        Me.Tab_Palinsesto.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
