''' <summary>
''' Shows a dialog for picking a quota value in DUD_Quota, which is filled by
''' modMain.fillUPDownQuote and preset to "2". The value goes through modMain.ValidaUDQuota on
''' Enter, on losing focus and on OK. OK and Annulla set DialogResult and hide the form instead of
''' closing it, so the instance stays usable after the dialog returns.
''' </summary>
Public Class frmMMQuota


    Public Sub New()

        ' Chiamata richiesta da progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        modMain.fillUPDownQuote(DUD_Quota, True)
        DUD_Quota.SelectedItem = "2"

        If modMain.GLOB_ISTEMASCURO Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            modOpzioni.ApplicaSchemaColori(Me, Me.Controls)
        End If


    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        modMain.ValidaUDQuota(DUD_Quota, True)
        Me.DialogResult = DialogResult.OK
        Me.Hide()
        Return
    End Sub


    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub DUD_Quota_LostFocus(sender As Object, e As EventArgs) Handles DUD_Quota.LostFocus


        modMain.ValidaUDQuota(sender, True)
        Return

    End Sub

    Private Sub DUD_Quota_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DUD_Quota.KeyPress

        ' Typing the separator opposite to the one in BTNUMBERFORMAT only raises a warning, and
        ' the key still passes through the filter below.
        If (e.KeyChar = "."c And BTNUMBERFORMAT.NumberDecimalSeparator = ",") Or (e.KeyChar = ","c And BTNUMBERFORMAT.NumberDecimalSeparator = ".") Then
            Call modMain.ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End If


        ' Enter validates and leaves before the filter, so the carriage return is never marked as
        ' handled.
        If e.KeyChar = vbCr Then
            modMain.ValidaUDQuota(sender, True)
            Exit Sub
        End If

        ' Keeps only characters IsNumeric accepts, the configured decimal separator and backspace,
        ' and swallows every other key.
        If Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = vbBack) Then
            e.Handled = True
        End If


    End Sub

End Class
