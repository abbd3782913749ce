''' <summary>
''' Modal dialog that collects a name and a value whose type is picked with radio buttons, each type
''' having its own input control. The OK handler validates before closing: an odd-type value must
''' map to a valid quote from 1.01 to 1000, and the name must be non-blank and contain no square
''' brackets. Both buttons set DialogResult and only hide the form, leaving the instance and its
''' fields readable after the dialog returns.
''' </summary>
Public Class frmEditValoreMem

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok

        ' Fills the odd-type up-down with quote values and preselects "3" as the default entry.
        fillUPDownQuote(DUD_SVOdd, True)
        DUD_SVOdd.SelectedItem = "3"
        DUD_SVOdd.Validate()

        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If


    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If rbSVTipoOdd.Checked Then
            Dim SVVal As Decimal = ValoreDecDaTXT(DUD_SVOdd.Text)
            ' The parsed text is snapped to the nearest valid quote, and the range check below
            ' applies to the snapped value, not the raw text.
            Dim SVQuotaValida = QuotaValidaPiuVicina(SVVal, True)

            If SVQuotaValida < 1.01 Or SVQuotaValida > 1000 Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Errore_quota,
                               My.Resources.RisorseBT.Errore,
                               BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If

        End If

        ' The name checks run for every value type, whereas only the odd type gets a value check.
        If txtNome.Text.Trim.Length = 0 Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SVNome,
                           My.Resources.RisorseBT.Avvertenza,
                           BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        End If

        If txtNome.Text.Contains("[") Or txtNome.Text.Contains("]") Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SV_Invalid_Name,
                               My.Resources.RisorseBT.Errore,
                               BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        End If


        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub DUD_QUOTE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DUD_SVOdd.KeyPress

        ' And binds tighter than Or, so this warns only when the typed separator is the opposite
        ' of the configured one. It is a warning only; the filter below still discards that key.
        If e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = "," Or e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = "." Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator),
                           My.Resources.RisorseBT.Avvertenza,
                           BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End If

        ' Enter validates the quote at once; other keys are dropped unless they are digits, the
        ' configured separator or Backspace.
        If e.KeyChar = ChrW(Keys.Enter) Then
            ValidaUDQuota(sender, True)
        ElseIf Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = ChrW(Keys.Back)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Every type radio shares this handler, and each input control is shown only while its own
    ''' radio is checked.
    ''' </summary>
    Private Sub TIPOSV_CheckedChanged(sender As Object, e As EventArgs) Handles rbSVTipoDec.CheckedChanged, rbSVTipoInt.CheckedChanged, rbSVTipoSTR.CheckedChanged, rbSVTipoOdd.CheckedChanged, rbSVDateTime.CheckedChanged
        NUD_SV_Dec.Visible = rbSVTipoDec.Checked
        NUD_SV_Int.Visible = rbSVTipoInt.Checked
        txtSVValore.Visible = rbSVTipoSTR.Checked
        DUD_SVOdd.Visible = rbSVTipoOdd.Checked
        DateTimePicker1.Visible = rbSVDateTime.Checked
    End Sub
End Class
