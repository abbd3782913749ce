<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUpdate
    Inherits System.Windows.Forms.Form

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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdate))
        lblveratt = New Label()
        lblvernuova = New Label()
        lbldownloadstatus = New Label()
        BtnAnnulla = New Button()
        BtnOk = New Button()
        txtnovita = New RichTextBox()
        PictureBox1 = New PictureBox()
        lblistruzioni = New Label()
        ProgressBar1 = New ProgressBar()
        Label1 = New Label()
        Label2 = New Label()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' lblveratt
        ' 
        resources.ApplyResources(lblveratt, "lblveratt")
        lblveratt.ForeColor = Color.FromArgb(CByte(128), CByte(128), CByte(255))
        lblveratt.Name = "lblveratt"
        ' 
        ' lblvernuova
        ' 
        resources.ApplyResources(lblvernuova, "lblvernuova")
        lblvernuova.Name = "lblvernuova"
        ' 
        ' lbldownloadstatus
        ' 
        resources.ApplyResources(lbldownloadstatus, "lbldownloadstatus")
        lbldownloadstatus.Name = "lbldownloadstatus"
        ' 
        ' BtnAnnulla
        ' 
        resources.ApplyResources(BtnAnnulla, "BtnAnnulla")
        BtnAnnulla.Name = "BtnAnnulla"
        BtnAnnulla.UseVisualStyleBackColor = True
        ' 
        ' BtnOk
        ' 
        resources.ApplyResources(BtnOk, "BtnOk")
        BtnOk.Name = "BtnOk"
        BtnOk.UseVisualStyleBackColor = True
        ' 
        ' txtnovita
        ' 
        resources.ApplyResources(txtnovita, "txtnovita")
        txtnovita.BackColor = Color.White
        txtnovita.BorderStyle = BorderStyle.None
        txtnovita.Name = "txtnovita"
        txtnovita.ReadOnly = True
        txtnovita.Tag = "ncs"
        ' 
        ' PictureBox1
        ' 
        resources.ApplyResources(PictureBox1, "PictureBox1")
        PictureBox1.Name = "PictureBox1"
        PictureBox1.TabStop = False
        ' 
        ' lblistruzioni
        ' 
        resources.ApplyResources(lblistruzioni, "lblistruzioni")
        lblistruzioni.Name = "lblistruzioni"
        ' 
        ' ProgressBar1
        ' 
        resources.ApplyResources(ProgressBar1, "ProgressBar1")
        ProgressBar1.Name = "ProgressBar1"
        ProgressBar1.Step = 1
        ' 
        ' Label1
        ' 
        resources.ApplyResources(Label1, "Label1")
        Label1.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Label1.Name = "Label1"
        ' 
        ' Label2
        ' 
        resources.ApplyResources(Label2, "Label2")
        Label2.ForeColor = Color.Black
        Label2.Name = "Label2"
        ' 
        ' frmUpdate
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        ControlBox = False
        Controls.Add(Label2)
        Controls.Add(Label1)
        Controls.Add(ProgressBar1)
        Controls.Add(lblistruzioni)
        Controls.Add(PictureBox1)
        Controls.Add(txtnovita)
        Controls.Add(BtnOk)
        Controls.Add(BtnAnnulla)
        Controls.Add(lbldownloadstatus)
        Controls.Add(lblvernuova)
        Controls.Add(lblveratt)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Name = "frmUpdate"
        TopMost = True
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lblveratt As Label
    Friend WithEvents lblvernuova As Label
    Friend WithEvents lbldownloadstatus As Label
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents txtnovita As RichTextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblistruzioni As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
End Class
