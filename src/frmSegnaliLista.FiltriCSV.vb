' Handlers for the signal list form's source panel, filter boxes and toolbar. Checking a source in
' lvFonti sets that source's visualizzasegnali flag and rebuilds the signal list through
' AggiornaListaSegnali. Most other actions (filter changes, duplication, source updates) also end
' by calling AggiornaListaSegnali. The shared flag m_bloccaagglista_check turns off both check
' handlers. lvSegnali feeds the CSV export, duplication and opening a market window, each working
' from the item's Tag or its subitems.
Partial Public Class frmSegnaliLista
    Inherits System.Windows.Forms.Form

    Private Sub TSB_ResetFiltroProvider_Click(sender As Object, e As EventArgs) Handles TSB_ResetFiltroProvider.Click
        TSTB_FiltroProvider.Text = ""
    End Sub

    Private Sub TSB_ResetFiltroMarketName_Click(sender As Object, e As EventArgs) Handles TSB_ResetFiltroMarketName.Click
        TSTB_FitroNomeMercato.Text = ""
    End Sub

    Private Sub TSB_ResetFiltroMarketId_Click(sender As Object, e As EventArgs) Handles TSB_ResetFiltroMarketId.Click
        TSTB_FitroMarketId.Text = ""
    End Sub

    Private Sub lvFonti_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvFonti.ItemChecked
        Try
            ' While m_bloccaagglista_check is True, a check change neither updates the source nor
            ' refreshes the signal list.
            If m_bloccaagglista_check = False Then
                ' Items tagged "-2" or "-1" have no source object to update, but the list is still
                ' refreshed for them.
                If e.Item.Tag <> "-2" And e.Item.Tag <> "-1" Then
                    ' The source is matched by comparing its ID with the item's Tag. If no source
                    ' matches, Find returns Nothing, and the exception is swallowed before the
                    ' list refresh.
                    GLOB_GestoreSegnali.getListaFonti.Find(Function(xy) xy.ID = e.Item.Tag).visualizzasegnali = e.Item.Checked
                End If
                AggiornaListaSegnali()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lvFonti_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lvFonti.ItemCheck
        Try
            If m_bloccaagglista_check = True Then Exit Sub

            Dim lv As ListView = CType(sender, ListView)
            Dim pt As Point = lv.PointToClient(Cursor.Position)
            Dim x As Integer = pt.X
            ' Uses the mouse position at the time of the event. A click more than 22 pixels from
            ' the list's left edge (for example at x = 40) keeps CurrentValue, so only clicks near
            ' the left edge toggle the check.
            If x > 22 Then
                e.NewValue = e.CurrentValue
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TSB_SoloValidi_Click(sender As Object, e As EventArgs) Handles TSB_SoloValidi.Click
        AggiornaListaSegnali()
    End Sub

    Private Sub TSB_Salva_CSV_Click(sender As Object, e As EventArgs) Handles TSB_Salva_CSV.Click
        Try
            If lvSegnali.Items.Count = 0 Then Exit Sub

            With SaveFileDialog1
                .Title = My.Resources.RisorseBT.DIALOG_Salva
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .Filter = My.Resources.RisorseBT.File_CSV_Filter
                .DefaultExt = "csv"
                .FileName = ""
            End With

            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                ' Deletes any existing file first, and the writer opens with append set to False,
                ' so the export always replaces the file's contents.
                If IO.File.Exists(SaveFileDialog1.FileName) Then
                    IO.File.Delete(SaveFileDialog1.FileName)
                End If

                Dim objWriter = My.Computer.FileSystem.OpenTextFileWriter(SaveFileDialog1.FileName, False)

                objWriter.WriteLine("""Provider"",""EventTypeId"",""EventId"",""EventName"",""MarketId"",""MarketName"",""MarketType"",""SelectionId"",""SelectionName"",""Handicap"",""Price"",""MinPrice"",""MaxPrice"",""BetType"",""Points""")

                For Each item As ListViewItem In lvSegnali.Items
                    ' CSV column order differs from the list view columns: EventId comes from
                    ' subitem 5, MarketId from 6 and SelectionId from 7. EventTypeId is read from
                    ' subitem 3's Tag, not its text. Every field is wrapped in double quotes.
                    Dim row As String = "" & Chr(34) & item.SubItems(1).Text & Chr(34) & "," & Chr(34) & item.SubItems(3).Tag & Chr(34) & "," & Chr(34) & item.SubItems(5).Text & Chr(34) & "," & Chr(34) & item.SubItems(8).Text & Chr(34) & "," & Chr(34) & item.SubItems(6).Text & Chr(34) & "," & Chr(34) & item.SubItems(9).Text & Chr(34) & "," & Chr(34) & item.SubItems(COL_MARKETTYPE).Text & Chr(34) & "," & Chr(34) & item.SubItems(7).Text & Chr(34) & "," & Chr(34) & item.SubItems(COL_SELECTIONNAME).Text & Chr(34) & "," & Chr(34) & item.SubItems(4).Text & Chr(34) & "," & Chr(34) & item.SubItems(COL_PRICE).Text & Chr(34) & "," & Chr(34) & item.SubItems(COL_MINPRICE).Text & Chr(34) & "," & Chr(34) & item.SubItems(COL_MAXPRICE).Text & Chr(34) & "," & Chr(34) & item.SubItems(COL_BETTYPE).Text & Chr(34) & "," & Chr(34) & item.SubItems(COL_POINTS).Text & Chr(34)
                    objWriter.WriteLine(row)
                Next

                objWriter.Close()
                objWriter.Dispose()
            End If
        Catch ex As Exception
            ' Any failure while writing is shown as a warning box instead of being thrown.
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
        End Try
    End Sub

    Public Sub MostraSegnaliDiMercato(idmercato As String)
        Try
            ' All sources are selected and the other text filters are cleared, so the list is
            ' narrowed only by the given market id. The yellow background marks that filter as set
            ' from code.
            SelezionaTutteLeFonti()
            TSTB_FiltroProvider.Text = ""
            TSTB_FitroNomeMercato.Text = ""
            TSTB_FitroMarketId.Text = idmercato
            TSTB_FitroMarketId.BackColor = System.Drawing.Color.Yellow
            AggiornaListaSegnali()
            If GLOB_ISTEMASCURO Then Call forzaRidisegnoOltreHeader(lvSegnali)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvFonti_Resize(sender As Object, e As EventArgs) Handles lvFonti.Resize
        If GLOB_ISTEMASCURO Then Call forzaRidisegnoOltreHeader(lvFonti)
    End Sub

    Private Sub TSB_Duplica_Click(sender As Object, e As EventArgs) Handles TSB_Duplica.Click
        Try
            If lvSegnali.SelectedItems.Count = 1 Then
                ' Passes True to EditaSegnale, and the list is rebuilt only when that call returns
                ' True.
                If GLOB_GestoreSegnali.EditaSegnale(lvSegnali.SelectedItems(0).Tag, Me, True) Then AggiornaListaSegnali()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TSB_Fonti_Click(sender As Object, e As EventArgs) Handles TSB_Fonti.Click
        TSB_Fonti.Checked = Not TSB_Fonti.Checked
        ' The source panel is collapsed whenever the button is unchecked, so each click toggles
        ' its visibility.
        SplitContainer1.Panel1Collapsed = Not TSB_Fonti.Checked
    End Sub

    Private Async Sub lvSegnali_DoubleClick(sender As Object, e As EventArgs) Handles lvSegnali.DoubleClick
        Try
            If lvSegnali.SelectedItems.Count = 1 Then
                ' The signal is found by its id, which is stored in the selected item's Tag.
                Dim tmpSegnale As cl_Segnale = GLOB_GestoreSegnali.getListaSegnali.Find(Function(s) s.id = lvSegnali.SelectedItems(0).Tag)
                If tmpSegnale IsNot Nothing Then
                    ' Only signals marked valido open a market window. The empty strings and
                    ' modoFinMercato.indefinito leave the remaining options unset.
                    If tmpSegnale.valido Then Await frmMain.creaFinestraMercato(tmpSegnale.eventTypeId, tmpSegnale.eventId, tmpSegnale.marketID, "", "", modoFinMercato.indefinito)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Async Sub TSB_Update_Click(sender As Object, e As EventArgs) Handles TSB_Update.Click
        Try
            Dim showMSGBOX As Boolean = False
            For Each item As ListViewItem In lvFonti.SelectedItems
                ' The confirmation box appears only if at least one selected source is neither
                ' "-2" nor "-1".
                If item.Tag <> "-2" And item.Tag <> "-1" Then
                    showMSGBOX = True
                    Exit For
                End If
            Next
            If showMSGBOX Then
                ' Proceeds only when the box returns MsgBoxResult.Ok.
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Segnali_Aggiorna_Fonti, My.Resources.RisorseBT.Segnali_Aggiornamento, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 300, 230, False, "") = MsgBoxResult.Ok Then

                    ' Adesso effettuo l'update dei segnali per la fonte selezionata
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                    Dim listaFontiDaAggiornare As List(Of String) = New List(Of String)
                    For Each item As ListViewItem In lvFonti.SelectedItems
                        If item.Tag <> "-2" And item.Tag <> "-1" Then listaFontiDaAggiornare.Add(item.Tag)
                    Next

                    ' Updates only the selected real sources. After that, ricreaTabFonti rebuilds
                    ' the source panel and AggiornaListaSegnali rebuilds the signal list.
                    GLOB_GestoreSegnali.AggiornaSegnaliDaFontiEValida(listaFontiDaAggiornare)

                    ' qua ricreo l'elenco FONTI in modo che si aggiorno gli ultimi segnali o gli orencli.
                    ricreaTabFonti()

                    AggiornaListaSegnali()
                End If

                ' Resets the cursor whether or not the update was confirmed. The Catch block
                ' resets it too, so an error never leaves the wait cursor showing.
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
        End Try
    End Sub
End Class
