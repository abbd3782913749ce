<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMMQuota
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMMQuota))
        BtnAnnulla = New Button()
        BtnOk = New Button()
        Label1 = New Label()
        DUD_Quota = New DomainUpDown()
        SuspendLayout()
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
        ' Label1
        ' 
        resources.ApplyResources(Label1, "Label1")
        Label1.Name = "Label1"
        ' 
        ' DUD_Quota
        ' 
        resources.ApplyResources(DUD_Quota, "DUD_Quota")
        DUD_Quota.Name = "DUD_Quota"
        ' 
        ' frmMMQuota
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = BtnAnnulla
        ControlBox = False
        Controls.Add(DUD_Quota)
        Controls.Add(Label1)
        Controls.Add(BtnAnnulla)
        Controls.Add(BtnOk)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmMMQuota"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents DUD_Quota As DomainUpDown
End Class
