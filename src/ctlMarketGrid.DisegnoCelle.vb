' Custom-paints every cell of the market grid by handling the grid's CellPainting event and
' choosing a drawing routine by column index. The routines cover the two price column ranges, the
' cash-out column, the P/L column, the timer column, the order columns, the strategy column and
' the runner column. Each data row's Tag holds the runner index idB0. Through
' m_mercato_book.BTRunner, that index leads to the runner's entry in the market book and
' catalogue, which supply its status, matched volume, P/L and order counts. State kept elsewhere
' in the control decides highlights and layout: the hovered cell (m_grid_mousec, m_grid_mouser),
' the blink flags, the fonts, the brushes and the column constants.
Imports System.Runtime.CompilerServices
Imports System.Threading

Partial Public Class ctlMarketGrid
    Inherits UserControl
#Region "Dichiarazioni"

    'Applicatore di Strategie

    'Dimensioni e Coordinate delle colonne della griglia: sono calcolate dinamicamente
    'metterle prima di quel che serve per non creare conflitti

    'Blinkaggio delle quote matchate

    'Larghezza e Margini dei contatori di scommesse (sono tutti calcolati a bottega con LARGRETTANGOLISCOMM 
#End Region

    ''' <summary>
    ''' Paints the cell directly with e.Graphics and then sets e.Handled, so the grid does not run
    ''' its own painting over the result. If anything throws before that point, the Catch leaves
    ''' e.Handled unset and the grid falls back to its default painting for that cell.
    ''' </summary>
    Private Sub grid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles grid.CellPainting
        Try
            ' Header rows arrive with RowIndex -1 and skip all custom drawing; they get default
            ' painting in the Else at the end.
            If e.RowIndex > -1 Then
                ' Every branch below depends on idB0. It indexes BTRunner, pettorine,
                ' m_BlinkaGriglia and brushesSelezioni, and BTRunner(idB0).idB0SuMarketBook gives
                ' the runner's position in the market book, which is where its status is read.
                Dim idB0 As Integer = CInt(CType(Me.grid.Rows(e.RowIndex), DataGridViewBand).Tag)
                Dim runstatus As Betfair.ESASwagger.Model.RunnerStatus = m_mercato_book.btMarketbook.runners(m_mercato_book.BTRunner(idB0).idB0SuMarketBook).status

                Dim r As Rectangle = e.CellBounds
                ' Moves the drawing rectangle one pixel up and to the left while keeping its size,
                ' so the fill and the DarkGray border start on the edge shared with the previous
                ' cell.
                r.X -= 1 : r.Y -= 1

                ' The first price range runs from column 2 through 2 + m_NRO_Col_PuntaBanca - 1.
                ' For example, with 3 columns per range it covers columns 2, 3 and 4.
                If e.ColumnIndex >= 2 And e.ColumnIndex <= (2 + m_NRO_Col_PuntaBanca - 1) Then       'Banco e Punta della prima coppia

                    ' Custom price painting happens only when the runner status equals the enum's
                    ' zero value; any other status gets the grid's default look.
                    If runstatus = 0 Then

                        Dim SfondoBrush As Brush
                        ' The TSL_Abbina toggle swaps the two background brushes between the
                        ' ranges. When it is checked, the first range uses BRUSHSFONDOPUNTA and
                        ' the second uses BRUSHSFONDOBANCA, and the reverse when it is not.
                        If TSL_Abbina.Checked = True Then
                            SfondoBrush = BRUSHSFONDOPUNTA
                        Else
                            SfondoBrush = BRUSHSFONDOBANCA
                        End If


                        e.Graphics.FillRectangle(SfondoBrush, r)

                        'Con câgnerei di pendenze di font... e forse serve il tag
                        If Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag <> "" Then
                            Dim r1 As Rectangle = r
                            ' Halving the height splits the cell into two lines. For example, a
                            ' 30-pixel cell gives r1 a height of 15, and the Y += r1.Height step
                            ' then moves r1 down 15 pixels for the second line.
                            r1.Height /= 2
                            e.Graphics.DrawString(Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, m_font9Bold, IdealTextBrush(SfondoBrush), r1, GLOB_sf_bassocentro)

                            r1.Y += r1.Height
                            e.Graphics.DrawString(Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, m_font9, IdealTextBrush(SfondoBrush), r1, GLOB_sf_altocentro)

                        End If


                        e.Graphics.DrawRectangle(Pens.DarkGray, r)

                        ' The hover outline is drawn only while the market is OPEN. It is a second
                        ' rectangle drawn with m_pennaevid, one pixel inside the border, on the
                        ' cell under the mouse.
                        If m_mercato_book.btMarketbook.status = Betfair.ESASwagger.Model.MarketStatus.OPEN Then
                            If m_grid_mousec = e.ColumnIndex And m_grid_mouser = e.RowIndex Then
                                Dim r2 As Rectangle = r : r2.Inflate(-1, -1)
                                e.Graphics.DrawRectangle(m_pennaevid, r2)
                            End If
                        End If

                    Else
                        ' For runners with a non-zero status, default background and content are
                        ' painted, limited to the clip area.
                        e.PaintBackground(e.ClipBounds, True)
                        e.PaintContent(e.ClipBounds)
                    End If

                ElseIf e.ColumnIndex >= COLONNA_PRIMABANCA And e.ColumnIndex <= (COLONNA_PRIMABANCA + m_NRO_Col_PuntaBanca - 1) Then      'Banco e Punta della seconda coppia

                    If runstatus = 0 Then

                        Dim SfondoBrush As Brush
                        If TSL_Abbina.Checked = True Then
                            SfondoBrush = BRUSHSFONDOBANCA
                        Else
                            SfondoBrush = BRUSHSFONDOPUNTA
                        End If


                        e.Graphics.FillRectangle(SfondoBrush, r)

                        'Con câgnerei di pendenze di font... e forse serve il tag
                        If Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag <> "" Then
                            Dim r1 As Rectangle = r
                            r1.Height /= 2
                            e.Graphics.DrawString(Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, m_font9Bold, IdealTextBrush(SfondoBrush), r1, GLOB_sf_bassocentro)

                            r1.Y += r1.Height
                            e.Graphics.DrawString(Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, m_font9, IdealTextBrush(SfondoBrush), r1, GLOB_sf_altocentro)

                        End If


                        e.Graphics.DrawRectangle(Pens.DarkGray, r)

                        If m_mercato_book.btMarketbook.status = Betfair.ESASwagger.Model.MarketStatus.OPEN Then
                            If m_grid_mousec = e.ColumnIndex And m_grid_mouser = e.RowIndex Then
                                Dim r2 As Rectangle = r : r2.Inflate(-1, -1)
                                e.Graphics.DrawRectangle(m_pennaevid, r2)
                            End If
                        End If
                    Else
                        e.PaintBackground(e.ClipBounds, True)
                        e.PaintContent(e.ClipBounds)
                    End If

                ElseIf e.ColumnIndex = COLONNA_CASHOUT Then       'Colonna CashOut

                    ' The background is painted first in every case, so the button or the status
                    ' banner below is drawn over it.
                    e.PaintBackground(e.ClipBounds, True)

                    ' The cash-out button appears only when three things hold: the runner status
                    ' is zero, some bets are matched on the market, and the market is OPEN. Value
                    ' only has to be non-empty, but the printed amount comes from Tag through
                    ' CDec, so Tag must hold a number whenever Value is set; otherwise CDec throws
                    ' and the Catch takes over.
                    If (runstatus = 0 AndAlso m_mercato_book.MKT_TotMyBetsMatched > 0D) And m_mercato_book.btMarketbook.status = Betfair.ESASwagger.Model.MarketStatus.OPEN Then
                        If Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> "" Then
                            If m_grid_mousec = e.ColumnIndex And m_grid_mouser = e.RowIndex Then
                                ' The Hot button state gives hover feedback when the mouse is over
                                ' this cell.
                                ButtonRenderer.DrawButton(e.Graphics, e.CellBounds, VisualStyles.PushButtonState.Hot)
                            Else
                                ButtonRenderer.DrawButton(e.Graphics, e.CellBounds, VisualStyles.PushButtonState.Normal)
                            End If
                            Dim val As Decimal = CDec(Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag)
                            e.Graphics.DrawString(val.ToString("C2", BTNUMBERFORMAT), m_font9Bold, getBrushFromDecimal(val, True), e.CellBounds, GLOB_sf_centrato)
                        End If
                    ElseIf runstatus = Betfair.ESASwagger.Model.RunnerStatus.LOSER Then
                        e.Graphics.FillRectangle(BRUSHSELPERDENTE, e.CellBounds)
                        e.Graphics.DrawString(My.Resources.RisorseBT.PERDENTE, m_font9Bold, BRUSHTESTOSELPERDENTE, e.CellBounds, GLOB_sf_centrato)
                    ElseIf runstatus = Betfair.ESASwagger.Model.RunnerStatus.WINNER Then
                        e.Graphics.FillRectangle(BRUSHSELVINCENTE, e.CellBounds)
                        e.Graphics.DrawString(My.Resources.RisorseBT.VINCENTE, m_font9Bold, BRUSHTESTOSELVINCENTE, e.CellBounds, GLOB_sf_centrato)
                    ElseIf runstatus = Betfair.ESASwagger.Model.RunnerStatus.PLACED Then
                        e.Graphics.FillRectangle(BRUSHSELPIAZZATO, e.CellBounds)
                        e.Graphics.DrawString(My.Resources.RisorseBT.PIAZZATO, m_font9Bold, BRUSHTESTOSELPIAZZATO, e.CellBounds, GLOB_sf_centrato)
                    End If


                ElseIf e.ColumnIndex = 1 Then       'Colonna PL delle Proposte. Spostato qua per lasciare il Grid_CellFormatting libero

                    e.PaintBackground(e.ClipBounds, True)

                    ' When the market is not OPEN, the cell's own formatted value is painted. When
                    ' it is OPEN, only the custom figures below appear.
                    If m_mercato_book.btMarketbook.status <> Betfair.ESASwagger.Model.MarketStatus.OPEN Then e.PaintContent(e.ClipBounds)

                    If runstatus = 0 AndAlso m_mercato_book.btMarketbook.status = Betfair.ESASwagger.Model.MarketStatus.OPEN AndAlso m_mercato_book.MKT_TotMyBetsMatched > 0D Then

                        With m_mercato_book.BTRunner(idB0)
                            r = e.CellBounds
                            ' With more than one winner, PLSeVince and PLSeVinceMin are drawn
                            ' left-aligned side by side, joined by "/", but only when the two
                            ' amounts differ. With exactly one winner, one centred figure is
                            ' drawn. With NumeroVincitori at zero or below, only the background is
                            ' painted.
                            If m_mercato_book.NumeroVincitori > 1 Then
                                If m_grid_mousec = e.ColumnIndex And m_grid_mouser = e.RowIndex Then
                                    ButtonRenderer.DrawButton(e.Graphics, e.CellBounds, VisualStyles.PushButtonState.Hot)
                                Else
                                    ButtonRenderer.DrawButton(e.Graphics, e.CellBounds, VisualStyles.PushButtonState.Normal)
                                End If

                                Dim pl As Decimal = .PLSeVince
                                Dim plmin As Decimal = .PLSeVinceMin

                                ' With PLNETTO set, only positive amounts are scaled by
                                ' MoltiplicatoreCommissioni and losses are shown as they are. For
                                ' example, if the multiplier were 0.95, a pl of 10 would show
                                ' 9.50, while a pl of -4 would stay -4.
                                If BTOptions.Generale.PLNETTO Then
                                    If pl > 0 Then pl *= m_mercato_book.MoltiplicatoreCommissioni
                                    If plmin > 0 Then plmin *= m_mercato_book.MoltiplicatoreCommissioni
                                End If

                                ' Leaves a 5-pixel left margin before the first figure.
                                r.X += 5 : r.Width -= 5

                                e.Graphics.DrawString(pl.ToString("C2", BTNUMBERFORMAT), m_font9Bold, getBrushFromDecimal(pl, m_mercato_book.btMarketbook.status = Betfair.ESASwagger.Model.MarketStatus.OPEN), r, GLOB_sf_centrosx)

                                If pl <> plmin Then
                                    ' Each piece of text starts at the previous piece's measured
                                    ' width minus 2 pixels, which tightens the padding that
                                    ' TextRenderer includes. For example, if the first amount
                                    ' measures 50 pixels, X moves 48 pixels before the "/" is
                                    ' drawn. The "/" takes getBrushFromDecimal's colour for zero.
                                    r.X += TextRenderer.MeasureText(pl.ToString("C2", BTNUMBERFORMAT), m_font9Bold).Width - 2
                                    e.Graphics.DrawString("/", m_font9Bold, getBrushFromDecimal(0D, m_mercato_book.btMarketbook.status = Betfair.ESASwagger.Model.MarketStatus.OPEN), r, GLOB_sf_centrosx)
                                    r.X += TextRenderer.MeasureText("/", m_font9Bold).Width - 2
                                    e.Graphics.DrawString(plmin.ToString("C2", BTNUMBERFORMAT), m_font9Bold, getBrushFromDecimal(plmin, m_mercato_book.btMarketbook.status = Betfair.ESASwagger.Model.MarketStatus.OPEN), r, GLOB_sf_centrosx)
                                End If

                            ElseIf m_mercato_book.NumeroVincitori = 1 Then
                                If m_grid_mousec = e.ColumnIndex And m_grid_mouser = e.RowIndex Then
                                    ButtonRenderer.DrawButton(e.Graphics, e.CellBounds, VisualStyles.PushButtonState.Hot)
                                Else
                                    ButtonRenderer.DrawButton(e.Graphics, e.CellBounds, VisualStyles.PushButtonState.Normal)
                                End If

                                Dim pl As Decimal = m_mercato_book.BTRunner(idB0).PLSeVince
                                If BTOptions.Generale.PLNETTO AndAlso pl > 0 Then pl *= m_mercato_book.MoltiplicatoreCommissioni

                                e.Graphics.DrawString(pl.ToString("C2", BTNUMBERFORMAT), m_font9Bold, getBrushFromDecimal(pl, m_mercato_book.btMarketbook.status = Betfair.ESASwagger.Model.MarketStatus.OPEN), r, GLOB_sf_centrato)

                            End If

                        End With


                    ElseIf runstatus = Betfair.ESASwagger.Model.RunnerStatus.LOSER Or runstatus = Betfair.ESASwagger.Model.RunnerStatus.WINNER Or runstatus = Betfair.ESASwagger.Model.RunnerStatus.PLACED Then
                        If m_mercato_book.LettiPLFinali AndAlso m_mercato_book.BTRunner(idB0).ImportoTotaleOrdiniBExec + m_mercato_book.BTRunner(idB0).ImportoTotaleOrdiniLExec > 0D Then
                            e.Graphics.DrawString(m_mercato_book.BTRunner(idB0).MKT_Chiuso_PL_Lordo.ToString("C2", BTNUMBERFORMAT), m_font9Bold, getBrushFromDecimal(m_mercato_book.BTRunner(idB0).MKT_Chiuso_PL_Lordo, False), e.CellBounds, GLOB_sf_centrato)
                        End If
                    Else
                        e.PaintBackground(e.ClipBounds, True)
                        e.PaintContent(e.ClipBounds)
                    End If

                ElseIf e.ColumnIndex = COLONNA_TIMER Then       'Colonna Timer

                    ' The timer cell's Tag holds a fraction. A positive value fills a bar up from
                    ' the bottom whose height is that fraction of the cell; a Tag that doesn't
                    ' parse, or a value of zero or less, leaves only the background.
                    e.PaintBackground(e.ClipBounds, True)

                    'PARAMETRO ASIMMETRICA DI ACCOP
                    If Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag IsNot Nothing Then
                        Dim frac As Decimal
                        If Decimal.TryParse(Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, frac) Then
                            If frac > 0D Then
                                r = e.CellBounds
                                ' For example, a 20-pixel cell with frac 0.25 gives an offset of
                                ' 15, so the bar starts 15 pixels down and is 5 pixels tall.
                                ' Adding the Decimal offset to r.Y rounds it back to an Integer.
                                Dim offset As Decimal = e.CellBounds.Height * (1D - frac)
                                r.Y += offset
                                r.Height = e.CellBounds.Height - offset
                                ' The bar is pink in simulation mode unless NoSimulationDetails is
                                ' set; otherwise it is DodgerBlue.
                                e.Graphics.FillRectangle(IIf(ModoSIMULAZIONE And Not NoSimulationDetails, Brushes.Pink, Brushes.DodgerBlue), r)
                            End If
                        End If
                    End If


                ElseIf m_mostraordini AndAlso e.ColumnIndex > COLONNA_CASHOUT AndAlso e.ColumnIndex <= (COLONNA_CASHOUT + 5 + 1) Then       'Colonne degli ordini

                    If runstatus = 0 Then
                        With Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex)
                            If .Tag <> "" Then

                                ' The white fill shows only as a one-pixel edge on the top and
                                ' left. The inner rectangle starts one pixel further in but shares
                                ' the right and bottom edges, because its width and height shrink
                                ' by one.
                                e.Graphics.FillRectangle(Brushes.White, r)
                                Dim re As Rectangle = r
                                re.Width -= 1
                                re.Height -= 1
                                re.X += 1
                                re.Y += 1
                                e.Graphics.FillRectangle(BRUSHSFONDOSCOMMESSE, re)

                                ' The upper half of the inner rectangle is tinted by the Tag's
                                ' prefix: the Pos_Trading_B resource gets the BANCA brush and
                                ' Pos_Trading_P gets the PUNTA brush. Any other prefix keeps the
                                ' BRUSHSFONDOSCOMMESSE colour, and the Tag text is then centred
                                ' over the whole inner rectangle.
                                Dim r1 As Rectangle = re : r1.Height /= 2

                                If Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag.StartsWith(My.Resources.RisorseBT.Pos_Trading_B) Then
                                    e.Graphics.FillRectangle(BRUSHSFONDOBANCA, r1)
                                ElseIf Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag.StartsWith(My.Resources.RisorseBT.Pos_Trading_P) Then
                                    e.Graphics.FillRectangle(BRUSHSFONDOPUNTA, r1)
                                End If

                                e.Graphics.DrawString(Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, m_font9Bold, BRUSHTESTOSCOMM, re, GLOB_sf_centrato)

                                ' The timed bet is matched on this market, runner idB0 and the
                                ' bet id shown in this column. The remaining time is temposec minus elapsed whole
                                ' seconds. For example, temposec 30 placed 12 seconds ago shows
                                ' 18.
                                Dim stc As ScommessaTemporizzata = ScommesseTemporizzate.Find(Function(s) s.idmercato = m_mercato_book.btMarketbook.marketId And s.indicerunner_iBTR1 = idB0 And s.idscommessa = CStr(.Value))
                                ' Math.Max holds the countdown at 0 once the time has run out.
                                ' When no timed bet matches, no countdown is drawn.
                                If stc IsNot Nothing Then e.Graphics.DrawString(Math.Max(0, stc.temposec - CInt((Now - stc.tempopiazz).TotalSeconds)).ToString, m_font9, BRUSHTESTOSCOMM, re, GLOB_sf_bassodx)

                                ' The hover outline here does not depend on the market being OPEN.
                                If m_grid_mousec = e.ColumnIndex And m_grid_mouser = e.RowIndex Then
                                    Dim r2 As Rectangle = r : r2.Inflate(-1, -1)
                                    e.Graphics.DrawRectangle(m_pennaevid, r2)
                                End If

                            Else
                                ' An order cell with an empty Tag gets default painting.
                                e.PaintBackground(e.ClipBounds, True)
                                e.PaintContent(e.ClipBounds)
                            End If
                        End With
                    Else
                        e.PaintBackground(e.ClipBounds, True)
                        e.PaintContent(e.ClipBounds)
                    End If

                ElseIf e.ColumnIndex = COLONNA_STRAT Then       'Colonna degli Applicatori di Strategie

                    ' The strategy column is drawn entirely by DisegnaApplicatoreStrategie. It
                    ' receives the hovered slot and the hovered runner index, so it can highlight
                    ' them, and the row's runner index, read again from the row Tag. No background
                    ' is painted here first.
                    DisegnaApplicatoreStrategie(m_mercato_book, e.Graphics, m_AS_SlotOccupatoMouse, 0, e.CellBounds, CInt(CType(Me.grid.Rows(e.RowIndex), DataGridViewBand).Tag), False, m_AS_IBTRMouse, True)

                ElseIf e.ColumnIndex = 0 Then    'Colonna RUNNER

                    e.PaintBackground(e.ClipBounds, True)

                    r = e.CellBounds
                    With m_mercato_book
                        ' Exactly one marker is drawn before the name, and each choice reserves 30
                        ' pixels on the left for it. The first choice is the pettorine image for
                        ' idB0, used when idSport is "7" and that image exists. The second is a
                        ' cloth-number square, used when the catalogue metadata has a CLOTH_NUMBER
                        ' and both SCN brushes are set. Otherwise a small coloured square is
                        ' drawn.
                        If .idSport = "7" AndAlso .pettorine IsNot Nothing AndAlso .pettorine(idB0) IsNot Nothing Then

                            Dim r1 As Rectangle = e.CellBounds
                            r1.X = 5
                            r1.Height = 24
                            r1.Width = 24
                            ' Centres the 24-pixel image vertically. For example, a 30-pixel cell
                            ' places it 3 pixels below the top.
                            r1.Y = e.CellBounds.Y + (e.CellBounds.Height - 24) / 2
                            e.Graphics.DrawImage(.pettorine(idB0), r1)
                            r.X += 30
                            r.Width -= 30

                        ElseIf .idSport = "7" AndAlso .btMarketcatalogue.runners(.BTRunner(idB0).idB0SuMarketCat).metadata IsNot Nothing AndAlso .btMarketcatalogue.runners(.BTRunner(idB0).idB0SuMarketCat).metadata.CLOTH_NUMBER <> "" AndAlso .BTRunner(idB0).SCN_Sfondo IsNot Nothing AndAlso .BTRunner(idB0).SCN_Bordo IsNot Nothing Then
                            Dim r1 As Rectangle = e.CellBounds
                            r1.X = 5
                            r1.Y += CInt((e.CellBounds.Height - 20) / 2)
                            r1.Height = 20
                            r1.Width = 20
                            e.Graphics.FillRectangle(.BTRunner(idB0).SCN_Sfondo, r1)
                            e.Graphics.DrawRectangle(.BTRunner(idB0).SCN_Bordo, r1)
                            e.Graphics.DrawString(.btMarketcatalogue.runners(.BTRunner(idB0).idB0SuMarketCat).metadata.CLOTH_NUMBER, m_font9Bold, IdealTextBrush(.BTRunner(idB0).SCN_Sfondo), r1, GLOB_sf_centrato)
                            r.X += 30
                            r.Width -= 30
                        Else
                            Dim r1 As Rectangle = e.CellBounds
                            r1.X = 8
                            r1.Height = 16
                            r1.Width = 16
                            r1.Y = e.CellBounds.Y + (e.CellBounds.Height - LATOPULS) / 2
                            ' The square is filled from brushesSelezioni only for idB0 up to 45;
                            ' its LightGray outline is always drawn. Vertical centring uses
                            ' LATOPULS rather than the square's 16-pixel size.
                            If idB0 <= 45 Then e.Graphics.FillRectangle(brushesSelezioni(idB0), r1)
                            e.Graphics.DrawRectangle(Pens.LightGray, r1)
                            r.X += 30
                            r.Width -= 30
                        End If


                        ' The runner name uses the cell style's ForeColor, left-aligned and
                        ' vertically centred in the space after the marker.
                        Using brTesto As New SolidBrush(e.CellStyle.ForeColor)
                            e.Graphics.DrawString(Me.grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, m_font9Bold, brTesto, r, GLOB_sf_centrosx)
                        End Using

                        If runstatus = 0 Then
                            Dim rq As Rectangle = r
                            ' The runner's total matched volume goes in a box at the bottom right
                            ' of the name area.
                            Dim Quant As String = .btMarketbook.runners(.BTRunner(idB0).idB0SuMarketBook).totalMatched.ToString("C2", BTNUMBERFORMAT)

                            ' For example, with r at Y 100 and 30 pixels tall, rq moves to Y 112
                            ' and is 15 pixels tall. Its width is the measured text plus 5, and
                            ' its right edge sits 2 pixels inside r.
                            rq.Y += (rq.Height / 2) - 3
                            rq.Height /= 2
                            rq.Width = TextRenderer.MeasureText(Quant, m_font9).Width + 5
                            rq.X = r.X + r.Width - rq.Width - 2

                            ' While the runner's blink flag is set, the volume is drawn black on
                            ' yellow; otherwise it uses the cell's fore colour.
                            If m_BlinkaGriglia(idB0) Then
                                e.Graphics.FillRectangle(Brushes.Yellow, rq)
                                e.Graphics.DrawString(Quant, m_font9, Brushes.Black, rq, GLOB_sf_centrodx)
                            Else
                                Using brQuant As New SolidBrush(e.CellStyle.ForeColor)
                                    e.Graphics.DrawString(Quant, m_font9, brQuant, rq, GLOB_sf_centrodx)
                                End Using
                            End If

                        End If
                    End With

                    ' When MostraScomm is on, up to three counters are drawn in the top right of
                    ' the name area. Each is 9 pixels tall, starts 2 pixels below the top and is
                    ' LARGRETTANGOLISCOMM wide. Its X is offset from the right edge by its own
                    ' XdaDX constant, and it is drawn only when its count is above zero.
                    If BTOptions.TradingGrid.MostraScomm Then
                        With m_mercato_book.BTRunner(idB0)
                            If .NroScNonAbbinate > 0 Then
                                Dim rq As Rectangle
                                rq.X = r.X + r.Width - XdaDX_ScNA
                                rq.Y = r.Y + 2
                                rq.Height = 9
                                rq.Width = LARGRETTANGOLISCOMM
                                e.Graphics.FillRectangle(Brushes.White, rq)
                                e.Graphics.DrawString(.NroScNonAbbinate.ToString, m_font7bold, BRUSHSFONDOSCOMMESSE, rq, GLOB_sf_centrato)
                            End If

                            If .NroScAbbinateParzialmente > 0 Then
                                Dim rq As Rectangle
                                rq.X = r.X + r.Width - XdaDX_ScPA
                                rq.Y = r.Y + 2
                                rq.Height = 9
                                rq.Width = LARGRETTANGOLISCOMM
                                e.Graphics.FillRectangle(Brushes.White, rq)
                                e.Graphics.DrawString(.NroScAbbinateParzialmente.ToString, m_font7bold, BRUSHSFONDOPARZESEG, rq, GLOB_sf_centrato)
                            End If

                            If .NroScAbbinateTotalmente > 0 Then
                                Dim rq As Rectangle
                                rq.X = r.X + r.Width - XdaDX_ScTA
                                rq.Y = r.Y + 2
                                rq.Height = 9
                                rq.Width = LARGRETTANGOLISCOMM
                                e.Graphics.FillRectangle(Brushes.White, rq)
                                e.Graphics.DrawString(.NroScAbbinateTotalmente.ToString, m_font7bold, BRUSHSFONDOTOTESEG, rq, GLOB_sf_centrato)
                            End If
                        End With
                    End If
                End If
            Else
                ' Header rows get the grid's default painting.
                e.PaintBackground(e.ClipBounds, True)
                e.PaintContent(e.ClipBounds)
            End If
            ' Tells the grid the cell is finished. Without it, the default painting would run
            ' afterwards and cover the custom drawing.
            e.Handled = True

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
        'ATTENZIONE: Qua la colonna del grafico proposte ha un gestore a parte

    End Sub


End Class
