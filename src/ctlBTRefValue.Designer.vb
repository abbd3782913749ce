<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlBTRefValue
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlBTRefValue))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.txtFormula = New System.Windows.Forms.TextBox()
        Me.cmbValorePredef = New System.Windows.Forms.ComboBox()
        Me.rbFormula = New System.Windows.Forms.RadioButton()
        Me.rbValorePredefinito = New System.Windows.Forms.RadioButton()
        Me.rbValoreFisso = New System.Windows.Forms.RadioButton()
        Me.DUD_Quota = New System.Windows.Forms.DomainUpDown()
        Me.NUD_ValoreRiferimento = New SyriRen.ctlUpDownStake()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.lblCurrency)
        Me.GroupBox1.Controls.Add(Me.txtFormula)
        Me.GroupBox1.Controls.Add(Me.cmbValorePredef)
        Me.GroupBox1.Controls.Add(Me.rbFormula)
        Me.GroupBox1.Controls.Add(Me.rbValorePredefinito)
        Me.GroupBox1.Controls.Add(Me.rbValoreFisso)
        Me.GroupBox1.Controls.Add(Me.NUD_ValoreRiferimento)
        Me.GroupBox1.Controls.Add(Me.DUD_Quota)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'lblCurrency
        '
        resources.ApplyResources(Me.lblCurrency, "lblCurrency")
        Me.lblCurrency.Name = "lblCurrency"
        '
        'txtFormula
        '
        resources.ApplyResources(Me.txtFormula, "txtFormula")
        Me.txtFormula.Name = "txtFormula"
        '
        'cmbValorePredef
        '
        resources.ApplyResources(Me.cmbValorePredef, "cmbValorePredef")
        Me.cmbValorePredef.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbValorePredef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValorePredef.FormattingEnabled = True
        Me.cmbValorePredef.Name = "cmbValorePredef"
        '
        'rbFormula
        '
        resources.ApplyResources(Me.rbFormula, "rbFormula")
        Me.rbFormula.Name = "rbFormula"
        Me.rbFormula.UseVisualStyleBackColor = True
        '
        'rbValorePredefinito
        '
        resources.ApplyResources(Me.rbValorePredefinito, "rbValorePredefinito")
        Me.rbValorePredefinito.Name = "rbValorePredefinito"
        Me.rbValorePredefinito.UseVisualStyleBackColor = True
        '
        'rbValoreFisso
        '
        resources.ApplyResources(Me.rbValoreFisso, "rbValoreFisso")
        Me.rbValoreFisso.Checked = True
        Me.rbValoreFisso.Name = "rbValoreFisso"
        Me.rbValoreFisso.TabStop = True
        Me.rbValoreFisso.UseVisualStyleBackColor = True
        '
        'DUD_Quota
        '
        resources.ApplyResources(Me.DUD_Quota, "DUD_Quota")
        Me.DUD_Quota.Name = "DUD_Quota"
        '
        'NUD_ValoreRiferimento
        '
        Me.NUD_ValoreRiferimento.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUD_ValoreRiferimento, "NUD_ValoreRiferimento")
        Me.NUD_ValoreRiferimento.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NUD_ValoreRiferimento.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.NUD_ValoreRiferimento.Name = "NUD_ValoreRiferimento"
        Me.NUD_ValoreRiferimento.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'ctlBTRefValue
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ctlBTRefValue"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbValoreFisso As RadioButton
    Friend WithEvents rbValorePredefinito As RadioButton
    Friend WithEvents txtFormula As TextBox
    Friend WithEvents cmbValorePredef As ComboBox
    Friend WithEvents rbFormula As RadioButton
    Friend WithEvents NUD_ValoreRiferimento As ctlUpDownStake
    Friend WithEvents DUD_Quota As DomainUpDown
    Friend WithEvents lblCurrency As Label
End Class
