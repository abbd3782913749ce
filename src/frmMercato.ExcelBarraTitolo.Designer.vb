Partial Class frmMercato
    Inherits System.Windows.Forms.Form

    Friend WithEvents TT_Arbitro As ToolTip
    Friend WithEvents TSL_LastUpdate As ToolStripStatusLabel
    Friend WithEvents MostraBarraInferiorePerTutteLeLadderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents lblPercPunta As Label
    Friend WithEvents lblPercBanca As Label
    Friend WithEvents TSSL_PLMIN As ToolStripStatusLabel
    Friend WithEvents TSSL_PLMAX As ToolStripStatusLabel
    Friend WithEvents TSSL_Vuota As ToolStripStatusLabel
    Friend WithEvents cmbOrdinaGrid As ComboBox
    Friend WithEvents CmbCrescDecresc As ComboBox
    Friend WithEvents chkSP As CheckBox
    Friend WithEvents CHLato As ColumnHeader
    Friend WithEvents CH_LOG_Tag As ColumnHeader
    Friend WithEvents TSB_Excel As ToolStripButton
    Friend WithEvents PanelTitolo As Panel
    Friend WithEvents BtnWindowMin As Button
    Friend WithEvents BtnWindowMax As Button
    Friend WithEvents BtnWindowClose As Button
    Friend WithEvents lblWindowTitolo As Label
    Friend WithEvents PicWindowIcon As PictureBox
    Friend WithEvents BtnWindowDetach As Button
    Friend WithEvents BtnPreferiti As Button
    Friend WithEvents lblScommesseE As Label
    Friend WithEvents lblScommesseP As Label
    Friend WithEvents lblScommesseA As Label
    Friend WithEvents SplitTrading As SplitContainer
    Friend WithEvents ToolStripLVOrdini As ToolStrip
    Friend WithEvents TSB_LVOrdiniDetach As ToolStripButton
    Friend WithEvents TSL_Chiusura As ToolStripLabel
    Friend WithEvents TSB_NonAbb As ToolStripButton
    Friend WithEvents TSB_Parz As ToolStripButton
    Friend WithEvents TSB_Tot As ToolStripButton
    Friend WithEvents TSB_HideBetsPanel As ToolStripButton
    Friend WithEvents TSB_SI1 As ToolStripButton
    Friend WithEvents TSB_SI2 As ToolStripButton
End Class
