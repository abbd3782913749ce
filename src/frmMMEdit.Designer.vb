<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMMEdit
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMMEdit))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Nud_Capitale = New System.Windows.Forms.NumericUpDown()
        Me.lblvaluta = New System.Windows.Forms.Label()
        Me.NUD_CommPerc = New System.Windows.Forms.NumericUpDown()
        Me.lblCommissione = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblQuotaMedia = New System.Windows.Forms.Label()
        Me.DUD_Quota = New System.Windows.Forms.DomainUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbTipoPIano = New System.Windows.Forms.ComboBox()
        Me.lblrecupero = New System.Windows.Forms.Label()
        Me.NUD_NRecupero = New System.Windows.Forms.NumericUpDown()
        Me.lblpositive = New System.Windows.Forms.Label()
        Me.NUD_EP = New System.Windows.Forms.NumericUpDown()
        Me.lbltotali = New System.Windows.Forms.Label()
        Me.NUD_ET = New System.Windows.Forms.NumericUpDown()
        Me.lblpercCassa = New System.Windows.Forms.Label()
        Me.lblPerccassaperc = New System.Windows.Forms.Label()
        Me.NUD_Perc_Stake = New System.Windows.Forms.NumericUpDown()
        Me.lblResaMax = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.CmbLato = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnGuida = New System.Windows.Forms.Button()
        CType(Me.Nud_Capitale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_CommPerc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_NRecupero, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_ET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Perc_Stake, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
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
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Nud_Capitale
        '
        Me.Nud_Capitale.DecimalPlaces = 2
        resources.ApplyResources(Me.Nud_Capitale, "Nud_Capitale")
        Me.Nud_Capitale.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.Nud_Capitale.Name = "Nud_Capitale"
        Me.Nud_Capitale.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblvaluta
        '
        resources.ApplyResources(Me.lblvaluta, "lblvaluta")
        Me.lblvaluta.Name = "lblvaluta"
        '
        'NUD_CommPerc
        '
        Me.NUD_CommPerc.DecimalPlaces = 2
        resources.ApplyResources(Me.NUD_CommPerc, "NUD_CommPerc")
        Me.NUD_CommPerc.Name = "NUD_CommPerc"
        Me.NUD_CommPerc.Value = New Decimal(New Integer() {45, 0, 0, 65536})
        '
        'lblCommissione
        '
        resources.ApplyResources(Me.lblCommissione, "lblCommissione")
        Me.lblCommissione.Name = "lblCommissione"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblQuotaMedia
        '
        resources.ApplyResources(Me.lblQuotaMedia, "lblQuotaMedia")
        Me.lblQuotaMedia.Name = "lblQuotaMedia"
        '
        'DUD_Quota
        '
        resources.ApplyResources(Me.DUD_Quota, "DUD_Quota")
        Me.DUD_Quota.Name = "DUD_Quota"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'CmbTipoPIano
        '
        resources.ApplyResources(Me.CmbTipoPIano, "CmbTipoPIano")
        Me.CmbTipoPIano.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoPIano.DropDownHeight = 300
        Me.CmbTipoPIano.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoPIano.FormattingEnabled = True
        Me.CmbTipoPIano.Name = "CmbTipoPIano"
        '
        'lblrecupero
        '
        resources.ApplyResources(Me.lblrecupero, "lblrecupero")
        Me.lblrecupero.Name = "lblrecupero"
        '
        'NUD_NRecupero
        '
        resources.ApplyResources(Me.NUD_NRecupero, "NUD_NRecupero")
        Me.NUD_NRecupero.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_NRecupero.Name = "NUD_NRecupero"
        Me.NUD_NRecupero.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblpositive
        '
        resources.ApplyResources(Me.lblpositive, "lblpositive")
        Me.lblpositive.Name = "lblpositive"
        '
        'NUD_EP
        '
        resources.ApplyResources(Me.NUD_EP, "NUD_EP")
        Me.NUD_EP.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_EP.Name = "NUD_EP"
        Me.NUD_EP.Value = New Decimal(New Integer() {11, 0, 0, 0})
        '
        'lbltotali
        '
        resources.ApplyResources(Me.lbltotali, "lbltotali")
        Me.lbltotali.Name = "lbltotali"
        '
        'NUD_ET
        '
        resources.ApplyResources(Me.NUD_ET, "NUD_ET")
        Me.NUD_ET.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_ET.Name = "NUD_ET"
        Me.NUD_ET.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'lblpercCassa
        '
        resources.ApplyResources(Me.lblpercCassa, "lblpercCassa")
        Me.lblpercCassa.Name = "lblpercCassa"
        '
        'lblPerccassaperc
        '
        resources.ApplyResources(Me.lblPerccassaperc, "lblPerccassaperc")
        Me.lblPerccassaperc.Name = "lblPerccassaperc"
        '
        'NUD_Perc_Stake
        '
        Me.NUD_Perc_Stake.DecimalPlaces = 2
        resources.ApplyResources(Me.NUD_Perc_Stake, "NUD_Perc_Stake")
        Me.NUD_Perc_Stake.Name = "NUD_Perc_Stake"
        Me.NUD_Perc_Stake.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblResaMax
        '
        resources.ApplyResources(Me.lblResaMax, "lblResaMax")
        Me.lblResaMax.Name = "lblResaMax"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 0, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Nud_Capitale)
        Me.Panel1.Controls.Add(Me.lblvaluta)
        Me.Panel1.Controls.Add(Me.NUD_CommPerc)
        Me.Panel1.Controls.Add(Me.lblCommissione)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.DUD_Quota)
        Me.Panel1.Controls.Add(Me.lblQuotaMedia)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.NUD_Perc_Stake)
        Me.Panel2.Controls.Add(Me.lblPerccassaperc)
        Me.Panel2.Controls.Add(Me.lblpercCassa)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.NUD_ET)
        Me.Panel3.Controls.Add(Me.lblResaMax)
        Me.Panel3.Controls.Add(Me.lbltotali)
        Me.Panel3.Controls.Add(Me.NUD_EP)
        Me.Panel3.Controls.Add(Me.lblpositive)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.NUD_NRecupero)
        Me.Panel4.Controls.Add(Me.lblrecupero)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.CmbLato)
        Me.Panel5.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'CmbLato
        '
        Me.CmbLato.DropDownHeight = 300
        Me.CmbLato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLato.FormattingEnabled = True
        resources.ApplyResources(Me.CmbLato, "CmbLato")
        Me.CmbLato.Name = "CmbLato"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'btnGuida
        '
        resources.ApplyResources(Me.btnGuida, "btnGuida")
        Me.btnGuida.Name = "btnGuida"
        Me.btnGuida.UseVisualStyleBackColor = True
        '
        'frmMMEdit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.btnGuida)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.CmbTipoPIano)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmMMEdit"
        CType(Me.Nud_Capitale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_CommPerc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_NRecupero, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_ET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Perc_Stake, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Nud_Capitale As NumericUpDown
    Friend WithEvents lblvaluta As Label
    Friend WithEvents NUD_CommPerc As NumericUpDown
    Friend WithEvents lblCommissione As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblQuotaMedia As Label
    Friend WithEvents DUD_Quota As DomainUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents CmbTipoPIano As ComboBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Panel_PositiveSuTotali As Panel
    Friend WithEvents lblpositive As Label
    Friend WithEvents NUD_EP As NumericUpDown
    Friend WithEvents lbltotali As Label
    Friend WithEvents NUD_ET As NumericUpDown
    Friend WithEvents lblpercCassa As Label
    Friend WithEvents lblPerccassaperc As Label
    Friend WithEvents NUD_Perc_Stake As NumericUpDown
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Panel_Recupero As Panel
    Friend WithEvents lblrecupero As Label
    Friend WithEvents NUD_NRecupero As NumericUpDown
    Friend WithEvents lblResaMax As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents CmbLato As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnGuida As Button
End Class
