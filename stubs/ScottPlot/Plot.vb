' Stand-in in stubs/ di ScottPlot 4: il grafico (ScottPlot.Plot). Tiene ciò che riceve (serie, barre,
' candele, linee, testi, limiti degli assi) e lo disegna in modo semplice con GDI+.

Imports System.Drawing
Imports ScottPlot.Plottable
Imports ScottPlot.Renderable

Namespace ScottPlot

    ''' <summary>Limiti degli assi.</summary>
    Public Structure AxisLimits
        Public ReadOnly XMin, XMax, YMin, YMax As Double

        Public Sub New(ByVal xMin As Double, ByVal xMax As Double, ByVal yMin As Double, ByVal yMax As Double)
            Me.XMin = xMin : Me.XMax = xMax : Me.YMin = yMin : Me.YMax = yMax
        End Sub
    End Structure

    Public Class Plot
        Private ReadOnly oggetti As New List(Of Disegnabile)
        Private titolo As String
        Private coloreTitolo As Color?
        Private ReadOnly legenda As New Renderable.Legend
        Private coloreFigura As Color = Color.White
        Private coloreDati As Color = Color.White
        Private coloreTesto As Color = Color.Black
        Private coloreGriglia As Color = Color.FromArgb(230, 230, 230)
        ' limiti degli assi; NaN finché non sono stati fissati o calcolati
        Private xMin As Double = Double.NaN, xMax As Double = Double.NaN, yMin As Double = Double.NaN, yMax As Double = Double.NaN
        ' margini in pixel attorno all'area dei dati (sinistra, destra, basso, alto)
        Private margini As Single() = {55, 15, 30, 30}
        Friend UltimoSpazio As Spazio

        Public ReadOnly Property XAxis As New Axis
        Public ReadOnly Property YAxis As New Axis
        Public ReadOnly Property TopAxis As New Axis
        Public ReadOnly Property RightAxis As New Axis

        Public ReadOnly Property BottomAxis As Axis
            Get
                Return XAxis
            End Get
        End Property

        Public ReadOnly Property LeftAxis As Axis
            Get
                Return YAxis
            End Get
        End Property

#Region "Aggiunta e rimozione degli oggetti"

        Public Sub Add(ByVal plottable As IPlottable)
            oggetti.Add(plottable)
        End Sub

        Public Sub Remove(ByVal plottable As IPlottable)
            oggetti.Remove(plottable)
        End Sub

        Public Sub Clear(Optional ByVal plottableType As Type = Nothing)
            oggetti.RemoveAll(Function(p) plottableType Is Nothing OrElse plottableType.IsInstanceOfType(p))
        End Sub

        Private Function ProssimoColore() As Color
            Return Tavolozza.Colore(oggetti.Count)
        End Function

        Public Function AddScatter(ByVal xs As Double(), ByVal ys As Double(), Optional ByVal color As Color? = Nothing, Optional ByVal lineWidth As Single = 1, Optional ByVal markerSize As Single = 5,
                                   Optional ByVal markerShape As MarkerShape = MarkerShape.filledCircle, Optional ByVal lineStyle As LineStyle = LineStyle.Solid, Optional ByVal label As String = Nothing) As ScatterPlot
            Dim sp As New ScatterPlot(xs, ys) With {.Color = If(color, ProssimoColore()), .LineWidth = lineWidth, .MarkerSize = markerSize,
                .MarkerShape = markerShape, .LineStyle = lineStyle, .Label = label}
            Add(sp)
            Return sp
        End Function

        Public Function AddScatterLines(ByVal xs As Double(), ByVal ys As Double(), Optional ByVal color As Color? = Nothing, Optional ByVal lineWidth As Single = 1,
                                        Optional ByVal lineStyle As LineStyle = LineStyle.Solid, Optional ByVal label As String = Nothing) As ScatterPlot
            Return AddScatter(xs, ys, color, lineWidth, 0, MarkerShape.none, lineStyle, label)
        End Function

        Public Function AddBar(ByVal values As Double(), ByVal positions As Double(), Optional ByVal color As Color? = Nothing) As BarPlot
            Dim bp As New BarPlot(positions, values, Nothing, Nothing) With {.Color = If(color, ProssimoColore())}
            Add(bp)
            Return bp
        End Function

        ''' <summary>Un gruppo di barre per etichetta di gruppo, una serie per etichetta di serie.</summary>
        Public Function AddBarGroups(ByVal groupLabels As String(), ByVal seriesLabels As String(), ByVal ys As Double()(), ByVal yErr As Double()()) As BarPlot()
            Dim nSerie = seriesLabels.Length
            Dim larghezza = 0.8 / nSerie
            Dim serie(nSerie - 1) As BarPlot
            For i = 0 To nSerie - 1
                Dim k = i
                Dim pos = Enumerable.Range(0, groupLabels.Length).Select(Function(g) g - 0.4 + larghezza * (k + 0.5)).ToArray
                serie(i) = New BarPlot(pos, ys(i), If(yErr Is Nothing, Nothing, yErr(i)), Nothing) With {.BarWidth = larghezza, .Label = seriesLabels(i), .Color = ProssimoColore()}
                Add(serie(i))
            Next
            XAxis.ManualTickPositions(Enumerable.Range(0, groupLabels.Length).Select(Function(g) CDbl(g)).ToArray, groupLabels)
            Return serie
        End Function

        ''' <summary>
        ''' The hideGridAndFrame argument is ignored in this stub, unlike ScottPlot 4, where it
        ''' decides whether the grid and frame are hidden; here Disegna leaves out the grid, the
        ''' ticks, the frame and the data background whenever any PiePlot is in the list, whatever
        ''' was passed.
        ''' </summary>
        Public Function AddPie(ByVal values As Double(), Optional ByVal hideGridAndFrame As Boolean = True) As PiePlot
            Dim pp As New PiePlot(values)
            Add(pp)
            Return pp
        End Function

        Public Function AddFill(ByVal xs1 As Double(), ByVal ys1 As Double(), ByVal xs2 As Double(), ByVal ys2 As Double(), Optional ByVal color As Color? = Nothing) As Polygon
            Dim pg As New Polygon(xs1.Concat(xs2.Reverse).ToArray, ys1.Concat(ys2.Reverse).ToArray) With {.FillColor = System.Drawing.Color.FromArgb(128, If(color, ProssimoColore()))}
            Add(pg)
            Return pg
        End Function

        Public Function AddVerticalLine(ByVal x As Double, Optional ByVal color As Color? = Nothing, Optional ByVal width As Single = 1, Optional ByVal style As LineStyle = LineStyle.Solid, Optional ByVal label As String = Nothing) As VLine
            Dim vl As New VLine With {.X = x, .Color = If(color, ProssimoColore()), .LineWidth = width, .LineStyle = style, .Label = label}
            Add(vl)
            Return vl
        End Function

        Public Function AddCrosshair(ByVal x As Double, ByVal y As Double) As Crosshair
            Dim ch As New Crosshair With {.X = x, .Y = y}
            Add(ch)
            Return ch
        End Function

        Public Function AddAnnotation(ByVal label As String, Optional ByVal alignment As Alignment = Alignment.UpperLeft) As Annotation
            Dim an As New Annotation With {.Text = label, .Alignment = alignment}
            Add(an)
            Return an
        End Function

        Public Function AddImage(ByVal bitmap As System.Drawing.Image, ByVal x As Double, ByVal y As Double, Optional ByVal rotation As Double = 0, Optional ByVal scale As Double = 1, Optional ByVal anchor As Alignment = Alignment.UpperLeft) As Plottable.Image
            Dim im As New Plottable.Image With {.Bitmap = bitmap, .X = x, .Y = y, .Rotation = rotation, .Scale = scale, .Alignment = anchor}
            Add(im)
            Return im
        End Function

#End Region

#Region "Aspetto"

        Public Sub Style(Optional ByVal style As ScottPlot.Style = ScottPlot.Style.Default)
            Select Case style
                Case ScottPlot.Style.Blue1
                    coloreFigura = ColorTranslator.FromHtml("#07263b")
                    coloreDati = ColorTranslator.FromHtml("#0b3049")
                    coloreTesto = ColorTranslator.FromHtml("#d3d3d3")
                    coloreGriglia = ColorTranslator.FromHtml("#0e3d54")
                Case Else
                    coloreFigura = Color.White : coloreDati = Color.White : coloreTesto = Color.Black
                    coloreGriglia = Color.FromArgb(230, 230, 230)
            End Select
        End Sub

        Public Sub Style(ByVal figura As Color, ByVal dati As Color, ByVal griglia As Color)
            coloreFigura = figura : coloreDati = dati : coloreGriglia = griglia
        End Sub

        ''' <summary>
        ''' The bold argument is ignored in this stub, unlike ScottPlot 4, where it sets the title's
        ''' weight; here a non-empty title is always drawn in bold 11-point Segoe UI, in the given
        ''' color or else the text color.
        ''' </summary>
        Public Sub Title(ByVal label As String, Optional ByVal bold As Boolean = True, Optional ByVal color As Color? = Nothing)
            titolo = label
            coloreTitolo = color
        End Sub

        Public Sub XLabel(ByVal label As String)
            XAxis.Label(label)
        End Sub

        Public Sub YLabel(ByVal label As String)
            YAxis.Label(label)
        End Sub

        Public Function Legend(Optional ByVal enable As Boolean = True, Optional ByVal location As Alignment? = Nothing) As Renderable.Legend
            legenda.IsVisible = enable
            If location.HasValue Then legenda.Location = location.Value
            Return legenda
        End Function

        ''' <summary>
        ''' The padding argument is ignored in this stub, unlike ScottPlot 4, where it sets the
        ''' space around the layout; only the margins that are given are changed, and the others
        ''' keep their earlier values.
        ''' </summary>
        Public Sub Layout(Optional ByVal left As Single? = Nothing, Optional ByVal right As Single? = Nothing, Optional ByVal bottom As Single? = Nothing, Optional ByVal top As Single? = Nothing, Optional ByVal padding As Single = 5)
            If left.HasValue Then margini(0) = left.Value
            If right.HasValue Then margini(1) = right.Value
            If bottom.HasValue Then margini(2) = bottom.Value
            If top.HasValue Then margini(3) = top.Value
        End Sub

        Public Sub MatchLayout(ByVal sourcePlot As Plot, Optional ByVal horizontal As Boolean = True, Optional ByVal vertical As Boolean = True)
            If horizontal Then margini(0) = sourcePlot.margini(0) : margini(1) = sourcePlot.margini(1)
            If vertical Then margini(2) = sourcePlot.margini(2) : margini(3) = sourcePlot.margini(3)
        End Sub

#End Region

#Region "Limiti degli assi"

        Public Sub SetAxisLimits(Optional ByVal xMin As Double? = Nothing, Optional ByVal xMax As Double? = Nothing, Optional ByVal yMin As Double? = Nothing, Optional ByVal yMax As Double? = Nothing)
            If Double.IsNaN(Me.xMin) Then AxisAuto()
            If xMin.HasValue Then Me.xMin = xMin.Value
            If xMax.HasValue Then Me.xMax = xMax.Value
            If yMin.HasValue Then Me.yMin = yMin.Value
            If yMax.HasValue Then Me.yMax = yMax.Value
        End Sub

        Public Sub SetAxisLimitsX(ByVal xMin As Double, ByVal xMax As Double)
            SetAxisLimits(xMin, xMax)
        End Sub

        Public Sub SetAxisLimitsY(ByVal yMin As Double, ByVal yMax As Double)
            SetAxisLimits(yMin:=yMin, yMax:=yMax)
        End Sub

        Public Function GetAxisLimits() As AxisLimits
            If Double.IsNaN(xMin) Then AxisAuto()
            Return New AxisLimits(xMin, xMax, yMin, yMax)
        End Function

        Public Sub MatchAxis(ByVal sourcePlot As Plot, Optional ByVal horizontal As Boolean = True, Optional ByVal vertical As Boolean = True)
            Dim l = sourcePlot.GetAxisLimits
            If horizontal Then SetAxisLimitsX(l.XMin, l.XMax)
            If vertical Then SetAxisLimitsY(l.YMin, l.YMax)
        End Sub

        ''' <summary>Limiti dei dati visibili {xmin, xmax, ymin, ymax}, o -1..1 se non ce ne sono.</summary>
        Private Function LimitiDati() As Double()
            Dim tutti = oggetti.Where(Function(p) p.IsVisible).Select(Function(p) p.Limiti).Where(Function(a) a IsNot Nothing).ToList
            If tutti.Count = 0 Then Return {-1, 1, -1, 1}
            Dim l = {tutti.Min(Function(a) a(0)), tutti.Max(Function(a) a(1)), tutti.Min(Function(a) a(2)), tutti.Max(Function(a) a(3))}
            If l(1) = l(0) Then l(0) -= 0.5 : l(1) += 0.5
            If l(3) = l(2) Then l(2) -= 0.5 : l(3) += 0.5
            Return l
        End Function

        Public Sub AxisAuto(Optional ByVal horizontalMargin As Double = 0.05, Optional ByVal verticalMargin As Double = 0.1)
            AxisAutoX(horizontalMargin)
            AxisAutoY(verticalMargin)
        End Sub

        Public Sub AxisAutoX(Optional ByVal margin As Double = 0.05)
            Dim l = LimitiDati()
            Dim m = (l(1) - l(0)) * margin / 2
            xMin = l(0) - m : xMax = l(1) + m
        End Sub

        Public Sub AxisAutoY(Optional ByVal margin As Double = 0.1)
            Dim l = LimitiDati()
            Dim m = (l(3) - l(2)) * margin / 2
            yMin = l(2) - m : yMax = l(3) + m
        End Sub

#End Region

#Region "Disegno"

        ''' <summary>Disegna tutto il grafico su g, in un'area larga w e alta h pixel.</summary>
        Friend Sub Disegna(ByVal g As Graphics, ByVal w As Integer, ByVal h As Integer)
            If Double.IsNaN(xMin) OrElse Double.IsNaN(yMin) Then AxisAuto()
            g.Clear(coloreFigura)
            Dim torte = oggetti.OfType(Of PiePlot).Any
            Dim sx = If(YAxis.Spessore >= 0, YAxis.Spessore, margini(0)), dx = If(RightAxis.Spessore >= 0, RightAxis.Spessore, margini(1))
            Dim sb = If(XAxis.Spessore >= 0, XAxis.Spessore, margini(2)), sa = If(TopAxis.Spessore >= 0, TopAxis.Spessore, margini(3))
            Dim sp As New Spazio With {.Area = New RectangleF(sx, sa, Math.Max(w - sx - dx, 1), Math.Max(h - sa - sb, 1)),
                .XMin = xMin, .XMax = If(xMax > xMin, xMax, xMin + 1), .YMin = yMin, .YMax = If(yMax > yMin, yMax, yMin + 1), .ColoreTesto = coloreTesto, .ColoreFondo = If(torte, coloreFigura, coloreDati)}
            UltimoSpazio = sp
            Using bd As New SolidBrush(coloreDati), pg As New Pen(coloreGriglia), pt As New Pen(coloreTesto), bt As New SolidBrush(coloreTesto), f As New Font("Segoe UI", 8)
                If Not torte Then g.FillRectangle(bd, sp.Area)
                ' tacche e griglia
                Dim tx = If(torte, New List(Of (v As Double, t As String)), XAxis.Tacche(sp.XMin, sp.XMax))
                Dim ty = If(torte, New List(Of (v As Double, t As String)), YAxis.Tacche(sp.YMin, sp.YMax))
                For Each t In tx
                    g.DrawLine(pg, sp.PX(t.v), sp.Area.Top, sp.PX(t.v), sp.Area.Bottom)
                    If XAxis.ConTacche Then
                        Dim d = g.MeasureString(t.t, f)
                        g.DrawString(t.t, f, bt, sp.PX(t.v) - d.Width / 2, sp.Area.Bottom + 2)
                    End If
                Next
                For Each t In ty
                    g.DrawLine(pg, sp.Area.Left, sp.PY(t.v), sp.Area.Right, sp.PY(t.v))
                    If YAxis.ConTacche Then
                        Dim d = g.MeasureString(t.t, f)
                        g.DrawString(t.t, f, bt, sp.Area.Left - d.Width - 2, sp.PY(t.v) - d.Height / 2)
                    End If
                Next
                ' oggetti, ritagliati sull'area dei dati
                Dim stato = g.Save
                g.SetClip(sp.Area)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                For Each p In oggetti.ToArray
                    If p.IsVisible Then p.Disegna(g, sp)
                Next
                g.Restore(stato)
                If Not torte Then g.DrawRectangle(pt, sp.Area.X, sp.Area.Y, sp.Area.Width, sp.Area.Height)
                ' titoli
                If Not String.IsNullOrEmpty(titolo) Then
                    Using ft As New Font("Segoe UI", 11, FontStyle.Bold), btt As New SolidBrush(If(coloreTitolo, coloreTesto))
                        Dim d = g.MeasureString(titolo, ft)
                        g.DrawString(titolo, ft, btt, sp.Area.Left + (sp.Area.Width - d.Width) / 2, Math.Max(0, sp.Area.Top - d.Height - 2))
                    End Using
                End If
                If Not String.IsNullOrEmpty(XAxis.Titolo) Then
                    Dim d = g.MeasureString(XAxis.Titolo, f)
                    g.DrawString(XAxis.Titolo, f, bt, sp.Area.Left + (sp.Area.Width - d.Width) / 2, h - d.Height)
                End If
                If Not String.IsNullOrEmpty(YAxis.Titolo) Then
                    Dim stato2 = g.Save
                    g.TranslateTransform(0, sp.Area.Top + sp.Area.Height / 2)
                    g.RotateTransform(-90)
                    Dim d = g.MeasureString(YAxis.Titolo, f)
                    g.DrawString(YAxis.Titolo, f, bt, -d.Width / 2, 0)
                    g.Restore(stato2)
                End If
            End Using
            legenda.Disegna(g, sp, oggetti)
        End Sub

        ''' <summary>
        ''' Both arguments are ignored in this stub, unlike ScottPlot 4, where lowQuality turns off
        ''' anti-aliasing; here the plot is always redrawn with anti-aliasing, at the size of the
        ''' control's last paint, or 800x600 if it has never been painted.
        ''' </summary>
        Public Function GetBitmap(Optional ByVal renderFirst As Boolean = True, Optional ByVal lowQuality As Boolean = False) As Bitmap
            Dim bmp As New Bitmap(Larghezza, Altezza)
            Using g = Graphics.FromImage(bmp)
                Disegna(g, bmp.Width, bmp.Height)
            End Using
            Return bmp
        End Function

        ''' <summary>Salva il grafico come immagine; il formato segue l'estensione del file.</summary>
        Public Function SaveFig(ByVal filePath As String, Optional ByVal width As Integer? = Nothing, Optional ByVal height As Integer? = Nothing, Optional ByVal lowQuality As Boolean = False) As String
            ' The width and height arguments are ignored in this stub, unlike ScottPlot 4, where
            ' they set the size of the saved image; the image always comes from GetBitmap at the
            ' control's last painted size.
            Using bmp = GetBitmap()
                Select Case IO.Path.GetExtension(filePath).ToLowerInvariant
                    Case ".jpg", ".jpeg" : bmp.Save(filePath, Imaging.ImageFormat.Jpeg)
                    Case ".bmp" : bmp.Save(filePath, Imaging.ImageFormat.Bmp)
                    Case ".gif" : bmp.Save(filePath, Imaging.ImageFormat.Gif)
                    Case Else : bmp.Save(filePath, Imaging.ImageFormat.Png)
                End Select
            End Using
            Return IO.Path.GetFullPath(filePath)
        End Function

        ''' <summary>Dimensione in pixel del controllo che mostra il grafico (o 800x600).</summary>
        Friend Larghezza As Integer = 800
        Friend Altezza As Integer = 600

#End Region

    End Class

End Namespace
