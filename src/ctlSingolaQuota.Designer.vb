<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlSingolaQuota
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlSingolaQuota))
        chkScPr_NonAbb = New CheckBox()
        chkScPr_Parz = New CheckBox()
        chkScPr_Tot = New CheckBox()
        cmbScommPrecPB = New ComboBox()
        CmbDeltaTipo = New ComboBox()
        NUP_Ticks = New NumericUpDown()
        cmbTipoQuota = New ComboBox()
        DUD_Quota = New DomainUpDown()
        lblquota = New Label()
        NUP_Dec = New NumericUpDown()
        chkPiazzaEscludiMieSc = New CheckBox()
        txtFormulaQuota = New TextBox()
        cmbQuotaVP = New ComboBox()
        cmbScommPrec = New ComboBox()
        CmbPiuMeno = New ComboBox()
        CmbSVDove = New ComboBox()
        txtNomeSV = New TextBox()
        CType(NUP_Ticks, ComponentModel.ISupportInitialize).BeginInit()
        CType(NUP_Dec, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' chkScPr_NonAbb
        ' 
        resources.ApplyResources(chkScPr_NonAbb, "chkScPr_NonAbb")
        chkScPr_NonAbb.Name = "chkScPr_NonAbb"
        chkScPr_NonAbb.UseVisualStyleBackColor = True
        ' 
        ' chkScPr_Parz
        ' 
        resources.ApplyResources(chkScPr_Parz, "chkScPr_Parz")
        chkScPr_Parz.Name = "chkScPr_Parz"
        chkScPr_Parz.UseVisualStyleBackColor = True
        ' 
        ' chkScPr_Tot
        ' 
        resources.ApplyResources(chkScPr_Tot, "chkScPr_Tot")
        chkScPr_Tot.Name = "chkScPr_Tot"
        chkScPr_Tot.UseVisualStyleBackColor = True
        ' 
        ' cmbScommPrecPB
        ' 
        cmbScommPrecPB.BackColor = Color.FromArgb(CByte(192), CByte(255), CByte(192))
        cmbScommPrecPB.DrawMode = DrawMode.OwnerDrawFixed
        cmbScommPrecPB.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(cmbScommPrecPB, "cmbScommPrecPB")
        cmbScommPrecPB.FormattingEnabled = True
        cmbScommPrecPB.Name = "cmbScommPrecPB"
        ' 
        ' CmbDeltaTipo
        ' 
        CmbDeltaTipo.DrawMode = DrawMode.OwnerDrawFixed
        CmbDeltaTipo.DropDownStyle = ComboBoxStyle.DropDownList
        CmbDeltaTipo.FormattingEnabled = True
        resources.ApplyResources(CmbDeltaTipo, "CmbDeltaTipo")
        CmbDeltaTipo.Name = "CmbDeltaTipo"
        ' 
        ' NUP_Ticks
        ' 
        resources.ApplyResources(NUP_Ticks, "NUP_Ticks")
        NUP_Ticks.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        NUP_Ticks.Name = "NUP_Ticks"
        ' 
        ' cmbTipoQuota
        ' 
        cmbTipoQuota.DrawMode = DrawMode.OwnerDrawFixed
        cmbTipoQuota.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(cmbTipoQuota, "cmbTipoQuota")
        cmbTipoQuota.FormattingEnabled = True
        cmbTipoQuota.Name = "cmbTipoQuota"
        ' 
        ' DUD_Quota
        ' 
        resources.ApplyResources(DUD_Quota, "DUD_Quota")
        DUD_Quota.Name = "DUD_Quota"
        ' 
        ' lblquota
        ' 
        resources.ApplyResources(lblquota, "lblquota")
        lblquota.Name = "lblquota"
        ' 
        ' NUP_Dec
        ' 
        NUP_Dec.DecimalPlaces = 2
        resources.ApplyResources(NUP_Dec, "NUP_Dec")
        NUP_Dec.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        NUP_Dec.Name = "NUP_Dec"
        ' 
        ' chkPiazzaEscludiMieSc
        ' 
        resources.ApplyResources(chkPiazzaEscludiMieSc, "chkPiazzaEscludiMieSc")
        chkPiazzaEscludiMieSc.Name = "chkPiazzaEscludiMieSc"
        chkPiazzaEscludiMieSc.UseVisualStyleBackColor = True
        ' 
        ' txtFormulaQuota
        ' 
        resources.ApplyResources(txtFormulaQuota, "txtFormulaQuota")
        txtFormulaQuota.Name = "txtFormulaQuota"
        ' 
        ' cmbQuotaVP
        ' 
        cmbQuotaVP.DrawMode = DrawMode.OwnerDrawFixed
        cmbQuotaVP.DropDownStyle = ComboBoxStyle.DropDownList
        cmbQuotaVP.FormattingEnabled = True
        resources.ApplyResources(cmbQuotaVP, "cmbQuotaVP")
        cmbQuotaVP.Name = "cmbQuotaVP"
        ' 
        ' cmbScommPrec
        ' 
        cmbScommPrec.BackColor = Color.FromArgb(CByte(192), CByte(255), CByte(192))
        cmbScommPrec.DrawMode = DrawMode.OwnerDrawFixed
        cmbScommPrec.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(cmbScommPrec, "cmbScommPrec")
        cmbScommPrec.FormattingEnabled = True
        cmbScommPrec.Name = "cmbScommPrec"
        ' 
        ' CmbPiuMeno
        ' 
        CmbPiuMeno.DrawMode = DrawMode.OwnerDrawFixed
        CmbPiuMeno.DropDownStyle = ComboBoxStyle.DropDownList
        CmbPiuMeno.FormattingEnabled = True
        resources.ApplyResources(CmbPiuMeno, "CmbPiuMeno")
        CmbPiuMeno.Name = "CmbPiuMeno"
        ' 
        ' CmbSVDove
        ' 
        CmbSVDove.BackColor = Color.FromArgb(CByte(192), CByte(255), CByte(192))
        CmbSVDove.DrawMode = DrawMode.OwnerDrawFixed
        CmbSVDove.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(CmbSVDove, "CmbSVDove")
        CmbSVDove.FormattingEnabled = True
        CmbSVDove.Name = "CmbSVDove"
        ' 
        ' txtNomeSV
        ' 
        resources.ApplyResources(txtNomeSV, "txtNomeSV")
        txtNomeSV.Name = "txtNomeSV"
        ' 
        ' ctlSingolaQuota
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(chkScPr_NonAbb)
        Controls.Add(chkScPr_Parz)
        Controls.Add(chkScPr_Tot)
        Controls.Add(cmbTipoQuota)
        Controls.Add(CmbDeltaTipo)
        Controls.Add(cmbQuotaVP)
        Controls.Add(CmbSVDove)
        Controls.Add(txtNomeSV)
        Controls.Add(txtFormulaQuota)
        Controls.Add(chkPiazzaEscludiMieSc)
        Controls.Add(cmbScommPrec)
        Controls.Add(lblquota)
        Controls.Add(DUD_Quota)
        Controls.Add(NUP_Ticks)
        Controls.Add(CmbPiuMeno)
        Controls.Add(NUP_Dec)
        Controls.Add(cmbScommPrecPB)
        Name = "ctlSingolaQuota"
        CType(NUP_Ticks, ComponentModel.ISupportInitialize).EndInit()
        CType(NUP_Dec, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents chkScPr_NonAbb As CheckBox
    Friend WithEvents chkScPr_Parz As CheckBox
    Friend WithEvents chkScPr_Tot As CheckBox
    Friend WithEvents cmbScommPrecPB As ComboBox
    Friend WithEvents CmbDeltaTipo As ComboBox
    Friend WithEvents NUP_Ticks As NumericUpDown
    Friend WithEvents cmbTipoQuota As ComboBox
    Friend WithEvents DUD_Quota As DomainUpDown
    Friend WithEvents lblquota As Label
    Friend WithEvents NUP_Dec As NumericUpDown
    Friend WithEvents chkPiazzaEscludiMieSc As CheckBox
    Friend WithEvents txtFormulaQuota As TextBox
    Friend WithEvents cmbQuotaVP As ComboBox
    Friend WithEvents cmbScommPrec As ComboBox
    Friend WithEvents CmbPiuMeno As ComboBox
    Friend WithEvents CmbSVDove As ComboBox
    Friend WithEvents txtNomeSV As TextBox
End Class
