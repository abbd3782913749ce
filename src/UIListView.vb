' ListView delle liste eventi e mercati (frmEventi): disegno con doppio buffer, così gli
' aggiornamenti frequenti dei risultati non fanno sfarfallare le righe, e i colori delle intestazioni
' di gruppo e del separatore scelti dal tema (le intestazioni sono disegnate dalla piattaforma).
Public Class UIListView
    Inherits ListView

    Public _groupHeadingBackColor As Color
    Public _groupHeadingForeColor As Color
    Public _separatorColor As Color

    ''' <summary>
    ''' Le immagini (bandiere) per le intestazioni di gruppo.
    ''' </summary>
    Public Property GroupImageList As ImageList

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

End Class
