' Casella di testo con il testo di suggerimento (PlaceholderText) che la TextBox di .NET Framework
' 4.8 non ha: il suggerimento si vede in grigio finché la casella è vuota e senza fuoco.
Public Class ctlTextBoxSuggerimento
    Inherits TextBox

    Private m_suggerimento As String = ""

    Public Property PlaceholderText As String
        Get
            Return m_suggerimento
        End Get
        Set(value As String)
            m_suggerimento = If(value, "")
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        'WM_PAINT: il suggerimento si disegna sopra la casella vuota
        If m.Msg = &HF AndAlso TextLength = 0 AndAlso m_suggerimento.Length > 0 AndAlso Not Focused Then
            Using g As Graphics = CreateGraphics()
                TextRenderer.DrawText(g, m_suggerimento, Font, ClientRectangle, SystemColors.GrayText, BackColor, TextFormatFlags.Left Or TextFormatFlags.Top)
            End Using
        End If
    End Sub

End Class
