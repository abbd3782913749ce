Partial Class frmDutching
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDutching))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbBanca = New System.Windows.Forms.RadioButton()
        Me.rbPunta = New System.Windows.Forms.RadioButton()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.BtnSelettore = New System.Windows.Forms.Button()
        Me.chklive = New System.Windows.Forms.CheckBox()
        Me.DUP_Quota = New System.Windows.Forms.DomainUpDown()
        Me.NUP_OffSet = New System.Windows.Forms.NumericUpDown()
        Me.lblNomeEvento = New System.Windows.Forms.Label()
        Me.GBDutching = New System.Windows.Forms.GroupBox()
        Me.cmbTipoDutching = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblCurrency2 = New System.Windows.Forms.Label()
        Me.chkProfNetto = New System.Windows.Forms.CheckBox()
        Me.UDStake2 = New SyriRen.ctlUpDownStake()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblCurrency4 = New System.Windows.Forms.Label()
        Me.UDStakePDP = New SyriRen.ctlUpDownStake()
        Me.lblStakeDispPDP = New System.Windows.Forms.Label()
        Me.chkPropAuto = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblCurrency3 = New System.Windows.Forms.Label()
        Me.lblmeno = New System.Windows.Forms.Label()
        Me.BtnProfDiff = New System.Windows.Forms.Button()
        Me.NUD_ProfDiff = New SyriRen.ctlUpDownStake()
        Me.BtnInfo = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.lblstakedisp = New System.Windows.Forms.Label()
        Me.UDStake1 = New SyriRen.ctlUpDownStake()
        Me.chkPLNetto = New System.Windows.Forms.CheckBox()
        Me.chkFOK_Istant = New System.Windows.Forms.CheckBox()
        Me.lblavvertenza = New System.Windows.Forms.Label()
        Me.NUP_OffsetGlob = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GBScommMultipla = New System.Windows.Forms.GroupBox()
        Me.rbStakeInvQuota = New System.Windows.Forms.RadioButton()
        Me.rbStakeDividi = New System.Windows.Forms.RadioButton()
        Me.rbStakeRipeti = New System.Windows.Forms.RadioButton()
        Me.UDStake3 = New SyriRen.ctlUpDownStake()
        Me.chkAutoStake = New System.Windows.Forms.CheckBox()
        Me.chkAutoQuota = New System.Windows.Forms.CheckBox()
        Me.BtnImpostaQuote = New System.Windows.Forms.Button()
        Me.lblQuota = New System.Windows.Forms.Label()
        Me.UDQuota1 = New System.Windows.Forms.DomainUpDown()
        Me.lblStakeMulti = New System.Windows.Forms.Label()
        Me.BtnImpostaStakes = New System.Windows.Forms.Button()
        Me.CmbTipoQuotaLive = New System.Windows.Forms.ComboBox()
        Me.chkCancellaSc = New System.Windows.Forms.CheckBox()
        Me.lbltime = New System.Windows.Forms.Label()
        Me.cmbPersistenza = New System.Windows.Forms.ComboBox()
        Me.lblPersistenza = New System.Windows.Forms.Label()
        Me.NUP_Stake = New SyriRen.ctlUpDownStake()
        Me.MenuSelettoreSel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TutteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NessunaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RisultatiPossibiliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RisultatiImpossibiliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_PerQuotePunta = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QP20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PerQuotaPuntaDecr = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QPD20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PerQuotaBancaCrescToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QB20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PerQuotaBancaDecrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_QBD20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbMAXMINPL = New System.Windows.Forms.GroupBox()
        Me.lblMaxPL = New System.Windows.Forms.Label()
        Me.lblMinPL = New System.Windows.Forms.Label()
        Me.cmbOrdinaGrid = New System.Windows.Forms.ComboBox()
        Me.BtnDoOrdina = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUP_OffSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBDutching.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NUP_OffsetGlob, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBScommMultipla.SuspendLayout()
        Me.MenuSelettoreSel.SuspendLayout()
        Me.gbMAXMINPL.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbBanca)
        Me.GroupBox1.Controls.Add(Me.rbPunta)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'rbBanca
        '
        resources.ApplyResources(Me.rbBanca, "rbBanca")
        Me.rbBanca.Name = "rbBanca"
        Me.rbBanca.UseVisualStyleBackColor = True
        '
        'rbPunta
        '
        resources.ApplyResources(Me.rbPunta, "rbPunta")
        Me.rbPunta.Checked = True
        Me.rbPunta.Name = "rbPunta"
        Me.rbPunta.TabStop = True
        Me.rbPunta.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnAnnulla
        '
        resources.ApplyResources(Me.btnAnnulla, "btnAnnulla")
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnSelettore
        '
        resources.ApplyResources(Me.BtnSelettore, "BtnSelettore")
        Me.BtnSelettore.Name = "BtnSelettore"
        Me.BtnSelettore.UseVisualStyleBackColor = True
        '
        'chklive
        '
        resources.ApplyResources(Me.chklive, "chklive")
        Me.chklive.Name = "chklive"
        Me.chklive.UseVisualStyleBackColor = True
        '
        'DUP_Quota
        '
        resources.ApplyResources(Me.DUP_Quota, "DUP_Quota")
        Me.DUP_Quota.Name = "DUP_Quota"
        '
        'NUP_OffSet
        '
        resources.ApplyResources(Me.NUP_OffSet, "NUP_OffSet")
        Me.NUP_OffSet.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUP_OffSet.Name = "NUP_OffSet"
        '
        'lblNomeEvento
        '
        resources.ApplyResources(Me.lblNomeEvento, "lblNomeEvento")
        Me.lblNomeEvento.BackColor = System.Drawing.Color.White
        Me.lblNomeEvento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNomeEvento.Name = "lblNomeEvento"
        '
        'GBDutching
        '
        resources.ApplyResources(Me.GBDutching, "GBDutching")
        Me.GBDutching.Controls.Add(Me.cmbTipoDutching)
        Me.GBDutching.Controls.Add(Me.Panel2)
        Me.GBDutching.Controls.Add(Me.Panel4)
        Me.GBDutching.Controls.Add(Me.Panel3)
        Me.GBDutching.Controls.Add(Me.BtnInfo)
        Me.GBDutching.Controls.Add(Me.Panel1)
        Me.GBDutching.Name = "GBDutching"
        Me.GBDutching.TabStop = False
        '
        'cmbTipoDutching
        '
        Me.cmbTipoDutching.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTipoDutching.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDutching.FormattingEnabled = True
        resources.ApplyResources(Me.cmbTipoDutching, "cmbTipoDutching")
        Me.cmbTipoDutching.Name = "cmbTipoDutching"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.lblCurrency2)
        Me.Panel2.Controls.Add(Me.chkProfNetto)
        Me.Panel2.Controls.Add(Me.UDStake2)
        Me.Panel2.Name = "Panel2"
        '
        'lblCurrency2
        '
        resources.ApplyResources(Me.lblCurrency2, "lblCurrency2")
        Me.lblCurrency2.Name = "lblCurrency2"
        '
        'chkProfNetto
        '
        resources.ApplyResources(Me.chkProfNetto, "chkProfNetto")
        Me.chkProfNetto.Name = "chkProfNetto"
        Me.chkProfNetto.UseVisualStyleBackColor = True
        '
        'UDStake2
        '
        resources.ApplyResources(Me.UDStake2, "UDStake2")
        Me.UDStake2.BackColor = System.Drawing.Color.White
        Me.UDStake2.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UDStake2.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UDStake2.Name = "UDStake2"
        Me.UDStake2.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Controls.Add(Me.lblCurrency4)
        Me.Panel4.Controls.Add(Me.UDStakePDP)
        Me.Panel4.Controls.Add(Me.lblStakeDispPDP)
        Me.Panel4.Controls.Add(Me.chkPropAuto)
        Me.Panel4.Name = "Panel4"
        '
        'lblCurrency4
        '
        resources.ApplyResources(Me.lblCurrency4, "lblCurrency4")
        Me.lblCurrency4.Name = "lblCurrency4"
        '
        'UDStakePDP
        '
        resources.ApplyResources(Me.UDStakePDP, "UDStakePDP")
        Me.UDStakePDP.BackColor = System.Drawing.Color.White
        Me.UDStakePDP.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UDStakePDP.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UDStakePDP.Name = "UDStakePDP"
        Me.UDStakePDP.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'lblStakeDispPDP
        '
        resources.ApplyResources(Me.lblStakeDispPDP, "lblStakeDispPDP")
        Me.lblStakeDispPDP.Name = "lblStakeDispPDP"
        '
        'chkPropAuto
        '
        resources.ApplyResources(Me.chkPropAuto, "chkPropAuto")
        Me.chkPropAuto.Name = "chkPropAuto"
        Me.chkPropAuto.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.lblCurrency3)
        Me.Panel3.Controls.Add(Me.lblmeno)
        Me.Panel3.Controls.Add(Me.BtnProfDiff)
        Me.Panel3.Controls.Add(Me.NUD_ProfDiff)
        Me.Panel3.Name = "Panel3"
        '
        'lblCurrency3
        '
        resources.ApplyResources(Me.lblCurrency3, "lblCurrency3")
        Me.lblCurrency3.Name = "lblCurrency3"
        '
        'lblmeno
        '
        resources.ApplyResources(Me.lblmeno, "lblmeno")
        Me.lblmeno.Name = "lblmeno"
        '
        'BtnProfDiff
        '
        resources.ApplyResources(Me.BtnProfDiff, "BtnProfDiff")
        Me.BtnProfDiff.Name = "BtnProfDiff"
        Me.BtnProfDiff.UseVisualStyleBackColor = True
        '
        'NUD_ProfDiff
        '
        resources.ApplyResources(Me.NUD_ProfDiff, "NUD_ProfDiff")
        Me.NUD_ProfDiff.BackColor = System.Drawing.Color.White
        Me.NUD_ProfDiff.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_ProfDiff.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_ProfDiff.Name = "NUD_ProfDiff"
        Me.NUD_ProfDiff.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'BtnInfo
        '
        resources.ApplyResources(Me.BtnInfo, "BtnInfo")
        Me.BtnInfo.Name = "BtnInfo"
        Me.BtnInfo.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.lblCurrency)
        Me.Panel1.Controls.Add(Me.lblstakedisp)
        Me.Panel1.Controls.Add(Me.UDStake1)
        Me.Panel1.Name = "Panel1"
        '
        'lblCurrency
        '
        resources.ApplyResources(Me.lblCurrency, "lblCurrency")
        Me.lblCurrency.Name = "lblCurrency"
        '
        'lblstakedisp
        '
        resources.ApplyResources(Me.lblstakedisp, "lblstakedisp")
        Me.lblstakedisp.Name = "lblstakedisp"
        '
        'UDStake1
        '
        Me.UDStake1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.UDStake1, "UDStake1")
        Me.UDStake1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UDStake1.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UDStake1.Name = "UDStake1"
        Me.UDStake1.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'chkPLNetto
        '
        resources.ApplyResources(Me.chkPLNetto, "chkPLNetto")
        Me.chkPLNetto.Name = "chkPLNetto"
        Me.chkPLNetto.UseVisualStyleBackColor = True
        '
        'chkFOK_Istant
        '
        resources.ApplyResources(Me.chkFOK_Istant, "chkFOK_Istant")
        Me.chkFOK_Istant.Name = "chkFOK_Istant"
        Me.chkFOK_Istant.UseVisualStyleBackColor = True
        '
        'lblavvertenza
        '
        resources.ApplyResources(Me.lblavvertenza, "lblavvertenza")
        Me.lblavvertenza.BackColor = System.Drawing.Color.White
        Me.lblavvertenza.ForeColor = System.Drawing.Color.Red
        Me.lblavvertenza.Name = "lblavvertenza"
        '
        'NUP_OffsetGlob
        '
        resources.ApplyResources(Me.NUP_OffsetGlob, "NUP_OffsetGlob")
        Me.NUP_OffsetGlob.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUP_OffsetGlob.Name = "NUP_OffsetGlob"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GBScommMultipla
        '
        resources.ApplyResources(Me.GBScommMultipla, "GBScommMultipla")
        Me.GBScommMultipla.Controls.Add(Me.rbStakeInvQuota)
        Me.GBScommMultipla.Controls.Add(Me.rbStakeDividi)
        Me.GBScommMultipla.Controls.Add(Me.rbStakeRipeti)
        Me.GBScommMultipla.Controls.Add(Me.UDStake3)
        Me.GBScommMultipla.Controls.Add(Me.chkAutoStake)
        Me.GBScommMultipla.Controls.Add(Me.chkAutoQuota)
        Me.GBScommMultipla.Controls.Add(Me.BtnImpostaQuote)
        Me.GBScommMultipla.Controls.Add(Me.lblQuota)
        Me.GBScommMultipla.Controls.Add(Me.UDQuota1)
        Me.GBScommMultipla.Controls.Add(Me.lblStakeMulti)
        Me.GBScommMultipla.Controls.Add(Me.BtnImpostaStakes)
        Me.GBScommMultipla.Name = "GBScommMultipla"
        Me.GBScommMultipla.TabStop = False
        '
        'rbStakeInvQuota
        '
        resources.ApplyResources(Me.rbStakeInvQuota, "rbStakeInvQuota")
        Me.rbStakeInvQuota.Name = "rbStakeInvQuota"
        Me.rbStakeInvQuota.UseVisualStyleBackColor = True
        '
        'rbStakeDividi
        '
        resources.ApplyResources(Me.rbStakeDividi, "rbStakeDividi")
        Me.rbStakeDividi.Name = "rbStakeDividi"
        Me.rbStakeDividi.UseVisualStyleBackColor = True
        '
        'rbStakeRipeti
        '
        resources.ApplyResources(Me.rbStakeRipeti, "rbStakeRipeti")
        Me.rbStakeRipeti.Checked = True
        Me.rbStakeRipeti.Name = "rbStakeRipeti"
        Me.rbStakeRipeti.TabStop = True
        Me.rbStakeRipeti.UseVisualStyleBackColor = True
        '
        'UDStake3
        '
        resources.ApplyResources(Me.UDStake3, "UDStake3")
        Me.UDStake3.BackColor = System.Drawing.Color.White
        Me.UDStake3.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UDStake3.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UDStake3.Name = "UDStake3"
        Me.UDStake3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkAutoStake
        '
        resources.ApplyResources(Me.chkAutoStake, "chkAutoStake")
        Me.chkAutoStake.Name = "chkAutoStake"
        Me.chkAutoStake.UseVisualStyleBackColor = True
        '
        'chkAutoQuota
        '
        resources.ApplyResources(Me.chkAutoQuota, "chkAutoQuota")
        Me.chkAutoQuota.Name = "chkAutoQuota"
        Me.chkAutoQuota.UseVisualStyleBackColor = True
        '
        'BtnImpostaQuote
        '
        resources.ApplyResources(Me.BtnImpostaQuote, "BtnImpostaQuote")
        Me.BtnImpostaQuote.Name = "BtnImpostaQuote"
        Me.BtnImpostaQuote.UseVisualStyleBackColor = True
        '
        'lblQuota
        '
        resources.ApplyResources(Me.lblQuota, "lblQuota")
        Me.lblQuota.Name = "lblQuota"
        '
        'UDQuota1
        '
        resources.ApplyResources(Me.UDQuota1, "UDQuota1")
        Me.UDQuota1.Name = "UDQuota1"
        '
        'lblStakeMulti
        '
        resources.ApplyResources(Me.lblStakeMulti, "lblStakeMulti")
        Me.lblStakeMulti.Name = "lblStakeMulti"
        '
        'BtnImpostaStakes
        '
        resources.ApplyResources(Me.BtnImpostaStakes, "BtnImpostaStakes")
        Me.BtnImpostaStakes.Name = "BtnImpostaStakes"
        Me.BtnImpostaStakes.UseVisualStyleBackColor = True
        '
        'CmbTipoQuotaLive
        '
        resources.ApplyResources(Me.CmbTipoQuotaLive, "CmbTipoQuotaLive")
        Me.CmbTipoQuotaLive.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoQuotaLive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoQuotaLive.FormattingEnabled = True
        Me.CmbTipoQuotaLive.Name = "CmbTipoQuotaLive"
        '
        'chkCancellaSc
        '
        resources.ApplyResources(Me.chkCancellaSc, "chkCancellaSc")
        Me.chkCancellaSc.Name = "chkCancellaSc"
        Me.chkCancellaSc.UseVisualStyleBackColor = True
        '
        'lbltime
        '
        resources.ApplyResources(Me.lbltime, "lbltime")
        Me.lbltime.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lbltime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltime.Name = "lbltime"
        '
        'cmbPersistenza
        '
        Me.cmbPersistenza.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPersistenza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPersistenza.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPersistenza, "cmbPersistenza")
        Me.cmbPersistenza.Name = "cmbPersistenza"
        '
        'lblPersistenza
        '
        resources.ApplyResources(Me.lblPersistenza, "lblPersistenza")
        Me.lblPersistenza.Name = "lblPersistenza"
        '
        'NUP_Stake
        '
        resources.ApplyResources(Me.NUP_Stake, "NUP_Stake")
        Me.NUP_Stake.BackColor = System.Drawing.Color.White
        Me.NUP_Stake.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUP_Stake.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUP_Stake.Name = "NUP_Stake"
        Me.NUP_Stake.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'MenuSelettoreSel
        '
        Me.MenuSelettoreSel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TutteToolStripMenuItem, Me.NessunaToolStripMenuItem, Me.ToolStripMenuItem1, Me.RisultatiPossibiliToolStripMenuItem, Me.RisultatiImpossibiliToolStripMenuItem, Me.ToolStripMenuItem2, Me.TSMI_PerQuotePunta, Me.TSMI_PerQuotaPuntaDecr, Me.PerQuotaBancaCrescToolStripMenuItem, Me.PerQuotaBancaDecrToolStripMenuItem})
        Me.MenuSelettoreSel.Name = "MenuSelettoreSel"
        resources.ApplyResources(Me.MenuSelettoreSel, "MenuSelettoreSel")
        '
        'TutteToolStripMenuItem
        '
        Me.TutteToolStripMenuItem.Name = "TutteToolStripMenuItem"
        resources.ApplyResources(Me.TutteToolStripMenuItem, "TutteToolStripMenuItem")
        '
        'NessunaToolStripMenuItem
        '
        Me.NessunaToolStripMenuItem.Name = "NessunaToolStripMenuItem"
        resources.ApplyResources(Me.NessunaToolStripMenuItem, "NessunaToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'RisultatiPossibiliToolStripMenuItem
        '
        Me.RisultatiPossibiliToolStripMenuItem.Name = "RisultatiPossibiliToolStripMenuItem"
        resources.ApplyResources(Me.RisultatiPossibiliToolStripMenuItem, "RisultatiPossibiliToolStripMenuItem")
        '
        'RisultatiImpossibiliToolStripMenuItem
        '
        Me.RisultatiImpossibiliToolStripMenuItem.Name = "RisultatiImpossibiliToolStripMenuItem"
        resources.ApplyResources(Me.RisultatiImpossibiliToolStripMenuItem, "RisultatiImpossibiliToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'TSMI_PerQuotePunta
        '
        Me.TSMI_PerQuotePunta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_QP1, Me.TSMI_QP2, Me.TSMI_QP3, Me.TSMI_QP4, Me.TSMI_QP5, Me.TSMI_QP6, Me.TSMI_QP7, Me.TSMI_QP8, Me.TSMI_QP9, Me.TSMI_QP10, Me.TSMI_QP11, Me.TSMI_QP12, Me.TSMI_QP13, Me.TSMI_QP14, Me.TSMI_QP15, Me.TSMI_QP16, Me.TSMI_QP17, Me.TSMI_QP18, Me.TSMI_QP19, Me.TSMI_QP20})
        Me.TSMI_PerQuotePunta.Name = "TSMI_PerQuotePunta"
        resources.ApplyResources(Me.TSMI_PerQuotePunta, "TSMI_PerQuotePunta")
        '
        'TSMI_QP1
        '
        Me.TSMI_QP1.Name = "TSMI_QP1"
        resources.ApplyResources(Me.TSMI_QP1, "TSMI_QP1")
        Me.TSMI_QP1.Tag = ""
        '
        'TSMI_QP2
        '
        Me.TSMI_QP2.Name = "TSMI_QP2"
        resources.ApplyResources(Me.TSMI_QP2, "TSMI_QP2")
        Me.TSMI_QP2.Tag = ""
        '
        'TSMI_QP3
        '
        Me.TSMI_QP3.Name = "TSMI_QP3"
        resources.ApplyResources(Me.TSMI_QP3, "TSMI_QP3")
        '
        'TSMI_QP4
        '
        Me.TSMI_QP4.Name = "TSMI_QP4"
        resources.ApplyResources(Me.TSMI_QP4, "TSMI_QP4")
        '
        'TSMI_QP5
        '
        Me.TSMI_QP5.Name = "TSMI_QP5"
        resources.ApplyResources(Me.TSMI_QP5, "TSMI_QP5")
        '
        'TSMI_QP6
        '
        Me.TSMI_QP6.Name = "TSMI_QP6"
        resources.ApplyResources(Me.TSMI_QP6, "TSMI_QP6")
        '
        'TSMI_QP7
        '
        Me.TSMI_QP7.Name = "TSMI_QP7"
        resources.ApplyResources(Me.TSMI_QP7, "TSMI_QP7")
        '
        'TSMI_QP8
        '
        Me.TSMI_QP8.Name = "TSMI_QP8"
        resources.ApplyResources(Me.TSMI_QP8, "TSMI_QP8")
        '
        'TSMI_QP9
        '
        Me.TSMI_QP9.Name = "TSMI_QP9"
        resources.ApplyResources(Me.TSMI_QP9, "TSMI_QP9")
        '
        'TSMI_QP10
        '
        Me.TSMI_QP10.Name = "TSMI_QP10"
        resources.ApplyResources(Me.TSMI_QP10, "TSMI_QP10")
        '
        'TSMI_QP11
        '
        Me.TSMI_QP11.Name = "TSMI_QP11"
        resources.ApplyResources(Me.TSMI_QP11, "TSMI_QP11")
        '
        'TSMI_QP12
        '
        Me.TSMI_QP12.Name = "TSMI_QP12"
        resources.ApplyResources(Me.TSMI_QP12, "TSMI_QP12")
        '
        'TSMI_QP13
        '
        Me.TSMI_QP13.Name = "TSMI_QP13"
        resources.ApplyResources(Me.TSMI_QP13, "TSMI_QP13")
        '
        'TSMI_QP14
        '
        Me.TSMI_QP14.Name = "TSMI_QP14"
        resources.ApplyResources(Me.TSMI_QP14, "TSMI_QP14")
        '
        'TSMI_QP15
        '
        Me.TSMI_QP15.Name = "TSMI_QP15"
        resources.ApplyResources(Me.TSMI_QP15, "TSMI_QP15")
        '
        'TSMI_QP16
        '
        Me.TSMI_QP16.Name = "TSMI_QP16"
        resources.ApplyResources(Me.TSMI_QP16, "TSMI_QP16")
        '
        'TSMI_QP17
        '
        Me.TSMI_QP17.Name = "TSMI_QP17"
        resources.ApplyResources(Me.TSMI_QP17, "TSMI_QP17")
        '
        'TSMI_QP18
        '
        Me.TSMI_QP18.Name = "TSMI_QP18"
        resources.ApplyResources(Me.TSMI_QP18, "TSMI_QP18")
        '
        'TSMI_QP19
        '
        Me.TSMI_QP19.Name = "TSMI_QP19"
        resources.ApplyResources(Me.TSMI_QP19, "TSMI_QP19")
        '
        'TSMI_QP20
        '
        Me.TSMI_QP20.Name = "TSMI_QP20"
        resources.ApplyResources(Me.TSMI_QP20, "TSMI_QP20")
        '
        'TSMI_PerQuotaPuntaDecr
        '
        Me.TSMI_PerQuotaPuntaDecr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_QPD1, Me.TSMI_QPD2, Me.TSMI_QPD3, Me.TSMI_QPD4, Me.TSMI_QPD5, Me.TSMI_QPD6, Me.TSMI_QPD7, Me.TSMI_QPD8, Me.TSMI_QPD9, Me.TSMI_QPD10, Me.TSMI_QPD11, Me.TSMI_QPD12, Me.TSMI_QPD13, Me.TSMI_QPD14, Me.TSMI_QPD15, Me.TSMI_QPD16, Me.TSMI_QPD17, Me.TSMI_QPD18, Me.TSMI_QPD19, Me.TSMI_QPD20})
        Me.TSMI_PerQuotaPuntaDecr.Name = "TSMI_PerQuotaPuntaDecr"
        resources.ApplyResources(Me.TSMI_PerQuotaPuntaDecr, "TSMI_PerQuotaPuntaDecr")
        '
        'TSMI_QPD1
        '
        Me.TSMI_QPD1.Name = "TSMI_QPD1"
        resources.ApplyResources(Me.TSMI_QPD1, "TSMI_QPD1")
        '
        'TSMI_QPD2
        '
        Me.TSMI_QPD2.Name = "TSMI_QPD2"
        resources.ApplyResources(Me.TSMI_QPD2, "TSMI_QPD2")
        '
        'TSMI_QPD3
        '
        Me.TSMI_QPD3.Name = "TSMI_QPD3"
        resources.ApplyResources(Me.TSMI_QPD3, "TSMI_QPD3")
        '
        'TSMI_QPD4
        '
        Me.TSMI_QPD4.Name = "TSMI_QPD4"
        resources.ApplyResources(Me.TSMI_QPD4, "TSMI_QPD4")
        '
        'TSMI_QPD5
        '
        Me.TSMI_QPD5.Name = "TSMI_QPD5"
        resources.ApplyResources(Me.TSMI_QPD5, "TSMI_QPD5")
        '
        'TSMI_QPD6
        '
        Me.TSMI_QPD6.Name = "TSMI_QPD6"
        resources.ApplyResources(Me.TSMI_QPD6, "TSMI_QPD6")
        '
        'TSMI_QPD7
        '
        Me.TSMI_QPD7.Name = "TSMI_QPD7"
        resources.ApplyResources(Me.TSMI_QPD7, "TSMI_QPD7")
        '
        'TSMI_QPD8
        '
        Me.TSMI_QPD8.Name = "TSMI_QPD8"
        resources.ApplyResources(Me.TSMI_QPD8, "TSMI_QPD8")
        '
        'TSMI_QPD9
        '
        Me.TSMI_QPD9.Name = "TSMI_QPD9"
        resources.ApplyResources(Me.TSMI_QPD9, "TSMI_QPD9")
        '
        'TSMI_QPD10
        '
        Me.TSMI_QPD10.Name = "TSMI_QPD10"
        resources.ApplyResources(Me.TSMI_QPD10, "TSMI_QPD10")
        '
        'TSMI_QPD11
        '
        Me.TSMI_QPD11.Name = "TSMI_QPD11"
        resources.ApplyResources(Me.TSMI_QPD11, "TSMI_QPD11")
        '
        'TSMI_QPD12
        '
        Me.TSMI_QPD12.Name = "TSMI_QPD12"
        resources.ApplyResources(Me.TSMI_QPD12, "TSMI_QPD12")
        '
        'TSMI_QPD13
        '
        Me.TSMI_QPD13.Name = "TSMI_QPD13"
        resources.ApplyResources(Me.TSMI_QPD13, "TSMI_QPD13")
        '
        'TSMI_QPD14
        '
        Me.TSMI_QPD14.Name = "TSMI_QPD14"
        resources.ApplyResources(Me.TSMI_QPD14, "TSMI_QPD14")
        '
        'TSMI_QPD15
        '
        Me.TSMI_QPD15.Name = "TSMI_QPD15"
        resources.ApplyResources(Me.TSMI_QPD15, "TSMI_QPD15")
        '
        'TSMI_QPD16
        '
        Me.TSMI_QPD16.Name = "TSMI_QPD16"
        resources.ApplyResources(Me.TSMI_QPD16, "TSMI_QPD16")
        '
        'TSMI_QPD17
        '
        Me.TSMI_QPD17.Name = "TSMI_QPD17"
        resources.ApplyResources(Me.TSMI_QPD17, "TSMI_QPD17")
        '
        'TSMI_QPD18
        '
        Me.TSMI_QPD18.Name = "TSMI_QPD18"
        resources.ApplyResources(Me.TSMI_QPD18, "TSMI_QPD18")
        '
        'TSMI_QPD19
        '
        Me.TSMI_QPD19.Name = "TSMI_QPD19"
        resources.ApplyResources(Me.TSMI_QPD19, "TSMI_QPD19")
        '
        'TSMI_QPD20
        '
        Me.TSMI_QPD20.Name = "TSMI_QPD20"
        resources.ApplyResources(Me.TSMI_QPD20, "TSMI_QPD20")
        '
        'PerQuotaBancaCrescToolStripMenuItem
        '
        Me.PerQuotaBancaCrescToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_QB1, Me.TSMI_QB2, Me.TSMI_QB3, Me.TSMI_QB4, Me.TSMI_QB5, Me.TSMI_QB6, Me.TSMI_QB7, Me.TSMI_QB8, Me.TSMI_QB9, Me.TSMI_QB10, Me.TSMI_QB11, Me.TSMI_QB12, Me.TSMI_QB13, Me.TSMI_QB14, Me.TSMI_QB15, Me.TSMI_QB16, Me.TSMI_QB17, Me.TSMI_QB18, Me.TSMI_QB19, Me.TSMI_QB20})
        Me.PerQuotaBancaCrescToolStripMenuItem.Name = "PerQuotaBancaCrescToolStripMenuItem"
        resources.ApplyResources(Me.PerQuotaBancaCrescToolStripMenuItem, "PerQuotaBancaCrescToolStripMenuItem")
        '
        'TSMI_QB1
        '
        Me.TSMI_QB1.Name = "TSMI_QB1"
        resources.ApplyResources(Me.TSMI_QB1, "TSMI_QB1")
        '
        'TSMI_QB2
        '
        Me.TSMI_QB2.Name = "TSMI_QB2"
        resources.ApplyResources(Me.TSMI_QB2, "TSMI_QB2")
        '
        'TSMI_QB3
        '
        Me.TSMI_QB3.Name = "TSMI_QB3"
        resources.ApplyResources(Me.TSMI_QB3, "TSMI_QB3")
        '
        'TSMI_QB4
        '
        Me.TSMI_QB4.Name = "TSMI_QB4"
        resources.ApplyResources(Me.TSMI_QB4, "TSMI_QB4")
        '
        'TSMI_QB5
        '
        Me.TSMI_QB5.Name = "TSMI_QB5"
        resources.ApplyResources(Me.TSMI_QB5, "TSMI_QB5")
        '
        'TSMI_QB6
        '
        Me.TSMI_QB6.Name = "TSMI_QB6"
        resources.ApplyResources(Me.TSMI_QB6, "TSMI_QB6")
        '
        'TSMI_QB7
        '
        Me.TSMI_QB7.Name = "TSMI_QB7"
        resources.ApplyResources(Me.TSMI_QB7, "TSMI_QB7")
        '
        'TSMI_QB8
        '
        Me.TSMI_QB8.Name = "TSMI_QB8"
        resources.ApplyResources(Me.TSMI_QB8, "TSMI_QB8")
        '
        'TSMI_QB9
        '
        Me.TSMI_QB9.Name = "TSMI_QB9"
        resources.ApplyResources(Me.TSMI_QB9, "TSMI_QB9")
        '
        'TSMI_QB10
        '
        Me.TSMI_QB10.Name = "TSMI_QB10"
        resources.ApplyResources(Me.TSMI_QB10, "TSMI_QB10")
        '
        'TSMI_QB11
        '
        Me.TSMI_QB11.Name = "TSMI_QB11"
        resources.ApplyResources(Me.TSMI_QB11, "TSMI_QB11")
        '
        'TSMI_QB12
        '
        Me.TSMI_QB12.Name = "TSMI_QB12"
        resources.ApplyResources(Me.TSMI_QB12, "TSMI_QB12")
        '
        'TSMI_QB13
        '
        Me.TSMI_QB13.Name = "TSMI_QB13"
        resources.ApplyResources(Me.TSMI_QB13, "TSMI_QB13")
        '
        'TSMI_QB14
        '
        Me.TSMI_QB14.Name = "TSMI_QB14"
        resources.ApplyResources(Me.TSMI_QB14, "TSMI_QB14")
        '
        'TSMI_QB15
        '
        Me.TSMI_QB15.Name = "TSMI_QB15"
        resources.ApplyResources(Me.TSMI_QB15, "TSMI_QB15")
        '
        'TSMI_QB16
        '
        Me.TSMI_QB16.Name = "TSMI_QB16"
        resources.ApplyResources(Me.TSMI_QB16, "TSMI_QB16")
        '
        'TSMI_QB17
        '
        Me.TSMI_QB17.Name = "TSMI_QB17"
        resources.ApplyResources(Me.TSMI_QB17, "TSMI_QB17")
        '
        'TSMI_QB18
        '
        Me.TSMI_QB18.Name = "TSMI_QB18"
        resources.ApplyResources(Me.TSMI_QB18, "TSMI_QB18")
        '
        'TSMI_QB19
        '
        Me.TSMI_QB19.Name = "TSMI_QB19"
        resources.ApplyResources(Me.TSMI_QB19, "TSMI_QB19")
        '
        'TSMI_QB20
        '
        Me.TSMI_QB20.Name = "TSMI_QB20"
        resources.ApplyResources(Me.TSMI_QB20, "TSMI_QB20")
        '
        'PerQuotaBancaDecrToolStripMenuItem
        '
        Me.PerQuotaBancaDecrToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_QBD1, Me.TSMI_QBD2, Me.TSMI_QBD3, Me.TSMI_QBD4, Me.TSMI_QBD5, Me.TSMI_QBD6, Me.TSMI_QBD7, Me.TSMI_QBD8, Me.TSMI_QBD9, Me.TSMI_QBD10, Me.TSMI_QBD11, Me.TSMI_QBD12, Me.TSMI_QBD13, Me.TSMI_QBD14, Me.TSMI_QBD15, Me.TSMI_QBD16, Me.TSMI_QBD17, Me.TSMI_QBD18, Me.TSMI_QBD19, Me.TSMI_QBD20})
        Me.PerQuotaBancaDecrToolStripMenuItem.Name = "PerQuotaBancaDecrToolStripMenuItem"
        resources.ApplyResources(Me.PerQuotaBancaDecrToolStripMenuItem, "PerQuotaBancaDecrToolStripMenuItem")
        '
        'TSMI_QBD1
        '
        Me.TSMI_QBD1.Name = "TSMI_QBD1"
        resources.ApplyResources(Me.TSMI_QBD1, "TSMI_QBD1")
        '
        'TSMI_QBD2
        '
        Me.TSMI_QBD2.Name = "TSMI_QBD2"
        resources.ApplyResources(Me.TSMI_QBD2, "TSMI_QBD2")
        '
        'TSMI_QBD3
        '
        Me.TSMI_QBD3.Name = "TSMI_QBD3"
        resources.ApplyResources(Me.TSMI_QBD3, "TSMI_QBD3")
        '
        'TSMI_QBD4
        '
        Me.TSMI_QBD4.Name = "TSMI_QBD4"
        resources.ApplyResources(Me.TSMI_QBD4, "TSMI_QBD4")
        '
        'TSMI_QBD5
        '
        Me.TSMI_QBD5.Name = "TSMI_QBD5"
        resources.ApplyResources(Me.TSMI_QBD5, "TSMI_QBD5")
        '
        'TSMI_QBD6
        '
        Me.TSMI_QBD6.Name = "TSMI_QBD6"
        resources.ApplyResources(Me.TSMI_QBD6, "TSMI_QBD6")
        '
        'TSMI_QBD7
        '
        Me.TSMI_QBD7.Name = "TSMI_QBD7"
        resources.ApplyResources(Me.TSMI_QBD7, "TSMI_QBD7")
        '
        'TSMI_QBD8
        '
        Me.TSMI_QBD8.Name = "TSMI_QBD8"
        resources.ApplyResources(Me.TSMI_QBD8, "TSMI_QBD8")
        '
        'TSMI_QBD9
        '
        Me.TSMI_QBD9.Name = "TSMI_QBD9"
        resources.ApplyResources(Me.TSMI_QBD9, "TSMI_QBD9")
        '
        'TSMI_QBD10
        '
        Me.TSMI_QBD10.Name = "TSMI_QBD10"
        resources.ApplyResources(Me.TSMI_QBD10, "TSMI_QBD10")
        '
        'TSMI_QBD11
        '
        Me.TSMI_QBD11.Name = "TSMI_QBD11"
        resources.ApplyResources(Me.TSMI_QBD11, "TSMI_QBD11")
        '
        'TSMI_QBD12
        '
        Me.TSMI_QBD12.Name = "TSMI_QBD12"
        resources.ApplyResources(Me.TSMI_QBD12, "TSMI_QBD12")
        '
        'TSMI_QBD13
        '
        Me.TSMI_QBD13.Name = "TSMI_QBD13"
        resources.ApplyResources(Me.TSMI_QBD13, "TSMI_QBD13")
        '
        'TSMI_QBD14
        '
        Me.TSMI_QBD14.Name = "TSMI_QBD14"
        resources.ApplyResources(Me.TSMI_QBD14, "TSMI_QBD14")
        '
        'TSMI_QBD15
        '
        Me.TSMI_QBD15.Name = "TSMI_QBD15"
        resources.ApplyResources(Me.TSMI_QBD15, "TSMI_QBD15")
        '
        'TSMI_QBD16
        '
        Me.TSMI_QBD16.Name = "TSMI_QBD16"
        resources.ApplyResources(Me.TSMI_QBD16, "TSMI_QBD16")
        '
        'TSMI_QBD17
        '
        Me.TSMI_QBD17.Name = "TSMI_QBD17"
        resources.ApplyResources(Me.TSMI_QBD17, "TSMI_QBD17")
        '
        'TSMI_QBD18
        '
        Me.TSMI_QBD18.Name = "TSMI_QBD18"
        resources.ApplyResources(Me.TSMI_QBD18, "TSMI_QBD18")
        '
        'TSMI_QBD19
        '
        Me.TSMI_QBD19.Name = "TSMI_QBD19"
        resources.ApplyResources(Me.TSMI_QBD19, "TSMI_QBD19")
        '
        'TSMI_QBD20
        '
        Me.TSMI_QBD20.Name = "TSMI_QBD20"
        resources.ApplyResources(Me.TSMI_QBD20, "TSMI_QBD20")
        '
        'gbMAXMINPL
        '
        resources.ApplyResources(Me.gbMAXMINPL, "gbMAXMINPL")
        Me.gbMAXMINPL.Controls.Add(Me.lblMaxPL)
        Me.gbMAXMINPL.Controls.Add(Me.lblMinPL)
        Me.gbMAXMINPL.Name = "gbMAXMINPL"
        Me.gbMAXMINPL.TabStop = False
        '
        'lblMaxPL
        '
        resources.ApplyResources(Me.lblMaxPL, "lblMaxPL")
        Me.lblMaxPL.Name = "lblMaxPL"
        '
        'lblMinPL
        '
        resources.ApplyResources(Me.lblMinPL, "lblMinPL")
        Me.lblMinPL.Name = "lblMinPL"
        '
        'cmbOrdinaGrid
        '
        Me.cmbOrdinaGrid.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOrdinaGrid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdinaGrid.FormattingEnabled = True
        resources.ApplyResources(Me.cmbOrdinaGrid, "cmbOrdinaGrid")
        Me.cmbOrdinaGrid.Name = "cmbOrdinaGrid"
        '
        'BtnDoOrdina
        '
        resources.ApplyResources(Me.BtnDoOrdina, "BtnDoOrdina")
        Me.BtnDoOrdina.Name = "BtnDoOrdina"
        Me.BtnDoOrdina.UseVisualStyleBackColor = True
        '
        'frmDutching
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnDoOrdina)
        Me.Controls.Add(Me.cmbOrdinaGrid)
        Me.Controls.Add(Me.gbMAXMINPL)
        Me.Controls.Add(Me.GBDutching)
        Me.Controls.Add(Me.BtnSelettore)
        Me.Controls.Add(Me.chkPLNetto)
        Me.Controls.Add(Me.chkFOK_Istant)
        Me.Controls.Add(Me.NUP_Stake)
        Me.Controls.Add(Me.lblPersistenza)
        Me.Controls.Add(Me.cmbPersistenza)
        Me.Controls.Add(Me.lbltime)
        Me.Controls.Add(Me.chkCancellaSc)
        Me.Controls.Add(Me.CmbTipoQuotaLive)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NUP_OffsetGlob)
        Me.Controls.Add(Me.lblavvertenza)
        Me.Controls.Add(Me.GBScommMultipla)
        Me.Controls.Add(Me.lblNomeEvento)
        Me.Controls.Add(Me.NUP_OffSet)
        Me.Controls.Add(Me.DUP_Quota)
        Me.Controls.Add(Me.chklive)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmDutching"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUP_OffSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBDutching.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NUP_OffsetGlob, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBScommMultipla.ResumeLayout(False)
        Me.GBScommMultipla.PerformLayout()
        Me.MenuSelettoreSel.ResumeLayout(False)
        Me.gbMAXMINPL.ResumeLayout(False)
        Me.gbMAXMINPL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
