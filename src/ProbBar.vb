' Draws a market's implied probabilities, worked out from each runner's best back and lay prices,
' as a horizontal bar. Assigning the market through btmkt caches the runner count and shortened
' names. OnPaintBackground recomputes the normalised probabilities on every repaint and draws them
' in descending order: for sport ids "7" and "4339" as numbered circles placed along an axis, and
' for other markets as adjacent bar segments. Events from the market call Invalidate, so repaints
' follow book updates and status changes. The two getters return the values kept from the most
' recent paint.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms

Imports System.Net.Mail
Imports MimeKit
Imports System.Web
Imports Betfair.ESAClient.Cache
Imports SyriRen.Betfair
Imports System.ComponentModel
Imports SyriRen.BTEvents

Partial Public Class ProbBar
    Inherits UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' All drawing happens in OnPaintBackground on each Invalidate, so double buffering stops
        ' the control from flickering on frequent book updates.
        DoubleBuffered = True

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Runner count taken from the market catalogue. The arrays below are sized to this value plus
    ''' one and used with indices 1 to this value, leaving index 0 unused.
    ''' </summary>
    Private m_numerorunners As Integer

    ''' <summary>
    ''' WithEvents lets the Handles clauses at the end of the class follow whichever market is
    ''' currently assigned.
    ''' </summary>
    Private WithEvents m_btmk As clsBTMercato

    Public Property btmkt() As clsBTMercato
        Get
            Return m_btmk
        End Get
        Set(value As clsBTMercato)

            m_btmk = value

            If m_btmk IsNot Nothing Then

                m_numerorunners = m_btmk.btMarketcatalogue.runners.Count

                ' ReDim without Preserve discards percentages from a previous market. An array
                ' ReDim'd to (n) has n+1 slots, so runner i sits at index i.
                ReDim percentnormalizzate(m_numerorunners)
                ReDim nomiaccorciati(m_numerorunners)

                For i = 1 To m_numerorunners
                    Dim nomerunner As String = ""
                    nomerunner = m_btmk.btMarketcatalogue.runners(i - 1).runnerName

                    Dim nomerunnerCorretto As String

                    ' With the Italian UI, a name whose lower-cased text contains one of the
                    ' resource strings is replaced by a fixed Italian label. In every other case
                    ' the catalogue name is kept.
                    If modOpzioni.BTOptions.Generale.language = "it" Then

                        If nomerunner.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Casa) Then
                            nomerunnerCorretto = "Altro ris. sq. in casa"
                        ElseIf nomerunner.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Ospite) Then
                            nomerunnerCorretto = "Altro ris. sq. in trasferta"
                        ElseIf nomerunner.ToLower.Contains(My.Resources.RisorseBT.Altro_Ris_Pareggio) Then
                            nomerunnerCorretto = "Altro pareggio"
                        Else
                            nomerunnerCorretto = nomerunner
                        End If

                    Else

                        nomerunnerCorretto = nomerunner

                    End If

                    ' Names are truncated to 15 characters, so a 20-character name keeps its first
                    ' 15. These short names are used wherever the full name does not fit.
                    If nomerunnerCorretto.Length > 15 Then
                        nomerunnerCorretto = Strings.Left(nomerunnerCorretto, 15)
                    End If

                    nomiaccorciati(i) = nomerunnerCorretto
                Next

            End If

        End Set
    End Property

    ''' <summary>
    ''' The index is 1-based, in catalogue order. The value is the normalised probability from the
    ''' last completed paint. It is 0 before any paint, for removed runners, and after a paint that
    ''' threw.
    ''' </summary>
    Public Function getPercentNormalizzata(ibtrB1 As Integer) As Decimal
        Return percentnormalizzate(ibtrB1)
    End Function

    ''' <summary>
    ''' Scales a runner's probability against the largest one, so the favourite gives 1. For
    ''' example, 0.5 and 0.3 give 1 and 0.6. It returns 0 when no paint has produced a positive
    ''' value.
    ''' </summary>
    Public Function getPercentRelativa(ibtrB1 As Integer) As Decimal

        Dim percrel As Decimal

        Dim max As Decimal = 0

        For i = 1 To m_numerorunners
            If percentnormalizzate(i) > max Then
                max = percentnormalizzate(i)
            End If
        Next

        If max > 0 Then
            percrel = percentnormalizzate(ibtrB1) / max
        Else
            percrel = 0
        End If

        Return percrel

    End Function

    Dim nomiaccorciati() As String
    ''' <summary>
    ''' Created in the Load handler and used for vertical percentage text on narrow segments.
    ''' </summary>
    Dim sf_testoverticale As StringFormat

    Dim miofont As New Drawing.Font("Tahoma", 7, FontStyle.Regular, GraphicsUnit.Point)
    Dim m_font9bold As New Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
    Dim miofontpiccolo As New Font("Small", 6, FontStyle.Regular, GraphicsUnit.Point)
    Private percentnormalizzate() As Decimal

    ''' <summary>
    ''' The whole control is painted here instead of in OnPaint. Any exception ends the paint and
    ''' resets the probabilities, so the getters then return zeros.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)

        Try
            Dim wid As Integer = MyBase.ClientRectangle.Width

            ' With no market assigned, nothing is drawn, not even the background.
            If m_btmk Is Nothing Then Exit Sub

            ' For sport ids "7" and "4339" an inset panel with a 10-pixel margin is drawn. It is
            ' green while the market is in play and grey otherwise, and the dark theme picks
            ' darker fills. The circles are later placed inside this panel.
            If m_btmk.idSport = "7" Or m_btmk.idSport = "4339" Then
                e.Graphics.Clear(modOpzioni.temaSelezionato.genericBG)

                If m_btmk.btMarketbook.inplay Then
                    e.Graphics.Clear(modOpzioni.temaSelezionato.genericBG)
                    If GLOB_ISTEMASCURO Then
                        e.Graphics.FillRectangle(Drawing.Brushes.DarkSeaGreen, 10, 10, wid - 20, MyBase.ClientRectangle.Height - 20)
                    Else
                        e.Graphics.FillRectangle(Drawing.Brushes.LightGreen, 10, 10, wid - 20, MyBase.ClientRectangle.Height - 20)
                    End If
                    e.Graphics.DrawRectangle(Pens.Green, 10, 10, wid - 20, MyBase.ClientRectangle.Height - 20)
                Else

                    If GLOB_ISTEMASCURO Then
                        e.Graphics.FillRectangle(Drawing.Brushes.DarkGray, 10, 10, wid - 20, MyBase.ClientRectangle.Height - 20)
                    Else
                        e.Graphics.FillRectangle(Drawing.Brushes.WhiteSmoke, 10, 10, wid - 20, MyBase.ClientRectangle.Height - 20)
                    End If

                    e.Graphics.DrawRectangle(Pens.LightGray, 10, 10, wid - 20, MyBase.ClientRectangle.Height - 20)
                End If
            Else
                e.Graphics.Clear(modOpzioni.temaSelezionato.genericBG)
            End If


            ' Double-line Asian handicap markets get only the background.
            If m_btmk.btMarketcatalogue.description.bettingType = "ASIAN_HANDICAP_DOUBLE_LINE" Then Exit Sub

            If m_btmk.btMarketbook Is Nothing Then Exit Sub


            If m_numerorunners = 0 Then Exit Sub

            Dim tpreq() As Double
            ' Reallocating on each paint zeroes every slot, so removed runners keep probability 0
            ' and no stale value survives.
            ReDim tpreq(m_numerorunners)
            ReDim percentnormalizzate(m_numerorunners)

            ' A suspended or closed market covers the whole control with a message and skips the
            ' probability drawing. For a closed market, the winners are added only when their text
            ' is shorter than 100 characters.
            If m_btmk.btMarketbook.status = MarketStatus.SUSPENDED Then

                Dim myBrush As New SolidBrush(Color.White)
                Dim sd2 As New Rectangle(New Point(0, 0), New Size(wid, Height))
                e.Graphics.FillRectangle(modOpzioni.BRUSHMERCATOSOSPESO, sd2)
                e.Graphics.DrawString(m_btmk.GetTestoSospensione(), m_font9bold, Drawing.Brushes.Black, sd2, GLOB_sf_centrato)
                myBrush.Dispose()
                Exit Sub

            ElseIf m_btmk.btMarketbook.status = MarketStatus.CLOSED Then

                Dim myBrush As New SolidBrush(Color.White)
                Dim sd2 As New Rectangle(New Point(0, 0), New Size(wid, Height))
                e.Graphics.FillRectangle(modOpzioni.BRUSHMERCATOCHIUSO, sd2)
                If m_btmk.GetNomiVincitori.Length < 100 Then
                    e.Graphics.DrawString(m_btmk.getTitoloMercato(False) & " | " & My.Resources.RisorseBT.MERCATO_CHIUSO & " | " & My.Resources.RisorseBT.VINCENTE & " " & m_btmk.GetNomiVincitori, m_font9bold, Drawing.Brushes.Black, sd2, GLOB_sf_centrato)
                Else
                    e.Graphics.DrawString(m_btmk.getTitoloMercato(False) & " | " & My.Resources.RisorseBT.MERCATO_CHIUSO, m_font9bold, Drawing.Brushes.Black, sd2, GLOB_sf_centrato)
                End If
                myBrush.Dispose()
                Exit Sub

            End If

            ' Running sum of inverse prices over the runners that are not removed, used below to
            ' scale the probabilities to a total of 1.
            Dim s As Double = 0

            For i As Integer = 1 To m_numerorunners

                Dim rnnr As clBT_Runner = m_btmk.BTRunner(i)


                ' Removed runners are skipped, so their slots stay 0 and they add nothing to the
                ' sum.
                If m_btmk.btMarketbook.runners(rnnr.idB0SuMarketBook).status <> RunnerStatus.REMOVED Then

                    ' A best lay of 1.01 counts as price 1, so that runner gets the full
                    ' unnormalised weight of 1. A lay of 0 means no lay offer, and the price of
                    ' 1000000 gives that runner almost no weight. A back of 0 means no back offer,
                    ' and the lay price is used. Otherwise the mid price is used;
                    ' back 2.0 and lay 2.2 give 2.1.
                    If Convert.ToDouble(rnnr.BestAvToLay) = 1.01 Then
                        tpreq(i) = 1
                    Else
                        If rnnr.BestAvToLay = 0 Then
                            tpreq(i) = 1000000
                        ElseIf rnnr.BestAvToBack = 0 Then
                            tpreq(i) = Convert.ToDouble(rnnr.BestAvToLay)
                        Else
                            tpreq(i) = Convert.ToDouble((rnnr.BestAvToBack + rnnr.BestAvToLay) / 2)
                        End If

                    End If


                    ' A zero price would make the inverse undefined, so the control shows the
                    ' not-available message instead of a partial bar.
                    If tpreq(i) = 0 Then

                        Dim sd2 As New Rectangle(New Point(0, 0), New Size(wid, Height))
                        e.Graphics.FillRectangle(modOpzioni.temaSelezionato.brush_listvwlighterBG, sd2)
                        e.Graphics.DrawString(My.Resources.RisorseBT.Prob_Bar_NC, miofont, modOpzioni.temaSelezionato.brush_genericFG, sd2, GLOB_sf_centrato)
                        Exit Sub

                    End If

                    ' The inverse price is the raw implied probability. For example, a mid price
                    ' of 2.0 gives 0.5 and a lay-only price of 4.0 gives 0.25.
                    percentnormalizzate(i) = 1 / tpreq(i)

                    s = s + percentnormalizzate(i)


                End If

                rnnr = Nothing

            Next

            ' Dividing by the sum makes the figures add to 1. With the example above, s = 0.75, so
            ' the runners get 0.667 and 0.333.
            For i As Integer = 1 To m_numerorunners

                If m_btmk.btMarketbook.runners(m_btmk.BTRunner(i).idB0SuMarketBook).status <> RunnerStatus.REMOVED Then
                    percentnormalizzate(i) = percentnormalizzate(i) / s
                End If

            Next

            Dim XStart As Integer = 0

            Dim maxbar As Integer = m_numerorunners

            ' Working copy used to pick runners from the highest probability down. Each pick is
            ' set to -1 so the next scan finds the next largest. Because the test is >=, a tie
            ' goes to the later index, and removed runners (0) come last.
            Dim percentCopy() As Decimal
            ReDim percentCopy(m_numerorunners)

            Array.Copy(percentnormalizzate, percentCopy, percentnormalizzate.Length)

            ' Horizontal position of the previously drawn circle, starting at the full width.
            ' Circles are drawn in descending probability, so each later one sits further left,
            ' and its label uses the gap up to this position.
            Dim oldpixel As Decimal = wid

            For y As Integer = 1 To m_numerorunners

                Dim max As Decimal = 0

                Dim qualepercmax As Integer

                For i As Integer = 1 To m_numerorunners
                    If percentCopy(i) >= max Then
                        max = percentCopy(i)
                        qualepercmax = i
                    End If
                Next

                percentCopy(qualepercmax) = -1

                If m_btmk.idSport = "7" Or m_btmk.idSport = "4339" Then
                    If btmkt.btMarketbook.runners(btmkt.BTRunner(qualepercmax).idB0SuMarketBook).status <> RunnerStatus.REMOVED Then
                        ' The circle position is the probability times the inner width. For
                        ' example, width 420 and probability 0.25 give round(400 × 0.25) = 100.
                        ' The left edge of the 20-pixel circle then lands at X, and the circle is
                        ' centred vertically.
                        Dim X = Convert.ToInt32(Math.Round(Decimal.Multiply(CDec(wid - 20), CDec(percentnormalizzate(qualepercmax))), 0))

                        Dim EllE As New Rectangle
                        EllE.X = 10 + X - 10

                        EllE.Height = 20
                        EllE.Width = 20
                        EllE.Y = MyBase.ClientRectangle.Height / 2 - 10

                        Dim myBrush As LinearGradientBrush
                        Dim CC As Color
                        ' The option colour table is used only when both the runner index and the
                        ' runner count are at most 45. Otherwise the circle is light grey. A
                        ' runner-specific background brush overrides the table colour.
                        If qualepercmax <= 45 And m_numerorunners <= 45 Then

                            CC = modOpzioni.BTOptions.Colori.ColoriSel(qualepercmax)
                            If Not m_btmk.BTRunner(qualepercmax).SCN_Sfondo Is Nothing Then CC = ColoreDaBrush(m_btmk.BTRunner(qualepercmax).SCN_Sfondo)

                        Else
                            CC = Drawing.Color.LightGray
                        End If

                        myBrush = New LinearGradientBrush(EllE, CC, ControlPaint.Light(CC, 0.7), LinearGradientMode.ForwardDiagonal)

                        e.Graphics.FillEllipse(myBrush, EllE)
                        myBrush.Dispose()

                        If Not m_btmk.BTRunner(qualepercmax).SCN_Bordo Is Nothing Then
                            e.Graphics.DrawEllipse(m_btmk.BTRunner(qualepercmax).SCN_Bordo, EllE)
                        Else
                            e.Graphics.DrawEllipse(Pens.Black, EllE)
                        End If


                        Dim brushTesto As New SolidBrush(modMain.IdealTextColor(CC))
                        ' The circle shows the cloth number from the catalogue metadata when it is
                        ' present and not empty. Otherwise it shows the runner's 1-based index.
                        If Not btmkt.btMarketcatalogue.runners(btmkt.BTRunner(qualepercmax).idB0SuMarketCat).metadata Is Nothing Then

                            If btmkt.btMarketcatalogue.runners(btmkt.BTRunner(qualepercmax).idB0SuMarketCat).metadata.CLOTH_NUMBER <> "" Then
                                e.Graphics.DrawString(CStr(btmkt.btMarketcatalogue.runners(btmkt.BTRunner(qualepercmax).idB0SuMarketCat).metadata.CLOTH_NUMBER), miofont, brushTesto, EllE, GLOB_sf_centrato)

                            Else

                                e.Graphics.DrawString(CStr(qualepercmax.ToString), miofont, brushTesto, EllE, GLOB_sf_centrato)

                            End If
                        Else
                            e.Graphics.DrawString(CStr(qualepercmax.ToString), miofont, brushTesto, EllE, GLOB_sf_centrato)

                        End If
                        brushTesto.Dispose()

                        ' The favourite's name is always drawn. A later name is drawn only when
                        ' the gap to the previous circle leaves more than 60 pixels. For example,
                        ' oldpixel 300 and X 200 leave 300 − 200 − 25 = 75, so a 75-pixel-wide
                        ' label is drawn to the right of the circle.
                        If y = 1 Or (oldpixel - X - 25 > 60) Then

                            Dim oldc As New Rectangle
                            oldc.X = EllE.X + 20 + 5
                            oldc.Y = EllE.Y
                            oldc.Height = 20
                            oldc.Width = oldpixel - X - 20 - 5

                            e.Graphics.DrawString(nomiaccorciati(qualepercmax), miofont, Brushes.Black, oldc, GLOB_sf_centrosx)

                        End If

                        oldpixel = X

                    End If

                Else
                    ' Segment width is the full width times the probability. For example, width
                    ' 400 and 0.333 give 133. Segments are laid left to right in descending order,
                    ' and XStart accumulates their widths.
                    Dim bw = Convert.ToInt32(Math.Round(Decimal.Multiply(CDec(wid), CDec(percentnormalizzate(qualepercmax))), 0))
                    Dim c As New Rectangle(New Point(XStart + 1, 1), New Size(bw - 2, Height - 2))

                    ' A segment 2 pixels wide or less gets no fill, since the inner rectangle
                    ' would be empty. Its outline is still drawn.
                    If bw - 2 > 0 Then
                        Dim mybrush As New LinearGradientBrush(c, modOpzioni.GetColoreSelezione(qualepercmax), ControlPaint.Light(modOpzioni.GetColoreSelezione(qualepercmax), 0.7), LinearGradientMode.ForwardDiagonal)
                        e.Graphics.FillRectangle(mybrush, c)
                        mybrush.Dispose()
                    End If

                    If GLOB_ISTEMASCURO Then
                        e.Graphics.DrawRectangle(Pens.LightGray, c)
                    Else
                        e.Graphics.DrawRectangle(Pens.DarkGray, c)

                    End If

                    XStart = XStart + bw

                    ' The full name and percentage are used when the name fits. Otherwise the text
                    ' steps down by width: the short name in the normal font above 100 pixels, the
                    ' short name in the small font above 50, only a vertical percentage above 10,
                    ' and no text at 10 or less.
                    Dim mysize As Size = TextRenderer.MeasureText(m_btmk.btMarketcatalogue.runners(qualepercmax - 1).runnerName, miofont)
                    If mysize.Width < c.Width Then
                        e.Graphics.DrawString(m_btmk.btMarketcatalogue.runners(qualepercmax - 1).runnerName & vbNewLine & FormatNumber(CStr(percentnormalizzate(qualepercmax) * 100), 1) & " %", miofont, Brushes.Black, c, GLOB_sf_centrato)

                    Else

                        If bw > 100 Then
                            e.Graphics.DrawString(nomiaccorciati(qualepercmax) & vbNewLine & FormatNumber(CStr(percentnormalizzate(qualepercmax) * 100), 1) & " %", miofont, Brushes.Black, c, GLOB_sf_centrato)

                        ElseIf bw > 50 Then
                            e.Graphics.DrawString(nomiaccorciati(qualepercmax) & vbNewLine & FormatNumber(CStr(percentnormalizzate(qualepercmax) * 100), 1) & " %", miofontpiccolo, Brushes.Black, c, GLOB_sf_centrato)
                        ElseIf bw > 10 Then
                            e.Graphics.DrawString(FormatNumber(CStr(percentnormalizzate(qualepercmax) * 100), 1) & " %", miofontpiccolo, Brushes.Black, c, sf_testoverticale)
                        End If

                    End If
                End If

            Next

            ' Raises the Paint event for any subscribers after the custom drawing.
            MyBase.OnPaint(e)

        Catch ex As Exception
            ' Clears every probability so the getters never expose a half-computed set.
            ReDim percentnormalizzate(m_numerorunners)
        End Try

    End Sub

    ''' <summary>
    ''' Each processed book triggers a repaint, which recomputes the probabilities from the new
    ''' prices.
    ''' </summary>
    Private Sub m_btmk_ElaboratoBook(ByRef sender As Object) Handles m_btmk.ElaboratoBook
        Invalidate()
    End Sub

    ''' <summary>
    ''' The vertical format exists only from Load onward. Before that, sf_testoverticale is Nothing.
    ''' </summary>
    Private Sub ProbBar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        sf_testoverticale = New StringFormat
        sf_testoverticale.Alignment = StringAlignment.Center
        sf_testoverticale.LineAlignment = StringAlignment.Center
        sf_testoverticale.FormatFlags = StringFormatFlags.DirectionVertical
    End Sub

    ''' <summary>
    ''' Opening, closing and suspending all change which branch OnPaintBackground takes, so each one
    ''' forces a repaint.
    ''' </summary>
    Private Sub m_btmk_DivieneAperto(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_btmk.DivieneAperto
        Invalidate()
    End Sub

    Private Sub m_btmk_DivieneChiuso(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_btmk.DivieneChiuso
        Invalidate()
    End Sub

    Private Sub m_btmk_DivieneSospeso(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_btmk.DivieneSospeso
        Invalidate()
    End Sub

End Class
