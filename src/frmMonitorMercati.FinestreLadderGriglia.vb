' Two monitor-list menu handlers open a market window for the selected row through the main form's
' creaFinestraMercato, differing only in the mode passed (sololadder or sologriglia).
Imports System.Net.Http
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports ScottPlot
Imports ScottPlot.Drawing.Colormaps
Imports Timer = System.Windows.Forms.Timer

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    Private Async Sub ApriFinestraMercatoSoloLadderTSMI_Click(sender As Object, e As EventArgs) Handles ApriFinestraMercatoSoloLadderTSMI.Click
        Try

            ' Zero or several selected rows do nothing, so SelectedItems(0) is never read on an
            ' empty selection.
            If Me.lvmonitor.SelectedItems.Count = 1 Then
                ' Tags of subitems 2, 0 and 3 are passed in that order; the two text arguments
                ' stay empty.
                Await GLOB_MAINFORM.creaFinestraMercato(CStr(Me.lvmonitor.SelectedItems(0).SubItems(2).Tag), CStr(Me.lvmonitor.SelectedItems(0).SubItems(0).Tag), CStr(Me.lvmonitor.SelectedItems(0).SubItems(3).Tag), "", "", modoFinMercato.sololadder)
                ' Runs only after the awaited creation finishes, putting the monitor back above
                ' the new window.
                Me.BringToFront()
            End If

        Catch ex As Exception
            ' Exceptions, including ones from the awaited call, are logged with this method and
            ' their message shown in a 300 by 200 box.
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, currentMethod)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
        End Try
    End Sub

    Private Async Sub ApriFinestraMercatoSoloGrigliaTSMI_Click(sender As Object, e As EventArgs) Handles ApriFinestraMercatoSoloGrigliaTSMI.Click
        Try

            If Me.lvmonitor.SelectedItems.Count = 1 Then
                Await GLOB_MAINFORM.creaFinestraMercato(CStr(Me.lvmonitor.SelectedItems(0).SubItems(2).Tag), CStr(Me.lvmonitor.SelectedItems(0).SubItems(0).Tag), CStr(Me.lvmonitor.SelectedItems(0).SubItems(3).Tag), "", "", modoFinMercato.sologriglia)
                Me.BringToFront()
            End If

        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, currentMethod)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
        End Try
    End Sub


End Class
