<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCashoutAutomatico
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCashoutAutomatico))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.chkCashoutAttivo = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblValuta = New System.Windows.Forms.Label()
        Me.lblNomeSelezione = New System.Windows.Forms.Label()
        Me.chkCancellaScommesse = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbTipoQuote = New System.Windows.Forms.ComboBox()
        Me.chkdisattivasosp = New System.Windows.Forms.CheckBox()
        Me.chkNetto = New System.Windows.Forms.CheckBox()
        Me.NUP_Cashout_Auto = New SyriRen.ctlUpDownStake()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSimulazione = New System.Windows.Forms.Label()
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
        'chkCashoutAttivo
        '
        resources.ApplyResources(Me.chkCashoutAttivo, "chkCashoutAttivo")
        Me.chkCashoutAttivo.Name = "chkCashoutAttivo"
        Me.chkCashoutAttivo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblValuta
        '
        resources.ApplyResources(Me.lblValuta, "lblValuta")
        Me.lblValuta.Name = "lblValuta"
        '
        'lblNomeSelezione
        '
        resources.ApplyResources(Me.lblNomeSelezione, "lblNomeSelezione")
        Me.lblNomeSelezione.AutoEllipsis = True
        Me.lblNomeSelezione.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblNomeSelezione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNomeSelezione.Name = "lblNomeSelezione"
        '
        'chkCancellaScommesse
        '
        resources.ApplyResources(Me.chkCancellaScommesse, "chkCancellaScommesse")
        Me.chkCancellaScommesse.Name = "chkCancellaScommesse"
        Me.chkCancellaScommesse.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cmbTipoQuote
        '
        Me.cmbTipoQuote.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTipoQuote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoQuote.FormattingEnabled = True
        resources.ApplyResources(Me.cmbTipoQuote, "cmbTipoQuote")
        Me.cmbTipoQuote.Name = "cmbTipoQuote"
        '
        'chkdisattivasosp
        '
        resources.ApplyResources(Me.chkdisattivasosp, "chkdisattivasosp")
        Me.chkdisattivasosp.Name = "chkdisattivasosp"
        Me.chkdisattivasosp.UseVisualStyleBackColor = True
        '
        'chkNetto
        '
        resources.ApplyResources(Me.chkNetto, "chkNetto")
        Me.chkNetto.Name = "chkNetto"
        Me.chkNetto.UseVisualStyleBackColor = True
        '
        'NUP_Cashout_Auto
        '
        Me.NUP_Cashout_Auto.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.NUP_Cashout_Auto, "NUP_Cashout_Auto")
        Me.NUP_Cashout_Auto.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_Cashout_Auto.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.NUP_Cashout_Auto.Name = "NUP_Cashout_Auto"
        Me.NUP_Cashout_Auto.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblSimulazione
        '
        resources.ApplyResources(Me.lblSimulazione, "lblSimulazione")
        Me.lblSimulazione.Name = "lblSimulazione"
        '
        'frmCashoutAutomatico
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSimulazione)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NUP_Cashout_Auto)
        Me.Controls.Add(Me.chkNetto)
        Me.Controls.Add(Me.chkdisattivasosp)
        Me.Controls.Add(Me.cmbTipoQuote)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkCancellaScommesse)
        Me.Controls.Add(Me.lblNomeSelezione)
        Me.Controls.Add(Me.lblValuta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkCashoutAttivo)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCashoutAutomatico"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents chkCashoutAttivo As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblValuta As Label
    Friend WithEvents lblNomeSelezione As Label
    Friend WithEvents chkCancellaScommesse As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbTipoQuote As ComboBox
    Friend WithEvents chkdisattivasosp As CheckBox
    Friend WithEvents chkNetto As CheckBox
    Friend WithEvents NUP_Cashout_Auto As ctlUpDownStake
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSimulazione As Label
End Class
