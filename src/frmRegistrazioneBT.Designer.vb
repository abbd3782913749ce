<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRegistrazioneBT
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
    'Può essere modificata in  Progettazione Windows Form.  
    'Non modificarla tramite l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistrazioneBT))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.TxtConferma = New System.Windows.Forms.TextBox()
        Me.chkConferma = New System.Windows.Forms.CheckBox()
        Me.BtnLeggiCondizioni = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtPromoCode = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbToken = New System.Windows.Forms.RadioButton()
        Me.rbProva = New System.Windows.Forms.RadioButton()
        Me.gbemail = New System.Windows.Forms.GroupBox()
        Me.lblErroreEmail = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.gbemail.SuspendLayout()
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
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtEmail
        '
        resources.ApplyResources(Me.txtEmail, "txtEmail")
        Me.txtEmail.Name = "txtEmail"
        '
        'TxtConferma
        '
        resources.ApplyResources(Me.TxtConferma, "TxtConferma")
        Me.TxtConferma.Name = "TxtConferma"
        Me.TxtConferma.ShortcutsEnabled = False
        '
        'chkConferma
        '
        resources.ApplyResources(Me.chkConferma, "chkConferma")
        Me.chkConferma.Name = "chkConferma"
        Me.chkConferma.UseVisualStyleBackColor = True
        '
        'BtnLeggiCondizioni
        '
        resources.ApplyResources(Me.BtnLeggiCondizioni, "BtnLeggiCondizioni")
        Me.BtnLeggiCondizioni.Name = "BtnLeggiCondizioni"
        Me.BtnLeggiCondizioni.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.txtPromoCode)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCode)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.rbToken)
        Me.GroupBox1.Controls.Add(Me.rbProva)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtPromoCode
        '
        resources.ApplyResources(Me.txtPromoCode, "txtPromoCode")
        Me.txtPromoCode.Name = "txtPromoCode"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtCode
        '
        resources.ApplyResources(Me.txtCode, "txtCode")
        Me.txtCode.Name = "txtCode"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'rbToken
        '
        resources.ApplyResources(Me.rbToken, "rbToken")
        Me.rbToken.Name = "rbToken"
        Me.rbToken.UseVisualStyleBackColor = True
        '
        'rbProva
        '
        resources.ApplyResources(Me.rbProva, "rbProva")
        Me.rbProva.Checked = True
        Me.rbProva.Name = "rbProva"
        Me.rbProva.TabStop = True
        Me.rbProva.UseVisualStyleBackColor = True
        '
        'gbemail
        '
        resources.ApplyResources(Me.gbemail, "gbemail")
        Me.gbemail.Controls.Add(Me.lblErroreEmail)
        Me.gbemail.Controls.Add(Me.txtEmail)
        Me.gbemail.Controls.Add(Me.Label1)
        Me.gbemail.Controls.Add(Me.Label2)
        Me.gbemail.Controls.Add(Me.TxtConferma)
        Me.gbemail.Name = "gbemail"
        Me.gbemail.TabStop = False
        '
        'lblErroreEmail
        '
        resources.ApplyResources(Me.lblErroreEmail, "lblErroreEmail")
        Me.lblErroreEmail.ForeColor = System.Drawing.Color.Red
        Me.lblErroreEmail.Name = "lblErroreEmail"
        '
        'frmRegistrazioneBT
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.gbemail)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnLeggiCondizioni)
        Me.Controls.Add(Me.chkConferma)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmRegistrazioneBT"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbemail.ResumeLayout(False)
        Me.gbemail.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnAnnulla As Windows.Forms.Button
    Friend WithEvents BtnOk As Windows.Forms.Button
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents txtEmail As Windows.Forms.TextBox
    Friend WithEvents TxtConferma As Windows.Forms.TextBox
    Friend WithEvents chkConferma As Windows.Forms.CheckBox
    Friend WithEvents BtnLeggiCondizioni As Windows.Forms.Button
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents txtCode As Windows.Forms.TextBox
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents rbToken As Windows.Forms.RadioButton
    Friend WithEvents rbProva As Windows.Forms.RadioButton
    Friend WithEvents gbemail As Windows.Forms.GroupBox
    Friend WithEvents lblErroreEmail As Windows.Forms.Label
    Friend WithEvents txtPromoCode As Windows.Forms.TextBox
    Friend WithEvents Label4 As Windows.Forms.Label
End Class
