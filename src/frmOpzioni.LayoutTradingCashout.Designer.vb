Partial Class frmOpzioni
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioni))
        Me.chkQuoteVirt.Name = "chkQuoteVirt"
        Me.HelpProvider1.SetShowHelp(Me.chkQuoteVirt, CType(resources.GetObject("chkQuoteVirt.ShowHelp"), Boolean))
        Me.chkQuoteVirt.UseVisualStyleBackColor = True
        Me.Page_Trading.Controls.Add(Me.chkScommesseSubito)
        Me.Page_Trading.Controls.Add(Me.chkAutoRemoveSoloNoSc)
        Me.Page_Trading.Controls.Add(Me.BtnDefaultTrading)
        Me.Page_Trading.Controls.Add(Me.chkConfermaScomm)
        Me.Page_Trading.Controls.Add(Me.GroupBox22)
        Me.Page_Trading.Controls.Add(Me.Label21)
        Me.Page_Trading.Controls.Add(Me.NUD_MonitorAutoRemove)
        Me.Page_Trading.Controls.Add(Me.Label19)
        Me.Page_Trading.Controls.Add(Me.chkMonitorAutoRemove)
        Me.Page_Trading.Controls.Add(Me.chkAddToMonitorOnBet)
        Me.Page_Trading.Controls.Add(Me.GroupBox24)
        Me.Page_Trading.Controls.Add(Me.GroupBox21)
        Me.Page_Trading.Controls.Add(Me.chkIPR)
        Me.Page_Trading.Controls.Add(Me.Label14)
        Me.Page_Trading.Controls.Add(Me.UDTradingOffset)
        Me.Page_Trading.Controls.Add(Me.Label5)
        Me.Page_Trading.Controls.Add(Me.chkScommesseSmart)
        Me.Page_Trading.Controls.Add(Me.chkTrading)
        resources.ApplyResources(Me.Page_Trading, "Page_Trading")
        Me.Page_Trading.Name = "Page_Trading"
        Me.HelpProvider1.SetShowHelp(Me.Page_Trading, CType(resources.GetObject("Page_Trading.ShowHelp"), Boolean))
        Me.Page_Trading.UseVisualStyleBackColor = True
        '
        'chkScommesseSubito
        '
        resources.ApplyResources(Me.chkScommesseSubito, "chkScommesseSubito")
        Me.chkScommesseSubito.Name = "chkScommesseSubito"
        Me.HelpProvider1.SetShowHelp(Me.chkScommesseSubito, CType(resources.GetObject("chkScommesseSubito.ShowHelp"), Boolean))
        Me.chkScommesseSubito.UseVisualStyleBackColor = True
        '
        'chkAutoRemoveSoloNoSc
        '
        resources.ApplyResources(Me.chkAutoRemoveSoloNoSc, "chkAutoRemoveSoloNoSc")
        Me.chkAutoRemoveSoloNoSc.Name = "chkAutoRemoveSoloNoSc"
        Me.HelpProvider1.SetShowHelp(Me.chkAutoRemoveSoloNoSc, CType(resources.GetObject("chkAutoRemoveSoloNoSc.ShowHelp"), Boolean))
        Me.chkAutoRemoveSoloNoSc.UseVisualStyleBackColor = True
        '
        'BtnDefaultTrading
        '
        resources.ApplyResources(Me.BtnDefaultTrading, "BtnDefaultTrading")
        Me.BtnDefaultTrading.Name = "BtnDefaultTrading"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultTrading, CType(resources.GetObject("BtnDefaultTrading.ShowHelp"), Boolean))
        Me.BtnDefaultTrading.UseVisualStyleBackColor = True
        '
        'chkConfermaScomm
        '
        resources.ApplyResources(Me.chkConfermaScomm, "chkConfermaScomm")
        Me.chkConfermaScomm.Name = "chkConfermaScomm"
        Me.HelpProvider1.SetShowHelp(Me.chkConfermaScomm, CType(resources.GetObject("chkConfermaScomm.ShowHelp"), Boolean))
        Me.chkConfermaScomm.UseVisualStyleBackColor = True
        '
        'GroupBox22
        '
        resources.ApplyResources(Me.GroupBox22, "GroupBox22")
        Me.GroupBox22.Controls.Add(Me.chkNetButton)
        Me.GroupBox22.Controls.Add(Me.Button10)
        Me.GroupBox22.Controls.Add(Me.Button9)
        Me.GroupBox22.Controls.Add(Me.Button8)
        Me.GroupBox22.Controls.Add(Me.Label7)
        Me.GroupBox22.Controls.Add(Me.Button7)
        Me.GroupBox22.Controls.Add(Me.Button1)
        Me.GroupBox22.Controls.Add(Me.Button6)
        Me.GroupBox22.Controls.Add(Me.Button2)
        Me.GroupBox22.Controls.Add(Me.Button5)
        Me.GroupBox22.Controls.Add(Me.Button3)
        Me.GroupBox22.Controls.Add(Me.Button4)
        Me.GroupBox22.Name = "GroupBox22"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox22, CType(resources.GetObject("GroupBox22.ShowHelp"), Boolean))
        Me.GroupBox22.TabStop = False
        '
        'chkNetButton
        '
        resources.ApplyResources(Me.chkNetButton, "chkNetButton")
        Me.chkNetButton.Name = "chkNetButton"
        Me.HelpProvider1.SetShowHelp(Me.chkNetButton, CType(resources.GetObject("chkNetButton.ShowHelp"), Boolean))
        Me.chkNetButton.UseVisualStyleBackColor = True
        '
        'Button10
        '
        resources.ApplyResources(Me.Button10, "Button10")
        Me.Button10.Name = "Button10"
        Me.HelpProvider1.SetShowHelp(Me.Button10, CType(resources.GetObject("Button10.ShowHelp"), Boolean))
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        resources.ApplyResources(Me.Button9, "Button9")
        Me.Button9.Name = "Button9"
        Me.HelpProvider1.SetShowHelp(Me.Button9, CType(resources.GetObject("Button9.ShowHelp"), Boolean))
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        resources.ApplyResources(Me.Button8, "Button8")
        Me.Button8.Name = "Button8"
        Me.HelpProvider1.SetShowHelp(Me.Button8, CType(resources.GetObject("Button8.ShowHelp"), Boolean))
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button7")
        Me.Button7.Name = "Button7"
        Me.HelpProvider1.SetShowHelp(Me.Button7, CType(resources.GetObject("Button7.ShowHelp"), Boolean))
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, CType(resources.GetObject("Button1.ShowHelp"), Boolean))
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.HelpProvider1.SetShowHelp(Me.Button6, CType(resources.GetObject("Button6.ShowHelp"), Boolean))
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.HelpProvider1.SetShowHelp(Me.Button2, CType(resources.GetObject("Button2.ShowHelp"), Boolean))
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.HelpProvider1.SetShowHelp(Me.Button5, CType(resources.GetObject("Button5.ShowHelp"), Boolean))
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.HelpProvider1.SetShowHelp(Me.Button3, CType(resources.GetObject("Button3.ShowHelp"), Boolean))
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.HelpProvider1.SetShowHelp(Me.Button4, CType(resources.GetObject("Button4.ShowHelp"), Boolean))
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        Me.HelpProvider1.SetShowHelp(Me.Label21, CType(resources.GetObject("Label21.ShowHelp"), Boolean))
        '
        'NUD_MonitorAutoRemove
        '
        resources.ApplyResources(Me.NUD_MonitorAutoRemove, "NUD_MonitorAutoRemove")
        Me.NUD_MonitorAutoRemove.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_MonitorAutoRemove.Name = "NUD_MonitorAutoRemove"
        Me.HelpProvider1.SetShowHelp(Me.NUD_MonitorAutoRemove, CType(resources.GetObject("NUD_MonitorAutoRemove.ShowHelp"), Boolean))
        Me.NUD_MonitorAutoRemove.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        Me.HelpProvider1.SetShowHelp(Me.Label19, CType(resources.GetObject("Label19.ShowHelp"), Boolean))
        '
        'chkMonitorAutoRemove
        '
        resources.ApplyResources(Me.chkMonitorAutoRemove, "chkMonitorAutoRemove")
        Me.chkMonitorAutoRemove.Name = "chkMonitorAutoRemove"
        Me.HelpProvider1.SetShowHelp(Me.chkMonitorAutoRemove, CType(resources.GetObject("chkMonitorAutoRemove.ShowHelp"), Boolean))
        Me.chkMonitorAutoRemove.UseVisualStyleBackColor = True
        '
        'chkAddToMonitorOnBet
        '
        resources.ApplyResources(Me.chkAddToMonitorOnBet, "chkAddToMonitorOnBet")
        Me.chkAddToMonitorOnBet.Name = "chkAddToMonitorOnBet"
        Me.HelpProvider1.SetShowHelp(Me.chkAddToMonitorOnBet, CType(resources.GetObject("chkAddToMonitorOnBet.ShowHelp"), Boolean))
        Me.chkAddToMonitorOnBet.UseVisualStyleBackColor = True
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.NUP_Market_liabilitylimit)
        Me.GroupBox24.Controls.Add(Me.lblValuta3)
        Me.GroupBox24.Controls.Add(Me.Label33)
        resources.ApplyResources(Me.GroupBox24, "GroupBox24")
        Me.GroupBox24.Name = "GroupBox24"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox24, CType(resources.GetObject("GroupBox24.ShowHelp"), Boolean))
        Me.GroupBox24.TabStop = False
        '
        'NUP_Market_liabilitylimit
        '
        resources.ApplyResources(Me.NUP_Market_liabilitylimit, "NUP_Market_liabilitylimit")
        Me.NUP_Market_liabilitylimit.BackColor = System.Drawing.Color.White
        Me.NUP_Market_liabilitylimit.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_Market_liabilitylimit.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_Market_liabilitylimit.Name = "NUP_Market_liabilitylimit"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Market_liabilitylimit, CType(resources.GetObject("NUP_Market_liabilitylimit.ShowHelp"), Boolean))
        Me.NUP_Market_liabilitylimit.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'lblValuta3
        '
        resources.ApplyResources(Me.lblValuta3, "lblValuta3")
        Me.lblValuta3.Name = "lblValuta3"
        Me.HelpProvider1.SetShowHelp(Me.lblValuta3, CType(resources.GetObject("lblValuta3.ShowHelp"), Boolean))
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        Me.HelpProvider1.SetShowHelp(Me.Label33, CType(resources.GetObject("Label33.ShowHelp"), Boolean))
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.NUP_liabilitylimit)
        Me.GroupBox21.Controls.Add(Me.lblValuta)
        Me.GroupBox21.Controls.Add(Me.Label24)
        resources.ApplyResources(Me.GroupBox21, "GroupBox21")
        Me.GroupBox21.Name = "GroupBox21"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox21, CType(resources.GetObject("GroupBox21.ShowHelp"), Boolean))
        Me.GroupBox21.TabStop = False
        '
        'NUP_liabilitylimit
        '
        resources.ApplyResources(Me.NUP_liabilitylimit, "NUP_liabilitylimit")
        Me.NUP_liabilitylimit.BackColor = System.Drawing.Color.White
        Me.NUP_liabilitylimit.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_liabilitylimit.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_liabilitylimit.Name = "NUP_liabilitylimit"
        Me.HelpProvider1.SetShowHelp(Me.NUP_liabilitylimit, CType(resources.GetObject("NUP_liabilitylimit.ShowHelp"), Boolean))
        Me.NUP_liabilitylimit.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'lblValuta
        '
        resources.ApplyResources(Me.lblValuta, "lblValuta")
        Me.lblValuta.Name = "lblValuta"
        Me.HelpProvider1.SetShowHelp(Me.lblValuta, CType(resources.GetObject("lblValuta.ShowHelp"), Boolean))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        Me.HelpProvider1.SetShowHelp(Me.Label24, CType(resources.GetObject("Label24.ShowHelp"), Boolean))
        '
        'chkIPR
        '
        resources.ApplyResources(Me.chkIPR, "chkIPR")
        Me.chkIPR.Name = "chkIPR"
        Me.HelpProvider1.SetShowHelp(Me.chkIPR, CType(resources.GetObject("chkIPR.ShowHelp"), Boolean))
        Me.chkIPR.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        Me.HelpProvider1.SetShowHelp(Me.Label14, CType(resources.GetObject("Label14.ShowHelp"), Boolean))
        '
        'UDTradingOffset
        '
        resources.ApplyResources(Me.UDTradingOffset, "UDTradingOffset")
        Me.UDTradingOffset.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        Me.UDTradingOffset.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UDTradingOffset.Name = "UDTradingOffset"
        Me.HelpProvider1.SetShowHelp(Me.UDTradingOffset, CType(resources.GetObject("UDTradingOffset.ShowHelp"), Boolean))
        Me.UDTradingOffset.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'chkScommesseSmart
        '
        resources.ApplyResources(Me.chkScommesseSmart, "chkScommesseSmart")
        Me.chkScommesseSmart.Name = "chkScommesseSmart"
        Me.HelpProvider1.SetShowHelp(Me.chkScommesseSmart, CType(resources.GetObject("chkScommesseSmart.ShowHelp"), Boolean))
        Me.chkScommesseSmart.UseVisualStyleBackColor = True
        '
        'chkTrading
        '
        resources.ApplyResources(Me.chkTrading, "chkTrading")
        Me.chkTrading.Name = "chkTrading"
        Me.HelpProvider1.SetShowHelp(Me.chkTrading, CType(resources.GetObject("chkTrading.ShowHelp"), Boolean))
        Me.chkTrading.UseVisualStyleBackColor = True
        '
        'Page_CashOut
        '
        Me.Page_CashOut.Controls.Add(Me.BtnDefaultCO)
        Me.Page_CashOut.Controls.Add(Me.gb_Colonna_CO_Ladder)
        Me.Page_CashOut.Controls.Add(Me.GroupBox26)
        Me.Page_CashOut.Controls.Add(Me.GroupBox25)
        Me.Page_CashOut.Controls.Add(Me.gbtipoquota)
        Me.Page_CashOut.Controls.Add(Me.GroupBox17)
        Me.Page_CashOut.Controls.Add(Me.chkQuoteLive)
        resources.ApplyResources(Me.Page_CashOut, "Page_CashOut")
        Me.Page_CashOut.Name = "Page_CashOut"
        Me.HelpProvider1.SetShowHelp(Me.Page_CashOut, CType(resources.GetObject("Page_CashOut.ShowHelp"), Boolean))
        Me.Page_CashOut.UseVisualStyleBackColor = True
        '
        'BtnDefaultCO
        '
        resources.ApplyResources(Me.BtnDefaultCO, "BtnDefaultCO")
        Me.BtnDefaultCO.Name = "BtnDefaultCO"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultCO, CType(resources.GetObject("BtnDefaultCO.ShowHelp"), Boolean))
        Me.BtnDefaultCO.UseVisualStyleBackColor = True
        '
        'gb_Colonna_CO_Ladder
        '
        Me.gb_Colonna_CO_Ladder.Controls.Add(Me.rbLadderColCash_sel)
        Me.gb_Colonna_CO_Ladder.Controls.Add(Me.rbLadderColCash_Distr)
        resources.ApplyResources(Me.gb_Colonna_CO_Ladder, "gb_Colonna_CO_Ladder")
        Me.gb_Colonna_CO_Ladder.Name = "gb_Colonna_CO_Ladder"
        Me.HelpProvider1.SetShowHelp(Me.gb_Colonna_CO_Ladder, CType(resources.GetObject("gb_Colonna_CO_Ladder.ShowHelp"), Boolean))
        Me.gb_Colonna_CO_Ladder.TabStop = False
        '
        'rbLadderColCash_sel
        '
        resources.ApplyResources(Me.rbLadderColCash_sel, "rbLadderColCash_sel")
        Me.rbLadderColCash_sel.Name = "rbLadderColCash_sel"
        Me.HelpProvider1.SetShowHelp(Me.rbLadderColCash_sel, CType(resources.GetObject("rbLadderColCash_sel.ShowHelp"), Boolean))
        Me.rbLadderColCash_sel.UseVisualStyleBackColor = True
        '
        'rbLadderColCash_Distr
        '
        resources.ApplyResources(Me.rbLadderColCash_Distr, "rbLadderColCash_Distr")
        Me.rbLadderColCash_Distr.Checked = True
        Me.rbLadderColCash_Distr.Name = "rbLadderColCash_Distr"
        Me.HelpProvider1.SetShowHelp(Me.rbLadderColCash_Distr, CType(resources.GetObject("rbLadderColCash_Distr.ShowHelp"), Boolean))
        Me.rbLadderColCash_Distr.TabStop = True
        Me.rbLadderColCash_Distr.UseVisualStyleBackColor = True
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.chkConfermaVoid)
        Me.GroupBox26.Controls.Add(Me.chkCancellaScVoid)
        resources.ApplyResources(Me.GroupBox26, "GroupBox26")
        Me.GroupBox26.Name = "GroupBox26"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox26, CType(resources.GetObject("GroupBox26.ShowHelp"), Boolean))
        Me.GroupBox26.TabStop = False
        '
        'chkConfermaVoid
        '
        resources.ApplyResources(Me.chkConfermaVoid, "chkConfermaVoid")
        Me.chkConfermaVoid.Name = "chkConfermaVoid"
        Me.HelpProvider1.SetShowHelp(Me.chkConfermaVoid, CType(resources.GetObject("chkConfermaVoid.ShowHelp"), Boolean))
        Me.chkConfermaVoid.UseVisualStyleBackColor = True
        '
        'chkCancellaScVoid
        '
        resources.ApplyResources(Me.chkCancellaScVoid, "chkCancellaScVoid")
        Me.chkCancellaScVoid.Name = "chkCancellaScVoid"
        Me.HelpProvider1.SetShowHelp(Me.chkCancellaScVoid, CType(resources.GetObject("chkCancellaScVoid.ShowHelp"), Boolean))
        Me.chkCancellaScVoid.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.chkCOAltraSel)
        Me.GroupBox25.Controls.Add(Me.chkEscludiMieScCashOut)
        Me.GroupBox25.Controls.Add(Me.NUD_PercPunta)
        Me.GroupBox25.Controls.Add(Me.NUD_PercBanca)
        Me.GroupBox25.Controls.Add(Me.Label38)
        Me.GroupBox25.Controls.Add(Me.Label37)
        Me.GroupBox25.Controls.Add(Me.chkCashoutPercBook)
        Me.GroupBox25.Controls.Add(Me.chkConfermaCashOut)
        Me.GroupBox25.Controls.Add(Me.chkCancellaScCashOut)
        resources.ApplyResources(Me.GroupBox25, "GroupBox25")
        Me.GroupBox25.Name = "GroupBox25"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox25, CType(resources.GetObject("GroupBox25.ShowHelp"), Boolean))
        Me.GroupBox25.TabStop = False
        '
        'chkCOAltraSel
        '
        resources.ApplyResources(Me.chkCOAltraSel, "chkCOAltraSel")
        Me.chkCOAltraSel.Name = "chkCOAltraSel"
        Me.HelpProvider1.SetShowHelp(Me.chkCOAltraSel, CType(resources.GetObject("chkCOAltraSel.ShowHelp"), Boolean))
        Me.chkCOAltraSel.UseVisualStyleBackColor = True
        '
        'chkEscludiMieScCashOut
        '
        resources.ApplyResources(Me.chkEscludiMieScCashOut, "chkEscludiMieScCashOut")
        Me.chkEscludiMieScCashOut.Name = "chkEscludiMieScCashOut"
        Me.HelpProvider1.SetShowHelp(Me.chkEscludiMieScCashOut, CType(resources.GetObject("chkEscludiMieScCashOut.ShowHelp"), Boolean))
        Me.chkEscludiMieScCashOut.UseVisualStyleBackColor = True
        '
        'NUD_PercPunta
        '
        resources.ApplyResources(Me.NUD_PercPunta, "NUD_PercPunta")
        Me.NUD_PercPunta.BackColor = System.Drawing.Color.White
        Me.NUD_PercPunta.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_PercPunta.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_PercPunta.Name = "NUD_PercPunta"
        Me.HelpProvider1.SetShowHelp(Me.NUD_PercPunta, CType(resources.GetObject("NUD_PercPunta.ShowHelp"), Boolean))
        Me.NUD_PercPunta.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'NUD_PercBanca
        '
        resources.ApplyResources(Me.NUD_PercBanca, "NUD_PercBanca")
        Me.NUD_PercBanca.BackColor = System.Drawing.Color.White
        Me.NUD_PercBanca.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_PercBanca.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_PercBanca.Name = "NUD_PercBanca"
        Me.HelpProvider1.SetShowHelp(Me.NUD_PercBanca, CType(resources.GetObject("NUD_PercBanca.ShowHelp"), Boolean))
        Me.NUD_PercBanca.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        Me.HelpProvider1.SetShowHelp(Me.Label38, CType(resources.GetObject("Label38.ShowHelp"), Boolean))
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        Me.HelpProvider1.SetShowHelp(Me.Label37, CType(resources.GetObject("Label37.ShowHelp"), Boolean))
        '
        'chkCashoutPercBook
        '
        resources.ApplyResources(Me.chkCashoutPercBook, "chkCashoutPercBook")
        Me.chkCashoutPercBook.Name = "chkCashoutPercBook"
        Me.HelpProvider1.SetShowHelp(Me.chkCashoutPercBook, CType(resources.GetObject("chkCashoutPercBook.ShowHelp"), Boolean))
        Me.chkCashoutPercBook.UseVisualStyleBackColor = True
        '
        'chkConfermaCashOut
        '
        resources.ApplyResources(Me.chkConfermaCashOut, "chkConfermaCashOut")
        Me.chkConfermaCashOut.Name = "chkConfermaCashOut"
        Me.HelpProvider1.SetShowHelp(Me.chkConfermaCashOut, CType(resources.GetObject("chkConfermaCashOut.ShowHelp"), Boolean))
        Me.chkConfermaCashOut.UseVisualStyleBackColor = True
        '
        'chkCancellaScCashOut
        '
        resources.ApplyResources(Me.chkCancellaScCashOut, "chkCancellaScCashOut")
        Me.chkCancellaScCashOut.Name = "chkCancellaScCashOut"
        Me.HelpProvider1.SetShowHelp(Me.chkCancellaScCashOut, CType(resources.GetObject("chkCancellaScCashOut.ShowHelp"), Boolean))
        Me.chkCancellaScCashOut.UseVisualStyleBackColor = True
        '
        'gbtipoquota
        '
        Me.gbtipoquota.Controls.Add(Me.rb_tq_davantialbook)
        Me.gbtipoquota.Controls.Add(Me.rb_tq_disponibilepm1)
        Me.gbtipoquota.Controls.Add(Me.rb_tq_redditizia)
        Me.gbtipoquota.Controls.Add(Me.rb_tq_disponibile)
        resources.ApplyResources(Me.gbtipoquota, "gbtipoquota")
        Me.gbtipoquota.Name = "gbtipoquota"
        Me.HelpProvider1.SetShowHelp(Me.gbtipoquota, CType(resources.GetObject("gbtipoquota.ShowHelp"), Boolean))
        Me.gbtipoquota.TabStop = False
        '
        'rb_tq_davantialbook
        '
        resources.ApplyResources(Me.rb_tq_davantialbook, "rb_tq_davantialbook")
        Me.rb_tq_davantialbook.Name = "rb_tq_davantialbook"
        Me.HelpProvider1.SetShowHelp(Me.rb_tq_davantialbook, CType(resources.GetObject("rb_tq_davantialbook.ShowHelp"), Boolean))
        Me.rb_tq_davantialbook.UseVisualStyleBackColor = True
        '
        'rb_tq_disponibilepm1
        '
        resources.ApplyResources(Me.rb_tq_disponibilepm1, "rb_tq_disponibilepm1")
        Me.rb_tq_disponibilepm1.Name = "rb_tq_disponibilepm1"
        Me.HelpProvider1.SetShowHelp(Me.rb_tq_disponibilepm1, CType(resources.GetObject("rb_tq_disponibilepm1.ShowHelp"), Boolean))
        Me.rb_tq_disponibilepm1.UseVisualStyleBackColor = True
        '
        'rb_tq_redditizia
        '
        resources.ApplyResources(Me.rb_tq_redditizia, "rb_tq_redditizia")
        Me.rb_tq_redditizia.Name = "rb_tq_redditizia"
        Me.HelpProvider1.SetShowHelp(Me.rb_tq_redditizia, CType(resources.GetObject("rb_tq_redditizia.ShowHelp"), Boolean))
        Me.rb_tq_redditizia.UseVisualStyleBackColor = True
        '
        'rb_tq_disponibile
        '
        resources.ApplyResources(Me.rb_tq_disponibile, "rb_tq_disponibile")
        Me.rb_tq_disponibile.Checked = True
        Me.rb_tq_disponibile.Name = "rb_tq_disponibile"
        Me.HelpProvider1.SetShowHelp(Me.rb_tq_disponibile, CType(resources.GetObject("rb_tq_disponibile.ShowHelp"), Boolean))
        Me.rb_tq_disponibile.TabStop = True
        Me.rb_tq_disponibile.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.NUP_AutoCashoutGlob)
        Me.GroupBox17.Controls.Add(Me.NUP_AutoCashoutSelez)
        Me.GroupBox17.Controls.Add(Me.Label17)
        Me.GroupBox17.Controls.Add(Me.lblvaluta2)
        Me.GroupBox17.Controls.Add(Me.lblvaluta1)
        Me.GroupBox17.Controls.Add(Me.Label20)
        resources.ApplyResources(Me.GroupBox17, "GroupBox17")
        Me.GroupBox17.Name = "GroupBox17"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox17, CType(resources.GetObject("GroupBox17.ShowHelp"), Boolean))
        Me.GroupBox17.TabStop = False
        '
        'NUP_AutoCashoutGlob
        '
        resources.ApplyResources(Me.NUP_AutoCashoutGlob, "NUP_AutoCashoutGlob")
        Me.NUP_AutoCashoutGlob.BackColor = System.Drawing.Color.White
        Me.NUP_AutoCashoutGlob.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_AutoCashoutGlob.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_AutoCashoutGlob.Name = "NUP_AutoCashoutGlob"
        Me.HelpProvider1.SetShowHelp(Me.NUP_AutoCashoutGlob, CType(resources.GetObject("NUP_AutoCashoutGlob.ShowHelp"), Boolean))
        Me.NUP_AutoCashoutGlob.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUP_AutoCashoutSelez
        '
        resources.ApplyResources(Me.NUP_AutoCashoutSelez, "NUP_AutoCashoutSelez")
        Me.NUP_AutoCashoutSelez.BackColor = System.Drawing.Color.White
        Me.NUP_AutoCashoutSelez.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_AutoCashoutSelez.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_AutoCashoutSelez.Name = "NUP_AutoCashoutSelez"
        Me.HelpProvider1.SetShowHelp(Me.NUP_AutoCashoutSelez, CType(resources.GetObject("NUP_AutoCashoutSelez.ShowHelp"), Boolean))
        Me.NUP_AutoCashoutSelez.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.HelpProvider1.SetShowHelp(Me.Label17, CType(resources.GetObject("Label17.ShowHelp"), Boolean))
        '
        'lblvaluta2
        '
        resources.ApplyResources(Me.lblvaluta2, "lblvaluta2")
        Me.lblvaluta2.Name = "lblvaluta2"
        Me.HelpProvider1.SetShowHelp(Me.lblvaluta2, CType(resources.GetObject("lblvaluta2.ShowHelp"), Boolean))
        '
        'lblvaluta1
        '
        resources.ApplyResources(Me.lblvaluta1, "lblvaluta1")
        Me.lblvaluta1.Name = "lblvaluta1"
        Me.HelpProvider1.SetShowHelp(Me.lblvaluta1, CType(resources.GetObject("lblvaluta1.ShowHelp"), Boolean))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        Me.HelpProvider1.SetShowHelp(Me.Label20, CType(resources.GetObject("Label20.ShowHelp"), Boolean))
        '
        'chkQuoteLive
        '
        resources.ApplyResources(Me.chkQuoteLive, "chkQuoteLive")
        Me.chkQuoteLive.Name = "chkQuoteLive"
        Me.HelpProvider1.SetShowHelp(Me.chkQuoteLive, CType(resources.GetObject("chkQuoteLive.ShowHelp"), Boolean))
        Me.chkQuoteLive.UseVisualStyleBackColor = True
        '
        'Page_Grafici
        '
        Me.Page_Grafici.Controls.Add(Me.BtnDefaultGrafici)
        Me.Page_Grafici.Controls.Add(Me.GroupBox38)
        Me.Page_Grafici.Controls.Add(Me.GroupBox37)
        Me.Page_Grafici.Controls.Add(Me.GroupBox23)
        resources.ApplyResources(Me.Page_Grafici, "Page_Grafici")
        Me.Page_Grafici.Name = "Page_Grafici"
        Me.HelpProvider1.SetShowHelp(Me.Page_Grafici, CType(resources.GetObject("Page_Grafici.ShowHelp"), Boolean))
        Me.Page_Grafici.UseVisualStyleBackColor = True
        '
        'BtnDefaultGrafici
        '
        resources.ApplyResources(Me.BtnDefaultGrafici, "BtnDefaultGrafici")
        Me.BtnDefaultGrafici.Name = "BtnDefaultGrafici"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultGrafici, CType(resources.GetObject("BtnDefaultGrafici.ShowHelp"), Boolean))
        Me.BtnDefaultGrafici.UseVisualStyleBackColor = True
        '
        'GroupBox38
        '
        resources.ApplyResources(Me.GroupBox38, "GroupBox38")
        Me.GroupBox38.Controls.Add(Me.CmbSecondiRTCharts)
        Me.GroupBox38.Controls.Add(Me.Label18)
        Me.GroupBox38.Controls.Add(Me.chkRealTimeChartVol)
        Me.GroupBox38.Name = "GroupBox38"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox38, CType(resources.GetObject("GroupBox38.ShowHelp"), Boolean))
        Me.GroupBox38.TabStop = False
        '
        'CmbSecondiRTCharts
        '
        Me.CmbSecondiRTCharts.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSecondiRTCharts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSecondiRTCharts.FormattingEnabled = True
        Me.CmbSecondiRTCharts.Items.AddRange(New Object() {resources.GetString("CmbSecondiRTCharts.Items"), resources.GetString("CmbSecondiRTCharts.Items1"), resources.GetString("CmbSecondiRTCharts.Items2"), resources.GetString("CmbSecondiRTCharts.Items3"), resources.GetString("CmbSecondiRTCharts.Items4")})
        resources.ApplyResources(Me.CmbSecondiRTCharts, "CmbSecondiRTCharts")
        Me.CmbSecondiRTCharts.Name = "CmbSecondiRTCharts"
        Me.HelpProvider1.SetShowHelp(Me.CmbSecondiRTCharts, CType(resources.GetObject("CmbSecondiRTCharts.ShowHelp"), Boolean))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.HelpProvider1.SetShowHelp(Me.Label18, CType(resources.GetObject("Label18.ShowHelp"), Boolean))
        '
        'chkRealTimeChartVol
        '
        resources.ApplyResources(Me.chkRealTimeChartVol, "chkRealTimeChartVol")
        Me.chkRealTimeChartVol.Name = "chkRealTimeChartVol"
        Me.HelpProvider1.SetShowHelp(Me.chkRealTimeChartVol, CType(resources.GetObject("chkRealTimeChartVol.ShowHelp"), Boolean))
        Me.chkRealTimeChartVol.UseVisualStyleBackColor = True
        '
        'GroupBox37
        '
        Me.GroupBox37.Controls.Add(Me.CmbChartFreq)
        Me.GroupBox37.Controls.Add(Me.Label32)
        Me.GroupBox37.Controls.Add(Me.Label25)
        Me.GroupBox37.Controls.Add(Me.rbLinZoomAuto2)
        Me.GroupBox37.Controls.Add(Me.rbLinZoomAuto1)
        Me.GroupBox37.Controls.Add(Me.rbLinZoomAuto0)
        resources.ApplyResources(Me.GroupBox37, "GroupBox37")
        Me.GroupBox37.Name = "GroupBox37"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox37, CType(resources.GetObject("GroupBox37.ShowHelp"), Boolean))
        Me.GroupBox37.TabStop = False
        '
        'CmbChartFreq
        '
        Me.CmbChartFreq.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbChartFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChartFreq.FormattingEnabled = True
        Me.CmbChartFreq.Items.AddRange(New Object() {resources.GetString("CmbChartFreq.Items"), resources.GetString("CmbChartFreq.Items1"), resources.GetString("CmbChartFreq.Items2"), resources.GetString("CmbChartFreq.Items3"), resources.GetString("CmbChartFreq.Items4"), resources.GetString("CmbChartFreq.Items5")})
        resources.ApplyResources(Me.CmbChartFreq, "CmbChartFreq")
        Me.CmbChartFreq.Name = "CmbChartFreq"
        Me.HelpProvider1.SetShowHelp(Me.CmbChartFreq, CType(resources.GetObject("CmbChartFreq.ShowHelp"), Boolean))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        Me.HelpProvider1.SetShowHelp(Me.Label32, CType(resources.GetObject("Label32.ShowHelp"), Boolean))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        Me.HelpProvider1.SetShowHelp(Me.Label25, CType(resources.GetObject("Label25.ShowHelp"), Boolean))
        '
        'rbLinZoomAuto2
        '
        resources.ApplyResources(Me.rbLinZoomAuto2, "rbLinZoomAuto2")
        Me.rbLinZoomAuto2.Name = "rbLinZoomAuto2"
        Me.HelpProvider1.SetShowHelp(Me.rbLinZoomAuto2, CType(resources.GetObject("rbLinZoomAuto2.ShowHelp"), Boolean))
        Me.rbLinZoomAuto2.UseVisualStyleBackColor = True
        '
        'rbLinZoomAuto1
        '
        resources.ApplyResources(Me.rbLinZoomAuto1, "rbLinZoomAuto1")
        Me.rbLinZoomAuto1.Checked = True
        Me.rbLinZoomAuto1.Name = "rbLinZoomAuto1"
        Me.HelpProvider1.SetShowHelp(Me.rbLinZoomAuto1, CType(resources.GetObject("rbLinZoomAuto1.ShowHelp"), Boolean))
        Me.rbLinZoomAuto1.TabStop = True
        Me.rbLinZoomAuto1.UseVisualStyleBackColor = True
        '
        'rbLinZoomAuto0
        '
        resources.ApplyResources(Me.rbLinZoomAuto0, "rbLinZoomAuto0")
        Me.rbLinZoomAuto0.Name = "rbLinZoomAuto0"
        Me.HelpProvider1.SetShowHelp(Me.rbLinZoomAuto0, CType(resources.GetObject("rbLinZoomAuto0.ShowHelp"), Boolean))
        Me.rbLinZoomAuto0.UseVisualStyleBackColor = True
        '
        'GroupBox23
        '
        resources.ApplyResources(Me.GroupBox23, "GroupBox23")
        Me.GroupBox23.Controls.Add(Me.Label39)
        Me.GroupBox23.Controls.Add(Me.CmbRSI)
        Me.GroupBox23.Controls.Add(Me.Label22)
        Me.GroupBox23.Controls.Add(Me.rbCSZoomAuto2)
        Me.GroupBox23.Controls.Add(Me.rbCSZoomAuto1)
        Me.GroupBox23.Controls.Add(Me.rbCSZoomAuto0)
        Me.GroupBox23.Controls.Add(Me.CmbChartTimeframe)
        Me.GroupBox23.Controls.Add(Me.lblTimeframe)
        Me.GroupBox23.Controls.Add(Me.chkCandleStickVolume)
        Me.GroupBox23.Name = "GroupBox23"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox23, CType(resources.GetObject("GroupBox23.ShowHelp"), Boolean))
        Me.GroupBox23.TabStop = False
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        Me.HelpProvider1.SetShowHelp(Me.Label39, CType(resources.GetObject("Label39.ShowHelp"), Boolean))
        '
        'CmbRSI
        '
        Me.CmbRSI.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbRSI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRSI.FormattingEnabled = True
        Me.CmbRSI.Items.AddRange(New Object() {resources.GetString("CmbRSI.Items"), resources.GetString("CmbRSI.Items1"), resources.GetString("CmbRSI.Items2"), resources.GetString("CmbRSI.Items3"), resources.GetString("CmbRSI.Items4"), resources.GetString("CmbRSI.Items5"), resources.GetString("CmbRSI.Items6"), resources.GetString("CmbRSI.Items7"), resources.GetString("CmbRSI.Items8"), resources.GetString("CmbRSI.Items9"), resources.GetString("CmbRSI.Items10"), resources.GetString("CmbRSI.Items11"), resources.GetString("CmbRSI.Items12"), resources.GetString("CmbRSI.Items13"), resources.GetString("CmbRSI.Items14"), resources.GetString("CmbRSI.Items15"), resources.GetString("CmbRSI.Items16"), resources.GetString("CmbRSI.Items17"), resources.GetString("CmbRSI.Items18"), resources.GetString("CmbRSI.Items19"), resources.GetString("CmbRSI.Items20"), resources.GetString("CmbRSI.Items21"), resources.GetString("CmbRSI.Items22"), resources.GetString("CmbRSI.Items23"), resources.GetString("CmbRSI.Items24"), resources.GetString("CmbRSI.Items25"), resources.GetString("CmbRSI.Items26")})
        resources.ApplyResources(Me.CmbRSI, "CmbRSI")
        Me.CmbRSI.Name = "CmbRSI"
        Me.HelpProvider1.SetShowHelp(Me.CmbRSI, CType(resources.GetObject("CmbRSI.ShowHelp"), Boolean))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        Me.HelpProvider1.SetShowHelp(Me.Label22, CType(resources.GetObject("Label22.ShowHelp"), Boolean))
        '
        'rbCSZoomAuto2
        '
        resources.ApplyResources(Me.rbCSZoomAuto2, "rbCSZoomAuto2")
        Me.rbCSZoomAuto2.Name = "rbCSZoomAuto2"
        Me.HelpProvider1.SetShowHelp(Me.rbCSZoomAuto2, CType(resources.GetObject("rbCSZoomAuto2.ShowHelp"), Boolean))
        Me.rbCSZoomAuto2.UseVisualStyleBackColor = True
        '
        'rbCSZoomAuto1
        '
        resources.ApplyResources(Me.rbCSZoomAuto1, "rbCSZoomAuto1")
        Me.rbCSZoomAuto1.Checked = True
        Me.rbCSZoomAuto1.Name = "rbCSZoomAuto1"
        Me.HelpProvider1.SetShowHelp(Me.rbCSZoomAuto1, CType(resources.GetObject("rbCSZoomAuto1.ShowHelp"), Boolean))
        Me.rbCSZoomAuto1.TabStop = True
        Me.rbCSZoomAuto1.UseVisualStyleBackColor = True
        '
        'rbCSZoomAuto0
        '
        resources.ApplyResources(Me.rbCSZoomAuto0, "rbCSZoomAuto0")
        Me.rbCSZoomAuto0.Name = "rbCSZoomAuto0"
        Me.HelpProvider1.SetShowHelp(Me.rbCSZoomAuto0, CType(resources.GetObject("rbCSZoomAuto0.ShowHelp"), Boolean))
        Me.rbCSZoomAuto0.UseVisualStyleBackColor = True
        '
        'CmbChartTimeframe
        '
        Me.CmbChartTimeframe.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbChartTimeframe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChartTimeframe.FormattingEnabled = True
        Me.CmbChartTimeframe.Items.AddRange(New Object() {resources.GetString("CmbChartTimeframe.Items"), resources.GetString("CmbChartTimeframe.Items1"), resources.GetString("CmbChartTimeframe.Items2"), resources.GetString("CmbChartTimeframe.Items3"), resources.GetString("CmbChartTimeframe.Items4"), resources.GetString("CmbChartTimeframe.Items5"), resources.GetString("CmbChartTimeframe.Items6"), resources.GetString("CmbChartTimeframe.Items7")})
        resources.ApplyResources(Me.CmbChartTimeframe, "CmbChartTimeframe")
        Me.CmbChartTimeframe.Name = "CmbChartTimeframe"
        Me.HelpProvider1.SetShowHelp(Me.CmbChartTimeframe, CType(resources.GetObject("CmbChartTimeframe.ShowHelp"), Boolean))
        '
        'lblTimeframe
        '
        resources.ApplyResources(Me.lblTimeframe, "lblTimeframe")
        Me.lblTimeframe.Name = "lblTimeframe"
        Me.HelpProvider1.SetShowHelp(Me.lblTimeframe, CType(resources.GetObject("lblTimeframe.ShowHelp"), Boolean))
        '
        'chkCandleStickVolume
        '
        resources.ApplyResources(Me.chkCandleStickVolume, "chkCandleStickVolume")
        Me.chkCandleStickVolume.Name = "chkCandleStickVolume"
        Me.HelpProvider1.SetShowHelp(Me.chkCandleStickVolume, CType(resources.GetObject("chkCandleStickVolume.ShowHelp"), Boolean))
        Me.chkCandleStickVolume.UseVisualStyleBackColor = True
        '
        'Page_Suoni
        '
        Me.Page_Suoni.Controls.Add(Me.GroupBox15)
        Me.Page_Suoni.Controls.Add(Me.GroupBox10)
        Me.Page_Suoni.Controls.Add(Me.GroupBox9)
        Me.Page_Suoni.Controls.Add(Me.GroupBox6)
        Me.Page_Suoni.Controls.Add(Me.GroupBox5)
        Me.Page_Suoni.Controls.Add(Me.GroupBox4)
        Me.Page_Suoni.Controls.Add(Me.GroupBox8)
        resources.ApplyResources(Me.Page_Suoni, "Page_Suoni")
        Me.Page_Suoni.Name = "Page_Suoni"
        Me.HelpProvider1.SetShowHelp(Me.Page_Suoni, CType(resources.GetObject("Page_Suoni.ShowHelp"), Boolean))
        Me.Page_Suoni.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        resources.ApplyResources(Me.GroupBox15, "GroupBox15")
        Me.GroupBox15.Controls.Add(Me.BtnDefaultFemale8)
        Me.GroupBox15.Controls.Add(Me.BtnDefaultMale8)
        Me.GroupBox15.Controls.Add(Me.BtnDefaultBeep8)
        Me.GroupBox15.Controls.Add(Me.chkSuonaPartMatchedMON)
        Me.GroupBox15.Controls.Add(Me.BtnTest8)
        Me.GroupBox15.Controls.Add(Me.chkSuonaPartMatched)
        Me.GroupBox15.Controls.Add(Me.lblWav8)
        Me.GroupBox15.Controls.Add(Me.BtnSelFileWav8)
        Me.GroupBox15.Name = "GroupBox15"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox15, CType(resources.GetObject("GroupBox15.ShowHelp"), Boolean))
        Me.GroupBox15.TabStop = False
        '
        'BtnDefaultFemale8
        '
        resources.ApplyResources(Me.BtnDefaultFemale8, "BtnDefaultFemale8")
        Me.BtnDefaultFemale8.Name = "BtnDefaultFemale8"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale8, CType(resources.GetObject("BtnDefaultFemale8.ShowHelp"), Boolean))
        Me.BtnDefaultFemale8.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale8
        '
        resources.ApplyResources(Me.BtnDefaultMale8, "BtnDefaultMale8")
        Me.BtnDefaultMale8.Name = "BtnDefaultMale8"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale8, CType(resources.GetObject("BtnDefaultMale8.ShowHelp"), Boolean))
        Me.BtnDefaultMale8.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep8
        '
        resources.ApplyResources(Me.BtnDefaultBeep8, "BtnDefaultBeep8")
        Me.BtnDefaultBeep8.Name = "BtnDefaultBeep8"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep8, CType(resources.GetObject("BtnDefaultBeep8.ShowHelp"), Boolean))
        Me.BtnDefaultBeep8.UseVisualStyleBackColor = True
        '
        'chkSuonaPartMatchedMON
        '
        resources.ApplyResources(Me.chkSuonaPartMatchedMON, "chkSuonaPartMatchedMON")
        Me.chkSuonaPartMatchedMON.Name = "chkSuonaPartMatchedMON"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaPartMatchedMON, CType(resources.GetObject("chkSuonaPartMatchedMON.ShowHelp"), Boolean))
        Me.chkSuonaPartMatchedMON.UseVisualStyleBackColor = True
        '
        'BtnTest8
        '
        resources.ApplyResources(Me.BtnTest8, "BtnTest8")
        Me.BtnTest8.Name = "BtnTest8"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest8, CType(resources.GetObject("BtnTest8.ShowHelp"), Boolean))
        Me.BtnTest8.UseVisualStyleBackColor = True
        '
        'chkSuonaPartMatched
        '
        resources.ApplyResources(Me.chkSuonaPartMatched, "chkSuonaPartMatched")
        Me.chkSuonaPartMatched.Name = "chkSuonaPartMatched"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaPartMatched, CType(resources.GetObject("chkSuonaPartMatched.ShowHelp"), Boolean))
        Me.chkSuonaPartMatched.UseVisualStyleBackColor = True
        '
        'lblWav8
        '
        resources.ApplyResources(Me.lblWav8, "lblWav8")
        Me.lblWav8.Name = "lblWav8"
        Me.HelpProvider1.SetShowHelp(Me.lblWav8, CType(resources.GetObject("lblWav8.ShowHelp"), Boolean))
        '
        'BtnSelFileWav8
        '
        resources.ApplyResources(Me.BtnSelFileWav8, "BtnSelFileWav8")
        Me.BtnSelFileWav8.Name = "BtnSelFileWav8"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav8, CType(resources.GetObject("BtnSelFileWav8.ShowHelp"), Boolean))
        Me.BtnSelFileWav8.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Controls.Add(Me.BtnDefaultFemale6)
        Me.GroupBox10.Controls.Add(Me.BtnDefaultMale6)
        Me.GroupBox10.Controls.Add(Me.BtnDefaultBeep6)
        Me.GroupBox10.Controls.Add(Me.ChkSuonaMKTClosedMon)
        Me.GroupBox10.Controls.Add(Me.BtnTest6)
        Me.GroupBox10.Controls.Add(Me.BtnSelFileWav6)
        Me.GroupBox10.Controls.Add(Me.ChkSuonaMKTClosed)
        Me.GroupBox10.Controls.Add(Me.lblWav6)
        Me.GroupBox10.Name = "GroupBox10"
    End Sub

End Class
