' Handles pointer activity on the ladder grid PicGrid. Hovering tracks the row and column under
' the pointer and previews the effect of a stake or cashout at that price; in trading mode it also
' marks a counterpart cell, and leaving the grid clears all of it. Dragging with the left button
' from the price or bet columns starts a drag whose text payload has the form tag,row,column, plus
' a side flag for matched bets, and DragOver and DragDrop parse that payload back. A drop is acted
' on only on a different row of the same column, where it moves bets, pending entries or a pin
' through BL_BTmercato. Rows come from the pointer Y divided by ALTEZZACELLA, and columns from
' summing LARGHEZZACELLA after an optional left chart strip.
Option Explicit On

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl

    'STRUTTURA LADDER

    Private Sub PicGrid_MouseLeave(sender As Object, e As EventArgs) Handles PicGrid.MouseLeave
        ' -1 is the same no-cell value MouseMove uses over the left chart strip, so all four hover
        ' fields say that no cell is under the pointer. The ?. call does nothing when
        ' RIF_frmMercato is not set.
        Try
            m_rigamouse = -1
            m_colonnamouse = -1
            m_rigamouseCS = -1
            m_colonnamouseCS = -1

            RIF_frmMercato?.HideCosaSuccedeSeLadders()
        Catch ex As Exception
            ' Errors are absorbed here and never reach the caller, so a failing form call leaves
            ' the hover fields already reset.
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#Region "DROP / DRAG"
    ''' <summary>
    ''' Sets the drop cursor while a drag crosses the grid. A payload with at least three comma
    ''' fields gets Move only when the pointer row differs from the source row in field 1 and the
    ''' pointer column equals the source column in field 2. An empty payload gets None, and a
    ''' non-empty payload without a comma leaves the effect as it was.
    ''' </summary>
    Private Sub PicGrid_DragOver(sender As Object, e As DragEventArgs) Handles PicGrid.DragOver
        Try
            ' Drags that carry no text data, such as files, are ignored.
            If e.Data.GetData(DataFormats.Text) Is Nothing Then Exit Sub
            Dim stripinf As String = e.Data.GetData(DataFormats.Text).ToString
            Dim posazione() As String = {}

            If stripinf.Length > 0 Then
                ' Cursor.Position is in screen coordinates, so it is converted to the grid's
                ' client area first. Fix truncates: Y 65 with ALTEZZACELLA 20 gives 3.25 and row
                ' 3.
                Dim iriga_corr As Integer = CInt(Fix(PicGrid.PointToClient(Cursor.Position).Y / ALTEZZACELLA))
                Dim iColonna_corr As Integer
                Dim iWidthSommata As Integer
                ' When the chart strip on the left is shown, the columns start after
                ' GRAFICOSX_Spazio pixels.
                If BTOptions.Ladder.GRAFICOSX Then
                    iWidthSommata = BTOptions.Ladder.GRAFICOSX_Spazio
                End If
                ' Each column's right edge is the running sum, and the first edge to the right of
                ' the pointer picks the column. Example: strip 100, cell width 50, X 180 passes
                ' edge 150 and stops at edge 200, giving column 1. A pointer beyond the last edge
                ' leaves column 0.
                For i As Integer = 0 To NUMEROCOLONNE - 1
                    iWidthSommata += LARGHEZZACELLA
                    If PicGrid.PointToClient(Cursor.Position).X < iWidthSommata Then
                        iColonna_corr = i
                        Exit For
                    End If
                Next

                ' Payload fields are 0 for the tag, 1 for the source row and 2 for the source
                ' column, so fewer than three fields leave the effect unchanged.
                If InStr(stripinf, ",", CompareMethod.Binary) > 0 Then
                    posazione = Split(stripinf, ",")
                    If posazione.Length > 2 Then
                        ' Dropping on the source row would move nothing, so it is refused before
                        ' the column is checked.
                        If iriga_corr = BTCint(posazione(1)) Then
                            e.Effect = DragDropEffects.None
                        Else
                            ' Items can only be moved along their own column.
                            If iColonna_corr = BTCint(posazione(2)) Then
                                e.Effect = DragDropEffects.Move
                            Else
                                e.Effect = DragDropEffects.None
                            End If

                        End If
                    End If
                End If
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            ' Exceptions stop here, so the effect keeps whatever value it had when the error
            ' occurred.
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Tracks the hovered cell in m_rigamouse and m_colonnamouse and drives the preview on the
    ''' market form. With the left button held beyond a small distance, it starts the drag whose
    ''' payload DragOver and DragDrop read. With no button pressed it can show an order tag tooltip
    ''' instead.
    ''' </summary>
    Private Sub PicGrid_MouseMove(sender As Object, e As MouseEventArgs) Handles PicGrid.MouseMove
        Try
            Dim posizX As Integer
            ' The form is told about every move over this ladder, whatever the cell.
            RIF_frmMercato?.MovingOnLadder(iBTR_selezionato)

            ' m_primariga shifts the visible row to the absolute ladder row. For example, pointer
            ' row 3 with m_primariga 120 gives 123.
            m_rigamouse = Fix(e.Y / ALTEZZACELLA) + m_primariga

            If BTOptions.Ladder.GRAFICOSX Then posizX = BTOptions.Ladder.GRAFICOSX_Spazio
            ' Over the chart strip there is no column, so both the hover column and the
            ' counterpart column become -1.
            If e.X < posizX Then
                m_colonnamouse = -1
                m_colonnamouseCS = -1
            Else
                ' The counterpart column is cleared on every move and is set again further down
                ' only in trading mode.
                m_colonnamouseCS = -1
                For i As Integer = 0 To NUMEROCOLONNE - 1
                    posizX += LARGHEZZACELLA
                    If e.X < posizX Then
                        m_colonnamouse = i
                        Exit For
                    End If
                Next
            End If

            ' Only the two stake columns and the cashout column have a preview. Any other cell
            ' hides it and skips the repaint below.
            If m_colonnamouse <> COLONNAAVTOBACK AndAlso m_colonnamouse <> COLONNAAVTOLAY AndAlso m_colonnamouse <> COLONNACASHOUT Then
                RIF_frmMercato?.HideCosaSuccedeSeLadders()
            Else
                'calcolo cashout...
                If BTOptions.Ladder.MostraSintesiSc AndAlso BTOptions.Ladder.MostraPanel3R AndAlso BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then
                    ' Rows outside 0..m_RigaLadderMax have no price, so nothing is previewed or
                    ' hidden there.
                    If m_rigamouse > -1 AndAlso m_rigamouse < m_RigaLadderMax + 1 Then
                        Dim LadderQuote As Decimal = BLGetQuotaDaRiga(m_rigamouse)

                        ' Cashout is previewed only when runner 0 has partly or fully matched
                        ' bets. The side and stake come from the evaluation at the hovered price,
                        ' and a quota that is not positive hides the preview.
                        If m_colonnamouse = COLONNACASHOUT Then
                            If BL_BTmercato.BTRunner(0).NroScAbbinateParzialmente > 0 Or BL_BTmercato.BTRunner(0).NroScAbbinateTotalmente > 0 Then
                                Dim VALCO As clCashout = BL_BTmercato.ValutaCashoutDisponibileSel(STRTG_tipoQuoteCashoutGlob.quotadisponibile, iBTR_selezionato, LadderQuote, CashOutDistribuitoTSMI.Checked, BTOptions.CashOut.ConsentiOrdiniAltraSel)
                                If VALCO.quota > 0 Then
                                    RIF_frmMercato?.MovingOnLadderCosaSuccedeSe(iBTR_selezionato, VALCO.lato, VALCO.stake, LadderQuote)
                                Else
                                    RIF_frmMercato?.HideCosaSuccedeSeLadders()
                                End If
                            End If
                        Else
                            Dim lato As ModApiBetfair.Side
                            ' PuntaASX decides which stake column means back. When it is true,
                            ' COLONNAAVTOBACK is back and COLONNAAVTOLAY is lay; otherwise it is
                            ' the reverse.
                            If m_colonnamouse = COLONNAAVTOBACK Then
                                lato = If(BTOptions.Ladder.PuntaASX = True, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY)
                            ElseIf m_colonnamouse = COLONNAAVTOLAY Then
                                lato = If(BTOptions.Ladder.PuntaASX = False, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY)
                            End If

                            ' The toolbar stake for the side is first adjusted for this price by
                            ' ModificaStakeDaToolBar, then by the button modifiers for the hovered
                            ' row. A result of zero or less hides the preview.
                            Dim NuovoStake = ModificaStakeDaToolBar(m_RigaLadderMax, lato, LadderQuote, BL_getStakeSelectedNonMod(lato), False)
                            NuovoStake = BL_BTmercato.GetValoreStakeModTasti(NuovoStake, iBTR_selezionato, lato, m_rigamouse)  'aggiunta per considerare Mod e Agg applicati ai pulsanti
                            If NuovoStake > 0 Then
                                RIF_frmMercato?.MovingOnLadderCosaSuccedeSe(iBTR_selezionato, lato, NuovoStake, LadderQuote)
                            Else
                                RIF_frmMercato?.HideCosaSuccedeSeLadders()
                            End If

                            ' In trading mode a counterpart cell is marked TRADING_TICKS rows away
                            ' on the opposite stake column. Example: hovered row 40, ticks 3 and
                            ' side value 0 give row 43; with m_RigaLadderMax 42 that row is off
                            ' the ladder and becomes -1.
                            If BTOptions.Trading.TRADING_ATTIVO Then
                                If lato = 0 Then
                                    m_rigamouseCS = m_rigamouse + BTOptions.Trading.TRADING_TICKS
                                Else
                                    m_rigamouseCS = m_rigamouse - BTOptions.Trading.TRADING_TICKS
                                End If
                                If m_rigamouseCS > m_RigaLadderMax Or m_rigamouse < -1 Then m_rigamouseCS = -1

                                If m_colonnamouse = COLONNAAVTOBACK Then
                                    m_colonnamouseCS = COLONNAAVTOLAY
                                ElseIf m_colonnamouse = COLONNAAVTOLAY Then
                                    m_colonnamouseCS = COLONNAAVTOBACK
                                End If
                            End If
                        End If
                    End If
                End If
                ' Repaints so the hover and counterpart cells are redrawn; this happens only for
                ' the three preview columns.
                PicGrid.Invalidate()
            End If

            ' With the left button held, a drag starts only after the pointer has moved more than
            ' 3 pixels on either axis from m_picgridposclick, so a plain click starts none.
            If e.Button = MouseButtons.Left Then
                Dim m_chiavescom As String
                Dim cond_scommderivubicomandi = False
                Dim cond_sclayderivubicomandi = False
                Dim cond_scommderivupending = False
                Dim cond_sclayderivupending = False
                Dim lato_scomm As ModApiBetfair.Side
                Dim fraz_cella As Decimal
                ' sender is the grid, so this is the pointer in grid client coordinates,
                ' comparable with the stored click point.
                Dim pos_mouse As Point = sender.PointToClient(Control.MousePosition)

                If Math.Abs(pos_mouse.X - m_picgridposclick.X) > 3 Or Math.Abs(pos_mouse.Y - m_picgridposclick.Y) > 3 Then
                    Dim iColonna_corr As Integer
                    Dim riga_corr As Long

                    posizX = 0

                    ' The row gets m_primariga added, as m_rigamouse does, and a row past
                    ' m_RigaLadderMax starts no drag.
                    riga_corr = Fix(e.Y / ALTEZZACELLA) + m_primariga

                    If riga_corr <= m_RigaLadderMax Then
                        If BTOptions.Ladder.GRAFICOSX Then posizX = BTOptions.Ladder.GRAFICOSX_Spazio
                        For i As Integer = 0 To NUMEROCOLONNE - 1
                            posizX += LARGHEZZACELLA
                            If e.X < posizX Then
                                iColonna_corr = i
                                ' fraz_cella is how far across its cell the pointer lies, from 0
                                ' at the left edge towards 1 at the right. Example: right edge
                                ' 200, width 50 and X 180 give 1 - 20/50 = 0.6. It picks the item
                                ' when a bet cell holds several kinds.
                                fraz_cella = 1 - (posizX - e.X) / LARGHEZZACELLA
                                Exit For
                            End If
                        Next
                        ' On the price column only a row holding a pin can be dragged, and its
                        ' payload uses tag n.
                        If iColonna_corr = COLONNAPREZZO Then
                            Dim tr = BL_BTmercato.BTRunner(iBTR_selezionato)
                            Dim pn = tr.listapins.Find(Function(pin) pin.riga = riga_corr)
                            If Not pn Is Nothing Then
                                m_chiavescom = "n," & riga_corr.ToString & "," & iColonna_corr.ToString
                                ' DoDragDrop runs the drag loop and returns only when the drop
                                ' completes or is cancelled, so DragOver and DragDrop run before
                                ' it returns.
                                PicGrid.DoDragDrop(m_chiavescom, DragDropEffects.Move)
                            End If
                        End If

                        ' A back bet cell can hold matched orders (Map_OrdiniBQ), pending entries
                        ' (MappaPendingBQ), SL/SC entries (MappaSL_BQ plus MappaSC_BQ) and PEx
                        ' entries. With one kind present that kind is dragged. With two kinds the
                        ' cell is split in halves, and with three in thirds, ordered left to right
                        ' as orders, pending, SL/SC.
                        If iColonna_corr = COLONNASCOMMESSEBACK Then
                            With BL_BTmercato.BTRunner(iBTR_selezionato)
                                If .Map_OrdiniBQ(riga_corr) > 0 And .MappaPendingBQ(riga_corr) = 0 And .MappaSL_BQ(riga_corr) + .MappaSC_BQ(riga_corr) = 0 Then
                                    cond_scommderivubicomandi = True
                                    lato_scomm = ModApiBetfair.Side.BACK
                                ElseIf .Map_OrdiniBQ(riga_corr) = 0 And .MappaPendingBQ(riga_corr) > 0 And .MappaSL_BQ(riga_corr) + .MappaSC_BQ(riga_corr) = 0 Then
                                    cond_sclayderivubicomandi = True
                                ElseIf .Map_OrdiniBQ(riga_corr) = 0 And .MappaPendingBQ(riga_corr) = 0 And .MappaSL_BQ(riga_corr) + .MappaSC_BQ(riga_corr) > 0 Then
                                    cond_scommderivupending = True
                                ' PEx entries are reached only when the row has no orders, no
                                ' pending entries and an SL plus SC sum that is not above zero, so
                                ' the split cases below never pick them.
                                ElseIf .Map_OrdiniBQ(riga_corr) = 0 And .MappaPendingBQ(riga_corr) = 0 And .MappaPEx_BQ(riga_corr) > 0 Then
                                    cond_sclayderivupending = True
                                ElseIf .Map_OrdiniBQ(riga_corr) > 0 And .MappaPendingBQ(riga_corr) > 0 And .MappaSL_BQ(riga_corr) + .MappaSC_BQ(riga_corr) = 0 Then
                                    If fraz_cella < 0.5 Then
                                        cond_scommderivubicomandi = True
                                        lato_scomm = ModApiBetfair.Side.BACK
                                    Else
                                        cond_sclayderivubicomandi = True
                                    End If
                                ElseIf .Map_OrdiniBQ(riga_corr) > 0 And .MappaPendingBQ(riga_corr) = 0 And .MappaSL_BQ(riga_corr) + .MappaSC_BQ(riga_corr) > 0 Then
                                    If fraz_cella < 0.5 Then
                                        cond_scommderivubicomandi = True
                                        lato_scomm = ModApiBetfair.Side.BACK
                                    Else
                                        cond_scommderivupending = True
                                    End If
                                ElseIf .Map_OrdiniBQ(riga_corr) = 0 And .MappaPendingBQ(riga_corr) > 0 And .MappaSL_BQ(riga_corr) + .MappaSC_BQ(riga_corr) > 0 Then
                                    If fraz_cella < 0.5 Then
                                        cond_sclayderivubicomandi = True
                                    Else
                                        cond_scommderivupending = True
                                    End If
                                ' Example: with all three kinds present, fraz_cella 0.6 lies
                                ' between 0.33 and 0.66, so the middle third, the pending entries,
                                ' is dragged.
                                ElseIf .Map_OrdiniBQ(riga_corr) > 0 And .MappaPendingBQ(riga_corr) > 0 And .MappaSL_BQ(riga_corr) + .MappaSC_BQ(riga_corr) > 0 Then
                                    If fraz_cella < 0.33 Then
                                        cond_scommderivubicomandi = True
                                        lato_scomm = ModApiBetfair.Side.BACK
                                    ElseIf fraz_cella < 0.66 Then
                                        cond_sclayderivubicomandi = True
                                    Else
                                        cond_scommderivupending = True
                                    End If
                                End If
                            End With
                        End If

                        ' The lay column mirrors the back column. Left to right it holds SL/SC,
                        ' pending, then orders, so the fractions below map the other way round.
                        If iColonna_corr = COLONNASCOMMESSELAY Then
                            With BL_BTmercato.BTRunner(iBTR_selezionato)
                                If .Map_OrdiniLQ(riga_corr) > 0 And .MappaPendingLQ(riga_corr) = 0 And .MappaSL_LQ(riga_corr) + .MappaSC_LQ(riga_corr) = 0 Then
                                    cond_scommderivubicomandi = True
                                    lato_scomm = ModApiBetfair.Side.LAY
                                ElseIf .Map_OrdiniLQ(riga_corr) = 0 And .MappaPendingLQ(riga_corr) > 0 And .MappaSL_LQ(riga_corr) + .MappaSC_LQ(riga_corr) = 0 Then
                                    cond_sclayderivubicomandi = True
                                ElseIf .Map_OrdiniLQ(riga_corr) = 0 And .MappaPendingLQ(riga_corr) = 0 And .MappaSL_LQ(riga_corr) + .MappaSC_LQ(riga_corr) > 0 Then
                                    cond_scommderivupending = True
                                ElseIf .Map_OrdiniLQ(riga_corr) = 0 And .MappaPendingLQ(riga_corr) = 0 And .MappaPEx_LQ(riga_corr) > 0 Then
                                    cond_sclayderivupending = True
                                ElseIf .Map_OrdiniLQ(riga_corr) > 0 And .MappaPendingLQ(riga_corr) > 0 And .MappaSL_LQ(riga_corr) + .MappaSC_LQ(riga_corr) = 0 Then
                                    If fraz_cella < 0.5 Then
                                        cond_sclayderivubicomandi = True
                                    Else
                                        cond_scommderivubicomandi = True
                                        lato_scomm = ModApiBetfair.Side.LAY
                                    End If
                                ElseIf .Map_OrdiniLQ(riga_corr) > 0 And .MappaPendingLQ(riga_corr) = 0 And .MappaSL_LQ(riga_corr) + .MappaSC_LQ(riga_corr) > 0 Then
                                    If fraz_cella < 0.5 Then
                                        cond_scommderivupending = True
                                    Else
                                        cond_scommderivubicomandi = True
                                        lato_scomm = ModApiBetfair.Side.LAY
                                    End If
                                ElseIf .Map_OrdiniLQ(riga_corr) = 0 And .MappaPendingLQ(riga_corr) > 0 And .MappaSL_LQ(riga_corr) + .MappaSC_LQ(riga_corr) > 0 Then
                                    If fraz_cella < 0.5 Then
                                        cond_scommderivupending = True
                                    Else
                                        cond_sclayderivubicomandi = True
                                    End If
                                ElseIf .Map_OrdiniLQ(riga_corr) > 0 And .MappaPendingLQ(riga_corr) > 0 And .MappaSL_LQ(riga_corr) + .MappaSC_LQ(riga_corr) > 0 Then
                                    If fraz_cella < 0.33 Then
                                        cond_scommderivupending = True
                                    ElseIf fraz_cella < 0.66 Then
                                        cond_sclayderivubicomandi = True
                                    Else
                                        cond_scommderivubicomandi = True
                                        lato_scomm = ModApiBetfair.Side.LAY
                                    End If
                                End If
                            End With
                        End If

                        ' The branches above set at most one flag, and the chosen kind sets the
                        ' payload tag. The tags are w for PEx, s for matched orders with a fourth
                        ' field of 1 for back or 0 for lay, l for SL/SC, and p for pending. With
                        ' no flag set, no drag starts.
                        If cond_sclayderivupending Then
                            m_chiavescom = "w," & riga_corr.ToString & "," & iColonna_corr.ToString
                            PicGrid.DoDragDrop(m_chiavescom, DragDropEffects.Move)
                        ElseIf cond_scommderivubicomandi Then
                            m_chiavescom = "s," & riga_corr.ToString & "," & iColonna_corr.ToString & "," & IIf(lato_scomm = ModApiBetfair.Side.BACK, "1", "0").ToString
                            PicGrid.DoDragDrop(m_chiavescom, DragDropEffects.Move)
                        ElseIf cond_scommderivupending Then
                            m_chiavescom = "l," & riga_corr.ToString & "," & iColonna_corr.ToString
                            PicGrid.DoDragDrop(m_chiavescom, DragDropEffects.Move)
                        ElseIf cond_sclayderivubicomandi Then
                            m_chiavescom = "p," & riga_corr.ToString & "," & iColonna_corr.ToString
                            PicGrid.DoDragDrop(m_chiavescom, DragDropEffects.Move)
                        End If
                    End If

                    ' Leaving here skips the tooltip branch. When the pointer has not yet moved 3
                    ' pixels, the handler falls through to the final exit instead.
                    Exit Sub
                End If
            ElseIf e.Button = MouseButtons.None Then
                ' With no button held and MostraTagScommTSMI checked, hovering a bet column row
                ' that holds matched orders shows the tag looked up for that price as a tooltip.
                If e.Button = MouseButtons.None AndAlso MostraTagScommTSMI.Checked Then
                    Dim iRiga = CInt(Fix(e.Y / ALTEZZACELLA))
                    If m_colonnamouse = COLONNASCOMMESSELAY Or m_colonnamouse = COLONNASCOMMESSEBACK Then
                        Dim viewstring As String
                        With BL_BTmercato.BTRunner(iBTR_selezionato)
                            If (m_colonnamouse = COLONNASCOMMESSELAY And .Map_OrdiniLQ(iRiga) > 0) Or (m_colonnamouse = COLONNASCOMMESSEBACK And .Map_OrdiniBQ(iRiga) > 0) Then
                                Dim LadderQuote = BLGetQuotaDaRiga(iRiga)
                                viewstring = BL_BTmercato.getTagOrdine(LadderQuote)
                                If viewstring.Length > 0 Then
                                    ' Control.MousePosition is in screen coordinates. The tooltip
                                    ' is placed 20 pixels below the pointer, converted to the
                                    ' grid's client space, and shown for 1000 ms.
                                    Dim loc As Point = Control.MousePosition
                                    loc.Y += 20
                                    ToolTip1.Show(viewstring, sender, sender.PointToClient(loc), 1000)
                                End If

                            End If
                        End With
                    End If
                End If
            End If

            Exit Sub
        Catch ex As Exception
            ' Exceptions from the preview, drag or tooltip code end the handler here and are not
            ' passed on to the caller.
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Applies a drop. The payload written by MouseMove is split, and when the drop lands on a
    ''' different row of the source column, the action chosen by the tag moves the item to the drop
    ''' row.
    ''' </summary>
    Private Sub PicGrid_DragDrop(sender As Object, e As DragEventArgs) Handles PicGrid.DragDrop
        Try
            Dim c_param As String = e.Data.GetData(DataFormats.Text).ToString
            If c_param.Length > 0 Then

                Dim riga_corr As Integer
                ' DragEventArgs X and Y are screen coordinates, hence the PointToClient.
                ' m_primariga turns the visible row into the ladder row.
                riga_corr = Fix(PicGrid.PointToClient(New Point(e.X, e.Y)).Y / ALTEZZACELLA) + m_primariga

                Dim iColonna_corr As Integer
                Dim iWidthSommata As Integer
                If BTOptions.Ladder.GRAFICOSX Then iWidthSommata = BTOptions.Ladder.GRAFICOSX_Spazio
                For i As Integer = 0 To NUMEROCOLONNE - 1
                    iWidthSommata += LARGHEZZACELLA
                    If PicGrid.PointToClient(New Point(e.X, e.Y)).X < iWidthSommata Then
                        iColonna_corr = i
                        Exit For
                    End If
                Next

                If InStr(c_param, ",", CompareMethod.Binary) > 0 Then
                    Dim Posizione_txt() As String
                    Posizione_txt = Split(c_param, ",")
                    ' Dropping back on the source row does nothing.
                    If riga_corr = BTCint(Posizione_txt(1)) Then Exit Sub
                    ' The column is compared as text against field 2, so a drop in another column
                    ' is ignored.
                    If Posizione_txt(2) = iColonna_corr.ToString Then
                        If Posizione_txt(0) = "s" Then
                            ' Matched bets move by price: both rows are turned into prices, and
                            ' field 3 gives the side, 1 for back and 0 for lay.
                            BL_BTmercato.GestisciSpostaScommessa(BLGetQuotaDaRiga(BTCint(Posizione_txt(1))), BLGetQuotaDaRiga(riga_corr), (IIf(Posizione_txt(3) = "1", ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY)), iBTR_selezionato, "")
                        ElseIf Posizione_txt(0) = "p" Then  'qdo sposto la coda estesa solo su coda
                            ' Pending, SL and PEx moves pass the source and target rows instead of
                            ' prices. The side comes from the source column: the back bet column
                            ' means back, and anything else means lay.
                            BL_BTmercato.PendingOrders_Sposta(iBTR_selezionato, BTCint(Posizione_txt(1)), riga_corr, IIf(BTCint(Posizione_txt(2)) = COLONNASCOMMESSEBACK, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY))
                        ElseIf Posizione_txt(0) = "l" Then  'qdo sposto la coda sl su sl
                            BL_BTmercato.PendingOrders_SpostaSL(iBTR_selezionato, BTCint(Posizione_txt(1)), riga_corr, IIf(BTCint(Posizione_txt(2)) = COLONNASCOMMESSEBACK, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY))
                        ElseIf Posizione_txt(0) = "w" Then  'qdo sposto la coda sl su sl
                            BL_BTmercato.PendingOrders_SpostaSLShadow(iBTR_selezionato, BTCint(Posizione_txt(1)), riga_corr, IIf(BTCint(Posizione_txt(2)) = COLONNASCOMMESSEBACK, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY))
                        ElseIf Posizione_txt(0) = "n" Then
                            ' A pin moves by rewriting its row. List.Find returns the first match,
                            ' so only the first pin on the source row is moved.
                            Dim pn = BL_BTmercato.BTRunner(iBTR_selezionato).listapins.Find(Function(pin) pin.riga = BTCint(Posizione_txt(1)))

                            If Not pn Is Nothing Then pn.riga = riga_corr
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception, including one from a payload with too few fields, ends the drop here
            ' without reaching the caller.
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#End Region

End Class
