' Finestra messaggio del programma (ShowBT_MSGBOX e le richieste con scelta da elenco): icona, testo,
' casella di scelta e di spunta facoltative, pulsanti OK e Annulla. La scelta è in risposta.
Imports System.ComponentModel

Public Class frmBTMsgBox

    ''' <summary>
    ''' Ok con il pulsante OK; Cancel con Annulla o chiudendo la finestra.
    ''' </summary>
    Public risposta As MsgBoxResult = MsgBoxResult.Cancel

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        If GLOB_ISTEMASCURO = True Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            modOpzioni.ApplicaSchemaColori(Me, Controls)
        End If

    End Sub

    ''' <summary>
    ''' Adatta l'altezza di Label1 al testo nella larghezza disponibile e porta sotto il testo la
    ''' casella di scelta e quella di spunta.
    ''' </summary>
    Public Sub resizelabel1()
        Label1.AutoSize = False
        Label1.Width = Panel1.Width - Label1.Left - 20
        Label1.Height = TextRenderer.MeasureText(Label1.Text, Label1.Font, New Size(Label1.Width, 0), TextFormatFlags.WordBreak).Height
        Dim y As Integer = Math.Max(Label1.Bottom, PictureBox1.Bottom) + 10
        ' Visible resta False finché la finestra non è mostrata: la casella di scelta è in uso
        ' quando ha delle voci, quella di spunta quando ha un testo.
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.Top = y
            y = ComboBox1.Bottom + 10
        End If
        BTMSG_CheckBox.Top = y
    End Sub

    ''' <summary>
    ''' Come resizelabel1, poi porta l'altezza della finestra a contenere tutto.
    ''' </summary>
    Public Sub ResizeToText()
        resizelabel1()
        Dim fondo As Integer = Math.Max(Label1.Bottom, PictureBox1.Bottom)
        If ComboBox1.Items.Count > 0 Then fondo = ComboBox1.Bottom
        If BTMSG_CheckBox.Text.Length > 0 Then fondo = BTMSG_CheckBox.Bottom
        Me.ClientSize = New Size(Me.ClientSize.Width, fondo + 12 + PanelPulsanti.Height)
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Con la casella spuntata la risposta è Yes (come la legge AddMarketsToMonitor).
        risposta = If(BTMSG_CheckBox.Checked, MsgBoxResult.Yes, MsgBoxResult.Ok)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        risposta = MsgBoxResult.Cancel
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
