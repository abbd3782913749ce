Partial Class frmDutching
    Inherits System.Windows.Forms.Form

    Friend WithEvents UDStake1 As SyriRen.ctlUpDownStake
    Friend WithEvents cmbTipoDutching As ComboBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents lblstakedisp As Label
    Friend WithEvents lblCurrency As Label
    Friend WithEvents lblCurrency4 As Label
    Friend WithEvents lblCurrency2 As Label
    Friend WithEvents lblCurrency3 As Label
    Friend WithEvents chkFOK_Istant As CheckBox
    Friend WithEvents chkPLNetto As CheckBox
    Friend WithEvents MenuSelettoreSel As ContextMenuStrip
    Friend WithEvents TutteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NessunaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents RisultatiPossibiliToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RisultatiImpossibiliToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents TSMI_PerQuotePunta As ToolStripMenuItem
    Friend WithEvents TSMI_QB4 As ToolStripMenuItem
    Friend WithEvents TSMI_QB5 As ToolStripMenuItem
    Friend WithEvents TSMI_QB6 As ToolStripMenuItem
    Friend WithEvents TSMI_QB7 As ToolStripMenuItem
    Friend WithEvents TSMI_QB8 As ToolStripMenuItem
    Friend WithEvents TSMI_QB9 As ToolStripMenuItem
    Friend WithEvents TSMI_QB10 As ToolStripMenuItem
    Friend WithEvents TSMI_QB11 As ToolStripMenuItem
    Friend WithEvents TSMI_QB12 As ToolStripMenuItem
    Friend WithEvents TSMI_QB13 As ToolStripMenuItem
    Friend WithEvents TSMI_QB14 As ToolStripMenuItem
    Friend WithEvents TSMI_QB15 As ToolStripMenuItem
    Friend WithEvents TSMI_QB16 As ToolStripMenuItem
    Friend WithEvents TSMI_QB17 As ToolStripMenuItem
    Friend WithEvents TSMI_QB18 As ToolStripMenuItem
    Friend WithEvents TSMI_QB19 As ToolStripMenuItem
    Friend WithEvents TSMI_QP1 As ToolStripMenuItem
    Friend WithEvents TSMI_QP2 As ToolStripMenuItem
    Friend WithEvents TSMI_QP3 As ToolStripMenuItem
    Friend WithEvents TSMI_QP4 As ToolStripMenuItem
    Friend WithEvents TSMI_QP5 As ToolStripMenuItem
    Friend WithEvents TSMI_QP6 As ToolStripMenuItem
End Class
