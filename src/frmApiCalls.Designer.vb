<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmApiCalls
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmApiCalls))
        Me.FormsPlot1 = New ScottPlot.FormsPlot()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OpzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApiCallsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StreamingDataPacketsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LegendaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSL_Statistiche = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormsPlot1
        '
        resources.ApplyResources(Me.FormsPlot1, "FormsPlot1")
        Me.FormsPlot1.Name = "FormsPlot1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpzioniToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'OpzioniToolStripMenuItem
        '
        Me.OpzioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApiCallsToolStripMenuItem, Me.StreamingDataPacketsToolStripMenuItem, Me.LegendaToolStripMenuItem})
        Me.OpzioniToolStripMenuItem.Name = "OpzioniToolStripMenuItem"
        resources.ApplyResources(Me.OpzioniToolStripMenuItem, "OpzioniToolStripMenuItem")
        '
        'ApiCallsToolStripMenuItem
        '
        Me.ApiCallsToolStripMenuItem.Checked = True
        Me.ApiCallsToolStripMenuItem.CheckOnClick = True
        Me.ApiCallsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ApiCallsToolStripMenuItem.Name = "ApiCallsToolStripMenuItem"
        resources.ApplyResources(Me.ApiCallsToolStripMenuItem, "ApiCallsToolStripMenuItem")
        '
        'StreamingDataPacketsToolStripMenuItem
        '
        Me.StreamingDataPacketsToolStripMenuItem.Checked = True
        Me.StreamingDataPacketsToolStripMenuItem.CheckOnClick = True
        Me.StreamingDataPacketsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StreamingDataPacketsToolStripMenuItem.Name = "StreamingDataPacketsToolStripMenuItem"
        resources.ApplyResources(Me.StreamingDataPacketsToolStripMenuItem, "StreamingDataPacketsToolStripMenuItem")
        '
        'LegendaToolStripMenuItem
        '
        Me.LegendaToolStripMenuItem.Checked = True
        Me.LegendaToolStripMenuItem.CheckOnClick = True
        Me.LegendaToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LegendaToolStripMenuItem.Name = "LegendaToolStripMenuItem"
        resources.ApplyResources(Me.LegendaToolStripMenuItem, "LegendaToolStripMenuItem")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSL_Statistiche})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'TSSL_Statistiche
        '
        Me.TSSL_Statistiche.Name = "TSSL_Statistiche"
        resources.ApplyResources(Me.TSSL_Statistiche, "TSSL_Statistiche")
        '
        'frmApiCalls
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.FormsPlot1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmApiCalls"
        Me.TopMost = True
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormsPlot1 As ScottPlot.FormsPlot
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents OpzioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ApiCallsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StreamingDataPacketsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSSL_Statistiche As ToolStripStatusLabel
    Friend WithEvents LegendaToolStripMenuItem As ToolStripMenuItem
End Class
