' Stand-in in stubs/ di ScottPlot 4: assi e legenda (ScottPlot.Renderable), più lo spazio di disegno
' che converte le coordinate dei dati in pixel.

Imports System.Drawing

Namespace ScottPlot

    ''' <summary>Colori assegnati in ordine alle serie che non ne hanno uno (tavolozza Category10).</summary>
    Friend NotInheritable Class Tavolozza
        Private Shared ReadOnly colori As String() = {"#1f77b4", "#ff7f0e", "#2ca02c", "#d62728", "#9467bd", "#8c564b", "#e377c2", "#7f7f7f", "#bcbd22", "#17becf"}

        Friend Shared Function Colore(ByVal i As Integer) As Color
            Return ColorTranslator.FromHtml(colori(i Mod colori.Length))
        End Function
    End Class

    ''' <summary>Area dei dati in pixel e limiti degli assi: converte tra le due.</summary>
    Friend Class Spazio
        Friend Area As RectangleF
        Friend XMin, XMax, YMin, YMax As Double
        Friend ColoreTesto As Color = Color.Black
        Friend ColoreFondo As Color = Color.White

        Friend Function PX(ByVal x As Double) As Single
            Return CSng(Area.Left + (x - XMin) / (XMax - XMin) * Area.Width)
        End Function

        Friend Function PY(ByVal y As Double) As Single
            Return CSng(Area.Bottom - (y - YMin) / (YMax - YMin) * Area.Height)
        End Function

        Friend Function DaPixel(ByVal px As Single, ByVal py As Single) As (x As Double, y As Double)
            Return (XMin + (px - Area.Left) / Area.Width * (XMax - XMin), YMin + (Area.Bottom - py) / Area.Height * (YMax - YMin))
        End Function

        ''' <summary>Angolo alto a sinistra di un riquadro di dimensione d posto secondo l'allineamento.</summary>
        Friend Function Angolo(ByVal allineamento As Alignment, ByVal d As SizeF, ByVal mx As Single, ByVal my As Single) As PointF
            Dim x = Area.Left + mx, y = Area.Top + my
            Select Case allineamento
                Case Alignment.UpperCenter, Alignment.MiddleCenter, Alignment.LowerCenter : x = Area.Left + (Area.Width - d.Width) / 2
                Case Alignment.UpperRight, Alignment.MiddleRight, Alignment.LowerRight : x = Area.Right - d.Width - mx
            End Select
            Select Case allineamento
                Case Alignment.MiddleLeft, Alignment.MiddleCenter, Alignment.MiddleRight : y = Area.Top + (Area.Height - d.Height) / 2
                Case Alignment.LowerLeft, Alignment.LowerCenter, Alignment.LowerRight : y = Area.Bottom - d.Height - my
            End Select
            Return New PointF(x, y)
        End Function

        ''' <summary>Piccola etichetta di testo su fondo colorato (per le linee con la posizione).</summary>
        Friend Sub Etichetta(ByVal g As Graphics, ByVal testo As String, ByVal x As Single, ByVal y As Single, ByVal fondo As Color)
            If String.IsNullOrEmpty(testo) Then Exit Sub
            Using f As New Font("Segoe UI", 8), b As New SolidBrush(fondo)
                Dim d = g.MeasureString(testo, f)
                x = Math.Max(Area.Left, Math.Min(x - d.Width / 2, Area.Right - d.Width))
                y = Math.Max(Area.Top, Math.Min(y - d.Height / 2, Area.Bottom - d.Height))
                g.FillRectangle(b, x, y, d.Width, d.Height)
                g.DrawString(testo, f, Brushes.White, x, y)
            End Using
        End Sub
    End Class

End Namespace

Namespace ScottPlot.Renderable

    ''' <summary>Un asse: etichetta, formato delle tacche, tacche manuali, margini.</summary>
    Public Class Axis
        Friend Titolo As String
        Friend ConTacche As Boolean = True
        Friend InDataOra As Boolean
        Friend FormatoTacche As String
        Friend Formattatore As Func(Of Double, String)
        Friend PosizioniManuali As Double()
        Friend EtichetteManuali As String()
        Friend Spessore As Single = -1

        Public Function Label(Optional ByVal testo As String = Nothing) As String
            If testo IsNot Nothing Then Titolo = testo
            Return Titolo
        End Function

        Public Sub DateTimeFormat(ByVal enable As Boolean)
            InDataOra = enable
        End Sub

        Public Sub TickLabelFormat(ByVal format As String, ByVal dateTimeFormat As Boolean)
            FormatoTacche = format
            InDataOra = dateTimeFormat
            Formattatore = Nothing
        End Sub

        Public Sub TickLabelFormat(ByVal tickFormatter As Func(Of Double, String))
            Formattatore = tickFormatter
        End Sub

        Public Sub Ticks(ByVal enable As Boolean)
            ConTacche = enable
        End Sub

        Public Sub ManualTickPositions(ByVal positions As Double(), ByVal labels As String())
            PosizioniManuali = positions
            EtichetteManuali = labels
        End Sub

        ''' <summary>Qui le tacche sono sempre circa cinque: densità, griglia minore e scala log non cambiano il disegno.</summary>
        Public Sub TickDensity(ByVal ratio As Double)
        End Sub

        Public Sub MinorGrid(ByVal enable As Boolean)
        End Sub

        Public Sub MinorLogScale(ByVal enable As Boolean, Optional ByVal roundMajorTicks As Boolean = True, Optional ByVal minorTickCount As Integer = 5)
        End Sub

        ''' <summary>I limiti al trascinamento non servono: qui il grafico non si trascina col mouse.</summary>
        Public Sub SetBoundary(Optional ByVal min As Double = Double.NegativeInfinity, Optional ByVal max As Double = Double.PositiveInfinity)
        End Sub

        ''' <summary>
        ''' Only minimumSize is kept here; padding and maximumSize are ignored, unlike ScottPlot,
        ''' which uses all three to size the axis.
        ''' </summary>
        Public Sub Layout(Optional ByVal padding As Single = 3, Optional ByVal minimumSize As Single? = Nothing, Optional ByVal maximumSize As Single? = Nothing)
            If minimumSize.HasValue Then Spessore = minimumSize.Value
        End Sub

        ''' <summary>Testo di una tacca al valore v.</summary>
        Friend Function TestoTacca(ByVal v As Double) As String
            If Formattatore IsNot Nothing Then Return Formattatore(v)
            If InDataOra Then
                If v < -657435 OrElse v > 2958465 Then Return ""
                ' With no format set, dates always show as hours, minutes and seconds here,
                ' whereas ScottPlot picks the date format from the span that is visible.
                Return DateTime.FromOADate(v).ToString(If(FormatoTacche, "HH:mm:ss"))
            End If
            If FormatoTacche IsNot Nothing Then Return v.ToString(FormatoTacche)
            Return v.ToString("G5")
        End Function

        ''' <summary>Posizioni e testi delle tacche tra min e max.</summary>
        Friend Function Tacche(ByVal min As Double, ByVal max As Double) As List(Of (v As Double, t As String))
            Dim ris As New List(Of (v As Double, t As String))
            If PosizioniManuali IsNot Nothing Then
                Dim visibili = Enumerable.Range(0, PosizioniManuali.Length).Where(Function(i) PosizioniManuali(i) >= min AndAlso PosizioniManuali(i) <= max).ToList
                ' When more than eight manual ticks are visible, only every passo-th one is kept
                ' here. For example, 20 visible ticks give passo 2 and 10 ticks are drawn, whereas
                ' ScottPlot draws each manual tick that falls in range.
                Dim passo = Math.Max(1, visibili.Count \ 8)
                For k = 0 To visibili.Count - 1 Step passo
                    ris.Add((PosizioniManuali(visibili(k)), If(EtichetteManuali IsNot Nothing AndAlso visibili(k) < EtichetteManuali.Length, EtichetteManuali(visibili(k)), "")))
                Next
                Return ris
            End If
            If Not (max > min) Then Return ris
            Dim grezzo = (max - min) / 5
            Dim mag = Math.Pow(10, Math.Floor(Math.Log10(grezzo)))
            Dim passoT = mag
            For Each m In {1.0, 2.0, 2.5, 5.0, 10.0}
                passoT = m * mag
                If passoT >= grezzo Then Exit For
            Next
            Dim v = Math.Ceiling(min / passoT) * passoT
            While v <= max AndAlso ris.Count < 50
                ris.Add((v, TestoTacca(v)))
                v += passoT
            End While
            Return ris
        End Function
    End Class

    ''' <summary>Legenda: riquadro con il colore e l'etichetta di ogni serie che ne ha una.</summary>
    Public Class Legend
        Public Property IsVisible As Boolean
        Public Property Location As Alignment = Alignment.LowerRight
        Public Property AntiAlias As Boolean = True
        Public Property IsDetached As Boolean
        Public Property FillColor As Color = Color.White
        Public ReadOnly Property Font As New Carattere With {.Size = 14}

        Public Property FontSize As Single
            Get
                Return Font.Size
            End Get
            Set(value As Single)
                Font.Size = value
            End Set
        End Property

        Public Property FontColor As Color
            Get
                Return Font.Color
            End Get
            Set(value As Color)
                Font.Color = value
            End Set
        End Property

        ''' <summary>Qui le voci si leggono dal grafico a ogni disegno: non c'è nulla da aggiornare.</summary>
        Public Sub UpdateLegendItems(ByVal plot As Plot, Optional ByVal includeHidden As Boolean = False)
        End Sub

        Friend Sub Disegna(ByVal g As Graphics, ByVal sp As Spazio, ByVal oggetti As IEnumerable(Of Plottable.Disegnabile))
            Dim lista = oggetti.Where(Function(p) p.IsVisible).SelectMany(Function(p) p.VociLegenda).ToList
            If Not IsVisible OrElse lista.Count = 0 Then Exit Sub
            Using f = Font.CreaFont, bt As New SolidBrush(Font.Color), bf As New SolidBrush(FillColor)
                Dim alt = g.MeasureString("Ag", f).Height
                Dim larg = lista.Max(Function(v) g.MeasureString(v.testo, f).Width) + 24
                Dim pt = sp.Angolo(Location, New SizeF(larg, alt * lista.Count), 8, 8)
                g.FillRectangle(bf, pt.X, pt.Y, larg, alt * lista.Count)
                For i = 0 To lista.Count - 1
                    Using bc As New SolidBrush(lista(i).colore)
                        g.FillRectangle(bc, pt.X + 4, pt.Y + i * alt + alt / 2 - 2, 14, 4)
                    End Using
                    g.DrawString(lista(i).testo, f, bt, pt.X + 22, pt.Y + i * alt)
                Next
            End Using
        End Sub
    End Class

End Namespace
