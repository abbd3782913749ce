Partial Class frmOpzioni
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioni))
        GroupEventiBarraTempi.Controls.Add(chkEventiVar)
        GroupEventiBarraTempi.Controls.Add(chkEventiCorners)
        GroupEventiBarraTempi.Controls.Add(ChkEventiSostituzioni)
        GroupEventiBarraTempi.Controls.Add(chkEventiTiri)
        GroupEventiBarraTempi.Controls.Add(chkEventiCartellini)
        GroupEventiBarraTempi.Controls.Add(chkEventiGoals)
        resources.ApplyResources(GroupEventiBarraTempi, "GroupEventiBarraTempi")
        GroupEventiBarraTempi.Name = "GroupEventiBarraTempi"
        HelpProvider1.SetShowHelp(GroupEventiBarraTempi, CType(resources.GetObject("GroupEventiBarraTempi.ShowHelp"), Boolean))
        GroupEventiBarraTempi.TabStop = False
        '
        'chkEventiVar
        '
        resources.ApplyResources(chkEventiVar, "chkEventiVar")
        chkEventiVar.Name = "chkEventiVar"
        HelpProvider1.SetShowHelp(chkEventiVar, CType(resources.GetObject("chkEventiVar.ShowHelp"), Boolean))
        chkEventiVar.UseVisualStyleBackColor = True
        '
        'chkEventiCorners
        '
        resources.ApplyResources(chkEventiCorners, "chkEventiCorners")
        chkEventiCorners.Name = "chkEventiCorners"
        HelpProvider1.SetShowHelp(chkEventiCorners, CType(resources.GetObject("chkEventiCorners.ShowHelp"), Boolean))
        chkEventiCorners.UseVisualStyleBackColor = True
        '
        'ChkEventiSostituzioni
        '
        resources.ApplyResources(ChkEventiSostituzioni, "ChkEventiSostituzioni")
        ChkEventiSostituzioni.Name = "ChkEventiSostituzioni"
        HelpProvider1.SetShowHelp(ChkEventiSostituzioni, CType(resources.GetObject("ChkEventiSostituzioni.ShowHelp"), Boolean))
        ChkEventiSostituzioni.UseVisualStyleBackColor = True
        '
        'chkEventiTiri
        '
        resources.ApplyResources(chkEventiTiri, "chkEventiTiri")
        chkEventiTiri.Name = "chkEventiTiri"
        HelpProvider1.SetShowHelp(chkEventiTiri, CType(resources.GetObject("chkEventiTiri.ShowHelp"), Boolean))
        chkEventiTiri.UseVisualStyleBackColor = True
        '
        'chkEventiCartellini
        '
        resources.ApplyResources(chkEventiCartellini, "chkEventiCartellini")
        chkEventiCartellini.Name = "chkEventiCartellini"
        HelpProvider1.SetShowHelp(chkEventiCartellini, CType(resources.GetObject("chkEventiCartellini.ShowHelp"), Boolean))
        chkEventiCartellini.UseVisualStyleBackColor = True
        '
        'chkEventiGoals
        '
        resources.ApplyResources(chkEventiGoals, "chkEventiGoals")
        chkEventiGoals.Name = "chkEventiGoals"
        HelpProvider1.SetShowHelp(chkEventiGoals, CType(resources.GetObject("chkEventiGoals.ShowHelp"), Boolean))
        chkEventiGoals.UseVisualStyleBackColor = True
        '
        'chkScoreBar
        '
        resources.ApplyResources(chkScoreBar, "chkScoreBar")
        chkScoreBar.Name = "chkScoreBar"
        HelpProvider1.SetShowHelp(chkScoreBar, CType(resources.GetObject("chkScoreBar.ShowHelp"), Boolean))
        chkScoreBar.UseVisualStyleBackColor = True
        '
        'chkTimeBar
        '
        resources.ApplyResources(chkTimeBar, "chkTimeBar")
        chkTimeBar.Name = "chkTimeBar"
        HelpProvider1.SetShowHelp(chkTimeBar, CType(resources.GetObject("chkTimeBar.ShowHelp"), Boolean))
        chkTimeBar.UseVisualStyleBackColor = True
        '
        'Page_ShortCuts
        '
        Page_ShortCuts.Controls.Add(BtnSC_Default)
        Page_ShortCuts.Controls.Add(gbShortCut)
        Page_ShortCuts.Controls.Add(lvShortCuts)
        resources.ApplyResources(Page_ShortCuts, "Page_ShortCuts")
        Page_ShortCuts.Name = "Page_ShortCuts"
        HelpProvider1.SetShowHelp(Page_ShortCuts, CType(resources.GetObject("Page_ShortCuts.ShowHelp"), Boolean))
        Page_ShortCuts.UseVisualStyleBackColor = True
        '
        'BtnSC_Default
        '
        resources.ApplyResources(BtnSC_Default, "BtnSC_Default")
        BtnSC_Default.Name = "BtnSC_Default"
        HelpProvider1.SetShowHelp(BtnSC_Default, CType(resources.GetObject("BtnSC_Default.ShowHelp"), Boolean))
        BtnSC_Default.UseVisualStyleBackColor = True
        '
        'gbShortCut
        '
        resources.ApplyResources(gbShortCut, "gbShortCut")
        gbShortCut.Controls.Add(lbldescrSC)
        gbShortCut.Controls.Add(BtnSetSC)
        gbShortCut.Controls.Add(txtSC_Key)
        gbShortCut.Controls.Add(chkSC_ALT)
        gbShortCut.Controls.Add(chkSC_CTRL)
        gbShortCut.Controls.Add(chkSC_SHIFT)
        gbShortCut.Name = "gbShortCut"
        HelpProvider1.SetShowHelp(gbShortCut, CType(resources.GetObject("gbShortCut.ShowHelp"), Boolean))
        gbShortCut.TabStop = False
        '
        'lbldescrSC
        '
        resources.ApplyResources(lbldescrSC, "lbldescrSC")
        lbldescrSC.Name = "lbldescrSC"
        HelpProvider1.SetShowHelp(lbldescrSC, CType(resources.GetObject("lbldescrSC.ShowHelp"), Boolean))
        '
        'BtnSetSC
        '
        resources.ApplyResources(BtnSetSC, "BtnSetSC")
        BtnSetSC.Name = "BtnSetSC"
        HelpProvider1.SetShowHelp(BtnSetSC, CType(resources.GetObject("BtnSetSC.ShowHelp"), Boolean))
        BtnSetSC.UseVisualStyleBackColor = True
        '
        'txtSC_Key
        '
        txtSC_Key.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(txtSC_Key, "txtSC_Key")
        txtSC_Key.Name = "txtSC_Key"
        txtSC_Key.ReadOnly = True
        HelpProvider1.SetShowHelp(txtSC_Key, CType(resources.GetObject("txtSC_Key.ShowHelp"), Boolean))
        '
        'chkSC_ALT
        '
        resources.ApplyResources(chkSC_ALT, "chkSC_ALT")
        chkSC_ALT.Name = "chkSC_ALT"
        HelpProvider1.SetShowHelp(chkSC_ALT, CType(resources.GetObject("chkSC_ALT.ShowHelp"), Boolean))
        chkSC_ALT.UseVisualStyleBackColor = True
        '
        'chkSC_CTRL
        '
        resources.ApplyResources(chkSC_CTRL, "chkSC_CTRL")
        chkSC_CTRL.Name = "chkSC_CTRL"
        HelpProvider1.SetShowHelp(chkSC_CTRL, CType(resources.GetObject("chkSC_CTRL.ShowHelp"), Boolean))
        chkSC_CTRL.UseVisualStyleBackColor = True
        '
        'chkSC_SHIFT
        '
        resources.ApplyResources(chkSC_SHIFT, "chkSC_SHIFT")
        chkSC_SHIFT.Name = "chkSC_SHIFT"
        HelpProvider1.SetShowHelp(chkSC_SHIFT, CType(resources.GetObject("chkSC_SHIFT.ShowHelp"), Boolean))
        chkSC_SHIFT.UseVisualStyleBackColor = True
        '
        'lvShortCuts
        '
        resources.ApplyResources(lvShortCuts, "lvShortCuts")
        lvShortCuts.CheckBoxes = True
        lvShortCuts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {CH_Attivo, CH_Descrizione, CH_Scorciatoia})
        lvShortCuts.FullRowSelect = True
        lvShortCuts.MultiSelect = False
        lvShortCuts.Name = "lvShortCuts"
        lvShortCuts.OwnerDraw = True
        HelpProvider1.SetShowHelp(lvShortCuts, CType(resources.GetObject("lvShortCuts.ShowHelp"), Boolean))
        lvShortCuts.UseCompatibleStateImageBehavior = False
        lvShortCuts.View = System.Windows.Forms.View.Details
        '
        'CH_Attivo
        '
        resources.ApplyResources(CH_Attivo, "CH_Attivo")
        '
        'CH_Descrizione
        '
        resources.ApplyResources(CH_Descrizione, "CH_Descrizione")
        '
        'CH_Scorciatoia
        '
        resources.ApplyResources(CH_Scorciatoia, "CH_Scorciatoia")
        '
        'Page_RaceTimes
        '
        Page_RaceTimes.Controls.Add(lvRaceTimes)
        Page_RaceTimes.Controls.Add(NUD_Race_Time)
        Page_RaceTimes.Controls.Add(BtnDefaultRaceTimes)
        Page_RaceTimes.Controls.Add(Label12)
        resources.ApplyResources(Page_RaceTimes, "Page_RaceTimes")
        Page_RaceTimes.Name = "Page_RaceTimes"
        HelpProvider1.SetShowHelp(Page_RaceTimes, CType(resources.GetObject("Page_RaceTimes.ShowHelp"), Boolean))
        Page_RaceTimes.UseVisualStyleBackColor = True
        '
        'lvRaceTimes
        '
        lvRaceTimes.BorderStyle = System.Windows.Forms.BorderStyle.None
        lvRaceTimes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {ColumnHeader9, ColumnHeader10})
        lvRaceTimes.FullRowSelect = True
        lvRaceTimes.GridLines = True
        lvRaceTimes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        resources.ApplyResources(lvRaceTimes, "lvRaceTimes")
        lvRaceTimes.MultiSelect = False
        lvRaceTimes.Name = "lvRaceTimes"
        HelpProvider1.SetShowHelp(lvRaceTimes, CType(resources.GetObject("lvRaceTimes.ShowHelp"), Boolean))
        lvRaceTimes.UseCompatibleStateImageBehavior = False
        lvRaceTimes.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        resources.ApplyResources(ColumnHeader9, "ColumnHeader9")
        '
        'ColumnHeader10
        '
        resources.ApplyResources(ColumnHeader10, "ColumnHeader10")
        '
        'NUD_Race_Time
        '
        resources.ApplyResources(NUD_Race_Time, "NUD_Race_Time")
        NUD_Race_Time.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        NUD_Race_Time.Name = "NUD_Race_Time"
        HelpProvider1.SetShowHelp(NUD_Race_Time, CType(resources.GetObject("NUD_Race_Time.ShowHelp"), Boolean))
        '
        'BtnDefaultRaceTimes
        '
        resources.ApplyResources(BtnDefaultRaceTimes, "BtnDefaultRaceTimes")
        BtnDefaultRaceTimes.Name = "BtnDefaultRaceTimes"
        HelpProvider1.SetShowHelp(BtnDefaultRaceTimes, CType(resources.GetObject("BtnDefaultRaceTimes.ShowHelp"), Boolean))
        BtnDefaultRaceTimes.UseVisualStyleBackColor = True
        '
        'Label12
        '
        resources.ApplyResources(Label12, "Label12")
        Label12.Name = "Label12"
        HelpProvider1.SetShowHelp(Label12, CType(resources.GetObject("Label12.ShowHelp"), Boolean))
        '
        'Page_Log
        '
        Page_Log.Controls.Add(BtnApriLog)
        Page_Log.Controls.Add(lvFilesLog)
        Page_Log.Controls.Add(Label23)
        Page_Log.Controls.Add(NUP_Del_Log)
        Page_Log.Controls.Add(chkcancellalog)
        Page_Log.Controls.Add(chkattivalog)
        resources.ApplyResources(Page_Log, "Page_Log")
        Page_Log.Name = "Page_Log"
        HelpProvider1.SetShowHelp(Page_Log, CType(resources.GetObject("Page_Log.ShowHelp"), Boolean))
        Page_Log.UseVisualStyleBackColor = True
        '
        'BtnApriLog
        '
        resources.ApplyResources(BtnApriLog, "BtnApriLog")
        BtnApriLog.Name = "BtnApriLog"
        HelpProvider1.SetShowHelp(BtnApriLog, CType(resources.GetObject("BtnApriLog.ShowHelp"), Boolean))
        BtnApriLog.UseVisualStyleBackColor = True
        '
        'lvFilesLog
        '
        lvFilesLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {CHNomeFile, CHDimensioniFile})
        lvFilesLog.FullRowSelect = True
        lvFilesLog.GridLines = True
        resources.ApplyResources(lvFilesLog, "lvFilesLog")
        lvFilesLog.MultiSelect = False
        lvFilesLog.Name = "lvFilesLog"
        lvFilesLog.OwnerDraw = True
        HelpProvider1.SetShowHelp(lvFilesLog, CType(resources.GetObject("lvFilesLog.ShowHelp"), Boolean))
        lvFilesLog.UseCompatibleStateImageBehavior = False
        lvFilesLog.View = System.Windows.Forms.View.Details
        '
        'CHNomeFile
        '
        resources.ApplyResources(CHNomeFile, "CHNomeFile")
        '
        'CHDimensioniFile
        '
        resources.ApplyResources(CHDimensioniFile, "CHDimensioniFile")
        '
        'Label23
        '
        resources.ApplyResources(Label23, "Label23")
        Label23.Name = "Label23"
        HelpProvider1.SetShowHelp(Label23, CType(resources.GetObject("Label23.ShowHelp"), Boolean))
        '
        'NUP_Del_Log
        '
        resources.ApplyResources(NUP_Del_Log, "NUP_Del_Log")
        NUP_Del_Log.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        NUP_Del_Log.Name = "NUP_Del_Log"
        HelpProvider1.SetShowHelp(NUP_Del_Log, CType(resources.GetObject("NUP_Del_Log.ShowHelp"), Boolean))
        NUP_Del_Log.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'chkcancellalog
        '
        resources.ApplyResources(chkcancellalog, "chkcancellalog")
        chkcancellalog.Name = "chkcancellalog"
        HelpProvider1.SetShowHelp(chkcancellalog, CType(resources.GetObject("chkcancellalog.ShowHelp"), Boolean))
        chkcancellalog.UseVisualStyleBackColor = True
        '
        'chkattivalog
        '
        resources.ApplyResources(chkattivalog, "chkattivalog")
        chkattivalog.Name = "chkattivalog"
        HelpProvider1.SetShowHelp(chkattivalog, CType(resources.GetObject("chkattivalog.ShowHelp"), Boolean))
        chkattivalog.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        resources.ApplyResources(BtnOk, "BtnOk")
        BtnOk.Name = "BtnOk"
        HelpProvider1.SetShowHelp(BtnOk, CType(resources.GetObject("BtnOk.ShowHelp"), Boolean))
        BtnOk.UseVisualStyleBackColor = True
        '
        'BtnAnnulla
        '
        resources.ApplyResources(BtnAnnulla, "BtnAnnulla")
        BtnAnnulla.Name = "BtnAnnulla"
        HelpProvider1.SetShowHelp(BtnAnnulla, CType(resources.GetObject("BtnAnnulla.ShowHelp"), Boolean))
        BtnAnnulla.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'HelpProvider1
        '
        resources.ApplyResources(HelpProvider1, "HelpProvider1")
        '
        'BtnCFGAdd
        '
        resources.ApplyResources(BtnCFGAdd, "BtnCFGAdd")
        BtnCFGAdd.Name = "BtnCFGAdd"
        HelpProvider1.SetShowHelp(BtnCFGAdd, CType(resources.GetObject("BtnCFGAdd.ShowHelp"), Boolean))
        ToolTip1.SetToolTip(BtnCFGAdd, resources.GetString("BtnCFGAdd.ToolTip"))
        BtnCFGAdd.UseVisualStyleBackColor = True
        '
        'BtnCFGDelete
        '
        resources.ApplyResources(BtnCFGDelete, "BtnCFGDelete")
        BtnCFGDelete.Name = "BtnCFGDelete"
        HelpProvider1.SetShowHelp(BtnCFGDelete, CType(resources.GetObject("BtnCFGDelete.ShowHelp"), Boolean))
        ToolTip1.SetToolTip(BtnCFGDelete, resources.GetString("BtnCFGDelete.ToolTip"))
        BtnCFGDelete.UseVisualStyleBackColor = True
        '
        'BtnCFGImposta
        '
        resources.ApplyResources(BtnCFGImposta, "BtnCFGImposta")
        BtnCFGImposta.Name = "BtnCFGImposta"
        HelpProvider1.SetShowHelp(BtnCFGImposta, CType(resources.GetObject("BtnCFGImposta.ShowHelp"), Boolean))
        ToolTip1.SetToolTip(BtnCFGImposta, resources.GetString("BtnCFGImposta.ToolTip"))
        BtnCFGImposta.UseVisualStyleBackColor = True
        '
        'BtnCFGSave
        '
        resources.ApplyResources(BtnCFGSave, "BtnCFGSave")
        BtnCFGSave.Name = "BtnCFGSave"
        HelpProvider1.SetShowHelp(BtnCFGSave, CType(resources.GetObject("BtnCFGSave.ShowHelp"), Boolean))
        ToolTip1.SetToolTip(BtnCFGSave, resources.GetString("BtnCFGSave.ToolTip"))
        BtnCFGSave.UseVisualStyleBackColor = True
        '
        'BtnCFGRename
        '
        resources.ApplyResources(BtnCFGRename, "BtnCFGRename")
        BtnCFGRename.Name = "BtnCFGRename"
        HelpProvider1.SetShowHelp(BtnCFGRename, CType(resources.GetObject("BtnCFGRename.ShowHelp"), Boolean))
        ToolTip1.SetToolTip(BtnCFGRename, resources.GetString("BtnCFGRename.ToolTip"))
        BtnCFGRename.UseVisualStyleBackColor = True
        '
        'cmbConfigurazioni
        '
        resources.ApplyResources(cmbConfigurazioni, "cmbConfigurazioni")
        cmbConfigurazioni.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        cmbConfigurazioni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbConfigurazioni.FormattingEnabled = True
        cmbConfigurazioni.Name = "cmbConfigurazioni"
        HelpProvider1.SetShowHelp(cmbConfigurazioni, CType(resources.GetObject("cmbConfigurazioni.ShowHelp"), Boolean))
        '
        'lblConfigurazioniSalvate
        '
        resources.ApplyResources(lblConfigurazioniSalvate, "lblConfigurazioniSalvate")
        lblConfigurazioniSalvate.Name = "lblConfigurazioniSalvate"
        HelpProvider1.SetShowHelp(lblConfigurazioniSalvate, CType(resources.GetObject("lblConfigurazioniSalvate.ShowHelp"), Boolean))
        '
        'BtnEsportaSet
        '
        resources.ApplyResources(BtnEsportaSet, "BtnEsportaSet")
        BtnEsportaSet.Name = "BtnEsportaSet"
        HelpProvider1.SetShowHelp(BtnEsportaSet, CType(resources.GetObject("BtnEsportaSet.ShowHelp"), Boolean))
        ToolTip1.SetToolTip(BtnEsportaSet, resources.GetString("BtnEsportaSet.ToolTip"))
        BtnEsportaSet.UseVisualStyleBackColor = True
        '
        'BtnImportaSet
        '
        resources.ApplyResources(BtnImportaSet, "BtnImportaSet")
        BtnImportaSet.Name = "BtnImportaSet"
        HelpProvider1.SetShowHelp(BtnImportaSet, CType(resources.GetObject("BtnImportaSet.ShowHelp"), Boolean))
        ToolTip1.SetToolTip(BtnImportaSet, resources.GetString("BtnImportaSet.ToolTip"))
        BtnImportaSet.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        ContextMenuStrip1.Name = "ContextMenuStrip1"
        HelpProvider1.SetShowHelp(ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.ShowHelp"), Boolean))
        resources.ApplyResources(ContextMenuStrip1, "ContextMenuStrip1")
        '
        'frmOpzioni
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(BtnImportaSet)
        Me.Controls.Add(BtnEsportaSet)
        Me.Controls.Add(BtnCFGRename)
        Me.Controls.Add(BtnCFGSave)
        Me.Controls.Add(BtnCFGImposta)
        Me.Controls.Add(lblConfigurazioniSalvate)
        Me.Controls.Add(BtnCFGDelete)
        Me.Controls.Add(BtnCFGAdd)
        Me.Controls.Add(cmbConfigurazioni)
        Me.Controls.Add(BtnAnnulla)
        Me.Controls.Add(BtnOk)
        Me.Controls.Add(TabOpzioni)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmOpzioni"
        HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        TabOpzioni.ResumeLayout(False)
        Page_Generale.ResumeLayout(False)
        Page_Generale.PerformLayout()
        GroupBox40.ResumeLayout(False)
        GroupBox30.ResumeLayout(False)
        GroupBox29.ResumeLayout(False)
        GroupBox29.PerformLayout()
        GroupBox28.ResumeLayout(False)
        GroupBox28.PerformLayout()
        CType(NUD_MonitorMkt, ComponentModel.ISupportInitialize).EndInit()
        GroupBox27.ResumeLayout(False)
        GroupBox27.PerformLayout()
        GroupBox20.ResumeLayout(False)
        GroupBox20.PerformLayout()
        GroupBox18.ResumeLayout(False)
        GroupBox18.PerformLayout()
        Page_Colori.ResumeLayout(False)
        GroupBox31.ResumeLayout(False)
        GroupBox14.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        Page_FinestraMkt.ResumeLayout(False)
        Page_FinestraMkt.PerformLayout()
        GroupBox41.ResumeLayout(False)
        GroupBox41.PerformLayout()
        gbSchedeFMKT.ResumeLayout(False)
        gbSchedeFMKT.PerformLayout()
        GroupBox16.ResumeLayout(False)
        GroupBox16.PerformLayout()
        GroupBox33.ResumeLayout(False)
        GroupBox33.PerformLayout()
        Page_Griglia.ResumeLayout(False)
        Page_Griglia.PerformLayout()
        gbColonneGriglia.ResumeLayout(False)
        gbColonneGriglia.PerformLayout()
        CType(NUD_Scalper_Lay, ComponentModel.ISupportInitialize).EndInit()
        CType(NUD_Scalper_Back, ComponentModel.ISupportInitialize).EndInit()
        gbGrigliaClick.ResumeLayout(False)
        gbGrigliaClick.PerformLayout()
        grGraficoGriglia.ResumeLayout(False)
        grGraficoGriglia.PerformLayout()
        CType(UDNColBanca, ComponentModel.ISupportInitialize).EndInit()
        CType(UDNColPunta, ComponentModel.ISupportInitialize).EndInit()
        PageLadder.ResumeLayout(False)
        PageLadder.PerformLayout()
        CType(NudSchedaLadder5, ComponentModel.ISupportInitialize).EndInit()
        CType(NudSchedaLadder4, ComponentModel.ISupportInitialize).EndInit()
        CType(NudSchedaLadder3, ComponentModel.ISupportInitialize).EndInit()
        CType(NudSchedaLadder2, ComponentModel.ISupportInitialize).EndInit()
        CType(NudSchedaLadder1, ComponentModel.ISupportInitialize).EndInit()
        CType(NUD_AutoCentraL, ComponentModel.ISupportInitialize).EndInit()
        TS_Ladder1ROrder.ResumeLayout(False)
        TS_Ladder1ROrder.PerformLayout()
        GroupBox39.ResumeLayout(False)
        GroupBox39.PerformLayout()
        CType(NUP_NLadders, ComponentModel.ISupportInitialize).EndInit()
        gbVolumi.ResumeLayout(False)
        gbVolumi.PerformLayout()
        CType(UDTimeRec, ComponentModel.ISupportInitialize).EndInit()
        GroupBox13.ResumeLayout(False)
        GroupBox13.PerformLayout()
        GroupBox12.ResumeLayout(False)
        GroupBox12.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox7.ResumeLayout(False)
        GroupBox7.PerformLayout()
        GroupBox32.ResumeLayout(False)
        GroupBox32.PerformLayout()
        PageBetfair.ResumeLayout(False)
        PageBetfair.PerformLayout()
        gbApiStreaming.ResumeLayout(False)
        gbApiStreaming.PerformLayout()
        CType(NUD_StreamFreq, ComponentModel.ISupportInitialize).EndInit()
        CType(NUP_Conflation, ComponentModel.ISupportInitialize).EndInit()
        CType(NUP_MaxRichiesteSec, ComponentModel.ISupportInitialize).EndInit()
        CType(NUD_NGFreq, ComponentModel.ISupportInitialize).EndInit()
        Page_Trading.ResumeLayout(False)
        Page_Trading.PerformLayout()
        GroupBox22.ResumeLayout(False)
        GroupBox22.PerformLayout()
        CType(NUD_MonitorAutoRemove, ComponentModel.ISupportInitialize).EndInit()
        GroupBox24.ResumeLayout(False)
        GroupBox24.PerformLayout()
        GroupBox21.ResumeLayout(False)
        GroupBox21.PerformLayout()
        CType(UDTradingOffset, ComponentModel.ISupportInitialize).EndInit()
        Page_CashOut.ResumeLayout(False)
        Page_CashOut.PerformLayout()
        gb_Colonna_CO_Ladder.ResumeLayout(False)
        gb_Colonna_CO_Ladder.PerformLayout()
        GroupBox26.ResumeLayout(False)
        GroupBox26.PerformLayout()
        GroupBox25.ResumeLayout(False)
        GroupBox25.PerformLayout()
        gbtipoquota.ResumeLayout(False)
        gbtipoquota.PerformLayout()
        GroupBox17.ResumeLayout(False)
        GroupBox17.PerformLayout()
        Page_Grafici.ResumeLayout(False)
        GroupBox38.ResumeLayout(False)
        GroupBox38.PerformLayout()
        GroupBox37.ResumeLayout(False)
        GroupBox37.PerformLayout()
        GroupBox23.ResumeLayout(False)
        GroupBox23.PerformLayout()
        Page_Suoni.ResumeLayout(False)
        GroupBox15.ResumeLayout(False)
        GroupBox15.PerformLayout()
        GroupBox10.ResumeLayout(False)
        GroupBox10.PerformLayout()
        GroupBox9.ResumeLayout(False)
        GroupBox9.PerformLayout()
        GroupBox6.ResumeLayout(False)
        GroupBox6.PerformLayout()
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        GroupBox8.ResumeLayout(False)
        GroupBox8.PerformLayout()
        Page_Suoni_2.ResumeLayout(False)
        GroupBox36.ResumeLayout(False)
        GroupBox36.PerformLayout()
        GroupBox35.ResumeLayout(False)
        GroupBox35.PerformLayout()
        GroupBox34.ResumeLayout(False)
        GroupBox34.PerformLayout()
        GroupBox19.ResumeLayout(False)
        GroupBox19.PerformLayout()
        CType(NUD_TimeBeforeStart, ComponentModel.ISupportInitialize).EndInit()
        GroupBox11.ResumeLayout(False)
        GroupBox11.PerformLayout()
        Page_Risultati.ResumeLayout(False)
        Page_Risultati.PerformLayout()
        GroupEventiBarraTempi.ResumeLayout(False)
        GroupEventiBarraTempi.PerformLayout()
        Page_ShortCuts.ResumeLayout(False)
        gbShortCut.ResumeLayout(False)
        gbShortCut.PerformLayout()
        Page_RaceTimes.ResumeLayout(False)
        Page_RaceTimes.PerformLayout()
        CType(NUD_Race_Time, ComponentModel.ISupportInitialize).EndInit()
        Page_Log.ResumeLayout(False)
        Page_Log.PerformLayout()
        CType(NUP_Del_Log, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()

    End Sub

End Class
