' Handles the event selector form: hover highlighting in the market and event lists, building
' comma-separated lists of checked nations and competitions, saving selector settings to the INI
' file, and detaching the form into a floating window and docking it back into GLOB_MAINFORM.
' m_RigaEvidMercati and m_RigaEvidEventi hold the highlighted row index, with -1 meaning none, and
' the lists are invalidated only when that index changes. m_staccata records whether the form is
' detached; SR_Stacca and SR_Riattacca switch it, and Closing uses it to decide between docking
' back and saving settings. Dragging the tab strip runs in order MouseDown, then MouseMove past a
' 20 px threshold, then QueryContinueDrag, which detaches the form when the left button is
' released.
Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form


    'modifica 2.1.5


    Private Sub lvMercati_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvMercati.MouseMove
        ' redraw starts False and is set only when the highlighted row changes, so the list
        ' repaints only when something visible changes.
        Dim redraw As Boolean
        Try
            ' Clears an index left over after items were removed: a stored row 7 with only 5 items
            ' becomes -1.
            If m_RigaEvidMercati >= lvMercati.Items.Count Then
                m_RigaEvidMercati = -1
                redraw = True
            End If

            Dim s As ListViewHitTestInfo = lvMercati.HitTest(e.X, e.Y)
            If s.Item IsNot Nothing Then
                If s.Item.Index > -1 Then
                    'controllo se la hittest mi ritorna come subitem la colonna col nome del mercato
                    If s.SubItem IsNot Nothing Then
                        ' Only the first column (SubItems(0)) counts as a hover target, so the
                        ' pointer over any other column clears the highlight; when HitTest returns
                        ' no sub-item, the state is left as it is.
                        If s.SubItem Is s.Item.SubItems(0) Then
                            ' Staying on the same row causes no repaint.
                            If s.Item.Index <> m_RigaEvidMercati Then
                                m_RigaEvidMercati = s.Item.Index
                                redraw = True
                            End If
                        Else
                            m_RigaEvidMercati = -1
                            redraw = True
                        End If
                    End If
                End If
            Else
                ' Pointer over empty space below the rows clears the highlight.
                m_RigaEvidMercati = -1
                redraw = True
            End If
            If redraw Then
                lvMercati.Invalidate()
            End If
        Catch ex As Exception

        End Try
    End Sub

    'serve a recuperare il nome del runner utilizzando l'ID e la quota handicap.
    Private Function GetRunnerNameByIDS(ByVal listamktcat As List(Of MarketCatalogue), ByVal marketid As String, ByVal runnerid As Long, ByVal handicap As Double) As String
        ' Linear search: the first runner whose market id, selection id and handicap all match
        ' exactly is returned.
        For Each m As MarketCatalogue In listamktcat
            If m.marketId = marketid Then
                For Each runnercat As RunnerCatalog In m.runners
                    If runnercat.selectionId = runnerid Then
                        If runnercat.handicap = handicap Then
                            ' Positive handicaps get an explicit plus sign, and negatives get
                            ' their sign from the format, e.g. 1.5 gives "Name +1.5" and -0.25
                            ' gives "Name -0.25", with the decimal separator taken from
                            ' BTNUMBERFORMAT.
                            Return runnercat.runnerName & " " & IIf(runnercat.handicap > 0, "+", "") & runnercat.handicap.ToString("#.##", BTNUMBERFORMAT)
                        End If
                    End If
                Next
            End If
        Next
        ' No matching market or runner gives an empty string.
        Return ""
    End Function

    Private Sub lvEventi_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvEventi.KeyDown
    End Sub


#Region "context menu"
    ''' <summary>
    ''' Joins the Tag of each checked nation with commas, optionally wrapping each tag in double
    ''' quotes; when every item is checked, or the list is empty, the result stays empty.
    ''' </summary>
    Private Function GetElencoNazioniSelezionate(ByVal virgolette As Boolean) As String
        Try
            GetElencoNazioniSelezionate = ""
            If listaNazioni.CheckedItems.Count <> listaNazioni.Items.Count Then
                For Each itm As ListViewItem In listaNazioni.CheckedItems
                    ' With tags IT and ES and virgolette True, the string grows to "IT","ES",
                    ' before the trailing comma is cut.
                    GetElencoNazioniSelezionate &= (IIf(virgolette, """", "") & itm.Tag & IIf(virgolette, """", "") & ",")
                Next
                ' Removes the trailing comma left by the loop.
                If GetElencoNazioniSelezionate.Length > 0 Then GetElencoNazioniSelezionate = Strings.Left(GetElencoNazioniSelezionate, GetElencoNazioniSelezionate.Length - 1)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function


    Private Sub listaNazioni_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles listaNazioni.ItemCheck

    End Sub
#End Region

    ''' <summary>
    ''' Writes the selector state under SELECTORCFGSECT; the competition and nation keys end in
    ''' m_idsport, so each sport keeps its own lists.
    ''' </summary>
    Public Sub SR_SalvaCFG()
        Try
            ' forzatutte True writes every checked competition, even when all are checked, instead
            ' of the empty string.
            scriviChiaveINI(SELECTORCFGSECT, "Competitions_" & m_idsport, GetElencoCompetizioniSelezionate(False, True))

            ' Nations are saved only for sports for which getNazioniSupportateBySportID returns
            ' True.
            If getNazioniSupportateBySportID(m_idsport) Then
                scriviChiaveINI(SELECTORCFGSECT, "Nations_" & m_idsport, GetElencoNazioniSelezionate(False))
            End If

            If listasports IsNot Nothing Then
                If cmbSport.SelectedIndex >= 0 Then
                    ' m_listaidEventiCombo is indexed in step with cmbSport's items, so the sport
                    ' id is saved rather than the displayed text.
                    scriviChiaveINI(SELECTORCFGSECT, "SelectedSport", m_listaidEventiCombo(cmbSport.SelectedIndex))
                End If
            End If
            ' With no grouping selected, this writes "-1".
            scriviChiaveINI(SELECTORCFGSECT, "EventsGrouping", cmbRaggruppa.SelectedIndex.ToString)
        Catch ex As Exception
            'non devo gestire niente
        End Try
    End Sub
#Region "selezione rapida continenti"

    Private Sub BtnSelNazSudAmerica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnlNazSudAmerica.Click
        ' Each continent button passes its own code to SelectContinente.
        SelectContinente("SAM")
    End Sub

    Private Sub BtnNazioniCAm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNazioniCAm.Click
        SelectContinente("CAM")
    End Sub

    Private Sub BtnNazioniAfrica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNazioniAfrica.Click
        SelectContinente("AFRICA")
    End Sub

    Private Sub BtnNazioniAsia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNazioniAsia.Click
        SelectContinente("ASIA")
    End Sub

    Private Sub BtnNazNordAm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNazNordAm.Click
        SelectContinente("NAM")
    End Sub

    Private Sub BtnNazOceania_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNazOceania.Click
        SelectContinente("OCE")
    End Sub


#End Region
    Private Sub frmEventi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' For Spanish, spaces are appended to the tab caption.
            If BTOptions.Generale.language = "es" Then
                Tab_Palinsesto.Text &= "     "
            End If

            ' Mode is read back as the integer that Closing writes from m_modoricerca, defaulting
            ' to "0"; normale leaves both check boxes unchanged.
            Select Case CType(leggiChiaveINI(SELECTORCFGSECT, "Mode", "0"), modoRicerca)
                Case modoRicerca.hotEvents
                    chkHotEvents.Checked = True
                Case modoRicerca.filtro
                    chkFiltro.Checked = True
                Case modoRicerca.normale
            End Select

            ' In the dark theme, group headings take the event list's own colours and separators
            ' are WhiteSmoke; otherwise headings are blue and separators DarkBlue. Both lists use
            ' lvEventi's colours.
            If GLOB_ISTEMASCURO Then
                lvEventi._groupHeadingBackColor = lvEventi.BackColor
                lvEventi._groupHeadingForeColor = lvEventi.ForeColor
                lvMercati._groupHeadingBackColor = lvEventi.BackColor
                lvMercati._groupHeadingForeColor = lvEventi.ForeColor
                lvMercati._separatorColor = Color.WhiteSmoke
                lvEventi._separatorColor = Color.WhiteSmoke
            Else
                lvEventi._groupHeadingBackColor = lvEventi.BackColor
                lvMercati._groupHeadingBackColor = lvEventi.BackColor
                lvEventi._groupHeadingForeColor = Color.Blue
                lvEventi._separatorColor = Color.DarkBlue
                lvMercati._groupHeadingForeColor = Color.Blue
                lvMercati._separatorColor = Color.DarkBlue
            End If

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            ' The menu is suppressed entirely whenever m_modoricerca is non-zero or modotodays is
            ' set.
            If (m_modoricerca <> 0) Or modotodays Then
                e.Cancel = True
                Exit Sub
            End If


            ' The separator and results filter appear only for sport id "1".
            TSMI_Sep1.Visible = (m_idsport = "1")
            FiltroRisultatiTSMI.Visible = (m_idsport = "1")

            ' Filters by nation or competition need exactly one selected event.
            FiltraEventiPerQuestaNazioneToolStripMenuItem.Visible = (lvEventi.SelectedItems.Count = 1)
            FiltraEventiPerQuestaCompetizioneToolStripMenuItem.Visible = (lvEventi.SelectedItems.Count = 1)


            If lvEventi.SelectedItems.Count = 1 Then
                Dim nome As String = lvEventi.SelectedItems(0).Text
                ' The nation entries are enabled only when the selected row's first-column text is
                ' non-empty; the competition entries are always enabled in this case.
                FiltraEventiPerQuestaNazioneToolStripMenuItem.Enabled = nome.Length > 0
                AzzeraFiltroNazioniToolStripMenuItem.Enabled = nome.Length > 0

                FiltraEventiPerQuestaCompetizioneToolStripMenuItem.Enabled = True
                AzzeraFiltroCompetizioniToolStripMenuItem.Enabled = True
            End If

        Catch ex As Exception

        End Try
    End Sub

#Region "gestione sd"

    Private Sub TabControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.DoubleClick
        ' Double-clicking the tabs toggles between docked and detached.
        If m_staccata = False Then
            SR_Stacca()
        Else
            SR_Riattacca()
        End If
    End Sub


    Private Sub SR_Stacca()
        Try
            ' The form is removed from the main panel, and the panel is collapsed, before it
            ' becomes a top-level window.
            GLOB_MAINFORM.SplitContainerMain.Panel1.Controls.Remove(Me)
            GLOB_MAINFORM.SplitContainerMain.Panel1Collapsed = True

            GLOB_MAINFORM.TSBSelettoreEventi.Visible = False


            Me.Parent = Nothing
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            Me.ControlBox = True

            ' A detached window always opens at (60,100) with size 500x700 and cannot shrink below
            ' 400x500.
            Me.Location = New System.Drawing.Point(60, 100)
            Me.Size = New System.Drawing.Size(500, 700)
            Me.MinimumSize = New Size(400, 500)


            Me.WindowState = FormWindowState.Normal
            Me.Dock = DockStyle.None

            Me.TopLevel = True
            Me.BringToFront()
            Me.TopMost = True

            ' The flag is set last, so an exception earlier in the method leaves m_staccata
            ' unchanged.
            m_staccata = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmEventi_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing a detached window docks it back and cancels the close; settings are written only
        ' when the docked form really closes.
        If m_staccata Then
            SR_Riattacca()
            e.Cancel = True
        Else
            ' qui salvo le impostazioni
            scriviChiaveINI(SELECTORCFGSECT, "OverUnderRadar", CmbOverUnder.SelectedIndex.ToString)
            scriviChiaveINI(SELECTORCFGSECT, "Mode", CInt(m_modoricerca).ToString)
            m_ricevitoreris = Nothing
        End If
    End Sub

    Private Sub SR_Riattacca()
        Try
            ' Acts only while the form is top-level, so a call while it is already docked does
            ' nothing.
            If Me.TopLevel = True Then
                ' TopLevel is cleared before Controls.Add, because a top-level form cannot be
                ' added as a child control.
                Me.TopLevel = False
                Me.TopMost = False
                Me.WindowState = FormWindowState.Normal
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None


                GLOB_MAINFORM.SplitContainerMain.Panel1.Controls.Add(Me)

                GLOB_MAINFORM.TSBSelettoreEventi.Visible = True

                ' The panel's collapsed state is restored from the toolbar button's Checked state,
                ' not forced open.
                GLOB_MAINFORM.SplitContainerMain.Panel1Collapsed = Not GLOB_MAINFORM.TSBSelettoreEventi.Checked
                Me.Dock = DockStyle.Fill

                GLOB_MAINFORM.Show()
                ' The flag is cleared only after the form is docked again.
                m_staccata = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TabControl1_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles TabControl1.QueryContinueDrag
        ' When the left button is released, the drag is cancelled rather than dropped and the form
        ' detaches, so the drag has no drop target; while the button is held, the SizeAll cursor
        ' is kept.
        If Control.MouseButtons <> Windows.Forms.MouseButtons.Left Then
            e.Action = DragAction.Cancel
            SR_Stacca()
            Me.Cursor = Cursors.Default
        Else
            e.Action = DragAction.Continue
            Me.Cursor = Cursors.SizeAll
        End If
    End Sub

    Private Sub TabControl1_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles TabControl1.GiveFeedback
        ' Turning off the default drag cursors lets the cursor set in QueryContinueDrag show.
        e.UseDefaultCursors = False
    End Sub

    Private Sub TabControl1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The drag starts once the pointer moves more than 20 px on either axis from the
            ' MouseDown point, e.g. from (10,10) to (31,12) gives dx 21.
            Dim dx As Integer = Math.Abs(m_Detach_StartPosition.X - e.X)
            Dim dy As Integer = Math.Abs(m_Detach_StartPosition.Y - e.Y)
            If (dx > 20) Or (dy > 20) Then
                ' DoDragDrop returns only when the drag ends, and the start point is then reset to
                ' the default Point.
                DirectCast(sender, TabControl).DoDragDrop(sender, DragDropEffects.Move)
                m_Detach_StartPosition = Nothing
            End If
        Else
            ' Moving without the left button clears the recorded start.
            m_Detach_StartPosition = Nothing
        End If
    End Sub

    Private Sub TabControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            m_Detach_StartPosition = e.Location
        End If
    End Sub

#End Region

    Private Sub lvEventi_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvEventi.MouseDown
        ' Mouse down repaints the whole event list.
        lvEventi.Invalidate()
    End Sub


    Private Sub lvEventi_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvEventi.MouseMove
        Dim redraw As Boolean
        Try
            ' m_prenotaridis_tema_scuro is a one-shot flag: the first mouse move after it is set
            ' forces the redraw below the header and clears it.
            If m_prenotaridis_tema_scuro Then
                forzaRidisegnoOltreHeader(lvEventi)
                m_prenotaridis_tema_scuro = False
            End If

            ' Hover tracking runs only while the CHTipster column is shown; otherwise the
            ' highlight index and the list are left untouched.
            If lvEventi.Columns.Contains(CHTipster) Then
                If m_RigaEvidEventi >= lvEventi.Items.Count Then m_RigaEvidEventi = -1

                Dim s As ListViewHitTestInfo = lvEventi.HitTest(e.X, e.Y)
                If s.Item IsNot Nothing Then
                    If s.Item.Index > -1 Then
                        'controllo se la hittest mi ritorna come subitem la colonna col nome dell'evento
                        If s.SubItem IsNot Nothing Then
                            ' The target cell is sub-item 5; checking Count first keeps rows with
                            ' fewer cells from indexing out of range.
                            If 5 < s.Item.SubItems.Count AndAlso s.SubItem Is s.Item.SubItems(5) Then
                                ' The row is highlighted only when that cell's Tag holds text;
                                ' otherwise the highlight is cleared.
                                If s.SubItem.Tag <> "" Then
                                    If s.Item.Index <> m_RigaEvidEventi Then
                                        m_RigaEvidEventi = s.Item.Index
                                        redraw = True
                                    End If
                                Else
                                    m_RigaEvidEventi = -1
                                    redraw = True
                                End If
                            Else
                                m_RigaEvidEventi = -1
                                redraw = True
                            End If
                        End If
                    End If
                Else
                    m_RigaEvidEventi = -1
                    redraw = True
                End If
            End If
            If redraw Then
                lvEventi.Invalidate()
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Same joining as the nation list, but forzatutte overrides the all-checked rule: 3 items all
    ''' checked give an empty string with False and "a,b,c" with True.
    ''' </summary>
    Private Function GetElencoCompetizioniSelezionate(ByVal virgolette As Boolean, ByVal forzatutte As Boolean) As String

        Try
            GetElencoCompetizioniSelezionate = ""
            'se li ho spuntati tutti gli item è logico stringa vuota in modo da prenderle tutte. diverso il discorso se gli item sono 2000
            If Not (ListaCompetizioni.Items.Count = ListaCompetizioni.CheckedItems.Count) Or forzatutte Then
                For Each itm As ListViewItem In ListaCompetizioni.CheckedItems
                    GetElencoCompetizioniSelezionate &= (IIf(virgolette, """", "") & itm.Tag & IIf(virgolette, """", "") & ",")
                Next
                If GetElencoCompetizioniSelezionate.Length > 0 Then GetElencoCompetizioniSelezionate = Strings.Left(GetElencoCompetizioniSelezionate, GetElencoCompetizioniSelezionate.Length - 1)
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub BtnSelPrefTutti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelPrefTutti.Click
        ' Records activity time, then selects every favourite.
        LASTACTIVITYTIME = Now
        For Each itm As ListViewItem In lvPreferiti.Items
            itm.Selected = True
        Next
    End Sub

    Private Sub cmbSport_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles cmbSport.DrawItem
        Try
            ' Owner-drawn entries: index -1, the edit area with no item, draws nothing.
            If (e.Index >= 0) Then
                e.DrawBackground()
                If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
                    ' The selected row uses gray in the dark theme, or BRUSHSYSTEMHIGHLIGHT
                    ' otherwise, with the text colour chosen by IdealTextBrush for that
                    ' background.
                    Dim paint0 As Brush = If(GLOB_ISTEMASCURO, Brushes.Gray, BRUSHSYSTEMHIGHLIGHT)
                    e.Graphics.FillRectangle(paint0, e.Bounds)
                    ' Text starts 20 px in to leave room for the 16x16 icon at X+1.
                    e.Graphics.DrawString(sender.Items(e.Index).ToString(), sender.Font, IdealTextBrush(paint0), e.Bounds.X + 20, e.Bounds.Y)

                Else
                    ' sender is an Object, so BackColor, ForeColor, Items and Font are resolved
                    ' late-bound.
                    Using bgBrush As New SolidBrush(sender.backcolor), fgBrush As New SolidBrush(sender.ForeColor)
                        e.Graphics.FillRectangle(bgBrush, e.Bounds)
                        e.Graphics.DrawString(sender.Items(e.Index).ToString(), sender.Font, fgBrush, e.Bounds.X + 20, e.Bounds.Y)
                    End Using

                End If

                ' The icon is found through the same index-parallel id list used when saving the
                ' sport.
                Dim sportID As String = m_listaidEventiCombo(e.Index)
                If getImageBySportId(sportID) IsNot Nothing Then
                    ' Vertical centring: a 24 px row gives Y+4; a 17 px row gives CInt(0.5), which
                    ' rounds to 0.
                    e.Graphics.DrawImage(getImageBySportId(sportID), e.Bounds.X + 1, e.Bounds.Y + CInt((e.Bounds.Height - 16) / 2), 16, 16)
                End If

                e.DrawFocusRectangle()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
