Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tmrHeartBeat As System.Windows.Forms.Timer
    Friend WithEvents TSStatoDati As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSMI_MarketsFilter As ToolStripMenuItem
    Friend WithEvents TSB_Fillorkill As ToolStripButton
    Friend WithEvents GestoreStrategieToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents imlStrategia As ImageList
    Friend WithEvents StrumentiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_Opzioni As ToolStripMenuItem
    Friend WithEvents TSB_Automazione As ToolStripButton
    Friend WithEvents TSBMonitorMercati As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents TSMI_GuidaDelProgramma As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents TestGetvendordetailsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents TSS_Connessione As ToolStripStatusLabel
    Friend WithEvents tmrConnectionStatus As System.Windows.Forms.Timer
    Friend WithEvents GuidaExchangeTSMI As ToolStripMenuItem
    Friend WithEvents InformazioniBFTSMI As ToolStripMenuItem
    Friend WithEvents GiocoResponsabileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSMI_AperturaContoBeftair As ToolStripMenuItem
    Friend WithEvents MenuStakes As ContextMenuStrip
    Friend WithEvents MercatiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InserisciChiaveDiRegistrazioneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents TSMI_EventiTerminati As ToolStripMenuItem
    Friend WithEvents PromoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OffertaPerTeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSSTimerSessione As ToolStripStatusLabel
    Friend WithEvents TSMI_ModalitàSimulazione As ToolStripMenuItem
    Friend WithEvents TSL_Simulazione As ToolStripStatusLabel
    Friend WithEvents lblsuggerimento As LinkLabel
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents TSMI_StatoRisultatiLive As ToolStripMenuItem
    Friend WithEvents TSMI_TabelloneMercati As ToolStripMenuItem
    Friend WithEvents TSSL_Monitorati As ToolStripStatusLabel
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents CalcolatriceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Encript_TSMI As ToolStripMenuItem
    Friend WithEvents DecriptToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PicLogoBF As PictureBox
End Class
