<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCandleStickChart
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCandleStickChart))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.FormsPlot1 = New ScottPlot.FormsPlot()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.FormsPlot2 = New ScottPlot.FormsPlot()
        Me.FormsPlot3 = New ScottPlot.FormsPlot()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SelezioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SempreInPrimoPianoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomAutomaticoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NessunoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TuttiIDatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatiRecentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_QTARecenti = New System.Windows.Forms.ToolStripComboBox()
        Me.SimpleMovingAverageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSCMB_NPeriodiSMA = New System.Windows.Forms.ToolStripComboBox()
        Me.BandeDiBollingerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSCMB_NPeriodiBollinger = New System.Windows.Forms.ToolStripComboBox()
        Me.MostraRSIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSCMB_NPeriodiRSI = New System.Windows.Forms.ToolStripComboBox()
        Me.MostraVolumiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimeframeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Secondi10_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Secondi15_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Secondi30_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Secondi60_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Secondi120_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Secondi300_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Secondi600_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Secondi900_TSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.AzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentraIlGraficoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaImmagineGraficoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuovaFinestraGraficoACandeleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.FormsPlot1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        '
        'FormsPlot1
        '
        resources.ApplyResources(Me.FormsPlot1, "FormsPlot1")
        Me.FormsPlot1.Name = "FormsPlot1"
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.FormsPlot2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.FormsPlot3)
        '
        'FormsPlot2
        '
        resources.ApplyResources(Me.FormsPlot2, "FormsPlot2")
        Me.FormsPlot2.Name = "FormsPlot2"
        '
        'FormsPlot3
        '
        resources.ApplyResources(Me.FormsPlot3, "FormsPlot3")
        Me.FormsPlot3.Name = "FormsPlot3"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelezioneToolStripMenuItem, Me.OpzioniToolStripMenuItem, Me.TimeframeToolStripMenuItem, Me.AzioniToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'SelezioneToolStripMenuItem
        '
        Me.SelezioneToolStripMenuItem.Name = "SelezioneToolStripMenuItem"
        resources.ApplyResources(Me.SelezioneToolStripMenuItem, "SelezioneToolStripMenuItem")
        '
        'OpzioniToolStripMenuItem
        '
        Me.OpzioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SempreInPrimoPianoToolStripMenuItem, Me.ZoomAutomaticoToolStripMenuItem, Me.SimpleMovingAverageToolStripMenuItem, Me.BandeDiBollingerToolStripMenuItem, Me.MostraRSIToolStripMenuItem, Me.MostraVolumiToolStripMenuItem})
        Me.OpzioniToolStripMenuItem.Name = "OpzioniToolStripMenuItem"
        resources.ApplyResources(Me.OpzioniToolStripMenuItem, "OpzioniToolStripMenuItem")
        '
        'SempreInPrimoPianoToolStripMenuItem
        '
        Me.SempreInPrimoPianoToolStripMenuItem.Checked = True
        Me.SempreInPrimoPianoToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SempreInPrimoPianoToolStripMenuItem.Name = "SempreInPrimoPianoToolStripMenuItem"
        resources.ApplyResources(Me.SempreInPrimoPianoToolStripMenuItem, "SempreInPrimoPianoToolStripMenuItem")
        '
        'ZoomAutomaticoToolStripMenuItem
        '
        Me.ZoomAutomaticoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NessunoToolStripMenuItem, Me.TuttiIDatiToolStripMenuItem, Me.ToolStripMenuItem2, Me.DatiRecentiToolStripMenuItem, Me.TS_QTARecenti})
        Me.ZoomAutomaticoToolStripMenuItem.Name = "ZoomAutomaticoToolStripMenuItem"
        resources.ApplyResources(Me.ZoomAutomaticoToolStripMenuItem, "ZoomAutomaticoToolStripMenuItem")
        '
        'NessunoToolStripMenuItem
        '
        Me.NessunoToolStripMenuItem.Checked = True
        Me.NessunoToolStripMenuItem.CheckOnClick = True
        Me.NessunoToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NessunoToolStripMenuItem.Name = "NessunoToolStripMenuItem"
        resources.ApplyResources(Me.NessunoToolStripMenuItem, "NessunoToolStripMenuItem")
        '
        'TuttiIDatiToolStripMenuItem
        '
        Me.TuttiIDatiToolStripMenuItem.CheckOnClick = True
        Me.TuttiIDatiToolStripMenuItem.Name = "TuttiIDatiToolStripMenuItem"
        resources.ApplyResources(Me.TuttiIDatiToolStripMenuItem, "TuttiIDatiToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'DatiRecentiToolStripMenuItem
        '
        Me.DatiRecentiToolStripMenuItem.CheckOnClick = True
        Me.DatiRecentiToolStripMenuItem.Name = "DatiRecentiToolStripMenuItem"
        resources.ApplyResources(Me.DatiRecentiToolStripMenuItem, "DatiRecentiToolStripMenuItem")
        '
        'TS_QTARecenti
        '
        Me.TS_QTARecenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TS_QTARecenti.Items.AddRange(New Object() {resources.GetString("TS_QTARecenti.Items"), resources.GetString("TS_QTARecenti.Items1"), resources.GetString("TS_QTARecenti.Items2"), resources.GetString("TS_QTARecenti.Items3"), resources.GetString("TS_QTARecenti.Items4"), resources.GetString("TS_QTARecenti.Items5"), resources.GetString("TS_QTARecenti.Items6")})
        Me.TS_QTARecenti.Name = "TS_QTARecenti"
        resources.ApplyResources(Me.TS_QTARecenti, "TS_QTARecenti")
        '
        'SimpleMovingAverageToolStripMenuItem
        '
        Me.SimpleMovingAverageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSCMB_NPeriodiSMA})
        Me.SimpleMovingAverageToolStripMenuItem.Name = "SimpleMovingAverageToolStripMenuItem"
        resources.ApplyResources(Me.SimpleMovingAverageToolStripMenuItem, "SimpleMovingAverageToolStripMenuItem")
        '
        'TSCMB_NPeriodiSMA
        '
        Me.TSCMB_NPeriodiSMA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCMB_NPeriodiSMA.Items.AddRange(New Object() {resources.GetString("TSCMB_NPeriodiSMA.Items"), resources.GetString("TSCMB_NPeriodiSMA.Items1"), resources.GetString("TSCMB_NPeriodiSMA.Items2"), resources.GetString("TSCMB_NPeriodiSMA.Items3"), resources.GetString("TSCMB_NPeriodiSMA.Items4"), resources.GetString("TSCMB_NPeriodiSMA.Items5")})
        Me.TSCMB_NPeriodiSMA.Name = "TSCMB_NPeriodiSMA"
        resources.ApplyResources(Me.TSCMB_NPeriodiSMA, "TSCMB_NPeriodiSMA")
        '
        'BandeDiBollingerToolStripMenuItem
        '
        Me.BandeDiBollingerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSCMB_NPeriodiBollinger})
        Me.BandeDiBollingerToolStripMenuItem.Name = "BandeDiBollingerToolStripMenuItem"
        resources.ApplyResources(Me.BandeDiBollingerToolStripMenuItem, "BandeDiBollingerToolStripMenuItem")
        '
        'TSCMB_NPeriodiBollinger
        '
        Me.TSCMB_NPeriodiBollinger.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCMB_NPeriodiBollinger.Items.AddRange(New Object() {resources.GetString("TSCMB_NPeriodiBollinger.Items"), resources.GetString("TSCMB_NPeriodiBollinger.Items1"), resources.GetString("TSCMB_NPeriodiBollinger.Items2"), resources.GetString("TSCMB_NPeriodiBollinger.Items3"), resources.GetString("TSCMB_NPeriodiBollinger.Items4"), resources.GetString("TSCMB_NPeriodiBollinger.Items5")})
        Me.TSCMB_NPeriodiBollinger.Name = "TSCMB_NPeriodiBollinger"
        resources.ApplyResources(Me.TSCMB_NPeriodiBollinger, "TSCMB_NPeriodiBollinger")
        '
        'MostraRSIToolStripMenuItem
        '
        Me.MostraRSIToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSCMB_NPeriodiRSI})
        Me.MostraRSIToolStripMenuItem.Name = "MostraRSIToolStripMenuItem"
        resources.ApplyResources(Me.MostraRSIToolStripMenuItem, "MostraRSIToolStripMenuItem")
        '
        'TSCMB_NPeriodiRSI
        '
        Me.TSCMB_NPeriodiRSI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCMB_NPeriodiRSI.Items.AddRange(New Object() {resources.GetString("TSCMB_NPeriodiRSI.Items"), resources.GetString("TSCMB_NPeriodiRSI.Items1"), resources.GetString("TSCMB_NPeriodiRSI.Items2"), resources.GetString("TSCMB_NPeriodiRSI.Items3"), resources.GetString("TSCMB_NPeriodiRSI.Items4"), resources.GetString("TSCMB_NPeriodiRSI.Items5"), resources.GetString("TSCMB_NPeriodiRSI.Items6"), resources.GetString("TSCMB_NPeriodiRSI.Items7"), resources.GetString("TSCMB_NPeriodiRSI.Items8"), resources.GetString("TSCMB_NPeriodiRSI.Items9"), resources.GetString("TSCMB_NPeriodiRSI.Items10"), resources.GetString("TSCMB_NPeriodiRSI.Items11"), resources.GetString("TSCMB_NPeriodiRSI.Items12"), resources.GetString("TSCMB_NPeriodiRSI.Items13"), resources.GetString("TSCMB_NPeriodiRSI.Items14"), resources.GetString("TSCMB_NPeriodiRSI.Items15"), resources.GetString("TSCMB_NPeriodiRSI.Items16"), resources.GetString("TSCMB_NPeriodiRSI.Items17"), resources.GetString("TSCMB_NPeriodiRSI.Items18"), resources.GetString("TSCMB_NPeriodiRSI.Items19"), resources.GetString("TSCMB_NPeriodiRSI.Items20"), resources.GetString("TSCMB_NPeriodiRSI.Items21"), resources.GetString("TSCMB_NPeriodiRSI.Items22"), resources.GetString("TSCMB_NPeriodiRSI.Items23"), resources.GetString("TSCMB_NPeriodiRSI.Items24"), resources.GetString("TSCMB_NPeriodiRSI.Items25"), resources.GetString("TSCMB_NPeriodiRSI.Items26")})
        Me.TSCMB_NPeriodiRSI.Name = "TSCMB_NPeriodiRSI"
        resources.ApplyResources(Me.TSCMB_NPeriodiRSI, "TSCMB_NPeriodiRSI")
        '
        'MostraVolumiToolStripMenuItem
        '
        Me.MostraVolumiToolStripMenuItem.Checked = True
        Me.MostraVolumiToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MostraVolumiToolStripMenuItem.Name = "MostraVolumiToolStripMenuItem"
        resources.ApplyResources(Me.MostraVolumiToolStripMenuItem, "MostraVolumiToolStripMenuItem")
        '
        'TimeframeToolStripMenuItem
        '
        Me.TimeframeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Secondi10_TSMI, Me.Secondi15_TSMI, Me.Secondi30_TSMI, Me.Secondi60_TSMI, Me.Secondi120_TSMI, Me.Secondi300_TSMI, Me.Secondi600_TSMI, Me.Secondi900_TSMI})
        Me.TimeframeToolStripMenuItem.Name = "TimeframeToolStripMenuItem"
        resources.ApplyResources(Me.TimeframeToolStripMenuItem, "TimeframeToolStripMenuItem")
        '
        'Secondi10_TSMI
        '
        Me.Secondi10_TSMI.Name = "Secondi10_TSMI"
        resources.ApplyResources(Me.Secondi10_TSMI, "Secondi10_TSMI")
        Me.Secondi10_TSMI.Tag = "10"
        '
        'Secondi15_TSMI
        '
        Me.Secondi15_TSMI.Name = "Secondi15_TSMI"
        resources.ApplyResources(Me.Secondi15_TSMI, "Secondi15_TSMI")
        Me.Secondi15_TSMI.Tag = "15"
        '
        'Secondi30_TSMI
        '
        Me.Secondi30_TSMI.Name = "Secondi30_TSMI"
        resources.ApplyResources(Me.Secondi30_TSMI, "Secondi30_TSMI")
        Me.Secondi30_TSMI.Tag = "30"
        '
        'Secondi60_TSMI
        '
        Me.Secondi60_TSMI.Name = "Secondi60_TSMI"
        resources.ApplyResources(Me.Secondi60_TSMI, "Secondi60_TSMI")
        Me.Secondi60_TSMI.Tag = "60"
        '
        'Secondi120_TSMI
        '
        Me.Secondi120_TSMI.Name = "Secondi120_TSMI"
        resources.ApplyResources(Me.Secondi120_TSMI, "Secondi120_TSMI")
        Me.Secondi120_TSMI.Tag = "120"
        '
        'Secondi300_TSMI
        '
        Me.Secondi300_TSMI.Name = "Secondi300_TSMI"
        resources.ApplyResources(Me.Secondi300_TSMI, "Secondi300_TSMI")
        Me.Secondi300_TSMI.Tag = "300"
        '
        'Secondi600_TSMI
        '
        Me.Secondi600_TSMI.Name = "Secondi600_TSMI"
        resources.ApplyResources(Me.Secondi600_TSMI, "Secondi600_TSMI")
        Me.Secondi600_TSMI.Tag = "600"
        '
        'Secondi900_TSMI
        '
        Me.Secondi900_TSMI.Name = "Secondi900_TSMI"
        resources.ApplyResources(Me.Secondi900_TSMI, "Secondi900_TSMI")
        Me.Secondi900_TSMI.Tag = "900"
        '
        'AzioniToolStripMenuItem
        '
        Me.AzioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CentraIlGraficoToolStripMenuItem, Me.SalvaImmagineGraficoToolStripMenuItem, Me.ToolStripMenuItem1, Me.NuovaFinestraGraficoACandeleToolStripMenuItem})
        Me.AzioniToolStripMenuItem.Name = "AzioniToolStripMenuItem"
        resources.ApplyResources(Me.AzioniToolStripMenuItem, "AzioniToolStripMenuItem")
        '
        'CentraIlGraficoToolStripMenuItem
        '
        Me.CentraIlGraficoToolStripMenuItem.Name = "CentraIlGraficoToolStripMenuItem"
        resources.ApplyResources(Me.CentraIlGraficoToolStripMenuItem, "CentraIlGraficoToolStripMenuItem")
        '
        'SalvaImmagineGraficoToolStripMenuItem
        '
        Me.SalvaImmagineGraficoToolStripMenuItem.Name = "SalvaImmagineGraficoToolStripMenuItem"
        resources.ApplyResources(Me.SalvaImmagineGraficoToolStripMenuItem, "SalvaImmagineGraficoToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'NuovaFinestraGraficoACandeleToolStripMenuItem
        '
        Me.NuovaFinestraGraficoACandeleToolStripMenuItem.Name = "NuovaFinestraGraficoACandeleToolStripMenuItem"
        resources.ApplyResources(Me.NuovaFinestraGraficoACandeleToolStripMenuItem, "NuovaFinestraGraficoACandeleToolStripMenuItem")
        '
        'frmCandleStickChart
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmCandleStickChart"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormsPlot1 As ScottPlot.FormsPlot
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents SelezioneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpzioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ZoomAutomaticoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TimeframeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Secondi10_TSMI As ToolStripMenuItem
    Friend WithEvents Secondi15_TSMI As ToolStripMenuItem
    Friend WithEvents Secondi30_TSMI As ToolStripMenuItem
    Friend WithEvents Secondi60_TSMI As ToolStripMenuItem
    Friend WithEvents Secondi120_TSMI As ToolStripMenuItem
    Friend WithEvents Secondi300_TSMI As ToolStripMenuItem
    Friend WithEvents SimpleMovingAverageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSCMB_NPeriodiSMA As ToolStripComboBox
    Friend WithEvents BandeDiBollingerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSCMB_NPeriodiBollinger As ToolStripComboBox
    Friend WithEvents FormsPlot2 As ScottPlot.FormsPlot
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SempreInPrimoPianoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MostraVolumiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AzioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CentraIlGraficoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SalvaImmagineGraficoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Secondi600_TSMI As ToolStripMenuItem
    Friend WithEvents Secondi900_TSMI As ToolStripMenuItem
    Friend WithEvents NuovaFinestraGraficoACandeleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents NessunoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TuttiIDatiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DatiRecentiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents TS_QTARecenti As ToolStripComboBox
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents FormsPlot3 As ScottPlot.FormsPlot
    Friend WithEvents MostraRSIToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSCMB_NPeriodiRSI As ToolStripComboBox
End Class
