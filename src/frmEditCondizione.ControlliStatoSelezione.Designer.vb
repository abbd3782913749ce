Partial Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    Friend WithEvents rbContaNumero As System.Windows.Forms.RadioButton
    Friend WithEvents rbContaValoreNonAbb As System.Windows.Forms.RadioButton
    Friend WithEvents TP41_StatoSelezione As System.Windows.Forms.TabPage
    Friend WithEvents PanelStatoSelezione As System.Windows.Forms.Panel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents CmbSelectionStatus As System.Windows.Forms.ComboBox
    Friend WithEvents TP42_StrategiaAppl As System.Windows.Forms.TabPage
    Friend WithEvents chk_StratInEsec As System.Windows.Forms.CheckBox
    Friend WithEvents txtNomeStrat As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents PanelStrategiaApplicata As System.Windows.Forms.Panel
    Friend WithEvents TP43_PosSelOrd As System.Windows.Forms.TabPage
    Friend WithEvents Panel_PosSelOrd As System.Windows.Forms.Panel
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents CmbOperatore28 As System.Windows.Forms.ComboBox
    Friend WithEvents NUD_PosSelOrd As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents CmbSelOrd As System.Windows.Forms.ComboBox
    Friend WithEvents chkOrdInvPosSel As System.Windows.Forms.CheckBox
    Friend WithEvents rbMercatoInGiocoNONSARA As System.Windows.Forms.RadioButton
    Friend WithEvents CmbDeltaTipo As System.Windows.Forms.ComboBox
    Friend WithEvents CmbDeltaTipoStorico As System.Windows.Forms.ComboBox
    Friend WithEvents NUD_ConfrontoSelDec As System.Windows.Forms.NumericUpDown
End Class
