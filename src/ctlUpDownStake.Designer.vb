<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlUpDownStake
    Inherits System.Windows.Forms.UserControl

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        NumericUpDown1 = New NumericUpDown()
        TextBox1 = New TextBox()
        CType(NumericUpDown1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' NumericUpDown1
        ' 
        NumericUpDown1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        NumericUpDown1.BorderStyle = BorderStyle.None
        NumericUpDown1.DecimalPlaces = 2
        NumericUpDown1.Increment = New [Decimal](New Integer() {5, 0, 0, 65536})
        NumericUpDown1.Location = New Point(116, 3)
        NumericUpDown1.Maximum = New [Decimal](New Integer() {10000, 0, 0, 0})
        NumericUpDown1.Name = "NumericUpDown1"
        NumericUpDown1.RightToLeft = RightToLeft.Yes
        NumericUpDown1.Size = New Size(17, 19)
        NumericUpDown1.TabIndex = 1
        NumericUpDown1.TextAlign = HorizontalAlignment.Right
        ' 
        ' TextBox1
        ' 
        TextBox1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        TextBox1.Location = New Point(0, 0)
        TextBox1.Name = "TextBox1"
        TextBox1.Size = New Size(114, 23)
        TextBox1.TabIndex = 0
        TextBox1.Text = "0,00"
        TextBox1.TextAlign = HorizontalAlignment.Center
        ' 
        ' ctlUpDownStake
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        Controls.Add(NumericUpDown1)
        Controls.Add(TextBox1)
        Name = "ctlUpDownStake"
        Size = New Size(134, 22)
        CType(NumericUpDown1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents TextBox1 As TextBox
End Class
