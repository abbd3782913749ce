Partial Class frmSelettore
    Inherits System.Windows.Forms.Form

    Friend WithEvents TSBAddMonitor As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_SelezionaTutti As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_SelezionaNessuno As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainerVerticalePrinc As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerVerticaleInt As System.Windows.Forms.SplitContainer
    Friend WithEvents CH_Nome As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents VisualizzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SempreInPrimoPianoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkPiuAbbinate As System.Windows.Forms.CheckBox
    Friend WithEvents TSMI_FiltroNazioni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EuropaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfricaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NordAmericaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OceaniaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CentroAmericaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SudAmericaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiungiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmbOperativita As System.Windows.Forms.ComboBox
    Friend WithEvents lbleuro As System.Windows.Forms.Label
    Friend WithEvents lblabbinate As System.Windows.Forms.Label
    Friend WithEvents TSMI_FiltroTipiMercato As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelezionaTuttiOverUnderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelezionaTuttiOverUnderPrimoTempoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnFiltroSelezioni As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SportTSMI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents lblevento As Label
    Friend WithEvents txtNomeEvento As TextBox
    Friend WithEvents btnDelTXT As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents CmbFiltriPredefiniti As ComboBox
    Friend WithEvents BtnSave As Button
    Friend WithEvents BtnDelete As Button
    Friend WithEvents BtnAdd As Button
End Class
