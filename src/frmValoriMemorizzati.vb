' Shows the application's stored values (decimal, integer, text, odd, date-time) from the shared
' ValoriMemorizzatiApplicazione list in a ListView, and lets the user add, edit, delete one or
' delete all. CompilaElenco brings the view in line with the list by matching each row's Tag to a
' value's id, adding missing rows and refreshing existing ones. Add and edit go through a modal
' frmEditValoreMem, copy its fields back into a clBT_StoredValue and then call CompilaElenco,
' while the delete handlers change both list and view directly. Closing only hides the form, so
' the same instance and its rows are reused, and GLOB_ISTEMASCURO switches on dark styling and
' forced repaints.
Imports System.ComponentModel

Public Class frmValoriMemorizzati
    Public eratopmost As Boolean
    ''' <summary>
    ''' Sets the toolbar icons; under the dark theme it also darkens the title bar, recolours the
    ''' controls, inverts the topmost icon and turns off grid lines.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


        TSB_Nuovo.Image = My.Resources.RisorseBT._16_new
        TSB_Edit.Image = My.Resources.RisorseBT._16_edit
        TSB_Elimina.Image = My.Resources.RisorseBT._16_trash
        TSB_elimina_tutti.Image = My.Resources.RisorseBT._16_deleteall
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
            TS_OnTop.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
            listVM.GridLines = False
        Else
            TS_OnTop.Image = My.Resources.RisorseBT._16_topmost

        End If

    End Sub

    Private Sub listVM_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles listVM.DrawItem
        ' Leaves item-level painting to the default renderer, while the cells are drawn by
        ' listVM_DrawSubItem.
        e.DrawDefault = True
    End Sub

    Private Sub listVM_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles listVM.DrawSubItem
        lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
    End Sub

    Private Sub listVM_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles listVM.DrawColumnHeader
        ' Passes the column's DisplayIndex rather than ColumnIndex, so header drawing follows the
        ' on-screen order if columns are reordered.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub


    ''' <summary>
    ''' Rows are only added or updated here, never removed; removal belongs to the delete handlers.
    ''' Columns are 0 name, 1 type label, 2 value, 3 note, 4 modified time, 5 modified by. Any
    ''' exception ends the pass with no message, keeping whatever rows were already written.
    ''' </summary>
    Public Sub CompilaElenco()
        Try
            For Each ValoreMem In ValoriMemorizzatiApplicazione
                ' A value whose id is already a row's Tag is updated in place, so calling this
                ' repeatedly does not duplicate rows.
                Dim lvi As ListViewItem = GetLVItembyTag(listVM, ValoreMem.id)
                If lvi Is Nothing Then
                    lvi = listVM.Items.Add(ValoreMem.nome)
                    ' Lets each cell keep its own style instead of inheriting the row's, which the
                    ' custom sub-item drawing relies on.
                    lvi.UseItemStyleForSubItems = False
                    Select Case ValoreMem.tipo
                        Case STRTG_TipoStoredValue.tipo_decimal
                            lvi.SubItems.Add("Dec")

                            lvi.SubItems.Add(ValoreMem.valoredec.ToString)
                        Case STRTG_TipoStoredValue.tipo_integer
                            lvi.SubItems.Add("Int")
                            lvi.SubItems.Add(ValoreMem.valoreint.ToString)
                        Case STRTG_TipoStoredValue.tipo_string
                            lvi.SubItems.Add("Txt")
                            lvi.SubItems.Add(ValoreMem.valorestr)
                        Case STRTG_TipoStoredValue.tipo_odd
                            lvi.SubItems.Add(My.Resources.RisorseBT.Quota)
                            lvi.SubItems.Add(ValoreMem.valoreodd.ToString)
                        Case STRTG_TipoStoredValue.tipo_datetime
                            lvi.SubItems.Add(My.Resources.RisorseBT.Data_Ora)
                            ' "G" gives the full date with long time in the current culture, while
                            ' the modification time below uses "g", the short form.
                            lvi.SubItems.Add(ValoreMem.valoredatetime.ToString("G"))
                        Case Else
                    End Select
                    lvi.SubItems.Add(ValoreMem.nota)
                    lvi.SubItems.Add(ValoreMem.dataoramod.ToString("g"))
                    lvi.SubItems.Add(ValoreMem.modificatoda)
                    lvi.Tag = ValoreMem.id
                Else
                    'Elemento già presente
                    With lvi.SubItems.Item(2)
                        ' Only the value text is refreshed; the type label in column 1 is left
                        ' alone, since the edit dialog keeps the type fixed.
                        Select Case ValoreMem.tipo
                            Case STRTG_TipoStoredValue.tipo_decimal
                                .Text = ValoreMem.valoredec.ToString

                            Case STRTG_TipoStoredValue.tipo_integer
                                .Text = ValoreMem.valoreint.ToString

                            Case STRTG_TipoStoredValue.tipo_string
                                .Text = ValoreMem.valorestr

                            Case STRTG_TipoStoredValue.tipo_odd
                                .Text = ValoreMem.valoreodd.ToString()

                            Case STRTG_TipoStoredValue.tipo_datetime
                                .Text = ValoreMem.valoredatetime.ToString("G")

                            Case Else
                        End Select
                    End With
                    lvi.SubItems.Item(0).Text = ValoreMem.nome
                    lvi.SubItems.Item(3).Text = ValoreMem.nota
                    lvi.SubItems.Item(4).Text = ValoreMem.dataoramod.ToString("g")
                    lvi.SubItems.Item(5).Text = ValoreMem.modificatoda

                End If

            Next
            If GLOB_ISTEMASCURO Then
                ' Under the dark theme the area below the header is repainted explicitly after the
                ' rows change; the same is done on ResizeEnd and Shown.
                forzaRidisegnoOltreHeader(listVM)
            End If
            ' Delete-all is only available while there is at least one row.
            TSB_elimina_tutti.Enabled = listVM.Items.Count > 0
        Catch ex As Exception

        End Try
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' The toolbar renderer is set after the base load, so the custom look applies from the
        ' first paint.
        ToolStrip1.Renderer = New clBTRender
    End Sub

    ''' <summary>
    ''' Cancelling the close and hiding instead keeps this instance and its rows alive, so the form
    ''' can be shown again without rebuilding it.
    ''' </summary>
    Private Sub frmValoriMemorizzati_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Me.Hide()
        e.Cancel = True
    End Sub

    Private Sub TS_OnTop_Click(sender As Object, e As EventArgs) Handles TS_OnTop.Click
        ' The checked state is flipped by hand and then copied to TopMost, so the button and the
        ' window stay in step.
        TS_OnTop.Checked = Not TS_OnTop.Checked
        Me.TopMost = TS_OnTop.Checked
    End Sub

    Private Sub frmValoriMemorizzati_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(listVM)
        End If
    End Sub

    Private Sub frmValoriMemorizzati_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(listVM)
        End If
    End Sub

    Private Sub TSB_Elimina_Click(sender As Object, e As EventArgs) Handles TSB_Elimina.Click
        If listVM.SelectedItems.Count = 1 Then
            Dim esito As MsgBoxResult
            ' The buttons are labelled NO and SI, and only an Ok result from ShowBT_MSGBOX is
            ' taken as confirmation.
            esito = ShowBT_MSGBOX(Me, My.Resources.RisorseBT.VM_Eliminare_Selezionato, My.Resources.RisorseBT.Elim_Conferma_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 400, 200, False, "")
            If esito = MsgBoxResult.Ok Then
                ' The row's Tag holds the value's id and is matched against the list to find the
                ' object to remove.
                Dim ValoreMem = ValoriMemorizzatiApplicazione.Find(Function(v) v.id = listVM.SelectedItems.Item(0).Tag)
                If ValoreMem IsNot Nothing Then
                    ValoriMemorizzatiApplicazione.Remove(ValoreMem)
                    ' The row goes only when its value was found, so list and view change
                    ' together.
                    listVM.Items.Remove(listVM.SelectedItems.Item(0))
                End If
                TSB_elimina_tutti.Enabled = listVM.Items.Count > 0
            End If
        End If
    End Sub

    Private Sub TSB_elimina_tutti_Click(sender As Object, e As EventArgs) Handles TSB_elimina_tutti.Click
        Dim esito As MsgBoxResult
        esito = ShowBT_MSGBOX(Me, My.Resources.RisorseBT.VM_Eliminare_Tutti, My.Resources.RisorseBT.Elim_Conferma_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 400, 200, False, "")
        If esito = MsgBoxResult.Ok Then
            listVM.Items.Clear()
            ' The shared variable is given a new empty list rather than cleared, so any other
            ' reference still held to the old list keeps its items.
            ValoriMemorizzatiApplicazione = New List(Of clBT_StoredValue)
            TSB_elimina_tutti.Enabled = False
        End If
    End Sub

    Private Sub TSB_Nuovo_Click(sender As Object, e As EventArgs) Handles TSB_Nuovo.Click
        Try
            Dim frm As New frmEditValoreMem
            ' Topmost windows are lowered before the modal editor opens, and ReTopMostAll restores
            ' them on both the normal and the error path.
            UnTopMostAll()
            frm.ShowDialog(Me)
            If frm.DialogResult = DialogResult.OK Then
                Dim nuovoValore As New clBT_StoredValue
                'devo impostare il tipo
                If frm.rbSVTipoDec.Checked Then
                    nuovoValore.tipo = STRTG_TipoStoredValue.tipo_decimal
                    nuovoValore.valoredec = frm.NUD_SV_Dec.Value
                ElseIf frm.rbSVTipoInt.Checked Then
                    nuovoValore.tipo = STRTG_TipoStoredValue.tipo_integer
                    nuovoValore.valoreint = CInt(frm.NUD_SV_Int.Value)
                ElseIf frm.rbSVTipoSTR.Checked Then
                    nuovoValore.tipo = STRTG_TipoStoredValue.tipo_string
                    nuovoValore.valorestr = frm.txtSVValore.Text
                ElseIf frm.rbSVTipoOdd.Checked Then
                    nuovoValore.tipo = STRTG_TipoStoredValue.tipo_odd
                    ' The odd text is parsed to a decimal and then snapped to the nearest valid
                    ' odd before it is stored.
                    nuovoValore.valoreodd = QuotaValidaPiuVicina(ValoreDecDaTXT(frm.DUD_SVOdd.Text), True)
                ElseIf frm.rbSVDateTime.Checked Then
                    nuovoValore.tipo = STRTG_TipoStoredValue.tipo_datetime
                    nuovoValore.valoredatetime = frm.DateTimePicker1.Value
                End If
                nuovoValore.nota = frm.txtNota.Text
                nuovoValore.nome = frm.txtNome.Text
                ' The modification stamp is local time, and the modifier field is left blank.
                nuovoValore.dataoramod = Now
                nuovoValore.modificatoda = ""

                ValoriMemorizzatiApplicazione.Add(nuovoValore)
                ' The new value is appended first, so CompilaElenco finds no row with its id and
                ' adds one.
                CompilaElenco()

            End If
            ' The dialog is closed and disposed here, because ShowDialog does not dispose it.
            frm.Close()
            frm.Invalidate()
            frm.Dispose()
            ReTopMostAll(Me)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            ReTopMostAll(Me)
        End Try
    End Sub

    Private Sub TSB_Edit_Click(sender As Object, e As EventArgs) Handles TSB_Edit.Click
        Try
            ' Returning before UnTopMostAll means no topmost state has to be restored on this
            ' path.
            If listVM.SelectedItems.Count <> 1 Then Exit Sub
            UnTopMostAll()
            Dim ValoreSel = ValoriMemorizzatiApplicazione.Find(Function(vm) vm.id = listVM.SelectedItems.Item(0).Tag)
            If ValoreSel IsNot Nothing Then
                Dim frm As New frmEditValoreMem
                frm.Text = My.Resources.RisorseBT.VM_Modifica_VM
                frm.txtNome.Text = ValoreSel.nome
                frm.txtNota.Text = ValoreSel.nota
                Select Case ValoreSel.tipo
                    Case STRTG_TipoStoredValue.tipo_decimal
                        frm.rbSVTipoDec.Checked = True
                        frm.NUD_SV_Dec.Value = ValoreSel.valoredec

                    Case STRTG_TipoStoredValue.tipo_integer
                        frm.rbSVTipoInt.Checked = True
                        frm.NUD_SV_Int.Value = ValoreSel.valoreint

                    Case STRTG_TipoStoredValue.tipo_string
                        frm.rbSVTipoSTR.Checked = True
                        frm.txtSVValore.Text = ValoreSel.valorestr

                    Case STRTG_TipoStoredValue.tipo_odd
                        frm.rbSVTipoOdd.Checked = True
                        ' The odd is formatted with "#.##" and BTNUMBERFORMAT so the text can
                        ' match one of the up-down control's items; if it matches none, the
                        ' selection does not change.
                        frm.DUD_SVOdd.SelectedItem = ValoreSel.valoreodd.ToString("#.##", BTNUMBERFORMAT)

                    Case STRTG_TipoStoredValue.tipo_datetime
                        frm.rbSVDateTime.Checked = True
                        frm.DateTimePicker1.Value = ValoreSel.valoredatetime

                    Case Else
                End Select
                ' All type options are disabled, so the branch taken after the dialog always
                ' matches the value's original type and only its contents can change.
                frm.rbSVTipoDec.Enabled = False
                frm.rbSVTipoInt.Enabled = False
                frm.rbSVTipoOdd.Enabled = False
                frm.rbSVTipoSTR.Enabled = False
                frm.rbSVDateTime.Enabled = False
                frm.ShowDialog(Me)
                If frm.DialogResult = DialogResult.OK Then
                    If frm.rbSVTipoDec.Checked Then
                        ValoreSel.tipo = STRTG_TipoStoredValue.tipo_decimal
                        ValoreSel.valoredec = frm.NUD_SV_Dec.Value
                    ElseIf frm.rbSVTipoInt.Checked Then
                        ValoreSel.tipo = STRTG_TipoStoredValue.tipo_integer
                        ValoreSel.valoreint = CInt(frm.NUD_SV_Int.Value)
                    ElseIf frm.rbSVTipoSTR.Checked Then
                        ValoreSel.tipo = STRTG_TipoStoredValue.tipo_string
                        ValoreSel.valorestr = frm.txtSVValore.Text
                    ElseIf frm.rbSVTipoOdd.Checked Then
                        ValoreSel.tipo = STRTG_TipoStoredValue.tipo_odd
                        ValoreSel.valoreodd = QuotaValidaPiuVicina(ValoreDecDaTXT(frm.DUD_SVOdd.Text), True)
                    ElseIf frm.rbSVDateTime.Checked Then
                        ValoreSel.tipo = STRTG_TipoStoredValue.tipo_datetime
                        ValoreSel.valoredatetime = frm.DateTimePicker1.Value
                    End If
                    ValoreSel.nota = frm.txtNota.Text
                    ValoreSel.nome = frm.txtNome.Text
                    ValoreSel.dataoramod = Now
                    ValoreSel.modificatoda = ""
                    ' The edited object is already in the list, so CompilaElenco finds its row by
                    ' id and rewrites the cells.
                    CompilaElenco()
                End If
                frm.Close()
                frm.Invalidate()
                frm.Dispose()
            End If
            ReTopMostAll(Me)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            ReTopMostAll(Me)
        End Try
    End Sub

    Private Sub listVM_DoubleClick(sender As Object, e As EventArgs) Handles listVM.DoubleClick
        ' A double-click on a single selected row runs the same path as the Edit button.
        If listVM.SelectedItems.Count = 1 Then TSB_Edit.PerformClick()
    End Sub

    Private Sub listVM_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles listVM.ItemSelectionChanged
        ' Edit and Delete are enabled only while a row is selected; both handlers still act only
        ' when exactly one row is selected.
        TSB_Elimina.Enabled = listVM.SelectedItems.Count > 0
        TSB_Edit.Enabled = listVM.SelectedItems.Count > 0
    End Sub


End Class
