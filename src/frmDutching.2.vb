Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form

    Private Sub BtnTu_Click(sender As Object, e As EventArgs) Handles BtnSelettore.Click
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
        Me.DialogResult = DialogResult.Cancel
        ' The flag is cleared before the reference is dropped, since it cannot be reached
        ' afterwards.
        m_btmkt.StatoPrevisioneVincita = False
        m_btmkt = Nothing
        Me.Hide()
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
        ' Unlike Cancel, OK keeps m_btmkt and its event subscription attached.
        m_btmkt.StatoPrevisioneVincita = False
        Me.Hide()
    End Sub

End Class
