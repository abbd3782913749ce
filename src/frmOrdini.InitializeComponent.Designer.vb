Partial Class frmOrdini
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmOrdini))
        Me.listAttuali = New ListView()
        Me.CH_SPORT = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_id = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_TIPO_BET = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_Data_Piazzata = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_Evento = CType(New ColumnHeader(), ColumnHeader)
        Me.CHAP_Mercato = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_Selezione = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_BackLay = CType(New ColumnHeader(), ColumnHeader)
        Me.CHPersistenza = CType(New ColumnHeader(), ColumnHeader)
        Me.CHQuota = CType(New ColumnHeader(), ColumnHeader)
        Me.CHStake = CType(New ColumnHeader(), ColumnHeader)
        Me.CHStato = CType(New ColumnHeader(), ColumnHeader)
        Me.CHQTAESEG = CType(New ColumnHeader(), ColumnHeader)
        Me.CHQuotaEff = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_Data_Esecuzione = CType(New ColumnHeader(), ColumnHeader)
        Me.CHQTARIM = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_TAG = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_Strat = CType(New ColumnHeader(), ColumnHeader)
        Me.CH_CANCELLA = CType(New ColumnHeader(), ColumnHeader)
        Me.BtnAggiorna = New Button()
        Me.TabControl1 = New TabControl()
        Me.TabPage2 = New TabPage()
        Me.chkGroupByMarket = New CheckBox()
        Me.BtnGrafico = New Button()
        Me.GroupBox1 = New GroupBox()
        Me.rbVoided = New RadioButton()
        Me.rbSettled = New RadioButton()
        Me.DateTimePicker2 = New DateTimePicker()
        Me.DateTimePicker1 = New DateTimePicker()
        Me.rbDateRange = New RadioButton()
        Me.rblast7days = New RadioButton()
        Me.rbIeri = New RadioButton()
        Me.rbLast90 = New RadioButton()
        Me.rbOggi = New RadioButton()
        Me.lblRendValore = New Label()
        Me.lblrendtitolo = New Label()
        Me.lblNumTotScommesse = New Label()
        Me.BtnAggiornaChiuse = New Button()
        Me.listchiuse = New ListView()
        Me.CHTipoSport = CType(New ColumnHeader(), ColumnHeader)
        Me.CHBetID = CType(New ColumnHeader(), ColumnHeader)
        Me.CHTipoBet = CType(New ColumnHeader(), ColumnHeader)
        Me.CHDataCreaz = CType(New ColumnHeader(), ColumnHeader)
        Me.CHEventoCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHMercatoCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHSelezioneCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHPBCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHPersistCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHQRICHCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHStakeCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHQUotaESEGCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHDataesecCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHEsitoCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHPLCH = CType(New ColumnHeader(), ColumnHeader)
        Me.CHValid = CType(New ColumnHeader(), ColumnHeader)
        Me.CHTAG = CType(New ColumnHeader(), ColumnHeader)
        Me.CHStrat = CType(New ColumnHeader(), ColumnHeader)
        Me.CHPriceReduced = CType(New ColumnHeader(), ColumnHeader)
        Me.TabPage1 = New TabPage()
        Me.lbltotscommaperte = New Label()
        Me.BtnCancTutte = New Button()
        Me.HelpProvider1 = New HelpProvider()
        Me.ToolStrip1 = New ToolStrip()
        Me.TSB_OnTop = New ToolStripButton()
        Me.TSB_CopiaTab = New ToolStripButton()
        Me.TSLSIMUL = New ToolStripLabel()
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.ToolStripLabel1 = New ToolStripLabel()
        Me.TSDD_Strat = New ToolStripDropDownButton()
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.TSB_Cancella = New ToolStripButton()
        Me.ToolStripSeparator3 = New ToolStripSeparator()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' listAttuali
        ' 
        resources.ApplyResources(Me.listAttuali, "listAttuali")
        Me.listAttuali.Columns.AddRange(New ColumnHeader() {Me.CH_SPORT, Me.CH_id, Me.CH_TIPO_BET, Me.CH_Data_Piazzata, Me.CH_Evento, Me.CHAP_Mercato, Me.CH_Selezione, Me.CH_BackLay, Me.CHPersistenza, Me.CHQuota, Me.CHStake, Me.CHStato, Me.CHQTAESEG, Me.CHQuotaEff, Me.CH_Data_Esecuzione, Me.CHQTARIM, Me.CH_TAG, Me.CH_Strat, Me.CH_CANCELLA})
        Me.listAttuali.FullRowSelect = True
        Me.listAttuali.GridLines = True
        Me.HelpProvider1.SetHelpKeyword(Me.listAttuali, resources.GetString("listAttuali.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.listAttuali, CType(resources.GetObject("listAttuali.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.listAttuali, resources.GetString("listAttuali.HelpString"))
        Me.listAttuali.MultiSelect = False
        Me.listAttuali.Name = "listAttuali"
        Me.listAttuali.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.listAttuali, CType(resources.GetObject("listAttuali.ShowHelp"), Boolean))
        Me.listAttuali.UseCompatibleStateImageBehavior = False
        Me.listAttuali.View = View.Details
        ' 
        ' CH_SPORT
        ' 
        resources.ApplyResources(Me.CH_SPORT, "CH_SPORT")
        ' 
        ' CH_id
        ' 
        resources.ApplyResources(Me.CH_id, "CH_id")
        ' 
        ' CH_TIPO_BET
        ' 
        resources.ApplyResources(Me.CH_TIPO_BET, "CH_TIPO_BET")
        ' 
        ' CH_Data_Piazzata
        ' 
        resources.ApplyResources(Me.CH_Data_Piazzata, "CH_Data_Piazzata")
        ' 
        ' CH_Evento
        ' 
        resources.ApplyResources(Me.CH_Evento, "CH_Evento")
        ' 
        ' CHAP_Mercato
        ' 
        resources.ApplyResources(Me.CHAP_Mercato, "CHAP_Mercato")
        ' 
        ' CH_Selezione
        ' 
        resources.ApplyResources(Me.CH_Selezione, "CH_Selezione")
        ' 
        ' CH_BackLay
        ' 
        resources.ApplyResources(Me.CH_BackLay, "CH_BackLay")
        ' 
        ' CHPersistenza
        ' 
        resources.ApplyResources(Me.CHPersistenza, "CHPersistenza")
        ' 
        ' CHQuota
        ' 
        resources.ApplyResources(Me.CHQuota, "CHQuota")
        ' 
        ' CHStake
        ' 
        resources.ApplyResources(Me.CHStake, "CHStake")
        ' 
        ' CHStato
        ' 
        resources.ApplyResources(Me.CHStato, "CHStato")
        ' 
        ' CHQTAESEG
        ' 
        resources.ApplyResources(Me.CHQTAESEG, "CHQTAESEG")
        ' 
        ' CHQuotaEff
        ' 
        resources.ApplyResources(Me.CHQuotaEff, "CHQuotaEff")
        ' 
        ' CH_Data_Esecuzione
        ' 
        resources.ApplyResources(Me.CH_Data_Esecuzione, "CH_Data_Esecuzione")
        ' 
        ' CHQTARIM
        ' 
        resources.ApplyResources(Me.CHQTARIM, "CHQTARIM")
        ' 
        ' CH_TAG
        ' 
        resources.ApplyResources(Me.CH_TAG, "CH_TAG")
        ' 
        ' CH_Strat
        ' 
        resources.ApplyResources(Me.CH_Strat, "CH_Strat")
        ' 
        ' CH_CANCELLA
        ' 
        resources.ApplyResources(Me.CH_CANCELLA, "CH_CANCELLA")
        ' 
        ' BtnAggiorna
        ' 
        resources.ApplyResources(Me.BtnAggiorna, "BtnAggiorna")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnAggiorna, resources.GetString("BtnAggiorna.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnAggiorna, CType(resources.GetObject("BtnAggiorna.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnAggiorna, resources.GetString("BtnAggiorna.HelpString"))
        Me.BtnAggiorna.Name = "BtnAggiorna"
        Me.HelpProvider1.SetShowHelp(Me.BtnAggiorna, CType(resources.GetObject("BtnAggiorna.ShowHelp"), Boolean))
        Me.BtnAggiorna.UseVisualStyleBackColor = True
        ' 
        ' TabControl1
        ' 
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        Me.HelpProvider1.SetHelpKeyword(Me.TabControl1, resources.GetString("TabControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabControl1, CType(resources.GetObject("TabControl1.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabControl1, resources.GetString("TabControl1.HelpString"))
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        ' 
        ' TabPage2
        ' 
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.chkGroupByMarket)
        Me.TabPage2.Controls.Add(Me.BtnGrafico)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.DateTimePicker2)
        Me.TabPage2.Controls.Add(Me.DateTimePicker1)
        Me.TabPage2.Controls.Add(Me.rbDateRange)
        Me.TabPage2.Controls.Add(Me.rblast7days)
        Me.TabPage2.Controls.Add(Me.rbIeri)
        Me.TabPage2.Controls.Add(Me.rbLast90)
        Me.TabPage2.Controls.Add(Me.rbOggi)
        Me.TabPage2.Controls.Add(Me.lblRendValore)
        Me.TabPage2.Controls.Add(Me.lblrendtitolo)
        Me.TabPage2.Controls.Add(Me.lblNumTotScommesse)
        Me.TabPage2.Controls.Add(Me.BtnAggiornaChiuse)
        Me.TabPage2.Controls.Add(Me.listchiuse)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage2, resources.GetString("TabPage2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage2, CType(resources.GetObject("TabPage2.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage2, resources.GetString("TabPage2.HelpString"))
        Me.TabPage2.Name = "TabPage2"
        Me.HelpProvider1.SetShowHelp(Me.TabPage2, CType(resources.GetObject("TabPage2.ShowHelp"), Boolean))
        Me.TabPage2.UseVisualStyleBackColor = True
        ' 
        ' chkGroupByMarket
        ' 
        resources.ApplyResources(Me.chkGroupByMarket, "chkGroupByMarket")
        Me.HelpProvider1.SetHelpKeyword(Me.chkGroupByMarket, resources.GetString("chkGroupByMarket.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkGroupByMarket, CType(resources.GetObject("chkGroupByMarket.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkGroupByMarket, resources.GetString("chkGroupByMarket.HelpString"))
        Me.chkGroupByMarket.Name = "chkGroupByMarket"
        Me.HelpProvider1.SetShowHelp(Me.chkGroupByMarket, CType(resources.GetObject("chkGroupByMarket.ShowHelp"), Boolean))
        Me.chkGroupByMarket.UseVisualStyleBackColor = True
        ' 
        ' BtnGrafico
        ' 
        resources.ApplyResources(Me.BtnGrafico, "BtnGrafico")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnGrafico, resources.GetString("BtnGrafico.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnGrafico, CType(resources.GetObject("BtnGrafico.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnGrafico, resources.GetString("BtnGrafico.HelpString"))
        Me.BtnGrafico.Name = "BtnGrafico"
        Me.HelpProvider1.SetShowHelp(Me.BtnGrafico, CType(resources.GetObject("BtnGrafico.ShowHelp"), Boolean))
        Me.BtnGrafico.UseVisualStyleBackColor = True
        ' 
        ' GroupBox1
        ' 
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.rbVoided)
        Me.GroupBox1.Controls.Add(Me.rbSettled)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        ' 
        ' rbVoided
        ' 
        resources.ApplyResources(Me.rbVoided, "rbVoided")
        Me.HelpProvider1.SetHelpKeyword(Me.rbVoided, resources.GetString("rbVoided.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbVoided, CType(resources.GetObject("rbVoided.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbVoided, resources.GetString("rbVoided.HelpString"))
        Me.rbVoided.Name = "rbVoided"
        Me.HelpProvider1.SetShowHelp(Me.rbVoided, CType(resources.GetObject("rbVoided.ShowHelp"), Boolean))
        Me.rbVoided.UseVisualStyleBackColor = True
        ' 
        ' rbSettled
        ' 
        resources.ApplyResources(Me.rbSettled, "rbSettled")
        Me.rbSettled.Checked = True
        Me.HelpProvider1.SetHelpKeyword(Me.rbSettled, resources.GetString("rbSettled.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbSettled, CType(resources.GetObject("rbSettled.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbSettled, resources.GetString("rbSettled.HelpString"))
        Me.rbSettled.Name = "rbSettled"
        Me.HelpProvider1.SetShowHelp(Me.rbSettled, CType(resources.GetObject("rbSettled.ShowHelp"), Boolean))
        Me.rbSettled.TabStop = True
        Me.rbSettled.UseVisualStyleBackColor = True
        ' 
        ' DateTimePicker2
        ' 
        resources.ApplyResources(Me.DateTimePicker2, "DateTimePicker2")
        Me.DateTimePicker2.Format = DateTimePickerFormat.Short
        Me.HelpProvider1.SetHelpKeyword(Me.DateTimePicker2, resources.GetString("DateTimePicker2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.DateTimePicker2, CType(resources.GetObject("DateTimePicker2.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.DateTimePicker2, resources.GetString("DateTimePicker2.HelpString"))
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.HelpProvider1.SetShowHelp(Me.DateTimePicker2, CType(resources.GetObject("DateTimePicker2.ShowHelp"), Boolean))
        ' 
        ' DateTimePicker1
        ' 
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Format = DateTimePickerFormat.Short
        Me.HelpProvider1.SetHelpKeyword(Me.DateTimePicker1, resources.GetString("DateTimePicker1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.DateTimePicker1, CType(resources.GetObject("DateTimePicker1.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.DateTimePicker1, resources.GetString("DateTimePicker1.HelpString"))
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.HelpProvider1.SetShowHelp(Me.DateTimePicker1, CType(resources.GetObject("DateTimePicker1.ShowHelp"), Boolean))
        ' 
        ' rbDateRange
        ' 
        resources.ApplyResources(Me.rbDateRange, "rbDateRange")
        Me.HelpProvider1.SetHelpKeyword(Me.rbDateRange, resources.GetString("rbDateRange.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbDateRange, CType(resources.GetObject("rbDateRange.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbDateRange, resources.GetString("rbDateRange.HelpString"))
        Me.rbDateRange.Name = "rbDateRange"
        Me.HelpProvider1.SetShowHelp(Me.rbDateRange, CType(resources.GetObject("rbDateRange.ShowHelp"), Boolean))
        Me.rbDateRange.UseVisualStyleBackColor = True
        ' 
        ' rblast7days
        ' 
        resources.ApplyResources(Me.rblast7days, "rblast7days")
        Me.HelpProvider1.SetHelpKeyword(Me.rblast7days, resources.GetString("rblast7days.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rblast7days, CType(resources.GetObject("rblast7days.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rblast7days, resources.GetString("rblast7days.HelpString"))
        Me.rblast7days.Name = "rblast7days"
        Me.HelpProvider1.SetShowHelp(Me.rblast7days, CType(resources.GetObject("rblast7days.ShowHelp"), Boolean))
        Me.rblast7days.UseVisualStyleBackColor = True
        ' 
        ' rbIeri
        ' 
        resources.ApplyResources(Me.rbIeri, "rbIeri")
        Me.HelpProvider1.SetHelpKeyword(Me.rbIeri, resources.GetString("rbIeri.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbIeri, CType(resources.GetObject("rbIeri.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbIeri, resources.GetString("rbIeri.HelpString"))
        Me.rbIeri.Name = "rbIeri"
        Me.HelpProvider1.SetShowHelp(Me.rbIeri, CType(resources.GetObject("rbIeri.ShowHelp"), Boolean))
        Me.rbIeri.UseVisualStyleBackColor = True
        ' 
        ' rbLast90
        ' 
        resources.ApplyResources(Me.rbLast90, "rbLast90")
        Me.HelpProvider1.SetHelpKeyword(Me.rbLast90, resources.GetString("rbLast90.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbLast90, CType(resources.GetObject("rbLast90.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbLast90, resources.GetString("rbLast90.HelpString"))
        Me.rbLast90.Name = "rbLast90"
        Me.HelpProvider1.SetShowHelp(Me.rbLast90, CType(resources.GetObject("rbLast90.ShowHelp"), Boolean))
        Me.rbLast90.UseVisualStyleBackColor = True
        ' 
        ' rbOggi
        ' 
        resources.ApplyResources(Me.rbOggi, "rbOggi")
        Me.rbOggi.Checked = True
        Me.HelpProvider1.SetHelpKeyword(Me.rbOggi, resources.GetString("rbOggi.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbOggi, CType(resources.GetObject("rbOggi.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbOggi, resources.GetString("rbOggi.HelpString"))
        Me.rbOggi.Name = "rbOggi"
        Me.HelpProvider1.SetShowHelp(Me.rbOggi, CType(resources.GetObject("rbOggi.ShowHelp"), Boolean))
        Me.rbOggi.TabStop = True
        Me.rbOggi.UseVisualStyleBackColor = True
        ' 
        ' lblRendValore
        ' 
        resources.ApplyResources(Me.lblRendValore, "lblRendValore")
        Me.HelpProvider1.SetHelpKeyword(Me.lblRendValore, resources.GetString("lblRendValore.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblRendValore, CType(resources.GetObject("lblRendValore.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblRendValore, resources.GetString("lblRendValore.HelpString"))
        Me.lblRendValore.Name = "lblRendValore"
        Me.HelpProvider1.SetShowHelp(Me.lblRendValore, CType(resources.GetObject("lblRendValore.ShowHelp"), Boolean))
        ' 
        ' lblrendtitolo
        ' 
        resources.ApplyResources(Me.lblrendtitolo, "lblrendtitolo")
        Me.HelpProvider1.SetHelpKeyword(Me.lblrendtitolo, resources.GetString("lblrendtitolo.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblrendtitolo, CType(resources.GetObject("lblrendtitolo.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblrendtitolo, resources.GetString("lblrendtitolo.HelpString"))
        Me.lblrendtitolo.Name = "lblrendtitolo"
        Me.HelpProvider1.SetShowHelp(Me.lblrendtitolo, CType(resources.GetObject("lblrendtitolo.ShowHelp"), Boolean))
        ' 
        ' lblNumTotScommesse
        ' 
        resources.ApplyResources(Me.lblNumTotScommesse, "lblNumTotScommesse")
        Me.HelpProvider1.SetHelpKeyword(Me.lblNumTotScommesse, resources.GetString("lblNumTotScommesse.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblNumTotScommesse, CType(resources.GetObject("lblNumTotScommesse.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblNumTotScommesse, resources.GetString("lblNumTotScommesse.HelpString"))
        Me.lblNumTotScommesse.Name = "lblNumTotScommesse"
        Me.HelpProvider1.SetShowHelp(Me.lblNumTotScommesse, CType(resources.GetObject("lblNumTotScommesse.ShowHelp"), Boolean))
        ' 
        ' BtnAggiornaChiuse
        ' 
        resources.ApplyResources(Me.BtnAggiornaChiuse, "BtnAggiornaChiuse")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnAggiornaChiuse, resources.GetString("BtnAggiornaChiuse.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnAggiornaChiuse, CType(resources.GetObject("BtnAggiornaChiuse.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnAggiornaChiuse, resources.GetString("BtnAggiornaChiuse.HelpString"))
        Me.BtnAggiornaChiuse.Name = "BtnAggiornaChiuse"
        Me.HelpProvider1.SetShowHelp(Me.BtnAggiornaChiuse, CType(resources.GetObject("BtnAggiornaChiuse.ShowHelp"), Boolean))
        Me.BtnAggiornaChiuse.UseVisualStyleBackColor = True
        ' 
        ' listchiuse
        ' 
        resources.ApplyResources(Me.listchiuse, "listchiuse")
        Me.listchiuse.Columns.AddRange(New ColumnHeader() {Me.CHTipoSport, Me.CHBetID, Me.CHTipoBet, Me.CHDataCreaz, Me.CHEventoCH, Me.CHMercatoCH, Me.CHSelezioneCH, Me.CHPBCH, Me.CHPersistCH, Me.CHQRICHCH, Me.CHStakeCH, Me.CHQUotaESEGCH, Me.CHDataesecCH, Me.CHEsitoCH, Me.CHPLCH, Me.CHValid, Me.CHTAG, Me.CHStrat, Me.CHPriceReduced})
        Me.listchiuse.FullRowSelect = True
        Me.listchiuse.GridLines = True
        Me.HelpProvider1.SetHelpKeyword(Me.listchiuse, resources.GetString("listchiuse.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.listchiuse, CType(resources.GetObject("listchiuse.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.listchiuse, resources.GetString("listchiuse.HelpString"))
        Me.listchiuse.MultiSelect = False
        Me.listchiuse.Name = "listchiuse"
        Me.listchiuse.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.listchiuse, CType(resources.GetObject("listchiuse.ShowHelp"), Boolean))
        Me.listchiuse.UseCompatibleStateImageBehavior = False
        Me.listchiuse.View = View.Details
        ' 
        ' CHTipoSport
        ' 
        resources.ApplyResources(Me.CHTipoSport, "CHTipoSport")
        ' 
        ' CHBetID
        ' 
        resources.ApplyResources(Me.CHBetID, "CHBetID")
        ' 
        ' CHTipoBet
        ' 
        resources.ApplyResources(Me.CHTipoBet, "CHTipoBet")
        ' 
        ' CHDataCreaz
        ' 
        resources.ApplyResources(Me.CHDataCreaz, "CHDataCreaz")
        ' 
        ' CHEventoCH
        ' 
        resources.ApplyResources(Me.CHEventoCH, "CHEventoCH")
        ' 
        ' CHMercatoCH
        ' 
        resources.ApplyResources(Me.CHMercatoCH, "CHMercatoCH")
        ' 
        ' CHSelezioneCH
        ' 
        resources.ApplyResources(Me.CHSelezioneCH, "CHSelezioneCH")
        ' 
        ' CHPBCH
        ' 
        resources.ApplyResources(Me.CHPBCH, "CHPBCH")
        ' 
        ' CHPersistCH
        ' 
        resources.ApplyResources(Me.CHPersistCH, "CHPersistCH")
        ' 
        ' CHQRICHCH
        ' 
        resources.ApplyResources(Me.CHQRICHCH, "CHQRICHCH")
        ' 
        ' CHStakeCH
        ' 
        resources.ApplyResources(Me.CHStakeCH, "CHStakeCH")
        ' 
        ' CHQUotaESEGCH
        ' 
        resources.ApplyResources(Me.CHQUotaESEGCH, "CHQUotaESEGCH")
        ' 
        ' CHDataesecCH
        ' 
        resources.ApplyResources(Me.CHDataesecCH, "CHDataesecCH")
        ' 
        ' CHEsitoCH
        ' 
        resources.ApplyResources(Me.CHEsitoCH, "CHEsitoCH")
        ' 
        ' CHPLCH
        ' 
        resources.ApplyResources(Me.CHPLCH, "CHPLCH")
        ' 
        ' CHValid
        ' 
        resources.ApplyResources(Me.CHValid, "CHValid")
        ' 
        ' CHTAG
        ' 
        resources.ApplyResources(Me.CHTAG, "CHTAG")
        ' 
        ' CHStrat
        ' 
        resources.ApplyResources(Me.CHStrat, "CHStrat")
        ' 
        ' CHPriceReduced
        ' 
        resources.ApplyResources(Me.CHPriceReduced, "CHPriceReduced")
        ' 
        ' TabPage1
        ' 
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.lbltotscommaperte)
        Me.TabPage1.Controls.Add(Me.BtnCancTutte)
        Me.TabPage1.Controls.Add(Me.listAttuali)
        Me.TabPage1.Controls.Add(Me.BtnAggiorna)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage1, resources.GetString("TabPage1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage1, CType(resources.GetObject("TabPage1.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage1, resources.GetString("TabPage1.HelpString"))
        Me.TabPage1.Name = "TabPage1"
        Me.HelpProvider1.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
        Me.TabPage1.UseVisualStyleBackColor = True
        ' 
        ' lbltotscommaperte
        ' 
        resources.ApplyResources(Me.lbltotscommaperte, "lbltotscommaperte")
        Me.HelpProvider1.SetHelpKeyword(Me.lbltotscommaperte, resources.GetString("lbltotscommaperte.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lbltotscommaperte, CType(resources.GetObject("lbltotscommaperte.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lbltotscommaperte, resources.GetString("lbltotscommaperte.HelpString"))
        Me.lbltotscommaperte.Name = "lbltotscommaperte"
        Me.HelpProvider1.SetShowHelp(Me.lbltotscommaperte, CType(resources.GetObject("lbltotscommaperte.ShowHelp"), Boolean))
        ' 
        ' BtnCancTutte
        ' 
        resources.ApplyResources(Me.BtnCancTutte, "BtnCancTutte")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnCancTutte, resources.GetString("BtnCancTutte.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnCancTutte, CType(resources.GetObject("BtnCancTutte.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnCancTutte, resources.GetString("BtnCancTutte.HelpString"))
        Me.BtnCancTutte.Name = "BtnCancTutte"
        Me.HelpProvider1.SetShowHelp(Me.BtnCancTutte, CType(resources.GetObject("BtnCancTutte.ShowHelp"), Boolean))
        Me.BtnCancTutte.UseVisualStyleBackColor = True
        ' 
        ' HelpProvider1
        ' 
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        ' 
        ' ToolStrip1
        ' 
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        Me.HelpProvider1.SetHelpKeyword(Me.ToolStrip1, resources.GetString("ToolStrip1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ToolStrip1, resources.GetString("ToolStrip1.HelpString"))
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.TSB_OnTop, Me.TSB_CopiaTab, Me.TSLSIMUL, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.TSDD_Strat, Me.ToolStripSeparator2, Me.TSB_Cancella, Me.ToolStripSeparator3})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        ' 
        ' TSB_OnTop
        ' 
        resources.ApplyResources(Me.TSB_OnTop, "TSB_OnTop")
        Me.TSB_OnTop.Alignment = ToolStripItemAlignment.Right
        Me.TSB_OnTop.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.TSB_OnTop.Name = "TSB_OnTop"
        ' 
        ' TSB_CopiaTab
        ' 
        resources.ApplyResources(Me.TSB_CopiaTab, "TSB_CopiaTab")
        Me.TSB_CopiaTab.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.TSB_CopiaTab.Name = "TSB_CopiaTab"
        ' 
        ' TSLSIMUL
        ' 
        resources.ApplyResources(Me.TSLSIMUL, "TSLSIMUL")
        Me.TSLSIMUL.Alignment = ToolStripItemAlignment.Right
        Me.TSLSIMUL.Name = "TSLSIMUL"
        ' 
        ' ToolStripSeparator1
        ' 
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        ' 
        ' ToolStripLabel1
        ' 
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        ' 
        ' TSDD_Strat
        ' 
        resources.ApplyResources(Me.TSDD_Strat, "TSDD_Strat")
        Me.TSDD_Strat.DisplayStyle = ToolStripItemDisplayStyle.Text
        Me.TSDD_Strat.Name = "TSDD_Strat"
        ' 
        ' ToolStripSeparator2
        ' 
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        ' 
        ' TSB_Cancella
        ' 
        resources.ApplyResources(Me.TSB_Cancella, "TSB_Cancella")
        Me.TSB_Cancella.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.TSB_Cancella.Name = "TSB_Cancella"
        ' 
        ' ToolStripSeparator3
        ' 
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        ' 
        ' frmOrdini
        ' 
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmOrdini"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
