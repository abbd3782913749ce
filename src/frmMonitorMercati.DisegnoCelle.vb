' Custom-draws the cells of the market monitor list view and handles a few of its commands:
' double-click opens a market, a toolbar button shows the strategy menu, and another cancels
' strategies on the selected rows. The DrawSubItem handler picks a rendering by column index and
' falls back to lv_DrawSubItemCustom for anything it does not handle itself. Row state lives in
' SubItem tags: the column 3 tag is the market id used for every lookup, and the column 1 tag
' carries letter flags. Hover effects come from comparing the row index with rigaEvidCashOut and
' rigaEvidStrat.
Imports System.Reflection
Imports SyriRen.clsStrategia
Imports Newtonsoft.Json.Linq

Partial Public Class frmMonitorMercati
    Inherits Form

#Region "PARTE VARIAZIONI DATI MERCATI"


    ''' <summary>
    ''' Owner-draw handler for every cell; the branches are tested in order, so the first matching
    ''' column wins and only the final Else uses the val flag to decide on generic drawing.
    ''' </summary>
    Private Sub lvmonitor_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvmonitor.DrawSubItem
        Try
            Dim offsetImg As Integer
            Dim rettDaPennare As rectangle

            ' A negative item index has no row to read tags from, so it goes straight to the
            ' generic drawing at the end.
            If e.ItemIndex > -1 Then

                ' Column constants equal -1 when that column is absent, so each one is checked
                ' before being compared with the column index.
                If COLONNACASHOUT > -1 AndAlso e.ColumnIndex = COLONNACASHOUT Then
                    ' Tag "c" marks an available cashout, drawn as a push button; tag "s" draws a
                    ' normal cell with an hourglass; anything else is a plain cell.
                    If e.SubItem.Text.Length > 0 And e.SubItem.Tag = "c" Then 'Cashout disponibile

                        ' On the hovered row the button is drawn pressed while the left mouse
                        ' button is held, otherwise hot.
                        If rigaEvidCashOut = e.ItemIndex Then
                            'la riga è sotto al mouse
                            If Control.MouseButtons.HasFlag(MouseButtons.Left) Then
                                ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Pressed)
                            Else
                                ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Hot)
                            End If
                            ' The text brush comes from getBrushFromDecimal applied to the number
                            ' parsed from the cell text.
                            e.Graphics.DrawString(e.SubItem.Text, m_font9Bold, getBrushFromDecimal(ValoreDecDaTXT(e.SubItem.Text), True), e.Bounds, GLOB_sf_centrato)
                        Else
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Normal)
                            e.Graphics.DrawString(e.SubItem.Text, m_font9Bold, getBrushFromDecimal(ValoreDecDaTXT(e.SubItem.Text), True), e.Bounds, GLOB_sf_centrato)
                        End If

                    ElseIf e.SubItem.Text.Length > 0 And e.SubItem.Tag = "s" Then
                        ' The hourglass is painted after the cell so it sits on top, inset 2
                        ' pixels from the top-left corner.
                        lv_DrawSubItemCustom(sender, e, False, True, 0, False, False, False)
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_hourglass, e.Bounds.X + 2, e.Bounds.Y + 2, 16, 16)

                    Else
                        lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                    End If

                ElseIf e.ColumnIndex = 3 Then
                    lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                    ' Icons stack leftward from the right edge, each one present adding 16 to the
                    ' offset; with both window and pref icons, the window sits at right-16 and
                    ' pref at right-32.
                    offsetImg = 0

                    ' The column 3 tag holds the market id, used as the key for open windows,
                    ' signals and the involvement list.
                    If listaIDFinestreMercato.Contains(e.Item.SubItems(3).Tag) Then
                        offsetImg += 16
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_window, e.Bounds.X + e.Bounds.Width - offsetImg, e.Bounds.Y, 16, 16)
                    End If
                    ' The column 1 tag is a string of flags; "P" and "W" each add an icon.
                    If e.Item.SubItems(1).Tag IsNot Nothing AndAlso e.Item.SubItems(1).Tag.Contains("P") Then
                        offsetImg += 16
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_pref, e.Bounds.X + e.Bounds.Width - offsetImg, e.Bounds.Y, 16, 16)
                    End If
                    If SyriRen.GLOB_GestoreSegnali.ContaSegnaliValidiMercato(e.Item.SubItems(3).Tag) > 0 Then
                        offsetImg += 16
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_segnale, e.Bounds.X + e.Bounds.Width - offsetImg, e.Bounds.Y, 16, 16)
                    End If

                    If e.Item.SubItems(1).Tag IsNot Nothing AndAlso e.Item.SubItems(1).Tag.Contains("W") Then
                        offsetImg += 16
                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_tabellone_mercati, e.Bounds.X + e.Bounds.Width - offsetImg, e.Bounds.Y, 16, 16)
                    End If

                    If m_mercati_coinvolgimento.Contains(e.Item.SubItems(3).Tag) Then
                        ' The yellow border is inset by 1 pixel on the left and top and shrunk so
                        ' it stays inside the cell.
                        rettDaPennare = e.Bounds
                        rettDaPennare.X += 1
                        rettDaPennare.Width -= 2
                        rettDaPennare.Y += 1
                        rettDaPennare.Height -= 3
                        e.Graphics.DrawRectangle(m_pennaYellowSp2, rettDaPennare)
                    End If
                ElseIf e.ColumnIndex = 2 Then
                    ' Selected rows get the highlight fill only while the list has focus;
                    ' otherwise the normal background is drawn.
                    If e.Item.Selected And lvmonitor.Focused Then
                        e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                    Else
                        e.DrawBackground()
                    End If
                    e.DrawFocusRectangle(e.Bounds)
                    'uso quello che ho in .tag
                    Dim imagesport As Image = getImageBySportId(e.SubItem.Tag)
                    If imagesport IsNot Nothing Then
                        ' The 16-pixel sport image is centred horizontally; a 60-pixel cell gives
                        ' X + 22.
                        e.Graphics.DrawImage(imagesport, e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16)
                    End If
                    'scrittura senza font
                    If GLOB_ISTEMASCURO Then
                        ' With the dark theme the grid line is redrawn by hand because this cell
                        ' is fully owner-drawn.
                        e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                    End If
                ElseIf COLONNASCOMM_NA > -1 AndAlso e.ColumnIndex = COLONNASCOMM_NA Then
                    ' Only yellow cells are painted here; others are left to default rendering.
                    If e.SubItem.BackColor = Color.Yellow Then
                        e.DrawBackground()
                        e.DrawText()
                        e.DrawFocusRectangle(e.Bounds)
                    Else
                        e.DrawDefault = True
                    End If

                ElseIf (COLONNAMINPL > -1 AndAlso e.ColumnIndex = COLONNAMINPL) AndAlso e.SubItem.Tag = "E" _
                        Or (COLONNAMAXPL > -1 AndAlso e.ColumnIndex = COLONNAMAXPL) AndAlso e.SubItem.Tag = "E" Then
                    ' Reached when the min or max column carries tag "E"; AndAlso binds tighter
                    ' than Or, so each column test is paired with its own tag check.
                    e.DrawBackground()
                    'dipingo il quadratino azzurro
                    Dim rett As Rectangle = e.Bounds
                    ' The marker is a 5-pixel-wide bar, inset 2 pixels, drawn before the text so
                    ' the text stays on top.
                    rett.Height -= 4
                    rett.Width = 5
                    rett.Y += 2
                    rett.X += 2
                    e.Graphics.FillRectangle(Brushes.LightBlue, rett)
                    e.DrawText()
                    e.DrawFocusRectangle(e.Bounds)

                ElseIf COLONNARACESTATUS > -1 AndAlso e.ColumnIndex = COLONNARACESTATUS Then
                    ' The race status column shows a progress bar whose fraction is stored in the
                    ' tag.
                    e.Graphics.FillRectangle(temaSelezionato.brush_listvwSfondo, e.Bounds)
                    'verde in progressione 
                    If e.Item.SubItems(COLONNARACESTATUS).Tag IsNot Nothing Then 'nessun valore_nessun disegno
                        Dim valintperc As Decimal = e.Item.SubItems(COLONNARACESTATUS).Tag

                        Dim rett As Rectangle = e.Bounds
                        rett.Width -= 4
                        ' Width is (cell width - 4) times the fraction, converted to an integer; a
                        ' 104-pixel cell with 0.5 gives 50.
                        rett.Width = decimal.Multiply(rett.Width, valintperc)
                        rett.X += 2
                        rett.Y += 1
                        rett.Height -= 3

                        ' A gradient brush cannot be built over a zero-width rectangle, so nothing
                        ' is drawn at 0 progress.
                        If rett.Width > 0 Then
                            'disego il rettangolo gradazione linear
                            Using lgb As New System.Drawing.Drawing2D.LinearGradientBrush(rett,
                                                                                       Color.YellowGreen,
                                                                                     Color.LightGreen,
                                                                                       System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                                e.Graphics.FillRectangle(lgb, rett)
                            End Using
                        End If
                    End If

                    ' The text is drawn last, centred over the bar.
                    e.Graphics.DrawString(e.SubItem.Text, lvmonitor.Font, temaSelezionato.brush_listviewtesto, e.Bounds, GLOB_sf_centrato)

                Else
                    ' val becomes True only when the strategy column is handled here; left False
                    ' it equals 0, so the generic drawing runs.
                    Dim val As Boolean

                    If COLONNASTRAT > -1 AndAlso e.ColumnIndex = COLONNASTRAT Then
                        val = True

                        ' A non-empty strategy cell is drawn as a button over a fill whose brush
                        ' depends on whether the tag is "play".
                        If e.SubItem.Text.Length > 0 Then
                            Dim rett As Rectangle = e.Bounds
                            rett.X += 1
                            rett.Y += 1
                            rett.Width -= 2
                            rett.Height -= 2
                            ' On the hovered row the button is pressed, with white text, while the
                            ' left mouse button is down, and hot with blue text otherwise.
                            If rigaEvidStrat = e.ItemIndex Then
                                If e.SubItem.Tag IsNot Nothing AndAlso e.SubItem.Tag.ToLower = "play" Then
                                    e.Graphics.FillRectangle(BRUSHSTRATPLAY, e.Bounds)
                                Else
                                    e.Graphics.FillRectangle(BRUSHSTRATSTOP, e.Bounds)
                                End If
                                If Control.MouseButtons.HasFlag(MouseButtons.Left) Then
                                    ButtonRenderer.DrawButton(e.Graphics, rett, VisualStyles.PushButtonState.Pressed)
                                    e.Graphics.DrawString(e.SubItem.Text, lvmonitor.Font, Brushes.White, rett, GLOB_sf_centrato)
                                Else
                                    ButtonRenderer.DrawButton(e.Graphics, rett, VisualStyles.PushButtonState.Hot)
                                    e.Graphics.DrawString(e.SubItem.Text, lvmonitor.Font, Brushes.Blue, rett, GLOB_sf_centrato)
                                End If
                            Else
                                If e.SubItem.Tag IsNot Nothing AndAlso e.SubItem.Tag.ToLower = "play" Then
                                    e.Graphics.FillRectangle(BRUSHSTRATPLAY, e.Bounds)
                                Else
                                    e.Graphics.FillRectangle(BRUSHSTRATSTOP, e.Bounds)
                                End If
                                ButtonRenderer.DrawButton(e.Graphics, rett, VisualStyles.PushButtonState.Normal)
                                e.Graphics.DrawString(e.SubItem.Text, lvmonitor.Font, Brushes.Black, rett, GLOB_sf_centrato)
                            End If


                        Else

                            ' An empty strategy cell is drawn like an ordinary cell, honouring
                            ' selection only when the list has focus.
                            If e.Item.Selected And lvmonitor.Focused Then
                                e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                            Else
                                e.DrawBackground()
                            End If
                        End If

                        If GLOB_ISTEMASCURO Then
                            e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                        End If
                    End If


                    If val = 0 Then
                        lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                    End If
                End If
            Else
                lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Closes the first open log form for the given market id.
    ''' </summary>
    Private Sub ChiudiFrmLogStrategia(idmercato As String)
        Try
            For Each frm As frmLogStrategia In Application.OpenForms.OfType(Of frmLogStrategia)
                If frm.idmercato = idmercato Then
                    frm.Close()
                    frm.Dispose()
                    ' Leaving the loop right after closing also stops enumerating OpenForms, which
                    ' changes when a form closes.
                    Exit For
                End If
            Next

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


#End Region

#Region "DOUBLECLICK"

    ''' <summary>
    ''' Double-click reuses the open-market button handler only when that button is enabled, so both
    ''' paths share the same conditions.
    ''' </summary>
    Private Sub lvmonitor_DoubleClick(sender As Object, e As EventArgs) Handles lvmonitor.DoubleClick
        Try
            'apro mercato
            If TSB_ApriMercato.Enabled Then TSB_ApriMercato_Click(Me, Nothing)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


#End Region

#Region "STRATEGIE AUTOMATICHE"
    Private Sub TSB_ApplicaStrat_Click(sender As Object, e As EventArgs) Handles TSB_ApplicaStrat.Click
        ' The menu opens just below the button, with coordinates relative to ToolStrip1.
        MenuStrategie.Show(ToolStrip1, TSB_ApplicaStrat.Bounds.X, TSB_ApplicaStrat.Bounds.Y + TSB_ApplicaStrat.Bounds.Height)
    End Sub

    Private Sub TSB_AnnullaStrategia_Click(sender As Object, e As EventArgs) Handles TSB_AnnullaStrategia.Click
        StrategieAnnulla()
    End Sub

    ''' <summary>
    ''' Removes strategies from the markets of the selected rows and clears their strategy cells.
    ''' </summary>
    Private Sub StrategieAnnulla()
        Try
            'annullo strategie selezioniate
            m_applicazionemassivaincorso = True

            ' Hides the selection combo so it does not stay over rows whose content is being
            ' cleared.
            If cmbSelezioni.Visible Then cmbSelezioni.Hide()

            For Each it As ListViewItem In lvmonitor.SelectedItems
                ' Rows whose market id matches no market are skipped.
                Dim bt As clsBTMercato = getBTMercatobyID(it.SubItems(3).Tag)
                If bt IsNot Nothing Then
                    For Each es As clsEsecutoreStrat In bt.EsecutoriStrategia
                        If es.strategia(False) IsNot Nothing Then
                            ' When IPulsantiStrategiaTSMI is checked, only the executor in the
                            ' current slot is cleared; otherwise every executor that has a
                            ' strategy loses it.
                            If Not IPulsantiStrategiaTSMI.Checked Or (es.indiceEsecutore1to5 = m_currentStrategySlot) Then es.strategia(False) = Nothing
                        End If
                    Next
                    If COLONNASTRAT > -1 Then
                        ' The strategy, state and log columns are blanked only if each one exists.
                        SetLVSubItem(it.SubItems(COLONNASTRAT), "", Nothing, Nothing, False)
                    End If

                    If COLONNASTATOSTRAT > -1 Then
                        SetLVSubItem(it.SubItems(COLONNASTATOSTRAT), "", Nothing, Nothing, False)
                    End If


                    If COLONNALOGSTRAT > -1 Then
                        SetLVSubItem(it.SubItems(COLONNALOGSTRAT), "", Nothing, Nothing, False)
                    End If

                End If
            Next
            ' The bulk-operation flag is reset here and again in the error path, so it is not left
            ' set after a failure.
            m_applicazionemassivaincorso = False


            ' Runs once after the whole loop rather than for each row.
            ColoraMercatiSlave()

        Catch ex As Exception
            m_applicazionemassivaincorso = False
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            LogError(ex, metodo)
        End Try
    End Sub
#End Region


End Class
