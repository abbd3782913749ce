Partial Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmEditCondizione))
        '
        'CmbPiuOMeno2
        '
        Me.CmbPiuOMeno2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuOMeno2, "CmbPiuOMeno2")
        Me.CmbPiuOMeno2.Name = "CmbPiuOMeno2"
        Me.HelpProvider1.SetShowHelp(Me.CmbPiuOMeno2, CBool(resources.GetObject("CmbPiuOMeno2.ShowHelp")))
        '
        'NUD_ConfrontoSelTicks
        '
        resources.ApplyResources(Me.NUD_ConfrontoSelTicks, "NUD_ConfrontoSelTicks")
        Me.NUD_ConfrontoSelTicks.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUD_ConfrontoSelTicks.Name = "NUD_ConfrontoSelTicks"
        Me.HelpProvider1.SetShowHelp(Me.NUD_ConfrontoSelTicks, CBool(resources.GetObject("NUD_ConfrontoSelTicks.ShowHelp")))
        '
        'TP43_PosSelOrd
        '
        Me.TP43_PosSelOrd.Controls.Add(Me.Panel_PosSelOrd)
        resources.ApplyResources(Me.TP43_PosSelOrd, "TP43_PosSelOrd")
        Me.TP43_PosSelOrd.Name = "TP43_PosSelOrd"
        Me.HelpProvider1.SetShowHelp(Me.TP43_PosSelOrd, CBool(resources.GetObject("TP43_PosSelOrd.ShowHelp")))
        Me.TP43_PosSelOrd.UseVisualStyleBackColor = True
        '
        'Panel_PosSelOrd
        '
        Me.Panel_PosSelOrd.Controls.Add(Me.chkOrdInvPosSel)
        Me.Panel_PosSelOrd.Controls.Add(Me.Label62)
        Me.Panel_PosSelOrd.Controls.Add(Me.CmbSelOrd)
        Me.Panel_PosSelOrd.Controls.Add(Me.NUD_PosSelOrd)
        Me.Panel_PosSelOrd.Controls.Add(Me.Label53)
        Me.Panel_PosSelOrd.Controls.Add(Me.CmbOperatore28)
        resources.ApplyResources(Me.Panel_PosSelOrd, "Panel_PosSelOrd")
        Me.Panel_PosSelOrd.Name = "Panel_PosSelOrd"
        Me.HelpProvider1.SetShowHelp(Me.Panel_PosSelOrd, CBool(resources.GetObject("Panel_PosSelOrd.ShowHelp")))
        '
        'chkOrdInvPosSel
        '
        resources.ApplyResources(Me.chkOrdInvPosSel, "chkOrdInvPosSel")
        Me.chkOrdInvPosSel.Name = "chkOrdInvPosSel"
        Me.HelpProvider1.SetShowHelp(Me.chkOrdInvPosSel, CBool(resources.GetObject("chkOrdInvPosSel.ShowHelp")))
        Me.chkOrdInvPosSel.UseVisualStyleBackColor = True
        '
        'Label62
        '
        resources.ApplyResources(Me.Label62, "Label62")
        Me.Label62.Name = "Label62"
        Me.HelpProvider1.SetShowHelp(Me.Label62, CBool(resources.GetObject("Label62.ShowHelp")))
        '
        'CmbSelOrd
        '
        resources.ApplyResources(Me.CmbSelOrd, "CmbSelOrd")
        Me.CmbSelOrd.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSelOrd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSelOrd.FormattingEnabled = True
        Me.CmbSelOrd.Name = "CmbSelOrd"
        Me.HelpProvider1.SetShowHelp(Me.CmbSelOrd, CBool(resources.GetObject("CmbSelOrd.ShowHelp")))
        '
        'NUD_PosSelOrd
        '
        resources.ApplyResources(Me.NUD_PosSelOrd, "NUD_PosSelOrd")
        Me.NUD_PosSelOrd.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_PosSelOrd.Name = "NUD_PosSelOrd"
        Me.HelpProvider1.SetShowHelp(Me.NUD_PosSelOrd, CBool(resources.GetObject("NUD_PosSelOrd.ShowHelp")))
        Me.NUD_PosSelOrd.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.Name = "Label53"
        Me.HelpProvider1.SetShowHelp(Me.Label53, CBool(resources.GetObject("Label53.ShowHelp")))
        '
        'CmbOperatore28
        '
        Me.CmbOperatore28.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore28.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore28.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore28, "CmbOperatore28")
        Me.CmbOperatore28.Name = "CmbOperatore28"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore28, CBool(resources.GetObject("CmbOperatore28.ShowHelp")))
        '
        'TP6_Cashout
        '
        Me.TP6_Cashout.Controls.Add(Me.PanelCashout)
        resources.ApplyResources(Me.TP6_Cashout, "TP6_Cashout")
        Me.TP6_Cashout.Name = "TP6_Cashout"
        Me.HelpProvider1.SetShowHelp(Me.TP6_Cashout, CBool(resources.GetObject("TP6_Cashout.ShowHelp")))
        Me.TP6_Cashout.UseVisualStyleBackColor = True
        '
        'PanelCashout
        '
        Me.PanelCashout.Controls.Add(Me.CtlbtRefValueCO)
        Me.PanelCashout.Controls.Add(Me.chkCashoutGlob)
        Me.PanelCashout.Controls.Add(Me.rbCOPercEsp)
        Me.PanelCashout.Controls.Add(Me.rbCOPercCassa)
        Me.PanelCashout.Controls.Add(Me.rbCOValoreFisso)
        Me.PanelCashout.Controls.Add(Me.chkCashoutTotaleMKT)
        Me.PanelCashout.Controls.Add(Me.Label14)
        Me.PanelCashout.Controls.Add(Me.CmbOperatore5)
        resources.ApplyResources(Me.PanelCashout, "PanelCashout")
        Me.PanelCashout.Name = "PanelCashout"
        Me.HelpProvider1.SetShowHelp(Me.PanelCashout, CBool(resources.GetObject("PanelCashout.ShowHelp")))
        '
        'CtlbtRefValueCO
        '
        resources.ApplyResources(Me.CtlbtRefValueCO, "CtlbtRefValueCO")
        Me.CtlbtRefValueCO.Name = "CtlbtRefValueCO"
        Me.HelpProvider1.SetShowHelp(Me.CtlbtRefValueCO, CBool(resources.GetObject("CtlbtRefValueCO.ShowHelp")))
        Me.CtlbtRefValueCO.tipoStake = True
        '
        'chkCashoutGlob
        '
        resources.ApplyResources(Me.chkCashoutGlob, "chkCashoutGlob")
        Me.chkCashoutGlob.Name = "chkCashoutGlob"
        Me.HelpProvider1.SetShowHelp(Me.chkCashoutGlob, CBool(resources.GetObject("chkCashoutGlob.ShowHelp")))
        Me.chkCashoutGlob.UseVisualStyleBackColor = True
        '
        'rbCOPercEsp
        '
        resources.ApplyResources(Me.rbCOPercEsp, "rbCOPercEsp")
        Me.rbCOPercEsp.Name = "rbCOPercEsp"
        Me.HelpProvider1.SetShowHelp(Me.rbCOPercEsp, CBool(resources.GetObject("rbCOPercEsp.ShowHelp")))
        Me.rbCOPercEsp.UseVisualStyleBackColor = True
        '
        'rbCOPercCassa
        '
        resources.ApplyResources(Me.rbCOPercCassa, "rbCOPercCassa")
        Me.rbCOPercCassa.Name = "rbCOPercCassa"
        Me.HelpProvider1.SetShowHelp(Me.rbCOPercCassa, CBool(resources.GetObject("rbCOPercCassa.ShowHelp")))
        Me.rbCOPercCassa.UseVisualStyleBackColor = True
        '
        'rbCOValoreFisso
        '
        resources.ApplyResources(Me.rbCOValoreFisso, "rbCOValoreFisso")
        Me.rbCOValoreFisso.Checked = True
        Me.rbCOValoreFisso.Name = "rbCOValoreFisso"
        Me.HelpProvider1.SetShowHelp(Me.rbCOValoreFisso, CBool(resources.GetObject("rbCOValoreFisso.ShowHelp")))
        Me.rbCOValoreFisso.TabStop = True
        Me.rbCOValoreFisso.UseVisualStyleBackColor = True
        '
        'chkCashoutTotaleMKT
        '
        resources.ApplyResources(Me.chkCashoutTotaleMKT, "chkCashoutTotaleMKT")
        Me.chkCashoutTotaleMKT.Name = "chkCashoutTotaleMKT"
        Me.HelpProvider1.SetShowHelp(Me.chkCashoutTotaleMKT, CBool(resources.GetObject("chkCashoutTotaleMKT.ShowHelp")))
        Me.chkCashoutTotaleMKT.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        Me.HelpProvider1.SetShowHelp(Me.Label14, CBool(resources.GetObject("Label14.ShowHelp")))
        '
        'CmbOperatore5
        '
        Me.CmbOperatore5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore5.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore5, "CmbOperatore5")
        Me.CmbOperatore5.Name = "CmbOperatore5"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore5, CBool(resources.GetObject("CmbOperatore5.ShowHelp")))
        '
        'TP2_SpreadPuntaBanca
        '
        Me.TP2_SpreadPuntaBanca.Controls.Add(Me.PanelSpread)
        resources.ApplyResources(Me.TP2_SpreadPuntaBanca, "TP2_SpreadPuntaBanca")
        Me.TP2_SpreadPuntaBanca.Name = "TP2_SpreadPuntaBanca"
        Me.HelpProvider1.SetShowHelp(Me.TP2_SpreadPuntaBanca, CBool(resources.GetObject("TP2_SpreadPuntaBanca.ShowHelp")))
        Me.TP2_SpreadPuntaBanca.UseVisualStyleBackColor = True
        '
        'PanelSpread
        '
        Me.PanelSpread.Controls.Add(Me.chkEscludiMieScSpread)
        Me.PanelSpread.Controls.Add(Me.Label6)
        Me.PanelSpread.Controls.Add(Me.CmbOperatore2)
        Me.PanelSpread.Controls.Add(Me.Label8)
        Me.PanelSpread.Controls.Add(Me.lblticks)
        Me.PanelSpread.Controls.Add(Me.NUP_TicksSpread)
        resources.ApplyResources(Me.PanelSpread, "PanelSpread")
        Me.PanelSpread.Name = "PanelSpread"
        Me.HelpProvider1.SetShowHelp(Me.PanelSpread, CBool(resources.GetObject("PanelSpread.ShowHelp")))
        Me.PanelSpread.Tag = "134"
        '
        'chkEscludiMieScSpread
        '
        resources.ApplyResources(Me.chkEscludiMieScSpread, "chkEscludiMieScSpread")
        Me.chkEscludiMieScSpread.Name = "chkEscludiMieScSpread"
        Me.HelpProvider1.SetShowHelp(Me.chkEscludiMieScSpread, CBool(resources.GetObject("chkEscludiMieScSpread.ShowHelp")))
        Me.chkEscludiMieScSpread.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CBool(resources.GetObject("Label6.ShowHelp")))
        '
        'CmbOperatore2
        '
        Me.CmbOperatore2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore2, "CmbOperatore2")
        Me.CmbOperatore2.Name = "CmbOperatore2"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore2, CBool(resources.GetObject("CmbOperatore2.ShowHelp")))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CBool(resources.GetObject("Label8.ShowHelp")))
        '
        'lblticks
        '
        resources.ApplyResources(Me.lblticks, "lblticks")
        Me.lblticks.Name = "lblticks"
        Me.HelpProvider1.SetShowHelp(Me.lblticks, CBool(resources.GetObject("lblticks.ShowHelp")))
        '
        'NUP_TicksSpread
        '
        resources.ApplyResources(Me.NUP_TicksSpread, "NUP_TicksSpread")
        Me.NUP_TicksSpread.Maximum = New Decimal(New Integer() {350, 0, 0, 0})
        Me.NUP_TicksSpread.Name = "NUP_TicksSpread"
        Me.HelpProvider1.SetShowHelp(Me.NUP_TicksSpread, CBool(resources.GetObject("NUP_TicksSpread.ShowHelp")))
        '
        'TP3_TempoNSMercato
        '
        Me.TP3_TempoNSMercato.Controls.Add(Me.PanelTempoNS)
        resources.ApplyResources(Me.TP3_TempoNSMercato, "TP3_TempoNSMercato")
        Me.TP3_TempoNSMercato.Name = "TP3_TempoNSMercato"
        Me.HelpProvider1.SetShowHelp(Me.TP3_TempoNSMercato, CBool(resources.GetObject("TP3_TempoNSMercato.ShowHelp")))
        Me.TP3_TempoNSMercato.UseVisualStyleBackColor = True
        '
        'PanelTempoNS
        '
        Me.PanelTempoNS.Controls.Add(Me.chkInibisciMKTNT_TempoNonSosp)
        Me.PanelTempoNS.Controls.Add(Me.lblcondizioneTNS)
        Me.PanelTempoNS.Controls.Add(Me.NUP_TNS)
        Me.PanelTempoNS.Controls.Add(Me.CmbOperatore3)
        Me.PanelTempoNS.Controls.Add(Me.CmbUnita)
        resources.ApplyResources(Me.PanelTempoNS, "PanelTempoNS")
        Me.PanelTempoNS.Name = "PanelTempoNS"
        Me.HelpProvider1.SetShowHelp(Me.PanelTempoNS, CBool(resources.GetObject("PanelTempoNS.ShowHelp")))
        '
        'chkInibisciMKTNT_TempoNonSosp
        '
        resources.ApplyResources(Me.chkInibisciMKTNT_TempoNonSosp, "chkInibisciMKTNT_TempoNonSosp")
        Me.chkInibisciMKTNT_TempoNonSosp.Name = "chkInibisciMKTNT_TempoNonSosp"
        Me.HelpProvider1.SetShowHelp(Me.chkInibisciMKTNT_TempoNonSosp, CBool(resources.GetObject("chkInibisciMKTNT_TempoNonSosp.ShowHelp")))
        Me.chkInibisciMKTNT_TempoNonSosp.UseVisualStyleBackColor = True
        '
        'lblcondizioneTNS
        '
        resources.ApplyResources(Me.lblcondizioneTNS, "lblcondizioneTNS")
        Me.lblcondizioneTNS.Name = "lblcondizioneTNS"
        Me.HelpProvider1.SetShowHelp(Me.lblcondizioneTNS, CBool(resources.GetObject("lblcondizioneTNS.ShowHelp")))
        '
        'NUP_TNS
        '
        resources.ApplyResources(Me.NUP_TNS, "NUP_TNS")
        Me.NUP_TNS.Name = "NUP_TNS"
        Me.HelpProvider1.SetShowHelp(Me.NUP_TNS, CBool(resources.GetObject("NUP_TNS.ShowHelp")))
        '
        'CmbOperatore3
        '
        Me.CmbOperatore3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore3.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore3, "CmbOperatore3")
        Me.CmbOperatore3.Name = "CmbOperatore3"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore3, CBool(resources.GetObject("CmbOperatore3.ShowHelp")))
        '
        'CmbUnita
        '
        Me.CmbUnita.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbUnita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUnita.FormattingEnabled = True
        resources.ApplyResources(Me.CmbUnita, "CmbUnita")
        Me.CmbUnita.Name = "CmbUnita"
        Me.HelpProvider1.SetShowHelp(Me.CmbUnita, CBool(resources.GetObject("CmbUnita.ShowHelp")))
        '
        'TP4_PercentBook
        '
        Me.TP4_PercentBook.Controls.Add(Me.PanelPercBook)
        resources.ApplyResources(Me.TP4_PercentBook, "TP4_PercentBook")
        Me.TP4_PercentBook.Name = "TP4_PercentBook"
        Me.HelpProvider1.SetShowHelp(Me.TP4_PercentBook, CBool(resources.GetObject("TP4_PercentBook.ShowHelp")))
        Me.TP4_PercentBook.UseVisualStyleBackColor = True
        '
        'PanelPercBook
        '
        Me.PanelPercBook.Controls.Add(Me.Label9)
        Me.PanelPercBook.Controls.Add(Me.cmbPuntaBanca2)
        Me.PanelPercBook.Controls.Add(Me.CmbOperatore4)
        Me.PanelPercBook.Controls.Add(Me.Label11)
        Me.PanelPercBook.Controls.Add(Me.NUP_PercBook)
        Me.PanelPercBook.Controls.Add(Me.Label10)
        resources.ApplyResources(Me.PanelPercBook, "PanelPercBook")
        Me.PanelPercBook.Name = "PanelPercBook"
        Me.HelpProvider1.SetShowHelp(Me.PanelPercBook, CBool(resources.GetObject("PanelPercBook.ShowHelp")))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CBool(resources.GetObject("Label9.ShowHelp")))
        '
        'cmbPuntaBanca2
        '
        Me.cmbPuntaBanca2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPuntaBanca2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPuntaBanca2.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPuntaBanca2, "cmbPuntaBanca2")
        Me.cmbPuntaBanca2.Name = "cmbPuntaBanca2"
        Me.HelpProvider1.SetShowHelp(Me.cmbPuntaBanca2, CBool(resources.GetObject("cmbPuntaBanca2.ShowHelp")))
        '
        'CmbOperatore4
        '
        Me.CmbOperatore4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore4.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore4, "CmbOperatore4")
        Me.CmbOperatore4.Name = "CmbOperatore4"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore4, CBool(resources.GetObject("CmbOperatore4.ShowHelp")))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, CBool(resources.GetObject("Label11.ShowHelp")))
        '
        'NUP_PercBook
        '
        Me.NUP_PercBook.DecimalPlaces = 1
        Me.NUP_PercBook.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        resources.ApplyResources(Me.NUP_PercBook, "NUP_PercBook")
        Me.NUP_PercBook.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUP_PercBook.Name = "NUP_PercBook"
        Me.HelpProvider1.SetShowHelp(Me.NUP_PercBook, CBool(resources.GetObject("NUP_PercBook.ShowHelp")))
        Me.NUP_PercBook.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CBool(resources.GetObject("Label10.ShowHelp")))
        '
        'TP5_RisultatoPartita
        '
        Me.TP5_RisultatoPartita.Controls.Add(Me.PanelRisPartita)
        resources.ApplyResources(Me.TP5_RisultatoPartita, "TP5_RisultatoPartita")
        Me.TP5_RisultatoPartita.Name = "TP5_RisultatoPartita"
        Me.HelpProvider1.SetShowHelp(Me.TP5_RisultatoPartita, CBool(resources.GetObject("TP5_RisultatoPartita.ShowHelp")))
        Me.TP5_RisultatoPartita.UseVisualStyleBackColor = True
        '
        'PanelRisPartita
        '
        Me.PanelRisPartita.Controls.Add(Me.GroupBox6)
        Me.PanelRisPartita.Controls.Add(Me.CmbGol2)
        Me.PanelRisPartita.Controls.Add(Me.Label13)
        Me.PanelRisPartita.Controls.Add(Me.Label12)
        Me.PanelRisPartita.Controls.Add(Me.CmbGol1)
        resources.ApplyResources(Me.PanelRisPartita, "PanelRisPartita")
        Me.PanelRisPartita.Name = "PanelRisPartita"
        Me.HelpProvider1.SetShowHelp(Me.PanelRisPartita, CBool(resources.GetObject("PanelRisPartita.ShowHelp")))
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.rbRisPartitaPrimoTempo)
        Me.GroupBox6.Controls.Add(Me.rbRisPartitaAttuale)
        Me.GroupBox6.Name = "GroupBox6"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox6, CBool(resources.GetObject("GroupBox6.ShowHelp")))
        Me.GroupBox6.TabStop = False
        '
        'rbRisPartitaPrimoTempo
        '
        resources.ApplyResources(Me.rbRisPartitaPrimoTempo, "rbRisPartitaPrimoTempo")
        Me.rbRisPartitaPrimoTempo.Name = "rbRisPartitaPrimoTempo"
        Me.HelpProvider1.SetShowHelp(Me.rbRisPartitaPrimoTempo, CBool(resources.GetObject("rbRisPartitaPrimoTempo.ShowHelp")))
        Me.rbRisPartitaPrimoTempo.UseVisualStyleBackColor = True
        '
        'rbRisPartitaAttuale
        '
        resources.ApplyResources(Me.rbRisPartitaAttuale, "rbRisPartitaAttuale")
        Me.rbRisPartitaAttuale.Checked = True
        Me.rbRisPartitaAttuale.Name = "rbRisPartitaAttuale"
        Me.HelpProvider1.SetShowHelp(Me.rbRisPartitaAttuale, CBool(resources.GetObject("rbRisPartitaAttuale.ShowHelp")))
        Me.rbRisPartitaAttuale.TabStop = True
        Me.rbRisPartitaAttuale.UseVisualStyleBackColor = True
        '
        'CmbGol2
        '
        Me.CmbGol2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbGol2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGol2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbGol2, "CmbGol2")
        Me.CmbGol2.Name = "CmbGol2"
        Me.HelpProvider1.SetShowHelp(Me.CmbGol2, CBool(resources.GetObject("CmbGol2.ShowHelp")))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.HelpProvider1.SetShowHelp(Me.Label13, CBool(resources.GetObject("Label13.ShowHelp")))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.HelpProvider1.SetShowHelp(Me.Label12, CBool(resources.GetObject("Label12.ShowHelp")))
        '
        'CmbGol1
        '
        Me.CmbGol1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbGol1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGol1.FormattingEnabled = True
        resources.ApplyResources(Me.CmbGol1, "CmbGol1")
        Me.CmbGol1.Name = "CmbGol1"
        Me.HelpProvider1.SetShowHelp(Me.CmbGol1, CBool(resources.GetObject("CmbGol1.ShowHelp")))
        '
        'TP7_MercatoInGioco
        '
        Me.TP7_MercatoInGioco.Controls.Add(Me.PanelMercatoInGioco)
        resources.ApplyResources(Me.TP7_MercatoInGioco, "TP7_MercatoInGioco")
        Me.TP7_MercatoInGioco.Name = "TP7_MercatoInGioco"
        Me.HelpProvider1.SetShowHelp(Me.TP7_MercatoInGioco, CBool(resources.GetObject("TP7_MercatoInGioco.ShowHelp")))
        Me.TP7_MercatoInGioco.UseVisualStyleBackColor = True
        '
        'PanelMercatoInGioco
        '
        Me.PanelMercatoInGioco.Controls.Add(Me.rbMercatoInGiocoNONSARA)
        Me.PanelMercatoInGioco.Controls.Add(Me.rbMercatoInGiocoSI)
        Me.PanelMercatoInGioco.Controls.Add(Me.rbMercatoInGiocoNO)
        resources.ApplyResources(Me.PanelMercatoInGioco, "PanelMercatoInGioco")
        Me.PanelMercatoInGioco.Name = "PanelMercatoInGioco"
        Me.HelpProvider1.SetShowHelp(Me.PanelMercatoInGioco, CBool(resources.GetObject("PanelMercatoInGioco.ShowHelp")))
        '
        'rbMercatoInGiocoNONSARA
        '
        resources.ApplyResources(Me.rbMercatoInGiocoNONSARA, "rbMercatoInGiocoNONSARA")
        Me.rbMercatoInGiocoNONSARA.Name = "rbMercatoInGiocoNONSARA"
        Me.HelpProvider1.SetShowHelp(Me.rbMercatoInGiocoNONSARA, CBool(resources.GetObject("rbMercatoInGiocoNONSARA.ShowHelp")))
        Me.rbMercatoInGiocoNONSARA.UseVisualStyleBackColor = True
        '
        'rbMercatoInGiocoSI
        '
        resources.ApplyResources(Me.rbMercatoInGiocoSI, "rbMercatoInGiocoSI")
        Me.rbMercatoInGiocoSI.Checked = True
        Me.rbMercatoInGiocoSI.Name = "rbMercatoInGiocoSI"
        Me.HelpProvider1.SetShowHelp(Me.rbMercatoInGiocoSI, CBool(resources.GetObject("rbMercatoInGiocoSI.ShowHelp")))
        Me.rbMercatoInGiocoSI.TabStop = True
        Me.rbMercatoInGiocoSI.UseVisualStyleBackColor = True
        '
        'rbMercatoInGiocoNO
        '
        resources.ApplyResources(Me.rbMercatoInGiocoNO, "rbMercatoInGiocoNO")
        Me.rbMercatoInGiocoNO.Name = "rbMercatoInGiocoNO"
        Me.HelpProvider1.SetShowHelp(Me.rbMercatoInGiocoNO, CBool(resources.GetObject("rbMercatoInGiocoNO.ShowHelp")))
        Me.rbMercatoInGiocoNO.UseVisualStyleBackColor = True
        '
        'TP8_TipoMercato
        '
        Me.TP8_TipoMercato.Controls.Add(Me.PanelTipoMercato)
        resources.ApplyResources(Me.TP8_TipoMercato, "TP8_TipoMercato")
        Me.TP8_TipoMercato.Name = "TP8_TipoMercato"
        Me.HelpProvider1.SetShowHelp(Me.TP8_TipoMercato, CBool(resources.GetObject("TP8_TipoMercato.ShowHelp")))
        Me.TP8_TipoMercato.UseVisualStyleBackColor = True
        '
        'PanelTipoMercato
        '
        Me.PanelTipoMercato.Controls.Add(Me.CmbTipoMercato)
        Me.PanelTipoMercato.Controls.Add(Me.Label16)
        resources.ApplyResources(Me.PanelTipoMercato, "PanelTipoMercato")
        Me.PanelTipoMercato.Name = "PanelTipoMercato"
        Me.HelpProvider1.SetShowHelp(Me.PanelTipoMercato, CBool(resources.GetObject("PanelTipoMercato.ShowHelp")))
        '
        'CmbTipoMercato
        '
        resources.ApplyResources(Me.CmbTipoMercato, "CmbTipoMercato")
        Me.CmbTipoMercato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoMercato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoMercato.FormattingEnabled = True
        Me.CmbTipoMercato.Name = "CmbTipoMercato"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoMercato, CBool(resources.GetObject("CmbTipoMercato.ShowHelp")))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.HelpProvider1.SetShowHelp(Me.Label16, CBool(resources.GetObject("Label16.ShowHelp")))
        '
        'TP9_NumeroSel
        '
        Me.TP9_NumeroSel.Controls.Add(Me.PanelNSel)
        resources.ApplyResources(Me.TP9_NumeroSel, "TP9_NumeroSel")
        Me.TP9_NumeroSel.Name = "TP9_NumeroSel"
        Me.HelpProvider1.SetShowHelp(Me.TP9_NumeroSel, CBool(resources.GetObject("TP9_NumeroSel.ShowHelp")))
        Me.TP9_NumeroSel.UseVisualStyleBackColor = True
        '
        'PanelNSel
        '
        Me.PanelNSel.Controls.Add(Me.chkNS_SoloAttive)
        Me.PanelNSel.Controls.Add(Me.Label17)
        Me.PanelNSel.Controls.Add(Me.Label19)
        Me.PanelNSel.Controls.Add(Me.CmbOperatore6)
        Me.PanelNSel.Controls.Add(Me.NupNsel)
        resources.ApplyResources(Me.PanelNSel, "PanelNSel")
        Me.PanelNSel.Name = "PanelNSel"
        Me.HelpProvider1.SetShowHelp(Me.PanelNSel, CBool(resources.GetObject("PanelNSel.ShowHelp")))
        '
        'chkNS_SoloAttive
        '
        resources.ApplyResources(Me.chkNS_SoloAttive, "chkNS_SoloAttive")
        Me.chkNS_SoloAttive.Name = "chkNS_SoloAttive"
        Me.HelpProvider1.SetShowHelp(Me.chkNS_SoloAttive, CBool(resources.GetObject("chkNS_SoloAttive.ShowHelp")))
        Me.chkNS_SoloAttive.UseVisualStyleBackColor = True
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.HelpProvider1.SetShowHelp(Me.Label17, CBool(resources.GetObject("Label17.ShowHelp")))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        Me.HelpProvider1.SetShowHelp(Me.Label19, CBool(resources.GetObject("Label19.ShowHelp")))
        '
        'CmbOperatore6
        '
        Me.CmbOperatore6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore6.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore6, "CmbOperatore6")
        Me.CmbOperatore6.Name = "CmbOperatore6"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore6, CBool(resources.GetObject("CmbOperatore6.ShowHelp")))
        '
        'NupNsel
        '
        resources.ApplyResources(Me.NupNsel, "NupNsel")
        Me.NupNsel.Name = "NupNsel"
        Me.HelpProvider1.SetShowHelp(Me.NupNsel, CBool(resources.GetObject("NupNsel.ShowHelp")))
        Me.NupNsel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TP10_VolMercato
        '
        Me.TP10_VolMercato.Controls.Add(Me.PanelVolume)
        resources.ApplyResources(Me.TP10_VolMercato, "TP10_VolMercato")
        Me.TP10_VolMercato.Name = "TP10_VolMercato"
        Me.HelpProvider1.SetShowHelp(Me.TP10_VolMercato, CBool(resources.GetObject("TP10_VolMercato.ShowHelp")))
        Me.TP10_VolMercato.UseVisualStyleBackColor = True
        '
        'PanelVolume
        '
        Me.PanelVolume.Controls.Add(Me.gbQuoteVolume)
        Me.PanelVolume.Controls.Add(Me.chkVolComplMercato)
        Me.PanelVolume.Controls.Add(Me.Label18)
        Me.PanelVolume.Controls.Add(Me.Label20)
        Me.PanelVolume.Controls.Add(Me.CmbOperatore7)
        Me.PanelVolume.Controls.Add(Me.NUP_VolMercato)
        resources.ApplyResources(Me.PanelVolume, "PanelVolume")
        Me.PanelVolume.Name = "PanelVolume"
        Me.HelpProvider1.SetShowHelp(Me.PanelVolume, CBool(resources.GetObject("PanelVolume.ShowHelp")))
        '
        'gbQuoteVolume
        '
        resources.ApplyResources(Me.gbQuoteVolume, "gbQuoteVolume")
        Me.gbQuoteVolume.Controls.Add(Me.RangeQuoteVol)
        Me.gbQuoteVolume.Name = "gbQuoteVolume"
        Me.HelpProvider1.SetShowHelp(Me.gbQuoteVolume, CBool(resources.GetObject("gbQuoteVolume.ShowHelp")))
        Me.gbQuoteVolume.TabStop = False
        '
        'RangeQuoteVol
        '
        resources.ApplyResources(Me.RangeQuoteVol, "RangeQuoteVol")
        Me.RangeQuoteVol.Name = "RangeQuoteVol"
        Me.HelpProvider1.SetShowHelp(Me.RangeQuoteVol, CBool(resources.GetObject("RangeQuoteVol.ShowHelp")))
        '
        'chkVolComplMercato
        '
        resources.ApplyResources(Me.chkVolComplMercato, "chkVolComplMercato")
        Me.chkVolComplMercato.Name = "chkVolComplMercato"
        Me.HelpProvider1.SetShowHelp(Me.chkVolComplMercato, CBool(resources.GetObject("chkVolComplMercato.ShowHelp")))
        Me.chkVolComplMercato.UseVisualStyleBackColor = True
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.HelpProvider1.SetShowHelp(Me.Label18, CBool(resources.GetObject("Label18.ShowHelp")))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        Me.HelpProvider1.SetShowHelp(Me.Label20, CBool(resources.GetObject("Label20.ShowHelp")))
        '
        'CmbOperatore7
        '
        Me.CmbOperatore7.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore7.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore7, "CmbOperatore7")
        Me.CmbOperatore7.Name = "CmbOperatore7"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore7, CBool(resources.GetObject("CmbOperatore7.ShowHelp")))
        '
        'NUP_VolMercato
        '
        Me.NUP_VolMercato.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        resources.ApplyResources(Me.NUP_VolMercato, "NUP_VolMercato")
        Me.NUP_VolMercato.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.NUP_VolMercato.Name = "NUP_VolMercato"
        Me.HelpProvider1.SetShowHelp(Me.NUP_VolMercato, CBool(resources.GetObject("NUP_VolMercato.ShowHelp")))
        Me.NUP_VolMercato.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'TP32_Liquidita
        '
        Me.TP32_Liquidita.Controls.Add(Me.PanelLiquidita)
        resources.ApplyResources(Me.TP32_Liquidita, "TP32_Liquidita")
        Me.TP32_Liquidita.Name = "TP32_Liquidita"
        Me.HelpProvider1.SetShowHelp(Me.TP32_Liquidita, CBool(resources.GetObject("TP32_Liquidita.ShowHelp")))
        Me.TP32_Liquidita.UseVisualStyleBackColor = True
        '
        'PanelLiquidita
        '
        Me.PanelLiquidita.Controls.Add(Me.Label52)
        Me.PanelLiquidita.Controls.Add(Me.CmbLato2)
        Me.PanelLiquidita.Controls.Add(Me.gbLiquidita)
        Me.PanelLiquidita.Controls.Add(Me.chkLiqComplMercato)
        Me.PanelLiquidita.Controls.Add(Me.Label50)
        Me.PanelLiquidita.Controls.Add(Me.Label51)
        Me.PanelLiquidita.Controls.Add(Me.CmbOperatore22)
        Me.PanelLiquidita.Controls.Add(Me.NUP_Liquidita)
        resources.ApplyResources(Me.PanelLiquidita, "PanelLiquidita")
        Me.PanelLiquidita.Name = "PanelLiquidita"
        Me.HelpProvider1.SetShowHelp(Me.PanelLiquidita, CBool(resources.GetObject("PanelLiquidita.ShowHelp")))
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.Name = "Label52"
        Me.HelpProvider1.SetShowHelp(Me.Label52, CBool(resources.GetObject("Label52.ShowHelp")))
        '
        'CmbLato2
        '
        Me.CmbLato2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLato2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLato2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbLato2, "CmbLato2")
        Me.CmbLato2.Name = "CmbLato2"
        Me.HelpProvider1.SetShowHelp(Me.CmbLato2, CBool(resources.GetObject("CmbLato2.ShowHelp")))
        '
        'gbLiquidita
        '
        resources.ApplyResources(Me.gbLiquidita, "gbLiquidita")
        Me.gbLiquidita.Controls.Add(Me.RangeQuoteLiq)
        Me.gbLiquidita.Name = "gbLiquidita"
        Me.HelpProvider1.SetShowHelp(Me.gbLiquidita, CBool(resources.GetObject("gbLiquidita.ShowHelp")))
        Me.gbLiquidita.TabStop = False
        '
        'RangeQuoteLiq
        '
        resources.ApplyResources(Me.RangeQuoteLiq, "RangeQuoteLiq")
        Me.RangeQuoteLiq.Name = "RangeQuoteLiq"
        Me.HelpProvider1.SetShowHelp(Me.RangeQuoteLiq, CBool(resources.GetObject("RangeQuoteLiq.ShowHelp")))
        '
        'chkLiqComplMercato
        '
        resources.ApplyResources(Me.chkLiqComplMercato, "chkLiqComplMercato")
        Me.chkLiqComplMercato.Name = "chkLiqComplMercato"
        Me.HelpProvider1.SetShowHelp(Me.chkLiqComplMercato, CBool(resources.GetObject("chkLiqComplMercato.ShowHelp")))
        Me.chkLiqComplMercato.UseVisualStyleBackColor = True
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        Me.HelpProvider1.SetShowHelp(Me.Label50, CBool(resources.GetObject("Label50.ShowHelp")))
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        Me.HelpProvider1.SetShowHelp(Me.Label51, CBool(resources.GetObject("Label51.ShowHelp")))
        '
        'CmbOperatore22
        '
        Me.CmbOperatore22.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore22.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore22, "CmbOperatore22")
        Me.CmbOperatore22.Name = "CmbOperatore22"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore22, CBool(resources.GetObject("CmbOperatore22.ShowHelp")))
        '
        'NUP_Liquidita
        '
        Me.NUP_Liquidita.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        resources.ApplyResources(Me.NUP_Liquidita, "NUP_Liquidita")
        Me.NUP_Liquidita.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.NUP_Liquidita.Name = "NUP_Liquidita"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Liquidita, CBool(resources.GetObject("NUP_Liquidita.ShowHelp")))
        Me.NUP_Liquidita.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'TP11_ContaScommesse
        '
        Me.TP11_ContaScommesse.Controls.Add(Me.PanelContaScomm)
        resources.ApplyResources(Me.TP11_ContaScommesse, "TP11_ContaScommesse")
        Me.TP11_ContaScommesse.Name = "TP11_ContaScommesse"
        Me.HelpProvider1.SetShowHelp(Me.TP11_ContaScommesse, CBool(resources.GetObject("TP11_ContaScommesse.ShowHelp")))
        Me.TP11_ContaScommesse.UseVisualStyleBackColor = True
        '
        'PanelContaScomm
        '
        Me.PanelContaScomm.Controls.Add(Me.GroupBox13)
        Me.PanelContaScomm.Controls.Add(Me.gbQuoteContaSc)
        Me.PanelContaScomm.Controls.Add(Me.gbContaScommAnche)
        Me.PanelContaScomm.Controls.Add(Me.chkContaScommTuttoMercato)
        Me.PanelContaScomm.Controls.Add(Me.Label7)
        Me.PanelContaScomm.Controls.Add(Me.Label21)
        Me.PanelContaScomm.Controls.Add(Me.CmbLato)
        Me.PanelContaScomm.Controls.Add(Me.NUP_NScomm)
        Me.PanelContaScomm.Controls.Add(Me.GroupBox1)
        Me.PanelContaScomm.Controls.Add(Me.CmbOperatore8)
        Me.PanelContaScomm.Controls.Add(Me.Label22)
        resources.ApplyResources(Me.PanelContaScomm, "PanelContaScomm")
        Me.PanelContaScomm.Name = "PanelContaScomm"
        Me.HelpProvider1.SetShowHelp(Me.PanelContaScomm, CBool(resources.GetObject("PanelContaScomm.ShowHelp")))
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.rbContaValoreNonAbb)
        Me.GroupBox13.Controls.Add(Me.rbContaValore)
        Me.GroupBox13.Controls.Add(Me.rbContaNumero)
        resources.ApplyResources(Me.GroupBox13, "GroupBox13")
        Me.GroupBox13.Name = "GroupBox13"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox13, CBool(resources.GetObject("GroupBox13.ShowHelp")))
        Me.GroupBox13.TabStop = False
        '
        'rbContaValoreNonAbb
        '
        resources.ApplyResources(Me.rbContaValoreNonAbb, "rbContaValoreNonAbb")
        Me.rbContaValoreNonAbb.Name = "rbContaValoreNonAbb"
        Me.HelpProvider1.SetShowHelp(Me.rbContaValoreNonAbb, CBool(resources.GetObject("rbContaValoreNonAbb.ShowHelp")))
        Me.rbContaValoreNonAbb.UseVisualStyleBackColor = True
        '
        'rbContaValore
        '
        resources.ApplyResources(Me.rbContaValore, "rbContaValore")
        Me.rbContaValore.Name = "rbContaValore"
        Me.HelpProvider1.SetShowHelp(Me.rbContaValore, CBool(resources.GetObject("rbContaValore.ShowHelp")))
        Me.rbContaValore.UseVisualStyleBackColor = True
        '
        'rbContaNumero
        '
        resources.ApplyResources(Me.rbContaNumero, "rbContaNumero")
        Me.rbContaNumero.Checked = True
        Me.rbContaNumero.Name = "rbContaNumero"
        Me.HelpProvider1.SetShowHelp(Me.rbContaNumero, CBool(resources.GetObject("rbContaNumero.ShowHelp")))
        Me.rbContaNumero.TabStop = True
        Me.rbContaNumero.UseVisualStyleBackColor = True
        '
        'gbQuoteContaSc
        '
        resources.ApplyResources(Me.gbQuoteContaSc, "gbQuoteContaSc")
        Me.gbQuoteContaSc.Controls.Add(Me.RangeQuoteConta)
        Me.gbQuoteContaSc.Name = "gbQuoteContaSc"
        Me.HelpProvider1.SetShowHelp(Me.gbQuoteContaSc, CBool(resources.GetObject("gbQuoteContaSc.ShowHelp")))
        Me.gbQuoteContaSc.TabStop = False
        '
        'RangeQuoteConta
        '
        resources.ApplyResources(Me.RangeQuoteConta, "RangeQuoteConta")
        Me.RangeQuoteConta.Name = "RangeQuoteConta"
        Me.HelpProvider1.SetShowHelp(Me.RangeQuoteConta, CBool(resources.GetObject("RangeQuoteConta.ShowHelp")))
        '
        'gbContaScommAnche
        '
        resources.ApplyResources(Me.gbContaScommAnche, "gbContaScommAnche")
        Me.gbContaScommAnche.Controls.Add(Me.chkContaScCond)
        Me.gbContaScommAnche.Controls.Add(Me.chkContaSL)
        Me.gbContaScommAnche.Controls.Add(Me.chkContaChiusureTrading)
        Me.gbContaScommAnche.Name = "gbContaScommAnche"
        Me.HelpProvider1.SetShowHelp(Me.gbContaScommAnche, CBool(resources.GetObject("gbContaScommAnche.ShowHelp")))
        Me.gbContaScommAnche.TabStop = False
        '
        'chkContaScCond
        '
        resources.ApplyResources(Me.chkContaScCond, "chkContaScCond")
        Me.chkContaScCond.Name = "chkContaScCond"
        Me.HelpProvider1.SetShowHelp(Me.chkContaScCond, CBool(resources.GetObject("chkContaScCond.ShowHelp")))
        Me.chkContaScCond.UseVisualStyleBackColor = True
        '
        'chkContaSL
        '
        resources.ApplyResources(Me.chkContaSL, "chkContaSL")
        Me.chkContaSL.Name = "chkContaSL"
        Me.HelpProvider1.SetShowHelp(Me.chkContaSL, CBool(resources.GetObject("chkContaSL.ShowHelp")))
        Me.chkContaSL.UseVisualStyleBackColor = True
        '
        'chkContaChiusureTrading
        '
        resources.ApplyResources(Me.chkContaChiusureTrading, "chkContaChiusureTrading")
        Me.chkContaChiusureTrading.Name = "chkContaChiusureTrading"
        Me.HelpProvider1.SetShowHelp(Me.chkContaChiusureTrading, CBool(resources.GetObject("chkContaChiusureTrading.ShowHelp")))
        Me.chkContaChiusureTrading.UseVisualStyleBackColor = True
        '
        'chkContaScommTuttoMercato
        '
        resources.ApplyResources(Me.chkContaScommTuttoMercato, "chkContaScommTuttoMercato")
        Me.chkContaScommTuttoMercato.Name = "chkContaScommTuttoMercato"
        Me.HelpProvider1.SetShowHelp(Me.chkContaScommTuttoMercato, CBool(resources.GetObject("chkContaScommTuttoMercato.ShowHelp")))
        Me.chkContaScommTuttoMercato.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CBool(resources.GetObject("Label7.ShowHelp")))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        Me.HelpProvider1.SetShowHelp(Me.Label21, CBool(resources.GetObject("Label21.ShowHelp")))
        '
        'CmbLato
        '
        Me.CmbLato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLato.FormattingEnabled = True
        resources.ApplyResources(Me.CmbLato, "CmbLato")
        Me.CmbLato.Name = "CmbLato"
        Me.HelpProvider1.SetShowHelp(Me.CmbLato, CBool(resources.GetObject("CmbLato.ShowHelp")))
        '
        'NUP_NScomm
        '
        resources.ApplyResources(Me.NUP_NScomm, "NUP_NScomm")
        Me.NUP_NScomm.Name = "NUP_NScomm"
        Me.HelpProvider1.SetShowHelp(Me.NUP_NScomm, CBool(resources.GetObject("NUP_NScomm.ShowHelp")))
        Me.NUP_NScomm.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAbbParz)
        Me.GroupBox1.Controls.Add(Me.chkAbbTot)
        Me.GroupBox1.Controls.Add(Me.chkNonAbb)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CBool(resources.GetObject("GroupBox1.ShowHelp")))
        Me.GroupBox1.TabStop = False
        '
        'chkAbbParz
        '
        resources.ApplyResources(Me.chkAbbParz, "chkAbbParz")
        Me.chkAbbParz.Name = "chkAbbParz"
        Me.HelpProvider1.SetShowHelp(Me.chkAbbParz, CBool(resources.GetObject("chkAbbParz.ShowHelp")))
        Me.chkAbbParz.UseVisualStyleBackColor = True
        '
        'chkAbbTot
        '
        resources.ApplyResources(Me.chkAbbTot, "chkAbbTot")
        Me.chkAbbTot.Name = "chkAbbTot"
        Me.HelpProvider1.SetShowHelp(Me.chkAbbTot, CBool(resources.GetObject("chkAbbTot.ShowHelp")))
        Me.chkAbbTot.UseVisualStyleBackColor = True
        '
        'chkNonAbb
        '
        resources.ApplyResources(Me.chkNonAbb, "chkNonAbb")
        Me.chkNonAbb.Name = "chkNonAbb"
        Me.HelpProvider1.SetShowHelp(Me.chkNonAbb, CBool(resources.GetObject("chkNonAbb.ShowHelp")))
        Me.chkNonAbb.UseVisualStyleBackColor = True
        '
        'CmbOperatore8
        '
        Me.CmbOperatore8.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOperatore8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperatore8.FormattingEnabled = True
        resources.ApplyResources(Me.CmbOperatore8, "CmbOperatore8")
        Me.CmbOperatore8.Name = "CmbOperatore8"
        Me.HelpProvider1.SetShowHelp(Me.CmbOperatore8, CBool(resources.GetObject("CmbOperatore8.ShowHelp")))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        Me.HelpProvider1.SetShowHelp(Me.Label22, CBool(resources.GetObject("Label22.ShowHelp")))
    End Sub

End Class
