''' <summary>
''' Dialog with a note field and an optional reminder delay in seconds. OK and Cancel set
''' DialogResult and hide the form for the caller to read. Load focuses txtNota.
''' </summary>
Public Class frmEditPreferito
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        'Finito
        Me.DialogResult = DialogResult.OK
        Me.Hide()

    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        'annulla
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()

    End Sub

    Private Sub frmEditPreferito_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        ' Focusing txtNota at load lets the user type the note immediately.
        txtNota.Select()
    End Sub

    Private Sub chkPromemoria_CheckedChanged(sender As Object, e As EventArgs) Handles chkPromemoria.CheckedChanged
        ' NUD_Secondi is usable only while chkPromemoria is checked. Unchecking the box keeps its
        ' value.
        NUD_Secondi.Enabled = chkPromemoria.Checked

    End Sub
End Class
