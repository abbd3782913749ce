' Stand-in in stubs/ di ScottPlot 4: il controllo WinForms (ScottPlot.FormsPlot) che mostra un Plot.
' Disegna il grafico a ogni Render/Refresh; non trascina né ingrandisce col mouse.

Imports System.Drawing
Imports System.Windows.Forms

Namespace ScottPlot

    Public Class FormsPlot
        Inherits UserControl

        ''' <summary>Impostazioni dell'interazione col mouse (qui solo conservate).</summary>
        Public Class Configurazione
            Public Property Pan As Boolean = True
            Public Property Zoom As Boolean = True
            Public Property ScrollWheelZoom As Boolean = True
        End Class

        Public ReadOnly Property Plot As New Plot
        Public ReadOnly Property Configuration As New Configurazione

        ''' <summary>Clic col tasto destro sul grafico.</summary>
        Public Event RightClicked As EventHandler
        ''' <summary>Limiti degli assi cambiati dall'utente: qui il mouse non li cambia, quindi non scatta.</summary>
        Public Event AxesChanged As EventHandler

        Private ultimoMouse As Point

        Public Sub New()
            DoubleBuffered = True
            AddHandler RightClicked, AddressOf DefaultRightClickEvent
        End Sub

        ''' <summary>Gestore predefinito del clic destro: qui non apre alcun menu.</summary>
        Public Sub DefaultRightClickEvent(ByVal sender As Object, ByVal e As EventArgs)
        End Sub

        Public Sub Render(Optional ByVal lowQuality As Boolean = False, Optional ByVal skipIfCurrentlyRendering As Boolean = False)
            Invalidate()
        End Sub

        Public Overrides Sub Refresh()
            Render()
            MyBase.Refresh()
        End Sub

        ''' <summary>Coordinate (negli assi del grafico) dell'ultima posizione del mouse.</summary>
        Public Function GetMouseCoordinates(Optional ByVal xAxisIndex As Integer = 0, Optional ByVal yAxisIndex As Integer = 0) As (x As Double, y As Double)
            If Plot.UltimoSpazio Is Nothing Then Return (0, 0)
            Return Plot.UltimoSpazio.DaPixel(ultimoMouse.X, ultimoMouse.Y)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Plot.Larghezza = Math.Max(ClientSize.Width, 1)
            Plot.Altezza = Math.Max(ClientSize.Height, 1)
            Plot.Disegna(e.Graphics, Plot.Larghezza, Plot.Altezza)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            ultimoMouse = e.Location
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Right Then RaiseEvent RightClicked(Me, e)
        End Sub
    End Class

End Namespace
