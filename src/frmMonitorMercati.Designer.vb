Partial Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMonitorMercati))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cmbSelezioni = New System.Windows.Forms.ComboBox()
        Me.lvmonitor = New System.Windows.Forms.ListView()
        Me.CHEVENTO = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDATAINI = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSPORT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMKT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHCompetition = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHINGIOCO = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSTATO = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHBOOKP = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHBOOKB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHVOLUME = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDELAY = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMINPL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHMAXPL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHCASHOUT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNONABB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHABBPARZ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHABB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTR = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHHT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHRIS = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLASTAGG = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLastSusp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStrategia = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStratStato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHStratLog = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDataCH = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHWinner = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHFormula1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHFormula2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHFormula3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSel1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSel2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSel3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSel4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHSel5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNota = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHRaceStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ApriMercatoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApriMercatoLadderTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApriFinestraMercatoTraderscopioTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApriFinestraMercatoSoloLadderTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApriFinestraMercatoSoloGrigliaTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChiudiMercatoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.DettagliCoinvolgimentoInStrategiaTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelezionaTuttiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaMercatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaChiusiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AvviaStrategiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrestaStrategiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnullaStrategiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TabMercatiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.AggiungiRimuoviMercatoDaPreferitiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditaNotaMercatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancellaLeMieScommesseNonAbbinateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DutchingTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScommesaMultiplaTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreaSegnaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MostraSegnaliMercatoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformazioniMercatoTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtlMarketGrid1 = New SyriRen.ctlMarketGrid()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_OnTop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSDD_ColonneAttive = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CopiaLaTabellaNegliAppuntiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColonneVisualizzateToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlinkColonnaVolumiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.IPulsantiStrategiaTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Book = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ApriMercato = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Seleziona_Tutti = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Delete = New System.Windows.Forms.ToolStripButton()
        Me.TSB_EliminaChiusi = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ApplicaStrat = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Restart = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Stop = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Arresta = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ArrestaTutteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSB_AnnullaStrategia = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Cashout_Globale = New System.Windows.Forms.ToolStripButton()
        Me.TSL_Cashout = New System.Windows.Forms.ToolStripLabel()
        Me.TSDD_Annulla = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AnnullaTutteTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnullaSuMercatiChiusiTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_Sep_Dettagli = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Dettagli = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Preferiti = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_Aggiungi = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AggiungeIMercatiConMieScommesseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AggiungiIMercatiConSegnaliValidiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBStrat1 = New System.Windows.Forms.ToolStripButton()
        Me.TSBStrat2 = New System.Windows.Forms.ToolStripButton()
        Me.TSBStrat3 = New System.Windows.Forms.ToolStripButton()
        Me.TSBStrat4 = New System.Windows.Forms.ToolStripButton()
        Me.TSBStrat5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Nota = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrategie = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSS_lblContaMercati = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_MinPL = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_MaxPL = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSS_lblMercatiChiusi = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_AutoRemove_Descr = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSS_lblTimer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL_Simulation = New System.Windows.Forms.ToolStripStatusLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmr_totali = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbSelezioni)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvmonitor)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CtlMarketGrid1)
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel2Collapsed = True
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        '
        'cmbSelezioni
        '
        Me.cmbSelezioni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelezioni.FormattingEnabled = True
        resources.ApplyResources(Me.cmbSelezioni, "cmbSelezioni")
        Me.cmbSelezioni.Name = "cmbSelezioni"
        Me.HelpProvider1.SetShowHelp(Me.cmbSelezioni, CType(resources.GetObject("cmbSelezioni.ShowHelp"), Boolean))
        '
        'lvmonitor
        '
        Me.lvmonitor.AllowColumnReorder = True
        Me.lvmonitor.AllowDrop = True
        Me.lvmonitor.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHEVENTO, Me.CHDATAINI, Me.CHSPORT, Me.CHMKT, Me.CHCompetition, Me.CHINGIOCO, Me.CHSTATO, Me.CHBOOKP, Me.CHBOOKB, Me.CHVOLUME, Me.CHDELAY, Me.CHMINPL, Me.CHMAXPL, Me.CHCASHOUT, Me.CHPL, Me.CHNONABB, Me.CHABBPARZ, Me.CHABB, Me.CHTR, Me.CHSL, Me.CHHT, Me.CHRIS, Me.CHTime, Me.CHLASTAGG, Me.CHLastSusp, Me.CHStrategia, Me.CHStratStato, Me.CHStratLog, Me.CHDataCH, Me.CHWinner, Me.CHFormula1, Me.CHFormula2, Me.CHFormula3, Me.CHSel1, Me.CHSel2, Me.CHSel3, Me.CHSel4, Me.CHSel5, Me.CHNota, Me.CHRaceStatus})
        Me.lvmonitor.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.lvmonitor, "lvmonitor")
        Me.lvmonitor.FullRowSelect = True
        Me.lvmonitor.GridLines = True
        Me.lvmonitor.Name = "lvmonitor"
        Me.lvmonitor.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvmonitor, CType(resources.GetObject("lvmonitor.ShowHelp"), Boolean))
        Me.lvmonitor.UseCompatibleStateImageBehavior = False
        Me.lvmonitor.View = System.Windows.Forms.View.Details
        '
        'CHEVENTO
        '
        Me.CHEVENTO.Tag = "CHEVENTO"
        resources.ApplyResources(Me.CHEVENTO, "CHEVENTO")
        '
        'CHDATAINI
        '
        Me.CHDATAINI.Tag = "CHDATAINI"
        resources.ApplyResources(Me.CHDATAINI, "CHDATAINI")
        '
        'CHSPORT
        '
        Me.CHSPORT.Tag = "CHSPORT"
        resources.ApplyResources(Me.CHSPORT, "CHSPORT")
        '
        'CHMKT
        '
        Me.CHMKT.Tag = "CHMKT"
        resources.ApplyResources(Me.CHMKT, "CHMKT")
        '
        'CHCompetition
        '
        Me.CHCompetition.Tag = "CHCompetition"
        resources.ApplyResources(Me.CHCompetition, "CHCompetition")
        '
        'CHINGIOCO
        '
        Me.CHINGIOCO.Tag = "CHINGIOCO"
        resources.ApplyResources(Me.CHINGIOCO, "CHINGIOCO")
        '
        'CHSTATO
        '
        Me.CHSTATO.Tag = "CHSTATO"
        resources.ApplyResources(Me.CHSTATO, "CHSTATO")
        '
        'CHBOOKP
        '
        Me.CHBOOKP.Tag = "CHBOOKP"
        resources.ApplyResources(Me.CHBOOKP, "CHBOOKP")
        '
        'CHBOOKB
        '
        Me.CHBOOKB.Tag = "CHBOOKB"
        resources.ApplyResources(Me.CHBOOKB, "CHBOOKB")
        '
        'CHVOLUME
        '
        Me.CHVOLUME.Tag = "CHVOLUME"
        resources.ApplyResources(Me.CHVOLUME, "CHVOLUME")
        '
        'CHDELAY
        '
        Me.CHDELAY.Tag = "CHDELAY"
        resources.ApplyResources(Me.CHDELAY, "CHDELAY")
        '
        'CHMINPL
        '
        Me.CHMINPL.Tag = "CHMINPL"
        resources.ApplyResources(Me.CHMINPL, "CHMINPL")
        '
        'CHMAXPL
        '
        Me.CHMAXPL.Tag = "CHMAXPL"
        resources.ApplyResources(Me.CHMAXPL, "CHMAXPL")
        '
        'CHCASHOUT
        '
        Me.CHCASHOUT.Tag = "CHCASHOUT"
        resources.ApplyResources(Me.CHCASHOUT, "CHCASHOUT")
        '
        'CHPL
        '
        Me.CHPL.Tag = "CHPL"
        resources.ApplyResources(Me.CHPL, "CHPL")
        '
        'CHNONABB
        '
        Me.CHNONABB.Tag = "CHNONABB"
        resources.ApplyResources(Me.CHNONABB, "CHNONABB")
        '
        'CHABBPARZ
        '
        Me.CHABBPARZ.Tag = "CHABBPARZ"
        resources.ApplyResources(Me.CHABBPARZ, "CHABBPARZ")
        '
        'CHABB
        '
        Me.CHABB.Tag = "CHABB"
        resources.ApplyResources(Me.CHABB, "CHABB")
        '
        'CHTR
        '
        Me.CHTR.Tag = "CHTR"
        resources.ApplyResources(Me.CHTR, "CHTR")
        '
        'CHSL
        '
        Me.CHSL.Tag = "CHSL"
        resources.ApplyResources(Me.CHSL, "CHSL")
        '
        'CHHT
        '
        Me.CHHT.Tag = "CHHT"
        resources.ApplyResources(Me.CHHT, "CHHT")
        '
        'CHRIS
        '
        Me.CHRIS.Tag = "CHRIS"
        resources.ApplyResources(Me.CHRIS, "CHRIS")
        '
        'CHTime
        '
        Me.CHTime.Tag = "CHTime"
        resources.ApplyResources(Me.CHTime, "CHTime")
        '
        'CHLASTAGG
        '
        Me.CHLASTAGG.Tag = "CHLASTAGG"
        resources.ApplyResources(Me.CHLASTAGG, "CHLASTAGG")
        '
        'CHLastSusp
        '
        Me.CHLastSusp.Tag = "CHLastSusp"
        resources.ApplyResources(Me.CHLastSusp, "CHLastSusp")
        '
        'CHStrategia
        '
        Me.CHStrategia.Tag = "CHStrategia"
        resources.ApplyResources(Me.CHStrategia, "CHStrategia")
        '
        'CHStratStato
        '
        Me.CHStratStato.Tag = "CHStratStato"
        resources.ApplyResources(Me.CHStratStato, "CHStratStato")
        '
        'CHStratLog
        '
        Me.CHStratLog.Tag = "CHStratLog"
        resources.ApplyResources(Me.CHStratLog, "CHStratLog")
        '
        'CHDataCH
        '
        Me.CHDataCH.Tag = "CHDataCH"
        resources.ApplyResources(Me.CHDataCH, "CHDataCH")
        '
        'CHWinner
        '
        Me.CHWinner.Tag = "CHWinner"
        resources.ApplyResources(Me.CHWinner, "CHWinner")
        '
        'CHFormula1
        '
        Me.CHFormula1.Tag = "CHFormula1"
        resources.ApplyResources(Me.CHFormula1, "CHFormula1")
        '
        'CHFormula2
        '
        Me.CHFormula2.Tag = "CHFormula2"
        resources.ApplyResources(Me.CHFormula2, "CHFormula2")
        '
        'CHFormula3
        '
        Me.CHFormula3.Tag = "CHFormula3"
        resources.ApplyResources(Me.CHFormula3, "CHFormula3")
        '
        'CHSel1
        '
        Me.CHSel1.Tag = "CHSel1"
        resources.ApplyResources(Me.CHSel1, "CHSel1")
        '
        'CHSel2
        '
        Me.CHSel2.Tag = "CHSel2"
        resources.ApplyResources(Me.CHSel2, "CHSel2")
        '
        'CHSel3
        '
        Me.CHSel3.Tag = "CHSel3"
        resources.ApplyResources(Me.CHSel3, "CHSel3")
        '
        'CHSel4
        '
        Me.CHSel4.Tag = "CHSel4"
        resources.ApplyResources(Me.CHSel4, "CHSel4")
        '
        'CHSel5
        '
        Me.CHSel5.Tag = "CHSel5"
        resources.ApplyResources(Me.CHSel5, "CHSel5")
        '
        'CHNota
        '
        Me.CHNota.Tag = "CHNota"
        resources.ApplyResources(Me.CHNota, "CHNota")
        '
        'CHRaceStatus
        '
        Me.CHRaceStatus.Tag = "CHRaceStatus"
        resources.ApplyResources(Me.CHRaceStatus, "CHRaceStatus")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriMercatoTSMI, Me.ApriMercatoLadderTSMI, Me.ApriFinestraMercatoTraderscopioTSMI, Me.ApriFinestraMercatoSoloLadderTSMI, Me.ApriFinestraMercatoSoloGrigliaTSMI, Me.ToolStripMenuItem5, Me.ChiudiMercatoTSMI, Me.DettagliCoinvolgimentoInStrategiaTSMI, Me.SelezionaTuttiToolStripMenuItem, Me.EliminaMercatoToolStripMenuItem, Me.EliminaChiusiToolStripMenuItem, Me.ToolStripMenuItem1, Me.AvviaStrategiaToolStripMenuItem, Me.ArrestaStrategiaToolStripMenuItem, Me.AnnullaStrategiaToolStripMenuItem, Me.ToolStripMenuItem3, Me.TabMercatiTSMI, Me.AggiungiRimuoviMercatoDaPreferitiTSMI, Me.EditaNotaMercatoToolStripMenuItem, Me.ToolStripMenuItem2, Me.CancellaLeMieScommesseNonAbbinateToolStripMenuItem, Me.DutchingTSMI, Me.ScommesaMultiplaTSMI, Me.ToolStripMenuItem4, Me.CreaSegnaleToolStripMenuItem, Me.MostraSegnaliMercatoTSMI, Me.ToolStripMenuItem6, Me.InformazioniMercatoTSMI})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ApriMercatoTSMI
        '
        Me.ApriMercatoTSMI.Name = "ApriMercatoTSMI"
        resources.ApplyResources(Me.ApriMercatoTSMI, "ApriMercatoTSMI")
        '
        'ApriMercatoLadderTSMI
        '
        Me.ApriMercatoLadderTSMI.Name = "ApriMercatoLadderTSMI"
        resources.ApplyResources(Me.ApriMercatoLadderTSMI, "ApriMercatoLadderTSMI")
        '
        'ApriFinestraMercatoTraderscopioTSMI
        '
        resources.ApplyResources(Me.ApriFinestraMercatoTraderscopioTSMI, "ApriFinestraMercatoTraderscopioTSMI")
        Me.ApriFinestraMercatoTraderscopioTSMI.Name = "ApriFinestraMercatoTraderscopioTSMI"
        '
        'ApriFinestraMercatoSoloLadderTSMI
        '
        Me.ApriFinestraMercatoSoloLadderTSMI.Name = "ApriFinestraMercatoSoloLadderTSMI"
        resources.ApplyResources(Me.ApriFinestraMercatoSoloLadderTSMI, "ApriFinestraMercatoSoloLadderTSMI")
        '
        'ApriFinestraMercatoSoloGrigliaTSMI
        '
        Me.ApriFinestraMercatoSoloGrigliaTSMI.Name = "ApriFinestraMercatoSoloGrigliaTSMI"
        resources.ApplyResources(Me.ApriFinestraMercatoSoloGrigliaTSMI, "ApriFinestraMercatoSoloGrigliaTSMI")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'ChiudiMercatoTSMI
        '
        Me.ChiudiMercatoTSMI.Name = "ChiudiMercatoTSMI"
        resources.ApplyResources(Me.ChiudiMercatoTSMI, "ChiudiMercatoTSMI")
        '
        'DettagliCoinvolgimentoInStrategiaTSMI
        '
        resources.ApplyResources(Me.DettagliCoinvolgimentoInStrategiaTSMI, "DettagliCoinvolgimentoInStrategiaTSMI")
        Me.DettagliCoinvolgimentoInStrategiaTSMI.Name = "DettagliCoinvolgimentoInStrategiaTSMI"
        '
        'SelezionaTuttiToolStripMenuItem
        '
        Me.SelezionaTuttiToolStripMenuItem.Name = "SelezionaTuttiToolStripMenuItem"
        resources.ApplyResources(Me.SelezionaTuttiToolStripMenuItem, "SelezionaTuttiToolStripMenuItem")
        '
        'EliminaMercatoToolStripMenuItem
        '
        Me.EliminaMercatoToolStripMenuItem.Name = "EliminaMercatoToolStripMenuItem"
        resources.ApplyResources(Me.EliminaMercatoToolStripMenuItem, "EliminaMercatoToolStripMenuItem")
        '
        'EliminaChiusiToolStripMenuItem
        '
        Me.EliminaChiusiToolStripMenuItem.Name = "EliminaChiusiToolStripMenuItem"
        resources.ApplyResources(Me.EliminaChiusiToolStripMenuItem, "EliminaChiusiToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'AvviaStrategiaToolStripMenuItem
        '
        Me.AvviaStrategiaToolStripMenuItem.Name = "AvviaStrategiaToolStripMenuItem"
        resources.ApplyResources(Me.AvviaStrategiaToolStripMenuItem, "AvviaStrategiaToolStripMenuItem")
        '
        'ArrestaStrategiaToolStripMenuItem
        '
        Me.ArrestaStrategiaToolStripMenuItem.Name = "ArrestaStrategiaToolStripMenuItem"
        resources.ApplyResources(Me.ArrestaStrategiaToolStripMenuItem, "ArrestaStrategiaToolStripMenuItem")
        '
        'AnnullaStrategiaToolStripMenuItem
        '
        Me.AnnullaStrategiaToolStripMenuItem.Name = "AnnullaStrategiaToolStripMenuItem"
        resources.ApplyResources(Me.AnnullaStrategiaToolStripMenuItem, "AnnullaStrategiaToolStripMenuItem")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'TabMercatiTSMI
        '
        Me.TabMercatiTSMI.Name = "TabMercatiTSMI"
        resources.ApplyResources(Me.TabMercatiTSMI, "TabMercatiTSMI")
        '
        'AggiungiRimuoviMercatoDaPreferitiTSMI
        '
        Me.AggiungiRimuoviMercatoDaPreferitiTSMI.Name = "AggiungiRimuoviMercatoDaPreferitiTSMI"
        resources.ApplyResources(Me.AggiungiRimuoviMercatoDaPreferitiTSMI, "AggiungiRimuoviMercatoDaPreferitiTSMI")
        '
        'EditaNotaMercatoToolStripMenuItem
        '
        Me.EditaNotaMercatoToolStripMenuItem.Name = "EditaNotaMercatoToolStripMenuItem"
        resources.ApplyResources(Me.EditaNotaMercatoToolStripMenuItem, "EditaNotaMercatoToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'CancellaLeMieScommesseNonAbbinateToolStripMenuItem
        '
        resources.ApplyResources(Me.CancellaLeMieScommesseNonAbbinateToolStripMenuItem, "CancellaLeMieScommesseNonAbbinateToolStripMenuItem")
        Me.CancellaLeMieScommesseNonAbbinateToolStripMenuItem.Name = "CancellaLeMieScommesseNonAbbinateToolStripMenuItem"
        '
        'DutchingTSMI
        '
        Me.DutchingTSMI.Name = "DutchingTSMI"
        resources.ApplyResources(Me.DutchingTSMI, "DutchingTSMI")
        '
        'ScommesaMultiplaTSMI
        '
        Me.ScommesaMultiplaTSMI.Name = "ScommesaMultiplaTSMI"
        resources.ApplyResources(Me.ScommesaMultiplaTSMI, "ScommesaMultiplaTSMI")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'CreaSegnaleToolStripMenuItem
        '
        Me.CreaSegnaleToolStripMenuItem.Name = "CreaSegnaleToolStripMenuItem"
        resources.ApplyResources(Me.CreaSegnaleToolStripMenuItem, "CreaSegnaleToolStripMenuItem")
        '
        'MostraSegnaliMercatoTSMI
        '
        Me.MostraSegnaliMercatoTSMI.Name = "MostraSegnaliMercatoTSMI"
        resources.ApplyResources(Me.MostraSegnaliMercatoTSMI, "MostraSegnaliMercatoTSMI")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'InformazioniMercatoTSMI
        '
        Me.InformazioniMercatoTSMI.Name = "InformazioniMercatoTSMI"
        resources.ApplyResources(Me.InformazioniMercatoTSMI, "InformazioniMercatoTSMI")
        '
        'CtlMarketGrid1
        '
        Me.CtlMarketGrid1.ColPuntaBanca = CType(3, Long)
        resources.ApplyResources(Me.CtlMarketGrid1, "CtlMarketGrid1")
        Me.CtlMarketGrid1.hideLosers = False
        Me.CtlMarketGrid1.modoTabellone = False
        Me.CtlMarketGrid1.MostraOrdini = True
        Me.CtlMarketGrid1.Name = "CtlMarketGrid1"
        Me.HelpProvider1.SetShowHelp(Me.CtlMarketGrid1, CType(resources.GetObject("CtlMarketGrid1.ShowHelp"), Boolean))
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_OnTop, Me.ToolStripSeparator8, Me.TSDD_ColonneAttive, Me.ToolStripSeparator9, Me.TSB_Book, Me.ToolStripSeparator2, Me.TSB_ApriMercato, Me.ToolStripSeparator1, Me.TSB_Seleziona_Tutti, Me.TSB_Delete, Me.TSB_EliminaChiusi, Me.ToolStripSeparator3, Me.TSB_ApplicaStrat, Me.TSB_Restart, Me.TSB_Stop, Me.TSDD_Arresta, Me.TSB_AnnullaStrategia, Me.TSB_Cashout_Globale, Me.TSL_Cashout, Me.TSDD_Annulla, Me.TS_Sep_Dettagli, Me.TSB_Dettagli, Me.ToolStripSeparator10, Me.TSB_Preferiti, Me.TSDD_Aggiungi, Me.ToolStripSeparator4, Me.TSBStrat1, Me.TSBStrat2, Me.TSBStrat3, Me.TSBStrat4, Me.TSBStrat5, Me.ToolStripSeparator5, Me.TSB_Nota})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'TSB_OnTop
        '
        Me.TSB_OnTop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_OnTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_OnTop, "TSB_OnTop")
        Me.TSB_OnTop.Name = "TSB_OnTop"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'TSDD_ColonneAttive
        '
        Me.TSDD_ColonneAttive.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSDD_ColonneAttive.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopiaLaTabellaNegliAppuntiToolStripMenuItem, Me.ColonneVisualizzateToolStripMenuItem1, Me.BlinkColonnaVolumiTSMI, Me.IPulsantiStrategiaTSMI})
        resources.ApplyResources(Me.TSDD_ColonneAttive, "TSDD_ColonneAttive")
        Me.TSDD_ColonneAttive.Name = "TSDD_ColonneAttive"
        '
        'CopiaLaTabellaNegliAppuntiToolStripMenuItem
        '
        resources.ApplyResources(Me.CopiaLaTabellaNegliAppuntiToolStripMenuItem, "CopiaLaTabellaNegliAppuntiToolStripMenuItem")
        Me.CopiaLaTabellaNegliAppuntiToolStripMenuItem.Name = "CopiaLaTabellaNegliAppuntiToolStripMenuItem"
        '
        'ColonneVisualizzateToolStripMenuItem1
        '
        resources.ApplyResources(Me.ColonneVisualizzateToolStripMenuItem1, "ColonneVisualizzateToolStripMenuItem1")
        Me.ColonneVisualizzateToolStripMenuItem1.Name = "ColonneVisualizzateToolStripMenuItem1"
        '
        'BlinkColonnaVolumiTSMI
        '
        Me.BlinkColonnaVolumiTSMI.Checked = True
        Me.BlinkColonnaVolumiTSMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BlinkColonnaVolumiTSMI.Name = "BlinkColonnaVolumiTSMI"
        resources.ApplyResources(Me.BlinkColonnaVolumiTSMI, "BlinkColonnaVolumiTSMI")
        '
        'IPulsantiStrategiaTSMI
        '
        Me.IPulsantiStrategiaTSMI.Name = "IPulsantiStrategiaTSMI"
        resources.ApplyResources(Me.IPulsantiStrategiaTSMI, "IPulsantiStrategiaTSMI")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'TSB_Book
        '
        Me.TSB_Book.CheckOnClick = True
        resources.ApplyResources(Me.TSB_Book, "TSB_Book")
        Me.TSB_Book.Name = "TSB_Book"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSB_ApriMercato
        '
        resources.ApplyResources(Me.TSB_ApriMercato, "TSB_ApriMercato")
        Me.TSB_ApriMercato.Name = "TSB_ApriMercato"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'TSB_Seleziona_Tutti
        '
        resources.ApplyResources(Me.TSB_Seleziona_Tutti, "TSB_Seleziona_Tutti")
        Me.TSB_Seleziona_Tutti.Name = "TSB_Seleziona_Tutti"
        '
        'TSB_Delete
        '
        resources.ApplyResources(Me.TSB_Delete, "TSB_Delete")
        Me.TSB_Delete.Name = "TSB_Delete"
        '
        'TSB_EliminaChiusi
        '
        resources.ApplyResources(Me.TSB_EliminaChiusi, "TSB_EliminaChiusi")
        Me.TSB_EliminaChiusi.Name = "TSB_EliminaChiusi"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'TSB_ApplicaStrat
        '
        resources.ApplyResources(Me.TSB_ApplicaStrat, "TSB_ApplicaStrat")
        Me.TSB_ApplicaStrat.Name = "TSB_ApplicaStrat"
        '
        'TSB_Restart
        '
        resources.ApplyResources(Me.TSB_Restart, "TSB_Restart")
        Me.TSB_Restart.Name = "TSB_Restart"
        '
        'TSB_Stop
        '
        resources.ApplyResources(Me.TSB_Stop, "TSB_Stop")
        Me.TSB_Stop.Name = "TSB_Stop"
        '
        'TSDD_Arresta
        '
        Me.TSDD_Arresta.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.TSDD_Arresta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArrestaTutteToolStripMenuItem})
        resources.ApplyResources(Me.TSDD_Arresta, "TSDD_Arresta")
        Me.TSDD_Arresta.Name = "TSDD_Arresta"
        '
        'ArrestaTutteToolStripMenuItem
        '
        Me.ArrestaTutteToolStripMenuItem.Name = "ArrestaTutteToolStripMenuItem"
        resources.ApplyResources(Me.ArrestaTutteToolStripMenuItem, "ArrestaTutteToolStripMenuItem")
        '
        'TSB_AnnullaStrategia
        '
        resources.ApplyResources(Me.TSB_AnnullaStrategia, "TSB_AnnullaStrategia")
        Me.TSB_AnnullaStrategia.Name = "TSB_AnnullaStrategia"
        '
        'TSB_Cashout_Globale
        '
        Me.TSB_Cashout_Globale.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Cashout_Globale.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TSB_Cashout_Globale.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSB_Cashout_Globale, "TSB_Cashout_Globale")
        Me.TSB_Cashout_Globale.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.TSB_Cashout_Globale.Name = "TSB_Cashout_Globale"
        '
        'TSL_Cashout
        '
        Me.TSL_Cashout.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_Cashout.Name = "TSL_Cashout"
        resources.ApplyResources(Me.TSL_Cashout, "TSL_Cashout")
        '
        'TSDD_Annulla
        '
        Me.TSDD_Annulla.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.TSDD_Annulla.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnnullaTutteTSMI, Me.AnnullaSuMercatiChiusiTSMI})
        resources.ApplyResources(Me.TSDD_Annulla, "TSDD_Annulla")
        Me.TSDD_Annulla.Name = "TSDD_Annulla"
        '
        'AnnullaTutteTSMI
        '
        Me.AnnullaTutteTSMI.Name = "AnnullaTutteTSMI"
        resources.ApplyResources(Me.AnnullaTutteTSMI, "AnnullaTutteTSMI")
        '
        'AnnullaSuMercatiChiusiTSMI
        '
        Me.AnnullaSuMercatiChiusiTSMI.Name = "AnnullaSuMercatiChiusiTSMI"
        resources.ApplyResources(Me.AnnullaSuMercatiChiusiTSMI, "AnnullaSuMercatiChiusiTSMI")
        '
        'TS_Sep_Dettagli
        '
        Me.TS_Sep_Dettagli.Name = "TS_Sep_Dettagli"
        resources.ApplyResources(Me.TS_Sep_Dettagli, "TS_Sep_Dettagli")
        '
        'TSB_Dettagli
        '
        resources.ApplyResources(Me.TSB_Dettagli, "TSB_Dettagli")
        Me.TSB_Dettagli.Name = "TSB_Dettagli"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'TSB_Preferiti
        '
        Me.TSB_Preferiti.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Preferiti.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Preferiti, "TSB_Preferiti")
        Me.TSB_Preferiti.Name = "TSB_Preferiti"
        '
        'TSDD_Aggiungi
        '
        Me.TSDD_Aggiungi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSDD_Aggiungi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AggiungeIMercatiConMieScommesseToolStripMenuItem, Me.AggiungiIMercatiConSegnaliValidiToolStripMenuItem})
        resources.ApplyResources(Me.TSDD_Aggiungi, "TSDD_Aggiungi")
        Me.TSDD_Aggiungi.Name = "TSDD_Aggiungi"
        '
        'AggiungeIMercatiConMieScommesseToolStripMenuItem
        '
        Me.AggiungeIMercatiConMieScommesseToolStripMenuItem.Name = "AggiungeIMercatiConMieScommesseToolStripMenuItem"
        resources.ApplyResources(Me.AggiungeIMercatiConMieScommesseToolStripMenuItem, "AggiungeIMercatiConMieScommesseToolStripMenuItem")
        '
        'AggiungiIMercatiConSegnaliValidiToolStripMenuItem
        '
        Me.AggiungiIMercatiConSegnaliValidiToolStripMenuItem.Name = "AggiungiIMercatiConSegnaliValidiToolStripMenuItem"
        resources.ApplyResources(Me.AggiungiIMercatiConSegnaliValidiToolStripMenuItem, "AggiungiIMercatiConSegnaliValidiToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'TSBStrat1
        '
        Me.TSBStrat1.Checked = True
        Me.TSBStrat1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSBStrat1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBStrat1, "TSBStrat1")
        Me.TSBStrat1.Name = "TSBStrat1"
        Me.TSBStrat1.Tag = "1"
        '
        'TSBStrat2
        '
        Me.TSBStrat2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBStrat2, "TSBStrat2")
        Me.TSBStrat2.Name = "TSBStrat2"
        Me.TSBStrat2.Tag = "2"
        '
        'TSBStrat3
        '
        Me.TSBStrat3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBStrat3, "TSBStrat3")
        Me.TSBStrat3.Name = "TSBStrat3"
        Me.TSBStrat3.Tag = "3"
        '
        'TSBStrat4
        '
        Me.TSBStrat4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBStrat4, "TSBStrat4")
        Me.TSBStrat4.Name = "TSBStrat4"
        Me.TSBStrat4.Tag = "4"
        '
        'TSBStrat5
        '
        Me.TSBStrat5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSBStrat5, "TSBStrat5")
        Me.TSBStrat5.Name = "TSBStrat5"
        Me.TSBStrat5.Tag = "5"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'TSB_Nota
        '
        Me.TSB_Nota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Nota, "TSB_Nota")
        Me.TSB_Nota.Name = "TSB_Nota"
        '
        'MenuStrategie
        '
        Me.MenuStrategie.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrategie.Name = "MenuStrategie"
        Me.HelpProvider1.SetShowHelp(Me.MenuStrategie, CType(resources.GetObject("MenuStrategie.ShowHelp"), Boolean))
        resources.ApplyResources(Me.MenuStrategie, "MenuStrategie")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSS_lblContaMercati, Me.TSL_MinPL, Me.TSL_MaxPL, Me.TSS_lblMercatiChiusi, Me.TSL_AutoRemove_Descr, Me.TSS_lblTimer, Me.TSL_Simulation})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.HelpProvider1.SetShowHelp(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.ShowHelp"), Boolean))
        '
        'TSS_lblContaMercati
        '
        Me.TSS_lblContaMercati.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.TSS_lblContaMercati.Name = "TSS_lblContaMercati"
        resources.ApplyResources(Me.TSS_lblContaMercati, "TSS_lblContaMercati")
        Me.TSS_lblContaMercati.Spring = True
        '
        'TSL_MinPL
        '
        Me.TSL_MinPL.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.TSL_MinPL.Name = "TSL_MinPL"
        resources.ApplyResources(Me.TSL_MinPL, "TSL_MinPL")
        '
        'TSL_MaxPL
        '
        Me.TSL_MaxPL.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.TSL_MaxPL.Name = "TSL_MaxPL"
        resources.ApplyResources(Me.TSL_MaxPL, "TSL_MaxPL")
        '
        'TSS_lblMercatiChiusi
        '
        Me.TSS_lblMercatiChiusi.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.TSS_lblMercatiChiusi.Name = "TSS_lblMercatiChiusi"
        resources.ApplyResources(Me.TSS_lblMercatiChiusi, "TSS_lblMercatiChiusi")
        '
        'TSL_AutoRemove_Descr
        '
        Me.TSL_AutoRemove_Descr.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.TSL_AutoRemove_Descr.Name = "TSL_AutoRemove_Descr"
        resources.ApplyResources(Me.TSL_AutoRemove_Descr, "TSL_AutoRemove_Descr")
        '
        'TSS_lblTimer
        '
        resources.ApplyResources(Me.TSS_lblTimer, "TSS_lblTimer")
        Me.TSS_lblTimer.Name = "TSS_lblTimer"
        '
        'TSL_Simulation
        '
        Me.TSL_Simulation.Name = "TSL_Simulation"
        resources.ApplyResources(Me.TSL_Simulation, "TSL_Simulation")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'tmr_totali
        '
        Me.tmr_totali.Interval = 2000
        '
        'frmMonitorMercati
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmMonitorMercati"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
