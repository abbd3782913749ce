Partial Public Class frmSelettore
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelettore))
        Me.SplitContainerOrizz = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerVerticalePrinc = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerVerticaleInt = New System.Windows.Forms.SplitContainer()
        Me.gb_nazioni = New System.Windows.Forms.GroupBox()
        Me.listaNazioni = New System.Windows.Forms.ListView()
        Me.CH_Naz = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Nome = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BtnNeNaz = New System.Windows.Forms.Button()
        Me.BtnTuNaz = New System.Windows.Forms.Button()
        Me.gb_competizioni = New System.Windows.Forms.GroupBox()
        Me.BtnNeComp = New System.Windows.Forms.Button()
        Me.BtnTuComp = New System.Windows.Forms.Button()
        Me.listCompetizioni = New System.Windows.Forms.CheckedListBox()
        Me.gb_tipi_mercato = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.BtnNeTipiMerc = New System.Windows.Forms.Button()
        Me.BtnTuTipiMerc = New System.Windows.Forms.Button()
        Me.listTipiMercato = New System.Windows.Forms.CheckedListBox()
        Me.chkSegnali = New System.Windows.Forms.CheckBox()
        Me.rbBSPNo = New System.Windows.Forms.RadioButton()
        Me.rbBSPSi = New System.Windows.Forms.RadioButton()
        Me.rbBSPTutti = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelRaceType = New System.Windows.Forms.Panel()
        Me.ChkRTNovalue = New System.Windows.Forms.CheckBox()
        Me.ChkRTSteeple = New System.Windows.Forms.CheckBox()
        Me.chkRTNHFlat = New System.Windows.Forms.CheckBox()
        Me.chkRTBumper = New System.Windows.Forms.CheckBox()
        Me.chkRTChase = New System.Windows.Forms.CheckBox()
        Me.chkRTHurdle = New System.Windows.Forms.CheckBox()
        Me.chkRTFlat = New System.Windows.Forms.CheckBox()
        Me.chkRTHarness = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkDynamic = New System.Windows.Forms.CheckBox()
        Me.chkPassive = New System.Windows.Forms.CheckBox()
        Me.lblBetDelayModels = New System.Windows.Forms.Label()
        Me.NUP_Abbinate = New SyriRen.ctlUpDownStake()
        Me.chkLiveStream = New System.Windows.Forms.CheckBox()
        Me.btnDelTXT = New System.Windows.Forms.Button()
        Me.lblevento = New System.Windows.Forms.Label()
        Me.txtNomeEvento = New System.Windows.Forms.TextBox()
        Me.chkMieScommesse = New System.Windows.Forms.CheckBox()
        Me.BtnFiltroSelezioni = New System.Windows.Forms.Button()
        Me.ListSelettore = New System.Windows.Forms.ListView()
        Me.CH_Nazione = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Orario = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_Ingioco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHEvento = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHCompetizione = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMercato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHAbbinata = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNroSel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHBetDelayModels = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHRaceType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbleuro = New System.Windows.Forms.Label()
        Me.lblabbinate = New System.Windows.Forms.Label()
        Me.chkPiuAbbinate = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RBTime6 = New System.Windows.Forms.RadioButton()
        Me.RBTime5 = New System.Windows.Forms.RadioButton()
        Me.RBTime4 = New System.Windows.Forms.RadioButton()
        Me.RBTime3 = New System.Windows.Forms.RadioButton()
        Me.RBTime2 = New System.Windows.Forms.RadioButton()
        Me.RBTime1 = New System.Windows.Forms.RadioButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSBAddPreferiti = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBApriMercato = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBAddMonitor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_SelezionaTutti = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_SelezionaNessuno = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Aggiorna = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ResetFilters = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmbOperativita = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rbInGiocoEntrambi = New System.Windows.Forms.RadioButton()
        Me.rbInGiocoNo = New System.Windows.Forms.RadioButton()
        Me.rbInGiocoSi = New System.Windows.Forms.RadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSLMercatiSel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SportTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisualizzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SempreInPrimoPianoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_FiltroNazioni = New System.Windows.Forms.ToolStripMenuItem()
        Me.AggiungiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.EuropaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfricaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NordAmericaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OceaniaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentroAmericaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SudAmericaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_FiltroTipiMercato = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelezionaTuttiOverUnderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VaiAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonitorMercatiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessorsMercatiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.MercatiPreferitiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabelloneMercatiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnDelete = New System.Windows.Forms.Button()
        Me.BtnAdd = New System.Windows.Forms.Button()
        Me.BtnRename = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbFiltriPredefiniti = New System.Windows.Forms.ComboBox()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainerOrizz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerOrizz.Panel1.SuspendLayout()
        Me.SplitContainerOrizz.Panel2.SuspendLayout()
        Me.SplitContainerOrizz.SuspendLayout()
        CType(Me.SplitContainerVerticalePrinc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerVerticalePrinc.Panel1.SuspendLayout()
        Me.SplitContainerVerticalePrinc.Panel2.SuspendLayout()
        Me.SplitContainerVerticalePrinc.SuspendLayout()
        CType(Me.SplitContainerVerticaleInt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerVerticaleInt.Panel1.SuspendLayout()
        Me.SplitContainerVerticaleInt.Panel2.SuspendLayout()
        Me.SplitContainerVerticaleInt.SuspendLayout()
        Me.gb_nazioni.SuspendLayout()
        Me.gb_competizioni.SuspendLayout()
        Me.gb_tipi_mercato.SuspendLayout()
        Me.PanelRaceType.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerOrizz
        '
        resources.ApplyResources(Me.SplitContainerOrizz, "SplitContainerOrizz")
        Me.SplitContainerOrizz.Name = "SplitContainerOrizz"
        '
        'SplitContainerOrizz.Panel1
        '
        Me.SplitContainerOrizz.Panel1.Controls.Add(Me.SplitContainerVerticalePrinc)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerOrizz.Panel1, CType(resources.GetObject("SplitContainerOrizz.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainerOrizz.Panel2
        '
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.chkSegnali)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.rbBSPNo)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.rbBSPSi)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.rbBSPTutti)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.PanelRaceType)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.chkDynamic)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.chkPassive)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.lblBetDelayModels)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.NUP_Abbinate)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.chkLiveStream)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.btnDelTXT)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.lblevento)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.txtNomeEvento)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.chkMieScommesse)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.BtnFiltroSelezioni)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.ListSelettore)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.lbleuro)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.lblabbinate)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.chkPiuAbbinate)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.ToolStrip1)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainerOrizz.Panel2.Controls.Add(Me.GroupBox5)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerOrizz.Panel2, CType(resources.GetObject("SplitContainerOrizz.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerOrizz, CType(resources.GetObject("SplitContainerOrizz.ShowHelp"), Boolean))
        '
        'SplitContainerVerticalePrinc
        '
        resources.ApplyResources(Me.SplitContainerVerticalePrinc, "SplitContainerVerticalePrinc")
        Me.SplitContainerVerticalePrinc.Name = "SplitContainerVerticalePrinc"
        '
        'SplitContainerVerticalePrinc.Panel1
        '
        Me.SplitContainerVerticalePrinc.Panel1.Controls.Add(Me.SplitContainerVerticaleInt)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerVerticalePrinc.Panel1, CType(resources.GetObject("SplitContainerVerticalePrinc.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainerVerticalePrinc.Panel2
        '
        Me.SplitContainerVerticalePrinc.Panel2.Controls.Add(Me.gb_tipi_mercato)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerVerticalePrinc.Panel2, CType(resources.GetObject("SplitContainerVerticalePrinc.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerVerticalePrinc, CType(resources.GetObject("SplitContainerVerticalePrinc.ShowHelp"), Boolean))
        '
        'SplitContainerVerticaleInt
        '
        resources.ApplyResources(Me.SplitContainerVerticaleInt, "SplitContainerVerticaleInt")
        Me.SplitContainerVerticaleInt.Name = "SplitContainerVerticaleInt"
        '
        'SplitContainerVerticaleInt.Panel1
        '
        Me.SplitContainerVerticaleInt.Panel1.Controls.Add(Me.gb_nazioni)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerVerticaleInt.Panel1, CType(resources.GetObject("SplitContainerVerticaleInt.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainerVerticaleInt.Panel2
        '
        Me.SplitContainerVerticaleInt.Panel2.Controls.Add(Me.gb_competizioni)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerVerticaleInt.Panel2, CType(resources.GetObject("SplitContainerVerticaleInt.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerVerticaleInt, CType(resources.GetObject("SplitContainerVerticaleInt.ShowHelp"), Boolean))
        '
        'gb_nazioni
        '
        resources.ApplyResources(Me.gb_nazioni, "gb_nazioni")
        Me.gb_nazioni.Controls.Add(Me.listaNazioni)
        Me.gb_nazioni.Controls.Add(Me.BtnNeNaz)
        Me.gb_nazioni.Controls.Add(Me.BtnTuNaz)
        Me.gb_nazioni.Name = "gb_nazioni"
        Me.HelpProvider1.SetShowHelp(Me.gb_nazioni, CType(resources.GetObject("gb_nazioni.ShowHelp"), Boolean))
        Me.gb_nazioni.TabStop = False
        '
        'listaNazioni
        '
        resources.ApplyResources(Me.listaNazioni, "listaNazioni")
        Me.listaNazioni.CheckBoxes = True
        Me.listaNazioni.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_Naz, Me.CH_Nome})
        Me.listaNazioni.FullRowSelect = True
        Me.listaNazioni.GridLines = True
        Me.listaNazioni.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.listaNazioni.Name = "listaNazioni"
        Me.HelpProvider1.SetShowHelp(Me.listaNazioni, CType(resources.GetObject("listaNazioni.ShowHelp"), Boolean))
        Me.listaNazioni.UseCompatibleStateImageBehavior = False
        Me.listaNazioni.View = System.Windows.Forms.View.Details
        '
        'CH_Naz
        '
        resources.ApplyResources(Me.CH_Naz, "CH_Naz")
        '
        'BtnNeNaz
        '
        resources.ApplyResources(Me.BtnNeNaz, "BtnNeNaz")
        Me.BtnNeNaz.Name = "BtnNeNaz"
        Me.HelpProvider1.SetShowHelp(Me.BtnNeNaz, CType(resources.GetObject("BtnNeNaz.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnNeNaz, resources.GetString("BtnNeNaz.ToolTip"))
        Me.BtnNeNaz.UseVisualStyleBackColor = True
        '
        'BtnTuNaz
        '
        resources.ApplyResources(Me.BtnTuNaz, "BtnTuNaz")
        Me.BtnTuNaz.Name = "BtnTuNaz"
        Me.HelpProvider1.SetShowHelp(Me.BtnTuNaz, CType(resources.GetObject("BtnTuNaz.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnTuNaz, resources.GetString("BtnTuNaz.ToolTip"))
        Me.BtnTuNaz.UseVisualStyleBackColor = True
        '
        'gb_competizioni
        '
        resources.ApplyResources(Me.gb_competizioni, "gb_competizioni")
        Me.gb_competizioni.Controls.Add(Me.BtnNeComp)
        Me.gb_competizioni.Controls.Add(Me.BtnTuComp)
        Me.gb_competizioni.Controls.Add(Me.listCompetizioni)
        Me.gb_competizioni.Name = "gb_competizioni"
        Me.HelpProvider1.SetShowHelp(Me.gb_competizioni, CType(resources.GetObject("gb_competizioni.ShowHelp"), Boolean))
        Me.gb_competizioni.TabStop = False
        '
        'BtnNeComp
        '
        resources.ApplyResources(Me.BtnNeComp, "BtnNeComp")
        Me.BtnNeComp.Name = "BtnNeComp"
        Me.HelpProvider1.SetShowHelp(Me.BtnNeComp, CType(resources.GetObject("BtnNeComp.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnNeComp, resources.GetString("BtnNeComp.ToolTip"))
        Me.BtnNeComp.UseVisualStyleBackColor = True
        '
        'BtnTuComp
        '
        resources.ApplyResources(Me.BtnTuComp, "BtnTuComp")
        Me.BtnTuComp.Name = "BtnTuComp"
        Me.HelpProvider1.SetShowHelp(Me.BtnTuComp, CType(resources.GetObject("BtnTuComp.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnTuComp, resources.GetString("BtnTuComp.ToolTip"))
        Me.BtnTuComp.UseVisualStyleBackColor = True
        '
        'listCompetizioni
        '
        resources.ApplyResources(Me.listCompetizioni, "listCompetizioni")
        Me.listCompetizioni.CheckOnClick = True
        Me.listCompetizioni.FormattingEnabled = True
        Me.listCompetizioni.Name = "listCompetizioni"
        Me.HelpProvider1.SetShowHelp(Me.listCompetizioni, CType(resources.GetObject("listCompetizioni.ShowHelp"), Boolean))
        Me.listCompetizioni.Sorted = True
        '
        'gb_tipi_mercato
        '
        resources.ApplyResources(Me.gb_tipi_mercato, "gb_tipi_mercato")
        Me.gb_tipi_mercato.Controls.Add(Me.RadioButton2)
        Me.gb_tipi_mercato.Controls.Add(Me.RadioButton1)
        Me.gb_tipi_mercato.Controls.Add(Me.BtnNeTipiMerc)
        Me.gb_tipi_mercato.Controls.Add(Me.BtnTuTipiMerc)
        Me.gb_tipi_mercato.Controls.Add(Me.listTipiMercato)
        Me.gb_tipi_mercato.Name = "gb_tipi_mercato"
        Me.HelpProvider1.SetShowHelp(Me.gb_tipi_mercato, CType(resources.GetObject("gb_tipi_mercato.ShowHelp"), Boolean))
        Me.gb_tipi_mercato.TabStop = False
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Name = "RadioButton2"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton2, CType(resources.GetObject("RadioButton2.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.RadioButton2, resources.GetString("RadioButton2.ToolTip"))
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton1, CType(resources.GetObject("RadioButton1.ShowHelp"), Boolean))
        Me.RadioButton1.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadioButton1, resources.GetString("RadioButton1.ToolTip"))
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'BtnNeTipiMerc
        '
        resources.ApplyResources(Me.BtnNeTipiMerc, "BtnNeTipiMerc")
        Me.BtnNeTipiMerc.Name = "BtnNeTipiMerc"
        Me.HelpProvider1.SetShowHelp(Me.BtnNeTipiMerc, CType(resources.GetObject("BtnNeTipiMerc.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnNeTipiMerc, resources.GetString("BtnNeTipiMerc.ToolTip"))
        Me.BtnNeTipiMerc.UseVisualStyleBackColor = True
        '
        'BtnTuTipiMerc
        '
        resources.ApplyResources(Me.BtnTuTipiMerc, "BtnTuTipiMerc")
        Me.BtnTuTipiMerc.Name = "BtnTuTipiMerc"
        Me.HelpProvider1.SetShowHelp(Me.BtnTuTipiMerc, CType(resources.GetObject("BtnTuTipiMerc.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnTuTipiMerc, resources.GetString("BtnTuTipiMerc.ToolTip"))
        Me.BtnTuTipiMerc.UseVisualStyleBackColor = True
        '
        'listTipiMercato
        '
        resources.ApplyResources(Me.listTipiMercato, "listTipiMercato")
        Me.listTipiMercato.CheckOnClick = True
        Me.listTipiMercato.FormattingEnabled = True
        Me.listTipiMercato.Name = "listTipiMercato"
        Me.HelpProvider1.SetShowHelp(Me.listTipiMercato, CType(resources.GetObject("listTipiMercato.ShowHelp"), Boolean))
        Me.listTipiMercato.Sorted = True
        '
        'chkSegnali
        '
        resources.ApplyResources(Me.chkSegnali, "chkSegnali")
        Me.chkSegnali.Name = "chkSegnali"
        Me.HelpProvider1.SetShowHelp(Me.chkSegnali, CType(resources.GetObject("chkSegnali.ShowHelp"), Boolean))
        Me.chkSegnali.UseVisualStyleBackColor = True
        '
        'rbBSPNo
        '
        resources.ApplyResources(Me.rbBSPNo, "rbBSPNo")
        Me.rbBSPNo.Name = "rbBSPNo"
        Me.HelpProvider1.SetShowHelp(Me.rbBSPNo, CType(resources.GetObject("rbBSPNo.ShowHelp"), Boolean))
        Me.rbBSPNo.UseVisualStyleBackColor = True
        '
        'rbBSPSi
        '
        resources.ApplyResources(Me.rbBSPSi, "rbBSPSi")
        Me.rbBSPSi.Name = "rbBSPSi"
        Me.HelpProvider1.SetShowHelp(Me.rbBSPSi, CType(resources.GetObject("rbBSPSi.ShowHelp"), Boolean))
        Me.rbBSPSi.UseVisualStyleBackColor = True
        '
        'rbBSPTutti
        '
        resources.ApplyResources(Me.rbBSPTutti, "rbBSPTutti")
        Me.rbBSPTutti.Checked = True
        Me.rbBSPTutti.Name = "rbBSPTutti"
        Me.HelpProvider1.SetShowHelp(Me.rbBSPTutti, CType(resources.GetObject("rbBSPTutti.ShowHelp"), Boolean))
        Me.rbBSPTutti.TabStop = True
        Me.rbBSPTutti.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'PanelRaceType
        '
        Me.PanelRaceType.Controls.Add(Me.ChkRTNovalue)
        Me.PanelRaceType.Controls.Add(Me.ChkRTSteeple)
        Me.PanelRaceType.Controls.Add(Me.chkRTNHFlat)
        Me.PanelRaceType.Controls.Add(Me.chkRTBumper)
        Me.PanelRaceType.Controls.Add(Me.chkRTChase)
        Me.PanelRaceType.Controls.Add(Me.chkRTHurdle)
        Me.PanelRaceType.Controls.Add(Me.chkRTFlat)
        Me.PanelRaceType.Controls.Add(Me.chkRTHarness)
        Me.PanelRaceType.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.PanelRaceType, "PanelRaceType")
        Me.PanelRaceType.Name = "PanelRaceType"
        Me.HelpProvider1.SetShowHelp(Me.PanelRaceType, CType(resources.GetObject("PanelRaceType.ShowHelp"), Boolean))
        '
        'ChkRTNovalue
        '
        resources.ApplyResources(Me.ChkRTNovalue, "ChkRTNovalue")
        Me.ChkRTNovalue.Name = "ChkRTNovalue"
        Me.HelpProvider1.SetShowHelp(Me.ChkRTNovalue, CType(resources.GetObject("ChkRTNovalue.ShowHelp"), Boolean))
        Me.ChkRTNovalue.UseVisualStyleBackColor = True
        '
        'ChkRTSteeple
        '
        resources.ApplyResources(Me.ChkRTSteeple, "ChkRTSteeple")
        Me.ChkRTSteeple.Name = "ChkRTSteeple"
        Me.HelpProvider1.SetShowHelp(Me.ChkRTSteeple, CType(resources.GetObject("ChkRTSteeple.ShowHelp"), Boolean))
        Me.ChkRTSteeple.UseVisualStyleBackColor = True
        '
        'chkRTNHFlat
        '
        resources.ApplyResources(Me.chkRTNHFlat, "chkRTNHFlat")
        Me.chkRTNHFlat.Name = "chkRTNHFlat"
        Me.HelpProvider1.SetShowHelp(Me.chkRTNHFlat, CType(resources.GetObject("chkRTNHFlat.ShowHelp"), Boolean))
        Me.chkRTNHFlat.UseVisualStyleBackColor = True
        '
        'chkRTBumper
        '
        resources.ApplyResources(Me.chkRTBumper, "chkRTBumper")
        Me.chkRTBumper.Name = "chkRTBumper"
        Me.HelpProvider1.SetShowHelp(Me.chkRTBumper, CType(resources.GetObject("chkRTBumper.ShowHelp"), Boolean))
        Me.chkRTBumper.UseVisualStyleBackColor = True
        '
        'chkRTChase
        '
        resources.ApplyResources(Me.chkRTChase, "chkRTChase")
        Me.chkRTChase.Name = "chkRTChase"
        Me.HelpProvider1.SetShowHelp(Me.chkRTChase, CType(resources.GetObject("chkRTChase.ShowHelp"), Boolean))
        Me.chkRTChase.UseVisualStyleBackColor = True
        '
        'chkRTHurdle
        '
        resources.ApplyResources(Me.chkRTHurdle, "chkRTHurdle")
        Me.chkRTHurdle.Name = "chkRTHurdle"
        Me.HelpProvider1.SetShowHelp(Me.chkRTHurdle, CType(resources.GetObject("chkRTHurdle.ShowHelp"), Boolean))
        Me.chkRTHurdle.UseVisualStyleBackColor = True
        '
        'chkRTFlat
        '
        resources.ApplyResources(Me.chkRTFlat, "chkRTFlat")
        Me.chkRTFlat.Name = "chkRTFlat"
        Me.HelpProvider1.SetShowHelp(Me.chkRTFlat, CType(resources.GetObject("chkRTFlat.ShowHelp"), Boolean))
        Me.chkRTFlat.UseVisualStyleBackColor = True
        '
        'chkRTHarness
        '
        resources.ApplyResources(Me.chkRTHarness, "chkRTHarness")
        Me.chkRTHarness.Name = "chkRTHarness"
        Me.HelpProvider1.SetShowHelp(Me.chkRTHarness, CType(resources.GetObject("chkRTHarness.ShowHelp"), Boolean))
        Me.chkRTHarness.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'chkDynamic
        '
        resources.ApplyResources(Me.chkDynamic, "chkDynamic")
        Me.chkDynamic.Name = "chkDynamic"
        Me.HelpProvider1.SetShowHelp(Me.chkDynamic, CType(resources.GetObject("chkDynamic.ShowHelp"), Boolean))
        Me.chkDynamic.UseVisualStyleBackColor = True
        '
        'chkPassive
        '
        resources.ApplyResources(Me.chkPassive, "chkPassive")
        Me.chkPassive.Name = "chkPassive"
        Me.HelpProvider1.SetShowHelp(Me.chkPassive, CType(resources.GetObject("chkPassive.ShowHelp"), Boolean))
        Me.chkPassive.UseVisualStyleBackColor = True
        '
        'lblBetDelayModels
        '
        resources.ApplyResources(Me.lblBetDelayModels, "lblBetDelayModels")
        Me.lblBetDelayModels.Name = "lblBetDelayModels"
        Me.HelpProvider1.SetShowHelp(Me.lblBetDelayModels, CType(resources.GetObject("lblBetDelayModels.ShowHelp"), Boolean))
        '
        'NUP_Abbinate
        '
        resources.ApplyResources(Me.NUP_Abbinate, "NUP_Abbinate")
        Me.NUP_Abbinate.BackColor = System.Drawing.Color.White
        Me.NUP_Abbinate.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_Abbinate.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_Abbinate.Name = "NUP_Abbinate"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Abbinate, CType(resources.GetObject("NUP_Abbinate.ShowHelp"), Boolean))
        Me.NUP_Abbinate.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'chkLiveStream
        '
        resources.ApplyResources(Me.chkLiveStream, "chkLiveStream")
        Me.chkLiveStream.Name = "chkLiveStream"
        Me.HelpProvider1.SetShowHelp(Me.chkLiveStream, CType(resources.GetObject("chkLiveStream.ShowHelp"), Boolean))
        Me.chkLiveStream.UseVisualStyleBackColor = True
        '
        'btnDelTXT
        '
        resources.ApplyResources(Me.btnDelTXT, "btnDelTXT")
        Me.btnDelTXT.Name = "btnDelTXT"
        Me.HelpProvider1.SetShowHelp(Me.btnDelTXT, CType(resources.GetObject("btnDelTXT.ShowHelp"), Boolean))
        Me.btnDelTXT.UseVisualStyleBackColor = True
        '
        'lblevento
        '
        resources.ApplyResources(Me.lblevento, "lblevento")
        Me.lblevento.Name = "lblevento"
        Me.HelpProvider1.SetShowHelp(Me.lblevento, CType(resources.GetObject("lblevento.ShowHelp"), Boolean))
        '
        'txtNomeEvento
        '
        resources.ApplyResources(Me.txtNomeEvento, "txtNomeEvento")
        Me.txtNomeEvento.Name = "txtNomeEvento"
        Me.HelpProvider1.SetShowHelp(Me.txtNomeEvento, CType(resources.GetObject("txtNomeEvento.ShowHelp"), Boolean))
        '
        'chkMieScommesse
        '
        resources.ApplyResources(Me.chkMieScommesse, "chkMieScommesse")
        Me.chkMieScommesse.Name = "chkMieScommesse"
        Me.HelpProvider1.SetShowHelp(Me.chkMieScommesse, CType(resources.GetObject("chkMieScommesse.ShowHelp"), Boolean))
        Me.chkMieScommesse.UseVisualStyleBackColor = True
        '
        'BtnFiltroSelezioni
        '
        resources.ApplyResources(Me.BtnFiltroSelezioni, "BtnFiltroSelezioni")
        Me.BtnFiltroSelezioni.Name = "BtnFiltroSelezioni"
        Me.HelpProvider1.SetShowHelp(Me.BtnFiltroSelezioni, CType(resources.GetObject("BtnFiltroSelezioni.ShowHelp"), Boolean))
        Me.BtnFiltroSelezioni.UseVisualStyleBackColor = True
        '
        'ListSelettore
        '
        resources.ApplyResources(Me.ListSelettore, "ListSelettore")
        Me.ListSelettore.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_Nazione, Me.CH_Orario, Me.CH_Ingioco, Me.CHEvento, Me.CHCompetizione, Me.CHMercato, Me.CHAbbinata, Me.CHNroSel, Me.CHBetDelayModels, Me.CHRaceType})
        Me.ListSelettore.FullRowSelect = True
        Me.ListSelettore.GridLines = True
        Me.ListSelettore.Name = "ListSelettore"
        Me.ListSelettore.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.ListSelettore, CType(resources.GetObject("ListSelettore.ShowHelp"), Boolean))
        Me.ListSelettore.UseCompatibleStateImageBehavior = False
        Me.ListSelettore.View = System.Windows.Forms.View.Details
        '
        'CH_Nazione
        '
        resources.ApplyResources(Me.CH_Nazione, "CH_Nazione")
        '
        'CH_Orario
        '
        resources.ApplyResources(Me.CH_Orario, "CH_Orario")
        '
        'CH_Ingioco
        '
        resources.ApplyResources(Me.CH_Ingioco, "CH_Ingioco")
        '
        'CHEvento
        '
        resources.ApplyResources(Me.CHEvento, "CHEvento")
        '
        'CHCompetizione
        '
        resources.ApplyResources(Me.CHCompetizione, "CHCompetizione")
        '
        'CHMercato
        '
        resources.ApplyResources(Me.CHMercato, "CHMercato")
        '
        'CHAbbinata
        '
        resources.ApplyResources(Me.CHAbbinata, "CHAbbinata")
        '
        'CHNroSel
        '
        resources.ApplyResources(Me.CHNroSel, "CHNroSel")
        '
        'CHBetDelayModels
        '
        resources.ApplyResources(Me.CHBetDelayModels, "CHBetDelayModels")
        '
        'CHRaceType
        '
        resources.ApplyResources(Me.CHRaceType, "CHRaceType")
        '
        'lbleuro
        '
        resources.ApplyResources(Me.lbleuro, "lbleuro")
        Me.lbleuro.Name = "lbleuro"
        Me.HelpProvider1.SetShowHelp(Me.lbleuro, CType(resources.GetObject("lbleuro.ShowHelp"), Boolean))
        '
        'lblabbinate
        '
        resources.ApplyResources(Me.lblabbinate, "lblabbinate")
        Me.lblabbinate.Name = "lblabbinate"
        Me.HelpProvider1.SetShowHelp(Me.lblabbinate, CType(resources.GetObject("lblabbinate.ShowHelp"), Boolean))
        '
        'chkPiuAbbinate
        '
        resources.ApplyResources(Me.chkPiuAbbinate, "chkPiuAbbinate")
        Me.chkPiuAbbinate.Name = "chkPiuAbbinate"
        Me.HelpProvider1.SetShowHelp(Me.chkPiuAbbinate, CType(resources.GetObject("chkPiuAbbinate.ShowHelp"), Boolean))
        Me.chkPiuAbbinate.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RBTime6)
        Me.GroupBox3.Controls.Add(Me.RBTime5)
        Me.GroupBox3.Controls.Add(Me.RBTime4)
        Me.GroupBox3.Controls.Add(Me.RBTime3)
        Me.GroupBox3.Controls.Add(Me.RBTime2)
        Me.GroupBox3.Controls.Add(Me.RBTime1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        '
        'RBTime6
        '
        resources.ApplyResources(Me.RBTime6, "RBTime6")
        Me.RBTime6.Name = "RBTime6"
        Me.HelpProvider1.SetShowHelp(Me.RBTime6, CType(resources.GetObject("RBTime6.ShowHelp"), Boolean))
        Me.RBTime6.UseVisualStyleBackColor = True
        '
        'RBTime5
        '
        resources.ApplyResources(Me.RBTime5, "RBTime5")
        Me.RBTime5.Name = "RBTime5"
        Me.HelpProvider1.SetShowHelp(Me.RBTime5, CType(resources.GetObject("RBTime5.ShowHelp"), Boolean))
        Me.RBTime5.UseVisualStyleBackColor = True
        '
        'RBTime4
        '
        resources.ApplyResources(Me.RBTime4, "RBTime4")
        Me.RBTime4.Name = "RBTime4"
        Me.HelpProvider1.SetShowHelp(Me.RBTime4, CType(resources.GetObject("RBTime4.ShowHelp"), Boolean))
        Me.RBTime4.UseVisualStyleBackColor = True
        '
        'RBTime3
        '
        resources.ApplyResources(Me.RBTime3, "RBTime3")
        Me.RBTime3.Checked = True
        Me.RBTime3.Name = "RBTime3"
        Me.HelpProvider1.SetShowHelp(Me.RBTime3, CType(resources.GetObject("RBTime3.ShowHelp"), Boolean))
        Me.RBTime3.TabStop = True
        Me.RBTime3.UseVisualStyleBackColor = True
        '
        'RBTime2
        '
        resources.ApplyResources(Me.RBTime2, "RBTime2")
        Me.RBTime2.Name = "RBTime2"
        Me.HelpProvider1.SetShowHelp(Me.RBTime2, CType(resources.GetObject("RBTime2.ShowHelp"), Boolean))
        Me.RBTime2.UseVisualStyleBackColor = True
        '
        'RBTime1
        '
        resources.ApplyResources(Me.RBTime1, "RBTime1")
        Me.RBTime1.Name = "RBTime1"
        Me.HelpProvider1.SetShowHelp(Me.RBTime1, CType(resources.GetObject("RBTime1.ShowHelp"), Boolean))
        Me.RBTime1.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBAddPreferiti, Me.ToolStripSeparator4, Me.TSBApriMercato, Me.ToolStripSeparator2, Me.TSBAddMonitor, Me.ToolStripSeparator7, Me.TSB_SelezionaTutti, Me.ToolStripSeparator5, Me.TSB_SelezionaNessuno, Me.TSB_Aggiorna, Me.ToolStripSeparator3, Me.TSB_ResetFilters})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'TSBAddPreferiti
        '
        resources.ApplyResources(Me.TSBAddPreferiti, "TSBAddPreferiti")
        Me.TSBAddPreferiti.Name = "TSBAddPreferiti"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'TSBApriMercato
        '
        resources.ApplyResources(Me.TSBApriMercato, "TSBApriMercato")
        Me.TSBApriMercato.Name = "TSBApriMercato"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSBAddMonitor
        '
        resources.ApplyResources(Me.TSBAddMonitor, "TSBAddMonitor")
        Me.TSBAddMonitor.Name = "TSBAddMonitor"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'TSB_SelezionaTutti
        '
        resources.ApplyResources(Me.TSB_SelezionaTutti, "TSB_SelezionaTutti")
        Me.TSB_SelezionaTutti.Name = "TSB_SelezionaTutti"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'TSB_SelezionaNessuno
        '
        resources.ApplyResources(Me.TSB_SelezionaNessuno, "TSB_SelezionaNessuno")
        Me.TSB_SelezionaNessuno.Name = "TSB_SelezionaNessuno"
        '
        'TSB_Aggiorna
        '
        resources.ApplyResources(Me.TSB_Aggiorna, "TSB_Aggiorna")
        Me.TSB_Aggiorna.Name = "TSB_Aggiorna"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'TSB_ResetFilters
        '
        resources.ApplyResources(Me.TSB_ResetFilters, "TSB_ResetFilters")
        Me.TSB_ResetFilters.Name = "TSB_ResetFilters"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmbOperativita)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        '
        'cmbOperativita
        '
        Me.cmbOperativita.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOperativita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOperativita.FormattingEnabled = True
        resources.ApplyResources(Me.cmbOperativita, "cmbOperativita")
        Me.cmbOperativita.Name = "cmbOperativita"
        Me.HelpProvider1.SetShowHelp(Me.cmbOperativita, CType(resources.GetObject("cmbOperativita.ShowHelp"), Boolean))
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rbInGiocoEntrambi)
        Me.GroupBox5.Controls.Add(Me.rbInGiocoNo)
        Me.GroupBox5.Controls.Add(Me.rbInGiocoSi)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox5, CType(resources.GetObject("GroupBox5.ShowHelp"), Boolean))
        Me.GroupBox5.TabStop = False
        '
        'rbInGiocoEntrambi
        '
        resources.ApplyResources(Me.rbInGiocoEntrambi, "rbInGiocoEntrambi")
        Me.rbInGiocoEntrambi.Checked = True
        Me.rbInGiocoEntrambi.Name = "rbInGiocoEntrambi"
        Me.HelpProvider1.SetShowHelp(Me.rbInGiocoEntrambi, CType(resources.GetObject("rbInGiocoEntrambi.ShowHelp"), Boolean))
        Me.rbInGiocoEntrambi.TabStop = True
        Me.rbInGiocoEntrambi.UseVisualStyleBackColor = True
        '
        'rbInGiocoNo
        '
        resources.ApplyResources(Me.rbInGiocoNo, "rbInGiocoNo")
        Me.rbInGiocoNo.Name = "rbInGiocoNo"
        Me.HelpProvider1.SetShowHelp(Me.rbInGiocoNo, CType(resources.GetObject("rbInGiocoNo.ShowHelp"), Boolean))
        Me.rbInGiocoNo.Text = My.Resources.RisorseBT.NO
        Me.rbInGiocoNo.UseVisualStyleBackColor = True
        '
        'rbInGiocoSi
        '
        resources.ApplyResources(Me.rbInGiocoSi, "rbInGiocoSi")
        Me.rbInGiocoSi.Name = "rbInGiocoSi"
        Me.HelpProvider1.SetShowHelp(Me.rbInGiocoSi, CType(resources.GetObject("rbInGiocoSi.ShowHelp"), Boolean))
        Me.rbInGiocoSi.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "star_yellow.png")
        Me.ImageList1.Images.SetKeyName(1, "find_selection.png")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSLMercatiSel})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.HelpProvider1.SetShowHelp(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.ShowHelp"), Boolean))
        '
        'TSSLMercatiSel
        '
        Me.TSSLMercatiSel.Name = "TSSLMercatiSel"
        resources.ApplyResources(Me.TSSLMercatiSel, "TSSLMercatiSel")
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SportTSMI, Me.VisualizzaToolStripMenuItem, Me.TSMI_FiltroNazioni, Me.TSMI_FiltroTipiMercato, Me.VaiAToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.MenuStrip1, CType(resources.GetObject("MenuStrip1.ShowHelp"), Boolean))
        '
        'SportTSMI
        '
        resources.ApplyResources(Me.SportTSMI, "SportTSMI")
        Me.SportTSMI.Name = "SportTSMI"
        '
        'VisualizzaToolStripMenuItem
        '
        Me.VisualizzaToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.VisualizzaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SempreInPrimoPianoToolStripMenuItem})
        Me.VisualizzaToolStripMenuItem.Name = "VisualizzaToolStripMenuItem"
        resources.ApplyResources(Me.VisualizzaToolStripMenuItem, "VisualizzaToolStripMenuItem")
        '
        'SempreInPrimoPianoToolStripMenuItem
        '
        Me.SempreInPrimoPianoToolStripMenuItem.Name = "SempreInPrimoPianoToolStripMenuItem"
        resources.ApplyResources(Me.SempreInPrimoPianoToolStripMenuItem, "SempreInPrimoPianoToolStripMenuItem")
        '
        'TSMI_FiltroNazioni
        '
        Me.TSMI_FiltroNazioni.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AggiungiToolStripMenuItem, Me.ToolStripMenuItem1, Me.EuropaToolStripMenuItem, Me.AfricaToolStripMenuItem, Me.AsiaToolStripMenuItem, Me.NordAmericaToolStripMenuItem, Me.OceaniaToolStripMenuItem, Me.CentroAmericaToolStripMenuItem, Me.SudAmericaToolStripMenuItem})
        Me.TSMI_FiltroNazioni.Name = "TSMI_FiltroNazioni"
        resources.ApplyResources(Me.TSMI_FiltroNazioni, "TSMI_FiltroNazioni")
        '
        'AggiungiToolStripMenuItem
        '
        Me.AggiungiToolStripMenuItem.Name = "AggiungiToolStripMenuItem"
        resources.ApplyResources(Me.AggiungiToolStripMenuItem, "AggiungiToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'EuropaToolStripMenuItem
        '
        Me.EuropaToolStripMenuItem.Name = "EuropaToolStripMenuItem"
        resources.ApplyResources(Me.EuropaToolStripMenuItem, "EuropaToolStripMenuItem")
        '
        'AfricaToolStripMenuItem
        '
        Me.AfricaToolStripMenuItem.Name = "AfricaToolStripMenuItem"
        resources.ApplyResources(Me.AfricaToolStripMenuItem, "AfricaToolStripMenuItem")
        '
        'AsiaToolStripMenuItem
        '
        Me.AsiaToolStripMenuItem.Name = "AsiaToolStripMenuItem"
        resources.ApplyResources(Me.AsiaToolStripMenuItem, "AsiaToolStripMenuItem")
        '
        'NordAmericaToolStripMenuItem
        '
        Me.NordAmericaToolStripMenuItem.Name = "NordAmericaToolStripMenuItem"
        resources.ApplyResources(Me.NordAmericaToolStripMenuItem, "NordAmericaToolStripMenuItem")
        '
        'OceaniaToolStripMenuItem
        '
        Me.OceaniaToolStripMenuItem.Name = "OceaniaToolStripMenuItem"
        resources.ApplyResources(Me.OceaniaToolStripMenuItem, "OceaniaToolStripMenuItem")
        '
        'CentroAmericaToolStripMenuItem
        '
        Me.CentroAmericaToolStripMenuItem.Name = "CentroAmericaToolStripMenuItem"
        resources.ApplyResources(Me.CentroAmericaToolStripMenuItem, "CentroAmericaToolStripMenuItem")
        '
        'SudAmericaToolStripMenuItem
        '
        Me.SudAmericaToolStripMenuItem.Name = "SudAmericaToolStripMenuItem"
        resources.ApplyResources(Me.SudAmericaToolStripMenuItem, "SudAmericaToolStripMenuItem")
        '
        'TSMI_FiltroTipiMercato
        '
        Me.TSMI_FiltroTipiMercato.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelezionaTuttiOverUnderToolStripMenuItem, Me.SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem})
        Me.TSMI_FiltroTipiMercato.Name = "TSMI_FiltroTipiMercato"
        resources.ApplyResources(Me.TSMI_FiltroTipiMercato, "TSMI_FiltroTipiMercato")
        '
        'SelezionaTuttiOverUnderToolStripMenuItem
        '
        Me.SelezionaTuttiOverUnderToolStripMenuItem.Name = "SelezionaTuttiOverUnderToolStripMenuItem"
        resources.ApplyResources(Me.SelezionaTuttiOverUnderToolStripMenuItem, "SelezionaTuttiOverUnderToolStripMenuItem")
        '
        'SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem
        '
        Me.SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem.Name = "SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem"
        resources.ApplyResources(Me.SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem, "SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem")
        '
        'VaiAToolStripMenuItem
        '
        Me.VaiAToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MonitorMercatiTSMI, Me.ProcessorsMercatiTSMI, Me.MercatiPreferitiTSMI, Me.TabelloneMercatiTSMI})
        Me.VaiAToolStripMenuItem.Name = "VaiAToolStripMenuItem"
        resources.ApplyResources(Me.VaiAToolStripMenuItem, "VaiAToolStripMenuItem")
        '
        'MonitorMercatiTSMI
        '
        Me.MonitorMercatiTSMI.Name = "MonitorMercatiTSMI"
        resources.ApplyResources(Me.MonitorMercatiTSMI, "MonitorMercatiTSMI")
        '
        'ProcessorsMercatiTSMI
        '
        Me.ProcessorsMercatiTSMI.Name = "ProcessorsMercatiTSMI"
        resources.ApplyResources(Me.ProcessorsMercatiTSMI, "ProcessorsMercatiTSMI")
        '
        'MercatiPreferitiTSMI
        '
        Me.MercatiPreferitiTSMI.Name = "MercatiPreferitiTSMI"
        resources.ApplyResources(Me.MercatiPreferitiTSMI, "MercatiPreferitiTSMI")
        '
        'TabelloneMercatiTSMI
        '
        Me.TabelloneMercatiTSMI.Name = "TabelloneMercatiTSMI"
        resources.ApplyResources(Me.TabelloneMercatiTSMI, "TabelloneMercatiTSMI")
        '
        'BtnDelete
        '
        resources.ApplyResources(Me.BtnDelete, "BtnDelete")
        Me.BtnDelete.Name = "BtnDelete"
        Me.HelpProvider1.SetShowHelp(Me.BtnDelete, CType(resources.GetObject("BtnDelete.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnDelete, resources.GetString("BtnDelete.ToolTip"))
        Me.BtnDelete.UseVisualStyleBackColor = True
        '
        'BtnAdd
        '
        resources.ApplyResources(Me.BtnAdd, "BtnAdd")
        Me.BtnAdd.Name = "BtnAdd"
        Me.HelpProvider1.SetShowHelp(Me.BtnAdd, CType(resources.GetObject("BtnAdd.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnAdd, resources.GetString("BtnAdd.ToolTip"))
        Me.BtnAdd.UseVisualStyleBackColor = True
        '
        'BtnRename
        '
        resources.ApplyResources(Me.BtnRename, "BtnRename")
        Me.BtnRename.Name = "BtnRename"
        Me.HelpProvider1.SetShowHelp(Me.BtnRename, CType(resources.GetObject("BtnRename.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnRename, resources.GetString("BtnRename.ToolTip"))
        Me.BtnRename.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'CmbFiltriPredefiniti
        '
        Me.CmbFiltriPredefiniti.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbFiltriPredefiniti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFiltriPredefiniti.FormattingEnabled = True
        resources.ApplyResources(Me.CmbFiltriPredefiniti, "CmbFiltriPredefiniti")
        Me.CmbFiltriPredefiniti.Name = "CmbFiltriPredefiniti"
        Me.HelpProvider1.SetShowHelp(Me.CmbFiltriPredefiniti, CType(resources.GetObject("CmbFiltriPredefiniti.ShowHelp"), Boolean))
        '
        'BtnSave
        '
        resources.ApplyResources(Me.BtnSave, "BtnSave")
        Me.BtnSave.Name = "BtnSave"
        Me.HelpProvider1.SetShowHelp(Me.BtnSave, CType(resources.GetObject("BtnSave.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.BtnSave, resources.GetString("BtnSave.ToolTip"))
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmSelettore
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BtnRename)
        Me.Controls.Add(Me.BtnAdd)
        Me.Controls.Add(Me.BtnDelete)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.CmbFiltriPredefiniti)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SplitContainerOrizz)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmSelettore"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainerOrizz.Panel1.ResumeLayout(False)
        Me.SplitContainerOrizz.Panel2.ResumeLayout(False)
        Me.SplitContainerOrizz.Panel2.PerformLayout()
        CType(Me.SplitContainerOrizz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerOrizz.ResumeLayout(False)
        Me.SplitContainerVerticalePrinc.Panel1.ResumeLayout(False)
        Me.SplitContainerVerticalePrinc.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerVerticalePrinc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerVerticalePrinc.ResumeLayout(False)
        Me.SplitContainerVerticaleInt.Panel1.ResumeLayout(False)
        Me.SplitContainerVerticaleInt.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerVerticaleInt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerVerticaleInt.ResumeLayout(False)
        Me.gb_nazioni.ResumeLayout(False)
        Me.gb_competizioni.ResumeLayout(False)
        Me.gb_tipi_mercato.ResumeLayout(False)
        Me.PanelRaceType.ResumeLayout(False)
        Me.PanelRaceType.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
