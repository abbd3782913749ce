' Recomputes the whole layout of the ladder control each time it is resized. Controls are stacked
' top to bottom, each placed relative to the one above it: the optional toolstrip with the result
' and timer labels, the title combo, the optional info panel, the quick-bet button row, the
' optional header strip, the grid with the book bar and its scroll buttons, and the stake radio
' row at the bottom. Widths that depend on available space decide which labels, quick-bet buttons
' and stake buttons stay visible. After layout resumes, the visible row count is recalculated from
' the grid height and the header is repainted.
Imports Microsoft.VisualBasic.FileIO
Imports SyriRen.modMain
Imports SyriRen.modOpzioni
Imports SyriRen.modPulsanti
Imports SyriRen.modinitDataGrid

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl

#Region "PROPRIETA"

    'sulle liquid London usa la colonna 0 come label delle quote


#End Region

    ''' <summary>
    ''' Rivisitazione delle dimensioni qunado viene spostato lo sputter o cambiato lo schermo
    ''' </summary>
    Private Sub bookladder_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try

            ' Layout is suspended and then resumed in the Finally, so child layout runs once after
            ' all moves, even if a step below throws.
            Me.SuspendLayout()
            Try

            ' The grid width depends only on the chart space and the column count, not on the
            ' control width, so a narrow control can clip the grid.
            PicGrid.Left = 1

            ' l'ampiezza deve essere multiplo della larghezza celle
            PicGrid.Width = m_QuestoSpazioGrafico + (LARGHEZZACELLA * NUMEROCOLONNE) + 2

            picIntestazione.Left = 1
            ' Leaves a 1-pixel margin on each side of the client area.
            picIntestazione.Width = Me.ClientRectangle.Width - 2

            picBook.Width = LARGHEZZABARRAMAPPABOOK
            ' Right-aligns the book bar: with a client width of 400 and a bar width of 20, Left
            ' becomes 379.
            picBook.Left = Me.ClientRectangle.Width - LARGHEZZABARRAMAPPABOOK - 1

            rtfScommessa.Left = 1
            cmbTitolo.Left = 1
            cmbTitolo.Width = Me.ClientRectangle.Width - 2

            ' In board mode the result and timer labels split the title width under the toolstrip
            ' and push the title combo below them; otherwise the title sits at the top.
            If m_modotabellone Then
                ToolStrip1.Visible = True
                lblRisultato.ForeColor = temaSelezionato.testoLVverde   'Verde scuro riquadri chiari, verde chiaro scuri
                lblRisultato.Top = ToolStrip1.Top + ToolStrip1.Height + 1
                lblRisultato.Left = cmbTitolo.Left
                ' VB "/" returns a Double, which is rounded on assignment: a width of 301 gives
                ' 150.5, which rounds to 150.
                lblRisultato.Width = cmbTitolo.Width / 2
                lblRisultato.Visible = True
                lbltimer.Top = lblRisultato.Top
                lbltimer.Left = lblRisultato.Left + lblRisultato.Width + 1
                lbltimer.Width = cmbTitolo.Width / 2
                lbltimer.Visible = True

                cmbTitolo.Top = lblRisultato.Top + lblRisultato.Height + 1
            Else
                ToolStrip1.Visible = False
                cmbTitolo.Top = 1

                lblRisultato.Visible = False
            End If

            ' Shown only when the lower panel is neither active nor detached; it is re-parented to
            ' the control and brought to front so it stays visible at the bottom-left corner.
            If BL_PannelloInfAttivo = False And pannelloInfStaccato = False Then
                btnChartOpen.Parent = Me
                btnChartOpen.Left = 2
                btnChartOpen.Top = Me.Height - btnChartOpen.Height - 2
                btnChartOpen.BringToFront()
                btnChartOpen.Visible = True
            End If

            If BTOptions.Ladder.MostraPanel1R = True Then
                ' The three buttons are chained leftward from Panel1R's right edge with 1-pixel
                ' gaps, using the panel width as it is before it is set below.
                BtnDelScomm.Left = Panel1R.Width - BtnDelScomm.Width
                BtnCentraLadder.Left = BtnDelScomm.Left - BtnCentraLadder.Width - 1
                BtnMenu.Left = BtnCentraLadder.Left - BtnMenu.Width - 1

                ' la distribuzione dipende dalla larghzza della form
                Panel1R.Left = cmbTitolo.Left
                Panel1R.Width = cmbTitolo.Width
                Panel1R.Top = cmbTitolo.Top + cmbTitolo.Height + 1


                ' in Panel1R ci sono 4 label: Position (P) Wap (W) LTP (L) Matched (M)
                Dim the_objs(3) As Label
                Dim lblVisibili() As String
                Dim i As Integer
                lblVisibili = Split(BTOptions.Ladder.Panel1ROrder, ",")
                ' Any saved order that does not split into exactly four entries falls back to the
                ' default P,W,L,M.
                If lblVisibili.Length <> 4 Then lblVisibili = Split("P,W,L,M", ",")
                For i = 0 To 3
                    Select Case lblVisibili(i)
                        Case "P"
                            the_objs(i) = lblpostrading
                        Case "W" 'Wap
                            the_objs(i) = lblWOM
                        Case "L"
                            the_objs(i) = lbllast
                        Case "M"
                            the_objs(i) = lblMatched
                    End Select
                Next i

                ' le dimensioni sono fisse. Se la larghezza lo consente le mostro
                Dim larghezzaDisp As Integer = BtnMenu.Left
                ' Index of the last label that fits; -1 means none was shown.
                Dim ultimaVisibile = -1
                ' Each label has a fixed width that is subtracted from the space left of BtnMenu.
                ' Example with BtnMenu.Left 300 and an open market: 277, 222 and 42 stay positive,
                ' so P, W and L are shown, while 42-90 is negative, so M is hidden. The remaining
                ' space only shrinks, so once one label is hidden every later label is hidden too.
                For i = 0 To 3
                    If (the_objs(i) Is lblpostrading) Then
                        the_objs(i).Width = 23
                    ElseIf (the_objs(i) Is lblWOM) Then
                        ' The WOM label gets 10 extra pixels while the market is closed.
                        If BL_BTmercato IsNot Nothing AndAlso BL_BTmercato.btMarketbook.status = MarketStatus.CLOSED Then
                            the_objs(i).Width = 65
                        Else
                            the_objs(i).Width = 55
                        End If
                    ElseIf (the_objs(i) Is lbllast) Then
                        the_objs(i).Width = 180
                    ElseIf (the_objs(i) Is lblMatched) Then
                        the_objs(i).Width = 90
                    End If
                    larghezzaDisp = larghezzaDisp - the_objs(i).Width
                    If larghezzaDisp > 0 Then
                        the_objs(i).Visible = True
                        If i > 0 Then
                            the_objs(i).Left = the_objs(i - 1).Left + the_objs(i - 1).Width
                        Else
                            the_objs(i).Left = 1
                        End If
                        ultimaVisibile = i
                    Else
                        the_objs(i).Visible = False
                    End If

                Next i

                'allungo l'ultima fino a BtnMenu
                If ultimaVisibile > -1 Then
                    ' Stretches the last shown label to 1 pixel short of BtnMenu. In the example,
                    ' L starts at 79 (1+23+55), so its width becomes 220.
                    If BtnMenu.Left - the_objs(ultimaVisibile).Left - 1 > 0 Then
                        the_objs(ultimaVisibile).Width = BtnMenu.Left - the_objs(ultimaVisibile).Left - 1
                    End If
                End If

                BtnCentraLadder.Top = lblWOM.Top
                ' The quick-bet row sits under Panel1R when the panel is enabled, otherwise
                ' directly under the title.
                BtnSeVince.Top = Panel1R.Top + Panel1R.Height + 1
            Else
                BtnSeVince.Top = cmbTitolo.Top + cmbTitolo.Height + 1
            End If

            ' The header strip is one cell tall plus 6 pixels, and the grid starts right under it;
            ' without the strip the grid starts under the quick-bet row.
            If BTOptions.Ladder.MostraPanel3R = True Then
                picIntestazione.Visible = True
                picIntestazione.Top = BtnSeVince.Top + BtnSeVince.Height + 2
                picIntestazione.Height = ALTEZZACELLA + 6
                PicGrid.Top = picIntestazione.Top + picIntestazione.Height
            Else
                picIntestazione.Visible = False
                PicGrid.Top = BtnSeVince.Top + BtnSeVince.Height + 2
            End If

            ' The stake panel is pinned to the bottom of the upper split panel, and the grid takes
            ' the height that is left.
            If BL_PulsantiStakeAttivi Then
                PanelStake.Top = SplitContainer1.Panel1.Height - PanelStake.Height
                PicGrid.Height = SplitContainer1.Panel1.Height - PicGrid.Top - PanelStake.Height - 2
            Else
                PicGrid.Height = SplitContainer1.Panel1.Height - PicGrid.Top
            End If

            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'pulsanti LADDER 
            BtnSeVince.Left = 1
            BtnCashOut.Top = BtnSeVince.Top
            BtnCashoutAv.Top = BtnSeVince.Top
            ' The cash-out pair is right-aligned with the title combo, with BtnCashOut overlapping
            ' BtnCashoutAv by 1 pixel.
            BtnCashoutAv.Left = cmbTitolo.Left + cmbTitolo.Width - BtnCashoutAv.Width
            BtnCashOut.Left = BtnCashoutAv.Left - BtnCashOut.Width + 1

            BtnAvToBack.Top = BtnSeVince.Top
            BtnAvToLay.Top = BtnSeVince.Top
            BtnBancaATBp1.Top = BtnSeVince.Top
            BtnPuntaATLm1.Top = BtnSeVince.Top

            ' Both buttons are one cell wide so that they line up over their grid columns.
            BtnAvToBack.Width = LARGHEZZACELLA
            BtnAvToLay.Width = LARGHEZZACELLA


            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' LUOGO RTFSCOMMESSA
            rtfScommessa.Top = picIntestazione.Top
            ' The bet text box covers the same rectangle as the header strip.
            rtfScommessa.Width = picIntestazione.Width
            rtfScommessa.Height = picIntestazione.Height


            ' ''''''''''''''''''''''''''''''''''''''''''''''''
            'SONO LE COLONNE DEL BOOK:
            Dim ITMP As Integer = 0
            ' ITMP shifts column positions right by the space reserved for the left-hand chart.
            If BTOptions.Ladder.GRAFICOSX = True Then ITMP = BTOptions.Ladder.GRAFICOSX_Spazio

            '' IN ITMP POSSO INSERIRE ANCHE EVENTUALI COLONNE GRAFICI ATM


            BtnAvToBack.Left = ITMP + LARGHEZZACELLA * COLONNAAVTOBACK + PicGrid.Left + PicGrid.Left
            ' Each button's left edge is the chart offset plus its column index times the cell
            ' width, plus the grid's Left twice. With ITMP 0, a cell width of 40, column 3 and
            ' Left 1, this gives 122.
            BtnAvToLay.Left = ITMP + LARGHEZZACELLA * COLONNAAVTOLAY + PicGrid.Left + PicGrid.Left

            BtnPuntaATLm1.Left = BtnAvToLay.Left - BtnPuntaATLm1.Width
            BtnBancaATBp1.Left = BtnAvToBack.Left + BtnAvToBack.Width

            Dim NASCONDESCOMMESSERAPIDE As Boolean
            ' If BtnSeVince overlaps the back button, or the cash-out buttons overlap the lay
            ' button, all four quick-bet buttons are hidden. The result is stored in
            ' m_HidePulsScommRapida for use elsewhere.
            If (BtnSeVince.Left + BtnSeVince.Width > BtnAvToBack.Left) Or (BtnCashOut.Left < BtnAvToLay.Left + BtnAvToLay.Width) Then
                NASCONDESCOMMESSERAPIDE = True
            End If

            If NASCONDESCOMMESSERAPIDE Then
                BtnAvToBack.Visible = False
                BtnAvToLay.Visible = False
                BtnPuntaATLm1.Visible = False
                BtnBancaATBp1.Visible = False
                m_HidePulsScommRapida = True
            Else
                BtnAvToBack.Visible = True
                BtnAvToLay.Visible = True
                BtnPuntaATLm1.Visible = True
                BtnBancaATBp1.Visible = True
                m_HidePulsScommRapida = False
            End If

            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' picBook
            'sposta lo scroll

            BtnUP.Left = picBook.Left + 1
            ' The four scroll buttons share the book bar's left edge plus 1 and its width minus 4.
            BtnUPTo1000.Left = picBook.Left + 1
            BtnDOWN.Left = picBook.Left + 1
            BtnDOWN_To1.Left = picBook.Left + 1
            BtnUP.Width = picBook.Width - 4
            BtnUPTo1000.Width = picBook.Width - 4
            BtnDOWN.Width = picBook.Width - 4
            BtnDOWN_To1.Width = picBook.Width - 4

            BtnUPTo1000.Top = PicGrid.Top
            BtnUP.Top = BtnUPTo1000.Top + BtnUPTo1000.Height

            picBook.Top = BtnUP.Top + BtnUP.Height
            ' The book bar fills the grid height minus the four stacked buttons. A 400-pixel grid
            ' with four 20-pixel buttons leaves 320.
            picBook.Height = PicGrid.Height - BtnUP.Height - BtnDOWN.Height - BtnUPTo1000.Height - BtnDOWN_To1.Height

            BtnDOWN.Top = picBook.Top + picBook.Height
            BtnDOWN_To1.Top = BtnDOWN.Top + BtnDOWN.Height
            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'PANEL STAKE:
            ' larghezza con 1 da parte

            PanelStake.Width = SplitContainer1.Width - 2
            ' The stake panel spans the split container with a 1-pixel margin on each side.
            PanelStake.Left = 1

            Dim rbTop = RadioButton1.Top
            Dim rbH = RadioButton1.Height
            ' The width is shared among 11 slots, or 10 without the NET button, with a minimum of
            ' 39. A panel width of 500, a first-radio Left of 20 and a close-button width of 30
            ' give Fix(450/11) = 40.
            Dim numRadioMax = 11
            If BTOptions.Trading.NETButton = False Then
                numRadioMax = 10
            End If
            For Each the_O As RadioButton In PanelStake.Controls.OfType(Of RadioButton)
                If the_O.Name = "rbNET" Then
                    the_O.Width = Math.Max(Fix(((PanelStake.Width - RadioButton1.Left) - BtnStakeClose.Width) / numRadioMax), 39)
                Else
                    the_O.Width = Math.Max(Fix(((PanelStake.Width - RadioButton1.Left) - BtnStakeClose.Width) / numRadioMax), 39)
                End If
                the_O.Top = rbTop
                the_O.Height = rbH
                the_O.TextAlign = ContentAlignment.MiddleCenter
                the_O.FlatStyle = FlatStyle.Flat
                FitControlFontToWidth(the_O)
            Next

            ' The radios are chained left to right from x=20, each overlapping the previous one by
            ' 1 pixel; NET is placed last only when it is enabled.
            RadioButton1.Left = 20
            RadioButton2.Left = RadioButton1.Left + RadioButton1.Width - 1
            RadioButton3.Left = RadioButton2.Left + RadioButton2.Width - 1
            RadioButton4.Left = RadioButton3.Left + RadioButton3.Width - 1
            RadioButton5.Left = RadioButton4.Left + RadioButton4.Width - 1
            RadioButton6.Left = RadioButton5.Left + RadioButton5.Width - 1
            RadioButton7.Left = RadioButton6.Left + RadioButton6.Width - 1
            RadioButton8.Left = RadioButton7.Left + RadioButton7.Width - 1
            RadioButton9.Left = RadioButton8.Left + RadioButton8.Width - 1
            RadioButton10.Left = RadioButton9.Left + RadioButton9.Width - 1
            If BTOptions.Trading.NETButton Then rbNET.Left = RadioButton10.Left + RadioButton10.Width - 1

            BtnStakeClose.Left = PanelStake.Width - BtnStakeClose.Width
            BtnStakeClose.Top = RadioButton1.Top + RadioButton1.Height - BtnStakeClose.Height

            ' Holds the right edge of the rightmost visible amount radio, excluding NET; it stays
            ' 0 when none fits.
            Dim rightmost As Integer
            For Each the_O As RadioButton In PanelStake.Controls.OfType(Of RadioButton)
                If the_O Is rbNET And (BTOptions.Trading.NETButton = False) Then
                Else
                    ' A radio stays visible only if its right edge ends before the space reserved
                    ' for NET (when enabled) and the close button. With a panel width of 500, NET
                    ' 40 and close 30, the limit is 430.
                    Dim mostra As Boolean = (the_O.Left + the_O.Width < PanelStake.Width - IIf(BTOptions.Trading.NETButton, rbNET.Width, 0) - BtnStakeClose.Width)
                    If mostra = True And (the_O IsNot rbNET) And (the_O.Left + the_O.Width > rightmost) Then
                        rightmost = the_O.Left + the_O.Width
                    End If
                    the_O.Visible = mostra
                End If

            Next
            If BTOptions.Trading.NETButton Then
                ' NET is moved to abut the last visible radio, so it follows the shown amounts
                ' rather than a fixed slot; when none fits it lands at -1.
                rbNET.Left = rightmost - 1
            End If
            BtnStakeClose.Left = PanelStake.Width - BtnStakeClose.Width
            BtnStakeClose.Top = RadioButton1.Top + RadioButton1.Height - BtnStakeClose.Height
            rbNET.Visible = BTOptions.Trading.NETButton

            ToolStrip1.Width = getLarghezzaTot()
            'aiuato se il risultato entra in conflitto

            If Me.Width < m_TEMPOEVID Then
                ' Below the m_TEMPOEVID width, the info labels switch to the smaller font.
                lblMatched.Font = m_fontpiccolo7
                lblWOM.Font = m_fontpiccolo7
                lblpostrading.Font = m_fontpiccolo7
            Else
                lblMatched.Font = m_font8
                lblWOM.Font = m_font8
                lblpostrading.Font = m_font8
            End If

            Finally
                Me.ResumeLayout()
            End Try
            ' The row count is truncated to whole cells: a height of 400 with 18-pixel cells gives
            ' 22. It is computed before the first visible row is reapplied.
            m_numero_righe = CInt(Fix(Me.PicGrid.Height / (ALTEZZACELLA)))
            SetPrimaRigaVisibile(m_primariga)
            picIntestazione.Invalidate()
            If GLOB_ISTEMASCURO Then
                ' Only lists that are currently visible are redrawn, and only under the dark
                ' theme.
                If lvMatched.Visible Then forzaRidisegnoOltreHeader(lvMatched)
                If lvMyBets.Visible Then forzaRidisegnoOltreHeader(lvMyBets)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            ' Errors are logged with the current method and not rethrown, so a layout failure does
            ' not escape the Resize event.
            LogError(ex, metodo)
        End Try
    End Sub


End Class
