Imports System.ComponentModel

Public Class frmSelColonne
    ''' <summary>
    ''' Upper limit on rows in lvFormule. FormulaNewEdit checks it before opening the dialog for a
    ''' new formula and refuses once the count has reached it.
    ''' </summary>
    Private Const NUMEROMAXFORMULE As Integer = 30
    ''' <summary>
    ''' Set by LeggiListaConfigMonitor when loading the saved configurations throws, and reset at
    ''' the start of each load. SalvaListaConfigMonitor reads it on closing.
    ''' </summary>
    Private letturaCFGFallita As Boolean = False
    ''' <summary>
    ''' Button images are assigned after InitializeComponent because the controls exist only once it
    ''' has run. The dark-theme setup follows for the same reason.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        BtnDefault.Image = My.Resources.RisorseBT._16_restore_default
        BtnSave.Image = My.Resources.RisorseBT._16_save
        btnUp.Image = My.Resources.RisorseBT._12_up
        BtnDown.Image = My.Resources.RisorseBT._12_down

        BtnDelete.Image = My.Resources.RisorseBT._16_trash
        BtnNewCFG.Image = My.Resources.RisorseBT._16_config_add
        BtnRename.Image = My.Resources.RisorseBT._16_rename


        ' Reading Me.Handle creates the window handle if it does not exist yet, so the dark title
        ' bar can be applied from the constructor. Grid lines are switched off in the dark theme
        ' only.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)


            lvColonneDisponibili.GridLines = False
            lvColonneVisualizzate.GridLines = False
            lvFormule.GridLines = False
        End If
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' The dialog result is set before hiding so a caller of ShowDialog can tell OK from
        ' Cancel. The form is hidden rather than disposed, so its lists and text boxes stay
        ' readable afterwards.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Moves exactly one selected column from the available list to the end of the visible list.
    ''' With no selection or several selected items nothing happens.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If lvColonneDisponibili.SelectedItems.Count = 1 Then
            Dim SelectedIndex As Integer = lvColonneDisponibili.SelectedItems(0).Index
            ' A clone is added because a ListViewItem can belong to only one ListView at a time.
            ' The original is then removed from the source list.
            lvColonneVisualizzate.Items.Add(lvColonneDisponibili.SelectedItems(0).Clone)
            lvColonneDisponibili.SelectedItems(0).Remove()

            ' The same index is selected again, which now points at the row that followed the
            ' moved one, so repeated clicks move consecutive rows. For example, with 5 rows,
            ' moving index 2 leaves 4 rows and selects the new index 2. Moving the last row (index
            ' 4) leaves 4 rows, 4 < 4 fails, and nothing is selected.
            If SelectedIndex < lvColonneDisponibili.Items.Count Then
                lvColonneDisponibili.SelectedIndices.Add(SelectedIndex)
            End If

            ' Header column 1 of each list shows its row count through the N_Colonne format
            ' resource. It has to be rewritten after every move between the lists.
            lvColonneDisponibili.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneDisponibili.Items.Count.ToString)
            lvColonneVisualizzate.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneVisualizzate.Items.Count.ToString)

            ' In the dark theme the area to the right of the last header is painted by
            ' DisegnaOltreHeader, so both lists are forced to repaint after their contents change.
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvColonneDisponibili)
                forzaRidisegnoOltreHeader(lvColonneVisualizzate)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Mirror of btnAdd_Click: moves the one selected visible column back to the end of the
    ''' available list.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If lvColonneVisualizzate.SelectedItems.Count = 1 Then
            Dim SelectedIndex As Integer = lvColonneVisualizzate.SelectedItems(0).Index
            lvColonneDisponibili.Items.Add(lvColonneVisualizzate.SelectedItems(0).Clone)
            lvColonneVisualizzate.SelectedItems(0).Remove()

            ' After the removal the row now at the same index is selected; if the removed row was
            ' the last one, its predecessor is selected instead. For example, with 3 rows,
            ' removing index 2 leaves 2 rows, so index 1 is selected. Removing the only row
            ' selects nothing.
            If SelectedIndex < lvColonneVisualizzate.Items.Count Then
                lvColonneVisualizzate.SelectedIndices.Add(SelectedIndex)
            ElseIf SelectedIndex > 0 Then
                lvColonneVisualizzate.SelectedIndices.Add(SelectedIndex - 1)
            End If

            lvColonneDisponibili.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneDisponibili.Items.Count.ToString)
            lvColonneVisualizzate.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneVisualizzate.Items.Count.ToString)


            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvColonneDisponibili)
                forzaRidisegnoOltreHeader(lvColonneVisualizzate)
            End If


        End If
    End Sub

    ''' <summary>
    ''' Moves the selected visible column one place up. The same item instance is removed and
    ''' reinserted within the same list, so no clone is needed.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If lvColonneVisualizzate.SelectedItems.Count = 1 Then
            Dim lvitem As ListViewItem = lvColonneVisualizzate.SelectedItems(0)
            Dim i As Integer = lvitem.Index
            If i > 0 Then
                lvColonneVisualizzate.Items.Remove(lvitem)
                lvColonneVisualizzate.Items.Insert(i - 1, lvitem)
                ' EnsureVisible scrolls the list so the moved row stays in view. For example, a
                ' row at index 3 lands at index 2.
                lvColonneVisualizzate.Items.Item(i - 1).EnsureVisible()
            Else
                Exit Sub 'l'elemento è già in cima
            End If

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvColonneDisponibili)
                forzaRidisegnoOltreHeader(lvColonneVisualizzate)
            End If
        End If
    End Sub

    Private Sub lvColonneVisualizzate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvColonneVisualizzate.SelectedIndexChanged
        ' Up is enabled only for a single selection that is not the first row, and Down only for a
        ' single selection that is not the last. For example, with 4 rows and index 3 selected, Up
        ' is on and Down is off.
        btnUp.Enabled = (lvColonneVisualizzate.SelectedItems.Count = 1) AndAlso (lvColonneVisualizzate.SelectedItems(0).Index > 0)
        BtnDown.Enabled = (lvColonneVisualizzate.SelectedItems.Count = 1) AndAlso (lvColonneVisualizzate.SelectedItems(0).Index < (lvColonneVisualizzate.Items.Count - 1))
    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click: moves the selected visible column one place down, to index i + 1.
    ''' </summary>
    Private Sub BtnDown_Click(sender As Object, e As EventArgs) Handles BtnDown.Click
        If lvColonneVisualizzate.SelectedItems.Count = 1 Then
            Dim lvitem As ListViewItem = lvColonneVisualizzate.SelectedItems(0)
            Dim i As Integer = lvitem.Index
            If i < (lvColonneVisualizzate.Items.Count - 1) Then
                lvColonneVisualizzate.Items.Remove(lvitem)
                lvColonneVisualizzate.Items.Insert(i + 1, lvitem)
                lvColonneVisualizzate.Items.Item(i + 1).EnsureVisible()
            Else
                Exit Sub 'l'elemento è già in fondo
            End If

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvColonneDisponibili)
                forzaRidisegnoOltreHeader(lvColonneVisualizzate)
            End If
        End If
    End Sub

    Private Sub btnAddTutte_Click(sender As Object, e As EventArgs) Handles btnAddTutte.Click
        ' The loop iterates over a ToList snapshot because items are removed from the list being
        ' enumerated. Each available column is appended to the visible list in its current order,
        ' after the columns already there.
        For Each lvitem In lvColonneDisponibili.Items.Cast(Of ListViewItem).ToList()
            lvColonneVisualizzate.Items.Add(lvitem.Clone)
            lvColonneDisponibili.Items.Remove(lvitem)
        Next
        lvColonneDisponibili.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneDisponibili.Items.Count.ToString)
        lvColonneVisualizzate.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneVisualizzate.Items.Count.ToString)

        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(lvColonneDisponibili)
            forzaRidisegnoOltreHeader(lvColonneVisualizzate)
        End If
    End Sub

    Private Sub BtnRemTutte_Click(sender As Object, e As EventArgs) Handles BtnRemTutte.Click
        ' Same snapshot technique as btnAddTutte_Click, in the opposite direction: every visible
        ' column is appended to the available list.
        For Each lvitem In lvColonneVisualizzate.Items.Cast(Of ListViewItem).ToList()
            lvColonneDisponibili.Items.Add(lvitem.Clone)
            lvColonneVisualizzate.Items.Remove(lvitem)
        Next
        lvColonneDisponibili.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneDisponibili.Items.Count.ToString)
        lvColonneVisualizzate.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneVisualizzate.Items.Count.ToString)

        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(lvColonneDisponibili)
            forzaRidisegnoOltreHeader(lvColonneVisualizzate)
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to the built-in layout. Every entry of MappaColonneMonitor becomes a visible
    ''' column in that collection's enumeration order, the available list ends up empty, the formula
    ''' titles are reset and all formulas are dropped.
    ''' </summary>
    Private Sub BtnDefault_Click(sender As Object, e As EventArgs) Handles BtnDefault.Click


        lvColonneDisponibili.Items.Clear()
        lvColonneVisualizzate.Items.Clear()

        For Each kvp As KeyValuePair(Of String, String) In MappaColonneMonitor
            ' Each row shows the map's value as its text, the description from getDescrFromTag as
            ' a sub-item, and the map key as Tag. The Tag is what gets stored in a saved
            ' configuration.
            Dim item As ListViewItem = lvColonneVisualizzate.Items.Add(kvp.Value)
            ' Turning off UseItemStyleForSubItems lets each sub-item carry its own colours and
            ' font instead of inheriting the row's.
            item.UseItemStyleForSubItems = False
            item.SubItems.Add(getDescrFromTag(kvp.Key))
            item.Tag = kvp.Key
        Next

        txtTitolo1.Text = "Formula 1"
        txtTitolo2.Text = "Formula 2"
        txtTitolo3.Text = "Formula 3"

        lvFormule.Items.Clear()
        ' Index 0 is the placeholder entry added by AggiornaListaCFG. Selecting it raises
        ' SelectedIndexChanged, which disables Save, Rename, Delete and Apply.
        CmbCFGSalvate.SelectedIndex = 0

        If GLOB_ISTEMASCURO Then
            ' Only the lists on the visible tab are repainted: tab 0 holds the two column lists,
            ' and any other tab holds lvFormule.
            If TabControl1.SelectedIndex = 0 Then
                forzaRidisegnoOltreHeader(lvColonneDisponibili)
                forzaRidisegnoOltreHeader(lvColonneVisualizzate)
            Else
                forzaRidisegnoOltreHeader(lvFormule)
            End If
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BtnCancellaFormula.Click
        ' Deletes the selected formula row only when exactly one row is selected.
        If lvFormule.SelectedItems.Count = 1 Then
            lvFormule.Items.Remove(lvFormule.SelectedItems(0))
        End If
    End Sub

    Private Sub BtnInserisciFormula_Click(sender As Object, e As EventArgs) Handles BtnInserisciFormula.Click

        FormulaNewEdit(True)
    End Sub


    ''' <summary>
    ''' Opens frmMonitorFormula either to add a row (nuova = True) or to edit the selected row of
    ''' lvFormule. Each row holds the column number as its text, the market type (or the Qualsiasi
    ''' resource text) in sub-item 1, and the formula text in sub-item 2. SetConfig, BtnNewCFG_Click
    ''' and BtnSave_Click rely on this same layout.
    ''' </summary>
    Private Sub FormulaNewEdit(nuova As Boolean)
        Try
            Dim NuovaFormula As New frmMonitorFormula

            If nuova Then
                If lvFormule.Items.Count = NUMEROMAXFORMULE Then
                    MsgBox(String.Format(My.Resources.RisorseBT.MonitorFormule_MaxNumero, NUMEROMAXFORMULE.ToString), MsgBoxStyle.Critical, My.Resources.RisorseBT.Avvertenza)
                    Exit Sub
                End If
            Else 'edit - Riempio la finestra con i dati della formula selezionata
                ' The row text is converted to an integer and reduced by one to pick the combo
                ' index. For example, a row "3" selects index 2.
                NuovaFormula.cmbColonnaFormula.SelectedIndex = CInt(lvFormule.SelectedItems(0).Text) - 1
                NuovaFormula.txtFormula.Text = lvFormule.SelectedItems(0).SubItems(2).Text

                ' The Qualsiasi text corresponds to index 0 of the market combo; any other market
                ' is selected by value.
                If lvFormule.SelectedItems(0).SubItems(1).Text = My.Resources.RisorseBT.Qualsiasi Then
                    NuovaFormula.cmbTipoMercato.SelectedIndex = 0
                Else
                    NuovaFormula.cmbTipoMercato.SelectedValue = lvFormule.SelectedItems(0).SubItems(1).Text
                End If
            End If


            ' The loop runs while Ripeti is False. Ripeti becomes True on OK or Cancel and goes
            ' back to False on a conflict, which shows the same dialog instance again with the
            ' user's input still in it.
            Dim Ripeti As Boolean = False

            While Not Ripeti
                If NuovaFormula.ShowDialog(Me) = DialogResult.OK Then
                    Ripeti = True

                    ' When the market is Qualsiasi (index 0), any other row for the same column is
                    ' a conflict, whatever its market. In edit mode the row being edited is
                    ' skipped through lvitem.Selected = False.
                    If NuovaFormula.cmbTipoMercato.SelectedIndex = 0 Then
                        For Each lvitem As ListViewItem In lvFormule.Items
                            If (nuova Or (lvitem.Selected = False)) AndAlso lvitem.Text = NuovaFormula.cmbColonnaFormula.SelectedItem Then
                                MsgBox(My.Resources.RisorseBT.MonitorFormule_Conflitto, MsgBoxStyle.Exclamation, My.Resources.RisorseBT.Avvertenza)
                                Ripeti = False
                                Exit For
                            End If
                        Next
                    Else
                        For Each lvitem As ListViewItem In lvFormule.Items
                            ' For a specific market, a row for the same column conflicts if it has
                            ' the same market or if it is Qualsiasi. For example, an existing
                            ' column 2 Qualsiasi row blocks adding column 2 with market X. An
                            ' existing column 2 row with market X still allows column 2 with
                            ' market Y.
                            If (nuova Or (lvitem.Selected = False)) AndAlso (lvitem.Text = NuovaFormula.cmbColonnaFormula.SelectedItem And (lvitem.SubItems(1).Text = NuovaFormula.cmbTipoMercato.SelectedValue Or (lvitem.SubItems(1).Text = My.Resources.RisorseBT.Qualsiasi))) Then
                                'non devo ripetere uno stesso tipo mercato per la stessa colonna
                                MsgBox(My.Resources.RisorseBT.MonitorFormule_Conflitto, MsgBoxStyle.Exclamation, My.Resources.RisorseBT.Avvertenza)
                                Ripeti = False
                                Exit For
                            End If
                        Next
                    End If

                    If Ripeti Then
                        If nuova Then
                            ' The new row is appended, and its sub-items are added in the order
                            ' market then formula, so they occupy indexes 1 and 2 as the rest of
                            ' the form expects.
                            Dim lvitem As ListViewItem = lvFormule.Items.Add(NuovaFormula.cmbColonnaFormula.SelectedItem)
                            lvitem.UseItemStyleForSubItems = False

                            If NuovaFormula.cmbTipoMercato.SelectedIndex = 0 Then
                                lvitem.SubItems.Add(My.Resources.RisorseBT.Qualsiasi)
                            Else
                                lvitem.SubItems.Add(NuovaFormula.cmbTipoMercato.SelectedValue)
                            End If

                            lvitem.SubItems.Add(NuovaFormula.txtFormula.Text)
                        Else
                            ' In edit mode the selected row is updated in place, keeping its
                            ' position in the list.
                            With lvFormule.SelectedItems(0)
                                .Text = NuovaFormula.cmbColonnaFormula.SelectedItem

                                If NuovaFormula.cmbTipoMercato.SelectedIndex = 0 Then
                                    .SubItems(1).Text = My.Resources.RisorseBT.Qualsiasi
                                Else
                                    .SubItems(1).Text = NuovaFormula.cmbTipoMercato.SelectedValue
                                End If

                                .SubItems(2).Text = NuovaFormula.txtFormula.Text

                            End With

                        End If
                    End If

                Else
                    ' Cancel also ends the loop, and lvFormule is left unchanged.
                    Ripeti = True 'esci
                End If
            End While

            ' The dialog instance was only hidden by ShowDialog, so it is closed explicitly once
            ' the loop ends.
            NuovaFormula.Close()

        Catch ex As Exception
            ' Any exception is logged and reported to the user, and the formula list keeps
            ' whatever state it had reached.
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles BtnEditFormula.Click
        ' The edit path of FormulaNewEdit reads SelectedItems(0) without checking, so this
        ' single-selection guard is its precondition.
        If lvFormule.SelectedItems.Count = 1 Then
            FormulaNewEdit(False)
        End If
    End Sub

    ''' <summary>
    ''' Owner-draw handler for the headers of all three lists. The box is shrunk by 2 pixels so both
    ''' the fill and the light-gray border fall inside e.Bounds. Zero-width columns fall back to
    ''' default drawing. On the last column, DisegnaOltreHeader also paints the strip beyond the
    ''' final header. Exceptions are swallowed, so a drawing failure leaves the header partly
    ''' painted rather than stopping the form.
    ''' </summary>
    Private Sub lvColonneDisponibili_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvColonneDisponibili.DrawColumnHeader, lvColonneVisualizzate.DrawColumnHeader, lvFormule.DrawColumnHeader
        Try


            Dim boxRectangle As Rectangle = e.Bounds
            boxRectangle.Width -= 2
            boxRectangle.Height -= 2


            If e.Bounds.Width > 0 Then
                With e.Graphics
                    'sfondo intestazione
                    .FillRectangle(temaSelezionato.brush_listviewSfondoIntestazione, boxRectangle)
                    .DrawRectangle(Pens.LightGray, boxRectangle)
                    .DrawString(e.Header.Text, e.Font, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrato)

                    'se è l'ultima colonna disegno anche oltre l'ultimo header
                    If e.ColumnIndex = sender.Columns.Count - 1 Then DisegnaOltreHeader(sender, e.Bounds)
                End With
            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Rows use default drawing, while every sub-item of the three lists goes through
    ''' lv_DrawSubItemCustom with fixed arguments.
    ''' </summary>
    Private Sub lvFormule_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvColonneDisponibili.DrawItem, lvColonneVisualizzate.DrawItem, lvFormule.DrawItem
        e.DrawDefault = True
    End Sub
    Private Sub lvFormule_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvColonneDisponibili.DrawSubItem, lvColonneVisualizzate.DrawSubItem, lvFormule.DrawSubItem
        lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
    End Sub


    ''' <summary>
    ''' Paints the whole tab strip on each call. The strip background is filled first, then the
    ''' selected tab is highlighted, then each tab gets its 16x16 ImageList1 icon (looked up by its
    ''' ImageKey) 1 pixel inside the tab rectangle.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Try
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
            For i As Integer = 0 To sender.TabPages.Count - 1
                Dim r As Rectangle = sender.GetTabRect(i)
                If sender.SelectedIndex = i Then
                    e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, r)
                End If
                e.Graphics.DrawImage(ImageList1.Images.Item(TabControl1.TabPages.Item(i).ImageKey), r.X + 1, r.Y + 1, 16, 16)
                ' The text is shifted past the icon. For example, a tab rectangle at X = 2 with
                ' width 100 draws its text at X = 22 with width 80.
                r.X += 20
                r.Width -= 20
                e.Graphics.DrawString(sender.TabPages.Item(i).Text, e.Font, temaSelezionato.brush_genericFG, r, GLOB_sf_centrosx)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The list controls on a newly shown tab may not have painted the dark area beyond their
    ''' headers, so they are forced to redraw on each tab switch.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If GLOB_ISTEMASCURO Then
            If TabControl1.SelectedIndex = 0 Then
                forzaRidisegnoOltreHeader(lvColonneDisponibili)
                forzaRidisegnoOltreHeader(lvColonneVisualizzate)
            Else
                forzaRidisegnoOltreHeader(lvFormule)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On first display only the two column lists, which are on the initial tab, are forced to
    ''' repaint.
    ''' </summary>
    Private Sub frmSelColonne_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(lvColonneDisponibili)
            forzaRidisegnoOltreHeader(lvColonneVisualizzate)
        End If
    End Sub

    ''' <summary>
    ''' Maps a column tag to its localized description. Any tag not listed returns an empty string,
    ''' so its row shows a blank description instead of failing. BtnDefault_Click and SetConfig use
    ''' it to fill sub-item 1.
    ''' </summary>
    Public Function getDescrFromTag(coltag As String) As String
        Select Case coltag
            Case "CHDELAY"
                Return My.Resources.RisorseBT.Rit_scommesse
            Case "CHRIS"
                Return My.Resources.RisorseBT.Risultato_attuale
            Case "CHHT"
                Return My.Resources.RisorseBT.RIS_Match_Status_Fine1T
            Case "CHNONABB"
                Return My.Resources.RisorseBT.SC_Non_Abbinate
            Case "CHABBPARZ"
                Return My.Resources.RisorseBT.SC_Abbinate_Parzialmente
            Case "CHABB"
                Return My.Resources.RisorseBT.SC_Abbinate_totalmente
            Case "CHSL"
                Return My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_SL_Trade
            Case "CHTR"
                Return My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_ChiusureTrade
            Case "CHTime"
                Return My.Resources.RisorseBT.TempoPartitaMinuto
            Case "CHBOOKP"
                Return My.Resources.RisorseBT.Percentuale_book_punta
            Case "CHBOOKB"
                Return My.Resources.RisorseBT.Percentuale_book_banca
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Starts a Move drag from either column list, carrying the single selected item under the
    ''' ListViewItem type name. With several items selected, no drag starts.
    ''' </summary>
    Private Sub lvColonneDisponibili_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lvColonneDisponibili.ItemDrag, lvColonneVisualizzate.ItemDrag
        If sender.selecteditems.count = 1 Then
            sender.DoDragDrop(New DataObject("System.Windows.Forms.ListViewItem", sender.selecteditems(0)), DragDropEffects.Move)
        End If
    End Sub
    Private Sub lvColonneVisualizzate_DragEnter(sender As Object, e As DragEventArgs) Handles lvColonneDisponibili.DragEnter, lvColonneVisualizzate.DragEnter
        ' Only data in that same format is accepted, so drops from other sources show the no-drop
        ' cursor.
        If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Handles drops on either column list. If the item is not already in the target list, it is
    ''' moved from the other list. If it is already there, the drop reorders the target list.
    ''' </summary>
    Private Sub lvColonneVisualizzate_DragDrop(sender As Object, e As DragEventArgs) Handles lvColonneVisualizzate.DragDrop, lvColonneDisponibili.DragDrop
        Dim eitem As ListViewItem = CType(e.Data.GetData("System.Windows.Forms.ListViewItem"), ListViewItem)
        Dim eitemEsisteNellaListView = False

        If sender Is lvColonneVisualizzate Then
            If lvColonneVisualizzate.Items.Contains(eitem) Then eitemEsisteNellaListView = True
        Else
            If lvColonneDisponibili.Items.Contains(eitem) Then eitemEsisteNellaListView = True
        End If

        If eitemEsisteNellaListView = False Then
            ' Cursor.Position is in screen coordinates, so it is converted to client coordinates
            ' for HitTest. The hit item is Nothing when the drop lands on empty space below the
            ' rows.
            Dim dropPoint As Point = sender.PointToClient(Cursor.Position)
            Dim dropTarget As ListViewHitTestInfo = sender.HitTest(dropPoint)
            If sender Is lvColonneVisualizzate Then
                ' The item is removed from the source list before it is inserted, because the same
                ' instance cannot belong to two lists. It is placed at the target row's index, or
                ' appended when the drop misses every row.
                lvColonneDisponibili.Items.Remove(eitem)
            Else
                lvColonneVisualizzate.Items.Remove(eitem)
            End If

            If dropTarget.Item Is Nothing Then
                sender.Items.Add(eitem)
            Else
                sender.Items.Insert(dropTarget.Item.Index, eitem)
            End If
        Else
            Dim dropPoint As Point = sender.PointToClient(Cursor.Position)
            Dim dropTarget As ListViewHitTestInfo = sender.HitTest(dropPoint)
            ' A reorder dropped on empty space does nothing.
            If dropTarget.Item Is Nothing Then Exit Sub


            ' Moving up inserts a clone before the target row, and moving down inserts it after.
            ' The original is then removed. With A,B,C,D, dragging A onto C inserts at 3 and
            ' removes A, giving B,C,A,D. Dragging D onto B inserts at 1 and gives A,D,B,C.
            ' Dropping a row on itself takes the else branch and leaves it in place.
            If dropTarget.Item.Index < eitem.Index Then

                sender.Items.Insert(dropTarget.Item.Index, eitem.Clone)

            Else

                sender.Items.Insert(dropTarget.Item.Index + 1, eitem.Clone)

            End If

            sender.Items.Remove(eitem)
        End If

        ' Both counts are refreshed because a cross-list drop changes both lists.
        lvColonneDisponibili.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneDisponibili.Items.Count.ToString)
        lvColonneVisualizzate.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneVisualizzate.Items.Count.ToString)

        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(lvColonneDisponibili)
            forzaRidisegnoOltreHeader(lvColonneVisualizzate)
        End If
    End Sub

    ''' <summary>
    ''' Loads listaCFGMonitor from MonitorCFG.dat in GLOBAL_cartellafilescomuni and rebuilds the
    ''' configuration combo. A missing file gives an empty list.
    ''' </summary>
    Public Sub LeggiListaConfigMonitor()
        Try
            letturaCFGFallita = False
            Dim filedest As String = GLOBAL_cartellafilescomuni & "MonitorCFG.dat"
            If System.IO.File.Exists(filedest) Then
                Dim bf1 As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                ' The BinderTipiConsentiti instance is consulted for each type named in the stream
                ' while the file is deserialized.
                bf1.Binder = New BinderTipiConsentiti
                Using fs1 As New System.IO.FileStream(filedest, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    fs1.Position = 0
                    listaCFGMonitor = bf1.Deserialize(fs1)
                End Using
            Else
                listaCFGMonitor = New List(Of cl_Configurazione_Monitor)
            End If
            AggiornaListaCFG()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' On failure the list is replaced with an empty one so the rest of the form can keep
            ' working. The flag makes the save on closing skip writing while that list stays
            ' empty.
            letturaCFGFallita = True
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            listaCFGMonitor = New List(Of cl_Configurazione_Monitor)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole of listaCFGMonitor to MonitorCFG.dat. The list is serialized into memory
    ''' first, and the file is opened with FileMode.Create (which truncates it) only after
    ''' serialization has succeeded. As a result, an exception during serialization leaves the
    ''' existing file untouched.
    ''' </summary>
    Private Sub SalvaListaConfigMonitor()
        Try

            ' An unreadable file is not replaced by an empty list.
            If letturaCFGFallita AndAlso listaCFGMonitor.Count = 0 Then Exit Sub
            Dim filedest As String = GLOBAL_cartellafilescomuni & "MonitorCFG.dat"

            Dim bf1 As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            Using ms As New System.IO.MemoryStream()
                bf1.Serialize(ms, listaCFGMonitor)
                Using fs1 As New System.IO.FileStream(filedest, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    ms.WriteTo(fs1)
                End Using
            End Using

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub


    ''' <summary>
    ''' Rebinds CmbCFGSalvate. A placeholder with an empty id sits at index 0, followed by one entry
    ''' per configuration in list order, so combo index k (k ≥ 1) shows listaCFGMonitor(k - 1). The
    ''' entries display Description and use idSelezione as the value. Rebinding resets the selection
    ''' to the placeholder.
    ''' </summary>
    Private Sub AggiornaListaCFG()
        Try
            Dim listavalori As New List(Of ElementoComboConTag)
            With listavalori
                .Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.Selezionare & ">", ""))
                For Each config As cl_Configurazione_Monitor In listaCFGMonitor
                    .Add(New ElementoComboConTag(config.nome, config.id))
                Next
            End With

            With CmbCFGSalvate
                .DataSource = listavalori
                .DisplayMember = "Description"
                .ValueMember = "idSelezione"
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current layout under a name entered by the user. An InputBox that is cancelled
    ''' returns an empty string, which skips everything. UnTopMostAll before the prompt is paired
    ''' with ReTopMostAll(Me) on the normal exits.
    ''' </summary>
    Private Sub BtnNewCFG_Click(sender As Object, e As EventArgs) Handles BtnNewCFG.Click
        Try
            Dim nome As String
            UnTopMostAll()
            nome = InputBox(My.Resources.RisorseBT.Configuraz_Colonne_Monitor_Nuova, My.Resources.RisorseBT.Configuraz_Colonne_Monitor_Nuova_Titolo)
            If nome.Length > 0 Then
                Dim Esiste As Boolean = False
                If listaCFGMonitor.Find(Function(f) f.nome = nome) IsNot Nothing Then
                    ' When the name already exists, the existing entry is overwritten only if the
                    ' dialog returns vbOK; otherwise the method exits.
                    If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.File_Opzioni_Esiste_Gia, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = vbOK Then
                        Esiste = True
                    Else
                        ReTopMostAll(Me)
                        Exit Sub
                    End If

                End If

                Dim config As cl_Configurazione_Monitor
                If Esiste Then
                    config = listaCFGMonitor.Find(Function(f) f.nome = nome)
                Else
                    config = New cl_Configurazione_Monitor
                End If

                ' The visible columns are captured as their Tag values in display order, together
                ' with the three titles and every formula row converted to cl_FormulaMonitor.
                config.nome = nome
                config.listaColVis = New List(Of String)

                For Each lvitem As ListViewItem In lvColonneVisualizzate.Items
                    config.listaColVis.Add(lvitem.Tag)
                Next

                config.titoloFormula1 = txtTitolo1.Text
                config.titoloFormula2 = txtTitolo2.Text
                config.titoloFormula3 = txtTitolo3.Text

                If config.formule IsNot Nothing Then config.formule.Clear()
                For Each lvitemformula As ListViewItem In lvFormule.Items
                    Dim formula As New cl_FormulaMonitor
                    ' CInt converts the column number held as text in the row back to an integer.
                    formula.colonna = CInt(lvitemformula.Text)
                    formula.tipomercato = lvitemformula.SubItems(1).Text
                    formula.formula = lvitemformula.SubItems(2).Text

                    config.formule.Add(formula)
                Next
                If Not Esiste Then
                    listaCFGMonitor.Add(config)
                End If

                AggiornaListaCFG()
                ' A new configuration was appended to listaCFGMonitor, so after rebinding it is
                ' the last combo item.
                CmbCFGSalvate.SelectedIndex = CmbCFGSalvate.Items.Count - 1
            End If
            ReTopMostAll(Me)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub CmbCFGSalvate_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbCFGSalvate.DrawItem
        BT_COMBO_DrawItem2(sender, e)
    End Sub

    ''' <summary>
    ''' Deletes the selected saved configuration after confirmation. The placeholder at index 0 is
    ''' never deleted. The change stays in memory until the form's Closing handler writes the file.
    ''' </summary>
    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles BtnDelete.Click
        Try
            If CmbCFGSalvate.SelectedIndex > 0 Then
                If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Configuraz_Colonne_Monitor_Elimina, CStr(vbCrLf & "<") & CmbCFGSalvate.SelectedItem.Description & vbCrLf), My.Resources.RisorseBT.Configuraz_Colonne_Monitor_Elimina_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = vbOK Then
                    ' The list is scanned through a ToList snapshot so Remove is safe during the
                    ' loop. Only the first configuration with a matching id is removed.
                    For Each item In listaCFGMonitor.ToList
                        If item.id = CmbCFGSalvate.SelectedItem.idSelezione Then
                            listaCFGMonitor.Remove(item)
                            Exit For
                        End If
                    Next
                    AggiornaListaCFG()
                End If

            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Renames the selected configuration. The trimmed name must be non-empty and must not match
    ''' the name of any configuration, including the selected one.
    ''' </summary>
    Private Sub BtnRename_Click(sender As Object, e As EventArgs) Handles BtnRename.Click
        Try
            If CmbCFGSalvate.SelectedIndex > 0 Then
                Dim nome As String
                UnTopMostAll()
                nome = InputBox(String.Format(My.Resources.RisorseBT.Configuraz_Colonne_Monitor_Rinomina, CStr(vbCrLf & "<") & CmbCFGSalvate.SelectedItem.Description & ">"), My.Resources.RisorseBT.Configuraz_Colonne_Monitor_Rinomina_Titolo, CmbCFGSalvate.SelectedItem.Description)
                If nome.Trim.Length > 0 Then
                    If listaCFGMonitor.Find(Function(f) f.nome = nome) IsNot Nothing Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Configuraz_Colonne_Monitr_EsisteGia, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 300, 200, True, "")
                        ReTopMostAll(Me)
                        Exit Sub
                    End If

                    Dim config As cl_Configurazione_Monitor
                    ' SelectedValue is the idSelezione of the bound item, because AggiornaListaCFG
                    ' sets it as ValueMember.
                    config = listaCFGMonitor.Find(Function(f) f.id = CmbCFGSalvate.SelectedValue)
                    If config IsNot Nothing Then
                        config.nome = nome
                        ' The bound item's description is updated in place and the combo
                        ' invalidated so the owner-drawn text is repainted. The combo is not
                        ' rebound, so the selection is kept.
                        CmbCFGSalvate.Items.Item(CmbCFGSalvate.SelectedIndex).description = ""
                        CmbCFGSalvate.Items.Item(CmbCFGSalvate.SelectedIndex).description = nome
                        CmbCFGSalvate.Invalidate()
                    End If
                End If
                ReTopMostAll(Me)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Closing is the only point where listaCFGMonitor is written to disk, so new, overwritten,
    ''' renamed and deleted configurations are persisted here.
    ''' </summary>
    Private Sub frmSelColonne_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        SalvaListaConfigMonitor()
    End Sub

    Private Sub CmbCFGSalvate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCFGSalvate.SelectedIndexChanged
        Try

            ' Save, Rename, Delete and Apply are enabled only for a real configuration, never for
            ' the placeholder at index 0.
            BtnSave.Enabled = CmbCFGSalvate.SelectedIndex > 0
            BtnRename.Enabled = CmbCFGSalvate.SelectedIndex > 0
            BtnDelete.Enabled = CmbCFGSalvate.SelectedIndex > 0
            BtnApplica.Enabled = CmbCFGSalvate.SelectedIndex > 0

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Fills the form from outside. Hidden tags go to the available list and visible tags go to the
    ''' visible list in the given order, each shown with its MappaColonneMonitor text. Formula rows
    ''' are rebuilt with the column number as text, then market, then formula. The combo selection
    ''' is not touched.
    ''' </summary>
    Public Sub SetConfig(listaTAGColonneVis As List(Of String), listaTAGColonneNascoste As List(Of String), titoloFormula1 As String, titoloFormula2 As String, titoloFormula3 As String, listaformule As List(Of cl_FormulaMonitor))
        lvColonneDisponibili.Items.Clear()
        For Each colTag As String In listaTAGColonneNascoste
            Dim item As ListViewItem = lvColonneDisponibili.Items.Add(MappaColonneMonitor(colTag))
            item.UseItemStyleForSubItems = False
            item.SubItems.Add(getDescrFromTag(colTag))
            item.Tag = colTag
        Next

        lvColonneVisualizzate.Items.Clear()
        For Each colTag As String In listaTAGColonneVis
            Dim item As ListViewItem = lvColonneVisualizzate.Items.Add(MappaColonneMonitor(colTag))
            item.UseItemStyleForSubItems = False
            item.SubItems.Add(getDescrFromTag(colTag))
            item.Tag = colTag
        Next

        lvColonneDisponibili.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneDisponibili.Items.Count.ToString)
        lvColonneVisualizzate.Columns(1).Text = String.Format(My.Resources.RisorseBT.N_Colonne, lvColonneVisualizzate.Items.Count.ToString)

        txtTitolo1.Text = titoloFormula1
        txtTitolo2.Text = titoloFormula2
        txtTitolo3.Text = titoloFormula3

        lvFormule.Items.Clear()
        For Each formula As cl_FormulaMonitor In listaformule
            Dim lvitem As ListViewItem = lvFormule.Items.Add(formula.colonna.ToString)
            lvitem.UseItemStyleForSubItems = False
            lvitem.SubItems.Add(formula.tipomercato)
            lvitem.SubItems.Add(formula.formula)
        Next
    End Sub

    ''' <summary>
    ''' Loads the selected configuration into the form without saving anything.
    ''' </summary>
    Private Sub BtnApplica_Click(sender As Object, e As EventArgs) Handles BtnApplica.Click
        Try
            Dim config As cl_Configurazione_Monitor
            config = listaCFGMonitor.Find(Function(f) f.id = CmbCFGSalvate.SelectedValue)

            If config IsNot Nothing Then
                Dim colonnetoglere As New List(Of String)

                ' Every map key not in listaColVis becomes a hidden column. For example, with keys
                ' A,B,C,D and listaColVis [C,A], the visible list shows C,A and the available list
                ' shows B,D.
                For Each kvp As KeyValuePair(Of String, String) In MappaColonneMonitor
                    If Not config.listaColVis.Contains(kvp.Key) Then
                        colonnetoglere.Add(kvp.Key)
                    End If
                Next

                SetConfig(config.listaColVis, colonnetoglere, config.titoloFormula1, config.titoloFormula2, config.titoloFormula3, config.formule)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, overwrites the selected configuration with the current visible columns,
    ''' titles and formulas. As with the other edits, the file is written only when the form closes.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            If CmbCFGSalvate.SelectedIndex > 0 Then
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Configuraz_Colonne_Monitor_Salva & vbCrLf & vbCrLf & "<" & CmbCFGSalvate.SelectedItem.Description & ">", My.Resources.RisorseBT.Configuraz_Colonne_Monitor_Salva_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = vbOK Then
                    Dim config As cl_Configurazione_Monitor
                    config = listaCFGMonitor.Find(Function(f) f.id = CmbCFGSalvate.SelectedItem.idSelezione)

                    If config IsNot Nothing Then
                        ' A fresh list is assigned so the visible tags replace the old ones
                        ' entirely, keeping their display order.
                        config.listaColVis = New List(Of String)

                        For Each lvitem As ListViewItem In lvColonneVisualizzate.Items
                            config.listaColVis.Add(lvitem.Tag)
                        Next

                        config.titoloFormula1 = txtTitolo1.Text
                        config.titoloFormula2 = txtTitolo2.Text
                        config.titoloFormula3 = txtTitolo3.Text

                        If config.formule IsNot Nothing Then config.formule.Clear()
                        For Each lvitemformula As ListViewItem In lvFormule.Items
                            Dim formula As New cl_FormulaMonitor
                            formula.colonna = CInt(lvitemformula.Text)
                            formula.tipomercato = lvitemformula.SubItems(1).Text
                            formula.formula = lvitemformula.SubItems(2).Text

                            config.formule.Add(formula)
                        Next
                    End If


                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub lvColonneDisponibili_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvColonneDisponibili.SelectedIndexChanged
    End Sub
End Class
