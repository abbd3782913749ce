<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTTSessioni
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTTSessioni))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvSessioni = New System.Windows.Forms.ListView()
        Me.CHID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHImporto = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNota = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.NUP_Dep_Prel = New SyriRen.ctlUpDownStake()
        Me.lblValuta = New System.Windows.Forms.Label()
        Me.lblDepositoPrelievo = New System.Windows.Forms.Label()
        Me.txtNota = New System.Windows.Forms.TextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_NuovoElemento = New System.Windows.Forms.ToolStripButton()
        Me.TSB_EliminaElemento = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Ok = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Annulla = New System.Windows.Forms.ToolStripButton()
        Me.TSB_ModificaElemento = New System.Windows.Forms.ToolStripButton()
        Me.TSB_ImportaBF = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Copy = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSL_Stato = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvSessioni)
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.NUP_Dep_Prel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblValuta)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblDepositoPrelievo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtNota)
        '
        'lvSessioni
        '
        resources.ApplyResources(Me.lvSessioni, "lvSessioni")
        Me.lvSessioni.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHID, Me.CHImporto, Me.CHNota})
        Me.lvSessioni.FullRowSelect = True
        Me.lvSessioni.GridLines = True
        Me.lvSessioni.Name = "lvSessioni"
        Me.lvSessioni.OwnerDraw = True
        Me.lvSessioni.UseCompatibleStateImageBehavior = False
        Me.lvSessioni.View = System.Windows.Forms.View.Details
        '
        'CHID
        '
        resources.ApplyResources(Me.CHID, "CHID")
        '
        'CHImporto
        '
        resources.ApplyResources(Me.CHImporto, "CHImporto")
        '
        'CHNota
        '
        resources.ApplyResources(Me.CHNota, "CHNota")
        '
        'NUP_Dep_Prel
        '
        resources.ApplyResources(Me.NUP_Dep_Prel, "NUP_Dep_Prel")
        Me.NUP_Dep_Prel.BackColor = System.Drawing.Color.White
        Me.NUP_Dep_Prel.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_Dep_Prel.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.NUP_Dep_Prel.Name = "NUP_Dep_Prel"
        Me.NUP_Dep_Prel.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'lblValuta
        '
        resources.ApplyResources(Me.lblValuta, "lblValuta")
        Me.lblValuta.Name = "lblValuta"
        '
        'lblDepositoPrelievo
        '
        resources.ApplyResources(Me.lblDepositoPrelievo, "lblDepositoPrelievo")
        Me.lblDepositoPrelievo.Name = "lblDepositoPrelievo"
        '
        'txtNota
        '
        resources.ApplyResources(Me.txtNota, "txtNota")
        Me.txtNota.Name = "txtNota"
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_NuovoElemento, Me.TSB_EliminaElemento, Me.TSB_Ok, Me.TSB_Annulla, Me.TSB_ModificaElemento, Me.TSB_ImportaBF, Me.TSB_Copy})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_NuovoElemento
        '
        resources.ApplyResources(Me.TSB_NuovoElemento, "TSB_NuovoElemento")
        Me.TSB_NuovoElemento.Name = "TSB_NuovoElemento"
        '
        'TSB_EliminaElemento
        '
        resources.ApplyResources(Me.TSB_EliminaElemento, "TSB_EliminaElemento")
        Me.TSB_EliminaElemento.Name = "TSB_EliminaElemento"
        '
        'TSB_Ok
        '
        resources.ApplyResources(Me.TSB_Ok, "TSB_Ok")
        Me.TSB_Ok.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Ok.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.TSB_Ok.Name = "TSB_Ok"
        '
        'TSB_Annulla
        '
        resources.ApplyResources(Me.TSB_Annulla, "TSB_Annulla")
        Me.TSB_Annulla.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Annulla.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.TSB_Annulla.Name = "TSB_Annulla"
        '
        'TSB_ModificaElemento
        '
        resources.ApplyResources(Me.TSB_ModificaElemento, "TSB_ModificaElemento")
        Me.TSB_ModificaElemento.Name = "TSB_ModificaElemento"
        '
        'TSB_ImportaBF
        '
        resources.ApplyResources(Me.TSB_ImportaBF, "TSB_ImportaBF")
        Me.TSB_ImportaBF.Name = "TSB_ImportaBF"
        '
        'TSB_Copy
        '
        resources.ApplyResources(Me.TSB_Copy, "TSB_Copy")
        Me.TSB_Copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Copy.Name = "TSB_Copy"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSL_Stato})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'TSSL_Stato
        '
        resources.ApplyResources(Me.TSSL_Stato, "TSSL_Stato")
        Me.TSSL_Stato.Name = "TSSL_Stato"
        '
        'frmTTSessioni
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmTTSessioni"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_NuovoElemento As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_EliminaElemento As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvSessioni As System.Windows.Forms.ListView
    Friend WithEvents CHID As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHImporto As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHNota As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtNota As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TSB_Ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Annulla As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSSL_Stato As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSB_ModificaElemento As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_ImportaBF As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblDepositoPrelievo As System.Windows.Forms.Label
    Friend WithEvents lblValuta As System.Windows.Forms.Label
    Friend WithEvents NUP_Dep_Prel As ctlUpDownStake
    Friend WithEvents TSB_Copy As ToolStripButton
End Class
