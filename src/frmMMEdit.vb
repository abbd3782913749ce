'########################################################################################################################
Public Class frmMMEdit
    ''' <summary>
    ''' Constructor work runs before the caller's ShowDialog, so defaults set here are only starting
    ''' values that the caller may overwrite: odds "2" and the first side entry.
    ''' </summary>
    Sub New()
        InitializeComponent()

        ' Filled here, not in Load, so the caller can select the plan's odds before ShowDialog.
        fillUPDownQuote(DUD_Quota, True)
        DUD_Quota.SelectedItem = "2"

        CmbLato.Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA)
        CmbLato.Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_BANCA)
        ' Index 0 is the first item added (PUNTA), and aggResamax uses the 1/odds probability only
        ' for this index; any other index uses its complement.
        CmbLato.SelectedIndex = 0

        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        lblvaluta.Text = BTNUMBERFORMAT.CurrencySymbol

        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ' Runs after all controls are configured above, so the colour scheme covers them.
            ApplicaSchemaColori(Me, Controls)
        End If

    End Sub
    '------------LOAD------------------------------------------------------------------------------------------------------------
    Private Sub frmMMEdit_Load(sender As Object, e As EventArgs) Handles Me.Load

        DUD_Quota.Validate()

    End Sub
    '------------OK-------------------------------------------------------------------------------------------------------------
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Validating the odds, capital and both counts first makes the checks below, and the
        ' caller, read committed values rather than text still being edited.
        ValidaUDQuota(DUD_Quota, True)
        Nud_Capitale.Validate()
        NUD_EP.Validate()
        NUD_ET.Validate()

        ' Plan-type index 0 means no plan chosen; the dialog stays open with a warning.
        If CmbTipoPIano.SelectedIndex = 0 Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.MM_Selezionare_Tipo_PIano, My.Resources.RisorseBT.Avvertenza,
                          BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Exit Sub

        ElseIf NUD_ET.Value < NUD_EP.Value Then
            ' NUD_EP may not exceed NUD_ET; for example EP 5 with ET 3 is rejected and the dialog
            ' stays open.
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.MM_NumeroPos_NumeroTot, My.Resources.RisorseBT.Avvertenza,
                          BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        End If

        ' Setting DialogResult ends the modal loop; the form is only hidden, so the caller can
        ' still read its controls afterwards.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
    '------------------- ANNULLA-----------------------------------------------------------------------------------------------
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        ' Cancel skips every validation step.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
    '------------CMBTIPOPIANO SELECTEDINDEXCHANGED-------------------------------------------------------------------------------
    Private Sub CmbTipoPIano_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoPIano.SelectedIndexChanged

        ' Index 0 hides all panels; 1, 2 and 4 show Panel2; 3 shows Panel3 and Panel5; 4 also
        ' shows Panel4.
        Panel1.Visible = CmbTipoPIano.SelectedIndex > 0
        Panel2.Visible = CmbTipoPIano.SelectedIndex = 1 Or CmbTipoPIano.SelectedIndex = 2 Or CmbTipoPIano.SelectedIndex = 4
        Panel3.Visible = CmbTipoPIano.SelectedIndex = 3
        Panel4.Visible = CmbTipoPIano.SelectedIndex = 4
        Panel5.Visible = CmbTipoPIano.SelectedIndex = 3

        ' Each plan change resets the side to the first entry, then recomputes the label
        ' explicitly.
        CmbLato.SelectedIndex = 0


        aggResamax()

    End Sub
    '------------NUD_EP VALUECHANGED----------------------------------------------------------------------------------
    Private Sub NUD_EP_ValueChanged(sender As Object, e As EventArgs) Handles NUD_EP.ValueChanged
        aggResamax()
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub aggResamax()

        ' Any exception leaves the previous label text unchanged.
        Try
            Dim PW As Decimal = ValoreDecDaTXT(DUD_Quota.SelectedItem)
            ' Zero or negative odds would break the division below, so the label is blanked
            ' instead.
            If PW <= 0 Then
                lblResaMax.Text = ""
                Exit Sub
            End If

            Dim PL As Decimal
            If CmbLato.SelectedIndex = 0 Then
                ' Odds 2.5 give PL 0.4 on side 0, or 1 − 0.4 = 0.6 on the other side; odds 2 give
                ' 0.5 either way.
                PL = 1 / PW
            Else
                PL = 1 - (1 / PW)
            End If


            ' The probability is passed to BINOM_ALMENO_X_IN_N together with the two counts
            ' converted to Int32.
            Dim P1 As Decimal = BINOM_ALMENO_X_IN_N(PL, Convert.ToInt32(NUD_EP.Value),
                                                     Convert.ToInt32(NUD_ET.Value))
            ' A zero or negative result would make 1/P1 undefined or negative, so the label is
            ' blanked.
            If P1 <= 0 Then
                lblResaMax.Text = ""
                Exit Sub
            End If

            ' For example, P1 0.25 gives OV 4 and a label showing (4 − 1) × 100 = 300.00 %.
            Dim OV As Decimal = 1 / P1
            lblResaMax.Text = My.Resources.RisorseBT.MM_Resa_Max & ": " & FormatNumber((OV - 1) * 100, 2) & " %"
        Catch ex As Exception

        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub NUD_ET_ValueChanged(sender As Object, e As EventArgs) Handles NUD_ET.ValueChanged
        aggResamax()
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub DUD_Quota_SelectedItemChanged(sender As Object, e As EventArgs) Handles DUD_Quota.SelectedItemChanged
        aggResamax()
    End Sub
    '-----------DUD QUOTA KEY PRESS--------------------------------------------------------------------------------------------
    Private Sub DUD_Quota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DUD_Quota.KeyPress

        ' Typing the other culture's decimal separator only triggers a warning here; the key still
        ' goes through the filter below.
        If e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = "," Or e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = "." Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End If
        ' Enter commits the odds at once and returns before the key filter.
        If e.KeyChar = ChrW(Keys.Enter) Then
            ValidaUDQuota(sender, True)
            Return
        End If
        ' Only digits, the current decimal separator and Backspace reach the control; any other
        ' key is swallowed.
        If Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = ChrW(Keys.Back)) Then
            e.Handled = True
        End If

    End Sub

    '----------DUD QUOTA Lostfocus------------------------------------------------------------------------------------------------------------
    Private Sub DUD_Quota_LostFocus(sender As Object, e As EventArgs) Handles DUD_Quota.LostFocus
        ' Leaving the control commits typed odds the same way Enter does.
        ValidaUDQuota(sender, True)
    End Sub
    '----------click guida----------------------------------------------------------------------------------------------------------------
    Private Sub btnGuida_Click(sender As Object, e As EventArgs) Handles btnGuida.Click
        ' Clicking help counts as user activity.
        LASTACTIVITYTIME = Now
        Dim strPagina As String = ""

        ' The help target depends on the jurisdiction, and for "IT" also on MODOXTRADER; each
        ' string is passed to AESD with API_KEY.
        If ExchangeJurisdiction = "IT" Then

            If MODOXTRADER Then
                strPagina = AESD("J/b41K2/VqkQluf0lUaBaJ==ilyVEq4eZcAstTKmP8xvMrmX0dQPogM6diPNbolCjV5DYkrXEj6nKSyEacxdXhOiVqZQkUb4usbSH0YM4XEx3H1J8Dx9NcrR0TyUQxuB6FH3YNeweaGdRVOOpCbZR/Jz", API_KEY)
            Else
                strPagina = AESD("tYqbqICkQ7QF2kNFKsUrsG==tMC3XZrQMKbNeM0uxQdgprnVAwjgl5DV72kasJmDY9SflDt65trmQBcnTsDuu3j22qnmGSUofQGzBQ6dOahYMVJ4qqv4JshOxlGM9pQTq9z=", API_KEY)
            End If
        ElseIf ExchangeJurisdiction = "COM" Then

            strPagina = AESD("UEye1JyLRYiMFVzSE/iffB==KGlDzPjI7nQfR7F+Gikgjs+/vwiiXiF2bmjUY4EzU8lZE0oVJ7XSfSzSgCmR0hD2G/kUHKhV1hL11au8y756VJV4YLcNJ8YlRxuSI49tyGoswtnBu0fPIsIyf9Lyqqgi71cw1b53rzC0F/iNuJrttE==", API_KEY)


        ElseIf ExchangeJurisdiction = "ES" Then

            strPagina = AESD("jYWiK9MQZ3iISKxQkUkqFj==C9ghC58giGqvKLYYd8VMkTKsNVUnagsNEvLSdU2AuTXALwxoH8BLTBX8VEvkz53UVaHyVdIB1qym5tZoxcRhBlBVSjFH8Jl+IUFKQwsAIATDxru0bIluREil9WjhY8AptE+uWYcTSazwdXERqv7YKF==", API_KEY)

        End If

        ' The resulting string is handed to explorer.exe through the shell as its argument.
        System.Diagnostics.Process.Start(New ProcessStartInfo() With {
            .UseShellExecute = True, .FileName = "explorer.exe", .Arguments = strPagina})
    End Sub
    '---------------CMBTIPOPIANO DRAW ITEM--------------------------------------------
    Private Sub CmbTipoPIano_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbTipoPIano.DrawItem
        ' Owner drawing is delegated to the shared BT_COMBO_DrawItem routine.
        BT_COMBO_DrawItem(sender, e)
    End Sub
End Class
