''' <summary>
''' Dialog with icon OK and Cancel buttons that switches to a dark title bar and colors when the
''' global dark-theme flag is set; each button sets DialogResult and hides the form rather than
''' closing it.
''' </summary>
Public Class frmPW


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok


        If (GLOB_ISTEMASCURO = True) Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub


End Class
