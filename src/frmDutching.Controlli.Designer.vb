Partial Class frmDutching
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbBanca As RadioButton
    Friend WithEvents rbPunta As RadioButton
    Friend WithEvents btnOk As Button
    Friend WithEvents btnAnnulla As Button
    Friend WithEvents BtnSelettore As Button
    Friend WithEvents chklive As CheckBox
    Friend WithEvents DUP_Quota As DomainUpDown
    Friend WithEvents NUP_OffSet As NumericUpDown
    Friend WithEvents lblNomeEvento As Label
    Friend WithEvents GBDutching As GroupBox
    Friend WithEvents lblavvertenza As Label
    Friend WithEvents NUP_OffsetGlob As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents GBScommMultipla As GroupBox
    Friend WithEvents lblStakeMulti As Label
    Friend WithEvents BtnImpostaStakes As Button
    Friend WithEvents BtnImpostaQuote As Button
    Friend WithEvents lblQuota As Label
    Friend WithEvents UDQuota1 As DomainUpDown
    Friend WithEvents CmbTipoQuotaLive As ComboBox
    Friend WithEvents chkAutoStake As CheckBox
    Friend WithEvents chkAutoQuota As CheckBox
    Friend WithEvents chkCancellaSc As CheckBox
    Friend WithEvents BtnProfDiff As Button
    Friend WithEvents lbltime As Label
    Friend WithEvents lblStakeDispPDP As Label
    Friend WithEvents BtnInfo As Button
    Friend WithEvents lblmeno As Label
    Friend WithEvents chkProfNetto As CheckBox
    Friend WithEvents chkPropAuto As CheckBox
    Friend WithEvents cmbPersistenza As ComboBox
    Friend WithEvents lblPersistenza As Label
    Friend WithEvents UDStake2 As ctlUpDownStake
    Friend WithEvents UDStake3 As ctlUpDownStake
    Friend WithEvents UDStakePDP As ctlUpDownStake
    Friend WithEvents NUD_ProfDiff As ctlUpDownStake
    Friend WithEvents NUP_Stake As ctlUpDownStake
End Class
