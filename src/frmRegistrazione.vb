''' <summary>
''' Registration-code dialog with icon OK and Cancel buttons and an optional dark theme; each text
''' change re-checks the code's length to enable OK, and either button sets DialogResult and hides
''' the form.
''' </summary>
Public Class frmRegistrazione
    Public lunghezzacodice As Integer = 16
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

    Private Sub txtRegCode_TextChanged(sender As Object, e As EventArgs) Handles txtRegCode.TextChanged

        ' In this mode any non-blank entry enables OK; spaces alone do not.
        If MODOXTRADER = True Then
            BtnOk.Enabled = txtRegCode.Text.Trim.Length > 0
            Exit Sub
        End If

        ' Otherwise the untrimmed length must equal lunghezzacodice exactly: with the default 16,
        ' an entry of 15 or 17 characters, spaces included, leaves OK disabled.
        BtnOk.Enabled = txtRegCode.Text.Length = lunghezzacodice
    End Sub

End Class
