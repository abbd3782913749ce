<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmValorePredefinito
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValorePredefinito))
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.CmbTipo = New System.Windows.Forms.ComboBox()
        Me.lblNome = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.lblValore = New System.Windows.Forms.Label()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.DUD_Quota = New System.Windows.Forms.DomainUpDown()
        Me.lbleuro = New System.Windows.Forms.Label()
        Me.NUD_Stake = New SyriRen.ctlUpDownStake()
        Me.SuspendLayout()
        '
        'lblTipo
        '
        resources.ApplyResources(Me.lblTipo, "lblTipo")
        Me.lblTipo.Name = "lblTipo"
        '
        'CmbTipo
        '
        Me.CmbTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipo.FormattingEnabled = True
        resources.ApplyResources(Me.CmbTipo, "CmbTipo")
        Me.CmbTipo.Name = "CmbTipo"
        '
        'lblNome
        '
        resources.ApplyResources(Me.lblNome, "lblNome")
        Me.lblNome.Name = "lblNome"
        '
        'txtNome
        '
        resources.ApplyResources(Me.txtNome, "txtNome")
        Me.txtNome.Name = "txtNome"
        '
        'lblValore
        '
        resources.ApplyResources(Me.lblValore, "lblValore")
        Me.lblValore.Name = "lblValore"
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
        'DUD_Quota
        '
        resources.ApplyResources(Me.DUD_Quota, "DUD_Quota")
        Me.DUD_Quota.Name = "DUD_Quota"
        '
        'lbleuro
        '
        resources.ApplyResources(Me.lbleuro, "lbleuro")
        Me.lbleuro.Name = "lbleuro"
        '
        'NUD_Stake
        '
        Me.NUD_Stake.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUD_Stake, "NUD_Stake")
        Me.NUD_Stake.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_Stake.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.NUD_Stake.Name = "NUD_Stake"
        Me.NUD_Stake.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'frmValorePredefinito
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.NUD_Stake)
        Me.Controls.Add(Me.lbleuro)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.lblValore)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.lblNome)
        Me.Controls.Add(Me.CmbTipo)
        Me.Controls.Add(Me.lblTipo)
        Me.Controls.Add(Me.DUD_Quota)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmValorePredefinito"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTipo As Label
    Friend WithEvents CmbTipo As ComboBox
    Friend WithEvents lblNome As Label
    Friend WithEvents txtNome As TextBox
    Friend WithEvents lblValore As Label
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents DUD_Quota As DomainUpDown
    Friend WithEvents lbleuro As Label
    Friend WithEvents NUD_Stake As ctlUpDownStake
End Class
