''' <summary>
''' Offers four choices in a dialog: each button stores a numeric code in risposta, sets
''' DialogResult and hides the form, so the caller reads risposta afterwards. The dark scheme is
''' applied at construction when GLOB_ISTEMASCURO is set.
''' </summary>
Public Class frmRinnovoInvito

    ''' <summary>
    ''' The button codes are 0 for BtnRinnova and 1 for BtnInserisciCodice (both OK), and 2 for
    ''' BtnDopo and 3 for BtnNoGrazie (both Cancel). DialogResult alone cannot separate the choices.
    ''' </summary>
    Public risposta As Integer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            'DarkMode
            ApplicaSchemaColori(Me, Me.Controls)
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub BtnDopo_Click(sender As Object, e As EventArgs) Handles BtnDopo.Click
        risposta = 2
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub BtnRinnova_Click(sender As Object, e As EventArgs) Handles BtnRinnova.Click
        risposta = 0
        DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnInserisciCodice_Click(sender As Object, e As EventArgs) Handles BtnInserisciCodice.Click
        risposta = 1
        DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnNoGrazie_Click(sender As Object, e As EventArgs) Handles BtnNoGrazie.Click
        risposta = 3
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub frmRinnovoInvito_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Focus starts on BtnRinnova when the form loads.
        BtnRinnova.Focus()
    End Sub
End Class
