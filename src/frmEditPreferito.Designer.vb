<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditPreferito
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditPreferito))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.txtNota = New ctlTextBoxSuggerimento()
        Me.chkPromemoria = New System.Windows.Forms.CheckBox()
        Me.NUD_Secondi = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbldescr = New System.Windows.Forms.Label()
        CType(Me.NUD_Secondi, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'txtNota
        '
        resources.ApplyResources(Me.txtNota, "txtNota")
        Me.txtNota.Name = "txtNota"
        '
        'chkPromemoria
        '
        resources.ApplyResources(Me.chkPromemoria, "chkPromemoria")
        Me.chkPromemoria.Name = "chkPromemoria"
        Me.chkPromemoria.UseVisualStyleBackColor = True
        '
        'NUD_Secondi
        '
        resources.ApplyResources(Me.NUD_Secondi, "NUD_Secondi")
        Me.NUD_Secondi.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NUD_Secondi.Name = "NUD_Secondi"
        Me.NUD_Secondi.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lbldescr
        '
        resources.ApplyResources(Me.lbldescr, "lbldescr")
        Me.lbldescr.Name = "lbldescr"
        '
        'frmEditPreferito
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.lbldescr)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NUD_Secondi)
        Me.Controls.Add(Me.chkPromemoria)
        Me.Controls.Add(Me.txtNota)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.Name = "frmEditPreferito"
        CType(Me.NUD_Secondi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents txtNota As ctlTextBoxSuggerimento
    Friend WithEvents chkPromemoria As CheckBox
    Friend WithEvents NUD_Secondi As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents lbldescr As Label
End Class
