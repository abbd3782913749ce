<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGiornoTT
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGiornoTT))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.DTP_Data = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.NUP_NumeroGG = New System.Windows.Forms.NumericUpDown()
        Me.rbMultiplo = New System.Windows.Forms.RadioButton()
        Me.rbSingolo = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUP_NumeroGG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        resources.ApplyResources(Me.BtnOk, "BtnOk")
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'DTP_Data
        '
        resources.ApplyResources(Me.DTP_Data, "DTP_Data")
        Me.DTP_Data.Name = "DTP_Data"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NUP_NumeroGG)
        Me.GroupBox1.Controls.Add(Me.rbMultiplo)
        Me.GroupBox1.Controls.Add(Me.rbSingolo)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'NUP_NumeroGG
        '
        resources.ApplyResources(Me.NUP_NumeroGG, "NUP_NumeroGG")
        Me.NUP_NumeroGG.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.NUP_NumeroGG.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_NumeroGG.Name = "NUP_NumeroGG"
        Me.NUP_NumeroGG.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'rbMultiplo
        '
        resources.ApplyResources(Me.rbMultiplo, "rbMultiplo")
        Me.rbMultiplo.Name = "rbMultiplo"
        Me.rbMultiplo.UseVisualStyleBackColor = True
        '
        'rbSingolo
        '
        resources.ApplyResources(Me.rbSingolo, "rbSingolo")
        Me.rbSingolo.Checked = True
        Me.rbSingolo.Name = "rbSingolo"
        Me.rbSingolo.TabStop = True
        Me.rbSingolo.UseVisualStyleBackColor = True
        '
        'frmGiornoTT
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DTP_Data)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGiornoTT"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUP_NumeroGG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents DTP_Data As DateTimePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents NUP_NumeroGG As NumericUpDown
    Friend WithEvents rbMultiplo As RadioButton
    Friend WithEvents rbSingolo As RadioButton
End Class
