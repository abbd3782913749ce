<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSelezione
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlSelezione))
        chkSelOrdInv = New CheckBox()
        NUP_Selezione = New NumericUpDown()
        lblSelezione = New Label()
        lblPosizione = New Label()
        txtNomeSelezione = New TextBox()
        cmbSceltaSelManuale = New ComboBox()
        CmbSelezione = New ComboBox()
        txtNomeVMIdSel = New TextBox()
        lblnomeVM = New Label()
        CType(NUP_Selezione, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' chkSelOrdInv
        ' 
        resources.ApplyResources(chkSelOrdInv, "chkSelOrdInv")
        chkSelOrdInv.Name = "chkSelOrdInv"
        chkSelOrdInv.UseVisualStyleBackColor = True
        ' 
        ' NUP_Selezione
        ' 
        resources.ApplyResources(NUP_Selezione, "NUP_Selezione")
        NUP_Selezione.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        NUP_Selezione.Name = "NUP_Selezione"
        NUP_Selezione.Value = New Decimal(New Integer() {1, 0, 0, 0})
        ' 
        ' lblSelezione
        ' 
        resources.ApplyResources(lblSelezione, "lblSelezione")
        lblSelezione.Name = "lblSelezione"
        ' 
        ' lblPosizione
        ' 
        resources.ApplyResources(lblPosizione, "lblPosizione")
        lblPosizione.Name = "lblPosizione"
        ' 
        ' txtNomeSelezione
        ' 
        resources.ApplyResources(txtNomeSelezione, "txtNomeSelezione")
        txtNomeSelezione.Name = "txtNomeSelezione"
        ' 
        ' cmbSceltaSelManuale
        ' 
        resources.ApplyResources(cmbSceltaSelManuale, "cmbSceltaSelManuale")
        cmbSceltaSelManuale.DrawMode = DrawMode.OwnerDrawFixed
        cmbSceltaSelManuale.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSceltaSelManuale.FormattingEnabled = True
        cmbSceltaSelManuale.Name = "cmbSceltaSelManuale"
        ' 
        ' CmbSelezione
        ' 
        resources.ApplyResources(CmbSelezione, "CmbSelezione")
        CmbSelezione.DrawMode = DrawMode.OwnerDrawFixed
        CmbSelezione.DropDownStyle = ComboBoxStyle.DropDownList
        CmbSelezione.FormattingEnabled = True
        CmbSelezione.Name = "CmbSelezione"
        ' 
        ' txtNomeVMIdSel
        ' 
        resources.ApplyResources(txtNomeVMIdSel, "txtNomeVMIdSel")
        txtNomeVMIdSel.Name = "txtNomeVMIdSel"
        ' 
        ' lblnomeVM
        ' 
        resources.ApplyResources(lblnomeVM, "lblnomeVM")
        lblnomeVM.Name = "lblnomeVM"
        ' 
        ' ctlSelezione
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(lblnomeVM)
        Controls.Add(txtNomeVMIdSel)
        Controls.Add(lblSelezione)
        Controls.Add(CmbSelezione)
        Controls.Add(chkSelOrdInv)
        Controls.Add(NUP_Selezione)
        Controls.Add(txtNomeSelezione)
        Controls.Add(lblPosizione)
        Controls.Add(cmbSceltaSelManuale)
        Name = "ctlSelezione"
        CType(NUP_Selezione, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents chkSelOrdInv As CheckBox
    Friend WithEvents NUP_Selezione As NumericUpDown
    Friend WithEvents lblSelezione As Label
    Friend WithEvents lblPosizione As Label
    Friend WithEvents txtNomeSelezione As TextBox
    Friend WithEvents cmbSceltaSelManuale As ComboBox
    Friend WithEvents CmbSelezione As ComboBox
    Friend WithEvents txtNomeVMIdSel As TextBox
    Friend WithEvents lblnomeVM As Label
End Class
