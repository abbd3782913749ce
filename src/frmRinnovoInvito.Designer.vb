<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRinnovoInvito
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRinnovoInvito))
        Me.BtnNoGrazie = New System.Windows.Forms.Button()
        Me.BtnRinnova = New System.Windows.Forms.Button()
        Me.BtnInserisciCodice = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.BtnDopo = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnNoGrazie
        '
        resources.ApplyResources(Me.BtnNoGrazie, "BtnNoGrazie")
        Me.BtnNoGrazie.Name = "BtnNoGrazie"
        Me.BtnNoGrazie.UseVisualStyleBackColor = True
        '
        'BtnRinnova
        '
        resources.ApplyResources(Me.BtnRinnova, "BtnRinnova")
        Me.BtnRinnova.Name = "BtnRinnova"
        Me.BtnRinnova.UseVisualStyleBackColor = True
        '
        'BtnInserisciCodice
        '
        resources.ApplyResources(Me.BtnInserisciCodice, "BtnInserisciCodice")
        Me.BtnInserisciCodice.Name = "BtnInserisciCodice"
        Me.BtnInserisciCodice.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Tag = "ncs"
        '
        'BtnDopo
        '
        resources.ApplyResources(Me.BtnDopo, "BtnDopo")
        Me.BtnDopo.Name = "BtnDopo"
        Me.BtnDopo.UseVisualStyleBackColor = True
        '
        'frmRinnovoInvito
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnDopo)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.BtnInserisciCodice)
        Me.Controls.Add(Me.BtnRinnova)
        Me.Controls.Add(Me.BtnNoGrazie)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmRinnovoInvito"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnNoGrazie As Button
    Friend WithEvents BtnRinnova As Button
    Friend WithEvents BtnInserisciCodice As Button
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents BtnDopo As Button
End Class
