' Custom drawing and input handling for the form's event, market, favourites and over/under list
' views. SR_SetColonneRisAttive adds or removes the result, match-time and tipster columns and
' moves the event name between subitem 3 and COLEVENTINMERCATI; the lvEventi subitem painter reads
' those same column positions. The header painter is shared by four lists. The subitem painters
' choose a drawing mode for each column, pass most cells to lv_DrawSubItemCustom, and overlay
' 16-pixel icons chosen by letters in Tag strings. The hovered-row fields (m_RigaEvidEventi,
' m_RigaEvidMercati) and the left mouse button decide whether a button cell looks normal, hot or
' pressed.
Imports SyriRen.modMain
Imports System.Drawing.Drawing2D
Imports System.Web
Imports System.Windows.Forms.VisualStyles
Imports Betfair.ESASwagger.Model
Imports Betfair.ESAClient.Protocol
Imports System.Runtime.CompilerServices

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form


#Disable Warning IDE1006 ' Stili di denominazione
#Enable Warning IDE1006 ' Stili di denominazione

    ''' <summary>
    ''' Selects the row that GetLVItembyTag finds for idevento: it switches to the first tab, clears
    ''' the old selection so that only this row ends up selected, scrolls the row into view, focuses
    ''' it and gives the list keyboard focus. If no row is found, nothing changes.
    ''' </summary>
    Public Sub SR_SelezionaEventoInLista(idevento As String)
        Try
            Dim lvi As ListViewItem = GetLVItembyTag(lvEventi, idevento)
            If lvi IsNot Nothing Then
                TabControl1.SelectedIndex = 0
                lvEventi.SelectedItems.Clear()
                lvi.EnsureVisible()
                lvi.Selected = True
                lvEventi.FocusedItem = lvi
                lvEventi.Select()
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                          String.Join(",", currentMethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Shows the result and match-time columns (attive True) or hides them. Inserting them at
    ''' positions 3 and 4 moves the event-name column to the right, so the event text is copied from
    ''' subitem 3 to COLEVENTINMERCATI. For sport "1" a tipster column also goes in at 5, putting
    ''' the event at 6; other sports use 5. Column widths are saved when a column is removed and
    ''' restored when it is inserted.
    ''' </summary>
    Public Sub SR_SetColonneRisAttive(attive As Boolean)
        Try
            If attive Then
                ' Set only when the columns were just inserted, so a second call with True does
                ' not move the event text again.
                Dim esito_partita As Boolean = False
                If lvEventi.Columns.Contains(CHRisultato) = False Then

                    lvEventi.Columns.Insert(3, CHRisultato)
                    lvEventi.Columns.Insert(4, CHTempoPartita)
                    CHTempoPartita.Width = colTimeWidth
                    CHRisultato.Width = colRisWidth
                    esito_partita = True
                    ' Only sport id "1" gets the tipster column, which shifts the event column
                    ' from 5 to 6.
                    If m_idsport = "1" Then ' calcio
                        If Not lvEventi.Columns.Contains(CHTipster) Then
                            lvEventi.Columns.Insert(5, CHTipster)
                            CHTipster.Width = colTipsterWidth
                            COLEVENTINMERCATI = 6
                        End If
                    Else
                        ' For any other sport a tipster column left from earlier is removed, and
                        ' its width is kept for the next time it is shown.
                        If lvEventi.Columns.Contains(CHTipster) Then
                            colTipsterWidth = CHTipster.Width
                            lvEventi.Columns.Remove(CHTipster)
                        End If
                        COLEVENTINMERCATI = 5
                    End If
                End If
                ' Spostiamo il nome dell'evento in nuova posizione
                For Each lvi As ListViewItem In lvEventi.Items
                    ' Pads every row with empty subitems up to the column count, so reading index
                    ' COLEVENTINMERCATI (5 or 6) cannot go out of range.
                    While lvi.SubItems.Count < lvEventi.Columns.Count
                        lvi.SubItems.Add("")
                    End While
                    If esito_partita Then
                        lvi.SubItems(COLEVENTINMERCATI).Text = lvi.SubItems(3).Text
                        lvi.SubItems(3).Text = ""
                    End If

                Next

            Else
                ' On hide, the widths are stored first so the next show restores them. The event
                ' text is copied back to subitem 3 only for rows with enough subitems.
                If lvEventi.Columns.Contains(CHRisultato) Then
                    colRisWidth = CHRisultato.Width
                    colTimeWidth = CHTempoPartita.Width
                    lvEventi.Columns.Remove(CHRisultato)
                    lvEventi.Columns.Remove(CHTempoPartita)
                    If lvEventi.Columns.Contains(CHTipster) Then
                        colTipsterWidth = CHTipster.Width
                        lvEventi.Columns.Remove(CHTipster)
                    End If
                    For Each lvi As ListViewItem In lvEventi.Items
                        If lvi.SubItems.Count > COLEVENTINMERCATI Then
                            lvi.SubItems(3).Text = lvi.SubItems(COLEVENTINMERCATI).Text
                        End If
                    Next
                    ' Reset only after the copy loop, because that loop still reads the old index.
                    COLEVENTINMERCATI = 3
                End If
            End If
            ' Every subitem's background is reset to the theme colour in both directions, so cells
            ' keep no colour left from their previous column.
            For Each lvi As ListViewItem In lvEventi.Items
                For Each siv As ListViewItem.ListViewSubItem In lvi.SubItems
                    siv.BackColor = temaSelezionato.listvwSfondo
                Next
            Next

            ' Once the columns have changed, the flag is stored. In the dark theme the area to the
            ' right of the headers is repainted explicitly.
            m_colonneRisultatiAttive = attive
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvEventi)
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                          String.Join(",", currentMethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
#Disable Warning BC42105 ' Il valore della funzione non è in tutti i percorsi del codice
    ''' <summary>
    ''' Paints the headers of all four lists. The fill and border use a rectangle 2 pixels smaller
    ''' than the bounds so the border stays inside the header, while the text is centred over the
    ''' full bounds. The last column also calls DisegnaOltreHeader for the strip beyond the headers.
    ''' Columns with zero width fall back to default drawing.
    ''' </summary>
    Private Sub lvEventi_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvEventi.DrawColumnHeader, lvMercati.DrawColumnHeader, lvPreferiti.DrawColumnHeader, lvOverUnder.DrawColumnHeader
        Try
            Dim boundsridotto As New Rectangle(0, 0, 0, 0)
            boundsridotto = e.Bounds
            boundsridotto.Width -= 2
            boundsridotto.Height -= 2
            If e.Bounds.Width > 0 Then
                e.Graphics.FillRectangle(temaSelezionato.brush_listviewSfondoIntestazione, boundsridotto)
                e.Graphics.DrawRectangle(Pens.LightGray, boundsridotto)
                e.Graphics.DrawString(e.Header.Text, e.Font, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrato)
                If e.ColumnIndex = sender.Columns.Count - 1 Then
                    DisegnaOltreHeader(sender, e.Bounds)
                End If
                If m_listaMarketTypesSel IsNot Nothing AndAlso (m_listaMarketTypesSel.Count > 0 And sender Is lvMercati And e.ColumnIndex = 0) Then
                    ' Filter icon on lvMercati column 0 while a market-type filter list holds
                    ' entries, centred in the header: bounds 40×20 give the point (12,2).
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_filtro, New Point(CInt((e.Bounds.Width - 16) / 2), CInt((e.Bounds.Height - 16) / 2)))
                End If
            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                          String.Join(",", currentMethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
#Enable Warning BC42105 ' Il valore della funzione non è in tutti i percorsi del codice


    ''' <summary>
    ''' Nothing is drawn at item level; lvEventi_DrawSubItem paints every cell.
    ''' </summary>
    Private Sub lvEventi_DrawItem(sender As Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lvEventi.DrawItem
        e.DrawDefault = False
    End Sub

    ''' <summary>
    ''' Chooses how each lvEventi cell is drawn. Subitem 2 gets icons taken from the letters in
    ''' subitem 1's Tag. Subitem 5 is drawn as a button while the tipster column exists. Subitem 3's
    ''' last flag depends on how recent the time in its Tag is. All other cells use the sixth
    ''' argument True.
    ''' </summary>
    Private Sub lvEventi_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvEventi.DrawSubItem

        Try


            ' Draw each subitem according to custom settings.
            If e.SubItem Is e.Item.SubItems(2) Then
                lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
                Dim offsetx As Integer = 0
                ' Subitem 1's Tag must be set, because ToString is called on it. Icons stack
                ' leftwards from the right edge: with Tag "VT", the tv icon goes at right−16 and
                ' the signal icon at right−32.
                If e.Item.SubItems(1).Tag.ToString.Contains("V") Then
                    offsetx += 16
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_tv, e.Bounds.X + e.Bounds.Width - offsetx, e.Bounds.Y, 16, 16)
                End If
                If e.Item.SubItems(1).Tag.ToString.Contains("T") Then
                    offsetx += 16
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_segnale, e.Bounds.X + e.Bounds.Width - offsetx, e.Bounds.Y, 16, 16)
                End If
            ElseIf lvEventi.Columns.Contains(CHTipster) AndAlso e.Item.SubItems.Count > 4 AndAlso Not e.Item.SubItems(5) Is Nothing AndAlso e.SubItem Is e.Item.SubItems(5) Then
                ' An empty tag means no tipster entry, so the cell is drawn as plain text. A
                ' non-empty tag makes it a button.
                If e.SubItem.Tag <> "" Then
                    ' On the hovered row the button looks pressed while the left button is held
                    ' and hot otherwise. Rows that are not hovered show a normal button.
                    If m_RigaEvidEventi = e.ItemIndex Then
                        If Control.MouseButtons.HasFlag(MouseButtons.Left) Then
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, PushButtonState.Pressed)
                            e.Graphics.DrawString(e.SubItem.Text, lvEventi.Font, Brushes.White, e.Bounds, modMain.GLOB_sf_centrato)
                        Else
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, PushButtonState.Hot)
                            e.Graphics.DrawString(e.SubItem.Text, lvEventi.Font, Brushes.Blue, e.Bounds, modMain.GLOB_sf_centrato)
                        End If
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, PushButtonState.Normal)
                        e.Graphics.DrawString(e.SubItem.Text, lvEventi.Font, SystemBrushes.ControlText, e.Bounds, modMain.GLOB_sf_centrato)
                    End If
                Else
                    lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
                End If
                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If
            ElseIf e.SubItem Is e.Item.SubItems(3) Then
                ' The Tag holds a time, and the last flag is True for under 5 seconds after it. A
                ' tag of 12:00:00 redrawn at 12:00:03 gives 3 < 5, so True; at 12:00:06 the flag
                ' is False.
                lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, (e.SubItem.Tag IsNot Nothing AndAlso (Now - CDate(e.SubItem.Tag)).TotalSeconds < 5))
            Else
                lv_DrawSubItemCustom(sender, e, True, False, 0, True, False, False)
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                          String.Join(",", currentMethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

    ''' <summary>
    ''' Items use default drawing; only the subitems are painted by hand.
    ''' </summary>
    Private Sub lvPreferiti_DrawItem(sender As Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lvPreferiti.DrawItem
        e.DrawDefault = True
    End Sub

    Private Sub lvPreferiti_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvPreferiti.DrawSubItem

        Try


            ' Draw each subitem according to custom settings.
            If e.SubItem Is e.Item.SubItems(1) Then
                ' For a "video" row the text starts 3 pixels in from the left, and the tv icon is
                ' placed flush with the right edge. The highlight colours are used only when the
                ' row is selected and the list has focus.
                If e.Item.SubItems(1).Tag = "video" Then
                    If e.Item.Selected And lvPreferiti.Focused Then
                        e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                        e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, SystemBrushes.HighlightText, e.SubItem.Bounds.Location.X + 3, e.SubItem.Bounds.Location.Y)
                    Else
                        e.DrawBackground()
                        ' A new brush is created in the subitem's fore colour on each paint and
                        ' disposed at the end of the Using block.
                        Using br As New SolidBrush(e.SubItem.ForeColor)
                            e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, br, e.SubItem.Bounds.Location.X + 3, e.SubItem.Bounds.Location.Y)
                        End Using
                    End If
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_tv, e.Bounds.X + e.Bounds.Width - 16, e.Bounds.Y, 16, 16)
                Else
                    ' Subitem 1 without the "video" tag is drawn the same way as every other
                    ' column.
                    lv_DrawSubItemCustom(sender, e, True, False, 0, True, False, False)
                End If

            Else
                lv_DrawSubItemCustom(sender, e, True, False, 0, True, False, False)
            End If

        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                          String.Join(",", currentMethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub lvMercati_DrawItem(sender As Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lvMercati.DrawItem
        e.DrawDefault = True
    End Sub

#Disable Warning BC42105 ' Il valore della funzione non è in tutti i percorsi del codice
    ''' <summary>
    ''' Column 0 is a button that shows the market image, or "&gt;" when there is none. On the
    ''' hovered row with the left button held, the pressed button always shows a white "&gt;", never
    ''' the image. Column 2 gets status icons, and the remaining columns go to lv_DrawSubItemCustom.
    ''' </summary>
    Private Sub lvMercati_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvMercati.DrawSubItem


        Try


            ' Draw each subitem according to custom settings.
            If e.ColumnIndex = 0 Then

                ' Subitem 0's Tag is comma-separated: part 0 picks the image here, and part 1 is
                ' read as the event id in BtnAddMonitor_Click.
                Dim imgmkt As Image = getImageMarket(e.SubItem.Tag.Split(",")(0))

                If m_RigaEvidMercati = e.ItemIndex Then
                    If Control.MouseButtons.HasFlag(MouseButtons.Left) Then
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, PushButtonState.Pressed)
                        e.Graphics.DrawString(">", lvMercati.Font, Brushes.White, e.Bounds, modMain.GLOB_sf_centrato)
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, PushButtonState.Hot)
                        If imgmkt IsNot Nothing Then
                            ' Centres the 16-pixel image: with a width of 50, X+17.
                            e.Graphics.DrawImage(imgmkt, e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16)
                        Else
                            e.Graphics.DrawString(">", lvMercati.Font, Brushes.Blue, e.Bounds, modMain.GLOB_sf_centrato)
                        End If

                    End If
                Else
                    ButtonRenderer.DrawButton(e.Graphics, e.Bounds, PushButtonState.Normal)
                    If imgmkt IsNot Nothing Then
                        e.Graphics.DrawImage(imgmkt, e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16)
                    Else
                        e.Graphics.DrawString(">", lvMercati.Font, Brushes.Black, e.Bounds, modMain.GLOB_sf_centrato)
                    End If
                End If
            ElseIf e.ColumnIndex = 2 Then
                ' Icons go in three fixed 16-pixel slots at offsets 1, 17 and 34.
                lv_DrawSubItemCustom(sender, e, True, True, 51, False, False, False)
                If e.SubItem.Tag IsNot Nothing Then
                    ' The first slot shows "M" in preference to "S". "P" and "T" are checked
                    ' separately, so a Tag can show up to three icons.
                    If e.SubItem.Tag.Contains("M") Then
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_monitor, e.Bounds.X + 1, e.Bounds.Y, 16, 16)
                    ElseIf e.SubItem.Tag.Contains("S") Then
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_automazione_play, e.Bounds.X + 1, e.Bounds.Y, 16, 16)
                    End If
                    If e.SubItem.Tag.Contains("P") Then
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_pref, e.Bounds.X + 17, e.Bounds.Y, 16, 16)
                    End If
                    If e.SubItem.Tag.Contains("T") Then
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_segnale, e.Bounds.X + 34, e.Bounds.Y, 16, 16)
                    End If
                End If
            Else
                ' The third argument is True only for the two minimum-price columns and column 1.
                lv_DrawSubItemCustom(sender, e, True, e.ColumnIndex = COLONNAMKTMINBANCA Or e.ColumnIndex = COLONNAMKTMINPUNTA Or e.ColumnIndex = 1, 0, False, False, False)
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                          String.Join(",", currentMethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
#Enable Warning BC42105 ' Il valore della funzione non è in tutti i percorsi del codice

    ''' <summary>
    ''' Invalidating on every press lets the pressed and hot button states repaint at once. A right
    ''' click opens the market-type menu unless modotodays is set.
    ''' </summary>
    Private Sub lvMercati_MouseDown(sender As Object, e As MouseEventArgs) Handles lvMercati.MouseDown
        lvMercati.Invalidate()
        If e.Button = MouseButtons.Right And Not modotodays Then
            ContextMenu_TipiMKT.Show(Control.MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Builds one clSimpleMarketIDS per selected row. The event id is part 1 of subitem 0's Tag,
    ''' the market id is the item Tag, and the event description is subitem 1's Tag, or the group
    ''' header in modotodays mode. With no rows selected, AddMarketsToMonitor is not called.
    ''' </summary>
    Private Sub BtnAddMonitor_Click(sender As Object, e As EventArgs) Handles BtnAddMonitor.Click
        Try
            Dim list As New List(Of clSimpleMarketIDS)
            For Each lvi As ListViewItem In lvMercati.SelectedItems
                Dim iddeventomercato As String = lvi.SubItems(0).Tag
                iddeventomercato = iddeventomercato.Split(",")(1)
                Dim evento As New clSimpleMarketIDS With {
                    .idevento = iddeventomercato, .idmercato = lvi.Tag, .descr_evento = lvi.SubItems(1).Tag, .descr_mercato = lvi.SubItems(2).Text, .idSport = m_idsport
                }
                If modotodays Then
                    evento.descr_evento = lvi.Group.Header
                End If
                list.Add(evento)
            Next
            If list.Count > 0 Then
                AddMarketsToMonitor(Me, list, False, False)
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name,
                          String.Join(",", currentMethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the sort order of the clicked column: None or Descending becomes Ascending, and
    ''' Ascending becomes Descending.
    ''' </summary>
    Private Sub lvPreferiti_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvPreferiti.ColumnClick
        If ordinamento_LVPreferiti(e.Column) = SortOrder.Descending Or ordinamento_LVPreferiti(e.Column) = SortOrder.None Then
            ordinamento_LVPreferiti(e.Column) = SortOrder.Ascending
        Else
            ordinamento_LVPreferiti(e.Column) = SortOrder.Descending
        End If

        ' Create the ListViewItemComparer.
        Dim clsListViewItemComparer As clsListViewItemComparer = New clsListViewItemComparer(e.Column)
        ' Column 1 is compared as a date; the other columns are not.
        clsListViewItemComparer.isDate = e.Column = 1
        clsListViewItemComparer.sortOrder = ordinamento_LVPreferiti(e.Column)
        ' Assign the ListViewItemComparer to the ListView.
        lvPreferiti.ListViewItemSorter = clsListViewItemComparer
        lvPreferiti.Sort()
        ' The sorter is cleared after sorting, so later inserts and edits do not re-sort the list
        ' automatically.
        lvPreferiti.ListViewItemSorter = Nothing
    End Sub

    ''' <summary>
    ''' Any key press updates the last-activity time. Delete acts only while BtnElimina is enabled,
    ''' so the keyboard follows the button's availability.
    ''' </summary>
    Private Sub lvPreferiti_KeyUp(sender As Object, e As KeyEventArgs) Handles lvPreferiti.KeyUp
        modMain.LASTACTIVITYTIME = Now
        If e.KeyCode = Keys.Delete Then
            If BtnElimina.Enabled Then
                BtnElimina.PerformClick()
            End If
        End If
    End Sub

End Class
