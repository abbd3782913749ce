''' <summary>
''' Draws a flat button that shows one or two decimal amounts as currency text in place of the
''' normal caption. Setting either amount or the second-amount switch invalidates the control, and
''' OnPaint then rebuilds the whole face. The background is shaded by mouse state, a border is
''' drawn, and the button's Width is reset to fit the formatted text. With both amounts on, the text
''' is split into three measured ranges (first amount, separator, second amount), each drawn with
''' its own brush. Any paint exception is logged rather than raised.
''' </summary>
Public Class ctlBTMultiColourButton
    Inherits Button
    Private m_valore1 As Decimal = 0
    Private m_valore2 As Decimal = 0
    Private m_valore2attivo As Boolean

    Public separatore As String = " » "


    Public Sub New()
        SuspendLayout()
        BackColor = SystemColors.ButtonFace

        FlatAppearance.BorderColor = Color.DarkGray
        FlatStyle = FlatStyle.Flat
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Valore 1 da visualizzare
    ''' </summary>
    Public Property valore1 As Decimal
        Get
            Return m_valore1
        End Get
        Set(value As Decimal)
            m_valore1 = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Valore 2 eventuale da visualizzare
    ''' </summary>
    Public Property valore2 As Decimal
        Get
            Return m_valore2
        End Get
        Set(value As Decimal)
            m_valore2 = value
            Me.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' Attiva o meno la visualizzazione del valore 2 nel bottone
    ''' </summary>
    Public Property valore2attivo As Boolean
        Get
            Return m_valore2attivo
        End Get
        Set(value As Boolean)
            m_valore2attivo = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Paints every layer itself over the base output, so the base caption and colours are covered
    ''' by the Clear calls below.
    ''' </summary>
    Protected Overrides Sub OnPaint(pe As PaintEventArgs)
        Try

            MyBase.OnPaint(pe)
            Dim stringFormat1 As New StringFormat With {
                        .Alignment = StringAlignment.Center,
                        .LineAlignment = StringAlignment.Center
                   }

            ' Mouse state is read at paint time: the pressed left button gets brightness factor
            ' 0.6, hover alone gets 0.3, and outside the control the plain BackColor is used.
            If Me.ClientRectangle.Contains(Me.PointToClient(MousePosition)) Then
                If MouseButtons = MouseButtons.Left Then
                    Dim c2 As Color = ChangeColorBrightness(Me.BackColor, 0.6D)
                    pe.Graphics.Clear(c2)

                Else
                    Dim c2 As Color = ChangeColorBrightness(Me.BackColor, 0.3D)
                    pe.Graphics.Clear(c2)
                End If
            Else
                pe.Graphics.Clear(Me.BackColor)
            End If

            ' Width-1 and Height-1 keep the right and bottom border lines inside the client area.
            Dim r As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)

            Using borderPen As New Pen(Me.FlatAppearance.BorderColor)
                pe.Graphics.DrawRectangle(borderPen, r)
            End Using
            ' Both amounts use the "C2" format of BTNUMBERFORMAT, so each shows the currency
            ' symbol and two decimals.
            If m_valore2attivo Then
                Dim s1 As String = m_valore1.ToString("C2", BTNUMBERFORMAT)
                Dim s2 As String = m_valore2.ToString("C2", BTNUMBERFORMAT)

                Dim measure1 As Size
                Using boldFont As New Font(Me.Font, FontStyle.Bold)
                    measure1 = TextRenderer.MeasureText(s1 & separatore & s2, boldFont)
                End Using
                ' The button resizes itself on every paint to the bold measurement of the full
                ' string plus 10 pixels.
                Me.Width = measure1.Width + 10
                ' Three ranges cover the combined string end to end; with a 5-character first
                ' amount and the default 3-character separator they are (0,5), (5,3) and (8,
                ' length of the second amount).
                Dim cr(2) As CharacterRange
                cr(0) = New CharacterRange(0, s1.Length)
                cr(1) = New CharacterRange(s1.Length, separatore.Length)
                cr(2) = New CharacterRange(s1.Length + separatore.Length, s2.Length)

                stringFormat1.SetMeasurableCharacterRanges(cr)

                Dim rg1() As Region
                Using boldFont As New Font(Me.Font, FontStyle.Bold)
                    rg1 = pe.Graphics.MeasureCharacterRanges(s1 & separatore & s2, boldFont, New RectangleF(0, 0, Me.Width, Me.Height), stringFormat1)
                End Using

                ' Each range's bounds become the drawing box for that part, widened by 6 pixels
                ' first.
                Dim rectF1 As RectangleF = rg1(0).GetBounds(pe.Graphics)
                rectF1.Width += 6
                pe.Graphics.DrawString(s1, Me.Font, getBrushFromDecimal(m_valore1, False), rectF1, stringFormat1)

                Dim rectF2 As RectangleF = rg1(1).GetBounds(pe.Graphics)
                rectF2.Width += 6

                ' Only the separator uses ForeColor, while the amounts take brushes picked from
                ' their own values.
                Using sepBrush As New SolidBrush(Me.ForeColor)
                    pe.Graphics.DrawString(separatore, Me.Font, sepBrush, rectF2, stringFormat1)
                End Using

                Dim rectF3 As RectangleF = rg1(2).GetBounds(pe.Graphics)
                rectF3.Width += 6
                pe.Graphics.DrawString(s2, Me.Font, getBrushFromDecimal(m_valore2, False), rectF3, stringFormat1)

            Else
                ' Single-amount mode draws nothing beyond the background and border when
                ' BTNUMBERFORMAT is Nothing, and the width is left unchanged in that case.
                Dim s1 As String = " "

                If BTNUMBERFORMAT IsNot Nothing Then
                    s1 = m_valore1.ToString("C2", BTNUMBERFORMAT)
                    Using boldFont As New Font(Me.Font, FontStyle.Bold)
                        Dim measure1 As Size = TextRenderer.MeasureText(s1, boldFont)
                        Me.Width = measure1.Width + 15
                        pe.Graphics.DrawString(s1, boldFont, getBrushFromDecimal(m_valore1, False), Me.ClientRectangle, stringFormat1)
                    End Using
                End If

            End If


        Catch ex As Exception
            ' Errors are passed to RegistraErroreVB with the current method, so a failed paint
            ' does not propagate to the form.
            RegistraErroreVB(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try


    End Sub


End Class
