' Striscia che ospita il video/animazione nel contenitore video della finestra principale.
' videoAGGIUNTO diventa True quando la striscia è stata aggiunta e creata, cioè pronta a mostrarlo.
Public Class BTSTRIP
    Inherits ToolStrip

    Public videoAGGIUNTO As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        videoAGGIUNTO = True
    End Sub

End Class
