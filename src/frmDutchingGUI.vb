' Handles grid-side updates for the dutching form: relabelling runners with an impossible-result
' marker, writing a differentiated profit for selected runners, custom sorting, showing help text
' and reacting to the net-profit checkbox. Runners are indexed from 1 to m_numerorunners, and
' their grid rows are found through RigaGridDiRunner_BTR rather than by index. Handlers that
' change cell values end by calling AggiornaTabella so the table is recomputed. After a sort,
' rimappaRunners is run so later row lookups follow the new row order.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form

    '*********************************************
    ' PROPRIETA'
    '*********************************************

    Public Sub VariazioneRisFrmDUTCHING()

        ' Any exception is logged and swallowed, so the loop can stop partway with only some
        ' runner names refreshed.
        Try
            If m_numerorunners > 0 Then
                If Not m_btmkt Is Nothing Then

                    For i = 1 To m_numerorunners
                        '------------------------------
                        ' 29/08/2023
                        Dim myDCMarRunID As Integer
                        Dim myDCMarCATRunID As Integer
                        ' Inactive runners are skipped entirely, keeping their previous flag and
                        ' grid label.
                        If RunnerIsActive_BTR(i) Then
                            myDCMarRunID = m_btmkt.BTRunner(i).idB0SuMarketBook
                            myDCMarCATRunID = m_btmkt.BTRunner(i).idB0SuMarketCat
                        Else
                            Continue For
                        End If
                        '-----------------------------
                        If m_RisultatiEventoDisponibili = False Then
                            ' Without event results no runner can be flagged, so the abbreviated
                            ' marker is dropped from every active runner's name.
                            RisultatiImpossibili(i) = False
                        Else
                            ' The catalogue index can differ from the market book index i, so the
                            ' runner name is read by catalogue index, and its 1-based position is
                            ' passed as index + 1. The flag is kept at i, where the result
                            ' filter menus read it.
                            RisultatiImpossibili(i) = ERisultatoImpossibile(m_btmkt.idEvento, m_btmkt.btMarketcatalogue.runners(myDCMarCATRunID).runnerName, m_btmkt.btMarketcatalogue.description.marketType, myDCMarCATRunID + 1)
                        End If
                        '---------- disp
                        aggCella(DataGridView1, RigaGridDiRunner_BTR(i), 1, AccorciaNomeRunner(m_btmkt.BTRunner(i).selectionNameWH) & IIf(RisultatiImpossibili(i), " [" & My.Resources.RisorseBT.Risultato_impossibile_Abbr & "]", ""))
                        '-----------
                    Next
                End If
            End If
            '-------------------
        Catch exc As Exception
            log(exc, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub BtnProfDiff_Click(sender As Object, e As EventArgs) Handles BtnProfDiff.Click

        ' Only selected runners get the value; with no selection a warning is shown and the grid
        ' is left unchanged.
        If ContaSelezioniSelezionate() > 0 Then


            For i = 1 To m_numerorunners
                If selezionedaprocessare_BTR(i) Then

                    ' Column 9 stores the value with the sign set by bet side: back keeps it as
                    ' entered, lay negates it, so 5 becomes the two-decimal currency text of -5
                    ' under BTNumberFormat.
                    If rbPunta.Checked Then
                        DataGridView1.Rows(RigaGridDiRunner_BTR(i)).Cells(9).Value = NUD_ProfDiff.Value.ToString("C2", BTNumberFormat)
                    Else
                        DataGridView1.Rows(RigaGridDiRunner_BTR(i)).Cells(9).Value = (-NUD_ProfDiff.Value).ToString("C2", BTNumberFormat)
                    End If

                End If
            Next
            ' The table is recomputed once, after all selected rows are written.
            AggiornaTabella(False, False)
        Else
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Selezionare_Esiti, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End If

    End Sub

    Private Sub DataGridView1_Sorted(sender As Object, e As EventArgs) Handles DataGridView1.Sorted
        ' Sorting reorders rows, so the runner-to-row mapping is rebuilt after every sort.
        rimappaRunners()
    End Sub

    Private Sub DataGridView1_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles DataGridView1.SortCompare
        ' Columns after index 1 hold formatted numbers, so they are parsed with ValoreDecDaTXT and
        ' compared as decimals, which puts 10.00 after 9.00 instead of ordering them as text.
        If e.Column.Index > 1 Then
            e.SortResult = ValoreDecDaTXT(e.CellValue1).CompareTo(ValoreDecDaTXT(e.CellValue2))
        Else
            e.SortResult = e.CellValue1.CompareTo(e.CellValue2)
        End If
        ' Marking the event handled replaces the grid's default comparison with the result above.
        e.Handled = True
    End Sub

    Private Sub BtnInfo_Click(sender As Object, e As EventArgs) Handles BtnInfo.Click
        Dim titologuida As String = ""
        ' No box is shown when there is no help text; for index 0 the stake label is appended to
        ' the title, and an unlisted index leaves the title empty.
        If testoguida.Length > 0 Then
            If cmbTipoDutching.SelectedIndex = 2 Then
                titologuida = cmbTipoDutching.SelectedItem
            ElseIf cmbTipoDutching.SelectedIndex = 3 Then
                titologuida = cmbTipoDutching.SelectedItem
            ElseIf cmbTipoDutching.SelectedIndex = 0 Then
                titologuida = cmbTipoDutching.Items(0) & " " & lblstakedisp.Text
            ElseIf cmbTipoDutching.SelectedIndex = 1 Then
                titologuida = cmbTipoDutching.Items(1)
            End If
            ShowBT_MSGBOX(Me, testoguida, titologuida, BTMSGBoxIcon.info, "", "", Nothing, 500, 250, True, "")
        End If

    End Sub

    Private Sub chkProfNetto_CheckedChanged(sender As Object, e As EventArgs) Handles chkProfNetto.CheckedChanged
        ' Changes raised while the form is still loading do not trigger a recompute.
        If fasecaricamento Then Exit Sub

        AggiornaTabella(False, False)
    End Sub

End Class
