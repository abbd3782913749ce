<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlStakeSelector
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

    'Richiesto da Progettazione componenti
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione componenti
    'Può essere modificata in Progettazione componenti.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        cmbTipoStake = New ComboBox()
        txtNomeSVStake = New ctlTextBoxSuggerimento()
        cmbStakeVP = New ComboBox()
        cmbStake = New ComboBox()
        CmbSVDoveStake = New ComboBox()
        txtFormulaStake = New TextBox()
        UDStake1 = New ctlUpDownStake()
        SuspendLayout()
        ' 
        ' cmbTipoStake
        ' 
        cmbTipoStake.DrawMode = DrawMode.OwnerDrawFixed
        cmbTipoStake.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTipoStake.FormattingEnabled = True
        cmbTipoStake.Location = New Point(203, 3)
        cmbTipoStake.Name = "cmbTipoStake"
        cmbTipoStake.Size = New Size(170, 24)
        cmbTipoStake.TabIndex = 132
        ' 
        ' txtNomeSVStake
        ' 
        txtNomeSVStake.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtNomeSVStake.Location = New Point(496, 4)
        txtNomeSVStake.Name = "txtNomeSVStake"
        txtNomeSVStake.PlaceholderText = "Digitare il nome del Valore Memorizzato"
        txtNomeSVStake.Size = New Size(137, 23)
        txtNomeSVStake.TabIndex = 135
        txtNomeSVStake.Visible = False
        ' 
        ' cmbStakeVP
        ' 
        cmbStakeVP.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cmbStakeVP.DrawMode = DrawMode.OwnerDrawFixed
        cmbStakeVP.DropDownStyle = ComboBoxStyle.DropDownList
        cmbStakeVP.FormattingEnabled = True
        cmbStakeVP.Location = New Point(379, 3)
        cmbStakeVP.Name = "cmbStakeVP"
        cmbStakeVP.Size = New Size(254, 24)
        cmbStakeVP.TabIndex = 133
        cmbStakeVP.Visible = False
        ' 
        ' cmbStake
        ' 
        cmbStake.DrawMode = DrawMode.OwnerDrawFixed
        cmbStake.DropDownStyle = ComboBoxStyle.DropDownList
        cmbStake.FormattingEnabled = True
        cmbStake.Location = New Point(3, 3)
        cmbStake.Name = "cmbStake"
        cmbStake.Size = New Size(194, 24)
        cmbStake.TabIndex = 134
        ' 
        ' CmbSVDoveStake
        ' 
        CmbSVDoveStake.BackColor = Color.FromArgb(CByte(192), CByte(255), CByte(192))
        CmbSVDoveStake.DrawMode = DrawMode.OwnerDrawFixed
        CmbSVDoveStake.DropDownStyle = ComboBoxStyle.DropDownList
        CmbSVDoveStake.FlatStyle = FlatStyle.Popup
        CmbSVDoveStake.FormattingEnabled = True
        CmbSVDoveStake.Location = New Point(379, 3)
        CmbSVDoveStake.Name = "CmbSVDoveStake"
        CmbSVDoveStake.Size = New Size(111, 24)
        CmbSVDoveStake.TabIndex = 136
        CmbSVDoveStake.Visible = False
        ' 
        ' txtFormulaStake
        ' 
        txtFormulaStake.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtFormulaStake.Location = New Point(379, 4)
        txtFormulaStake.Name = "txtFormulaStake"
        txtFormulaStake.Size = New Size(254, 23)
        txtFormulaStake.TabIndex = 137
        txtFormulaStake.Visible = False
        ' 
        ' UDStake1
        ' 
        UDStake1.BackColor = Color.White
        UDStake1.Location = New Point(379, 3)
        UDStake1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        UDStake1.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        UDStake1.Name = "UDStake1"
        UDStake1.Size = New Size(100, 23)
        UDStake1.TabIndex = 138
        UDStake1.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        UDStake1.Visible = False
        ' 
        ' ctlStakeSelector
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(UDStake1)
        Controls.Add(txtFormulaStake)
        Controls.Add(CmbSVDoveStake)
        Controls.Add(cmbStake)
        Controls.Add(cmbTipoStake)
        Controls.Add(txtNomeSVStake)
        Controls.Add(cmbStakeVP)
        Name = "ctlStakeSelector"
        Size = New Size(636, 32)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents cmbTipoStake As ComboBox
    Friend WithEvents txtNomeSVStake As ctlTextBoxSuggerimento
    Friend WithEvents cmbStakeVP As ComboBox
    Friend WithEvents cmbStake As ComboBox
    Friend WithEvents CmbSVDoveStake As ComboBox
    Friend WithEvents txtFormulaStake As TextBox
    Friend WithEvents UDStake1 As ctlUpDownStake
End Class
