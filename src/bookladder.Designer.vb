Partial Class bookladder
    Inherits System.Windows.Forms.UserControl

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bookladder))
        Me.SplitContainerRTChart = New System.Windows.Forms.SplitContainer()
        Me.FormsPlot1 = New ScottPlot.FormsPlot()
        Me.FormsPlot2 = New ScottPlot.FormsPlot()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PicGrid = New System.Windows.Forms.PictureBox()
        Me.Panel1R = New System.Windows.Forms.Panel()
        Me.lblWOM = New System.Windows.Forms.Label()
        Me.BtnMenu = New System.Windows.Forms.Button()
        Me.lblMatched = New System.Windows.Forms.Label()
        Me.BtnCentraLadder = New System.Windows.Forms.Button()
        Me.BtnDelScomm = New System.Windows.Forms.Button()
        Me.lbllast = New System.Windows.Forms.Label()
        Me.lblpostrading = New System.Windows.Forms.Label()
        Me.lblStrategia = New System.Windows.Forms.Label()
        Me.BtnUPTo1000 = New System.Windows.Forms.Button()
        Me.BtnDOWN_To1 = New System.Windows.Forms.Button()
        Me.BtnDOWN = New System.Windows.Forms.Button()
        Me.BtnUP = New System.Windows.Forms.Button()
        Me.BtnSeVince = New SyriRen.ctlBTMultiColourButton()
        Me.BtnCashoutAv = New System.Windows.Forms.Button()
        Me.rtfScommessa = New System.Windows.Forms.RichTextBox()
        Me.BtnPuntaATLm1 = New System.Windows.Forms.Button()
        Me.PanelStake = New System.Windows.Forms.Panel()
        Me.BtnStakeClose = New System.Windows.Forms.Button()
        Me.rbNET = New System.Windows.Forms.RadioButton()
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
        Me.BtnBancaATBp1 = New System.Windows.Forms.Button()
        Me.picBook = New System.Windows.Forms.PictureBox()
        Me.picIntestazione = New System.Windows.Forms.PictureBox()
        Me.BtnAvToBack = New System.Windows.Forms.Button()
        Me.BtnAvToLay = New System.Windows.Forms.Button()
        Me.BtnCashOut = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSL_Sport = New System.Windows.Forms.ToolStripLabel()
        Me.TSB_ApriFrmMkt = New System.Windows.Forms.ToolStripButton()
        Me.TSL_InPlay = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_Titolo = New System.Windows.Forms.ToolStripLabel()
        Me.TSB_Elimina = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Down = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Up = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Dutching = New System.Windows.Forms.ToolStripButton()
        Me.TSB_ScommMulti = New System.Windows.Forms.ToolStripButton()
        Me.lbltimer = New System.Windows.Forms.Label()
        Me.lblRisultato = New System.Windows.Forms.Label()
        Me.cmbTitolo = New System.Windows.Forms.ComboBox()
        Me.ContextMenuRicercaSel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RicercaSelezioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabGrafico = New System.Windows.Forms.TabControl()
        Me.TP_RTChart = New System.Windows.Forms.TabPage()
        Me.TP_Grafico = New System.Windows.Forms.TabPage()
        Me.btnChartOpen = New System.Windows.Forms.Button()
        Me.BtnChartMaxMin = New System.Windows.Forms.Button()
        Me.btnChartClose = New System.Windows.Forms.Button()
        Me.PBoxGrafico = New System.Windows.Forms.PictureBox()
        Me.TP_Trades = New System.Windows.Forms.TabPage()
        Me.lvMatched = New System.Windows.Forms.ListView()
        Me.CHDATA = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLATO = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQUOTA = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSTAKE = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TP_Ordini = New System.Windows.Forms.TabPage()
        Me.lvMyBets = New System.Windows.Forms.ListView()
        Me.CHMYORA = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMYSIDE = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMYODD = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMYSTAKE = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMYSTAKEABB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMYSTATUS = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMYCANCELLA = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TP_Automazione = New System.Windows.Forms.TabPage()
        Me.Pic_Automazione = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UltimaQuotaScambiataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiglioreQuotaPuntaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiglioreQuotaBancaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SecondiDaRappresentareTSNI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_60 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_120 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_300 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_600 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuPulsante = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PannelloInferioreTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.PulsantiStakeTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.EvidenziaQuotePredictorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GraficoACandeleSelTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.DettagliCavalloTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ColoreEvidenziatoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaTuttiISegnapostoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TipoCashOutSuQuotaTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.CashOutDistribuitoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.CashOutSelezioneTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.MostraTagScommTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrategie = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.TimerGraficoBF = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAutoCentraL = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainerRTChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerRTChart.Panel1.SuspendLayout()
        Me.SplitContainerRTChart.Panel2.SuspendLayout()
        Me.SplitContainerRTChart.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PicGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1R.SuspendLayout()
        Me.PanelStake.SuspendLayout()
        CType(Me.picBook, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIntestazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuRicercaSel.SuspendLayout()
        Me.TabGrafico.SuspendLayout()
        Me.TP_RTChart.SuspendLayout()
        Me.TP_Grafico.SuspendLayout()
        CType(Me.PBoxGrafico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Trades.SuspendLayout()
        Me.TP_Ordini.SuspendLayout()
        Me.TP_Automazione.SuspendLayout()
        CType(Me.Pic_Automazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuPulsante.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerRTChart
        '
        resources.ApplyResources(Me.SplitContainerRTChart, "SplitContainerRTChart")
        Me.SplitContainerRTChart.Name = "SplitContainerRTChart"
        '
        'SplitContainerRTChart.Panel1
        '
        Me.SplitContainerRTChart.Panel1.Controls.Add(Me.FormsPlot1)
        resources.ApplyResources(Me.SplitContainerRTChart.Panel1, "SplitContainerRTChart.Panel1")
        '
        'SplitContainerRTChart.Panel2
        '
        Me.SplitContainerRTChart.Panel2.Controls.Add(Me.FormsPlot2)
        resources.ApplyResources(Me.SplitContainerRTChart.Panel2, "SplitContainerRTChart.Panel2")
        '
        'FormsPlot1
        '
        resources.ApplyResources(Me.FormsPlot1, "FormsPlot1")
        Me.FormsPlot1.Name = "FormsPlot1"
        '
        'FormsPlot2
        '
        resources.ApplyResources(Me.FormsPlot2, "FormsPlot2")
        Me.FormsPlot2.Name = "FormsPlot2"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AllowDrop = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.PicGrid)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1R)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblStrategia)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnUPTo1000)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnDOWN_To1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnDOWN)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnUP)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnSeVince)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnCashoutAv)
        Me.SplitContainer1.Panel1.Controls.Add(Me.rtfScommessa)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnPuntaATLm1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelStake)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnBancaATBp1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.picBook)
        Me.SplitContainer1.Panel1.Controls.Add(Me.picIntestazione)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnAvToBack)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnAvToLay)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnCashOut)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbltimer)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblRisultato)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbTitolo)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabGrafico)
        '
        'PicGrid
        '
        resources.ApplyResources(Me.PicGrid, "PicGrid")
        Me.PicGrid.BackColor = System.Drawing.Color.White
        Me.PicGrid.Name = "PicGrid"
        Me.PicGrid.TabStop = False
        '
        'Panel1R
        '
        resources.ApplyResources(Me.Panel1R, "Panel1R")
        Me.Panel1R.Controls.Add(Me.lblWOM)
        Me.Panel1R.Controls.Add(Me.BtnMenu)
        Me.Panel1R.Controls.Add(Me.lblMatched)
        Me.Panel1R.Controls.Add(Me.BtnCentraLadder)
        Me.Panel1R.Controls.Add(Me.BtnDelScomm)
        Me.Panel1R.Controls.Add(Me.lbllast)
        Me.Panel1R.Controls.Add(Me.lblpostrading)
        Me.Panel1R.Name = "Panel1R"
        '
        'lblWOM
        '
        resources.ApplyResources(Me.lblWOM, "lblWOM")
        Me.lblWOM.BackColor = System.Drawing.Color.White
        Me.lblWOM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWOM.Name = "lblWOM"
        Me.ToolTip1.SetToolTip(Me.lblWOM, resources.GetString("lblWOM.ToolTip"))
        '
        'BtnMenu
        '
        resources.ApplyResources(Me.BtnMenu, "BtnMenu")
        Me.BtnMenu.Name = "BtnMenu"
        Me.ToolTip1.SetToolTip(Me.BtnMenu, resources.GetString("BtnMenu.ToolTip"))
        Me.BtnMenu.UseVisualStyleBackColor = True
        '
        'lblMatched
        '
        resources.ApplyResources(Me.lblMatched, "lblMatched")
        Me.lblMatched.BackColor = System.Drawing.Color.White
        Me.lblMatched.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMatched.Name = "lblMatched"
        Me.ToolTip1.SetToolTip(Me.lblMatched, resources.GetString("lblMatched.ToolTip"))
        '
        'BtnCentraLadder
        '
        resources.ApplyResources(Me.BtnCentraLadder, "BtnCentraLadder")
        Me.BtnCentraLadder.Name = "BtnCentraLadder"
        Me.ToolTip1.SetToolTip(Me.BtnCentraLadder, resources.GetString("BtnCentraLadder.ToolTip"))
        Me.BtnCentraLadder.UseVisualStyleBackColor = True
        '
        'BtnDelScomm
        '
        resources.ApplyResources(Me.BtnDelScomm, "BtnDelScomm")
        Me.BtnDelScomm.Name = "BtnDelScomm"
        Me.ToolTip1.SetToolTip(Me.BtnDelScomm, resources.GetString("BtnDelScomm.ToolTip"))
        Me.BtnDelScomm.UseVisualStyleBackColor = True
        '
        'lbllast
        '
        resources.ApplyResources(Me.lbllast, "lbllast")
        Me.lbllast.AutoEllipsis = True
        Me.lbllast.BackColor = System.Drawing.Color.White
        Me.lbllast.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbllast.Name = "lbllast"
        Me.ToolTip1.SetToolTip(Me.lbllast, resources.GetString("lbllast.ToolTip"))
        '
        'lblpostrading
        '
        resources.ApplyResources(Me.lblpostrading, "lblpostrading")
        Me.lblpostrading.BackColor = System.Drawing.Color.White
        Me.lblpostrading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblpostrading.Name = "lblpostrading"
        Me.ToolTip1.SetToolTip(Me.lblpostrading, resources.GetString("lblpostrading.ToolTip"))
        '
        'lblStrategia
        '
        resources.ApplyResources(Me.lblStrategia, "lblStrategia")
        Me.lblStrategia.Name = "lblStrategia"
        '
        'BtnUPTo1000
        '
        resources.ApplyResources(Me.BtnUPTo1000, "BtnUPTo1000")
        Me.BtnUPTo1000.Name = "BtnUPTo1000"
        Me.BtnUPTo1000.UseVisualStyleBackColor = True
        '
        'BtnDOWN_To1
        '
        resources.ApplyResources(Me.BtnDOWN_To1, "BtnDOWN_To1")
        Me.BtnDOWN_To1.Name = "BtnDOWN_To1"
        Me.BtnDOWN_To1.UseVisualStyleBackColor = True
        '
        'BtnDOWN
        '
        resources.ApplyResources(Me.BtnDOWN, "BtnDOWN")
        Me.BtnDOWN.Name = "BtnDOWN"
        Me.BtnDOWN.UseVisualStyleBackColor = True
        '
        'BtnUP
        '
        resources.ApplyResources(Me.BtnUP, "BtnUP")
        Me.BtnUP.Name = "BtnUP"
        Me.BtnUP.UseVisualStyleBackColor = True
        '
        'BtnSeVince
        '
        Me.BtnSeVince.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.BtnSeVince, "BtnSeVince")
        Me.BtnSeVince.Name = "BtnSeVince"
        Me.BtnSeVince.UseVisualStyleBackColor = False
        Me.BtnSeVince.valore1 = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BtnSeVince.valore2 = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BtnSeVince.valore2attivo = False
        '
        'BtnCashoutAv
        '
        resources.ApplyResources(Me.BtnCashoutAv, "BtnCashoutAv")
        Me.BtnCashoutAv.Name = "BtnCashoutAv"
        Me.BtnCashoutAv.UseVisualStyleBackColor = True
        '
        'rtfScommessa
        '
        Me.rtfScommessa.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.rtfScommessa, "rtfScommessa")
        Me.rtfScommessa.Name = "rtfScommessa"
        Me.rtfScommessa.ReadOnly = True
        '
        'BtnPuntaATLm1
        '
        resources.ApplyResources(Me.BtnPuntaATLm1, "BtnPuntaATLm1")
        Me.BtnPuntaATLm1.Name = "BtnPuntaATLm1"
        Me.ToolTip1.SetToolTip(Me.BtnPuntaATLm1, resources.GetString("BtnPuntaATLm1.ToolTip"))
        Me.BtnPuntaATLm1.UseVisualStyleBackColor = True
        '
        'PanelStake
        '
        Me.PanelStake.Controls.Add(Me.BtnStakeClose)
        Me.PanelStake.Controls.Add(Me.rbNET)
        Me.PanelStake.Controls.Add(Me.RadioButton10)
        Me.PanelStake.Controls.Add(Me.RadioButton9)
        Me.PanelStake.Controls.Add(Me.RadioButton8)
        Me.PanelStake.Controls.Add(Me.RadioButton7)
        Me.PanelStake.Controls.Add(Me.RadioButton6)
        Me.PanelStake.Controls.Add(Me.RadioButton5)
        Me.PanelStake.Controls.Add(Me.RadioButton4)
        Me.PanelStake.Controls.Add(Me.RadioButton3)
        Me.PanelStake.Controls.Add(Me.RadioButton2)
        Me.PanelStake.Controls.Add(Me.RadioButton1)
        resources.ApplyResources(Me.PanelStake, "PanelStake")
        Me.PanelStake.Name = "PanelStake"
        '
        'BtnStakeClose
        '
        resources.ApplyResources(Me.BtnStakeClose, "BtnStakeClose")
        Me.BtnStakeClose.Name = "BtnStakeClose"
        Me.BtnStakeClose.UseVisualStyleBackColor = True
        '
        'rbNET
        '
        resources.ApplyResources(Me.rbNET, "rbNET")
        Me.rbNET.BackColor = System.Drawing.Color.White
        Me.rbNET.Name = "rbNET"
        Me.rbNET.Tag = "10"
        Me.rbNET.UseVisualStyleBackColor = False
        '
        'RadioButton10
        '
        resources.ApplyResources(Me.RadioButton10, "RadioButton10")
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Tag = "10"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        resources.ApplyResources(Me.RadioButton9, "RadioButton9")
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Tag = "9"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        resources.ApplyResources(Me.RadioButton8, "RadioButton8")
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Tag = "8"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        resources.ApplyResources(Me.RadioButton7, "RadioButton7")
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Tag = "7"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        resources.ApplyResources(Me.RadioButton6, "RadioButton6")
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Tag = "6"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        resources.ApplyResources(Me.RadioButton5, "RadioButton5")
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Tag = "5"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        resources.ApplyResources(Me.RadioButton4, "RadioButton4")
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Tag = "4"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        resources.ApplyResources(Me.RadioButton3, "RadioButton3")
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Tag = "3"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Tag = "2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Tag = "1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'BtnBancaATBp1
        '
        resources.ApplyResources(Me.BtnBancaATBp1, "BtnBancaATBp1")
        Me.BtnBancaATBp1.Name = "BtnBancaATBp1"
        Me.ToolTip1.SetToolTip(Me.BtnBancaATBp1, resources.GetString("BtnBancaATBp1.ToolTip"))
        Me.BtnBancaATBp1.UseVisualStyleBackColor = True
        '
        'picBook
        '
        resources.ApplyResources(Me.picBook, "picBook")
        Me.picBook.BackColor = System.Drawing.Color.White
        Me.picBook.Name = "picBook"
        Me.picBook.TabStop = False
        '
        'picIntestazione
        '
        Me.picIntestazione.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picIntestazione, "picIntestazione")
        Me.picIntestazione.Name = "picIntestazione"
        Me.picIntestazione.TabStop = False
        '
        'BtnAvToBack
        '
        resources.ApplyResources(Me.BtnAvToBack, "BtnAvToBack")
        Me.BtnAvToBack.Name = "BtnAvToBack"
        Me.ToolTip1.SetToolTip(Me.BtnAvToBack, resources.GetString("BtnAvToBack.ToolTip"))
        Me.BtnAvToBack.UseVisualStyleBackColor = True
        '
        'BtnAvToLay
        '
        resources.ApplyResources(Me.BtnAvToLay, "BtnAvToLay")
        Me.BtnAvToLay.Name = "BtnAvToLay"
        Me.ToolTip1.SetToolTip(Me.BtnAvToLay, resources.GetString("BtnAvToLay.ToolTip"))
        Me.BtnAvToLay.UseVisualStyleBackColor = True
        '
        'BtnCashOut
        '
        resources.ApplyResources(Me.BtnCashOut, "BtnCashOut")
        Me.BtnCashOut.Name = "BtnCashOut"
        Me.ToolTip1.SetToolTip(Me.BtnCashOut, resources.GetString("BtnCashOut.ToolTip"))
        Me.BtnCashOut.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Sport, Me.TSB_ApriFrmMkt, Me.TSL_InPlay, Me.TSL_Titolo, Me.TSB_Elimina, Me.TSB_Down, Me.TSB_Up, Me.TSB_Dutching, Me.TSB_ScommMulti})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSL_Sport
        '
        Me.TSL_Sport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSL_Sport.Name = "TSL_Sport"
        resources.ApplyResources(Me.TSL_Sport, "TSL_Sport")
        '
        'TSB_ApriFrmMkt
        '
        Me.TSB_ApriFrmMkt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_ApriFrmMkt, "TSB_ApriFrmMkt")
        Me.TSB_ApriFrmMkt.Name = "TSB_ApriFrmMkt"
        '
        'TSL_InPlay
        '
        Me.TSL_InPlay.Name = "TSL_InPlay"
        resources.ApplyResources(Me.TSL_InPlay, "TSL_InPlay")
        '
        'TSL_Titolo
        '
        Me.TSL_Titolo.Name = "TSL_Titolo"
        Me.TSL_Titolo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        resources.ApplyResources(Me.TSL_Titolo, "TSL_Titolo")
        '
        'TSB_Elimina
        '
        Me.TSB_Elimina.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Elimina.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Elimina, "TSB_Elimina")
        Me.TSB_Elimina.Name = "TSB_Elimina"
        Me.TSB_Elimina.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'TSB_Down
        '
        Me.TSB_Down.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Down.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Down, "TSB_Down")
        Me.TSB_Down.Name = "TSB_Down"
        Me.TSB_Down.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'TSB_Up
        '
        Me.TSB_Up.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Up.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Up, "TSB_Up")
        Me.TSB_Up.Name = "TSB_Up"
        Me.TSB_Up.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'TSB_Dutching
        '
        Me.TSB_Dutching.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Dutching.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Dutching, "TSB_Dutching")
        Me.TSB_Dutching.Name = "TSB_Dutching"
        Me.TSB_Dutching.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'TSB_ScommMulti
        '
        Me.TSB_ScommMulti.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_ScommMulti.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_ScommMulti, "TSB_ScommMulti")
        Me.TSB_ScommMulti.Name = "TSB_ScommMulti"
        Me.TSB_ScommMulti.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'lbltimer
        '
        resources.ApplyResources(Me.lbltimer, "lbltimer")
        Me.lbltimer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lbltimer.Name = "lbltimer"
        '
        'lblRisultato
        '
        resources.ApplyResources(Me.lblRisultato, "lblRisultato")
        Me.lblRisultato.Name = "lblRisultato"
        '
        'cmbTitolo
        '
        resources.ApplyResources(Me.cmbTitolo, "cmbTitolo")
        Me.cmbTitolo.ContextMenuStrip = Me.ContextMenuRicercaSel
        Me.cmbTitolo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTitolo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTitolo.FormattingEnabled = True
        Me.cmbTitolo.Name = "cmbTitolo"
        '
        'ContextMenuRicercaSel
        '
        Me.ContextMenuRicercaSel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RicercaSelezioneToolStripMenuItem})
        Me.ContextMenuRicercaSel.Name = "ContextMenuRicercaSel"
        resources.ApplyResources(Me.ContextMenuRicercaSel, "ContextMenuRicercaSel")
        '
        'RicercaSelezioneToolStripMenuItem
        '
        Me.RicercaSelezioneToolStripMenuItem.Name = "RicercaSelezioneToolStripMenuItem"
        resources.ApplyResources(Me.RicercaSelezioneToolStripMenuItem, "RicercaSelezioneToolStripMenuItem")
        '
        'TabGrafico
        '
        resources.ApplyResources(Me.TabGrafico, "TabGrafico")
        Me.TabGrafico.Controls.Add(Me.TP_RTChart)
        Me.TabGrafico.Controls.Add(Me.TP_Grafico)
        Me.TabGrafico.Controls.Add(Me.TP_Trades)
        Me.TabGrafico.Controls.Add(Me.TP_Ordini)
        Me.TabGrafico.Controls.Add(Me.TP_Automazione)
        Me.TabGrafico.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabGrafico.Multiline = True
        Me.TabGrafico.Name = "TabGrafico"
        Me.TabGrafico.SelectedIndex = 0
        '
        'TP_RTChart
        '
        Me.TP_RTChart.Controls.Add(Me.SplitContainerRTChart)
        resources.ApplyResources(Me.TP_RTChart, "TP_RTChart")
        Me.TP_RTChart.Name = "TP_RTChart"
        Me.TP_RTChart.UseVisualStyleBackColor = True
        '
        'TP_Grafico
        '
        Me.TP_Grafico.Controls.Add(Me.btnChartOpen)
        Me.TP_Grafico.Controls.Add(Me.BtnChartMaxMin)
        Me.TP_Grafico.Controls.Add(Me.btnChartClose)
        Me.TP_Grafico.Controls.Add(Me.PBoxGrafico)
        resources.ApplyResources(Me.TP_Grafico, "TP_Grafico")
        Me.TP_Grafico.Name = "TP_Grafico"
        Me.TP_Grafico.UseVisualStyleBackColor = True
        '
        'btnChartOpen
        '
        resources.ApplyResources(Me.btnChartOpen, "btnChartOpen")
        Me.btnChartOpen.Name = "btnChartOpen"
        Me.btnChartOpen.UseVisualStyleBackColor = True
        '
        'BtnChartMaxMin
        '
        resources.ApplyResources(Me.BtnChartMaxMin, "BtnChartMaxMin")
        Me.BtnChartMaxMin.Name = "BtnChartMaxMin"
        Me.BtnChartMaxMin.UseVisualStyleBackColor = True
        '
        'btnChartClose
        '
        resources.ApplyResources(Me.btnChartClose, "btnChartClose")
        Me.btnChartClose.Name = "btnChartClose"
        Me.btnChartClose.UseVisualStyleBackColor = True
        '
        'PBoxGrafico
        '
        resources.ApplyResources(Me.PBoxGrafico, "PBoxGrafico")
        Me.PBoxGrafico.Name = "PBoxGrafico"
        Me.PBoxGrafico.TabStop = False
        '
        'TP_Trades
        '
        Me.TP_Trades.Controls.Add(Me.lvMatched)
        resources.ApplyResources(Me.TP_Trades, "TP_Trades")
        Me.TP_Trades.Name = "TP_Trades"
        Me.TP_Trades.UseVisualStyleBackColor = True
        '
        'lvMatched
        '
        Me.lvMatched.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHDATA, Me.CHLATO, Me.CHQUOTA, Me.CHSTAKE})
        resources.ApplyResources(Me.lvMatched, "lvMatched")
        Me.lvMatched.FullRowSelect = True
        Me.lvMatched.GridLines = True
        Me.lvMatched.Name = "lvMatched"
        Me.lvMatched.OwnerDraw = True
        Me.lvMatched.UseCompatibleStateImageBehavior = False
        Me.lvMatched.View = System.Windows.Forms.View.Details
        '
        'CHDATA
        '
        resources.ApplyResources(Me.CHDATA, "CHDATA")
        '
        'CHLATO
        '
        resources.ApplyResources(Me.CHLATO, "CHLATO")
        '
        'CHQUOTA
        '
        resources.ApplyResources(Me.CHQUOTA, "CHQUOTA")
        '
        'CHSTAKE
        '
        resources.ApplyResources(Me.CHSTAKE, "CHSTAKE")
        '
        'TP_Ordini
        '
        Me.TP_Ordini.Controls.Add(Me.lvMyBets)
        resources.ApplyResources(Me.TP_Ordini, "TP_Ordini")
        Me.TP_Ordini.Name = "TP_Ordini"
        Me.TP_Ordini.UseVisualStyleBackColor = True
        '
        'lvMyBets
        '
        Me.lvMyBets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHMYORA, Me.CHMYSIDE, Me.CHMYODD, Me.CHMYSTAKE, Me.CHMYSTAKEABB, Me.CHMYSTATUS, Me.CHMYCANCELLA})
        resources.ApplyResources(Me.lvMyBets, "lvMyBets")
        Me.lvMyBets.FullRowSelect = True
        Me.lvMyBets.GridLines = True
        Me.lvMyBets.MultiSelect = False
        Me.lvMyBets.Name = "lvMyBets"
        Me.lvMyBets.OwnerDraw = True
        Me.lvMyBets.UseCompatibleStateImageBehavior = False
        Me.lvMyBets.View = System.Windows.Forms.View.Details
        '
        'CHMYORA
        '
        resources.ApplyResources(Me.CHMYORA, "CHMYORA")
        '
        'CHMYSIDE
        '
        resources.ApplyResources(Me.CHMYSIDE, "CHMYSIDE")
        '
        'CHMYODD
        '
        resources.ApplyResources(Me.CHMYODD, "CHMYODD")
        '
        'CHMYSTAKE
        '
        resources.ApplyResources(Me.CHMYSTAKE, "CHMYSTAKE")
        '
        'CHMYSTAKEABB
        '
        resources.ApplyResources(Me.CHMYSTAKEABB, "CHMYSTAKEABB")
        '
        'CHMYSTATUS
        '
        resources.ApplyResources(Me.CHMYSTATUS, "CHMYSTATUS")
        '
        'CHMYCANCELLA
        '
        resources.ApplyResources(Me.CHMYCANCELLA, "CHMYCANCELLA")
        '
        'TP_Automazione
        '
        Me.TP_Automazione.Controls.Add(Me.Pic_Automazione)
        resources.ApplyResources(Me.TP_Automazione, "TP_Automazione")
        Me.TP_Automazione.Name = "TP_Automazione"
        Me.TP_Automazione.UseVisualStyleBackColor = True
        '
        'Pic_Automazione
        '
        resources.ApplyResources(Me.Pic_Automazione, "Pic_Automazione")
        Me.Pic_Automazione.Name = "Pic_Automazione"
        Me.Pic_Automazione.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UltimaQuotaScambiataToolStripMenuItem, Me.MiglioreQuotaPuntaToolStripMenuItem, Me.MiglioreQuotaBancaToolStripMenuItem, Me.ToolStripMenuItem1, Me.SecondiDaRappresentareTSNI})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'UltimaQuotaScambiataToolStripMenuItem
        '
        Me.UltimaQuotaScambiataToolStripMenuItem.Checked = True
        Me.UltimaQuotaScambiataToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltimaQuotaScambiataToolStripMenuItem.Name = "UltimaQuotaScambiataToolStripMenuItem"
        resources.ApplyResources(Me.UltimaQuotaScambiataToolStripMenuItem, "UltimaQuotaScambiataToolStripMenuItem")
        '
        'MiglioreQuotaPuntaToolStripMenuItem
        '
        Me.MiglioreQuotaPuntaToolStripMenuItem.Name = "MiglioreQuotaPuntaToolStripMenuItem"
        resources.ApplyResources(Me.MiglioreQuotaPuntaToolStripMenuItem, "MiglioreQuotaPuntaToolStripMenuItem")
        '
        'MiglioreQuotaBancaToolStripMenuItem
        '
        Me.MiglioreQuotaBancaToolStripMenuItem.Name = "MiglioreQuotaBancaToolStripMenuItem"
        resources.ApplyResources(Me.MiglioreQuotaBancaToolStripMenuItem, "MiglioreQuotaBancaToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'SecondiDaRappresentareTSNI
        '
        Me.SecondiDaRappresentareTSNI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_30, Me.TSMI_60, Me.TSMI_120, Me.TSMI_300, Me.TSMI_600})
        Me.SecondiDaRappresentareTSNI.Name = "SecondiDaRappresentareTSNI"
        resources.ApplyResources(Me.SecondiDaRappresentareTSNI, "SecondiDaRappresentareTSNI")
        '
        'TSMI_30
        '
        Me.TSMI_30.Name = "TSMI_30"
        resources.ApplyResources(Me.TSMI_30, "TSMI_30")
        Me.TSMI_30.Tag = "30"
        '
        'TSMI_60
        '
        Me.TSMI_60.Name = "TSMI_60"
        resources.ApplyResources(Me.TSMI_60, "TSMI_60")
        Me.TSMI_60.Tag = "60"
        '
        'TSMI_120
        '
        Me.TSMI_120.Checked = True
        Me.TSMI_120.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSMI_120.Name = "TSMI_120"
        resources.ApplyResources(Me.TSMI_120, "TSMI_120")
        Me.TSMI_120.Tag = "120"
        '
        'TSMI_300
        '
        Me.TSMI_300.Name = "TSMI_300"
        resources.ApplyResources(Me.TSMI_300, "TSMI_300")
        Me.TSMI_300.Tag = "300"
        '
        'TSMI_600
        '
        Me.TSMI_600.Name = "TSMI_600"
        resources.ApplyResources(Me.TSMI_600, "TSMI_600")
        Me.TSMI_600.Tag = "600"
        '
        'ContextMenuPulsante
        '
        Me.ContextMenuPulsante.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PannelloInferioreTSMI, Me.PulsantiStakeTSMI, Me.EvidenziaQuotePredictorToolStripMenuItem, Me.ToolStripMenuItem2, Me.GraficoACandeleSelTSMI, Me.DettagliCavalloTSMI, Me.ToolStripSeparator1, Me.ColoreEvidenziatoreToolStripMenuItem, Me.CancellaTuttiISegnapostoToolStripMenuItem, Me.ToolStripMenuItem3, Me.TipoCashOutSuQuotaTSMI, Me.MostraTagScommTSMI})
        Me.ContextMenuPulsante.Name = "ContextMenuPulsante"
        resources.ApplyResources(Me.ContextMenuPulsante, "ContextMenuPulsante")
        '
        'PannelloInferioreTSMI
        '
        Me.PannelloInferioreTSMI.CheckOnClick = True
        resources.ApplyResources(Me.PannelloInferioreTSMI, "PannelloInferioreTSMI")
        Me.PannelloInferioreTSMI.Name = "PannelloInferioreTSMI"
        '
        'PulsantiStakeTSMI
        '
        Me.PulsantiStakeTSMI.CheckOnClick = True
        resources.ApplyResources(Me.PulsantiStakeTSMI, "PulsantiStakeTSMI")
        Me.PulsantiStakeTSMI.Name = "PulsantiStakeTSMI"
        '
        'EvidenziaQuotePredictorToolStripMenuItem
        '
        Me.EvidenziaQuotePredictorToolStripMenuItem.Name = "EvidenziaQuotePredictorToolStripMenuItem"
        resources.ApplyResources(Me.EvidenziaQuotePredictorToolStripMenuItem, "EvidenziaQuotePredictorToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'GraficoACandeleSelTSMI
        '
        Me.GraficoACandeleSelTSMI.Name = "GraficoACandeleSelTSMI"
        resources.ApplyResources(Me.GraficoACandeleSelTSMI, "GraficoACandeleSelTSMI")
        '
        'DettagliCavalloTSMI
        '
        Me.DettagliCavalloTSMI.Name = "DettagliCavalloTSMI"
        resources.ApplyResources(Me.DettagliCavalloTSMI, "DettagliCavalloTSMI")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ColoreEvidenziatoreToolStripMenuItem
        '
        Me.ColoreEvidenziatoreToolStripMenuItem.Name = "ColoreEvidenziatoreToolStripMenuItem"
        resources.ApplyResources(Me.ColoreEvidenziatoreToolStripMenuItem, "ColoreEvidenziatoreToolStripMenuItem")
        '
        'CancellaTuttiISegnapostoToolStripMenuItem
        '
        Me.CancellaTuttiISegnapostoToolStripMenuItem.Name = "CancellaTuttiISegnapostoToolStripMenuItem"
        resources.ApplyResources(Me.CancellaTuttiISegnapostoToolStripMenuItem, "CancellaTuttiISegnapostoToolStripMenuItem")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'TipoCashOutSuQuotaTSMI
        '
        Me.TipoCashOutSuQuotaTSMI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CashOutDistribuitoTSMI, Me.CashOutSelezioneTSMI})
        Me.TipoCashOutSuQuotaTSMI.Name = "TipoCashOutSuQuotaTSMI"
        resources.ApplyResources(Me.TipoCashOutSuQuotaTSMI, "TipoCashOutSuQuotaTSMI")
        '
        'CashOutDistribuitoTSMI
        '
        Me.CashOutDistribuitoTSMI.Checked = True
        Me.CashOutDistribuitoTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CashOutDistribuitoTSMI.Name = "CashOutDistribuitoTSMI"
        resources.ApplyResources(Me.CashOutDistribuitoTSMI, "CashOutDistribuitoTSMI")
        '
        'CashOutSelezioneTSMI
        '
        Me.CashOutSelezioneTSMI.Name = "CashOutSelezioneTSMI"
        resources.ApplyResources(Me.CashOutSelezioneTSMI, "CashOutSelezioneTSMI")
        '
        'MostraTagScommTSMI
        '
        Me.MostraTagScommTSMI.Name = "MostraTagScommTSMI"
        resources.ApplyResources(Me.MostraTagScommTSMI, "MostraTagScommTSMI")
        '
        'MenuStrategie
        '
        Me.MenuStrategie.Name = "MenuStrategie"
        resources.ApplyResources(Me.MenuStrategie, "MenuStrategie")
        '
        'ColorDialog1
        '
        Me.ColorDialog1.FullOpen = True
        '
        'TimerGraficoBF
        '
        Me.TimerGraficoBF.Interval = 10000
        '
        'tmrAutoCentraL
        '
        Me.tmrAutoCentraL.Interval = 10000
        '
        'bookladder
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "bookladder"
        Me.SplitContainerRTChart.Panel1.ResumeLayout(False)
        Me.SplitContainerRTChart.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerRTChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerRTChart.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PicGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1R.ResumeLayout(False)
        Me.PanelStake.ResumeLayout(False)
        CType(Me.picBook, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIntestazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuRicercaSel.ResumeLayout(False)
        Me.TabGrafico.ResumeLayout(False)
        Me.TP_RTChart.ResumeLayout(False)
        Me.TP_Grafico.ResumeLayout(False)
        CType(Me.PBoxGrafico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Trades.ResumeLayout(False)
        Me.TP_Ordini.ResumeLayout(False)
        Me.TP_Automazione.ResumeLayout(False)
        CType(Me.Pic_Automazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuPulsante.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
