<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTesterCondizione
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTesterCondizione))
        Me.BtnTest = New System.Windows.Forms.Button()
        Me.txtRisTest = New System.Windows.Forms.TextBox()
        Me.lblMercatoDiTest = New System.Windows.Forms.Label()
        Me.cmbMercatoTest = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEsito = New System.Windows.Forms.Label()
        Me.rtbDescrizione = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'BtnTest
        '
        resources.ApplyResources(Me.BtnTest, "BtnTest")
        Me.BtnTest.Name = "BtnTest"
        Me.BtnTest.UseVisualStyleBackColor = True
        '
        'txtRisTest
        '
        resources.ApplyResources(Me.txtRisTest, "txtRisTest")
        Me.txtRisTest.Name = "txtRisTest"
        Me.txtRisTest.ReadOnly = True
        '
        'lblMercatoDiTest
        '
        resources.ApplyResources(Me.lblMercatoDiTest, "lblMercatoDiTest")
        Me.lblMercatoDiTest.Name = "lblMercatoDiTest"
        '
        'cmbMercatoTest
        '
        resources.ApplyResources(Me.cmbMercatoTest, "cmbMercatoTest")
        Me.cmbMercatoTest.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbMercatoTest.DropDownHeight = 740
        Me.cmbMercatoTest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMercatoTest.FormattingEnabled = True
        Me.cmbMercatoTest.Name = "cmbMercatoTest"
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
        'lblEsito
        '
        resources.ApplyResources(Me.lblEsito, "lblEsito")
        Me.lblEsito.Name = "lblEsito"
        '
        'rtbDescrizione
        '
        resources.ApplyResources(Me.rtbDescrizione, "rtbDescrizione")
        Me.rtbDescrizione.Name = "rtbDescrizione"
        '
        'frmTesterCondizione
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rtbDescrizione)
        Me.Controls.Add(Me.lblEsito)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnTest)
        Me.Controls.Add(Me.txtRisTest)
        Me.Controls.Add(Me.lblMercatoDiTest)
        Me.Controls.Add(Me.cmbMercatoTest)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTesterCondizione"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnTest As Button
    Friend WithEvents txtRisTest As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents cmbMercatoTest As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblEsito As Label
    Friend WithEvents lblMercatoDiTest As Label
    Friend WithEvents lblNomeCondizione As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents rtbDescrizione As RichTextBox
End Class
