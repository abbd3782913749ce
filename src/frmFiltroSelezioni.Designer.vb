<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFiltroSelezioni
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFiltroSelezioni))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.CH_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CH_NOME = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_New = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Remove = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_RemoveAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.TSCmbOperatore = New System.Windows.Forms.ToolStripComboBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblMaxUQS1 = New System.Windows.Forms.Label()
        Me.lblMinUQS1 = New System.Windows.Forms.Label()
        Me.TB_MaxUQS1 = New System.Windows.Forms.TrackBar()
        Me.TB_MinUQS1 = New System.Windows.Forms.TrackBar()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkUQS1 = New System.Windows.Forms.CheckBox()
        Me.lblMaxBanca = New System.Windows.Forms.Label()
        Me.lblMinBanca = New System.Windows.Forms.Label()
        Me.TB_MaxBanca = New System.Windows.Forms.TrackBar()
        Me.TB_MinBanca = New System.Windows.Forms.TrackBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblMaxPunta = New System.Windows.Forms.Label()
        Me.lblMinPunta = New System.Windows.Forms.Label()
        Me.TB_MaxPunta = New System.Windows.Forms.TrackBar()
        Me.TB_MinPunta = New System.Windows.Forms.TrackBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkBanca1 = New System.Windows.Forms.CheckBox()
        Me.chkPunta1 = New System.Windows.Forms.CheckBox()
        Me.CmbTipoSel = New System.Windows.Forms.ComboBox()
        Me.NUD_Pos = New System.Windows.Forms.NumericUpDown()
        Me.lblPos = New System.Windows.Forms.Label()
        Me.chkInvPos = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtSelezione = New System.Windows.Forms.TextBox()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.lblNome = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.NUD_MaxAbbinate = New System.Windows.Forms.NumericUpDown()
        Me.NUD_MinAbbinate = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAbbinate = New System.Windows.Forms.CheckBox()
        Me.BtnCerca = New System.Windows.Forms.Button()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.chkNega = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TB_MaxUQS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_MinUQS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_MaxBanca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_MinBanca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_MaxPunta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_MinPunta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Pos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NUD_MaxAbbinate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_MinAbbinate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListView1
        '
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_ID, Me.CH_NOME})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'CH_ID
        '
        resources.ApplyResources(Me.CH_ID, "CH_ID")
        '
        'CH_NOME
        '
        resources.ApplyResources(Me.CH_NOME, "CH_NOME")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_New, Me.ToolStripSeparator2, Me.TSB_Remove, Me.ToolStripSeparator1, Me.TSB_RemoveAll, Me.ToolStripSeparator3, Me.ToolStripLabel1, Me.TSCmbOperatore})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSB_New
        '
        resources.ApplyResources(Me.TSB_New, "TSB_New")
        Me.TSB_New.Name = "TSB_New"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSB_Remove
        '
        resources.ApplyResources(Me.TSB_Remove, "TSB_Remove")
        Me.TSB_Remove.Name = "TSB_Remove"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'TSB_RemoveAll
        '
        resources.ApplyResources(Me.TSB_RemoveAll, "TSB_RemoveAll")
        Me.TSB_RemoveAll.Name = "TSB_RemoveAll"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'TSCmbOperatore
        '
        Me.TSCmbOperatore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.TSCmbOperatore, "TSCmbOperatore")
        Me.TSCmbOperatore.Items.AddRange(New Object() {resources.GetString("TSCmbOperatore.Items"), resources.GetString("TSCmbOperatore.Items1")})
        Me.TSCmbOperatore.Name = "TSCmbOperatore"
        '
        'BtnOk
        '
        resources.ApplyResources(Me.BtnOk, "BtnOk")
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblMaxUQS1)
        Me.GroupBox1.Controls.Add(Me.lblMinUQS1)
        Me.GroupBox1.Controls.Add(Me.TB_MaxUQS1)
        Me.GroupBox1.Controls.Add(Me.TB_MinUQS1)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.chkUQS1)
        Me.GroupBox1.Controls.Add(Me.lblMaxBanca)
        Me.GroupBox1.Controls.Add(Me.lblMinBanca)
        Me.GroupBox1.Controls.Add(Me.TB_MaxBanca)
        Me.GroupBox1.Controls.Add(Me.TB_MinBanca)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblMaxPunta)
        Me.GroupBox1.Controls.Add(Me.lblMinPunta)
        Me.GroupBox1.Controls.Add(Me.TB_MaxPunta)
        Me.GroupBox1.Controls.Add(Me.TB_MinPunta)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkBanca1)
        Me.GroupBox1.Controls.Add(Me.chkPunta1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'lblMaxUQS1
        '
        resources.ApplyResources(Me.lblMaxUQS1, "lblMaxUQS1")
        Me.lblMaxUQS1.Name = "lblMaxUQS1"
        '
        'lblMinUQS1
        '
        resources.ApplyResources(Me.lblMinUQS1, "lblMinUQS1")
        Me.lblMinUQS1.Name = "lblMinUQS1"
        '
        'TB_MaxUQS1
        '
        resources.ApplyResources(Me.TB_MaxUQS1, "TB_MaxUQS1")
        Me.TB_MaxUQS1.Maximum = 350
        Me.TB_MaxUQS1.Minimum = 1
        Me.TB_MaxUQS1.Name = "TB_MaxUQS1"
        Me.TB_MaxUQS1.TickFrequency = 10
        Me.TB_MaxUQS1.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TB_MaxUQS1.Value = 350
        '
        'TB_MinUQS1
        '
        resources.ApplyResources(Me.TB_MinUQS1, "TB_MinUQS1")
        Me.TB_MinUQS1.Maximum = 350
        Me.TB_MinUQS1.Minimum = 1
        Me.TB_MinUQS1.Name = "TB_MinUQS1"
        Me.TB_MinUQS1.TickFrequency = 10
        Me.TB_MinUQS1.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TB_MinUQS1.Value = 1
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'chkUQS1
        '
        resources.ApplyResources(Me.chkUQS1, "chkUQS1")
        Me.chkUQS1.Name = "chkUQS1"
        Me.chkUQS1.UseVisualStyleBackColor = True
        '
        'lblMaxBanca
        '
        resources.ApplyResources(Me.lblMaxBanca, "lblMaxBanca")
        Me.lblMaxBanca.Name = "lblMaxBanca"
        '
        'lblMinBanca
        '
        resources.ApplyResources(Me.lblMinBanca, "lblMinBanca")
        Me.lblMinBanca.Name = "lblMinBanca"
        '
        'TB_MaxBanca
        '
        resources.ApplyResources(Me.TB_MaxBanca, "TB_MaxBanca")
        Me.TB_MaxBanca.Maximum = 350
        Me.TB_MaxBanca.Minimum = 1
        Me.TB_MaxBanca.Name = "TB_MaxBanca"
        Me.TB_MaxBanca.TickFrequency = 10
        Me.TB_MaxBanca.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TB_MaxBanca.Value = 350
        '
        'TB_MinBanca
        '
        resources.ApplyResources(Me.TB_MinBanca, "TB_MinBanca")
        Me.TB_MinBanca.Maximum = 350
        Me.TB_MinBanca.Minimum = 1
        Me.TB_MinBanca.Name = "TB_MinBanca"
        Me.TB_MinBanca.TickFrequency = 10
        Me.TB_MinBanca.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TB_MinBanca.Value = 1
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'lblMaxPunta
        '
        resources.ApplyResources(Me.lblMaxPunta, "lblMaxPunta")
        Me.lblMaxPunta.Name = "lblMaxPunta"
        '
        'lblMinPunta
        '
        resources.ApplyResources(Me.lblMinPunta, "lblMinPunta")
        Me.lblMinPunta.Name = "lblMinPunta"
        '
        'TB_MaxPunta
        '
        resources.ApplyResources(Me.TB_MaxPunta, "TB_MaxPunta")
        Me.TB_MaxPunta.Maximum = 350
        Me.TB_MaxPunta.Minimum = 1
        Me.TB_MaxPunta.Name = "TB_MaxPunta"
        Me.TB_MaxPunta.TickFrequency = 10
        Me.TB_MaxPunta.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TB_MaxPunta.Value = 350
        '
        'TB_MinPunta
        '
        resources.ApplyResources(Me.TB_MinPunta, "TB_MinPunta")
        Me.TB_MinPunta.Maximum = 350
        Me.TB_MinPunta.Minimum = 1
        Me.TB_MinPunta.Name = "TB_MinPunta"
        Me.TB_MinPunta.TickFrequency = 10
        Me.TB_MinPunta.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TB_MinPunta.Value = 1
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkBanca1
        '
        resources.ApplyResources(Me.chkBanca1, "chkBanca1")
        Me.chkBanca1.Name = "chkBanca1"
        Me.chkBanca1.UseVisualStyleBackColor = True
        '
        'chkPunta1
        '
        resources.ApplyResources(Me.chkPunta1, "chkPunta1")
        Me.chkPunta1.Name = "chkPunta1"
        Me.chkPunta1.UseVisualStyleBackColor = True
        '
        'CmbTipoSel
        '
        Me.CmbTipoSel.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoSel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoSel.FormattingEnabled = True
        resources.ApplyResources(Me.CmbTipoSel, "CmbTipoSel")
        Me.CmbTipoSel.Name = "CmbTipoSel"
        '
        'NUD_Pos
        '
        resources.ApplyResources(Me.NUD_Pos, "NUD_Pos")
        Me.NUD_Pos.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_Pos.Name = "NUD_Pos"
        Me.NUD_Pos.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblPos
        '
        resources.ApplyResources(Me.lblPos, "lblPos")
        Me.lblPos.Name = "lblPos"
        '
        'chkInvPos
        '
        resources.ApplyResources(Me.chkInvPos, "chkInvPos")
        Me.chkInvPos.Name = "chkInvPos"
        Me.chkInvPos.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmbTipoSel)
        Me.GroupBox2.Controls.Add(Me.chkInvPos)
        Me.GroupBox2.Controls.Add(Me.NUD_Pos)
        Me.GroupBox2.Controls.Add(Me.lblPos)
        Me.GroupBox2.Controls.Add(Me.txtSelezione)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'txtSelezione
        '
        resources.ApplyResources(Me.txtSelezione, "txtSelezione")
        Me.txtSelezione.Name = "txtSelezione"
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.NUD_MaxAbbinate)
        Me.GroupBox3.Controls.Add(Me.NUD_MinAbbinate)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.chkAbbinate)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'NUD_MaxAbbinate
        '
        resources.ApplyResources(Me.NUD_MaxAbbinate, "NUD_MaxAbbinate")
        Me.NUD_MaxAbbinate.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUD_MaxAbbinate.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.NUD_MaxAbbinate.Name = "NUD_MaxAbbinate"
        Me.NUD_MaxAbbinate.Value = New Decimal(New Integer() {100000000, 0, 0, 0})
        '
        'NUD_MinAbbinate
        '
        resources.ApplyResources(Me.NUD_MinAbbinate, "NUD_MinAbbinate")
        Me.NUD_MinAbbinate.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUD_MinAbbinate.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.NUD_MinAbbinate.Name = "NUD_MinAbbinate"
        Me.NUD_MinAbbinate.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'chkAbbinate
        '
        resources.ApplyResources(Me.chkAbbinate, "chkAbbinate")
        Me.chkAbbinate.Name = "chkAbbinate"
        Me.chkAbbinate.UseVisualStyleBackColor = True
        '
        'BtnCerca
        '
        resources.ApplyResources(Me.BtnCerca, "BtnCerca")
        Me.BtnCerca.Name = "BtnCerca"
        Me.BtnCerca.UseVisualStyleBackColor = True
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'chkNega
        '
        resources.ApplyResources(Me.chkNega, "chkNega")
        Me.chkNega.Name = "chkNega"
        Me.chkNega.UseVisualStyleBackColor = True
        '
        'frmFiltroSelezioni
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.chkNega)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnCerca)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lblNome)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ListView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmFiltroSelezioni"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TB_MaxUQS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_MinUQS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_MaxBanca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_MinBanca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_MaxPunta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_MinPunta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Pos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NUD_MaxAbbinate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_MinAbbinate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ListView1 As ListView
    Friend WithEvents CH_ID As ColumnHeader
    Friend WithEvents CH_NOME As ColumnHeader
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_New As ToolStripButton
    Friend WithEvents BtnOk As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblMaxUQS1 As Label
    Friend WithEvents lblMinUQS1 As Label
    Friend WithEvents TB_MaxUQS1 As TrackBar
    Friend WithEvents TB_MinUQS1 As TrackBar
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents chkUQS1 As CheckBox
    Friend WithEvents lblMaxBanca As Label
    Friend WithEvents lblMinBanca As Label
    Friend WithEvents TB_MaxBanca As TrackBar
    Friend WithEvents TB_MinBanca As TrackBar
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblMaxPunta As Label
    Friend WithEvents lblMinPunta As Label
    Friend WithEvents TB_MaxPunta As TrackBar
    Friend WithEvents TB_MinPunta As TrackBar
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents chkBanca1 As CheckBox
    Friend WithEvents chkPunta1 As CheckBox
    Friend WithEvents TSB_Remove As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSB_RemoveAll As ToolStripButton
    Friend WithEvents CmbTipoSel As ComboBox
    Friend WithEvents NUD_Pos As NumericUpDown
    Friend WithEvents lblPos As Label
    Friend WithEvents chkInvPos As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtSelezione As TextBox
    Friend WithEvents txtNome As TextBox
    Friend WithEvents lblNome As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents chkAbbinate As CheckBox
    Friend WithEvents NUD_MaxAbbinate As NumericUpDown
    Friend WithEvents NUD_MinAbbinate As NumericUpDown
    Friend WithEvents BtnCerca As Button
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents chkNega As CheckBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents TSCmbOperatore As ToolStripComboBox
End Class
