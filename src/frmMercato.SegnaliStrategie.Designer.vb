Partial Class frmMercato
    Inherits System.Windows.Forms.Form

    Friend WithEvents TSB_Next As ToolStripButton
    Friend WithEvents ContextMenuMode As ContextMenuStrip
    Friend WithEvents FinestraCompletaTSMI As ToolStripMenuItem
    Friend WithEvents GrigliaTSMI As ToolStripMenuItem
    Friend WithEvents LadderTSMI As ToolStripMenuItem
    Friend WithEvents TraderscopioTSMI As ToolStripMenuItem
    Friend WithEvents PanelGriglia As Panel
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents CreaSegnaleTSMI As ToolStripMenuItem
    Friend WithEvents picSegnale As PictureBox
    Friend WithEvents CHBetRef As ColumnHeader
    Friend WithEvents TSDD_Strat1 As ToolStripDropDownButton
    Friend WithEvents TSDD_Strat2 As ToolStripDropDownButton
    Friend WithEvents TSDD_Strat3 As ToolStripDropDownButton
    Friend WithEvents TSDD_Strat4 As ToolStripDropDownButton
    Friend WithEvents TSDD_Strat5 As ToolStripDropDownButton
    Friend WithEvents TSB_Strat1 As ToolStripButton
    Friend WithEvents TSB_Strat2 As ToolStripButton
    Friend WithEvents TSB_Strat3 As ToolStripButton
    Friend WithEvents TSB_Strat4 As ToolStripButton
    Friend WithEvents TSB_Strat5 As ToolStripButton
    Friend WithEvents TSL_STRATPLAY As ToolStripStatusLabel
    Friend WithEvents TSL_STRATSTOP As ToolStripStatusLabel
    Friend WithEvents TipoQuotaCashoutTSMI As ToolStripMenuItem
    Friend WithEvents DisponibileTSMI As ToolStripMenuItem
    Friend WithEvents Disponibile1TSMI As ToolStripMenuItem
    Friend WithEvents DavantiAlBookTSMI As ToolStripMenuItem
    Friend WithEvents PiùRedditiziaTSMI As ToolStripMenuItem
    Friend WithEvents chkHideLosers As CheckBox
    Friend WithEvents MenuStrategie As ContextMenuStrip
    Friend WithEvents TSB_Nota As ToolStripButton
    Friend WithEvents CtlTraderscopio1 As ctlTraderscopio
    Private WithEvents m_RicevitoreRis As cl_ricevitoreRIS
End Class
