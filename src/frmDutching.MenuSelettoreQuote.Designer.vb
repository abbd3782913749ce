Partial Class frmDutching
    Inherits System.Windows.Forms.Form

    Friend WithEvents TSMI_QP7 As ToolStripMenuItem
    Friend WithEvents TSMI_QP8 As ToolStripMenuItem
    Friend WithEvents TSMI_QP9 As ToolStripMenuItem
    Friend WithEvents TSMI_QP10 As ToolStripMenuItem
    Friend WithEvents TSMI_QP11 As ToolStripMenuItem
    Friend WithEvents TSMI_QP12 As ToolStripMenuItem
    Friend WithEvents TSMI_QP13 As ToolStripMenuItem
    Friend WithEvents TSMI_QP14 As ToolStripMenuItem
    Friend WithEvents TSMI_QP15 As ToolStripMenuItem
    Friend WithEvents TSMI_QP16 As ToolStripMenuItem
    Friend WithEvents TSMI_QP17 As ToolStripMenuItem
    Friend WithEvents TSMI_QP18 As ToolStripMenuItem
    Friend WithEvents TSMI_QP19 As ToolStripMenuItem
    Friend WithEvents TSMI_QP20 As ToolStripMenuItem
    Friend WithEvents TSMI_PerQuotaPuntaDecr As ToolStripMenuItem
    Friend WithEvents TSMI_QPD1 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD2 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD3 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD4 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD5 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD6 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD7 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD8 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD9 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD10 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD11 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD12 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD13 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD14 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD15 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD16 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD17 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD18 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD19 As ToolStripMenuItem
    Friend WithEvents TSMI_QPD20 As ToolStripMenuItem
    Friend WithEvents rbStakeInvQuota As RadioButton
    Friend WithEvents rbStakeDividi As RadioButton
    Friend WithEvents rbStakeRipeti As RadioButton
End Class
