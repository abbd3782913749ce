' Stand-in in stubs/ di ScottPlot 4: gli oggetti disegnabili (ScottPlot.Plottable), ognuno tiene i
' suoi dati e si disegna con GDI+ in modo semplice.

Imports System.Drawing

Namespace ScottPlot.Plottable

    Public Interface IPlottable
        Property IsVisible As Boolean
    End Interface

    ''' <summary>Base comune: visibilità, etichetta e colore per la legenda, disegno e limiti dei dati.</summary>
    Public MustInherit Class Disegnabile
        Implements IPlottable

        Public Property IsVisible As Boolean = True Implements IPlottable.IsVisible
        Public Property Label As String

        Friend Overridable ReadOnly Property ColoreLegenda As Color
            Get
                Return Color.Gray
            End Get
        End Property

        Friend MustOverride Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)

        ''' <summary>Voci che l'oggetto mette in legenda: testo e colore.</summary>
        Friend Overridable Function VociLegenda() As IEnumerable(Of (testo As String, colore As Color))
            If String.IsNullOrEmpty(Label) Then Return {}
            Return {(Label, ColoreLegenda)}
        End Function

        ''' <summary>Limiti dei dati {xmin, xmax, ymin, ymax}; Nothing se non ne ha.</summary>
        Friend Overridable Function Limiti() As Double()
            Return Nothing
        End Function

        Friend Shared Function LimitiDi(ByVal xs As IEnumerable(Of Double), ByVal ys As IEnumerable(Of Double)) As Double()
            Dim vx = xs.Where(AddressOf Finito).ToArray
            Dim vy = ys.Where(AddressOf Finito).ToArray
            If vx.Length = 0 OrElse vy.Length = 0 Then Return Nothing
            Return {vx.Min, vx.Max, vy.Min, vy.Max}
        End Function

        Friend Shared Function Finito(ByVal v As Double) As Boolean
            Return Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v)
        End Function

        Friend Shared Function CreaPenna(ByVal colore As Color, ByVal spessore As Single, ByVal stile As LineStyle) As Pen
            Dim p As New Pen(colore, Math.Max(spessore, 1))
            Select Case stile
                Case LineStyle.Dash : p.DashStyle = Drawing2D.DashStyle.Dash
                Case LineStyle.Dot : p.DashStyle = Drawing2D.DashStyle.Dot
                Case LineStyle.DashDot : p.DashStyle = Drawing2D.DashStyle.DashDot
                Case LineStyle.DashDotDot : p.DashStyle = Drawing2D.DashStyle.DashDotDot
            End Select
            Return p
        End Function
    End Class

    ''' <summary>Serie di punti uniti da linee, con marcatori facoltativi.</summary>
    Public Class ScatterPlot
        Inherits Disegnabile

        Public Enum NanBehavior
        [Throw]
            Ignore
            Gap
        End Enum

        Public Property Xs As Double()
        Public Property Ys As Double()
        Public Property OnNaN As NanBehavior = NanBehavior.Throw
        Public Property LineColor As Color
        Public Property MarkerColor As Color
        Public Property LineWidth As Double = 1
        Public Property LineStyle As LineStyle = LineStyle.Solid
        Public Property MarkerSize As Single = 5
        Public Property MarkerShape As MarkerShape = MarkerShape.filledCircle

        Public Property Color As Color
            Get
                Return LineColor
            End Get
            Set(value As Color)
                LineColor = value
                MarkerColor = value
            End Set
        End Property

        Public Sub New(ByVal xs As Double(), ByVal ys As Double())
            Me.Xs = xs
            Me.Ys = ys
        End Sub

        Public Sub Update(ByVal xs As Double(), ByVal ys As Double())
            Me.Xs = xs
            Me.Ys = ys
        End Sub

        Friend Overrides ReadOnly Property ColoreLegenda As Color
            Get
                Return LineColor
            End Get
        End Property

        Friend Overrides Function Limiti() As Double()
            If Xs Is Nothing OrElse Ys Is Nothing Then Return Nothing
            Return LimitiDi(Xs, Ys)
        End Function

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            If Xs Is Nothing OrElse Ys Is Nothing Then Exit Sub
            Dim n = Math.Min(Xs.Length, Ys.Length)
            Dim tratto As New List(Of PointF)
            Using p = CreaPenna(LineColor, LineWidth, LineStyle), b As New SolidBrush(MarkerColor)
                For i = 0 To n
                    Dim valido = i < n AndAlso Finito(Xs(i)) AndAlso Finito(Ys(i))
                    If valido Then
                        Dim pt As New PointF(sp.PX(Xs(i)), sp.PY(Ys(i)))
                        tratto.Add(pt)
                        ' Every MarkerShape other than none is drawn here as a filled circle,
                        ' unlike ScottPlot, which draws the shape that MarkerShape names.
                        If MarkerShape <> MarkerShape.none AndAlso MarkerSize > 0 Then
                            g.FillEllipse(b, pt.X - MarkerSize / 2, pt.Y - MarkerSize / 2, MarkerSize, MarkerSize)
                        End If
                    End If
                    ' un NaN (o infinito) con Gap, o la fine dei dati, chiude il tratto di linea
                    If Not valido AndAlso (i = n OrElse OnNaN = NanBehavior.Gap) Then
                        If LineStyle <> LineStyle.None AndAlso LineWidth > 0 AndAlso tratto.Count > 1 Then g.DrawLines(p, tratto.ToArray)
                        tratto.Clear()
                    End If
                Next
            End Using
        End Sub
    End Class

    ''' <summary>Barre verticali: una per posizione, alta quanto il valore.</summary>
    Public Class BarPlot
        Inherits Disegnabile

        Public Property Positions As Double()
        Public Property Values As Double()
        ''' <summary>
        ''' ValueErrors is stored but never drawn, so this stub shows no error bars, unlike
        ''' ScottPlot, which draws them from these values.
        ''' </summary>
        Public Property ValueErrors As Double()
        Public Property ValueOffsets As Double()
        Public Property Color As Color = Color.SteelBlue
        Public Property BarWidth As Double = 0.8
        Public Property ShowValuesAboveBars As Boolean
        Public ReadOnly Property Font As New Carattere

        Public Sub New(ByVal xs As Double(), ByVal ys As Double(), ByVal yErr As Double(), ByVal yOffsets As Double())
            Positions = xs
            Values = ys
            ValueErrors = yErr
            ValueOffsets = yOffsets
        End Sub

        Public Sub Replace(ByVal positions As Double(), ByVal values As Double())
            Me.Positions = positions
            Me.Values = values
        End Sub

        Friend Overrides ReadOnly Property ColoreLegenda As Color
            Get
                Return Color
            End Get
        End Property

        Private Function Base(ByVal i As Integer) As Double
            If ValueOffsets Is Nothing OrElse i >= ValueOffsets.Length Then Return 0
            Return ValueOffsets(i)
        End Function

        Friend Overrides Function Limiti() As Double()
            If Positions Is Nothing OrElse Values Is Nothing OrElse Positions.Length = 0 Then Return Nothing
            Dim n = Math.Min(Positions.Length, Values.Length)
            Dim ys = Enumerable.Range(0, n).Select(Function(i) Values(i) + Base(i)).Concat(Enumerable.Range(0, n).Select(Function(i) Base(i)))
            Dim l = LimitiDi(Positions.Take(n), ys)
            If l IsNot Nothing Then l(0) -= BarWidth / 2 : l(1) += BarWidth / 2
            Return l
        End Function

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            If Positions Is Nothing OrElse Values Is Nothing Then Exit Sub
            Using b As New SolidBrush(Color)
                For i = 0 To Math.Min(Positions.Length, Values.Length) - 1
                    Dim x1 = sp.PX(Positions(i) - BarWidth / 2), x2 = sp.PX(Positions(i) + BarWidth / 2)
                    Dim y1 = sp.PY(Base(i)), y2 = sp.PY(Base(i) + Values(i))
                    g.FillRectangle(b, Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(Math.Abs(x2 - x1), 1), Math.Abs(y2 - y1))
                    If ShowValuesAboveBars Then
                        Using f = Font.CreaFont, bt As New SolidBrush(Font.Color)
                            Dim testo = Values(i).ToString("G5")
                            Dim d = g.MeasureString(testo, f)
                            g.DrawString(testo, f, bt, (x1 + x2 - d.Width) / 2, If(Values(i) >= 0, y2 - d.Height, y2))
                        End Using
                    End If
                Next
            End Using
        End Sub
    End Class

    ''' <summary>Candele OHLC: corpo come rettangolo e stoppino come linea.</summary>
    Public Class FinancePlot
        Inherits Disegnabile

        Public ReadOnly Property OHLCs As New List(Of IOHLC)
        ''' <summary>
        ''' Candle is never read, so setting it to False still draws candles here, whereas ScottPlot
        ''' then draws OHLC bars.
        ''' </summary>
        Public Property Candle As Boolean = True
        Public Property ColorUp As Color = Color.LightGreen
        Public Property ColorDown As Color = Color.Red
        Public Property WickColor As Color = Color.DarkGray

        Public Sub Add(ByVal ohlc As IOHLC)
            OHLCs.Add(ohlc)
        End Sub

        Public Sub AddRange(ByVal ohlcs As IOHLC())
            Me.OHLCs.AddRange(ohlcs)
        End Sub

        Public Sub Clear()
            OHLCs.Clear()
        End Sub

        ''' <summary>Media mobile semplice delle chiusure su N candele, dalla candela N in poi.</summary>
        Public Function GetSMA(ByVal N As Integer) As (xs As Double(), ys As Double())
            Dim b = GetBollingerBands(N, 0)
            Return (b.xs, b.sma)
        End Function

        ''' <summary>Media mobile delle chiusure su N candele e bande a sdCoeff deviazioni standard.</summary>
        Public Function GetBollingerBands(ByVal N As Integer, Optional ByVal sdCoeff As Double = 2) As (xs As Double(), sma As Double(), lower As Double(), upper As Double())
            Dim xs As New List(Of Double), sma As New List(Of Double), lower As New List(Of Double), upper As New List(Of Double)
            For i = N To OHLCs.Count - 1
                Dim chiusure = OHLCs.Skip(i - N).Take(N).Select(Function(o) o.Close).ToArray
                Dim media = chiusure.Average
                Dim dev = Math.Sqrt(chiusure.Select(Function(c) (c - media) ^ 2).Sum / N)
                xs.Add(OHLCs(i).DateTime.ToOADate)
                sma.Add(media)
                lower.Add(media - sdCoeff * dev)
                upper.Add(media + sdCoeff * dev)
            Next
            Return (xs.ToArray, sma.ToArray, lower.ToArray, upper.ToArray)
        End Function

        Friend Overrides Function Limiti() As Double()
            If OHLCs.Count = 0 Then Return Nothing
            Return {OHLCs.Min(Function(o) o.DateTime.ToOADate), OHLCs.Max(Function(o) o.DateTime.ToOADate + o.TimeSpan.TotalDays),
                    OHLCs.Min(Function(o) o.Low), OHLCs.Max(Function(o) o.High)}
        End Function

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            Using pStoppino As New Pen(WickColor)
                For Each o In OHLCs
                    Dim x = o.DateTime.ToOADate
                    Dim mezza = o.TimeSpan.TotalDays * 0.4
                    Dim xc = sp.PX(x)
                    g.DrawLine(pStoppino, xc, sp.PY(o.High), xc, sp.PY(o.Low))
                    Using b As New SolidBrush(If(o.Close >= o.Open, ColorUp, ColorDown))
                        Dim x1 = sp.PX(x - mezza), x2 = sp.PX(x + mezza)
                        Dim y1 = sp.PY(Math.Max(o.Open, o.Close)), y2 = sp.PY(Math.Min(o.Open, o.Close))
                        g.FillRectangle(b, Math.Min(x1, x2), y1, Math.Max(x2 - x1, 1), Math.Max(y2 - y1, 1))
                    End Using
                Next
            End Using
        End Sub
    End Class

    ''' <summary>Torta (o ciambella): una fetta per valore, con le etichette in legenda.</summary>
    Public Class PiePlot
        Inherits Disegnabile

        Public Property Values As Double()
        Public Property SliceLabels As String()
        Public Property SliceFillColors As Color()
        Public Property SliceLabelColors As Color()
        Public Property DonutSize As Double
        Public Property DonutLabel As String
        Public ReadOnly Property CenterFont As New Carattere With {.Bold = True}
        Public ReadOnly Property SliceFont As New Carattere
        ''' <summary>
        ''' SliceLabelColors, SliceFont, OutlineSize, Explode, ShowPercentages and ShowValues are
        ''' never read here. Slices therefore get no outline, no offset and no text on them, unlike
        ''' ScottPlot, which draws these when they are set.
        ''' </summary>
        Public Property OutlineSize As Single
        Public Property Explode As Boolean
        Public Property ShowPercentages As Boolean
        Public Property ShowValues As Boolean

        Public Sub New(ByVal values As Double())
            Me.Values = values
            SliceFillColors = Enumerable.Range(0, values.Length).Select(Function(i) Tavolozza.Colore(i)).ToArray
        End Sub

        Friend Overrides Function VociLegenda() As IEnumerable(Of (testo As String, colore As Color))
            If SliceLabels Is Nothing Then Return {}
            Return Enumerable.Range(0, Math.Min(SliceLabels.Length, SliceFillColors.Length)).Select(Function(i) (SliceLabels(i), SliceFillColors(i)))
        End Function

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            Dim totale = Values.Where(Function(v) v > 0).Sum
            Dim lato = Math.Min(sp.Area.Width, sp.Area.Height) * 0.8F
            Dim r As New RectangleF(sp.Area.X + (sp.Area.Width - lato) / 2, sp.Area.Y + (sp.Area.Height - lato) / 2, lato, lato)
            Dim inizio As Single = -90
            For i = 0 To Values.Length - 1
                If totale <= 0 OrElse Values(i) <= 0 Then Continue For
                Dim ampiezza = CSng(Values(i) / totale * 360)
                Using b As New SolidBrush(SliceFillColors(i Mod SliceFillColors.Length))
                    g.FillPie(b, r.X, r.Y, r.Width, r.Height, inizio, ampiezza)
                End Using
                inizio += ampiezza
            Next
            If DonutSize > 0 Then
                Dim foro = CSng(lato * DonutSize)
                Dim rf As New RectangleF(r.X + (lato - foro) / 2, r.Y + (lato - foro) / 2, foro, foro)
                Using b As New SolidBrush(sp.ColoreFondo)
                    g.FillEllipse(b, rf)
                End Using
                If Not String.IsNullOrEmpty(DonutLabel) Then
                    Using f = CenterFont.CreaFont, bt As New SolidBrush(sp.ColoreTesto), sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        g.DrawString(DonutLabel, f, bt, rf, sf)
                    End Using
                End If
            End If
        End Sub
    End Class

    ''' <summary>Area chiusa riempita di colore.</summary>
    Public Class Polygon
        Inherits Disegnabile

        Public Property Xs As Double()
        Public Property Ys As Double()
        Public Property FillColor As Color

        Public Sub New(ByVal xs As Double(), ByVal ys As Double())
            Me.Xs = xs
            Me.Ys = ys
        End Sub

        Friend Overrides ReadOnly Property ColoreLegenda As Color
            Get
                Return FillColor
            End Get
        End Property

        Friend Overrides Function Limiti() As Double()
            Return LimitiDi(Xs, Ys)
        End Function

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            Dim punti = Enumerable.Range(0, Math.Min(Xs.Length, Ys.Length)).
                Where(Function(i) Finito(Xs(i)) AndAlso Finito(Ys(i))).
                Select(Function(i) New PointF(sp.PX(Xs(i)), sp.PY(Ys(i)))).ToArray
            If punti.Length < 3 Then Exit Sub
            Using b As New SolidBrush(FillColor)
                g.FillPolygon(b, punti)
            End Using
        End Sub
    End Class

    ''' <summary>Base delle linee verticali e orizzontali.</summary>
    Public MustInherit Class LineaAsse
        Inherits Disegnabile

        Public Property Color As Color = Color.Black
        Public Property LineWidth As Single = 1
        Public Property LineStyle As LineStyle = LineStyle.Solid
        Public Property PositionFormatter As Func(Of Double, String)

        Friend Overrides ReadOnly Property ColoreLegenda As Color
            Get
                Return Color
            End Get
        End Property
    End Class

    Public Class VLine
        Inherits LineaAsse

        Public Property X As Double

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            Using p = CreaPenna(Color, LineWidth, LineStyle)
                g.DrawLine(p, sp.PX(X), sp.Area.Top, sp.PX(X), sp.Area.Bottom)
            End Using
            If PositionFormatter IsNot Nothing Then sp.Etichetta(g, PositionFormatter(X), sp.PX(X), sp.Area.Bottom, Color)
        End Sub
    End Class

    Public Class HLine
        Inherits LineaAsse

        Public Property Y As Double

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            Using p = CreaPenna(Color, LineWidth, LineStyle)
                g.DrawLine(p, sp.Area.Left, sp.PY(Y), sp.Area.Right, sp.PY(Y))
            End Using
            If PositionFormatter IsNot Nothing Then sp.Etichetta(g, PositionFormatter(Y), sp.Area.Left, sp.PY(Y), Color)
        End Sub
    End Class

    ''' <summary>Più linee orizzontali, ai valori Ys.</summary>
    Public Class HLineVector
        Inherits LineaAsse

        Public Property Ys As Double() = {}
        Public Property PositionLabel As Boolean
        ''' <summary>
        ''' PositionLabelBackground and PositionLabelFont are never read. The label is drawn on the
        ''' line's Color in a fixed font, unlike ScottPlot, which uses these two properties.
        ''' </summary>
        Public Property PositionLabelBackground As Color
        Public Property PositionLabelFont As New Carattere
        Public Property PositionLabelOppositeAxis As Boolean
        ''' <summary>
        ''' DragEnabled is never read, so these lines cannot be moved with the mouse here, unlike
        ''' ScottPlot, where enabling it makes them draggable.
        ''' </summary>
        Public Property DragEnabled As Boolean

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            Using p = CreaPenna(Color, LineWidth, LineStyle)
                For Each y In Ys
                    g.DrawLine(p, sp.Area.Left, sp.PY(y), sp.Area.Right, sp.PY(y))
                    If PositionLabel AndAlso PositionFormatter IsNot Nothing Then
                        sp.Etichetta(g, PositionFormatter(y), If(PositionLabelOppositeAxis, sp.Area.Right, sp.Area.Left), sp.PY(y), Color)
                    End If
                Next
            End Using
        End Sub
    End Class

    ''' <summary>Mirino: una linea verticale e una orizzontale che si incrociano in (X, Y).</summary>
    Public Class Crosshair
        Inherits Disegnabile

        Public ReadOnly Property HorizontalLine As New HLine With {.Color = Color.Red, .LineStyle = LineStyle.Dash}
        Public ReadOnly Property VerticalLine As New VLine With {.Color = Color.Red, .LineStyle = LineStyle.Dash}

        Public Property X As Double
            Get
                Return VerticalLine.X
            End Get
            Set(value As Double)
                VerticalLine.X = value
            End Set
        End Property

        Public Property Y As Double
            Get
                Return HorizontalLine.Y
            End Get
            Set(value As Double)
                HorizontalLine.Y = value
            End Set
        End Property

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            HorizontalLine.Disegna(g, sp)
            VerticalLine.Disegna(g, sp)
        End Sub
    End Class

    ''' <summary>Testo fisso in un angolo dell'area dei dati.</summary>
    Public Class Annotation
        Inherits Disegnabile

        Public Property Text As String
        Public Property Alignment As Alignment = Alignment.UpperLeft
        Public Property MarginX As Single = 8
        Public Property MarginY As Single = 8
        Public Property Background As Boolean = True
        Public Property BackgroundColor As Color = Color.Yellow
        Public Property Border As Boolean = True
        Public ReadOnly Property Font As New Carattere

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            Using f = Font.CreaFont
                Dim dim_ = g.MeasureString(Text, f)
                Dim pt = sp.Angolo(Alignment, dim_, MarginX, MarginY)
                Using b As New SolidBrush(BackgroundColor), bt As New SolidBrush(Font.Color)
                    If Background Then g.FillRectangle(b, pt.X, pt.Y, dim_.Width, dim_.Height)
                    If Border Then g.DrawRectangle(Pens.Black, pt.X, pt.Y, dim_.Width, dim_.Height)
                    g.DrawString(Text, f, bt, pt)
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>Immagine posta alle coordinate (X, Y) dei dati.</summary>
    Public Class Image
        Inherits Disegnabile

        Public Property Bitmap As System.Drawing.Image
        Public Property X As Double
        Public Property Y As Double
        ''' <summary>
        ''' Rotation is never read, so the image is always drawn unrotated, unlike ScottPlot, which
        ''' rotates it.
        ''' </summary>
        Public Property Rotation As Double
        Public Property Scale As Double = 1
        Public Property Alignment As Alignment = Alignment.UpperLeft

        Friend Overrides Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio)
            If Bitmap Is Nothing Then Exit Sub
            Dim w = CSng(Bitmap.Width * Scale), h = CSng(Bitmap.Height * Scale)
            Dim px = sp.PX(X), py = sp.PY(Y)
            Select Case Alignment
                Case Alignment.UpperCenter, Alignment.MiddleCenter, Alignment.LowerCenter : px -= w / 2
                Case Alignment.UpperRight, Alignment.MiddleRight, Alignment.LowerRight : px -= w
            End Select
            Select Case Alignment
                Case Alignment.MiddleLeft, Alignment.MiddleCenter, Alignment.MiddleRight : py -= h / 2
                Case Alignment.LowerLeft, Alignment.LowerCenter, Alignment.LowerRight : py -= h
            End Select
            g.DrawImage(Bitmap, px, py, w, h)
        End Sub
    End Class

End Namespace
