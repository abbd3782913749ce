Partial Class frmGestStrategie
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata mediante l'utilizzo di Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGestStrategie))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tree = New System.Windows.Forms.TreeView()
        Me.lblProtected = New System.Windows.Forms.Label()
        Me.SplitContainerDescr = New System.Windows.Forms.SplitContainer()
        Me.txtdescrizionestrategia = New ctlTextBoxSuggerimento()
        Me.txtDescrizione = New System.Windows.Forms.RichTextBox()
        Me.SplitContainerTot = New System.Windows.Forms.SplitContainer()
        Me.chkNomiFiles = New System.Windows.Forms.CheckBox()
        Me.lvfile = New System.Windows.Forms.ListView()
        Me.CHNomeStrat = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNomeFile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MenuStripStrategie = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RinominaStrategiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuovaStrategiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaStrategiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClonaStrategiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalvaTutteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaConNomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreaNuovaCartellaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RinominaCartellaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaCartellaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.StratPredef1_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.StratPredef2_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.StratPredef3_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.StratPredef4_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.StratPredef5_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.RimuoviTutteLeStrategiePredefiniteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStripNodo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NuovaRegolaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovaCondizioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovoNodoCondizioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovaAzioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovoValorePredefinitoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RinominaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollassaNodiRegoleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EspandiTuttiINodiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClonaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncollaRegolaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncollaAzioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncollaCondizioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncollaNodoCondizioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestCondizioneTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_ListaOnOff = New System.Windows.Forms.ToolStripButton()
        Me.TSB_TopMost = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_New = New System.Windows.Forms.ToolStripButton()
        Me.TSB_EliminaStrat = New System.Windows.Forms.ToolStripButton()
        Me.TSB_ClonaStrat = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SalvaTutte = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Open = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Save = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SalvaConNome = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_NuovaRegola = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Edit = New System.Windows.Forms.ToolStripButton()
        Me.TSB_NuovaCondizione = New System.Windows.Forms.ToolStripButton()
        Me.TSB_NuovaAzione = New System.Windows.Forms.ToolStripButton()
        Me.TSB_NuovoNodoCondiz = New System.Windows.Forms.ToolStripButton()
        Me.TSB_NuovoVP = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SeparatoreUpDown = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_MoveUP = New System.Windows.Forms.ToolStripButton()
        Me.TSB_MoveDown = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSS_Nomefile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainerDescr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerDescr.Panel1.SuspendLayout()
        Me.SplitContainerDescr.Panel2.SuspendLayout()
        Me.SplitContainerDescr.SuspendLayout()
        CType(Me.SplitContainerTot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerTot.Panel1.SuspendLayout()
        Me.SplitContainerTot.Panel2.SuspendLayout()
        Me.SplitContainerTot.SuspendLayout()
        Me.MenuStripStrategie.SuspendLayout()
        Me.MenuStripNodo.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.tree)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblProtected)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1Collapsed = True
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainerDescr)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        '
        'tree
        '
        Me.tree.CheckBoxes = True
        resources.ApplyResources(Me.tree, "tree")
        Me.tree.Name = "tree"
        Me.HelpProvider1.SetShowHelp(Me.tree, CType(resources.GetObject("tree.ShowHelp"), Boolean))
        '
        'lblProtected
        '
        resources.ApplyResources(Me.lblProtected, "lblProtected")
        Me.lblProtected.Name = "lblProtected"
        Me.HelpProvider1.SetShowHelp(Me.lblProtected, CType(resources.GetObject("lblProtected.ShowHelp"), Boolean))
        '
        'SplitContainerDescr
        '
        resources.ApplyResources(Me.SplitContainerDescr, "SplitContainerDescr")
        Me.SplitContainerDescr.Name = "SplitContainerDescr"
        '
        'SplitContainerDescr.Panel1
        '
        Me.SplitContainerDescr.Panel1.Controls.Add(Me.txtdescrizionestrategia)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerDescr.Panel1, CType(resources.GetObject("SplitContainerDescr.Panel1.ShowHelp"), Boolean))
        Me.SplitContainerDescr.Panel1Collapsed = True
        '
        'SplitContainerDescr.Panel2
        '
        Me.SplitContainerDescr.Panel2.Controls.Add(Me.txtDescrizione)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerDescr.Panel2, CType(resources.GetObject("SplitContainerDescr.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerDescr, CType(resources.GetObject("SplitContainerDescr.ShowHelp"), Boolean))
        '
        'txtdescrizionestrategia
        '
        Me.txtdescrizionestrategia.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtdescrizionestrategia, "txtdescrizionestrategia")
        Me.txtdescrizionestrategia.Name = "txtdescrizionestrategia"
        Me.HelpProvider1.SetShowHelp(Me.txtdescrizionestrategia, CType(resources.GetObject("txtdescrizionestrategia.ShowHelp"), Boolean))
        '
        'txtDescrizione
        '
        Me.txtDescrizione.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDescrizione.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtDescrizione, "txtDescrizione")
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.txtDescrizione.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtDescrizione, CType(resources.GetObject("txtDescrizione.ShowHelp"), Boolean))
        '
        'SplitContainerTot
        '
        resources.ApplyResources(Me.SplitContainerTot, "SplitContainerTot")
        Me.SplitContainerTot.Name = "SplitContainerTot"
        '
        'SplitContainerTot.Panel1
        '
        Me.SplitContainerTot.Panel1.Controls.Add(Me.chkNomiFiles)
        Me.SplitContainerTot.Panel1.Controls.Add(Me.lvfile)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerTot.Panel1, CType(resources.GetObject("SplitContainerTot.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainerTot.Panel2
        '
        Me.SplitContainerTot.Panel2.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerTot.Panel2, CType(resources.GetObject("SplitContainerTot.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainerTot, CType(resources.GetObject("SplitContainerTot.ShowHelp"), Boolean))
        '
        'chkNomiFiles
        '
        resources.ApplyResources(Me.chkNomiFiles, "chkNomiFiles")
        Me.chkNomiFiles.Name = "chkNomiFiles"
        Me.HelpProvider1.SetShowHelp(Me.chkNomiFiles, CType(resources.GetObject("chkNomiFiles.ShowHelp"), Boolean))
        Me.chkNomiFiles.UseVisualStyleBackColor = True
        '
        'lvfile
        '
        Me.lvfile.AllowDrop = True
        resources.ApplyResources(Me.lvfile, "lvfile")
        Me.lvfile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHNomeStrat, Me.CHNomeFile})
        Me.lvfile.ContextMenuStrip = Me.MenuStripStrategie
        Me.lvfile.FullRowSelect = True
        Me.lvfile.GridLines = True
        Me.lvfile.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvfile.MultiSelect = False
        Me.lvfile.Name = "lvfile"
        Me.lvfile.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvfile, CType(resources.GetObject("lvfile.ShowHelp"), Boolean))
        Me.lvfile.UseCompatibleStateImageBehavior = False
        Me.lvfile.View = System.Windows.Forms.View.Details
        '
        'CHNomeStrat
        '
        resources.ApplyResources(Me.CHNomeStrat, "CHNomeStrat")
        '
        'CHNomeFile
        '
        resources.ApplyResources(Me.CHNomeFile, "CHNomeFile")
        '
        'MenuStripStrategie
        '
        Me.MenuStripStrategie.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RinominaStrategiaToolStripMenuItem, Me.ToolStripMenuItem2, Me.NuovaStrategiaToolStripMenuItem, Me.EliminaStrategiaToolStripMenuItem, Me.ClonaStrategiaToolStripMenuItem, Me.ToolStripMenuItem1, Me.SalvaTutteToolStripMenuItem, Me.SalvaToolStripMenuItem, Me.SalvaConNomeToolStripMenuItem, Me.CreaNuovaCartellaToolStripMenuItem, Me.RinominaCartellaToolStripMenuItem, Me.EliminaCartellaToolStripMenuItem, Me.ToolStripSeparator4, Me.StratPredef1_TSMI, Me.StratPredef2_TSMI, Me.StratPredef3_TSMI, Me.StratPredef4_TSMI, Me.StratPredef5_TSMI, Me.ToolStripMenuItem3, Me.RimuoviTutteLeStrategiePredefiniteToolStripMenuItem})
        Me.MenuStripStrategie.Name = "MenuStripStrategie"
        Me.HelpProvider1.SetShowHelp(Me.MenuStripStrategie, CType(resources.GetObject("MenuStripStrategie.ShowHelp"), Boolean))
        resources.ApplyResources(Me.MenuStripStrategie, "MenuStripStrategie")
        '
        'RinominaStrategiaToolStripMenuItem
        '
        resources.ApplyResources(Me.RinominaStrategiaToolStripMenuItem, "RinominaStrategiaToolStripMenuItem")
        Me.RinominaStrategiaToolStripMenuItem.Name = "RinominaStrategiaToolStripMenuItem"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'NuovaStrategiaToolStripMenuItem
        '
        resources.ApplyResources(Me.NuovaStrategiaToolStripMenuItem, "NuovaStrategiaToolStripMenuItem")
        Me.NuovaStrategiaToolStripMenuItem.Name = "NuovaStrategiaToolStripMenuItem"
        '
        'EliminaStrategiaToolStripMenuItem
        '
        resources.ApplyResources(Me.EliminaStrategiaToolStripMenuItem, "EliminaStrategiaToolStripMenuItem")
        Me.EliminaStrategiaToolStripMenuItem.Name = "EliminaStrategiaToolStripMenuItem"
        '
        'ClonaStrategiaToolStripMenuItem
        '
        resources.ApplyResources(Me.ClonaStrategiaToolStripMenuItem, "ClonaStrategiaToolStripMenuItem")
        Me.ClonaStrategiaToolStripMenuItem.Name = "ClonaStrategiaToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'SalvaTutteToolStripMenuItem
        '
        resources.ApplyResources(Me.SalvaTutteToolStripMenuItem, "SalvaTutteToolStripMenuItem")
        Me.SalvaTutteToolStripMenuItem.Name = "SalvaTutteToolStripMenuItem"
        '
        'SalvaToolStripMenuItem
        '
        resources.ApplyResources(Me.SalvaToolStripMenuItem, "SalvaToolStripMenuItem")
        Me.SalvaToolStripMenuItem.Name = "SalvaToolStripMenuItem"
        '
        'SalvaConNomeToolStripMenuItem
        '
        resources.ApplyResources(Me.SalvaConNomeToolStripMenuItem, "SalvaConNomeToolStripMenuItem")
        Me.SalvaConNomeToolStripMenuItem.Name = "SalvaConNomeToolStripMenuItem"
        '
        'CreaNuovaCartellaToolStripMenuItem
        '
        resources.ApplyResources(Me.CreaNuovaCartellaToolStripMenuItem, "CreaNuovaCartellaToolStripMenuItem")
        Me.CreaNuovaCartellaToolStripMenuItem.Name = "CreaNuovaCartellaToolStripMenuItem"
        '
        'RinominaCartellaToolStripMenuItem
        '
        resources.ApplyResources(Me.RinominaCartellaToolStripMenuItem, "RinominaCartellaToolStripMenuItem")
        Me.RinominaCartellaToolStripMenuItem.Name = "RinominaCartellaToolStripMenuItem"
        '
        'EliminaCartellaToolStripMenuItem
        '
        resources.ApplyResources(Me.EliminaCartellaToolStripMenuItem, "EliminaCartellaToolStripMenuItem")
        Me.EliminaCartellaToolStripMenuItem.Name = "EliminaCartellaToolStripMenuItem"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'StratPredef1_TSMI
        '
        Me.StratPredef1_TSMI.Name = "StratPredef1_TSMI"
        resources.ApplyResources(Me.StratPredef1_TSMI, "StratPredef1_TSMI")
        '
        'StratPredef2_TSMI
        '
        Me.StratPredef2_TSMI.Name = "StratPredef2_TSMI"
        resources.ApplyResources(Me.StratPredef2_TSMI, "StratPredef2_TSMI")
        '
        'StratPredef3_TSMI
        '
        Me.StratPredef3_TSMI.Name = "StratPredef3_TSMI"
        resources.ApplyResources(Me.StratPredef3_TSMI, "StratPredef3_TSMI")
        '
        'StratPredef4_TSMI
        '
        Me.StratPredef4_TSMI.Name = "StratPredef4_TSMI"
        resources.ApplyResources(Me.StratPredef4_TSMI, "StratPredef4_TSMI")
        '
        'StratPredef5_TSMI
        '
        Me.StratPredef5_TSMI.Name = "StratPredef5_TSMI"
        resources.ApplyResources(Me.StratPredef5_TSMI, "StratPredef5_TSMI")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'RimuoviTutteLeStrategiePredefiniteToolStripMenuItem
        '
        Me.RimuoviTutteLeStrategiePredefiniteToolStripMenuItem.Name = "RimuoviTutteLeStrategiePredefiniteToolStripMenuItem"
        resources.ApplyResources(Me.RimuoviTutteLeStrategiePredefiniteToolStripMenuItem, "RimuoviTutteLeStrategiePredefiniteToolStripMenuItem")
        '
        'MenuStripNodo
        '
        Me.MenuStripNodo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuovaRegolaToolStripMenuItem, Me.NuovaCondizioneToolStripMenuItem, Me.NuovoNodoCondizioniToolStripMenuItem, Me.NuovaAzioneToolStripMenuItem, Me.NuovoValorePredefinitoToolStripMenuItem, Me.ToolStripMenuItemSep1, Me.RinominaToolStripMenuItem, Me.CollassaNodiRegoleToolStripMenuItem, Me.EspandiTuttiINodiToolStripMenuItem, Me.ModificaToolStripMenuItem, Me.EliminaToolStripMenuItem, Me.ClonaToolStripMenuItem, Me.CopiaToolStripMenuItem, Me.IncollaRegolaToolStripMenuItem, Me.IncollaAzioneToolStripMenuItem, Me.IncollaCondizioneToolStripMenuItem, Me.IncollaNodoCondizioniToolStripMenuItem, Me.TestCondizioneTSMI})
        Me.MenuStripNodo.Name = "MenuStripNodo"
        Me.HelpProvider1.SetShowHelp(Me.MenuStripNodo, CType(resources.GetObject("MenuStripNodo.ShowHelp"), Boolean))
        resources.ApplyResources(Me.MenuStripNodo, "MenuStripNodo")
        '
        'NuovaRegolaToolStripMenuItem
        '
        Me.NuovaRegolaToolStripMenuItem.Name = "NuovaRegolaToolStripMenuItem"
        resources.ApplyResources(Me.NuovaRegolaToolStripMenuItem, "NuovaRegolaToolStripMenuItem")
        '
        'NuovaCondizioneToolStripMenuItem
        '
        resources.ApplyResources(Me.NuovaCondizioneToolStripMenuItem, "NuovaCondizioneToolStripMenuItem")
        Me.NuovaCondizioneToolStripMenuItem.Name = "NuovaCondizioneToolStripMenuItem"
        '
        'NuovoNodoCondizioniToolStripMenuItem
        '
        resources.ApplyResources(Me.NuovoNodoCondizioniToolStripMenuItem, "NuovoNodoCondizioniToolStripMenuItem")
        Me.NuovoNodoCondizioniToolStripMenuItem.Name = "NuovoNodoCondizioniToolStripMenuItem"
        '
        'NuovaAzioneToolStripMenuItem
        '
        resources.ApplyResources(Me.NuovaAzioneToolStripMenuItem, "NuovaAzioneToolStripMenuItem")
        Me.NuovaAzioneToolStripMenuItem.Name = "NuovaAzioneToolStripMenuItem"
        '
        'NuovoValorePredefinitoToolStripMenuItem
        '
        resources.ApplyResources(Me.NuovoValorePredefinitoToolStripMenuItem, "NuovoValorePredefinitoToolStripMenuItem")
        Me.NuovoValorePredefinitoToolStripMenuItem.Name = "NuovoValorePredefinitoToolStripMenuItem"
        '
        'ToolStripMenuItemSep1
        '
        Me.ToolStripMenuItemSep1.Name = "ToolStripMenuItemSep1"
        resources.ApplyResources(Me.ToolStripMenuItemSep1, "ToolStripMenuItemSep1")
        '
        'RinominaToolStripMenuItem
        '
        resources.ApplyResources(Me.RinominaToolStripMenuItem, "RinominaToolStripMenuItem")
        Me.RinominaToolStripMenuItem.Name = "RinominaToolStripMenuItem"
        '
        'CollassaNodiRegoleToolStripMenuItem
        '
        resources.ApplyResources(Me.CollassaNodiRegoleToolStripMenuItem, "CollassaNodiRegoleToolStripMenuItem")
        Me.CollassaNodiRegoleToolStripMenuItem.Name = "CollassaNodiRegoleToolStripMenuItem"
        '
        'EspandiTuttiINodiToolStripMenuItem
        '
        resources.ApplyResources(Me.EspandiTuttiINodiToolStripMenuItem, "EspandiTuttiINodiToolStripMenuItem")
        Me.EspandiTuttiINodiToolStripMenuItem.Name = "EspandiTuttiINodiToolStripMenuItem"
        '
        'ModificaToolStripMenuItem
        '
        resources.ApplyResources(Me.ModificaToolStripMenuItem, "ModificaToolStripMenuItem")
        Me.ModificaToolStripMenuItem.Name = "ModificaToolStripMenuItem"
        '
        'EliminaToolStripMenuItem
        '
        resources.ApplyResources(Me.EliminaToolStripMenuItem, "EliminaToolStripMenuItem")
        Me.EliminaToolStripMenuItem.Name = "EliminaToolStripMenuItem"
        '
        'ClonaToolStripMenuItem
        '
        resources.ApplyResources(Me.ClonaToolStripMenuItem, "ClonaToolStripMenuItem")
        Me.ClonaToolStripMenuItem.Name = "ClonaToolStripMenuItem"
        '
        'CopiaToolStripMenuItem
        '
        resources.ApplyResources(Me.CopiaToolStripMenuItem, "CopiaToolStripMenuItem")
        Me.CopiaToolStripMenuItem.Name = "CopiaToolStripMenuItem"
        '
        'IncollaRegolaToolStripMenuItem
        '
        resources.ApplyResources(Me.IncollaRegolaToolStripMenuItem, "IncollaRegolaToolStripMenuItem")
        Me.IncollaRegolaToolStripMenuItem.Name = "IncollaRegolaToolStripMenuItem"
        '
        'IncollaAzioneToolStripMenuItem
        '
        resources.ApplyResources(Me.IncollaAzioneToolStripMenuItem, "IncollaAzioneToolStripMenuItem")
        Me.IncollaAzioneToolStripMenuItem.Name = "IncollaAzioneToolStripMenuItem"
        '
        'IncollaCondizioneToolStripMenuItem
        '
        resources.ApplyResources(Me.IncollaCondizioneToolStripMenuItem, "IncollaCondizioneToolStripMenuItem")
        Me.IncollaCondizioneToolStripMenuItem.Name = "IncollaCondizioneToolStripMenuItem"
        '
        'IncollaNodoCondizioniToolStripMenuItem
        '
        resources.ApplyResources(Me.IncollaNodoCondizioniToolStripMenuItem, "IncollaNodoCondizioniToolStripMenuItem")
        Me.IncollaNodoCondizioniToolStripMenuItem.Name = "IncollaNodoCondizioniToolStripMenuItem"
        '
        'TestCondizioneTSMI
        '
        resources.ApplyResources(Me.TestCondizioneTSMI, "TestCondizioneTSMI")
        Me.TestCondizioneTSMI.Name = "TestCondizioneTSMI"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_ListaOnOff, Me.TSB_TopMost, Me.ToolStripSeparator3, Me.TSB_New, Me.TSB_EliminaStrat, Me.TSB_ClonaStrat, Me.TSB_SalvaTutte, Me.TSB_Open, Me.ToolStripSeparator2, Me.TSB_Save, Me.TSB_SalvaConNome, Me.ToolStripSeparator1, Me.TSB_NuovaRegola, Me.TSB_Edit, Me.TSB_NuovaCondizione, Me.TSB_NuovaAzione, Me.TSB_NuovoNodoCondiz, Me.TSB_NuovoVP, Me.TSB_SeparatoreUpDown, Me.TSB_MoveUP, Me.TSB_MoveDown})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'TSB_ListaOnOff
        '
        Me.TSB_ListaOnOff.Checked = True
        Me.TSB_ListaOnOff.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSB_ListaOnOff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_ListaOnOff, "TSB_ListaOnOff")
        Me.TSB_ListaOnOff.Name = "TSB_ListaOnOff"
        '
        'TSB_TopMost
        '
        Me.TSB_TopMost.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_TopMost.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_TopMost, "TSB_TopMost")
        Me.TSB_TopMost.Name = "TSB_TopMost"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'TSB_New
        '
        resources.ApplyResources(Me.TSB_New, "TSB_New")
        Me.TSB_New.Name = "TSB_New"
        '
        'TSB_EliminaStrat
        '
        resources.ApplyResources(Me.TSB_EliminaStrat, "TSB_EliminaStrat")
        Me.TSB_EliminaStrat.Name = "TSB_EliminaStrat"
        '
        'TSB_ClonaStrat
        '
        resources.ApplyResources(Me.TSB_ClonaStrat, "TSB_ClonaStrat")
        Me.TSB_ClonaStrat.Name = "TSB_ClonaStrat"
        '
        'TSB_SalvaTutte
        '
        resources.ApplyResources(Me.TSB_SalvaTutte, "TSB_SalvaTutte")
        Me.TSB_SalvaTutte.Name = "TSB_SalvaTutte"
        '
        'TSB_Open
        '
        resources.ApplyResources(Me.TSB_Open, "TSB_Open")
        Me.TSB_Open.Name = "TSB_Open"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSB_Save
        '
        resources.ApplyResources(Me.TSB_Save, "TSB_Save")
        Me.TSB_Save.Name = "TSB_Save"
        '
        'TSB_SalvaConNome
        '
        resources.ApplyResources(Me.TSB_SalvaConNome, "TSB_SalvaConNome")
        Me.TSB_SalvaConNome.Name = "TSB_SalvaConNome"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'TSB_NuovaRegola
        '
        resources.ApplyResources(Me.TSB_NuovaRegola, "TSB_NuovaRegola")
        Me.TSB_NuovaRegola.Name = "TSB_NuovaRegola"
        '
        'TSB_Edit
        '
        resources.ApplyResources(Me.TSB_Edit, "TSB_Edit")
        Me.TSB_Edit.Name = "TSB_Edit"
        '
        'TSB_NuovaCondizione
        '
        resources.ApplyResources(Me.TSB_NuovaCondizione, "TSB_NuovaCondizione")
        Me.TSB_NuovaCondizione.Name = "TSB_NuovaCondizione"
        '
        'TSB_NuovaAzione
        '
        resources.ApplyResources(Me.TSB_NuovaAzione, "TSB_NuovaAzione")
        Me.TSB_NuovaAzione.Name = "TSB_NuovaAzione"
        '
        'TSB_NuovoNodoCondiz
        '
        resources.ApplyResources(Me.TSB_NuovoNodoCondiz, "TSB_NuovoNodoCondiz")
        Me.TSB_NuovoNodoCondiz.Name = "TSB_NuovoNodoCondiz"
        '
        'TSB_NuovoVP
        '
        resources.ApplyResources(Me.TSB_NuovoVP, "TSB_NuovoVP")
        Me.TSB_NuovoVP.Name = "TSB_NuovoVP"
        '
        'TSB_SeparatoreUpDown
        '
        Me.TSB_SeparatoreUpDown.Name = "TSB_SeparatoreUpDown"
        resources.ApplyResources(Me.TSB_SeparatoreUpDown, "TSB_SeparatoreUpDown")
        '
        'TSB_MoveUP
        '
        Me.TSB_MoveUP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_MoveUP, "TSB_MoveUP")
        Me.TSB_MoveUP.Name = "TSB_MoveUP"
        '
        'TSB_MoveDown
        '
        Me.TSB_MoveDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_MoveDown, "TSB_MoveDown")
        Me.TSB_MoveDown.Name = "TSB_MoveDown"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSS_Nomefile})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.HelpProvider1.SetShowHelp(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.ShowHelp"), Boolean))
        '
        'TSS_Nomefile
        '
        Me.TSS_Nomefile.Name = "TSS_Nomefile"
        resources.ApplyResources(Me.TSS_Nomefile, "TSS_Nomefile")
        Me.TSS_Nomefile.Spring = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "strat")
        Me.ImageList1.Images.SetKeyName(1, "edit")
        Me.ImageList1.Images.SetKeyName(2, "folder")
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmGestStrategie
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerTot)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmGestStrategie"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainerDescr.Panel1.ResumeLayout(False)
        Me.SplitContainerDescr.Panel1.PerformLayout()
        Me.SplitContainerDescr.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerDescr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerDescr.ResumeLayout(False)
        Me.SplitContainerTot.Panel1.ResumeLayout(False)
        Me.SplitContainerTot.Panel1.PerformLayout()
        Me.SplitContainerTot.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerTot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerTot.ResumeLayout(False)
        Me.MenuStripStrategie.ResumeLayout(False)
        Me.MenuStripNodo.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
