' Barra di avanzamento gialla per le barre strumenti: mostra l'avanzamento della gara nella griglia
' mercato e nel traderscopio (Value da 0 a 100).
Public Class BTToolStripProgressBar
    Inherits ToolStripControlHost

    Public Sub New()
        ' The host wraps a private BarraGialla control, and Value reads and writes that control's
        ' field directly.
        MyBase.New(New BarraGialla)
        Me.AutoSize = False
        Me.Size = New Size(100, 15)
    End Sub

    Public Property Value As Integer
        Get
            Return DirectCast(Control, BarraGialla).valore
        End Get
        Set(value As Integer)
            ' Clamping keeps the fill inside the bar, so 150 becomes 100 and -5 becomes 0.
            ' Invalidate forces a repaint with the new value.
            DirectCast(Control, BarraGialla).valore = Math.Max(0, Math.Min(100, value))
            Control.Invalidate()
        End Set
    End Property

    Private Class BarraGialla
        Inherits Control

        Public valore As Integer

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(Color.DimGray)
            ' Fill width is the percentage of the client width, so a width of 100 with valore 37
            ' paints 37 pixels.
            e.Graphics.FillRectangle(Brushes.Yellow, 0, 0, CInt(ClientSize.Width * valore / 100), ClientSize.Height)
            ' Subtracting 1 keeps the border's right and bottom edges inside the client area.
            e.Graphics.DrawRectangle(Pens.Gray, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
        End Sub
    End Class

End Class
