<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRangeQuote
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlRangeQuote))
        Me.PanelQuota2 = New System.Windows.Forms.Panel()
        Me.txtNomeSV2 = New System.Windows.Forms.TextBox()
        Me.CmbSVDove2 = New System.Windows.Forms.ComboBox()
        Me.chkScPr_NonAbb2 = New System.Windows.Forms.CheckBox()
        Me.chkScPr_Parz2 = New System.Windows.Forms.CheckBox()
        Me.chkScPr_Tot2 = New System.Windows.Forms.CheckBox()
        Me.lblA = New System.Windows.Forms.Label()
        Me.CmbDeltaTipo2 = New System.Windows.Forms.ComboBox()
        Me.NUP_Dec_2 = New System.Windows.Forms.NumericUpDown()
        Me.NUP_Ticks_2 = New System.Windows.Forms.NumericUpDown()
        Me.DUD_Quota2 = New System.Windows.Forms.DomainUpDown()
        Me.lblquota_2 = New System.Windows.Forms.Label()
        Me.CmbPiuMeno2 = New System.Windows.Forms.ComboBox()
        Me.cmbScommPrecPB2 = New System.Windows.Forms.ComboBox()
        Me.txtFormulaQ2 = New System.Windows.Forms.TextBox()
        Me.cmbQuotaVP2 = New System.Windows.Forms.ComboBox()
        Me.cmbScommPrec2 = New System.Windows.Forms.ComboBox()
        Me.cmbTipoQuota_A = New System.Windows.Forms.ComboBox()
        Me.chkEscludiMieSc2 = New System.Windows.Forms.CheckBox()
        Me.PanelQuota1 = New System.Windows.Forms.Panel()
        Me.txtNomeSV1 = New System.Windows.Forms.TextBox()
        Me.CmbSVDove1 = New System.Windows.Forms.ComboBox()
        Me.chkScPr_NonAbb1 = New System.Windows.Forms.CheckBox()
        Me.chkScPr_Parz1 = New System.Windows.Forms.CheckBox()
        Me.lblDa = New System.Windows.Forms.Label()
        Me.NUP_Dec_1 = New System.Windows.Forms.NumericUpDown()
        Me.NUP_Ticks_1 = New System.Windows.Forms.NumericUpDown()
        Me.chkScPr_Tot1 = New System.Windows.Forms.CheckBox()
        Me.cmbTipoQuota_DA = New System.Windows.Forms.ComboBox()
        Me.cmbScommPrecPB1 = New System.Windows.Forms.ComboBox()
        Me.DUD_Quota1 = New System.Windows.Forms.DomainUpDown()
        Me.lblquota_1 = New System.Windows.Forms.Label()
        Me.CmbPiuMeno1 = New System.Windows.Forms.ComboBox()
        Me.CmbDeltaTipo1 = New System.Windows.Forms.ComboBox()
        Me.txtFormulaQ1 = New System.Windows.Forms.TextBox()
        Me.cmbQuotaVP1 = New System.Windows.Forms.ComboBox()
        Me.cmbScommPrec1 = New System.Windows.Forms.ComboBox()
        Me.chkEscludiMieSc1 = New System.Windows.Forms.CheckBox()
        Me.rbQuoteRange = New System.Windows.Forms.RadioButton()
        Me.rbQuoteSingola = New System.Windows.Forms.RadioButton()
        Me.rbQuoteQualsiasi = New System.Windows.Forms.RadioButton()
        Me.PanelQuota2.SuspendLayout()
        CType(Me.NUP_Dec_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUP_Ticks_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelQuota1.SuspendLayout()
        CType(Me.NUP_Dec_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUP_Ticks_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelQuota2
        '
        resources.ApplyResources(Me.PanelQuota2, "PanelQuota2")
        Me.PanelQuota2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelQuota2.Controls.Add(Me.txtNomeSV2)
        Me.PanelQuota2.Controls.Add(Me.CmbSVDove2)
        Me.PanelQuota2.Controls.Add(Me.chkScPr_NonAbb2)
        Me.PanelQuota2.Controls.Add(Me.chkScPr_Parz2)
        Me.PanelQuota2.Controls.Add(Me.chkScPr_Tot2)
        Me.PanelQuota2.Controls.Add(Me.lblA)
        Me.PanelQuota2.Controls.Add(Me.CmbDeltaTipo2)
        Me.PanelQuota2.Controls.Add(Me.NUP_Dec_2)
        Me.PanelQuota2.Controls.Add(Me.NUP_Ticks_2)
        Me.PanelQuota2.Controls.Add(Me.DUD_Quota2)
        Me.PanelQuota2.Controls.Add(Me.lblquota_2)
        Me.PanelQuota2.Controls.Add(Me.CmbPiuMeno2)
        Me.PanelQuota2.Controls.Add(Me.cmbScommPrecPB2)
        Me.PanelQuota2.Controls.Add(Me.txtFormulaQ2)
        Me.PanelQuota2.Controls.Add(Me.cmbQuotaVP2)
        Me.PanelQuota2.Controls.Add(Me.cmbScommPrec2)
        Me.PanelQuota2.Controls.Add(Me.cmbTipoQuota_A)
        Me.PanelQuota2.Controls.Add(Me.chkEscludiMieSc2)
        Me.PanelQuota2.Name = "PanelQuota2"
        '
        'txtNomeSV2
        '
        resources.ApplyResources(Me.txtNomeSV2, "txtNomeSV2")
        Me.txtNomeSV2.Name = "txtNomeSV2"
        '
        'CmbSVDove2
        '
        Me.CmbSVDove2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmbSVDove2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSVDove2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbSVDove2, "CmbSVDove2")
        Me.CmbSVDove2.FormattingEnabled = True
        Me.CmbSVDove2.Name = "CmbSVDove2"
        '
        'chkScPr_NonAbb2
        '
        resources.ApplyResources(Me.chkScPr_NonAbb2, "chkScPr_NonAbb2")
        Me.chkScPr_NonAbb2.Name = "chkScPr_NonAbb2"
        Me.chkScPr_NonAbb2.UseVisualStyleBackColor = True
        '
        'chkScPr_Parz2
        '
        resources.ApplyResources(Me.chkScPr_Parz2, "chkScPr_Parz2")
        Me.chkScPr_Parz2.Name = "chkScPr_Parz2"
        Me.chkScPr_Parz2.UseVisualStyleBackColor = True
        '
        'chkScPr_Tot2
        '
        resources.ApplyResources(Me.chkScPr_Tot2, "chkScPr_Tot2")
        Me.chkScPr_Tot2.Name = "chkScPr_Tot2"
        Me.chkScPr_Tot2.UseVisualStyleBackColor = True
        '
        'lblA
        '
        resources.ApplyResources(Me.lblA, "lblA")
        Me.lblA.Name = "lblA"
        '
        'CmbDeltaTipo2
        '
        resources.ApplyResources(Me.CmbDeltaTipo2, "CmbDeltaTipo2")
        Me.CmbDeltaTipo2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbDeltaTipo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDeltaTipo2.FormattingEnabled = True
        Me.CmbDeltaTipo2.Name = "CmbDeltaTipo2"
        '
        'NUP_Dec_2
        '
        Me.NUP_Dec_2.DecimalPlaces = 2
        resources.ApplyResources(Me.NUP_Dec_2, "NUP_Dec_2")
        Me.NUP_Dec_2.Name = "NUP_Dec_2"
        '
        'NUP_Ticks_2
        '
        resources.ApplyResources(Me.NUP_Ticks_2, "NUP_Ticks_2")
        Me.NUP_Ticks_2.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        Me.NUP_Ticks_2.Name = "NUP_Ticks_2"
        '
        'DUD_Quota2
        '
        resources.ApplyResources(Me.DUD_Quota2, "DUD_Quota2")
        Me.DUD_Quota2.Name = "DUD_Quota2"
        '
        'lblquota_2
        '
        resources.ApplyResources(Me.lblquota_2, "lblquota_2")
        Me.lblquota_2.Name = "lblquota_2"
        '
        'CmbPiuMeno2
        '
        Me.CmbPiuMeno2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPiuMeno2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPiuMeno2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuMeno2, "CmbPiuMeno2")
        Me.CmbPiuMeno2.Name = "CmbPiuMeno2"
        '
        'cmbScommPrecPB2
        '
        Me.cmbScommPrecPB2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbScommPrecPB2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbScommPrecPB2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbScommPrecPB2, "cmbScommPrecPB2")
        Me.cmbScommPrecPB2.FormattingEnabled = True
        Me.cmbScommPrecPB2.Name = "cmbScommPrecPB2"
        '
        'txtFormulaQ2
        '
        resources.ApplyResources(Me.txtFormulaQ2, "txtFormulaQ2")
        Me.txtFormulaQ2.Name = "txtFormulaQ2"
        '
        'cmbQuotaVP2
        '
        Me.cmbQuotaVP2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbQuotaVP2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuotaVP2.FormattingEnabled = True
        resources.ApplyResources(Me.cmbQuotaVP2, "cmbQuotaVP2")
        Me.cmbQuotaVP2.Name = "cmbQuotaVP2"
        '
        'cmbScommPrec2
        '
        Me.cmbScommPrec2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbScommPrec2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbScommPrec2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbScommPrec2, "cmbScommPrec2")
        Me.cmbScommPrec2.FormattingEnabled = True
        Me.cmbScommPrec2.Name = "cmbScommPrec2"
        '
        'cmbTipoQuota_A
        '
        Me.cmbTipoQuota_A.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTipoQuota_A.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbTipoQuota_A, "cmbTipoQuota_A")
        Me.cmbTipoQuota_A.FormattingEnabled = True
        Me.cmbTipoQuota_A.Name = "cmbTipoQuota_A"
        '
        'chkEscludiMieSc2
        '
        resources.ApplyResources(Me.chkEscludiMieSc2, "chkEscludiMieSc2")
        Me.chkEscludiMieSc2.Name = "chkEscludiMieSc2"
        Me.chkEscludiMieSc2.UseVisualStyleBackColor = True
        '
        'PanelQuota1
        '
        resources.ApplyResources(Me.PanelQuota1, "PanelQuota1")
        Me.PanelQuota1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelQuota1.Controls.Add(Me.txtNomeSV1)
        Me.PanelQuota1.Controls.Add(Me.CmbSVDove1)
        Me.PanelQuota1.Controls.Add(Me.chkScPr_NonAbb1)
        Me.PanelQuota1.Controls.Add(Me.chkScPr_Parz1)
        Me.PanelQuota1.Controls.Add(Me.lblDa)
        Me.PanelQuota1.Controls.Add(Me.NUP_Dec_1)
        Me.PanelQuota1.Controls.Add(Me.NUP_Ticks_1)
        Me.PanelQuota1.Controls.Add(Me.chkScPr_Tot1)
        Me.PanelQuota1.Controls.Add(Me.cmbTipoQuota_DA)
        Me.PanelQuota1.Controls.Add(Me.cmbScommPrecPB1)
        Me.PanelQuota1.Controls.Add(Me.DUD_Quota1)
        Me.PanelQuota1.Controls.Add(Me.lblquota_1)
        Me.PanelQuota1.Controls.Add(Me.CmbPiuMeno1)
        Me.PanelQuota1.Controls.Add(Me.CmbDeltaTipo1)
        Me.PanelQuota1.Controls.Add(Me.txtFormulaQ1)
        Me.PanelQuota1.Controls.Add(Me.cmbQuotaVP1)
        Me.PanelQuota1.Controls.Add(Me.cmbScommPrec1)
        Me.PanelQuota1.Controls.Add(Me.chkEscludiMieSc1)
        Me.PanelQuota1.Name = "PanelQuota1"
        '
        'txtNomeSV1
        '
        resources.ApplyResources(Me.txtNomeSV1, "txtNomeSV1")
        Me.txtNomeSV1.Name = "txtNomeSV1"
        '
        'CmbSVDove1
        '
        Me.CmbSVDove1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmbSVDove1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbSVDove1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbSVDove1, "CmbSVDove1")
        Me.CmbSVDove1.FormattingEnabled = True
        Me.CmbSVDove1.Name = "CmbSVDove1"
        '
        'chkScPr_NonAbb1
        '
        resources.ApplyResources(Me.chkScPr_NonAbb1, "chkScPr_NonAbb1")
        Me.chkScPr_NonAbb1.Name = "chkScPr_NonAbb1"
        Me.chkScPr_NonAbb1.UseVisualStyleBackColor = True
        '
        'chkScPr_Parz1
        '
        resources.ApplyResources(Me.chkScPr_Parz1, "chkScPr_Parz1")
        Me.chkScPr_Parz1.Name = "chkScPr_Parz1"
        Me.chkScPr_Parz1.UseVisualStyleBackColor = True
        '
        'lblDa
        '
        resources.ApplyResources(Me.lblDa, "lblDa")
        Me.lblDa.Name = "lblDa"
        '
        'NUP_Dec_1
        '
        Me.NUP_Dec_1.DecimalPlaces = 2
        resources.ApplyResources(Me.NUP_Dec_1, "NUP_Dec_1")
        Me.NUP_Dec_1.Name = "NUP_Dec_1"
        '
        'NUP_Ticks_1
        '
        resources.ApplyResources(Me.NUP_Ticks_1, "NUP_Ticks_1")
        Me.NUP_Ticks_1.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        Me.NUP_Ticks_1.Name = "NUP_Ticks_1"
        '
        'chkScPr_Tot1
        '
        resources.ApplyResources(Me.chkScPr_Tot1, "chkScPr_Tot1")
        Me.chkScPr_Tot1.Name = "chkScPr_Tot1"
        Me.chkScPr_Tot1.UseVisualStyleBackColor = True
        '
        'cmbTipoQuota_DA
        '
        Me.cmbTipoQuota_DA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTipoQuota_DA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbTipoQuota_DA, "cmbTipoQuota_DA")
        Me.cmbTipoQuota_DA.FormattingEnabled = True
        Me.cmbTipoQuota_DA.Name = "cmbTipoQuota_DA"
        '
        'cmbScommPrecPB1
        '
        Me.cmbScommPrecPB1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbScommPrecPB1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbScommPrecPB1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbScommPrecPB1, "cmbScommPrecPB1")
        Me.cmbScommPrecPB1.FormattingEnabled = True
        Me.cmbScommPrecPB1.Name = "cmbScommPrecPB1"
        '
        'DUD_Quota1
        '
        resources.ApplyResources(Me.DUD_Quota1, "DUD_Quota1")
        Me.DUD_Quota1.Name = "DUD_Quota1"
        '
        'lblquota_1
        '
        resources.ApplyResources(Me.lblquota_1, "lblquota_1")
        Me.lblquota_1.Name = "lblquota_1"
        '
        'CmbPiuMeno1
        '
        Me.CmbPiuMeno1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPiuMeno1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPiuMeno1.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPiuMeno1, "CmbPiuMeno1")
        Me.CmbPiuMeno1.Name = "CmbPiuMeno1"
        '
        'CmbDeltaTipo1
        '
        resources.ApplyResources(Me.CmbDeltaTipo1, "CmbDeltaTipo1")
        Me.CmbDeltaTipo1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbDeltaTipo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDeltaTipo1.FormattingEnabled = True
        Me.CmbDeltaTipo1.Name = "CmbDeltaTipo1"
        '
        'txtFormulaQ1
        '
        resources.ApplyResources(Me.txtFormulaQ1, "txtFormulaQ1")
        Me.txtFormulaQ1.Name = "txtFormulaQ1"
        '
        'cmbQuotaVP1
        '
        Me.cmbQuotaVP1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbQuotaVP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuotaVP1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbQuotaVP1, "cmbQuotaVP1")
        Me.cmbQuotaVP1.Name = "cmbQuotaVP1"
        '
        'cmbScommPrec1
        '
        Me.cmbScommPrec1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbScommPrec1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbScommPrec1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbScommPrec1, "cmbScommPrec1")
        Me.cmbScommPrec1.FormattingEnabled = True
        Me.cmbScommPrec1.Name = "cmbScommPrec1"
        '
        'chkEscludiMieSc1
        '
        resources.ApplyResources(Me.chkEscludiMieSc1, "chkEscludiMieSc1")
        Me.chkEscludiMieSc1.Name = "chkEscludiMieSc1"
        Me.chkEscludiMieSc1.UseVisualStyleBackColor = True
        '
        'rbQuoteRange
        '
        resources.ApplyResources(Me.rbQuoteRange, "rbQuoteRange")
        Me.rbQuoteRange.Name = "rbQuoteRange"
        Me.rbQuoteRange.UseVisualStyleBackColor = True
        '
        'rbQuoteSingola
        '
        resources.ApplyResources(Me.rbQuoteSingola, "rbQuoteSingola")
        Me.rbQuoteSingola.Name = "rbQuoteSingola"
        Me.rbQuoteSingola.UseVisualStyleBackColor = True
        '
        'rbQuoteQualsiasi
        '
        resources.ApplyResources(Me.rbQuoteQualsiasi, "rbQuoteQualsiasi")
        Me.rbQuoteQualsiasi.Checked = True
        Me.rbQuoteQualsiasi.Name = "rbQuoteQualsiasi"
        Me.rbQuoteQualsiasi.TabStop = True
        Me.rbQuoteQualsiasi.UseVisualStyleBackColor = True
        '
        'ctlRangeQuote
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelQuota2)
        Me.Controls.Add(Me.PanelQuota1)
        Me.Controls.Add(Me.rbQuoteRange)
        Me.Controls.Add(Me.rbQuoteSingola)
        Me.Controls.Add(Me.rbQuoteQualsiasi)
        Me.Name = "ctlRangeQuote"
        Me.PanelQuota2.ResumeLayout(False)
        Me.PanelQuota2.PerformLayout()
        CType(Me.NUP_Dec_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUP_Ticks_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelQuota1.ResumeLayout(False)
        Me.PanelQuota1.PerformLayout()
        CType(Me.NUP_Dec_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUP_Ticks_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelQuota2 As Panel
    Friend WithEvents chkScPr_NonAbb2 As CheckBox
    Friend WithEvents chkScPr_Parz2 As CheckBox
    Friend WithEvents chkScPr_Tot2 As CheckBox
    Friend WithEvents CmbDeltaTipo2 As ComboBox
    Friend WithEvents cmbTipoQuota_A As ComboBox
    Friend WithEvents lblA As Label
    Friend WithEvents NUP_Dec_2 As NumericUpDown
    Friend WithEvents cmbScommPrecPB2 As ComboBox
    Friend WithEvents NUP_Ticks_2 As NumericUpDown
    Friend WithEvents DUD_Quota2 As DomainUpDown
    Friend WithEvents txtFormulaQ2 As TextBox
    Friend WithEvents cmbQuotaVP2 As ComboBox
    Friend WithEvents cmbScommPrec2 As ComboBox
    Friend WithEvents CmbPiuMeno2 As ComboBox
    Friend WithEvents lblquota_2 As Label
    Friend WithEvents chkEscludiMieSc2 As CheckBox
    Friend WithEvents PanelQuota1 As Panel
    Friend WithEvents chkScPr_NonAbb1 As CheckBox
    Friend WithEvents chkScPr_Parz1 As CheckBox
    Friend WithEvents chkScPr_Tot1 As CheckBox
    Friend WithEvents cmbScommPrecPB1 As ComboBox
    Friend WithEvents CmbDeltaTipo1 As ComboBox
    Friend WithEvents cmbTipoQuota_DA As ComboBox
    Friend WithEvents lblDa As Label
    Friend WithEvents NUP_Dec_1 As NumericUpDown
    Friend WithEvents DUD_Quota1 As DomainUpDown
    Friend WithEvents NUP_Ticks_1 As NumericUpDown
    Friend WithEvents lblquota_1 As Label
    Friend WithEvents chkEscludiMieSc1 As CheckBox
    Friend WithEvents txtFormulaQ1 As TextBox
    Friend WithEvents cmbQuotaVP1 As ComboBox
    Friend WithEvents cmbScommPrec1 As ComboBox
    Friend WithEvents CmbPiuMeno1 As ComboBox
    Friend WithEvents rbQuoteRange As RadioButton
    Friend WithEvents rbQuoteSingola As RadioButton
    Friend WithEvents rbQuoteQualsiasi As RadioButton
    Friend WithEvents CmbSVDove2 As ComboBox
    Friend WithEvents CmbSVDove1 As ComboBox
    Friend WithEvents txtNomeSV2 As TextBox
    Friend WithEvents txtNomeSV1 As TextBox
End Class
