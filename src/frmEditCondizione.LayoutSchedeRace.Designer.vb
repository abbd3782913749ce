Partial Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCondizione))
        Me.CmbOperatore25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore25.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore25, "CmbOperatore25")
        Me.CmbOperatore25.Name = "CmbOperatore25"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore25, CType(resources.GetObject("CmbOperatore25.ShowHelp"), Boolean))
        Me.CmbTipoValoreScambiato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoValoreScambiato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoValoreScambiato.FormattingEnabled = True
        resources.ApplyResources(Me.CmbTipoValoreScambiato, "CmbTipoValoreScambiato")
        Me.CmbTipoValoreScambiato.Name = "CmbTipoValoreScambiato"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoValoreScambiato, CType(resources.GetObject("CmbTipoValoreScambiato.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label55, "Label55")
        Me.Label55.Name = "Label55"
        Me.HelpProvider1.SetShowHelp(Me.Label55, CType(resources.GetObject("Label55.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label58, "Label58")
        Me.Label58.Name = "Label58"
        Me.HelpProvider1.SetShowHelp(Me.Label58, CType(resources.GetObject("Label58.ShowHelp"), Boolean))
        Me.TP36_StoredValue.Controls.Add(Me.PanelSV)
        resources.ApplyResources(Me.TP36_StoredValue, "TP36_StoredValue")
        Me.TP36_StoredValue.Name = "TP36_StoredValue"
        Me.HelpProvider1.SetShowHelp(Me.TP36_StoredValue, CType(resources.GetObject("TP36_StoredValue.ShowHelp"), Boolean))
        Me.TP36_StoredValue.UseVisualStyleBackColor = True
        Me.PanelSV.Controls.Add(Me.gbSVDateTime)
        Me.PanelSV.Controls.Add(Me.Label61)
        Me.PanelSV.Controls.Add(Me.CmbOperatore26)
        Me.PanelSV.Controls.Add(Me.gbTipoSV)
        Me.PanelSV.Controls.Add(Me.txtNomeSV)
        Me.PanelSV.Controls.Add(Me.lblNomeSV)
        Me.PanelSV.Controls.Add(Me.gbFonteSV)
        Me.PanelSV.Controls.Add(Me.NUD_SV_Int)
        Me.PanelSV.Controls.Add(Me.CmbOpTestoSV)
        Me.PanelSV.Controls.Add(Me.DUD_SVOdd)
        Me.PanelSV.Controls.Add(Me.NUD_SV_Dec)
        Me.PanelSV.Controls.Add(Me.txtSVValore)
        resources.ApplyResources(Me.PanelSV, "PanelSV")
        Me.PanelSV.Name = "PanelSV"
        Me.HelpProvider1.SetShowHelp(Me.PanelSV, CType(resources.GetObject("PanelSV.ShowHelp"), Boolean))
        resources.ApplyResources(Me.gbSVDateTime, "gbSVDateTime")
        Me.gbSVDateTime.Controls.Add(Me.DTPickerDeltaTSV)
        Me.gbSVDateTime.Controls.Add(Me.rbDateTimeAttuale)
        Me.gbSVDateTime.Controls.Add(Me.rbDateTimeFisso)
        Me.gbSVDateTime.Controls.Add(Me.SVDateTimePicker)
        Me.gbSVDateTime.Controls.Add(Me.CmbPiuOMenoDateSV)
        Me.gbSVDateTime.Name = "gbSVDateTime"
        Me.HelpProvider1.SetShowHelp(Me.gbSVDateTime, CType(resources.GetObject("gbSVDateTime.ShowHelp"), Boolean))
        Me.gbSVDateTime.TabStop = False
        resources.ApplyResources(Me.DTPickerDeltaTSV, "DTPickerDeltaTSV")
        Me.DTPickerDeltaTSV.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DTPickerDeltaTSV.Name = "DTPickerDeltaTSV"
        Me.HelpProvider1.SetShowHelp(Me.DTPickerDeltaTSV, CType(resources.GetObject("DTPickerDeltaTSV.ShowHelp"), Boolean))
        Me.DTPickerDeltaTSV.ShowUpDown = True
        resources.ApplyResources(Me.rbDateTimeAttuale, "rbDateTimeAttuale")
        Me.rbDateTimeAttuale.Name = "rbDateTimeAttuale"
        Me.HelpProvider1.SetShowHelp(Me.rbDateTimeAttuale, CType(resources.GetObject("rbDateTimeAttuale.ShowHelp"), Boolean))
        Me.rbDateTimeAttuale.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbDateTimeFisso, "rbDateTimeFisso")
        Me.rbDateTimeFisso.Checked = True
        Me.rbDateTimeFisso.Name = "rbDateTimeFisso"
        Me.HelpProvider1.SetShowHelp(Me.rbDateTimeFisso, CType(resources.GetObject("rbDateTimeFisso.ShowHelp"), Boolean))
        Me.rbDateTimeFisso.TabStop = True
        Me.rbDateTimeFisso.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.SVDateTimePicker, "SVDateTimePicker")
        Me.SVDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Custom]
        Me.SVDateTimePicker.Name = "SVDateTimePicker"
        Me.HelpProvider1.SetShowHelp(Me.SVDateTimePicker, CType(resources.GetObject("SVDateTimePicker.ShowHelp"), Boolean))
        Me.CmbPiuOMenoDateSV.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPiuOMenoDateSV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPiuOMenoDateSV.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuOMenoDateSV, "CmbPiuOMenoDateSV")
        Me.CmbPiuOMenoDateSV.Name = "CmbPiuOMenoDateSV"
        Me.HelpProvider1.SetShowHelp(Me.CmbPiuOMenoDateSV, CType(resources.GetObject("CmbPiuOMenoDateSV.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label61, "Label61")
        Me.Label61.Name = "Label61"
        Me.HelpProvider1.SetShowHelp(Me.Label61, CType(resources.GetObject("Label61.ShowHelp"), Boolean))
        Me.CmbOperatore26.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore26.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore26.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore26, "CmbOperatore26")
        Me.CmbOperatore26.Name = "CmbOperatore26"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore26, CType(resources.GetObject("CmbOperatore26.ShowHelp"), Boolean))
        resources.ApplyResources(Me.gbTipoSV, "gbTipoSV")
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoDateTime)
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoOdd)
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoDec)
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoInt)
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoSTR)
        Me.gbTipoSV.Name = "gbTipoSV"
        Me.HelpProvider1.SetShowHelp(Me.gbTipoSV, CType(resources.GetObject("gbTipoSV.ShowHelp"), Boolean))
        Me.gbTipoSV.TabStop = False
        resources.ApplyResources(Me.rbSVTipoDateTime, "rbSVTipoDateTime")
        Me.rbSVTipoDateTime.Name = "rbSVTipoDateTime"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoDateTime, CType(resources.GetObject("rbSVTipoDateTime.ShowHelp"), Boolean))
        Me.rbSVTipoDateTime.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbSVTipoOdd, "rbSVTipoOdd")
        Me.rbSVTipoOdd.Name = "rbSVTipoOdd"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoOdd, CType(resources.GetObject("rbSVTipoOdd.ShowHelp"), Boolean))
        Me.rbSVTipoOdd.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbSVTipoDec, "rbSVTipoDec")
        Me.rbSVTipoDec.Checked = True
        Me.rbSVTipoDec.Name = "rbSVTipoDec"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoDec, CType(resources.GetObject("rbSVTipoDec.ShowHelp"), Boolean))
        Me.rbSVTipoDec.TabStop = True
        Me.rbSVTipoDec.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbSVTipoInt, "rbSVTipoInt")
        Me.rbSVTipoInt.Name = "rbSVTipoInt"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoInt, CType(resources.GetObject("rbSVTipoInt.ShowHelp"), Boolean))
        Me.rbSVTipoInt.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbSVTipoSTR, "rbSVTipoSTR")
        Me.rbSVTipoSTR.Name = "rbSVTipoSTR"
        Me.HelpProvider1.SetShowHelp(Me.rbSVTipoSTR, CType(resources.GetObject("rbSVTipoSTR.ShowHelp"), Boolean))
        Me.rbSVTipoSTR.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.txtNomeSV, "txtNomeSV")
        Me.txtNomeSV.Name = "txtNomeSV"
        Me.HelpProvider1.SetShowHelp(Me.txtNomeSV, CType(resources.GetObject("txtNomeSV.ShowHelp"), Boolean))
        resources.ApplyResources(Me.lblNomeSV, "lblNomeSV")
        Me.lblNomeSV.Name = "lblNomeSV"
        Me.HelpProvider1.SetShowHelp(Me.lblNomeSV, CType(resources.GetObject("lblNomeSV.ShowHelp"), Boolean))
        resources.ApplyResources(Me.gbFonteSV, "gbFonteSV")
        Me.gbFonteSV.Controls.Add(Me.rbSVSApplicazione)
        Me.gbFonteSV.Controls.Add(Me.rbSVStrategia)
        Me.gbFonteSV.Controls.Add(Me.rbSVSelezione)
        Me.gbFonteSV.Controls.Add(Me.rbSVMercato)
        Me.gbFonteSV.Name = "gbFonteSV"
        Me.HelpProvider1.SetShowHelp(Me.gbFonteSV, CType(resources.GetObject("gbFonteSV.ShowHelp"), Boolean))
        Me.gbFonteSV.TabStop = False
        resources.ApplyResources(Me.rbSVSApplicazione, "rbSVSApplicazione")
        Me.rbSVSApplicazione.Name = "rbSVSApplicazione"
        Me.HelpProvider1.SetShowHelp(Me.rbSVSApplicazione, CType(resources.GetObject("rbSVSApplicazione.ShowHelp"), Boolean))
        Me.rbSVSApplicazione.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbSVStrategia, "rbSVStrategia")
        Me.rbSVStrategia.Name = "rbSVStrategia"
        Me.HelpProvider1.SetShowHelp(Me.rbSVStrategia, CType(resources.GetObject("rbSVStrategia.ShowHelp"), Boolean))
        Me.rbSVStrategia.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbSVSelezione, "rbSVSelezione")
        Me.rbSVSelezione.Name = "rbSVSelezione"
        Me.HelpProvider1.SetShowHelp(Me.rbSVSelezione, CType(resources.GetObject("rbSVSelezione.ShowHelp"), Boolean))
        Me.rbSVSelezione.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbSVMercato, "rbSVMercato")
        Me.rbSVMercato.Checked = True
        Me.rbSVMercato.Name = "rbSVMercato"
        Me.HelpProvider1.SetShowHelp(Me.rbSVMercato, CType(resources.GetObject("rbSVMercato.ShowHelp"), Boolean))
        Me.rbSVMercato.TabStop = True
        Me.rbSVMercato.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.NUD_SV_Int, "NUD_SV_Int")
        Me.NUD_SV_Int.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_SV_Int.Name = "NUD_SV_Int"
        Me.HelpProvider1.SetShowHelp(Me.NUD_SV_Int, CType(resources.GetObject("NUD_SV_Int.ShowHelp"), Boolean))
        Me.CmbOpTestoSV.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOpTestoSV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOpTestoSV.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOpTestoSV, "CmbOpTestoSV")
        Me.CmbOpTestoSV.Name = "CmbOpTestoSV"
        Me.HelpProvider1.SetShowHelp(Me.CmbOpTestoSV, CType(resources.GetObject("CmbOpTestoSV.ShowHelp"), Boolean))
        resources.ApplyResources(Me.DUD_SVOdd, "DUD_SVOdd")
        Me.DUD_SVOdd.Name = "DUD_SVOdd"
        Me.HelpProvider1.SetShowHelp(Me.DUD_SVOdd, CType(resources.GetObject("DUD_SVOdd.ShowHelp"), Boolean))
        Me.NUD_SV_Dec.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUD_SV_Dec, "NUD_SV_Dec")
        Me.NUD_SV_Dec.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_SV_Dec.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_SV_Dec.Name = "NUD_SV_Dec"
        Me.HelpProvider1.SetShowHelp(Me.NUD_SV_Dec, CType(resources.GetObject("NUD_SV_Dec.ShowHelp"), Boolean))
        Me.NUD_SV_Dec.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        resources.ApplyResources(Me.txtSVValore, "txtSVValore")
        Me.txtSVValore.Name = "txtSVValore"
        Me.HelpProvider1.SetShowHelp(Me.txtSVValore, CType(resources.GetObject("txtSVValore.ShowHelp"), Boolean))
        Me.TP38_ScInCorso.Controls.Add(Me.PanelScInCorso)
        resources.ApplyResources(Me.TP38_ScInCorso, "TP38_ScInCorso")
        Me.TP38_ScInCorso.Name = "TP38_ScInCorso"
        Me.HelpProvider1.SetShowHelp(Me.TP38_ScInCorso, CType(resources.GetObject("TP38_ScInCorso.ShowHelp"), Boolean))
        Me.TP38_ScInCorso.UseVisualStyleBackColor = True
        Me.PanelScInCorso.Controls.Add(Me.chkScInCorsoTuttoMercato)
        resources.ApplyResources(Me.PanelScInCorso, "PanelScInCorso")
        Me.PanelScInCorso.Name = "PanelScInCorso"
        Me.HelpProvider1.SetShowHelp(Me.PanelScInCorso, CType(resources.GetObject("PanelScInCorso.ShowHelp"), Boolean))
        resources.ApplyResources(Me.chkScInCorsoTuttoMercato, "chkScInCorsoTuttoMercato")
        Me.chkScInCorsoTuttoMercato.Name = "chkScInCorsoTuttoMercato"
        Me.HelpProvider1.SetShowHelp(Me.chkScInCorsoTuttoMercato, CType(resources.GetObject("chkScInCorsoTuttoMercato.ShowHelp"), Boolean))
        Me.chkScInCorsoTuttoMercato.UseVisualStyleBackColor = True
        Me.TP39_RaceStatus.Controls.Add(Me.PanelRaceStatus)
        resources.ApplyResources(Me.TP39_RaceStatus, "TP39_RaceStatus")
        Me.TP39_RaceStatus.Name = "TP39_RaceStatus"
        Me.HelpProvider1.SetShowHelp(Me.TP39_RaceStatus, CType(resources.GetObject("TP39_RaceStatus.ShowHelp"), Boolean))
        Me.TP39_RaceStatus.UseVisualStyleBackColor = True
        Me.PanelRaceStatus.Controls.Add(Me.Label2)
        Me.PanelRaceStatus.Controls.Add(Me.CmbRaceStatus)
        resources.ApplyResources(Me.PanelRaceStatus, "PanelRaceStatus")
        Me.PanelRaceStatus.Name = "PanelRaceStatus"
        Me.HelpProvider1.SetShowHelp(Me.PanelRaceStatus, CType(resources.GetObject("PanelRaceStatus.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.CmbRaceStatus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbRaceStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRaceStatus.FormattingEnabled = True
        Me.CmbRaceStatus.Items.AddRange(New Object() {resources.GetString("CmbRaceStatus.Items"), resources.GetString("CmbRaceStatus.Items1"), resources.GetString("CmbRaceStatus.Items2"), resources.GetString("CmbRaceStatus.Items3"), resources.GetString("CmbRaceStatus.Items4"), resources.GetString("CmbRaceStatus.Items5"), resources.GetString("CmbRaceStatus.Items6"), resources.GetString("CmbRaceStatus.Items7"), resources.GetString("CmbRaceStatus.Items8"), resources.GetString("CmbRaceStatus.Items9"), resources.GetString("CmbRaceStatus.Items10"), resources.GetString("CmbRaceStatus.Items11"), resources.GetString("CmbRaceStatus.Items12"), resources.GetString("CmbRaceStatus.Items13"), resources.GetString("CmbRaceStatus.Items14"), resources.GetString("CmbRaceStatus.Items15"), resources.GetString("CmbRaceStatus.Items16"), resources.GetString("CmbRaceStatus.Items17"), resources.GetString("CmbRaceStatus.Items18"), resources.GetString("CmbRaceStatus.Items19"), resources.GetString("CmbRaceStatus.Items20")})
        resources.ApplyResources(Me.CmbRaceStatus, "CmbRaceStatus")
        Me.CmbRaceStatus.Name = "CmbRaceStatus"
        Me.HelpProvider1.SetShowHelp(Me.CmbRaceStatus, CType(resources.GetObject("CmbRaceStatus.ShowHelp"), Boolean))
        Me.TP40_RaceTimer.Controls.Add(Me.Panel_RaceTimer)
        resources.ApplyResources(Me.TP40_RaceTimer, "TP40_RaceTimer")
        Me.TP40_RaceTimer.Name = "TP40_RaceTimer"
        Me.HelpProvider1.SetShowHelp(Me.TP40_RaceTimer, CType(resources.GetObject("TP40_RaceTimer.ShowHelp"), Boolean))
        Me.TP40_RaceTimer.UseVisualStyleBackColor = True
        Me.Panel_RaceTimer.Controls.Add(Me.NUD_RaceTimer)
        Me.Panel_RaceTimer.Controls.Add(Me.lblRaceTimerUnita)
        Me.Panel_RaceTimer.Controls.Add(Me.Label37)
        Me.Panel_RaceTimer.Controls.Add(Me.Label15)
        Me.Panel_RaceTimer.Controls.Add(Me.Label4)
        Me.Panel_RaceTimer.Controls.Add(Me.CmbTipoRaceTimer)
        Me.Panel_RaceTimer.Controls.Add(Me.CmbOperatore27)
        resources.ApplyResources(Me.Panel_RaceTimer, "Panel_RaceTimer")
        Me.Panel_RaceTimer.Name = "Panel_RaceTimer"
        Me.HelpProvider1.SetShowHelp(Me.Panel_RaceTimer, CType(resources.GetObject("Panel_RaceTimer.ShowHelp"), Boolean))
        resources.ApplyResources(Me.NUD_RaceTimer, "NUD_RaceTimer")
        Me.NUD_RaceTimer.Name = "NUD_RaceTimer"
        Me.HelpProvider1.SetShowHelp(Me.NUD_RaceTimer, CType(resources.GetObject("NUD_RaceTimer.ShowHelp"), Boolean))
        resources.ApplyResources(Me.lblRaceTimerUnita, "lblRaceTimerUnita")
        Me.lblRaceTimerUnita.Name = "lblRaceTimerUnita"
        Me.HelpProvider1.SetShowHelp(Me.lblRaceTimerUnita, CType(resources.GetObject("lblRaceTimerUnita.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        Me.HelpProvider1.SetShowHelp(Me.Label37, CType(resources.GetObject("Label37.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.HelpProvider1.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        Me.CmbTipoRaceTimer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoRaceTimer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoRaceTimer.FormattingEnabled = True
        Me.CmbTipoRaceTimer.Items.AddRange(New Object() {resources.GetString("CmbTipoRaceTimer.Items"), resources.GetString("CmbTipoRaceTimer.Items1"), resources.GetString("CmbTipoRaceTimer.Items2"), resources.GetString("CmbTipoRaceTimer.Items3")})
        resources.ApplyResources(Me.CmbTipoRaceTimer, "CmbTipoRaceTimer")
        Me.CmbTipoRaceTimer.Name = "CmbTipoRaceTimer"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoRaceTimer, CType(resources.GetObject("CmbTipoRaceTimer.ShowHelp"), Boolean))
        Me.CmbOperatore27.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore27.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore27.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore27, "CmbOperatore27")
        Me.CmbOperatore27.Name = "CmbOperatore27"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore27, CType(resources.GetObject("CmbOperatore27.ShowHelp"), Boolean))
        Me.TP41_StatoSelezione.Controls.Add(Me.PanelStatoSelezione)
        resources.ApplyResources(Me.TP41_StatoSelezione, "TP41_StatoSelezione")
        Me.TP41_StatoSelezione.Name = "TP41_StatoSelezione"
        Me.HelpProvider1.SetShowHelp(Me.TP41_StatoSelezione, CType(resources.GetObject("TP41_StatoSelezione.ShowHelp"), Boolean))
        Me.TP41_StatoSelezione.UseVisualStyleBackColor = True
        Me.PanelStatoSelezione.Controls.Add(Me.Label41)
        Me.PanelStatoSelezione.Controls.Add(Me.CmbSelectionStatus)
        resources.ApplyResources(Me.PanelStatoSelezione, "PanelStatoSelezione")
        Me.PanelStatoSelezione.Name = "PanelStatoSelezione"
        Me.HelpProvider1.SetShowHelp(Me.PanelStatoSelezione, CType(resources.GetObject("PanelStatoSelezione.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        Me.HelpProvider1.SetShowHelp(Me.Label41, CType(resources.GetObject("Label41.ShowHelp"), Boolean))
        Me.CmbSelectionStatus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSelectionStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSelectionStatus.FormattingEnabled = True
        Me.CmbSelectionStatus.Items.AddRange(New Object() {resources.GetString("CmbSelectionStatus.Items"), resources.GetString("CmbSelectionStatus.Items1"), resources.GetString("CmbSelectionStatus.Items2"), resources.GetString("CmbSelectionStatus.Items3"), resources.GetString("CmbSelectionStatus.Items4"), resources.GetString("CmbSelectionStatus.Items5"), resources.GetString("CmbSelectionStatus.Items6")})
        resources.ApplyResources(Me.CmbSelectionStatus, "CmbSelectionStatus")
        Me.CmbSelectionStatus.Name = "CmbSelectionStatus"
        Me.HelpProvider1.SetShowHelp(Me.CmbSelectionStatus, CType(resources.GetObject("CmbSelectionStatus.ShowHelp"), Boolean))
        Me.TP42_StrategiaAppl.Controls.Add(Me.PanelStrategiaApplicata)
        resources.ApplyResources(Me.TP42_StrategiaAppl, "TP42_StrategiaAppl")
        Me.TP42_StrategiaAppl.Name = "TP42_StrategiaAppl"
        Me.HelpProvider1.SetShowHelp(Me.TP42_StrategiaAppl, CType(resources.GetObject("TP42_StrategiaAppl.ShowHelp"), Boolean))
        Me.TP42_StrategiaAppl.UseVisualStyleBackColor = True
        Me.PanelStrategiaApplicata.Controls.Add(Me.chk_StratInEsec)
        Me.PanelStrategiaApplicata.Controls.Add(Me.txtNomeStrat)
        Me.PanelStrategiaApplicata.Controls.Add(Me.Label43)
        resources.ApplyResources(Me.PanelStrategiaApplicata, "PanelStrategiaApplicata")
        Me.PanelStrategiaApplicata.Name = "PanelStrategiaApplicata"
        Me.HelpProvider1.SetShowHelp(Me.PanelStrategiaApplicata, CType(resources.GetObject("PanelStrategiaApplicata.ShowHelp"), Boolean))
        resources.ApplyResources(Me.chk_StratInEsec, "chk_StratInEsec")
        Me.chk_StratInEsec.Name = "chk_StratInEsec"
        Me.HelpProvider1.SetShowHelp(Me.chk_StratInEsec, CType(resources.GetObject("chk_StratInEsec.ShowHelp"), Boolean))
        Me.chk_StratInEsec.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.txtNomeStrat, "txtNomeStrat")
        Me.txtNomeStrat.Name = "txtNomeStrat"
        Me.HelpProvider1.SetShowHelp(Me.txtNomeStrat, CType(resources.GetObject("txtNomeStrat.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        Me.HelpProvider1.SetShowHelp(Me.Label43, CType(resources.GetObject("Label43.ShowHelp"), Boolean))
        resources.ApplyResources(Me.NUD_ConfrontoSelTicksCS, "NUD_ConfrontoSelTicksCS")
        Me.NUD_ConfrontoSelTicksCS.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUD_ConfrontoSelTicksCS.Name = "NUD_ConfrontoSelTicksCS"
        Me.HelpProvider1.SetShowHelp(Me.NUD_ConfrontoSelTicksCS, CType(resources.GetObject("NUD_ConfrontoSelTicksCS.ShowHelp"), Boolean))
        resources.ApplyResources(Me.CmbSceltaMercato, "CmbSceltaMercato")
        Me.CmbSceltaMercato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSceltaMercato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSceltaMercato.FormattingEnabled = True
        Me.CmbSceltaMercato.Name = "CmbSceltaMercato"
        Me.HelpProvider1.SetShowHelp(Me.CmbSceltaMercato, CType(resources.GetObject("CmbSceltaMercato.ShowHelp"), Boolean))
        resources.ApplyResources(Me.rbAltroMercato, "rbAltroMercato")
        Me.rbAltroMercato.Name = "rbAltroMercato"
        Me.HelpProvider1.SetShowHelp(Me.rbAltroMercato, CType(resources.GetObject("rbAltroMercato.ShowHelp"), Boolean))
        Me.rbAltroMercato.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbQuestoMercato, "rbQuestoMercato")
        Me.rbQuestoMercato.Checked = True
        Me.rbQuestoMercato.Name = "rbQuestoMercato"
        Me.HelpProvider1.SetShowHelp(Me.rbQuestoMercato, CType(resources.GetObject("rbQuestoMercato.ShowHelp"), Boolean))
        Me.rbQuestoMercato.TabStop = True
        Me.rbQuestoMercato.UseVisualStyleBackColor = True
        Me.GroupMercato.Controls.Add(Me.rbAltroMercato)
        Me.GroupMercato.Controls.Add(Me.CmbSceltaMercato)
        Me.GroupMercato.Controls.Add(Me.rbQuestoMercato)
        resources.ApplyResources(Me.GroupMercato, "GroupMercato")
        Me.GroupMercato.Name = "GroupMercato"
        Me.HelpProvider1.SetShowHelp(Me.GroupMercato, CType(resources.GetObject("GroupMercato.ShowHelp"), Boolean))
        Me.GroupMercato.TabStop = False
        Me.PanelParametri.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.PanelParametri, "PanelParametri")
        Me.PanelParametri.Name = "PanelParametri"
        Me.HelpProvider1.SetShowHelp(Me.PanelParametri, CType(resources.GetObject("PanelParametri.ShowHelp"), Boolean))
        resources.ApplyResources(Me.chkNega, "chkNega")
        Me.chkNega.Name = "chkNega"
        Me.HelpProvider1.SetShowHelp(Me.chkNega, CType(resources.GetObject("chkNega.ShowHelp"), Boolean))
        Me.chkNega.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.BtnCreaNome, "BtnCreaNome")
        Me.BtnCreaNome.Name = "BtnCreaNome"
        Me.HelpProvider1.SetShowHelp(Me.BtnCreaNome, CType(resources.GetObject("BtnCreaNome.ShowHelp"), Boolean))
        Me.BtnCreaNome.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.gbRIS, "gbRIS")
        Me.gbRIS.Controls.Add(Me.rbRISND_Arresta)
        Me.gbRIS.Controls.Add(Me.rbRISND_CondFalse)
        Me.gbRIS.Name = "gbRIS"
        Me.HelpProvider1.SetShowHelp(Me.gbRIS, CType(resources.GetObject("gbRIS.ShowHelp"), Boolean))
        Me.gbRIS.TabStop = False
        resources.ApplyResources(Me.rbRISND_Arresta, "rbRISND_Arresta")
        Me.rbRISND_Arresta.Name = "rbRISND_Arresta"
        Me.HelpProvider1.SetShowHelp(Me.rbRISND_Arresta, CType(resources.GetObject("rbRISND_Arresta.ShowHelp"), Boolean))
        Me.rbRISND_Arresta.TabStop = True
        Me.rbRISND_Arresta.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbRISND_CondFalse, "rbRISND_CondFalse")
        Me.rbRISND_CondFalse.Checked = True
        Me.rbRISND_CondFalse.Name = "rbRISND_CondFalse"
        Me.HelpProvider1.SetShowHelp(Me.rbRISND_CondFalse, CType(resources.GetObject("rbRISND_CondFalse.ShowHelp"), Boolean))
        Me.rbRISND_CondFalse.TabStop = True
        Me.rbRISND_CondFalse.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.GroupMercato, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PanelParametri, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.PanelSelezione, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox9, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.gbRIS, 0, 4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.HelpProvider1.SetShowHelp(Me.TableLayoutPanel2, CType(resources.GetObject("TableLayoutPanel2.ShowHelp"), Boolean))
        Me.PanelSelezione.BackColor = System.Drawing.Color.White
        Me.PanelSelezione.Controls.Add(Me.Selezione1)
        resources.ApplyResources(Me.PanelSelezione, "PanelSelezione")
        Me.PanelSelezione.Name = "PanelSelezione"
        Me.HelpProvider1.SetShowHelp(Me.PanelSelezione, CType(resources.GetObject("PanelSelezione.ShowHelp"), Boolean))
        resources.ApplyResources(Me.Selezione1, "Selezione1")
        Me.Selezione1.Name = "Selezione1"
        Me.Selezione1.PerAzione = False
        Me.HelpProvider1.SetShowHelp(Me.Selezione1, CType(resources.GetObject("Selezione1.ShowHelp"), Boolean))
        Me.GroupBox9.Controls.Add(Me.txtNomeCondizione)
        Me.GroupBox9.Controls.Add(Me.lblNomeCondizione)
        Me.GroupBox9.Controls.Add(Me.Label1)
        Me.GroupBox9.Controls.Add(Me.CmbTipoCondizione)
        Me.GroupBox9.Controls.Add(Me.BtnCreaNome)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox9, CType(resources.GetObject("GroupBox9.ShowHelp"), Boolean))
        Me.GroupBox9.TabStop = False
        resources.ApplyResources(Me.chkAutoRename, "chkAutoRename")
        Me.chkAutoRename.Name = "chkAutoRename"
        Me.HelpProvider1.SetShowHelp(Me.chkAutoRename, CType(resources.GetObject("chkAutoRename.ShowHelp"), Boolean))
        Me.chkAutoRename.UseVisualStyleBackColor = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.chkAutoRename)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.chkNega)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.Name = "frmEditCondizione"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TabControl1.ResumeLayout(false)
        Me.TP1_QuotaPrimoLiv.ResumeLayout(false)
        Me.PanelPrimoLiv.ResumeLayout(false)
        Me.PanelPrimoLiv.PerformLayout
        Me.TP21_ConfrontaSelezioni.ResumeLayout(false)
        Me.PanelConfrontaSel.ResumeLayout(false)
        Me.PanelConfrontaSel.PerformLayout
        CType(Me.NUD_ConfrontoSelDec,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NUD_ConfrontoSelTicks,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP43_PosSelOrd.ResumeLayout(false)
        Me.Panel_PosSelOrd.ResumeLayout(false)
        Me.Panel_PosSelOrd.PerformLayout
        CType(Me.NUD_PosSelOrd,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP6_Cashout.ResumeLayout(false)
        Me.PanelCashout.ResumeLayout(false)
        Me.PanelCashout.PerformLayout
        Me.TP2_SpreadPuntaBanca.ResumeLayout(false)
        Me.PanelSpread.ResumeLayout(false)
        Me.PanelSpread.PerformLayout
        CType(Me.NUP_TicksSpread,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP3_TempoNSMercato.ResumeLayout(false)
        Me.PanelTempoNS.ResumeLayout(false)
        Me.PanelTempoNS.PerformLayout
        CType(Me.NUP_TNS,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP4_PercentBook.ResumeLayout(false)
        Me.PanelPercBook.ResumeLayout(false)
        Me.PanelPercBook.PerformLayout
        CType(Me.NUP_PercBook,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP5_RisultatoPartita.ResumeLayout(false)
        Me.PanelRisPartita.ResumeLayout(false)
        Me.PanelRisPartita.PerformLayout
        Me.GroupBox6.ResumeLayout(false)
        Me.GroupBox6.PerformLayout
        Me.TP7_MercatoInGioco.ResumeLayout(false)
        Me.PanelMercatoInGioco.ResumeLayout(false)
        Me.PanelMercatoInGioco.PerformLayout
        Me.TP8_TipoMercato.ResumeLayout(false)
        Me.PanelTipoMercato.ResumeLayout(false)
        Me.PanelTipoMercato.PerformLayout
        Me.TP9_NumeroSel.ResumeLayout(false)
        Me.PanelNSel.ResumeLayout(false)
        Me.PanelNSel.PerformLayout
        CType(Me.NupNsel,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP10_VolMercato.ResumeLayout(false)
        Me.PanelVolume.ResumeLayout(false)
        Me.PanelVolume.PerformLayout
        Me.gbQuoteVolume.ResumeLayout(false)
        CType(Me.NUP_VolMercato,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP32_Liquidita.ResumeLayout(false)
        Me.PanelLiquidita.ResumeLayout(false)
        Me.PanelLiquidita.PerformLayout
        Me.gbLiquidita.ResumeLayout(false)
        CType(Me.NUP_Liquidita,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP11_ContaScommesse.ResumeLayout(false)
        Me.PanelContaScomm.ResumeLayout(false)
        Me.PanelContaScomm.PerformLayout
        Me.GroupBox13.ResumeLayout(false)
        Me.GroupBox13.PerformLayout
        Me.gbQuoteContaSc.ResumeLayout(false)
        Me.gbContaScommAnche.ResumeLayout(false)
        Me.gbContaScommAnche.PerformLayout
        CType(Me.NUP_NScomm,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.TP12_NumeroEsecRegola.ResumeLayout(false)
        Me.PanelNEsecReg.ResumeLayout(false)
        Me.PanelNEsecReg.PerformLayout
        Me.gbNumeroEsec.ResumeLayout(false)
        Me.gbNumeroEsec.PerformLayout
        CType(Me.NUP_EsecRegola,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP13_NumeroGoalsTot.ResumeLayout(false)
        Me.PanelNGoalsTot.ResumeLayout(false)
        Me.PanelNGoalsTot.PerformLayout
        Me.grTempoGoalPartita.ResumeLayout(false)
        Me.grTempoGoalPartita.PerformLayout
        CType(Me.NUP_NGoalsPartita,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP14_StatoMercato.ResumeLayout(false)
        Me.PanelStatoMercato.ResumeLayout(false)
        Me.PanelStatoMercato.PerformLayout
        Me.TP15_RelazioneGoals.ResumeLayout(false)
        Me.PanelRelazioneGoals.ResumeLayout(false)
        Me.PanelRelazioneGoals.PerformLayout
        Me.GroupBox7.ResumeLayout(false)
        Me.GroupBox7.PerformLayout
        CType(Me.NUP_RelazGoals,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP16_ProfittoPerdita.ResumeLayout(false)
        Me.PanelProfittoPerdita.ResumeLayout(false)
        Me.PanelProfittoPerdita.PerformLayout
        Me.gbMaxMinPL.ResumeLayout(false)
        Me.gbMaxMinPL.PerformLayout
        Me.TP17_PosizioneTradingSel.ResumeLayout(false)
        Me.PanelPosTrading.ResumeLayout(false)
        Me.PanelPosTrading.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.TP18_EventiSquadra.ResumeLayout(false)
        Me.PanelEventiSquadra.ResumeLayout(false)
        Me.PanelEventiSquadra.PerformLayout
        CType(Me.NUP_EventiSquadra,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP19_PosizioneMieSc.ResumeLayout(false)
        Me.PanelPosMieSc.ResumeLayout(false)
        Me.PanelPosMieSc.PerformLayout
        CType(Me.NUP_PosMieSc,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP20_ContoBetfair.ResumeLayout(false)
        Me.PanelContoBF.ResumeLayout(false)
        Me.PanelContoBF.PerformLayout
        Me.TP34_ConfrontoStorico.ResumeLayout(false)
        Me.PanelConfrStorico.ResumeLayout(false)
        Me.PanelConfrStorico.PerformLayout
        Me.GroupBox12.ResumeLayout(false)
        Me.GroupBox12.PerformLayout
        CType(Me.NudTempoFa2,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox11.ResumeLayout(false)
        Me.GroupBox11.PerformLayout
        CType(Me.NudTempoFa1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NUD_ConfrontoSelDecCS,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NUP_ConfrontoSelTicksCS,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP22_ConfrontaVolumi.ResumeLayout(false)
        Me.PanelConfrontaVolumi.ResumeLayout(false)
        Me.PanelConfrontaVolumi.PerformLayout
        Me.TP23_Formula.ResumeLayout(false)
        Me.PanelFormula.ResumeLayout(false)
        Me.PanelFormula.PerformLayout
        Me.TP24_TempoPartita.ResumeLayout(false)
        Me.PanelTempoPartita.ResumeLayout(false)
        Me.PanelTempoPartita.PerformLayout
        CType(Me.NUP_MinutoPartita,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.TP25_TempoDaScomm.ResumeLayout(false)
        Me.PanelTempoDaScomm.ResumeLayout(false)
        Me.PanelTempoDaScomm.PerformLayout
        CType(Me.NUP_TDaScomm,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP26_TennisPt.ResumeLayout(false)
        Me.PanelTennisPT.ResumeLayout(false)
        Me.GroupBox5.ResumeLayout(false)
        Me.GroupBox5.PerformLayout
        Me.GroupBox4.ResumeLayout(false)
        Me.GroupBox4.PerformLayout
        Me.TP27_TennisServizio.ResumeLayout(false)
        Me.PanelTennisServizio.ResumeLayout(false)
        Me.PanelTennisServizio.PerformLayout
        Me.TP28_TennisPuntoVinto.ResumeLayout(false)
        Me.PanelTennisPV.ResumeLayout(false)
        Me.PanelTennisPV.PerformLayout
        Me.TP29_TennisPTRel.ResumeLayout(false)
        Me.PanelTennisPTRel.ResumeLayout(false)
        Me.PanelTennisPTRel.PerformLayout
        CType(Me.NUP_Tennis_PTRel,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP30_CalcioGoalSegnato.ResumeLayout(false)
        Me.PanelGoalSegnato.ResumeLayout(false)
        Me.PanelGoalSegnato.PerformLayout
        CType(Me.NUD_SecondiGoal,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox8.ResumeLayout(false)
        Me.GroupBox8.PerformLayout
        Me.TP31_PLConto.ResumeLayout(false)
        Me.PanelPLConto.ResumeLayout(false)
        Me.PanelPLConto.PerformLayout
        Me.GroupBox10.ResumeLayout(false)
        Me.GbPLContoTempo.ResumeLayout(false)
        Me.GbPLContoTempo.PerformLayout
        CType(Me.NUD_PLConto_Ore,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP33_VolumePercent.ResumeLayout(false)
        Me.PanelVolPercent.ResumeLayout(false)
        Me.PanelVolPercent.PerformLayout
        CType(Me.NUD_VolPercent,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP35_ValoreScambiato.ResumeLayout(false)
        Me.PanelValoreScambiato.ResumeLayout(false)
        Me.PanelValoreScambiato.PerformLayout
        Me.TP36_StoredValue.ResumeLayout(false)
        Me.PanelSV.ResumeLayout(false)
        Me.PanelSV.PerformLayout
        Me.gbSVDateTime.ResumeLayout(false)
        Me.gbSVDateTime.PerformLayout
        Me.gbTipoSV.ResumeLayout(false)
        Me.gbTipoSV.PerformLayout
        Me.gbFonteSV.ResumeLayout(false)
        Me.gbFonteSV.PerformLayout
        CType(Me.NUD_SV_Int,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP38_ScInCorso.ResumeLayout(false)
        Me.PanelScInCorso.ResumeLayout(false)
        Me.PanelScInCorso.PerformLayout
        Me.TP39_RaceStatus.ResumeLayout(false)
        Me.PanelRaceStatus.ResumeLayout(false)
        Me.PanelRaceStatus.PerformLayout
        Me.TP40_RaceTimer.ResumeLayout(false)
        Me.Panel_RaceTimer.ResumeLayout(false)
        Me.Panel_RaceTimer.PerformLayout
        CType(Me.NUD_RaceTimer,System.ComponentModel.ISupportInitialize).EndInit
        Me.TP41_StatoSelezione.ResumeLayout(false)
        Me.PanelStatoSelezione.ResumeLayout(false)
        Me.PanelStatoSelezione.PerformLayout
        Me.TP42_StrategiaAppl.ResumeLayout(false)
        Me.PanelStrategiaApplicata.ResumeLayout(false)
        Me.PanelStrategiaApplicata.PerformLayout
        CType(Me.NUD_ConfrontoSelTicksCS,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupMercato.ResumeLayout(false)
        Me.GroupMercato.PerformLayout
        Me.gbRIS.ResumeLayout(false)
        Me.gbRIS.PerformLayout
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).EndInit
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.PanelSelezione.ResumeLayout(false)
        Me.GroupBox9.ResumeLayout(false)
        Me.GroupBox9.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

End Class
