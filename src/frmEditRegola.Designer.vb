<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRegola
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditRegola))
        Me.chkAvvio = New System.Windows.Forms.CheckBox()
        Me.chkStop = New System.Windows.Forms.CheckBox()
        Me.rbOrarioFisso = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbTornaAperto = New System.Windows.Forms.RadioButton()
        Me.lblDopoStart = New System.Windows.Forms.Label()
        Me.BtnAdd1h1 = New System.Windows.Forms.Button()
        Me.BtnPiu101 = New System.Windows.Forms.Button()
        Me.BtnAdesso1 = New System.Windows.Forms.Button()
        Me.rbPrimaEsecRegola = New System.Windows.Forms.RadioButton()
        Me.rbAvvioStrategia = New System.Windows.Forms.RadioButton()
        Me.CmbUnita = New System.Windows.Forms.ComboBox()
        Me.NUP_UnitaTStart = New System.Windows.Forms.NumericUpDown()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.rbInGioco = New System.Windows.Forms.RadioButton()
        Me.rbInizioEvento = New System.Windows.Forms.RadioButton()
        Me.lblInizioEvento = New System.Windows.Forms.Label()
        Me.CmbPrimaDopo = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbTornaApertoStop = New System.Windows.Forms.RadioButton()
        Me.lblDopoStop = New System.Windows.Forms.Label()
        Me.BtnAdd1h2 = New System.Windows.Forms.Button()
        Me.BtnPiu102 = New System.Windows.Forms.Button()
        Me.BtnAdesso2 = New System.Windows.Forms.Button()
        Me.rbPrimaEsecRegolaStop = New System.Windows.Forms.RadioButton()
        Me.rbAvvioStrategiaStop = New System.Windows.Forms.RadioButton()
        Me.lblinizioevento2 = New System.Windows.Forms.Label()
        Me.CmbUnita2 = New System.Windows.Forms.ComboBox()
        Me.NUP_UnitaTStop = New System.Windows.Forms.NumericUpDown()
        Me.CmbPrimaDopo2 = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.rbIngiocoStop = New System.Windows.Forms.RadioButton()
        Me.rbInizioEventoStop = New System.Windows.Forms.RadioButton()
        Me.rbOrarioFissoStop = New System.Windows.Forms.RadioButton()
        Me.BtnAnnulla = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.txtNomeRegola = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkConsideraEsecCondFalse = New System.Windows.Forms.CheckBox()
        Me.chkNumeroIllimitatoEsec = New System.Windows.Forms.CheckBox()
        Me.lblsec = New System.Windows.Forms.Label()
        Me.NUP_Attesa = New System.Windows.Forms.NumericUpDown()
        Me.NUP_NEsec = New System.Windows.Forms.NumericUpDown()
        Me.lblattesadopoesec = New System.Windows.Forms.Label()
        Me.lblnumeroesec = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtDescrizione = New System.Windows.Forms.TextBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BtnColore = New System.Windows.Forms.Button()
        Me.chkCOLORE = New System.Windows.Forms.CheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUP_UnitaTStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NUP_UnitaTStop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.NUP_Attesa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUP_NEsec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkAvvio
        '
        resources.ApplyResources(Me.chkAvvio, "chkAvvio")
        Me.chkAvvio.Name = "chkAvvio"
        Me.HelpProvider1.SetShowHelp(Me.chkAvvio, CType(resources.GetObject("chkAvvio.ShowHelp"), Boolean))
        Me.chkAvvio.UseVisualStyleBackColor = True
        '
        'chkStop
        '
        resources.ApplyResources(Me.chkStop, "chkStop")
        Me.chkStop.Name = "chkStop"
        Me.HelpProvider1.SetShowHelp(Me.chkStop, CType(resources.GetObject("chkStop.ShowHelp"), Boolean))
        Me.chkStop.UseVisualStyleBackColor = True
        '
        'rbOrarioFisso
        '
        resources.ApplyResources(Me.rbOrarioFisso, "rbOrarioFisso")
        Me.rbOrarioFisso.Checked = True
        Me.rbOrarioFisso.Name = "rbOrarioFisso"
        Me.HelpProvider1.SetShowHelp(Me.rbOrarioFisso, CType(resources.GetObject("rbOrarioFisso.ShowHelp"), Boolean))
        Me.rbOrarioFisso.TabStop = True
        Me.rbOrarioFisso.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbTornaAperto)
        Me.GroupBox1.Controls.Add(Me.lblDopoStart)
        Me.GroupBox1.Controls.Add(Me.BtnAdd1h1)
        Me.GroupBox1.Controls.Add(Me.BtnPiu101)
        Me.GroupBox1.Controls.Add(Me.BtnAdesso1)
        Me.GroupBox1.Controls.Add(Me.rbPrimaEsecRegola)
        Me.GroupBox1.Controls.Add(Me.rbAvvioStrategia)
        Me.GroupBox1.Controls.Add(Me.CmbUnita)
        Me.GroupBox1.Controls.Add(Me.NUP_UnitaTStart)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.rbInGioco)
        Me.GroupBox1.Controls.Add(Me.rbInizioEvento)
        Me.GroupBox1.Controls.Add(Me.rbOrarioFisso)
        Me.GroupBox1.Controls.Add(Me.lblInizioEvento)
        Me.GroupBox1.Controls.Add(Me.CmbPrimaDopo)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'rbTornaAperto
        '
        resources.ApplyResources(Me.rbTornaAperto, "rbTornaAperto")
        Me.rbTornaAperto.Name = "rbTornaAperto"
        Me.HelpProvider1.SetShowHelp(Me.rbTornaAperto, CType(resources.GetObject("rbTornaAperto.ShowHelp"), Boolean))
        Me.rbTornaAperto.UseVisualStyleBackColor = True
        '
        'lblDopoStart
        '
        resources.ApplyResources(Me.lblDopoStart, "lblDopoStart")
        Me.lblDopoStart.Name = "lblDopoStart"
        Me.HelpProvider1.SetShowHelp(Me.lblDopoStart, CType(resources.GetObject("lblDopoStart.ShowHelp"), Boolean))
        '
        'BtnAdd1h1
        '
        resources.ApplyResources(Me.BtnAdd1h1, "BtnAdd1h1")
        Me.BtnAdd1h1.Name = "BtnAdd1h1"
        Me.HelpProvider1.SetShowHelp(Me.BtnAdd1h1, CType(resources.GetObject("BtnAdd1h1.ShowHelp"), Boolean))
        Me.BtnAdd1h1.UseVisualStyleBackColor = True
        '
        'BtnPiu101
        '
        resources.ApplyResources(Me.BtnPiu101, "BtnPiu101")
        Me.BtnPiu101.Name = "BtnPiu101"
        Me.HelpProvider1.SetShowHelp(Me.BtnPiu101, CType(resources.GetObject("BtnPiu101.ShowHelp"), Boolean))
        Me.BtnPiu101.UseVisualStyleBackColor = True
        '
        'BtnAdesso1
        '
        resources.ApplyResources(Me.BtnAdesso1, "BtnAdesso1")
        Me.BtnAdesso1.Name = "BtnAdesso1"
        Me.HelpProvider1.SetShowHelp(Me.BtnAdesso1, CType(resources.GetObject("BtnAdesso1.ShowHelp"), Boolean))
        Me.BtnAdesso1.UseVisualStyleBackColor = True
        '
        'rbPrimaEsecRegola
        '
        resources.ApplyResources(Me.rbPrimaEsecRegola, "rbPrimaEsecRegola")
        Me.rbPrimaEsecRegola.Name = "rbPrimaEsecRegola"
        Me.HelpProvider1.SetShowHelp(Me.rbPrimaEsecRegola, CType(resources.GetObject("rbPrimaEsecRegola.ShowHelp"), Boolean))
        Me.rbPrimaEsecRegola.TabStop = True
        Me.rbPrimaEsecRegola.UseVisualStyleBackColor = True
        '
        'rbAvvioStrategia
        '
        resources.ApplyResources(Me.rbAvvioStrategia, "rbAvvioStrategia")
        Me.rbAvvioStrategia.Name = "rbAvvioStrategia"
        Me.HelpProvider1.SetShowHelp(Me.rbAvvioStrategia, CType(resources.GetObject("rbAvvioStrategia.ShowHelp"), Boolean))
        Me.rbAvvioStrategia.TabStop = True
        Me.rbAvvioStrategia.UseVisualStyleBackColor = True
        '
        'CmbUnita
        '
        Me.CmbUnita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbUnita, "CmbUnita")
        Me.CmbUnita.FormattingEnabled = True
        Me.CmbUnita.Name = "CmbUnita"
        Me.HelpProvider1.SetShowHelp(Me.CmbUnita, CType(resources.GetObject("CmbUnita.ShowHelp"), Boolean))
        '
        'NUP_UnitaTStart
        '
        resources.ApplyResources(Me.NUP_UnitaTStart, "NUP_UnitaTStart")
        Me.NUP_UnitaTStart.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.NUP_UnitaTStart.Name = "NUP_UnitaTStart"
        Me.HelpProvider1.SetShowHelp(Me.NUP_UnitaTStart, CType(resources.GetObject("NUP_UnitaTStart.ShowHelp"), Boolean))
        Me.NUP_UnitaTStart.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DateTimePicker1
        '
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.HelpProvider1.SetShowHelp(Me.DateTimePicker1, CType(resources.GetObject("DateTimePicker1.ShowHelp"), Boolean))
        '
        'rbInGioco
        '
        resources.ApplyResources(Me.rbInGioco, "rbInGioco")
        Me.rbInGioco.Name = "rbInGioco"
        Me.HelpProvider1.SetShowHelp(Me.rbInGioco, CType(resources.GetObject("rbInGioco.ShowHelp"), Boolean))
        Me.rbInGioco.UseVisualStyleBackColor = True
        '
        'rbInizioEvento
        '
        resources.ApplyResources(Me.rbInizioEvento, "rbInizioEvento")
        Me.rbInizioEvento.Name = "rbInizioEvento"
        Me.HelpProvider1.SetShowHelp(Me.rbInizioEvento, CType(resources.GetObject("rbInizioEvento.ShowHelp"), Boolean))
        Me.rbInizioEvento.UseVisualStyleBackColor = True
        '
        'lblInizioEvento
        '
        resources.ApplyResources(Me.lblInizioEvento, "lblInizioEvento")
        Me.lblInizioEvento.Name = "lblInizioEvento"
        Me.HelpProvider1.SetShowHelp(Me.lblInizioEvento, CType(resources.GetObject("lblInizioEvento.ShowHelp"), Boolean))
        '
        'CmbPrimaDopo
        '
        Me.CmbPrimaDopo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPrimaDopo.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPrimaDopo, "CmbPrimaDopo")
        Me.CmbPrimaDopo.Name = "CmbPrimaDopo"
        Me.HelpProvider1.SetShowHelp(Me.CmbPrimaDopo, CType(resources.GetObject("CmbPrimaDopo.ShowHelp"), Boolean))
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbTornaApertoStop)
        Me.GroupBox2.Controls.Add(Me.lblDopoStop)
        Me.GroupBox2.Controls.Add(Me.BtnAdd1h2)
        Me.GroupBox2.Controls.Add(Me.BtnPiu102)
        Me.GroupBox2.Controls.Add(Me.BtnAdesso2)
        Me.GroupBox2.Controls.Add(Me.rbPrimaEsecRegolaStop)
        Me.GroupBox2.Controls.Add(Me.rbAvvioStrategiaStop)
        Me.GroupBox2.Controls.Add(Me.lblinizioevento2)
        Me.GroupBox2.Controls.Add(Me.CmbUnita2)
        Me.GroupBox2.Controls.Add(Me.NUP_UnitaTStop)
        Me.GroupBox2.Controls.Add(Me.CmbPrimaDopo2)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox2.Controls.Add(Me.rbIngiocoStop)
        Me.GroupBox2.Controls.Add(Me.rbInizioEventoStop)
        Me.GroupBox2.Controls.Add(Me.rbOrarioFissoStop)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'rbTornaApertoStop
        '
        resources.ApplyResources(Me.rbTornaApertoStop, "rbTornaApertoStop")
        Me.rbTornaApertoStop.Name = "rbTornaApertoStop"
        Me.HelpProvider1.SetShowHelp(Me.rbTornaApertoStop, CType(resources.GetObject("rbTornaApertoStop.ShowHelp"), Boolean))
        Me.rbTornaApertoStop.UseVisualStyleBackColor = True
        '
        'lblDopoStop
        '
        resources.ApplyResources(Me.lblDopoStop, "lblDopoStop")
        Me.lblDopoStop.Name = "lblDopoStop"
        Me.HelpProvider1.SetShowHelp(Me.lblDopoStop, CType(resources.GetObject("lblDopoStop.ShowHelp"), Boolean))
        '
        'BtnAdd1h2
        '
        resources.ApplyResources(Me.BtnAdd1h2, "BtnAdd1h2")
        Me.BtnAdd1h2.Name = "BtnAdd1h2"
        Me.HelpProvider1.SetShowHelp(Me.BtnAdd1h2, CType(resources.GetObject("BtnAdd1h2.ShowHelp"), Boolean))
        Me.BtnAdd1h2.UseVisualStyleBackColor = True
        '
        'BtnPiu102
        '
        resources.ApplyResources(Me.BtnPiu102, "BtnPiu102")
        Me.BtnPiu102.Name = "BtnPiu102"
        Me.HelpProvider1.SetShowHelp(Me.BtnPiu102, CType(resources.GetObject("BtnPiu102.ShowHelp"), Boolean))
        Me.BtnPiu102.UseVisualStyleBackColor = True
        '
        'BtnAdesso2
        '
        resources.ApplyResources(Me.BtnAdesso2, "BtnAdesso2")
        Me.BtnAdesso2.Name = "BtnAdesso2"
        Me.HelpProvider1.SetShowHelp(Me.BtnAdesso2, CType(resources.GetObject("BtnAdesso2.ShowHelp"), Boolean))
        Me.BtnAdesso2.UseVisualStyleBackColor = True
        '
        'rbPrimaEsecRegolaStop
        '
        resources.ApplyResources(Me.rbPrimaEsecRegolaStop, "rbPrimaEsecRegolaStop")
        Me.rbPrimaEsecRegolaStop.Name = "rbPrimaEsecRegolaStop"
        Me.HelpProvider1.SetShowHelp(Me.rbPrimaEsecRegolaStop, CType(resources.GetObject("rbPrimaEsecRegolaStop.ShowHelp"), Boolean))
        Me.rbPrimaEsecRegolaStop.TabStop = True
        Me.rbPrimaEsecRegolaStop.UseVisualStyleBackColor = True
        '
        'rbAvvioStrategiaStop
        '
        resources.ApplyResources(Me.rbAvvioStrategiaStop, "rbAvvioStrategiaStop")
        Me.rbAvvioStrategiaStop.Name = "rbAvvioStrategiaStop"
        Me.HelpProvider1.SetShowHelp(Me.rbAvvioStrategiaStop, CType(resources.GetObject("rbAvvioStrategiaStop.ShowHelp"), Boolean))
        Me.rbAvvioStrategiaStop.TabStop = True
        Me.rbAvvioStrategiaStop.UseVisualStyleBackColor = True
        '
        'lblinizioevento2
        '
        resources.ApplyResources(Me.lblinizioevento2, "lblinizioevento2")
        Me.lblinizioevento2.Name = "lblinizioevento2"
        Me.HelpProvider1.SetShowHelp(Me.lblinizioevento2, CType(resources.GetObject("lblinizioevento2.ShowHelp"), Boolean))
        '
        'CmbUnita2
        '
        Me.CmbUnita2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbUnita2, "CmbUnita2")
        Me.CmbUnita2.FormattingEnabled = True
        Me.CmbUnita2.Name = "CmbUnita2"
        Me.HelpProvider1.SetShowHelp(Me.CmbUnita2, CType(resources.GetObject("CmbUnita2.ShowHelp"), Boolean))
        '
        'NUP_UnitaTStop
        '
        resources.ApplyResources(Me.NUP_UnitaTStop, "NUP_UnitaTStop")
        Me.NUP_UnitaTStop.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.NUP_UnitaTStop.Name = "NUP_UnitaTStop"
        Me.HelpProvider1.SetShowHelp(Me.NUP_UnitaTStop, CType(resources.GetObject("NUP_UnitaTStop.ShowHelp"), Boolean))
        Me.NUP_UnitaTStop.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CmbPrimaDopo2
        '
        Me.CmbPrimaDopo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPrimaDopo2.FormattingEnabled = True
        resources.ApplyResources(Me.CmbPrimaDopo2, "CmbPrimaDopo2")
        Me.CmbPrimaDopo2.Name = "CmbPrimaDopo2"
        Me.HelpProvider1.SetShowHelp(Me.CmbPrimaDopo2, CType(resources.GetObject("CmbPrimaDopo2.ShowHelp"), Boolean))
        '
        'DateTimePicker2
        '
        resources.ApplyResources(Me.DateTimePicker2, "DateTimePicker2")
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.HelpProvider1.SetShowHelp(Me.DateTimePicker2, CType(resources.GetObject("DateTimePicker2.ShowHelp"), Boolean))
        '
        'rbIngiocoStop
        '
        resources.ApplyResources(Me.rbIngiocoStop, "rbIngiocoStop")
        Me.rbIngiocoStop.Name = "rbIngiocoStop"
        Me.HelpProvider1.SetShowHelp(Me.rbIngiocoStop, CType(resources.GetObject("rbIngiocoStop.ShowHelp"), Boolean))
        Me.rbIngiocoStop.UseVisualStyleBackColor = True
        '
        'rbInizioEventoStop
        '
        resources.ApplyResources(Me.rbInizioEventoStop, "rbInizioEventoStop")
        Me.rbInizioEventoStop.Name = "rbInizioEventoStop"
        Me.HelpProvider1.SetShowHelp(Me.rbInizioEventoStop, CType(resources.GetObject("rbInizioEventoStop.ShowHelp"), Boolean))
        Me.rbInizioEventoStop.UseVisualStyleBackColor = True
        '
        'rbOrarioFissoStop
        '
        resources.ApplyResources(Me.rbOrarioFissoStop, "rbOrarioFissoStop")
        Me.rbOrarioFissoStop.Checked = True
        Me.rbOrarioFissoStop.Name = "rbOrarioFissoStop"
        Me.HelpProvider1.SetShowHelp(Me.rbOrarioFissoStop, CType(resources.GetObject("rbOrarioFissoStop.ShowHelp"), Boolean))
        Me.rbOrarioFissoStop.TabStop = True
        Me.rbOrarioFissoStop.UseVisualStyleBackColor = True
        '
        'BtnAnnulla
        '
        resources.ApplyResources(Me.BtnAnnulla, "BtnAnnulla")
        Me.BtnAnnulla.Name = "BtnAnnulla"
        Me.HelpProvider1.SetShowHelp(Me.BtnAnnulla, CType(resources.GetObject("BtnAnnulla.ShowHelp"), Boolean))
        Me.BtnAnnulla.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        resources.ApplyResources(Me.BtnOk, "BtnOk")
        Me.BtnOk.Name = "BtnOk"
        Me.HelpProvider1.SetShowHelp(Me.BtnOk, CType(resources.GetObject("BtnOk.ShowHelp"), Boolean))
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'txtNomeRegola
        '
        resources.ApplyResources(Me.txtNomeRegola, "txtNomeRegola")
        Me.txtNomeRegola.Name = "txtNomeRegola"
        Me.HelpProvider1.SetShowHelp(Me.txtNomeRegola, CType(resources.GetObject("txtNomeRegola.ShowHelp"), Boolean))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkAvvio)
        Me.TabPage1.Controls.Add(Me.chkStop)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.HelpProvider1.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkConsideraEsecCondFalse)
        Me.TabPage2.Controls.Add(Me.chkNumeroIllimitatoEsec)
        Me.TabPage2.Controls.Add(Me.lblsec)
        Me.TabPage2.Controls.Add(Me.NUP_Attesa)
        Me.TabPage2.Controls.Add(Me.NUP_NEsec)
        Me.TabPage2.Controls.Add(Me.lblattesadopoesec)
        Me.TabPage2.Controls.Add(Me.lblnumeroesec)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.HelpProvider1.SetShowHelp(Me.TabPage2, CType(resources.GetObject("TabPage2.ShowHelp"), Boolean))
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkConsideraEsecCondFalse
        '
        resources.ApplyResources(Me.chkConsideraEsecCondFalse, "chkConsideraEsecCondFalse")
        Me.chkConsideraEsecCondFalse.Name = "chkConsideraEsecCondFalse"
        Me.HelpProvider1.SetShowHelp(Me.chkConsideraEsecCondFalse, CType(resources.GetObject("chkConsideraEsecCondFalse.ShowHelp"), Boolean))
        Me.chkConsideraEsecCondFalse.UseVisualStyleBackColor = True
        '
        'chkNumeroIllimitatoEsec
        '
        resources.ApplyResources(Me.chkNumeroIllimitatoEsec, "chkNumeroIllimitatoEsec")
        Me.chkNumeroIllimitatoEsec.Name = "chkNumeroIllimitatoEsec"
        Me.HelpProvider1.SetShowHelp(Me.chkNumeroIllimitatoEsec, CType(resources.GetObject("chkNumeroIllimitatoEsec.ShowHelp"), Boolean))
        Me.chkNumeroIllimitatoEsec.UseVisualStyleBackColor = True
        '
        'lblsec
        '
        resources.ApplyResources(Me.lblsec, "lblsec")
        Me.lblsec.Name = "lblsec"
        Me.HelpProvider1.SetShowHelp(Me.lblsec, CType(resources.GetObject("lblsec.ShowHelp"), Boolean))
        '
        'NUP_Attesa
        '
        resources.ApplyResources(Me.NUP_Attesa, "NUP_Attesa")
        Me.NUP_Attesa.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NUP_Attesa.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_Attesa.Name = "NUP_Attesa"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Attesa, CType(resources.GetObject("NUP_Attesa.ShowHelp"), Boolean))
        Me.NUP_Attesa.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'NUP_NEsec
        '
        resources.ApplyResources(Me.NUP_NEsec, "NUP_NEsec")
        Me.NUP_NEsec.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NUP_NEsec.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_NEsec.Name = "NUP_NEsec"
        Me.HelpProvider1.SetShowHelp(Me.NUP_NEsec, CType(resources.GetObject("NUP_NEsec.ShowHelp"), Boolean))
        Me.NUP_NEsec.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblattesadopoesec
        '
        resources.ApplyResources(Me.lblattesadopoesec, "lblattesadopoesec")
        Me.lblattesadopoesec.Name = "lblattesadopoesec"
        Me.HelpProvider1.SetShowHelp(Me.lblattesadopoesec, CType(resources.GetObject("lblattesadopoesec.ShowHelp"), Boolean))
        '
        'lblnumeroesec
        '
        resources.ApplyResources(Me.lblnumeroesec, "lblnumeroesec")
        Me.lblnumeroesec.Name = "lblnumeroesec"
        Me.HelpProvider1.SetShowHelp(Me.lblnumeroesec, CType(resources.GetObject("lblnumeroesec.ShowHelp"), Boolean))
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtDescrizione)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.HelpProvider1.SetShowHelp(Me.TabPage3, CType(resources.GetObject("TabPage3.ShowHelp"), Boolean))
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtDescrizione
        '
        resources.ApplyResources(Me.txtDescrizione, "txtDescrizione")
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.HelpProvider1.SetShowHelp(Me.txtDescrizione, CType(resources.GetObject("txtDescrizione.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        '
        'BtnColore
        '
        resources.ApplyResources(Me.BtnColore, "BtnColore")
        Me.BtnColore.Name = "BtnColore"
        Me.HelpProvider1.SetShowHelp(Me.BtnColore, CType(resources.GetObject("BtnColore.ShowHelp"), Boolean))
        Me.BtnColore.UseVisualStyleBackColor = True
        '
        'chkCOLORE
        '
        resources.ApplyResources(Me.chkCOLORE, "chkCOLORE")
        Me.chkCOLORE.Name = "chkCOLORE"
        Me.HelpProvider1.SetShowHelp(Me.chkCOLORE, CType(resources.GetObject("chkCOLORE.ShowHelp"), Boolean))
        Me.chkCOLORE.UseVisualStyleBackColor = True
        '
        'frmEditRegola
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.chkCOLORE)
        Me.Controls.Add(Me.BtnColore)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNomeRegola)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditRegola"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUP_UnitaTStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NUP_UnitaTStop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.NUP_Attesa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUP_NEsec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkAvvio As CheckBox
    Friend WithEvents chkStop As CheckBox
    Friend WithEvents rbOrarioFisso As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents rbInGioco As RadioButton
    Friend WithEvents rbInizioEvento As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents rbIngiocoStop As RadioButton
    Friend WithEvents rbInizioEventoStop As RadioButton
    Friend WithEvents rbOrarioFissoStop As RadioButton
    Friend WithEvents BtnAnnulla As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents CmbPrimaDopo As ComboBox
    Friend WithEvents NUP_UnitaTStart As NumericUpDown
    Friend WithEvents CmbPrimaDopo2 As ComboBox
    Friend WithEvents CmbUnita As ComboBox
    Friend WithEvents CmbUnita2 As ComboBox
    Friend WithEvents NUP_UnitaTStop As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lbldopoevento2 As Label
    Friend WithEvents txtNomeRegola As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lblsec As Label
    Friend WithEvents NUP_Attesa As NumericUpDown
    Friend WithEvents NUP_NEsec As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents lblnumeroesec As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents chkNumeroIllimitatoEsec As CheckBox
    Friend WithEvents rbPrimaEsecRegola As RadioButton
    Friend WithEvents rbPrimaEsecRegolaStop As RadioButton
    Friend WithEvents rbAvvioStrategia As RadioButton
    Friend WithEvents rbAvvioStrategiaStop As RadioButton
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblInizioEvento As Label
    Friend WithEvents lblinizioevento2 As Label
    Friend WithEvents lbldopoprimaesec2 As Label
    Friend WithEvents lblattesadopoesec As Label
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents BtnAdesso1 As Button
    Friend WithEvents BtnAdesso2 As Button
    Friend WithEvents BtnPiu101 As Button
    Friend WithEvents BtnPiu102 As Button
    Friend WithEvents BtnAdd1h1 As Button
    Friend WithEvents BtnAdd1h2 As Button
    Friend WithEvents lblDopoStart As Label
    Friend WithEvents lblDopoStop As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents rbTornaAperto As RadioButton
    Friend WithEvents rbTornaApertoStop As RadioButton
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents txtDescrizione As TextBox
    Friend WithEvents chkConsideraEsecCondFalse As CheckBox
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents BtnColore As Button
    Friend WithEvents chkCOLORE As CheckBox
End Class
