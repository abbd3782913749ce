Partial Class frmMercato
    Inherits System.Windows.Forms.Form

    Public WithEvents CH_LOG_BetID As System.Windows.Forms.ColumnHeader
    Friend WithEvents TSB_ScommMulti As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents PuntaMultiplaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BancaMultiplaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSB_Dutching_Button As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents DutchingPuntaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DutchingBancaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imlPages As System.Windows.Forms.ImageList
    Friend WithEvents TSB_Cancella_Tutte As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_SalvaLog As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PanelStakeGriglia As System.Windows.Forms.Panel
    Friend WithEvents TSSL_Scommesse As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSS_LastSusp As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TP_Predictor As System.Windows.Forms.TabPage
    Friend WithEvents FormsPlot1 As ScottPlot.FormsPlot
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents chkLineeMisura As System.Windows.Forms.CheckBox
    Friend WithEvents gbSelezioni As System.Windows.Forms.GroupBox
    Friend WithEvents chkLBSelezioni As System.Windows.Forms.CheckedListBox
    Friend WithEvents BtnPredictorCentra As System.Windows.Forms.Button
    Friend WithEvents lblLambda2 As System.Windows.Forms.Label
    Friend WithEvents lblLambda1 As System.Windows.Forms.Label
    Friend WithEvents BtnLambdaReset As System.Windows.Forms.Button
    Friend WithEvents gbIntensita As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents gbCartRossi As System.Windows.Forms.GroupBox
    Friend WithEvents lblFattCartRossi As System.Windows.Forms.Label
    Friend WithEvents TrackBar3 As System.Windows.Forms.TrackBar
    Friend WithEvents lblNome2 As System.Windows.Forms.Label
    Friend WithEvents lblNome1 As System.Windows.Forms.Label
    Friend WithEvents chkPredictorQuoteReali As System.Windows.Forms.CheckBox
    Friend WithEvents BtnCopiaPredictor As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtnTu As System.Windows.Forms.Button
    Friend WithEvents chklegenda As System.Windows.Forms.CheckBox
    Friend WithEvents DDCancella As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CancellaTutteCTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancellaTuttiGliStopLossToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaTutteLeScommesseCondizionateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSDD_Opzioni As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents PulsantiStakeGrigliaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
