<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutput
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutput))
        TextBox1 = New TextBox()
        ToolStrip1 = New ToolStrip()
        TSB_Pulisci = New ToolStripButton()
        TSB_Save = New ToolStripButton()
        TSB_OnTop = New ToolStripButton()
        SaveFileDialog1 = New SaveFileDialog()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' TextBox1
        ' 
        TextBox1.BorderStyle = BorderStyle.None
        resources.ApplyResources(TextBox1, "TextBox1")
        TextBox1.Name = "TextBox1"
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {TSB_Pulisci, TSB_Save, TSB_OnTop})
        resources.ApplyResources(ToolStrip1, "ToolStrip1")
        ToolStrip1.Name = "ToolStrip1"
        ' 
        ' TSB_Pulisci
        ' 
        TSB_Pulisci.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Pulisci, "TSB_Pulisci")
        TSB_Pulisci.Name = "TSB_Pulisci"
        ' 
        ' TSB_Save
        ' 
        TSB_Save.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Save, "TSB_Save")
        TSB_Save.Name = "TSB_Save"
        ' 
        ' TSB_OnTop
        ' 
        TSB_OnTop.Alignment = ToolStripItemAlignment.Right
        TSB_OnTop.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_OnTop, "TSB_OnTop")
        TSB_OnTop.Name = "TSB_OnTop"
        ' 
        ' frmOutput
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(TextBox1)
        Controls.Add(ToolStrip1)
        Name = "frmOutput"
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_Pulisci As ToolStripButton
    Friend WithEvents TSB_Save As ToolStripButton
    Friend WithEvents TSB_OnTop As ToolStripButton
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
End Class
