''' <summary>
''' Dialog for editing coloured markers, each holding a quota value and an optional market-type
''' text. Load copies listaTSMarker into ListView rows: column 0 is a colour swatch, column 1 the
''' quota text and column 2 the market type. Add and delete change only the rows. OK rebuilds
''' listaTSMarker from the rows, so Cancel leaves the list as it was. quotaprima keeps the spin box
''' text from when it gained focus, so that Validating can restore it.
''' </summary>
Public Class frmTSMarkers
    Private quotaprima As String

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        fillUPDownQuote(DUD_Quota, True)
        ' Set after fillUPDownQuote so that "2" can match an item already in the spin box list.
        DUD_Quota.SelectedItem = "2"

        ' Add any initialization after the InitializeComponent() call.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
        BtnColore.BackColor = Color.Yellow
        BtnColore.ForeColor = IdealTextColor(Color.Yellow)
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok

    End Sub
    Private Sub frmTSMarkers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each mk In listaTSMarker
            Dim nuovo = ListView1.Items.Add("")
            ' Without this the item style overrides sub-item styles, and the colour swatch set on
            ' SubItems(0) would not show.
            nuovo.UseItemStyleForSubItems = False
            ' Drops trailing zeros and keeps at most two decimals, e.g. 2 shows as "2" and 1.234
            ' as "1.23".
            nuovo.SubItems.Add(mk.quota.ToString("#0.##"))
            nuovo.SubItems.Add(mk.tipomercato)
            nuovo.SubItems(0).BackColor = mk.colore
        Next
        ' Nothing is selected right after loading, so Delete starts disabled and Delete All
        ' depends only on whether any rows exist.
        BtnDelete.Enabled = ListView1.SelectedItems.Count > 0
        BtnDeleteAll.Enabled = ListView1.Items.Count > 0
    End Sub

    Private Sub BtnColore_Click(sender As Object, e As EventArgs) Handles BtnColore.Click
        ColorDialog1.Color = BtnColore.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            BtnColore.BackColor = ColorDialog1.Color
            BtnColore.ForeColor = IdealTextColor(BtnColore.BackColor)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BtnAdd.Click
        For Each it As ListViewItem In ListView1.Items
            ' A row matches when both quotas parse to the same number, so "2" equals "2,0", and
            ' the market type also agrees. For "any market" the row's type must be blank; for
            ' "this market" it must equal the radio button's Tag. VB's And binds tighter than Or,
            ' so each radio test pairs with its own type test.
            If ValoreDecDaTXT(it.SubItems(1).Text) = ValoreDecDaTXT(DUD_Quota.Text) And (rbTipoMKTQualsiasi.Checked And it.SubItems(2).Text = "" Or rbTipoMKTQuesto.Checked And it.SubItems(2).Text = rbTipoMKTQuesto.Tag) Then
                ' A match is only recoloured, so no duplicate quota and type pair is added.
                it.SubItems(0).BackColor = BtnColore.BackColor
                'ricorda che i "controlli" verifica e validazione dell'input è fatta a monte
                Return
            End If
        Next
        Dim nuovo = ListView1.Items.Add("")
        nuovo.UseItemStyleForSubItems = False
        nuovo.SubItems(0).BackColor = BtnColore.BackColor
        ' The raw text is stored and parsed again by ValoreDecDaTXT when OK is pressed.
        nuovo.SubItems.Add(DUD_Quota.Text)
        If rbTipoMKTQuesto.Checked Then
            nuovo.SubItems.Add(rbTipoMKTQuesto.Tag)
        Else
            nuovo.SubItems.Add("")
        End If
        nuovo.Selected = True
        nuovo.EnsureVisible()
        ListView1.Focus()
        BtnDelete.Enabled = True
        BtnDeleteAll.Enabled = True
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' A new list replaces the old one, keeping the row order.
        listaTSMarker = New List(Of cl_TradescropeMarker)
        For Each it As ListViewItem In ListView1.Items
            listaTSMarker.Add(New cl_TradescropeMarker With {
                .colore = it.SubItems(0).BackColor,
                .quota = ValoreDecDaTXT(it.SubItems(1).Text),
                .tipomercato = it.SubItems(2).Text
                })
        Next
        DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles BtnDelete.Click
        Try
            If ListView1.SelectedItems.Count = 1 Then
                Dim ind = ListView1.SelectedIndices(0)
                ListView1.Items.Remove(ListView1.SelectedItems(0))
                ' Selects the row above the deleted one: removing index 3 selects index 2, while
                ' removing index 0 leaves nothing selected.
                If ind > 0 And ListView1.Items.Count > 0 Then
                    ListView1.Items(ind - 1).Selected = True
                    ListView1.Items(ind - 1).EnsureVisible()
                End If
            End If
            BtnDelete.Enabled = ListView1.SelectedItems.Count > 0
            BtnDeleteAll.Enabled = ListView1.Items.Count > 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnDeleteAll_Click(sender As Object, e As EventArgs) Handles BtnDeleteAll.Click
        ListView1.Items.Clear()
        BtnDelete.Enabled = False
        BtnDeleteAll.Enabled = False
    End Sub

    Private Sub DUD_Quota_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DUD_Quota.Validating
        ' On invalid text, the value saved on Enter is restored, and Cancel keeps focus in the
        ' box.
        If Not eQuotaValida(sender.text, True) Then
            DUD_Quota.Text = quotaprima
            e.Cancel = True
        End If
    End Sub
    Private Sub DUD_Quota_Enter(sender As Object, e As EventArgs) Handles DUD_Quota.Enter
        quotaprima = DUD_Quota.Text
    End Sub

    Private Sub DUD_Quota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DUD_Quota.KeyPress
        Try
            ' Only warns about the wrong separator; the check below then rejects that key.
            If (e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = ",") Or (e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = ".") Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
            ' Enter runs the validation straight away instead of waiting for focus to leave.
            If e.KeyChar = vbCr Then
                ValidaUDQuota(sender, True)
            ElseIf Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = vbBack) Then
                e.Handled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        BtnDelete.Enabled = ListView1.SelectedItems.Count > 0
        BtnDeleteAll.Enabled = ListView1.Items.Count > 0
    End Sub
End Class
