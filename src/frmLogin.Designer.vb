<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.BtnLogin = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.chkRicordaUsername = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbEndpoint = New System.Windows.Forms.ComboBox()
        Me.lblEndpoint = New System.Windows.Forms.Label()
        Me.chkShowPW = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkSimulationMode = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkDarkMode = New System.Windows.Forms.CheckBox()
        Me.lblReconn = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnLogin
        '
        resources.ApplyResources(Me.BtnLogin, "BtnLogin")
        Me.BtnLogin.Name = "BtnLogin"
        Me.BtnLogin.UseVisualStyleBackColor = True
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
        'txtUser
        '
        Me.txtUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtUser, "txtUser")
        Me.txtUser.Name = "txtUser"
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'chkRicordaUsername
        '
        resources.ApplyResources(Me.chkRicordaUsername, "chkRicordaUsername")
        Me.chkRicordaUsername.Name = "chkRicordaUsername"
        Me.chkRicordaUsername.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbEndpoint)
        Me.GroupBox1.Controls.Add(Me.lblEndpoint)
        Me.GroupBox1.Controls.Add(Me.chkShowPW)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkRicordaUsername)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtUser)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'cmbEndpoint
        '
        Me.cmbEndpoint.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbEndpoint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEndpoint.FormattingEnabled = True
        resources.ApplyResources(Me.cmbEndpoint, "cmbEndpoint")
        Me.cmbEndpoint.Name = "cmbEndpoint"
        '
        'lblEndpoint
        '
        resources.ApplyResources(Me.lblEndpoint, "lblEndpoint")
        Me.lblEndpoint.Name = "lblEndpoint"
        '
        'chkShowPW
        '
        resources.ApplyResources(Me.chkShowPW, "chkShowPW")
        Me.chkShowPW.Name = "chkShowPW"
        Me.chkShowPW.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "hide")
        Me.ImageList1.Images.SetKeyName(1, "show")
        '
        'chkSimulationMode
        '
        resources.ApplyResources(Me.chkSimulationMode, "chkSimulationMode")
        Me.chkSimulationMode.Name = "chkSimulationMode"
        Me.chkSimulationMode.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkDarkMode)
        Me.GroupBox2.Controls.Add(Me.chkSimulationMode)
        Me.GroupBox2.Controls.Add(Me.lblReconn)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'chkDarkMode
        '
        resources.ApplyResources(Me.chkDarkMode, "chkDarkMode")
        Me.chkDarkMode.Name = "chkDarkMode"
        Me.chkDarkMode.UseVisualStyleBackColor = True
        '
        'lblReconn
        '
        resources.ApplyResources(Me.lblReconn, "lblReconn")
        Me.lblReconn.Name = "lblReconn"
        '
        'frmLogin
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.BtnLogin)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLogin"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnLogin As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtUser As TextBox
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents chkRicordaUsername As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents chkShowPW As CheckBox
    Friend WithEvents cmbEndpoint As ComboBox
    Friend WithEvents lblEndpoint As Label
    Friend WithEvents chkSimulationMode As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkDarkMode As CheckBox
    Friend WithEvents lblReconn As Label
End Class
