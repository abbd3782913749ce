''' <summary>
''' Registration dialog where the user enters an email twice, picks trial or token mode, enters a
''' code in token mode, and confirms the terms. Every input change goes through ControllaOk, which
''' recomputes whether OK is enabled. OK returns DialogResult.OK only if ValidSession() succeeds;
''' otherwise it returns Cancel and shows an error. The form is hidden rather than closed, so the
''' caller can still read DialogResult.
''' </summary>
Public Class frmRegistrazioneBT

    Sub New()
        InitializeComponent()
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok

        'Applica schema colori corrente
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If ValidSession() Then
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        Else
            Me.DialogResult = DialogResult.Cancel
            Me.Hide()
            ' The message box appears after the dialog is already hidden.
            MsgBox(My.Resources.RisorseBT.API_ERR_INVALID_SESSION_INFORMATION, MsgBoxStyle.Critical, My.Resources.RisorseBT.Avvertenza)
        End If
    End Sub

    Private Sub BtnLeggiCondizioni_Click(sender As Object, e As EventArgs) Handles BtnLeggiCondizioni.Click
        Try
            If ExchangeJurisdiction = "IT" Then
                ' The path is wrapped in quotes (Chr(34)) because StartupPath may contain spaces.
                Process.Start("write.exe", Chr(34) & Application.StartupPath & "\leggimi.rtf" & Chr(34))
            ElseIf ExchangeJurisdiction = "ES" Then
                Process.Start("write.exe", Chr(34) & Application.StartupPath & "\léeme.rtf" & Chr(34))
            ElseIf ExchangeJurisdiction = "COM" Then
                Process.Start("write.exe", Chr(34) & Application.StartupPath & "\readme.rtf" & Chr(34))
            End If
        Catch ex As Exception

        End Try
        ' The checkbox is enabled even if launching failed, because errors are swallowed, and also
        ' for jurisdictions that open no file.
        chkConferma.Enabled = True
    End Sub

    Private Sub chkConferma_CheckedChanged(sender As Object, e As EventArgs) Handles chkConferma.CheckedChanged
        ControllaOk()
    End Sub

    Private Sub ControllaOk()
        ' If both fields are empty they are equal, so the label stays hidden.
        lblErroreEmail.Visible = txtEmail.Text <> TxtConferma.Text

        If rbProva.Checked Then
            BtnOk.Enabled = chkConferma.Checked And
                           txtEmail.Text = TxtConferma.Text And
                            txtEmail.Text.Length > 4 And
                            txtEmail.Text.Contains("@"c) And txtEmail.Text.Contains("."c) And Not txtEmail.Text.Contains(" "c)
        Else
            ' In token mode the code must be exactly 16 characters with no spaces.
            BtnOk.Enabled = chkConferma.Checked And
                txtCode.Text.Length = 16 And
                Not txtCode.Text.Contains(" ") And
                txtEmail.Text = TxtConferma.Text And
                txtEmail.Text.Length > 4 And
                txtEmail.Text.Contains("@"c) And txtEmail.Text.Contains("."c) And Not txtEmail.Text.Contains(" "c)
        End If
    End Sub

    Private Sub TxtConferma_TextChanged(sender As Object, e As EventArgs) Handles TxtConferma.TextChanged, txtEmail.TextChanged
        ControllaOk()
    End Sub

    Private Sub rbToken_CheckedChanged(sender As Object, e As EventArgs) Handles rbToken.CheckedChanged, rbProva.CheckedChanged
        txtCode.Enabled = rbToken.Checked
        txtPromoCode.Enabled = rbProva.Checked
        If rbProva.Checked Then
            ' Clearing the code also raises txtCode_TextChanged, which runs ControllaOk again.
            txtCode.Text = ""
        End If
        ControllaOk()
    End Sub

    Private Sub txtCode_TextChanged(sender As Object, e As EventArgs) Handles txtCode.TextChanged
        ControllaOk()
    End Sub

    Private Sub txtPromoCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPromoCode.KeyPress
        ' Letters and digits are upper-cased, backspace (code 8) passes through unchanged, and any
        ' other character is overwritten.
        If Char.IsLetterOrDigit(e.KeyChar) Then
            e.KeyChar = UCase(e.KeyChar)
        ElseIf AscW(e.KeyChar) <> 8 Then
            e.KeyChar = CChar("")
        End If
    End Sub
End Class
