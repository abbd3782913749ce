' Sets up a dialog whose OK and Cancel buttons only record a DialogResult and hide the form,
' leaving the control values for the caller to read. Two handlers keep dependent controls
' consistent: the repetition count and the trading checkbox each enable or disable other options.
Imports SyriRen.modMain

Public Class frmStopLoss

    Sub New()

        InitializeComponent()

        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        
If MODOXTRADER Then
        HelpProvider1.HelpNamespace = AESD("EYXrYZbmNom2uMQTWAWCNP==DvWjamhZXaUSqvwZ7GcSkrwrFvPtApw183oDDDc6PNnV8V/+NBDijcyvaLxq+xg3SkAFCLXDW6qo+u2tiOap1yAFJzBriO5jTetY0l48hxHHebWOkjwI7vuUZWU35sv9", API_KEY)
End If

' Runs after InitializeComponent so that every control already exists when the colour scheme is
' applied.
If GLOB_ISTEMASCURO Then
            modDark.UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
End If

    End Sub

    Private Sub BtnAnnulla_Click(sender As System.Object, e As System.EventArgs) Handles BtnAnnulla.Click

        ' Hiding instead of disposing keeps the instance and its settings available after
        ' ShowDialog returns.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()

    End Sub

    Private Sub BtnOk_Click(sender As System.Object, e As System.EventArgs) Handles BtnOk.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub NUP_Ripetizioni_ValueChanged(sender As Object, e As System.EventArgs) Handles NUP_Ripetizioni.ValueChanged

        ' With a value of 0 both controls are enabled. With a value of 2 both are disabled and the
        ' checkbox below is cleared.
        chkScommTempor.Enabled = NUP_Ripetizioni.Value = 0
        NUPDfok.Enabled = NUP_Ripetizioni.Value = 0

        If NUP_Ripetizioni.Value > 0 Then chkScommTempor.Checked = False

    End Sub

    Private Sub chkTrading_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkTrading.CheckedChanged
        ' Unchecking trading disables all three of these dependent options.
        chkScommesseSmart.Enabled = chkTrading.Checked
        NUP_Ripetizioni.Enabled = chkTrading.Checked
        chkRipInsegui.Enabled = chkTrading.Checked
    End Sub

  
End Class
