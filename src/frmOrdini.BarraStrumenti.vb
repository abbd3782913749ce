' Handles the toolbar, tab and list events of the orders form. MouseMove and MouseLeave keep
' rigapulsanteevidenziato set to the index of the row whose COLONNAAP_CANCELLA cell is under the
' pointer, or -1, then invalidate the list so it repaints. Tab changes, sport-button clicks, the
' clear button and Enter in a date picker all reload through LeggiScommesseChiuse when TabPage2 is
' showing, or LeggiScommesseAperte otherwise. getFiltroSport turns the checked SPORT buttons into
' a JSON fragment. resetsimulazione shows or hides the date controls according to ModoSIMULAZIONE
' and runs once from OnLoad.
Imports System.IO

Partial Public Class frmOrdini
    Inherits System.Windows.Forms.Form

    Private Sub listAttuali_MouseMove(sender As Object, e As MouseEventArgs) Handles listAttuali.MouseMove
        Try
            ' The list may have shrunk since the index was stored. For example, a stored 7 with 5
            ' items becomes -1, so the highlight never points past the last row.
            If Me.rigapulsanteevidenziato >= listAttuali.Items.Count Then
                Me.rigapulsanteevidenziato = -1
            End If
            Dim rrr As ListViewHitTestInfo
            rrr = listAttuali.HitTest(e.X, e.Y)
            If rrr.Item IsNot Nothing Then
                If rrr.Item.Index > -1 Then
                    ' When the pointer is over an item but over no subitem, the stored index is
                    ' left as it was.
                    If rrr.SubItem IsNot Nothing Then
                        ' Only a cell in the COLONNAAP_CANCELLA column that carries a Tag is
                        ' highlighted. Cells in that column with no Tag count as no button.
                        If rrr.SubItem Is rrr.Item.SubItems(COLONNAAP_CANCELLA) And rrr.SubItem.Tag IsNot Nothing Then
                            Me.rigapulsanteevidenziato = rrr.Item.Index
                        Else
                            Me.rigapulsanteevidenziato = -1
                        End If
                    End If
                End If
            Else
                Me.rigapulsanteevidenziato = -1
            End If
            ' sender is typed Object, so this call is late-bound. The whole list repaints so that
            ' the old and new highlighted rows both redraw.
            sender.invalidate()
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        ' The button's Checked state is toggled here by hand, and TopMost follows it.
        Me.TSB_OnTop.Checked = Not Me.TSB_OnTop.Checked
        Me.TopMost = Me.TSB_OnTop.Checked
    End Sub

    Private Sub TSB_CopiaTab_Click(sender As Object, e As EventArgs) Handles TSB_CopiaTab.Click
        Try
            Dim lista As ListView
            ' Tab index 0 maps to listchiuse, and every other index maps to listAttuali.
            If TabControl1.SelectedIndex = 0 Then
                lista = listchiuse
            Else
                lista = Me.listAttuali
            End If
            Dim ris As String = ""
            ' Column 0 is skipped in the header and subitem 0 in each row, so headers and values
            ' stay aligned. With columns A, B, C, each line reads "B<tab>C<tab>", with a trailing
            ' tab before the line break.
            For Each c As ColumnHeader In lista.Columns
                If c.Index > 0 Then ris &= c.Text & vbTab
            Next
            ris &= vbCrLf
            For Each r As ListViewItem In lista.Items
                For Each s As ListViewItem.ListViewSubItem In r.SubItems
                    If s IsNot r.SubItems(0) Then ris &= s.Text & vbTab
                Next
                ris &= vbCrLf
            Next
            ' ris always holds at least the header's line break, so it is never empty, which
            ' Clipboard.SetText rejects.
            Clipboard.SetText(ris)
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub listchiuse_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listchiuse.ColumnClick
        Try
            ' Clicks on column 0 do nothing.
            If e.Column > 0 Then
                ' ordinamento_listChiuse keeps one order per column index. A first click (None) or
                ' a click after Descending gives Ascending, and any other state gives Descending.
                ' Two clicks on column 9 therefore sort ascending, then descending.
                If Me.ordinamento_listChiuse(e.Column) = SortOrder.Descending Or Me.ordinamento_listChiuse(e.Column) = SortOrder.None Then
                    Me.ordinamento_listChiuse(e.Column) = SortOrder.Ascending
                Else
                    Me.ordinamento_listChiuse(e.Column) = SortOrder.Descending
                End If
                ' Columns 9, 10, 11, 13 and 14 are compared as decimals, and columns 3 and 12 as
                ' dates. All other columns use the comparer's default comparison.
                Dim lvwColumnSorter As New clsListViewItemComparer(e.Column)
                ' Imposta il tipo di confronto sulla colonna cliccata.
                lvwColumnSorter.isDecimal = e.Column = 13 Or e.Column = 14 Or e.Column = (9 + 0) Or e.Column = 10 + 0 Or e.Column = 11 + 0
                lvwColumnSorter.isDate = e.Column = 3 + 0 Or e.Column = 12 + 0
                lvwColumnSorter.sortOrder = Me.ordinamento_listChiuse(e.Column)
                listchiuse.ListViewItemSorter = lvwColumnSorter

                listchiuse.Sort()
                ' Clearing the sorter makes the order a one-time result. A ListView that keeps its
                ' ListViewItemSorter re-sorts whenever items are added later.
                listchiuse.ListViewItemSorter = Nothing
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub listAttuali_MouseLeave(sender As Object, e As EventArgs) Handles listAttuali.MouseLeave
        rigapulsanteevidenziato = -1
        sender.invalidate()
    End Sub

    ''' <summary>
    ''' Collects the Tag of every checked ToolStripButton whose Name starts with "SPORT", each
    ''' wrapped in double quotes. Checked tags A and B give `, "eventTypeIds" : ["A","B"]`. The
    ''' leading comma lets the fragment be appended after existing members of a JSON object. With
    ''' nothing checked the result is "", and after an exception it is Nothing.
    ''' </summary>
    Private Function getFiltroSport() As String
        Try
            Dim sl As New List(Of String)
            For Each b As ToolStripButton In ToolStrip1.Items.OfType(Of ToolStripButton)
                If b.Name.StartsWith("SPORT") Then
                    If b.Checked Then sl.Add(""""c & b.Tag & """"c)
                End If
            Next
            If (sl.Count > 0) Then
                Return ", ""eventTypeIds"" : [" & String.Join(",", sl) & "]"
            Else
                Return ""
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' This method has no Handles clause, so it runs only for buttons attached to it with
    ''' AddHandler. It reloads the visible tab so that a changed sport filter takes effect.
    ''' </summary>
    Private Sub TSB_Sport_Click(sender As Object, e As EventArgs)
        Try
            If TabControl1.SelectedTab Is TabPage2 Then
                LeggiScommesseChiuse()
            Else
                LeggiScommesseAperte()
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_Cancella_Click(sender As Object, e As EventArgs) Handles TSB_Cancella.Click
        Try
            ' After every SPORT button is unchecked, getFiltroSport yields "" for the reload that
            ' follows.
            For Each b As ToolStripButton In ToolStrip1.Items.OfType(Of ToolStripButton)
                If b.Name.StartsWith("SPORT") Then
                    b.Checked = False
                End If
            Next
            ' Reloads the orders of the tab that is showing.
            If TabControl1.SelectedTab Is TabPage2 Then
                LeggiScommesseChiuse()
            Else
                LeggiScommesseAperte()
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Try
            ' Every call repaints the full control and every tab, not just e.Index. The selected
            ' tab's rectangle is then painted over this background.
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle) 'disegna lo sfondo

            For i As Integer = 0 To sender.TabPages.Count - 1 'loop throught all the tabs.
                Dim r As Rectangle = sender.GetTabRect(i)

                If sender.SelectedIndex = i Then e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, r) 'disegna lo sfondo della tab selezionata

                r.X += 3      'togli il sinistro perchè è scomodo se hai troppe tabs :-)
                r.Width -= 3 'togli 3 pxl sulla destra per renderlo teoricamente invisibile 

                e.Graphics.DrawString(sender.TabPages(i).Text, e.Font, temaSelezionato.brush_genericFG, r, GLOB_sf_centrosx)   'disegna il testo della tab
            Next
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub rbDateRange_CheckedChanged(sender As Object, e As EventArgs) Handles rbDateRange.CheckedChanged
        ' The two pickers can be used only while the custom range option is checked.
        Me.DateTimePicker1.Enabled = Me.rbDateRange.Checked
        Me.DateTimePicker2.Enabled = Me.rbDateRange.Checked
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            If TabControl1.SelectedTab Is TabPage2 Then
                LeggiScommesseChiuse()
                ' With the dark theme, the newly loaded list is forced to redraw beyond its
                ' header.
                If GLOB_ISTEMASCURO Then
                    modListViewHeader.forzaRidisegnoOltreHeader(listchiuse)
                End If
            Else
                LeggiScommesseAperte()
                If GLOB_ISTEMASCURO Then
                    modListViewHeader.forzaRidisegnoOltreHeader(listAttuali)
                End If
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub listAttuali_Resize(sender As Object, e As EventArgs) Handles listAttuali.Resize, listchiuse.Resize
        ' A single handler serves both lists. Hidden lists are skipped because only the visible
        ' one needs the redraw.
        If sender.visible AndAlso GLOB_ISTEMASCURO Then
            modListViewHeader.forzaRidisegnoOltreHeader(sender)
        End If
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' The base call runs first so Load handlers fire before the renderer is set and the open
        ' list is loaded.
        MyBase.OnLoad(e)
        Me.ToolStrip1.Renderer = New clBTRender
        resetsimulazione()
    End Sub

    Private Sub DateTimePicker1_KeyUp(sender As Object, e As KeyEventArgs) Handles DateTimePicker2.KeyUp, DateTimePicker1.KeyUp
        ' Enter in either picker reloads LeggiScommesseChiuse, whichever tab is showing.
        If e.KeyCode = Keys.Enter Then LeggiScommesseChiuse()
    End Sub

    ''' <summary>
    ''' Public, so it can be called again after ModoSIMULAZIONE changes. It shows TSLSIMUL only in
    ''' that mode, hides the date and grouping controls, then reloads LeggiScommesseAperte
    ''' regardless of the selected tab.
    ''' </summary>
    Public Sub resetsimulazione()
        Me.TSLSIMUL.Visible = ModoSIMULAZIONE
        Me.rbIeri.Visible = Not ModoSIMULAZIONE
        Me.rbOggi.Visible = Not ModoSIMULAZIONE
        Me.chkGroupByMarket.Visible = Not ModoSIMULAZIONE
        Me.rblast7days.Visible = Not ModoSIMULAZIONE
        Me.rbLast90.Visible = Not ModoSIMULAZIONE
        Me.rbDateRange.Visible = Not ModoSIMULAZIONE
        Me.DateTimePicker1.Visible = Not ModoSIMULAZIONE
        Me.DateTimePicker2.Visible = Not ModoSIMULAZIONE
        Me.GroupBox1.Visible = Not ModoSIMULAZIONE

        LeggiScommesseAperte()

    End Sub

    Private Sub TSDD_Strat_DropDownOpening(sender As Object, e As EventArgs) Handles TSDD_Strat.DropDownOpening
        Try
            ' sender is TSDD_Strat, the only source this handler is bound to. The menu is rebuilt
            ' on every opening so that folder changes show up. The placeholder entry comes first,
            ' bound to TSDDB_Strategie_Clicked.
            If sender.DropDownItems IsNot Nothing Then
                sender.DropDownItems.Clear()
                Dim newb As ToolStripItem = TSDD_Strat.DropDownItems.Add("<" & My.Resources.RisorseBT.Nessuna & ">")
                newb.Tag = ""
                AddHandler newb.Click, AddressOf TSDDB_Strategie_Clicked
            End If
            ' The folder path is built by plain concatenation, with no separator added. If the
            ' folder is missing, the warning appears on every opening and the menu holds only the
            ' placeholder.
            If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then
                CreaMenuCartellaStrategieFOrd(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, sender.DropDownItems)
            Else
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
