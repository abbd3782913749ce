Partial Class bookladder
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents CHQUOTA As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TP_Ordini As System.Windows.Forms.TabPage
    Friend WithEvents lvMyBets As System.Windows.Forms.ListView
    Friend WithEvents CHMYSIDE As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHMYODD As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHMYSTAKE As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHMYSTAKEABB As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHMYSTATUS As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHMYCANCELLA As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHMYORA As System.Windows.Forms.ColumnHeader
    Friend WithEvents rtfScommessa As System.Windows.Forms.RichTextBox
    Friend WithEvents BtnCashoutAv As System.Windows.Forms.Button
    Friend WithEvents BtnSeVince As SyriRen.ctlBTMultiColourButton
    Friend WithEvents btnChartClose As System.Windows.Forms.Button
    Friend WithEvents BtnUP As System.Windows.Forms.Button
    Friend WithEvents BtnDOWN As System.Windows.Forms.Button
    Friend WithEvents BtnDOWN_To1 As System.Windows.Forms.Button
    Friend WithEvents BtnUPTo1000 As System.Windows.Forms.Button
    Friend WithEvents lblStrategia As System.Windows.Forms.Label
    Friend WithEvents TP_RTChart As System.Windows.Forms.TabPage
    Friend WithEvents FormsPlot1 As ScottPlot.FormsPlot
    Friend WithEvents SplitContainerRTChart As System.Windows.Forms.SplitContainer
    Friend WithEvents FormsPlot2 As ScottPlot.FormsPlot
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UltimaQuotaScambiataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiglioreQuotaPuntaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiglioreQuotaBancaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SecondiDaRappresentareTSNI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_60 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_120 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_300 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_600 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuPulsante As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BtnMenu As System.Windows.Forms.Button
    Friend WithEvents PannelloInferioreTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PulsantiStakeTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GraficoACandeleSelTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DettagliCavalloTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EvidenziaQuotePredictorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColoreEvidenziatoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
