<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrdineCondizionato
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
    'Non scorrerla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrdineCondizionato))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnInvia = New System.Windows.Forms.Button()
        Me.UDQuota1 = New System.Windows.Forms.DomainUpDown()
        Me.lblquotaattivazione = New System.Windows.Forms.Label()
        Me.lblstake = New System.Windows.Forms.Label()
        Me.GBTipoScommessa = New System.Windows.Forms.GroupBox()
        Me.RBPunta = New System.Windows.Forms.RadioButton()
        Me.RBBanca = New System.Windows.Forms.RadioButton()
        Me.lblSelezione1 = New System.Windows.Forms.Label()
        Me.lblNomeEvento = New System.Windows.Forms.Label()
        Me.UDQuota2 = New System.Windows.Forms.DomainUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.UDStake1 = New ctlUpDownStake()
        Me.lblSePerde1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSeVince1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkSmart = New System.Windows.Forms.CheckBox()
        Me.chkInsegui = New System.Windows.Forms.CheckBox()
        Me.chkMantieniSeMKTSosp = New System.Windows.Forms.CheckBox()
        Me.GBPersistenza = New System.Windows.Forms.GroupBox()
        Me.rbPersistSP = New System.Windows.Forms.RadioButton()
        Me.RBPersistTieni = New System.Windows.Forms.RadioButton()
        Me.RBPersistNessuna = New System.Windows.Forms.RadioButton()
        Me.GBTipoScommessa.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GBPersistenza.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnInvia
        '
        resources.ApplyResources(Me.BtnInvia, "BtnInvia")
        Me.BtnInvia.Name = "BtnInvia"
        Me.BtnInvia.UseVisualStyleBackColor = True
        '
        'UDQuota1
        '
        resources.ApplyResources(Me.UDQuota1, "UDQuota1")
        Me.UDQuota1.Name = "UDQuota1"
        '
        'lblquotaattivazione
        '
        Me.lblquotaattivazione.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblquotaattivazione, "lblquotaattivazione")
        Me.lblquotaattivazione.Name = "lblquotaattivazione"
        '
        'lblstake
        '
        resources.ApplyResources(Me.lblstake, "lblstake")
        Me.lblstake.Name = "lblstake"
        '
        'GBTipoScommessa
        '
        Me.GBTipoScommessa.Controls.Add(Me.RBPunta)
        Me.GBTipoScommessa.Controls.Add(Me.RBBanca)
        resources.ApplyResources(Me.GBTipoScommessa, "GBTipoScommessa")
        Me.GBTipoScommessa.Name = "GBTipoScommessa"
        Me.GBTipoScommessa.TabStop = False
        '
        'RBPunta
        '
        resources.ApplyResources(Me.RBPunta, "RBPunta")
        Me.RBPunta.Checked = True
        Me.RBPunta.Name = "RBPunta"
        Me.RBPunta.TabStop = True
        Me.RBPunta.UseVisualStyleBackColor = True
        '
        'RBBanca
        '
        resources.ApplyResources(Me.RBBanca, "RBBanca")
        Me.RBBanca.Name = "RBBanca"
        Me.RBBanca.UseVisualStyleBackColor = True
        '
        'lblSelezione1
        '
        resources.ApplyResources(Me.lblSelezione1, "lblSelezione1")
        Me.lblSelezione1.BackColor = System.Drawing.Color.White
        Me.lblSelezione1.Name = "lblSelezione1"
        '
        'lblNomeEvento
        '
        resources.ApplyResources(Me.lblNomeEvento, "lblNomeEvento")
        Me.lblNomeEvento.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblNomeEvento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNomeEvento.Name = "lblNomeEvento"
        Me.lblNomeEvento.Tag = ""
        '
        'UDQuota2
        '
        resources.ApplyResources(Me.UDQuota2, "UDQuota2")
        Me.UDQuota2.Name = "UDQuota2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.UDStake1)
        Me.GroupBox1.Controls.Add(Me.lblSePerde1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblSeVince1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.chkSmart)
        Me.GroupBox1.Controls.Add(Me.UDQuota1)
        Me.GroupBox1.Controls.Add(Me.UDQuota2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblstake)
        Me.GroupBox1.Controls.Add(Me.lblquotaattivazione)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'UDStake1
        '
        resources.ApplyResources(Me.UDStake1, "UDStake1")
        Me.UDStake1.BackColor = System.Drawing.Color.White
        Me.UDStake1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UDStake1.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UDStake1.Name = "UDStake1"
        Me.UDStake1.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'lblSePerde1
        '
        resources.ApplyResources(Me.lblSePerde1, "lblSePerde1")
        Me.lblSePerde1.Name = "lblSePerde1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblSeVince1
        '
        resources.ApplyResources(Me.lblSeVince1, "lblSeVince1")
        Me.lblSeVince1.Name = "lblSeVince1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'chkSmart
        '
        resources.ApplyResources(Me.chkSmart, "chkSmart")
        Me.chkSmart.Name = "chkSmart"
        Me.chkSmart.UseVisualStyleBackColor = True
        '
        'chkInsegui
        '
        resources.ApplyResources(Me.chkInsegui, "chkInsegui")
        Me.chkInsegui.Name = "chkInsegui"
        Me.chkInsegui.UseVisualStyleBackColor = True
        '
        'chkMantieniSeMKTSosp
        '
        resources.ApplyResources(Me.chkMantieniSeMKTSosp, "chkMantieniSeMKTSosp")
        Me.chkMantieniSeMKTSosp.Name = "chkMantieniSeMKTSosp"
        Me.chkMantieniSeMKTSosp.UseVisualStyleBackColor = True
        '
        'GBPersistenza
        '
        Me.GBPersistenza.Controls.Add(Me.rbPersistSP)
        Me.GBPersistenza.Controls.Add(Me.RBPersistTieni)
        Me.GBPersistenza.Controls.Add(Me.RBPersistNessuna)
        resources.ApplyResources(Me.GBPersistenza, "GBPersistenza")
        Me.GBPersistenza.Name = "GBPersistenza"
        Me.GBPersistenza.TabStop = False
        '
        'rbPersistSP
        '
        resources.ApplyResources(Me.rbPersistSP, "rbPersistSP")
        Me.rbPersistSP.Name = "rbPersistSP"
        Me.rbPersistSP.UseVisualStyleBackColor = True
        '
        'RBPersistTieni
        '
        resources.ApplyResources(Me.RBPersistTieni, "RBPersistTieni")
        Me.RBPersistTieni.Name = "RBPersistTieni"
        Me.RBPersistTieni.UseVisualStyleBackColor = True
        '
        'RBPersistNessuna
        '
        resources.ApplyResources(Me.RBPersistNessuna, "RBPersistNessuna")
        Me.RBPersistNessuna.Checked = True
        Me.RBPersistNessuna.Name = "RBPersistNessuna"
        Me.RBPersistNessuna.TabStop = True
        Me.RBPersistNessuna.UseVisualStyleBackColor = True
        '
        'frmOrdineCondizionato
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.GBPersistenza)
        Me.Controls.Add(Me.chkMantieniSeMKTSosp)
        Me.Controls.Add(Me.chkInsegui)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblNomeEvento)
        Me.Controls.Add(Me.lblSelezione1)
        Me.Controls.Add(Me.GBTipoScommessa)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnInvia)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmOrdineCondizionato"
        Me.GBTipoScommessa.ResumeLayout(False)
        Me.GBTipoScommessa.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GBPersistenza.ResumeLayout(False)
        Me.GBPersistenza.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnInvia As Button
    Friend WithEvents UDQuota1 As DomainUpDown
    Friend WithEvents lblquotaattivazione As Label
    Friend WithEvents lblstake As Label
    Friend WithEvents GBTipoScommessa As GroupBox
    Friend WithEvents RBPunta As RadioButton
    Friend WithEvents RBBanca As RadioButton
    Friend WithEvents lblSelezione1 As Label
    Friend WithEvents lblNomeEvento As Label
    Friend WithEvents UDQuota2 As DomainUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkInsegui As CheckBox
    Friend WithEvents chkSmart As CheckBox
    Friend WithEvents lblSePerde1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSeVince1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents chkMantieniSeMKTSosp As CheckBox
    Friend WithEvents UDStake1 As ctlUpDownStake
    Friend WithEvents GBPersistenza As GroupBox
    Friend WithEvents rbPersistSP As RadioButton
    Friend WithEvents RBPersistTieni As RadioButton
    Friend WithEvents RBPersistNessuna As RadioButton
End Class
