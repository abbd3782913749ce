Public Class NoScrollTableLayoutPanel
    Inherits TableLayoutPanel

    ''' <summary>
    ''' Handled stops the wheel from scrolling the panel, and skipping the base also skips
    ''' MouseWheel handlers.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        ' Bets per ricezione segnali, blocca le colonne di bets in modo tale che 
        ' non si spostino mentre vengono colorate di verde o rosso (se vanno a buon fine)
        DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub

End Class
