Partial Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCondizione))
        Me.TP22_ConfrontaVolumi.Controls.Add(Me.PanelConfrontaVolumi)
        resources.ApplyResources(Me.TP22_ConfrontaVolumi, "TP22_ConfrontaVolumi")
        Me.TP22_ConfrontaVolumi.Name = "TP22_ConfrontaVolumi"
        Me.HelpProvider1.SetShowHelp(Me.TP22_ConfrontaVolumi, CType(resources.GetObject("TP22_ConfrontaVolumi.ShowHelp"), Boolean))
        Me.TP22_ConfrontaVolumi.UseVisualStyleBackColor = True
        '
        'PanelConfrontaVolumi
        '
        Me.PanelConfrontaVolumi.Controls.Add(Me.NUP_ConfrontoSelVol)
        Me.PanelConfrontaVolumi.Controls.Add(Me.SelezioneV)
        Me.PanelConfrontaVolumi.Controls.Add(Me.CmbOperatore17)
        Me.PanelConfrontaVolumi.Controls.Add(Me.Label5)
        Me.PanelConfrontaVolumi.Controls.Add(Me.Label38)
        Me.PanelConfrontaVolumi.Controls.Add(Me.lblvaluta1)
        Me.PanelConfrontaVolumi.Controls.Add(Me.CmbPiuOMeno3)
        resources.ApplyResources(Me.PanelConfrontaVolumi, "PanelConfrontaVolumi")
        Me.PanelConfrontaVolumi.Name = "PanelConfrontaVolumi"
        Me.HelpProvider1.SetShowHelp(Me.PanelConfrontaVolumi, CType(resources.GetObject("PanelConfrontaVolumi.ShowHelp"), Boolean))
        '
        'NUP_ConfrontoSelVol
        '
        Me.NUP_ConfrontoSelVol.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUP_ConfrontoSelVol, "NUP_ConfrontoSelVol")
        Me.NUP_ConfrontoSelVol.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_ConfrontoSelVol.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_ConfrontoSelVol.Name = "NUP_ConfrontoSelVol"
        Me.HelpProvider1.SetShowHelp(Me.NUP_ConfrontoSelVol, CType(resources.GetObject("NUP_ConfrontoSelVol.ShowHelp"), Boolean))
        Me.NUP_ConfrontoSelVol.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'SelezioneV
        '
        resources.ApplyResources(Me.SelezioneV, "SelezioneV")
        Me.SelezioneV.Name = "SelezioneV"
        Me.SelezioneV.PerAzione = False
        Me.HelpProvider1.SetShowHelp(Me.SelezioneV, CType(resources.GetObject("SelezioneV.ShowHelp"), Boolean))
        '
        'CmbOperatore17
        '
        Me.CmbOperatore17.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore17.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore17, "CmbOperatore17")
        Me.CmbOperatore17.Name = "CmbOperatore17"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore17, CType(resources.GetObject("CmbOperatore17.ShowHelp"), Boolean))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        Me.HelpProvider1.SetShowHelp(Me.Label38, CType(resources.GetObject("Label38.ShowHelp"), Boolean))
        '
        'lblvaluta1
        '
        resources.ApplyResources(Me.lblvaluta1, "lblvaluta1")
        Me.lblvaluta1.Name = "lblvaluta1"
        Me.HelpProvider1.SetShowHelp(Me.lblvaluta1, CType(resources.GetObject("lblvaluta1.ShowHelp"), Boolean))
        '
        'CmbPiuOMeno3
        '
        Me.CmbPiuOMeno3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPiuOMeno3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPiuOMeno3.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuOMeno3, "CmbPiuOMeno3")
        Me.CmbPiuOMeno3.Name = "CmbPiuOMeno3"
        Me.HelpProvider1.SetShowHelp(Me.CmbPiuOMeno3, CType(resources.GetObject("CmbPiuOMeno3.ShowHelp"), Boolean))
        '
        'TP23_Formula
        '
        Me.TP23_Formula.Controls.Add(Me.PanelFormula)
        resources.ApplyResources(Me.TP23_Formula, "TP23_Formula")
        Me.TP23_Formula.Name = "TP23_Formula"
        Me.HelpProvider1.SetShowHelp(Me.TP23_Formula, CType(resources.GetObject("TP23_Formula.ShowHelp"), Boolean))
        Me.TP23_Formula.UseVisualStyleBackColor = True
        '
        'PanelFormula
        '
        Me.PanelFormula.Controls.Add(Me.btnGuidaVariabili)
        Me.PanelFormula.Controls.Add(Me.lblFormula)
        Me.PanelFormula.Controls.Add(Me.txtFormula)
        resources.ApplyResources(Me.PanelFormula, "PanelFormula")
        Me.PanelFormula.Name = "PanelFormula"
        Me.HelpProvider1.SetShowHelp(Me.PanelFormula, CType(resources.GetObject("PanelFormula.ShowHelp"), Boolean))
        '
        'btnGuidaVariabili
        '
        resources.ApplyResources(Me.btnGuidaVariabili, "btnGuidaVariabili")
        Me.btnGuidaVariabili.Name = "btnGuidaVariabili"
        Me.HelpProvider1.SetShowHelp(Me.btnGuidaVariabili, CType(resources.GetObject("btnGuidaVariabili.ShowHelp"), Boolean))
        Me.btnGuidaVariabili.UseVisualStyleBackColor = True
        '
        'lblFormula
        '
        resources.ApplyResources(Me.lblFormula, "lblFormula")
        Me.lblFormula.Name = "lblFormula"
        Me.HelpProvider1.SetShowHelp(Me.lblFormula, CType(resources.GetObject("lblFormula.ShowHelp"), Boolean))
        '
        'txtFormula
        '
        resources.ApplyResources(Me.txtFormula, "txtFormula")
        Me.txtFormula.Name = "txtFormula"
        Me.HelpProvider1.SetShowHelp(Me.txtFormula, CType(resources.GetObject("txtFormula.ShowHelp"), Boolean))
        '
        'TP24_TempoPartita
        '
        Me.TP24_TempoPartita.Controls.Add(Me.PanelTempoPartita)
        resources.ApplyResources(Me.TP24_TempoPartita, "TP24_TempoPartita")
        Me.TP24_TempoPartita.Name = "TP24_TempoPartita"
        Me.HelpProvider1.SetShowHelp(Me.TP24_TempoPartita, CType(resources.GetObject("TP24_TempoPartita.ShowHelp"), Boolean))
        Me.TP24_TempoPartita.UseVisualStyleBackColor = True
        '
        'PanelTempoPartita
        '
        Me.PanelTempoPartita.Controls.Add(Me.NUP_MinutoPartita)
        Me.PanelTempoPartita.Controls.Add(Me.CmbOperatore18)
        Me.PanelTempoPartita.Controls.Add(Me.lblMinutoPartita)
        Me.PanelTempoPartita.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.PanelTempoPartita, "PanelTempoPartita")
        Me.PanelTempoPartita.Name = "PanelTempoPartita"
        Me.HelpProvider1.SetShowHelp(Me.PanelTempoPartita, CType(resources.GetObject("PanelTempoPartita.ShowHelp"), Boolean))
        '
        'NUP_MinutoPartita
        '
        resources.ApplyResources(Me.NUP_MinutoPartita, "NUP_MinutoPartita")
        Me.NUP_MinutoPartita.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUP_MinutoPartita.Name = "NUP_MinutoPartita"
        Me.HelpProvider1.SetShowHelp(Me.NUP_MinutoPartita, CType(resources.GetObject("NUP_MinutoPartita.ShowHelp"), Boolean))
        '
        'CmbOperatore18
        '
        Me.CmbOperatore18.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore18.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore18, "CmbOperatore18")
        Me.CmbOperatore18.Name = "CmbOperatore18"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore18, CType(resources.GetObject("CmbOperatore18.ShowHelp"), Boolean))
        '
        'lblMinutoPartita
        '
        resources.ApplyResources(Me.lblMinutoPartita, "lblMinutoPartita")
        Me.lblMinutoPartita.Name = "lblMinutoPartita"
        Me.HelpProvider1.SetShowHelp(Me.lblMinutoPartita, CType(resources.GetObject("lblMinutoPartita.ShowHelp"), Boolean))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.rbTempoIntervallo)
        Me.GroupBox3.Controls.Add(Me.rbTempoQualsiasi)
        Me.GroupBox3.Controls.Add(Me.rbSecondoTempo)
        Me.GroupBox3.Controls.Add(Me.rbPrimoTempo)
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        '
        'rbTempoIntervallo
        '
        resources.ApplyResources(Me.rbTempoIntervallo, "rbTempoIntervallo")
        Me.rbTempoIntervallo.Name = "rbTempoIntervallo"
        Me.HelpProvider1.SetShowHelp(Me.rbTempoIntervallo, CType(resources.GetObject("rbTempoIntervallo.ShowHelp"), Boolean))
        Me.rbTempoIntervallo.UseVisualStyleBackColor = True
        '
        'rbTempoQualsiasi
        '
        resources.ApplyResources(Me.rbTempoQualsiasi, "rbTempoQualsiasi")
        Me.rbTempoQualsiasi.Name = "rbTempoQualsiasi"
        Me.HelpProvider1.SetShowHelp(Me.rbTempoQualsiasi, CType(resources.GetObject("rbTempoQualsiasi.ShowHelp"), Boolean))
        Me.rbTempoQualsiasi.UseVisualStyleBackColor = True
        '
        'rbSecondoTempo
        '
        resources.ApplyResources(Me.rbSecondoTempo, "rbSecondoTempo")
        Me.rbSecondoTempo.Name = "rbSecondoTempo"
        Me.HelpProvider1.SetShowHelp(Me.rbSecondoTempo, CType(resources.GetObject("rbSecondoTempo.ShowHelp"), Boolean))
        Me.rbSecondoTempo.UseVisualStyleBackColor = True
        '
        'rbPrimoTempo
        '
        resources.ApplyResources(Me.rbPrimoTempo, "rbPrimoTempo")
        Me.rbPrimoTempo.Checked = True
        Me.rbPrimoTempo.Name = "rbPrimoTempo"
        Me.HelpProvider1.SetShowHelp(Me.rbPrimoTempo, CType(resources.GetObject("rbPrimoTempo.ShowHelp"), Boolean))
        Me.rbPrimoTempo.TabStop = True
        Me.rbPrimoTempo.UseVisualStyleBackColor = True
        '
        'TP25_TempoDaScomm
        '
        Me.TP25_TempoDaScomm.Controls.Add(Me.PanelTempoDaScomm)
        resources.ApplyResources(Me.TP25_TempoDaScomm, "TP25_TempoDaScomm")
        Me.TP25_TempoDaScomm.Name = "TP25_TempoDaScomm"
        Me.HelpProvider1.SetShowHelp(Me.TP25_TempoDaScomm, CType(resources.GetObject("TP25_TempoDaScomm.ShowHelp"), Boolean))
        Me.TP25_TempoDaScomm.UseVisualStyleBackColor = True
        '
        'PanelTempoDaScomm
        '
        Me.PanelTempoDaScomm.Controls.Add(Me.chkSoloCompletamente)
        Me.PanelTempoDaScomm.Controls.Add(Me.chkTuttoMKTTempoSc)
        Me.PanelTempoDaScomm.Controls.Add(Me.Label40)
        Me.PanelTempoDaScomm.Controls.Add(Me.NUP_TDaScomm)
        Me.PanelTempoDaScomm.Controls.Add(Me.CmbOperatore19)
        Me.PanelTempoDaScomm.Controls.Add(Me.CmbUnita2)
        resources.ApplyResources(Me.PanelTempoDaScomm, "PanelTempoDaScomm")
        Me.PanelTempoDaScomm.Name = "PanelTempoDaScomm"
        Me.HelpProvider1.SetShowHelp(Me.PanelTempoDaScomm, CType(resources.GetObject("PanelTempoDaScomm.ShowHelp"), Boolean))
        '
        'chkSoloCompletamente
        '
        resources.ApplyResources(Me.chkSoloCompletamente, "chkSoloCompletamente")
        Me.chkSoloCompletamente.Name = "chkSoloCompletamente"
        Me.HelpProvider1.SetShowHelp(Me.chkSoloCompletamente, CType(resources.GetObject("chkSoloCompletamente.ShowHelp"), Boolean))
        Me.chkSoloCompletamente.UseVisualStyleBackColor = True
        '
        'chkTuttoMKTTempoSc
        '
        resources.ApplyResources(Me.chkTuttoMKTTempoSc, "chkTuttoMKTTempoSc")
        Me.chkTuttoMKTTempoSc.Name = "chkTuttoMKTTempoSc"
        Me.HelpProvider1.SetShowHelp(Me.chkTuttoMKTTempoSc, CType(resources.GetObject("chkTuttoMKTTempoSc.ShowHelp"), Boolean))
        Me.chkTuttoMKTTempoSc.UseVisualStyleBackColor = True
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        Me.HelpProvider1.SetShowHelp(Me.Label40, CType(resources.GetObject("Label40.ShowHelp"), Boolean))
        '
        'NUP_TDaScomm
        '
        resources.ApplyResources(Me.NUP_TDaScomm, "NUP_TDaScomm")
        Me.NUP_TDaScomm.Name = "NUP_TDaScomm"
        Me.HelpProvider1.SetShowHelp(Me.NUP_TDaScomm, CType(resources.GetObject("NUP_TDaScomm.ShowHelp"), Boolean))
        '
        'CmbOperatore19
        '
        Me.CmbOperatore19.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore19.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore19, "CmbOperatore19")
        Me.CmbOperatore19.Name = "CmbOperatore19"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore19, CType(resources.GetObject("CmbOperatore19.ShowHelp"), Boolean))
        '
        'CmbUnita2
        '
        Me.CmbUnita2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbUnita2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUnita2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbUnita2, "CmbUnita2")
        Me.CmbUnita2.Name = "CmbUnita2"
        Me.HelpProvider1.SetShowHelp(Me.CmbUnita2, CType(resources.GetObject("CmbUnita2.ShowHelp"), Boolean))
        '
        'TP26_TennisPt
        '
        Me.TP26_TennisPt.Controls.Add(Me.PanelTennisPT)
        resources.ApplyResources(Me.TP26_TennisPt, "TP26_TennisPt")
        Me.TP26_TennisPt.Name = "TP26_TennisPt"
        Me.HelpProvider1.SetShowHelp(Me.TP26_TennisPt, CType(resources.GetObject("TP26_TennisPt.ShowHelp"), Boolean))
        Me.TP26_TennisPt.UseVisualStyleBackColor = True
        '
        'PanelTennisPT
        '
        Me.PanelTennisPT.Controls.Add(Me.GroupBox5)
        Me.PanelTennisPT.Controls.Add(Me.GroupBox4)
        resources.ApplyResources(Me.PanelTennisPT, "PanelTennisPT")
        Me.PanelTennisPT.Name = "PanelTennisPT"
        Me.HelpProvider1.SetShowHelp(Me.PanelTennisPT, CType(resources.GetObject("PanelTennisPT.ShowHelp"), Boolean))
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.lblpuntivinti2)
        Me.GroupBox5.Controls.Add(Me.CmbPuntiVinti2)
        Me.GroupBox5.Controls.Add(Me.CmbGiochiVinti2)
        Me.GroupBox5.Controls.Add(Me.lblgiochivinti2)
        Me.GroupBox5.Controls.Add(Me.lblsetvinti2)
        Me.GroupBox5.Controls.Add(Me.CmbSetVinti2)
        Me.GroupBox5.Name = "GroupBox5"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox5, CType(resources.GetObject("GroupBox5.ShowHelp"), Boolean))
        Me.GroupBox5.TabStop = False
        '
        'lblpuntivinti2
        '
        resources.ApplyResources(Me.lblpuntivinti2, "lblpuntivinti2")
        Me.lblpuntivinti2.Name = "lblpuntivinti2"
        Me.HelpProvider1.SetShowHelp(Me.lblpuntivinti2, CType(resources.GetObject("lblpuntivinti2.ShowHelp"), Boolean))
        '
        'CmbPuntiVinti2
        '
        Me.CmbPuntiVinti2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPuntiVinti2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPuntiVinti2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPuntiVinti2, "CmbPuntiVinti2")
        Me.CmbPuntiVinti2.Name = "CmbPuntiVinti2"
        Me.HelpProvider1.SetShowHelp(Me.CmbPuntiVinti2, CType(resources.GetObject("CmbPuntiVinti2.ShowHelp"), Boolean))
        '
        'CmbGiochiVinti2
        '
        Me.CmbGiochiVinti2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbGiochiVinti2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGiochiVinti2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbGiochiVinti2, "CmbGiochiVinti2")
        Me.CmbGiochiVinti2.Name = "CmbGiochiVinti2"
        Me.HelpProvider1.SetShowHelp(Me.CmbGiochiVinti2, CType(resources.GetObject("CmbGiochiVinti2.ShowHelp"), Boolean))
        '
        'lblgiochivinti2
        '
        resources.ApplyResources(Me.lblgiochivinti2, "lblgiochivinti2")
        Me.lblgiochivinti2.Name = "lblgiochivinti2"
        Me.HelpProvider1.SetShowHelp(Me.lblgiochivinti2, CType(resources.GetObject("lblgiochivinti2.ShowHelp"), Boolean))
        '
        'lblsetvinti2
        '
        resources.ApplyResources(Me.lblsetvinti2, "lblsetvinti2")
        Me.lblsetvinti2.Name = "lblsetvinti2"
        Me.HelpProvider1.SetShowHelp(Me.lblsetvinti2, CType(resources.GetObject("lblsetvinti2.ShowHelp"), Boolean))
        '
        'CmbSetVinti2
        '
        Me.CmbSetVinti2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSetVinti2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSetVinti2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbSetVinti2, "CmbSetVinti2")
        Me.CmbSetVinti2.Name = "CmbSetVinti2"
        Me.HelpProvider1.SetShowHelp(Me.CmbSetVinti2, CType(resources.GetObject("CmbSetVinti2.ShowHelp"), Boolean))
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblpuntivinti1)
        Me.GroupBox4.Controls.Add(Me.CmbPuntiVinti1)
        Me.GroupBox4.Controls.Add(Me.lblgiochivinti1)
        Me.GroupBox4.Controls.Add(Me.CmbGiochiVinti1)
        Me.GroupBox4.Controls.Add(Me.lblsetvinti1)
        Me.GroupBox4.Controls.Add(Me.CmbSetVinti1)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        '
        'lblpuntivinti1
        '
        resources.ApplyResources(Me.lblpuntivinti1, "lblpuntivinti1")
        Me.lblpuntivinti1.Name = "lblpuntivinti1"
        Me.HelpProvider1.SetShowHelp(Me.lblpuntivinti1, CType(resources.GetObject("lblpuntivinti1.ShowHelp"), Boolean))
        '
        'CmbPuntiVinti1
        '
        Me.CmbPuntiVinti1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPuntiVinti1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPuntiVinti1.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPuntiVinti1, "CmbPuntiVinti1")
        Me.CmbPuntiVinti1.Name = "CmbPuntiVinti1"
        Me.HelpProvider1.SetShowHelp(Me.CmbPuntiVinti1, CType(resources.GetObject("CmbPuntiVinti1.ShowHelp"), Boolean))
        '
        'lblgiochivinti1
        '
        resources.ApplyResources(Me.lblgiochivinti1, "lblgiochivinti1")
        Me.lblgiochivinti1.Name = "lblgiochivinti1"
        Me.HelpProvider1.SetShowHelp(Me.lblgiochivinti1, CType(resources.GetObject("lblgiochivinti1.ShowHelp"), Boolean))
        '
        'CmbGiochiVinti1
        '
        Me.CmbGiochiVinti1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbGiochiVinti1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGiochiVinti1.FormattingEnabled = True
        resources.ApplyResources(Me.CmbGiochiVinti1, "CmbGiochiVinti1")
        Me.CmbGiochiVinti1.Name = "CmbGiochiVinti1"
        Me.HelpProvider1.SetShowHelp(Me.CmbGiochiVinti1, CType(resources.GetObject("CmbGiochiVinti1.ShowHelp"), Boolean))
        '
        'lblsetvinti1
        '
        resources.ApplyResources(Me.lblsetvinti1, "lblsetvinti1")
        Me.lblsetvinti1.Name = "lblsetvinti1"
        Me.HelpProvider1.SetShowHelp(Me.lblsetvinti1, CType(resources.GetObject("lblsetvinti1.ShowHelp"), Boolean))
        '
        'CmbSetVinti1
        '
        Me.CmbSetVinti1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSetVinti1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSetVinti1.FormattingEnabled = True
        resources.ApplyResources(Me.CmbSetVinti1, "CmbSetVinti1")
        Me.CmbSetVinti1.Name = "CmbSetVinti1"
        Me.HelpProvider1.SetShowHelp(Me.CmbSetVinti1, CType(resources.GetObject("CmbSetVinti1.ShowHelp"), Boolean))
        '
        'TP27_TennisServizio
        '
        Me.TP27_TennisServizio.Controls.Add(Me.PanelTennisServizio)
        resources.ApplyResources(Me.TP27_TennisServizio, "TP27_TennisServizio")
        Me.TP27_TennisServizio.Name = "TP27_TennisServizio"
        Me.HelpProvider1.SetShowHelp(Me.TP27_TennisServizio, CType(resources.GetObject("TP27_TennisServizio.ShowHelp"), Boolean))
        Me.TP27_TennisServizio.UseVisualStyleBackColor = True
        '
        'PanelTennisServizio
        '
        Me.PanelTennisServizio.Controls.Add(Me.rbServizioB)
        Me.PanelTennisServizio.Controls.Add(Me.rbServizioA)
        resources.ApplyResources(Me.PanelTennisServizio, "PanelTennisServizio")
        Me.PanelTennisServizio.Name = "PanelTennisServizio"
        Me.HelpProvider1.SetShowHelp(Me.PanelTennisServizio, CType(resources.GetObject("PanelTennisServizio.ShowHelp"), Boolean))
        '
        'rbServizioB
        '
        resources.ApplyResources(Me.rbServizioB, "rbServizioB")
        Me.rbServizioB.Name = "rbServizioB"
        Me.HelpProvider1.SetShowHelp(Me.rbServizioB, CType(resources.GetObject("rbServizioB.ShowHelp"), Boolean))
        Me.rbServizioB.UseVisualStyleBackColor = True
        '
        'rbServizioA
        '
        resources.ApplyResources(Me.rbServizioA, "rbServizioA")
        Me.rbServizioA.Checked = True
        Me.rbServizioA.Name = "rbServizioA"
        Me.HelpProvider1.SetShowHelp(Me.rbServizioA, CType(resources.GetObject("rbServizioA.ShowHelp"), Boolean))
        Me.rbServizioA.TabStop = True
        Me.rbServizioA.UseVisualStyleBackColor = True
        '
        'TP28_TennisPuntoVinto
        '
        Me.TP28_TennisPuntoVinto.Controls.Add(Me.PanelTennisPV)
        resources.ApplyResources(Me.TP28_TennisPuntoVinto, "TP28_TennisPuntoVinto")
        Me.TP28_TennisPuntoVinto.Name = "TP28_TennisPuntoVinto"
        Me.HelpProvider1.SetShowHelp(Me.TP28_TennisPuntoVinto, CType(resources.GetObject("TP28_TennisPuntoVinto.ShowHelp"), Boolean))
        Me.TP28_TennisPuntoVinto.UseVisualStyleBackColor = True
        '
        'PanelTennisPV
        '
        Me.PanelTennisPV.Controls.Add(Me.rbTennisPuntoB)
        Me.PanelTennisPV.Controls.Add(Me.rbTennisPuntoA)
        resources.ApplyResources(Me.PanelTennisPV, "PanelTennisPV")
        Me.PanelTennisPV.Name = "PanelTennisPV"
        Me.HelpProvider1.SetShowHelp(Me.PanelTennisPV, CType(resources.GetObject("PanelTennisPV.ShowHelp"), Boolean))
        '
        'rbTennisPuntoB
        '
        resources.ApplyResources(Me.rbTennisPuntoB, "rbTennisPuntoB")
        Me.rbTennisPuntoB.Name = "rbTennisPuntoB"
        Me.HelpProvider1.SetShowHelp(Me.rbTennisPuntoB, CType(resources.GetObject("rbTennisPuntoB.ShowHelp"), Boolean))
        Me.rbTennisPuntoB.UseVisualStyleBackColor = True
        '
        'rbTennisPuntoA
        '
        resources.ApplyResources(Me.rbTennisPuntoA, "rbTennisPuntoA")
        Me.rbTennisPuntoA.Checked = True
        Me.rbTennisPuntoA.Name = "rbTennisPuntoA"
        Me.HelpProvider1.SetShowHelp(Me.rbTennisPuntoA, CType(resources.GetObject("rbTennisPuntoA.ShowHelp"), Boolean))
        Me.rbTennisPuntoA.TabStop = True
        Me.rbTennisPuntoA.UseVisualStyleBackColor = True
        '
        'TP29_TennisPTRel
        '
        Me.TP29_TennisPTRel.Controls.Add(Me.PanelTennisPTRel)
        resources.ApplyResources(Me.TP29_TennisPTRel, "TP29_TennisPTRel")
        Me.TP29_TennisPTRel.Name = "TP29_TennisPTRel"
        Me.HelpProvider1.SetShowHelp(Me.TP29_TennisPTRel, CType(resources.GetObject("TP29_TennisPTRel.ShowHelp"), Boolean))
        Me.TP29_TennisPTRel.UseVisualStyleBackColor = True
        '
        'PanelTennisPTRel
        '
        Me.PanelTennisPTRel.Controls.Add(Me.Label46)
        Me.PanelTennisPTRel.Controls.Add(Me.Label45)
        Me.PanelTennisPTRel.Controls.Add(Me.cmbUnitaTennisRisRel)
        Me.PanelTennisPTRel.Controls.Add(Me.Label42)
        Me.PanelTennisPTRel.Controls.Add(Me.lblTennisUnitaRel)
        Me.PanelTennisPTRel.Controls.Add(Me.CmbOperatore20)
        Me.PanelTennisPTRel.Controls.Add(Me.NUP_Tennis_PTRel)
        Me.PanelTennisPTRel.Controls.Add(Me.Label44)
        Me.PanelTennisPTRel.Controls.Add(Me.CmbPiuOMeno4)
        resources.ApplyResources(Me.PanelTennisPTRel, "PanelTennisPTRel")
        Me.PanelTennisPTRel.Name = "PanelTennisPTRel"
        Me.HelpProvider1.SetShowHelp(Me.PanelTennisPTRel, CType(resources.GetObject("PanelTennisPTRel.ShowHelp"), Boolean))
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        Me.HelpProvider1.SetShowHelp(Me.Label46, CType(resources.GetObject("Label46.ShowHelp"), Boolean))
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        Me.HelpProvider1.SetShowHelp(Me.Label45, CType(resources.GetObject("Label45.ShowHelp"), Boolean))
        '
        'cmbUnitaTennisRisRel
        '
        Me.cmbUnitaTennisRisRel.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbUnitaTennisRisRel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnitaTennisRisRel.FormattingEnabled = True
        resources.ApplyResources(Me.cmbUnitaTennisRisRel, "cmbUnitaTennisRisRel")
        Me.cmbUnitaTennisRisRel.Name = "cmbUnitaTennisRisRel"
        Me.HelpProvider1.SetShowHelp(Me.cmbUnitaTennisRisRel, CType(resources.GetObject("cmbUnitaTennisRisRel.ShowHelp"), Boolean))
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        Me.HelpProvider1.SetShowHelp(Me.Label42, CType(resources.GetObject("Label42.ShowHelp"), Boolean))
        '
        'lblTennisUnitaRel
        '
        resources.ApplyResources(Me.lblTennisUnitaRel, "lblTennisUnitaRel")
        Me.lblTennisUnitaRel.Name = "lblTennisUnitaRel"
        Me.HelpProvider1.SetShowHelp(Me.lblTennisUnitaRel, CType(resources.GetObject("lblTennisUnitaRel.ShowHelp"), Boolean))
        '
        'CmbOperatore20
        '
        Me.CmbOperatore20.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore20.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore20, "CmbOperatore20")
        Me.CmbOperatore20.Name = "CmbOperatore20"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore20, CType(resources.GetObject("CmbOperatore20.ShowHelp"), Boolean))
        '
        'NUP_Tennis_PTRel
        '
        resources.ApplyResources(Me.NUP_Tennis_PTRel, "NUP_Tennis_PTRel")
        Me.NUP_Tennis_PTRel.Name = "NUP_Tennis_PTRel"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Tennis_PTRel, CType(resources.GetObject("NUP_Tennis_PTRel.ShowHelp"), Boolean))
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        Me.HelpProvider1.SetShowHelp(Me.Label44, CType(resources.GetObject("Label44.ShowHelp"), Boolean))
        '
        'CmbPiuOMeno4
        '
        Me.CmbPiuOMeno4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPiuOMeno4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPiuOMeno4.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuOMeno4, "CmbPiuOMeno4")
        Me.CmbPiuOMeno4.Name = "CmbPiuOMeno4"
        Me.HelpProvider1.SetShowHelp(Me.CmbPiuOMeno4, CType(resources.GetObject("CmbPiuOMeno4.ShowHelp"), Boolean))
        '
        'TP30_CalcioGoalSegnato
        '
        Me.TP30_CalcioGoalSegnato.Controls.Add(Me.PanelGoalSegnato)
        resources.ApplyResources(Me.TP30_CalcioGoalSegnato, "TP30_CalcioGoalSegnato")
        Me.TP30_CalcioGoalSegnato.Name = "TP30_CalcioGoalSegnato"
        Me.HelpProvider1.SetShowHelp(Me.TP30_CalcioGoalSegnato, CType(resources.GetObject("TP30_CalcioGoalSegnato.ShowHelp"), Boolean))
        Me.TP30_CalcioGoalSegnato.UseVisualStyleBackColor = True
        '
        'PanelGoalSegnato
        '
        Me.PanelGoalSegnato.Controls.Add(Me.NUD_SecondiGoal)
        Me.PanelGoalSegnato.Controls.Add(Me.lbltempodagoalsegnato)
        Me.PanelGoalSegnato.Controls.Add(Me.GroupBox8)
        resources.ApplyResources(Me.PanelGoalSegnato, "PanelGoalSegnato")
        Me.PanelGoalSegnato.Name = "PanelGoalSegnato"
        Me.HelpProvider1.SetShowHelp(Me.PanelGoalSegnato, CType(resources.GetObject("PanelGoalSegnato.ShowHelp"), Boolean))
        '
        'NUD_SecondiGoal
        '
        resources.ApplyResources(Me.NUD_SecondiGoal, "NUD_SecondiGoal")
        Me.NUD_SecondiGoal.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_SecondiGoal.Name = "NUD_SecondiGoal"
        Me.HelpProvider1.SetShowHelp(Me.NUD_SecondiGoal, CType(resources.GetObject("NUD_SecondiGoal.ShowHelp"), Boolean))
        '
        'lbltempodagoalsegnato
        '
        resources.ApplyResources(Me.lbltempodagoalsegnato, "lbltempodagoalsegnato")
        Me.lbltempodagoalsegnato.Name = "lbltempodagoalsegnato"
        Me.HelpProvider1.SetShowHelp(Me.lbltempodagoalsegnato, CType(resources.GetObject("lbltempodagoalsegnato.ShowHelp"), Boolean))
        '
        'GroupBox8
        '
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Controls.Add(Me.rbGoalSquadraCasa)
        Me.GroupBox8.Controls.Add(Me.rbSquadraQualsiasiSegnaGoal)
        Me.GroupBox8.Controls.Add(Me.rbGoalSquadraOspite)
        Me.GroupBox8.Name = "GroupBox8"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox8, CType(resources.GetObject("GroupBox8.ShowHelp"), Boolean))
        Me.GroupBox8.TabStop = False
        '
        'rbGoalSquadraCasa
        '
        resources.ApplyResources(Me.rbGoalSquadraCasa, "rbGoalSquadraCasa")
        Me.rbGoalSquadraCasa.Checked = True
        Me.rbGoalSquadraCasa.Name = "rbGoalSquadraCasa"
        Me.HelpProvider1.SetShowHelp(Me.rbGoalSquadraCasa, CType(resources.GetObject("rbGoalSquadraCasa.ShowHelp"), Boolean))
        Me.rbGoalSquadraCasa.TabStop = True
        Me.rbGoalSquadraCasa.UseVisualStyleBackColor = True
        '
        'rbSquadraQualsiasiSegnaGoal
        '
        resources.ApplyResources(Me.rbSquadraQualsiasiSegnaGoal, "rbSquadraQualsiasiSegnaGoal")
        Me.rbSquadraQualsiasiSegnaGoal.Name = "rbSquadraQualsiasiSegnaGoal"
        Me.HelpProvider1.SetShowHelp(Me.rbSquadraQualsiasiSegnaGoal, CType(resources.GetObject("rbSquadraQualsiasiSegnaGoal.ShowHelp"), Boolean))
        Me.rbSquadraQualsiasiSegnaGoal.TabStop = True
        Me.rbSquadraQualsiasiSegnaGoal.UseVisualStyleBackColor = True
        '
        'rbGoalSquadraOspite
        '
        resources.ApplyResources(Me.rbGoalSquadraOspite, "rbGoalSquadraOspite")
        Me.rbGoalSquadraOspite.Name = "rbGoalSquadraOspite"
        Me.HelpProvider1.SetShowHelp(Me.rbGoalSquadraOspite, CType(resources.GetObject("rbGoalSquadraOspite.ShowHelp"), Boolean))
        Me.rbGoalSquadraOspite.UseVisualStyleBackColor = True
        '
        'TP31_PLConto
        '
        Me.TP31_PLConto.Controls.Add(Me.PanelPLConto)
        resources.ApplyResources(Me.TP31_PLConto, "TP31_PLConto")
        Me.TP31_PLConto.Name = "TP31_PLConto"
        Me.HelpProvider1.SetShowHelp(Me.TP31_PLConto, CType(resources.GetObject("TP31_PLConto.ShowHelp"), Boolean))
        Me.TP31_PLConto.UseVisualStyleBackColor = True
        '
        'PanelPLConto
        '
        Me.PanelPLConto.Controls.Add(Me.NUD_PLConto_ValoreRif)
        Me.PanelPLConto.Controls.Add(Me.chkListTipiMKTPLConto)
        Me.PanelPLConto.Controls.Add(Me.lblTipiMercato)
        Me.PanelPLConto.Controls.Add(Me.btnSelNessunoTipiMKT)
        Me.PanelPLConto.Controls.Add(Me.btnSelTuttiTipiMKT)
        Me.PanelPLConto.Controls.Add(Me.GroupBox10)
        Me.PanelPLConto.Controls.Add(Me.GbPLContoTempo)
        Me.PanelPLConto.Controls.Add(Me.lblvaluta4)
        Me.PanelPLConto.Controls.Add(Me.CmbOperatore21)
        Me.PanelPLConto.Controls.Add(Me.lblPLNetto)
        resources.ApplyResources(Me.PanelPLConto, "PanelPLConto")
        Me.PanelPLConto.Name = "PanelPLConto"
        Me.HelpProvider1.SetShowHelp(Me.PanelPLConto, CType(resources.GetObject("PanelPLConto.ShowHelp"), Boolean))
        '
        'NUD_PLConto_ValoreRif
        '
        Me.NUD_PLConto_ValoreRif.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUD_PLConto_ValoreRif, "NUD_PLConto_ValoreRif")
        Me.NUD_PLConto_ValoreRif.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_PLConto_ValoreRif.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.NUD_PLConto_ValoreRif.Name = "NUD_PLConto_ValoreRif"
        Me.HelpProvider1.SetShowHelp(Me.NUD_PLConto_ValoreRif, CType(resources.GetObject("NUD_PLConto_ValoreRif.ShowHelp"), Boolean))
        Me.NUD_PLConto_ValoreRif.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'chkListTipiMKTPLConto
        '
        resources.ApplyResources(Me.chkListTipiMKTPLConto, "chkListTipiMKTPLConto")
        Me.chkListTipiMKTPLConto.CheckOnClick = True
        Me.chkListTipiMKTPLConto.FormattingEnabled = True
        Me.chkListTipiMKTPLConto.MultiColumn = True
        Me.chkListTipiMKTPLConto.Name = "chkListTipiMKTPLConto"
        Me.HelpProvider1.SetShowHelp(Me.chkListTipiMKTPLConto, CType(resources.GetObject("chkListTipiMKTPLConto.ShowHelp"), Boolean))
        '
        'lblTipiMercato
        '
        resources.ApplyResources(Me.lblTipiMercato, "lblTipiMercato")
        Me.lblTipiMercato.Name = "lblTipiMercato"
        Me.HelpProvider1.SetShowHelp(Me.lblTipiMercato, CType(resources.GetObject("lblTipiMercato.ShowHelp"), Boolean))
        '
        'btnSelNessunoTipiMKT
        '
        resources.ApplyResources(Me.btnSelNessunoTipiMKT, "btnSelNessunoTipiMKT")
        Me.btnSelNessunoTipiMKT.Name = "btnSelNessunoTipiMKT"
        Me.HelpProvider1.SetShowHelp(Me.btnSelNessunoTipiMKT, CType(resources.GetObject("btnSelNessunoTipiMKT.ShowHelp"), Boolean))
        Me.btnSelNessunoTipiMKT.UseVisualStyleBackColor = True
        '
        'btnSelTuttiTipiMKT
        '
        resources.ApplyResources(Me.btnSelTuttiTipiMKT, "btnSelTuttiTipiMKT")
        Me.btnSelTuttiTipiMKT.Name = "btnSelTuttiTipiMKT"
        Me.HelpProvider1.SetShowHelp(Me.btnSelTuttiTipiMKT, CType(resources.GetObject("btnSelTuttiTipiMKT.ShowHelp"), Boolean))
        Me.btnSelTuttiTipiMKT.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Controls.Add(Me.chkListTipiSport)
        Me.GroupBox10.Name = "GroupBox10"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox10, CType(resources.GetObject("GroupBox10.ShowHelp"), Boolean))
        Me.GroupBox10.TabStop = False
        '
        'chkListTipiSport
        '
        resources.ApplyResources(Me.chkListTipiSport, "chkListTipiSport")
        Me.chkListTipiSport.CheckOnClick = True
        Me.chkListTipiSport.FormattingEnabled = True
        Me.chkListTipiSport.MultiColumn = True
        Me.chkListTipiSport.Name = "chkListTipiSport"
        Me.HelpProvider1.SetShowHelp(Me.chkListTipiSport, CType(resources.GetObject("chkListTipiSport.ShowHelp"), Boolean))
        '
        'GbPLContoTempo
        '
        resources.ApplyResources(Me.GbPLContoTempo, "GbPLContoTempo")
        Me.GbPLContoTempo.Controls.Add(Me.rbPLContoUltMin)
        Me.GbPLContoTempo.Controls.Add(Me.lblPLContoUnita)
        Me.GbPLContoTempo.Controls.Add(Me.NUD_PLConto_Ore)
        Me.GbPLContoTempo.Controls.Add(Me.rbPLContoUltimeOre)
        Me.GbPLContoTempo.Controls.Add(Me.rbOggiPLconto)
        Me.GbPLContoTempo.Name = "GbPLContoTempo"
        Me.HelpProvider1.SetShowHelp(Me.GbPLContoTempo, CType(resources.GetObject("GbPLContoTempo.ShowHelp"), Boolean))
        Me.GbPLContoTempo.TabStop = False
        '
        'rbPLContoUltMin
        '
        resources.ApplyResources(Me.rbPLContoUltMin, "rbPLContoUltMin")
        Me.rbPLContoUltMin.Name = "rbPLContoUltMin"
        Me.HelpProvider1.SetShowHelp(Me.rbPLContoUltMin, CType(resources.GetObject("rbPLContoUltMin.ShowHelp"), Boolean))
        Me.rbPLContoUltMin.UseVisualStyleBackColor = True
        '
        'lblPLContoUnita
        '
        resources.ApplyResources(Me.lblPLContoUnita, "lblPLContoUnita")
        Me.lblPLContoUnita.Name = "lblPLContoUnita"
        Me.HelpProvider1.SetShowHelp(Me.lblPLContoUnita, CType(resources.GetObject("lblPLContoUnita.ShowHelp"), Boolean))
        '
        'NUD_PLConto_Ore
        '
        resources.ApplyResources(Me.NUD_PLConto_Ore, "NUD_PLConto_Ore")
        Me.NUD_PLConto_Ore.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.NUD_PLConto_Ore.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_PLConto_Ore.Name = "NUD_PLConto_Ore"
        Me.HelpProvider1.SetShowHelp(Me.NUD_PLConto_Ore, CType(resources.GetObject("NUD_PLConto_Ore.ShowHelp"), Boolean))
        Me.NUD_PLConto_Ore.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'rbPLContoUltimeOre
        '
        resources.ApplyResources(Me.rbPLContoUltimeOre, "rbPLContoUltimeOre")
        Me.rbPLContoUltimeOre.Name = "rbPLContoUltimeOre"
        Me.HelpProvider1.SetShowHelp(Me.rbPLContoUltimeOre, CType(resources.GetObject("rbPLContoUltimeOre.ShowHelp"), Boolean))
        Me.rbPLContoUltimeOre.UseVisualStyleBackColor = True
        '
        'rbOggiPLconto
        '
        resources.ApplyResources(Me.rbOggiPLconto, "rbOggiPLconto")
        Me.rbOggiPLconto.Checked = True
        Me.rbOggiPLconto.Name = "rbOggiPLconto"
        Me.HelpProvider1.SetShowHelp(Me.rbOggiPLconto, CType(resources.GetObject("rbOggiPLconto.ShowHelp"), Boolean))
        Me.rbOggiPLconto.TabStop = True
        Me.rbOggiPLconto.UseVisualStyleBackColor = True
        '
        'lblvaluta4
        '
        resources.ApplyResources(Me.lblvaluta4, "lblvaluta4")
        Me.lblvaluta4.Name = "lblvaluta4"
        Me.HelpProvider1.SetShowHelp(Me.lblvaluta4, CType(resources.GetObject("lblvaluta4.ShowHelp"), Boolean))
        '
        'CmbOperatore21
        '
        Me.CmbOperatore21.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore21.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore21, "CmbOperatore21")
        Me.CmbOperatore21.Name = "CmbOperatore21"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore21, CType(resources.GetObject("CmbOperatore21.ShowHelp"), Boolean))
        '
        'lblPLNetto
        '
        resources.ApplyResources(Me.lblPLNetto, "lblPLNetto")
        Me.lblPLNetto.Name = "lblPLNetto"
        Me.HelpProvider1.SetShowHelp(Me.lblPLNetto, CType(resources.GetObject("lblPLNetto.ShowHelp"), Boolean))
        '
        'TP33_VolumePercent
        '
        Me.TP33_VolumePercent.Controls.Add(Me.PanelVolPercent)
        resources.ApplyResources(Me.TP33_VolumePercent, "TP33_VolumePercent")
        Me.TP33_VolumePercent.Name = "TP33_VolumePercent"
        Me.HelpProvider1.SetShowHelp(Me.TP33_VolumePercent, CType(resources.GetObject("TP33_VolumePercent.ShowHelp"), Boolean))
        Me.TP33_VolumePercent.UseVisualStyleBackColor = True
        '
        'PanelVolPercent
        '
        Me.PanelVolPercent.Controls.Add(Me.lblPercent)
        Me.PanelVolPercent.Controls.Add(Me.Label39)
        Me.PanelVolPercent.Controls.Add(Me.Label47)
        Me.PanelVolPercent.Controls.Add(Me.CmbOperatore23)
        Me.PanelVolPercent.Controls.Add(Me.NUD_VolPercent)
        resources.ApplyResources(Me.PanelVolPercent, "PanelVolPercent")
        Me.PanelVolPercent.Name = "PanelVolPercent"
        Me.HelpProvider1.SetShowHelp(Me.PanelVolPercent, CType(resources.GetObject("PanelVolPercent.ShowHelp"), Boolean))
        '
        'lblPercent
        '
        resources.ApplyResources(Me.lblPercent, "lblPercent")
        Me.lblPercent.Name = "lblPercent"
        Me.HelpProvider1.SetShowHelp(Me.lblPercent, CType(resources.GetObject("lblPercent.ShowHelp"), Boolean))
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        Me.HelpProvider1.SetShowHelp(Me.Label39, CType(resources.GetObject("Label39.ShowHelp"), Boolean))
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        Me.HelpProvider1.SetShowHelp(Me.Label47, CType(resources.GetObject("Label47.ShowHelp"), Boolean))
        '
        'CmbOperatore23
        '
        Me.CmbOperatore23.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore23.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore23, "CmbOperatore23")
        Me.CmbOperatore23.Name = "CmbOperatore23"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore23, CType(resources.GetObject("CmbOperatore23.ShowHelp"), Boolean))
        '
        'NUD_VolPercent
        '
        resources.ApplyResources(Me.NUD_VolPercent, "NUD_VolPercent")
        Me.NUD_VolPercent.Name = "NUD_VolPercent"
        Me.HelpProvider1.SetShowHelp(Me.NUD_VolPercent, CType(resources.GetObject("NUD_VolPercent.ShowHelp"), Boolean))
        Me.NUD_VolPercent.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TP35_ValoreScambiato
        '
        Me.TP35_ValoreScambiato.Controls.Add(Me.PanelValoreScambiato)
        resources.ApplyResources(Me.TP35_ValoreScambiato, "TP35_ValoreScambiato")
        Me.TP35_ValoreScambiato.Name = "TP35_ValoreScambiato"
        Me.HelpProvider1.SetShowHelp(Me.TP35_ValoreScambiato, CType(resources.GetObject("TP35_ValoreScambiato.ShowHelp"), Boolean))
        Me.TP35_ValoreScambiato.UseVisualStyleBackColor = True
        '
        'PanelValoreScambiato
        '
        Me.PanelValoreScambiato.Controls.Add(Me.CtlbtRefValueValSc)
        Me.PanelValoreScambiato.Controls.Add(Me.chkVSINDET)
        Me.PanelValoreScambiato.Controls.Add(Me.chkVSBANCA)
        Me.PanelValoreScambiato.Controls.Add(Me.Label60)
        Me.PanelValoreScambiato.Controls.Add(Me.chkVSPUNTA)
        Me.PanelValoreScambiato.Controls.Add(Me.CmbOperatore25)
        Me.PanelValoreScambiato.Controls.Add(Me.CmbTipoValoreScambiato)
        Me.PanelValoreScambiato.Controls.Add(Me.Label55)
        Me.PanelValoreScambiato.Controls.Add(Me.Label58)
        resources.ApplyResources(Me.PanelValoreScambiato, "PanelValoreScambiato")
        Me.PanelValoreScambiato.Name = "PanelValoreScambiato"
        Me.HelpProvider1.SetShowHelp(Me.PanelValoreScambiato, CType(resources.GetObject("PanelValoreScambiato.ShowHelp"), Boolean))
        '
        'CtlbtRefValueValSc
        '
        resources.ApplyResources(Me.CtlbtRefValueValSc, "CtlbtRefValueValSc")
        Me.CtlbtRefValueValSc.Name = "CtlbtRefValueValSc"
        Me.HelpProvider1.SetShowHelp(Me.CtlbtRefValueValSc, CType(resources.GetObject("CtlbtRefValueValSc.ShowHelp"), Boolean))
        Me.CtlbtRefValueValSc.tipoStake = True
        '
        'chkVSINDET
        '
        resources.ApplyResources(Me.chkVSINDET, "chkVSINDET")
        Me.chkVSINDET.Name = "chkVSINDET"
        Me.HelpProvider1.SetShowHelp(Me.chkVSINDET, CType(resources.GetObject("chkVSINDET.ShowHelp"), Boolean))
        Me.chkVSINDET.UseVisualStyleBackColor = True
        '
        'chkVSBANCA
        '
        resources.ApplyResources(Me.chkVSBANCA, "chkVSBANCA")
        Me.chkVSBANCA.Name = "chkVSBANCA"
        Me.HelpProvider1.SetShowHelp(Me.chkVSBANCA, CType(resources.GetObject("chkVSBANCA.ShowHelp"), Boolean))
        Me.chkVSBANCA.UseVisualStyleBackColor = True
        '
        'Label60
        '
        resources.ApplyResources(Me.Label60, "Label60")
        Me.Label60.Name = "Label60"
        Me.HelpProvider1.SetShowHelp(Me.Label60, CType(resources.GetObject("Label60.ShowHelp"), Boolean))
        '
        'chkVSPUNTA
        '
        resources.ApplyResources(Me.chkVSPUNTA, "chkVSPUNTA")
        Me.chkVSPUNTA.Name = "chkVSPUNTA"
        Me.HelpProvider1.SetShowHelp(Me.chkVSPUNTA, CType(resources.GetObject("chkVSPUNTA.ShowHelp"), Boolean))
        Me.chkVSPUNTA.UseVisualStyleBackColor = True
        '
        'CmbOperatore25
        '
        Me.CmbOperatore25.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    End Sub


End Class
