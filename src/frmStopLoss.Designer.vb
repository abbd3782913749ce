<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStopLoss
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStopLoss))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.NUPD_Attiva = New System.Windows.Forms.NumericUpDown
        Me.NUPD_Piazza = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkSLSmart = New System.Windows.Forms.CheckBox
        Me.chkInsegui = New System.Windows.Forms.CheckBox
        Me.BtnAnnulla = New System.Windows.Forms.Button
        Me.BtnOk = New System.Windows.Forms.Button
        Me.gbSL = New System.Windows.Forms.GroupBox
        Me.chkSLAttivo = New System.Windows.Forms.CheckBox
        Me.lblScCondPiazzaA = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.NUPD_PiazzaSCCond = New System.Windows.Forms.NumericUpDown
        Me.chkSLPersist = New System.Windows.Forms.CheckBox
        Me.gbFOK = New System.Windows.Forms.GroupBox
        Me.chkScommTempor = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.NUPDfok = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.gbRipetizioni = New System.Windows.Forms.GroupBox
        Me.NUP_Ripetizioni = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkRipInsegui = New System.Windows.Forms.CheckBox
        Me.gbTtrading = New System.Windows.Forms.GroupBox
        Me.chkDelUnmatchedBets = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.UDTradingOffset = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkScommesseSmart = New System.Windows.Forms.CheckBox
        Me.chkTrading = New System.Windows.Forms.CheckBox
        Me.gbScommCond = New System.Windows.Forms.GroupBox
        Me.gbSLSCCond = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtBetTag = New System.Windows.Forms.TextBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.NUPD_Attiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUPD_Piazza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSL.SuspendLayout()
        CType(Me.NUPD_PiazzaSCCond, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFOK.SuspendLayout()
        CType(Me.NUPDfok, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbRipetizioni.SuspendLayout()
        CType(Me.NUP_Ripetizioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTtrading.SuspendLayout()
        CType(Me.UDTradingOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbScommCond.SuspendLayout()
        Me.gbSLSCCond.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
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
        'NUPD_Attiva
        '
        resources.ApplyResources(Me.NUPD_Attiva, "NUPD_Attiva")
        Me.HelpProvider1.SetHelpKeyword(Me.NUPD_Attiva, resources.GetString("NUPD_Attiva.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NUPD_Attiva, CType(resources.GetObject("NUPD_Attiva.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NUPD_Attiva, resources.GetString("NUPD_Attiva.HelpString"))
        Me.NUPD_Attiva.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUPD_Attiva.Name = "NUPD_Attiva"
        Me.HelpProvider1.SetShowHelp(Me.NUPD_Attiva, CType(resources.GetObject("NUPD_Attiva.ShowHelp"), Boolean))
        Me.NUPD_Attiva.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUPD_Piazza
        '
        resources.ApplyResources(Me.NUPD_Piazza, "NUPD_Piazza")
        Me.HelpProvider1.SetHelpKeyword(Me.NUPD_Piazza, resources.GetString("NUPD_Piazza.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NUPD_Piazza, CType(resources.GetObject("NUPD_Piazza.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NUPD_Piazza, resources.GetString("NUPD_Piazza.HelpString"))
        Me.NUPD_Piazza.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUPD_Piazza.Name = "NUPD_Piazza"
        Me.HelpProvider1.SetShowHelp(Me.NUPD_Piazza, CType(resources.GetObject("NUPD_Piazza.ShowHelp"), Boolean))
        Me.NUPD_Piazza.Value = New Decimal(New Integer() {2, 0, 0, 0})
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
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'chkSLSmart
        '
        resources.ApplyResources(Me.chkSLSmart, "chkSLSmart")
        Me.HelpProvider1.SetHelpKeyword(Me.chkSLSmart, resources.GetString("chkSLSmart.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkSLSmart, CType(resources.GetObject("chkSLSmart.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkSLSmart, resources.GetString("chkSLSmart.HelpString"))
        Me.chkSLSmart.Name = "chkSLSmart"
        Me.HelpProvider1.SetShowHelp(Me.chkSLSmart, CType(resources.GetObject("chkSLSmart.ShowHelp"), Boolean))
        Me.chkSLSmart.UseVisualStyleBackColor = True
        '
        'chkInsegui
        '
        resources.ApplyResources(Me.chkInsegui, "chkInsegui")
        Me.HelpProvider1.SetHelpKeyword(Me.chkInsegui, resources.GetString("chkInsegui.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkInsegui, CType(resources.GetObject("chkInsegui.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkInsegui, resources.GetString("chkInsegui.HelpString"))
        Me.chkInsegui.Name = "chkInsegui"
        Me.HelpProvider1.SetShowHelp(Me.chkInsegui, CType(resources.GetObject("chkInsegui.ShowHelp"), Boolean))
        Me.chkInsegui.UseVisualStyleBackColor = True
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
        'gbSL
        '
        resources.ApplyResources(Me.gbSL, "gbSL")
        Me.gbSL.Controls.Add(Me.chkSLAttivo)
        Me.gbSL.Controls.Add(Me.NUPD_Piazza)
        Me.gbSL.Controls.Add(Me.Label1)
        Me.gbSL.Controls.Add(Me.Label2)
        Me.gbSL.Controls.Add(Me.NUPD_Attiva)
        Me.gbSL.Controls.Add(Me.chkSLSmart)
        Me.gbSL.Controls.Add(Me.Label3)
        Me.gbSL.Controls.Add(Me.Label4)
        Me.HelpProvider1.SetHelpKeyword(Me.gbSL, resources.GetString("gbSL.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbSL, CType(resources.GetObject("gbSL.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbSL, resources.GetString("gbSL.HelpString"))
        Me.gbSL.Name = "gbSL"
        Me.HelpProvider1.SetShowHelp(Me.gbSL, CType(resources.GetObject("gbSL.ShowHelp"), Boolean))
        Me.gbSL.TabStop = False
        '
        'chkSLAttivo
        '
        resources.ApplyResources(Me.chkSLAttivo, "chkSLAttivo")
        Me.HelpProvider1.SetHelpKeyword(Me.chkSLAttivo, resources.GetString("chkSLAttivo.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkSLAttivo, CType(resources.GetObject("chkSLAttivo.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkSLAttivo, resources.GetString("chkSLAttivo.HelpString"))
        Me.chkSLAttivo.Name = "chkSLAttivo"
        Me.HelpProvider1.SetShowHelp(Me.chkSLAttivo, CType(resources.GetObject("chkSLAttivo.ShowHelp"), Boolean))
        Me.chkSLAttivo.UseVisualStyleBackColor = True
        '
        'lblScCondPiazzaA
        '
        resources.ApplyResources(Me.lblScCondPiazzaA, "lblScCondPiazzaA")
        Me.HelpProvider1.SetHelpKeyword(Me.lblScCondPiazzaA, resources.GetString("lblScCondPiazzaA.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblScCondPiazzaA, CType(resources.GetObject("lblScCondPiazzaA.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblScCondPiazzaA, resources.GetString("lblScCondPiazzaA.HelpString"))
        Me.lblScCondPiazzaA.Name = "lblScCondPiazzaA"
        Me.HelpProvider1.SetShowHelp(Me.lblScCondPiazzaA, CType(resources.GetObject("lblScCondPiazzaA.ShowHelp"), Boolean))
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
        'NUPD_PiazzaSCCond
        '
        resources.ApplyResources(Me.NUPD_PiazzaSCCond, "NUPD_PiazzaSCCond")
        Me.HelpProvider1.SetHelpKeyword(Me.NUPD_PiazzaSCCond, resources.GetString("NUPD_PiazzaSCCond.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NUPD_PiazzaSCCond, CType(resources.GetObject("NUPD_PiazzaSCCond.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NUPD_PiazzaSCCond, resources.GetString("NUPD_PiazzaSCCond.HelpString"))
        Me.NUPD_PiazzaSCCond.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUPD_PiazzaSCCond.Name = "NUPD_PiazzaSCCond"
        Me.HelpProvider1.SetShowHelp(Me.NUPD_PiazzaSCCond, CType(resources.GetObject("NUPD_PiazzaSCCond.ShowHelp"), Boolean))
        Me.NUPD_PiazzaSCCond.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'chkSLPersist
        '
        resources.ApplyResources(Me.chkSLPersist, "chkSLPersist")
        Me.HelpProvider1.SetHelpKeyword(Me.chkSLPersist, resources.GetString("chkSLPersist.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkSLPersist, CType(resources.GetObject("chkSLPersist.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkSLPersist, resources.GetString("chkSLPersist.HelpString"))
        Me.chkSLPersist.Name = "chkSLPersist"
        Me.HelpProvider1.SetShowHelp(Me.chkSLPersist, CType(resources.GetObject("chkSLPersist.ShowHelp"), Boolean))
        Me.chkSLPersist.UseVisualStyleBackColor = True
        '
        'gbFOK
        '
        resources.ApplyResources(Me.gbFOK, "gbFOK")
        Me.gbFOK.Controls.Add(Me.chkScommTempor)
        Me.gbFOK.Controls.Add(Me.Label6)
        Me.gbFOK.Controls.Add(Me.NUPDfok)
        Me.gbFOK.Controls.Add(Me.Label5)
        Me.HelpProvider1.SetHelpKeyword(Me.gbFOK, resources.GetString("gbFOK.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbFOK, CType(resources.GetObject("gbFOK.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbFOK, resources.GetString("gbFOK.HelpString"))
        Me.gbFOK.Name = "gbFOK"
        Me.HelpProvider1.SetShowHelp(Me.gbFOK, CType(resources.GetObject("gbFOK.ShowHelp"), Boolean))
        Me.gbFOK.TabStop = False
        '
        'chkScommTempor
        '
        resources.ApplyResources(Me.chkScommTempor, "chkScommTempor")
        Me.HelpProvider1.SetHelpKeyword(Me.chkScommTempor, resources.GetString("chkScommTempor.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkScommTempor, CType(resources.GetObject("chkScommTempor.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkScommTempor, resources.GetString("chkScommTempor.HelpString"))
        Me.chkScommTempor.Name = "chkScommTempor"
        Me.HelpProvider1.SetShowHelp(Me.chkScommTempor, CType(resources.GetObject("chkScommTempor.ShowHelp"), Boolean))
        Me.chkScommTempor.UseVisualStyleBackColor = True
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
        'NUPDfok
        '
        resources.ApplyResources(Me.NUPDfok, "NUPDfok")
        Me.HelpProvider1.SetHelpKeyword(Me.NUPDfok, resources.GetString("NUPDfok.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NUPDfok, CType(resources.GetObject("NUPDfok.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NUPDfok, resources.GetString("NUPDfok.HelpString"))
        Me.NUPDfok.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NUPDfok.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUPDfok.Name = "NUPDfok"
        Me.HelpProvider1.SetShowHelp(Me.NUPDfok, CType(resources.GetObject("NUPDfok.ShowHelp"), Boolean))
        Me.NUPDfok.Value = New Decimal(New Integer() {10, 0, 0, 0})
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
        'gbRipetizioni
        '
        resources.ApplyResources(Me.gbRipetizioni, "gbRipetizioni")
        Me.gbRipetizioni.Controls.Add(Me.NUP_Ripetizioni)
        Me.gbRipetizioni.Controls.Add(Me.Label9)
        Me.gbRipetizioni.Controls.Add(Me.chkRipInsegui)
        Me.HelpProvider1.SetHelpKeyword(Me.gbRipetizioni, resources.GetString("gbRipetizioni.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbRipetizioni, CType(resources.GetObject("gbRipetizioni.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbRipetizioni, resources.GetString("gbRipetizioni.HelpString"))
        Me.gbRipetizioni.Name = "gbRipetizioni"
        Me.HelpProvider1.SetShowHelp(Me.gbRipetizioni, CType(resources.GetObject("gbRipetizioni.ShowHelp"), Boolean))
        Me.gbRipetizioni.TabStop = False
        '
        'NUP_Ripetizioni
        '
        resources.ApplyResources(Me.NUP_Ripetizioni, "NUP_Ripetizioni")
        Me.HelpProvider1.SetHelpKeyword(Me.NUP_Ripetizioni, resources.GetString("NUP_Ripetizioni.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NUP_Ripetizioni, CType(resources.GetObject("NUP_Ripetizioni.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NUP_Ripetizioni, resources.GetString("NUP_Ripetizioni.HelpString"))
        Me.NUP_Ripetizioni.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NUP_Ripetizioni.Name = "NUP_Ripetizioni"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Ripetizioni, CType(resources.GetObject("NUP_Ripetizioni.ShowHelp"), Boolean))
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
        'chkRipInsegui
        '
        resources.ApplyResources(Me.chkRipInsegui, "chkRipInsegui")
        Me.HelpProvider1.SetHelpKeyword(Me.chkRipInsegui, resources.GetString("chkRipInsegui.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkRipInsegui, CType(resources.GetObject("chkRipInsegui.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkRipInsegui, resources.GetString("chkRipInsegui.HelpString"))
        Me.chkRipInsegui.Name = "chkRipInsegui"
        Me.HelpProvider1.SetShowHelp(Me.chkRipInsegui, CType(resources.GetObject("chkRipInsegui.ShowHelp"), Boolean))
        Me.chkRipInsegui.UseVisualStyleBackColor = True
        '
        'gbTtrading
        '
        resources.ApplyResources(Me.gbTtrading, "gbTtrading")
        Me.gbTtrading.Controls.Add(Me.chkDelUnmatchedBets)
        Me.gbTtrading.Controls.Add(Me.Label14)
        Me.gbTtrading.Controls.Add(Me.UDTradingOffset)
        Me.gbTtrading.Controls.Add(Me.Label7)
        Me.gbTtrading.Controls.Add(Me.chkScommesseSmart)
        Me.gbTtrading.Controls.Add(Me.chkTrading)
        Me.HelpProvider1.SetHelpKeyword(Me.gbTtrading, resources.GetString("gbTtrading.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbTtrading, CType(resources.GetObject("gbTtrading.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbTtrading, resources.GetString("gbTtrading.HelpString"))
        Me.gbTtrading.Name = "gbTtrading"
        Me.HelpProvider1.SetShowHelp(Me.gbTtrading, CType(resources.GetObject("gbTtrading.ShowHelp"), Boolean))
        Me.gbTtrading.TabStop = False
        '
        'chkDelUnmatchedBets
        '
        resources.ApplyResources(Me.chkDelUnmatchedBets, "chkDelUnmatchedBets")
        Me.HelpProvider1.SetHelpKeyword(Me.chkDelUnmatchedBets, resources.GetString("chkDelUnmatchedBets.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkDelUnmatchedBets, CType(resources.GetObject("chkDelUnmatchedBets.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkDelUnmatchedBets, resources.GetString("chkDelUnmatchedBets.HelpString"))
        Me.chkDelUnmatchedBets.Name = "chkDelUnmatchedBets"
        Me.HelpProvider1.SetShowHelp(Me.chkDelUnmatchedBets, CType(resources.GetObject("chkDelUnmatchedBets.ShowHelp"), Boolean))
        Me.chkDelUnmatchedBets.UseVisualStyleBackColor = True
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
        'UDTradingOffset
        '
        resources.ApplyResources(Me.UDTradingOffset, "UDTradingOffset")
        Me.HelpProvider1.SetHelpKeyword(Me.UDTradingOffset, resources.GetString("UDTradingOffset.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.UDTradingOffset, CType(resources.GetObject("UDTradingOffset.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.UDTradingOffset, resources.GetString("UDTradingOffset.HelpString"))
        Me.UDTradingOffset.Maximum = New Decimal(New Integer() {349, 0, 0, 0})
        Me.UDTradingOffset.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UDTradingOffset.Name = "UDTradingOffset"
        Me.HelpProvider1.SetShowHelp(Me.UDTradingOffset, CType(resources.GetObject("UDTradingOffset.ShowHelp"), Boolean))
        Me.UDTradingOffset.Value = New Decimal(New Integer() {3, 0, 0, 0})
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
        'chkScommesseSmart
        '
        resources.ApplyResources(Me.chkScommesseSmart, "chkScommesseSmart")
        Me.HelpProvider1.SetHelpKeyword(Me.chkScommesseSmart, resources.GetString("chkScommesseSmart.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkScommesseSmart, CType(resources.GetObject("chkScommesseSmart.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkScommesseSmart, resources.GetString("chkScommesseSmart.HelpString"))
        Me.chkScommesseSmart.Name = "chkScommesseSmart"
        Me.HelpProvider1.SetShowHelp(Me.chkScommesseSmart, CType(resources.GetObject("chkScommesseSmart.ShowHelp"), Boolean))
        Me.chkScommesseSmart.UseVisualStyleBackColor = True
        '
        'chkTrading
        '
        resources.ApplyResources(Me.chkTrading, "chkTrading")
        Me.HelpProvider1.SetHelpKeyword(Me.chkTrading, resources.GetString("chkTrading.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkTrading, CType(resources.GetObject("chkTrading.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkTrading, resources.GetString("chkTrading.HelpString"))
        Me.chkTrading.Name = "chkTrading"
        Me.HelpProvider1.SetShowHelp(Me.chkTrading, CType(resources.GetObject("chkTrading.ShowHelp"), Boolean))
        Me.chkTrading.UseVisualStyleBackColor = True
        '
        'gbScommCond
        '
        resources.ApplyResources(Me.gbScommCond, "gbScommCond")
        Me.gbScommCond.Controls.Add(Me.chkSLPersist)
        Me.gbScommCond.Controls.Add(Me.lblScCondPiazzaA)
        Me.gbScommCond.Controls.Add(Me.NUPD_PiazzaSCCond)
        Me.gbScommCond.Controls.Add(Me.Label8)
        Me.HelpProvider1.SetHelpKeyword(Me.gbScommCond, resources.GetString("gbScommCond.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbScommCond, CType(resources.GetObject("gbScommCond.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbScommCond, resources.GetString("gbScommCond.HelpString"))
        Me.gbScommCond.Name = "gbScommCond"
        Me.HelpProvider1.SetShowHelp(Me.gbScommCond, CType(resources.GetObject("gbScommCond.ShowHelp"), Boolean))
        Me.gbScommCond.TabStop = False
        '
        'gbSLSCCond
        '
        resources.ApplyResources(Me.gbSLSCCond, "gbSLSCCond")
        Me.gbSLSCCond.Controls.Add(Me.chkInsegui)
        Me.HelpProvider1.SetHelpKeyword(Me.gbSLSCCond, resources.GetString("gbSLSCCond.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbSLSCCond, CType(resources.GetObject("gbSLSCCond.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbSLSCCond, resources.GetString("gbSLSCCond.HelpString"))
        Me.gbSLSCCond.Name = "gbSLSCCond"
        Me.HelpProvider1.SetShowHelp(Me.gbSLSCCond, CType(resources.GetObject("gbSLSCCond.ShowHelp"), Boolean))
        Me.gbSLSCCond.TabStop = False
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtBetTag)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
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
        'txtBetTag
        '
        resources.ApplyResources(Me.txtBetTag, "txtBetTag")
        Me.HelpProvider1.SetHelpKeyword(Me.txtBetTag, resources.GetString("txtBetTag.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtBetTag, CType(resources.GetObject("txtBetTag.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtBetTag, resources.GetString("txtBetTag.HelpString"))
        Me.txtBetTag.Name = "txtBetTag"
        Me.HelpProvider1.SetShowHelp(Me.txtBetTag, CType(resources.GetObject("txtBetTag.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmStopLoss
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnulla
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbSLSCCond)
        Me.Controls.Add(Me.gbScommCond)
        Me.Controls.Add(Me.gbTtrading)
        Me.Controls.Add(Me.gbRipetizioni)
        Me.Controls.Add(Me.gbFOK)
        Me.Controls.Add(Me.gbSL)
        Me.Controls.Add(Me.BtnAnnulla)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmStopLoss"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        CType(Me.NUPD_Attiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUPD_Piazza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSL.ResumeLayout(False)
        Me.gbSL.PerformLayout()
        CType(Me.NUPD_PiazzaSCCond, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFOK.ResumeLayout(False)
        Me.gbFOK.PerformLayout()
        CType(Me.NUPDfok, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbRipetizioni.ResumeLayout(False)
        Me.gbRipetizioni.PerformLayout()
        CType(Me.NUP_Ripetizioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTtrading.ResumeLayout(False)
        Me.gbTtrading.PerformLayout()
        CType(Me.UDTradingOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbScommCond.ResumeLayout(False)
        Me.gbScommCond.PerformLayout()
        Me.gbSLSCCond.ResumeLayout(False)
        Me.gbSLSCCond.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NUPD_Attiva As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUPD_Piazza As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkSLSmart As System.Windows.Forms.CheckBox
    Friend WithEvents chkInsegui As System.Windows.Forms.CheckBox
    Friend WithEvents BtnAnnulla As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents gbSL As System.Windows.Forms.GroupBox
    Friend WithEvents gbFOK As System.Windows.Forms.GroupBox
    Friend WithEvents NUPDfok As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gbRipetizioni As System.Windows.Forms.GroupBox
    Friend WithEvents chkRipInsegui As System.Windows.Forms.CheckBox
    Friend WithEvents gbTtrading As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents UDTradingOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkScommesseSmart As System.Windows.Forms.CheckBox
    Friend WithEvents chkTrading As System.Windows.Forms.CheckBox
    Friend WithEvents NUP_Ripetizioni As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkSLAttivo As System.Windows.Forms.CheckBox
    Friend WithEvents chkScommTempor As System.Windows.Forms.CheckBox
    Friend WithEvents chkSLPersist As System.Windows.Forms.CheckBox
    Friend WithEvents lblScCondPiazzaA As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NUPD_PiazzaSCCond As System.Windows.Forms.NumericUpDown
    Friend WithEvents gbScommCond As System.Windows.Forms.GroupBox
    Friend WithEvents gbSLSCCond As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBetTag As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents chkDelUnmatchedBets As System.Windows.Forms.CheckBox
End Class
