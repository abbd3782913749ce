Imports VB = Microsoft.VisualBasic
Imports System.Math


Partial Class bookladder
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancellaTuttiISegnapostoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnStakeClose As System.Windows.Forms.Button
    Friend WithEvents BtnChartMaxMin As System.Windows.Forms.Button
    Friend WithEvents Panel1R As System.Windows.Forms.Panel
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TipoCashOutSuQuotaTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashOutDistribuitoTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashOutSelezioneTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuRicercaSel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RicercaSelezioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnChartOpen As System.Windows.Forms.Button
    Friend WithEvents TP_Automazione As System.Windows.Forms.TabPage
    Friend WithEvents Pic_Automazione As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrategie As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TimerGraficoBF As System.Windows.Forms.Timer
    Friend WithEvents tmrAutoCentraL As System.Windows.Forms.Timer
    Friend WithEvents MostraTagScommTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRisultato As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSL_Sport As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_InPlay As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSB_ApriFrmMkt As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_Titolo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSB_Down As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Up As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Elimina As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbltimer As System.Windows.Forms.Label
    Friend WithEvents TSB_ScommMulti As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Dutching As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicGrid As System.Windows.Forms.PictureBox
    Private WithEvents m_RicevitoreRis As cl_ricevitoreRIS
    Private WithEvents BL_BTmercato As clsBTMercato
End Class
