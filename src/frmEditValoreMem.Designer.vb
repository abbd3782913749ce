<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditValoreMem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditValoreMem))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.gbTipoSV = New System.Windows.Forms.GroupBox()
        Me.rbSVDateTime = New System.Windows.Forms.RadioButton()
        Me.rbSVTipoOdd = New System.Windows.Forms.RadioButton()
        Me.rbSVTipoDec = New System.Windows.Forms.RadioButton()
        Me.rbSVTipoInt = New System.Windows.Forms.RadioButton()
        Me.rbSVTipoSTR = New System.Windows.Forms.RadioButton()
        Me.NUD_SV_Dec = New SyriRen.ctlUpDownStake()
        Me.txtSVValore = New System.Windows.Forms.TextBox()
        Me.NUD_SV_Int = New System.Windows.Forms.NumericUpDown()
        Me.DUD_SVOdd = New System.Windows.Forms.DomainUpDown()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.lblNome = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNota = New System.Windows.Forms.TextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.gbTipoSV.SuspendLayout()
        CType(Me.NUD_SV_Int, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'gbTipoSV
        '
        resources.ApplyResources(Me.gbTipoSV, "gbTipoSV")
        Me.gbTipoSV.Controls.Add(Me.rbSVDateTime)
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoOdd)
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoDec)
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoInt)
        Me.gbTipoSV.Controls.Add(Me.rbSVTipoSTR)
        Me.gbTipoSV.Name = "gbTipoSV"
        Me.gbTipoSV.TabStop = False
        '
        'rbSVDateTime
        '
        resources.ApplyResources(Me.rbSVDateTime, "rbSVDateTime")
        Me.rbSVDateTime.Name = "rbSVDateTime"
        Me.rbSVDateTime.UseVisualStyleBackColor = True
        '
        'rbSVTipoOdd
        '
        resources.ApplyResources(Me.rbSVTipoOdd, "rbSVTipoOdd")
        Me.rbSVTipoOdd.Name = "rbSVTipoOdd"
        Me.rbSVTipoOdd.UseVisualStyleBackColor = True
        '
        'rbSVTipoDec
        '
        resources.ApplyResources(Me.rbSVTipoDec, "rbSVTipoDec")
        Me.rbSVTipoDec.Checked = True
        Me.rbSVTipoDec.Name = "rbSVTipoDec"
        Me.rbSVTipoDec.TabStop = True
        Me.rbSVTipoDec.UseVisualStyleBackColor = True
        '
        'rbSVTipoInt
        '
        resources.ApplyResources(Me.rbSVTipoInt, "rbSVTipoInt")
        Me.rbSVTipoInt.Name = "rbSVTipoInt"
        Me.rbSVTipoInt.UseVisualStyleBackColor = True
        '
        'rbSVTipoSTR
        '
        resources.ApplyResources(Me.rbSVTipoSTR, "rbSVTipoSTR")
        Me.rbSVTipoSTR.Name = "rbSVTipoSTR"
        Me.rbSVTipoSTR.UseVisualStyleBackColor = True
        '
        'NUD_SV_Dec
        '
        Me.NUD_SV_Dec.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUD_SV_Dec, "NUD_SV_Dec")
        Me.NUD_SV_Dec.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NUD_SV_Dec.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.NUD_SV_Dec.Name = "NUD_SV_Dec"
        Me.NUD_SV_Dec.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'txtSVValore
        '
        resources.ApplyResources(Me.txtSVValore, "txtSVValore")
        Me.txtSVValore.Name = "txtSVValore"
        '
        'NUD_SV_Int
        '
        resources.ApplyResources(Me.NUD_SV_Int, "NUD_SV_Int")
        Me.NUD_SV_Int.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_SV_Int.Name = "NUD_SV_Int"
        '
        'DUD_SVOdd
        '
        resources.ApplyResources(Me.DUD_SVOdd, "DUD_SVOdd")
        Me.DUD_SVOdd.Name = "DUD_SVOdd"
        '
        'txtNome
        '
        resources.ApplyResources(Me.txtNome, "txtNome")
        Me.txtNome.Name = "txtNome"
        '
        'lblNome
        '
        resources.ApplyResources(Me.lblNome, "lblNome")
        Me.lblNome.Name = "lblNome"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtNota
        '
        resources.ApplyResources(Me.txtNota, "txtNota")
        Me.txtNota.Name = "txtNota"
        '
        'DateTimePicker1
        '
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Name = "DateTimePicker1"
        '
        'frmEditValoreMem
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNota)
        Me.Controls.Add(Me.lblNome)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.gbTipoSV)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.NUD_SV_Dec)
        Me.Controls.Add(Me.NUD_SV_Int)
        Me.Controls.Add(Me.DUD_SVOdd)
        Me.Controls.Add(Me.txtSVValore)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmEditValoreMem"
        Me.gbTipoSV.ResumeLayout(False)
        Me.gbTipoSV.PerformLayout()
        CType(Me.NUD_SV_Int, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents gbTipoSV As GroupBox
    Friend WithEvents rbSVTipoOdd As RadioButton
    Friend WithEvents rbSVTipoDec As RadioButton
    Friend WithEvents rbSVTipoInt As RadioButton
    Friend WithEvents rbSVTipoSTR As RadioButton
    Friend WithEvents NUD_SV_Dec As ctlUpDownStake
    Friend WithEvents txtSVValore As TextBox
    Friend WithEvents NUD_SV_Int As NumericUpDown
    Friend WithEvents DUD_SVOdd As DomainUpDown
    Friend WithEvents txtNome As TextBox
    Friend WithEvents lblNome As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtNota As TextBox
    Friend WithEvents rbSVDateTime As RadioButton
    Friend WithEvents DateTimePicker1 As DateTimePicker
End Class
