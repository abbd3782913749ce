Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form

    Private Sub BtnSelettore_Click(sender As Object, e As EventArgs) Handles BtnSelettore.Click
        ' The offset of the button's own height opens the runner menu just below the button rather
        ' than over it.
        MenuSelettoreSel.Show(sender, New Point(0, sender.Height))
    End Sub

    Private Sub DUP_Quota_SelectedItemChanged(sender As Object, e As EventArgs) Handles DUP_Quota.SelectedItemChanged
        ' Every spinner change is re-checked, so a typed or stepped price goes through the same
        ' validation.
        ValidavaloreQuota()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles btnAnnulla.Click
        ' The flag is cleared before the reference is dropped, since it cannot be reached
        ' afterwards. Mono closes a modal form as soon as DialogResult is set, and its Closing
        ' handler drops the reference, so the flag comes first.
        m_btmkt.StatoPrevisioneVincita = False
        Me.DialogResult = DialogResult.Cancel
        m_btmkt = Nothing
        Me.Hide()
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Unlike Cancel, OK keeps m_btmkt and its event subscription attached.
        m_btmkt.StatoPrevisioneVincita = False
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

End Class
