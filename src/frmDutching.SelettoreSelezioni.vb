' Event handlers for the dutching form's runner grid. They redraw the runner-name column,
' recalculate the table when stakes or options change, and let menu items tick or untick whole
' groups of runners. Each bulk selection writes the checkbox in column 0 only for active runners,
' using RigaGridDiRunner_BTR to map a runner number to its grid row. It then calls
' ValutaSelDaProcessEReadOnlyColumns before AggiornaTabella(False, False), so the recalculation
' sees the updated read-only state. Handlers that recalculate on their own skip it while
' fasecaricamento is set, so loading the form does not trigger work on a half-filled grid.
Imports System.Windows.Forms
Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' One handler serves three numeric controls. A change to any of them recalculates the table
    ''' without its two optional behaviours, except while the form is still loading.
    ''' </summary>
    Private Sub UDStake1_ValueChanged(ByVal sender As Object) Handles UDStake1.ValueChanged, NUD_ProfDiff.ValueChanged, UDStakePDP.ValueChanged
        If Not fasecaricamento Then AggiornaTabella(False, False)
    End Sub

    Private Sub DUP_Quota_LostFocus(sender As Object, e As EventArgs) Handles DUP_Quota.LostFocus
        ' The second argument is True only when the market's RigaLadderMax equals 349, so
        ' validation of the typed odds depends on the market's ladder limit.
        ValidaUDQuota(sender, m_btmkt.RigaLadderMax = 349)
    End Sub

    ''' <summary>
    ''' Column 1 of data rows is drawn by hand. Every other cell, including the header row (RowIndex
    ''' -1), gets default painting. e.Handled is set in both cases, so the grid never paints over
    ''' the custom drawing.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            Dim cellBounds As Rectangle = e.CellBounds
            ' DrawRectangle covers one pixel beyond the given width and height, so the border
            ' rectangle is shrunk by one to keep it inside the cell.
            cellBounds.Height = cellBounds.Height - 1
            cellBounds.Width = cellBounds.Width - 1

            ' The row Tag holds the runner index, which picks both the colour brush and the
            ' saddle-cloth image for this row.
            Dim i As Integer = CType(DataGridView1.Rows(e.RowIndex).Tag, Integer)

            e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, e.CellBounds)
            e.Graphics.DrawRectangle(Pens.DarkGray, cellBounds)


            Dim quadratoTbounds As Rectangle = cellBounds
            quadratoTbounds.X = quadratoTbounds.X + 5
            ' Centres the colour square vertically. For a shrunk height of 20 and a square size of
            ' 12, Y moves down CInt(8 / 2) = 4 pixels.
            quadratoTbounds.Y = quadratoTbounds.Y + CInt((cellBounds.Height - COLONNAPLPREC) / 2)
            quadratoTbounds.Height = COLONNAPLPREC
            quadratoTbounds.Width = COLONNAPLPREC
            ' Rows whose text carries the bracketed impossible-result abbreviation get a square
            ' shrunk by 2 pixels on each side, filled and without a border. Other rows get the
            ' full square, filled and outlined in dark grey.
            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString().Contains("[" & My.Resources.RisorseBT.Risultato_impossibile_Abbr) Then
                quadratoTbounds.Inflate(-2, -2)
                ' Only indexes up to 45 get a fill; a higher index leaves the square empty.
                If i <= 45 Then e.Graphics.FillRectangle(brushesSelezioni(i), quadratoTbounds)
            Else
                If i <= 45 Then e.Graphics.FillRectangle(brushesSelezioni(i), quadratoTbounds)
                e.Graphics.DrawRectangle(Pens.DarkGray, quadratoTbounds)
            End If

            If m_btmkt.idSport = "7" Then 'se ci sono le pettorine e se è una corsa dei cavalli
                ' The image is drawn only if the array exists and has an entry for this runner
                ' index.
                If m_btmkt.pettorine IsNot Nothing AndAlso m_btmkt.pettorine(i) IsNot Nothing Then

                    Dim pettorinabounds As Rectangle = e.CellBounds
                    ' Makes a square at the right end of the cell. For a cell at X=0 that is 200
                    ' wide and 22 high, X becomes 178, the height becomes 20, Y moves down 1 and
                    ' the width becomes 20. This leaves a 2-pixel gap on the right.
                    pettorinabounds.X = pettorinabounds.X + pettorinabounds.Width - pettorinabounds.Height
                    pettorinabounds.Height = pettorinabounds.Height - 2
                    pettorinabounds.Y = pettorinabounds.Y + 1
                    pettorinabounds.Width = pettorinabounds.Height
                    e.Graphics.DrawImage(m_btmkt.pettorine(i), pettorinabounds)

                End If
            End If

            Dim textBounds As Rectangle = e.CellBounds
            ' The text starts 20 pixels in from the left edge, past the colour square that begins
            ' 5 pixels in.
            textBounds.X = textBounds.X + 20
            textBounds.Width = textBounds.Width - 20
            e.Graphics.DrawString(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString(), DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font, temaSelezionato.listviewTestoBrush, textBounds, GLOB_sf_centrosx)
        Else
            e.PaintBackground(e.CellBounds, True)
            e.PaintContent(e.CellBounds)
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' When the market reports a change in its active runners, the user is warned first and then
    ''' the grid is rebuilt from the new runner set.
    ''' </summary>
    Private Sub m_btmkt_VariazioneActiveRunners(ByRef sender As Object) Handles m_btmkt.VariazioneActiveRunners
        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.variazione_runners_attivi, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info)
        ResetDataGridView()
    End Sub

    Private Sub CmbTipoQuotaLive_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbTipoDutching.DrawItem, cmbPersistenza.DrawItem, CmbTipoQuotaLive.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub

    ''' <summary>
    ''' This also fires when chkPropAuto is toggled. At most one of the four panels is visible, the
    ''' one matching the selected type; an index outside 0-3 hides them all. The read-only columns
    ''' and the guide are refreshed before recalculating.
    ''' </summary>
    Private Sub cmbTipoDutching_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoDutching.SelectedIndexChanged, chkPropAuto.CheckedChanged
        Panel1.Visible = (cmbTipoDutching.SelectedIndex = 0)
        Panel2.Visible = (cmbTipoDutching.SelectedIndex = 1)
        Panel3.Visible = (cmbTipoDutching.SelectedIndex = 2)
        Panel4.Visible = (cmbTipoDutching.SelectedIndex = 3)
        ValutaSelDaProcessEReadOnlyColumns()

        AggiornaGuida()
        If Not fasecaricamento Then AggiornaTabella(False, False)
    End Sub


    ''' <summary>
    ''' This is not attached by a Handles clause here. It copies the chosen item's text into column
    ''' 4 of the current row and the chosen index into that cell's Tag, then calls EndEdit so the
    ''' grid commits the value at once.
    ''' </summary>
    Private Sub ComboBox_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmb As ComboBox = sender 'sender as combobox

        DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells(4).Value = cmb.SelectedItem 'testo
        DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells(4).Tag = cmb.SelectedIndex
        DataGridView1.EndEdit()

    End Sub

    Private Sub CmbTipoQuotaLive_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoQuotaLive.SelectedIndexChanged
        If fasecaricamento Then Exit Sub

        ' Every row gets the new odds type, active or not. An index outside 0-3 leaves the cell
        ' text unchanged but still stores the index in the Tag.
        For rig = 1 To DataGridView1.RowCount
            Select Case CmbTipoQuotaLive.SelectedIndex
                Case 0
                    DataGridView1.Rows(rig - 1).Cells(4).Value = My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp_Abbr
                Case 1
                    DataGridView1.Rows(rig - 1).Cells(4).Value = My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1_Abbr
                Case 2
                    DataGridView1.Rows(rig - 1).Cells(4).Value = My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_davantibook_Abbr
                Case 3
                    DataGridView1.Rows(rig - 1).Cells(4).Value = My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_QPR_Abbr
            End Select
            DataGridView1.Rows(rig - 1).Cells(4).Tag = CmbTipoQuotaLive.SelectedIndex
        Next

        AggiornaTabella(False, False)
    End Sub

    ''' <summary>
    ''' Only the column header changes here; no recalculation is triggered.
    ''' </summary>
    Private Sub chkPLNetto_CheckedChanged(sender As Object, e As EventArgs) Handles chkPLNetto.CheckedChanged
        If chkPLNetto.Checked Then
            DataGridView1.Columns(COLONNAPLTOT).HeaderText = My.Resources.RisorseBT.Netto_Totale
        Else
            DataGridView1.Columns(COLONNAPLTOT).HeaderText = My.Resources.RisorseBT.P_L_Totale
        End If
    End Sub

    Private Sub NessunaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NessunaToolStripMenuItem.Click
        Try
            ' Runners are numbered from 1 to m_numerorunners. Inactive runners keep whatever tick
            ' they already had.
            For r As Integer = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) Then
                    DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(0).Value = False
                End If
            Next
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TutteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TutteToolStripMenuItem.Click
        Try
            For r As Integer = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) Then
                    DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(0).Value = True
                End If
            Next
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub RisultatiPossibiliToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RisultatiPossibiliToolStripMenuItem.Click
        Try
            For r As Integer = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) Then
                    ' Ticks an active runner exactly when RisultatiImpossibili is False for it,
                    ' the reverse of the next handler.
                    DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(0).Value = (Not RisultatiImpossibili(r))
                End If
            Next
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub RisultatiImpossibiliToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RisultatiImpossibiliToolStripMenuItem.Click
        Try
            For r As Integer = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) Then
                    DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(0).Value = RisultatiImpossibili(r)
                End If
            Next
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Ticks runners whose PosSelezioneQP rank is at most N. For N=3, ranks 1, 2 and 3 are ticked
    ''' and all other active runners are unticked; N=0 unticks them all.
    ''' </summary>
    Private Sub SelezionaPrimeNQP(ByVal N As Integer)
        Try
            For r As Integer = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) Then
                    DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(0).Value = (m_btmkt.BTRunner(r).PosSelezioneQP <= N)
                End If
            Next
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' This works like SelezionaPrimeNQP but ranks by PosSelezioneQB.
    ''' </summary>
    Private Sub SelezionaPrimeNQB(ByVal N As Integer)
        Try
            For r As Integer = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) Then
                    DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(0).Value = (m_btmkt.BTRunner(r).PosSelezioneQB <= N)
                End If
            Next
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSMI_QP1_Click(sender As Object, e As EventArgs) Handles TSMI_QP1.Click, TSMI_QP2.Click, TSMI_QP3.Click, TSMI_QP4.Click, TSMI_QP5.Click, TSMI_QP6.Click, TSMI_QP7.Click, TSMI_QP8.Click, TSMI_QP9.Click, TSMI_QP10.Click, TSMI_QP11.Click, TSMI_QP12.Click, TSMI_QP13.Click, TSMI_QP14.Click, TSMI_QP15.Click, TSMI_QP16.Click, TSMI_QP17.Click, TSMI_QP18.Click, TSMI_QP19.Click, TSMI_QP20.Click
        Try
            ' The menu item's text is read late-bound and converted to the Integer N, so the
            ' caption must be a number such as "5". Text that does not convert raises an
            ' exception, which the empty Catch swallows, so nothing changes.
            SelezionaPrimeNQP(sender.text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TSMI_QP1D_Click(sender As Object, e As EventArgs) Handles TSMI_QPD1.Click, TSMI_QPD2.Click, TSMI_QPD3.Click, TSMI_QPD4.Click, TSMI_QPD5.Click, TSMI_QPD6.Click, TSMI_QPD7.Click, TSMI_QPD8.Click, TSMI_QPD9.Click, TSMI_QPD10.Click, TSMI_QPD11.Click, TSMI_QPD12.Click, TSMI_QPD13.Click, TSMI_QPD14.Click, TSMI_QPD15.Click, TSMI_QPD16.Click, TSMI_QPD17.Click, TSMI_QPD18.Click, TSMI_QPD19.Click, TSMI_QPD20.Click
        Try
            ' This takes N from the caption in the same way, but selects from the bottom of the
            ' PosSelezioneQP ranking.
            SelezionaUltimeNQP(sender.text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TSMI_QB1D_Click(sender As Object, e As EventArgs) Handles TSMI_QBD1.Click, TSMI_QBD2.Click, TSMI_QBD3.Click, TSMI_QBD4.Click, TSMI_QBD5.Click, TSMI_QBD6.Click, TSMI_QBD7.Click, TSMI_QBD8.Click, TSMI_QBD9.Click, TSMI_QBD10.Click, TSMI_QBD11.Click, TSMI_QBD12.Click, TSMI_QBD13.Click, TSMI_QBD14.Click, TSMI_QBD15.Click, TSMI_QBD16.Click, TSMI_QBD17.Click, TSMI_QBD18.Click, TSMI_QBD19.Click, TSMI_QBD20.Click
        Try
            ' Takes N from the caption and selects from the bottom of the PosSelezioneQB ranking.
            SelezionaUltimeNQB(sender.text)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The Handles list covers TSMI_QB1 to TSMI_QB20, though not in numeric order.
    ''' </summary>
    Private Sub TSMI_QB1_Click(sender As Object, e As EventArgs) Handles TSMI_QB4.Click, TSMI_QB5.Click, TSMI_QB6.Click, TSMI_QB7.Click, TSMI_QB8.Click, TSMI_QB9.Click, TSMI_QB10.Click, TSMI_QB11.Click, TSMI_QB12.Click, TSMI_QB13.Click, TSMI_QB14.Click, TSMI_QB15.Click, TSMI_QB16.Click, TSMI_QB17.Click, TSMI_QB18.Click, TSMI_QB19.Click, TSMI_QB1.Click, TSMI_QB2.Click, TSMI_QB3.Click, TSMI_QB20.Click
        Try
            SelezionaPrimeNQB(sender.text)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Ticks the N highest ranks, using the threshold m_numerorunners + 1 - N. With 10 runners and
    ''' N=3 the threshold is 8, so ranks 8, 9 and 10 are ticked.
    ''' </summary>
    Private Sub SelezionaUltimeNQP(ByVal N As Integer)
        Try
            For r As Integer = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) Then
                    DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(0).Value = (m_btmkt.BTRunner(r).PosSelezioneQP >= m_numerorunners + 1 - N)
                End If
            Next
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' This is the same bottom-N threshold applied to PosSelezioneQB.
    ''' </summary>
    Private Sub SelezionaUltimeNQB(ByVal N As Integer)
        Try
            For r As Integer = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) Then
                    DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(0).Value = (m_btmkt.BTRunner(r).PosSelezioneQB >= m_numerorunners + 1 - N)
                End If
            Next
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        ' Outside dutching mode, keys pressed on the stake column are marked handled, so the grid
        ' does not act on them there.
        If DataGridView1.CurrentCell.ColumnIndex = COLONNASTAKE AndAlso Not m_mododutching Then
            e.Handled = True
        End If
    End Sub

    Private Sub frmDutching_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' NUP_Stake sits over the current cell as an editor. After a resize it is moved and sized
        ' to that cell's displayed rectangle, clipped to the visible area, so it stays aligned
        ' with the cell.
        If NUP_Stake.Visible Then
            Dim rectc As Rectangle = DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex, True)
            NUP_Stake.Size = New Size(rectc.Width, rectc.Height)
            NUP_Stake.Location = New Point(rectc.X, rectc.Y)
        End If
    End Sub

    ''' <summary>
    ''' The sort combo uses the same owner-draw helper as the other combo boxes.
    ''' </summary>
    Private Sub cmbOrdinaGrid_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbOrdinaGrid.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub

End Class
