' Dialog for defining a named default value, either an odds value picked from DUD_Quota or a stake
' entered in NUD_Stake next to the currency symbol. Item index 0 of CmbTipo means odds and index 1
' means stake; the visibility handler and the custom item drawing both depend on that order. OK
' validates the input, sets DialogResult.OK and hides the form, while Cancel sets
' DialogResult.Cancel and hides it. Because the form is hidden rather than closed, the caller can
' still read the controls afterwards.
Option Explicit On

Public Class frmValorePredefinito
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        Dim objCmb As ComboBox

        ' Visualizzo scelta predefinita
        objCmb = CmbTipo
        With objCmb
            .Items.Add(GetEnumDescriptionLoc(STRTG_tipoValorePredef.Quota))
            .Items.Add(GetEnumDescriptionLoc(STRTG_tipoValorePredef.Stake))
            ' Setting the index raises SelectedIndexChanged, which shows the odds picker and hides
            ' the stake box and currency label.
            .SelectedIndex = 0
        End With

        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok

        ' Imposto Quote in maniera predefinita
        fillUPDownQuote(DUD_Quota, True)
        DUD_Quota.SelectedItem = "2"

        ' Ottengo il simbolo della moneta
        lbleuro.Text = BTNUMBERFORMAT.CurrencySymbol

        ' Applico lo schema colore (se impostato)
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Verifico che tutti i dati siano corretti
        ValidaUDQuota(DUD_Quota, True)

        If txtNome.Text.Trim.Length = 0 Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_VP, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        End If

        DialogResult = DialogResult.OK
        Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        DialogResult = DialogResult.Cancel

        Hide()
    End Sub

    Private Sub CmbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipo.SelectedIndexChanged
        ' Imposto visibilità
        DUD_Quota.Visible = (CmbTipo.SelectedIndex = 0)
        NUD_Stake.Visible = (CmbTipo.SelectedIndex = 1)
        lbleuro.Visible = (CmbTipo.SelectedIndex = 1)
    End Sub

    Private Sub DUD_Quota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DUD_Quota.KeyPress
        Try
            ' And binds tighter than Or, so this reads as two pairs: a dot typed where the
            ' separator is a comma, or the reverse. The key is only warned about here, and the
            ' filter below then swallows it.
            If e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = "," Or e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = "." Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If

            If e.KeyChar = vbCr Then
                ValidaUDQuota(sender, True)
            ElseIf Not IsNumeric(e.KeyChar) And e.KeyChar <> BTNUMBERFORMAT.NumberDecimalSeparator And e.KeyChar <> vbBack Then
                e.Handled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbTipo_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbTipo.DrawItem
        ' Errors are ignored, for example when e.Index is -1 and Items(-1) throws.
        Try
            Dim rect As Rectangle
            e.DrawBackground()

            ' Print la Combo
            e.Graphics.DrawString(DirectCast(sender, ComboBox).Items(e.Index).ToString(), e.Font, temaSelezionato.brush_genericFG, e.Bounds.X + 20, e.Bounds.Y)

            ' Icons are centred vertically: in a 24-pixel row the offset is (24-16)/2 = 4. The
            ' text starts at X+20 to clear the 16-pixel icon drawn at X=2.
            If e.Index = 0 Then
                rect = e.Bounds
                e.Graphics.DrawImage(frmMain.imlStrategia.Images("VPP"), 2, rect.Y + CInt((rect.Height - 16) / 2), 16, 16)
            ElseIf e.Index = 1 Then
                rect = e.Bounds
                e.Graphics.DrawImage(frmMain.imlStrategia.Images("VPS"), 2, rect.Y + CInt((rect.Height - 16) / 2), 16, 16)
            End If

            e.DrawFocusRectangle()
        Catch ex As Exception
        End Try
    End Sub
End Class
