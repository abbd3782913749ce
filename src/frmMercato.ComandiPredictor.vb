' Event handlers for the market form's predictor chart and related commands. Checking or
' unchecking selections shows or hides each runner's predictor curve and real-price points. Moving
' a trackbar or toggling real prices redraws the predictor plots through DrawPredictorPlots. Menu
' items bulk-cancel orders, sort ladders and grid, and open the chart windows. Curve visibility is
' only changed after m_PREDICTOR_primarappr_fatta is set, because predictorplots and pointsplots
' are indexed per runner and must already exist.
Imports System.Drawing
Imports ScottPlot
Imports ScottPlot.Plottable

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    'pannello predictor


    Private Sub chkLBSelezioni_SelectedValueChanged(sender As Object, e As EventArgs) Handles chkLBSelezioni.SelectedValueChanged
        ' Runners are numbered 1 to m_numero_runners and mapped to index ixcat-1 in
        ' predictorplots, pointsplots and the list items, so all three must hold at least
        ' m_numero_runners entries. Any exception is caught here and never reaches the UI event
        ' loop.
        Try
            If Me.m_PREDICTOR_primarappr_fatta Then
                For ixcat = 1 To Me.m_numero_runners
                    Me.predictorplots(ixcat - 1).IsVisible = chkLBSelezioni.GetItemChecked(ixcat - 1)
                    ' A runner's points are shown only when both its selection and
                    ' chkPredictorQuoteReali are checked. For example, a checked runner with real
                    ' prices off keeps its curve but hides its points.
                    Me.pointsplots(ixcat - 1).IsVisible = chkLBSelezioni.GetItemChecked(ixcat - 1) And chkPredictorQuoteReali.Checked
                Next
                ' The legend is rebuilt before redrawing so hidden curves drop out of it. Update
                ' followed by Refresh makes the control render the new visibility now.
                mylegend.UpdateLegendItems(Me.FormsPlot1.Plot, False)
                Me.FormsPlot1.Update()
                Me.FormsPlot1.Refresh()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The visibility rule lives only in SelectedValueChanged and is reused here. The flag check
    ''' stops deferred calls from being queued before the plots exist.
    ''' </summary>
    Private Sub chkLBSelezioni_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles chkLBSelezioni.ItemCheck
        ' ItemCheck fires before the new state is stored, so the update runs afterwards.
        If Me.m_PREDICTOR_primarappr_fatta Then Me.BeginInvoke(New Action(Sub() chkLBSelezioni_SelectedValueChanged(sender, EventArgs.Empty)))
    End Sub

    Private Sub BtnPredictorCentra_Click(sender As Object, e As EventArgs) Handles BtnPredictorCentra.Click
        ' AxisAuto fits both axes to the plot's data, and Refresh is needed for the new limits to
        ' be drawn.
        Me.FormsPlot1.Plot.AxisAuto()
        Me.FormsPlot1.Refresh()
    End Sub

    Private Sub BtnLambdaReset_Click(sender As Object, e As EventArgs) Handles BtnLambdaReset.Click
        ' Setting Value raises ValueChanged, which updates the label and redraws. For example,
        ' lambda1 = 0.35 gives 35. A product outside the trackbar's Minimum..Maximum makes the
        ' setter throw.
        TrackBar1.Value = Me.m_btmercato.lambda1 * 100
        TrackBar2.Value = Me.m_btmercato.lambda2 * 100
    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        ' The trackbar stores hundredths, so 150 shows as 1.50, formatted with the current
        ' culture's decimal separator.
        lblLambda1.Text = FormatNumber(TrackBar1.Value / 100, 2)
        DrawPredictorPlots()
    End Sub

    Private Sub TrackBar2_Scroll(sender As Object, e As EventArgs) Handles TrackBar2.Scroll
        lblLambda2.Text = FormatNumber(TrackBar2.Value / 100, 2)
        DrawPredictorPlots()
    End Sub

    Private Sub TrackBar2_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar2.ValueChanged
        ' Programmatic changes, such as the lambda reset, only raise ValueChanged, so this handler
        ' keeps the label and chart in step with them.
        lblLambda2.Text = FormatNumber(TrackBar2.Value / 100, 2)
        DrawPredictorPlots()
    End Sub

    Private Sub TrackBar1_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar1.ValueChanged
        lblLambda1.Text = FormatNumber(TrackBar1.Value / 100, 2)
        DrawPredictorPlots()
    End Sub

    Private Sub TrackBar3_Scroll(sender As Object, e As EventArgs) Handles TrackBar3.Scroll
        ' TrackBar3 uses the same hundredths scale as the lambda trackbars and its own label.
        lblFattCartRossi.Text = FormatNumber(TrackBar3.Value / 100, 2)
        DrawPredictorPlots()
    End Sub

    Private Sub TrackBar3_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar3.ValueChanged
        lblFattCartRossi.Text = FormatNumber(TrackBar3.Value / 100, 2)
        DrawPredictorPlots()
    End Sub

    Private Sub chkPredictorQuoteReali_CheckedChanged(sender As Object, e As EventArgs) Handles chkPredictorQuoteReali.CheckedChanged
        ' A full redraw, rather than the visibility loop, so the points follow the new setting.
        DrawPredictorPlots()
    End Sub

    Private Sub BtnCopiaPredictor_Click(sender As Object, e As EventArgs) Handles BtnCopiaPredictor.Click
        Try
            ' GetBitmap(False, 1.0) renders the current plot at full quality and scale 1 into an
            ' image put on the clipboard.
            Windows.Forms.Clipboard.SetImage(FormsPlot1.Plot.GetBitmap(False, 1.0))
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnTu_Click(sender As Object, e As EventArgs) Handles BtnTu.Click
        Try
            ' SetItemChecked raises ItemCheck for each item, which queues a deferred refresh once
            ' plots exist. The loop below also applies visibility straight away, so the chart is
            ' correct before those queued calls run.
            For i = 1 To chkLBSelezioni.Items.Count
                chkLBSelezioni.SetItemChecked(i - 1, True)
            Next
            If Me.m_PREDICTOR_primarappr_fatta Then
                For ixcat = 1 To Me.m_numero_runners
                    Me.predictorplots(ixcat - 1).IsVisible = chkLBSelezioni.GetItemChecked(ixcat - 1)
                    Me.pointsplots(ixcat - 1).IsVisible = chkLBSelezioni.GetItemChecked(ixcat - 1) And chkPredictorQuoteReali.Checked
                Next
                mylegend.UpdateLegendItems(Me.FormsPlot1.Plot, False)
                Me.FormsPlot1.Update()
                Me.FormsPlot1.Refresh()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors BtnTu_Click but unchecks every selection, leaving all curves and points hidden and
    ''' the legend emptied.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            For i = 1 To chkLBSelezioni.Items.Count
                chkLBSelezioni.SetItemChecked(i - 1, False)
            Next
            If Me.m_PREDICTOR_primarappr_fatta Then
                For ixcat = 1 To Me.m_numero_runners
                    Me.predictorplots(ixcat - 1).IsVisible = chkLBSelezioni.GetItemChecked(ixcat - 1)
                    Me.pointsplots(ixcat - 1).IsVisible = chkLBSelezioni.GetItemChecked(ixcat - 1) And chkPredictorQuoteReali.Checked
                Next
                mylegend.UpdateLegendItems(Me.FormsPlot1.Plot, False)
                Me.FormsPlot1.Update()
                Me.FormsPlot1.Refresh()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub chklegenda_CheckedChanged(sender As Object, e As EventArgs) Handles chklegenda.CheckedChanged
        ' Only the legend's visibility changes. Its items stay as last set by UpdateLegendItems.
        mylegend.IsVisible = chklegenda.Checked
        Me.FormsPlot1.Update()
        Me.FormsPlot1.Refresh()
    End Sub

    Private Sub CancellaTutteCTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancellaTutteCTToolStripMenuItem.Click
        ' The three bulk-cancel commands pass the same side (STRTG_tipoLato.Entrambi) and the same
        ' -1, 1.01D and 1000D arguments, so they cover the same scope and differ only in the order
        ' type removed.
        m_btmercato.DeletePendingOrder("", True, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
    End Sub

    Private Sub CancellaTuttiGliStopLossToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancellaTuttiGliStopLossToolStripMenuItem.Click
        m_btmercato.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
    End Sub


    Private Sub CancellaTutteLeScommesseCondizionateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancellaTutteLeScommesseCondizionateToolStripMenuItem.Click
        m_btmercato.DeleteScommessaCond("", False, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False, "")
    End Sub

    Private Sub PulsantiStakeGrigliaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PulsantiStakeGrigliaToolStripMenuItem.Click
        ' The check mark is toggled by hand, then copied into BTOptions.TradingGrid.PulsStake,
        ' which drives the panel's visibility.
        PulsantiStakeGrigliaToolStripMenuItem.Checked = Not PulsantiStakeGrigliaToolStripMenuItem.Checked
        BTOptions.TradingGrid.PulsStake = PulsantiStakeGrigliaToolStripMenuItem.Checked
        Me.PanelStakeGriglia.Visible = BTOptions.TradingGrid.PulsStake
        ' Showing or hiding the stake panel changes the space available, so the form's controls
        ' are laid out again afterwards.
        RiposizionaControlliForm()
    End Sub

    Private Sub OrdinaPerPosizioneBetfairToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrdinaPerPosizioneBetfairToolStripMenuItem.Click
        ' Each sort command applies the same key to both the ladders and the grid, with direction
        ' taken from DiscendenteToolStripMenuItem, so the two views stay in the same order.
        OrdinaSelezioniLaddersPerPosizione(STRTG_tipoSelezione.PosBetfair, DiscendenteToolStripMenuItem.Checked)
        OrdinaSelezioniGrigliaPerPosizione(STRTG_tipoSelezione.PosBetfair, DiscendenteToolStripMenuItem.Checked)
    End Sub

    Private Sub OrdinaPerQuotaPuntaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrdinaPerQuotaPuntaToolStripMenuItem.Click
        OrdinaSelezioniLaddersPerPosizione(STRTG_tipoSelezione.PosQuoteP, DiscendenteToolStripMenuItem.Checked)
        OrdinaSelezioniGrigliaPerPosizione(STRTG_tipoSelezione.PosQuoteP, DiscendenteToolStripMenuItem.Checked)
    End Sub

    Private Sub OrdinaPerQuotaBancaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrdinaPerQuotaBancaToolStripMenuItem.Click
        OrdinaSelezioniLaddersPerPosizione(STRTG_tipoSelezione.PosQuoteB, DiscendenteToolStripMenuItem.Checked)
        OrdinaSelezioniGrigliaPerPosizione(STRTG_tipoSelezione.PosQuoteB, DiscendenteToolStripMenuItem.Checked)
    End Sub

    ''' <summary>
    ''' Unlike the other sort commands, this one passes the inverse of the Discendente check, so
    ''' with Discendente unchecked the volume sort is called with descending True.
    ''' </summary>
    Private Sub OrdinaPerAbbinateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrdinaPerAbbinateToolStripMenuItem.Click
        'N.B. solo punte, bottoni punta Griglia, inserimento scommessa e volumi all'ingresso
        OrdinaSelezioniLaddersPerPosizione(STRTG_tipoSelezione.PosVolume, Not (DiscendenteToolStripMenuItem.Checked))
        OrdinaSelezioniGrigliaPerPosizione(STRTG_tipoSelezione.PosVolume, Not (DiscendenteToolStripMenuItem.Checked))
    End Sub

    Private Sub TSB_Info_Click(sender As Object, e As EventArgs) Handles TSB_Info.Click
        m_btmercato.showInfoMKT()
    End Sub

    ''' <summary>
    ''' The warning is shown first, and then the main form logs out. The order means the user sees
    ''' the reason before the session is closed.
    ''' </summary>
    Private Sub m_btmercato_EventoESADisconnesso(ByRef sender As Object) Handles m_btmercato.EventoESADisconnesso
        Try
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.API_ERR_INVALID_SESSION_INFORMATION, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            GLOB_MAINFORM.DoLogout(False, False, "", False)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Handles CheckedChanged of both radio buttons, so one switch usually runs it twice. Each run
    ''' reads only rbAbbina.Checked, so both runs apply the same styling whatever order the events
    ''' come in.
    ''' </summary>
    Private Sub rbProponiAbbina_CheckedChanged(sender As Object, e As EventArgs) Handles rbProponi.CheckedChanged, rbAbbina.CheckedChanged
        Try
            If Me.rbAbbina.Checked Then
                ' m_pennaevid is set to the blue pen in Abbina mode and the white one in Proponi
                ' mode.
                Me.m_pennaevid = Me.m_pennablusp2 'blu
                ''rbAbbina
                Me.rbAbbina.BackColor = Color.Gold
                Me.rbAbbina.ForeColor = IdealTextColor(Color.Gold)
                ''rbProponi
                Me.rbProponi.BackColor = Color.Transparent
                Me.rbProponi.ForeColor = IdealTextColor(Color.Transparent)
                ' The grid is rebuilt only when m_mercatosettato is set and Griglia_NAP is not
                ' already 1, the value checked in Abbina mode. Proponi checks for 2 in the same
                ' way.
                If Me.m_mercatosettato And Not (Me.Griglia_NAP = 1) Then
                    InizializzaGriglia()
                End If
            Else
                Me.m_pennaevid = Me.m_pennabiancasp2 'bianco
                ''rbAbbina
                Me.rbAbbina.BackColor = Color.Transparent
                Me.rbAbbina.ForeColor = IdealTextColor(Color.Transparent)
                ''rbProponi
                Me.rbProponi.BackColor = Color.Gold
                Me.rbProponi.ForeColor = IdealTextColor(Color.Gold)
                If Me.m_mercatosettato And Not (Me.Griglia_NAP = 2) Then
                    InizializzaGriglia()
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Opens or reuses candlestick windows kept in myfrmsCandleStick, which holds at most
    ''' m_numero_runners windows because a new one is made only while the count is below that.
    ''' idB1selIN = 0 means no particular selection was asked for.
    ''' </summary>
    Public Sub ApriGraficiCandele(nuova As Boolean, newsize As Size, Optional idB1selIN As Integer = 0)
        Try

            Dim newfrm As frmCandleStickChart
            Dim idB1sel As Integer
            ' A new window is made when nuova is True or none is open, and fewer windows than
            ' runners exist. With nuova True and the limit reached, control falls to the reuse
            ' branch below.
            If (nuova Or Me.myfrmsCandleStick.Count = 0) And Me.myfrmsCandleStick.Count < Me.m_numero_runners Then
                newfrm = New frmCandleStickChart
                ' newsize is compared with Nothing, that is the empty Size, so passing Nothing
                ' keeps the form's default size.
                If newsize <> Nothing Then
                    newfrm.Size = newsize
                End If
                newfrm.rifFRMMKT = Me
                If idB1selIN = 0 Then
                    ' With no selection asked for, the new window takes the next selection in
                    ' order. For example, with 2 windows open and 5 runners it opens selection 3.
                    idB1sel = Me.myfrmsCandleStick.Count + 1
                    If idB1sel > Me.m_numero_runners Then
                        idB1sel = 1
                    End If
                    newfrm.setMercato(Me.m_btmercato, idB1sel)
                Else
                    newfrm.setMercato(Me.m_btmercato, idB1selIN)
                End If
                newfrm.TopMost = True 'cosi si sovrappongono a frmmercato
                Me.myfrmsCandleStick.Add(newfrm)
                newfrm.Show()
                newfrm.BringToFront()
            ElseIf Me.myfrmsCandleStick.Count > 0 Then
                ' An existing window already showing the requested selection is brought forward.
                ' If none matches, the last window in the list is shown and switched to that
                ' selection instead of opening another.
                If idB1selIN > 0 Then
                    For Each itemdi In Me.myfrmsCandleStick
                        If itemdi.indiceselezioneB1 = idB1selIN Then
                            itemdi.Show()
                            itemdi.BringToFront()
                            Exit Sub
                        End If
                    Next
                    ''non ho trovato il grafico gia aperto per questo item posso riutilizzare l'ultimo
                    Me.myfrmsCandleStick.Last.Show()
                    Me.myfrmsCandleStick.Last.BringToFront()
                    Me.myfrmsCandleStick.Last.setMercato(Me.m_btmercato, idB1selIN)
                Else
                    ' With no selection asked for and no new window allowed, the last opened
                    ' window is brought forward.
                    Me.myfrmsCandleStick.Last.Show()
                    Me.myfrmsCandleStick.Last.BringToFront()
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub GraficiMercatoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GraficiMercatoToolStripMenuItem.Click
        Try
            ' myfrmchart is created once, and its title and market data are set only then. Later
            ' clicks just show it again and restore it from minimized.
            If myfrmchart Is Nothing Then
                myfrmchart = New frmChart
                myfrmchart.Text = Me.m_btmercato.getTitoloMercato(False)
                myfrmchart.SetDatiMercato(Me.m_btmercato)
                myfrmchart.Show()
                myfrmchart.WindowState = FormWindowState.Normal
            Else
                myfrmchart.Show()
                myfrmchart.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub CandlestickSelezioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CandlestickSelezioniToolStripMenuItem.Click
        ' Passing nuova False opens a window only when none exists, otherwise the last one is
        ' brought forward.
        ApriGraficiCandele(False, Nothing, 0)
    End Sub

    Private Sub FormsPlot1_MouseMove(sender As Object, e As MouseEventArgs) Handles FormsPlot1.MouseMove
        Try
            ' The crosshair follows the mouse only while chkLineeMisura is checked.
            ' GetMouseCoordinates(0, 0) converts the pixel position to data units on the primary
            ' axes, so chplot sits at the chart values under the cursor.
            If Me.chplot IsNot Nothing And chkLineeMisura.Checked Then
                Dim mq As (Double, Double)
                mq = FormsPlot1.GetMouseCoordinates(0, 0)
                chplot.X = mq.Item1
                chplot.Y = mq.Item2
                chplot.IsVisible = True
                FormsPlot1.Refresh()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub FormsPlot1_MouseLeave(sender As Object, e As EventArgs) Handles FormsPlot1.MouseLeave
        ' The crosshair is only marked hidden here, so it disappears when the plot next renders.
        If Me.chplot IsNot Nothing Then
            chplot.IsVisible = False
        End If
    End Sub

    Private Sub UltimaQuotaScambiataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UltimaQuotaScambiataToolStripMenuItem.Click
        ' Sorts by the last traded price using the same key and direction for ladders and grid as
        ' the other sort commands.
        OrdinaSelezioniLaddersPerPosizione(STRTG_tipoSelezione.PosUQS, DiscendenteToolStripMenuItem.Checked)
        OrdinaSelezioniGrigliaPerPosizione(STRTG_tipoSelezione.PosUQS, DiscendenteToolStripMenuItem.Checked)
    End Sub

End Class
