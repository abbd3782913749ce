<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditStrategia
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
    'Può essere modificata in Progettazione Windows Form.  È possibile modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditStrategia))
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.listTipiMercato = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpProprieta = New System.Windows.Forms.TabPage()
        Me.chkDisapplicaArresto = New System.Windows.Forms.CheckBox()
        Me.lblDataLastSave = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DateTimePicker_Arresta = New System.Windows.Forms.DateTimePicker()
        Me.chkDIsapplicaSeChiuso = New System.Windows.Forms.CheckBox()
        Me.chkNascondiDaMenu = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NUD_MaxScMkt = New System.Windows.Forms.NumericUpDown()
        Me.NUD_MaxScSel = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtDescrizione = New System.Windows.Forms.TextBox()
        Me.lblDataCreazione = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.txtCognome = New System.Windows.Forms.TextBox()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tpMercati = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.tpNazioni = New System.Windows.Forms.TabPage()
        Me.BtnSelNessunaNaz = New System.Windows.Forms.Button()
        Me.listNazioni = New System.Windows.Forms.CheckedListBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tpPassword = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtVendorClientID = New System.Windows.Forms.TextBox()
        Me.rbIDSpecifico = New System.Windows.Forms.RadioButton()
        Me.rbTutti = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.rbLivPW2 = New System.Windows.Forms.RadioButton()
        Me.rbLivPW1 = New System.Windows.Forms.RadioButton()
        Me.rbLivPW0 = New System.Windows.Forms.RadioButton()
        Me.txtPw2 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnApplicaPW = New System.Windows.Forms.Button()
        Me.txtPw = New System.Windows.Forms.TextBox()
        Me.tpPasswordRemove = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtPwRimuovi = New System.Windows.Forms.TextBox()
        Me.btnRimuoviPW = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TabControl1.SuspendLayout()
        Me.tpProprieta.SuspendLayout()
        CType(Me.NUD_MaxScMkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_MaxScSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tpMercati.SuspendLayout()
        Me.tpNazioni.SuspendLayout()
        Me.tpPassword.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tpPasswordRemove.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnAnnulla, resources.GetString("BtnAnnulla.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnAnnulla, CType(resources.GetObject("BtnAnnulla.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnAnnulla, resources.GetString("BtnAnnulla.HelpString"))
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.HelpProvider1.SetShowHelp(Me.BtnAnnulla, CType(resources.GetObject("BtnAnnulla.ShowHelp"), Boolean))
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        resources.ApplyResources(Me.BtnOk, "BtnOk")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnOk, resources.GetString("BtnOk.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnOk, CType(resources.GetObject("BtnOk.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnOk, resources.GetString("BtnOk.HelpString"))
        Me.BtnOk.Name = "BtnOk"
        Me.HelpProvider1.SetShowHelp(Me.BtnOk, CType(resources.GetObject("BtnOk.ShowHelp"), Boolean))
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'listTipiMercato
        '
        resources.ApplyResources(Me.listTipiMercato, "listTipiMercato")
        Me.listTipiMercato.CheckOnClick = True
        Me.listTipiMercato.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.listTipiMercato, resources.GetString("listTipiMercato.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.listTipiMercato, CType(resources.GetObject("listTipiMercato.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.listTipiMercato, resources.GetString("listTipiMercato.HelpString"))
        Me.listTipiMercato.Name = "listTipiMercato"
        Me.HelpProvider1.SetShowHelp(Me.listTipiMercato, CType(resources.GetObject("listTipiMercato.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.tpProprieta)
        Me.TabControl1.Controls.Add(Me.tpMercati)
        Me.TabControl1.Controls.Add(Me.tpNazioni)
        Me.TabControl1.Controls.Add(Me.tpPassword)
        Me.TabControl1.Controls.Add(Me.tpPasswordRemove)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.HelpProvider1.SetHelpKeyword(Me.TabControl1, resources.GetString("TabControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabControl1, CType(resources.GetObject("TabControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabControl1, resources.GetString("TabControl1.HelpString"))
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        '
        'tpProprieta
        '
        resources.ApplyResources(Me.tpProprieta, "tpProprieta")
        Me.tpProprieta.Controls.Add(Me.chkDisapplicaArresto)
        Me.tpProprieta.Controls.Add(Me.lblDataLastSave)
        Me.tpProprieta.Controls.Add(Me.Label18)
        Me.tpProprieta.Controls.Add(Me.DateTimePicker_Arresta)
        Me.tpProprieta.Controls.Add(Me.chkDIsapplicaSeChiuso)
        Me.tpProprieta.Controls.Add(Me.chkNascondiDaMenu)
        Me.tpProprieta.Controls.Add(Me.Label9)
        Me.tpProprieta.Controls.Add(Me.NUD_MaxScMkt)
        Me.tpProprieta.Controls.Add(Me.NUD_MaxScSel)
        Me.tpProprieta.Controls.Add(Me.Label8)
        Me.tpProprieta.Controls.Add(Me.Label7)
        Me.tpProprieta.Controls.Add(Me.GroupBox2)
        Me.tpProprieta.Controls.Add(Me.lblDataCreazione)
        Me.tpProprieta.Controls.Add(Me.CheckBox1)
        Me.tpProprieta.Controls.Add(Me.GroupBox1)
        Me.tpProprieta.Controls.Add(Me.Label3)
        Me.HelpProvider1.SetHelpKeyword(Me.tpProprieta, resources.GetString("tpProprieta.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpProprieta, CType(resources.GetObject("tpProprieta.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpProprieta, resources.GetString("tpProprieta.HelpString"))
        Me.tpProprieta.Name = "tpProprieta"
        Me.HelpProvider1.SetShowHelp(Me.tpProprieta, CType(resources.GetObject("tpProprieta.ShowHelp"), Boolean))
        Me.tpProprieta.UseVisualStyleBackColor = True
        '
        'chkDisapplicaArresto
        '
        resources.ApplyResources(Me.chkDisapplicaArresto, "chkDisapplicaArresto")
        Me.HelpProvider1.SetHelpKeyword(Me.chkDisapplicaArresto, resources.GetString("chkDisapplicaArresto.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkDisapplicaArresto, CType(resources.GetObject("chkDisapplicaArresto.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkDisapplicaArresto, resources.GetString("chkDisapplicaArresto.HelpString"))
        Me.chkDisapplicaArresto.Name = "chkDisapplicaArresto"
        Me.HelpProvider1.SetShowHelp(Me.chkDisapplicaArresto, CType(resources.GetObject("chkDisapplicaArresto.ShowHelp"), Boolean))
        Me.chkDisapplicaArresto.UseVisualStyleBackColor = True
        '
        'lblDataLastSave
        '
        resources.ApplyResources(Me.lblDataLastSave, "lblDataLastSave")
        Me.HelpProvider1.SetHelpKeyword(Me.lblDataLastSave, resources.GetString("lblDataLastSave.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblDataLastSave, CType(resources.GetObject("lblDataLastSave.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblDataLastSave, resources.GetString("lblDataLastSave.HelpString"))
        Me.lblDataLastSave.Name = "lblDataLastSave"
        Me.HelpProvider1.SetShowHelp(Me.lblDataLastSave, CType(resources.GetObject("lblDataLastSave.ShowHelp"), Boolean))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.HelpProvider1.SetHelpKeyword(Me.Label18, resources.GetString("Label18.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label18, CType(resources.GetObject("Label18.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label18, resources.GetString("Label18.HelpString"))
        Me.Label18.Name = "Label18"
        Me.HelpProvider1.SetShowHelp(Me.Label18, CType(resources.GetObject("Label18.ShowHelp"), Boolean))
        '
        'DateTimePicker_Arresta
        '
        resources.ApplyResources(Me.DateTimePicker_Arresta, "DateTimePicker_Arresta")
        Me.DateTimePicker_Arresta.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.HelpProvider1.SetHelpKeyword(Me.DateTimePicker_Arresta, resources.GetString("DateTimePicker_Arresta.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.DateTimePicker_Arresta, CType(resources.GetObject("DateTimePicker_Arresta.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.DateTimePicker_Arresta, resources.GetString("DateTimePicker_Arresta.HelpString"))
        Me.DateTimePicker_Arresta.Name = "DateTimePicker_Arresta"
        Me.HelpProvider1.SetShowHelp(Me.DateTimePicker_Arresta, CType(resources.GetObject("DateTimePicker_Arresta.ShowHelp"), Boolean))
        Me.DateTimePicker_Arresta.ShowUpDown = True
        '
        'chkDIsapplicaSeChiuso
        '
        resources.ApplyResources(Me.chkDIsapplicaSeChiuso, "chkDIsapplicaSeChiuso")
        Me.HelpProvider1.SetHelpKeyword(Me.chkDIsapplicaSeChiuso, resources.GetString("chkDIsapplicaSeChiuso.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkDIsapplicaSeChiuso, CType(resources.GetObject("chkDIsapplicaSeChiuso.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkDIsapplicaSeChiuso, resources.GetString("chkDIsapplicaSeChiuso.HelpString"))
        Me.chkDIsapplicaSeChiuso.Name = "chkDIsapplicaSeChiuso"
        Me.HelpProvider1.SetShowHelp(Me.chkDIsapplicaSeChiuso, CType(resources.GetObject("chkDIsapplicaSeChiuso.ShowHelp"), Boolean))
        Me.chkDIsapplicaSeChiuso.UseVisualStyleBackColor = True
        '
        'chkNascondiDaMenu
        '
        resources.ApplyResources(Me.chkNascondiDaMenu, "chkNascondiDaMenu")
        Me.HelpProvider1.SetHelpKeyword(Me.chkNascondiDaMenu, resources.GetString("chkNascondiDaMenu.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkNascondiDaMenu, CType(resources.GetObject("chkNascondiDaMenu.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkNascondiDaMenu, resources.GetString("chkNascondiDaMenu.HelpString"))
        Me.chkNascondiDaMenu.Name = "chkNascondiDaMenu"
        Me.HelpProvider1.SetShowHelp(Me.chkNascondiDaMenu, CType(resources.GetObject("chkNascondiDaMenu.ShowHelp"), Boolean))
        Me.chkNascondiDaMenu.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.HelpProvider1.SetHelpKeyword(Me.Label9, resources.GetString("Label9.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label9, CType(resources.GetObject("Label9.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label9, resources.GetString("Label9.HelpString"))
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        '
        'NUD_MaxScMkt
        '
        resources.ApplyResources(Me.NUD_MaxScMkt, "NUD_MaxScMkt")
        Me.HelpProvider1.SetHelpKeyword(Me.NUD_MaxScMkt, resources.GetString("NUD_MaxScMkt.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NUD_MaxScMkt, CType(resources.GetObject("NUD_MaxScMkt.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NUD_MaxScMkt, resources.GetString("NUD_MaxScMkt.HelpString"))
        Me.NUD_MaxScMkt.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NUD_MaxScMkt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_MaxScMkt.Name = "NUD_MaxScMkt"
        Me.HelpProvider1.SetShowHelp(Me.NUD_MaxScMkt, CType(resources.GetObject("NUD_MaxScMkt.ShowHelp"), Boolean))
        Me.NUD_MaxScMkt.Value = New Decimal(New Integer() {100000, 0, 0, 0})
        '
        'NUD_MaxScSel
        '
        resources.ApplyResources(Me.NUD_MaxScSel, "NUD_MaxScSel")
        Me.HelpProvider1.SetHelpKeyword(Me.NUD_MaxScSel, resources.GetString("NUD_MaxScSel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NUD_MaxScSel, CType(resources.GetObject("NUD_MaxScSel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NUD_MaxScSel, resources.GetString("NUD_MaxScSel.HelpString"))
        Me.NUD_MaxScSel.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NUD_MaxScSel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_MaxScSel.Name = "NUD_MaxScSel"
        Me.HelpProvider1.SetShowHelp(Me.NUD_MaxScSel, CType(resources.GetObject("NUD_MaxScSel.ShowHelp"), Boolean))
        Me.NUD_MaxScSel.Value = New Decimal(New Integer() {100000, 0, 0, 0})
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.HelpProvider1.SetHelpKeyword(Me.Label8, resources.GetString("Label8.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label8, CType(resources.GetObject("Label8.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label8, resources.GetString("Label8.HelpString"))
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.HelpProvider1.SetHelpKeyword(Me.Label7, resources.GetString("Label7.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label7, CType(resources.GetObject("Label7.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label7, resources.GetString("Label7.HelpString"))
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.txtDescrizione)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox2, resources.GetString("GroupBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox2, CType(resources.GetObject("GroupBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox2, resources.GetString("GroupBox2.HelpString"))
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'txtDescrizione
        '
        resources.ApplyResources(Me.txtDescrizione, "txtDescrizione")
        Me.HelpProvider1.SetHelpKeyword(Me.txtDescrizione, resources.GetString("txtDescrizione.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDescrizione, CType(resources.GetObject("txtDescrizione.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDescrizione, resources.GetString("txtDescrizione.HelpString"))
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.HelpProvider1.SetShowHelp(Me.txtDescrizione, CType(resources.GetObject("txtDescrizione.ShowHelp"), Boolean))
        '
        'lblDataCreazione
        '
        resources.ApplyResources(Me.lblDataCreazione, "lblDataCreazione")
        Me.HelpProvider1.SetHelpKeyword(Me.lblDataCreazione, resources.GetString("lblDataCreazione.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblDataCreazione, CType(resources.GetObject("lblDataCreazione.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblDataCreazione, resources.GetString("lblDataCreazione.HelpString"))
        Me.lblDataCreazione.Name = "lblDataCreazione"
        Me.HelpProvider1.SetShowHelp(Me.lblDataCreazione, CType(resources.GetObject("lblDataCreazione.ShowHelp"), Boolean))
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox1, resources.GetString("CheckBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox1, CType(resources.GetObject("CheckBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox1, resources.GetString("CheckBox1.HelpString"))
        Me.CheckBox1.Name = "CheckBox1"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox1, CType(resources.GetObject("CheckBox1.ShowHelp"), Boolean))
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtemail)
        Me.GroupBox1.Controls.Add(Me.txtCognome)
        Me.GroupBox1.Controls.Add(Me.txtNome)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.HelpProvider1.SetHelpKeyword(Me.Label6, resources.GetString("Label6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, CType(resources.GetObject("Label6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label6, resources.GetString("Label6.HelpString"))
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        '
        'txtemail
        '
        resources.ApplyResources(Me.txtemail, "txtemail")
        Me.HelpProvider1.SetHelpKeyword(Me.txtemail, resources.GetString("txtemail.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtemail, CType(resources.GetObject("txtemail.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtemail, resources.GetString("txtemail.HelpString"))
        Me.txtemail.Name = "txtemail"
        Me.HelpProvider1.SetShowHelp(Me.txtemail, CType(resources.GetObject("txtemail.ShowHelp"), Boolean))
        '
        'txtCognome
        '
        resources.ApplyResources(Me.txtCognome, "txtCognome")
        Me.HelpProvider1.SetHelpKeyword(Me.txtCognome, resources.GetString("txtCognome.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtCognome, CType(resources.GetObject("txtCognome.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtCognome, resources.GetString("txtCognome.HelpString"))
        Me.txtCognome.Name = "txtCognome"
        Me.HelpProvider1.SetShowHelp(Me.txtCognome, CType(resources.GetObject("txtCognome.ShowHelp"), Boolean))
        '
        'txtNome
        '
        resources.ApplyResources(Me.txtNome, "txtNome")
        Me.HelpProvider1.SetHelpKeyword(Me.txtNome, resources.GetString("txtNome.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtNome, CType(resources.GetObject("txtNome.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtNome, resources.GetString("txtNome.HelpString"))
        Me.txtNome.Name = "txtNome"
        Me.HelpProvider1.SetShowHelp(Me.txtNome, CType(resources.GetObject("txtNome.ShowHelp"), Boolean))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.HelpProvider1.SetHelpKeyword(Me.Label5, resources.GetString("Label5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label5, resources.GetString("Label5.HelpString"))
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'tpMercati
        '
        resources.ApplyResources(Me.tpMercati, "tpMercati")
        Me.tpMercati.Controls.Add(Me.Button1)
        Me.tpMercati.Controls.Add(Me.listTipiMercato)
        Me.tpMercati.Controls.Add(Me.Label2)
        Me.tpMercati.Controls.Add(Me.Label1)
        Me.HelpProvider1.SetHelpKeyword(Me.tpMercati, resources.GetString("tpMercati.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpMercati, CType(resources.GetObject("tpMercati.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpMercati, resources.GetString("tpMercati.HelpString"))
        Me.tpMercati.Name = "tpMercati"
        Me.HelpProvider1.SetShowHelp(Me.tpMercati, CType(resources.GetObject("tpMercati.ShowHelp"), Boolean))
        Me.tpMercati.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.HelpProvider1.SetHelpKeyword(Me.Button1, resources.GetString("Button1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Button1, CType(resources.GetObject("Button1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Button1, resources.GetString("Button1.HelpString"))
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, CType(resources.GetObject("Button1.ShowHelp"), Boolean))
        Me.Button1.UseVisualStyleBackColor = True
        '
        'tpNazioni
        '
        resources.ApplyResources(Me.tpNazioni, "tpNazioni")
        Me.tpNazioni.Controls.Add(Me.BtnSelNessunaNaz)
        Me.tpNazioni.Controls.Add(Me.listNazioni)
        Me.tpNazioni.Controls.Add(Me.Label15)
        Me.tpNazioni.Controls.Add(Me.Label16)
        Me.HelpProvider1.SetHelpKeyword(Me.tpNazioni, resources.GetString("tpNazioni.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpNazioni, CType(resources.GetObject("tpNazioni.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpNazioni, resources.GetString("tpNazioni.HelpString"))
        Me.tpNazioni.Name = "tpNazioni"
        Me.HelpProvider1.SetShowHelp(Me.tpNazioni, CType(resources.GetObject("tpNazioni.ShowHelp"), Boolean))
        Me.tpNazioni.UseVisualStyleBackColor = True
        '
        'BtnSelNessunaNaz
        '
        resources.ApplyResources(Me.BtnSelNessunaNaz, "BtnSelNessunaNaz")
        Me.HelpProvider1.SetHelpKeyword(Me.BtnSelNessunaNaz, resources.GetString("BtnSelNessunaNaz.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BtnSelNessunaNaz, CType(resources.GetObject("BtnSelNessunaNaz.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BtnSelNessunaNaz, resources.GetString("BtnSelNessunaNaz.HelpString"))
        Me.BtnSelNessunaNaz.Name = "BtnSelNessunaNaz"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelNessunaNaz, CType(resources.GetObject("BtnSelNessunaNaz.ShowHelp"), Boolean))
        Me.BtnSelNessunaNaz.UseVisualStyleBackColor = True
        '
        'listNazioni
        '
        resources.ApplyResources(Me.listNazioni, "listNazioni")
        Me.listNazioni.CheckOnClick = True
        Me.listNazioni.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.listNazioni, resources.GetString("listNazioni.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.listNazioni, CType(resources.GetObject("listNazioni.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.listNazioni, resources.GetString("listNazioni.HelpString"))
        Me.listNazioni.Name = "listNazioni"
        Me.HelpProvider1.SetShowHelp(Me.listNazioni, CType(resources.GetObject("listNazioni.ShowHelp"), Boolean))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.HelpProvider1.SetHelpKeyword(Me.Label15, resources.GetString("Label15.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label15, CType(resources.GetObject("Label15.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label15, resources.GetString("Label15.HelpString"))
        Me.Label15.Name = "Label15"
        Me.HelpProvider1.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.HelpProvider1.SetHelpKeyword(Me.Label16, resources.GetString("Label16.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label16, CType(resources.GetObject("Label16.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label16, resources.GetString("Label16.HelpString"))
        Me.Label16.Name = "Label16"
        Me.HelpProvider1.SetShowHelp(Me.Label16, CType(resources.GetObject("Label16.ShowHelp"), Boolean))
        '
        'tpPassword
        '
        resources.ApplyResources(Me.tpPassword, "tpPassword")
        Me.tpPassword.Controls.Add(Me.GroupBox4)
        Me.tpPassword.Controls.Add(Me.GroupBox3)
        Me.tpPassword.Controls.Add(Me.txtPw2)
        Me.tpPassword.Controls.Add(Me.Label11)
        Me.tpPassword.Controls.Add(Me.Label10)
        Me.tpPassword.Controls.Add(Me.btnApplicaPW)
        Me.tpPassword.Controls.Add(Me.txtPw)
        Me.HelpProvider1.SetHelpKeyword(Me.tpPassword, resources.GetString("tpPassword.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpPassword, CType(resources.GetObject("tpPassword.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpPassword, resources.GetString("tpPassword.HelpString"))
        Me.tpPassword.Name = "tpPassword"
        Me.HelpProvider1.SetShowHelp(Me.tpPassword, CType(resources.GetObject("tpPassword.ShowHelp"), Boolean))
        Me.tpPassword.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.txtVendorClientID)
        Me.GroupBox4.Controls.Add(Me.rbIDSpecifico)
        Me.GroupBox4.Controls.Add(Me.rbTutti)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox4, resources.GetString("GroupBox4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox4, CType(resources.GetObject("GroupBox4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox4, resources.GetString("GroupBox4.HelpString"))
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        '
        'txtVendorClientID
        '
        resources.ApplyResources(Me.txtVendorClientID, "txtVendorClientID")
        Me.HelpProvider1.SetHelpKeyword(Me.txtVendorClientID, resources.GetString("txtVendorClientID.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtVendorClientID, CType(resources.GetObject("txtVendorClientID.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtVendorClientID, resources.GetString("txtVendorClientID.HelpString"))
        Me.txtVendorClientID.Name = "txtVendorClientID"
        Me.HelpProvider1.SetShowHelp(Me.txtVendorClientID, CType(resources.GetObject("txtVendorClientID.ShowHelp"), Boolean))
        '
        'rbIDSpecifico
        '
        resources.ApplyResources(Me.rbIDSpecifico, "rbIDSpecifico")
        Me.HelpProvider1.SetHelpKeyword(Me.rbIDSpecifico, resources.GetString("rbIDSpecifico.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbIDSpecifico, CType(resources.GetObject("rbIDSpecifico.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbIDSpecifico, resources.GetString("rbIDSpecifico.HelpString"))
        Me.rbIDSpecifico.Name = "rbIDSpecifico"
        Me.HelpProvider1.SetShowHelp(Me.rbIDSpecifico, CType(resources.GetObject("rbIDSpecifico.ShowHelp"), Boolean))
        Me.rbIDSpecifico.UseVisualStyleBackColor = True
        '
        'rbTutti
        '
        resources.ApplyResources(Me.rbTutti, "rbTutti")
        Me.rbTutti.Checked = True
        Me.HelpProvider1.SetHelpKeyword(Me.rbTutti, resources.GetString("rbTutti.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbTutti, CType(resources.GetObject("rbTutti.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbTutti, resources.GetString("rbTutti.HelpString"))
        Me.rbTutti.Name = "rbTutti"
        Me.HelpProvider1.SetShowHelp(Me.rbTutti, CType(resources.GetObject("rbTutti.ShowHelp"), Boolean))
        Me.rbTutti.TabStop = True
        Me.rbTutti.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.rbLivPW2)
        Me.GroupBox3.Controls.Add(Me.rbLivPW1)
        Me.GroupBox3.Controls.Add(Me.rbLivPW0)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox3, resources.GetString("GroupBox3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox3, CType(resources.GetObject("GroupBox3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox3, resources.GetString("GroupBox3.HelpString"))
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.HelpProvider1.SetHelpKeyword(Me.Label14, resources.GetString("Label14.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label14, CType(resources.GetObject("Label14.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label14, resources.GetString("Label14.HelpString"))
        Me.Label14.Name = "Label14"
        Me.HelpProvider1.SetShowHelp(Me.Label14, CType(resources.GetObject("Label14.ShowHelp"), Boolean))
        '
        'rbLivPW2
        '
        resources.ApplyResources(Me.rbLivPW2, "rbLivPW2")
        Me.HelpProvider1.SetHelpKeyword(Me.rbLivPW2, resources.GetString("rbLivPW2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbLivPW2, CType(resources.GetObject("rbLivPW2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbLivPW2, resources.GetString("rbLivPW2.HelpString"))
        Me.rbLivPW2.Name = "rbLivPW2"
        Me.HelpProvider1.SetShowHelp(Me.rbLivPW2, CType(resources.GetObject("rbLivPW2.ShowHelp"), Boolean))
        Me.rbLivPW2.UseVisualStyleBackColor = True
        '
        'rbLivPW1
        '
        resources.ApplyResources(Me.rbLivPW1, "rbLivPW1")
        Me.HelpProvider1.SetHelpKeyword(Me.rbLivPW1, resources.GetString("rbLivPW1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbLivPW1, CType(resources.GetObject("rbLivPW1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbLivPW1, resources.GetString("rbLivPW1.HelpString"))
        Me.rbLivPW1.Name = "rbLivPW1"
        Me.HelpProvider1.SetShowHelp(Me.rbLivPW1, CType(resources.GetObject("rbLivPW1.ShowHelp"), Boolean))
        Me.rbLivPW1.UseVisualStyleBackColor = True
        '
        'rbLivPW0
        '
        resources.ApplyResources(Me.rbLivPW0, "rbLivPW0")
        Me.rbLivPW0.Checked = True
        Me.HelpProvider1.SetHelpKeyword(Me.rbLivPW0, resources.GetString("rbLivPW0.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rbLivPW0, CType(resources.GetObject("rbLivPW0.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rbLivPW0, resources.GetString("rbLivPW0.HelpString"))
        Me.rbLivPW0.Name = "rbLivPW0"
        Me.HelpProvider1.SetShowHelp(Me.rbLivPW0, CType(resources.GetObject("rbLivPW0.ShowHelp"), Boolean))
        Me.rbLivPW0.TabStop = True
        Me.rbLivPW0.UseVisualStyleBackColor = True
        '
        'txtPw2
        '
        resources.ApplyResources(Me.txtPw2, "txtPw2")
        Me.HelpProvider1.SetHelpKeyword(Me.txtPw2, resources.GetString("txtPw2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtPw2, CType(resources.GetObject("txtPw2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtPw2, resources.GetString("txtPw2.HelpString"))
        Me.txtPw2.Name = "txtPw2"
        Me.HelpProvider1.SetShowHelp(Me.txtPw2, CType(resources.GetObject("txtPw2.ShowHelp"), Boolean))
        Me.txtPw2.UseSystemPasswordChar = True
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.HelpProvider1.SetHelpKeyword(Me.Label11, resources.GetString("Label11.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label11, CType(resources.GetObject("Label11.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label11, resources.GetString("Label11.HelpString"))
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.HelpProvider1.SetHelpKeyword(Me.Label10, resources.GetString("Label10.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label10, CType(resources.GetObject("Label10.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label10, resources.GetString("Label10.HelpString"))
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        '
        'btnApplicaPW
        '
        resources.ApplyResources(Me.btnApplicaPW, "btnApplicaPW")
        Me.HelpProvider1.SetHelpKeyword(Me.btnApplicaPW, resources.GetString("btnApplicaPW.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnApplicaPW, CType(resources.GetObject("btnApplicaPW.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnApplicaPW, resources.GetString("btnApplicaPW.HelpString"))
        Me.btnApplicaPW.Name = "btnApplicaPW"
        Me.HelpProvider1.SetShowHelp(Me.btnApplicaPW, CType(resources.GetObject("btnApplicaPW.ShowHelp"), Boolean))
        Me.btnApplicaPW.UseVisualStyleBackColor = True
        '
        'txtPw
        '
        resources.ApplyResources(Me.txtPw, "txtPw")
        Me.HelpProvider1.SetHelpKeyword(Me.txtPw, resources.GetString("txtPw.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtPw, CType(resources.GetObject("txtPw.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtPw, resources.GetString("txtPw.HelpString"))
        Me.txtPw.Name = "txtPw"
        Me.HelpProvider1.SetShowHelp(Me.txtPw, CType(resources.GetObject("txtPw.ShowHelp"), Boolean))
        Me.txtPw.UseSystemPasswordChar = True
        '
        'tpPasswordRemove
        '
        resources.ApplyResources(Me.tpPasswordRemove, "tpPasswordRemove")
        Me.tpPasswordRemove.Controls.Add(Me.Label13)
        Me.tpPasswordRemove.Controls.Add(Me.Label12)
        Me.tpPasswordRemove.Controls.Add(Me.txtPwRimuovi)
        Me.tpPasswordRemove.Controls.Add(Me.btnRimuoviPW)
        Me.HelpProvider1.SetHelpKeyword(Me.tpPasswordRemove, resources.GetString("tpPasswordRemove.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpPasswordRemove, CType(resources.GetObject("tpPasswordRemove.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpPasswordRemove, resources.GetString("tpPasswordRemove.HelpString"))
        Me.tpPasswordRemove.Name = "tpPasswordRemove"
        Me.HelpProvider1.SetShowHelp(Me.tpPasswordRemove, CType(resources.GetObject("tpPasswordRemove.ShowHelp"), Boolean))
        Me.tpPasswordRemove.UseVisualStyleBackColor = True
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.HelpProvider1.SetHelpKeyword(Me.Label13, resources.GetString("Label13.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label13, CType(resources.GetObject("Label13.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label13, resources.GetString("Label13.HelpString"))
        Me.Label13.Name = "Label13"
        Me.HelpProvider1.SetShowHelp(Me.Label13, CType(resources.GetObject("Label13.ShowHelp"), Boolean))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.HelpProvider1.SetHelpKeyword(Me.Label12, resources.GetString("Label12.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label12, CType(resources.GetObject("Label12.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label12, resources.GetString("Label12.HelpString"))
        Me.Label12.Name = "Label12"
        Me.HelpProvider1.SetShowHelp(Me.Label12, CType(resources.GetObject("Label12.ShowHelp"), Boolean))
        '
        'txtPwRimuovi
        '
        resources.ApplyResources(Me.txtPwRimuovi, "txtPwRimuovi")
        Me.HelpProvider1.SetHelpKeyword(Me.txtPwRimuovi, resources.GetString("txtPwRimuovi.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtPwRimuovi, CType(resources.GetObject("txtPwRimuovi.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtPwRimuovi, resources.GetString("txtPwRimuovi.HelpString"))
        Me.txtPwRimuovi.Name = "txtPwRimuovi"
        Me.HelpProvider1.SetShowHelp(Me.txtPwRimuovi, CType(resources.GetObject("txtPwRimuovi.ShowHelp"), Boolean))
        Me.txtPwRimuovi.UseSystemPasswordChar = True
        '
        'btnRimuoviPW
        '
        resources.ApplyResources(Me.btnRimuoviPW, "btnRimuoviPW")
        Me.HelpProvider1.SetHelpKeyword(Me.btnRimuoviPW, resources.GetString("btnRimuoviPW.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnRimuoviPW, CType(resources.GetObject("btnRimuoviPW.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnRimuoviPW, resources.GetString("btnRimuoviPW.HelpString"))
        Me.btnRimuoviPW.Name = "btnRimuoviPW"
        Me.HelpProvider1.SetShowHelp(Me.btnRimuoviPW, CType(resources.GetObject("btnRimuoviPW.ShowHelp"), Boolean))
        Me.btnRimuoviPW.UseVisualStyleBackColor = True
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmEditStrategia
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmEditStrategia"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TabControl1.ResumeLayout(False)
        Me.tpProprieta.ResumeLayout(False)
        Me.tpProprieta.PerformLayout()
        CType(Me.NUD_MaxScMkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_MaxScSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpMercati.ResumeLayout(False)
        Me.tpMercati.PerformLayout()
        Me.tpNazioni.ResumeLayout(False)
        Me.tpNazioni.PerformLayout()
        Me.tpPassword.ResumeLayout(False)
        Me.tpPassword.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tpPasswordRemove.ResumeLayout(False)
        Me.tpPasswordRemove.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents listTipiMercato As CheckedListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tpProprieta As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents tpMercati As TabPage
    Friend WithEvents lblDataCreazione As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents txtCognome As TextBox
    Friend WithEvents txtNome As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtDescrizione As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtemail As TextBox
    Friend WithEvents NUD_MaxScMkt As NumericUpDown
    Friend WithEvents NUD_MaxScSel As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents chkNascondiDaMenu As CheckBox
    Friend WithEvents tpPassword As TabPage
    Friend WithEvents txtPw2 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents btnApplicaPW As Button
    Friend WithEvents txtPw As TextBox
    Friend WithEvents tpPasswordRemove As TabPage
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtPwRimuovi As TextBox
    Friend WithEvents btnRimuoviPW As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents rbLivPW2 As RadioButton
    Friend WithEvents rbLivPW1 As RadioButton
    Friend WithEvents rbLivPW0 As RadioButton
    Friend WithEvents chkDIsapplicaSeChiuso As CheckBox
    Friend WithEvents DateTimePicker_Arresta As DateTimePicker
    Friend WithEvents tpNazioni As TabPage
    Friend WithEvents listNazioni As CheckedListBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents BtnSelNessunaNaz As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents rbIDSpecifico As RadioButton
    Friend WithEvents rbTutti As RadioButton
    Friend WithEvents txtVendorClientID As TextBox
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents lblDataLastSave As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents chkDisapplicaArresto As CheckBox
End Class
