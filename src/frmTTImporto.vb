''' <summary>
''' Lets the user enter a monetary amount next to a currency symbol, and refuses OK while the amount
''' is zero. Both buttons set DialogResult before hiding the form.
''' </summary>
Public Class frmTTImporto

    Sub New()
        InitializeComponent()
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        lblValuta.Text = BTNUMBERFORMAT.CurrencySymbol
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Only zero is rejected, so negative amounts are accepted.
        If NUP_Importo.Value = CDec(0) Then
            MsgBox(My.Resources.RisorseBT.Indicare_importo_valido, MsgBoxStyle.Exclamation, My.Resources.RisorseBT.Avvertenza)
            Exit Sub
        End If

        ' Setting DialogResult first gives the caller the outcome once the form is hidden.
        DialogResult = DialogResult.OK
        Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        DialogResult = DialogResult.Cancel
        Hide()
    End Sub

    Private Sub NUP_Importo_ValueChanged(sender As Object) Handles NUP_Importo.ValueChanged
        ' The text colour is recomputed from the amount on every change.
        NUP_Importo.ForeColor = getColorFromDecimal(NUP_Importo.Value, False)
    End Sub

End Class
