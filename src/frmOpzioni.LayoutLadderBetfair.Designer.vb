Partial Class frmOpzioni
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioni))
        resources.ApplyResources(Me.UDNColPunta, "UDNColPunta")
        Me.UDNColPunta.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.UDNColPunta.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UDNColPunta.Name = "UDNColPunta"
        Me.HelpProvider1.SetShowHelp(Me.UDNColPunta, CType(resources.GetObject("UDNColPunta.ShowHelp"), Boolean))
        Me.UDNColPunta.Value = New Decimal(New Integer() {3, 0, 0, 0})
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        Me.PageLadder.Controls.Add(Me.NudSchedaLadder5)
        Me.PageLadder.Controls.Add(Me.NudSchedaLadder4)
        Me.PageLadder.Controls.Add(Me.NudSchedaLadder3)
        Me.PageLadder.Controls.Add(Me.NudSchedaLadder2)
        Me.PageLadder.Controls.Add(Me.NudSchedaLadder1)
        Me.PageLadder.Controls.Add(Me.Label47)
        Me.PageLadder.Controls.Add(Me.chkCentraLadderSosp)
        Me.PageLadder.Controls.Add(Me.Label45)
        Me.PageLadder.Controls.Add(Me.NUD_AutoCentraL)
        Me.PageLadder.Controls.Add(Me.BtnDefaultLadder)
        Me.PageLadder.Controls.Add(Me.Label44)
        Me.PageLadder.Controls.Add(Me.TS_Ladder1ROrder)
        Me.PageLadder.Controls.Add(Me.GroupBox39)
        Me.PageLadder.Controls.Add(Me.chkPanel1R)
        Me.PageLadder.Controls.Add(Me.chkMostraUVSinRigaUQS)
        Me.PageLadder.Controls.Add(Me.Label31)
        Me.PageLadder.Controls.Add(Me.NUP_NLadders)
        Me.PageLadder.Controls.Add(Me.chkPuntaSX)
        Me.PageLadder.Controls.Add(Me.cmbAltCelle)
        Me.PageLadder.Controls.Add(Me.Label30)
        Me.PageLadder.Controls.Add(Me.chkAutoCentraLadders)
        Me.PageLadder.Controls.Add(Me.gbVolumi)
        Me.PageLadder.Controls.Add(Me.cmblargcelle)
        Me.PageLadder.Controls.Add(Me.lbllarghcelle)
        Me.PageLadder.Controls.Add(Me.GroupBox13)
        Me.PageLadder.Controls.Add(Me.GroupBox12)
        Me.PageLadder.Controls.Add(Me.chkStartingPrices)
        Me.PageLadder.Controls.Add(Me.chkQuotaPiazzaSL)
        Me.PageLadder.Controls.Add(Me.cmbquoteTendenza)
        Me.PageLadder.Controls.Add(Me.Label10)
        Me.PageLadder.Controls.Add(Me.chkTrackingMouse)
        Me.PageLadder.Controls.Add(Me.GroupBox1)
        Me.PageLadder.Controls.Add(Me.GroupBox7)
        Me.PageLadder.Controls.Add(Me.GroupBox32)
        resources.ApplyResources(Me.PageLadder, "PageLadder")
        Me.PageLadder.Name = "PageLadder"
        Me.HelpProvider1.SetShowHelp(Me.PageLadder, CType(resources.GetObject("PageLadder.ShowHelp"), Boolean))
        Me.PageLadder.UseVisualStyleBackColor = True
        '
        'NudSchedaLadder5
        '
        resources.ApplyResources(Me.NudSchedaLadder5, "NudSchedaLadder5")
        Me.NudSchedaLadder5.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.NudSchedaLadder5.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NudSchedaLadder5.Name = "NudSchedaLadder5"
        Me.HelpProvider1.SetShowHelp(Me.NudSchedaLadder5, CType(resources.GetObject("NudSchedaLadder5.ShowHelp"), Boolean))
        Me.NudSchedaLadder5.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'NudSchedaLadder4
        '
        resources.ApplyResources(Me.NudSchedaLadder4, "NudSchedaLadder4")
        Me.NudSchedaLadder4.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.NudSchedaLadder4.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NudSchedaLadder4.Name = "NudSchedaLadder4"
        Me.HelpProvider1.SetShowHelp(Me.NudSchedaLadder4, CType(resources.GetObject("NudSchedaLadder4.ShowHelp"), Boolean))
        Me.NudSchedaLadder4.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'NudSchedaLadder3
        '
        resources.ApplyResources(Me.NudSchedaLadder3, "NudSchedaLadder3")
        Me.NudSchedaLadder3.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.NudSchedaLadder3.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NudSchedaLadder3.Name = "NudSchedaLadder3"
        Me.HelpProvider1.SetShowHelp(Me.NudSchedaLadder3, CType(resources.GetObject("NudSchedaLadder3.ShowHelp"), Boolean))
        Me.NudSchedaLadder3.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'NudSchedaLadder2
        '
        resources.ApplyResources(Me.NudSchedaLadder2, "NudSchedaLadder2")
        Me.NudSchedaLadder2.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.NudSchedaLadder2.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NudSchedaLadder2.Name = "NudSchedaLadder2"
        Me.HelpProvider1.SetShowHelp(Me.NudSchedaLadder2, CType(resources.GetObject("NudSchedaLadder2.ShowHelp"), Boolean))
        Me.NudSchedaLadder2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'NudSchedaLadder1
        '
        resources.ApplyResources(Me.NudSchedaLadder1, "NudSchedaLadder1")
        Me.NudSchedaLadder1.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.NudSchedaLadder1.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NudSchedaLadder1.Name = "NudSchedaLadder1"
        Me.HelpProvider1.SetShowHelp(Me.NudSchedaLadder1, CType(resources.GetObject("NudSchedaLadder1.ShowHelp"), Boolean))
        Me.NudSchedaLadder1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        Me.HelpProvider1.SetShowHelp(Me.Label47, CType(resources.GetObject("Label47.ShowHelp"), Boolean))
        '
        'chkCentraLadderSosp
        '
        resources.ApplyResources(Me.chkCentraLadderSosp, "chkCentraLadderSosp")
        Me.chkCentraLadderSosp.Name = "chkCentraLadderSosp"
        Me.HelpProvider1.SetShowHelp(Me.chkCentraLadderSosp, CType(resources.GetObject("chkCentraLadderSosp.ShowHelp"), Boolean))
        Me.chkCentraLadderSosp.UseVisualStyleBackColor = True
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        Me.HelpProvider1.SetShowHelp(Me.Label45, CType(resources.GetObject("Label45.ShowHelp"), Boolean))
        '
        'NUD_AutoCentraL
        '
        resources.ApplyResources(Me.NUD_AutoCentraL, "NUD_AutoCentraL")
        Me.NUD_AutoCentraL.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUD_AutoCentraL.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NUD_AutoCentraL.Name = "NUD_AutoCentraL"
        Me.HelpProvider1.SetShowHelp(Me.NUD_AutoCentraL, CType(resources.GetObject("NUD_AutoCentraL.ShowHelp"), Boolean))
        Me.NUD_AutoCentraL.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'BtnDefaultLadder
        '
        resources.ApplyResources(Me.BtnDefaultLadder, "BtnDefaultLadder")
        Me.BtnDefaultLadder.Name = "BtnDefaultLadder"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultLadder, CType(resources.GetObject("BtnDefaultLadder.ShowHelp"), Boolean))
        Me.BtnDefaultLadder.UseVisualStyleBackColor = True
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        Me.HelpProvider1.SetShowHelp(Me.Label44, CType(resources.GetObject("Label44.ShowHelp"), Boolean))
        '
        'TS_Ladder1ROrder
        '
        Me.TS_Ladder1ROrder.AllowItemReorder = True
        resources.ApplyResources(Me.TS_Ladder1ROrder, "TS_Ladder1ROrder")
        Me.TS_Ladder1ROrder.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS_Ladder1ROrder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Ladder_1R_Pos, Me.TSL_Ladder_1R_Wom, Me.TSL_Ladder_1R_LTP, Me.TSL_Ladder_1R_Matched})
        Me.TS_Ladder1ROrder.Name = "TS_Ladder1ROrder"
        Me.HelpProvider1.SetShowHelp(Me.TS_Ladder1ROrder, CType(resources.GetObject("TS_Ladder1ROrder.ShowHelp"), Boolean))
        '
        'TSL_Ladder_1R_Pos
        '
        Me.TSL_Ladder_1R_Pos.Name = "TSL_Ladder_1R_Pos"
        resources.ApplyResources(Me.TSL_Ladder_1R_Pos, "TSL_Ladder_1R_Pos")
        Me.TSL_Ladder_1R_Pos.Tag = "P"
        '
        'TSL_Ladder_1R_Wom
        '
        Me.TSL_Ladder_1R_Wom.Name = "TSL_Ladder_1R_Wom"
        resources.ApplyResources(Me.TSL_Ladder_1R_Wom, "TSL_Ladder_1R_Wom")
        Me.TSL_Ladder_1R_Wom.Tag = "W"
        '
        'TSL_Ladder_1R_LTP
        '
        Me.TSL_Ladder_1R_LTP.Name = "TSL_Ladder_1R_LTP"
        resources.ApplyResources(Me.TSL_Ladder_1R_LTP, "TSL_Ladder_1R_LTP")
        Me.TSL_Ladder_1R_LTP.Tag = "L"
        '
        'TSL_Ladder_1R_Matched
        '
        Me.TSL_Ladder_1R_Matched.Name = "TSL_Ladder_1R_Matched"
        resources.ApplyResources(Me.TSL_Ladder_1R_Matched, "TSL_Ladder_1R_Matched")
        Me.TSL_Ladder_1R_Matched.Tag = "M"
        '
        'GroupBox39
        '
        Me.GroupBox39.Controls.Add(Me.chkPanel3R)
        Me.GroupBox39.Controls.Add(Me.chkLadderSintesiSc)
        resources.ApplyResources(Me.GroupBox39, "GroupBox39")
        Me.GroupBox39.Name = "GroupBox39"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox39, CType(resources.GetObject("GroupBox39.ShowHelp"), Boolean))
        Me.GroupBox39.TabStop = False
        '
        'chkPanel3R
        '
        resources.ApplyResources(Me.chkPanel3R, "chkPanel3R")
        Me.chkPanel3R.Name = "chkPanel3R"
        Me.HelpProvider1.SetShowHelp(Me.chkPanel3R, CType(resources.GetObject("chkPanel3R.ShowHelp"), Boolean))
        Me.chkPanel3R.UseVisualStyleBackColor = True
        '
        'chkLadderSintesiSc
        '
        resources.ApplyResources(Me.chkLadderSintesiSc, "chkLadderSintesiSc")
        Me.chkLadderSintesiSc.Name = "chkLadderSintesiSc"
        Me.HelpProvider1.SetShowHelp(Me.chkLadderSintesiSc, CType(resources.GetObject("chkLadderSintesiSc.ShowHelp"), Boolean))
        Me.chkLadderSintesiSc.UseVisualStyleBackColor = True
        '
        'chkPanel1R
        '
        resources.ApplyResources(Me.chkPanel1R, "chkPanel1R")
        Me.chkPanel1R.Name = "chkPanel1R"
        Me.HelpProvider1.SetShowHelp(Me.chkPanel1R, CType(resources.GetObject("chkPanel1R.ShowHelp"), Boolean))
        Me.chkPanel1R.UseVisualStyleBackColor = True
        '
        'chkMostraUVSinRigaUQS
        '
        resources.ApplyResources(Me.chkMostraUVSinRigaUQS, "chkMostraUVSinRigaUQS")
        Me.chkMostraUVSinRigaUQS.Name = "chkMostraUVSinRigaUQS"
        Me.HelpProvider1.SetShowHelp(Me.chkMostraUVSinRigaUQS, CType(resources.GetObject("chkMostraUVSinRigaUQS.ShowHelp"), Boolean))
        Me.chkMostraUVSinRigaUQS.UseVisualStyleBackColor = True
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        Me.HelpProvider1.SetShowHelp(Me.Label31, CType(resources.GetObject("Label31.ShowHelp"), Boolean))
        '
        'NUP_NLadders
        '
        resources.ApplyResources(Me.NUP_NLadders, "NUP_NLadders")
        Me.NUP_NLadders.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NUP_NLadders.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_NLadders.Name = "NUP_NLadders"
        Me.HelpProvider1.SetShowHelp(Me.NUP_NLadders, CType(resources.GetObject("NUP_NLadders.ShowHelp"), Boolean))
        Me.NUP_NLadders.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'chkPuntaSX
        '
        resources.ApplyResources(Me.chkPuntaSX, "chkPuntaSX")
        Me.chkPuntaSX.Name = "chkPuntaSX"
        Me.HelpProvider1.SetShowHelp(Me.chkPuntaSX, CType(resources.GetObject("chkPuntaSX.ShowHelp"), Boolean))
        Me.chkPuntaSX.UseVisualStyleBackColor = True
        '
        'cmbAltCelle
        '
        Me.cmbAltCelle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAltCelle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAltCelle.FormattingEnabled = True
        resources.ApplyResources(Me.cmbAltCelle, "cmbAltCelle")
        Me.cmbAltCelle.Name = "cmbAltCelle"
        Me.HelpProvider1.SetShowHelp(Me.cmbAltCelle, CType(resources.GetObject("cmbAltCelle.ShowHelp"), Boolean))
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        Me.HelpProvider1.SetShowHelp(Me.Label30, CType(resources.GetObject("Label30.ShowHelp"), Boolean))
        '
        'chkAutoCentraLadders
        '
        resources.ApplyResources(Me.chkAutoCentraLadders, "chkAutoCentraLadders")
        Me.chkAutoCentraLadders.Name = "chkAutoCentraLadders"
        Me.HelpProvider1.SetShowHelp(Me.chkAutoCentraLadders, CType(resources.GetObject("chkAutoCentraLadders.ShowHelp"), Boolean))
        Me.chkAutoCentraLadders.UseVisualStyleBackColor = True
        '
        'gbVolumi
        '
        Me.gbVolumi.Controls.Add(Me.UDTimeRec)
        Me.gbVolumi.Controls.Add(Me.chkladdervolumeperc)
        Me.gbVolumi.Controls.Add(Me.Label6)
        Me.gbVolumi.Controls.Add(Me.chkVolumiRec)
        resources.ApplyResources(Me.gbVolumi, "gbVolumi")
        Me.gbVolumi.Name = "gbVolumi"
        Me.HelpProvider1.SetShowHelp(Me.gbVolumi, CType(resources.GetObject("gbVolumi.ShowHelp"), Boolean))
        Me.gbVolumi.TabStop = False
        '
        'UDTimeRec
        '
        resources.ApplyResources(Me.UDTimeRec, "UDTimeRec")
        Me.UDTimeRec.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.UDTimeRec.Minimum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.UDTimeRec.Name = "UDTimeRec"
        Me.HelpProvider1.SetShowHelp(Me.UDTimeRec, CType(resources.GetObject("UDTimeRec.ShowHelp"), Boolean))
        Me.UDTimeRec.Value = New Decimal(New Integer() {600, 0, 0, 0})
        '
        'chkladdervolumeperc
        '
        resources.ApplyResources(Me.chkladdervolumeperc, "chkladdervolumeperc")
        Me.chkladdervolumeperc.Name = "chkladdervolumeperc"
        Me.HelpProvider1.SetShowHelp(Me.chkladdervolumeperc, CType(resources.GetObject("chkladdervolumeperc.ShowHelp"), Boolean))
        Me.chkladdervolumeperc.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        '
        'chkVolumiRec
        '
        resources.ApplyResources(Me.chkVolumiRec, "chkVolumiRec")
        Me.chkVolumiRec.Name = "chkVolumiRec"
        Me.HelpProvider1.SetShowHelp(Me.chkVolumiRec, CType(resources.GetObject("chkVolumiRec.ShowHelp"), Boolean))
        Me.chkVolumiRec.UseVisualStyleBackColor = True
        '
        'cmblargcelle
        '
        Me.cmblargcelle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmblargcelle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmblargcelle.FormattingEnabled = True
        resources.ApplyResources(Me.cmblargcelle, "cmblargcelle")
        Me.cmblargcelle.Name = "cmblargcelle"
        Me.HelpProvider1.SetShowHelp(Me.cmblargcelle, CType(resources.GetObject("cmblargcelle.ShowHelp"), Boolean))
        '
        'lbllarghcelle
        '
        resources.ApplyResources(Me.lbllarghcelle, "lbllarghcelle")
        Me.lbllarghcelle.Name = "lbllarghcelle"
        Me.HelpProvider1.SetShowHelp(Me.lbllarghcelle, CType(resources.GetObject("lbllarghcelle.ShowHelp"), Boolean))
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.chkUQSNomeSel)
        Me.GroupBox13.Controls.Add(Me.chkAbbNonAbbLadder)
        Me.GroupBox13.Controls.Add(Me.chkProgressivoLadder)
        resources.ApplyResources(Me.GroupBox13, "GroupBox13")
        Me.GroupBox13.Name = "GroupBox13"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox13, CType(resources.GetObject("GroupBox13.ShowHelp"), Boolean))
        Me.GroupBox13.TabStop = False
        '
        'chkUQSNomeSel
        '
        resources.ApplyResources(Me.chkUQSNomeSel, "chkUQSNomeSel")
        Me.chkUQSNomeSel.Name = "chkUQSNomeSel"
        Me.HelpProvider1.SetShowHelp(Me.chkUQSNomeSel, CType(resources.GetObject("chkUQSNomeSel.ShowHelp"), Boolean))
        Me.chkUQSNomeSel.UseVisualStyleBackColor = True
        '
        'chkAbbNonAbbLadder
        '
        resources.ApplyResources(Me.chkAbbNonAbbLadder, "chkAbbNonAbbLadder")
        Me.chkAbbNonAbbLadder.Name = "chkAbbNonAbbLadder"
        Me.HelpProvider1.SetShowHelp(Me.chkAbbNonAbbLadder, CType(resources.GetObject("chkAbbNonAbbLadder.ShowHelp"), Boolean))
        Me.chkAbbNonAbbLadder.UseVisualStyleBackColor = True
        '
        'chkProgressivoLadder
        '
        resources.ApplyResources(Me.chkProgressivoLadder, "chkProgressivoLadder")
        Me.chkProgressivoLadder.Name = "chkProgressivoLadder"
        Me.HelpProvider1.SetShowHelp(Me.chkProgressivoLadder, CType(resources.GetObject("chkProgressivoLadder.ShowHelp"), Boolean))
        Me.chkProgressivoLadder.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.cmbTimeFrameGrSX)
        Me.GroupBox12.Controls.Add(Me.Label11)
        Me.GroupBox12.Controls.Add(Me.rbGraficoLadderCandele)
        Me.GroupBox12.Controls.Add(Me.rbGraficoLadderScambi)
        Me.GroupBox12.Controls.Add(Me.lblTipoGrSX)
        Me.GroupBox12.Controls.Add(Me.chkgraficosxladder)
        Me.GroupBox12.Controls.Add(Me.chkladdergrafprob)
        Me.GroupBox12.Controls.Add(Me.cmbLargGraf)
        Me.GroupBox12.Controls.Add(Me.lbllarggr)
        resources.ApplyResources(Me.GroupBox12, "GroupBox12")
        Me.GroupBox12.Name = "GroupBox12"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox12, CType(resources.GetObject("GroupBox12.ShowHelp"), Boolean))
        Me.GroupBox12.TabStop = False
        '
        'cmbTimeFrameGrSX
        '
        Me.cmbTimeFrameGrSX.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTimeFrameGrSX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbTimeFrameGrSX, "cmbTimeFrameGrSX")
        Me.cmbTimeFrameGrSX.FormattingEnabled = True
        Me.cmbTimeFrameGrSX.Items.AddRange(New Object() {resources.GetString("cmbTimeFrameGrSX.Items"), resources.GetString("cmbTimeFrameGrSX.Items1"), resources.GetString("cmbTimeFrameGrSX.Items2"), resources.GetString("cmbTimeFrameGrSX.Items3"), resources.GetString("cmbTimeFrameGrSX.Items4"), resources.GetString("cmbTimeFrameGrSX.Items5"), resources.GetString("cmbTimeFrameGrSX.Items6")})
        Me.cmbTimeFrameGrSX.Name = "cmbTimeFrameGrSX"
        Me.HelpProvider1.SetShowHelp(Me.cmbTimeFrameGrSX, CType(resources.GetObject("cmbTimeFrameGrSX.ShowHelp"), Boolean))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
        '
        'rbGraficoLadderCandele
        '
        resources.ApplyResources(Me.rbGraficoLadderCandele, "rbGraficoLadderCandele")
        Me.rbGraficoLadderCandele.Name = "rbGraficoLadderCandele"
        Me.HelpProvider1.SetShowHelp(Me.rbGraficoLadderCandele, CType(resources.GetObject("rbGraficoLadderCandele.ShowHelp"), Boolean))
        Me.rbGraficoLadderCandele.UseVisualStyleBackColor = True
        '
        'rbGraficoLadderScambi
        '
        resources.ApplyResources(Me.rbGraficoLadderScambi, "rbGraficoLadderScambi")
        Me.rbGraficoLadderScambi.Checked = True
        Me.rbGraficoLadderScambi.Name = "rbGraficoLadderScambi"
        Me.HelpProvider1.SetShowHelp(Me.rbGraficoLadderScambi, CType(resources.GetObject("rbGraficoLadderScambi.ShowHelp"), Boolean))
        Me.rbGraficoLadderScambi.TabStop = True
        Me.rbGraficoLadderScambi.UseVisualStyleBackColor = True
        '
        'lblTipoGrSX
        '
        resources.ApplyResources(Me.lblTipoGrSX, "lblTipoGrSX")
        Me.lblTipoGrSX.Name = "lblTipoGrSX"
        Me.HelpProvider1.SetShowHelp(Me.lblTipoGrSX, CType(resources.GetObject("lblTipoGrSX.ShowHelp"), Boolean))
        '
        'chkgraficosxladder
        '
        resources.ApplyResources(Me.chkgraficosxladder, "chkgraficosxladder")
        Me.chkgraficosxladder.Name = "chkgraficosxladder"
        Me.HelpProvider1.SetShowHelp(Me.chkgraficosxladder, CType(resources.GetObject("chkgraficosxladder.ShowHelp"), Boolean))
        Me.chkgraficosxladder.UseVisualStyleBackColor = True
        '
        'chkladdergrafprob
        '
        resources.ApplyResources(Me.chkladdergrafprob, "chkladdergrafprob")
        Me.chkladdergrafprob.Name = "chkladdergrafprob"
        Me.HelpProvider1.SetShowHelp(Me.chkladdergrafprob, CType(resources.GetObject("chkladdergrafprob.ShowHelp"), Boolean))
        Me.chkladdergrafprob.UseVisualStyleBackColor = True
        '
        'cmbLargGraf
        '
        Me.cmbLargGraf.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLargGraf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLargGraf.FormattingEnabled = True
        resources.ApplyResources(Me.cmbLargGraf, "cmbLargGraf")
        Me.cmbLargGraf.Name = "cmbLargGraf"
        Me.HelpProvider1.SetShowHelp(Me.cmbLargGraf, CType(resources.GetObject("cmbLargGraf.ShowHelp"), Boolean))
        '
        'lbllarggr
        '
        resources.ApplyResources(Me.lbllarggr, "lbllarggr")
        Me.lbllarggr.Name = "lbllarggr"
        Me.HelpProvider1.SetShowHelp(Me.lbllarggr, CType(resources.GetObject("lbllarggr.ShowHelp"), Boolean))
        '
        'chkStartingPrices
        '
        resources.ApplyResources(Me.chkStartingPrices, "chkStartingPrices")
        Me.chkStartingPrices.Name = "chkStartingPrices"
        Me.HelpProvider1.SetShowHelp(Me.chkStartingPrices, CType(resources.GetObject("chkStartingPrices.ShowHelp"), Boolean))
        Me.chkStartingPrices.UseVisualStyleBackColor = True
        '
        'chkQuotaPiazzaSL
        '
        resources.ApplyResources(Me.chkQuotaPiazzaSL, "chkQuotaPiazzaSL")
        Me.chkQuotaPiazzaSL.Name = "chkQuotaPiazzaSL"
        Me.HelpProvider1.SetShowHelp(Me.chkQuotaPiazzaSL, CType(resources.GetObject("chkQuotaPiazzaSL.ShowHelp"), Boolean))
        Me.chkQuotaPiazzaSL.UseVisualStyleBackColor = True
        '
        'cmbquoteTendenza
        '
        Me.cmbquoteTendenza.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbquoteTendenza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbquoteTendenza.FormattingEnabled = True
        resources.ApplyResources(Me.cmbquoteTendenza, "cmbquoteTendenza")
        Me.cmbquoteTendenza.Name = "cmbquoteTendenza"
        Me.HelpProvider1.SetShowHelp(Me.cmbquoteTendenza, CType(resources.GetObject("cmbquoteTendenza.ShowHelp"), Boolean))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        '
        'chkTrackingMouse
        '
        resources.ApplyResources(Me.chkTrackingMouse, "chkTrackingMouse")
        Me.chkTrackingMouse.Name = "chkTrackingMouse"
        Me.HelpProvider1.SetShowHelp(Me.chkTrackingMouse, CType(resources.GetObject("chkTrackingMouse.ShowHelp"), Boolean))
        Me.chkTrackingMouse.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RBColPB3)
        Me.GroupBox1.Controls.Add(Me.RBColPB2)
        Me.GroupBox1.Controls.Add(Me.RBColPB1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'RBColPB3
        '
        resources.ApplyResources(Me.RBColPB3, "RBColPB3")
        Me.RBColPB3.Name = "RBColPB3"
        Me.HelpProvider1.SetShowHelp(Me.RBColPB3, CType(resources.GetObject("RBColPB3.ShowHelp"), Boolean))
        Me.RBColPB3.TabStop = True
        Me.RBColPB3.UseVisualStyleBackColor = True
        '
        'RBColPB2
        '
        resources.ApplyResources(Me.RBColPB2, "RBColPB2")
        Me.RBColPB2.Checked = True
        Me.RBColPB2.Name = "RBColPB2"
        Me.HelpProvider1.SetShowHelp(Me.RBColPB2, CType(resources.GetObject("RBColPB2.ShowHelp"), Boolean))
        Me.RBColPB2.TabStop = True
        Me.RBColPB2.UseVisualStyleBackColor = True
        '
        'RBColPB1
        '
        resources.ApplyResources(Me.RBColPB1, "RBColPB1")
        Me.RBColPB1.Name = "RBColPB1"
        Me.HelpProvider1.SetShowHelp(Me.RBColPB1, CType(resources.GetObject("RBColPB1.ShowHelp"), Boolean))
        Me.RBColPB1.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RBOrdina4)
        Me.GroupBox7.Controls.Add(Me.RBOrdina3)
        Me.GroupBox7.Controls.Add(Me.cmbPreselTabLadder)
        Me.GroupBox7.Controls.Add(Me.RBOrdina2)
        Me.GroupBox7.Controls.Add(Me.Label34)
        Me.GroupBox7.Controls.Add(Me.RBOrdina1)
        Me.GroupBox7.Controls.Add(Me.chkPulsStakeLadder)
        Me.GroupBox7.Controls.Add(Me.chkAttivaGrafico)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox7, CType(resources.GetObject("GroupBox7.ShowHelp"), Boolean))
        Me.GroupBox7.TabStop = False
        '
        'RBOrdina4
        '
        resources.ApplyResources(Me.RBOrdina4, "RBOrdina4")
        Me.RBOrdina4.Name = "RBOrdina4"
        Me.HelpProvider1.SetShowHelp(Me.RBOrdina4, CType(resources.GetObject("RBOrdina4.ShowHelp"), Boolean))
        Me.RBOrdina4.UseVisualStyleBackColor = True
        '
        'RBOrdina3
        '
        resources.ApplyResources(Me.RBOrdina3, "RBOrdina3")
        Me.RBOrdina3.Name = "RBOrdina3"
        Me.HelpProvider1.SetShowHelp(Me.RBOrdina3, CType(resources.GetObject("RBOrdina3.ShowHelp"), Boolean))
        Me.RBOrdina3.UseVisualStyleBackColor = True
        '
        'cmbPreselTabLadder
        '
        resources.ApplyResources(Me.cmbPreselTabLadder, "cmbPreselTabLadder")
        Me.cmbPreselTabLadder.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPreselTabLadder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreselTabLadder.FormattingEnabled = True
        Me.cmbPreselTabLadder.Items.AddRange(New Object() {resources.GetString("cmbPreselTabLadder.Items"), resources.GetString("cmbPreselTabLadder.Items1"), resources.GetString("cmbPreselTabLadder.Items2"), resources.GetString("cmbPreselTabLadder.Items3"), resources.GetString("cmbPreselTabLadder.Items4")})
        Me.cmbPreselTabLadder.Name = "cmbPreselTabLadder"
        Me.HelpProvider1.SetShowHelp(Me.cmbPreselTabLadder, CType(resources.GetObject("cmbPreselTabLadder.ShowHelp"), Boolean))
        '
        'RBOrdina2
        '
        resources.ApplyResources(Me.RBOrdina2, "RBOrdina2")
        Me.RBOrdina2.Name = "RBOrdina2"
        Me.HelpProvider1.SetShowHelp(Me.RBOrdina2, CType(resources.GetObject("RBOrdina2.ShowHelp"), Boolean))
        Me.RBOrdina2.UseVisualStyleBackColor = True
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        Me.HelpProvider1.SetShowHelp(Me.Label34, CType(resources.GetObject("Label34.ShowHelp"), Boolean))
        '
        'RBOrdina1
        '
        resources.ApplyResources(Me.RBOrdina1, "RBOrdina1")
        Me.RBOrdina1.Checked = True
        Me.RBOrdina1.Name = "RBOrdina1"
        Me.HelpProvider1.SetShowHelp(Me.RBOrdina1, CType(resources.GetObject("RBOrdina1.ShowHelp"), Boolean))
        Me.RBOrdina1.TabStop = True
        Me.RBOrdina1.UseVisualStyleBackColor = True
        '
        'chkPulsStakeLadder
        '
        resources.ApplyResources(Me.chkPulsStakeLadder, "chkPulsStakeLadder")
        Me.chkPulsStakeLadder.Name = "chkPulsStakeLadder"
        Me.HelpProvider1.SetShowHelp(Me.chkPulsStakeLadder, CType(resources.GetObject("chkPulsStakeLadder.ShowHelp"), Boolean))
        Me.chkPulsStakeLadder.UseVisualStyleBackColor = True
        '
        'chkAttivaGrafico
        '
        resources.ApplyResources(Me.chkAttivaGrafico, "chkAttivaGrafico")
        Me.chkAttivaGrafico.Name = "chkAttivaGrafico"
        Me.HelpProvider1.SetShowHelp(Me.chkAttivaGrafico, CType(resources.GetObject("chkAttivaGrafico.ShowHelp"), Boolean))
        Me.chkAttivaGrafico.UseVisualStyleBackColor = True
        '
        'GroupBox32
        '
        Me.GroupBox32.Controls.Add(Me.chkMieScommSuColPrezzo)
        Me.GroupBox32.Controls.Add(Me.chkColonnaVolumi)
        Me.GroupBox32.Controls.Add(Me.chkColCashout)
        Me.GroupBox32.Controls.Add(Me.chkPIQ)
        resources.ApplyResources(Me.GroupBox32, "GroupBox32")
        Me.GroupBox32.Name = "GroupBox32"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox32, CType(resources.GetObject("GroupBox32.ShowHelp"), Boolean))
        Me.GroupBox32.TabStop = False
        '
        'chkMieScommSuColPrezzo
        '
        resources.ApplyResources(Me.chkMieScommSuColPrezzo, "chkMieScommSuColPrezzo")
        Me.chkMieScommSuColPrezzo.Name = "chkMieScommSuColPrezzo"
        Me.HelpProvider1.SetShowHelp(Me.chkMieScommSuColPrezzo, CType(resources.GetObject("chkMieScommSuColPrezzo.ShowHelp"), Boolean))
        Me.chkMieScommSuColPrezzo.UseVisualStyleBackColor = True
        '
        'chkColonnaVolumi
        '
        resources.ApplyResources(Me.chkColonnaVolumi, "chkColonnaVolumi")
        Me.chkColonnaVolumi.Name = "chkColonnaVolumi"
        Me.HelpProvider1.SetShowHelp(Me.chkColonnaVolumi, CType(resources.GetObject("chkColonnaVolumi.ShowHelp"), Boolean))
        Me.chkColonnaVolumi.UseVisualStyleBackColor = True
        '
        'chkColCashout
        '
        resources.ApplyResources(Me.chkColCashout, "chkColCashout")
        Me.chkColCashout.Name = "chkColCashout"
        Me.HelpProvider1.SetShowHelp(Me.chkColCashout, CType(resources.GetObject("chkColCashout.ShowHelp"), Boolean))
        Me.chkColCashout.UseVisualStyleBackColor = True
        '
        'chkPIQ
        '
        resources.ApplyResources(Me.chkPIQ, "chkPIQ")
        Me.chkPIQ.Name = "chkPIQ"
        Me.HelpProvider1.SetShowHelp(Me.chkPIQ, CType(resources.GetObject("chkPIQ.ShowHelp"), Boolean))
        Me.chkPIQ.UseVisualStyleBackColor = True
        '
        'PageBetfair
        '
        Me.PageBetfair.Controls.Add(Me.chkMarketVersion)
        Me.PageBetfair.Controls.Add(Me.Button14)
        Me.PageBetfair.Controls.Add(Me.Button19)
        Me.PageBetfair.Controls.Add(Me.Label46)
        Me.PageBetfair.Controls.Add(Me.lvEventTypes)
        Me.PageBetfair.Controls.Add(Me.BtnDefaultBF)
        Me.PageBetfair.Controls.Add(Me.chkRegulatorNotAvailable)
        Me.PageBetfair.Controls.Add(Me.chkMostraIdUtente)
        Me.PageBetfair.Controls.Add(Me.chkGestioneSessione)
        Me.PageBetfair.Controls.Add(Me.gbApiStreaming)
        Me.PageBetfair.Controls.Add(Me.chkNascondiSaldo)
        Me.PageBetfair.Controls.Add(Me.Label13)
        Me.PageBetfair.Controls.Add(Me.chkHeartBeat)
        Me.PageBetfair.Controls.Add(Me.CBTimeSaldo)
        Me.PageBetfair.Controls.Add(Me.Label8)
        Me.PageBetfair.Controls.Add(Me.Label9)
        Me.PageBetfair.Controls.Add(Me.chksaldo)
        Me.PageBetfair.Controls.Add(Me.chkQuoteVirt)
        resources.ApplyResources(Me.PageBetfair, "PageBetfair")
        Me.PageBetfair.Name = "PageBetfair"
        Me.HelpProvider1.SetShowHelp(Me.PageBetfair, CType(resources.GetObject("PageBetfair.ShowHelp"), Boolean))
        Me.PageBetfair.UseVisualStyleBackColor = True
        '
        'chkMarketVersion
        '
        resources.ApplyResources(Me.chkMarketVersion, "chkMarketVersion")
        Me.chkMarketVersion.Name = "chkMarketVersion"
        Me.HelpProvider1.SetShowHelp(Me.chkMarketVersion, CType(resources.GetObject("chkMarketVersion.ShowHelp"), Boolean))
        Me.chkMarketVersion.UseVisualStyleBackColor = True
        '
        'Button14
        '
        resources.ApplyResources(Me.Button14, "Button14")
        Me.Button14.Name = "Button14"
        Me.HelpProvider1.SetShowHelp(Me.Button14, CType(resources.GetObject("Button14.ShowHelp"), Boolean))
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button19
        '
        resources.ApplyResources(Me.Button19, "Button19")
        Me.Button19.Name = "Button19"
        Me.HelpProvider1.SetShowHelp(Me.Button19, CType(resources.GetObject("Button19.ShowHelp"), Boolean))
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        Me.HelpProvider1.SetShowHelp(Me.Label46, CType(resources.GetObject("Label46.ShowHelp"), Boolean))
        '
        'lvEventTypes
        '
        Me.lvEventTypes.CheckBoxes = True
        Me.lvEventTypes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11})
        Me.lvEventTypes.FullRowSelect = True
        Me.lvEventTypes.GridLines = True
        Me.lvEventTypes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        resources.ApplyResources(Me.lvEventTypes, "lvEventTypes")
        Me.lvEventTypes.Name = "lvEventTypes"
        Me.lvEventTypes.OwnerDraw = True
        Me.HelpProvider1.SetShowHelp(Me.lvEventTypes, CType(resources.GetObject("lvEventTypes.ShowHelp"), Boolean))
        Me.lvEventTypes.UseCompatibleStateImageBehavior = False
        Me.lvEventTypes.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        resources.ApplyResources(Me.ColumnHeader11, "ColumnHeader11")
        '
        'BtnDefaultBF
        '
        resources.ApplyResources(Me.BtnDefaultBF, "BtnDefaultBF")
        Me.BtnDefaultBF.Name = "BtnDefaultBF"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBF, CType(resources.GetObject("BtnDefaultBF.ShowHelp"), Boolean))
        Me.BtnDefaultBF.UseVisualStyleBackColor = True
        '
        'chkRegulatorNotAvailable
        '
        resources.ApplyResources(Me.chkRegulatorNotAvailable, "chkRegulatorNotAvailable")
        Me.chkRegulatorNotAvailable.Name = "chkRegulatorNotAvailable"
        Me.HelpProvider1.SetShowHelp(Me.chkRegulatorNotAvailable, CType(resources.GetObject("chkRegulatorNotAvailable.ShowHelp"), Boolean))
        Me.chkRegulatorNotAvailable.UseVisualStyleBackColor = True
        '
        'chkMostraIdUtente
        '
        resources.ApplyResources(Me.chkMostraIdUtente, "chkMostraIdUtente")
        Me.chkMostraIdUtente.Name = "chkMostraIdUtente"
        Me.HelpProvider1.SetShowHelp(Me.chkMostraIdUtente, CType(resources.GetObject("chkMostraIdUtente.ShowHelp"), Boolean))
        Me.chkMostraIdUtente.UseVisualStyleBackColor = True
        '
        'chkGestioneSessione
        '
        resources.ApplyResources(Me.chkGestioneSessione, "chkGestioneSessione")
        Me.chkGestioneSessione.Checked = True
        Me.chkGestioneSessione.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGestioneSessione.Name = "chkGestioneSessione"
        Me.HelpProvider1.SetShowHelp(Me.chkGestioneSessione, CType(resources.GetObject("chkGestioneSessione.ShowHelp"), Boolean))
        Me.chkGestioneSessione.UseVisualStyleBackColor = True
        '
        'gbApiStreaming
        '
        Me.gbApiStreaming.Controls.Add(Me.chkESAResubscribe)
        Me.gbApiStreaming.Controls.Add(Me.Label27)
        Me.gbApiStreaming.Controls.Add(Me.Label29)
        Me.gbApiStreaming.Controls.Add(Me.NUD_StreamFreq)
        Me.gbApiStreaming.Controls.Add(Me.NUP_Conflation)
        Me.gbApiStreaming.Controls.Add(Me.lblms)
        Me.gbApiStreaming.Controls.Add(Me.Label16)
        Me.gbApiStreaming.Controls.Add(Me.Label28)
        Me.gbApiStreaming.Controls.Add(Me.NUP_MaxRichiesteSec)
        Me.gbApiStreaming.Controls.Add(Me.rbAPIStream)
        Me.gbApiStreaming.Controls.Add(Me.Label15)
        Me.gbApiStreaming.Controls.Add(Me.rbAPING)
        Me.gbApiStreaming.Controls.Add(Me.Label4)
        Me.gbApiStreaming.Controls.Add(Me.Label3)
        Me.gbApiStreaming.Controls.Add(Me.NUD_NGFreq)
        resources.ApplyResources(Me.gbApiStreaming, "gbApiStreaming")
        Me.gbApiStreaming.Name = "gbApiStreaming"
        Me.HelpProvider1.SetShowHelp(Me.gbApiStreaming, CType(resources.GetObject("gbApiStreaming.ShowHelp"), Boolean))
        Me.gbApiStreaming.TabStop = False
        '
        'chkESAResubscribe
        '
        resources.ApplyResources(Me.chkESAResubscribe, "chkESAResubscribe")
        Me.chkESAResubscribe.Name = "chkESAResubscribe"
        Me.HelpProvider1.SetShowHelp(Me.chkESAResubscribe, CType(resources.GetObject("chkESAResubscribe.ShowHelp"), Boolean))
        Me.chkESAResubscribe.UseVisualStyleBackColor = True
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        Me.HelpProvider1.SetShowHelp(Me.Label27, CType(resources.GetObject("Label27.ShowHelp"), Boolean))
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        Me.HelpProvider1.SetShowHelp(Me.Label29, CType(resources.GetObject("Label29.ShowHelp"), Boolean))
        '
        'NUD_StreamFreq
        '
        Me.NUD_StreamFreq.DecimalPlaces = 1
        Me.NUD_StreamFreq.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        resources.ApplyResources(Me.NUD_StreamFreq, "NUD_StreamFreq")
        Me.NUD_StreamFreq.Minimum = New Decimal(New Integer() {2, 0, 0, 65536})
        Me.NUD_StreamFreq.Name = "NUD_StreamFreq"
        Me.HelpProvider1.SetShowHelp(Me.NUD_StreamFreq, CType(resources.GetObject("NUD_StreamFreq.ShowHelp"), Boolean))
        Me.NUD_StreamFreq.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUP_Conflation
        '
        resources.ApplyResources(Me.NUP_Conflation, "NUP_Conflation")
        Me.NUP_Conflation.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUP_Conflation.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NUP_Conflation.Name = "NUP_Conflation"
        Me.HelpProvider1.SetShowHelp(Me.NUP_Conflation, CType(resources.GetObject("NUP_Conflation.ShowHelp"), Boolean))
        '
        'lblms
        '
        resources.ApplyResources(Me.lblms, "lblms")
        Me.lblms.Name = "lblms"
        Me.HelpProvider1.SetShowHelp(Me.lblms, CType(resources.GetObject("lblms.ShowHelp"), Boolean))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.HelpProvider1.SetShowHelp(Me.Label16, CType(resources.GetObject("Label16.ShowHelp"), Boolean))
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        Me.HelpProvider1.SetShowHelp(Me.Label28, CType(resources.GetObject("Label28.ShowHelp"), Boolean))
        '
        'NUP_MaxRichiesteSec
        '
        resources.ApplyResources(Me.NUP_MaxRichiesteSec, "NUP_MaxRichiesteSec")
        Me.NUP_MaxRichiesteSec.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NUP_MaxRichiesteSec.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUP_MaxRichiesteSec.Name = "NUP_MaxRichiesteSec"
        Me.HelpProvider1.SetShowHelp(Me.NUP_MaxRichiesteSec, CType(resources.GetObject("NUP_MaxRichiesteSec.ShowHelp"), Boolean))
        Me.NUP_MaxRichiesteSec.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'rbAPIStream
        '
        resources.ApplyResources(Me.rbAPIStream, "rbAPIStream")
        Me.rbAPIStream.Name = "rbAPIStream"
        Me.HelpProvider1.SetShowHelp(Me.rbAPIStream, CType(resources.GetObject("rbAPIStream.ShowHelp"), Boolean))
        Me.rbAPIStream.UseVisualStyleBackColor = True
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.HelpProvider1.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
        '
        'rbAPING
        '
        resources.ApplyResources(Me.rbAPING, "rbAPING")
        Me.rbAPING.Checked = True
        Me.rbAPING.Name = "rbAPING"
        Me.HelpProvider1.SetShowHelp(Me.rbAPING, CType(resources.GetObject("rbAPING.ShowHelp"), Boolean))
        Me.rbAPING.TabStop = True
        Me.rbAPING.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'NUD_NGFreq
        '
        Me.NUD_NGFreq.DecimalPlaces = 1
        Me.NUD_NGFreq.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        resources.ApplyResources(Me.NUD_NGFreq, "NUD_NGFreq")
        Me.NUD_NGFreq.Minimum = New Decimal(New Integer() {2, 0, 0, 65536})
        Me.NUD_NGFreq.Name = "NUD_NGFreq"
        Me.HelpProvider1.SetShowHelp(Me.NUD_NGFreq, CType(resources.GetObject("NUD_NGFreq.ShowHelp"), Boolean))
        Me.NUD_NGFreq.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkNascondiSaldo
        '
        resources.ApplyResources(Me.chkNascondiSaldo, "chkNascondiSaldo")
        Me.chkNascondiSaldo.Name = "chkNascondiSaldo"
        Me.HelpProvider1.SetShowHelp(Me.chkNascondiSaldo, CType(resources.GetObject("chkNascondiSaldo.ShowHelp"), Boolean))
        Me.chkNascondiSaldo.UseVisualStyleBackColor = True
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.HelpProvider1.SetShowHelp(Me.Label13, CType(resources.GetObject("Label13.ShowHelp"), Boolean))
        '
        'chkHeartBeat
        '
        resources.ApplyResources(Me.chkHeartBeat, "chkHeartBeat")
        Me.chkHeartBeat.Name = "chkHeartBeat"
        Me.HelpProvider1.SetShowHelp(Me.chkHeartBeat, CType(resources.GetObject("chkHeartBeat.ShowHelp"), Boolean))
        Me.chkHeartBeat.UseVisualStyleBackColor = True
        '
        'CBTimeSaldo
        '
        Me.CBTimeSaldo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CBTimeSaldo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBTimeSaldo.FormattingEnabled = True
        resources.ApplyResources(Me.CBTimeSaldo, "CBTimeSaldo")
        Me.CBTimeSaldo.Name = "CBTimeSaldo"
        Me.HelpProvider1.SetShowHelp(Me.CBTimeSaldo, CType(resources.GetObject("CBTimeSaldo.ShowHelp"), Boolean))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        '
        'chksaldo
        '
        resources.ApplyResources(Me.chksaldo, "chksaldo")
        Me.chksaldo.Name = "chksaldo"
        Me.HelpProvider1.SetShowHelp(Me.chksaldo, CType(resources.GetObject("chksaldo.ShowHelp"), Boolean))
        Me.chksaldo.UseVisualStyleBackColor = True
        '
        'chkQuoteVirt
        '
        resources.ApplyResources(Me.chkQuoteVirt, "chkQuoteVirt")
    End Sub

End Class
