' Shows a list of items with search and statistics tabs, and keeps four list views sortable and
' themed. Clicking a column header sorts that list, with each column switching direction on every
' click; the main list is then renumbered by position. Typing in either search box copies matching
' rows from the main list into the results list. Closing only hides the form and saves the
' always-on-top choice, which is read back on load. In dark mode, theme colours, a custom header
' renderer and forced redraws keep the lists painted after tab changes and resizes.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmTerminate
    ''' <summary>
    ''' Last sort direction per column index of each list; None means not sorted yet, so the first
    ''' click sorts ascending.
    ''' </summary>
    Private ordinamento_LVTerminate As SortOrder() = Enumerable.Repeat(Of SortOrder)(SortOrder.None, 6).ToArray
    Private ordinamento_LVstatris As SortOrder() = Enumerable.Repeat(Of SortOrder)(SortOrder.None, 3).ToArray
    Private ordinamento_LVstatsegni As SortOrder() = Enumerable.Repeat(Of SortOrder)(SortOrder.None, 3).ToArray

    Public Sub New()
        InitializeComponent()
        TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost
        If GLOB_ISTEMASCURO Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            ' The icon is inverted only in dark mode, so it stays visible on the dark toolbar.
            TSB_OnTop.Image = InvertImageColors(TSB_OnTop.Image)

        End If
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Me.ToolStrip1.Renderer = New clBTRender()
    End Sub
    Private Sub frmTerminate_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        scriviChiaveINI("TopMostForms", "LapsedEvents", IIf(Me.TSB_OnTop.Checked, "1", "0"))
        ' Cancelling the close keeps this instance alive, so the form can be shown again with its
        ' lists intact.
        Me.Hide()
        e.Cancel = True
    End Sub

    Private Sub frmTerminate_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The stored value, "0" if missing, is converted to the check state, and the form's
        ' TopMost follows it.
        Me.TSB_OnTop.Checked = leggiChiaveINI("TopMostForms", "LapsedEvents", "0")
        Me.TopMost = TSB_OnTop.Checked
    End Sub

    Private Sub lvTerminate_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvTerminate.ColumnClick
        Dim sort_order_new As New clsListViewItemComparer(e.Column)
        ' Column 1 is the only column flagged as a date for the comparer.
        sort_order_new.isDate = (e.Column = 1)
        ' Direction toggle: None or Descending becomes Ascending, and Ascending becomes
        ' Descending.
        If ordinamento_LVTerminate(e.Column) = SortOrder.Descending Or ordinamento_LVTerminate(e.Column) = SortOrder.None Then
            ordinamento_LVTerminate(e.Column) = SortOrder.Ascending
        Else
            ordinamento_LVTerminate(e.Column) = SortOrder.Descending
        End If
        sort_order_new.sortOrder = ordinamento_LVTerminate(e.Column)
        Me.lvTerminate.ListViewItemSorter = sort_order_new
        Me.lvTerminate.Sort()
        ' The sorter is cleared after a single sort, so items added later are not re-sorted
        ' automatically.
        Me.lvTerminate.ListViewItemSorter = Nothing
        'Riorganizzo la posizione
        Dim i As Integer = 1
        While i <= Me.lvTerminate.Items.Count
            Me.lvTerminate.Items(i - 1).Text = i.ToString
            i += 1
        End While

    End Sub

    Private Sub lvstatris_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvstatris.ColumnClick
        Dim sort_order_new As New clsListViewItemComparer(e.Column)
        ' Columns 1 and 2 are flagged as decimal values, so the comparer can order them by number.
        sort_order_new.isDecimal = ((e.Column = 1) Or (e.Column = 2))
        If ordinamento_LVstatris(e.Column) = SortOrder.Descending Or ordinamento_LVstatris(e.Column) = SortOrder.None Then
            ordinamento_LVstatris(e.Column) = SortOrder.Ascending
        Else
            ordinamento_LVstatris(e.Column) = SortOrder.Descending
        End If
        sort_order_new.sortOrder = ordinamento_LVstatris(e.Column)
        Me.lvstatris.ListViewItemSorter = sort_order_new
        Me.lvstatris.Sort()
        Me.lvstatris.ListViewItemSorter = Nothing
    End Sub
    Private Sub lvstatsegni_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvstatsegni.ColumnClick
        Dim sort_order_new As New clsListViewItemComparer(e.Column)
        sort_order_new.isDecimal = ((e.Column = 1) Or (e.Column = 2))
        If ordinamento_LVstatsegni(e.Column) = SortOrder.Descending Or ordinamento_LVstatsegni(e.Column) = SortOrder.None Then
            ordinamento_LVstatsegni(e.Column) = SortOrder.Ascending
        Else
            ordinamento_LVstatsegni(e.Column) = SortOrder.Descending
        End If
        sort_order_new.sortOrder = ordinamento_LVstatsegni(e.Column)
        Me.lvstatsegni.ListViewItemSorter = sort_order_new
        Me.lvstatsegni.Sort()
        Me.lvstatsegni.ListViewItemSorter = Nothing
    End Sub

    Private Sub txtRicerca_TextChanged(sender As Object, e As EventArgs) Handles txtRicerca.TextChanged, txtRicercaNazione.TextChanged
        Try
            ' Both terms are lower-cased and trimmed, so matching ignores case and surrounding
            ' spaces.
            Dim stringa_ricerca As String = Me.txtRicerca.Text.ToLower.Trim
            Dim stringa_ricerca_naz As String = Me.txtRicercaNazione.Text.ToLower.Trim
            ' Results are rebuilt from scratch on every keystroke, and if both boxes are empty no
            ' row is added.
            Me.lvcercati.Items.Clear()
            For Each lvi As ListViewItem In Me.lvTerminate.Items
                ' Only the name term (sub-item 3) or only the country term (sub-item 2) must match
                ' its own column. If both are given, both must match, because And binds tighter
                ' than Or. Any exception, such as a row with fewer than four sub-items, is
                ' swallowed and keeps the rows found so far.
                If (((stringa_ricerca.Length > 0) And (stringa_ricerca_naz.Length = 0) And (lvi.SubItems(3).Text.ToLower.Contains(stringa_ricerca))) Or ((stringa_ricerca_naz.Length > 0) And (stringa_ricerca.Length = 0) And (lvi.SubItems(2).Text.ToLower.Contains(stringa_ricerca_naz))) Or ((stringa_ricerca_naz.Length > 0) And (stringa_ricerca.Length > 0) And (lvi.SubItems(3).Text.ToLower.Contains(stringa_ricerca))) And (lvi.SubItems(2).Text.ToLower.Contains(stringa_ricerca_naz))) Then
                    Dim lviCercato As New ListViewItem()
                    ' A clone is added because a ListViewItem cannot belong to two lists at once.
                    lviCercato = lvi.Clone
                    Me.lvcercati.Items.Add(lviCercato)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        Me.TSB_OnTop.Checked = Not Me.TSB_OnTop.Checked
        Me.TopMost = Me.TSB_OnTop.Checked
    End Sub

    Private Sub frmTerminate_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        scriviChiaveINI("TopMostForms", "LapsedEvents", IIf(Me.TSB_OnTop.Checked, "1", "0"))
    End Sub
    Private Sub lvTerminate_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles lvTerminate.DrawItem, lvstatris.DrawItem, lvstatsegni.DrawItem, lvcercati.DrawItem
        ' Rows and cells use the default drawing, so only the column headers are custom-drawn.
        e.DrawDefault = True
    End Sub

    Private Sub lvTerminate_DrawSubItem(ByVal sender As Object, ByVal e As DrawListViewSubItemEventArgs) Handles lvTerminate.DrawSubItem, lvstatris.DrawSubItem, lvstatsegni.DrawSubItem, lvcercati.DrawSubItem
        e.DrawDefault = True

    End Sub
    Private Sub lvTerminate_DrawColumnHeader(ByVal sender As Object, ByVal e As DrawListViewColumnHeaderEventArgs) Handles lvTerminate.DrawColumnHeader, lvstatris.DrawColumnHeader, lvstatsegni.DrawColumnHeader, lvcercati.DrawColumnHeader

        ' DisplayIndex is passed so headers the user has reordered are drawn by their visual
        ' position.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)

    End Sub

    Private Sub TabControl1_DrawItem(ByVal sender As Object,
     ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem

        Try
            ' The whole control is filled first, so the area beyond the tabs also takes the theme
            ' background.
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
            For i As Integer = 0 To sender.TabPages.Count - 1
                Dim r As Rectangle = sender.GetTabRect(i)
                If sender.SelectedIndex = i Then
                    e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, r)
                End If
                ' The text rectangle is shifted 3 pixels right and narrowed by 3, so centred text
                ' stays inside the tab's right edge.
                r.X += 3
                r.Width -= 3
                e.Graphics.DrawString(sender.TabPages(i).Text,
                              e.Font, temaSelezionato.brush_genericFG, r, GLOB_sf_centrato)
            Next
        Catch ex As Exception
            ' Any drawing failure stops the rest of this paint pass without reporting an error.
            Return
        End Try
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            ' Forced redraws are needed only in dark mode; in the light theme the lists repaint
            ' normally.
            If GLOB_ISTEMASCURO = False Then Exit Sub
            ' Tab index order is main list, search results, and the two statistics lists.
            Select Case TabControl1.SelectedIndex
                Case 0
                    forzaRidisegnoOltreHeader(lvTerminate)
                Case 1
                    forzaRidisegnoOltreHeader(lvcercati)
                Case 2
                    forzaRidisegnoOltreHeader(lvstatris)
                Case 3
                    forzaRidisegnoOltreHeader(lvstatsegni)
                Case Else
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmTerminate_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' Same redraw as a tab change, applied to the visible list after the form is resized.
            If GLOB_ISTEMASCURO = False Then Exit Sub
            Select Case TabControl1.SelectedIndex
                Case 0
                    forzaRidisegnoOltreHeader(lvTerminate)
                Case 1
                    forzaRidisegnoOltreHeader(lvcercati)
                Case 2
                    forzaRidisegnoOltreHeader(lvstatris)
                Case 3
                    forzaRidisegnoOltreHeader(lvstatsegni)
                Case Else
            End Select
        Catch ex As Exception

        End Try
    End Sub
End Class
