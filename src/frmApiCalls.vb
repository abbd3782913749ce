' Charts two time series, NG API calls and streaming data packets, from queues held in
' ModApiBetfair and modBetFairESA. createchart builds the plot and both scatter series once, and
' updatechart then feeds fresh snapshots of the queues into those same series. Until createchart
' has succeeded, updatechart fails on the Nothing series and its exception is discarded, so
' nothing is drawn. The menu handlers toggle each series and the legend. Closing only hides the
' form, so the series survive between showings.
Imports System.ComponentModel

Public Class frmApiCalls

    Private scplotsApi As ScottPlot.Plottable.ScatterPlot
    Private scplotsEsa As ScottPlot.Plottable.ScatterPlot
    Private mylegend As ScottPlot.Renderable.Legend

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Removes the plot's default right-click handler, so right-clicking the chart no longer
        ' runs its built-in behaviour.
        RemoveHandler FormsPlot1.RightClicked, AddressOf FormsPlot1.DefaultRightClickEvent
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If
    End Sub
    Public Sub updatechart()
        Try
            ' The upper bound is Count - 1, so a queue of 3 items gives a 3-element array and an
            ' empty queue gives a zero-length array. Dates and values come from separate queues,
            ' so each pair of arrays is only as consistent as those queues' contents at the moment
            ' of copying.
            Dim dates(ModApiBetfair.NGapicallsdateQueue.Count - 1) As Double
            Dim thevalues(ModApiBetfair.NGapicallsQueue.Count - 1) As Double
            ModApiBetfair.NGapicallsdateQueue.CopyTo(dates, 0)
            ModApiBetfair.NGapicallsQueue.CopyTo(thevalues, 0)
            ' If this throws, for example because createchart has not yet set scplotsApi, the
            ' Catch discards the error and the render below is skipped, leaving the chart as it
            ' was.
            scplotsApi.Update(dates, thevalues)

            Dim datesESA(modBetFairESA.ESAapicallsdateQueue.Count - 1) As Double
            Dim thevaluesESA(modBetFairESA.ESAapicallsQueue.Count - 1) As Double
            modBetFairESA.ESAapicallsdateQueue.CopyTo(datesESA, 0)
            modBetFairESA.ESAapicallsQueue.CopyTo(thevaluesESA, 0)
            scplotsEsa.Update(datesESA, thevaluesESA)

            ' AxisAuto runs before Render, so the refitted limits show on this render.
            FormsPlot1.Plot.AxisAuto()
            FormsPlot1.Render(False, False)

        Catch ex As Exception
        End Try
    End Sub

    Sub createchart()
        Try

            ' Builds the chart only once it succeeds; later calls do nothing.
            If scplotsApi Is Nothing Then

                FormsPlot1.Plot.Clear()
                FormsPlot1.Plot.Style(ScottPlot.Style.Blue1)

                Dim myAnnotation As ScottPlot.Plottable.Annotation = FormsPlot1.Plot.AddAnnotation("© " & Now.Year.ToString & ChrW(160) & GLOB_APPNAME, ScottPlot.Alignment.LowerLeft)
                myAnnotation.MarginX = 0
                myAnnotation.MarginY = 0
                myAnnotation.BackgroundColor = Color.Transparent
                myAnnotation.Font.Size = 9
                myAnnotation.Font.Color = Color.White
                myAnnotation.Border = False

                ' X values are read as OLE Automation dates (DateTime.ToOADate doubles), and tick
                ' labels are shown as hours, minutes and seconds.
                FormsPlot1.Plot.XAxis.DateTimeFormat(True)
                FormsPlot1.Plot.XAxis.TickLabelFormat("HH:mm:ss", True)
                FormsPlot1.Refresh()
                Dim dates(ModApiBetfair.NGapicallsdateQueue.Count - 1) As Double
                Dim thevalues(ModApiBetfair.NGapicallsQueue.Count - 1) As Double
                ModApiBetfair.NGapicallsdateQueue.CopyTo(dates, 0)
                ModApiBetfair.NGapicallsQueue.CopyTo(thevalues, 0)
                scplotsApi = FormsPlot1.Plot.AddScatter(dates, thevalues, Color.LightGreen, 2, 0, ScottPlot.MarkerShape.filledCircle, ScottPlot.LineStyle.Solid, "NG API Calls")
                ' A NaN in the data breaks the line into separate segments instead of joining
                ' across the missing point.
                scplotsApi.OnNaN = ScottPlot.Plottable.ScatterPlot.NanBehavior.Gap
                scplotsApi.IsVisible = True

                Dim datesESA(modBetFairESA.ESAapicallsdateQueue.Count - 1) As Double
                Dim thevaluesESA(modBetFairESA.ESAapicallsQueue.Count - 1) As Double
                modBetFairESA.ESAapicallsdateQueue.CopyTo(datesESA, 0)
                modBetFairESA.ESAapicallsQueue.CopyTo(thevaluesESA, 0)
                scplotsEsa = FormsPlot1.Plot.AddScatter(datesESA, thevaluesESA, Color.LightBlue, 2, 0, ScottPlot.MarkerShape.filledCircle, ScottPlot.LineStyle.Solid, "Streaming data packets")
                scplotsEsa.OnNaN = ScottPlot.Plottable.ScatterPlot.NanBehavior.Gap
                scplotsEsa.IsVisible = True

                ' The legend shows the labels given to the two AddScatter calls.
                mylegend = FormsPlot1.Plot.Legend(True, ScottPlot.Alignment.UpperCenter)
                mylegend.FillColor = Color.Transparent
                mylegend.Font.Color = Color.White
                mylegend.Font.Size = 11

                FormsPlot1.Plot.AxisAuto()

            End If

        Catch ex As Exception
            ' Clearing all three fields lets the next createchart call start again from
            ' Plot.Clear, and keeps the menu handlers from touching a half-built chart.
            scplotsApi = Nothing
            scplotsEsa = Nothing
            mylegend = Nothing
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim methodSignature As String = String.Format("{0}.{1}({2})", method.ReflectedType.FullName, method.Name, String.Join(",", method.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub frmApiCalls_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Cancelling the close and hiding the form keeps this instance and its plottables alive,
        ' so the form can be shown again without rebuilding the chart.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub ApiCallsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApiCallsToolStripMenuItem.Click
        ' The menu item's Checked state sets visibility. Before the chart exists, the click has no
        ' effect.
        If scplotsApi IsNot Nothing Then
            scplotsApi.IsVisible = ApiCallsToolStripMenuItem.Checked
            FormsPlot1.Render(False, False)
        End If
    End Sub

    Private Sub StreamingDataPacketsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StreamingDataPacketsToolStripMenuItem.Click
        If scplotsEsa IsNot Nothing Then
            scplotsEsa.IsVisible = StreamingDataPacketsToolStripMenuItem.Checked
            FormsPlot1.Render(False, False)
        End If
    End Sub

    Private Sub LegendaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LegendaToolStripMenuItem.Click
        If mylegend IsNot Nothing Then
            mylegend.IsVisible = LegendaToolStripMenuItem.Checked
            FormsPlot1.Render(False, False)
        End If
    End Sub
End Class
