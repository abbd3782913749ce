Partial Class frmOpzioni
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioni))
        Me.HelpProvider1.SetShowHelp(Me.GroupBox10, CType(resources.GetObject("GroupBox10.ShowHelp"), Boolean))
        Me.GroupBox10.TabStop = False
        resources.ApplyResources(Me.BtnDefaultFemale6, "BtnDefaultFemale6")
        Me.BtnDefaultFemale6.Name = "BtnDefaultFemale6"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale6, CType(resources.GetObject("BtnDefaultFemale6.ShowHelp"), Boolean))
        Me.BtnDefaultFemale6.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale6
        '
        resources.ApplyResources(Me.BtnDefaultMale6, "BtnDefaultMale6")
        Me.BtnDefaultMale6.Name = "BtnDefaultMale6"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale6, CType(resources.GetObject("BtnDefaultMale6.ShowHelp"), Boolean))
        Me.BtnDefaultMale6.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep6
        '
        resources.ApplyResources(Me.BtnDefaultBeep6, "BtnDefaultBeep6")
        Me.BtnDefaultBeep6.Name = "BtnDefaultBeep6"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep6, CType(resources.GetObject("BtnDefaultBeep6.ShowHelp"), Boolean))
        Me.BtnDefaultBeep6.UseVisualStyleBackColor = True
        '
        'ChkSuonaMKTClosedMon
        '
        resources.ApplyResources(Me.ChkSuonaMKTClosedMon, "ChkSuonaMKTClosedMon")
        Me.ChkSuonaMKTClosedMon.Name = "ChkSuonaMKTClosedMon"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaMKTClosedMon, CType(resources.GetObject("ChkSuonaMKTClosedMon.ShowHelp"), Boolean))
        Me.ChkSuonaMKTClosedMon.UseVisualStyleBackColor = True
        '
        'BtnTest6
        '
        resources.ApplyResources(Me.BtnTest6, "BtnTest6")
        Me.BtnTest6.Name = "BtnTest6"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest6, CType(resources.GetObject("BtnTest6.ShowHelp"), Boolean))
        Me.BtnTest6.UseVisualStyleBackColor = True
        '
        'BtnSelFileWav6
        '
        resources.ApplyResources(Me.BtnSelFileWav6, "BtnSelFileWav6")
        Me.BtnSelFileWav6.Name = "BtnSelFileWav6"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav6, CType(resources.GetObject("BtnSelFileWav6.ShowHelp"), Boolean))
        Me.BtnSelFileWav6.UseVisualStyleBackColor = True
        '
        'ChkSuonaMKTClosed
        '
        resources.ApplyResources(Me.ChkSuonaMKTClosed, "ChkSuonaMKTClosed")
        Me.ChkSuonaMKTClosed.Name = "ChkSuonaMKTClosed"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaMKTClosed, CType(resources.GetObject("ChkSuonaMKTClosed.ShowHelp"), Boolean))
        Me.ChkSuonaMKTClosed.UseVisualStyleBackColor = True
        '
        'lblWav6
        '
        resources.ApplyResources(Me.lblWav6, "lblWav6")
        Me.lblWav6.Name = "lblWav6"
        Me.HelpProvider1.SetShowHelp(Me.lblWav6, CType(resources.GetObject("lblWav6.ShowHelp"), Boolean))
        '
        'GroupBox9
        '
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Controls.Add(Me.BtnDefaultFemale5)
        Me.GroupBox9.Controls.Add(Me.BtnDefaultMale5)
        Me.GroupBox9.Controls.Add(Me.BtnDefaultBeep5)
        Me.GroupBox9.Controls.Add(Me.ChkSuonaInplayMon)
        Me.GroupBox9.Controls.Add(Me.BtnTest5)
        Me.GroupBox9.Controls.Add(Me.ChkSuonaInplay)
        Me.GroupBox9.Controls.Add(Me.lblWav5)
        Me.GroupBox9.Controls.Add(Me.BtnSelFileWav5)
        Me.GroupBox9.Name = "GroupBox9"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox9, CType(resources.GetObject("GroupBox9.ShowHelp"), Boolean))
        Me.GroupBox9.TabStop = False
        '
        'BtnDefaultFemale5
        '
        resources.ApplyResources(Me.BtnDefaultFemale5, "BtnDefaultFemale5")
        Me.BtnDefaultFemale5.Name = "BtnDefaultFemale5"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale5, CType(resources.GetObject("BtnDefaultFemale5.ShowHelp"), Boolean))
        Me.BtnDefaultFemale5.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale5
        '
        resources.ApplyResources(Me.BtnDefaultMale5, "BtnDefaultMale5")
        Me.BtnDefaultMale5.Name = "BtnDefaultMale5"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale5, CType(resources.GetObject("BtnDefaultMale5.ShowHelp"), Boolean))
        Me.BtnDefaultMale5.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep5
        '
        resources.ApplyResources(Me.BtnDefaultBeep5, "BtnDefaultBeep5")
        Me.BtnDefaultBeep5.Name = "BtnDefaultBeep5"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep5, CType(resources.GetObject("BtnDefaultBeep5.ShowHelp"), Boolean))
        Me.BtnDefaultBeep5.UseVisualStyleBackColor = True
        '
        'ChkSuonaInplayMon
        '
        resources.ApplyResources(Me.ChkSuonaInplayMon, "ChkSuonaInplayMon")
        Me.ChkSuonaInplayMon.Name = "ChkSuonaInplayMon"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaInplayMon, CType(resources.GetObject("ChkSuonaInplayMon.ShowHelp"), Boolean))
        Me.ChkSuonaInplayMon.UseVisualStyleBackColor = True
        '
        'BtnTest5
        '
        resources.ApplyResources(Me.BtnTest5, "BtnTest5")
        Me.BtnTest5.Name = "BtnTest5"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest5, CType(resources.GetObject("BtnTest5.ShowHelp"), Boolean))
        Me.BtnTest5.UseVisualStyleBackColor = True
        '
        'ChkSuonaInplay
        '
        resources.ApplyResources(Me.ChkSuonaInplay, "ChkSuonaInplay")
        Me.ChkSuonaInplay.Name = "ChkSuonaInplay"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaInplay, CType(resources.GetObject("ChkSuonaInplay.ShowHelp"), Boolean))
        Me.ChkSuonaInplay.UseVisualStyleBackColor = True
        '
        'lblWav5
        '
        resources.ApplyResources(Me.lblWav5, "lblWav5")
        Me.lblWav5.Name = "lblWav5"
        Me.HelpProvider1.SetShowHelp(Me.lblWav5, CType(resources.GetObject("lblWav5.ShowHelp"), Boolean))
        '
        'BtnSelFileWav5
        '
        resources.ApplyResources(Me.BtnSelFileWav5, "BtnSelFileWav5")
        Me.BtnSelFileWav5.Name = "BtnSelFileWav5"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav5, CType(resources.GetObject("BtnSelFileWav5.ShowHelp"), Boolean))
        Me.BtnSelFileWav5.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.BtnDefaultFemale3)
        Me.GroupBox6.Controls.Add(Me.BtnDefaultMale3)
        Me.GroupBox6.Controls.Add(Me.BtnDefaultBeep3)
        Me.GroupBox6.Controls.Add(Me.ChkSuonaCancelledMon)
        Me.GroupBox6.Controls.Add(Me.BtnTest3)
        Me.GroupBox6.Controls.Add(Me.ChkSuonaCancelled)
        Me.GroupBox6.Controls.Add(Me.lblWav3)
        Me.GroupBox6.Controls.Add(Me.BtnSelFileWav3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox6, CType(resources.GetObject("GroupBox6.ShowHelp"), Boolean))
        Me.GroupBox6.TabStop = False
        '
        'BtnDefaultFemale3
        '
        resources.ApplyResources(Me.BtnDefaultFemale3, "BtnDefaultFemale3")
        Me.BtnDefaultFemale3.Name = "BtnDefaultFemale3"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale3, CType(resources.GetObject("BtnDefaultFemale3.ShowHelp"), Boolean))
        Me.BtnDefaultFemale3.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale3
        '
        resources.ApplyResources(Me.BtnDefaultMale3, "BtnDefaultMale3")
        Me.BtnDefaultMale3.Name = "BtnDefaultMale3"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale3, CType(resources.GetObject("BtnDefaultMale3.ShowHelp"), Boolean))
        Me.BtnDefaultMale3.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep3
        '
        resources.ApplyResources(Me.BtnDefaultBeep3, "BtnDefaultBeep3")
        Me.BtnDefaultBeep3.Name = "BtnDefaultBeep3"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep3, CType(resources.GetObject("BtnDefaultBeep3.ShowHelp"), Boolean))
        Me.BtnDefaultBeep3.UseVisualStyleBackColor = True
        '
        'ChkSuonaCancelledMon
        '
        resources.ApplyResources(Me.ChkSuonaCancelledMon, "ChkSuonaCancelledMon")
        Me.ChkSuonaCancelledMon.Name = "ChkSuonaCancelledMon"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaCancelledMon, CType(resources.GetObject("ChkSuonaCancelledMon.ShowHelp"), Boolean))
        Me.ChkSuonaCancelledMon.UseVisualStyleBackColor = True
        '
        'BtnTest3
        '
        resources.ApplyResources(Me.BtnTest3, "BtnTest3")
        Me.BtnTest3.Name = "BtnTest3"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest3, CType(resources.GetObject("BtnTest3.ShowHelp"), Boolean))
        Me.BtnTest3.UseVisualStyleBackColor = True
        '
        'ChkSuonaCancelled
        '
        resources.ApplyResources(Me.ChkSuonaCancelled, "ChkSuonaCancelled")
        Me.ChkSuonaCancelled.Name = "ChkSuonaCancelled"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaCancelled, CType(resources.GetObject("ChkSuonaCancelled.ShowHelp"), Boolean))
        Me.ChkSuonaCancelled.UseVisualStyleBackColor = True
        '
        'lblWav3
        '
        resources.ApplyResources(Me.lblWav3, "lblWav3")
        Me.lblWav3.Name = "lblWav3"
        Me.HelpProvider1.SetShowHelp(Me.lblWav3, CType(resources.GetObject("lblWav3.ShowHelp"), Boolean))
        '
        'BtnSelFileWav3
        '
        resources.ApplyResources(Me.BtnSelFileWav3, "BtnSelFileWav3")
        Me.BtnSelFileWav3.Name = "BtnSelFileWav3"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav3, CType(resources.GetObject("BtnSelFileWav3.ShowHelp"), Boolean))
        Me.BtnSelFileWav3.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.BtnDefaultFemale2)
        Me.GroupBox5.Controls.Add(Me.BtnDefaultMale2)
        Me.GroupBox5.Controls.Add(Me.BtnDefaultBeep2)
        Me.GroupBox5.Controls.Add(Me.ChkSuonaPlacedMon)
        Me.GroupBox5.Controls.Add(Me.BtnTest2)
        Me.GroupBox5.Controls.Add(Me.ChkSuonaPlaced)
        Me.GroupBox5.Controls.Add(Me.lblWav2)
        Me.GroupBox5.Controls.Add(Me.BtnSelFileWav2)
        Me.GroupBox5.Name = "GroupBox5"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox5, CType(resources.GetObject("GroupBox5.ShowHelp"), Boolean))
        Me.GroupBox5.TabStop = False
        '
        'BtnDefaultFemale2
        '
        resources.ApplyResources(Me.BtnDefaultFemale2, "BtnDefaultFemale2")
        Me.BtnDefaultFemale2.Name = "BtnDefaultFemale2"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale2, CType(resources.GetObject("BtnDefaultFemale2.ShowHelp"), Boolean))
        Me.BtnDefaultFemale2.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale2
        '
        resources.ApplyResources(Me.BtnDefaultMale2, "BtnDefaultMale2")
        Me.BtnDefaultMale2.Name = "BtnDefaultMale2"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale2, CType(resources.GetObject("BtnDefaultMale2.ShowHelp"), Boolean))
        Me.BtnDefaultMale2.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep2
        '
        resources.ApplyResources(Me.BtnDefaultBeep2, "BtnDefaultBeep2")
        Me.BtnDefaultBeep2.Name = "BtnDefaultBeep2"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep2, CType(resources.GetObject("BtnDefaultBeep2.ShowHelp"), Boolean))
        Me.BtnDefaultBeep2.UseVisualStyleBackColor = True
        '
        'ChkSuonaPlacedMon
        '
        resources.ApplyResources(Me.ChkSuonaPlacedMon, "ChkSuonaPlacedMon")
        Me.ChkSuonaPlacedMon.Name = "ChkSuonaPlacedMon"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaPlacedMon, CType(resources.GetObject("ChkSuonaPlacedMon.ShowHelp"), Boolean))
        Me.ChkSuonaPlacedMon.UseVisualStyleBackColor = True
        '
        'BtnTest2
        '
        resources.ApplyResources(Me.BtnTest2, "BtnTest2")
        Me.BtnTest2.Name = "BtnTest2"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest2, CType(resources.GetObject("BtnTest2.ShowHelp"), Boolean))
        Me.BtnTest2.UseVisualStyleBackColor = True
        '
        'ChkSuonaPlaced
        '
        resources.ApplyResources(Me.ChkSuonaPlaced, "ChkSuonaPlaced")
        Me.ChkSuonaPlaced.Name = "ChkSuonaPlaced"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaPlaced, CType(resources.GetObject("ChkSuonaPlaced.ShowHelp"), Boolean))
        Me.ChkSuonaPlaced.UseVisualStyleBackColor = True
        '
        'lblWav2
        '
        resources.ApplyResources(Me.lblWav2, "lblWav2")
        Me.lblWav2.Name = "lblWav2"
        Me.HelpProvider1.SetShowHelp(Me.lblWav2, CType(resources.GetObject("lblWav2.ShowHelp"), Boolean))
        '
        'BtnSelFileWav2
        '
        resources.ApplyResources(Me.BtnSelFileWav2, "BtnSelFileWav2")
        Me.BtnSelFileWav2.Name = "BtnSelFileWav2"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav2, CType(resources.GetObject("BtnSelFileWav2.ShowHelp"), Boolean))
        Me.BtnSelFileWav2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.BtnDefaultFemale1)
        Me.GroupBox4.Controls.Add(Me.BtnDefaultMale1)
        Me.GroupBox4.Controls.Add(Me.BtnDefaultBeep1)
        Me.GroupBox4.Controls.Add(Me.chkSuonaMatchedMon)
        Me.GroupBox4.Controls.Add(Me.BtnTest1)
        Me.GroupBox4.Controls.Add(Me.chkSuonaMatched)
        Me.GroupBox4.Controls.Add(Me.lblWav1)
        Me.GroupBox4.Controls.Add(Me.BtnSelFileWav1)
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        '
        'BtnDefaultFemale1
        '
        resources.ApplyResources(Me.BtnDefaultFemale1, "BtnDefaultFemale1")
        Me.BtnDefaultFemale1.Name = "BtnDefaultFemale1"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale1, CType(resources.GetObject("BtnDefaultFemale1.ShowHelp"), Boolean))
        Me.BtnDefaultFemale1.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale1
        '
        resources.ApplyResources(Me.BtnDefaultMale1, "BtnDefaultMale1")
        Me.BtnDefaultMale1.Name = "BtnDefaultMale1"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale1, CType(resources.GetObject("BtnDefaultMale1.ShowHelp"), Boolean))
        Me.BtnDefaultMale1.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep1
        '
        resources.ApplyResources(Me.BtnDefaultBeep1, "BtnDefaultBeep1")
        Me.BtnDefaultBeep1.Name = "BtnDefaultBeep1"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep1, CType(resources.GetObject("BtnDefaultBeep1.ShowHelp"), Boolean))
        Me.BtnDefaultBeep1.UseVisualStyleBackColor = True
        '
        'chkSuonaMatchedMon
        '
        resources.ApplyResources(Me.chkSuonaMatchedMon, "chkSuonaMatchedMon")
        Me.chkSuonaMatchedMon.Name = "chkSuonaMatchedMon"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaMatchedMon, CType(resources.GetObject("chkSuonaMatchedMon.ShowHelp"), Boolean))
        Me.chkSuonaMatchedMon.UseVisualStyleBackColor = True
        '
        'BtnTest1
        '
        resources.ApplyResources(Me.BtnTest1, "BtnTest1")
        Me.BtnTest1.Name = "BtnTest1"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest1, CType(resources.GetObject("BtnTest1.ShowHelp"), Boolean))
        Me.BtnTest1.UseVisualStyleBackColor = True
        '
        'chkSuonaMatched
        '
        resources.ApplyResources(Me.chkSuonaMatched, "chkSuonaMatched")
        Me.chkSuonaMatched.Name = "chkSuonaMatched"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaMatched, CType(resources.GetObject("chkSuonaMatched.ShowHelp"), Boolean))
        Me.chkSuonaMatched.UseVisualStyleBackColor = True
        '
        'lblWav1
        '
        resources.ApplyResources(Me.lblWav1, "lblWav1")
        Me.lblWav1.Name = "lblWav1"
        Me.HelpProvider1.SetShowHelp(Me.lblWav1, CType(resources.GetObject("lblWav1.ShowHelp"), Boolean))
        '
        'BtnSelFileWav1
        '
        resources.ApplyResources(Me.BtnSelFileWav1, "BtnSelFileWav1")
        Me.BtnSelFileWav1.Name = "BtnSelFileWav1"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav1, CType(resources.GetObject("BtnSelFileWav1.ShowHelp"), Boolean))
        Me.BtnSelFileWav1.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Controls.Add(Me.BtnDefaultFemale4)
        Me.GroupBox8.Controls.Add(Me.BtnDefaultMale4)
        Me.GroupBox8.Controls.Add(Me.BtnDefaultBeep4)
        Me.GroupBox8.Controls.Add(Me.ChkSuonaMKTSuspendedMon)
        Me.GroupBox8.Controls.Add(Me.BtnTest4)
        Me.GroupBox8.Controls.Add(Me.ChkSuonaMKTSuspended)
        Me.GroupBox8.Controls.Add(Me.lblWav4)
        Me.GroupBox8.Controls.Add(Me.BtnSelFileWav4)
        Me.GroupBox8.Name = "GroupBox8"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox8, CType(resources.GetObject("GroupBox8.ShowHelp"), Boolean))
        Me.GroupBox8.TabStop = False
        '
        'BtnDefaultFemale4
        '
        resources.ApplyResources(Me.BtnDefaultFemale4, "BtnDefaultFemale4")
        Me.BtnDefaultFemale4.Name = "BtnDefaultFemale4"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale4, CType(resources.GetObject("BtnDefaultFemale4.ShowHelp"), Boolean))
        Me.BtnDefaultFemale4.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale4
        '
        resources.ApplyResources(Me.BtnDefaultMale4, "BtnDefaultMale4")
        Me.BtnDefaultMale4.Name = "BtnDefaultMale4"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale4, CType(resources.GetObject("BtnDefaultMale4.ShowHelp"), Boolean))
        Me.BtnDefaultMale4.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep4
        '
        resources.ApplyResources(Me.BtnDefaultBeep4, "BtnDefaultBeep4")
        Me.BtnDefaultBeep4.Name = "BtnDefaultBeep4"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep4, CType(resources.GetObject("BtnDefaultBeep4.ShowHelp"), Boolean))
        Me.BtnDefaultBeep4.UseVisualStyleBackColor = True
        '
        'ChkSuonaMKTSuspendedMon
        '
        resources.ApplyResources(Me.ChkSuonaMKTSuspendedMon, "ChkSuonaMKTSuspendedMon")
        Me.ChkSuonaMKTSuspendedMon.Name = "ChkSuonaMKTSuspendedMon"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaMKTSuspendedMon, CType(resources.GetObject("ChkSuonaMKTSuspendedMon.ShowHelp"), Boolean))
        Me.ChkSuonaMKTSuspendedMon.UseVisualStyleBackColor = True
        '
        'BtnTest4
        '
        resources.ApplyResources(Me.BtnTest4, "BtnTest4")
        Me.BtnTest4.Name = "BtnTest4"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest4, CType(resources.GetObject("BtnTest4.ShowHelp"), Boolean))
        Me.BtnTest4.UseVisualStyleBackColor = True
        '
        'ChkSuonaMKTSuspended
        '
        resources.ApplyResources(Me.ChkSuonaMKTSuspended, "ChkSuonaMKTSuspended")
        Me.ChkSuonaMKTSuspended.Name = "ChkSuonaMKTSuspended"
        Me.HelpProvider1.SetShowHelp(Me.ChkSuonaMKTSuspended, CType(resources.GetObject("ChkSuonaMKTSuspended.ShowHelp"), Boolean))
        Me.ChkSuonaMKTSuspended.UseVisualStyleBackColor = True
        '
        'lblWav4
        '
        resources.ApplyResources(Me.lblWav4, "lblWav4")
        Me.lblWav4.Name = "lblWav4"
        Me.HelpProvider1.SetShowHelp(Me.lblWav4, CType(resources.GetObject("lblWav4.ShowHelp"), Boolean))
        '
        'BtnSelFileWav4
        '
        resources.ApplyResources(Me.BtnSelFileWav4, "BtnSelFileWav4")
        Me.BtnSelFileWav4.Name = "BtnSelFileWav4"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav4, CType(resources.GetObject("BtnSelFileWav4.ShowHelp"), Boolean))
        Me.BtnSelFileWav4.UseVisualStyleBackColor = True
        '
        'Page_Suoni_2
        '
        Me.Page_Suoni_2.Controls.Add(Me.GroupBox36)
        Me.Page_Suoni_2.Controls.Add(Me.GroupBox35)
        Me.Page_Suoni_2.Controls.Add(Me.GroupBox34)
        Me.Page_Suoni_2.Controls.Add(Me.GroupBox19)
        Me.Page_Suoni_2.Controls.Add(Me.GroupBox11)
        resources.ApplyResources(Me.Page_Suoni_2, "Page_Suoni_2")
        Me.Page_Suoni_2.Name = "Page_Suoni_2"
        Me.HelpProvider1.SetShowHelp(Me.Page_Suoni_2, CType(resources.GetObject("Page_Suoni_2.ShowHelp"), Boolean))
        Me.Page_Suoni_2.UseVisualStyleBackColor = True
        '
        'GroupBox36
        '
        resources.ApplyResources(Me.GroupBox36, "GroupBox36")
        Me.GroupBox36.Controls.Add(Me.chkSuonaAccountDown)
        Me.GroupBox36.Controls.Add(Me.BtnDefaultBeep12)
        Me.GroupBox36.Controls.Add(Me.BtnTest12)
        Me.GroupBox36.Controls.Add(Me.lblwav12)
        Me.GroupBox36.Controls.Add(Me.BtnSelFileWav12)
        Me.GroupBox36.Name = "GroupBox36"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox36, CType(resources.GetObject("GroupBox36.ShowHelp"), Boolean))
        Me.GroupBox36.TabStop = False
        '
        'chkSuonaAccountDown
        '
        resources.ApplyResources(Me.chkSuonaAccountDown, "chkSuonaAccountDown")
        Me.chkSuonaAccountDown.Name = "chkSuonaAccountDown"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaAccountDown, CType(resources.GetObject("chkSuonaAccountDown.ShowHelp"), Boolean))
        Me.chkSuonaAccountDown.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep12
        '
        resources.ApplyResources(Me.BtnDefaultBeep12, "BtnDefaultBeep12")
        Me.BtnDefaultBeep12.Name = "BtnDefaultBeep12"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep12, CType(resources.GetObject("BtnDefaultBeep12.ShowHelp"), Boolean))
        Me.BtnDefaultBeep12.UseVisualStyleBackColor = True
        '
        'BtnTest12
        '
        resources.ApplyResources(Me.BtnTest12, "BtnTest12")
        Me.BtnTest12.Name = "BtnTest12"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest12, CType(resources.GetObject("BtnTest12.ShowHelp"), Boolean))
        Me.BtnTest12.UseVisualStyleBackColor = True
        '
        'lblwav12
        '
        resources.ApplyResources(Me.lblwav12, "lblwav12")
        Me.lblwav12.Name = "lblwav12"
        Me.HelpProvider1.SetShowHelp(Me.lblwav12, CType(resources.GetObject("lblwav12.ShowHelp"), Boolean))
        '
        'BtnSelFileWav12
        '
        resources.ApplyResources(Me.BtnSelFileWav12, "BtnSelFileWav12")
        Me.BtnSelFileWav12.Name = "BtnSelFileWav12"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav12, CType(resources.GetObject("BtnSelFileWav12.ShowHelp"), Boolean))
        Me.BtnSelFileWav12.UseVisualStyleBackColor = True
        '
        'GroupBox35
        '
        resources.ApplyResources(Me.GroupBox35, "GroupBox35")
        Me.GroupBox35.Controls.Add(Me.chkSuonaAccountUp)
        Me.GroupBox35.Controls.Add(Me.BtnDefaultBeep11)
        Me.GroupBox35.Controls.Add(Me.BtnTest11)
        Me.GroupBox35.Controls.Add(Me.lblwav11)
        Me.GroupBox35.Controls.Add(Me.BtnSelFileWav11)
        Me.GroupBox35.Name = "GroupBox35"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox35, CType(resources.GetObject("GroupBox35.ShowHelp"), Boolean))
        Me.GroupBox35.TabStop = False
        '
        'chkSuonaAccountUp
        '
        resources.ApplyResources(Me.chkSuonaAccountUp, "chkSuonaAccountUp")
        Me.chkSuonaAccountUp.Name = "chkSuonaAccountUp"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaAccountUp, CType(resources.GetObject("chkSuonaAccountUp.ShowHelp"), Boolean))
        Me.chkSuonaAccountUp.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep11
        '
        resources.ApplyResources(Me.BtnDefaultBeep11, "BtnDefaultBeep11")
        Me.BtnDefaultBeep11.Name = "BtnDefaultBeep11"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep11, CType(resources.GetObject("BtnDefaultBeep11.ShowHelp"), Boolean))
        Me.BtnDefaultBeep11.UseVisualStyleBackColor = True
        '
        'BtnTest11
        '
        resources.ApplyResources(Me.BtnTest11, "BtnTest11")
        Me.BtnTest11.Name = "BtnTest11"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest11, CType(resources.GetObject("BtnTest11.ShowHelp"), Boolean))
        Me.BtnTest11.UseVisualStyleBackColor = True
        '
        'lblwav11
        '
        resources.ApplyResources(Me.lblwav11, "lblwav11")
        Me.lblwav11.Name = "lblwav11"
        Me.HelpProvider1.SetShowHelp(Me.lblwav11, CType(resources.GetObject("lblwav11.ShowHelp"), Boolean))
        '
        'BtnSelFileWav11
        '
        resources.ApplyResources(Me.BtnSelFileWav11, "BtnSelFileWav11")
        Me.BtnSelFileWav11.Name = "BtnSelFileWav11"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav11, CType(resources.GetObject("BtnSelFileWav11.ShowHelp"), Boolean))
        Me.BtnSelFileWav11.UseVisualStyleBackColor = True
        '
        'GroupBox34
        '
        resources.ApplyResources(Me.GroupBox34, "GroupBox34")
        Me.GroupBox34.Controls.Add(Me.chkGoalAnnSoundNoClosed)
        Me.GroupBox34.Controls.Add(Me.BtnDefaultFemale10)
        Me.GroupBox34.Controls.Add(Me.BtnDefaultMale10)
        Me.GroupBox34.Controls.Add(Me.BtnDefaultBeep10)
        Me.GroupBox34.Controls.Add(Me.chkSuonaGoalAnnMon)
        Me.GroupBox34.Controls.Add(Me.Button22)
        Me.GroupBox34.Controls.Add(Me.BtnTest10)
        Me.GroupBox34.Controls.Add(Me.Button24)
        Me.GroupBox34.Controls.Add(Me.BtnSelFileWav10)
        Me.GroupBox34.Controls.Add(Me.chkSuonaGoalAnn)
        Me.GroupBox34.Controls.Add(Me.lblWav10)
        Me.GroupBox34.Controls.Add(Me.Button26)
        Me.GroupBox34.Name = "GroupBox34"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox34, CType(resources.GetObject("GroupBox34.ShowHelp"), Boolean))
        Me.GroupBox34.TabStop = False
        '
        'chkGoalAnnSoundNoClosed
        '
        resources.ApplyResources(Me.chkGoalAnnSoundNoClosed, "chkGoalAnnSoundNoClosed")
        Me.chkGoalAnnSoundNoClosed.Name = "chkGoalAnnSoundNoClosed"
        Me.HelpProvider1.SetShowHelp(Me.chkGoalAnnSoundNoClosed, CType(resources.GetObject("chkGoalAnnSoundNoClosed.ShowHelp"), Boolean))
        Me.chkGoalAnnSoundNoClosed.UseVisualStyleBackColor = True
        '
        'BtnDefaultFemale10
        '
        resources.ApplyResources(Me.BtnDefaultFemale10, "BtnDefaultFemale10")
        Me.BtnDefaultFemale10.Name = "BtnDefaultFemale10"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale10, CType(resources.GetObject("BtnDefaultFemale10.ShowHelp"), Boolean))
        Me.BtnDefaultFemale10.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale10
        '
        resources.ApplyResources(Me.BtnDefaultMale10, "BtnDefaultMale10")
        Me.BtnDefaultMale10.Name = "BtnDefaultMale10"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale10, CType(resources.GetObject("BtnDefaultMale10.ShowHelp"), Boolean))
        Me.BtnDefaultMale10.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep10
        '
        resources.ApplyResources(Me.BtnDefaultBeep10, "BtnDefaultBeep10")
        Me.BtnDefaultBeep10.Name = "BtnDefaultBeep10"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep10, CType(resources.GetObject("BtnDefaultBeep10.ShowHelp"), Boolean))
        Me.BtnDefaultBeep10.UseVisualStyleBackColor = True
        '
        'chkSuonaGoalAnnMon
        '
        resources.ApplyResources(Me.chkSuonaGoalAnnMon, "chkSuonaGoalAnnMon")
        Me.chkSuonaGoalAnnMon.Name = "chkSuonaGoalAnnMon"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaGoalAnnMon, CType(resources.GetObject("chkSuonaGoalAnnMon.ShowHelp"), Boolean))
        Me.chkSuonaGoalAnnMon.UseVisualStyleBackColor = True
        '
        'Button22
        '
        resources.ApplyResources(Me.Button22, "Button22")
        Me.Button22.Name = "Button22"
        Me.HelpProvider1.SetShowHelp(Me.Button22, CType(resources.GetObject("Button22.ShowHelp"), Boolean))
        Me.Button22.UseVisualStyleBackColor = True
        '
        'BtnTest10
        '
        resources.ApplyResources(Me.BtnTest10, "BtnTest10")
        Me.BtnTest10.Name = "BtnTest10"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest10, CType(resources.GetObject("BtnTest10.ShowHelp"), Boolean))
        Me.BtnTest10.UseVisualStyleBackColor = True
        '
        'Button24
        '
        resources.ApplyResources(Me.Button24, "Button24")
        Me.Button24.Name = "Button24"
        Me.HelpProvider1.SetShowHelp(Me.Button24, CType(resources.GetObject("Button24.ShowHelp"), Boolean))
        Me.Button24.UseVisualStyleBackColor = True
        '
        'BtnSelFileWav10
        '
        resources.ApplyResources(Me.BtnSelFileWav10, "BtnSelFileWav10")
        Me.BtnSelFileWav10.Name = "BtnSelFileWav10"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav10, CType(resources.GetObject("BtnSelFileWav10.ShowHelp"), Boolean))
        Me.BtnSelFileWav10.UseVisualStyleBackColor = True
        '
        'chkSuonaGoalAnn
        '
        resources.ApplyResources(Me.chkSuonaGoalAnn, "chkSuonaGoalAnn")
        Me.chkSuonaGoalAnn.Name = "chkSuonaGoalAnn"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaGoalAnn, CType(resources.GetObject("chkSuonaGoalAnn.ShowHelp"), Boolean))
        Me.chkSuonaGoalAnn.UseVisualStyleBackColor = True
        '
        'lblWav10
        '
        resources.ApplyResources(Me.lblWav10, "lblWav10")
        Me.lblWav10.Name = "lblWav10"
        Me.HelpProvider1.SetShowHelp(Me.lblWav10, CType(resources.GetObject("lblWav10.ShowHelp"), Boolean))
        '
        'Button26
        '
        resources.ApplyResources(Me.Button26, "Button26")
        Me.Button26.Name = "Button26"
        Me.HelpProvider1.SetShowHelp(Me.Button26, CType(resources.GetObject("Button26.ShowHelp"), Boolean))
        Me.Button26.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        resources.ApplyResources(Me.GroupBox19, "GroupBox19")
        Me.GroupBox19.Controls.Add(Me.lblUnitaTempo)
        Me.GroupBox19.Controls.Add(Me.CmbUnitaTempo)
        Me.GroupBox19.Controls.Add(Me.NUD_TimeBeforeStart)
        Me.GroupBox19.Controls.Add(Me.BtnDefaultFemale9)
        Me.GroupBox19.Controls.Add(Me.BtnDefaultMale9)
        Me.GroupBox19.Controls.Add(Me.BtnDefaultBeep9)
        Me.GroupBox19.Controls.Add(Me.chkSuonaPrimaMon)
        Me.GroupBox19.Controls.Add(Me.BtnTest9)
        Me.GroupBox19.Controls.Add(Me.BtnSelFileWav9)
        Me.GroupBox19.Controls.Add(Me.chkSuonaPrima)
        Me.GroupBox19.Controls.Add(Me.lblwav9)
        Me.GroupBox19.Name = "GroupBox19"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox19, CType(resources.GetObject("GroupBox19.ShowHelp"), Boolean))
        Me.GroupBox19.TabStop = False
        '
        'lblUnitaTempo
        '
        resources.ApplyResources(Me.lblUnitaTempo, "lblUnitaTempo")
        Me.lblUnitaTempo.Name = "lblUnitaTempo"
        Me.HelpProvider1.SetShowHelp(Me.lblUnitaTempo, CType(resources.GetObject("lblUnitaTempo.ShowHelp"), Boolean))
        '
        'CmbUnitaTempo
        '
        Me.CmbUnitaTempo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbUnitaTempo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUnitaTempo.FormattingEnabled = True
        resources.ApplyResources(Me.CmbUnitaTempo, "CmbUnitaTempo")
        Me.CmbUnitaTempo.Name = "CmbUnitaTempo"
        Me.HelpProvider1.SetShowHelp(Me.CmbUnitaTempo, CType(resources.GetObject("CmbUnitaTempo.ShowHelp"), Boolean))
        '
        'NUD_TimeBeforeStart
        '
        resources.ApplyResources(Me.NUD_TimeBeforeStart, "NUD_TimeBeforeStart")
        Me.NUD_TimeBeforeStart.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_TimeBeforeStart.Name = "NUD_TimeBeforeStart"
        Me.HelpProvider1.SetShowHelp(Me.NUD_TimeBeforeStart, CType(resources.GetObject("NUD_TimeBeforeStart.ShowHelp"), Boolean))
        '
        'BtnDefaultFemale9
        '
        resources.ApplyResources(Me.BtnDefaultFemale9, "BtnDefaultFemale9")
        Me.BtnDefaultFemale9.Name = "BtnDefaultFemale9"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale9, CType(resources.GetObject("BtnDefaultFemale9.ShowHelp"), Boolean))
        Me.BtnDefaultFemale9.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale9
        '
        resources.ApplyResources(Me.BtnDefaultMale9, "BtnDefaultMale9")
        Me.BtnDefaultMale9.Name = "BtnDefaultMale9"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale9, CType(resources.GetObject("BtnDefaultMale9.ShowHelp"), Boolean))
        Me.BtnDefaultMale9.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep9
        '
        resources.ApplyResources(Me.BtnDefaultBeep9, "BtnDefaultBeep9")
        Me.BtnDefaultBeep9.Name = "BtnDefaultBeep9"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep9, CType(resources.GetObject("BtnDefaultBeep9.ShowHelp"), Boolean))
        Me.BtnDefaultBeep9.UseVisualStyleBackColor = True
        '
        'chkSuonaPrimaMon
        '
        resources.ApplyResources(Me.chkSuonaPrimaMon, "chkSuonaPrimaMon")
        Me.chkSuonaPrimaMon.Name = "chkSuonaPrimaMon"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaPrimaMon, CType(resources.GetObject("chkSuonaPrimaMon.ShowHelp"), Boolean))
        Me.chkSuonaPrimaMon.UseVisualStyleBackColor = True
        '
        'BtnTest9
        '
        resources.ApplyResources(Me.BtnTest9, "BtnTest9")
        Me.BtnTest9.Name = "BtnTest9"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest9, CType(resources.GetObject("BtnTest9.ShowHelp"), Boolean))
        Me.BtnTest9.UseVisualStyleBackColor = True
        '
        'BtnSelFileWav9
        '
        resources.ApplyResources(Me.BtnSelFileWav9, "BtnSelFileWav9")
        Me.BtnSelFileWav9.Name = "BtnSelFileWav9"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav9, CType(resources.GetObject("BtnSelFileWav9.ShowHelp"), Boolean))
        Me.BtnSelFileWav9.UseVisualStyleBackColor = True
        '
        'chkSuonaPrima
        '
        resources.ApplyResources(Me.chkSuonaPrima, "chkSuonaPrima")
        Me.chkSuonaPrima.Name = "chkSuonaPrima"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaPrima, CType(resources.GetObject("chkSuonaPrima.ShowHelp"), Boolean))
        Me.chkSuonaPrima.UseVisualStyleBackColor = True
        '
        'lblwav9
        '
        resources.ApplyResources(Me.lblwav9, "lblwav9")
        Me.lblwav9.Name = "lblwav9"
        Me.HelpProvider1.SetShowHelp(Me.lblwav9, CType(resources.GetObject("lblwav9.ShowHelp"), Boolean))
        '
        'GroupBox11
        '
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Controls.Add(Me.chkGoalSoundNoClosed)
        Me.GroupBox11.Controls.Add(Me.BtnDefaultFemale7)
        Me.GroupBox11.Controls.Add(Me.BtnDefaultMale7)
        Me.GroupBox11.Controls.Add(Me.BtnDefaultBeep7)
        Me.GroupBox11.Controls.Add(Me.chkSuonaGoalMon)
        Me.GroupBox11.Controls.Add(Me.Button11)
        Me.GroupBox11.Controls.Add(Me.BtnTest7)
        Me.GroupBox11.Controls.Add(Me.Button12)
        Me.GroupBox11.Controls.Add(Me.BtnSelFileWav7)
        Me.GroupBox11.Controls.Add(Me.chkSuonaGoal)
        Me.GroupBox11.Controls.Add(Me.lblwav7)
        Me.GroupBox11.Controls.Add(Me.Button13)
        Me.GroupBox11.Name = "GroupBox11"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox11, CType(resources.GetObject("GroupBox11.ShowHelp"), Boolean))
        Me.GroupBox11.TabStop = False
        '
        'chkGoalSoundNoClosed
        '
        resources.ApplyResources(Me.chkGoalSoundNoClosed, "chkGoalSoundNoClosed")
        Me.chkGoalSoundNoClosed.Name = "chkGoalSoundNoClosed"
        Me.HelpProvider1.SetShowHelp(Me.chkGoalSoundNoClosed, CType(resources.GetObject("chkGoalSoundNoClosed.ShowHelp"), Boolean))
        Me.chkGoalSoundNoClosed.UseVisualStyleBackColor = True
        '
        'BtnDefaultFemale7
        '
        resources.ApplyResources(Me.BtnDefaultFemale7, "BtnDefaultFemale7")
        Me.BtnDefaultFemale7.Name = "BtnDefaultFemale7"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultFemale7, CType(resources.GetObject("BtnDefaultFemale7.ShowHelp"), Boolean))
        Me.BtnDefaultFemale7.UseVisualStyleBackColor = True
        '
        'BtnDefaultMale7
        '
        resources.ApplyResources(Me.BtnDefaultMale7, "BtnDefaultMale7")
        Me.BtnDefaultMale7.Name = "BtnDefaultMale7"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultMale7, CType(resources.GetObject("BtnDefaultMale7.ShowHelp"), Boolean))
        Me.BtnDefaultMale7.UseVisualStyleBackColor = True
        '
        'BtnDefaultBeep7
        '
        resources.ApplyResources(Me.BtnDefaultBeep7, "BtnDefaultBeep7")
        Me.BtnDefaultBeep7.Name = "BtnDefaultBeep7"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultBeep7, CType(resources.GetObject("BtnDefaultBeep7.ShowHelp"), Boolean))
        Me.BtnDefaultBeep7.UseVisualStyleBackColor = True
        '
        'chkSuonaGoalMon
        '
        resources.ApplyResources(Me.chkSuonaGoalMon, "chkSuonaGoalMon")
        Me.chkSuonaGoalMon.Name = "chkSuonaGoalMon"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaGoalMon, CType(resources.GetObject("chkSuonaGoalMon.ShowHelp"), Boolean))
        Me.chkSuonaGoalMon.UseVisualStyleBackColor = True
        '
        'Button11
        '
        resources.ApplyResources(Me.Button11, "Button11")
        Me.Button11.Name = "Button11"
        Me.HelpProvider1.SetShowHelp(Me.Button11, CType(resources.GetObject("Button11.ShowHelp"), Boolean))
        Me.Button11.UseVisualStyleBackColor = True
        '
        'BtnTest7
        '
        resources.ApplyResources(Me.BtnTest7, "BtnTest7")
        Me.BtnTest7.Name = "BtnTest7"
        Me.HelpProvider1.SetShowHelp(Me.BtnTest7, CType(resources.GetObject("BtnTest7.ShowHelp"), Boolean))
        Me.BtnTest7.UseVisualStyleBackColor = True
        '
        'Button12
        '
        resources.ApplyResources(Me.Button12, "Button12")
        Me.Button12.Name = "Button12"
        Me.HelpProvider1.SetShowHelp(Me.Button12, CType(resources.GetObject("Button12.ShowHelp"), Boolean))
        Me.Button12.UseVisualStyleBackColor = True
        '
        'BtnSelFileWav7
        '
        resources.ApplyResources(Me.BtnSelFileWav7, "BtnSelFileWav7")
        Me.BtnSelFileWav7.Name = "BtnSelFileWav7"
        Me.HelpProvider1.SetShowHelp(Me.BtnSelFileWav7, CType(resources.GetObject("BtnSelFileWav7.ShowHelp"), Boolean))
        Me.BtnSelFileWav7.UseVisualStyleBackColor = True
        '
        'chkSuonaGoal
        '
        resources.ApplyResources(Me.chkSuonaGoal, "chkSuonaGoal")
        Me.chkSuonaGoal.Name = "chkSuonaGoal"
        Me.HelpProvider1.SetShowHelp(Me.chkSuonaGoal, CType(resources.GetObject("chkSuonaGoal.ShowHelp"), Boolean))
        Me.chkSuonaGoal.UseVisualStyleBackColor = True
        '
        'lblwav7
        '
        resources.ApplyResources(Me.lblwav7, "lblwav7")
        Me.lblwav7.Name = "lblwav7"
        Me.HelpProvider1.SetShowHelp(Me.lblwav7, CType(resources.GetObject("lblwav7.ShowHelp"), Boolean))
        '
        'Button13
        '
        resources.ApplyResources(Me.Button13, "Button13")
        Me.Button13.Name = "Button13"
        Me.HelpProvider1.SetShowHelp(Me.Button13, CType(resources.GetObject("Button13.ShowHelp"), Boolean))
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Page_Risultati
        '
        Me.Page_Risultati.Controls.Add(Me.BtnDefaultLive)
        Me.Page_Risultati.Controls.Add(Me.chkCartelliniBarraRis)
        Me.Page_Risultati.Controls.Add(Me.chkBloccaPuntaScImp)
        Me.Page_Risultati.Controls.Add(Me.lbldisclaimerRIS)
        Me.Page_Risultati.Controls.Add(Me.chkRisultatiImposs)
        Me.Page_Risultati.Controls.Add(Me.chkLiveResults)
        Me.Page_Risultati.Controls.Add(Me.GroupEventiBarraTempi)
        Me.Page_Risultati.Controls.Add(Me.chkScoreBar)
        Me.Page_Risultati.Controls.Add(Me.chkTimeBar)
        resources.ApplyResources(Me.Page_Risultati, "Page_Risultati")
        Me.Page_Risultati.Name = "Page_Risultati"
        Me.HelpProvider1.SetShowHelp(Me.Page_Risultati, CType(resources.GetObject("Page_Risultati.ShowHelp"), Boolean))
        Me.Page_Risultati.UseVisualStyleBackColor = True
        '
        'BtnDefaultLive
        '
        resources.ApplyResources(Me.BtnDefaultLive, "BtnDefaultLive")
        Me.BtnDefaultLive.Name = "BtnDefaultLive"
        Me.HelpProvider1.SetShowHelp(Me.BtnDefaultLive, CType(resources.GetObject("BtnDefaultLive.ShowHelp"), Boolean))
        Me.BtnDefaultLive.UseVisualStyleBackColor = True
        '
        'chkCartelliniBarraRis
        '
        resources.ApplyResources(Me.chkCartelliniBarraRis, "chkCartelliniBarraRis")
        Me.chkCartelliniBarraRis.Name = "chkCartelliniBarraRis"
        Me.HelpProvider1.SetShowHelp(Me.chkCartelliniBarraRis, CType(resources.GetObject("chkCartelliniBarraRis.ShowHelp"), Boolean))
        Me.chkCartelliniBarraRis.UseVisualStyleBackColor = True
        '
        'chkBloccaPuntaScImp
        '
        resources.ApplyResources(Me.chkBloccaPuntaScImp, "chkBloccaPuntaScImp")
        Me.chkBloccaPuntaScImp.Name = "chkBloccaPuntaScImp"
        Me.HelpProvider1.SetShowHelp(Me.chkBloccaPuntaScImp, CType(resources.GetObject("chkBloccaPuntaScImp.ShowHelp"), Boolean))
        Me.chkBloccaPuntaScImp.UseVisualStyleBackColor = True
        '
        'lbldisclaimerRIS
        '
        resources.ApplyResources(Me.lbldisclaimerRIS, "lbldisclaimerRIS")
        Me.lbldisclaimerRIS.Name = "lbldisclaimerRIS"
        Me.HelpProvider1.SetShowHelp(Me.lbldisclaimerRIS, CType(resources.GetObject("lbldisclaimerRIS.ShowHelp"), Boolean))
        '
        'chkRisultatiImposs
        '
        resources.ApplyResources(Me.chkRisultatiImposs, "chkRisultatiImposs")
        Me.chkRisultatiImposs.Name = "chkRisultatiImposs"
        Me.HelpProvider1.SetShowHelp(Me.chkRisultatiImposs, CType(resources.GetObject("chkRisultatiImposs.ShowHelp"), Boolean))
        Me.chkRisultatiImposs.UseVisualStyleBackColor = True
        '
        'chkLiveResults
        '
        resources.ApplyResources(Me.chkLiveResults, "chkLiveResults")
        Me.chkLiveResults.Name = "chkLiveResults"
        Me.HelpProvider1.SetShowHelp(Me.chkLiveResults, CType(resources.GetObject("chkLiveResults.ShowHelp"), Boolean))
        Me.chkLiveResults.UseVisualStyleBackColor = True
    End Sub
End Class
