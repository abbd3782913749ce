Public Class frmGiornoTT

    Public Sub New()

        ' Questa chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        Me.BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        Me.BtnOk.Image = My.Resources.RisorseBT._16_ok

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If GLOB_ISTEMASCURO Then
            ' Me.Handle forces window creation now, before the form is shown.
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Setting DialogResult ends ShowDialog; Hide keeps the form undisposed so its chosen
        ' values stay readable.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

End Class
