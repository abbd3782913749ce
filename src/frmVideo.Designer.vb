<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVideo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVideo))
        Me.WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DimensioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PiccoloToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MedioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrandeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MassimoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebView21
        '
        resources.ApplyResources(Me.WebView21, "WebView21")
        Me.WebView21.AllowExternalDrop = True
        Me.WebView21.CreationProperties = Nothing
        Me.WebView21.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView21.Name = "WebView21"
        Me.WebView21.ZoomFactor = 1R
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DimensioniToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'DimensioniToolStripMenuItem
        '
        resources.ApplyResources(Me.DimensioniToolStripMenuItem, "DimensioniToolStripMenuItem")
        Me.DimensioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PiccoloToolStripMenuItem, Me.MedioToolStripMenuItem, Me.GrandeToolStripMenuItem, Me.MassimoToolStripMenuItem})
        Me.DimensioniToolStripMenuItem.Name = "DimensioniToolStripMenuItem"
        '
        'PiccoloToolStripMenuItem
        '
        resources.ApplyResources(Me.PiccoloToolStripMenuItem, "PiccoloToolStripMenuItem")
        Me.PiccoloToolStripMenuItem.Name = "PiccoloToolStripMenuItem"
        '
        'MedioToolStripMenuItem
        '
        resources.ApplyResources(Me.MedioToolStripMenuItem, "MedioToolStripMenuItem")
        Me.MedioToolStripMenuItem.Checked = True
        Me.MedioToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MedioToolStripMenuItem.Name = "MedioToolStripMenuItem"
        '
        'GrandeToolStripMenuItem
        '
        resources.ApplyResources(Me.GrandeToolStripMenuItem, "GrandeToolStripMenuItem")
        Me.GrandeToolStripMenuItem.Name = "GrandeToolStripMenuItem"
        '
        'MassimoToolStripMenuItem
        '
        resources.ApplyResources(Me.MassimoToolStripMenuItem, "MassimoToolStripMenuItem")
        Me.MassimoToolStripMenuItem.Name = "MassimoToolStripMenuItem"
        '
        'frmVideo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.WebView21)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmVideo"
        Me.TopMost = True
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents DimensioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PiccoloToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MedioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GrandeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MassimoToolStripMenuItem As ToolStripMenuItem
End Class
