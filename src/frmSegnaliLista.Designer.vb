Partial Class frmSegnaliLista
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSegnaliLista))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvFonti = New System.Windows.Forms.ListView()
        Me.CHNome = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHFile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHRicaricaAuto = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHIntervallo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHEscludiNV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHRiconosc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLastAgg = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.TSBNuova = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Edit = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Delete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Update = New System.Windows.Forms.ToolStripButton()
        Me.lvSegnali = New System.Windows.Forms.ListView()
        Me.CHFonte = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHProvider = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDataRic = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSport = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHHandicap = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHEventid = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMarketId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSelectionId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHEvent = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMarket = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSelection = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMarketType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHOrario = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHBetType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMinPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMaxPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPoints = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHBetID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPlaceDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStrategia = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Apri = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Salva_CSV = New System.Windows.Forms.ToolStripButton()
        Me.TSB_DeleteAll = New System.Windows.Forms.ToolStripButton()
        Me.TSB_DeleteNonV = New System.Windows.Forms.ToolStripButton()
        Me.TSB_AggiungiAMonitor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_DelSig = New System.Windows.Forms.ToolStripButton()
        Me.TSB_SigEdit = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Duplica = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_SoloValidi = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSDD_Sport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TuttiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_FiltroProvider = New System.Windows.Forms.ToolStripLabel()
        Me.TSTB_FiltroProvider = New System.Windows.Forms.ToolStripTextBox()
        Me.TSB_ResetFiltroProvider = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_FiltroNomeMercato = New System.Windows.Forms.ToolStripLabel()
        Me.TSTB_FitroNomeMercato = New System.Windows.Forms.ToolStripTextBox()
        Me.TSB_ResetFiltroMarketName = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.TSTB_FitroMarketId = New System.Windows.Forms.ToolStripTextBox()
        Me.TSB_ResetFiltroMarketId = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_Contatore = New System.Windows.Forms.ToolStripLabel()
        Me.Toolstrip0 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Fonti = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Topmost = New System.Windows.Forms.ToolStripButton()
        Me.tmr_Valida = New System.Windows.Forms.Timer(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Toolstrip0.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvFonti)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip2)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvSegnali)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip1)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        '
        'lvFonti
        '
        Me.lvFonti.CheckBoxes = True
        Me.lvFonti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHNome, Me.CHFile, Me.CHRicaricaAuto, Me.CHIntervallo, Me.CHEscludiNV, Me.CHRiconosc, Me.CHLastAgg})
        resources.ApplyResources(Me.lvFonti, "lvFonti")
        Me.lvFonti.FullRowSelect = True
        Me.lvFonti.GridLines = True
        Me.lvFonti.Name = "lvFonti"
        Me.lvFonti.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvFonti, CType(resources.GetObject("lvFonti.ShowHelp"), Boolean))
        Me.lvFonti.UseCompatibleStateImageBehavior = False
        Me.lvFonti.View = System.Windows.Forms.View.Details
        '
        'CHNome
        '
        resources.ApplyResources(Me.CHNome, "CHNome")
        '
        'CHFile
        '
        resources.ApplyResources(Me.CHFile, "CHFile")
        '
        'CHRicaricaAuto
        '
        resources.ApplyResources(Me.CHRicaricaAuto, "CHRicaricaAuto")
        '
        'CHIntervallo
        '
        resources.ApplyResources(Me.CHIntervallo, "CHIntervallo")
        '
        'CHEscludiNV
        '
        resources.ApplyResources(Me.CHEscludiNV, "CHEscludiNV")
        '
        'CHRiconosc
        '
        resources.ApplyResources(Me.CHRiconosc, "CHRiconosc")
        '
        'CHLastAgg
        '
        resources.ApplyResources(Me.CHLastAgg, "CHLastAgg")
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBNuova, Me.TSB_Edit, Me.TSB_Delete, Me.ToolStripSeparator2, Me.TSB_Update})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip2, CType(resources.GetObject("ToolStrip2.ShowHelp"), Boolean))
        '
        'TSBNuova
        '
        Me.TSBNuova.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBNuova, "TSBNuova")
        Me.TSBNuova.Name = "TSBNuova"
        '
        'TSB_Edit
        '
        Me.TSB_Edit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Edit, "TSB_Edit")
        Me.TSB_Edit.Name = "TSB_Edit"
        '
        'TSB_Delete
        '
        Me.TSB_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Delete, "TSB_Delete")
        Me.TSB_Delete.Name = "TSB_Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSB_Update
        '
        Me.TSB_Update.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Update, "TSB_Update")
        Me.TSB_Update.Name = "TSB_Update"
        '
        'lvSegnali
        '
        Me.lvSegnali.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHFonte, Me.CHProvider, Me.CHDataRic, Me.CHSport, Me.CHHandicap, Me.CHEventid, Me.CHMarketId, Me.CHSelectionId, Me.CHEvent, Me.CHMarket, Me.CHSelection, Me.CHMarketType, Me.CHOrario, Me.CHBetType, Me.CHPrice, Me.CHMinPrice, Me.CHMaxPrice, Me.CHPoints, Me.CHBetID, Me.CHPlaceDate, Me.CHStrategia})
        resources.ApplyResources(Me.lvSegnali, "lvSegnali")
        Me.lvSegnali.FullRowSelect = True
        Me.lvSegnali.GridLines = True
        Me.lvSegnali.Name = "lvSegnali"
        Me.lvSegnali.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvSegnali, CType(resources.GetObject("lvSegnali.ShowHelp"), Boolean))
        Me.lvSegnali.SmallImageList = Me.ImageList1
        Me.lvSegnali.UseCompatibleStateImageBehavior = False
        Me.lvSegnali.View = System.Windows.Forms.View.Details
        '
        'CHFonte
        '
        resources.ApplyResources(Me.CHFonte, "CHFonte")
        '
        'CHProvider
        '
        resources.ApplyResources(Me.CHProvider, "CHProvider")
        '
        'CHDataRic
        '
        resources.ApplyResources(Me.CHDataRic, "CHDataRic")
        '
        'CHSport
        '
        resources.ApplyResources(Me.CHSport, "CHSport")
        '
        'CHHandicap
        '
        resources.ApplyResources(Me.CHHandicap, "CHHandicap")
        '
        'CHEventid
        '
        resources.ApplyResources(Me.CHEventid, "CHEventid")
        '
        'CHMarketId
        '
        resources.ApplyResources(Me.CHMarketId, "CHMarketId")
        '
        'CHSelectionId
        '
        resources.ApplyResources(Me.CHSelectionId, "CHSelectionId")
        '
        'CHEvent
        '
        resources.ApplyResources(Me.CHEvent, "CHEvent")
        '
        'CHMarket
        '
        resources.ApplyResources(Me.CHMarket, "CHMarket")
        '
        'CHSelection
        '
        resources.ApplyResources(Me.CHSelection, "CHSelection")
        '
        'CHMarketType
        '
        resources.ApplyResources(Me.CHMarketType, "CHMarketType")
        '
        'CHOrario
        '
        resources.ApplyResources(Me.CHOrario, "CHOrario")
        '
        'CHBetType
        '
        resources.ApplyResources(Me.CHBetType, "CHBetType")
        '
        'CHPrice
        '
        resources.ApplyResources(Me.CHPrice, "CHPrice")
        '
        'CHMinPrice
        '
        resources.ApplyResources(Me.CHMinPrice, "CHMinPrice")
        '
        'CHMaxPrice
        '
        resources.ApplyResources(Me.CHMaxPrice, "CHMaxPrice")
        '
        'CHPoints
        '
        resources.ApplyResources(Me.CHPoints, "CHPoints")
        '
        'CHBetID
        '
        resources.ApplyResources(Me.CHBetID, "CHBetID")
        '
        'CHPlaceDate
        '
        resources.ApplyResources(Me.CHPlaceDate, "CHPlaceDate")
        '
        'CHStrategia
        '
        resources.ApplyResources(Me.CHStrategia, "CHStrategia")
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "G")
        Me.ImageList1.Images.SetKeyName(1, "R")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Apri, Me.TSB_Salva_CSV, Me.TSB_DeleteAll, Me.TSB_DeleteNonV, Me.TSB_AggiungiAMonitor, Me.ToolStripSeparator7, Me.TSB_DelSig, Me.TSB_SigEdit, Me.TSB_Duplica, Me.ToolStripSeparator3, Me.TSB_SoloValidi, Me.ToolStripSeparator6, Me.TSDD_Sport, Me.ToolStripSeparator8, Me.TSL_FiltroProvider, Me.TSTB_FiltroProvider, Me.TSB_ResetFiltroProvider, Me.ToolStripSeparator4, Me.TSL_FiltroNomeMercato, Me.TSTB_FitroNomeMercato, Me.TSB_ResetFiltroMarketName, Me.ToolStripSeparator5, Me.ToolStripLabel2, Me.TSTB_FitroMarketId, Me.TSB_ResetFiltroMarketId, Me.ToolStripSeparator1, Me.TSL_Contatore})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'TSB_Apri
        '
        Me.TSB_Apri.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Apri, "TSB_Apri")
        Me.TSB_Apri.Name = "TSB_Apri"
        '
        'TSB_Salva_CSV
        '
        Me.TSB_Salva_CSV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Salva_CSV, "TSB_Salva_CSV")
        Me.TSB_Salva_CSV.Name = "TSB_Salva_CSV"
        '
        'TSB_DeleteAll
        '
        Me.TSB_DeleteAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_DeleteAll, "TSB_DeleteAll")
        Me.TSB_DeleteAll.Name = "TSB_DeleteAll"
        '
        'TSB_DeleteNonV
        '
        Me.TSB_DeleteNonV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_DeleteNonV, "TSB_DeleteNonV")
        Me.TSB_DeleteNonV.Name = "TSB_DeleteNonV"
        '
        'TSB_AggiungiAMonitor
        '
        Me.TSB_AggiungiAMonitor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_AggiungiAMonitor, "TSB_AggiungiAMonitor")
        Me.TSB_AggiungiAMonitor.Name = "TSB_AggiungiAMonitor"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'TSB_DelSig
        '
        Me.TSB_DelSig.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_DelSig, "TSB_DelSig")
        Me.TSB_DelSig.Name = "TSB_DelSig"
        '
        'TSB_SigEdit
        '
        Me.TSB_SigEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_SigEdit, "TSB_SigEdit")
        Me.TSB_SigEdit.Name = "TSB_SigEdit"
        '
        'TSB_Duplica
        '
        Me.TSB_Duplica.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Duplica, "TSB_Duplica")
        Me.TSB_Duplica.Name = "TSB_Duplica"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'TSB_SoloValidi
        '
        Me.TSB_SoloValidi.CheckOnClick = True
        resources.ApplyResources(Me.TSB_SoloValidi, "TSB_SoloValidi")
        Me.TSB_SoloValidi.Name = "TSB_SoloValidi"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'TSDD_Sport
        '
        Me.TSDD_Sport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TuttiToolStripMenuItem})
        resources.ApplyResources(Me.TSDD_Sport, "TSDD_Sport")
        Me.TSDD_Sport.Name = "TSDD_Sport"
        '
        'TuttiToolStripMenuItem
        '
        Me.TuttiToolStripMenuItem.Name = "TuttiToolStripMenuItem"
        resources.ApplyResources(Me.TuttiToolStripMenuItem, "TuttiToolStripMenuItem")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'TSL_FiltroProvider
        '
        Me.TSL_FiltroProvider.Name = "TSL_FiltroProvider"
        resources.ApplyResources(Me.TSL_FiltroProvider, "TSL_FiltroProvider")
        '
        'TSTB_FiltroProvider
        '
        Me.TSTB_FiltroProvider.Name = "TSTB_FiltroProvider"
        resources.ApplyResources(Me.TSTB_FiltroProvider, "TSTB_FiltroProvider")
        '
        'TSB_ResetFiltroProvider
        '
        Me.TSB_ResetFiltroProvider.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_ResetFiltroProvider, "TSB_ResetFiltroProvider")
        Me.TSB_ResetFiltroProvider.Name = "TSB_ResetFiltroProvider"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'TSL_FiltroNomeMercato
        '
        Me.TSL_FiltroNomeMercato.Name = "TSL_FiltroNomeMercato"
        resources.ApplyResources(Me.TSL_FiltroNomeMercato, "TSL_FiltroNomeMercato")
        '
        'TSTB_FitroNomeMercato
        '
        Me.TSTB_FitroNomeMercato.Name = "TSTB_FitroNomeMercato"
        resources.ApplyResources(Me.TSTB_FitroNomeMercato, "TSTB_FitroNomeMercato")
        '
        'TSB_ResetFiltroMarketName
        '
        Me.TSB_ResetFiltroMarketName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_ResetFiltroMarketName, "TSB_ResetFiltroMarketName")
        Me.TSB_ResetFiltroMarketName.Name = "TSB_ResetFiltroMarketName"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        '
        'TSTB_FitroMarketId
        '
        Me.TSTB_FitroMarketId.Name = "TSTB_FitroMarketId"
        resources.ApplyResources(Me.TSTB_FitroMarketId, "TSTB_FitroMarketId")
        '
        'TSB_ResetFiltroMarketId
        '
        Me.TSB_ResetFiltroMarketId.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_ResetFiltroMarketId, "TSB_ResetFiltroMarketId")
        Me.TSB_ResetFiltroMarketId.Name = "TSB_ResetFiltroMarketId"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'TSL_Contatore
        '
        resources.ApplyResources(Me.TSL_Contatore, "TSL_Contatore")
        Me.TSL_Contatore.Name = "TSL_Contatore"
        '
        'Toolstrip0
        '
        Me.Toolstrip0.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolstrip0.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Fonti, Me.TSB_Topmost})
        resources.ApplyResources(Me.Toolstrip0, "Toolstrip0")
        Me.Toolstrip0.Name = "Toolstrip0"
        Me.HelpProvider1.SetShowHelp(Me.Toolstrip0, CType(resources.GetObject("Toolstrip0.ShowHelp"), Boolean))
        '
        'TSB_Fonti
        '
        Me.TSB_Fonti.Checked = True
        Me.TSB_Fonti.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.TSB_Fonti, "TSB_Fonti")
        Me.TSB_Fonti.Name = "TSB_Fonti"
        '
        'TSB_Topmost
        '
        Me.TSB_Topmost.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Topmost.CheckOnClick = True
        Me.TSB_Topmost.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Topmost, "TSB_Topmost")
        Me.TSB_Topmost.Name = "TSB_Topmost"
        '
        'tmr_Valida
        '
        Me.tmr_Valida.Enabled = True
        Me.tmr_Valida.Interval = 600000
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmSegnaliLista
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Toolstrip0)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmSegnaliLista"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Toolstrip0.ResumeLayout(False)
        Me.Toolstrip0.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvSegnali As ListView
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents CHProvider As ColumnHeader
    Friend WithEvents CHHandicap As ColumnHeader
    Friend WithEvents CHEventid As ColumnHeader
    Friend WithEvents CHMarketId As ColumnHeader
    Friend WithEvents CHSelectionId As ColumnHeader
End Class
