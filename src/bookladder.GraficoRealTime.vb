' Keeps a live price chart (FormsPlot1) and a volume chart (FormsPlot2) in step with the selected
' runner's history, and handles the menus that drive them. Each HistoryDataAdded event copies the
' chosen price series and the volumes into the plot objects and scrolls both charts to the last
' SCPLOT_SECONDICHART seconds. The two AxesChanged handlers share the m_SCPLOT_nosincroassi flag
' so the horizontal axes stay aligned without calling each other in a loop. The menu handlers only
' set state (checked series, window length, highlight colour, stake panel) that the next update or
' other code reads.
Imports System.Diagnostics
Imports System.Reflection
Imports SyriRen.modMain
Imports ScottPlot
Imports ScottPlot.Drawing.Colormaps
Imports ScottPlot.Plottable

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl


    Private Sub BL_BTmercato_HistoryDataAdded(ByRef sender As Object) Handles BL_BTmercato.HistoryDataAdded
        Try
            ' The chart is only updated when its panel is visible and the first tab is selected,
            ' so hidden charts cost nothing.
            If SplitContainerRTChart.Panel2Collapsed = False And TabGrafico.SelectedIndex = 0 Then
                If UltimaQuotaScambiataToolStripMenuItem.Checked Then
                    ' HistoryRunnerData is indexed with iBTR_selezionato - 1, while BTRunner below
                    ' uses iBTR_selezionato directly. TakeLast keeps SCPLOT_SECONDICHART points
                    ' (e.g. 60 keeps the last 60). The same number is used as seconds for the axis
                    ' limits below.
                    scplot.Update(BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).datix.TakeLast(SCPLOT_SECONDICHART).ToArray, BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).lastprices.TakeLast(SCPLOT_SECONDICHART).ToArray)
                    scplot.LineColor = BTOptions.Colori.COLORELASTTRADEDPRICE
                ElseIf MiglioreQuotaPuntaToolStripMenuItem.Checked Then
                    scplot.Update(BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).datix.TakeLast(SCPLOT_SECONDICHART).ToArray, BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).batb.TakeLast(SCPLOT_SECONDICHART).ToArray)
                    scplot.LineColor = BTOptions.Colori.COLORECELLAMIGLIOREPUNTA
                ElseIf MiglioreQuotaBancaToolStripMenuItem.Checked Then
                    scplot.Update(BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).datix.TakeLast(SCPLOT_SECONDICHART).ToArray, BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).batl.TakeLast(SCPLOT_SECONDICHART).ToArray)
                    scplot.LineColor = BTOptions.Colori.COLORECELLAMIGLIOREBANCA
                End If

                ' The volume plot gets the full arrays. Older bars are only pushed out of view by
                ' the X limits set below.
                SCPLOT_volumiplot.Replace(BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).datix, BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).istvolumes)


                ' Max of the trailing volumes sets the top of the volume Y axis. On an empty
                ' history, Max throws and the Catch ends the update.
                Dim max As Double = BL_BTmercato.HistoryRunnerData(iBTR_selezionato - 1).istvolumes.TakeLast(SCPLOT_SECONDICHART).Max()
                FormsPlot1.Plot.AxisAutoY(0.1)
                ' X limits are OLE Automation dates in days. With 60 the window runs from now
                ' minus 60 s (about 0.000694 days) to now, so the chart scrolls with the clock
                ' even without new points.
                FormsPlot1.Plot.SetAxisLimitsX(Now.AddSeconds(-SCPLOT_SECONDICHART).ToOADate, Now.ToOADate)
                ' When every visible volume is 0, a 0..0 Y range would have no height, so only the
                ' X range is set.
                If max > 0 Then
                    FormsPlot2.Plot.SetAxisLimits(Now.AddSeconds(-SCPLOT_SECONDICHART).ToOADate, Now.ToOADate, 0, max)
                Else
                    FormsPlot2.Plot.SetAxisLimitsX(Now.AddSeconds(-SCPLOT_SECONDICHART).ToOADate, Now.ToOADate)
                End If

                ' Only FormsPlot1 is redrawn explicitly here.
                FormsPlot1.Update()
                FormsPlot1.Refresh()
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    ' per i formattin trovi alla pagina https://www.c-sharpcorner.com/article/string-formatting-in-c-sharp/
    Private Shared Function ylogTickLabels(y As Double) As String
        Try
            ' y is a base-10 exponent on a log axis, so 10^y turns it back into a price before
            ' QuotaValidaPiuVicina snaps it. For example, y = 0.30103 gives about 2.0. "#0.##"
            ' prints at most two decimals, so 3.456 becomes "3.46" and 2 becomes "2", with the
            ' separator taken from BTNUMBERFORMAT.
            Return modLadder.QuotaValidaPiuVicina(10 ^ y, True).ToString("#0.##", modMain.BTNUMBERFORMAT)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            Return ""
        End Try
    End Function

    Private Shared Function yTickLabels(y As Double) As String
        Try
            ' Linear-axis counterpart of ylogTickLabels: same format, no snapping to valid prices.
            Return y.ToString("#0.##", modMain.BTNUMBERFORMAT)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            Return ""
        End Try
    End Function

    Private Shared Function xTickLabels(x As Double) As String
        Try
            ' x is the OADate tick position. "T" is the current culture's long time pattern.
            ' Values outside the OADate range make FromOADate throw, which yields a blank label.
            Return DateTime.FromOADate(x).ToString("T") ' T per ora o "HH:mm:ss"
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            Return ""
        End Try
    End Function

    Private Sub FormsPlot2_AxesChanged(sender As Object, e As EventArgs) Handles FormsPlot2.AxesChanged
        Try
            ' MatchAxis on the other plot raises its AxesChanged, which would call back here. The
            ' flag makes that nested call return at once.
            If m_SCPLOT_nosincroassi Then Exit Sub
            m_SCPLOT_nosincroassi = True
            ' Only the horizontal (time) axis is shared, so prices and volumes keep their own Y
            ' scales. MatchLayout lines up the data areas so the same time sits at the same pixel
            ' column in both charts.
            FormsPlot1.Plot.MatchAxis(FormsPlot2.Plot, horizontal:=True, vertical:=False)
            FormsPlot1.Plot.MatchLayout(FormsPlot2.Plot, Horizontal:=True, Vertical:=False)
            FormsPlot1.Refresh()
            m_SCPLOT_nosincroassi = False
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub FormsPlot1_AxesChanged(sender As Object, e As EventArgs) Handles FormsPlot1.AxesChanged
        Try
            ' Mirror of FormsPlot2_AxesChanged, using the same flag, so a pan or zoom on either
            ' chart moves the other.
            If m_SCPLOT_nosincroassi Then Exit Sub
            m_SCPLOT_nosincroassi = True
            FormsPlot2.Plot.MatchAxis(FormsPlot1.Plot, horizontal:=True, vertical:=False)
            FormsPlot2.Plot.MatchLayout(FormsPlot1.Plot, Horizontal:=True, Vertical:=False)
            FormsPlot2.Refresh()
            m_SCPLOT_nosincroassi = False
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub


    Private Sub UltimaQuotaScambiataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UltimaQuotaScambiataToolStripMenuItem.Click
        ' These three items act as radio buttons: exactly one is checked after any click. The
        ' chart switches series on the next HistoryDataAdded, since nothing redraws here.
        UltimaQuotaScambiataToolStripMenuItem.Checked = True
        MiglioreQuotaBancaToolStripMenuItem.Checked = False
        MiglioreQuotaPuntaToolStripMenuItem.Checked = False
    End Sub

    Private Sub MiglioreQuotaPuntaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MiglioreQuotaPuntaToolStripMenuItem.Click
        UltimaQuotaScambiataToolStripMenuItem.Checked = False
        MiglioreQuotaBancaToolStripMenuItem.Checked = False
        MiglioreQuotaPuntaToolStripMenuItem.Checked = True
    End Sub

    Private Sub MiglioreQuotaBancaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MiglioreQuotaBancaToolStripMenuItem.Click
        UltimaQuotaScambiataToolStripMenuItem.Checked = False
        MiglioreQuotaBancaToolStripMenuItem.Checked = True
        MiglioreQuotaPuntaToolStripMenuItem.Checked = False
    End Sub

    Private Sub FormsPlot1_MouseDown(sender As Object, e As MouseEventArgs) Handles FormsPlot1.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                ' sender is Object, so PointToClient is late-bound. The menu opens at the cursor,
                ' converted to the plot's client coordinates.
                ContextMenuStrip1.Show(sender, sender.PointToClient(Control.MousePosition))
            Catch ex As Exception
                Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            End Try
        End If
    End Sub

    Private Sub TSMI_30_Click(sender As Object, e As EventArgs) Handles TSMI_30.Click, TSMI_60.Click, TSMI_120.Click, TSMI_300.Click, TSMI_600.Click

        Try
            ' One handler serves all five window items. Clearing every item in the dropdown first
            ' leaves only the clicked one checked.
            For Each ctrl As ToolStripMenuItem In SecondiDaRappresentareTSNI.DropDownItems.OfType(Of ToolStripMenuItem)()
                ctrl.Checked = False
            Next

            sender.Checked = True
            ' The window length comes from the clicked item's Tag through late-bound conversion;
            ' an item whose Tag holds 120 sets a 120-second window. A Tag that can't be converted
            ' throws and is caught, leaving the previous value.
            SCPLOT_SECONDICHART = sender.tag

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            Debug.WriteLine("clsladderui.setRBColors ....... eccezione : " & ex.Message)
        End Try

    End Sub

    Private Sub BtnMenu_Click(sender As Object, e As EventArgs) Handles BtnMenu.Click
        Try
            ' Point(0, Height) opens the menu just below the button's left edge.
            ContextMenuPulsante.Show(sender, New System.Drawing.Point(0, sender.Height))
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try

    End Sub

    Private Sub PulsantiStakeTSMI_CheckedChanged(sender As Object, e As EventArgs) Handles PulsantiStakeTSMI.CheckedChanged
        Try
            ' The flag, the panel visibility and the colours all follow the menu's checked state.
            ' The resize call then lays out the control again for the panel's new size.
            BL_PulsantiStakeAttivi = PulsantiStakeTSMI.Checked
            PanelStake.Visible = PulsantiStakeTSMI.Checked
            If PulsantiStakeTSMI.Checked Then
                SetRBColors()
            End If
            bookladder_Resize(Me, System.EventArgs.Empty)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try


    End Sub


    Private Sub GraficoACandeleSelTSMI_Click(sender As Object, e As EventArgs) Handles GraficoACandeleSelTSMI.Click
        ' Does nothing when RIF_frmMercato is Nothing.
        RIF_frmMercato?.ApriGraficiCandele(True, Nothing, iBTR_selezionato)
    End Sub

    Private Sub DettagliCavalloTSMI_Click(sender As Object, e As EventArgs) Handles DettagliCavalloTSMI.Click
        ' Passes the selected runner's idB0SuMarketCat plus one.
        BL_BTmercato.ShowHorseDetail(BL_BTmercato.BTRunner(iBTR_selezionato).idB0SuMarketCat + 1)
    End Sub


    Private Sub EvidenziaQuotePredictorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EvidenziaQuotePredictorToolStripMenuItem.Click
        ' Only flips the check mark; other code reads it.
        EvidenziaQuotePredictorToolStripMenuItem.Checked = Not EvidenziaQuotePredictorToolStripMenuItem.Checked
    End Sub

    Private Sub ColoreEvidenziatoreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColoreEvidenziatoreToolStripMenuItem.Click
        Try
            ' The dialog opens on the current colour, so Cancel leaves everything unchanged.
            ColorDialog1.Color = m_ColoreEvidenziatore
            If ColorDialog1.ShowDialog = DialogResult.OK Then
                m_ColoreEvidenziatore = ColorDialog1.Color
                ' A 16×16 swatch of the chosen colour becomes the menu icon. The rectangle drawn
                ' at 0..15 keeps the grey border inside the bitmap.
                Dim bmp = New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(bmp)
                    Using br As New SolidBrush(m_ColoreEvidenziatore)
                        g.FillRectangle(br, 0, 0, 16, 16)
                    End Using
                    g.DrawRectangle(Pens.DarkGray, 0, 0, 15, 15)
                End Using
                Dim oldImg As System.Drawing.Image = ColoreEvidenziatoreToolStripMenuItem.Image
                ColoreEvidenziatoreToolStripMenuItem.Image = bmp
                ' The old image is disposed only after the new one is assigned, so the menu item
                ' never points at a disposed image. The new bitmap stays owned by the item.
                oldImg?.Dispose()
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub

    Private Sub CancellaTuttiISegnapostoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancellaTuttiISegnapostoToolStripMenuItem.Click
        Try
            ' A new empty list replaces the old one instead of clearing it. Anything still holding
            ' the old list keeps its pins.
            Me.BL_BTmercato.BTRunner(iBTR_selezionato).listapins = New List(Of modMain.cl_pin)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try

    End Sub

    Private Sub BtnStakeClose_Click(sender As Object, e As EventArgs) Handles BtnStakeClose.Click
        ' Unchecking raises PulsantiStakeTSMI_CheckedChanged, which hides the panel and resizes.
        ' If the item is already unchecked, no event fires.
        PulsantiStakeTSMI.Checked = False
    End Sub
End Class
