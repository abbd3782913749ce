Partial Class frmScommessaSingola
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmScommessaSingola))
        Me.lblSelezione1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BtnInvia = New System.Windows.Forms.Button()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.lblSeVince1 = New System.Windows.Forms.Label()
        Me.lblSePerde1 = New System.Windows.Forms.Label()
        Me.RBPunta = New System.Windows.Forms.RadioButton()
        Me.RBBanca = New System.Windows.Forms.RadioButton()
        Me.GBTipoScommessa = New System.Windows.Forms.GroupBox()
        Me.RbBPSubito = New System.Windows.Forms.RadioButton()
        Me.RBPBSubito = New System.Windows.Forms.RadioButton()
        Me.RBBancaPunta = New System.Windows.Forms.RadioButton()
        Me.RBPuntaBanca = New System.Windows.Forms.RadioButton()
        Me.lblVoid = New System.Windows.Forms.Label()
        Me.GBPersistenza = New System.Windows.Forms.GroupBox()
        Me.rbPersistSP = New System.Windows.Forms.RadioButton()
        Me.RBPersistTieni = New System.Windows.Forms.RadioButton()
        Me.RBPersistNessuna = New System.Windows.Forms.RadioButton()
        Me.GBParametri = New System.Windows.Forms.GroupBox()
        Me.chkBloccaOffset = New System.Windows.Forms.CheckBox()
        Me.lblOffset = New System.Windows.Forms.Label()
        Me.chkSmartTrading = New System.Windows.Forms.CheckBox()
        Me.CmbStakeTipo2 = New System.Windows.Forms.ComboBox()
        Me.CmbStakeTipo1 = New System.Windows.Forms.ComboBox()
        Me.CmbTipoQuotaLive = New System.Windows.Forms.ComboBox()
        Me.lblStake2 = New System.Windows.Forms.Label()
        Me.lblStake1 = New System.Windows.Forms.Label()
        Me.UDStake2 = New SyriRen.ctlUpDownStake()
        Me.UDStake1 = New SyriRen.ctlUpDownStake()
        Me.lblfill2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblfill1 = New System.Windows.Forms.Label()
        Me.ChkQuoteLive2 = New System.Windows.Forms.CheckBox()
        Me.ChkQuoteLive1 = New System.Windows.Forms.CheckBox()
        Me.lbltotTitolo = New System.Windows.Forms.Label()
        Me.lblSePerdeTot = New System.Windows.Forms.Label()
        Me.lblSeVinceTot = New System.Windows.Forms.Label()
        Me.lblSelezione2 = New System.Windows.Forms.Label()
        Me.UDQuota2 = New System.Windows.Forms.DomainUpDown()
        Me.lblSePerde2 = New System.Windows.Forms.Label()
        Me.lblSeVince2 = New System.Windows.Forms.Label()
        Me.UDQuota1 = New System.Windows.Forms.DomainUpDown()
        Me.lblNomeEvento = New System.Windows.Forms.Label()
        Me.chkCancellaScommesse = New System.Windows.Forms.CheckBox()
        Me.lblSelezione = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BtnBack3 = New System.Windows.Forms.Button()
        Me.BtnBack2 = New System.Windows.Forms.Button()
        Me.BtnBack1 = New System.Windows.Forms.Button()
        Me.lblBack3 = New System.Windows.Forms.Label()
        Me.lblBack2 = New System.Windows.Forms.Label()
        Me.lblBack1 = New System.Windows.Forms.Label()
        Me.lblLay3 = New System.Windows.Forms.Label()
        Me.lblLay2 = New System.Windows.Forms.Label()
        Me.lblLay1 = New System.Windows.Forms.Label()
        Me.BtnLay3 = New System.Windows.Forms.Button()
        Me.BtnLay2 = New System.Windows.Forms.Button()
        Me.BtnLay1 = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.GBCashoutAv = New System.Windows.Forms.GroupBox()
        Me.Btn50 = New System.Windows.Forms.Button()
        Me.lblPerde = New System.Windows.Forms.Label()
        Me.lblVince = New System.Windows.Forms.Label()
        Me.lblperc = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.LVCasi = New System.Windows.Forms.ListView()
        Me.CHSelVincente = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHProfittoL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHProfittoN = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLordoSelez = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHQuesta = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLordoDopo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHNettoDopo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHPuls = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblRisImpossibile = New System.Windows.Forms.Label()
        Me.lbltime = New System.Windows.Forms.Label()
        Me.chkFOKIst = New System.Windows.Forms.CheckBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lblSimulazione = New System.Windows.Forms.Label()
        Me.GBTipoScommessa.SuspendLayout()
        Me.GBPersistenza.SuspendLayout()
        Me.GBParametri.SuspendLayout()
        Me.GBCashoutAv.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSelezione1
        '
        Me.lblSelezione1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblSelezione1, "lblSelezione1")
        Me.lblSelezione1.Name = "lblSelezione1"
        Me.HelpProvider1.SetShowHelp(Me.lblSelezione1, CType(resources.GetObject("lblSelezione1.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'BtnInvia
        '
        resources.ApplyResources(Me.BtnInvia, "BtnInvia")
        Me.BtnInvia.Name = "BtnInvia"
        Me.HelpProvider1.SetShowHelp(Me.BtnInvia, CType(resources.GetObject("BtnInvia.ShowHelp"), Boolean))
        Me.BtnInvia.UseVisualStyleBackColor = True
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.HelpProvider1.SetShowHelp(Me.BtnAnnulla, CType(resources.GetObject("BtnAnnulla.ShowHelp"), Boolean))
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'lblSeVince1
        '
        Me.lblSeVince1.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.lblSeVince1, "lblSeVince1")
        Me.lblSeVince1.Name = "lblSeVince1"
        Me.HelpProvider1.SetShowHelp(Me.lblSeVince1, CType(resources.GetObject("lblSeVince1.ShowHelp"), Boolean))
        '
        'lblSePerde1
        '
        Me.lblSePerde1.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.lblSePerde1, "lblSePerde1")
        Me.lblSePerde1.Name = "lblSePerde1"
        Me.HelpProvider1.SetShowHelp(Me.lblSePerde1, CType(resources.GetObject("lblSePerde1.ShowHelp"), Boolean))
        '
        'RBPunta
        '
        resources.ApplyResources(Me.RBPunta, "RBPunta")
        Me.RBPunta.Checked = True
        Me.RBPunta.Name = "RBPunta"
        Me.HelpProvider1.SetShowHelp(Me.RBPunta, CType(resources.GetObject("RBPunta.ShowHelp"), Boolean))
        Me.RBPunta.TabStop = True
        Me.RBPunta.UseVisualStyleBackColor = True
        '
        'RBBanca
        '
        resources.ApplyResources(Me.RBBanca, "RBBanca")
        Me.RBBanca.Name = "RBBanca"
        Me.HelpProvider1.SetShowHelp(Me.RBBanca, CType(resources.GetObject("RBBanca.ShowHelp"), Boolean))
        Me.RBBanca.UseVisualStyleBackColor = True
        '
        'GBTipoScommessa
        '
        resources.ApplyResources(Me.GBTipoScommessa, "GBTipoScommessa")
        Me.GBTipoScommessa.Controls.Add(Me.RbBPSubito)
        Me.GBTipoScommessa.Controls.Add(Me.RBPBSubito)
        Me.GBTipoScommessa.Controls.Add(Me.RBBancaPunta)
        Me.GBTipoScommessa.Controls.Add(Me.RBPuntaBanca)
        Me.GBTipoScommessa.Controls.Add(Me.RBPunta)
        Me.GBTipoScommessa.Controls.Add(Me.RBBanca)
        Me.GBTipoScommessa.Controls.Add(Me.lblVoid)
        Me.GBTipoScommessa.Name = "GBTipoScommessa"
        Me.HelpProvider1.SetShowHelp(Me.GBTipoScommessa, CType(resources.GetObject("GBTipoScommessa.ShowHelp"), Boolean))
        Me.GBTipoScommessa.TabStop = False
        '
        'RbBPSubito
        '
        resources.ApplyResources(Me.RbBPSubito, "RbBPSubito")
        Me.RbBPSubito.Name = "RbBPSubito"
        Me.HelpProvider1.SetShowHelp(Me.RbBPSubito, CType(resources.GetObject("RbBPSubito.ShowHelp"), Boolean))
        Me.RbBPSubito.UseVisualStyleBackColor = True
        '
        'RBPBSubito
        '
        resources.ApplyResources(Me.RBPBSubito, "RBPBSubito")
        Me.RBPBSubito.Name = "RBPBSubito"
        Me.HelpProvider1.SetShowHelp(Me.RBPBSubito, CType(resources.GetObject("RBPBSubito.ShowHelp"), Boolean))
        Me.RBPBSubito.UseVisualStyleBackColor = True
        '
        'RBBancaPunta
        '
        resources.ApplyResources(Me.RBBancaPunta, "RBBancaPunta")
        Me.RBBancaPunta.Name = "RBBancaPunta"
        Me.HelpProvider1.SetShowHelp(Me.RBBancaPunta, CType(resources.GetObject("RBBancaPunta.ShowHelp"), Boolean))
        Me.RBBancaPunta.UseVisualStyleBackColor = True
        '
        'RBPuntaBanca
        '
        resources.ApplyResources(Me.RBPuntaBanca, "RBPuntaBanca")
        Me.RBPuntaBanca.Name = "RBPuntaBanca"
        Me.HelpProvider1.SetShowHelp(Me.RBPuntaBanca, CType(resources.GetObject("RBPuntaBanca.ShowHelp"), Boolean))
        Me.RBPuntaBanca.UseVisualStyleBackColor = True
        '
        'lblVoid
        '
        resources.ApplyResources(Me.lblVoid, "lblVoid")
        Me.lblVoid.Name = "lblVoid"
        Me.HelpProvider1.SetShowHelp(Me.lblVoid, CType(resources.GetObject("lblVoid.ShowHelp"), Boolean))
        '
        'GBPersistenza
        '
        Me.GBPersistenza.Controls.Add(Me.rbPersistSP)
        Me.GBPersistenza.Controls.Add(Me.RBPersistTieni)
        Me.GBPersistenza.Controls.Add(Me.RBPersistNessuna)
        resources.ApplyResources(Me.GBPersistenza, "GBPersistenza")
        Me.GBPersistenza.Name = "GBPersistenza"
        Me.HelpProvider1.SetShowHelp(Me.GBPersistenza, CType(resources.GetObject("GBPersistenza.ShowHelp"), Boolean))
        Me.GBPersistenza.TabStop = False
        '
        'rbPersistSP
        '
        resources.ApplyResources(Me.rbPersistSP, "rbPersistSP")
        Me.rbPersistSP.Name = "rbPersistSP"
        Me.HelpProvider1.SetShowHelp(Me.rbPersistSP, CType(resources.GetObject("rbPersistSP.ShowHelp"), Boolean))
        Me.rbPersistSP.UseVisualStyleBackColor = True
        '
        'RBPersistTieni
        '
        resources.ApplyResources(Me.RBPersistTieni, "RBPersistTieni")
        Me.RBPersistTieni.Name = "RBPersistTieni"
        Me.HelpProvider1.SetShowHelp(Me.RBPersistTieni, CType(resources.GetObject("RBPersistTieni.ShowHelp"), Boolean))
        Me.RBPersistTieni.UseVisualStyleBackColor = True
        '
        'RBPersistNessuna
        '
        resources.ApplyResources(Me.RBPersistNessuna, "RBPersistNessuna")
        Me.RBPersistNessuna.Checked = True
        Me.RBPersistNessuna.Name = "RBPersistNessuna"
        Me.HelpProvider1.SetShowHelp(Me.RBPersistNessuna, CType(resources.GetObject("RBPersistNessuna.ShowHelp"), Boolean))
        Me.RBPersistNessuna.TabStop = True
        Me.RBPersistNessuna.UseVisualStyleBackColor = True
        '
        'GBParametri
        '
        resources.ApplyResources(Me.GBParametri, "GBParametri")
        Me.GBParametri.Controls.Add(Me.chkBloccaOffset)
        Me.GBParametri.Controls.Add(Me.lblOffset)
        Me.GBParametri.Controls.Add(Me.chkSmartTrading)
        Me.GBParametri.Controls.Add(Me.CmbStakeTipo2)
        Me.GBParametri.Controls.Add(Me.CmbStakeTipo1)
        Me.GBParametri.Controls.Add(Me.CmbTipoQuotaLive)
        Me.GBParametri.Controls.Add(Me.lblStake2)
        Me.GBParametri.Controls.Add(Me.lblStake1)
        Me.GBParametri.Controls.Add(Me.UDStake2)
        Me.GBParametri.Controls.Add(Me.UDStake1)
        Me.GBParametri.Controls.Add(Me.lblfill2)
        Me.GBParametri.Controls.Add(Me.Label5)
        Me.GBParametri.Controls.Add(Me.lblfill1)
        Me.GBParametri.Controls.Add(Me.ChkQuoteLive2)
        Me.GBParametri.Controls.Add(Me.ChkQuoteLive1)
        Me.GBParametri.Controls.Add(Me.lbltotTitolo)
        Me.GBParametri.Controls.Add(Me.lblSePerdeTot)
        Me.GBParametri.Controls.Add(Me.lblSeVinceTot)
        Me.GBParametri.Controls.Add(Me.lblSelezione2)
        Me.GBParametri.Controls.Add(Me.UDQuota2)
        Me.GBParametri.Controls.Add(Me.lblSePerde2)
        Me.GBParametri.Controls.Add(Me.lblSeVince2)
        Me.GBParametri.Controls.Add(Me.UDQuota1)
        Me.GBParametri.Controls.Add(Me.lblSelezione1)
        Me.GBParametri.Controls.Add(Me.Label1)
        Me.GBParametri.Controls.Add(Me.Label2)
        Me.GBParametri.Controls.Add(Me.lblSePerde1)
        Me.GBParametri.Controls.Add(Me.Label3)
        Me.GBParametri.Controls.Add(Me.lblSeVince1)
        Me.GBParametri.Controls.Add(Me.Label4)
        Me.GBParametri.Name = "GBParametri"
        Me.HelpProvider1.SetShowHelp(Me.GBParametri, CType(resources.GetObject("GBParametri.ShowHelp"), Boolean))
        Me.GBParametri.TabStop = False
        '
        'chkBloccaOffset
        '
        resources.ApplyResources(Me.chkBloccaOffset, "chkBloccaOffset")
        Me.chkBloccaOffset.Name = "chkBloccaOffset"
        Me.HelpProvider1.SetShowHelp(Me.chkBloccaOffset, CType(resources.GetObject("chkBloccaOffset.ShowHelp"), Boolean))
        Me.chkBloccaOffset.UseVisualStyleBackColor = True
        '
        'lblOffset
        '
        resources.ApplyResources(Me.lblOffset, "lblOffset")
        Me.lblOffset.Name = "lblOffset"
        Me.HelpProvider1.SetShowHelp(Me.lblOffset, CType(resources.GetObject("lblOffset.ShowHelp"), Boolean))
        '
        'chkSmartTrading
        '
        resources.ApplyResources(Me.chkSmartTrading, "chkSmartTrading")
        Me.chkSmartTrading.Name = "chkSmartTrading"
        Me.HelpProvider1.SetShowHelp(Me.chkSmartTrading, CType(resources.GetObject("chkSmartTrading.ShowHelp"), Boolean))
        Me.chkSmartTrading.UseVisualStyleBackColor = True
        '
        'CmbStakeTipo2
        '
        Me.CmbStakeTipo2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbStakeTipo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStakeTipo2.FormattingEnabled = True
        Me.CmbStakeTipo2.Items.AddRange(New Object() {resources.GetString("CmbStakeTipo2.Items"), resources.GetString("CmbStakeTipo2.Items1")})
        resources.ApplyResources(Me.CmbStakeTipo2, "CmbStakeTipo2")
        Me.CmbStakeTipo2.Name = "CmbStakeTipo2"
        Me.HelpProvider1.SetShowHelp(Me.CmbStakeTipo2, CType(resources.GetObject("CmbStakeTipo2.ShowHelp"), Boolean))
        '
        'CmbStakeTipo1
        '
        Me.CmbStakeTipo1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbStakeTipo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStakeTipo1.FormattingEnabled = True
        Me.CmbStakeTipo1.Items.AddRange(New Object() {resources.GetString("CmbStakeTipo1.Items"), resources.GetString("CmbStakeTipo1.Items1")})
        resources.ApplyResources(Me.CmbStakeTipo1, "CmbStakeTipo1")
        Me.CmbStakeTipo1.Name = "CmbStakeTipo1"
        Me.HelpProvider1.SetShowHelp(Me.CmbStakeTipo1, CType(resources.GetObject("CmbStakeTipo1.ShowHelp"), Boolean))
        '
        'CmbTipoQuotaLive
        '
        resources.ApplyResources(Me.CmbTipoQuotaLive, "CmbTipoQuotaLive")
        Me.CmbTipoQuotaLive.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTipoQuotaLive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoQuotaLive.FormattingEnabled = True
        Me.CmbTipoQuotaLive.Name = "CmbTipoQuotaLive"
        Me.HelpProvider1.SetShowHelp(Me.CmbTipoQuotaLive, CType(resources.GetObject("CmbTipoQuotaLive.ShowHelp"), Boolean))
        '
        'lblStake2
        '
        Me.lblStake2.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.lblStake2, "lblStake2")
        Me.lblStake2.Name = "lblStake2"
        Me.HelpProvider1.SetShowHelp(Me.lblStake2, CType(resources.GetObject("lblStake2.ShowHelp"), Boolean))
        '
        'lblStake1
        '
        Me.lblStake1.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.lblStake1, "lblStake1")
        Me.lblStake1.Name = "lblStake1"
        Me.HelpProvider1.SetShowHelp(Me.lblStake1, CType(resources.GetObject("lblStake1.ShowHelp"), Boolean))
        '
        'UDStake2
        '
        resources.ApplyResources(Me.UDStake2, "UDStake2")
        Me.UDStake2.BackColor = System.Drawing.Color.White
        Me.UDStake2.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UDStake2.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UDStake2.Name = "UDStake2"
        Me.HelpProvider1.SetShowHelp(Me.UDStake2, CType(resources.GetObject("UDStake2.ShowHelp"), Boolean))
        Me.UDStake2.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'UDStake1
        '
        resources.ApplyResources(Me.UDStake1, "UDStake1")
        Me.UDStake1.BackColor = System.Drawing.Color.White
        Me.UDStake1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UDStake1.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UDStake1.Name = "UDStake1"
        Me.HelpProvider1.SetShowHelp(Me.UDStake1, CType(resources.GetObject("UDStake1.ShowHelp"), Boolean))
        Me.UDStake1.Value = New Decimal(New Integer() {0, 0, 0, 131072})
        '
        'lblfill2
        '
        Me.lblfill2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblfill2, "lblfill2")
        Me.lblfill2.Name = "lblfill2"
        Me.HelpProvider1.SetShowHelp(Me.lblfill2, CType(resources.GetObject("lblfill2.ShowHelp"), Boolean))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'lblfill1
        '
        Me.lblfill1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblfill1, "lblfill1")
        Me.lblfill1.Name = "lblfill1"
        Me.HelpProvider1.SetShowHelp(Me.lblfill1, CType(resources.GetObject("lblfill1.ShowHelp"), Boolean))
        '
        'ChkQuoteLive2
        '
        resources.ApplyResources(Me.ChkQuoteLive2, "ChkQuoteLive2")
        Me.ChkQuoteLive2.Name = "ChkQuoteLive2"
        Me.HelpProvider1.SetShowHelp(Me.ChkQuoteLive2, CType(resources.GetObject("ChkQuoteLive2.ShowHelp"), Boolean))
        Me.ChkQuoteLive2.UseVisualStyleBackColor = True
        '
        'ChkQuoteLive1
        '
        resources.ApplyResources(Me.ChkQuoteLive1, "ChkQuoteLive1")
        Me.ChkQuoteLive1.Name = "ChkQuoteLive1"
        Me.HelpProvider1.SetShowHelp(Me.ChkQuoteLive1, CType(resources.GetObject("ChkQuoteLive1.ShowHelp"), Boolean))
        Me.ChkQuoteLive1.UseVisualStyleBackColor = True
        '
        'lbltotTitolo
        '
        resources.ApplyResources(Me.lbltotTitolo, "lbltotTitolo")
        Me.lbltotTitolo.Name = "lbltotTitolo"
        Me.HelpProvider1.SetShowHelp(Me.lbltotTitolo, CType(resources.GetObject("lbltotTitolo.ShowHelp"), Boolean))
        '
        'lblSePerdeTot
        '
        resources.ApplyResources(Me.lblSePerdeTot, "lblSePerdeTot")
        Me.lblSePerdeTot.Name = "lblSePerdeTot"
        Me.HelpProvider1.SetShowHelp(Me.lblSePerdeTot, CType(resources.GetObject("lblSePerdeTot.ShowHelp"), Boolean))
        '
        'lblSeVinceTot
        '
        resources.ApplyResources(Me.lblSeVinceTot, "lblSeVinceTot")
        Me.lblSeVinceTot.Name = "lblSeVinceTot"
        Me.HelpProvider1.SetShowHelp(Me.lblSeVinceTot, CType(resources.GetObject("lblSeVinceTot.ShowHelp"), Boolean))
        '
        'lblSelezione2
        '
        Me.lblSelezione2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblSelezione2, "lblSelezione2")
        Me.lblSelezione2.Name = "lblSelezione2"
        Me.HelpProvider1.SetShowHelp(Me.lblSelezione2, CType(resources.GetObject("lblSelezione2.ShowHelp"), Boolean))
        '
        'UDQuota2
        '
        resources.ApplyResources(Me.UDQuota2, "UDQuota2")
        Me.UDQuota2.Name = "UDQuota2"
        Me.HelpProvider1.SetShowHelp(Me.UDQuota2, CType(resources.GetObject("UDQuota2.ShowHelp"), Boolean))
        '
        'lblSePerde2
        '
        Me.lblSePerde2.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.lblSePerde2, "lblSePerde2")
        Me.lblSePerde2.Name = "lblSePerde2"
        Me.HelpProvider1.SetShowHelp(Me.lblSePerde2, CType(resources.GetObject("lblSePerde2.ShowHelp"), Boolean))
        '
        'lblSeVince2
        '
        Me.lblSeVince2.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.lblSeVince2, "lblSeVince2")
        Me.lblSeVince2.Name = "lblSeVince2"
        Me.HelpProvider1.SetShowHelp(Me.lblSeVince2, CType(resources.GetObject("lblSeVince2.ShowHelp"), Boolean))
        '
        'UDQuota1
        '
        resources.ApplyResources(Me.UDQuota1, "UDQuota1")
        Me.UDQuota1.Name = "UDQuota1"
        Me.HelpProvider1.SetShowHelp(Me.UDQuota1, CType(resources.GetObject("UDQuota1.ShowHelp"), Boolean))
        '
        'lblNomeEvento
        '
        resources.ApplyResources(Me.lblNomeEvento, "lblNomeEvento")
        Me.lblNomeEvento.BackColor = System.Drawing.Color.White
        Me.lblNomeEvento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNomeEvento.Name = "lblNomeEvento"
        Me.HelpProvider1.SetShowHelp(Me.lblNomeEvento, CType(resources.GetObject("lblNomeEvento.ShowHelp"), Boolean))
        '
        'chkCancellaScommesse
        '
        resources.ApplyResources(Me.chkCancellaScommesse, "chkCancellaScommesse")
        Me.chkCancellaScommesse.Checked = True
        Me.chkCancellaScommesse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCancellaScommesse.Name = "chkCancellaScommesse"
        Me.HelpProvider1.SetShowHelp(Me.chkCancellaScommesse, CType(resources.GetObject("chkCancellaScommesse.ShowHelp"), Boolean))
        Me.chkCancellaScommesse.UseVisualStyleBackColor = True
        '
        'lblSelezione
        '
        Me.lblSelezione.BackColor = System.Drawing.Color.White
        Me.lblSelezione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSelezione.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.lblSelezione, "lblSelezione")
        Me.lblSelezione.Name = "lblSelezione"
        Me.HelpProvider1.SetShowHelp(Me.lblSelezione, CType(resources.GetObject("lblSelezione.ShowHelp"), Boolean))
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'BtnBack3
        '
        resources.ApplyResources(Me.BtnBack3, "BtnBack3")
        Me.BtnBack3.Name = "BtnBack3"
        Me.HelpProvider1.SetShowHelp(Me.BtnBack3, CType(resources.GetObject("BtnBack3.ShowHelp"), Boolean))
        Me.BtnBack3.UseVisualStyleBackColor = True
        '
        'BtnBack2
        '
        resources.ApplyResources(Me.BtnBack2, "BtnBack2")
        Me.BtnBack2.Name = "BtnBack2"
        Me.HelpProvider1.SetShowHelp(Me.BtnBack2, CType(resources.GetObject("BtnBack2.ShowHelp"), Boolean))
        Me.BtnBack2.UseVisualStyleBackColor = True
        '
        'BtnBack1
        '
        resources.ApplyResources(Me.BtnBack1, "BtnBack1")
        Me.BtnBack1.Name = "BtnBack1"
        Me.HelpProvider1.SetShowHelp(Me.BtnBack1, CType(resources.GetObject("BtnBack1.ShowHelp"), Boolean))
        Me.BtnBack1.UseVisualStyleBackColor = True
        '
        'lblBack3
        '
        Me.lblBack3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblBack3, "lblBack3")
        Me.lblBack3.Name = "lblBack3"
        Me.HelpProvider1.SetShowHelp(Me.lblBack3, CType(resources.GetObject("lblBack3.ShowHelp"), Boolean))
        '
        'lblBack2
        '
        Me.lblBack2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblBack2, "lblBack2")
        Me.lblBack2.Name = "lblBack2"
        Me.HelpProvider1.SetShowHelp(Me.lblBack2, CType(resources.GetObject("lblBack2.ShowHelp"), Boolean))
        '
        'lblBack1
        '
        Me.lblBack1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblBack1, "lblBack1")
        Me.lblBack1.Name = "lblBack1"
        Me.HelpProvider1.SetShowHelp(Me.lblBack1, CType(resources.GetObject("lblBack1.ShowHelp"), Boolean))
        '
        'lblLay3
        '
        Me.lblLay3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblLay3, "lblLay3")
        Me.lblLay3.Name = "lblLay3"
        Me.HelpProvider1.SetShowHelp(Me.lblLay3, CType(resources.GetObject("lblLay3.ShowHelp"), Boolean))
        '
        'lblLay2
        '
        Me.lblLay2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblLay2, "lblLay2")
        Me.lblLay2.Name = "lblLay2"
        Me.HelpProvider1.SetShowHelp(Me.lblLay2, CType(resources.GetObject("lblLay2.ShowHelp"), Boolean))
        '
        'lblLay1
        '
        Me.lblLay1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblLay1, "lblLay1")
        Me.lblLay1.Name = "lblLay1"
        Me.HelpProvider1.SetShowHelp(Me.lblLay1, CType(resources.GetObject("lblLay1.ShowHelp"), Boolean))
        '
        'BtnLay3
        '
        resources.ApplyResources(Me.BtnLay3, "BtnLay3")
        Me.BtnLay3.Name = "BtnLay3"
        Me.HelpProvider1.SetShowHelp(Me.BtnLay3, CType(resources.GetObject("BtnLay3.ShowHelp"), Boolean))
        Me.BtnLay3.UseVisualStyleBackColor = True
        '
        'BtnLay2
        '
        resources.ApplyResources(Me.BtnLay2, "BtnLay2")
        Me.BtnLay2.Name = "BtnLay2"
        Me.HelpProvider1.SetShowHelp(Me.BtnLay2, CType(resources.GetObject("BtnLay2.ShowHelp"), Boolean))
        Me.BtnLay2.UseVisualStyleBackColor = True
        '
        'BtnLay1
        '
        resources.ApplyResources(Me.BtnLay1, "BtnLay1")
        Me.BtnLay1.Name = "BtnLay1"
        Me.HelpProvider1.SetShowHelp(Me.BtnLay1, CType(resources.GetObject("BtnLay1.ShowHelp"), Boolean))
        Me.BtnLay1.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.BackColor = System.Drawing.Color.White
        Me.lblStatus.Name = "lblStatus"
        Me.HelpProvider1.SetShowHelp(Me.lblStatus, CType(resources.GetObject("lblStatus.ShowHelp"), Boolean))
        '
        'GBCashoutAv
        '
        resources.ApplyResources(Me.GBCashoutAv, "GBCashoutAv")
        Me.GBCashoutAv.Controls.Add(Me.Btn50)
        Me.GBCashoutAv.Controls.Add(Me.lblPerde)
        Me.GBCashoutAv.Controls.Add(Me.lblVince)
        Me.GBCashoutAv.Controls.Add(Me.lblperc)
        Me.GBCashoutAv.Controls.Add(Me.TrackBar1)
        Me.GBCashoutAv.Name = "GBCashoutAv"
        Me.HelpProvider1.SetShowHelp(Me.GBCashoutAv, CType(resources.GetObject("GBCashoutAv.ShowHelp"), Boolean))
        Me.GBCashoutAv.TabStop = False
        '
        'Btn50
        '
        resources.ApplyResources(Me.Btn50, "Btn50")
        Me.Btn50.Name = "Btn50"
        Me.HelpProvider1.SetShowHelp(Me.Btn50, CType(resources.GetObject("Btn50.ShowHelp"), Boolean))
        Me.Btn50.UseVisualStyleBackColor = True
        '
        'lblPerde
        '
        resources.ApplyResources(Me.lblPerde, "lblPerde")
        Me.lblPerde.Name = "lblPerde"
        Me.HelpProvider1.SetShowHelp(Me.lblPerde, CType(resources.GetObject("lblPerde.ShowHelp"), Boolean))
        '
        'lblVince
        '
        resources.ApplyResources(Me.lblVince, "lblVince")
        Me.lblVince.Name = "lblVince"
        Me.HelpProvider1.SetShowHelp(Me.lblVince, CType(resources.GetObject("lblVince.ShowHelp"), Boolean))
        '
        'lblperc
        '
        resources.ApplyResources(Me.lblperc, "lblperc")
        Me.lblperc.Name = "lblperc"
        Me.HelpProvider1.SetShowHelp(Me.lblperc, CType(resources.GetObject("lblperc.ShowHelp"), Boolean))
        '
        'TrackBar1
        '
        resources.ApplyResources(Me.TrackBar1, "TrackBar1")
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.HelpProvider1.SetShowHelp(Me.TrackBar1, CType(resources.GetObject("TrackBar1.ShowHelp"), Boolean))
        Me.TrackBar1.TickFrequency = 5
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'LVCasi
        '
        resources.ApplyResources(Me.LVCasi, "LVCasi")
        Me.LVCasi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHSelVincente, Me.CHProfittoL, Me.CHProfittoN, Me.CHLordoSelez, Me.CHQuesta, Me.ColumnHeader1, Me.CHLordoDopo, Me.CHNettoDopo, Me.CHPuls})
        Me.LVCasi.FullRowSelect = True
        Me.LVCasi.GridLines = True
        Me.LVCasi.Name = "LVCasi"
        Me.LVCasi.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.LVCasi, CType(resources.GetObject("LVCasi.ShowHelp"), Boolean))
        Me.LVCasi.UseCompatibleStateImageBehavior = False
        Me.LVCasi.View = System.Windows.Forms.View.Details
        '
        'CHSelVincente
        '
        resources.ApplyResources(Me.CHSelVincente, "CHSelVincente")
        '
        'CHProfittoL
        '
        resources.ApplyResources(Me.CHProfittoL, "CHProfittoL")
        '
        'CHProfittoN
        '
        resources.ApplyResources(Me.CHProfittoN, "CHProfittoN")
        '
        'CHLordoSelez
        '
        resources.ApplyResources(Me.CHLordoSelez, "CHLordoSelez")
        '
        'CHQuesta
        '
        resources.ApplyResources(Me.CHQuesta, "CHQuesta")
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'CHLordoDopo
        '
        resources.ApplyResources(Me.CHLordoDopo, "CHLordoDopo")
        '
        'CHNettoDopo
        '
        resources.ApplyResources(Me.CHNettoDopo, "CHNettoDopo")
        '
        'CHPuls
        '
        resources.ApplyResources(Me.CHPuls, "CHPuls")
        '
        'lblRisImpossibile
        '
        resources.ApplyResources(Me.lblRisImpossibile, "lblRisImpossibile")
        Me.lblRisImpossibile.BackColor = System.Drawing.Color.Transparent
        Me.lblRisImpossibile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRisImpossibile.ForeColor = System.Drawing.Color.Red
        Me.lblRisImpossibile.Name = "lblRisImpossibile"
        Me.HelpProvider1.SetShowHelp(Me.lblRisImpossibile, CType(resources.GetObject("lblRisImpossibile.ShowHelp"), Boolean))
        '
        'lbltime
        '
        resources.ApplyResources(Me.lbltime, "lbltime")
        Me.lbltime.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lbltime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltime.Name = "lbltime"
        Me.HelpProvider1.SetShowHelp(Me.lbltime, CType(resources.GetObject("lbltime.ShowHelp"), Boolean))
        '
        'chkFOKIst
        '
        resources.ApplyResources(Me.chkFOKIst, "chkFOKIst")
        Me.chkFOKIst.Name = "chkFOKIst"
        Me.HelpProvider1.SetShowHelp(Me.chkFOKIst, CType(resources.GetObject("chkFOKIst.ShowHelp"), Boolean))
        Me.chkFOKIst.UseVisualStyleBackColor = True
        '
        'lblWarning
        '
        resources.ApplyResources(Me.lblWarning, "lblWarning")
        Me.lblWarning.Name = "lblWarning"
        Me.HelpProvider1.SetShowHelp(Me.lblWarning, CType(resources.GetObject("lblWarning.ShowHelp"), Boolean))
        '
        'lblSimulazione
        '
        resources.ApplyResources(Me.lblSimulazione, "lblSimulazione")
        Me.lblSimulazione.Name = "lblSimulazione"
        Me.HelpProvider1.SetShowHelp(Me.lblSimulazione, CType(resources.GetObject("lblSimulazione.ShowHelp"), Boolean))
        '
        'frmScommessaSingola
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSimulazione)
        Me.Controls.Add(Me.chkFOKIst)
        Me.Controls.Add(Me.lbltime)
        Me.Controls.Add(Me.lblRisImpossibile)
        Me.Controls.Add(Me.GBCashoutAv)
        Me.Controls.Add(Me.lblLay3)
        Me.Controls.Add(Me.lblLay2)
        Me.Controls.Add(Me.lblLay1)
        Me.Controls.Add(Me.BtnLay3)
        Me.Controls.Add(Me.BtnLay2)
        Me.Controls.Add(Me.BtnLay1)
        Me.Controls.Add(Me.lblBack1)
        Me.Controls.Add(Me.lblBack2)
        Me.Controls.Add(Me.lblBack3)
        Me.Controls.Add(Me.BtnBack1)
        Me.Controls.Add(Me.BtnBack2)
        Me.Controls.Add(Me.BtnBack3)
        Me.Controls.Add(Me.lblSelezione)
        Me.Controls.Add(Me.chkCancellaScommesse)
        Me.Controls.Add(Me.GBPersistenza)
        Me.Controls.Add(Me.GBTipoScommessa)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnInvia)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.GBParametri)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.LVCasi)
        Me.Controls.Add(Me.lblNomeEvento)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.KeyPreview = True
        Me.Name = "frmScommessaSingola"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TransparencyKey = System.Drawing.Color.Maroon
        Me.GBTipoScommessa.ResumeLayout(False)
        Me.GBTipoScommessa.PerformLayout()
        Me.GBPersistenza.ResumeLayout(False)
        Me.GBPersistenza.PerformLayout()
        Me.GBParametri.ResumeLayout(False)
        Me.GBParametri.PerformLayout()
        Me.GBCashoutAv.ResumeLayout(False)
        Me.GBCashoutAv.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
