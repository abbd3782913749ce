''' <summary>
''' Dialog showing a connection-test message, with a button to copy it to the clipboard and an OK
''' button that returns OK and hides the form; the constructor sets both button icons.
''' </summary>
Public Class frmConnectionTest

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        BtnCopy.Image = My.Resources.RisorseBT._16_copy
        ' Dark styling is applied only when the global dark-theme flag is set at construction.
        If GLOB_ISTEMASCURO = True Then
            modDark.UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If
    End Sub

    Private Sub BtnCopy_Click(sender As Object, e As EventArgs) Handles BtnCopy.Click
        ' Copy to clipboard the message
        Clipboard.Clear()
        Clipboard.SetText(txtTest.Text)
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

End Class
