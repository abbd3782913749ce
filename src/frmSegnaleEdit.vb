''' <summary>
''' A dialog for editing a signal record. The caller reads `DialogResult` and the form's fields
''' after the form hides. Picking an entry in `CmbSelezione` copies that selection's id, name and
''' handicap from two parallel lists into the edit fields. OK requires a selection to be named by id
''' or name, and, outside add mode, also an event and a market. The three price pickers are filled
''' and given defaults at construction, are enabled by their check boxes, and accept only digits,
''' the decimal separator and backspace.
''' </summary>
Public Class frmSegnaleEdit
    ''' <summary>
    ''' Parallel to `handicapselezioni`, and offset by one from `CmbSelezione`: combo entry i maps
    ''' to index i-1 here, because entry 0 has no selection behind it.
    ''' </summary>
    Public idselezioni As New List(Of Long)
    Public handicapselezioni As New List(Of Decimal)
    ''' <summary>
    ''' When True, `BtnOk_Click` skips the event and market checks.
    ''' </summary>
    Public modoadd As Boolean
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        CmbRiconosc.SelectedIndex = 0
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        fillUPDownQuote(UDPrice, True)
        fillUPDownQuote(UDMinPrice, True)
        fillUPDownQuote(UDMaxPrice, True)
        UDPrice.SelectedItem = "2"
        ' `ToString` uses the current culture, so this default reads "1,01" under a comma-decimal
        ' culture.
        UDMinPrice.SelectedItem = (1.01).ToString
        UDMaxPrice.SelectedItem = "1000"
        ' The dark scheme is applied after the defaults are set, so it covers the fully built
        ' control tree.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If
    End Sub

    Private Sub CmbSelezione_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CmbSelezione.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub
    Private Sub txtSelectionName_TextChanged(sender As Object, e As EventArgs) Handles txtSelectionName.TextChanged


    End Sub

    Private Sub CmbSelezione_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSelezione.SelectedIndexChanged
        ' Entry 0 is ignored. Entry 3 reads element 2 of both lists, so each list must hold at
        ' least one element per entry after the first.
        If CmbSelezione.SelectedIndex > 0 Then
            txtSelectionId.Text = idselezioni(CmbSelezione.SelectedIndex - 1).ToString
            txtSelectionName.Text = CmbSelezione.Text
            NUD_Handicap.Value = handicapselezioni(CmbSelezione.SelectedIndex - 1)
        End If
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Either an id or a name is enough. Only when both are blank does OK refuse and keep the
        ' dialog open.
        If txtSelectionName.Text.Trim.Length = 0 And txtSelectionId.Text.Trim.Length = 0 Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Segnali_Manca_Sel, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, False, "")
            Exit Sub
        End If

        ' serve in modifica evento, in add evento proviene da lista eventi abbinati
        If modoadd = False Then
            ' The same either-or rule applies here and for the market below.
            If txtEventId.Text.Trim.Length = 0 And txtEventName.Text.Trim.Length = 0 Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Segnali_Manca_Ev, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, False, "")
                Exit Sub

            End If
            If txtMarketId.Text.Trim.Length = 0 And txtMarketName.Text.Trim.Length = 0 Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Segnali_Manca_Mkt, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, False, "")
                Exit Sub

            End If
        End If
        Me.DialogResult = DialogResult.OK
        ' Hiding keeps the form and its values alive, so the caller can read them after
        ' `ShowDialog` returns.
        Me.Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub chkPrice_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrice.CheckedChanged
        UDPrice.Enabled = chkPrice.Checked
    End Sub

    Private Sub chkMinPrice_CheckedChanged(sender As Object, e As EventArgs) Handles chkMinPrice.CheckedChanged
        UDMinPrice.Enabled = chkMinPrice.Checked
    End Sub

    Private Sub chkMaxPrice_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaxPrice.CheckedChanged
        UDMaxPrice.Enabled = chkMaxPrice.Checked
    End Sub

    Private Sub UDQuota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles UDPrice.KeyPress, UDMinPrice.KeyPress, UDMaxPrice.KeyPress


        Try
            ' `And` binds tighter than `Or`, so this pairs each key with the opposite format.
            ' Typing "." under a "," format shows the warning, and the key is then dropped by the
            ' filter below, since it is not the separator.
            If e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = "," Or e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = "." Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
            ' Enter validates the picker's current text instead of being typed into it.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Dim UD As DomainUpDown = sender
                ValidaUDQuota(UD, True)
            ElseIf Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = ChrW(Keys.Back)) Then
                e.Handled = True
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnReset_Click(sender As Object, e As EventArgs) Handles BtnReset.Click
        ' Only the date/time, bet id and strategy fields are cleared. Selection, event, market and
        ' price settings keep their values.
        txtDataOra.Text = ""
        txtBetId.Text = ""
        txtStrategia.Text = ""
    End Sub

    Private Sub ComboBox1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbLingua.DrawItem, CmbRiconosc.DrawItem
        BT_COMBO_DrawItem(sender, e)

    End Sub

    Private Sub CmbRiconosc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbRiconosc.SelectedIndexChanged
        ' The language picker and its label appear only for the second recognition option, index
        ' 1. The constructor selects index 0, so they start hidden.
        CmbLingua.Visible = CmbRiconosc.SelectedIndex = 1
        lbllingua.Visible = CmbRiconosc.SelectedIndex = 1
    End Sub

    Private Sub chkPoints_CheckedChanged(sender As Object, e As EventArgs) Handles chkPoints.CheckedChanged
        NUD_Points.Enabled = chkPoints.Checked
    End Sub
End Class
