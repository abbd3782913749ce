' Loads and shows a chart image for the selected runner of the current market in the lower panel
' of the ladder control. LoadImageGrafico does the work: it cancels any earlier download, builds
' the request path from one of two templates chosen by m_graficoBF_Prob, and puts the new bitmap
' into PBoxGrafico on the UI thread. The right-click, tab-change and panel-toggle handlers all
' call it, and each calls it a second time when the first call returns False. The fields
' m_image_grafico (the bitmap on screen) and imageDownloadCts (the pending download) are shared by
' every call.
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports BetfairESAClientSDK.enums
Imports System.IO
Imports BetfairESAClientSDK.Entities
Imports System.Net.Http
Imports Microsoft.VisualBasic.Logging
Imports System.Reflection

Partial Public Class bookladder
    Inherits UserControl


    '________________________________________________________________________________________________________________________________________________________________
    '                                       GRAFICO
    '________________________________________________________________________________________________________________________________________________________________

    Private Async Sub PBoxGrafico_MouseDown(sender As Object, e As MouseEventArgs) Handles PBoxGrafico.MouseDown
        Try
            ' A right click flips between the two chart templates and reloads at once, so each
            ' right click toggles the view.
            If e.Button = MouseButtons.Right Then
                ' se premo il tasto destro , commuto il grafico
                m_graficoBF_Prob = Not m_graficoBF_Prob
                ' A True result means the image was fetched, so the second call runs only after a
                ' failed or cancelled first attempt.
                If Await LoadImageGrafico() Then Exit Sub
                Await LoadImageGrafico()
            End If

        Catch ex As Exception
            Dim message As String = $"{MethodBase.GetCurrentMethod.ReflectedType.FullName}." &
 $"{MethodBase.GetCurrentMethod.Name}(" &
 $"{String.Join(",", MethodBase.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub

    Private Async Sub TabGrafico_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabGrafico.SelectedIndexChanged
        Try
            ' sender is used late bound, so the SelectedTab lookup resolves at run time and is
            ' case-insensitive, as on the TP_Grafico branch below.
            If sender.SelectedTab Is TP_Ordini Then

                If GLOB_ISTEMASCURO Then
                    ' In the dark theme the list views are repainted past their header whenever
                    ' their tab becomes visible.
                    modListViewHeader.forzaRidisegnoOltreHeader(lvMyBets)
                End If

            ElseIf sender.SelectedTab Is TP_Trades Then

                If GLOB_ISTEMASCURO Then
                    modListViewHeader.forzaRidisegnoOltreHeader(lvMatched)
                End If

            ElseIf sender.selectedtab Is TP_Grafico Then

                If Not Await LoadImageGrafico() Then Await LoadImageGrafico()
            End If

            If Not pannelloInfStaccato Then
                ' Leaves the lower panel exactly as tall as the selected tab needs. For example,
                ' with Height 600 and AltezzaSchede giving 200 for this index, the splitter sits
                ' at 400. A detached panel keeps its own size and is skipped.
                SplitContainer1.SplitterDistance = SplitContainer1.Height - BTOptions.Ladder.AltezzaSchede(TabGrafico.SelectedIndex)
            End If

        Catch ex As Exception
            Dim message As String = $"{MethodBase.GetCurrentMethod.ReflectedType.FullName}." & _
            $"{MethodBase.GetCurrentMethod.Name}(" & _
            $"{String.Join(",", MethodBase.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            LogError(message & ": " & ex.Message)
        End Try
    End Sub

    Private Async Sub PannelloInferioreTSMI_CheckedChanged(sender As Object, e As EventArgs) Handles PannelloInferioreTSMI.CheckedChanged
        Try
            Me.BL_PannelloInfAttivo = PannelloInferioreTSMI.Checked

            If BL_PannelloInfAttivo Then
                ' The buttons are reparented to the control itself so they stay visible whatever
                ' state Panel2 is in. They sit 2 pixels from the bottom-right corner, with MaxMin
                ' just left of Close. For example, with Width 300 and a Close button 20 wide,
                ' Close.Left is 278.
                btnChartClose.Parent = Me
                BtnChartMaxMin.Parent = Me
                btnChartClose.Top = Me.Height - btnChartClose.Height - 2
                btnChartClose.Left = Me.Width - btnChartClose.Width - 2
                BtnChartMaxMin.Left = btnChartClose.Left - BtnChartMaxMin.Width
                BtnChartMaxMin.Top = btnChartClose.Top
                btnChartClose.BringToFront()
                BtnChartMaxMin.BringToFront()
                ' Bottom-right anchoring keeps both buttons in that corner when the control is
                ' resized later.
                btnChartClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
                BtnChartMaxMin.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Else
                btnChartOpen.Parent = Me
                ' When the panel is off, only the open button shows, at the bottom-left corner.
                btnChartOpen.Left = 2
                btnChartOpen.Top = Me.Height - btnChartOpen.Height - 2
                btnChartOpen.BringToFront()
            End If
            btnChartClose.Visible = Me.BL_PannelloInfAttivo
            BtnChartMaxMin.Visible = Me.BL_PannelloInfAttivo
            btnChartOpen.Visible = Not Me.BL_PannelloInfAttivo
            SplitContainer1.Panel2Collapsed = Not Me.BL_PannelloInfAttivo
            ' The resize handler is called directly so the layout is redone now that Panel2 has
            ' been collapsed or restored.
            bookladder_Resize(Me, EventArgs.Empty)

            If BL_PannelloInfAttivo Then
                ' The chart is fetched only when the panel becomes active, since a collapsed panel
                ' has nothing to show it in.
                If Not Await LoadImageGrafico() Then Await LoadImageGrafico()
            End If

            CentraLadder()

        Catch ex As Exception
            Dim message As String = $"{MethodBase.GetCurrentMethod.ReflectedType.FullName}." &
 $"{MethodBase.GetCurrentMethod.Name}(" &
 $"{String.Join(",", MethodBase.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub


    Private Async Function LoadImageGrafico() As Task(Of Boolean)
        Try
            ' Cancelling first makes the newest request win: an older download still in flight
            ' ends with a cancellation, and its call returns False.
            imageDownloadCts?.Cancel()
            imageDownloadCts?.Dispose()
        Catch
        End Try
        imageDownloadCts = New CancellationTokenSource
        Dim tk As CancellationToken = imageDownloadCts.Token

        ' This check runs after the new token is made, so a hidden control still cancels older
        ' downloads but starts no new one.
        If Not Me.IsHandleCreated OrElse Not Me.Visible Then Return False

        Try
            If BL_BTmercato Is Nothing Then Return False

            ' Both templates take the same four values: API_KEY, marketId, and the selectionId and
            ' handicap of the runner at iBTR_selezionato.
            Dim path = If(Me.m_graficoBF_Prob,
                          String.Format(AESD("vsPg4SRSfqOxDHay5YWXMY==3aoacLyYoUimC3aSBErHImOIammb6ZQL1JisR5/45ZXWsOARVLS0Egzh4d5fA1deIAdKxl391yc9lDDi6DzJDlrj3SyQl6U+MwfBJaiFrgKK3eeAkrJY0SBzrXEN3SanYmoS/bQphlJ0pV0gicVCaz==", API_KEY),
                                        Me.BL_BTmercato.btMarketcatalogue.marketId,
                                        Me.BL_BTmercato.BTRunner(Me.iBTR_selezionato).selectionId.ToString,
                                        Me.BL_BTmercato.BTRunner(Me.iBTR_selezionato).handicap.ToString),
                          String.Format(AESD("k42AAAj645H8OuPh2C6bnP==LXgPWp1VF13tp+lQ48sVTmXE/zKPJHQa4bT/V0ERfKzfcxrFOO7QcJVQk4v51d1wlxY+o0T25likm4eUr4suMhORE9j/fnVBUnHPMqYinli0OLrBko0v/EwNTVpD5V9C", API_KEY),
                                        Me.BL_BTmercato.btMarketcatalogue.marketId,
                                        Me.BL_BTmercato.BTRunner(Me.iBTR_selezionato).selectionId.ToString,
                                        Me.BL_BTmercato.BTRunner(Me.iBTR_selezionato).handicap.ToString))
            ' ResponseHeadersRead returns as soon as the headers arrive, so the body is read as a
            ' stream that the same token can still cancel.
            Using response As HttpResponseMessage = Await myclientgrafico.GetAsync(path, HttpCompletionOption.ResponseHeadersRead, tk)

                If response.IsSuccessStatusCode Then

                    Using stream = Await response.Content.ReadAsStreamAsync(tk),
                          immagine_caricata = Image.FromStream(stream)

                        ' Image.FromStream needs its stream to stay open, so the image is copied
                        ' into a standalone Bitmap that outlives both Using blocks.
                        Dim img As New Bitmap(immagine_caricata)
                        ' If the continuation is not on the UI thread, the swap is queued with
                        ' BeginInvoke. True is then returned before the new image is actually
                        ' shown.
                        If Me.IsHandleCreated AndAlso Me.InvokeRequired Then
                            Me.BeginInvoke(Sub()
                                               If m_image_grafico IsNot Nothing Then
                                                   Try
                                                       ' The old bitmap is disposed before it is replaced,
                                                       ' so each reload does not leave a GDI+ image behind.
                                                       m_image_grafico.Dispose()
                                                   Catch : End Try
                                               End If

                                               m_image_grafico = img
                                               PBoxGrafico.Image = m_image_grafico
                                               PBoxGrafico.Refresh()
                                           End Sub)
                        Else
                            If m_image_grafico IsNot Nothing Then
                                Try
                                    m_image_grafico.Dispose()
                                Catch : End Try
                            End If
                            m_image_grafico = img
                            PBoxGrafico.Image = m_image_grafico
                            PBoxGrafico.Refresh()
                        End If
                        Return True

                    End Using
                End If
            End Using
            ' Reached on a non-success status code, so the caller retries once.
            Return False

        Catch ex As TaskCanceledException
            ' Cancellation means a newer call has taken over, so it returns False quietly without
            ' logging.
            Return False
        Catch ex As OperationCanceledException
            Return False
        Catch ex As Exception
            Dim message As String = $"{MethodBase.GetCurrentMethod.ReflectedType.FullName}." &
 $"{MethodBase.GetCurrentMethod.Name}(" &
 $"{String.Join(",", MethodBase.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            Return False
        End Try
    End Function

End Class
