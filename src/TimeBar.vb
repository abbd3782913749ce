' Draws a football match timeline as a user control: two half bars, plus two extra-time bars when
' needed, stretched to fit stoppage time, with a progress fill for the current minute and small
' icons for match events. Callers set the match state through the properties and hand over events
' with setEventi. Every property setter forces a synchronous repaint, while setEventi waits for
' the next one. OnPaint derives a pixels-per-minute scale from the width, lays out the bars, fills
' progress, then places icons and records their positions in a tooltip list that the MouseMove
' handler hit-tests. Pens and fonts are created on Load and released on Disposed.
Imports ScottPlot.Drawing.Colormaps

Public Class TimeBar
    ''' <summary>
    ''' Hit target for a tooltip: x and y are the top-left of a LATOICONA-sized square checked by
    ''' TimeBar_MouseMove, and testo is the text it shows.
    ''' </summary>
    Private Class clTooltipEvento
        Public x As Integer
        Public y As Integer
        Public testo As String
    End Class
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DoubleBuffered = True


    End Sub
    ''' <summary>
    ''' Rebuilt from scratch on each paint that draws the bars, so it only ever holds the icons
    ''' currently on screen.
    ''' </summary>
    Private listatooltips As List(Of clTooltipEvento)
    Private m_eventi As List(Of EventoNelTempo)
    ''' <summary>
    ''' Minute used for the progress fill, which stays at 45 or 90 while the stoppage is running.
    ''' m_minutovero is the real minute, so the gap between the two gives the length of the live
    ''' stoppage.
    ''' </summary>
    Private m_minutobarra As Integer
    Private m_minutovero As Integer
    Private m_tempopartita As Integer '0 pre match, 1 1t, 2 2t, 3 termiinata dopo 90, 4 in rinvio a data da definire, 5 1t extra, 6 tt extra, 7 sospesa, 8  second tempo exxtra, 9 finita dopo cdr
    Private COLOREBORDOBARRATEMPI As Pen = Pens.DarkGray
    Const LATOICONA = 12
    Const BORDOX = 10
    ''' <summary>
    ''' Horizontal gap between the first and second half bars; the half-time result string is
    ''' centred inside this gap.
    ''' </summary>
    Const SPAZIOTRATEMPI = 70
    ''' <summary>
    ''' Gap that separates the second half from the first extra period, and the two extra periods
    ''' from each other.
    ''' </summary>
    Const SPAZIOTRABARREET = 10
    Const ALTEZZABARRA = 10
    Private m_risultato1t As String = ""
    Private m_pennatratt As Pen
    Private m_pennariqrisultato As Pen
    Private m_fontRIS1T As Font
    Private m_fontMSG As Font

    ''' <summary>
    ''' Called from TimeBar_Load, so these objects exist only after the control has loaded; OnPaint
    ''' draws with them.
    ''' </summary>
    Private Sub initializeGraphicResources()
        m_pennatratt = New Pen(Brushes.Black) With {.Width = 1, .DashStyle = Drawing2D.DashStyle.Dot}
        m_pennariqrisultato = New Pen(Color.LightSteelBlue, 2)
        m_fontRIS1T = New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)
        m_fontMSG = New Font("Segoe UI", 12, FontStyle.Bold, GraphicsUnit.Point)
    End Sub

    ''' <summary>
    ''' Each object is disposed and set to Nothing, so a second call does nothing.
    ''' </summary>
    Private Sub disposeGraphicResources()

        If m_pennatratt IsNot Nothing Then
            m_pennatratt.Dispose()
            m_pennatratt = Nothing
        End If
        If m_pennariqrisultato IsNot Nothing Then
            m_pennariqrisultato.Dispose()
            m_pennariqrisultato = Nothing
        End If
        If m_fontRIS1T IsNot Nothing Then
            m_fontRIS1T.Dispose()
            m_fontRIS1T = Nothing
        End If
        If m_fontMSG IsNot Nothing Then
            m_fontMSG.Dispose()
            m_fontMSG = Nothing
        End If

    End Sub
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Try
            ' Suspended (7) and finished-after-penalties (9) show only a centred status message
            ' instead of the bars.
            If tempopartita = 7 Then
                e.Graphics.DrawString(My.Resources.RisorseBT.RIS_Match_Status_P, m_fontMSG, temaSelezionato.brush_genericFG, Me.ClientRectangle, GLOB_sf_centrato)
            ElseIf tempopartita = 9 Then
                e.Graphics.DrawString(My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR, m_fontMSG, temaSelezionato.brush_genericFG, Me.ClientRectangle, GLOB_sf_centrato)
            Else
                ' Per-minute counters, one array per half and per side, counting icons already
                ' placed at the same minute so that later ones can be offset. The index is tempo +
                ' tempoextra; the first-half arrays hold indexes 0 to 100 and the rest 0 to 200.
                ' An index outside that range raises an exception, which ends this paint inside
                ' the Catch.
                Dim Goal1th(100) As Integer
                Dim Goal1ta(100) As Integer
                Dim Goal2th(200) As Integer
                Dim Goal2ta(200) As Integer
                Dim Goal1extrath(200) As Integer
                Dim Goal1extrata(200) As Integer
                Dim Goal2extrath(200) As Integer
                Dim Goal2extrata(200) As Integer
                Dim yicone As Integer
                Dim yrif1t, yrif2t, yrif1textra, yrif2textra As Integer
                Dim px1t As Decimal
                Dim px1t_45 As Integer
                Dim px1t_15 As Integer
                Dim x2t As Integer
                Dim x1textra As Integer
                Dim x2textra As Integer
                Dim Brush_est_tempi_primarrasupvis As Brush
                Dim barre_extra1tvis As Integer
                Dim barre_extra2tvis As Integer

                ' Vertical top of every bar, which centres the 10 px bar in the control height.
                yrif1t = CInt((Me.Height - ALTEZZABARRA) / 2)
                listatooltips = New List(Of clTooltipEvento)
                Dim extratempo1tmp As Integer = 0
                Dim extratempo2tmp As Integer = 0
                ' A stoppage still in progress counts as extra minutes: for example, with the live
                ' first half frozen at 45 and a real minute of 48, it adds 3. Only one of the two
                ' halves can get this, because of the ElseIf.
                If m_tempopartita = 1 And m_minutobarra = 45 And m_minutovero > 45 Then
                    extratempo1tmp = m_minutovero - 45
                ElseIf m_tempopartita = 2 And m_minutobarra = 90 And m_minutovero > 90 Then
                    extratempo2tmp = m_minutovero - 90
                End If

                If m_eventi IsNot Nothing Then
                    For Each ev As EventoNelTempo In m_eventi
                        ' Events logged as 45+n or 90+n widen the matching stoppage to n when n is
                        ' larger than the live value, so the bar always has room for the latest
                        ' stoppage event.
                        If ev.tempo = 90 And ev.tempoextra > extratempo2tmp Then
                            extratempo2tmp = ev.tempoextra
                        ElseIf ev.tempo = 45 And ev.tempoextra > extratempo1tmp Then
                            extratempo1tmp = ev.tempoextra
                        End If
                    Next
                End If
                ' Extra-time states reserve two more BORDOX gaps and spread 120 minutes plus
                ' stoppages over the width; the others spread 90 plus stoppages.
                If m_tempopartita = 5 Or m_tempopartita = 6 Or m_tempopartita = 8 Then 'extra
                    barre_extra1tvis = Me.ClientSize.Width - BORDOX * 2 - SPAZIOTRATEMPI - BORDOX * 2
                    ' Example: a 510 px width with no stoppage gives 400 / 120 ≈ 3.33 px per
                    ' minute, so each 15-minute extra bar is 50 px.
                    px1t = barre_extra1tvis / (120 + extratempo1tmp + extratempo2tmp) ' CDec(calc.image) per la parte visibile
                Else
                    barre_extra1tvis = Me.ClientSize.Width - BORDOX * 2 - SPAZIOTRATEMPI
                    ' Example: a 493 px width with 3 first-half stoppage minutes gives 403 / 93 ≈
                    ' 4.33 px per minute. That makes px1t_45 = 195, and the stoppage part
                    ' CInt(13.0) = 13 px.
                    px1t = barre_extra1tvis / (90 + extratempo1tmp + extratempo2tmp) ' CDec(calc.image) per la parte visibile
                End If

                ' Regular half and extra-period widths are rounded once here and reused for the
                ' fills and borders, so bars of the same kind line up exactly.
                px1t_45 = CType(px1t * 45, Integer)
                px1t_15 = CType(px1t * 15, Integer)
                ' With no theme selected the background falls back to white; other theme-dependent
                ' draws below still read temaSelezionato.
                If temaSelezionato Is Nothing Then
                    e.Graphics.Clear(Color.White)
                Else
                    e.Graphics.Clear(temaSelezionato.genericBG)
                End If

                ' A postponed match colours the stoppage area slate grey; every other state uses
                ' the light orange shade.
                If m_tempopartita = 4 Then 'rinvio a data da definire
                    Brush_est_tempi_primarrasupvis = Brushes.SlateGray
                Else
                    Brush_est_tempi_primarrasupvis = Brushes.NavajoWhite
                End If

                ' The orange fill spans the regular half plus its stoppage. The WhiteSmoke fill on
                ' the next line covers the first 45 minutes, so orange shows only on the stoppage
                ' tail.
                e.Graphics.FillRectangle(Brush_est_tempi_primarrasupvis, BORDOX, yrif1t, (px1t_45 + CInt(px1t * extratempo1tmp)), ALTEZZABARRA) 'riempio la parte arancio del 1tempo totale
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, BORDOX, yrif1t, px1t_45, ALTEZZABARRA)

                ' Second-half bar starts after the first half, its stoppage and the fixed gap. In
                ' the 493 px example this is 10 + 195 + 13 + 70 = 288.
                x2t = BORDOX + px1t_45 + (CInt(px1t * extratempo1tmp)) + SPAZIOTRATEMPI 'x INIZIO BARRETTA 2 TEMPO

                e.Graphics.FillRectangle(Brush_est_tempi_primarrasupvis, x2t, yrif1t, (px1t_45 + CInt(px1t * extratempo2tmp)), ALTEZZABARRA) 'riempio la parte arancio del 2tempo totale
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, x2t, yrif1t, px1t_45, ALTEZZABARRA)

                If m_tempopartita = 5 Or m_tempopartita = 6 Or m_tempopartita = 8 Then
                    ' First extra period starts one BORDOX after the end of the second half's
                    ' stoppage.
                    x1textra = BORDOX + px1t_45 * 2 + SPAZIOTRATEMPI + CInt(px1t * extratempo1tmp) + CInt(px1t * extratempo2tmp) + BORDOX
                    e.Graphics.FillRectangle(Brushes.NavajoWhite, x1textra, yrif1t, px1t_15, ALTEZZABARRA)
                    e.Graphics.FillRectangle(Brushes.WhiteSmoke, x1textra, yrif1t, px1t_15, ALTEZZABARRA)
                    x2textra = x1textra + px1t_15 + BORDOX    'SPAZIO TRA I TEMPI SUPPLEMENTARI
                    e.Graphics.FillRectangle(Brushes.NavajoWhite, x2textra, yrif1t, px1t_15, 10)
                    e.Graphics.FillRectangle(Brushes.WhiteSmoke, x2textra, yrif1t, px1t_15, 10)

                End If
                ' The half-time score is written centred in the gap between the two half bars,
                ' starting right at the end of the first half's stoppage.
                If m_risultato1t.Length > 0 Then
                    Dim rettprefine1t As Rectangle = New Rectangle(New Point(BORDOX + px1t_45 + CInt(px1t * extratempo1tmp), yrif1t + 2), New Size(SPAZIOTRATEMPI, 10))

                    ' Reference comparison with the standard theme picks dark magenta text; any
                    ' other theme gets light text.
                    If temaSelezionato Is temaStandard Then
                        e.Graphics.DrawString(m_risultato1t, m_fontRIS1T, Brushes.DarkMagenta, rettprefine1t, GLOB_sf_centrato)
                    Else
                        e.Graphics.DrawString(m_risultato1t, m_fontRIS1T, Brushes.WhiteSmoke, rettprefine1t, GLOB_sf_centrato)

                    End If
                    ' Tooltip for the score uses the horizontal centre of the gap as its left
                    ' edge, so its hit square reaches 12 px to the right of the centre.
                    Dim eventopt As New clTooltipEvento() With {
                            .x = rettprefine1t.X + CType(rettprefine1t.Width / 2, Integer),
                            .y = rettprefine1t.Y,
                            .testo = My.Resources.RisorseBT.RIS_Match_Status_Fine1T
                            }
                    listatooltips.Add(eventopt)

                    ' For a finished match the score is framed: the 70×10 rectangle grows to
                    ' 58×20, moved 6 px right and 6 px up, leaving a 6 px margin on each side of
                    ' the gap.
                    If m_tempopartita = 3 Then 'se e' terminata disegno riquadro risultato 1 tempo
                        rettprefine1t.Y -= 6
                        rettprefine1t.Height += 10
                        rettprefine1t.X += 6
                        rettprefine1t.Width -= LATOICONA
                        e.Graphics.DrawRectangle(m_pennariqrisultato, rettprefine1t)
                    End If
                End If

                Dim glb_1t As Drawing2D.LinearGradientBrush
                ' One vertical gradient brush serves every progress fill. Its rectangle only sets
                ' the gradient geometry, and because the mode is vertical, the same brush works at
                ' any x.
                glb_1t = New Drawing2D.LinearGradientBrush(New Rectangle() With {.X = 10, .Width = px1t_45, .Y = yrif1t, .Height = ALTEZZABARRA}, color1:=Color.LightSteelBlue, ControlPaint.Light(Color.LightSteelBlue, 0.99), Drawing2D.LinearGradientMode.Vertical)
                Dim e1tvis As Integer
                If m_tempopartita = 1 Then 'solo primo tempo

                    ' Live first half: progress is minutobarra/45 of the regular bar. Example:
                    ' minute 30 with px1t_45 = 195 fills CType(130.0) = 130 px. Stoppage is never
                    ' filled.
                    e1tvis = CType((m_minutobarra / 45) * px1t_45, Integer)
                    e.Graphics.FillRectangle(glb_1t, BORDOX, yrif1t, e1tvis, ALTEZZABARRA)

                ElseIf m_tempopartita = 2 Then 'secondo tempo

                    e.Graphics.FillRectangle(glb_1t, BORDOX, yrif1t, px1t_45, ALTEZZABARRA)
                    ' Live second half measures from minute 45: at minute 60 with px1t_45 = 195 it
                    ' fills 15/45 × 195 = 65 px of the second bar.
                    e1tvis = CInt(((m_minutobarra - 45) / 45) * px1t_45)
                    e.Graphics.FillRectangle(glb_1t, x2t, yrif1t, e1tvis, ALTEZZABARRA)
                ElseIf m_tempopartita = 3 Then ' terminata
                    e.Graphics.FillRectangle(glb_1t, BORDOX, yrif1t, px1t_45, ALTEZZABARRA)
                ElseIf m_tempopartita = 5 Then 'extra 1 t
                    e.Graphics.FillRectangle(glb_1t, BORDOX, yrif1t, px1t_45, ALTEZZABARRA)
                    e.Graphics.FillRectangle(glb_1t, x2t, yrif1t, px1t_45, ALTEZZABARRA)
                    ' First extra period measures from minute 90 over 15 minutes: minute 100 fills
                    ' 10/15 of px1t_15.
                    e1tvis = CInt(((m_minutobarra - 90) / 15) * px1t_15)
                    e.Graphics.FillRectangle(glb_1t, x1textra, yrif1t, e1tvis, ALTEZZABARRA)

                ElseIf m_tempopartita = 6 Then 'extra 2 tempo
                    ' State 6 fills both halves and the first extra period in full and draws no
                    ' partial progress in the second period.
                    e.Graphics.FillRectangle(glb_1t, BORDOX, yrif1t, px1t_45, ALTEZZABARRA)
                    e.Graphics.FillRectangle(glb_1t, x2t, yrif1t, px1t_45, ALTEZZABARRA)
                    e.Graphics.FillRectangle(glb_1t, x1textra, yrif1t, px1t_15, ALTEZZABARRA)
                ElseIf m_tempopartita = 8 Then 'extra 2 tempo
                    e.Graphics.FillRectangle(glb_1t, BORDOX, yrif1t, px1t_45, ALTEZZABARRA)
                    e.Graphics.FillRectangle(glb_1t, x2t, yrif1t, px1t_45, ALTEZZABARRA)
                    e.Graphics.FillRectangle(glb_1t, x1textra, yrif1t, px1t_15, ALTEZZABARRA)
                    ' Second extra period measures from minute 105 over 15 minutes.
                    e1tvis = CInt(((m_minutobarra - 105) / 15) * px1t_15)
                    e.Graphics.FillRectangle(glb_1t, x2textra, yrif1t, e1tvis, ALTEZZABARRA)
                ElseIf m_tempopartita = 4 Then 'rinvio data da def
                    e.Graphics.FillRectangle(Brushes.LightGray, BORDOX, yrif1t, px1t_45, ALTEZZABARRA)
                    e.Graphics.FillRectangle(Brushes.LightGray, x2t, yrif1t, px1t_45, ALTEZZABARRA)
                End If
                ' The brush is created on every paint, so it is disposed here once all fills are
                ' done.
                glb_1t.Dispose()

                ' Dotted outline covers the whole half including stoppage; the solid grey outline
                ' on the next line frames only the regular 45 minutes.
                e.Graphics.DrawRectangle(m_pennatratt, BORDOX, yrif1t, px1t_45 + CType(px1t * extratempo1tmp, Integer), ALTEZZABARRA)
                e.Graphics.DrawRectangle(COLOREBORDOBARRATEMPI, BORDOX, yrif1t, px1t_45, ALTEZZABARRA)

                e.Graphics.DrawRectangle(m_pennatratt, x2t, yrif1t, px1t_45 + CType(px1t * extratempo2tmp, Integer), ALTEZZABARRA)
                ' Same x as x2t, recomputed from its parts.
                e.Graphics.DrawRectangle(COLOREBORDOBARRATEMPI, BORDOX + px1t_45 + SPAZIOTRATEMPI + CInt(px1t * extratempo1tmp), yrif1t, px1t_45, ALTEZZABARRA)
                If m_tempopartita = 5 Or m_tempopartita = 6 Or m_tempopartita = 8 Then
                    e.Graphics.DrawRectangle(COLOREBORDOBARRATEMPI, x1textra, yrif1t, px1t_15, ALTEZZABARRA)
                    e.Graphics.DrawRectangle(COLOREBORDOBARRATEMPI, x2textra, yrif1t, px1t_15, ALTEZZABARRA)
                End If

                If m_eventi IsNot Nothing Then

                    For Each ev As EventoNelTempo In m_eventi
                        ' An event is drawn only when its type matches one of these kinds and the
                        ' user option for that kind is on; any other type is skipped.
                        If (ev.tipo = tipoeventibarratempo.goal And BTOptions.Risultati.TimeBar_Goals) Or
                        (ev.tipo = tipoeventibarratempo.cartellinogiallo And BTOptions.Risultati.TimeBar_Cartellini) Or
                        (ev.tipo = tipoeventibarratempo.cartellinorosso And BTOptions.Risultati.TimeBar_Cartellini) Or
                        (ev.tipo = tipoeventibarratempo.cartellinogiallorosso And BTOptions.Risultati.TimeBar_Cartellini) Or
                        (ev.tipo = tipoeventibarratempo.tiroinporta And BTOptions.Risultati.TimeBar_TiriinPorta) Or
                        (ev.tipo = tipoeventibarratempo.corner And BTOptions.Risultati.TimeBar_Corner) Or
                        (ev.tipo = tipoeventibarratempo.sostituzione And BTOptions.Risultati.TimeBar_Sostituzioni) Or
                        (ev.tipo = tipoeventibarratempo.var And BTOptions.Risultati.TimeBar_Var) Then
                            ' Period is chosen from the logged minute. 45+n and 90+n belong to the
                            ' first and second halves, and 105+n and 120+n belong to the two extra
                            ' periods. An event with tempoextra > 0 at any other minute matches
                            ' none of them and keeps xridotto, yridotto and the icon X at 0.
                            Dim primo_tempo As Boolean = ((ev.tempo <= 45 And ev.tempoextra = 0) Or ((ev.tempo = 45 And ev.tempoextra > 0)))
                            Dim secondo_tempo As Boolean = (ev.tempo <= 90 And ev.tempo > 45 And ev.tempoextra = 0) Or ((ev.tempo = 90 And ev.tempoextra > 0))
                            Dim primo_extratempo As Boolean = (ev.tempo <= 105 And ev.tempo > 90 And ev.tempoextra = 0) Or ((ev.tempo = 105 And ev.tempoextra > 0))
                            Dim secondo_extratempo As Boolean = (ev.tempo <= 120 And ev.tempo > 105 And ev.tempoextra = 0) Or ((ev.tempo = 120 And ev.tempoextra > 0))
                            Dim minuto As Integer = ev.tempo + ev.tempoextra
                            Dim xridotto As Integer
                            Dim yridotto As Integer
                            If primo_tempo Then
                                If ev.home Then
                                    ' Each further icon for the same side, period and minute moves
                                    ' 5 px right and 3 px down. The second home goal at minute 30
                                    ' gets a count of 2, so xridotto = 5 and yridotto = 3.
                                    Goal1th(minuto) += 1
                                    xridotto = (Goal1th(minuto) - 1) * 5
                                    yridotto = (Goal1th(minuto) - 1) * 3
                                Else
                                    Goal1ta(minuto) += 1
                                    xridotto = (Goal1ta(minuto) - 1) * 5
                                    yridotto = (Goal1ta(minuto) - 1) * 3
                                End If
                            ElseIf secondo_tempo Then
                                If ev.home Then
                                    Goal2th(minuto) += 1
                                    xridotto = (Goal2th(minuto) - 1) * 5
                                    yridotto = (Goal2th(minuto) - 1) * 3
                                Else
                                    Goal2ta(minuto) += 1
                                    xridotto = (Goal2ta(minuto) - 1) * 5
                                    yridotto = (Goal2ta(minuto) - 1) * 3
                                End If
                            ElseIf primo_extratempo Then

                                If ev.home Then
                                    Goal1extrath(minuto) += 1
                                    xridotto = (Goal1extrath(minuto) - 1) * 5
                                    yridotto = (Goal1extrath(minuto) - 1) * 3
                                Else
                                    Goal1extrata(minuto) += 1
                                    xridotto = (Goal1extrata(minuto) - 1) * 5
                                    yridotto = (Goal1extrata(minuto) - 1) * 3
                                End If
                            ElseIf secondo_extratempo Then

                                If ev.home Then
                                    Goal2extrath(minuto) += 1
                                    xridotto = (Goal2extrath(minuto) - 1) * 5
                                    yridotto = (Goal2extrath(minuto) - 1) * 3
                                Else
                                    Goal2extrata(minuto) += 1
                                    xridotto = (Goal2extrata(minuto) - 1) * 5
                                    yridotto = (Goal2extrata(minuto) - 1) * 3
                                End If
                            End If
                            Dim iconaogg As Image = Nothing

                            Select Case ev.tipo
                                Case tipoeventibarratempo.goal
                                    iconaogg = My.Resources.RisorseBT._12_ball
                                Case tipoeventibarratempo.cartellinogiallo
                                    iconaogg = My.Resources.RisorseBT._12_yellowcard
                                Case tipoeventibarratempo.cartellinorosso
                                    iconaogg = My.Resources.RisorseBT._12_redcard
                                Case tipoeventibarratempo.cartellinogiallorosso
                                    iconaogg = My.Resources.RisorseBT._12_yelllowredcard
                                Case tipoeventibarratempo.sostituzione
                                    iconaogg = My.Resources.RisorseBT._12_substitution
                                Case tipoeventibarratempo.tiroinporta
                                    iconaogg = My.Resources.RisorseBT._12_shot_on_target
                                Case tipoeventibarratempo.corner
                                    iconaogg = My.Resources.RisorseBT._12_corner
                                Case tipoeventibarratempo.var
                                    ' VAR icons exist only for these two sub-type strings. Any
                                    ' other VAR event leaves iconaogg as Nothing, so it is neither
                                    ' drawn nor given a tooltip.
                                    If ev.sottotipo = "Penalty confirmed" Then
                                        iconaogg = My.Resources.RisorseBT._12_var_green
                                    ElseIf ev.sottotipo = "Goal Disallowed - offside" Then
                                        iconaogg = My.Resources.RisorseBT._12_var_red
                                        iconaogg = My.Resources.RisorseBT._12_var_red
                                    End If

                                Case Else
                                    iconaogg = Nothing
                            End Select
                            If iconaogg IsNot Nothing Then
                                Dim puntoicone As New Point
                                If primo_tempo Then
                                    ' Icon is centred on its minute, including any stoppage
                                    ' minutes. In the 493 px example a first-half event at minute
                                    ' 30 gets 10 + 0 − 6 + CInt(4.33 × 30) = 134.
                                    puntoicone.X = BORDOX + xridotto - CInt(LATOICONA / 2) + CInt(px1t * (ev.tempo + ev.tempoextra))
                                ElseIf secondo_tempo Then
                                    ' Later periods subtract their start minute and measure from
                                    ' their own bar's left edge.
                                    puntoicone.X = x2t + xridotto - CInt(LATOICONA / 2) + CInt((px1t * (ev.tempo - 45 + ev.tempoextra)))
                                ElseIf primo_extratempo Then
                                    puntoicone.X = x1textra + xridotto - CInt(LATOICONA / 2) + CInt((px1t * (ev.tempo - 90 + ev.tempoextra)))
                                ElseIf secondo_extratempo Then
                                    puntoicone.X = x2textra + xridotto - CInt(LATOICONA / 2) + CInt((px1t * (ev.tempo - 105 + ev.tempoextra)))
                                End If
                                ' Home icons sit above the horizontal midline and away icons below
                                ' it; stacked icons drift downward from there.
                                If ev.home Then
                                    puntoicone.Y = CInt(Me.Height / 2) + yridotto - 2 - LATOICONA
                                Else
                                    puntoicone.Y = CInt(Me.Height / 2) + yridotto + 2
                                End If
                                e.Graphics.DrawImage(iconaogg, puntoicone.X, puntoicone.Y, LATOICONA, LATOICONA)
                                ' Tooltip square matches the drawn icon exactly, so hovering over
                                ' the icon finds it.
                                Dim eventopt As New clTooltipEvento() With {
                                    .x = puntoicone.X,
                                    .y = puntoicone.Y
                                }
                                If ev.tipo = tipoeventibarratempo.var Then
                                    ' VAR tooltips append the sub-type. For other events the text
                                    ' is set only when a player name is present; otherwise testo
                                    ' stays Nothing.
                                    eventopt.testo = ev.nomegiocatore + ", " + ev.tempostringa + "' " + ev.sottotipo
                                Else
                                    If ev.nomegiocatore IsNot Nothing Then eventopt.testo = ev.nomegiocatore + ", " + ev.tempostringa + "'"
                                End If
                                listatooltips.Add(eventopt)
                            End If
                        End If
                    Next
                End If
            End If
            ' Base painting runs after the custom drawing and is reached only if no exception
            ' occurred.
            MyBase.OnPaint(e)
        Catch ex As Exception
            ' Any exception ends this paint without being rethrown; the text built here names the
            ' method as Type.Method(parameter list).
            Dim message As String = String.Format("{0}.{1}({2})",
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName,
                            System.Reflection.MethodBase.GetCurrentMethod().Name,
                            String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters() _
                            .Select(Function(o) String.Format("{0} {1}",
                                                            o.ParameterType,
                                                            o.Name)) _
                                                            .ToArray()))

        End Try
    End Sub
    ''' <summary>
    ''' Removes child PictureBox controls one per pass and restarts the enumeration each time,
    ''' because changing Controls while a For Each runs over it would break the enumerator.
    ''' </summary>
    Public Sub ResetEventi()
        Try
            Dim bCancellato As Boolean
            Do
                bCancellato = False
                For Each obj As PictureBox In Me.Controls
                    Me.Controls.Remove(obj)
                    bCancellato = True
                    Exit For
                Next
            Loop While bCancellato = True
        Catch ex As Exception
            Dim message As String = String.Format("{0}.{1}({2})",
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName,
                            System.Reflection.MethodBase.GetCurrentMethod().Name,
                            String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters() _
                            .Select(Function(o) String.Format("{0} {1}",
                                                            o.ParameterType,
                                                            o.Name)) _
                                                            .ToArray()))

        End Try

    End Sub
    ''' <summary>
    ''' Keeps a reference to the caller's list without repainting. The icons appear on the next
    ''' paint, triggered by a property setter, a resize or an explicit Refresh, and later changes to
    ''' that list show then too.
    ''' </summary>
    Public Sub setEventi(eventineltempo As List(Of EventoNelTempo))
        m_eventi = eventineltempo
    End Sub
    Public Property risultato1t As String
        Get
            Return m_risultato1t
        End Get
        Set(value As String)
            m_risultato1t = value
            ' Refresh paints synchronously. Setting several of these properties in a row therefore
            ' repaints once per property.
            Me.Refresh()
        End Set
    End Property
    Public Property minutobarra As Integer
        Get
            Return m_minutobarra
        End Get
        Set(value As Integer)
            m_minutobarra = value
            Me.Refresh()
        End Set
    End Property
    Public Property minutovero As Integer
        Get
            Return m_minutovero
        End Get
        Set(value As Integer)
            m_minutovero = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Read by OnPaint to pick the layout: states 5, 6 and 8 add the extra-time bars, and 7 and 9
    ''' replace the bars with a message.
    ''' </summary>
    Public Property tempopartita As Integer '0 pre match, 1 1t, 2 2t, 3 termiinata dopo 90, 4 in rinvio a data da definire, 5 1t extra, 6 tt extra, 7 sospesa, 8  second tempo exxtra, 9 finita dopo cdr
        Get
            Return m_tempopartita
        End Get
        Set(value As Integer)
            m_tempopartita = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' A new width changes the pixels-per-minute scale, so the whole bar is redrawn.
    ''' </summary>
    Private Sub TimeBar_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try

            Me.Refresh()
        Catch ex As Exception
            Dim message As String = String.Format("{0}.{1}({2})",
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName,
                            System.Reflection.MethodBase.GetCurrentMethod().Name,
                            String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters() _
                            .Select(Function(o) String.Format("{0} {1}",
                                                            o.ParameterType,
                                                            o.Name)) _
                                                            .ToArray()))

        End Try
    End Sub

    Private Sub TimeBar_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        Try
            Dim eventofound As Boolean

            If listatooltips IsNot Nothing Then
                ' The first square containing the pointer wins, with edges inclusive. Stacked
                ' icons that overlap resolve to the one added earlier.
                For Each evento In listatooltips
                    If e.X >= evento.x And e.X <= evento.x + LATOICONA And e.Y >= evento.y And e.Y <= evento.y + LATOICONA Then
                        ' The tooltip is attached to the whole control, and its text is swapped to
                        ' match the icon under the pointer.
                        ToolTip1.SetToolTip(Me, evento.testo)
                        eventofound = True
                        Exit For
                    End If

                Next

            End If
            ' Clears the tooltip as soon as the pointer leaves every icon, so it is not left
            ' showing over empty bar.
            If Not eventofound Then ToolTip1.RemoveAll()
        Catch ex As Exception
            Dim message As String = String.Format("{0}.{1}({2})",
                            System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName,
                            System.Reflection.MethodBase.GetCurrentMethod().Name,
                            String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters() _
                            .Select(Function(o) String.Format("{0} {1}",
                                                            o.ParameterType,
                                                            o.Name)) _
                                                            .ToArray()))

        End Try
    End Sub

    ''' <summary>
    ''' Pairs with TimeBar_Load, which creates the same pens and fonts.
    ''' </summary>
    Private Sub TimeBar_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        disposeGraphicResources()
    End Sub

    Private Sub TimeBar_Load(sender As Object, e As EventArgs) Handles Me.Load
        initializeGraphicResources()
    End Sub
End Class
