' Turns clicks on the runner grid into in-place editors and writes the edited values back. For the
' odds, stake and offset columns, a separate control is added to the grid, sized and placed over
' the clicked cell's display rectangle, loaded with the cell value and focused. The profit and
' proportion columns use the grid's own editor, and only in specific dutching types. When an edit
' ends, odds are snapped to a valid value and used to recompute the offset in column 5, the stake
' is reformatted, and the profit becomes currency, mostly followed by AggiornaTabella(False,
' False). ValutaSelDaProcessEReadOnlyColumns sets the ReadOnly flags that the click handlers test.
Imports System.IO.Path
Imports System.Drawing

Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------------------------------

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Try
            ' A negative row index is a click on the column header row, which opens no editor.
            If e.RowIndex >= 0 Then
                Dim tabrect As Rectangle
                Select Case e.ColumnIndex
                    Case COLONNAQUOTA
                        ' Odds editor: it is placed over the cell only when
                        ' ValutaSelDaProcessEReadOnlyColumns has left the cell writable.
                        If DataGridView1.CurrentCell.ReadOnly <> True Then
                            DataGridView1.Controls.Add(DUP_Quota)
                            tabrect = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                            DUP_Quota.Size = New System.Drawing.Size(tabrect.Width, tabrect.Height)
                            DUP_Quota.Location = New System.Drawing.Point(tabrect.X, tabrect.Y)
                            ' A blank cell starts the picker at 1.01, formatted with the program's
                            ' number format, so the list always opens on a concrete entry.
                            If DataGridView1.CurrentCell.Value = "" Then
                                DUP_Quota.SelectedItem = 1.01.ToString("#.##", BTNUMBERFORMAT)
                            Else
                                DUP_Quota.SelectedItem = DataGridView1.CurrentCell.Value
                            End If
                            DUP_Quota.Visible = True
                            DUP_Quota.Focus()
                        End If
                    Case COLONNASTAKE
                        ' In dutching mode stakes are not typed by hand, so this column opens no
                        ' editor.
                        If Not m_mododutching Then
                            If DataGridView1.CurrentCell.ReadOnly <> True Then
                                DataGridView1.Controls.Add(NUP_Stake)
                                tabrect = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                                NUP_Stake.Size = New System.Drawing.Size(tabrect.Width, tabrect.Height)
                                NUP_Stake.Location = New System.Drawing.Point(tabrect.X, tabrect.Y)
                                ' fasecaricamento is True only while the cell value is loaded into
                                ' NUP_Stake programmatically, and it is cleared right after.
                                fasecaricamento = True
                                NUP_Stake.Value = ValoreDecDaTXT(DataGridView1.CurrentCell.Value)
                                fasecaricamento = False
                                NUP_Stake.Visible = True
                                NUP_Stake.Focus()
                            End If
                        End If
                    Case 9  'COLONNAPROFITTO
                        ' Profit is hand-editable only when dutching with type index 2. The grid's
                        ' own text editor is used here, not an overlay control.
                        If m_mododutching And cmbTipoDutching.SelectedIndex = 2 Then
                            If DataGridView1.CurrentCell.ReadOnly <> True Then
                                DataGridView1.BeginEdit(True)
                            End If
                        End If

                    Case 5 'COLONNAOFFSET
                        ' Offset column is handled for every row, with no ReadOnly or mode check.
                        DataGridView1.Controls.Add(NUP_OffSet)
                        tabrect = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                        NUP_OffSet.Size = New System.Drawing.Size(tabrect.Width, tabrect.Height)
                        NUP_OffSet.Location = New System.Drawing.Point(tabrect.X, tabrect.Y)
                        ' Only values within the control's Minimum..Maximum are loaded. Anything
                        ' else starts at 0, for example 50 with Maximum 20 gives 0.
                        If BTCint(DataGridView1.CurrentCell.Value.ToString) >= NUP_OffSet.Minimum And BTCint(DataGridView1.CurrentCell.Value.ToString) <= NUP_OffSet.Maximum Then
                            NUP_OffSet.Value = BTCint(DataGridView1.CurrentCell.Value.ToString)
                        Else
                            NUP_OffSet.Value = 0
                        End If
                        NUP_OffSet.Visible = True
                        NUP_OffSet.Focus()
                    Case COLONNAPROPORZIONE
                        ' Proportion is editable only with dutching type index 3 and automatic
                        ' proportion off.
                        If m_mododutching And cmbTipoDutching.SelectedIndex = 3 And Not chkPropAuto.Checked Then
                            If DataGridView1.CurrentCell.ReadOnly <> True Then
                                DataGridView1.BeginEdit(True)
                            End If
                        End If
                    ' Column 0 holds the per-row selection flag. Clicking it recomputes
                    ' editability and styling for all active runners and then refreshes the table.
                    Case 0
                        ValutaSelDaProcessEReadOnlyColumns()
                        AggiornaTabella(False, False)
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' For each active runner, copies column 0 of its grid row into selezionedaprocessare_BTR. It
    ''' then sets which cells are read-only and bolds the editable ones, so the click handlers only
    ''' open editors where this allows.
    ''' </summary>
    Private Sub ValutaSelDaProcessEReadOnlyColumns()
        Try
            For RUNNERINDEX = 1 To m_numerorunners
                If RunnerIsActive_BTR(RUNNERINDEX) = True Then
                    selezionedaprocessare_BTR(RUNNERINDEX) = DataGridView1.Rows(RigaGridDiRunner_BTR(RUNNERINDEX)).Cells(0).Value
                    With DataGridView1.Rows(RigaGridDiRunner_BTR(RUNNERINDEX))
                        ' Odds are locked in live mode, or when automatic odds are on outside
                        ' dutching mode, whether or not the row is selected.
                        .Cells(COLONNAQUOTA).ReadOnly = chklive.Checked Or (Not m_mododutching And chkAutoQuota.Checked)
                        If selezionedaprocessare_BTR(RUNNERINDEX) Then
                            ' Stake is writable only for a selected row outside dutching mode with
                            ' automatic stake off.
                            .Cells(COLONNASTAKE).ReadOnly = m_mododutching Or (Not m_mododutching And chkAutoStake.Checked)
                            .Cells(5).Style.ForeColor = temaSelezionato.genericFG
                            .Cells(COLONNAQUOTA).Style.ForeColor = temaSelezionato.genericFG
                            ' Profit cell (9) is writable only in dutching mode with type index 2,
                            ' matching the CellClick test.
                            .Cells(9).ReadOnly = Not m_mododutching Or cmbTipoDutching.SelectedIndex <> 2
                            If DataGridView1.Columns.Contains(Col_12_TB_PROPORZ) Then
                                .Cells(COLONNAPROPORZIONE).ReadOnly = chkPropAuto.Checked
                                .Cells(COLONNAPROPORZIONE).Style.ForeColor = temaSelezionato.genericFG
                            End If
                            .Cells(1).Style.Font = New Font(DataGridView1.Font.FontFamily, DataGridView1.Font.Size, FontStyle.Bold)
                            .Cells(COLONNAPLTOT).Style.Font = New Font(DataGridView1.Font.FontFamily, DataGridView1.Font.Size, FontStyle.Bold)
                        Else
                            ' Unselected rows lock stake, profit and proportion regardless of the
                            ' mode.
                            .Cells(COLONNASTAKE).ReadOnly = True
                            .Cells(9).ReadOnly = True
                            If DataGridView1.Columns.Contains(Col_12_TB_PROPORZ) Then
                                .Cells(COLONNAPROPORZIONE).ReadOnly = True
                            End If
                            .Cells(1).Style.Font = New Font(DataGridView1.Font.FontFamily, DataGridView1.Font.Size, FontStyle.Regular)
                            .Cells(COLONNAPLTOT).Style.Font = New Font(DataGridView1.Font.FontFamily, DataGridView1.Font.Size, FontStyle.Regular)
                        End If
                        ' The last column, COLONNAPLTOT, is restyled only when the proportion
                        ' column exists. Any cell reached here gets a bold or regular font from
                        ' its ReadOnly flag, which overrides the fonts set just above.
                        For CELL = 1 To COLONNAPLTOT
                            If CELL < COLONNAPLTOT Or DataGridView1.Columns.Contains(Col_12_TB_PROPORZ) Then
                                If .Cells(CELL).ReadOnly Then
                                    .Cells(CELL).Style.Font = New Font(DataGridView1.DefaultCellStyle.Font, FontStyle.Regular)
                                Else
                                    .Cells(CELL).Style.Font = New Font(DataGridView1.DefaultCellStyle.Font, FontStyle.Bold)
                                End If
                            End If
                        Next
                    End With
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Commits the value of the cell that was edited. Odds go through ValidavaloreQuota, stake
    ''' comes from NUP_Stake, and profit is reformatted as currency and coloured by its value.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Try
            Select Case e.ColumnIndex
                Case COLONNAQUOTA
                    ValidavaloreQuota()
                Case COLONNASTAKE
                    If Not m_mododutching Then
                        NUP_Stake.Visible = False
                        ' The stake is written back as text with two decimals, for example 5
                        ' becomes "5.00" when the decimal separator is a point.
                        DataGridView1.CurrentCell.Value = NUP_Stake.Value.ToString("#0.00", BTNUMBERFORMAT)
                        AggiornaTabella(False, False)
                    End If
                Case 9  'COLONNAPROFITTO
                    If m_mododutching And cmbTipoDutching.SelectedIndex = 2 Then
                        ' Pairs with CellBeginEdit, which strips the currency symbol and spaces.
                        ' Here the typed number is parsed and rewritten with the "C2" currency
                        ' format.
                        DataGridView1.CurrentCell.Value = ValoreDecDaTXT(DataGridView1.CurrentCell.Value).ToString("C2", BTNUMBERFORMAT)
                        DataGridView1.CurrentCell.Style.ForeColor = getColorFromDecimal(ValoreDecDaTXT(DataGridView1.CurrentCell.Value), False)
                        AggiornaTabella(False, False)
                    End If
                Case COLONNAPROPORZIONE
                    If m_mododutching And cmbTipoDutching.SelectedIndex = 3 Then
                        '''Senza Controllo inserimento/esclusione cella per AUTO poiche non è previsto di andare in AUTO
                        AggiornaTabella(False, False)
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Remembers the offset before editing so ValidavaloreOffset can restore it. It also opens
    ''' column 4's drop-down at once and overlays the stake editor.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        Select Case e.ColumnIndex
            Case 5 'COLONNAOFFSET
                lastOFFSETValue = DataGridView1.CurrentCell.Value
            Case 4
                DataGridView1.BeginEdit(True)
                ' Column 4 is edited through a ComboBox, so the editing control is cast and its
                ' list dropped down on entry.
                CType(DataGridView1.EditingControl, ComboBox).DroppedDown = True
            Case COLONNASTAKE
                If Not m_mododutching Then
                    If DataGridView1.CurrentCell.ReadOnly <> True Then
                        DataGridView1.Controls.Add(NUP_Stake)
                        Dim tabrect As Rectangle = DataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                        NUP_Stake.Size = New System.Drawing.Size(tabrect.Width, tabrect.Height)
                        NUP_Stake.Location = New System.Drawing.Point(tabrect.X, tabrect.Y)
                        fasecaricamento = True
                        NUP_Stake.Value = ValoreDecDaTXT(DataGridView1.CurrentCell.Value)
                        fasecaricamento = False
                        ' The stake text is fully selected, so typing replaces the old value
                        ' instead of appending to it.
                        NUP_Stake.TextBox1.SelectAll()
                        NUP_Stake.Visible = True
                        NUP_Stake.Focus()
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Hides an overlay editor when its cell is left and commits it. Visibility is checked first,
    ''' so cells left without an open editor are not revalidated.
    ''' </summary>
    Private Sub DataGridView1_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellLeave
        Try
            Select Case e.ColumnIndex
                Case 5 'COLONNAOFFSET
                    If NUP_OffSet.Visible = True Then
                        NUP_OffSet.Visible = False
                        ValidavaloreOffset()
                    End If
                Case COLONNAQUOTA
                    If DUP_Quota.Visible = True Then
                        DUP_Quota.Visible = False
                        ValidavaloreQuota()
                    End If
                Case COLONNASTAKE
                    'gestito nel KeyPress del NUP
                Case 4
                    ' Ends the combo edit in column 4 so its choice is committed before focus
                    ' moves on.
                    DataGridView1.EndEdit()

            End Select
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Filters keys typed into the odds picker and validates it when Enter is pressed.
    ''' </summary>
    Private Sub DUP_Quota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DUP_Quota.KeyPress
        ' Typing the wrong separator shows a warning. For example, with "," as the separator,
        ' pressing "." warns, and the check below then blocks the key.
        If (e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = ",") Or (e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = ".") Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End If
        If e.KeyChar = vbCr Then

            ' Enter runs ValidaUDQuota and skips the character filter.
            ValidaUDQuota(sender, m_btmkt.RigaLadderMax = 349)
            Exit Sub
        ElseIf Not (IsNumeric(e.KeyChar) = True Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = vbBack) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Snaps the typed odds to the nearest valid value and writes them to the cell. It then derives
    ''' the working price from column 4's Tag and the back/lay choice and stores the gap between the
    ''' two getRigaQuota results as the offset in column 5.
    ''' </summary>
    Private Sub ValidavaloreQuota()
        If DataGridView1.CurrentCell IsNot Nothing Then
            Dim quota_ud As Decimal
            quota_ud = ValoreDecDaTXT(DUP_Quota.Text)
            Dim quotaValida As Decimal = QuotaValidaPiuVicina(quota_ud, m_btmkt.RigaLadderMax = 349)
            DataGridView1.CurrentCell.Value = quotaValida.ToString("#.##", BTNUMBERFORMAT)
            Dim rigaquotamio As Long = getRigaQuota(quotaValida, m_btmkt.RigaLadderMax = 349)
            Dim quota_punta As Decimal = ValoreDecDaTXT(DataGridView1.CurrentRow.Cells(2).Value)
            Dim quota_banca As Decimal = ValoreDecDaTXT(DataGridView1.CurrentRow.Cells(3).Value)
            Dim quotalavorare As Decimal
            If rbPunta.Checked = True Then
                ' Tag 0 and 3 take a price from column 2 or 3 directly. Tag 1 and 2 step one row
                ' from it, and give 0 when the source price is outside the checked range.
                Select Case DataGridView1.CurrentRow.Cells(4).Tag
                    Case 0
                        quotalavorare = quota_punta
                    Case 1
                        ' The step to row - 1 is taken only when the price in column 2 is above 0
                        ' and below 1000.
                        If quota_punta < 1000 And quota_punta > 0 Then
                            quotalavorare = getQuotaRiga(getRigaQuota(quota_punta, m_btmkt.RigaLadderMax = 349) - 1, m_btmkt.RigaLadderMax = 349)
                        Else
                            quotalavorare = 0
                        End If
                    Case 2
                        ' The step to row + 1 is taken only when the price in column 3 is above
                        ' 1.01.
                        If quota_banca > 1.01 Then
                            quotalavorare = getQuotaRiga(getRigaQuota(quota_banca, m_btmkt.RigaLadderMax = 349) + 1, m_btmkt.RigaLadderMax = 349)
                        Else
                            quotalavorare = 0
                        End If
                    Case 3
                        quotalavorare = quota_banca
                End Select
            ElseIf rbBanca.Checked = True Then
                Select Case DataGridView1.CurrentRow.Cells(4).Tag
                    Case 0
                        quotalavorare = quota_banca
                    Case 1
                        If quota_banca > 1.01 Then
                            quotalavorare = getQuotaRiga(getRigaQuota(quota_banca, m_btmkt.RigaLadderMax = 349) + 1, m_btmkt.RigaLadderMax = 349)
                        Else
                            quotalavorare = 0
                        End If
                    Case 2
                        If quota_punta < 1000 And quota_punta > 0 Then
                            quotalavorare = getQuotaRiga(getRigaQuota(quota_punta, m_btmkt.RigaLadderMax = 349) - 1, m_btmkt.RigaLadderMax = 349)
                        Else
                            quotalavorare = 0
                        End If
                    Case 3
                        quotalavorare = quota_punta
                End Select
            End If
            ' If neither option button is checked or the Tag is not 0 to 3, quotalavorare stays 0
            ' and this row comes from 0.
            Dim differenzariga As Long = getRigaQuota(quotalavorare, m_btmkt.RigaLadderMax = 349)

            ' Offset is differenzariga minus rigaquotamio. For example, a typed odds row of 10 and
            ' a working-price row of 13 give "3", and the reverse gives "-3".
            DataGridView1.CurrentRow.Cells(5).Value = CInt((0 - rigaquotamio) + differenzariga).ToString
        End If
    End Sub
    ''' <summary>
    ''' Writes the offset editor's text to the cell as an integer. Non-numeric text clears the
    ''' editor and restores the value saved in CellEnter.
    ''' </summary>
    Private Sub ValidavaloreOffset()
        Try
            If DataGridView1.CurrentCell IsNot Nothing Then
                If Not IsNumeric(NUP_OffSet.Text) Then
                    NUP_OffSet.Text = ""
                    DataGridView1.CurrentCell.Value = lastOFFSETValue
                Else
                    DataGridView1.CurrentCell.Value = BTCint(NUP_OffSet.Text).ToString
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prepares cells before the grid's own editor opens. A blank odds cell cancels the edit.
    ''' </summary>
    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        Try
            Select Case e.ColumnIndex
                Case COLONNAQUOTA
                    If DataGridView1.CurrentCell.Value = "" Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Case 9 'Colonna del Profitto
                    If DataGridView1.CurrentCell.Value IsNot Nothing Then
                        ' Removes the currency symbol and spaces so the profit is edited as a
                        ' plain number. For example, "€ 12,50" becomes "12,50".
                        DataGridView1.CurrentCell.Value = DataGridView1.CurrentCell.Value.ToString.Replace(BTNUMBERFORMAT.CurrencySymbol, "").Replace(" ", "")
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

End Class
