' Collects an odds limit and a stake for a starting-price bet, previews the resulting profit or
' loss, and saves the "keep" preferences to the INI file when the dialog is dismissed. Callers may
' set quotamin, quotamax and MoltiplicatoreCommissioni before showing it. Changing the side, the
' odds or the stake recalculates the win and loss preview through aggsvsp. The odds box is guarded
' in three places: key filtering, a snapshot taken when it gains focus, and a rollback in
' Validating. Both buttons write the same INI keys and then hide the form instead of closing it.
Imports System.ComponentModel

Public Class frmScommessaSP
    ''' <summary>
    ''' A value of -1 disables each bound, because the checks run only when the bound is above -1.
    ''' Both bounds are exclusive, so odds equal to a bound are rejected.
    ''' </summary>
    Public quotamin As Decimal = -1
    Public quotamax As Decimal = -1
    ''' <summary>
    ''' Applied only to the positive leg of the preview, and only when net P&amp;L display is
    ''' enabled.
    ''' </summary>
    Public MoltiplicatoreCommissioni As Decimal = 1

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The odds ladder is filled before the theme is applied, so the control already holds its
        ' items when aggsvsp reads SelectedItem.
        fillUPDownQuote(UDQuota1, True)
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnInvia.Image = My.Resources.RisorseBT._16_ok
        lblValuta.Text = BTNUMBERFORMAT.CurrencySymbol

        ' Add any initialization after the InitializeComponent() call.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            Panel1.BackColor = temaSelezionato.listvwlighterBG
            lblSelezione.BackColor = temaSelezionato.listvwlighterBG
            pbSimboloRunner.BackColor = temaSelezionato.listvwlighterBG
        End If
    End Sub


    Private Sub BtnInvia_Click(sender As Object, e As EventArgs) Handles BtnInvia.Click
        Dim quota1 As Decimal = ValoreDecDaTXT(UDQuota1.Text)


        ' The 1.01–1000 range check runs only when the limit box is checked, but the quotamax and
        ' quotamin checks run either way. The first check that fails shows a message and exits,
        ' leaving the form open.
        If chkSetOddLimit.Checked = True AndAlso (quota1 < 1.01 Or quota1 > 1000) Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Errore_quota, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        ElseIf quotamax > -1 AndAlso quota1 >= quotamax Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Errore_Modifica_Sc_SP_QuotaAlta, quotamax.ToString("#0.##")), My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        ElseIf quotamin > -1 AndAlso quota1 <= quotamin Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Errore_Modifica_Sc_SP_QuotaBassa, quotamin.ToString("#0.##")), My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        ElseIf CtlUpDownStake1.Value < 0.01 Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.StakeBasso, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        Else
            Me.DialogResult = DialogResult.OK
            scriviChiaveINIBool("Trading", "SPStakeKeep", chkKeepStake.Checked)
            scriviChiaveINIBool("Trading", "SPOddKeep", chkKeepOdd.Checked)
            ' The odds are saved only when the odds box is visible, that is when the limit is
            ' enabled. Back and lay odds go under separate keys.
            If chkKeepOdd.Visible AndAlso chkKeepOdd.Checked Then
                If rbPunta.Checked Then
                    scriviChiaveINIDec("Trading", "SPOddValueB", ValoreDecDaTXT(UDQuota1.SelectedItem.ToString))
                Else
                    scriviChiaveINIDec("Trading", "SPOddValueL", ValoreDecDaTXT(UDQuota1.SelectedItem.ToString))
                End If
            End If
            If chkKeepStake.Checked Then
                scriviChiaveINIDec("Trading", "SPStakeValue", CtlUpDownStake1.Value)
            End If
            Me.Hide()
        End If
    End Sub


    Private Sub chkSetOddLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkSetOddLimit.CheckedChanged
        UDQuota1.Visible = chkSetOddLimit.Checked
        lblQuota.Visible = chkSetOddLimit.Checked
        lblSV.Visible = chkSetOddLimit.Checked
        lblSP.Visible = chkSetOddLimit.Checked
        lblSV_Valore.Visible = chkSetOddLimit.Checked
        lblSP_Valore.Visible = chkSetOddLimit.Checked
        chkKeepOdd.Visible = chkSetOddLimit.Checked
        If chkSetOddLimit.Checked Then aggsvsp()
    End Sub

    ''' <summary>
    ''' Cancel saves exactly the same preferences as Send, so the keep choices persist even when the
    ''' bet is abandoned.
    ''' </summary>
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        scriviChiaveINIBool("Trading", "SPStakeKeep", chkKeepStake.Checked)
        scriviChiaveINIBool("Trading", "SPOddKeep", chkKeepOdd.Checked)
        If chkKeepOdd.Visible AndAlso chkKeepOdd.Checked Then
            If rbPunta.Checked Then
                scriviChiaveINIDec("Trading", "SPOddValueB", ValoreDecDaTXT(UDQuota1.SelectedItem.ToString))
            Else
                scriviChiaveINIDec("Trading", "SPOddValueL", ValoreDecDaTXT(UDQuota1.SelectedItem.ToString))
            End If
        End If
        If chkKeepStake.Checked Then
            scriviChiaveINIDec("Trading", "SPStakeValue", CtlUpDownStake1.Value)
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Both radio buttons use this handler. For back the odds act as a minimum, for lay as a
    ''' maximum, and the stake field becomes the liability.
    ''' </summary>
    Private Sub rbPunta_CheckedChanged(sender As Object, e As EventArgs) Handles rbPunta.CheckedChanged, rbBanca.CheckedChanged
        If rbPunta.Checked = True Then
            lblQuota.Text = My.Resources.RisorseBT.Quota_Min
            lblStake.Text = "Stake"
        Else
            lblQuota.Text = My.Resources.RisorseBT.Quota_Max
            lblStake.Text = My.Resources.RisorseBT.Responsabilità
        End If
        aggsvsp()
    End Sub

    Private Sub UDQuota1_SelectedItemChanged(sender As Object, e As EventArgs) Handles UDQuota1.SelectedItemChanged
        aggsvsp()
    End Sub
    ''' <summary>
    ''' sv is the result if the selection wins and sp the result if it loses. Back: a stake of 10 at
    ''' odds 3 gives sv = 20 and sp = -10. Lay: a liability of 10 at odds 3 gives sv = -10 and sp =
    ''' 10 / 2 = 5. The commission multiplier touches only the positive side.
    ''' </summary>
    Private Sub aggsvsp()
        Dim sv As Decimal
        Dim sp As Decimal
        If rbPunta.Checked Then
            sv = CtlUpDownStake1.Value * (ValoreDecDaTXT(UDQuota1.SelectedItem) - 1)

            If BTOptions.Generale.PLNETTO Then sv = sv * MoltiplicatoreCommissioni

            sp = -CtlUpDownStake1.Value
        Else
            sv = -CtlUpDownStake1.Value
            sp = CtlUpDownStake1.Value / (ValoreDecDaTXT(UDQuota1.SelectedItem) - 1)

            If BTOptions.Generale.PLNETTO Then sp = sp * MoltiplicatoreCommissioni

        End If


        ' Each figure is coloured by its sign through getColorFromDecimal.
        lblSV_Valore.Text = sv.ToString("C2", BTNUMBERFORMAT)
        lblSV_Valore.ForeColor = getColorFromDecimal(sv, False)
        lblSP_Valore.Text = sp.ToString("C2", BTNUMBERFORMAT)
        lblSP_Valore.ForeColor = getColorFromDecimal(sp, False)

    End Sub

    Private Sub UDQuota1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles UDQuota1.KeyPress

        ' A separator from the other convention triggers a warning. The filter below then discards
        ' that key, because it is neither numeric nor the current separator.
        If (e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = ",") Or (e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = ".") Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End If

        ' Enter validates at once. Any other key is accepted only if it is a digit, the current
        ' decimal separator or backspace.
        If e.KeyChar = vbCr Then
            ValidaUDQuota(sender, True)
        Else
            If Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = vbBack) Then
                e.Handled = True
            End If
        End If
    End Sub

    'Quando l'utente cambia il valore di UDStake1, aggiorna sv e sp
    Private Sub UDStake1_ValueChanged(sender As Object) Handles CtlUpDownStake1.ValueChanged
        aggsvsp()
    End Sub

    Private Sub UDQuota1_LostFocus(sender As Object, e As EventArgs) Handles UDQuota1.LostFocus
        ValidaUDQuota(sender, True)
    End Sub

    ''' <summary>
    ''' Invalid text is replaced with the value saved on Enter, and cancelling keeps the focus in
    ''' the box.
    ''' </summary>
    Private Sub UDQuota1_Validating(sender As Object, e As CancelEventArgs) Handles UDQuota1.Validating
        If Not eQuotaValida(sender.text, True) Then
            UDQuota1.Text = quota1prima
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Set each time the odds box gains focus, so Validating can roll back to the last value that
    ''' was accepted.
    ''' </summary>
    Private quota1prima As String
    Private Sub UDQuota1_Enter(sender As Object, e As EventArgs) Handles UDQuota1.Enter
        quota1prima = UDQuota1.Text
    End Sub
End Class
