' Builds and owner-draws the two order lists of the orders window: current orders in listAttuali
' and closed ones in listchiuse. The constructor sets up images, themes, the sport toolbar and the
' help namespace, and the list events then draw each cell, turning the cancel column of
' listAttuali into a push button. Header clicks sort listAttuali with a per-column direction kept
' in ordinamento_listAttuali. Refresh buttons and the date-range radio buttons reload data through
' LeggiScommesseAperte and LeggiScommesseChiuse. Closing the window only hides it, so the same
' instance and its lists are kept for reuse.
Imports System.ComponentModel
Imports Betfair.ESAClient.Protocol
Imports Microsoft.Web.WebView2.Core
Imports ScottPlot
Imports ScottPlot.Colormaps

Partial Public Class frmOrdini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the row whose cancel button is drawn hot or pressed; -1 matches no item index, so
    ''' every button draws in the normal state.
    ''' </summary>
    Dim rigapulsanteevidenziato As Integer = -1

    ''' <summary>
    ''' One sort direction per column index, from 0 to COLONNAAP_CANCELLA - 1, all starting
    ''' unsorted.
    ''' </summary>
    Dim ordinamento_listAttuali As SortOrder() = Enumerable.Repeat(SortOrder.None, COLONNAAP_CANCELLA).ToArray ' <-- Crea un array di SortOrder di 18 elementi, tutti impostati su SortOrder.None

    Dim ordinamento_listChiuse As SortOrder() = Enumerable.Repeat(SortOrder.None, COLONNAAP_CANCELLA).ToArray

    Public Sub New()
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost

        ' DoubleBuffered is a protected property of ListView, so it is set through reflection;
        ' buffering reduces flicker when the owner-drawn rows repaint.
        listAttuali.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(listAttuali, True, Nothing)
        listchiuse.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(listchiuse, True, Nothing)

        If GLOB_ISTEMASCURO Then
            listchiuse.GridLines = False
            listAttuali.GridLines = False
        End If

        TSDD_Strat.Tag = ""
        TSB_CopiaTab.Image = My.Resources.RisorseBT._16_copy
        ' Both lists share the flag image list of the main form.
        listAttuali.SmallImageList = My.Forms.frmMain.ImlFlags
        listchiuse.SmallImageList = My.Forms.frmMain.ImlFlags
        TSB_Cancella.Image = My.Resources.RisorseBT._16_cancel
        BtnAggiorna.Image = My.Resources.RisorseBT._24_gear
        BtnAggiornaChiuse.Image = My.Resources.RisorseBT._24_gear
        BtnCancTutte.Image = My.Resources.RisorseBT._16_cancel
        ' Aggiunge i vari sport alla toolbar
        ElencaSports()
        BtnGrafico.Image = My.Resources.RisorseBT._16_bfchart
        TSDD_Strat.Text = "<" & My.Resources.RisorseBT.Nessuna & ">"

        TSLSIMUL.BackColor = Color.OrangeRed
        TSLSIMUL.Text = My.Resources.RisorseBT.Simul_Attivata

        ' The colour scheme is applied after all images are set, and the topmost icon is inverted
        ' so it stays visible on a dark background.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)

            ApplicaSchemaColori(Me, Me.Controls)
            TSB_OnTop.Image = InvertImageColors(TSB_OnTop.Image)
        End If

        ' The trader mode takes precedence over the jurisdiction; a jurisdiction other than IT,
        ' COM or ES leaves HelpNamespace unchanged.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("iClM/bGN8h0DlXpI/2SO2L==kXRGazLwSXJjWtilw+8OA1gww+Hsd0jSm/3Hbk0iKo9PxwpN7QRY/NkdJNlTc4FwgGNfU6KnAcCStgNFmtOBo5sI+2p1KmYC6NtfTjMTvPqzDmPuQoSQhEaMC7Qu1o/xel62lkOiFq+UZZ1ZmVrFF2uSe+Q+eLQtBG6araRmvHf=", API_KEY)
        ElseIf ExchangeJurisdiction = "IT" Then
            HelpProvider1.HelpNamespace = AESD("bpMrZwMAPUHR2uKsGJy3cw==nngTL7vFX1dNdoqgOGqBDJ6ToDi+GYB0bT91CZsu9MI7WsJzZ9mVYebT++HArx2dEfE0JoNknseXxfuLcf4DZ6svJf6/ZIMxeEO53Qyemx0Gs1vWa4YqTrhrjTiS5E3MkqjAIxHOzI5IlSrGeVMNve==", API_KEY)
        ElseIf ExchangeJurisdiction = "COM" Then
            HelpProvider1.HelpNamespace = AESD("ht+JSQ5xttTu/GVVMtv6pn==+I3ssKJFoe8UQnJZsT7dF2UvaghnkO+j6xp19ngFqMKs25cq/VVe5AMYOcRwqPwyPPmrrsxxeStAmdfWzQiJMlEhjycr0rT0gVAsbEjHN1UQgt1R/itMUKEQevHfMb6MkQWFR9lIKuiGdzFcr94EiD==", API_KEY)
        ElseIf ExchangeJurisdiction = "ES" Then
            HelpProvider1.HelpNamespace = AESD("1LE1B6k35H5oQUS19uNmQs==FKVj4TmV+W+Iv57dvd68Lm22N/FExPq+NtwkCsXWnJZ3UXdjICg9QmPErMxQD//PtOWMCp9N/mqwWPD/qEetDJV9/iBzlveLLMD/9Q4eZnInMuEkP7SDFGKQcXjFBfT8BaP/utEN+KlPyv4xLApPiP==", API_KEY)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the sport buttons from listasports, so calling it again replaces the old buttons
    ''' instead of adding duplicates.
    ''' </summary>
    Public Sub ElencaSports()
        ' Rimuove tutti i pulsanti degli sport
        Try
            ' ToList takes a snapshot, so removing items does not alter the collection being
            ' enumerated.
            For Each TSB As ToolStripButton In ToolStrip1.Items.OfType(Of ToolStripButton)().ToList()
                If TSB.Name.StartsWith("SPORT") Then
                    ToolStrip1.Items.Remove(TSB)
                End If
            Next

            ' Buttons are named SPORT1 to SPORTn; the SPORT prefix is what the removal loop above
            ' relies on, and Tag carries the sport id for TSB_Sport_Click.
            For i As Integer = 1 To listasports.Count
                Dim idSport As String = listasports(i - 1).eventType.id

                Dim name As String = "SPORT" & i.ToString
                Dim TSB_SPORT As New ToolStripButton With {.Image = getImageBySportId(idSport), .Tag = idSport, .ToolTipText = getSportNameById(idSport), .CheckOnClick = True, .Name = name}
                AddHandler TSB_SPORT.Click, AddressOf TSB_Sport_Click
                ToolStrip1.Items.Add(TSB_SPORT)
            Next
            ' The theme is applied again because the new buttons did not exist when the
            ' constructor applied it.
            If GLOB_ISTEMASCURO Then ApplicaSchemaColoriAControllo(ToolStrip1)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BtnAggiorna_Click(sender As Object, e As EventArgs) Handles BtnAggiorna.Click
        LeggiScommesseAperte()
    End Sub
    Private Sub BtnAggiornaChiuse_Click(sender As Object, e As EventArgs) Handles BtnAggiornaChiuse.Click
        LeggiScommesseChiuse()
    End Sub

    Private Sub rbLast90_MouseDown(sender As Object, e As MouseEventArgs) Handles rblast7days.MouseDown, rbOggi.MouseDown, rbIeri.MouseDown, rbLast90.MouseDown, rbDateRange.MouseDown, rbVoided.MouseDown, rbSettled.MouseDown
        ' Questo lo cheked qua e non nell Event al change perchè così il change lo gestisce il multihandle e non viene richiamato due volte in aggiunta al Click
        If Not sender.Checked Then
            sender.Checked = True
            LeggiScommesseChiuse()
        End If
    End Sub

    Private Sub liste_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles listchiuse.DrawItem, listAttuali.DrawItem
        ' The whole row keeps default drawing, while the DrawSubItem handlers paint the individual
        ' cells.
        e.DrawDefault = True
    End Sub

    Private Sub listchiuse_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles listchiuse.DrawSubItem
        Try
            lv_DrawSubItemCustom(sender, e, True, False, 0, True, True, False)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub listAttuali_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles listAttuali.DrawColumnHeader, listchiuse.DrawColumnHeader

        ' The column's DisplayIndex is passed so the header follows the on-screen position when
        ' columns have been reordered.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)

    End Sub

    Private Sub listAttuali_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles listAttuali.DrawSubItem
        Try

            ' Only rows with an index and text in the cancel column get a button; rows with empty
            ' text there fall through to normal cell drawing.
            If e.ColumnIndex = COLONNAAP_CANCELLA And e.ItemIndex > -1 Then

                If e.Item.SubItems(COLONNAAP_CANCELLA).Text <> "" Then

                    If rigapulsanteevidenziato = e.ItemIndex Then

                        ' Pressed state with white text while the left button is held over the
                        ' highlighted row, hot state with blue text when it is only hovered,
                        ' normal state with black text on every other row.
                        If Control.MouseButtons.HasFlag(MouseButtons.Left) Then
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Pressed)
                            e.Graphics.DrawString(My.Resources.RisorseBT.Cancella, listAttuali.Font, Brushes.White, e.Bounds, GLOB_sf_centrato)
                        Else
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Hot)
                            e.Graphics.DrawString(My.Resources.RisorseBT.Cancella, listAttuali.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                        End If
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Normal)
                        e.Graphics.DrawString(My.Resources.RisorseBT.Cancella, listAttuali.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                    End If

                Else
                    lv_DrawSubItemCustom(sender, e, True, False, 0, True, True, False)
                End If
            Else
                lv_DrawSubItemCustom(sender, e, True, False, 0, True, True, False)
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub listAttuali_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listAttuali.ColumnClick
        Try
            ' For columns above 0, each click toggles the stored direction: unsorted or descending
            ' becomes ascending, ascending becomes descending. For example, clicking column 9
            ' three times gives ascending, descending, ascending.
            If e.Column > 0 Then  ' Non riordina la colonna con il cancella order

                If ordinamento_listAttuali(e.Column) = SortOrder.Descending Or ordinamento_listAttuali(e.Column) = SortOrder.None Then
                    ordinamento_listAttuali(e.Column) = SortOrder.Ascending
                Else
                    ordinamento_listAttuali(e.Column) = SortOrder.Descending
                End If

                Dim LVSort As New clsListViewItemComparer(e.Column)
                ' Columns 1, 9, 10, 12, 13 and 15 compare as decimals, and columns 3 and 14 as
                ' dates; every other column is compared by the comparer's default mode.
                LVSort.isDecimal = e.Column = 1 Or e.Column = 9 Or e.Column = 10 Or e.Column = 12 Or e.Column = 13 Or e.Column = 15
                LVSort.isDate = e.Column = 3 Or e.Column = 14
                LVSort.sortOrder = ordinamento_listAttuali(e.Column)
                ' The sorter is assigned only for this one Sort call and cleared right after, so
                ' items added later are not re-sorted automatically.
                listAttuali.ListViewItemSorter = LVSort
                listAttuali.Sort()
                listAttuali.ListViewItemSorter = Nothing
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub frmOrdini_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Nasconde il form invece di chiuderlo
        Try
            ' A minimized window is restored first, and DoEvents lets the state change be
            ' processed before the form is hidden.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
                Application.DoEvents()
            End If
            Me.Hide()
            ' Cancelling the close keeps the form instance, its lists and its column sort state
            ' alive for the next time it is shown.
            e.Cancel = True
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
End Class
