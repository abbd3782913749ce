' Stand-in in stubs/ di ScottPlot 4: un renderer semplice, con i soli membri che il programma chiama.
' Tipi di base del namespace ScottPlot: enumerazioni, IOHLC e Tools.

Namespace ScottPlot

    Public Enum Alignment
        UpperLeft
        UpperRight
        UpperCenter
        MiddleLeft
        MiddleCenter
        MiddleRight
        LowerLeft
        LowerRight
        LowerCenter
    End Enum

    Public Enum LineStyle
        None
        Solid
        Dash
        DashDot
        DashDotDot
        Dot
    End Enum

    Public Enum MarkerShape
        none
        filledCircle
        filledSquare
        openCircle
        openSquare
    End Enum

    ''' <summary>Stili dei colori del grafico (qui solo quelli usati).</summary>
    Public Enum Style
        [Default]
        Blue1
    End Enum

    ''' <summary>Una candela: apertura, massimo, minimo, chiusura, inizio e durata.</summary>
    Public Interface IOHLC
        Property Open As Double
        Property High As Double
        Property Low As Double
        Property Close As Double
        Property DateTime As DateTime
        Property TimeSpan As TimeSpan
    End Interface

    Public NotInheritable Class Tools
        ''' <summary>Logaritmo in base 10 di ogni valore.</summary>
        Public Shared Function Log10(ByVal dati As Double()) As Double()
            Return dati.Select(Function(v) Math.Log10(v)).ToArray
        End Function
    End Class

    ''' <summary>Carattere di testi e legende: nome, grandezza, colore, grassetto.</summary>
    Public Class Carattere
        Public Property Name As String = "Segoe UI"
        Public Property Size As Single = 12
        Public Property Color As System.Drawing.Color = System.Drawing.Color.Black
        Public Property Bold As Boolean

        Friend Function CreaFont() As System.Drawing.Font
            Return New System.Drawing.Font(Name, Size * 0.75F, If(Bold, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
        End Function
    End Class

End Namespace
