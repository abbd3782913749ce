' Lets the user drag strategy files onto folder items in the file list, handles dark-theme
' repainting of the list and toolbar separators, keeps the list columns sized, and assigns
' strategies to five quick-access slots. Handlers that change files or slots finish by calling
' AggiornaLVStrategie with the folder path held in lvfile.Tag, which rebuilds the list. Resize and
' column-width events only set m_prenotaridis_tema_scuro, and the next mouse move over the list
' does the actual dark-theme redraw. Almost every handler silently discards exceptions; the drop
' handler is the exception and shows the message.
Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A drag starts only when the left button is held, exactly one item is selected, that item is
    ''' not a folder and its text has no "*". The item's Tag is the drag payload, and
    ''' lvfile_DragDrop reads it back as a source path string.
    ''' </summary>
    Private Sub lvfile_MouseMove(sender As Object, e As MouseEventArgs) Handles lvfile.MouseMove
        Try
            If (e.Button = Windows.Forms.MouseButtons.Left And lvfile.SelectedItems.Count = 1) AndAlso (lvfile.SelectedItems(0).ImageKey <> "folder" And lvfile.SelectedItems(0).Text.Contains("*") = False) Then
                lvfile.DoDragDrop(lvfile.SelectedItems(0).Tag, DragDropEffects.Move)
            End If

            ' Consumes the redraw flag set by lvfile_Resize and lvfile_ColumnWidthChanged.
            ' Clearing it afterwards keeps the list from being redrawn on every later mouse move.
            If m_prenotaridis_tema_scuro = True Then
                forzaRidisegnoOltreHeader(lvfile)
                m_prenotaridis_tema_scuro = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub lvfile_DragDrop(sender As Object, e As DragEventArgs) Handles lvfile.DragDrop
        Try
            Dim pt As Point
            Dim itemtarget As ListViewItem

            ' The event gives screen coordinates, so they are converted to client coordinates
            ' before hit-testing. GetItemAt returns Nothing over empty space, and then nothing
            ' happens.
            pt = lvfile.PointToClient(New Point(e.X, e.Y))
            itemtarget = lvfile.GetItemAt(pt.X, pt.Y)

            If itemtarget Is Nothing = False AndAlso itemtarget.ImageKey = "folder" Then
                Dim pathdainserire As String
                Dim filenamedainserire As String

                ' The destination is the folder item's Tag, a backslash and the file name of the
                ' dragged path. For example, dragging dir\a.txt onto a folder tagged dir\Sub moves
                ' it to dir\Sub\a.txt.
                pathdainserire = e.Data.GetData(DataFormats.StringFormat)
                filenamedainserire = IO.Path.GetFileName(pathdainserire)

                If IO.File.Exists(itemtarget.Tag & "\" & filenamedainserire) = False Then
                    IO.File.Move(pathdainserire, itemtarget.Tag & "\" & filenamedainserire)
                    AggiornaLVStrategie(lvfile.Tag, "")
                Else
                    ' The dialog is shown with NO and SI button labels, and only an Ok result goes
                    ' ahead. In that case the existing target is deleted before the move, because
                    ' File.Move throws when the destination already exists.
                    If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.STRG_Apri_FileEsiste, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                        IO.File.Delete(itemtarget.Tag & "\" & filenamedainserire)
                        IO.File.Move(pathdainserire, itemtarget.Tag & "\" & filenamedainserire)
                        AggiornaLVStrategie(lvfile.Tag, "")
                    End If

                End If
            End If
        Catch ex As Exception
            ' Errors from the file operations, such as a locked or missing file, are shown to the
            ' user instead of being discarded.
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")

        End Try
    End Sub

    Private Sub lvfile_DragOver(sender As Object, e As DragEventArgs) Handles lvfile.DragOver
        Try
            ' Only text payloads are accepted, and they are accepted as a Move. This matches the
            ' effect offered in lvfile_MouseMove; other data gets no drop effect.
            If e.Data.GetDataPresent(DataFormats.Text) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same test as lvfile_DragOver, so the cursor shows the right effect as soon as the
    ''' drag enters the list.
    ''' </summary>
    Private Sub lvfile_DragEnter(sender As Object, e As DragEventArgs) Handles lvfile.DragEnter
        Try
            If e.Data.GetDataPresent(DataFormats.Text) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' One handler serves three separators, and it paints only in dark theme. It fills the clip
    ''' area with the separator's own back colour, then draws a vertical centred line from y=4 to
    ''' height-8. For example, a 6x25 clip gives a line at x=3 from y=4 to y=17.
    ''' </summary>
    Private Sub ToolStripSeparator2_Paint(sender As Object, e As PaintEventArgs) Handles ToolStripSeparator1.Paint, ToolStripSeparator2.Paint, ToolStripSeparator3.Paint
        Try
            If GLOB_ISTEMASCURO = True Then
                Using pennello As New SolidBrush(sender.backcolor)
                    e.Graphics.FillRectangle(pennello, e.ClipRectangle)
                End Using
                e.Graphics.DrawLine(temaSelezionato.menuItemSeparator, CInt(e.ClipRectangle.Width / 2), 4, CInt(e.ClipRectangle.Width / 2), e.ClipRectangle.Height - 8)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is attached somewhere else.
    ''' </summary>
    Private Sub TSBNomiFiles_Click(sender As Object, e As EventArgs)
        Try
            AggiornaLVStrategie(lvfile.Tag, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmGestStrategie_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try
            If GLOB_ISTEMASCURO = True AndAlso Me.Visible = True Then
                forzaRidisegnoOltreHeader(lvfile)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With two columns, each gets half the list width minus 15. For example, a width of 400 gives
    ''' 185 each, leaving 30 px of margin. A single column gets the width minus 30, the same total
    ''' margin. lvfile_SplitContainertot_SplitterMoved repeats this sizing.
    ''' </summary>
    Private Sub frmGestStrategie_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            If lvfile.Columns.Count = 2 Then
                lvfile.Columns(0).Width = CInt(lvfile.Width / 2) - 15
                lvfile.Columns(1).Width = CInt(lvfile.Width / 2) - 15
            ElseIf lvfile.Columns.Count = 1 Then
                lvfile.Columns.Item(0).Width = lvfile.Width - 30
            End If

            If GLOB_ISTEMASCURO = True AndAlso Me.Visible = True Then
                forzaRidisegnoOltreHeader(lvfile)
            End If

            lvfile.Invalidate()

        Catch ex As Exception

        End Try
    End Sub
    Private Sub frmGestStrategie_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If GLOB_ISTEMASCURO = True Then
                forzaRidisegnoOltreHeader(lvfile)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The renderers are set after MyBase.OnLoad, so they are assigned once the Load event handlers
    ''' have run.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ToolStrip1.Renderer = New clBTRender
        MenuStripNodo.Renderer = New clBTRender
        MenuStripStrategie.Renderer = New clBTRender
    End Sub

    Private Sub chkNomiFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkNomiFiles.CheckedChanged
        AggiornaLVStrategie(lvfile.Tag, "")
    End Sub

    ''' <summary>
    ''' Works out which of the five menu items was clicked and uses its number as the slot index
    ''' into the three parallel GLOB_strategieImmediate arrays.
    ''' </summary>
    Private Sub ImpostaStratPredef(sender As Object, e As EventArgs) Handles StratPredef1_TSMI.Click, StratPredef2_TSMI.Click, StratPredef3_TSMI.Click, StratPredef4_TSMI.Click, StratPredef5_TSMI.Click
        Try
            Dim numstrat As Integer

            If sender Is StratPredef1_TSMI Then
                numstrat = 1
            ElseIf sender Is StratPredef2_TSMI Then
                numstrat = 2
            ElseIf sender Is StratPredef3_TSMI Then
                numstrat = 3
            ElseIf sender Is StratPredef4_TSMI Then
                numstrat = 4
            ElseIf sender Is StratPredef5_TSMI Then
                numstrat = 5
            End If

            ' Acts as a toggle. If the slot already holds the selected file (compared
            ' case-insensitively), all three arrays are cleared for that slot. Otherwise the slot
            ' stores the lower-cased file name, the strategy name, and whether the strategy needs
            ' to start from a selection.
            If GLOB_strategieImmediate(numstrat) Is Nothing = False AndAlso GLOB_strategieImmediate(numstrat).ToLower() = ElencoFilesStrategie(m_IndiceSelezionato).strategia.FileName.ToLower() Then
                GLOB_strategieImmediate(numstrat) = ""
                GLOB_strategieImmediateNome(numstrat) = ""
                GLOB_strategieImmediateStartSel(numstrat) = False
            Else
                GLOB_strategieImmediate(numstrat) = ElencoFilesStrategie(m_IndiceSelezionato).strategia.FileName.ToLower()
                GLOB_strategieImmediateNome(numstrat) = GESTSTRTG_strategia.nome
                GLOB_strategieImmediateStartSel(numstrat) = GESTSTRTG_strategia.StrategiaRichiedeStartDaSelezione()
                ' Clears any other slot that holds the same file, so each file sits in at most one
                ' slot.
                For n = 1 To 5
                    If n <> numstrat AndAlso GLOB_strategieImmediate(n) Is Nothing = False AndAlso GLOB_strategieImmediate(n).ToLower() = ElencoFilesStrategie(m_IndiceSelezionato).strategia.FileName.ToLower() Then
                        GLOB_strategieImmediate(n) = ""
                        GLOB_strategieImmediateNome(n) = ""
                        GLOB_strategieImmediateStartSel(n) = False
                    End If
                Next
            End If
            AggiornaLVStrategie(lvfile.Tag, "")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moving the splitter changes the list width, so the column widths are recomputed the same way
    ''' as in frmGestStrategie_Resize.
    ''' </summary>
    Private Sub SplitContainertot_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerTot.SplitterMoved
        Try
            If lvfile.Columns.Count = 2 Then
                lvfile.Columns(0).Width = CInt(lvfile.Width / 2) - 15
                lvfile.Columns(1).Width = CInt(lvfile.Width / 2) - 15
            ElseIf lvfile.Columns.Count = 1 Then
                lvfile.Columns.Item(0).Width = lvfile.Width - 30
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RimuoviTutteLeStrategiePredefiniteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RimuoviTutteLeStrategiePredefiniteToolStripMenuItem.Click
        Try
            ' Empties all five slots in all three parallel arrays so that they stay in step.
            For n = 1 To 5
                GLOB_strategieImmediate(n) = ""
                GLOB_strategieImmediateNome(n) = ""
                GLOB_strategieImmediateStartSel(n) = False
            Next

            AggiornaLVStrategie(lvfile.Tag, "")


            ' ToList takes a snapshot of the open market forms before the loop, and each form then
            ' refreshes its quick-strategy buttons from the cleared slots.
            For Each frm As frmMercato In Application.OpenForms.OfType(Of frmMercato).ToList()
                frm.setButtonsStrategieImmediate()
            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvfile_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles lvfile.ColumnWidthChanged
        ' Only marks a redraw as pending; lvfile_MouseMove does the redraw later.
        m_prenotaridis_tema_scuro = True
    End Sub

    Private Sub TSB_ListaOnOff_Click(sender As Object, e As EventArgs) Handles TSB_ListaOnOff.Click
        ' The checked state is flipped here by the handler itself, and the left panel collapses
        ' when the button is unchecked.
        TSB_ListaOnOff.Checked = Not TSB_ListaOnOff.Checked

        SplitContainerTot.Panel1Collapsed = Not TSB_ListaOnOff.Checked

        If GLOB_ISTEMASCURO = True Then
            forzaRidisegnoOltreHeader(lvfile)
        End If
    End Sub

    Private Sub TestCondizioneTSMI_Click(sender As Object, e As EventArgs) Handles TestCondizioneTSMI.Click
        Try
            Dim cond As clCondizione

            ' Looks up the condition from the selected tree node's Tag. If no node is selected,
            ' the resulting exception is discarded and no window opens.
            cond = GESTSTRTG_strategia.getCondizioneById(tree.SelectedNode.Tag)

            If cond IsNot Nothing Then

                Dim finestraTestCond As New frmTesterCondizione
                finestraTestCond.condizionedatestare = cond

                ShowCondizione(GESTSTRTG_strategia, cond, finestraTestCond.rtbDescrizione)

                ' Account P/L, Betfair balance and rule-execution-count conditions hide the market
                ' picker. Every other condition type fills the market list instead.
                If cond.tipo = STRTG_tipoCondizione.PL_Conto Or cond.tipo = STRTG_tipoCondizione.SaldoContoBetfair Then
                    finestraTestCond.cmbMercatoTest.Visible = False
                    finestraTestCond.lblMercatoDiTest.Visible = False
                ElseIf cond.tipo = STRTG_tipoCondizione.NumeroEsecRegola Then
                    finestraTestCond.cmbMercatoTest.Visible = False
                    finestraTestCond.lblMercatoDiTest.Visible = False
                Else
                    finestraTestCond.FillMarkets()
                End If

                finestraTestCond.ShowDialog()

                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' explicitly here.
                finestraTestCond.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvfile_Resize(sender As Object, e As EventArgs) Handles lvfile.Resize
        m_prenotaridis_tema_scuro = True
    End Sub

    ''' <summary>
    ''' Entry type of ElencoFilesStrategie; its strategia.FileName is what the slot handlers compare
    ''' and store.
    ''' </summary>
    Private Class clStrategiaFile
        Public strategia As clStrategia
        Public salvato As Boolean
        Public nuovoFileNonSalvato As Boolean
        Public idnuovofile As String
        Public StartDaSelezione As Boolean
    End Class

End Class
