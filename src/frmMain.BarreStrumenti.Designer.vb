Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FunzioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_MonitorMercati As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InformazioniSuSyriRenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSS_Login As ToolStripStatusLabel
    Friend WithEvents tmrKeepAlive As Timer
    Friend WithEvents SplitContainerMain As SplitContainer
    Friend WithEvents TSMI_BetsStatus As ToolStripMenuItem
    Friend WithEvents LoginToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents TSMI_Login As ToolStripMenuItem
    Friend WithEvents Status_Account As ToolStripStatusLabel
    Friend WithEvents Status_Account2 As ToolStripStatusLabel
    Friend WithEvents TSMI_AggiornaSaldo As ToolStripMenuItem
    Friend WithEvents TSMI_Logout As ToolStripMenuItem
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSBFiltroMercati As ToolStripButton
    Friend WithEvents TSBSelettoreEventi As ToolStripButton
    Friend WithEvents TSB_BTOpzioni As ToolStripButton
    Friend WithEvents TSS_AggiornaSaldo As ToolStripDropDownButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButtonTrading As ToolStripButton
    Friend WithEvents ToolStripButtonSmart As ToolStripButton
    Friend WithEvents ComboOffset As ToolStripComboBox
    Friend WithEvents TSBStatoOrdini As ToolStripButton
    Friend WithEvents TSSL_Status As ToolStripStatusLabel
    Friend WithEvents tmrMonitorAPI As Timer
    Friend WithEvents TSBConfermaScomm As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tmrSaldo As Timer
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents TSPUNTAText As ToolStripTextBox
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents TSBANCAText As ToolStripTextBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents TSCmbPersistenza As ToolStripComboBox
    Friend WithEvents TSLabelPersistenza As ToolStripLabel
    Friend WithEvents TSB_StopLoss As ToolStripButton
    Friend WithEvents TSB_OpzioniSL As ToolStripButton
End Class
