Partial Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCondizione))
        Me.TP12_NumeroEsecRegola.Controls.Add(Me.PanelNEsecReg)
        resources.ApplyResources(Me.TP12_NumeroEsecRegola, "TP12_NumeroEsecRegola")
        Me.TP12_NumeroEsecRegola.Name = "TP12_NumeroEsecRegola"
        Me.HelpProvider1.SetShowHelp(Me.TP12_NumeroEsecRegola, CType(resources.GetObject("TP12_NumeroEsecRegola.ShowHelp"), Boolean))
        Me.TP12_NumeroEsecRegola.UseVisualStyleBackColor = True
        '
        'PanelNEsecReg
        '
        Me.PanelNEsecReg.Controls.Add(Me.gbNumeroEsec)
        Me.PanelNEsecReg.Controls.Add(Me.CmbOperatore9)
        Me.PanelNEsecReg.Controls.Add(Me.CmbRegola)
        Me.PanelNEsecReg.Controls.Add(Me.Label24)
        Me.PanelNEsecReg.Controls.Add(Me.lblRegola)
        Me.PanelNEsecReg.Controls.Add(Me.NUP_EsecRegola)
        Me.PanelNEsecReg.Controls.Add(Me.Label23)
        resources.ApplyResources(Me.PanelNEsecReg, "PanelNEsecReg")
        Me.PanelNEsecReg.Name = "PanelNEsecReg"
        Me.HelpProvider1.SetShowHelp(Me.PanelNEsecReg, CType(resources.GetObject("PanelNEsecReg.ShowHelp"), Boolean))
        '
        'gbNumeroEsec
        '
        resources.ApplyResources(Me.gbNumeroEsec, "gbNumeroEsec")
        Me.gbNumeroEsec.Controls.Add(Me.rbEsecRegolaF)
        Me.gbNumeroEsec.Controls.Add(Me.rbEsecRegolaV)
        Me.gbNumeroEsec.Controls.Add(Me.rbEsecRegolaVF)
        Me.gbNumeroEsec.Name = "gbNumeroEsec"
        Me.HelpProvider1.SetShowHelp(Me.gbNumeroEsec, CType(resources.GetObject("gbNumeroEsec.ShowHelp"), Boolean))
        Me.gbNumeroEsec.TabStop = False
        '
        'rbEsecRegolaF
        '
        resources.ApplyResources(Me.rbEsecRegolaF, "rbEsecRegolaF")
        Me.rbEsecRegolaF.Name = "rbEsecRegolaF"
        Me.HelpProvider1.SetShowHelp(Me.rbEsecRegolaF, CType(resources.GetObject("rbEsecRegolaF.ShowHelp"), Boolean))
        Me.rbEsecRegolaF.UseVisualStyleBackColor = True
        '
        'rbEsecRegolaV
        '
        resources.ApplyResources(Me.rbEsecRegolaV, "rbEsecRegolaV")
        Me.rbEsecRegolaV.Checked = True
        Me.rbEsecRegolaV.Name = "rbEsecRegolaV"
        Me.HelpProvider1.SetShowHelp(Me.rbEsecRegolaV, CType(resources.GetObject("rbEsecRegolaV.ShowHelp"), Boolean))
        Me.rbEsecRegolaV.TabStop = True
        Me.rbEsecRegolaV.UseVisualStyleBackColor = True
        '
        'rbEsecRegolaVF
        '
        resources.ApplyResources(Me.rbEsecRegolaVF, "rbEsecRegolaVF")
        Me.rbEsecRegolaVF.Name = "rbEsecRegolaVF"
        Me.HelpProvider1.SetShowHelp(Me.rbEsecRegolaVF, CType(resources.GetObject("rbEsecRegolaVF.ShowHelp"), Boolean))
        Me.rbEsecRegolaVF.UseVisualStyleBackColor = True
        '
        'CmbOperatore9
        '
        Me.CmbOperatore9.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore9.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore9, "CmbOperatore9")
        Me.CmbOperatore9.Name = "CmbOperatore9"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore9, CType(resources.GetObject("CmbOperatore9.ShowHelp"), Boolean))
        '
        'CmbRegola
        '
        resources.ApplyResources(Me.CmbRegola, "CmbRegola")
        Me.CmbRegola.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbRegola.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRegola.FormattingEnabled = True
        Me.CmbRegola.Name = "CmbRegola"
        Me.HelpProvider1.SetShowHelp(Me.CmbRegola, CType(resources.GetObject("CmbRegola.ShowHelp"), Boolean))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        Me.HelpProvider1.SetShowHelp(Me.Label24, CType(resources.GetObject("Label24.ShowHelp"), Boolean))
        '
        'lblRegola
        '
        resources.ApplyResources(Me.lblRegola, "lblRegola")
        Me.lblRegola.Name = "lblRegola"
        Me.HelpProvider1.SetShowHelp(Me.lblRegola, CType(resources.GetObject("lblRegola.ShowHelp"), Boolean))
        '
        'NUP_EsecRegola
        '
        resources.ApplyResources(Me.NUP_EsecRegola, "NUP_EsecRegola")
        Me.NUP_EsecRegola.Name = "NUP_EsecRegola"
        Me.HelpProvider1.SetShowHelp(Me.NUP_EsecRegola, CType(resources.GetObject("NUP_EsecRegola.ShowHelp"), Boolean))
        Me.NUP_EsecRegola.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        Me.HelpProvider1.SetShowHelp(Me.Label23, CType(resources.GetObject("Label23.ShowHelp"), Boolean))
        '
        'TP13_NumeroGoalsTot
        '
        Me.TP13_NumeroGoalsTot.Controls.Add(Me.PanelNGoalsTot)
        resources.ApplyResources(Me.TP13_NumeroGoalsTot, "TP13_NumeroGoalsTot")
        Me.TP13_NumeroGoalsTot.Name = "TP13_NumeroGoalsTot"
        Me.HelpProvider1.SetShowHelp(Me.TP13_NumeroGoalsTot, CType(resources.GetObject("TP13_NumeroGoalsTot.ShowHelp"), Boolean))
        Me.TP13_NumeroGoalsTot.UseVisualStyleBackColor = True
        '
        'PanelNGoalsTot
        '
        Me.PanelNGoalsTot.Controls.Add(Me.grTempoGoalPartita)
        Me.PanelNGoalsTot.Controls.Add(Me.Label25)
        Me.PanelNGoalsTot.Controls.Add(Me.Label26)
        Me.PanelNGoalsTot.Controls.Add(Me.NUP_NGoalsPartita)
        Me.PanelNGoalsTot.Controls.Add(Me.CmbOperatore10)
        resources.ApplyResources(Me.PanelNGoalsTot, "PanelNGoalsTot")
        Me.PanelNGoalsTot.Name = "PanelNGoalsTot"
        Me.HelpProvider1.SetShowHelp(Me.PanelNGoalsTot, CType(resources.GetObject("PanelNGoalsTot.ShowHelp"), Boolean))
        '
        'grTempoGoalPartita
        '
        resources.ApplyResources(Me.grTempoGoalPartita, "grTempoGoalPartita")
        Me.grTempoGoalPartita.Controls.Add(Me.rbGoal2T)
        Me.grTempoGoalPartita.Controls.Add(Me.rbGoal1T)
        Me.grTempoGoalPartita.Controls.Add(Me.rbGoalTQualsiasi)
        Me.grTempoGoalPartita.Name = "grTempoGoalPartita"
        Me.HelpProvider1.SetShowHelp(Me.grTempoGoalPartita, CType(resources.GetObject("grTempoGoalPartita.ShowHelp"), Boolean))
        Me.grTempoGoalPartita.TabStop = False
        '
        'rbGoal2T
        '
        resources.ApplyResources(Me.rbGoal2T, "rbGoal2T")
        Me.rbGoal2T.Name = "rbGoal2T"
        Me.HelpProvider1.SetShowHelp(Me.rbGoal2T, CType(resources.GetObject("rbGoal2T.ShowHelp"), Boolean))
        Me.rbGoal2T.UseVisualStyleBackColor = True
        '
        'rbGoal1T
        '
        resources.ApplyResources(Me.rbGoal1T, "rbGoal1T")
        Me.rbGoal1T.Name = "rbGoal1T"
        Me.HelpProvider1.SetShowHelp(Me.rbGoal1T, CType(resources.GetObject("rbGoal1T.ShowHelp"), Boolean))
        Me.rbGoal1T.TabStop = True
        Me.rbGoal1T.UseVisualStyleBackColor = True
        '
        'rbGoalTQualsiasi
        '
        resources.ApplyResources(Me.rbGoalTQualsiasi, "rbGoalTQualsiasi")
        Me.rbGoalTQualsiasi.Checked = True
        Me.rbGoalTQualsiasi.Name = "rbGoalTQualsiasi"
        Me.HelpProvider1.SetShowHelp(Me.rbGoalTQualsiasi, CType(resources.GetObject("rbGoalTQualsiasi.ShowHelp"), Boolean))
        Me.rbGoalTQualsiasi.TabStop = True
        Me.rbGoalTQualsiasi.UseVisualStyleBackColor = True
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        Me.HelpProvider1.SetShowHelp(Me.Label25, CType(resources.GetObject("Label25.ShowHelp"), Boolean))
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        Me.HelpProvider1.SetShowHelp(Me.Label26, CType(resources.GetObject("Label26.ShowHelp"), Boolean))
        '
        'NUP_NGoalsPartita
        '
        resources.ApplyResources(Me.NUP_NGoalsPartita, "NUP_NGoalsPartita")
        Me.NUP_NGoalsPartita.Name = "NUP_NGoalsPartita"
        Me.HelpProvider1.SetShowHelp(Me.NUP_NGoalsPartita, CType(resources.GetObject("NUP_NGoalsPartita.ShowHelp"), Boolean))
        Me.NUP_NGoalsPartita.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CmbOperatore10
        '
        Me.CmbOperatore10.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore10.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore10, "CmbOperatore10")
        Me.CmbOperatore10.Name = "CmbOperatore10"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore10, CType(resources.GetObject("CmbOperatore10.ShowHelp"), Boolean))
        '
        'TP14_StatoMercato
        '
        Me.TP14_StatoMercato.Controls.Add(Me.PanelStatoMercato)
        resources.ApplyResources(Me.TP14_StatoMercato, "TP14_StatoMercato")
        Me.TP14_StatoMercato.Name = "TP14_StatoMercato"
        Me.HelpProvider1.SetShowHelp(Me.TP14_StatoMercato, CType(resources.GetObject("TP14_StatoMercato.ShowHelp"), Boolean))
        Me.TP14_StatoMercato.UseVisualStyleBackColor = True
        '
        'PanelStatoMercato
        '
        Me.PanelStatoMercato.Controls.Add(Me.lblMotivoSosp)
        Me.PanelStatoMercato.Controls.Add(Me.cmbMotivoSosp)
        Me.PanelStatoMercato.Controls.Add(Me.chkStatoMKTnonesiste)
        Me.PanelStatoMercato.Controls.Add(Me.CmbStatoMercato)
        Me.PanelStatoMercato.Controls.Add(Me.lblstatomercato)
        resources.ApplyResources(Me.PanelStatoMercato, "PanelStatoMercato")
        Me.PanelStatoMercato.Name = "PanelStatoMercato"
        Me.HelpProvider1.SetShowHelp(Me.PanelStatoMercato, CType(resources.GetObject("PanelStatoMercato.ShowHelp"), Boolean))
        '
        'lblMotivoSosp
        '
        resources.ApplyResources(Me.lblMotivoSosp, "lblMotivoSosp")
        Me.lblMotivoSosp.Name = "lblMotivoSosp"
        Me.HelpProvider1.SetShowHelp(Me.lblMotivoSosp, CType(resources.GetObject("lblMotivoSosp.ShowHelp"), Boolean))
        '
        'cmbMotivoSosp
        '
        Me.cmbMotivoSosp.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbMotivoSosp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotivoSosp.FormattingEnabled = True
        resources.ApplyResources(Me.cmbMotivoSosp, "cmbMotivoSosp")
        Me.cmbMotivoSosp.Name = "cmbMotivoSosp"
        Me.HelpProvider1.SetShowHelp(Me.cmbMotivoSosp, CType(resources.GetObject("cmbMotivoSosp.ShowHelp"), Boolean))
        '
        'chkStatoMKTnonesiste
        '
        resources.ApplyResources(Me.chkStatoMKTnonesiste, "chkStatoMKTnonesiste")
        Me.chkStatoMKTnonesiste.Name = "chkStatoMKTnonesiste"
        Me.HelpProvider1.SetShowHelp(Me.chkStatoMKTnonesiste, CType(resources.GetObject("chkStatoMKTnonesiste.ShowHelp"), Boolean))
        Me.chkStatoMKTnonesiste.UseVisualStyleBackColor = True
        '
        'CmbStatoMercato
        '
        Me.CmbStatoMercato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbStatoMercato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStatoMercato.FormattingEnabled = True
        resources.ApplyResources(Me.CmbStatoMercato, "CmbStatoMercato")
        Me.CmbStatoMercato.Name = "CmbStatoMercato"
        Me.HelpProvider1.SetShowHelp(Me.CmbStatoMercato, CType(resources.GetObject("CmbStatoMercato.ShowHelp"), Boolean))
        '
        'lblstatomercato
        '
        resources.ApplyResources(Me.lblstatomercato, "lblstatomercato")
        Me.lblstatomercato.Name = "lblstatomercato"
        Me.HelpProvider1.SetShowHelp(Me.lblstatomercato, CType(resources.GetObject("lblstatomercato.ShowHelp"), Boolean))
        '
        'TP15_RelazioneGoals
        '
        Me.TP15_RelazioneGoals.Controls.Add(Me.PanelRelazioneGoals)
        resources.ApplyResources(Me.TP15_RelazioneGoals, "TP15_RelazioneGoals")
        Me.TP15_RelazioneGoals.Name = "TP15_RelazioneGoals"
        Me.HelpProvider1.SetShowHelp(Me.TP15_RelazioneGoals, CType(resources.GetObject("TP15_RelazioneGoals.ShowHelp"), Boolean))
        Me.TP15_RelazioneGoals.UseVisualStyleBackColor = True
        '
        'PanelRelazioneGoals
        '
        Me.PanelRelazioneGoals.Controls.Add(Me.GroupBox7)
        Me.PanelRelazioneGoals.Controls.Add(Me.Label27)
        Me.PanelRelazioneGoals.Controls.Add(Me.Label29)
        Me.PanelRelazioneGoals.Controls.Add(Me.CmbOperatore11)
        Me.PanelRelazioneGoals.Controls.Add(Me.NUP_RelazGoals)
        Me.PanelRelazioneGoals.Controls.Add(Me.Label28)
        Me.PanelRelazioneGoals.Controls.Add(Me.CmbPiuOMeno)
        resources.ApplyResources(Me.PanelRelazioneGoals, "PanelRelazioneGoals")
        Me.PanelRelazioneGoals.Name = "PanelRelazioneGoals"
        Me.HelpProvider1.SetShowHelp(Me.PanelRelazioneGoals, CType(resources.GetObject("PanelRelazioneGoals.ShowHelp"), Boolean))
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.rbRelGoals1T)
        Me.GroupBox7.Controls.Add(Me.rbRelGoalsAttuale)
        Me.GroupBox7.Name = "GroupBox7"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox7, CType(resources.GetObject("GroupBox7.ShowHelp"), Boolean))
        Me.GroupBox7.TabStop = False
        '
        'rbRelGoals1T
        '
        resources.ApplyResources(Me.rbRelGoals1T, "rbRelGoals1T")
        Me.rbRelGoals1T.Name = "rbRelGoals1T"
        Me.HelpProvider1.SetShowHelp(Me.rbRelGoals1T, CType(resources.GetObject("rbRelGoals1T.ShowHelp"), Boolean))
        Me.rbRelGoals1T.UseVisualStyleBackColor = True
        '
        'rbRelGoalsAttuale
        '
        resources.ApplyResources(Me.rbRelGoalsAttuale, "rbRelGoalsAttuale")
        Me.rbRelGoalsAttuale.Checked = True
        Me.rbRelGoalsAttuale.Name = "rbRelGoalsAttuale"
        Me.HelpProvider1.SetShowHelp(Me.rbRelGoalsAttuale, CType(resources.GetObject("rbRelGoalsAttuale.ShowHelp"), Boolean))
        Me.rbRelGoalsAttuale.TabStop = True
        Me.rbRelGoalsAttuale.UseVisualStyleBackColor = True
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        Me.HelpProvider1.SetShowHelp(Me.Label27, CType(resources.GetObject("Label27.ShowHelp"), Boolean))
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        Me.HelpProvider1.SetShowHelp(Me.Label29, CType(resources.GetObject("Label29.ShowHelp"), Boolean))
        '
        'CmbOperatore11
        '
        Me.CmbOperatore11.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore11.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore11, "CmbOperatore11")
        Me.CmbOperatore11.Name = "CmbOperatore11"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore11, CType(resources.GetObject("CmbOperatore11.ShowHelp"), Boolean))
        '
        'NUP_RelazGoals
        '
        resources.ApplyResources(Me.NUP_RelazGoals, "NUP_RelazGoals")
        Me.NUP_RelazGoals.Name = "NUP_RelazGoals"
        Me.HelpProvider1.SetShowHelp(Me.NUP_RelazGoals, CType(resources.GetObject("NUP_RelazGoals.ShowHelp"), Boolean))
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        Me.HelpProvider1.SetShowHelp(Me.Label28, CType(resources.GetObject("Label28.ShowHelp"), Boolean))
        '
        'CmbPiuOMeno
        '
        Me.CmbPiuOMeno.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPiuOMeno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPiuOMeno.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuOMeno, "CmbPiuOMeno")
        Me.CmbPiuOMeno.Name = "CmbPiuOMeno"
        Me.HelpProvider1.SetShowHelp(Me.CmbPiuOMeno, CType(resources.GetObject("CmbPiuOMeno.ShowHelp"), Boolean))
        '
        'TP16_ProfittoPerdita
        '
        Me.TP16_ProfittoPerdita.Controls.Add(Me.PanelProfittoPerdita)
        resources.ApplyResources(Me.TP16_ProfittoPerdita, "TP16_ProfittoPerdita")
        Me.TP16_ProfittoPerdita.Name = "TP16_ProfittoPerdita"
        Me.HelpProvider1.SetShowHelp(Me.TP16_ProfittoPerdita, CType(resources.GetObject("TP16_ProfittoPerdita.ShowHelp"), Boolean))
        Me.TP16_ProfittoPerdita.UseVisualStyleBackColor = True
        '
        'PanelProfittoPerdita
        '
        Me.PanelProfittoPerdita.Controls.Add(Me.CtlbtRefValuePL_Pot)
        Me.PanelProfittoPerdita.Controls.Add(Me.gbMaxMinPL)
        Me.PanelProfittoPerdita.Controls.Add(Me.chkprofittoperditamkt)
        Me.PanelProfittoPerdita.Controls.Add(Me.Label30)
        Me.PanelProfittoPerdita.Controls.Add(Me.CmbOperatore12)
        resources.ApplyResources(Me.PanelProfittoPerdita, "PanelProfittoPerdita")
        Me.PanelProfittoPerdita.Name = "PanelProfittoPerdita"
        Me.HelpProvider1.SetShowHelp(Me.PanelProfittoPerdita, CType(resources.GetObject("PanelProfittoPerdita.ShowHelp"), Boolean))
        '
        'CtlbtRefValuePL_Pot
        '
        resources.ApplyResources(Me.CtlbtRefValuePL_Pot, "CtlbtRefValuePL_Pot")
        Me.CtlbtRefValuePL_Pot.Name = "CtlbtRefValuePL_Pot"
        Me.HelpProvider1.SetShowHelp(Me.CtlbtRefValuePL_Pot, CType(resources.GetObject("CtlbtRefValuePL_Pot.ShowHelp"), Boolean))
        Me.CtlbtRefValuePL_Pot.tipoStake = True
        '
        'gbMaxMinPL
        '
        Me.gbMaxMinPL.Controls.Add(Me.rbPLMax)
        Me.gbMaxMinPL.Controls.Add(Me.rbPLMin)
        resources.ApplyResources(Me.gbMaxMinPL, "gbMaxMinPL")
        Me.gbMaxMinPL.Name = "gbMaxMinPL"
        Me.HelpProvider1.SetShowHelp(Me.gbMaxMinPL, CType(resources.GetObject("gbMaxMinPL.ShowHelp"), Boolean))
        Me.gbMaxMinPL.TabStop = False
        '
        'rbPLMax
        '
        resources.ApplyResources(Me.rbPLMax, "rbPLMax")
        Me.rbPLMax.Name = "rbPLMax"
        Me.HelpProvider1.SetShowHelp(Me.rbPLMax, CType(resources.GetObject("rbPLMax.ShowHelp"), Boolean))
        Me.rbPLMax.UseVisualStyleBackColor = True
        '
        'rbPLMin
        '
        resources.ApplyResources(Me.rbPLMin, "rbPLMin")
        Me.rbPLMin.Checked = True
        Me.rbPLMin.Name = "rbPLMin"
        Me.HelpProvider1.SetShowHelp(Me.rbPLMin, CType(resources.GetObject("rbPLMin.ShowHelp"), Boolean))
        Me.rbPLMin.TabStop = True
        Me.rbPLMin.UseVisualStyleBackColor = True
        '
        'chkprofittoperditamkt
        '
        resources.ApplyResources(Me.chkprofittoperditamkt, "chkprofittoperditamkt")
        Me.chkprofittoperditamkt.Name = "chkprofittoperditamkt"
        Me.HelpProvider1.SetShowHelp(Me.chkprofittoperditamkt, CType(resources.GetObject("chkprofittoperditamkt.ShowHelp"), Boolean))
        Me.chkprofittoperditamkt.UseVisualStyleBackColor = True
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        Me.HelpProvider1.SetShowHelp(Me.Label30, CType(resources.GetObject("Label30.ShowHelp"), Boolean))
        '
        'CmbOperatore12
        '
        Me.CmbOperatore12.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore12.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore12, "CmbOperatore12")
        Me.CmbOperatore12.Name = "CmbOperatore12"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore12, CType(resources.GetObject("CmbOperatore12.ShowHelp"), Boolean))
        '
        'TP17_PosizioneTradingSel
        '
        Me.TP17_PosizioneTradingSel.Controls.Add(Me.PanelPosTrading)
        resources.ApplyResources(Me.TP17_PosizioneTradingSel, "TP17_PosizioneTradingSel")
        Me.TP17_PosizioneTradingSel.Name = "TP17_PosizioneTradingSel"
        Me.HelpProvider1.SetShowHelp(Me.TP17_PosizioneTradingSel, CType(resources.GetObject("TP17_PosizioneTradingSel.ShowHelp"), Boolean))
        Me.TP17_PosizioneTradingSel.UseVisualStyleBackColor = True
        '
        'PanelPosTrading
        '
        Me.PanelPosTrading.Controls.Add(Me.NUP_PosTradSoglia)
        Me.PanelPosTrading.Controls.Add(Me.lblValSoglia)
        Me.PanelPosTrading.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.PanelPosTrading, "PanelPosTrading")
        Me.PanelPosTrading.Name = "PanelPosTrading"
        Me.HelpProvider1.SetShowHelp(Me.PanelPosTrading, CType(resources.GetObject("PanelPosTrading.ShowHelp"), Boolean))
        '
        'NUP_PosTradSoglia
        '
        Me.NUP_PosTradSoglia.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUP_PosTradSoglia, "NUP_PosTradSoglia")
        Me.NUP_PosTradSoglia.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_PosTradSoglia.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.NUP_PosTradSoglia.Name = "NUP_PosTradSoglia"
        Me.HelpProvider1.SetShowHelp(Me.NUP_PosTradSoglia, CType(resources.GetObject("NUP_PosTradSoglia.ShowHelp"), Boolean))
        Me.NUP_PosTradSoglia.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'lblValSoglia
        '
        resources.ApplyResources(Me.lblValSoglia, "lblValSoglia")
        Me.lblValSoglia.Name = "lblValSoglia"
        Me.HelpProvider1.SetShowHelp(Me.lblValSoglia, CType(resources.GetObject("lblValSoglia.ShowHelp"), Boolean))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.chkPosTradBanca)
        Me.GroupBox2.Controls.Add(Me.chkPosTradEqualizzata)
        Me.GroupBox2.Controls.Add(Me.chkPosTradPunta)
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        Me.HelpProvider1.SetShowHelp(Me.Label31, CType(resources.GetObject("Label31.ShowHelp"), Boolean))
        '
        'chkPosTradBanca
        '
        resources.ApplyResources(Me.chkPosTradBanca, "chkPosTradBanca")
        Me.chkPosTradBanca.Name = "chkPosTradBanca"
        Me.HelpProvider1.SetShowHelp(Me.chkPosTradBanca, CType(resources.GetObject("chkPosTradBanca.ShowHelp"), Boolean))
        Me.chkPosTradBanca.UseVisualStyleBackColor = True
        '
        'chkPosTradEqualizzata
        '
        resources.ApplyResources(Me.chkPosTradEqualizzata, "chkPosTradEqualizzata")
        Me.chkPosTradEqualizzata.Name = "chkPosTradEqualizzata"
        Me.HelpProvider1.SetShowHelp(Me.chkPosTradEqualizzata, CType(resources.GetObject("chkPosTradEqualizzata.ShowHelp"), Boolean))
        Me.chkPosTradEqualizzata.UseVisualStyleBackColor = True
        '
        'chkPosTradPunta
        '
        resources.ApplyResources(Me.chkPosTradPunta, "chkPosTradPunta")
        Me.chkPosTradPunta.Name = "chkPosTradPunta"
        Me.HelpProvider1.SetShowHelp(Me.chkPosTradPunta, CType(resources.GetObject("chkPosTradPunta.ShowHelp"), Boolean))
        Me.chkPosTradPunta.UseVisualStyleBackColor = True
        '
        'TP18_EventiSquadra
        '
        Me.TP18_EventiSquadra.Controls.Add(Me.PanelEventiSquadra)
        resources.ApplyResources(Me.TP18_EventiSquadra, "TP18_EventiSquadra")
        Me.TP18_EventiSquadra.Name = "TP18_EventiSquadra"
        Me.HelpProvider1.SetShowHelp(Me.TP18_EventiSquadra, CType(resources.GetObject("TP18_EventiSquadra.ShowHelp"), Boolean))
        Me.TP18_EventiSquadra.UseVisualStyleBackColor = True
        '
        'PanelEventiSquadra
        '
        Me.PanelEventiSquadra.Controls.Add(Me.NUP_EventiSquadra)
        Me.PanelEventiSquadra.Controls.Add(Me.CmbOperatore13)
        Me.PanelEventiSquadra.Controls.Add(Me.lblNEventi)
        Me.PanelEventiSquadra.Controls.Add(Me.CmbTipoEvento)
        Me.PanelEventiSquadra.Controls.Add(Me.lblTipoEvento)
        Me.PanelEventiSquadra.Controls.Add(Me.CmbCasaOspite)
        Me.PanelEventiSquadra.Controls.Add(Me.lblSquadra)
        resources.ApplyResources(Me.PanelEventiSquadra, "PanelEventiSquadra")
        Me.PanelEventiSquadra.Name = "PanelEventiSquadra"
        Me.HelpProvider1.SetShowHelp(Me.PanelEventiSquadra, CType(resources.GetObject("PanelEventiSquadra.ShowHelp"), Boolean))
        '
        'NUP_EventiSquadra
        '
        resources.ApplyResources(Me.NUP_EventiSquadra, "NUP_EventiSquadra")
        Me.NUP_EventiSquadra.Name = "NUP_EventiSquadra"
        Me.HelpProvider1.SetShowHelp(Me.NUP_EventiSquadra, CType(resources.GetObject("NUP_EventiSquadra.ShowHelp"), Boolean))
        '
        'CmbOperatore13
        '
        Me.CmbOperatore13.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore13.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore13, "CmbOperatore13")
        Me.CmbOperatore13.Name = "CmbOperatore13"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore13, CType(resources.GetObject("CmbOperatore13.ShowHelp"), Boolean))
        '
        'lblNEventi
        '
        resources.ApplyResources(Me.lblNEventi, "lblNEventi")
        Me.lblNEventi.Name = "lblNEventi"
        Me.HelpProvider1.SetShowHelp(Me.lblNEventi, CType(resources.GetObject("lblNEventi.ShowHelp"), Boolean))
        '
        'CmbTipoEvento
        '
        Me.CmbTipoEvento.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoEvento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoEvento.FormattingEnabled = True
        resources.ApplyResources(Me.CmbTipoEvento, "CmbTipoEvento")
        Me.CmbTipoEvento.Name = "CmbTipoEvento"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoEvento, CType(resources.GetObject("CmbTipoEvento.ShowHelp"), Boolean))
        '
        'lblTipoEvento
        '
        resources.ApplyResources(Me.lblTipoEvento, "lblTipoEvento")
        Me.lblTipoEvento.Name = "lblTipoEvento"
        Me.HelpProvider1.SetShowHelp(Me.lblTipoEvento, CType(resources.GetObject("lblTipoEvento.ShowHelp"), Boolean))
        '
        'CmbCasaOspite
        '
        Me.CmbCasaOspite.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCasaOspite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCasaOspite.FormattingEnabled = True
        resources.ApplyResources(Me.CmbCasaOspite, "CmbCasaOspite")
        Me.CmbCasaOspite.Name = "CmbCasaOspite"
        Me.HelpProvider1.SetShowHelp(Me.CmbCasaOspite, CType(resources.GetObject("CmbCasaOspite.ShowHelp"), Boolean))
        '
        'lblSquadra
        '
        resources.ApplyResources(Me.lblSquadra, "lblSquadra")
        Me.lblSquadra.Name = "lblSquadra"
        Me.HelpProvider1.SetShowHelp(Me.lblSquadra, CType(resources.GetObject("lblSquadra.ShowHelp"), Boolean))
        '
        'TP19_PosizioneMieSc
        '
        Me.TP19_PosizioneMieSc.Controls.Add(Me.PanelPosMieSc)
        resources.ApplyResources(Me.TP19_PosizioneMieSc, "TP19_PosizioneMieSc")
        Me.TP19_PosizioneMieSc.Name = "TP19_PosizioneMieSc"
        Me.HelpProvider1.SetShowHelp(Me.TP19_PosizioneMieSc, CType(resources.GetObject("TP19_PosizioneMieSc.ShowHelp"), Boolean))
        Me.TP19_PosizioneMieSc.UseVisualStyleBackColor = True
        '
        'PanelPosMieSc
        '
        Me.PanelPosMieSc.Controls.Add(Me.Label32)
        Me.PanelPosMieSc.Controls.Add(Me.Label33)
        Me.PanelPosMieSc.Controls.Add(Me.CmbLatoMieSc)
        Me.PanelPosMieSc.Controls.Add(Me.NUP_PosMieSc)
        Me.PanelPosMieSc.Controls.Add(Me.CmbOperatore14)
        Me.PanelPosMieSc.Controls.Add(Me.Label34)
        resources.ApplyResources(Me.PanelPosMieSc, "PanelPosMieSc")
        Me.PanelPosMieSc.Name = "PanelPosMieSc"
        Me.HelpProvider1.SetShowHelp(Me.PanelPosMieSc, CType(resources.GetObject("PanelPosMieSc.ShowHelp"), Boolean))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        Me.HelpProvider1.SetShowHelp(Me.Label32, CType(resources.GetObject("Label32.ShowHelp"), Boolean))
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        Me.HelpProvider1.SetShowHelp(Me.Label33, CType(resources.GetObject("Label33.ShowHelp"), Boolean))
        '
        'CmbLatoMieSc
        '
        Me.CmbLatoMieSc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLatoMieSc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLatoMieSc.FormattingEnabled = True
        resources.ApplyResources(Me.CmbLatoMieSc, "CmbLatoMieSc")
        Me.CmbLatoMieSc.Name = "CmbLatoMieSc"
        Me.HelpProvider1.SetShowHelp(Me.CmbLatoMieSc, CType(resources.GetObject("CmbLatoMieSc.ShowHelp"), Boolean))
        '
        'NUP_PosMieSc
        '
        resources.ApplyResources(Me.NUP_PosMieSc, "NUP_PosMieSc")
        Me.NUP_PosMieSc.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUP_PosMieSc.Name = "NUP_PosMieSc"
        Me.HelpProvider1.SetShowHelp(Me.NUP_PosMieSc, CType(resources.GetObject("NUP_PosMieSc.ShowHelp"), Boolean))
        '
        'CmbOperatore14
        '
        Me.CmbOperatore14.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore14.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore14, "CmbOperatore14")
        Me.CmbOperatore14.Name = "CmbOperatore14"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore14, CType(resources.GetObject("CmbOperatore14.ShowHelp"), Boolean))
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        Me.HelpProvider1.SetShowHelp(Me.Label34, CType(resources.GetObject("Label34.ShowHelp"), Boolean))
        '
        'TP20_ContoBetfair
        '
        Me.TP20_ContoBetfair.Controls.Add(Me.PanelContoBF)
        resources.ApplyResources(Me.TP20_ContoBetfair, "TP20_ContoBetfair")
        Me.TP20_ContoBetfair.Name = "TP20_ContoBetfair"
        Me.HelpProvider1.SetShowHelp(Me.TP20_ContoBetfair, CType(resources.GetObject("TP20_ContoBetfair.ShowHelp"), Boolean))
        Me.TP20_ContoBetfair.UseVisualStyleBackColor = True
        '
        'PanelContoBF
        '
        Me.PanelContoBF.Controls.Add(Me.NUP_Saldo)
        Me.PanelContoBF.Controls.Add(Me.lblvaluta3)
        Me.PanelContoBF.Controls.Add(Me.Label35)
        Me.PanelContoBF.Controls.Add(Me.CmbOperatore15)
        Me.PanelContoBF.Controls.Add(Me.Label36)
        Me.PanelContoBF.Controls.Add(Me.rbEsposizione)
        Me.PanelContoBF.Controls.Add(Me.rbSaldo)
        resources.ApplyResources(Me.PanelContoBF, "PanelContoBF")
        Me.PanelContoBF.Name = "PanelContoBF"
        Me.HelpProvider1.SetShowHelp(Me.PanelContoBF, CType(resources.GetObject("PanelContoBF.ShowHelp"), Boolean))
        '
        'NUP_Saldo
        '
        Me.NUP_Saldo.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUP_Saldo, "NUP_Saldo")
        Me.NUP_Saldo.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_Saldo.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.NUP_Saldo.Name = "NUP_Saldo"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Saldo, CType(resources.GetObject("NUP_Saldo.ShowHelp"), Boolean))
        Me.NUP_Saldo.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'lblvaluta3
        '
        resources.ApplyResources(Me.lblvaluta3, "lblvaluta3")
        Me.lblvaluta3.Name = "lblvaluta3"
        Me.HelpProvider1.SetShowHelp(Me.lblvaluta3, CType(resources.GetObject("lblvaluta3.ShowHelp"), Boolean))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        Me.HelpProvider1.SetShowHelp(Me.Label35, CType(resources.GetObject("Label35.ShowHelp"), Boolean))
        '
        'CmbOperatore15
        '
        Me.CmbOperatore15.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore15.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore15, "CmbOperatore15")
        Me.CmbOperatore15.Name = "CmbOperatore15"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore15, CType(resources.GetObject("CmbOperatore15.ShowHelp"), Boolean))
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        Me.HelpProvider1.SetShowHelp(Me.Label36, CType(resources.GetObject("Label36.ShowHelp"), Boolean))
        '
        'rbEsposizione
        '
        resources.ApplyResources(Me.rbEsposizione, "rbEsposizione")
        Me.rbEsposizione.Name = "rbEsposizione"
        Me.HelpProvider1.SetShowHelp(Me.rbEsposizione, CType(resources.GetObject("rbEsposizione.ShowHelp"), Boolean))
        Me.rbEsposizione.UseVisualStyleBackColor = True
        '
        'rbSaldo
        '
        resources.ApplyResources(Me.rbSaldo, "rbSaldo")
        Me.rbSaldo.Checked = True
        Me.rbSaldo.Name = "rbSaldo"
        Me.HelpProvider1.SetShowHelp(Me.rbSaldo, CType(resources.GetObject("rbSaldo.ShowHelp"), Boolean))
        Me.rbSaldo.TabStop = True
        Me.rbSaldo.UseVisualStyleBackColor = True
        '
        'TP34_ConfrontoStorico
        '
        Me.TP34_ConfrontoStorico.Controls.Add(Me.PanelConfrStorico)
        resources.ApplyResources(Me.TP34_ConfrontoStorico, "TP34_ConfrontoStorico")
        Me.TP34_ConfrontoStorico.Name = "TP34_ConfrontoStorico"
        Me.HelpProvider1.SetShowHelp(Me.TP34_ConfrontoStorico, CType(resources.GetObject("TP34_ConfrontoStorico.ShowHelp"), Boolean))
        Me.TP34_ConfrontoStorico.UseVisualStyleBackColor = True
        '
        'PanelConfrStorico
        '
        Me.PanelConfrStorico.Controls.Add(Me.GroupBox12)
        Me.PanelConfrStorico.Controls.Add(Me.GroupBox11)
        Me.PanelConfrStorico.Controls.Add(Me.CmbOperatore24)
        Me.PanelConfrStorico.Controls.Add(Me.cmbTipoQuotaBCS)
        Me.PanelConfrStorico.Controls.Add(Me.cmbTipoQuotaACS)
        Me.PanelConfrStorico.Controls.Add(Me.Label48)
        Me.PanelConfrStorico.Controls.Add(Me.Label49)
        Me.PanelConfrStorico.Controls.Add(Me.NUD_ConfrontoSelDecCS)
        Me.PanelConfrStorico.Controls.Add(Me.CmbDeltaTipoStorico)
        Me.PanelConfrStorico.Controls.Add(Me.CmbPiuOMeno5)
        Me.PanelConfrStorico.Controls.Add(Me.SelezioneS)
        Me.PanelConfrStorico.Controls.Add(Me.NUP_ConfrontoSelTicksCS)
        resources.ApplyResources(Me.PanelConfrStorico, "PanelConfrStorico")
        Me.PanelConfrStorico.Name = "PanelConfrStorico"
        Me.HelpProvider1.SetShowHelp(Me.PanelConfrStorico, CType(resources.GetObject("PanelConfrStorico.ShowHelp"), Boolean))
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label57)
        Me.GroupBox12.Controls.Add(Me.CmbUnitaTempoFa2)
        Me.GroupBox12.Controls.Add(Me.NudTempoFa2)
        Me.GroupBox12.Controls.Add(Me.rbTempoFa2)
        Me.GroupBox12.Controls.Add(Me.rbAdesso2)
        resources.ApplyResources(Me.GroupBox12, "GroupBox12")
        Me.GroupBox12.Name = "GroupBox12"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox12, CType(resources.GetObject("GroupBox12.ShowHelp"), Boolean))
        Me.GroupBox12.TabStop = False
        '
        'Label57
        '
        resources.ApplyResources(Me.Label57, "Label57")
        Me.Label57.Name = "Label57"
        Me.HelpProvider1.SetShowHelp(Me.Label57, CType(resources.GetObject("Label57.ShowHelp"), Boolean))
        '
        'CmbUnitaTempoFa2
        '
        Me.CmbUnitaTempoFa2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbUnitaTempoFa2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbUnitaTempoFa2, "CmbUnitaTempoFa2")
        Me.CmbUnitaTempoFa2.FormattingEnabled = True
        Me.CmbUnitaTempoFa2.Name = "CmbUnitaTempoFa2"
        Me.HelpProvider1.SetShowHelp(Me.CmbUnitaTempoFa2, CType(resources.GetObject("CmbUnitaTempoFa2.ShowHelp"), Boolean))
        '
        'NudTempoFa2
        '
        resources.ApplyResources(Me.NudTempoFa2, "NudTempoFa2")
        Me.NudTempoFa2.Name = "NudTempoFa2"
        Me.HelpProvider1.SetShowHelp(Me.NudTempoFa2, CType(resources.GetObject("NudTempoFa2.ShowHelp"), Boolean))
        '
        'rbTempoFa2
        '
        resources.ApplyResources(Me.rbTempoFa2, "rbTempoFa2")
        Me.rbTempoFa2.Name = "rbTempoFa2"
        Me.HelpProvider1.SetShowHelp(Me.rbTempoFa2, CType(resources.GetObject("rbTempoFa2.ShowHelp"), Boolean))
        Me.rbTempoFa2.TabStop = True
        Me.rbTempoFa2.UseVisualStyleBackColor = True
        '
        'rbAdesso2
        '
        resources.ApplyResources(Me.rbAdesso2, "rbAdesso2")
        Me.rbAdesso2.Checked = True
        Me.rbAdesso2.Name = "rbAdesso2"
        Me.HelpProvider1.SetShowHelp(Me.rbAdesso2, CType(resources.GetObject("rbAdesso2.ShowHelp"), Boolean))
        Me.rbAdesso2.TabStop = True
        Me.rbAdesso2.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label56)
        Me.GroupBox11.Controls.Add(Me.CmbUnitaTempoFa1)
        Me.GroupBox11.Controls.Add(Me.NudTempoFa1)
        Me.GroupBox11.Controls.Add(Me.rbTempoFa1)
        Me.GroupBox11.Controls.Add(Me.rbAdesso1)
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Name = "GroupBox11"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox11, CType(resources.GetObject("GroupBox11.ShowHelp"), Boolean))
        Me.GroupBox11.TabStop = False
        '
        'Label56
        '
        resources.ApplyResources(Me.Label56, "Label56")
        Me.Label56.Name = "Label56"
        Me.HelpProvider1.SetShowHelp(Me.Label56, CType(resources.GetObject("Label56.ShowHelp"), Boolean))
        '
        'CmbUnitaTempoFa1
        '
        Me.CmbUnitaTempoFa1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbUnitaTempoFa1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbUnitaTempoFa1, "CmbUnitaTempoFa1")
        Me.CmbUnitaTempoFa1.FormattingEnabled = True
        Me.CmbUnitaTempoFa1.Name = "CmbUnitaTempoFa1"
        Me.HelpProvider1.SetShowHelp(Me.CmbUnitaTempoFa1, CType(resources.GetObject("CmbUnitaTempoFa1.ShowHelp"), Boolean))
        '
        'NudTempoFa1
        '
        resources.ApplyResources(Me.NudTempoFa1, "NudTempoFa1")
        Me.NudTempoFa1.Name = "NudTempoFa1"
        Me.HelpProvider1.SetShowHelp(Me.NudTempoFa1, CType(resources.GetObject("NudTempoFa1.ShowHelp"), Boolean))
        '
        'rbTempoFa1
        '
        resources.ApplyResources(Me.rbTempoFa1, "rbTempoFa1")
        Me.rbTempoFa1.Name = "rbTempoFa1"
        Me.HelpProvider1.SetShowHelp(Me.rbTempoFa1, CType(resources.GetObject("rbTempoFa1.ShowHelp"), Boolean))
        Me.rbTempoFa1.TabStop = True
        Me.rbTempoFa1.UseVisualStyleBackColor = True
        '
        'rbAdesso1
        '
        resources.ApplyResources(Me.rbAdesso1, "rbAdesso1")
        Me.rbAdesso1.Checked = True
        Me.rbAdesso1.Name = "rbAdesso1"
        Me.HelpProvider1.SetShowHelp(Me.rbAdesso1, CType(resources.GetObject("rbAdesso1.ShowHelp"), Boolean))
        Me.rbAdesso1.TabStop = True
        Me.rbAdesso1.UseVisualStyleBackColor = True
        '
        'CmbOperatore24
        '
        Me.CmbOperatore24.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore24.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore24, "CmbOperatore24")
        Me.CmbOperatore24.Name = "CmbOperatore24"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore24, CType(resources.GetObject("CmbOperatore24.ShowHelp"), Boolean))
        '
        'cmbTipoQuotaBCS
        '
        Me.cmbTipoQuotaBCS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTipoQuotaBCS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoQuotaBCS.FormattingEnabled = True
        resources.ApplyResources(Me.cmbTipoQuotaBCS, "cmbTipoQuotaBCS")
        Me.cmbTipoQuotaBCS.Name = "cmbTipoQuotaBCS"
        Me.HelpProvider1.SetShowHelp(Me.cmbTipoQuotaBCS, CType(resources.GetObject("cmbTipoQuotaBCS.ShowHelp"), Boolean))
        '
        'cmbTipoQuotaACS
        '
        Me.cmbTipoQuotaACS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTipoQuotaACS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoQuotaACS.FormattingEnabled = True
        resources.ApplyResources(Me.cmbTipoQuotaACS, "cmbTipoQuotaACS")
        Me.cmbTipoQuotaACS.Name = "cmbTipoQuotaACS"
        Me.HelpProvider1.SetShowHelp(Me.cmbTipoQuotaACS, CType(resources.GetObject("cmbTipoQuotaACS.ShowHelp"), Boolean))
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        Me.HelpProvider1.SetShowHelp(Me.Label48, CType(resources.GetObject("Label48.ShowHelp"), Boolean))
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        Me.HelpProvider1.SetShowHelp(Me.Label49, CType(resources.GetObject("Label49.ShowHelp"), Boolean))
        '
        'NUD_ConfrontoSelDecCS
        '
        resources.ApplyResources(Me.NUD_ConfrontoSelDecCS, "NUD_ConfrontoSelDecCS")
        Me.NUD_ConfrontoSelDecCS.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUD_ConfrontoSelDecCS.Name = "NUD_ConfrontoSelDecCS"
        Me.HelpProvider1.SetShowHelp(Me.NUD_ConfrontoSelDecCS, CType(resources.GetObject("NUD_ConfrontoSelDecCS.ShowHelp"), Boolean))
        '
        'CmbDeltaTipoStorico
        '
        Me.CmbDeltaTipoStorico.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbDeltaTipoStorico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDeltaTipoStorico.FormattingEnabled = True
        resources.ApplyResources(Me.CmbDeltaTipoStorico, "CmbDeltaTipoStorico")
        Me.CmbDeltaTipoStorico.Name = "CmbDeltaTipoStorico"
        Me.HelpProvider1.SetShowHelp(Me.CmbDeltaTipoStorico, CType(resources.GetObject("CmbDeltaTipoStorico.ShowHelp"), Boolean))
        '
        'CmbPiuOMeno5
        '
        Me.CmbPiuOMeno5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPiuOMeno5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPiuOMeno5.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuOMeno5, "CmbPiuOMeno5")
        Me.CmbPiuOMeno5.Name = "CmbPiuOMeno5"
        Me.HelpProvider1.SetShowHelp(Me.CmbPiuOMeno5, CType(resources.GetObject("CmbPiuOMeno5.ShowHelp"), Boolean))
        '
        'SelezioneS
        '
        resources.ApplyResources(Me.SelezioneS, "SelezioneS")
        Me.SelezioneS.Name = "SelezioneS"
        Me.SelezioneS.PerAzione = False
        Me.HelpProvider1.SetShowHelp(Me.SelezioneS, CType(resources.GetObject("SelezioneS.ShowHelp"), Boolean))
        '
        'NUP_ConfrontoSelTicksCS
        '
        resources.ApplyResources(Me.NUP_ConfrontoSelTicksCS, "NUP_ConfrontoSelTicksCS")
        Me.NUP_ConfrontoSelTicksCS.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUP_ConfrontoSelTicksCS.Name = "NUP_ConfrontoSelTicksCS"
        Me.HelpProvider1.SetShowHelp(Me.NUP_ConfrontoSelTicksCS, CType(resources.GetObject("NUP_ConfrontoSelTicksCS.ShowHelp"), Boolean))
    End Sub
End Class
