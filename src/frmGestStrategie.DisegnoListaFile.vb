' Custom-paints the cells of the strategy file list lvfile and handles keyboard renaming and
' deletion in the strategy tree. Each first-column cell gets a leading icon, chosen by matching
' the item's Tag (ignoring case) against the five immediate-strategy slots. It can then get an "S"
' marker and a protection-status icon, found through getIndexromTag in ElencoFilesStrategie.
' Selection highlighting depends on m_IndiceSelezionato as well as the item's own Selected flag.
' In the tree, the selected node's ImageKey decides whether F2 starts label editing and which
' removal routine Delete calls.
Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

    ' collezione di strategie

    Private Sub lvfile_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvfile.DrawSubItem
        Try
            Dim rect As Rectangle = e.Bounds
            If e.ColumnIndex = 0 Then
                rect.X += 56
            Else
                rect.X += 4
            End If
            ' Calculate the length of the string in pixels.
            Dim stringSize As Size = TextRenderer.MeasureText(e.Item.Text, e.Item.Font)
            ' If length greater than width of column, increase width.
            If stringSize.Width > rect.Width Then
                rect.Width = stringSize.Width + 5
            End If

            ' Cell text is drawn left-aligned, vertically centred and kept on a single line.
            Dim textFormat As New StringFormat
            textFormat.Alignment = StringAlignment.Near
            textFormat.LineAlignment = StringAlignment.Center
            textFormat.FormatFlags = StringFormatFlags.NoWrap

            Dim rect1 As Rectangle = e.Bounds

            ' In the first column the text box moves right by 54 pixels and narrows by 38 plus 16,
            ' also 54, so its right edge stays put. The freed space holds the icon drawn at X+2,
            ' the "S" box at X 20 and the lock icon spanning X 38 to 54.
            If e.ColumnIndex = 0 Then

                rect1.Width -= (16 + 16 + 6)
                rect1.Width -= 16
                rect1.X += 54


            End If
            ' The green highlight needs both a non-negative m_IndiceSelezionato and a selected
            ' item; otherwise a selected item is painted with its own back colour like any other
            ' row.
            If Me.m_IndiceSelezionato >= 0 AndAlso e.Item.Selected Then
                e.Graphics.FillRectangle(Brushes.LightGreen, e.Bounds)
                e.Graphics.DrawString(e.SubItem.Text, Me.m_font8Bold, Brushes.Black, rect1, textFormat)
            Else
                ' Brushes built from the item and subitem colours are created per cell and
                ' released by Using, because they are not shared system brushes.
                Using backBrush As New SolidBrush(e.Item.BackColor), foreBrush As New SolidBrush(e.SubItem.ForeColor)
                    e.Graphics.FillRectangle(backBrush, e.Bounds)
                    e.Graphics.DrawString(e.SubItem.Text, Me.m_font8Bold, foreBrush, rect1, textFormat)
                End Using
            End If
            textFormat.Dispose()

            ' The leading icon comes from the first of slots 1 to 5 of GLOB_strategieImmediate
            ' whose non-null name equals the Tag ignoring case. If none matches, the first image
            ' of the small image list is used, and no icon is drawn when that list is absent.
            If e.ColumnIndex = 0 Then
                If GLOB_strategieImmediate(1) IsNot Nothing AndAlso
                    e.Item.Tag.ToLower = GLOB_strategieImmediate(1).ToLower Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_strat1, e.Bounds.X + 2, e.Bounds.Y, 16, 16)
                ElseIf GLOB_strategieImmediate(2) IsNot Nothing AndAlso
                       e.Item.Tag.ToLower = GLOB_strategieImmediate(2).ToLower Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_strat2, e.Bounds.X + 2, e.Bounds.Y, 16, 16)
                ElseIf GLOB_strategieImmediate(3) IsNot Nothing AndAlso
                       e.Item.Tag.ToLower = GLOB_strategieImmediate(3).ToLower Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_strat3, e.Bounds.X + 2, e.Bounds.Y, 16, 16)
                ElseIf GLOB_strategieImmediate(4) IsNot Nothing AndAlso
                       e.Item.Tag.ToLower = GLOB_strategieImmediate(4).ToLower Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_strat4, e.Bounds.X + 2, e.Bounds.Y, 16, 16)
                ElseIf GLOB_strategieImmediate(5) IsNot Nothing AndAlso
                       e.Item.Tag.ToLower = GLOB_strategieImmediate(5).ToLower Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_strat5, e.Bounds.X + 2, e.Bounds.Y, 16, 16)
                ElseIf lvfile.SmallImageList IsNot Nothing Then
                    e.Graphics.DrawImage(lvfile.SmallImageList.Images(0), e.Bounds.X + 2, e.Bounds.Y, 16, 16)
                End If

                Dim x As Integer = 0

                ' disegno position button
                Dim pos As Integer = getIndexromTag(e.Item.Tag)


                ' A negative index from getIndexromTag means the Tag matched no entry, so no
                ' markers are drawn.
                If pos > -1 Then

                    If Me.ElencoFilesStrategie(pos).StartDaSelezione Then
                        x += 16
                        Dim rect2 As Rectangle = e.Bounds
                        rect2.X = 20
                        rect2.Width = 14
                        ' This centres the 14-pixel box vertically; for a 20-pixel row the offset
                        ' is (20 - 14) / 2 = 3.
                        rect2.Y += ((rect2.Height - 14) / 2)
                        rect2.Height = 14
                        e.Graphics.FillRectangle(Brushes.LightCoral, rect2)
                        e.Graphics.DrawRectangle(Pens.DarkRed, rect2)
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Center
                        sf.LineAlignment = StringAlignment.Center
                        e.Graphics.DrawString("S", Me.m_font8Bold, Brushes.White, rect2, sf)
                        sf.Dispose()
                    End If


                    ' Only the Locked, Unlocked and MyUnlocked states draw an icon. Each icon is
                    ' 16x16 at X 38, centred like the marker above (offset 2 on a 20-pixel row).
                    Dim stato As STRTG_protectionStatus = Me.ElencoFilesStrategie(pos).strategia.PWprotected(False)

                    If stato = STRTG_protectionStatus.Locked Then

                        x += 16
                        Dim rect2 As Rectangle = e.Bounds
                        rect2.X = 38
                        rect2.Width = 16
                        rect2.Y += ((rect2.Height - 16) / 2)
                        rect2.Height = 16
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_locked, rect2)

                    ElseIf stato = STRTG_protectionStatus.Unlocked Then

                        x += 16
                        Dim rect2 As Rectangle = e.Bounds
                        rect2.X = 38
                        rect2.Width = 16
                        rect2.Y += ((rect2.Height - 16) / 2)
                        rect2.Height = 16
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_unlocked, rect2)

                    ElseIf stato = STRTG_protectionStatus.MyUnlocked Then

                        x += 16
                        Dim rect2 As Rectangle = e.Bounds
                        rect2.X = 38
                        rect2.Width = 16
                        rect2.Y += ((rect2.Height - 16) / 2)
                        rect2.Height = 16
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_myunlocked, rect2)

                    End If


                End If
            End If
            ' With the dark theme, every cell gets a border in the theme's grid pen, drawn last so
            ' it sits over the fill and icons.
            If GLOB_ISTEMASCURO = True Then
                e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
            End If
        Catch ex As Exception
            ' A failure while painting one cell is caught here without any message, so that cell
            ' may stay partly drawn.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    ''' <summary>
    ''' Whole-item painting is left to the control's default rendering; per-column content is
    ''' painted in lvfile_DrawSubItem.
    ''' </summary>
    Private Sub lvfile_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvfile.DrawItem
        e.DrawDefault = True
    End Sub

    Private Sub tree_KeyUp(sender As Object, e As KeyEventArgs) Handles tree.KeyUp
        Try
            ' F2 turns on label editing only for node kinds S, R, C, A and CN; other kinds ignore
            ' the key.
            If e.KeyCode = Keys.F2 AndAlso tree.SelectedNode IsNot Nothing Then
                Select Case tree.SelectedNode.ImageKey
                    Case "S", "R", "C", "A", "CN"
                        tree.LabelEdit = True
                        tree.SelectedNode.BeginEdit()

                End Select


            ElseIf e.KeyCode = Keys.Delete AndAlso tree.SelectedNode IsNot Nothing Then
                ' Delete routes by node kind. C and CN both go to EliminaCondizione, and the
                ' logical grouping nodes (AND, OR, MINMAX and their NOT forms) go to
                ' EliminaNodoCondizioni. S nodes have no delete case.
                Select Case tree.SelectedNode.ImageKey

                    Case "R"
                        EliminaRegola(tree.SelectedNode)
                    Case "C"
                        EliminaCondizione(tree.SelectedNode)
                    Case "CN"
                        EliminaCondizione(tree.SelectedNode)
                    Case "A"
                        EliminaAzione(tree.SelectedNode)
                    Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"
                        EliminaNodoCondizioni(tree.SelectedNode)
                End Select

            End If
        Catch ex As Exception
            ' Errors from renaming or deletion are shown to the user as a warning box carrying the
            ' exception message.
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub



End Class
