Partial Class frmMarketProcessor
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarketProcessor))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvProcessori = New System.Windows.Forms.ListView()
        Me.CHName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStrat = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TP_Parametri = New System.Windows.Forms.TabPage()
        Me.txtProvider = New System.Windows.Forms.TextBox()
        Me.lblProvider = New System.Windows.Forms.Label()
        Me.rbSegnali = New System.Windows.Forms.RadioButton()
        Me.rbFiltro = New System.Windows.Forms.RadioButton()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.chkSostituisciStrat = New System.Windows.Forms.CheckBox()
        Me.cmbDurataInrRif = New System.Windows.Forms.ComboBox()
        Me.gbTipiMkt = New System.Windows.Forms.GroupBox()
        Me.BtnTutti = New System.Windows.Forms.Button()
        Me.BtnNessuno = New System.Windows.Forms.Button()
        Me.chkListTipi = New System.Windows.Forms.CheckedListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNMKTMAX = New System.Windows.Forms.Label()
        Me.NUD_MaxNMKT = New System.Windows.Forms.NumericUpDown()
        Me.gbStrategia = New System.Windows.Forms.GroupBox()
        Me.BtnSelStrat = New System.Windows.Forms.Button()
        Me.lblStrategia = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTipoEvento = New System.Windows.Forms.Label()
        Me.CmbTipoEvento = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbFiltroMkt = New System.Windows.Forms.GroupBox()
        Me.cmbInizioDaOre = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnTest = New System.Windows.Forms.Button()
        Me.cmbInizioTraOre = New System.Windows.Forms.ComboBox()
        Me.lbltest = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbFiltriPredefiniti = New System.Windows.Forms.ComboBox()
        Me.TP_Log = New System.Windows.Forms.TabPage()
        Me.lvLog = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Nuovo = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Clone = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Elimina = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Avvia = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Arresta = New System.Windows.Forms.ToolStripButton()
        Me.TS_Ontop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ArrestaTutti = New System.Windows.Forms.ToolStripButton()
        Me.TSB_FiltroMercati = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Monitor = New System.Windows.Forms.ToolStripButton()
        Me.TSB_FermaTutte = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSL_Quanti = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_Simulazione = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TP_Parametri.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTipiMkt.SuspendLayout()
        CType(Me.NUD_MaxNMKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStrategia.SuspendLayout()
        Me.gbFiltroMkt.SuspendLayout()
        Me.TP_Log.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer1, resources.GetString("SplitContainer1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer1, resources.GetString("SplitContainer1.HelpString"))
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvProcessori)
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer1.Panel1, resources.GetString("SplitContainer1.Panel1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer1.Panel1, resources.GetString("SplitContainer1.Panel1.HelpString"))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer1.Panel2, resources.GetString("SplitContainer1.Panel2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer1.Panel2, resources.GetString("SplitContainer1.Panel2.HelpString"))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        '
        'lvProcessori
        '
        resources.ApplyResources(Me.lvProcessori, "lvProcessori")
        Me.lvProcessori.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHName, Me.CHStatus, Me.CHStrat})
        Me.lvProcessori.FullRowSelect = True
        Me.lvProcessori.GridLines = True
        Me.HelpProvider1.SetHelpKeyword(Me.lvProcessori, resources.GetString("lvProcessori.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lvProcessori, CType(resources.GetObject("lvProcessori.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lvProcessori, resources.GetString("lvProcessori.HelpString"))
        Me.lvProcessori.MultiSelect = False
        Me.lvProcessori.Name = "lvProcessori"
        Me.lvProcessori.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvProcessori, CType(resources.GetObject("lvProcessori.ShowHelp"), Boolean))
        Me.lvProcessori.UseCompatibleStateImageBehavior = False
        Me.lvProcessori.View = System.Windows.Forms.View.Details
        '
        'CHName
        '
        resources.ApplyResources(Me.CHName, "CHName")
        '
        'CHStatus
        '
        resources.ApplyResources(Me.CHStatus, "CHStatus")
        '
        'CHStrat
        '
        resources.ApplyResources(Me.CHStrat, "CHStrat")
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TP_Parametri)
        Me.TabControl1.Controls.Add(Me.TP_Log)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.HelpProvider1.SetHelpKeyword(Me.TabControl1, resources.GetString("TabControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabControl1, CType(resources.GetObject("TabControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabControl1, resources.GetString("TabControl1.HelpString"))
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        '
        'TP_Parametri
        '
        resources.ApplyResources(Me.TP_Parametri, "TP_Parametri")
        Me.TP_Parametri.Controls.Add(Me.txtProvider)
        Me.TP_Parametri.Controls.Add(Me.lblProvider)
        Me.TP_Parametri.Controls.Add(Me.rbSegnali)
        Me.TP_Parametri.Controls.Add(Me.rbFiltro)
        Me.TP_Parametri.Controls.Add(Me.NumericUpDown1)
        Me.TP_Parametri.Controls.Add(Me.chkSostituisciStrat)
        Me.TP_Parametri.Controls.Add(Me.cmbDurataInrRif)
        Me.TP_Parametri.Controls.Add(Me.gbTipiMkt)
        Me.TP_Parametri.Controls.Add(Me.Label4)
        Me.TP_Parametri.Controls.Add(Me.lblNMKTMAX)
        Me.TP_Parametri.Controls.Add(Me.NUD_MaxNMKT)
        Me.TP_Parametri.Controls.Add(Me.gbStrategia)
        Me.TP_Parametri.Controls.Add(Me.TextBox1)
        Me.TP_Parametri.Controls.Add(Me.Label3)
        Me.TP_Parametri.Controls.Add(Me.lblTipoEvento)
        Me.TP_Parametri.Controls.Add(Me.CmbTipoEvento)
        Me.TP_Parametri.Controls.Add(Me.Label2)
        Me.TP_Parametri.Controls.Add(Me.gbFiltroMkt)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Parametri, resources.GetString("TP_Parametri.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Parametri, CType(resources.GetObject("TP_Parametri.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TP_Parametri, resources.GetString("TP_Parametri.HelpString"))
        Me.TP_Parametri.Name = "TP_Parametri"
        Me.HelpProvider1.SetShowHelp(Me.TP_Parametri, CType(resources.GetObject("TP_Parametri.ShowHelp"), Boolean))
        Me.TP_Parametri.UseVisualStyleBackColor = True
        '
        'txtProvider
        '
        resources.ApplyResources(Me.txtProvider, "txtProvider")
        Me.HelpProvider1.SetHelpKeyword(Me.txtProvider, resources.GetString("txtProvider.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtProvider, CType(resources.GetObject("txtProvider.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtProvider, resources.GetString("txtProvider.HelpString"))
        Me.txtProvider.Name = "txtProvider"
        Me.HelpProvider1.SetShowHelp(Me.txtProvider, CType(resources.GetObject("txtProvider.ShowHelp"), Boolean))
        '
        'lblProvider
        '
        resources.ApplyResources(Me.lblProvider, "lblProvider")
        Me.HelpProvider1.SetHelpKeyword(Me.lblProvider, resources.GetString("lblProvider.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblProvider, CType(resources.GetObject("lblProvider.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblProvider, resources.GetString("lblProvider.HelpString"))
        Me.lblProvider.Name = "lblProvider"
        Me.HelpProvider1.SetShowHelp(Me.lblProvider, CType(resources.GetObject("lblProvider.ShowHelp"), Boolean))
        '
        'rbSegnali
        '
        resources.ApplyResources(Me.rbSegnali, "rbSegnali")
        Me.HelpProvider1.SetHelpKeyword(Me.rbSegnali, resources.GetString("rbSegnali.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbSegnali, CType(resources.GetObject("rbSegnali.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbSegnali, resources.GetString("rbSegnali.HelpString"))
        Me.rbSegnali.Name = "rbSegnali"
        Me.HelpProvider1.SetShowHelp(Me.rbSegnali, CType(resources.GetObject("rbSegnali.ShowHelp"), Boolean))
        Me.rbSegnali.UseVisualStyleBackColor = True
        '
        'rbFiltro
        '
        resources.ApplyResources(Me.rbFiltro, "rbFiltro")
        Me.rbFiltro.Checked = True
        Me.HelpProvider1.SetHelpKeyword(Me.rbFiltro, resources.GetString("rbFiltro.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbFiltro, CType(resources.GetObject("rbFiltro.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbFiltro, resources.GetString("rbFiltro.HelpString"))
        Me.rbFiltro.Name = "rbFiltro"
        Me.HelpProvider1.SetShowHelp(Me.rbFiltro, CType(resources.GetObject("rbFiltro.ShowHelp"), Boolean))
        Me.rbFiltro.TabStop = True
        Me.rbFiltro.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        resources.ApplyResources(Me.NumericUpDown1, "NumericUpDown1")
        Me.HelpProvider1.SetHelpKeyword(Me.NumericUpDown1, resources.GetString("NumericUpDown1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NumericUpDown1, CType(resources.GetObject("NumericUpDown1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NumericUpDown1, resources.GetString("NumericUpDown1.HelpString"))
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.HelpProvider1.SetShowHelp(Me.NumericUpDown1, CType(resources.GetObject("NumericUpDown1.ShowHelp"), Boolean))
        Me.NumericUpDown1.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkSostituisciStrat
        '
        resources.ApplyResources(Me.chkSostituisciStrat, "chkSostituisciStrat")
        Me.HelpProvider1.SetHelpKeyword(Me.chkSostituisciStrat, resources.GetString("chkSostituisciStrat.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkSostituisciStrat, CType(resources.GetObject("chkSostituisciStrat.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkSostituisciStrat, resources.GetString("chkSostituisciStrat.HelpString"))
        Me.chkSostituisciStrat.Name = "chkSostituisciStrat"
        Me.HelpProvider1.SetShowHelp(Me.chkSostituisciStrat, CType(resources.GetObject("chkSostituisciStrat.ShowHelp"), Boolean))
        Me.chkSostituisciStrat.UseVisualStyleBackColor = True
        '
        'cmbDurataInrRif
        '
        resources.ApplyResources(Me.cmbDurataInrRif, "cmbDurataInrRif")
        Me.cmbDurataInrRif.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDurataInrRif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDurataInrRif.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbDurataInrRif, resources.GetString("cmbDurataInrRif.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbDurataInrRif, CType(resources.GetObject("cmbDurataInrRif.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbDurataInrRif, resources.GetString("cmbDurataInrRif.HelpString"))
        Me.cmbDurataInrRif.Items.AddRange(New Object() {resources.GetString("cmbDurataInrRif.Items"), resources.GetString("cmbDurataInrRif.Items1"), resources.GetString("cmbDurataInrRif.Items2"), resources.GetString("cmbDurataInrRif.Items3"), resources.GetString("cmbDurataInrRif.Items4"), resources.GetString("cmbDurataInrRif.Items5")})
        Me.cmbDurataInrRif.Name = "cmbDurataInrRif"
        Me.HelpProvider1.SetShowHelp(Me.cmbDurataInrRif, CType(resources.GetObject("cmbDurataInrRif.ShowHelp"), Boolean))
        '
        'gbTipiMkt
        '
        resources.ApplyResources(Me.gbTipiMkt, "gbTipiMkt")
        Me.gbTipiMkt.Controls.Add(Me.BtnTutti)
        Me.gbTipiMkt.Controls.Add(Me.BtnNessuno)
        Me.gbTipiMkt.Controls.Add(Me.chkListTipi)
        Me.HelpProvider1.SetHelpKeyword(Me.gbTipiMkt, resources.GetString("gbTipiMkt.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbTipiMkt, CType(resources.GetObject("gbTipiMkt.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbTipiMkt, resources.GetString("gbTipiMkt.HelpString"))
        Me.gbTipiMkt.Name = "gbTipiMkt"
        Me.HelpProvider1.SetShowHelp(Me.gbTipiMkt, CType(resources.GetObject("gbTipiMkt.ShowHelp"), Boolean))
        Me.gbTipiMkt.TabStop = False
        '
        'BtnTutti
        '
        resources.ApplyResources(Me.BtnTutti, "BtnTutti")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnTutti, resources.GetString("BtnTutti.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnTutti, CType(resources.GetObject("BtnTutti.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnTutti, resources.GetString("BtnTutti.HelpString"))
        Me.BtnTutti.Name = "BtnTutti"
        Me.HelpProvider1.SetShowHelp(Me.BtnTutti, CType(resources.GetObject("BtnTutti.ShowHelp"), Boolean))
        Me.BtnTutti.UseVisualStyleBackColor = True
        '
        'BtnNessuno
        '
        resources.ApplyResources(Me.BtnNessuno, "BtnNessuno")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnNessuno, resources.GetString("BtnNessuno.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnNessuno, CType(resources.GetObject("BtnNessuno.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnNessuno, resources.GetString("BtnNessuno.HelpString"))
        Me.BtnNessuno.Name = "BtnNessuno"
        Me.HelpProvider1.SetShowHelp(Me.BtnNessuno, CType(resources.GetObject("BtnNessuno.ShowHelp"), Boolean))
        Me.BtnNessuno.UseVisualStyleBackColor = True
        '
        'chkListTipi
        '
        resources.ApplyResources(Me.chkListTipi, "chkListTipi")
        Me.chkListTipi.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkListTipi, resources.GetString("chkListTipi.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkListTipi, CType(resources.GetObject("chkListTipi.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkListTipi, resources.GetString("chkListTipi.HelpString"))
        Me.chkListTipi.Name = "chkListTipi"
        Me.HelpProvider1.SetShowHelp(Me.chkListTipi, CType(resources.GetObject("chkListTipi.ShowHelp"), Boolean))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'lblNMKTMAX
        '
        resources.ApplyResources(Me.lblNMKTMAX, "lblNMKTMAX")
        Me.HelpProvider1.SetHelpKeyword(Me.lblNMKTMAX, resources.GetString("lblNMKTMAX.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblNMKTMAX, CType(resources.GetObject("lblNMKTMAX.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblNMKTMAX, resources.GetString("lblNMKTMAX.HelpString"))
        Me.lblNMKTMAX.Name = "lblNMKTMAX"
        Me.HelpProvider1.SetShowHelp(Me.lblNMKTMAX, CType(resources.GetObject("lblNMKTMAX.ShowHelp"), Boolean))
        '
        'NUD_MaxNMKT
        '
        resources.ApplyResources(Me.NUD_MaxNMKT, "NUD_MaxNMKT")
        Me.HelpProvider1.SetHelpKeyword(Me.NUD_MaxNMKT, resources.GetString("NUD_MaxNMKT.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NUD_MaxNMKT, CType(resources.GetObject("NUD_MaxNMKT.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NUD_MaxNMKT, resources.GetString("NUD_MaxNMKT.HelpString"))
        Me.NUD_MaxNMKT.Name = "NUD_MaxNMKT"
        Me.HelpProvider1.SetShowHelp(Me.NUD_MaxNMKT, CType(resources.GetObject("NUD_MaxNMKT.ShowHelp"), Boolean))
        '
        'gbStrategia
        '
        resources.ApplyResources(Me.gbStrategia, "gbStrategia")
        Me.gbStrategia.Controls.Add(Me.BtnSelStrat)
        Me.gbStrategia.Controls.Add(Me.lblStrategia)
        Me.HelpProvider1.SetHelpKeyword(Me.gbStrategia, resources.GetString("gbStrategia.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbStrategia, CType(resources.GetObject("gbStrategia.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbStrategia, resources.GetString("gbStrategia.HelpString"))
        Me.gbStrategia.Name = "gbStrategia"
        Me.HelpProvider1.SetShowHelp(Me.gbStrategia, CType(resources.GetObject("gbStrategia.ShowHelp"), Boolean))
        Me.gbStrategia.TabStop = False
        '
        'BtnSelStrat
        '
        resources.ApplyResources(Me.BtnSelStrat, "BtnSelStrat")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnSelStrat, resources.GetString("BtnSelStrat.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnSelStrat, CType(resources.GetObject("BtnSelStrat.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnSelStrat, resources.GetString("BtnSelStrat.HelpString"))
        Me.BtnSelStrat.Name = "BtnSelStrat"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelStrat, CType(resources.GetObject("BtnSelStrat.ShowHelp"), Boolean))
        Me.BtnSelStrat.UseVisualStyleBackColor = True
        '
        'lblStrategia
        '
        resources.ApplyResources(Me.lblStrategia, "lblStrategia")
        Me.HelpProvider1.SetHelpKeyword(Me.lblStrategia, resources.GetString("lblStrategia.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblStrategia, CType(resources.GetObject("lblStrategia.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblStrategia, resources.GetString("lblStrategia.HelpString"))
        Me.lblStrategia.Name = "lblStrategia"
        Me.HelpProvider1.SetShowHelp(Me.lblStrategia, CType(resources.GetObject("lblStrategia.ShowHelp"), Boolean))
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.HelpProvider1.SetHelpKeyword(Me.TextBox1, resources.GetString("TextBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TextBox1, CType(resources.GetObject("TextBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TextBox1, resources.GetString("TextBox1.HelpString"))
        Me.TextBox1.Name = "TextBox1"
        Me.HelpProvider1.SetShowHelp(Me.TextBox1, CType(resources.GetObject("TextBox1.ShowHelp"), Boolean))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'lblTipoEvento
        '
        resources.ApplyResources(Me.lblTipoEvento, "lblTipoEvento")
        Me.HelpProvider1.SetHelpKeyword(Me.lblTipoEvento, resources.GetString("lblTipoEvento.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblTipoEvento, CType(resources.GetObject("lblTipoEvento.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblTipoEvento, resources.GetString("lblTipoEvento.HelpString"))
        Me.lblTipoEvento.Name = "lblTipoEvento"
        Me.HelpProvider1.SetShowHelp(Me.lblTipoEvento, CType(resources.GetObject("lblTipoEvento.ShowHelp"), Boolean))
        '
        'CmbTipoEvento
        '
        resources.ApplyResources(Me.CmbTipoEvento, "CmbTipoEvento")
        Me.CmbTipoEvento.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoEvento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoEvento.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.CmbTipoEvento, resources.GetString("CmbTipoEvento.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmbTipoEvento, CType(resources.GetObject("CmbTipoEvento.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmbTipoEvento, resources.GetString("CmbTipoEvento.HelpString"))
        Me.CmbTipoEvento.Name = "CmbTipoEvento"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoEvento, CType(resources.GetObject("CmbTipoEvento.ShowHelp"), Boolean))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'gbFiltroMkt
        '
        resources.ApplyResources(Me.gbFiltroMkt, "gbFiltroMkt")
        Me.gbFiltroMkt.Controls.Add(Me.cmbInizioDaOre)
        Me.gbFiltroMkt.Controls.Add(Me.Label1)
        Me.gbFiltroMkt.Controls.Add(Me.BtnTest)
        Me.gbFiltroMkt.Controls.Add(Me.cmbInizioTraOre)
        Me.gbFiltroMkt.Controls.Add(Me.lbltest)
        Me.gbFiltroMkt.Controls.Add(Me.Label5)
        Me.gbFiltroMkt.Controls.Add(Me.CmbFiltriPredefiniti)
        Me.HelpProvider1.SetHelpKeyword(Me.gbFiltroMkt, resources.GetString("gbFiltroMkt.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbFiltroMkt, CType(resources.GetObject("gbFiltroMkt.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbFiltroMkt, resources.GetString("gbFiltroMkt.HelpString"))
        Me.gbFiltroMkt.Name = "gbFiltroMkt"
        Me.HelpProvider1.SetShowHelp(Me.gbFiltroMkt, CType(resources.GetObject("gbFiltroMkt.ShowHelp"), Boolean))
        Me.gbFiltroMkt.TabStop = False
        '
        'cmbInizioDaOre
        '
        resources.ApplyResources(Me.cmbInizioDaOre, "cmbInizioDaOre")
        Me.cmbInizioDaOre.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbInizioDaOre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInizioDaOre.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbInizioDaOre, resources.GetString("cmbInizioDaOre.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbInizioDaOre, CType(resources.GetObject("cmbInizioDaOre.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbInizioDaOre, resources.GetString("cmbInizioDaOre.HelpString"))
        Me.cmbInizioDaOre.Items.AddRange(New Object() {resources.GetString("cmbInizioDaOre.Items"), resources.GetString("cmbInizioDaOre.Items1"), resources.GetString("cmbInizioDaOre.Items2"), resources.GetString("cmbInizioDaOre.Items3"), resources.GetString("cmbInizioDaOre.Items4"), resources.GetString("cmbInizioDaOre.Items5"), resources.GetString("cmbInizioDaOre.Items6"), resources.GetString("cmbInizioDaOre.Items7"), resources.GetString("cmbInizioDaOre.Items8"), resources.GetString("cmbInizioDaOre.Items9"), resources.GetString("cmbInizioDaOre.Items10")})
        Me.cmbInizioDaOre.Name = "cmbInizioDaOre"
        Me.HelpProvider1.SetShowHelp(Me.cmbInizioDaOre, CType(resources.GetObject("cmbInizioDaOre.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'BtnTest
        '
        resources.ApplyResources(Me.BtnTest, "BtnTest")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnTest, resources.GetString("BtnTest.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnTest, CType(resources.GetObject("BtnTest.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnTest, resources.GetString("BtnTest.HelpString"))
        Me.BtnTest.Name = "BtnTest"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest, CType(resources.GetObject("BtnTest.ShowHelp"), Boolean))
        Me.BtnTest.UseVisualStyleBackColor = True
        '
        'cmbInizioTraOre
        '
        resources.ApplyResources(Me.cmbInizioTraOre, "cmbInizioTraOre")
        Me.cmbInizioTraOre.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbInizioTraOre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInizioTraOre.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbInizioTraOre, resources.GetString("cmbInizioTraOre.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbInizioTraOre, CType(resources.GetObject("cmbInizioTraOre.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbInizioTraOre, resources.GetString("cmbInizioTraOre.HelpString"))
        Me.cmbInizioTraOre.Items.AddRange(New Object() {resources.GetString("cmbInizioTraOre.Items"), resources.GetString("cmbInizioTraOre.Items1"), resources.GetString("cmbInizioTraOre.Items2"), resources.GetString("cmbInizioTraOre.Items3"), resources.GetString("cmbInizioTraOre.Items4"), resources.GetString("cmbInizioTraOre.Items5"), resources.GetString("cmbInizioTraOre.Items6"), resources.GetString("cmbInizioTraOre.Items7"), resources.GetString("cmbInizioTraOre.Items8"), resources.GetString("cmbInizioTraOre.Items9")})
        Me.cmbInizioTraOre.Name = "cmbInizioTraOre"
        Me.HelpProvider1.SetShowHelp(Me.cmbInizioTraOre, CType(resources.GetObject("cmbInizioTraOre.ShowHelp"), Boolean))
        '
        'lbltest
        '
        resources.ApplyResources(Me.lbltest, "lbltest")
        Me.HelpProvider1.SetHelpKeyword(Me.lbltest, resources.GetString("lbltest.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lbltest, CType(resources.GetObject("lbltest.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lbltest, resources.GetString("lbltest.HelpString"))
        Me.lbltest.Name = "lbltest"
        Me.HelpProvider1.SetShowHelp(Me.lbltest, CType(resources.GetObject("lbltest.ShowHelp"), Boolean))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.HelpProvider1.SetHelpKeyword(Me.Label5, resources.GetString("Label5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label5, resources.GetString("Label5.HelpString"))
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'CmbFiltriPredefiniti
        '
        resources.ApplyResources(Me.CmbFiltriPredefiniti, "CmbFiltriPredefiniti")
        Me.CmbFiltriPredefiniti.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbFiltriPredefiniti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFiltriPredefiniti.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.CmbFiltriPredefiniti, resources.GetString("CmbFiltriPredefiniti.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmbFiltriPredefiniti, CType(resources.GetObject("CmbFiltriPredefiniti.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmbFiltriPredefiniti, resources.GetString("CmbFiltriPredefiniti.HelpString"))
        Me.CmbFiltriPredefiniti.Name = "CmbFiltriPredefiniti"
        Me.HelpProvider1.SetShowHelp(Me.CmbFiltriPredefiniti, CType(resources.GetObject("CmbFiltriPredefiniti.ShowHelp"), Boolean))
        '
        'TP_Log
        '
        resources.ApplyResources(Me.TP_Log, "TP_Log")
        Me.TP_Log.Controls.Add(Me.lvLog)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Log, resources.GetString("TP_Log.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Log, CType(resources.GetObject("TP_Log.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TP_Log, resources.GetString("TP_Log.HelpString"))
        Me.TP_Log.Name = "TP_Log"
        Me.HelpProvider1.SetShowHelp(Me.TP_Log, CType(resources.GetObject("TP_Log.ShowHelp"), Boolean))
        Me.TP_Log.UseVisualStyleBackColor = True
        '
        'lvLog
        '
        resources.ApplyResources(Me.lvLog, "lvLog")
        Me.lvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvLog.GridLines = True
        Me.HelpProvider1.SetHelpKeyword(Me.lvLog, resources.GetString("lvLog.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lvLog, CType(resources.GetObject("lvLog.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lvLog, resources.GetString("lvLog.HelpString"))
        Me.lvLog.Name = "lvLog"
        Me.lvLog.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvLog, CType(resources.GetObject("lvLog.ShowHelp"), Boolean))
        Me.lvLog.UseCompatibleStateImageBehavior = False
        Me.lvLog.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.HelpProvider1.SetHelpKeyword(Me.ToolStrip1, resources.GetString("ToolStrip1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ToolStrip1, resources.GetString("ToolStrip1.HelpString"))
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Nuovo, Me.TSB_Clone, Me.TSB_Elimina, Me.ToolStripSeparator1, Me.TSB_Avvia, Me.TSB_Arresta, Me.TS_Ontop, Me.ToolStripSeparator3, Me.ToolStripSeparator2, Me.TSB_ArrestaTutti, Me.TSB_FiltroMercati, Me.TSB_Monitor, Me.TSB_FermaTutte})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'TSB_Nuovo
        '
        resources.ApplyResources(Me.TSB_Nuovo, "TSB_Nuovo")
        Me.TSB_Nuovo.Name = "TSB_Nuovo"
        '
        'TSB_Clone
        '
        resources.ApplyResources(Me.TSB_Clone, "TSB_Clone")
        Me.TSB_Clone.Name = "TSB_Clone"
        '
        'TSB_Elimina
        '
        resources.ApplyResources(Me.TSB_Elimina, "TSB_Elimina")
        Me.TSB_Elimina.Name = "TSB_Elimina"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'TSB_Avvia
        '
        resources.ApplyResources(Me.TSB_Avvia, "TSB_Avvia")
        Me.TSB_Avvia.Name = "TSB_Avvia"
        '
        'TSB_Arresta
        '
        resources.ApplyResources(Me.TSB_Arresta, "TSB_Arresta")
        Me.TSB_Arresta.Name = "TSB_Arresta"
        '
        'TS_Ontop
        '
        resources.ApplyResources(Me.TS_Ontop, "TS_Ontop")
        Me.TS_Ontop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_Ontop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TS_Ontop.Name = "TS_Ontop"
        '
        'ToolStripSeparator3
        '
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'TSB_ArrestaTutti
        '
        resources.ApplyResources(Me.TSB_ArrestaTutti, "TSB_ArrestaTutti")
        Me.TSB_ArrestaTutti.Name = "TSB_ArrestaTutti"
        '
        'TSB_FiltroMercati
        '
        resources.ApplyResources(Me.TSB_FiltroMercati, "TSB_FiltroMercati")
        Me.TSB_FiltroMercati.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_FiltroMercati.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_FiltroMercati.Name = "TSB_FiltroMercati"
        '
        'TSB_Monitor
        '
        resources.ApplyResources(Me.TSB_Monitor, "TSB_Monitor")
        Me.TSB_Monitor.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Monitor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Monitor.Name = "TSB_Monitor"
        '
        'TSB_FermaTutte
        '
        resources.ApplyResources(Me.TSB_FermaTutte, "TSB_FermaTutte")
        Me.TSB_FermaTutte.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_FermaTutte.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_FermaTutte.Name = "TSB_FermaTutte"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.HelpProvider1.SetHelpKeyword(Me.StatusStrip1, resources.GetString("StatusStrip1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.StatusStrip1, resources.GetString("StatusStrip1.HelpString"))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Quanti, Me.TSL_Simulazione})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.HelpProvider1.SetShowHelp(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.ShowHelp"), Boolean))
        '
        'TSL_Quanti
        '
        resources.ApplyResources(Me.TSL_Quanti, "TSL_Quanti")
        Me.TSL_Quanti.Name = "TSL_Quanti"
        '
        'TSL_Simulazione
        '
        resources.ApplyResources(Me.TSL_Simulazione, "TSL_Simulazione")
        Me.TSL_Simulazione.Name = "TSL_Simulazione"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.HelpProvider1.SetHelpKeyword(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.HelpString"))
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmMarketProcessor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmMarketProcessor"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TP_Parametri.ResumeLayout(False)
        Me.TP_Parametri.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTipiMkt.ResumeLayout(False)
        CType(Me.NUD_MaxNMKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStrategia.ResumeLayout(False)
        Me.gbStrategia.PerformLayout()
        Me.gbFiltroMkt.ResumeLayout(False)
        Me.gbFiltroMkt.PerformLayout()
        Me.TP_Log.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
