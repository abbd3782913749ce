Partial Class frmOpzioni
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioni))
        lblIDTelegram.Name = "lblIDTelegram"
        Me.HelpProvider1.SetShowHelp(lblIDTelegram, CType(resources.GetObject("lblIDTelegram.ShowHelp"), Boolean))
        resources.ApplyResources(Me.chkModoTimer, "chkModoTimer")
        chkModoTimer.Name = "chkModoTimer"
        Me.HelpProvider1.SetShowHelp(chkModoTimer, CType(resources.GetObject("chkModoTimer.ShowHelp"), Boolean))
        Me.chkModoTimer.UseVisualStyleBackColor = True
        Me.GroupBox20.Controls.Add(Me.rbPercSaldo)
        Me.GroupBox20.Controls.Add(Me.rbPercEsposizione)
        resources.ApplyResources(Me.GroupBox20, "GroupBox20")
        Me.GroupBox20.Name = "GroupBox20"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox20, CType(resources.GetObject("GroupBox20.ShowHelp"), Boolean))
        Me.GroupBox20.TabStop = False
        resources.ApplyResources(Me.rbPercSaldo, "rbPercSaldo")
        Me.rbPercSaldo.Checked = True
        Me.rbPercSaldo.Name = "rbPercSaldo"
        Me.HelpProvider1.SetShowHelp(Me.rbPercSaldo, CType(resources.GetObject("rbPercSaldo.ShowHelp"), Boolean))
        Me.rbPercSaldo.TabStop = True
        Me.rbPercSaldo.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbPercEsposizione, "rbPercEsposizione")
        Me.rbPercEsposizione.Name = "rbPercEsposizione"
        Me.HelpProvider1.SetShowHelp(Me.rbPercEsposizione, CType(resources.GetObject("rbPercEsposizione.ShowHelp"), Boolean))
        Me.rbPercEsposizione.UseVisualStyleBackColor = True
        Me.GroupBox18.Controls.Add(Me.lblWOM3)
        Me.GroupBox18.Controls.Add(Me.lblWOM2)
        Me.GroupBox18.Controls.Add(Me.lblWOM1)
        Me.GroupBox18.Controls.Add(Me.rbWOM3)
        Me.GroupBox18.Controls.Add(Me.rbWOM2)
        Me.GroupBox18.Controls.Add(Me.rbWOM1)
        resources.ApplyResources(Me.GroupBox18, "GroupBox18")
        Me.GroupBox18.Name = "GroupBox18"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox18, CType(resources.GetObject("GroupBox18.ShowHelp"), Boolean))
        Me.GroupBox18.TabStop = False
        resources.ApplyResources(Me.lblWOM3, "lblWOM3")
        Me.lblWOM3.Name = "lblWOM3"
        Me.HelpProvider1.SetShowHelp(Me.lblWOM3, CType(resources.GetObject("lblWOM3.ShowHelp"), Boolean))
        resources.ApplyResources(Me.lblWOM2, "lblWOM2")
        Me.lblWOM2.Name = "lblWOM2"
        Me.HelpProvider1.SetShowHelp(Me.lblWOM2, CType(resources.GetObject("lblWOM2.ShowHelp"), Boolean))
        resources.ApplyResources(Me.lblWOM1, "lblWOM1")
        Me.lblWOM1.Name = "lblWOM1"
        Me.HelpProvider1.SetShowHelp(Me.lblWOM1, CType(resources.GetObject("lblWOM1.ShowHelp"), Boolean))
        resources.ApplyResources(Me.rbWOM3, "rbWOM3")
        Me.rbWOM3.Name = "rbWOM3"
        Me.HelpProvider1.SetShowHelp(Me.rbWOM3, CType(resources.GetObject("rbWOM3.ShowHelp"), Boolean))
        Me.rbWOM3.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbWOM2, "rbWOM2")
        Me.rbWOM2.Name = "rbWOM2"
        Me.HelpProvider1.SetShowHelp(Me.rbWOM2, CType(resources.GetObject("rbWOM2.ShowHelp"), Boolean))
        Me.rbWOM2.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbWOM1, "rbWOM1")
        Me.rbWOM1.Checked = True
        Me.rbWOM1.Name = "rbWOM1"
        Me.HelpProvider1.SetShowHelp(Me.rbWOM1, CType(resources.GetObject("rbWOM1.ShowHelp"), Boolean))
        Me.rbWOM1.TabStop = True
        Me.rbWOM1.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkConfermaChiusura, "chkConfermaChiusura")
        Me.chkConfermaChiusura.Name = "chkConfermaChiusura"
        Me.HelpProvider1.SetShowHelp(Me.chkConfermaChiusura, CType(resources.GetObject("chkConfermaChiusura.ShowHelp"), Boolean))
        Me.chkConfermaChiusura.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkplnetto, "chkplnetto")
        Me.chkplnetto.Name = "chkplnetto"
        Me.HelpProvider1.SetShowHelp(Me.chkplnetto, CType(resources.GetObject("chkplnetto.ShowHelp"), Boolean))
        Me.chkplnetto.UseVisualStyleBackColor = True
        Me.Page_Colori.Controls.Add(Me.GroupBox31)
        Me.Page_Colori.Controls.Add(Me.GroupBox14)
        Me.Page_Colori.Controls.Add(Me.BtnDefaultColors)
        Me.Page_Colori.Controls.Add(Me.GroupBox3)
        Me.Page_Colori.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.Page_Colori, "Page_Colori")
        Me.Page_Colori.Name = "Page_Colori"
        Me.HelpProvider1.SetShowHelp(Me.Page_Colori, CType(resources.GetObject("Page_Colori.ShowHelp"), Boolean))
        Me.Page_Colori.UseVisualStyleBackColor = True
        Me.GroupBox31.Controls.Add(Me.lvColoriTipoMercato)
        resources.ApplyResources(Me.GroupBox31, "GroupBox31")
        Me.GroupBox31.Name = "GroupBox31"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox31, CType(resources.GetObject("GroupBox31.ShowHelp"), Boolean))
        Me.GroupBox31.TabStop = False
        Me.lvColoriTipoMercato.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvColoriTipoMercato.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lvColoriTipoMercato.FullRowSelect = True
        Me.lvColoriTipoMercato.GridLines = True
        Me.lvColoriTipoMercato.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        resources.ApplyResources(Me.lvColoriTipoMercato, "lvColoriTipoMercato")
        Me.lvColoriTipoMercato.MultiSelect = False
        Me.lvColoriTipoMercato.Name = "lvColoriTipoMercato"
        Me.HelpProvider1.SetShowHelp(Me.lvColoriTipoMercato, CType(resources.GetObject("lvColoriTipoMercato.ShowHelp"), Boolean))
        Me.lvColoriTipoMercato.UseCompatibleStateImageBehavior = False
        Me.lvColoriTipoMercato.View = System.Windows.Forms.View.Details
        resources.ApplyResources(Me.ColumnHeader7, "ColumnHeader7")
        resources.ApplyResources(Me.ColumnHeader8, "ColumnHeader8")
        Me.GroupBox14.Controls.Add(Me.lvAltriColori)
        resources.ApplyResources(Me.GroupBox14, "GroupBox14")
        Me.GroupBox14.Name = "GroupBox14"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox14, CType(resources.GetObject("GroupBox14.ShowHelp"), Boolean))
        Me.GroupBox14.TabStop = False
        Me.lvAltriColori.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvAltriColori.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvAltriColori.FullRowSelect = True
        Me.lvAltriColori.GridLines = True
        Me.lvAltriColori.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        resources.ApplyResources(Me.lvAltriColori, "lvAltriColori")
        Me.lvAltriColori.MultiSelect = False
        Me.lvAltriColori.Name = "lvAltriColori"
        Me.HelpProvider1.SetShowHelp(Me.lvAltriColori, CType(resources.GetObject("lvAltriColori.ShowHelp"), Boolean))
        Me.lvAltriColori.UseCompatibleStateImageBehavior = False
        Me.lvAltriColori.View = System.Windows.Forms.View.Details
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        resources.ApplyResources(Me.ColumnHeader6, "ColumnHeader6")
        resources.ApplyResources(Me.BtnDefaultColors, "BtnDefaultColors")
        Me.BtnDefaultColors.Name = "BtnDefaultColors"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultColors, CType(resources.GetObject("BtnDefaultColors.ShowHelp"), Boolean))
        Me.BtnDefaultColors.UseVisualStyleBackColor = True
        Me.GroupBox3.Controls.Add(Me.lvColoriSel)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        Me.lvColoriSel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvColoriSel.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvColoriSel.FullRowSelect = True
        Me.lvColoriSel.GridLines = True
        Me.lvColoriSel.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        resources.ApplyResources(Me.lvColoriSel, "lvColoriSel")
        Me.lvColoriSel.MultiSelect = False
        Me.lvColoriSel.Name = "lvColoriSel"
        Me.HelpProvider1.SetShowHelp(Me.lvColoriSel, CType(resources.GetObject("lvColoriSel.ShowHelp"), Boolean))
        Me.lvColoriSel.UseCompatibleStateImageBehavior = False
        Me.lvColoriSel.View = System.Windows.Forms.View.Details
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        Me.GroupBox2.Controls.Add(Me.lvColoriGL)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        Me.lvColoriGL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvColoriGL.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvColoriGL.FullRowSelect = True
        Me.lvColoriGL.GridLines = True
        Me.lvColoriGL.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        resources.ApplyResources(Me.lvColoriGL, "lvColoriGL")
        Me.lvColoriGL.MultiSelect = False
        Me.lvColoriGL.Name = "lvColoriGL"
        Me.HelpProvider1.SetShowHelp(Me.lvColoriGL, CType(resources.GetObject("lvColoriGL.ShowHelp"), Boolean))
        Me.lvColoriGL.UseCompatibleStateImageBehavior = False
        Me.lvColoriGL.View = System.Windows.Forms.View.Details
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        Me.Page_FinestraMkt.Controls.Add(Me.GroupBox41)
        Me.Page_FinestraMkt.Controls.Add(Me.BtnDefaultMkt)
        Me.Page_FinestraMkt.Controls.Add(Me.gbSchedeFMKT)
        Me.Page_FinestraMkt.Controls.Add(Me.chkBarraProb)
        Me.Page_FinestraMkt.Controls.Add(Me.chkBarraPulsanti)
        Me.Page_FinestraMkt.Controls.Add(Me.chkBarraStato)
        Me.Page_FinestraMkt.Controls.Add(Me.GroupBox16)
        Me.Page_FinestraMkt.Controls.Add(Me.chkApriMktIngrandita)
        Me.Page_FinestraMkt.Controls.Add(Me.chkUnaFinestraMercato)
        Me.Page_FinestraMkt.Controls.Add(Me.GroupBox33)
        resources.ApplyResources(Me.Page_FinestraMkt, "Page_FinestraMkt")
        Me.Page_FinestraMkt.Name = "Page_FinestraMkt"
        Me.HelpProvider1.SetShowHelp(Me.Page_FinestraMkt, CType(resources.GetObject("Page_FinestraMkt.ShowHelp"), Boolean))
        Me.Page_FinestraMkt.UseVisualStyleBackColor = True
        Me.GroupBox41.Controls.Add(Me.Label50)
        Me.GroupBox41.Controls.Add(Me.BtnAddStrat)
        Me.GroupBox41.Controls.Add(Me.lvStratauto)
        Me.GroupBox41.Controls.Add(Me.BtnDelStrat)
        Me.GroupBox41.Controls.Add(Me.lblNomeStrat)
        Me.GroupBox41.Controls.Add(Me.BtnSelStrategia)
        Me.GroupBox41.Controls.Add(Me.Label49)
        Me.GroupBox41.Controls.Add(Me.CmbTipoMercato)
        Me.GroupBox41.Controls.Add(Me.Label48)
        resources.ApplyResources(Me.GroupBox41, "GroupBox41")
        Me.GroupBox41.Name = "GroupBox41"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox41, CType(resources.GetObject("GroupBox41.ShowHelp"), Boolean))
        Me.GroupBox41.TabStop = False
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        Me.HelpProvider1.SetShowHelp(Me.Label50, CType(resources.GetObject("Label50.ShowHelp"), Boolean))
        resources.ApplyResources(Me.BtnAddStrat, "BtnAddStrat")
        Me.BtnAddStrat.Name = "BtnAddStrat"
        Me.HelpProvider1.SetShowHelp(Me.BtnAddStrat, CType(resources.GetObject("BtnAddStrat.ShowHelp"), Boolean))
        Me.BtnAddStrat.UseVisualStyleBackColor = True
        Me.lvStratauto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvStratauto.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12, Me.ColumnHeader13})
        Me.lvStratauto.FullRowSelect = True
        Me.lvStratauto.GridLines = True
        Me.lvStratauto.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        resources.ApplyResources(Me.lvStratauto, "lvStratauto")
        Me.lvStratauto.MultiSelect = False
        Me.lvStratauto.Name = "lvStratauto"
        Me.HelpProvider1.SetShowHelp(Me.lvStratauto, CType(resources.GetObject("lvStratauto.ShowHelp"), Boolean))
        Me.lvStratauto.UseCompatibleStateImageBehavior = False
        Me.lvStratauto.View = System.Windows.Forms.View.Details
        resources.ApplyResources(Me.ColumnHeader12, "ColumnHeader12")
        resources.ApplyResources(Me.ColumnHeader13, "ColumnHeader13")
        resources.ApplyResources(Me.BtnDelStrat, "BtnDelStrat")
        Me.BtnDelStrat.Name = "BtnDelStrat"
        Me.HelpProvider1.SetShowHelp(Me.BtnDelStrat, CType(resources.GetObject("BtnDelStrat.ShowHelp"), Boolean))
        Me.BtnDelStrat.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblNomeStrat, "lblNomeStrat")
        Me.lblNomeStrat.Name = "lblNomeStrat"
        Me.HelpProvider1.SetShowHelp(Me.lblNomeStrat, CType(resources.GetObject("lblNomeStrat.ShowHelp"), Boolean))
        resources.ApplyResources(Me.BtnSelStrategia, "BtnSelStrategia")
        Me.BtnSelStrategia.Name = "BtnSelStrategia"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelStrategia, CType(resources.GetObject("BtnSelStrategia.ShowHelp"), Boolean))
        Me.BtnSelStrategia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        Me.HelpProvider1.SetShowHelp(Me.Label49, CType(resources.GetObject("Label49.ShowHelp"), Boolean))
        Me.CmbTipoMercato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoMercato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoMercato.FormattingEnabled = True
        Me.CmbTipoMercato.Items.AddRange(New Object() {resources.GetString("CmbTipoMercato.Items"), resources.GetString("CmbTipoMercato.Items1"), resources.GetString("CmbTipoMercato.Items2"), resources.GetString("CmbTipoMercato.Items3"), resources.GetString("CmbTipoMercato.Items4"), resources.GetString("CmbTipoMercato.Items5"), resources.GetString("CmbTipoMercato.Items6"), resources.GetString("CmbTipoMercato.Items7")})
        resources.ApplyResources(Me.CmbTipoMercato, "CmbTipoMercato")
        Me.CmbTipoMercato.Name = "CmbTipoMercato"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoMercato, CType(resources.GetObject("CmbTipoMercato.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        Me.HelpProvider1.SetShowHelp(Me.Label48, CType(resources.GetObject("Label48.ShowHelp"), Boolean))
        resources.ApplyResources(Me.BtnDefaultMkt, "BtnDefaultMkt")
        Me.BtnDefaultMkt.Name = "BtnDefaultMkt"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMkt, CType(resources.GetObject("BtnDefaultMkt.ShowHelp"), Boolean))
        Me.BtnDefaultMkt.UseVisualStyleBackColor = True
        Me.gbSchedeFMKT.Controls.Add(Me.chkFMKTPending)
        Me.gbSchedeFMKT.Controls.Add(Me.chkFMKTPredictor)
        Me.gbSchedeFMKT.Controls.Add(Me.chkFMKTSchedaRiepilogo)
        Me.gbSchedeFMKT.Controls.Add(Me.chkFMKTSchedaLog)
        Me.gbSchedeFMKT.Controls.Add(Me.chkFMKTSchedaStatistiche)
        Me.gbSchedeFMKT.Controls.Add(Me.chkFMKTSchedaLadder)
        Me.gbSchedeFMKT.Controls.Add(Me.chkFMKTSchedaTradescopio)
        resources.ApplyResources(Me.gbSchedeFMKT, "gbSchedeFMKT")
        Me.gbSchedeFMKT.Name = "gbSchedeFMKT"
        Me.HelpProvider1.SetShowHelp(Me.gbSchedeFMKT, CType(resources.GetObject("gbSchedeFMKT.ShowHelp"), Boolean))
        Me.gbSchedeFMKT.TabStop = False
        resources.ApplyResources(Me.chkFMKTPending, "chkFMKTPending")
        Me.chkFMKTPending.Name = "chkFMKTPending"
        Me.HelpProvider1.SetShowHelp(Me.chkFMKTPending, CType(resources.GetObject("chkFMKTPending.ShowHelp"), Boolean))
        Me.chkFMKTPending.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMKTPredictor, "chkFMKTPredictor")
        Me.chkFMKTPredictor.Name = "chkFMKTPredictor"
        Me.HelpProvider1.SetShowHelp(Me.chkFMKTPredictor, CType(resources.GetObject("chkFMKTPredictor.ShowHelp"), Boolean))
        Me.chkFMKTPredictor.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMKTSchedaRiepilogo, "chkFMKTSchedaRiepilogo")
        Me.chkFMKTSchedaRiepilogo.Name = "chkFMKTSchedaRiepilogo"
        Me.HelpProvider1.SetShowHelp(Me.chkFMKTSchedaRiepilogo, CType(resources.GetObject("chkFMKTSchedaRiepilogo.ShowHelp"), Boolean))
        Me.chkFMKTSchedaRiepilogo.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMKTSchedaLog, "chkFMKTSchedaLog")
        Me.chkFMKTSchedaLog.Name = "chkFMKTSchedaLog"
        Me.HelpProvider1.SetShowHelp(Me.chkFMKTSchedaLog, CType(resources.GetObject("chkFMKTSchedaLog.ShowHelp"), Boolean))
        Me.chkFMKTSchedaLog.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMKTSchedaStatistiche, "chkFMKTSchedaStatistiche")
        Me.chkFMKTSchedaStatistiche.Name = "chkFMKTSchedaStatistiche"
        Me.HelpProvider1.SetShowHelp(Me.chkFMKTSchedaStatistiche, CType(resources.GetObject("chkFMKTSchedaStatistiche.ShowHelp"), Boolean))
        Me.chkFMKTSchedaStatistiche.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMKTSchedaLadder, "chkFMKTSchedaLadder")
        Me.chkFMKTSchedaLadder.Name = "chkFMKTSchedaLadder"
        Me.HelpProvider1.SetShowHelp(Me.chkFMKTSchedaLadder, CType(resources.GetObject("chkFMKTSchedaLadder.ShowHelp"), Boolean))
        Me.chkFMKTSchedaLadder.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMKTSchedaTradescopio, "chkFMKTSchedaTradescopio")
        Me.chkFMKTSchedaTradescopio.Name = "chkFMKTSchedaTradescopio"
        Me.HelpProvider1.SetShowHelp(Me.chkFMKTSchedaTradescopio, CType(resources.GetObject("chkFMKTSchedaTradescopio.ShowHelp"), Boolean))
        Me.chkFMKTSchedaTradescopio.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkBarraProb, "chkBarraProb")
        Me.chkBarraProb.Name = "chkBarraProb"
        Me.HelpProvider1.SetShowHelp(Me.chkBarraProb, CType(resources.GetObject("chkBarraProb.ShowHelp"), Boolean))
        Me.chkBarraProb.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkBarraPulsanti, "chkBarraPulsanti")
        Me.chkBarraPulsanti.Name = "chkBarraPulsanti"
        Me.HelpProvider1.SetShowHelp(Me.chkBarraPulsanti, CType(resources.GetObject("chkBarraPulsanti.ShowHelp"), Boolean))
        Me.chkBarraPulsanti.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkBarraStato, "chkBarraStato")
        Me.chkBarraStato.Name = "chkBarraStato"
        Me.HelpProvider1.SetShowHelp(Me.chkBarraStato, CType(resources.GetObject("chkBarraStato.ShowHelp"), Boolean))
        Me.chkBarraStato.UseVisualStyleBackColor = True
        Me.GroupBox16.Controls.Add(Me.lblCompactModes)
        Me.GroupBox16.Controls.Add(Me.rbOpenSoloTS)
        Me.GroupBox16.Controls.Add(Me.rbOpenSoloGriglia)
        Me.GroupBox16.Controls.Add(Me.rbOpenSoloLadder)
        Me.GroupBox16.Controls.Add(Me.rbOpenTraderscopio)
        Me.GroupBox16.Controls.Add(Me.rbOpenLadder)
        Me.GroupBox16.Controls.Add(Me.rbOpenGrid)
        resources.ApplyResources(Me.GroupBox16, "GroupBox16")
        Me.GroupBox16.Name = "GroupBox16"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox16, CType(resources.GetObject("GroupBox16.ShowHelp"), Boolean))
        Me.GroupBox16.TabStop = False
        resources.ApplyResources(Me.lblCompactModes, "lblCompactModes")
        Me.lblCompactModes.Name = "lblCompactModes"
        Me.HelpProvider1.SetShowHelp(Me.lblCompactModes, CType(resources.GetObject("lblCompactModes.ShowHelp"), Boolean))
        resources.ApplyResources(Me.rbOpenSoloTS, "rbOpenSoloTS")
        Me.rbOpenSoloTS.Name = "rbOpenSoloTS"
        Me.HelpProvider1.SetShowHelp(Me.rbOpenSoloTS, CType(resources.GetObject("rbOpenSoloTS.ShowHelp"), Boolean))
        Me.rbOpenSoloTS.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbOpenSoloGriglia, "rbOpenSoloGriglia")
        Me.rbOpenSoloGriglia.Name = "rbOpenSoloGriglia"
        Me.HelpProvider1.SetShowHelp(Me.rbOpenSoloGriglia, CType(resources.GetObject("rbOpenSoloGriglia.ShowHelp"), Boolean))
        Me.rbOpenSoloGriglia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbOpenSoloLadder, "rbOpenSoloLadder")
        Me.rbOpenSoloLadder.Name = "rbOpenSoloLadder"
        Me.HelpProvider1.SetShowHelp(Me.rbOpenSoloLadder, CType(resources.GetObject("rbOpenSoloLadder.ShowHelp"), Boolean))
        Me.rbOpenSoloLadder.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbOpenTraderscopio, "rbOpenTraderscopio")
        Me.rbOpenTraderscopio.Name = "rbOpenTraderscopio"
        Me.HelpProvider1.SetShowHelp(Me.rbOpenTraderscopio, CType(resources.GetObject("rbOpenTraderscopio.ShowHelp"), Boolean))
        Me.rbOpenTraderscopio.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbOpenLadder, "rbOpenLadder")
        Me.rbOpenLadder.Name = "rbOpenLadder"
        Me.HelpProvider1.SetShowHelp(Me.rbOpenLadder, CType(resources.GetObject("rbOpenLadder.ShowHelp"), Boolean))
        Me.rbOpenLadder.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbOpenGrid, "rbOpenGrid")
        Me.rbOpenGrid.Checked = True
        Me.rbOpenGrid.Name = "rbOpenGrid"
        Me.HelpProvider1.SetShowHelp(Me.rbOpenGrid, CType(resources.GetObject("rbOpenGrid.ShowHelp"), Boolean))
        Me.rbOpenGrid.TabStop = True
        Me.rbOpenGrid.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkApriMktIngrandita, "chkApriMktIngrandita")
        Me.chkApriMktIngrandita.Name = "chkApriMktIngrandita"
        Me.HelpProvider1.SetShowHelp(Me.chkApriMktIngrandita, CType(resources.GetObject("chkApriMktIngrandita.ShowHelp"), Boolean))
        Me.chkApriMktIngrandita.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkUnaFinestraMercato, "chkUnaFinestraMercato")
        Me.chkUnaFinestraMercato.Name = "chkUnaFinestraMercato"
        Me.HelpProvider1.SetShowHelp(Me.chkUnaFinestraMercato, CType(resources.GetObject("chkUnaFinestraMercato.ShowHelp"), Boolean))
        Me.chkUnaFinestraMercato.UseVisualStyleBackColor = True
        Me.GroupBox33.Controls.Add(Me.chkFMmostraLastSusp)
        Me.GroupBox33.Controls.Add(Me.chkFMmostraAbbinate)
        Me.GroupBox33.Controls.Add(Me.chkFMFreqAgg)
        Me.GroupBox33.Controls.Add(Me.chkFMmostraStato)
        Me.GroupBox33.Controls.Add(Me.chkFMmostraLiq)
        Me.GroupBox33.Controls.Add(Me.chkFMmostraMaxMinPL)
        Me.GroupBox33.Controls.Add(Me.chkFMmostraLastUpdate)
        Me.GroupBox33.Controls.Add(Me.chkFMmostraBetDelay)
        resources.ApplyResources(Me.GroupBox33, "GroupBox33")
        Me.GroupBox33.Name = "GroupBox33"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox33, CType(resources.GetObject("GroupBox33.ShowHelp"), Boolean))
        Me.GroupBox33.TabStop = False
        resources.ApplyResources(Me.chkFMmostraLastSusp, "chkFMmostraLastSusp")
        Me.chkFMmostraLastSusp.Name = "chkFMmostraLastSusp"
        Me.HelpProvider1.SetShowHelp(Me.chkFMmostraLastSusp, CType(resources.GetObject("chkFMmostraLastSusp.ShowHelp"), Boolean))
        Me.chkFMmostraLastSusp.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMmostraAbbinate, "chkFMmostraAbbinate")
        Me.chkFMmostraAbbinate.Name = "chkFMmostraAbbinate"
        Me.HelpProvider1.SetShowHelp(Me.chkFMmostraAbbinate, CType(resources.GetObject("chkFMmostraAbbinate.ShowHelp"), Boolean))
        Me.chkFMmostraAbbinate.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMFreqAgg, "chkFMFreqAgg")
        Me.chkFMFreqAgg.Name = "chkFMFreqAgg"
        Me.HelpProvider1.SetShowHelp(Me.chkFMFreqAgg, CType(resources.GetObject("chkFMFreqAgg.ShowHelp"), Boolean))
        Me.chkFMFreqAgg.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMmostraStato, "chkFMmostraStato")
        Me.chkFMmostraStato.Name = "chkFMmostraStato"
        Me.HelpProvider1.SetShowHelp(Me.chkFMmostraStato, CType(resources.GetObject("chkFMmostraStato.ShowHelp"), Boolean))
        Me.chkFMmostraStato.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMmostraLiq, "chkFMmostraLiq")
        Me.chkFMmostraLiq.Name = "chkFMmostraLiq"
        Me.HelpProvider1.SetShowHelp(Me.chkFMmostraLiq, CType(resources.GetObject("chkFMmostraLiq.ShowHelp"), Boolean))
        Me.chkFMmostraLiq.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMmostraMaxMinPL, "chkFMmostraMaxMinPL")
        Me.chkFMmostraMaxMinPL.Name = "chkFMmostraMaxMinPL"
        Me.HelpProvider1.SetShowHelp(Me.chkFMmostraMaxMinPL, CType(resources.GetObject("chkFMmostraMaxMinPL.ShowHelp"), Boolean))
        Me.chkFMmostraMaxMinPL.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMmostraLastUpdate, "chkFMmostraLastUpdate")
        Me.chkFMmostraLastUpdate.Name = "chkFMmostraLastUpdate"
        Me.HelpProvider1.SetShowHelp(Me.chkFMmostraLastUpdate, CType(resources.GetObject("chkFMmostraLastUpdate.ShowHelp"), Boolean))
        Me.chkFMmostraLastUpdate.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkFMmostraBetDelay, "chkFMmostraBetDelay")
        Me.chkFMmostraBetDelay.Name = "chkFMmostraBetDelay"
        Me.HelpProvider1.SetShowHelp(Me.chkFMmostraBetDelay, CType(resources.GetObject("chkFMmostraBetDelay.ShowHelp"), Boolean))
        Me.chkFMmostraBetDelay.UseVisualStyleBackColor = True
        Me.Page_Griglia.Controls.Add(Me.chkCellsBlinkOn)
        Me.Page_Griglia.Controls.Add(Me.BtnDefaultGrid)
        Me.Page_Griglia.Controls.Add(Me.chkGrigliaPrevisioneEsito)
        Me.Page_Griglia.Controls.Add(Me.ChkRigaTitoliGriglia)
        Me.Page_Griglia.Controls.Add(Me.chkGrigliaNascSel)
        Me.Page_Griglia.Controls.Add(Me.chkGridColoreNome)
        Me.Page_Griglia.Controls.Add(Me.gbColonneGriglia)
        Me.Page_Griglia.Controls.Add(Me.gbGrigliaClick)
        Me.Page_Griglia.Controls.Add(Me.grGraficoGriglia)
        Me.Page_Griglia.Controls.Add(Me.chkProgressivoGriglia)
        Me.Page_Griglia.Controls.Add(Me.chkGrigliaMostraSc)
        Me.Page_Griglia.Controls.Add(Me.chkPulsantiStakeGriglia)
        Me.Page_Griglia.Controls.Add(Me.Label2)
        Me.Page_Griglia.Controls.Add(Me.UDNColBanca)
        Me.Page_Griglia.Controls.Add(Me.UDNColPunta)
        Me.Page_Griglia.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.Page_Griglia, "Page_Griglia")
        Me.Page_Griglia.Name = "Page_Griglia"
        Me.HelpProvider1.SetShowHelp(Me.Page_Griglia, CType(resources.GetObject("Page_Griglia.ShowHelp"), Boolean))
        Me.Page_Griglia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkCellsBlinkOn, "chkCellsBlinkOn")
        Me.chkCellsBlinkOn.Name = "chkCellsBlinkOn"
        Me.HelpProvider1.SetShowHelp(Me.chkCellsBlinkOn, CType(resources.GetObject("chkCellsBlinkOn.ShowHelp"), Boolean))
        Me.chkCellsBlinkOn.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.BtnDefaultGrid, "BtnDefaultGrid")
        Me.BtnDefaultGrid.Name = "BtnDefaultGrid"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultGrid, CType(resources.GetObject("BtnDefaultGrid.ShowHelp"), Boolean))
        Me.BtnDefaultGrid.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGrigliaPrevisioneEsito, "chkGrigliaPrevisioneEsito")
        Me.chkGrigliaPrevisioneEsito.Name = "chkGrigliaPrevisioneEsito"
        Me.HelpProvider1.SetShowHelp(Me.chkGrigliaPrevisioneEsito, CType(resources.GetObject("chkGrigliaPrevisioneEsito.ShowHelp"), Boolean))
        Me.chkGrigliaPrevisioneEsito.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.ChkRigaTitoliGriglia, "ChkRigaTitoliGriglia")
        Me.ChkRigaTitoliGriglia.Name = "ChkRigaTitoliGriglia"
        Me.HelpProvider1.SetShowHelp(Me.ChkRigaTitoliGriglia, CType(resources.GetObject("ChkRigaTitoliGriglia.ShowHelp"), Boolean))
        Me.ChkRigaTitoliGriglia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGrigliaNascSel, "chkGrigliaNascSel")
        Me.chkGrigliaNascSel.Name = "chkGrigliaNascSel"
        Me.HelpProvider1.SetShowHelp(Me.chkGrigliaNascSel, CType(resources.GetObject("chkGrigliaNascSel.ShowHelp"), Boolean))
        Me.chkGrigliaNascSel.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGridColoreNome, "chkGridColoreNome")
        Me.chkGridColoreNome.Name = "chkGridColoreNome"
        Me.HelpProvider1.SetShowHelp(Me.chkGridColoreNome, CType(resources.GetObject("chkGridColoreNome.ShowHelp"), Boolean))
        Me.chkGridColoreNome.UseVisualStyleBackColor = True
        Me.gbColonneGriglia.Controls.Add(Me.Label42)
        Me.gbColonneGriglia.Controls.Add(Me.Label43)
        Me.gbColonneGriglia.Controls.Add(Me.NUD_Scalper_Lay)
        Me.gbColonneGriglia.Controls.Add(Me.Label41)
        Me.gbColonneGriglia.Controls.Add(Me.Label40)
        Me.gbColonneGriglia.Controls.Add(Me.NUD_Scalper_Back)
        Me.gbColonneGriglia.Controls.Add(Me.lblOffsetScalper)
        Me.gbColonneGriglia.Controls.Add(Me.chkGrigliaColScalper)
        Me.gbColonneGriglia.Controls.Add(Me.chkGridColPulsCandle)
        Me.gbColonneGriglia.Controls.Add(Me.chkAutomazioneGriglia)
        Me.gbColonneGriglia.Controls.Add(Me.chkGridColUQS)
        Me.gbColonneGriglia.Controls.Add(Me.chkGridColVolumi)
        Me.gbColonneGriglia.Controls.Add(Me.chkGraficoGriglia)
        Me.gbColonneGriglia.Controls.Add(Me.chkGridShowWOM)
        resources.ApplyResources(Me.gbColonneGriglia, "gbColonneGriglia")
        Me.gbColonneGriglia.Name = "gbColonneGriglia"
        Me.HelpProvider1.SetShowHelp(Me.gbColonneGriglia, CType(resources.GetObject("gbColonneGriglia.ShowHelp"), Boolean))
        Me.gbColonneGriglia.TabStop = False
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        Me.HelpProvider1.SetShowHelp(Me.Label42, CType(resources.GetObject("Label42.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        Me.HelpProvider1.SetShowHelp(Me.Label43, CType(resources.GetObject("Label43.ShowHelp"), Boolean))
        resources.ApplyResources(Me.NUD_Scalper_Lay, "NUD_Scalper_Lay")
        Me.NUD_Scalper_Lay.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUD_Scalper_Lay.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.NUD_Scalper_Lay.Name = "NUD_Scalper_Lay"
        Me.HelpProvider1.SetShowHelp(Me.NUD_Scalper_Lay, CType(resources.GetObject("NUD_Scalper_Lay.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        Me.HelpProvider1.SetShowHelp(Me.Label41, CType(resources.GetObject("Label41.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        Me.HelpProvider1.SetShowHelp(Me.Label40, CType(resources.GetObject("Label40.ShowHelp"), Boolean))
        resources.ApplyResources(Me.NUD_Scalper_Back, "NUD_Scalper_Back")
        Me.NUD_Scalper_Back.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUD_Scalper_Back.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.NUD_Scalper_Back.Name = "NUD_Scalper_Back"
        Me.HelpProvider1.SetShowHelp(Me.NUD_Scalper_Back, CType(resources.GetObject("NUD_Scalper_Back.ShowHelp"), Boolean))
        resources.ApplyResources(Me.lblOffsetScalper, "lblOffsetScalper")
        Me.lblOffsetScalper.Name = "lblOffsetScalper"
        Me.HelpProvider1.SetShowHelp(Me.lblOffsetScalper, CType(resources.GetObject("lblOffsetScalper.ShowHelp"), Boolean))
        resources.ApplyResources(Me.chkGrigliaColScalper, "chkGrigliaColScalper")
        Me.chkGrigliaColScalper.Name = "chkGrigliaColScalper"
        Me.HelpProvider1.SetShowHelp(Me.chkGrigliaColScalper, CType(resources.GetObject("chkGrigliaColScalper.ShowHelp"), Boolean))
        Me.chkGrigliaColScalper.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGridColPulsCandle, "chkGridColPulsCandle")
        Me.chkGridColPulsCandle.Name = "chkGridColPulsCandle"
        Me.HelpProvider1.SetShowHelp(Me.chkGridColPulsCandle, CType(resources.GetObject("chkGridColPulsCandle.ShowHelp"), Boolean))
        Me.chkGridColPulsCandle.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkAutomazioneGriglia, "chkAutomazioneGriglia")
        Me.chkAutomazioneGriglia.Name = "chkAutomazioneGriglia"
        Me.HelpProvider1.SetShowHelp(Me.chkAutomazioneGriglia, CType(resources.GetObject("chkAutomazioneGriglia.ShowHelp"), Boolean))
        Me.chkAutomazioneGriglia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGridColUQS, "chkGridColUQS")
        Me.chkGridColUQS.Name = "chkGridColUQS"
        Me.HelpProvider1.SetShowHelp(Me.chkGridColUQS, CType(resources.GetObject("chkGridColUQS.ShowHelp"), Boolean))
        Me.chkGridColUQS.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGridColVolumi, "chkGridColVolumi")
        Me.chkGridColVolumi.Name = "chkGridColVolumi"
        Me.HelpProvider1.SetShowHelp(Me.chkGridColVolumi, CType(resources.GetObject("chkGridColVolumi.ShowHelp"), Boolean))
        Me.chkGridColVolumi.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGraficoGriglia, "chkGraficoGriglia")
        Me.chkGraficoGriglia.Name = "chkGraficoGriglia"
        Me.HelpProvider1.SetShowHelp(Me.chkGraficoGriglia, CType(resources.GetObject("chkGraficoGriglia.ShowHelp"), Boolean))
        Me.chkGraficoGriglia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGridShowWOM, "chkGridShowWOM")
        Me.chkGridShowWOM.Name = "chkGridShowWOM"
        Me.HelpProvider1.SetShowHelp(Me.chkGridShowWOM, CType(resources.GetObject("chkGridShowWOM.ShowHelp"), Boolean))
        Me.chkGridShowWOM.UseVisualStyleBackColor = True
        Me.gbGrigliaClick.Controls.Add(Me.rbProponi)
        Me.gbGrigliaClick.Controls.Add(Me.rbAbbina)
        resources.ApplyResources(Me.gbGrigliaClick, "gbGrigliaClick")
        Me.gbGrigliaClick.Name = "gbGrigliaClick"
        Me.HelpProvider1.SetShowHelp(Me.gbGrigliaClick, CType(resources.GetObject("gbGrigliaClick.ShowHelp"), Boolean))
        Me.gbGrigliaClick.TabStop = False
        resources.ApplyResources(Me.rbProponi, "rbProponi")
        Me.rbProponi.Name = "rbProponi"
        Me.HelpProvider1.SetShowHelp(Me.rbProponi, CType(resources.GetObject("rbProponi.ShowHelp"), Boolean))
        Me.rbProponi.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbAbbina, "rbAbbina")
        Me.rbAbbina.Checked = True
        Me.rbAbbina.Name = "rbAbbina"
        Me.HelpProvider1.SetShowHelp(Me.rbAbbina, CType(resources.GetObject("rbAbbina.ShowHelp"), Boolean))
        Me.rbAbbina.TabStop = True
        Me.rbAbbina.UseVisualStyleBackColor = True
        Me.grGraficoGriglia.Controls.Add(Me.lbltipograficogrid)
        Me.grGraficoGriglia.Controls.Add(Me.cmbTimeFrameGriglia)
        Me.grGraficoGriglia.Controls.Add(Me.rbGraficoGrigliaBarre)
        Me.grGraficoGriglia.Controls.Add(Me.Label26)
        Me.grGraficoGriglia.Controls.Add(Me.rbGraficoGrigliaLinee)
        resources.ApplyResources(Me.grGraficoGriglia, "grGraficoGriglia")
        Me.grGraficoGriglia.Name = "grGraficoGriglia"
        Me.HelpProvider1.SetShowHelp(Me.grGraficoGriglia, CType(resources.GetObject("grGraficoGriglia.ShowHelp"), Boolean))
        Me.grGraficoGriglia.TabStop = False
        resources.ApplyResources(Me.lbltipograficogrid, "lbltipograficogrid")
        Me.lbltipograficogrid.Name = "lbltipograficogrid"
        Me.HelpProvider1.SetShowHelp(Me.lbltipograficogrid, CType(resources.GetObject("lbltipograficogrid.ShowHelp"), Boolean))
        Me.cmbTimeFrameGriglia.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTimeFrameGriglia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeFrameGriglia.FormattingEnabled = True
        Me.cmbTimeFrameGriglia.Items.AddRange(New Object() {resources.GetString("cmbTimeFrameGriglia.Items"), resources.GetString("cmbTimeFrameGriglia.Items1"), resources.GetString("cmbTimeFrameGriglia.Items2"), resources.GetString("cmbTimeFrameGriglia.Items3"), resources.GetString("cmbTimeFrameGriglia.Items4"), resources.GetString("cmbTimeFrameGriglia.Items5"), resources.GetString("cmbTimeFrameGriglia.Items6"), resources.GetString("cmbTimeFrameGriglia.Items7")})
        resources.ApplyResources(Me.cmbTimeFrameGriglia, "cmbTimeFrameGriglia")
        Me.cmbTimeFrameGriglia.Name = "cmbTimeFrameGriglia"
        Me.HelpProvider1.SetShowHelp(Me.cmbTimeFrameGriglia, CType(resources.GetObject("cmbTimeFrameGriglia.ShowHelp"), Boolean))
        resources.ApplyResources(Me.rbGraficoGrigliaBarre, "rbGraficoGrigliaBarre")
        Me.rbGraficoGrigliaBarre.Checked = True
        Me.rbGraficoGrigliaBarre.Name = "rbGraficoGrigliaBarre"
        Me.HelpProvider1.SetShowHelp(Me.rbGraficoGrigliaBarre, CType(resources.GetObject("rbGraficoGrigliaBarre.ShowHelp"), Boolean))
        Me.rbGraficoGrigliaBarre.TabStop = True
        Me.rbGraficoGrigliaBarre.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        Me.HelpProvider1.SetShowHelp(Me.Label26, CType(resources.GetObject("Label26.ShowHelp"), Boolean))
        resources.ApplyResources(Me.rbGraficoGrigliaLinee, "rbGraficoGrigliaLinee")
        Me.rbGraficoGrigliaLinee.Name = "rbGraficoGrigliaLinee"
        Me.HelpProvider1.SetShowHelp(Me.rbGraficoGrigliaLinee, CType(resources.GetObject("rbGraficoGrigliaLinee.ShowHelp"), Boolean))
        Me.rbGraficoGrigliaLinee.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkProgressivoGriglia, "chkProgressivoGriglia")
        Me.chkProgressivoGriglia.Name = "chkProgressivoGriglia"
        Me.HelpProvider1.SetShowHelp(Me.chkProgressivoGriglia, CType(resources.GetObject("chkProgressivoGriglia.ShowHelp"), Boolean))
        Me.chkProgressivoGriglia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGrigliaMostraSc, "chkGrigliaMostraSc")
        Me.chkGrigliaMostraSc.Name = "chkGrigliaMostraSc"
        Me.HelpProvider1.SetShowHelp(Me.chkGrigliaMostraSc, CType(resources.GetObject("chkGrigliaMostraSc.ShowHelp"), Boolean))
        Me.chkGrigliaMostraSc.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkPulsantiStakeGriglia, "chkPulsantiStakeGriglia")
        Me.chkPulsantiStakeGriglia.Name = "chkPulsantiStakeGriglia"
        Me.HelpProvider1.SetShowHelp(Me.chkPulsantiStakeGriglia, CType(resources.GetObject("chkPulsantiStakeGriglia.ShowHelp"), Boolean))
        Me.chkPulsantiStakeGriglia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        resources.ApplyResources(Me.UDNColBanca, "UDNColBanca")
        Me.UDNColBanca.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.UDNColBanca.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UDNColBanca.Name = "UDNColBanca"
        Me.HelpProvider1.SetShowHelp(Me.UDNColBanca, CType(resources.GetObject("UDNColBanca.ShowHelp"), Boolean))
        Me.UDNColBanca.Value = New Decimal(New Integer() {3, 0, 0, 0})
    End Sub

End Class
