' Owner-draws the body cells of the griglia market grid in one CellPainting handler, choosing what
' to draw from the column index and taking its data from m_btmercato. The row Tag is an index into
' m_btmercato.BTRunner, whose entry holds separate positions into the market book runners (status,
' prices, traded data) and the market catalogue runners (names and metadata). The same index
' selects entries in the form's per-runner arrays for blinking, signals and colours. Drawing also
' depends on form fields set by other handlers, such as the row and column under the pointer, and
' on BTOptions and the selected theme. Besides drawing, it writes the last traded price, matched
' volume and WOM into cell values and the shown ladder price into ladder cell Tags, then marks
' each paint handled so the grid draws nothing of its own.
Imports System.Runtime.InteropServices
Imports Betfair.ESASwagger.Model
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ModApiBetfair
Imports Betfair.ESAClient.Protocol

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form
#Disable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Runs for every cell the grid repaints, header cells included, so all the work below repeats
    ''' on each repaint of each visible cell; every path past the first guard reaches e.Handled =
    ''' True unless an exception is thrown.
    ''' </summary>
    Private Sub griglia_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles griglia.CellPainting
#Enable Warning IDE1006 ' Naming Styles
        Try
            Dim indrunner As Integer
            Dim indrunnercatalog As Integer
            Dim rigainteraBTRunner As Rectangle

            ' Header cells (RowIndex -1), and any paint before the first market book exists, fall
            ' back to the grid's own background and content painting within ClipBounds and are
            ' marked handled.
            If m_btmercato.btMarketbook Is Nothing OrElse e.RowIndex < 0 Then
                e.PaintBackground(e.ClipBounds, True)
                e.PaintContent(e.ClipBounds)
                e.Handled = True
                Exit Sub
            End If
            ' DrawRectangle outlines cover width + 1 by height + 1 pixels, so this rectangle is
            ' one pixel smaller than the cell to keep such outlines inside it; an 80x40 cell at
            ' (100, 20) gives (100, 20, 79, 39), whose outline ends on the cell's last pixels at x
            ' 179 and y 59.
            rigainteraBTRunner = New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 1, e.CellBounds.Height - 1)

            ' The row Tag is the BTRunner index for this row; the same index picks entries in
            ' brushesSelezioni, m_segnale_presente_punta and m_segnale_presente_banca,
            ' m_BlinkaGriglia, pettorine and the ProbBar1 queries, and the chart code walks
            ' BTRunner from 1 to m_numero_runners, so rows and all these arrays share one index
            ' space.
            Dim indrunnerBTRunner As Integer = griglia.Rows(e.RowIndex).Tag
            ' The book and the catalogue keep their runners in separate lists, so each BTRunner
            ' entry carries a position into each: idB0SuMarketCat for catalogue data such as the
            ' runner name and metadata, idB0SuMarketBook for book data such as status, prices, sp
            ' and lastPriceTraded.
            indrunnercatalog = m_btmercato.BTRunner(indrunnerBTRunner).idB0SuMarketCat
            indrunner = m_btmercato.BTRunner(indrunnerBTRunner).idB0SuMarketBook
            Dim runner = m_btmercato.btMarketbook.runners(indrunner)
            Dim RunnerCatalog = m_btmercato.btMarketcatalogue.runners(indrunnercatalog)

            ' The ladder column Cases are ranges computed from NUMCOLONNEPUNTA and NUMCOLONNEBANCA
            ' at each paint, so changing those options moves the columns with no change here; a
            ' column that matches no Case gets no drawing but is still marked handled at the end.
            Select Case e.ColumnIndex
                ' Name column: a fill by runner status, an optional hide icon, sport-specific
                ' images, the runner text, signal markers, a numbered badge, order counts, P/L
                ' figures and result tags, painted in this order so later items sit on top of
                ' earlier ones.
                Case GRIGLIACOLSELEZIONE

                    e.PaintBackground(e.CellBounds, True)

                    ' At most one of the three result tags is drawn, RisImpossibile taking
                    ' priority over RisImpossibileAttuale and that over RisImpossibileProssimo;
                    ' all stay False unless the option is on and m_MarketType is listed in
                    ' mercati_ris_impossibili.
                    Dim RisImpossibile As Boolean = False
                    Dim RisImpossibileProssimo As Boolean = False
                    Dim RisImpossibileAttuale As Boolean = False


                    If modOpzioni.BTOptions.Risultati.RisultatiImpossibili AndAlso mercati_ris_impossibili.Contains(m_MarketType) Then
                        If FRMMKT_idsport = "1" AndAlso risCalcio IsNot Nothing Then
                            ' Sport "1" with a score object runs all three checks with the runner
                            ' name and its 1-based catalogue position (indrunnercatalog + 1);
                            ' sport "2" with a tennis score runs only the impossible check, and
                            ' any other sport leaves every flag False.
                            RisImpossibile = ERisultatoImpossibile2(risCalcio, RunnerCatalog.runnerName, m_MarketType, indrunnercatalog + 1)
                            RisImpossibileProssimo = ERisultatoProssimo(risCalcio.GoalAtt_H, risCalcio.GoalAtt_A, RunnerCatalog.runnerName, m_MarketType)
                            RisImpossibileAttuale = ERisultatoAttuale(FRMMKT_idevento, RunnerCatalog.runnerName, m_MarketType, indrunnercatalog + 1)
                        ElseIf FRMMKT_idsport = "2" AndAlso risTB IsNot Nothing Then
                            RisImpossibile = ErisultatoTennisImpossibile(risTB, m_MarketType, indrunnercatalog + 1, m_numero_runners)
                        End If
                    End If

                    Dim r = rigainteraBTRunner

                    ' Inset by 2 pixels on each side: a 79x39 rigainteraBTRunner at (100, 20)
                    ' gives r = (102, 22, 75, 35), leaving a 2-pixel ring of cell background
                    ' around the fill.
                    r.Y += 2
                    r.X += 2
                    r.Width -= 4
                    r.Height -= 4

                    ' Gray stays the fill for any runner status other than ACTIVE, LOSER, PLACED
                    ' and WINNER.
                    Dim b1 As Brush = Brushes.Gray

                    ' For an ACTIVE runner the fill is chosen in priority order: EVIDENZIA_Brush
                    ' when EVIDENZIA_Attivo is set, else the runner's brush from brushesSelezioni
                    ' when coloraCellaNome is on, else the theme's list-view background.
                    If runner.status = RunnerStatus.ACTIVE Then

                        If m_btmercato.BTRunner(indrunnerBTRunner).EVIDENZIA_Attivo Then
                            b1 = m_btmercato.BTRunner(indrunnerBTRunner).EVIDENZIA_Brush
                        Else
                            If modOpzioni.BTOptions.TradingGrid.coloraCellaNome = True Then
                                b1 = brushesSelezioni(indrunnerBTRunner)
                            Else
                                b1 = temaSelezionato.brush_listvwlighterBG
                            End If
                        End If
                    ElseIf (runner.status = RunnerStatus.LOSER Or runner.status = RunnerStatus.PLACED Or runner.status = RunnerStatus.WINNER) Then
                        ' Settled runners (LOSER, PLACED or WINNER) share the theme's disabled
                        ' background.
                        b1 = temaSelezionato.brush_listvwdisabledBG
                    End If

                    e.Graphics.FillRectangle(b1, r)

                    ' The hide icon is a 10x10 image at the bottom left, 3 pixels in from the left
                    ' with its top 15 pixels above the bottom edge; with a 39-pixel
                    ' rigainteraBTRunner it covers y + 24 to y + 34.
                    If modOpzioni.BTOptions.TradingGrid.abilitaNascondiSel = True Then

                        Dim r3 = rigainteraBTRunner

                        r3.Y += (rigainteraBTRunner.Height - 15)
                        r3.X += 3
                        r3.Height = 10
                        r3.Width = 10

                        ' On dark themes a colour-inverted copy is drawn instead; the Using block
                        ' disposes both the loaded resource and the inverted copy after drawing.
                        If GLOB_ISTEMASCURO Then
                            Using hideImg = My.Resources.RisorseBT._10_hide, hideInv = InvertImageColors(hideImg)
                                e.Graphics.DrawImage(hideInv, r3)
                            End Using
                        Else
                            e.Graphics.DrawImage(My.Resources.RisorseBT._10_hide, r3)
                        End If

                    End If

                    ' x_Testo is the left offset of the runner text inside r, starting at 20 and
                    ' grown when an image goes before the name: sport "7" adds 24 when a pettorine
                    ' image exists and 20 otherwise, and football match odds or half time adds
                    ' altezzasingolastat for rows that get an image.
                    Dim x_Testo As Integer = 20
                    If m_btmercato.idSport = "7" Then


                        If m_btmercato.pettorine IsNot Nothing AndAlso m_btmercato.pettorine(indrunnerBTRunner) IsNot Nothing Then
                            x_Testo += 24
                        Else
                            x_Testo += 20
                        End If

                    ElseIf m_btmercato.idSport = "1" AndAlso
                       (m_btmercato.btMarketcatalogue.description.marketType = "MATCH_ODDS" Or
                       m_btmercato.btMarketcatalogue.description.marketType = "HALF_TIME") AndAlso risCalcio IsNot Nothing Then

                        ' In football MATCH_ODDS and HALF_TIME markets, BTRunner indices 1 and 2
                        ' show pichome and picaway when those are loaded, and index 3 shows an X
                        ' icon; the text offset grows only for rows that actually receive one of
                        ' these images.
                        If pichome.Image IsNot Nothing AndAlso indrunnerBTRunner = 1 Then
                            x_Testo += altezzasingolastat

                            ' Images are 24x24, 18 pixels in from the left and vertically centred,
                            ' so in a 40-pixel cell the top is at Y + 8.
                            e.Graphics.DrawImage(pichome.Image, e.CellBounds.X + 18, e.CellBounds.Y + CInt((e.CellBounds.Height - 24) / 2), 24, 24)
                        ElseIf picaway.Image IsNot Nothing AndAlso indrunnerBTRunner = 2 Then
                            x_Testo += altezzasingolastat

                            e.Graphics.DrawImage(picaway.Image, e.CellBounds.X + 18, e.CellBounds.Y + CInt((e.CellBounds.Height - 24) / 2), 24, 24)
                        Else
                            If indrunnerBTRunner = 3 Then
                                x_Testo += altezzasingolastat
                                If GLOB_ISTEMASCURO Then
                                    ' The 24-pixel X resource, the white one on dark themes, is
                                    ' scaled into a 20x20 bitmap and centred 2 pixels further
                                    ' right than the team images; both bitmaps are disposed after
                                    ' drawing.
                                    Using srcX = My.Resources.RisorseBT._24_x_white, bmpX As New Bitmap(srcX, New Size(20, 20))
                                        e.Graphics.DrawImage(bmpX, e.CellBounds.X + 20, e.CellBounds.Y + CInt((e.CellBounds.Height - 20) / 2), 20, 20)
                                    End Using
                                Else
                                    Using srcX = My.Resources.RisorseBT._24_x, bmpX As New Bitmap(srcX, New Size(20, 20))
                                        e.Graphics.DrawImage(bmpX, e.CellBounds.X + 20, e.CellBounds.Y + CInt((e.CellBounds.Height - 20) / 2), 20, 20)
                                    End Using
                                End If

                            End If

                        End If

                    End If

                    ' r2 is the text area: it starts x_Testo pixels into r and gives up x_Testo +
                    ' 18 pixels of width, so its right edge stays left of the numbered badge drawn
                    ' at Width - 18.
                    Dim r2 = r
                    r2.X += x_Testo
                    r2.Width -= (x_Testo + 18)

                    ' With matched bets the name takes only the top two thirds of r, leaving the
                    ' bottom third to the P/L line laid out by r4; a 35-pixel r gives a 23-pixel
                    ' name band.
                    If m_btmercato.MKT_TotMyBetsMatched > 0 Then r2.Height *= 2 / 3


                    ' The text is e.Value, drawn with a brush that IdealTextBrush derives from the
                    ' fill brush b1.
                    e.Graphics.DrawString(e.Value.ToString, e.CellStyle.Font, IdealTextBrush(b1), r2, GLOB_sf_centrosx)

                    ' Signal markers sit at the top right in 28-pixel slots moving left from Width
                    ' - 28: with both present the B marker is at X + Width - 56 and the P marker
                    ' at X + Width - 84; with only P it takes X + Width - 56.
                    If m_segnale_presente_punta(indrunnerBTRunner) Or m_segnale_presente_banca(indrunnerBTRunner) Then

                        Dim xdx As Integer = rigainteraBTRunner.X + rigainteraBTRunner.Width - 28
                        Dim ytesto As Integer = rigainteraBTRunner.Y + 1
                        If (m_segnale_presente_banca(indrunnerBTRunner) = True) Then
                            xdx -= 28
                            e.Graphics.DrawImage(My.Resources.RisorseBT._16_segnale, xdx, ytesto, 12, 12)
                            e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_B, font8bold, temaSelezionato.brush_genericFG, xdx + 12, ytesto)
                        End If

                        If (m_segnale_presente_punta(indrunnerBTRunner) = True) Then
                            xdx -= 28
                            e.Graphics.DrawImage(My.Resources.RisorseBT._16_segnale, xdx, ytesto, 12, 12)
                            e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_P, font8bold, temaSelezionato.brush_genericFG, xdx + 12, ytesto)
                        End If

                    End If




                    If (m_btmercato.BTRunner(indrunnerBTRunner) IsNot Nothing) Then

                        Dim bt_run_pos = m_btmercato.BTRunner(indrunnerBTRunner)
                        ' The badge appears only for PosSelezioneQP values 1 to 5: 1 is red with
                        ' white text, 2 yellow with black, 3 green with white, and 4 and 5 white
                        ' with black.
                        If bt_run_pos.PosSelezioneQP > 0 And bt_run_pos.PosSelezioneQP < 6 Then

                            Dim rigairapos As New Rectangle

                            rigairapos.X = rigainteraBTRunner.X + rigainteraBTRunner.Width - 18
                            rigairapos.Width = 12
                            rigairapos.Height = 12
                            ' Vertically centred 12-pixel square: for a 39-pixel row (39 - 12) / 2
                            ' is 13.5, which CInt rounds to the even value 14.
                            rigairapos.Y = rigainteraBTRunner.Y + CInt((rigainteraBTRunner.Height - rigairapos.Height) / 2)

                            Dim sfondo As Brush
                            Dim testo_brush As Brush
                            If bt_run_pos.PosSelezioneQP = 1 Then
                                sfondo = Brushes.Red
                                testo_brush = Brushes.White
                            ElseIf bt_run_pos.PosSelezioneQP = 2 Then
                                sfondo = Brushes.Yellow
                                testo_brush = Brushes.Black
                            ElseIf bt_run_pos.PosSelezioneQP = 3 Then
                                sfondo = Brushes.Green
                                testo_brush = Brushes.White
                            Else
                                sfondo = Brushes.White
                                testo_brush = Brushes.Black
                            End If
                            e.Graphics.FillRectangle(sfondo, rigairapos)
                            e.Graphics.DrawRectangle(Pens.Black, rigairapos)
                            ' The rectangle moves down one pixel after the box is drawn, so only
                            ' the number shifts, not the box.
                            rigairapos.Y += 1
                            e.Graphics.DrawString(bt_run_pos.PosSelezioneQP.ToString, font8regular, testo_brush, rigairapos, GLOB_sf_centrato)

                        End If
                        bt_run_pos = Nothing

                    End If

                    ' Up to three 14x9 white tags along the bottom edge show NroScNonAbbinate,
                    ' NroScAbbinateParzialmente and NroScAbbinateTotalmente, each placed
                    ' XdaDX_ScNA, XdaDX_ScPA or XdaDX_ScTA pixels from the right and skipped when
                    ' its count is 0.
                    If modOpzioni.BTOptions.TradingGrid.MostraScomm Then

                        Dim bt_run = m_btmercato.BTRunner(indrunnerBTRunner)
                        If bt_run.NroScNonAbbinate > 0 Then
                            Dim rigScNA As New Rectangle
                            rigScNA.X = rigainteraBTRunner.X + rigainteraBTRunner.Width - XdaDX_ScNA
                            rigScNA.Y = rigainteraBTRunner.Y + rigainteraBTRunner.Height - 12
                            rigScNA.Height = 9
                            rigScNA.Width = 14
                            e.Graphics.FillRectangle(Brushes.White, rigScNA)
                            e.Graphics.DrawString(bt_run.NroScNonAbbinate.ToString, font7bold, BRUSHSFONDOSCOMMESSE, rigScNA, GLOB_sf_centrato)

                        End If
                        If bt_run.NroScAbbinateParzialmente > 0 Then
                            Dim rigScPA As New Rectangle
                            rigScPA.X = rigainteraBTRunner.X + rigainteraBTRunner.Width - XdaDX_ScPA
                            rigScPA.Y = rigainteraBTRunner.Y + rigainteraBTRunner.Height - 12
                            rigScPA.Height = 9
                            rigScPA.Width = 14
                            e.Graphics.FillRectangle(Brushes.White, rigScPA)
                            e.Graphics.DrawString(bt_run.NroScAbbinateParzialmente.ToString, font7bold, BRUSHSFONDOPARZESEG, rigScPA, GLOB_sf_centrato)

                        End If
                        If bt_run.NroScAbbinateTotalmente > 0 Then
                            Dim rigScTA As New Rectangle
                            rigScTA.X = rigainteraBTRunner.X + rigainteraBTRunner.Width - XdaDX_ScTA
                            rigScTA.Y = rigainteraBTRunner.Y + rigainteraBTRunner.Height - 12
                            rigScTA.Height = 9
                            rigScTA.Width = 14
                            e.Graphics.FillRectangle(Brushes.White, rigScTA)
                            e.Graphics.DrawString(bt_run.NroScAbbinateTotalmente.ToString, font7bold, BRUSHSFONDOTOTESEG, rigScTA, GLOB_sf_centrato)

                        End If
                        bt_run = Nothing

                    End If
                    ' For sport "7" the pettorine image, when present, is drawn 24x24 at the left;
                    ' otherwise a 20x20 square filled with SCN_Sfondo, outlined with SCN_Bordo and
                    ' holding CLOTH_NUMBER appears, but only when CLOTH_NUMBER is not empty and
                    ' both brushes are set.
                    If m_btmercato.idSport = "7" Then

                        If m_btmercato.pettorine IsNot Nothing AndAlso m_btmercato.pettorine(indrunnerBTRunner) IsNot Nothing Then

                            e.Graphics.DrawImage(m_btmercato.pettorine(indrunnerBTRunner), e.CellBounds.X + 18, e.CellBounds.Y + CInt((e.CellBounds.Height - 24) / 2), 24, 24)
                        Else
                            If RunnerCatalog.metadata.CLOTH_NUMBER <> "" AndAlso
                                Not m_btmercato.BTRunner(indrunnerBTRunner).SCN_Sfondo Is Nothing AndAlso
                                 Not m_btmercato.BTRunner(indrunnerBTRunner).SCN_Bordo Is Nothing Then
                                Dim rigaclrith As Rectangle = e.CellBounds
                                rigaclrith.X += 18
                                rigaclrith.Y += CInt((e.CellBounds.Height - 20) / 2)
                                rigaclrith.Height = 20
                                rigaclrith.Width = 20
                                e.Graphics.FillRectangle(m_btmercato.BTRunner(indrunnerBTRunner).SCN_Sfondo, rigaclrith)
                                e.Graphics.DrawRectangle(m_btmercato.BTRunner(indrunnerBTRunner).SCN_Bordo, rigaclrith)
                                e.Graphics.DrawString(RunnerCatalog.metadata.CLOTH_NUMBER, font9bold, IdealTextBrush(m_btmercato.BTRunner(indrunnerBTRunner).SCN_Sfondo), rigaclrith, GLOB_sf_centrato)
                            End If
                        End If
                    End If

                    ' The P/L line is drawn when the market has matched bets or
                    ' StatoPrevisioneVincita is on; it starts 5 pixels right of the text offset so
                    ' it lines up under the name.
                    If m_btmercato.MKT_TotMyBetsMatched > 0 Or m_btmercato.StatoPrevisioneVincita Then

                        Dim r4 = r

                        r4.X += (x_Testo + 5)
                        r4.Width -= (x_Testo + 5)
                        ' With a 35-pixel r, Y moves down 23 (35 * 2 / 3 rounded) and the height
                        ' becomes 12, matching the 23-pixel name band above it.
                        r4.Y += r4.Height * 2 / 3
                        r4.Height /= 3
                        ' Live figures are shown only while the market is not CLOSED and the
                        ' runner is ACTIVE; otherwise the branch further down shows the settled
                        ' gross P/L.
                        If m_btmercato.btMarketbook.status <> MarketStatus.CLOSED AndAlso runner.status = RunnerStatus.ACTIVE Then

                            ' Single-winner markets other than the ASIAN_HANDICAP_DOUBLE_LINE
                            ' betting type show one P/L and one forecast figure, markets with more
                            ' than one winner show pairs, and a single-winner
                            ' ASIAN_HANDICAP_DOUBLE_LINE market or numberOfWinners below 1 shows
                            ' nothing here.
                            If m_btmercato.btMarketbook.numberOfWinners = 1 AndAlso m_btmercato.btMarketcatalogue.description.bettingType <> "ASIAN_HANDICAP_DOUBLE_LINE" Then
                                Dim pl As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).PLSeVince
                                Dim pl_prev As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).PREV_esitoLMaxCompleto
                                ' With PLNETTO on, only positive figures are scaled by
                                ' MoltiplicatoreCommissioni, so losses show unchanged; were the
                                ' multiplier 0.95, a P/L of 10 would show as 9.50 while -10 stays
                                ' -10.
                                If BTOptions.Generale.PLNETTO = True Then
                                    If pl > 0 Then pl *= m_btmercato.MoltiplicatoreCommissioni
                                    If pl_prev > 0 Then pl_prev *= m_btmercato.MoltiplicatoreCommissioni
                                End If
                                ' The P/L figure appears only with matched bets, and r4 then moves
                                ' right by its measured width so the forecast follows it; without
                                ' matched bets the forecast starts at the left of r4.
                                If m_btmercato.MKT_TotMyBetsMatched > 0 Then
                                    Dim valore_pl_str = pl.ToString("C2", BTNUMBERFORMAT)
                                    e.Graphics.DrawString(valore_pl_str, font8bold, getBrushFromDecimal(pl, False), r4, GLOB_sf_centrosx)
                                    Dim longstringa As Size = TextRenderer.MeasureText(valore_pl_str, font8bold)
                                    r4.X += longstringa.Width


                                End If
                                ' The forecast is hidden while the market is SUSPENDED or when
                                ' mostraPrevisioneScommessa is off, and is drawn with a " » "
                                ' prefix after the P/L figure.
                                If m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED AndAlso BTOptions.TradingGrid.mostraPrevisioneScommessa = True Then

                                    If m_btmercato.StatoPrevisioneVincita Then e.Graphics.DrawString(" » " & pl_prev.ToString("C2", BTNUMBERFORMAT), font8bold, getBrushFromDecimal(pl_prev, False), r4, GLOB_sf_centrosx)
                                End If
                            ElseIf m_btmercato.btMarketbook.numberOfWinners > 1 Then
                                ' In multi-winner markets PLSeVince and PLSeVinceMin appear as
                                ' pl/pl_min when they differ, each in its own sign colour and the
                                ' slash in the colour for 0; when equal only one figure is drawn,
                                ' and each step advances r4 by the measured width less 2 pixels.
                                Dim pl As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).PLSeVince
                                Dim pl_min As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).PLSeVinceMin
                                Dim pl_prev_max As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).PREV_esitoLMaxCompleto
                                Dim pl_prev_min As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).PREV_esitoLMinCompleto
                                If BTOptions.Generale.PLNETTO = True Then
                                    If pl > 0 Then pl *= m_btmercato.MoltiplicatoreCommissioni
                                    If pl_min > 0 Then pl_min *= m_btmercato.MoltiplicatoreCommissioni
                                End If
                                e.Graphics.DrawString(pl.ToString("C2", BTNUMBERFORMAT), font8bold, getBrushFromDecimal(pl, False), r4, GLOB_sf_centrosx)

                                If pl <> pl_min Then
                                    r4.X += TextRenderer.MeasureText(pl.ToString("C2", BTNUMBERFORMAT), font8bold).Width - 2
                                    e.Graphics.DrawString("/", font8bold, getBrushFromDecimal(0, False), r4, GLOB_sf_centrosx)
                                    r4.X += TextRenderer.MeasureText("/", font8bold).Width - 2
                                    e.Graphics.DrawString(pl_min.ToString("C2", BTNUMBERFORMAT), font8bold, getBrushFromDecimal(pl_min, False), r4, GLOB_sf_centrosx)
                                    r4.X += TextRenderer.MeasureText(pl_min.ToString("C2", BTNUMBERFORMAT), font8bold).Width - 2
                                Else
                                    r4.X += TextRenderer.MeasureText(pl.ToString("C2", BTNUMBERFORMAT), font8bold).Width - 2

                                End If

                                ' The multi-winner forecast joins PREV_esitoLMaxCompleto and
                                ' PREV_esitoLMinCompleto with a slash in one string drawn in the
                                ' colour for 0.
                                If m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED AndAlso BTOptions.TradingGrid.mostraPrevisioneScommessa = True Then
                                    If m_btmercato.StatoPrevisioneVincita Then e.Graphics.DrawString(" » " & pl_prev_max.ToString("C2", BTNUMBERFORMAT) & "/" & pl_prev_min.ToString("C2", BTNUMBERFORMAT), font8bold, getBrushFromDecimal(0, False), r4, GLOB_sf_centrosx)
                                End If

                            End If

                        ElseIf m_btmercato.MKT_TotMyBetsMatched > 0 Then
                            ' After close, or for a runner that is not ACTIVE, a market with
                            ' matched bets shows MKT_Chiuso_PL_Lordo with the Lordo_Selez label,
                            ' only for runners whose executed back plus lay amounts are above 0.
                            Dim ptr = m_btmercato.BTRunner(indrunnerBTRunner)

                            If ptr.ImportoTotaleOrdiniBExec + ptr.ImportoTotaleOrdiniLExec > 0 Then
                                e.Graphics.DrawString(ptr.MKT_Chiuso_PL_Lordo.ToString("C2", BTNUMBERFORMAT) & " (" & My.Resources.RisorseBT.Lordo_Selez & ")", font9bold, getBrushFromDecimal(ptr.MKT_Chiuso_PL_Lordo, False), r4, GLOB_sf_centrosx)

                            End If
                            ptr = Nothing

                        End If
                    End If

                    ' Result tags sit at the top right, starting 45 pixels in from the right edge,
                    ' STAT_larghezzavalori wide and 10 high, 2 pixels below the top.
                    If RisImpossibile Then
                        Dim rigaBox As Rectangle = e.CellBounds
                        rigaBox.X += rigaBox.Width - 45
                        rigaBox.Width = STAT_larghezzavalori
                        rigaBox.Y += 2
                        rigaBox.Height = 10
                        e.Graphics.FillRectangle(BRUSHRISULTATOIMPOSSIBILE, rigaBox)

                        e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_impossibile_Abbr, font7bold, Brushes.Black, rigaBox, GLOB_sf_centrato)

                    ElseIf RisImpossibileAttuale Then
                        Dim rigaBox As Rectangle = e.CellBounds
                        rigaBox.X += rigaBox.Width - 45
                        rigaBox.Width = STAT_larghezzavalori
                        rigaBox.Y += 2
                        rigaBox.Height = 10
                        e.Graphics.FillRectangle(BRUSHRISULTATOATTUALE, rigaBox)

                        e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_attuale_Abbr, font7bold, Brushes.Blue, rigaBox, GLOB_sf_centrato)

                    ElseIf RisImpossibileProssimo Then

                        Dim rigaBox As Rectangle = e.CellBounds
                        rigaBox.X += rigaBox.Width - 45
                        rigaBox.Width = STAT_larghezzavalori
                        rigaBox.Y += 2
                        rigaBox.Height = 10
                        e.Graphics.FillRectangle(BRUSHRISULTATOPROSSIMO, rigaBox)
                        e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_Prossimo_Abbr, font7bold, Brushes.Black, rigaBox, GLOB_sf_centrato)

                    End If


                    ' ProgressivoBetfair prints the runner's 1-based catalogue position in small
                    ' type at the top left, for example 1 for the first catalogue runner,
                    ' independent of the row's place in the grid.
                    If modOpzioni.BTOptions.TradingGrid.ProgressivoBetfair Then

                        e.Graphics.DrawString((indrunnercatalog + 1).ToString, font7small, IdealTextBrush(b1), e.CellBounds, GLOB_sf_altosx)

                    End If
                    ' For sport "7" the cloth number is also written at the top right, followed by
                    ' STALL_DRAW in parentheses when that is not empty, for example "5 (3)".
                    If m_btmercato.idSport = "7" AndAlso RunnerCatalog.metadata.CLOTH_NUMBER <> "" Then

                        Dim clothfull As String = RunnerCatalog.metadata.CLOTH_NUMBER
                        If RunnerCatalog.metadata.STALL_DRAW <> "" Then clothfull &= " (" & RunnerCatalog.metadata.STALL_DRAW & ")"
                        e.Graphics.DrawString(clothfull, font8bold, Brushes.Black, e.CellBounds, GLOB_sf_altodx)

                    End If

                ' Scalper column: a disabled button with light grey text when the market is not
                ' OPEN, a hot one when the stored pointer row and column are this cell, otherwise
                ' a normal one.
                Case GRIGLIACOLONNASCALPER

                    e.PaintBackground(e.CellBounds, True)
                    Dim rs = e.CellBounds

                    rs.Inflate(-1, -1)

                    If m_btmercato.btMarketbook.status <> MarketStatus.OPEN Then
                        ButtonRenderer.DrawButton(e.Graphics, rs, PushButtonState.Disabled)
                        e.Graphics.DrawString("SCALPER", font7bold, Brushes.LightGray, e.CellBounds, GLOB_sf_centrato)
                    ElseIf (m_grid_mousec = GRIGLIACOLONNASCALPER AndAlso m_grid_mouser = e.RowIndex) Then
                        ButtonRenderer.DrawButton(e.Graphics, e.CellBounds, PushButtonState.Hot)
                        e.Graphics.DrawString("SCALPER", font7bold, Brushes.Blue, e.CellBounds, GLOB_sf_centrato)
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.CellBounds, PushButtonState.Normal)
                        e.Graphics.DrawString("SCALPER", font7bold, Brushes.Black, e.CellBounds, GLOB_sf_centrato)
                    End If


                ' Cashout column: a suspended market or a settled runner replaces the content with
                ' a coloured label; otherwise the cell shows a cashout button or, without an
                ' offered value, a probability bar, plus an optional second button at the right.
                Case GRIGLIACOLCASHOUT


                    e.PaintBackground(e.CellBounds, True)

                    Dim rigacashout = rigainteraBTRunner
                    rigacashout.X += 2
                    rigacashout.Width -= 4
                    rigacashout.Y += 2
                    rigacashout.Height -= 4


                    ' The checks run in order, so the SUSPENDED label wins over any runner result;
                    ' WINNER, PLACED and LOSER each get their own fill and text brush, and PLACED
                    ' shows the enum name itself.
                    If m_btmercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                        e.Graphics.FillRectangle(BRUSHMERCATOSOSPESO, rigacashout)
                        e.Graphics.DrawString(My.Resources.RisorseBT.STATO_MERCATO_SOSPESO, font10bold, IdealTextBrush(BRUSHMERCATOSOSPESO), rigacashout, GLOB_sf_centrato)
                    ElseIf runner.status = RunnerStatus.WINNER Then
                        e.Graphics.FillRectangle(BRUSHSELVINCENTE, rigacashout)
                        e.Graphics.DrawString(My.Resources.RisorseBT.VINCENTE, font10bold, BRUSHTESTOSELVINCENTE, rigacashout, GLOB_sf_centrato)
                    ElseIf runner.status = RunnerStatus.PLACED Then
                        e.Graphics.FillRectangle(BRUSHSELPIAZZATO, rigacashout)
                        e.Graphics.DrawString(runner.status.ToString, font10bold, BRUSHTESTOSELPIAZZATO, rigacashout, GLOB_sf_centrato)
                    ElseIf runner.status = RunnerStatus.LOSER Then
                        e.Graphics.FillRectangle(BRUSHSELPERDENTE, rigacashout)
                        e.Graphics.DrawString(My.Resources.RisorseBT.PERDENTE, font10bold, BRUSHTESTOSELPERDENTE, rigacashout, GLOB_sf_centrato)
                    Else
                        ' Without a CASHOUTDISPONIBILE object the cell gets only its default
                        ' content.
                        If Not m_btmercato.btMarketbook Is Nothing And m_btmercato.BTRunner(indrunnerBTRunner).CASHOUTDISPONIBILE IsNot Nothing Then

                            ' The button needs a positive quota and m_forzaCashoutTotNoDisp off;
                            ' otherwise the probability bar is drawn.
                            If Not m_forzaCashoutTotNoDisp And m_btmercato.BTRunner(indrunnerBTRunner).CASHOUTDISPONIBILE.quota > 0 Then

                                Dim cashout_value As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).CASHOUTDISPONIBILE.valoreCashOut

                                ' With PLNETTO on, a positive cashout value is scaled by
                                ' MoltiplicatoreCommissioni and rounded to 2 decimals; zero or
                                ' negative values show unchanged.
                                If cashout_value > 0 And modOpzioni.BTOptions.Generale.PLNETTO Then
                                    cashout_value = Math.Round(cashout_value * m_btmercato.MoltiplicatoreCommissioni, 2)
                                End If

                                e.PaintContent(e.CellBounds)

                                Dim rigacash1 As Rectangle = e.CellBounds
                                ' The button takes the left 75% of the cell, so a 120-pixel cell
                                ' gives a 90-pixel button and leaves the rest for the second
                                ' button.
                                rigacash1.Width = rigacash1.Width * 0.75
                                e.PaintBackground(e.ClipBounds, True)

                                ' The button shows pressed while the left mouse button is down and
                                ' the pointer is over this row's first button
                                ' (m_MouseOnCashoutGrid1), hot when hovered without a press, and
                                ' normal otherwise; Form.MouseButtons reads the current button
                                ' state, not an event's.
                                If m_grid_mouser = e.RowIndex AndAlso
                                m_MouseOnCashoutGrid1 Then

                                    If Form.MouseButtons.HasFlag(MouseButtons.Left) Then
                                        ButtonRenderer.DrawButton(e.Graphics, rigacash1, PushButtonState.Pressed)
                                    Else
                                        ButtonRenderer.DrawButton(e.Graphics, rigacash1, PushButtonState.Hot)
                                    End If
                                Else
                                    ButtonRenderer.DrawButton(e.Graphics, rigacash1, PushButtonState.Normal)
                                End If

                                ' With automatic cashout on for this runner the whole cell is
                                ' outlined with m_pennagiallasp2, and CashoutSELautomaticoVAL is
                                ' written small in blue inside the button, in a rectangle 2 pixels
                                ' shorter.
                                If m_btmercato.BTRunner(indrunnerBTRunner).CashoutSELautomaticoON Then

                                    Dim r7 As New Rectangle
                                    r7 = rigacash1
                                    r7.Height -= 2
                                    e.Graphics.DrawRectangle(m_pennagiallasp2, rigainteraBTRunner)
                                    e.Graphics.DrawString(m_btmercato.BTRunner(indrunnerBTRunner).CashoutSELautomaticoVAL.ToString("C2", BTNUMBERFORMAT), font7small, Brushes.Blue, r7, GLOB_sf_bassocentro)

                                End If
                                ' The value is drawn last so it sits over the button, its colour
                                ' from getBrushFromDecimal with the second argument True.
                                e.Graphics.DrawString(cashout_value.ToString("C2", BTNUMBERFORMAT), font9bold, getBrushFromDecimal(cashout_value, True), rigacash1, GLOB_sf_centrato)

                            Else
                                ' Probability bar: the grid background fills the cell and the bar
                                ' spans it less 6 pixels each side, cut to 75% when the second
                                ' button shows, then scaled by getPercentRelativa; a 100-pixel row
                                ' gives 88 pixels, 66 with the button, and 33 at a relative value
                                ' of 0.5.
                                e.Graphics.FillRectangle(temaSelezionato.brush_DataGridCellBG, rigainteraBTRunner)

                                Dim rigaprob As Rectangle = rigainteraBTRunner
                                rigaprob.X += 6
                                rigaprob.Width -= 12

                                If m_btmercato.BTRunner(indrunnerBTRunner).FLUSSICASHOUT(1) <> 0 Or m_btmercato.BTRunner(indrunnerBTRunner).FLUSSICASHOUT(2) <> 0 Then
                                    rigaprob.Width *= 0.75

                                End If
                                rigaprob.Y += 6
                                rigaprob.Height -= altezzasingolastat
                                rigaprob.Width *= ProbBar1.getPercentRelativa(indrunnerBTRunner)
                                ' Zero-width bars are skipped. The gradient runs from a colour to
                                ' a lighter tint of it: SCN_Sfondo's colour when set, else
                                ' GetColoreSelezione when there are at most 45 runners, else a
                                ' fixed light blue pair, and each gradient brush is disposed right
                                ' after its fill.
                                If rigaprob.Width > 0 Then

                                    If Not m_btmercato.BTRunner(indrunnerBTRunner).SCN_Sfondo Is Nothing Then

                                        Dim couleur As Color = ColoreDaBrush(m_btmercato.BTRunner(indrunnerBTRunner).SCN_Sfondo)
                                        Dim dx As New Drawing2D.LinearGradientBrush(rigaprob, couleur, ControlPaint.Light(couleur, 0.8), Drawing2D.LinearGradientMode.ForwardDiagonal)
                                        e.Graphics.FillRectangle(dx, rigaprob)
                                        dx.Dispose()

                                        If Not m_btmercato.BTRunner(indrunnerBTRunner).SCN_Bordo Is Nothing Then

                                            e.Graphics.DrawRectangle(m_btmercato.BTRunner(indrunnerBTRunner).SCN_Bordo, rigaprob)

                                        End If

                                    Else
                                        If m_numero_runners <= 45 Then
                                            Dim dx2 As New Drawing2D.LinearGradientBrush(rigaprob, GetColoreSelezione(indrunnerBTRunner), ControlPaint.Light(GetColoreSelezione(indrunnerBTRunner), 0.8), Drawing2D.LinearGradientMode.ForwardDiagonal)
                                            e.Graphics.FillRectangle(dx2, rigaprob)
                                            dx2.Dispose()
                                        Else
                                            Dim dx2 As New Drawing2D.LinearGradientBrush(rigaprob, Color.AliceBlue, Color.LightBlue, Drawing2D.LinearGradientMode.ForwardDiagonal)
                                            e.Graphics.FillRectangle(dx2, rigaprob)
                                            dx2.Dispose()
                                        End If

                                    End If


                                End If

                                ' The percentage text uses getPercentNormalizzata, not the
                                ' relative value that sized the bar; 0.254 is shown as "25.4 %".
                                e.Graphics.DrawString((ProbBar1.getPercentNormalizzata(indrunnerBTRunner) * 100).ToString("#0.0", BTNUMBERFORMAT) & " %", font8regular, temaSelezionato.brush_genericFG, rigainteraBTRunner, GLOB_sf_bassocentro)

                                e.PaintContent(e.CellBounds)
                            End If


                            ' The second button appears when FLUSSICASHOUT(1) or FLUSSICASHOUT(2)
                            ' is non-zero and m_forzaCashoutTotNoDisp is off, starting at 75% of
                            ' the cell width; its pressed and hot states follow
                            ' m_MouseOnCashoutGrid2 just as the first button's follow
                            ' m_MouseOnCashoutGrid1.
                            If Not m_forzaCashoutTotNoDisp AndAlso (m_btmercato.BTRunner(indrunnerBTRunner).FLUSSICASHOUT(1) <> 0 Or m_btmercato.BTRunner(indrunnerBTRunner).FLUSSICASHOUT(2) <> 0) Then

                                Dim rigacash2 As Rectangle = e.CellBounds
                                rigacash2.X += rigacash2.Width * 0.75
                                rigacash2.Width *= altezzasingolastat / 100D

                                If m_grid_mouser = e.RowIndex AndAlso
                                    m_MouseOnCashoutGrid2 Then

                                    If Form.MouseButtons.HasFlag(MouseButtons.Left) Then
                                        ButtonRenderer.DrawButton(e.Graphics, rigacash2, PushButtonState.Pressed)
                                    Else
                                        ButtonRenderer.DrawButton(e.Graphics, rigacash2, PushButtonState.Hot)
                                    End If
                                Else
                                    ButtonRenderer.DrawButton(e.Graphics, rigacash2, PushButtonState.Normal)
                                End If

                                ' The 9x9 arrow is centred in the button: for a 30x40 button at
                                ' (90, 0), (30 - 9) / 2 rounds to 10 and (40 - 9) / 2 to 16,
                                ' placing it at (100, 16).
                                e.Graphics.DrawImage(My.Resources.RisorseBT.arrrow_9x9, rigacash2.Left + CInt((rigacash2.Width - 9) / 2), rigacash2.Top + CInt((rigacash2.Height - 9) / 2))

                            End If

                        Else
                            e.PaintContent(e.CellBounds)
                        End If

                    End If


                ' Two stacked half-height buttons, a candlestick icon on top and a chart icon
                ' below; m_grid_parteinf2 tells which half the pointer is over, so at most one of
                ' them is hot.
                Case GRIGLIACOLPULSANTEGRAF

                    e.PaintBackground(e.CellBounds, True)

                    Dim rs = e.CellBounds
                    ' Halving a 40-pixel cell gives two 20-pixel buttons, each inflated by -1 for
                    ' a 1-pixel gap, with ORDINICOLONNAEDIT-sized icons centred in each.
                    rs.Height /= 2

                    rs.Inflate(-1, -1)

                    ButtonRenderer.DrawButton(e.Graphics, rs, IIf(m_grid_mouser = e.RowIndex AndAlso m_grid_mousec = e.ColumnIndex AndAlso Not m_grid_parteinf2, PushButtonState.Hot, PushButtonState.Normal))

                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_candlestick, rs.X + CInt((rs.Width - ORDINICOLONNAEDIT) / 2), rs.Y + CInt((rs.Height - ORDINICOLONNAEDIT) / 2), ORDINICOLONNAEDIT, ORDINICOLONNAEDIT)
                    rs = e.CellBounds
                    rs.Height /= 2
                    rs.Y += rs.Height
                    rs.Inflate(-1, -1)
                    ButtonRenderer.DrawButton(e.Graphics, rs, IIf(m_grid_mouser = e.RowIndex AndAlso m_grid_mousec = e.ColumnIndex AndAlso m_grid_parteinf2, PushButtonState.Hot, PushButtonState.Normal))
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_bfchart, rs.X + CInt((rs.Width - ORDINICOLONNAEDIT) / 2), rs.Y + CInt((rs.Height - ORDINICOLONNAEDIT) / 2), ORDINICOLONNAEDIT, ORDINICOLONNAEDIT)


                ' Last-traded column: the background takes m_BlinkaGrigliaBrush while this
                ' runner's blink flag is set; the price and the traded amount are drawn only while
                ' the market is OPEN or SUSPENDED.
                Case GRIGLIACOLONNAUVS
                    e.PaintBackground(e.CellBounds, True)
                    Dim bschif As Brush
                    If m_BlinkaGriglia(indrunnerBTRunner) Then
                        bschif = m_BlinkaGrigliaBrush(indrunnerBTRunner)
                    Else
                        bschif = temaSelezionato.brush_DataGridCellBG
                    End If
                    e.Graphics.FillRectangle(bschif, rigainteraBTRunner)


                    If (m_btmercato.btMarketbook IsNot Nothing AndAlso (m_btmercato.btMarketbook.status = MarketStatus.OPEN Or m_btmercato.btMarketbook.status = MarketStatus.SUSPENDED)) Then
                        If m_btmercato.BTRunner(indrunnerBTRunner).LastTradedAmount > 0 Then
                            ' With a traded amount recorded, the price goes in the top half and
                            ' the amount in the bottom half, followed by the Pos_Trading_P or
                            ' Pos_Trading_B text in parentheses for the side; Entrambi adds
                            ' nothing.
                            Dim rig1 As New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 1, e.CellBounds.Height / 2 - 1)
                            e.Graphics.DrawString(Math.Round(runner.lastPriceTraded, 2).ToString("#0.##", BTNUMBERFORMAT), font10bold, BRUSHLASTTRADEDPRICE, rig1, GLOB_sf_bassocentro)

                            Dim rigla As Rectangle = e.CellBounds
                            rigla.Y += (rigla.Height / 2)
                            rigla.Height = ((rigla.Height - 1) / 2)
                            rigla.Width -= 1
                            Dim letraded As String = ""
                            Select Case m_btmercato.BTRunner(indrunnerBTRunner).LastTradedSide
                                Case STRTG_tipoLato.Punta
                                    letraded = My.Resources.RisorseBT.Pos_Trading_P
                                Case STRTG_tipoLato.Banca
                                    letraded = My.Resources.RisorseBT.Pos_Trading_B
                                Case STRTG_tipoLato.Entrambi
                                    letraded = ""
                            End Select

                            ' Amounts of 999 or more use font7small instead of font8regular.
                            If m_btmercato.BTRunner(indrunnerBTRunner).LastTradedAmount < 999 Then
                                e.Graphics.DrawString(m_btmercato.BTRunner(indrunnerBTRunner).LastTradedAmount.ToString("C2", modMain.BTNUMBERFORMAT) & IIf(letraded.Length > 0, " (" & letraded & ")", "").ToString, font8regular, IdealTextBrush(bschif), rigla, GLOB_sf_altocentro)

                            Else
                                e.Graphics.DrawString(m_btmercato.BTRunner(indrunnerBTRunner).LastTradedAmount.ToString("C2", BTNUMBERFORMAT) & IIf(letraded.Length > 0, " (" & letraded & ")", "").ToString, font7small, IdealTextBrush(bschif), rigla, GLOB_sf_altocentro)

                            End If
                        Else
                            ' With no traded amount, only the price rounded to 2 decimals is
                            ' centred in the cell, formatted by the default ToString rather than
                            ' BTNUMBERFORMAT.
                            e.Graphics.DrawString(Math.Round(runner.lastPriceTraded, 2).ToString, font9bold, BRUSHLASTTRADEDPRICE, rigainteraBTRunner, GLOB_sf_centrato)

                        End If

                    End If
                    ' The value is written on every paint, so the cell value follows the last
                    ' traded price even when the market is neither OPEN nor SUSPENDED.
                    ' Written only when it changes: under Mono a written value repaints the cell, and so this paint again.
                    If Not Equals(griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, runner.lastPriceTraded) Then griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = runner.lastPriceTraded

                ' Mini chart column: a 10-pixel grid and border, then the runner's puntigrafico
                ' points placed by age from the right edge, as a step line when GRAFICO_Tipo is 1
                ' and as vertical bars otherwise.
                Case GRIGLIACOLONNAGRAFICO

                    Dim maxpunto As Decimal = 0
                    Dim minpunto As Decimal = 10000

                    e.PaintBackground(e.CellBounds, True)

                    e.Graphics.FillRectangle(temaSelezionato.brush_DataGridCellBG, rigainteraBTRunner)

                    ' larghezza_linea and altezza_utile are the plotting width and height: a 79x39
                    ' rigainteraBTRunner gives 75 and 35, with x running from 2 to 77.
                    Dim larghezza_linea As Integer = rigainteraBTRunner.Width - 4
                    Dim altezza_linea As Integer = rigainteraBTRunner.Height
                    Dim altezza_utile As Integer = altezza_linea - 4


                    ' Horizontal grid lines every 10 pixels from the cell top, vertical ones every
                    ' 10 pixels from x + 2, all in m_penna_griglia_grafico.
                    For linghezza_orizzontale As Integer = 0 To altezza_utile Step 10

                        e.Graphics.DrawLine(m_penna_griglia_grafico, rigainteraBTRunner.X + 2, rigainteraBTRunner.Y + linghezza_orizzontale, rigainteraBTRunner.X + rigainteraBTRunner.Width - 2, rigainteraBTRunner.Y + linghezza_orizzontale)

                    Next

                    For larghezza_verticale As Integer = 0 To larghezza_linea Step 10

                        e.Graphics.DrawLine(m_penna_griglia_grafico, rigainteraBTRunner.X + 2 + larghezza_verticale, rigainteraBTRunner.Y + 2, rigainteraBTRunner.X + 2 + larghezza_verticale, rigainteraBTRunner.Y + 2 + altezza_utile)

                    Next

                    e.Graphics.DrawRectangle(Pens.LightGray, rigainteraBTRunner.X + 2, rigainteraBTRunner.Y + 2 - 1, rigainteraBTRunner.Width - 4, rigainteraBTRunner.Height - 4 + 1)

                    ' Plotting needs at least one point for this runner; otherwise the cell keeps
                    ' just the grid.
                    If (m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico.Count > 0) Then

                        ' datastart becomes the earliest puntigrafico(0) time across BTRunner 1 to
                        ' m_numero_runners, so in the GRAFICO_Time 1000 mode every runner's chart
                        ' spans the same period.
                        Dim datastart As Date = Now()

                        For indcava As Integer = 1 To m_numero_runners

                            If m_btmercato.BTRunner(indcava).puntigrafico.Count > 0 AndAlso
                                datastart > m_btmercato.BTRunner(indcava).puntigrafico(0).datatempo Then
                                datastart = m_btmercato.BTRunner(indcava).puntigrafico(0).datatempo
                            End If

                        Next indcava

                        Dim oraminima As Date

                        ' GRAFICO_Time 1000 fits the whole history since datastart into the width;
                        ' any other value is seconds per pixel, putting oraminima that many
                        ' seconds times the width before now.
                        If BTOptions.TradingGrid.GRAFICO_Time = 1000 Then
                            oraminima = datastart
                            'dovrebbe essere l'ora del cavallo più vecchio.
                        Else
                            oraminima = Now.AddSeconds(-BTOptions.TradingGrid.GRAFICO_Time * larghezza_linea)

                        End If

                        ' The vertical range is MinPuntoGrafico to MaxPuntoGrafico padded by 5%
                        ' each way, for example 2 to 4 becomes about 1.905 to 4.2; equal values
                        ' are widened by 1 each way instead so the range below is never zero.
                        maxpunto = m_btmercato.BTRunner(indrunnerBTRunner).MaxPuntoGrafico
                        minpunto = m_btmercato.BTRunner(indrunnerBTRunner).MinPuntoGrafico

                        If minpunto = maxpunto Then
                            minpunto -= 1
                            maxpunto += 1
                        Else
                            maxpunto *= 1.05
                            minpunto /= 1.05
                        End If


                        Dim scalasecondi As Double

                        ' In the 1000 mode the scale is elapsed seconds per pixel, so 300 seconds
                        ' over 75 pixels gives 4; it is set to 1 when no whole second has passed
                        ' since datastart.
                        If BTOptions.TradingGrid.GRAFICO_Time = 1000 Then
                            scalasecondi = DateDiff(DateInterval.Second, oraminima, Now) / larghezza_linea
                            If scalasecondi = 0 Then scalasecondi = 1
                        Else
                            scalasecondi = BTOptions.TradingGrid.GRAFICO_Time
                        End If


                        ' linea apertura mercato
                        If m_btmercato.btMarketcatalogue.marketStartTime.ToLocalTime > oraminima And m_btmercato.btMarketcatalogue.marketStartTime.ToLocalTime < Now Then
                            ' The market start line is drawn only when the start falls inside the
                            ' shown period; a start 60 seconds ago at 4 seconds per pixel over 75
                            ' pixels lands at x = 2 + 75 - 15 = 62.
                            Dim secmercato As Integer = DateDiff(DateInterval.Second, m_btmercato.btMarketcatalogue.marketStartTime.ToLocalTime, Now)
                            Dim xmerc As Integer = 2 + larghezza_linea - CInt(secmercato / scalasecondi)

                            e.Graphics.DrawLine(m_peninizioGrafico, rigainteraBTRunner.X + xmerc, rigainteraBTRunner.Y + 2, rigainteraBTRunner.X + xmerc, rigainteraBTRunner.Y + 2 + altezza_utile)

                        End If

                        Dim xap As Integer = 0
                        Dim yap As Integer
                        Dim xquotaprecedente As Integer
                        Dim yquotaprecedente As Integer

                        ' Step-line mode: points are read newest first, each placed at its age in
                        ' seconds divided by scalasecondi, counted left from the right end of the
                        ' plot.
                        If (BTOptions.TradingGrid.GRAFICO_Tipo = 1) Then

                            xap = 2 + larghezza_linea
                            Dim pg As PuntoGrafico
                            For index = m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico.Count To 1 Step -1


                                pg = m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico.Item(index - 1)

                                ' Once a point has been clamped to the left edge at x 2, the next
                                ' iteration stops, so at most one point older than the shown
                                ' period is drawn, at that edge.
                                If xap <= 2 Then Exit For

                                Dim secscomm = DateDiff(DateInterval.Second, pg.datatempo, Now)
                                xap = 2 + larghezza_linea - CInt(secscomm / scalasecondi)

                                If xap < 2 Then xap = 2

                                ' Suspension start and end points draw a vertical in
                                ' m_penSospesoTratt; a closure point draws one in m_penChiusoTratt
                                ' and shades from there to the right end, adding the
                                ' MERCATO_CHIUSO label when the shaded width exceeds 50 pixels.
                                If pg.tipoPunto = tipoPuntoGrafico.INIZIOSOSP Then
                                    e.Graphics.DrawLine(m_penSospesoTratt, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2 + altezza_utile)

                                ElseIf pg.tipoPunto = tipoPuntoGrafico.FINESOSP Then
                                    e.Graphics.DrawLine(m_penSospesoTratt, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2 + altezza_utile)

                                ElseIf pg.tipoPunto = tipoPuntoGrafico.CHIUSURA Then
                                    e.Graphics.DrawLine(m_penChiusoTratt, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2 + altezza_utile)

                                    Dim rCh = rigainteraBTRunner
                                    rCh.X += xap
                                    rCh.Y += 5
                                    rCh.Width = larghezza_linea - xap
                                    rCh.Height = altezza_utile - 6
                                    e.Graphics.FillRectangle(BRUSHMERCATOCHIUSO, rCh)
                                    If rCh.Width > 50 Then
                                        e.Graphics.DrawString(My.Resources.RisorseBT.MERCATO_CHIUSO, font7bold, IdealTextBrush(BRUSHMERCATOCHIUSO), rCh, GLOB_sf_centrosx)
                                    End If
                                Else

                                    ' Price to y: the padded minimum maps to altezza_linea - 2 and
                                    ' the maximum to 2; with a 39-pixel row and 35 pixels of
                                    ' height, a price halfway up the range gives 39 - 2 - 18 = 19.
                                    yap = altezza_linea - 2 - Convert.ToInt32((pg.quota - minpunto) / (maxpunto - minpunto) * altezza_utile)

                                    ' For the first plotted price there is no previous position,
                                    ' so the step starts at the right end of the plot at the same
                                    ' y, a flat segment from the newest price to the edge.
                                    If xquotaprecedente = 0 And yquotaprecedente = 0 Then
                                        xquotaprecedente = rigainteraBTRunner.Width - 2
                                        yquotaprecedente = yap
                                    End If

                                    Dim ctl As Pen
                                    ' The pen follows the point's statoingioco flag:
                                    ' m_pennaGraficoGridInPlay when it is set, m_pennaGraficoGrid
                                    ' otherwise.
                                    If pg.statoingioco = True Then
                                        ctl = m_pennaGraficoGridInPlay
                                    Else
                                        ctl = m_pennaGraficoGrid
                                    End If

                                    ' Each step is a horizontal at the newer point's level from
                                    ' this point's x to the newer one's, then a vertical at this x
                                    ' joining the two levels, which is skipped at the left edge.
                                    e.Graphics.DrawLine(ctl, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + yquotaprecedente, rigainteraBTRunner.X + xquotaprecedente, rigainteraBTRunner.Y + yquotaprecedente)

                                    If xap > 2 Then

                                        e.Graphics.DrawLine(ctl, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + yap, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + yquotaprecedente)

                                    End If

                                End If
                                ' Positions pass to the next, older point after every item, marker
                                ' points included.
                                xquotaprecedente = xap
                                yquotaprecedente = yap
                                pg = Nothing

                            Next

                        Else

                            xap = 2 + larghezza_linea

                            ' Bar mode: the same x placement, with a vertical line from each price
                            ' down to the bottom of the plot.
                            For index = m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico.Count To 1 Step -1

                                If xap <= 2 Then Exit For

                                Dim secscomm = DateDiff(DateInterval.Second, m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico(index - 1).datatempo, Now)
                                xap = 2 + larghezza_linea - CInt(secscomm / scalasecondi)


                                If xap < 2 Then xap = 2

                                If m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico(index - 1).tipoPunto = tipoPuntoGrafico.INIZIOSOSP Then
                                    e.Graphics.DrawLine(m_penSospesoTratt, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2 + altezza_utile)

                                ElseIf m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico(index - 1).tipoPunto = tipoPuntoGrafico.FINESOSP Then
                                    e.Graphics.DrawLine(m_penSospesoTratt, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2 + altezza_utile)

                                ElseIf m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico(index - 1).tipoPunto = tipoPuntoGrafico.CHIUSURA Then
                                    e.Graphics.DrawLine(m_penChiusoTratt, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + 2 + altezza_utile)

                                    ' In bar mode the closure band is altezzasingolastat high,
                                    ' vertically centred, and starts 5 pixels after the closure
                                    ' line.
                                    Dim rCh = rigainteraBTRunner
                                    rCh.X += xap + 5
                                    rCh.Y += ((rCh.Height - altezzasingolastat) / 2)
                                    rCh.Width = larghezza_linea - xap - 5
                                    rCh.Height = altezzasingolastat
                                    e.Graphics.FillRectangle(BRUSHMERCATOCHIUSO, rCh)
                                    If rCh.Width > 50 Then
                                        e.Graphics.DrawString(My.Resources.RisorseBT.MERCATO_CHIUSO, font7small, IdealTextBrush(BRUSHMERCATOCHIUSO), rCh, GLOB_sf_centrosx)
                                    End If


                                Else
                                    yap = altezza_linea - 2 - Convert.ToInt32((m_btmercato.BTRunner(indrunnerBTRunner).puntigrafico(index - 1).quota - minpunto) / (maxpunto - minpunto) * altezza_utile)

                                    ' As the loop runs newest to oldest, each bar is compared with
                                    ' the newer bar drawn just before it, or with 0 for the first:
                                    ' a smaller y, a higher price, uses
                                    ' m_penna_grafico_quota_crescente, a larger y
                                    ' m_penna_grafico_quota_decrescente, and an equal y
                                    ' m_penna_grafico_quota_costante.
                                    If yap = yquotaprecedente Then
                                        e.Graphics.DrawLine(m_penna_grafico_quota_costante, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + yap, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + altezza_utile)
                                    ElseIf yap > yquotaprecedente Then
                                        e.Graphics.DrawLine(m_penna_grafico_quota_decrescente, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + yap, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + altezza_utile)
                                    ElseIf yap < yquotaprecedente Then
                                        e.Graphics.DrawLine(m_penna_grafico_quota_crescente, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + yap, rigainteraBTRunner.X + xap, rigainteraBTRunner.Y + altezza_utile)

                                    End If
                                End If
                                yquotaprecedente = yap
                            Next

                        End If
                    End If


                ' Volume column, painted only when Colonna_Volumi is on; otherwise the cell gets
                ' nothing but the final handled flag.
                Case GRIGLIACOLONNAVOLUME

                    If BTOptions.TradingGrid.Colonna_Volumi = True Then

                        e.PaintBackground(e.CellBounds, True)
                        Dim index As Integer

                        If (m_btmercato.btMarketbook IsNot Nothing) Then

                            index = 0
                            Dim ptot As Decimal = 0
                            Dim pcav As Decimal = 0
                            Dim parz As Decimal

                            ' ptot sums totalMatched over every runner in the book, and pcav takes
                            ' the value of the runner whose 1-based position in that list equals
                            ' the row Tag.
                            For Each runnercav In m_btmercato.btMarketbook.runners
                                index += 1

                                ptot += CDec(runnercav.totalMatched)

                                If index = CInt(griglia.Rows(e.RowIndex).Tag) Then pcav = runnercav.totalMatched

                            Next
                            rigainteraBTRunner.X += 2
                            rigainteraBTRunner.Y += 2
                            rigainteraBTRunner.Width -= 4
                            rigainteraBTRunner.Height -= 4

                            ' The bar is this runner's share of the total: 250 of 1000 on a
                            ' 75-pixel cell gives 18.75, stored as 19, with text
                            ' formattaVolumeK(250) and "25.0%"; the width is restored before the
                            ' text so the text centres on the whole cell.
                            parz = rigainteraBTRunner.Width

                            e.Graphics.FillRectangle(temaSelezionato.brush_DataGridCellBG, rigainteraBTRunner)
                            If pcav > 0 AndAlso rigainteraBTRunner.Width > 0 Then
                                rigainteraBTRunner.Width = (pcav / ptot) * parz

                                e.Graphics.FillRectangle(BRUSHISTOGRAMMAVOLUMI, rigainteraBTRunner)
                                rigainteraBTRunner.Width = parz
                                e.Graphics.DrawString(formattaVolumeK(pcav) & vbNewLine & (pcav / ptot * 100).ToString("#0.0", BTNUMBERFORMAT) & "%", griglia.DefaultCellStyle.Font, temaSelezionato.brush_genericFG, rigainteraBTRunner, GLOB_sf_centrato)
                            End If
                            ' The matched volume is kept as the cell value, written only when it
                            ' differs, as with the last traded price.
                            If Not Equals(griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, pcav) Then griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = pcav

                        End If
                    End If

                ' WOM column, when Colonna_WOM is on: with chkSP checked it shows starting price
                ' data; otherwise it shows this runner's active bet-delay timer or, without one,
                ' the WOM percentage.
                Case GRIGLIACOLONNAWOM

                    If BTOptions.TradingGrid.Colonna_WOM = True Then
                        If chkSP.Checked Then

                            e.PaintBackground(e.CellBounds, True)

                            ' Before bspReconciled, near and far prices share the area below a
                            ' 15-pixel top strip, half each; a 40-pixel cell gives two 12-pixel
                            ' halves at Y + 15 and Y + 27.
                            If m_btmercato.btMarketbook.bspReconciled = False Then
                                Dim rigaSP As Rectangle = e.CellBounds
                                rigaSP.Height -= 15
                                rigaSP.Y += 15
                                rigaSP.Height /= 2


                                If Not runner.sp Is Nothing Then
                                    ' A price is shown only when above 1 and at most 1000;
                                    ' otherwise, or when sp is Nothing, the line reads "-".
                                    If runner.sp.nearPrice > 1 And runner.sp.nearPrice <= 1000 Then
                                        e.Graphics.DrawString("N: " & runner.sp.nearPrice.ToString("#0.##"), font7bold, temaSelezionato.listviewTestoBrush, rigaSP, GLOB_sf_bassocentro)
                                    Else
                                        e.Graphics.DrawString("N: -", font7bold, temaSelezionato.listviewTestoBrush, rigaSP, GLOB_sf_bassocentro)
                                    End If
                                Else
                                    e.Graphics.DrawString("N: -", font7bold, temaSelezionato.listviewTestoBrush, rigaSP, GLOB_sf_bassocentro)
                                End If

                                rigaSP.Y += rigaSP.Height
                                If Not runner.sp Is Nothing Then
                                    If runner.sp.farPrice > 1 And runner.sp.farPrice <= 1000 Then
                                        e.Graphics.DrawString("F: " & runner.sp.farPrice.ToString("#0.##"), font7bold, temaSelezionato.listviewTestoBrush, rigaSP, GLOB_sf_altocentro)
                                    Else
                                        e.Graphics.DrawString("F: -", font7bold, temaSelezionato.listviewTestoBrush, rigaSP, GLOB_sf_bassocentro)
                                    End If
                                Else
                                    e.Graphics.DrawString("F: -", font7bold, temaSelezionato.listviewTestoBrush, rigaSP, GLOB_sf_bassocentro)
                                End If

                                ' Outside simulation the strip holds two quarter-width buttons,
                                ' Pos_Trading_P at the left and Pos_Trading_B at the right;
                                ' m_mousex_cella and m_mousey_cella, the pointer's position inside
                                ' the cell, decide which is hot.
                                If Not ModoSIMULAZIONE Then

                                    rigaSP = e.CellBounds
                                    rigaSP.Height = 15
                                    rigaSP.Width /= 4

                                    ' The left button is hot for x from 0 up to the quarter width
                                    ' and y under 20; the right one is hot for any x beyond one
                                    ' quarter of the width with y under 20.
                                    ButtonRenderer.DrawButton(e.Graphics, rigaSP, IIf(m_grid_mouser = e.RowIndex AndAlso m_grid_mousec = e.ColumnIndex AndAlso m_mousex_cella < rigaSP.Width AndAlso m_mousex_cella > -1 AndAlso m_mousey_cella < 20, PushButtonState.Hot, PushButtonState.Normal))
                                    e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_P, font7small, Brushes.Black, rigaSP, GLOB_sf_centrato)

                                    rigaSP = e.CellBounds
                                    rigaSP.Height = 15
                                    rigaSP.X += CInt(3 * rigaSP.Width / 4)
                                    rigaSP.Width /= 4

                                    ButtonRenderer.DrawButton(e.Graphics, rigaSP, IIf(m_grid_mouser = e.RowIndex AndAlso m_grid_mousec = e.ColumnIndex AndAlso m_mousex_cella > rigaSP.Width AndAlso m_mousey_cella < 20, PushButtonState.Hot, PushButtonState.Normal))
                                    e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_B, font7small, Brushes.Black, rigaSP, GLOB_sf_centrato)

                                End If
                            Else
                                ' After reconciliation only ActualSp is shown, with the same above
                                ' 1 and at most 1000 rule.
                                Dim Rigasp As Rectangle = e.CellBounds
                                If runner.sp.ActualSp > 1 And runner.sp.ActualSp <= 1000 Then
                                    e.Graphics.DrawString("SP: " & runner.sp.ActualSp.ToString("#0.##", BTNUMBERFORMAT), font8regular, temaSelezionato.listviewTestoBrush, Rigasp, GLOB_sf_centrato)

                                Else
                                    e.Graphics.DrawString("SP: -", font8regular, temaSelezionato.listviewTestoBrush, Rigasp, GLOB_sf_centrato)

                                End If

                            End If
                        Else

                            ' The timer view needs a book, at least one active back or lay timer
                            ' for this runner and a positive betDelay; the fill is pink in
                            ' simulation with details shown, DodgerBlue otherwise.
                            If Not m_btmercato.btMarketbook Is Nothing AndAlso (m_btmercato.BTRunner(indrunnerBTRunner).TIMERS_NROAttiviBack > 0 Or m_btmercato.BTRunner(indrunnerBTRunner).TIMERS_NROAttiviLay > 0) AndAlso m_btmercato.btMarketbook.betDelay > 0 Then

                                e.Graphics.FillRectangle(IIf(ModoSIMULAZIONE And NoSimulationDetails = False, Brushes.Pink, Brushes.DodgerBlue), rigainteraBTRunner)

                                Dim lato As Side
                                Dim quota As Decimal
                                Dim ctick As Long
                                Dim pass As Integer

                                ' The amount returned decides whether anything more is drawn, and
                                ' lato, quota, ctick and pass are read as they stand after the
                                ' call; an amount of 0 or less leaves just the fill.
                                Dim importoTimer = m_btmercato.TIMERS_GetDatiGriglia(indrunnerBTRunner, lato, quota, ctick, pass)
                                If importoTimer > 0 Then
                                    Dim rectimer As Rectangle = rigainteraBTRunner
                                    rectimer.Height /= 6
                                    rectimer.Y = rigainteraBTRunner.Y + rigainteraBTRunner.Height * 5 / 6
                                    e.Graphics.FillRectangle(Brushes.White, rectimer)

                                    ' A white bar takes the bottom sixth, and its filled part is
                                    ' (pass - ctick / 1000) / betDelay of the width, so pass 5,
                                    ' ctick 2000 and betDelay 5 fill 60%.
                                    rectimer.Width *= (pass - (ctick / 1000)) / m_btmercato.btMarketbook.betDelay

                                    Dim brtmr As Brush

                                    If ModoSIMULAZIONE And NoSimulationDetails = False Then
                                        brtmr = m_brush_timer_pink
                                    Else
                                        brtmr = m_brush_timer_blue
                                    End If

                                    e.Graphics.FillRectangle(brtmr, rectimer)


                                    ' The text area shrinks to the top five sixths, clear of the
                                    ' bar; ModoTimerStake shows side, amount and price, otherwise
                                    ' just CInt(ctick / 1000), for example 2 for 2500.
                                    rigainteraBTRunner.Height *= (5 / 6)

                                    If BTOptions.Generale.ModoTimerStake Then
                                        e.Graphics.DrawString(IIf(lato = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString & vbNewLine & importoTimer.ToString & " @ " & quota.ToString("#.##", BTNUMBERFORMAT), font7small, IdealTextBrush(brtmr), rigainteraBTRunner, GLOB_sf_centrato)
                                    Else
                                        e.Graphics.DrawString(CInt(ctick / 1000).ToString, font10bold, IdealTextBrush(brtmr), rigainteraBTRunner, GLOB_sf_centrato)

                                    End If

                                End If
                            Else

                                ' Without a timer, an ACTIVE runner gets a tile in getWOMColor's
                                ' colour with WOM to 0 decimals and "%", and WOM is kept as the
                                ' cell value, written only when it changes.
                                e.PaintBackground(e.CellBounds, True)

                                If runner.status = RunnerStatus.ACTIVE Then
                                    If Not Equals(griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, m_btmercato.BTRunner(indrunnerBTRunner).WOM) Then griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = m_btmercato.BTRunner(indrunnerBTRunner).WOM

                                    Dim RIgawom As New Rectangle(e.CellBounds.X + 2, e.CellBounds.Y + 2, e.CellBounds.Width - 5, e.CellBounds.Height - 5)

                                    Using womBrush As New SolidBrush(getWOMColor(m_btmercato.BTRunner(indrunnerBTRunner).WOM))
                                        e.Graphics.FillRectangle(womBrush, RIgawom)
                                    End Using

                                    e.Graphics.DrawString(FormatNumber(m_btmercato.BTRunner(indrunnerBTRunner).WOM, 0) & "%", font8bold, Brushes.Black, RIgawom, GLOB_sf_centrato)
                                End If

                            End If


                        End If
                    Else
                        e.PaintBackground(e.CellBounds, True)
                    End If

                ' Strategy column: drawing is left to DisegnaApplicatoreStrategie, given the
                ' market, the Graphics, the mouse-related slot and strategy state, the cell bounds
                ' and the row Tag.
                Case GRIGLIACOLONNAAUTOMAZIONE

                    DisegnaApplicatoreStrategie(m_btmercato, e.Graphics, m_AS_SlotOccupatoMouse, m_StrategiaPredefSottoMouse, e.CellBounds, griglia.Rows(e.RowIndex).Tag, False, m_AS_IndicePredefMouse, False)

                ' Back price columns: only the background unless the runner is ACTIVE and a book
                ' exists.
                Case PRIMACOLONNAPUNTA To PRIMACOLONNAPUNTA - 1 + BTOptions.TradingGrid.NUMCOLONNEPUNTA
                    If (runner.status = RunnerStatus.ACTIVE) Then

                        If Not m_btmercato.btMarketbook Is Nothing Then

                            ' The index counts from the rightmost back column: with
                            ' PRIMACOLONNAPUNTA 5 and 3 columns, columns 5, 6 and 7 get indices 2,
                            ' 1 and 0, so the best price is in the rightmost back column.
                            Dim ind_price As Integer = BTOptions.TradingGrid.NUMCOLONNEPUNTA + PRIMACOLONNAPUNTA - 1 - e.ColumnIndex
                            Dim bandaOrdiniAttiva As Boolean
                            Dim rigaBox As Rectangle

                            e.PaintBackground(e.CellBounds, True)

                            Dim listalad As List(Of PriceSize)

                            ' In simulation the prices come from the runner's ATBSimul list
                            ' instead of the book's availableToBack.
                            If ModoSIMULAZIONE Then
                                listalad = m_btmercato.BTRunner(indrunnerBTRunner).ATBSimul
                            Else
                                listalad = runner.ex.availableToBack

                            End If

                            ' When the list has no level at this column's index, the cell stays
                            ' blank and its Tag becomes 0.
                            If listalad.Count > ind_price Then

                                Dim quotaevd As Decimal = listalad.Item(ind_price).price

                                Dim condblink As Boolean = False

                                ' getRigaQuota turns the price into a ladder row, the key used
                                ' below for this runner's order, pending and timer maps.
                                Dim rigaquotaladder = getRigaQuota(quotaevd, m_btmercato.RigaLadderMax = 349)

                                ' A positive timer result for this ladder row later adds the
                                ' hourglass to the cell.
                                Dim expl = m_btmercato.TIMERS_GetDatiGrigliaCella(indrunnerBTRunner, rigaquotaladder, Side.LAY, 0, 0)

                                Dim timerAttivo As Boolean = False

                                'gestione timer
                                If expl > 0 Then
                                    timerAttivo = True
                                End If

                                ' While SUSPENDED the cell shows only its background, and its Tag
                                ' keeps whatever price it last held.
                                If (m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED) Then

                                    ' Only the best price (index 0) blinks, and only when the
                                    ' runner's blink flag is on, the level has size, and the blink
                                    ' side is Punta or Entrambi.
                                    If ind_price = 0 AndAlso m_BlinkaGriglia(indrunnerBTRunner) AndAlso listalad.Item(ind_price).size > 0 AndAlso (m_BlinkaGrigliaLATO(indrunnerBTRunner) = STRTG_tipoLato.Punta Or m_BlinkaGrigliaLATO(indrunnerBTRunner) = STRTG_tipoLato.Entrambi) Then

                                        Dim bschif As Brush
                                        If m_BlinkaGriglia(indrunnerBTRunner) Then
                                            bschif = m_BlinkaGrigliaBrush(indrunnerBTRunner)
                                        Else
                                            bschif = temaSelezionato.brush_DataGridCellBG
                                        End If
                                        e.Graphics.FillRectangle(bschif, rigainteraBTRunner)

                                    End If

                                    ' The cell Tag holds the price shown, and 0 when no price
                                    ' exists at this depth.
                                    griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = quotaevd

                                    Dim importoOrdiniL As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).Map_OrdiniL(rigaquotaladder)
                                    Dim importoPending As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).MappaPendingL(rigaquotaladder)
                                    Dim numeroBande As Integer

                                    ' The cell splits into three bands when there are orders or
                                    ' pending amounts at this price, else two; a 45-pixel cell
                                    ' gives 15-pixel bands, or 22 when split in two, since 22.5
                                    ' rounds to even.
                                    If importoOrdiniL > 0 Or importoPending > 0 Then
                                        numeroBande = 3
                                    Else
                                        numeroBande = 2
                                    End If

                                    Dim altoquota As Integer = e.CellBounds.Height / numeroBande

                                    Dim rigaquotabet As Rectangle = rigainteraBTRunner

                                    rigaquotabet = e.CellBounds
                                    rigaquotabet = New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width, altoquota)

                                    ' Price and stake rectangles are grown by 2 pixels above and
                                    ' below their band before the text is drawn in them.
                                    rigaquotabet.Inflate(0, 2)

                                    e.Graphics.DrawString(Math.Round(quotaevd, 2).ToString("#0.##", BTNUMBERFORMAT), font9bold, Brushes.Black, rigaquotabet, GLOB_sf_bassocentro)


                                    Dim rigaStakequota As Rectangle = e.CellBounds
                                    rigaStakequota = New Rectangle(e.CellBounds.X, e.CellBounds.Y + altoquota, e.CellBounds.Width, altoquota)
                                    rigaStakequota.Inflate(0, 2)

                                    ' Sizes under 10 show with cents (C2), larger ones as whole
                                    ' amounts (C0).
                                    If listalad.Item(ind_price).size < 10 Then
                                        e.Graphics.DrawString(listalad.Item(ind_price).size.ToString("C2", BTNUMBERFORMAT), font9regular, Brushes.Black, rigaStakequota, GLOB_sf_altocentro)
                                    Else
                                        e.Graphics.DrawString(listalad.Item(ind_price).size.ToString("C0", BTNUMBERFORMAT), font9regular, Brushes.Black, rigaStakequota, GLOB_sf_altocentro)
                                    End If

                                    ' Orders take precedence over pending amounts in the third
                                    ' band, which starts one pixel left of the cell.
                                    If importoOrdiniL > 0 Then

                                        rigaBox = New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y + (altoquota * 2), e.CellBounds.Width, altoquota)

                                        e.Graphics.FillRectangle(BRUSHSFONDOSCOMMESSE, rigaBox)
                                        e.Graphics.DrawRectangle(Pens.DarkGray, rigaBox)
                                        bandaOrdiniAttiva = True

                                        ' When Map_OrdiniLQ is 1 and a ScommessaTemporizzata
                                        ' matches this ladder row and runner, the seconds left,
                                        ' never below 0, go at the band's right and the amount
                                        ' moves to the left; temposec 30 placed 12 seconds ago
                                        ' shows 18.
                                        If m_btmercato.BTRunner(indrunnerBTRunner).Map_OrdiniLQ(rigaquotaladder) = 1 And ScommesseTemporizzate.Count > 0 Then

                                            Dim scomtempo As ScommessaTemporizzata = ScommesseTemporizzate.Find(Function(x) x.quotariga = rigaquotaladder AndAlso x.indicerunner_iBTR1 = indrunnerBTRunner)

                                            If scomtempo IsNot Nothing Then
                                                condblink = True
                                                e.Graphics.DrawString(Math.Max(0, scomtempo.temposec - CInt((Now - scomtempo.tempopiazz).TotalSeconds)).ToString, font7small, BRUSHTESTOSCOMM, rigaBox, GLOB_sf_altodx)
                                            End If

                                        End If

                                        If (condblink) Then
                                            e.Graphics.DrawString(importoOrdiniL.ToString("#0.##", BTNUMBERFORMAT), font7small, BRUSHTESTOSCOMM, rigaBox, GLOB_sf_centrosx)
                                        Else
                                            e.Graphics.DrawString(importoOrdiniL.ToString("#0.##", BTNUMBERFORMAT), font7small, BRUSHTESTOSCOMM, rigaBox, GLOB_sf_centrato)
                                        End If

                                    ElseIf importoPending > 0 Then
                                        ' Pending amounts use their own fill and text brushes and
                                        ' always show cents.
                                        Dim rigaBoxPend As Rectangle = e.CellBounds
                                        rigaBoxPend = New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y + (altoquota * 2), e.CellBounds.Width, altoquota)
                                        e.Graphics.FillRectangle(BRUSHSFONDOPENDING, rigaBoxPend)
                                        e.Graphics.DrawString(importoPending.ToString("C2", BTNUMBERFORMAT), font7small, BRUSHTESTOPENDING, rigaBoxPend, GLOB_sf_centrato)
                                        e.Graphics.DrawRectangle(Pens.DarkGray, rigaBoxPend)
                                        bandaOrdiniAttiva = True
                                    End If
                                    ' The hourglass is a 12x12 image in the top right corner, 2
                                    ' pixels down.
                                    If timerAttivo Then
                                        Dim puntonetimer As Rectangle = e.CellBounds
                                        puntonetimer.X += puntonetimer.Width - 12
                                        puntonetimer = New Rectangle(puntonetimer.X, puntonetimer.Y + 2, 12, 12)
                                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_hourglass, puntonetimer)
                                    End If
                                End If
                            Else

                                griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = 0

                            End If

                            ' The hovered cell of an OPEN market gets an m_pennaevid outline:
                            ' around the orders band when m_grid_parteinf is set, around the part
                            ' above the band when it is not, and around the whole cell when there
                            ' is no band.
                            If e.ColumnIndex = m_grid_mousec AndAlso e.RowIndex = m_grid_mouser AndAlso m_btmercato.btMarketbook.status = MarketStatus.OPEN Then

                                'gestione selezionata posizione
                                'o parte info, o di sopra, ma non simultaneamente
                                'se c'è la parte info deve andare nell'inferiore
                                Dim rigaappoggio As Rectangle
                                If bandaOrdiniAttiva And m_grid_parteinf Then

                                    rigaappoggio = rigaBox
                                    rigaappoggio.Height -= 1

                                ElseIf bandaOrdiniAttiva Then
                                    rigaappoggio = rigainteraBTRunner
                                    rigaappoggio.Height = rigainteraBTRunner.Height - rigaBox.Height
                                Else
                                    rigaappoggio = rigainteraBTRunner

                                End If
                                e.Graphics.DrawRectangle(m_pennaevid, rigaappoggio)

                            End If

                        Else

                            e.PaintBackground(e.CellBounds, True)

                        End If
                    Else
                        e.PaintBackground(e.CellBounds, True)
                    End If

                ' Lay price columns begin one column after the last back column; the first of them
                ' reads index 0, so with PRIMACOLONNAPUNTA 5 and 3 back columns, column 9 shows
                ' the best lay price and column 10 the next.
                Case (PRIMACOLONNAPUNTA + 1 + BTOptions.TradingGrid.NUMCOLONNEPUNTA) To (PRIMACOLONNAPUNTA + 1 + BTOptions.TradingGrid.NUMCOLONNEPUNTA + BTOptions.TradingGrid.NUMCOLONNEBANCA)

                    If (runner.status = RunnerStatus.ACTIVE) Then
                        If Not m_btmercato.btMarketbook Is Nothing Then
                            Dim ind_price As Integer = e.ColumnIndex - BTOptions.TradingGrid.NUMCOLONNEPUNTA - PRIMACOLONNAPUNTA - 1
                            Dim bandaOrdiniAttiva As Boolean
                            Dim rigaBox As Rectangle
                            e.PaintBackground(e.CellBounds, True)
                            Dim listalad As List(Of PriceSize)


                            ' In simulation the prices come from ATLSimul instead of the book's
                            ' availableToLay; the rest mirrors the back columns using Map_OrdiniB,
                            ' MappaPendingB and Map_OrdiniBQ, and blinking for a side of Banca or
                            ' Entrambi.
                            If ModoSIMULAZIONE Then
                                listalad = m_btmercato.BTRunner(indrunnerBTRunner).ATLSimul
                            Else
                                listalad = runner.ex.availableToLay
                            End If

                            If listalad.Count > ind_price Then

                                Dim quotaevd As Decimal = listalad.Item(ind_price).price

                                'gestione timer

                                Dim timerAttivo As Boolean = False

                                Dim rigaquotaladder = getRigaQuota(quotaevd, m_btmercato.RigaLadderMax = 349)

                                Dim explr = m_btmercato.TIMERS_GetDatiGrigliaCella(indrunnerBTRunner, rigaquotaladder, Side.BACK, 0, 0)


                                If explr > 0 Then
                                    timerAttivo = True
                                End If

                                If (m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED) Then

                                    If ind_price = 0 AndAlso m_BlinkaGriglia(indrunnerBTRunner) AndAlso listalad.Item(ind_price).size > 0 AndAlso (m_BlinkaGrigliaLATO(indrunnerBTRunner) = STRTG_tipoLato.Banca Or m_BlinkaGrigliaLATO(indrunnerBTRunner) = STRTG_tipoLato.Entrambi) Then
                                        Dim bschif As Brush
                                        If m_BlinkaGriglia(indrunnerBTRunner) Then
                                            bschif = m_BlinkaGrigliaBrush(indrunnerBTRunner)
                                        Else
                                            bschif = temaSelezionato.brush_DataGridCellBG
                                        End If
                                        e.Graphics.FillRectangle(bschif, rigainteraBTRunner)

                                    End If

                                    griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = quotaevd

                                    Dim importoOrdiniB As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).Map_OrdiniB(rigaquotaladder)
                                    Dim importoPending As Decimal = m_btmercato.BTRunner(indrunnerBTRunner).MappaPendingB(rigaquotaladder)
                                    Dim numeroBande As Integer

                                    If (importoOrdiniB > 0) Or (importoPending > 0) Then
                                        numeroBande = 3
                                    Else
                                        numeroBande = 2
                                    End If

                                    Dim altoquota As Integer = e.CellBounds.Height / numeroBande

                                    Dim rigaquotabet As Rectangle = e.CellBounds


                                    rigaquotabet = New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width, altoquota)
                                    rigaquotabet.Inflate(0, 2)
                                    e.Graphics.DrawString(Math.Round(quotaevd, 2).ToString("#0.##", BTNUMBERFORMAT), font9bold, Brushes.Black, rigaquotabet, GLOB_sf_bassocentro)

                                    Dim rigaStakequota As Rectangle = e.CellBounds

                                    rigaStakequota = New Rectangle(e.CellBounds.X, e.CellBounds.Y + altoquota, e.CellBounds.Width - 1, altoquota)
                                    rigaStakequota.Inflate(0, 2)
                                    If listalad.Item(ind_price).size < 10 Then

                                        e.Graphics.DrawString(listalad.Item(ind_price).size.ToString("C2", BTNUMBERFORMAT), font9regular, Brushes.Black, rigaStakequota, GLOB_sf_altocentro)
                                    Else
                                        e.Graphics.DrawString(listalad.Item(ind_price).size.ToString("C0", BTNUMBERFORMAT), font9regular, Brushes.Black, rigaStakequota, GLOB_sf_altocentro)
                                    End If

                                    If (importoOrdiniB > 0) Then

                                        rigaBox = New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y + (altoquota * 2), e.CellBounds.Width, altoquota)

                                        e.Graphics.FillRectangle(BRUSHSFONDOSCOMMESSE, rigaBox)
                                        e.Graphics.DrawRectangle(Pens.DarkGray, rigaBox)
                                        bandaOrdiniAttiva = True

                                        Dim lblink As Boolean = False

                                        If m_btmercato.BTRunner(indrunnerBTRunner).Map_OrdiniBQ(rigaquotaladder) = 1 And ScommesseTemporizzate.Count > 0 Then

                                            Dim scomtempo As ScommessaTemporizzata = ScommesseTemporizzate.Find(Function(x) x.quotariga = rigaquotaladder AndAlso x.indicerunner_iBTR1 = indrunnerBTRunner)

                                            If scomtempo IsNot Nothing Then
                                                e.Graphics.DrawString(Math.Max(0, scomtempo.temposec - CInt((Now - scomtempo.tempopiazz).TotalSeconds)).ToString, font7small, BRUSHTESTOSCOMM, rigaBox, GLOB_sf_altodx)
                                                lblink = True
                                            End If

                                        End If
                                        If (lblink) Then
                                            e.Graphics.DrawString(importoOrdiniB.ToString("#0.##", BTNUMBERFORMAT), font7small, BRUSHTESTOSCOMM, rigaBox, GLOB_sf_centrosx)
                                        Else
                                            e.Graphics.DrawString(importoOrdiniB.ToString("#0.##", BTNUMBERFORMAT), font7small, BRUSHTESTOSCOMM, rigaBox, GLOB_sf_centrato)
                                        End If
                                    ElseIf importoPending > 0 Then

                                        Dim rigaBoxPend As Rectangle = e.CellBounds
                                        rigaBoxPend = New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y + (altoquota * 2), e.CellBounds.Width, altoquota)

                                        e.Graphics.FillRectangle(BRUSHSFONDOPENDING, rigaBoxPend)
                                        e.Graphics.DrawString(importoPending.ToString("C2", BTNUMBERFORMAT), font7small, BRUSHTESTOPENDING, rigaBoxPend, GLOB_sf_centrato)
                                        e.Graphics.DrawRectangle(Pens.DarkGray, rigaBoxPend)
                                        bandaOrdiniAttiva = True
                                    End If

                                    If timerAttivo Then
                                        Dim puntonetimer As Rectangle = e.CellBounds
                                        puntonetimer.X += puntonetimer.Width - 12
                                        puntonetimer = New Rectangle(puntonetimer.X, puntonetimer.Y + 2, 12, 12)
                                        e.Graphics.DrawImage(My.Resources.RisorseBT._16_hourglass, puntonetimer)

                                    End If
                                End If
                            Else

                                griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = 0

                            End If

                            If e.ColumnIndex = m_grid_mousec AndAlso e.RowIndex = m_grid_mouser AndAlso m_btmercato.btMarketbook.status = MarketStatus.OPEN Then

                                Dim rigaappoggio As Rectangle
                                If bandaOrdiniAttiva And m_grid_parteinf Then
                                    rigaappoggio = rigaBox
                                    rigaappoggio.Height -= 1

                                ElseIf bandaOrdiniAttiva Then
                                    rigaappoggio = rigainteraBTRunner

                                    rigaappoggio.Height -= rigaBox.Height
                                Else
                                    rigaappoggio = rigainteraBTRunner

                                End If
                                e.Graphics.DrawRectangle(m_pennaevid, rigaappoggio)

                            End If
                        Else
                            e.PaintBackground(e.CellBounds, True)
                        End If
                    Else
                        e.PaintBackground(e.CellBounds, True)
                    End If
            End Select
            ' Set for every column, so the grid adds none of its own painting to these cells.
            e.Handled = True

        Catch ex As Exception
            ' An exception while painting is caught and does not leave the paint event; when it
            ' happens before e.Handled is set, the grid paints the cell itself.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

End Class
