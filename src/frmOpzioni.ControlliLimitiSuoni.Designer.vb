Partial Class frmOpzioni
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkApriMktIngrandita As CheckBox
    Friend WithEvents chkUnaFinestraMercato As CheckBox
    Friend WithEvents chkFMmostraLastSusp As CheckBox
    Friend WithEvents chkGridColoreNome As CheckBox

    Friend WithEvents chkConfermaAddMon As CheckBox
    Friend WithEvents chkConfermaAddPref As CheckBox
    Friend WithEvents chkGridColUQS As CheckBox
    Friend WithEvents NUP_Market_liabilitylimit As ctlUpDownStake
    Friend WithEvents NUP_liabilitylimit As ctlUpDownStake
    Friend WithEvents NUP_AutoCashoutGlob As ctlUpDownStake
    Friend WithEvents NUP_AutoCashoutSelez As ctlUpDownStake
    Friend WithEvents NUD_PercBanca As ctlUpDownStake
    Friend WithEvents NUD_PercPunta As ctlUpDownStake
    Friend WithEvents GroupBox19 As GroupBox
    Friend WithEvents NUD_TimeBeforeStart As NumericUpDown
    Friend WithEvents BtnUpColSR As Button
    Friend WithEvents BtnDelStrat As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents chkGrigliaColScalper As CheckBox
    Friend WithEvents Button17 As Button
    Friend WithEvents Button18 As Button
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Label18 As Label
    Friend WithEvents lblUnitaTempo As Label
    Friend WithEvents CmbUnitaTempo As ComboBox
    Friend WithEvents BtnDefaultFemale9 As Button
    Friend WithEvents BtnDefaultMale9 As Button
    Friend WithEvents BtnDefaultBeep9 As Button
    Friend WithEvents chkSuonaPrimaMon As CheckBox
    Friend WithEvents BtnTest9 As Button
    Friend WithEvents BtnSelFileWav9 As Button
    Friend WithEvents chkSuonaPrima As CheckBox
    Friend WithEvents lblwav9 As Label
    Friend WithEvents chkPromemoriaLic As CheckBox
    Friend WithEvents GroupBox34 As GroupBox
    Friend WithEvents chkGoalAnnSoundNoClosed As CheckBox
    Friend WithEvents BtnDefaultFemale10 As Button
    Friend WithEvents BtnDefaultMale10 As Button
    Friend WithEvents BtnDefaultBeep10 As Button
    Friend WithEvents chkSuonaGoalAnnMon As CheckBox
    Friend WithEvents Button22 As Button
    Friend WithEvents BtnTest10 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents BtnSelFileWav10 As Button
    Friend WithEvents chkSuonaGoalAnn As CheckBox
    Friend WithEvents lblWav10 As Label
    Friend WithEvents Button26 As Button
    Friend WithEvents chkAutomazioneGriglia As CheckBox
    Friend WithEvents GroupBox36 As GroupBox
End Class
