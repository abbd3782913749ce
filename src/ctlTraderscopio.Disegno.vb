' Paints the traderscopio picture box: a header with the market status and the scale of the price
' axis, then one row for each runner whose status is ACTIVE, WINNER, LOSER or PLACED, in the order
' given by m_runnersinordine, and finally one greyed row for each REMOVED runner. Each row runs
' left to right: an index box, the runner name with its P&L figures, a price axis from
' m_TS_QuotaLeader to 1000 that TSB_Invert mirrors, the matched volume, signal icons, and the
' strategy or result column. Positions on the price axis come from getXFromQuota. While painting,
' the handler rebuilds m_listaIdB1TS and m_TS_listaRectScommesse from scratch. Any exception
' inside the handler is caught and discarded, so the rest of that frame is not drawn.
Imports System.Drawing.Drawing2D
Imports SyriRen.ModApiBetfair

Partial Public Class ctlTraderscopio
    Inherits UserControl

    Private Sub PicTraderscopio_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PicTraderscopio.Paint
        Try
            'leggo il mercato
            Dim m As clsBTMercato = m_btmercato

            ' In m_modotabellone mode the market title fills a strip SPAZIOTITOLO high at the top.
            ' The status line and every row are offset by SPAZIOTITOLO whatever the mode, so the
            ' strip is reserved even when no title is drawn.
            If m_modotabellone Then
                'scrivo il nome della corsa
                Dim rectnome_mercato As Rectangle = New Rectangle
                rectnome_mercato.Y = 5
                rectnome_mercato.Height = SPAZIOTITOLO
                rectnome_mercato.X = 5
                ' The title spans the 220-pixel index and name area plus the full width of the
                ' price axis.
                rectnome_mercato.Width = 220 + LCOL3
                e.Graphics.DrawString(m_btmercato.getTitoloMercato(False), m_font11bold, temaSelezionato.brush_genericFG, rectnome_mercato, GLOB_sf_centrosx)
            End If

            'INDICO QUALI SELEZIONI STANNO GIOCANDO
            Dim rectstatomercato As Rectangle = New Rectangle
            ' The status line sits just under the title strip, in the 20 pixels above the first
            ' row, which starts at 25 + SPAZIOTITOLO.
            rectstatomercato.Y = 5 + SPAZIOTITOLO
            rectstatomercato.Height = 20
            rectstatomercato.X = 5
            rectstatomercato.Width = 220
            ' CLOSED and SUSPENDED take precedence over the runner count. Otherwise, when
            ' numero_runners_AWLP is below the total runner count, the text shows active over
            ' total, e.g. "[7/9]"; when the two are equal it shows only the active count.
            If m.btMarketbook.status = MarketStatus.CLOSED Then
                e.Graphics.DrawString(My.Resources.RisorseBT.MERCATO_CHIUSO, m_font11bold, BRUSHMERCATOCHIUSO, rectstatomercato, GLOB_sf_centrosx)
            ElseIf m.btMarketbook.status = MarketStatus.SUSPENDED Then
                e.Graphics.DrawString(My.Resources.RisorseBT.MERCATO_SOSPESO, m_font11bold, BRUSHMERCATOSOSPESO, rectstatomercato, GLOB_sf_centrosx)
            ElseIf m.numero_runners_AWLP < m.btMarketbook.runners.Count Then
                e.Graphics.DrawString(My.Resources.RisorseBT.SELEZIONI_ATTIVE & " [" & m.btMarketbook.numberOfActiveRunners.ToString & "/" & m.btMarketbook.runners.Count.ToString & "]", m_font9bold, temaSelezionato.brush_testoLVverde, rectstatomercato, GLOB_sf_centrosx)
            Else
                e.Graphics.DrawString(My.Resources.RisorseBT.SELEZIONI_ATTIVE & " [" & m.btMarketbook.numberOfActiveRunners.ToString & "]", m_font9bold, temaSelezionato.brush_testoLVverde, rectstatomercato, GLOB_sf_centrosx)
            End If

            'tracciamento delle linee così per bellezza
            e.Graphics.DrawLine(m_pennatraguardoTS, New Point(225, 25 + SPAZIOTITOLO), New Point(225, 5 + m_altezzariga_ts * m.numero_runners_AWLP + 20 + SPAZIOTITOLO))
            e.Graphics.DrawLine(m_pennatraguardoTS, New Point(225 + lcol3, 25 + SPAZIOTITOLO), New Point(225 + lcol3, 5 + m_altezzariga_ts * m.numero_runners_AWLP + 20 + SPAZIOTITOLO))

            ' The scale labels show which end of the axis holds m_TS_QuotaLeader and which holds
            ' 1000. Normally the leader price is at the left edge and 1000 at the right;
            ' TSB_Invert swaps them.
            If TSB_Invert.Checked Then
                e.Graphics.DrawString("1000", m_font8regular, temaSelezionato.brush_genericFG, 215, 5 + SPAZIOTITOLO + 2)
                ' The "#0.##" format drops trailing zeros, so a leader price of 2.50 is written
                ' "2.5". The right-hand label starts 15 pixels before the axis end so that it
                ' stays over the axis.
                e.Graphics.DrawString(m_TS_QuotaLeader.ToString("#0.##", BTNUMBERFORMAT), m_font8regular, temaSelezionato.brush_genericFG, 225 + lcol3 - 15, 3 + SPAZIOTITOLO)
            Else
                e.Graphics.DrawString(m_TS_QuotaLeader.ToString("#0.##", BTNUMBERFORMAT), m_font8regular, temaSelezionato.brush_genericFG, 215, 3 + SPAZIOTITOLO)
                e.Graphics.DrawString("1000", m_font8regular, temaSelezionato.brush_genericFG, 225 + lcol3 - 15, 5 + SPAZIOTITOLO + 2)
            End If

            'simboli strategie in corso
            If m_btmercato.btMarketbook.status <> MarketStatus.CLOSED Then

                Dim rectstrategie As Rectangle = New Rectangle

                ' The strategy header sits above the column used later for each row's applicator
                ' and result label. That column lies right of the price axis, past a 5-pixel gap,
                ' the volume column and the signal column.
                rectstrategie.X = 225 + lcol3 + 5 + SPAZIOVOLUME + SPAZIOSEGNALI
                rectstrategie.Y = 5
                ' Starting at Y 5 with height 20 + SPAZIOTITOLO, the header covers both the title
                ' strip and the status line, since nothing else is drawn above the rows in this
                ' column.
                rectstrategie.Height = 20 + SPAZIOTITOLO
                rectstrategie.Width = SPAZIOSTRAT
                e.Graphics.DrawString(My.Resources.RisorseBT.Strategie_Applicete_Al_Mercato, m_font8regular, temaSelezionato.brush_genericFG, rectstrategie, GLOB_sf_centrato)

            End If


            ' m_listaIdB1TS receives the BTRunner index of each drawn non-removed row in display
            ' order, so element k belongs to row k + 1. m_TS_listaRectScommesse receives the hit
            ' rectangles of the executable orders drawn.
            m_listaIdB1TS = New List(Of Integer)
            m_TS_listaRectScommesse = New List(Of clTS_ordinetraderscopio)

            ' righeDisegnate counts the rows actually drawn. Runners skipped by the status filter
            ' leave no gap, and the removed-runner pass at the end keeps counting from the value
            ' left here.
            Dim righeDisegnate As Integer = 0

            For i = 1 To m_btmercato.btMarketbook.numberOfRunners

                ' m_runnersinordine maps display position i, counted from 1, to a BTRunner index
                ' ir. idB0SuMarketBook gives the index of the same runner in btMarketbook.runners.
                ' Both indexes are used side by side for the rest of the row.
                Dim ir As Integer = m_runnersinordine(i)
                Dim id As Integer = m_btmercato.BTRunner(ir).idB0SuMarketBook

                'se il runner è attivo
                If m_btmercato.btMarketbook.runners(id).status = RunnerStatus.ACTIVE Or m_btmercato.btMarketbook.runners(id).status = RunnerStatus.LOSER Or m_btmercato.btMarketbook.runners(id).status = RunnerStatus.WINNER Or m_btmercato.btMarketbook.runners(id).status = RunnerStatus.PLACED Then

                    'evidenzio la riga su cui è posto il mouse
                    If m_rigamouse_traderscopio = righeDisegnate + 1 Then
                        ' m_rigamouse_traderscopio is a row number counted from 1. It is compared
                        ' with righeDisegnate + 1 before the counter is incremented, so it matches
                        ' the row about to be drawn. The highlight covers only the index and name
                        ' area, from x 5 to 220.
                        Dim rectriga_attiva As Rectangle = New Rectangle
                        rectriga_attiva.X = 5
                        rectriga_attiva.Y = 25 + SPAZIOTITOLO + righeDisegnate * m_altezzariga_ts
                        rectriga_attiva.Width = 215
                        rectriga_attiva.Height = m_altezzariga_ts
                        ' The highlight colours follow GLOB_ISTEMASCURO: a grey fill with a light
                        ' border on the dark theme, a near-white fill with a light blue border
                        ' otherwise.
                        If GLOB_ISTEMASCURO Then
                            e.Graphics.FillRectangle(Brushes.Gray, rectriga_attiva)
                            e.Graphics.DrawRectangle(Pens.LightGray, rectriga_attiva)
                        Else
                            e.Graphics.FillRectangle(Brushes.WhiteSmoke, rectriga_attiva)
                            e.Graphics.DrawRectangle(Pens.LightBlue, rectriga_attiva)
                        End If
                    End If

                    righeDisegnate += 1
                    ' The runner is added after the increment, so the order of the list equals the
                    ' order of the drawn rows.
                    m_listaIdB1TS.Add(ir)

                    'rettangolo delle quote verdi
                    Dim rectselezione As Rectangle = New Rectangle
                    rectselezione.X = 5
                    ' Rows stack at 25 + SPAZIOTITOLO + (row - 1) * m_altezzariga_ts. With a row
                    ' height of 40, the third row starts 80 pixels below the first.
                    rectselezione.Y = 25 + SPAZIOTITOLO + (righeDisegnate - 1) * m_altezzariga_ts
                    rectselezione.Width = LCOL1
                    rectselezione.Height = m_altezzariga_ts
                    ' Inflate(-4, -4) shrinks the box by 4 pixels on each side, so a 40-pixel row
                    ' gives a box 32 pixels high that starts 4 pixels down. The name, P&L, icon,
                    ' axis and volume rectangles further on keep this Y and Height.
                    rectselezione.Inflate(-4, -4)

                    ' The first matching background wins. An active EVIDENZIA brush is painted
                    ' flat with no border. Otherwise the code tries SCN_Sfondo when idSport is
                    ' "7", then brushesSelezioni(ir) for ir up to 45, and finally falls back to a
                    ' light-grey gradient. sfondo_quote_brush also sets the text colour through
                    ' IdealTextBrush.
                    Dim sfondo_quote_brush As Brush = Nothing
                    If m_btmercato.BTRunner(ir).EVIDENZIA_Attivo Then
                        sfondo_quote_brush = m_btmercato.BTRunner(ir).EVIDENZIA_Brush
                        e.Graphics.FillRectangle(sfondo_quote_brush, rectselezione)
                    Else
                        If m_btmercato.idSport = "7" Then
                            sfondo_quote_brush = m_btmercato.BTRunner(ir).SCN_Sfondo
                        End If
                        If sfondo_quote_brush Is Nothing Then
                            If ir <= 45 Then sfondo_quote_brush = brushesSelezioni(ir)
                        End If
                        If sfondo_quote_brush Is Nothing Then
                            ' The fallback still assigns Brushes.LightGray so that IdealTextBrush
                            ' has a brush to work from. The box itself is painted with the
                            ' grey-to-white gradient.
                            sfondo_quote_brush = Brushes.LightGray
                            Using Gradiant_Brush As New LinearGradientBrush(rectselezione, Color.LightGray, Color.WhiteSmoke, LinearGradientMode.Vertical)
                                e.Graphics.FillRectangle(Gradiant_Brush, rectselezione)
                            End Using
                        Else
                            ' A chosen brush becomes a diagonal gradient that runs from its colour
                            ' to ControlPaint.Light of that colour at 0.7.
                            Dim colore As Color = ColoreDaBrush(sfondo_quote_brush)
                            Using Gradiant_Brush As New LinearGradientBrush(rectselezione, colore, ControlPaint.Light(colore, 0.7), LinearGradientMode.ForwardDiagonal)
                                e.Graphics.FillRectangle(Gradiant_Brush, rectselezione)
                            End Using
                        End If

                        ' SCN_Bordo supplies a custom border pen; without it the border is light
                        ' grey.
                        If m_btmercato.BTRunner(ir).SCN_Bordo Is Nothing Then
                            e.Graphics.DrawRectangle(Pens.LightGray, rectselezione)
                        Else
                            Dim penna_bordo As Pen = m_btmercato.BTRunner(ir).SCN_Bordo
                            e.Graphics.DrawRectangle(penna_bordo, rectselezione)
                        End If
                    End If

                    'indice
                    Dim vai_runner_btmarketcatalogue As Integer = m_btmercato.BTRunner(ir).idB0SuMarketCat

                    ' The number shown is the catalogue index plus one, so the first catalogue
                    ' runner shows 1. When idSport is "7", that index goes small in the top-left
                    ' corner and CLOTH_NUMBER, if present, is right-aligned. For other sports only
                    ' the index is drawn, centred.
                    If m_btmercato.idSport = "7" Then

                        If m_btmercato.btMarketcatalogue.runners(vai_runner_btmarketcatalogue).metadata.CLOTH_NUMBER <> "" Then
                            Dim testo_drawnumber As String = m_btmercato.btMarketcatalogue.runners(vai_runner_btmarketcatalogue).metadata.CLOTH_NUMBER
                            Dim sizefont_drawnumber As Font = m_font11bold
                            ' When STALL_DRAW is also present, it goes in brackets on a second
                            ' line, e.g. "5" over "(3)". The font then drops from 11 to 8 bold so
                            ' that both lines fit.
                            If m_btmercato.btMarketcatalogue.runners(vai_runner_btmarketcatalogue).metadata.STALL_DRAW <> "" Then
                                testo_drawnumber &= vbCrLf & "(" & m_btmercato.btMarketcatalogue.runners(vai_runner_btmarketcatalogue).metadata.STALL_DRAW & ")"
                                sizefont_drawnumber = m_font8bold
                            End If

                            Dim rectselezione_drawnumber As Rectangle = rectselezione
                            ' The extra 2-pixel vertical inset keeps the text off the box border.
                            rectselezione_drawnumber.Inflate(0, -2)

                            e.Graphics.DrawString(testo_drawnumber, sizefont_drawnumber, ModMain.IdealTextBrush(sfondo_quote_brush), rectselezione_drawnumber, GLOB_sf_centrodx)

                        End If

                        e.Graphics.DrawString((vai_runner_btmarketcatalogue + 1).ToString, m_font7small, ModMain.IdealTextBrush(sfondo_quote_brush), rectselezione, GLOB_sf_altosx)

                    Else
                        e.Graphics.DrawString((vai_runner_btmarketcatalogue + 1).ToString, m_font8bold, ModMain.IdealTextBrush(sfondo_quote_brush), rectselezione, GLOB_sf_centrato)
                    End If

                    'nome della selezione
                    rectselezione.X = 45
                    ' The name cell starts at x 45 with width LCOL2 and keeps the inset Y and
                    ' Height of the index box.
                    rectselezione.Width = LCOL2

                    Dim selectionnamewh As String = m_btmercato.BTRunner(ir).selectionNameWH
                    ' The name font starts at 11 bold and steps down through 10, 9 and 8 to 7 bold
                    ' while TextRenderer measures the name wider than 151 pixels. 7 bold is used
                    ' even if the name is still wider, and DrawString then lays it out inside the
                    ' rectangle.
                    Dim fontname As Font = m_font11bold

                    'modificato in base alla lunghezza
                    If TextRenderer.MeasureText(selectionnamewh, fontname).Width > 151 Then
                        fontname = m_font10bold
                        If TextRenderer.MeasureText(selectionnamewh, fontname).Width > 151 Then
                            fontname = m_font9bold
                            If TextRenderer.MeasureText(selectionnamewh, fontname).Width > 151 Then
                                fontname = m_font8bold
                                If TextRenderer.MeasureText(selectionnamewh, fontname).Width > 151 Then
                                    fontname = m_font7bold
                                End If
                            End If
                        End If
                    End If


                    ' Top-left alignment leaves the bottom of the name cell free for the P&L line.
                    e.Graphics.DrawString(m_btmercato.BTRunner(ir).selectionNameWH, fontname, temaSelezionato.brush_genericFG, rectselezione, New StringFormat() With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Near})

                    'PLss
                    If (m_btmercato.MKT_TotMyBetsMatched > 0 Or m_btmercato.StatoPrevisioneVincita) AndAlso m_btmercato.btMarketbook.runners(id).status = RunnerStatus.ACTIVE Then

                        ' P&L is drawn only for ACTIVE runners, and only when there are matched
                        ' bets or StatoPrevisioneVincita is set. An open market shows live
                        ' figures; a CLOSED one shows the final P&L of the runner.
                        If m_btmercato.btMarketbook.status <> MarketStatus.CLOSED Then
                            Dim rectPL As Rectangle = rectselezione
                            ' Moving the rectangle down 3 pixels and aligning the text bottom-left
                            ' puts the figures on the lowest line of the row, still inside it.
                            rectPL.Y += 3

                            ' Markets whose bettingType is ASIAN_HANDICAP_DOUBLE_LINE show no live
                            ' P&L.
                            If m_btmercato.btMarketcatalogue.description.bettingType <> "ASIAN_HANDICAP_DOUBLE_LINE" Then

                                ' With a single winner, one figure is shown for each runner.
                                ' Otherwise the branch below shows a maximum and a minimum.
                                If m_btmercato.btMarketbook.numberOfWinners = 1 Then
                                    Dim pls As Decimal = m_btmercato.BTRunner(ir).PLSeVince
                                    Dim plsPREV As Decimal = m_btmercato.BTRunner(ir).PREV_esitoLMaxCompleto
                                    ' With PLNETTO, only positive amounts are multiplied by
                                    ' MoltiplicatoreCommissioni and losses are left as they are.
                                    ' With a multiplier of 0.95, a profit of 10.00 shows as 9.50
                                    ' while -10.00 stays -10.00.
                                    If BTOptions.Generale.PLNETTO Then
                                        If pls > 0 Then pls *= m_btmercato.MoltiplicatoreCommissioni
                                        If plsPREV > 0 Then plsPREV *= m_btmercato.MoltiplicatoreCommissioni
                                    End If

                                    If m_btmercato.MKT_TotMyBetsMatched > 0 Then
                                        ' Amounts use the "C2" currency format of BTNUMBERFORMAT.
                                        ' Adding the measured width to rectPL.X makes the forecast
                                        ' start right after this figure, or at the left of the
                                        ' cell when nothing is matched.
                                        Dim s_PLs As String = pls.ToString("C2", BTNUMBERFORMAT)
                                        e.Graphics.DrawString(s_PLs, m_font7bold, getBrushFromDecimal(pls, False), rectPL, GLOB_sf_bassosx)
                                        Dim szz As Size = TextRenderer.MeasureText(s_PLs, m_font7bold)
                                        rectPL.X += szz.Width
                                    End If

                                    'Previsione vincita, qualora ci siano scommesse piazzate e il mercato non sia chiuso e/o sospeso
                                    If m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED AndAlso BTOptions.TradingGrid.mostraPrevisioneScommessa AndAlso m_btmercato.StatoPrevisioneVincita Then
                                        ' The forecast value comes from PREV_esitoLMaxCompleto,
                                        ' prefixed by " » ". It was given the same positive-only
                                        ' net adjustment as the current figure.
                                        e.Graphics.DrawString(" » " & plsPREV.ToString("C2", BTNUMBERFORMAT), m_font7bold, getBrushFromDecimal(plsPREV, False), rectPL, GLOB_sf_bassosx)
                                    End If

                                Else
                                    'SISTEMA
                                    Dim pls As Decimal = m_btmercato.BTRunner(ir).PLSeVince
                                    ' For markets with more than one winner, PLSeVince and
                                    ' PLSeVinceMin give the best and worst outcome. Both get the
                                    ' same positive-only net adjustment.
                                    Dim plsm As Decimal = m_btmercato.BTRunner(ir).PLSeVinceMin
                                    If BTOptions.Generale.PLNETTO Then
                                        If pls > 0 Then pls *= m_btmercato.MoltiplicatoreCommissioni
                                        If plsm > 0 Then plsm *= m_btmercato.MoltiplicatoreCommissioni
                                    End If


                                    If m_btmercato.MKT_TotMyBetsMatched > 0 Then
                                        e.Graphics.DrawString(pls.ToString("C2", BTNUMBERFORMAT), m_font7bold, getBrushFromDecimal(pls, False), rectPL, GLOB_sf_bassosx)
                                        ' Each piece moves rectPL.X on by its measured width minus
                                        ' 3 pixels, which trims the padding TextRenderer adds so
                                        ' that "12.00/-4.00" reads as one string. The "/" and the
                                        ' minimum are drawn only when the two values differ.
                                        rectPL.X += TextRenderer.MeasureText(pls.ToString("C2", BTNUMBERFORMAT), m_font7bold).Width - 3

                                        If pls <> plsm Then
                                            e.Graphics.DrawString("/", m_font7bold, getBrushFromDecimal(0, False), rectPL, GLOB_sf_bassosx)
                                            rectPL.X += TextRenderer.MeasureText("/", m_font7bold).Width - 3
                                            e.Graphics.DrawString(plsm.ToString("C2", BTNUMBERFORMAT), m_font7bold, getBrushFromDecimal(plsm, False), rectPL, GLOB_sf_bassosx)
                                            rectPL.X += TextRenderer.MeasureText(plsm.ToString("C2", BTNUMBERFORMAT), m_font7bold).Width - 3
                                        End If
                                    End If

                                    ' The forecast range is written maximum first, e.g. "»
                                    ' 15.00/-3.00", in the brush getBrushFromDecimal returns for
                                    ' 0. Unlike the figures above, these two values get no net
                                    ' adjustment.
                                    Dim plsPREVMax As Decimal = m_btmercato.BTRunner(ir).PREV_esitoLMaxCompleto
                                    Dim plsPREVMin As Decimal = m_btmercato.BTRunner(ir).PREV_esitoLMinCompleto
                                    If m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED AndAlso BTOptions.TradingGrid.mostraPrevisioneScommessa AndAlso m_btmercato.StatoPrevisioneVincita Then
                                        e.Graphics.DrawString("» " & plsPREVMax.ToString("C2", BTNUMBERFORMAT) & "/" & plsPREVMin.ToString("C2", BTNUMBERFORMAT), m_font7bold, getBrushFromDecimal(0, False), rectPL, GLOB_sf_bassosx)
                                    End If

                                End If
                            End If
                        Else
                            ' With the market CLOSED, the final figure needs LettiPLFinali or
                            ' simulation mode, plus a positive total of executed back and lay
                            ' amounts on this runner. Runners without executed orders therefore
                            ' show nothing.
                            If (m_btmercato.LettiPLFinali Or ModoSIMULAZIONE) AndAlso (m_btmercato.BTRunner(ir).ImportoTotaleOrdiniBExec + m_btmercato.BTRunner(ir).ImportoTotaleOrdiniLExec) > 0 Then
                                Dim rectPL As Rectangle = rectselezione
                                rectPL.Y += 3

                                'il PL della runner a mercato chiuso
                                Dim PL_RUNNER_SPGL_ As Decimal = m_btmercato.BTRunner(ir).MKT_Chiuso_PL_Lordo
                                ' This is the same positive-only adjustment, applied to
                                ' MKT_Chiuso_PL_Lordo. The result is drawn in a larger 9-point
                                ' bold font.
                                If BTOptions.Generale.PLNETTO AndAlso PL_RUNNER_SPGL_ > 0 Then
                                    PL_RUNNER_SPGL_ = PL_RUNNER_SPGL_ * m_btmercato.MoltiplicatoreCommissioni
                                End If
                                e.Graphics.DrawString(PL_RUNNER_SPGL_.ToString("C2", BTNUMBERFORMAT), m_font9bold, getBrushFromDecimal(PL_RUNNER_SPGL_, False), rectPL, GLOB_sf_bassosx)


                            End If

                        End If
                    End If

                    'icona di piazzamento scommessa in corso
                    Dim rectincona As Rectangle = rectselezione

                    ' For a runner with an order in progress, TIMERS_GetDatiGriglia returns an
                    ' amount and is given latoRIC, quotaRIC, tempoRIC and codiceRIC. Their values
                    ' are then read as the order's side, price and time. Nothing is drawn unless
                    ' the amount is positive.
                    If m_btmercato.ListaIBTRScommesseInCorso.Contains(ir) Then

                        Dim latoRIC As Side
                        Dim quotaRIC As Decimal
                        Dim tempoRIC As Long
                        Dim codiceRIC As Integer
                        Dim importoRIC As Decimal = m_btmercato.TIMERS_GetDatiGriglia(ir, latoRIC, quotaRIC, tempoRIC, codiceRIC)

                        If importoRIC > 0 Then
                            ' The banner reads side, amount @ price | time. tempoRIC is divided by
                            ' 1000 and rounded by CInt, which rounds halves to even, so 2500 shows
                            ' as 2 and 3500 as 4.
                            Dim msggg As String = If(latoRIC = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA) & " " & importoRIC.ToString("C2", BTNUMBERFORMAT) & " @ " & quotaRIC.ToString & " | " & (CInt(tempoRIC / 1000).ToString)

                            ' The banner starts at the order price's position on the axis, 225
                            ' plus getXFromQuota. It is sized to the measured text and placed 2
                            ' pixels above the row's inner box.
                            Dim posizx As Double = getXFromQuota(quotaRIC)

                            Dim rectBannerTimer As Rectangle = Nothing
                            rectBannerTimer.X = 225 + posizx
                            rectBannerTimer.Width = TextRenderer.MeasureText(msggg, m_font8regular).Width
                            rectBannerTimer.Y = rectselezione.Y - 2
                            rectBannerTimer.Height = TextRenderer.MeasureText(msggg, m_font8regular).Height

                            e.Graphics.FillRectangle(temaSelezionato.brush_genericBG, rectBannerTimer)
                            e.Graphics.DrawRectangle(Pens.LightGray, rectBannerTimer)
                            e.Graphics.DrawString(msggg, m_font8regular, temaSelezionato.brush_genericFG, rectBannerTimer, GLOB_sf_centrosx)

                            ' The 24-pixel icon is right-aligned in the name cell with a 5-pixel
                            ' margin and centred vertically. With a 40-pixel row the inner box is
                            ' 32 high, so the icon sits (32 - 24) / 2 = 4 pixels below the box
                            ' top. The other icon branches repeat this placement.
                            rectincona.Height = 24
                            rectincona.Width = 24
                            rectincona.X = rectincona.X + (rectselezione.Width - rectincona.Width - 5)
                            rectincona.Y = rectincona.Y + (rectselezione.Height - 24) / 2
                            e.Graphics.DrawImage(My.Resources.RisorseBT._16_hourglass, rectincona)
                        End If

                    ElseIf m_btmercato.idSport = "7" Then
                        ' The If/ElseIf chain draws at most one icon per row: the hourglass of an
                        ' order in progress wins over the pettorine image and the event images.
                        ' The pettorine array and its entry for this runner are both checked for
                        ' Nothing.
                        If m_btmercato.pettorine IsNot Nothing AndAlso m_btmercato.pettorine(ir) IsNot Nothing Then
                            rectincona.Height = 24
                            rectincona.Width = 24
                            rectincona.X = rectincona.X + (rectselezione.Width - rectincona.Width - 5)
                            rectincona.Y = rectincona.Y + (rectselezione.Height - 24) / 2
                            e.Graphics.DrawImage(m_btmercato.pettorine(ir), rectincona)
                        End If

                    ElseIf m_btmercato.idSport = "1" AndAlso (m_btmercato.btMarketcatalogue.description.marketType = "MATCH_ODDS" Or m_btmercato.btMarketcatalogue.description.marketType = "HALF_TIME") AndAlso datievento IsNot Nothing Then
                        ' For MATCH_ODDS or HALF_TIME markets when idSport is "1" and datievento
                        ' is loaded, the image depends on the BTRunner index ir, not on the
                        ' display position. Index 1 gets imagehome, 2 gets imageaway, and 3 gets
                        ' an X icon chosen by theme.
                        rectincona.Height = 24
                        rectincona.Width = 24
                        rectincona.X = rectincona.X + (rectselezione.Width - rectincona.Width - 5)
                        rectincona.Y = rectincona.Y + (rectselezione.Height - 24) / 2
                        If ir = 1 AndAlso datievento.imagehome IsNot Nothing Then
                            e.Graphics.DrawImage(datievento.imagehome, rectincona)
                        ElseIf ir = 2 AndAlso datievento.imageaway IsNot Nothing Then
                            e.Graphics.DrawImage(datievento.imageaway, rectincona)
                        ElseIf ir = 3 Then
                            If GLOB_ISTEMASCURO Then
                                e.Graphics.DrawImage(My.Resources.RisorseBT._24_x_white, rectincona)
                            Else
                                e.Graphics.DrawImage(My.Resources.RisorseBT._24_x, rectincona)
                            End If

                        End If
                    End If

                    'quote
                    rectselezione.X = 225
                    ' The row's price axis is a horizontal line through the middle of the row
                    ' across the lcol3 width. righeDisegnate now equals this row's number, so the
                    ' selected pen is used when the mouse is on this row and m_zonatrading is set.
                    rectselezione.Width = lcol3
                    If m_rigamouse_traderscopio = righeDisegnate And m_zonatrading Then
                        e.Graphics.DrawLine(m_penna_quote_traderscopio_sel, _
                                            New Point(rectselezione.X, rectselezione.Y + CInt(rectselezione.Height / 2)), _
                                            New Point(rectselezione.X + rectselezione.Width, rectselezione.Y + CInt(rectselezione.Height / 2)))
                    Else
                        e.Graphics.DrawLine(m_penna_quote_traderscopio, _
                                            New Point(rectselezione.X, rectselezione.Y + CInt(rectselezione.Height / 2)), _
                                            New Point(rectselezione.X + rectselezione.Width, rectselezione.Y + CInt(rectselezione.Height / 2)))
                    End If

                    'volumi
                    rectselezione.X = 225 + lcol3 + 5
                    ' The volume column starts 5 pixels right of the axis and shows
                    ' PrecTotalMatched through formattaVolumeK.
                    rectselezione.Width = SPAZIOVOLUME
                    e.Graphics.DrawString(formattaVolumeK(m_btmercato.BTRunner(ir).PrecTotalMatched), m_font9regular, temaSelezionato.brush_genericFG, rectselezione, GLOB_sf_altosx)

                    ' The bar under the volume, drawn at 80% of the inset cell height, is scaled
                    ' against maxVolRunner, and the positive check avoids a division by zero. With
                    ' SPAZIOVOLUME at 60, a volume of 500 and a maximum of 2000, the bar is 15
                    ' pixels long.
                    If m_btmercato.maxVolRunner > 0 Then
                        e.Graphics.DrawLine(m_pennaTSIstVol, New Point(rectselezione.X, rectselezione.Y + rectselezione.Height * 0.8), New Point(rectselezione.X + SPAZIOVOLUME * m_btmercato.BTRunner(ir).PrecTotalMatched / m_btmercato.maxVolRunner, rectselezione.Y + rectselezione.Height * 0.8))
                    End If

                    'SEGNALINO PRESENZA SEGNALI di SEGUI TRADER e segnali di sport diversi dalle corse
                    If m_segnale_presente_punta(ir) Or m_segnale_presente_banca(ir) Then
                        ' The 16-pixel signal icons are centred vertically. The back icon sits at
                        ' the start of the column and the lay icon 20 pixels further right. Each
                        ' is labelled with Pos_Trading_P or Pos_Trading_B, drawn 12 pixels right
                        ' of and below the icon's corner.
                        Dim xindic As Integer = 225 + lcol3 + SPAZIOVOLUME + 5
                        Dim yindic As Integer = rectselezione.Y + CInt(rectselezione.Height / 2) - 8

                        If m_segnale_presente_punta(ir) Then
                            e.Graphics.DrawImage(My.Resources.RisorseBT._16_segnale, xindic, yindic, 16, 16)
                            e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_P, m_font8bold, temaSelezionato.brush_genericFG, xindic + 12, yindic + 12, GLOB_sf_centrosx)
                        End If

                        If m_segnale_presente_banca(ir) Then
                            xindic += 20
                            e.Graphics.DrawImage(My.Resources.RisorseBT._16_segnale, xindic, yindic, 16, 16)
                            e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_B, m_font8bold, temaSelezionato.brush_genericFG, xindic + 12, yindic + 12, GLOB_sf_centrosx)
                        End If

                    End If

                    'applicatore strategia MOUSE OVER
                    If m_btmercato.btMarketbook.status <> MarketStatus.CLOSED Then
                        ' DisegnaApplicatoreStrategie draws in the XCOLONNA_STRAT column. It
                        ' receives the mouse state m_TS_SlotOccupatoMouse and m_TS_IBTRMouse,
                        ' together with this runner's index.
                        rectselezione.X = XCOLONNA_STRAT
                        rectselezione.Width = SPAZIOSTRAT
                        DisegnaApplicatoreStrategie(m_btmercato, e.Graphics, m_TS_SlotOccupatoMouse, 0, rectselezione, ir, False, m_TS_IBTRMouse, True)

                        ' The traded-range bar needs minTradedPrice to be at most 1000 and
                        ' maxTradedPrice to be at least 0. The low end is raised to at least
                        ' m_TS_QuotaLeader, so a runner that traded below the leader price starts
                        ' at the leader's end of the axis.
                        If m_btmercato.BTRunner(ir).minTradedPrice <= 1000 AndAlso m_btmercato.BTRunner(ir).maxTradedPrice >= 0 Then
                            Dim rectminmax As New Rectangle
                            ' The bar is 6 pixels high and centred on the row's midline.
                            rectminmax.Y = (rectselezione.Y + rectselezione.Height / 2) - 3
                            rectminmax.Height = 6

                            Dim posmin_x As Double = getXFromQuota(Math.Max(m_btmercato.BTRunner(ir).minTradedPrice, m_TS_QuotaLeader))
                            Dim posmax_x As Double = getXFromQuota(m_btmercato.BTRunner(ir).maxTradedPrice)

                            ' The two X positions are ordered so that the width stays positive.
                            ' Normally, posmin_x 40 and posmax_x 120 give X 265 and width 80; when
                            ' inverted, the maximum's position becomes the left edge.
                            If TSB_Invert.Checked Then
                                rectminmax.X = 225 + posmax_x
                                rectminmax.Width = (posmin_x - posmax_x)
                            Else
                                rectminmax.X = 225 + posmin_x
                                rectminmax.Width = (posmax_x - posmin_x)
                            End If
                            e.Graphics.FillRectangle(Brushes.LightGreen, rectminmax)
                            e.Graphics.DrawRectangle(Pens.DarkGray, rectminmax)
                        End If

                    End If
                    ' The best-price markers need BestRowToBack or BestRowToLay to be zero or
                    ' more. Each is a 16-pixel vertical stroke at the price with 4-pixel serifs at
                    ' both ends, pointing left for back and right for lay. The X adds 5 + LCOL1 +
                    ' LCOL2 to getXFromQuota.
                    If TSB_MQP.Checked AndAlso m_btmercato.BTRunner(ir).BestRowToBack >= 0 Then
                        Dim xpunta As Integer = getXFromQuota(m_btmercato.BTRunner(ir).BestAvToBack) + 5 + LCOL1 + LCOL2
                        Dim ybest As Integer = rectselezione.Y + rectselezione.Height / 2
                        e.Graphics.DrawLine(m_pennaTSMIgliorePunta, xpunta, ybest - 8, xpunta, ybest + 8)
                        e.Graphics.DrawLine(m_pennaTSMIgliorePunta, xpunta, ybest - 8, xpunta - 4, ybest - 8)
                        e.Graphics.DrawLine(m_pennaTSMIgliorePunta, xpunta, ybest + 8, xpunta - 4, ybest + 8)

                    End If
                    If TSB_MQB.Checked AndAlso m_btmercato.BTRunner(ir).BestRowToLay >= 0 Then
                        Dim xbanca As Integer = getXFromQuota(m_btmercato.BTRunner(ir).BestAvToLay) + 5 + LCOL1 + LCOL2
                        Dim ybest As Integer = rectselezione.Y + rectselezione.Height / 2
                        e.Graphics.DrawLine(m_pennaTSMIglioreBanca, xbanca, ybest - 8, xbanca, ybest + 8)
                        e.Graphics.DrawLine(m_pennaTSMIglioreBanca, xbanca, ybest - 8, xbanca + 4, ybest - 8)
                        e.Graphics.DrawLine(m_pennaTSMIglioreBanca, xbanca, ybest + 8, xbanca + 4, ybest + 8)
                    End If


                    'cerchietto ultimo volume matchato
                    If m_btmercato.btMarketbook.runners(id).lastPriceTraded > 0 Then
                        ' The last traded price is marked by a 12-pixel circle centred on its axis
                        ' position and on the row's midline.
                        Dim rectultmatchatt As Rectangle = New Rectangle
                        Dim posizx As Double = getXFromQuota(m_btmercato.btMarketbook.runners(id).lastPriceTraded)

                        rectultmatchatt.X = 225 + posizx - 6
                        rectultmatchatt.Width = 12
                        rectultmatchatt.Y = rectselezione.Y + rectselezione.Height / 2 - 6
                        rectultmatchatt.Height = 12
                        e.Graphics.FillEllipse(BRUSHLASTTRADEDPRICE, rectultmatchatt)
                        e.Graphics.DrawEllipse(Pens.Black, rectultmatchatt)

                        ' The label box is 50 pixels wide, centred on the circle (X + 6 - 25), and
                        ' 17 pixels higher. It starts no further left than 215, and when it would
                        ' start beyond 225 + lcol3 - 30 it is moved to 225 + lcol3 - LCOL1.
                        rectultmatchatt.Y -= 17
                        rectultmatchatt.X += 6
                        rectultmatchatt.X -= 25
                        rectultmatchatt.Width = 50
                        If rectultmatchatt.X < 215 Then rectultmatchatt.X = 215
                        If rectultmatchatt.X > 225 + lcol3 - 30 Then rectultmatchatt.X = 225 + lcol3 - LCOL1

                        e.Graphics.DrawString(m_btmercato.btMarketbook.runners(id).lastPriceTraded.ToString, m_font8bold, temaSelezionato.brush_genericFG, rectultmatchatt, GLOB_sf_centrato)

                        ' The implied probability is 100 divided by the price, with one decimal. A
                        ' last price of 4 shows "25.0 %", drawn 30 pixels right of the price
                        ' label.
                        If TSB_Percent.Checked AndAlso m_btmercato.btMarketbook.runners(id).lastPriceTraded > 0 Then
                            rectultmatchatt.X += 30
                            e.Graphics.DrawString((1 / m_btmercato.btMarketbook.runners(id).lastPriceTraded * 100).ToString("F1", BTNUMBERFORMAT) & " %", m_font8regular, temaSelezionato.brush_testoLVverde, rectultmatchatt, GLOB_sf_centrato)

                        End If

                    End If

                    'marker del tradescope
                    If listaTSMarker IsNot Nothing Then

                        'I MARKER VENGONO VISUALIZZATI IN TUTTI I MERCATI CON UNA STESSA SELEZIONE, 
                        For Each mrk In listaTSMarker.FindAll(Function(tm) tm.tipomercato = m_MarketType Or tm.tipomercato = "")
                            ' Markers with an empty tipomercato match any market type. Each is a
                            ' 2-pixel vertical line at its price, spanning m_numero_runners_AWLP
                            ' rows. Its coordinates do not depend on the current row, so each
                            ' drawn row redraws the same lines.
                            Dim x_mrk As Integer = 225 + getXFromQuota(mrk.quota)
                            Dim y1_mrk As Integer = 25 + SPAZIOTITOLO
                            Dim y2_mrk As Integer = 5 + m_altezzariga_ts * m_numero_runners_AWLP + 20 + SPAZIOTITOLO

                            ' The brush and pen are built from mrk.colore for each marker and
                            ' disposed by Using.
                            Using brush_mrk As New SolidBrush(mrk.colore), penna_mrk As New Pen(brush_mrk, 2)
                                e.Graphics.DrawLine(penna_mrk, x_mrk, y1_mrk, x_mrk, y2_mrk)
                            End Using
                        Next

                    End If

                    'disegno le scommesse messe
                    If m_btmercato.btMarketbook.status <> MarketStatus.CLOSED AndAlso m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED Then
                        ' Orders are drawn only while the market is neither CLOSED nor SUSPENDED.
                        ' Simulation mode reads OrdiniSIMULAZIONE from the BTRunner; otherwise the
                        ' orders list of the market-book runner is used, and it is checked for
                        ' Nothing.
                        Dim orderrunner As List(Of BookOrder)
                        If ModoSIMULAZIONE Then
                            orderrunner = m_btmercato.BTRunner(ir).OrdiniSIMULAZIONE
                        Else
                            orderrunner = m_btmercato.btMarketbook.runners(id).orders
                        End If

                        If orderrunner IsNot Nothing Then
                            For Each scm In orderrunner
                                ' Only EXECUTABLE orders get a 10-pixel square at their price.
                                ' Back orders go above the midline, with the top 14 pixels above
                                ' it, and lay orders below, with the top 4 pixels below it, so a
                                ' back and a lay at the same price stay distinct.
                                If scm.status = OrderStatus.EXECUTABLE Then
                                    Dim x_scm As Integer = getXFromQuota(scm.price)
                                    Dim r_scm As Integer = 5
                                    Dim rect_quadratino_scm As New Rectangle
                                    rect_quadratino_scm.X = 225 + x_scm - r_scm
                                    If scm.side = Side.BACK Then
                                        rect_quadratino_scm.Y = rectselezione.Y + rectselezione.Height / 2 - (2 * r_scm) - 4
                                    Else
                                        rect_quadratino_scm.Y = rectselezione.Y + rectselezione.Height / 2 + 4
                                    End If
                                    rect_quadratino_scm.Width = 2 * r_scm
                                    rect_quadratino_scm.Height = 2 * r_scm

                                    'AGGIONRO LA LISTA DI QUESTE SCOMMESSE PER AVERE LA POSIZIONE PER IL CLICK DI DELETE RAPIDO
                                    m_TS_listaRectScommesse.Add(New clTS_ordinetraderscopio() With {.rect = rect_quadratino_scm, .betid = scm.betId})

                                    e.Graphics.FillRectangle(BRUSHSFONDOSCOMMESSE, rect_quadratino_scm)
                                    e.Graphics.DrawRectangle(Pens.Gray, rect_quadratino_scm)

                                End If
                            Next
                        End If
                    End If
                    'end scommesse messe

                    'SCRIVO IL RISULTATO FINALE
                    If m_btmercato.btMarketbook.runners(id).status = RunnerStatus.WINNER Then

                        ' WINNER, PLACED and LOSER rows fill the strategy column with a labelled
                        ' box inset 5 pixels vertically, in that result's own fill and text
                        ' brushes. ACTIVE rows get no box.
                        Dim rectrisultato As Rectangle = rectselezione
                        rectrisultato.X = 225 + lcol3 + 5 + SPAZIOVOLUME + SPAZIOSEGNALI
                        rectrisultato.Width = SPAZIOSTRAT
                        rectrisultato.Inflate(0, -5)
                        e.Graphics.FillRectangle(BRUSHSELVINCENTE, rectrisultato)
                        e.Graphics.DrawRectangle(Pens.LightGray, rectrisultato)
                        e.Graphics.DrawString(My.Resources.RisorseBT.VINCENTE, m_font8bold, BRUSHTESTOSELVINCENTE, rectrisultato, GLOB_sf_centrato)

                    ElseIf m_btmercato.btMarketbook.runners(id).status = RunnerStatus.PLACED Then
                        Dim rectrisultato As Rectangle = rectselezione
                        rectrisultato.X = 225 + lcol3 + 5 + SPAZIOVOLUME + SPAZIOSEGNALI
                        rectrisultato.Width = SPAZIOSTRAT
                        rectrisultato.Inflate(0, -5)
                        e.Graphics.FillRectangle(BRUSHSELPIAZZATO, rectrisultato)
                        e.Graphics.DrawRectangle(Pens.LightGray, rectrisultato)
                        e.Graphics.DrawString(My.Resources.RisorseBT.PIAZZATO, m_font8bold, BRUSHTESTOSELPIAZZATO, rectrisultato, GLOB_sf_centrato)
                    ElseIf m_btmercato.btMarketbook.runners(id).status = RunnerStatus.LOSER Then
                        Dim rectrisultato As Rectangle = rectselezione
                        rectrisultato.X = 225 + lcol3 + 5 + SPAZIOVOLUME + SPAZIOSEGNALI
                        rectrisultato.Width = SPAZIOSTRAT
                        rectrisultato.Inflate(0, -5)
                        e.Graphics.FillRectangle(BRUSHSELPERDENTE, rectrisultato)
                        e.Graphics.DrawRectangle(Pens.LightGray, rectrisultato)
                        e.Graphics.DrawString(My.Resources.RisorseBT.PERDENTE, m_font8bold, BRUSHTESTOSELPERDENTE, rectrisultato, GLOB_sf_centrato)

                    End If

                End If

            Next

            'end della creazione dei runner

            'runner rimossi dalla runnerCatalog
            For i = 1 To m_numero_runners
                ' The removed-runner pass walks BTRunner indexes 1 to m_numero_runners in index
                ' order, not through m_runnersinordine. It appends each REMOVED runner after the
                ' rows already drawn. These rows are not added to m_listaIdB1TS and get no axis,
                ' orders or P&L.
                Dim id As Integer = m_btmercato.BTRunner(i).idB0SuMarketBook

                If m_btmercato.btMarketbook.runners(id).status = RunnerStatus.REMOVED Then
                    Dim runner As Integer = m_btmercato.BTRunner(i).idB0SuMarketCat

                    righeDisegnate += 1
                    Dim rectselezionermossa As Rectangle = New Rectangle
                    rectselezionermossa.X = 45
                    rectselezionermossa.Width = LCOL2
                    ' This works out to 40 + SPAZIOTITOLO + (row - 1) * m_altezzariga_ts, which is
                    ' 15 pixels below where an active row would start.
                    rectselezionermossa.Y = 5 + (righeDisegnate - 1) * m_altezzariga_ts + 20 + SPAZIOTITOLO + 15 'usato lo stesso posto dell'orario
                    rectselezionermossa.Height = m_altezzariga_ts
                    rectselezionermossa.Inflate(-4, -4)
                    e.Graphics.DrawString(m_btmercato.BTRunner(i).selectionNameWH, m_font10bold, temaSelezionato.genericDisabledFGBrush, rectselezionermossa, New StringFormat() With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Near})

                    'rettangolo delle quote verdi
                    rectselezionermossa.X = 5
                    ' The index box reuses the already inset rectangle, resets Height and insets
                    ' it again. Its top therefore ends 4 pixels below the name's, with the same
                    ' height, 8 pixels less than a row.
                    rectselezionermossa.Width = LCOL1
                    rectselezionermossa.Height = m_altezzariga_ts
                    rectselezionermossa.Inflate(-4, -4)

                    ' A flat grey box marks the runner as removed, and IdealTextBrush picks the
                    ' number colour from this brush.
                    Dim sfondo_quote_brush As Brush = Brushes.Gray

                    e.Graphics.FillRectangle(sfondo_quote_brush, rectselezionermossa)

                    e.Graphics.DrawRectangle(Pens.LightGray, rectselezionermossa)

                    ' Numbering repeats the rules of the active rows: when idSport is "7", the
                    ' catalogue index plus one goes small in a corner with CLOTH_NUMBER and
                    ' STALL_DRAW beside it.
                    If m_btmercato.idSport = "7" Then

                        If m_btmercato.btMarketcatalogue.runners(runner).metadata.CLOTH_NUMBER <> "" Then
                            Dim testo_drawnumber As String = m_btmercato.btMarketcatalogue.runners(runner).metadata.CLOTH_NUMBER
                            Dim sizefont_drawnumber As Font = m_font11bold
                            If m_btmercato.btMarketcatalogue.runners(runner).metadata.STALL_DRAW <> "" Then
                                testo_drawnumber &= vbCrLf & "(" & m_btmercato.btMarketcatalogue.runners(runner).metadata.STALL_DRAW & ")"
                                sizefont_drawnumber = m_font8bold
                            End If

                            Dim rectselezione_drawnumber As Rectangle = rectselezionermossa
                            rectselezione_drawnumber.Inflate(0, -2)

                            e.Graphics.DrawString(testo_drawnumber, sizefont_drawnumber, ModMain.IdealTextBrush(sfondo_quote_brush), rectselezione_drawnumber, GLOB_sf_centrodx)

                        End If

                        e.Graphics.DrawString((runner + 1).ToString, m_font7small, ModMain.IdealTextBrush(sfondo_quote_brush), rectselezionermossa, GLOB_sf_altosx)

                    Else
                        e.Graphics.DrawString((runner + 1).ToString, m_font8bold, ModMain.IdealTextBrush(sfondo_quote_brush), rectselezionermossa, New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center})
                    End If

                    ' The axis area of a removed row shows RIMOSSA and RemovalDate formatted
                    ' "dd/MM HH:mm:ss", in the disabled foreground brush.
                    rectselezionermossa.X = 225
                    rectselezionermossa.Width = lcol3

                    e.Graphics.DrawString(My.Resources.RisorseBT.RIMOSSA & " | " & Format(m_btmercato.btMarketbook.runners(id).RemovalDate, "dd/MM HH:mm:ss"), m_font8bold, temaSelezionato.genericDisabledFGBrush, rectselezionermossa, GLOB_sf_centrosx)

                End If
            Next
            'runner rimossi dalla runnerCatalog )

        Catch ex As Exception
        End Try

    End Sub


End Class
