' Draws the header strip above the ladder grid and turns clicks on the header, the grid and four
' toolbar buttons into bet placement, cancellation or recentering. The header paint and both click
' handlers walk the same column sequence, moving an x coordinate right by LARGHEZZACELLA per
' column, so the column index found under the mouse matches the cell drawn there. Every handler
' reads the shared market object BL_BTmercato and the selected runner index iBTR_selezionato. The
' button handlers follow one order: validate the button text as a price, adjust the stake through
' ModificaStakeDaToolBar, reject stakes under 0.01, then pass the order to
' MKT_gestisciPiazzaScommessa.
Imports System.Drawing.Drawing2D
Imports TSM = Microsoft.VisualBasic.Strings

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Repaints the header whenever picIntestazione is invalidated. It clears the strip, draws a
    ''' separator line and any signal icons at the right edge, and then draws one header cell per
    ''' ladder column for the selected runner. The cells are drawn only while the market status is
    ''' OPEN.
    ''' </summary>
    Private Sub picIntestazione_Paint(sender As Object, e As PaintEventArgs) Handles picIntestazione.Paint
        Try
            'disegna intestazione tabella ladder
            If BL_BTmercato.btMarketbook Is Nothing Then Exit Sub
            ' Index 0 stands for no runner selected, so painting stops here before BTRunner is
            ' read.
            If iBTR_selezionato = 0 Then Exit Sub

            Dim stringa2 As String
            ' Clearing first is needed because only some cells draw anything, and stale text from
            ' an earlier paint would otherwise remain.
            e.Graphics.Clear(temaSelezionato.genericBG)

            ' The separator sits 2 px below one cell height, just under the cell frames, which
            ' start at y=2 and are ALTEZZACELLA tall.
            e.Graphics.DrawLine(Pens.LightGray, 0, ALTEZZACELLA + 2, Me.Width, ALTEZZACELLA + 2) '-----------
            Dim rectstringa As Drawing.Rectangle
            ' xsx starts at the right edge and moves left 26 px for each icon present. With a
            ' width of 300 and both signals on, the bank icon lands at 274 and the back icon at
            ' 248. Each icon is 16 px wide, with its letter drawn right after it.
            Dim xsx As Integer = Me.Width 'coordinata x in cui arriva la stringa nella parte destra della tabella
            If m_cesegnalebanca Then
                'disegna icona banca
                Dim iconabanca As Image = My.Resources.RisorseBT._16_segnale
                xsx = xsx - 26
                e.Graphics.DrawImage(iconabanca, xsx, ALTEZZACELLA - 16, 16, 16)
                e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_B, Me.m_fontpiccolo7bold, temaSelezionato.brush_genericFG, xsx + 16, ALTEZZACELLA - 12)
            End If
            If m_cesegnalepunta Then
                'disegna icona punta
                Dim iconapunta As Image = My.Resources.RisorseBT._16_segnale
                xsx = xsx - 26
                e.Graphics.DrawImage(iconapunta, xsx, ALTEZZACELLA - 16, 16, 16)
                e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_P, Me.m_fontpiccolo7bold, temaSelezionato.brush_genericFG, xsx + 16, ALTEZZACELLA - 12)
            End If

            If BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then
                With BL_BTmercato.BTRunner(iBTR_selezionato)
                    ' The left chart area gets the back/lay totals only when its current width
                    ' m_QuestoSpazioGrafico exceeds 99 px, so a narrow chart area shows no totals.
                    If BTOptions.Ladder.GRAFICOSX AndAlso m_QuestoSpazioGrafico > 99 Then
                        rectstringa.X = 0
                        rectstringa.Y = 3
                        rectstringa.Height = ALTEZZACELLA + 2
                        rectstringa.Width = BTOptions.Ladder.GRAFICOSX_Spazio
                        ' "C0" formats as currency with no decimals in the BTNUMBERFORMAT culture.
                        ' The back total is printed first, then the lay total.
                        e.Graphics.DrawString(.totaleavtobackPRIME.ToString("C0", BTNUMBERFORMAT) & " / " &
                                            .totaleavtolayPRIME.ToString("C0", BTNUMBERFORMAT),
                                        m_font8, temaSelezionato.brush_genericFG, rectstringa)
                    End If

                    ' xdx is the left edge of the column being drawn. It starts after the chart
                    ' area when one is shown and grows at the end of every pass, so a column that
                    ' draws nothing still takes up its width.
                    Dim xdx As Integer
                    If BTOptions.Ladder.GRAFICOSX Then
                        xdx = m_QuestoSpazioGrafico
                    End If

                    ' Which cell gets which content is decided by comparing the loop index with
                    ' the column constants. Their values therefore fix each column's position, and
                    ' any index that matches no branch is left empty.
                    For i As Integer = 0 To NUMEROCOLONNE - 1
                        If i = COLONNASCOMMESSELAY Then
                            'NRO SCOMMESSE CHE APPARE IN CIMA ALLA COLONNA QUOTE
                            If .NroScNonAbbinate > 0 Or .NroScAbbinateParzialmente > 0 Then
                                If .ImportoTotaleOrdiniLRim > 0 Then
                                    ' The frame is drawn first and the fill is inset by 1 px, so
                                    ' the black border stays visible around the coloured
                                    ' background.
                                    e.Graphics.DrawRectangle(Pens.Black, xdx, 2, LARGHEZZACELLA, ALTEZZACELLA)
                                    rectstringa.X = xdx + 1
                                    rectstringa.Y = 3
                                    rectstringa.Width = LARGHEZZACELLA - 1
                                    rectstringa.Height = ALTEZZACELLA - 1
                                    e.Graphics.FillRectangle(BRUSHSFONDOSCOMMESSE, rectstringa)
                                    ' "#0.##" keeps at most two decimals and drops trailing zeros,
                                    ' so 12.5 shows as "12.5" and 3 shows as "3". IdealTextBrush
                                    ' picks a text colour that reads on the fill brush.
                                    e.Graphics.DrawString(.ImportoTotaleOrdiniLRim.ToString("#0.##", BTNUMBERFORMAT), m_font9,
                                                          IdealTextBrush(BRUSHSFONDOSCOMMESSE), rectstringa, GLOB_sf_centrato)
                                End If
                            End If
                            ' The count of active lay timers is drawn in the top-left of the same
                            ' cell, and only when the market has a positive bet delay. It can
                            ' therefore share the cell with the amount drawn above.
                            If .TIMERS_NROAttiviLay > 0 Then
                                If BL_BTmercato.btMarketbook.betDelay > 0 Then
                                    e.Graphics.DrawRectangle(Pens.Black, xdx, 2, LARGHEZZACELLA, ALTEZZACELLA)
                                    ' Drawing a white dashed outline over the solid black one
                                    ' gives an alternating black and white border that marks
                                    ' pending timers.
                                    Dim dashedPen As New Pen(Brushes.White)
                                    dashedPen.DashStyle = DashStyle.Dash
                                    e.Graphics.DrawRectangle(dashedPen, xdx, 2, LARGHEZZACELLA, ALTEZZACELLA)
                                    ' The pen is created on every paint, so it is released here
                                    ' rather than kept as a field.
                                    dashedPen.Dispose()
                                    rectstringa.X = xdx + 1
                                    rectstringa.Y = 3
                                    rectstringa.Width = LARGHEZZACELLA - 1
                                    rectstringa.Height = ALTEZZACELLA - 1
                                    e.Graphics.DrawString(.TIMERS_NROAttiviLay.ToString, m_fontpiccolo7bold,
                                        temaSelezionato.brush_testoLVblu, rectstringa, GLOB_sf_altosx)
                                End If
                            End If
                        ElseIf i = COLONNASCOMMESSEBACK Then
                            'NRO SCOMMESSE CHE APPARE IN CIMA ALLA COLONNA QUOTE
                            If .NroScNonAbbinate > 0 Or .NroScAbbinateParzialmente > 0 Then
                                ' Mirrors the lay cell using the remaining back-order total, with
                                ' the same conditions on unmatched or partly matched bets.
                                If .ImportoTotaleOrdiniBRim > 0 Then
                                    e.Graphics.DrawRectangle(Pens.Black, xdx, 2, LARGHEZZACELLA, ALTEZZACELLA)
                                    rectstringa.X = xdx + 1
                                    rectstringa.Y = 3
                                    rectstringa.Width = LARGHEZZACELLA - 1
                                    rectstringa.Height = ALTEZZACELLA - 1
                                    e.Graphics.FillRectangle(BRUSHSFONDOSCOMMESSE, rectstringa)
                                    e.Graphics.DrawString(.ImportoTotaleOrdiniBRim.ToString("#0.##", BTNUMBERFORMAT), m_font9,
                                                          IdealTextBrush(BRUSHSFONDOSCOMMESSE), rectstringa, GLOB_sf_centrato)
                                End If
                            End If

                            ' Mirrors the lay timer cell. It shows the count of active back timers
                            ' only while the market has a positive bet delay.
                            If .TIMERS_NROAttiviBack > 0 Then
                                If BL_BTmercato.btMarketbook.betDelay > 0 Then
                                    e.Graphics.DrawRectangle(Pens.Black, xdx, 2, LARGHEZZACELLA, ALTEZZACELLA)
                                    Dim dashedPen As New Pen(Brushes.White)
                                    dashedPen.DashStyle = DashStyle.Dash
                                    e.Graphics.DrawRectangle(dashedPen, xdx, 2, LARGHEZZACELLA, ALTEZZACELLA)
                                    dashedPen.Dispose()
                                    rectstringa.X = xdx + 1
                                    rectstringa.Y = 3
                                    rectstringa.Width = LARGHEZZACELLA - 1
                                    rectstringa.Height = ALTEZZACELLA - 1
                                    e.Graphics.DrawString(.TIMERS_NROAttiviBack.ToString, m_fontpiccolo7bold,
                                        temaSelezionato.brush_testoLVblu, rectstringa, GLOB_sf_altosx)
                                End If
                            End If
                        ElseIf i = COLONNAAVTOLAY Then
                            'QUOTE AVERAGE
                            If .totaleavtolayPRIME + .totaleavtobackPRIME > 0 Then
                                ' This rectangle is shared by the three outcomes below, and
                                ' nothing is drawn when both totals are zero.
                                rectstringa.X = xdx + 1
                                rectstringa.Y = 3
                                rectstringa.Width = LARGHEZZACELLA - 1
                                rectstringa.Height = ALTEZZACELLA - 1

                                ' The lay share of the combined totals is shown. The one-sided
                                ' cases are printed as fixed text in the smaller font instead of
                                ' being computed.
                                If .totaleavtolayPRIME = 0 Then
                                    e.Graphics.DrawString("0 %", m_fontpiccolo7,
                                                          temaSelezionato.brush_genericFG, rectstringa,
                                    GLOB_sf_centrato)
                                ElseIf .totaleavtobackPRIME = 0 Then
                                    e.Graphics.DrawString("100 %", m_fontpiccolo7,
                                                          temaSelezionato.brush_genericFG, rectstringa,
                                    GLOB_sf_centrato)
                                Else
                                    ' With a lay total of 300 and a back total of 100, the share
                                    ' is 300 / 400 * 100 = 75, shown with one decimal as 75.0
                                    ' followed by "%".
                                    stringa2 = TSM.FormatNumber(.totaleavtolayPRIME / (.totaleavtolayPRIME + .totaleavtobackPRIME) * 100, 1) & "%"
                                    e.Graphics.DrawString(stringa2, Me.m_font8,
                                                          temaSelezionato.brush_genericFG, rectstringa,
                                    GLOB_sf_centrato)
                                End If
                            End If
                        ElseIf i = COLONNAAVTOBACK Then
                            ' This is the back counterpart of the lay share, so the two header
                            ' cells add up to 100 percent.
                            If .totaleavtolayPRIME + .totaleavtobackPRIME > 0 Then
                                rectstringa.X = xdx + 1
                                rectstringa.Y = 3
                                rectstringa.Width = LARGHEZZACELLA - 1
                                rectstringa.Height = ALTEZZACELLA - 1
                                ' Here the zero tests are the reverse of the lay cell: a zero back
                                ' total shows 0 % and a zero lay total shows 100 %.
                                If .totaleavtobackPRIME = 0 Then
                                    e.Graphics.DrawString("0 %", m_fontpiccolo7,
                                                          temaSelezionato.brush_genericFG, rectstringa,
                                    GLOB_sf_centrato)
                                ElseIf .totaleavtolayPRIME = 0 Then
                                    e.Graphics.DrawString("100 %", m_fontpiccolo7,
                                                          temaSelezionato.brush_genericFG, rectstringa,
                                    GLOB_sf_centrato)
                                Else
                                    ' With a back total of 100 and a lay total of 300, the share
                                    ' is 100 / 400 * 100 = 25, shown as 25.0 followed by "%".
                                    stringa2 = TSM.FormatNumber(.totaleavtobackPRIME / (.totaleavtolayPRIME + .totaleavtobackPRIME) * 100, 1) & "%"

                                    e.Graphics.DrawString(stringa2, Me.m_font8,
                                                          temaSelezionato.brush_genericFG, rectstringa,
                                    GLOB_sf_centrato)

                                End If
                            End If
                        ElseIf i = COLONNAPREZZO Then
                            ' The price cell starts at y=2, unlike the other cells, which start at
                            ' y=3.
                            rectstringa.X = xdx + 1
                            rectstringa.Y = 2
                            rectstringa.Width = LARGHEZZACELLA - 1
                            rectstringa.Height = ALTEZZACELLA - 1
                            ' A larger back total shows a green up arrow and a larger lay total
                            ' shows a blue down arrow. Equal totals show nothing. The 16 px icon
                            ' is centred: with a cell 60 wide and 20 high, it is placed 22 px
                            ' right and 2 px down from the cell origin.
                            If .totaleavtobackPRIME > .totaleavtolayPRIME Then
                                e.Graphics.DrawImage(My.Resources.RisorseBT.arrow_up_green, rectstringa.X + CInt(LARGHEZZACELLA / 2) - 8,
                                                     rectstringa.Y + CInt((ALTEZZACELLA - 16) / 2), 16, 16)
                            ElseIf .totaleavtolayPRIME > .totaleavtobackPRIME Then
                                e.Graphics.DrawImage(My.Resources.RisorseBT.arrow_down_blue, rectstringa.X + CInt(LARGHEZZACELLA / 2) - 8,
                                                     rectstringa.Y + CInt((ALTEZZACELLA - 16) / 2), 16, 16)
                            End If
                        ElseIf i = COLONNACASHOUT AndAlso BTOptions.Ladder.ColonnaCashoutAttiva Then
                            ' This branch is taken only when the cashout column option is on.
                            ' Otherwise the index falls through to the PIQ test below.
                            rectstringa.X = xdx + 1
                            rectstringa.Y = 3
                            rectstringa.Width = LARGHEZZACELLA - 1
                            rectstringa.Height = ALTEZZACELLA - 1
                            ' Counts the entries in the market's repeat-order list whose runner
                            ' index equals the selected runner. The cell shows that count followed
                            ' by "RIP" only when the count is at least 1.
                            Dim varscommesselay As Integer = 0
                            For Each varscom In BL_BTmercato.mkt_ordinidaripetere.FindAll(Function(o As clScommessaDaRipetere)
                                                                                              Return o.iBTR = iBTR_selezionato
                                                                                          End Function)
                                varscommesselay += 1
                            Next
                            If varscommesselay > 0 Then
                                e.Graphics.DrawString(varscommesselay.ToString & " RIP", m_fontpiccolo7,
                                                      temaSelezionato.brush_genericFG, rectstringa,
                                                      GLOB_sf_centrato)

                            End If
                        ElseIf i = COLONNAPIQ Then
                            If BTOptions.Ladder.ColonnaPIQAttiva Then
                                ' The PIQ label is left out when both signals are active.
                                If m_cesegnalebanca = True And m_cesegnalepunta = True Then
                                    'NON SE RIUNO SICURAMENTE SONO IN POSIZIONE
                                Else
                                    rectstringa.X = xdx + 1
                                    rectstringa.Y = 3
                                    rectstringa.Width = LARGHEZZACELLA - 1
                                    rectstringa.Height = ALTEZZACELLA - 1
                                    e.Graphics.DrawString("PIQ", m_fontpiccolo7,
                                                          temaSelezionato.brush_genericFG, rectstringa,
                                                          GLOB_sf_centrato)

                                End If
                            End If
                        End If
                        ' This advance is outside every branch, which keeps each later column
                        ' aligned whatever the earlier columns drew.
                        xdx = xdx + LARGHEZZACELLA
                    Next
                End With
            End If

        Catch ex As Exception
            Dim methodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", methodInfo.ReflectedType.FullName, methodInfo.Name, String.Join(",", methodInfo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Acts on header clicks that fall strictly between y=3 and y=3+ALTEZZACELLA. The signal-list
    ''' check further down runs whatever the y coordinate is.
    ''' </summary>
    Private Sub picIntestazione_MouseClick(sender As Object, e As MouseEventArgs) Handles picIntestazione.MouseClick
        Try
            'click su tabella ladder
            If e.Y > 3 And e.Y < 3 + ALTEZZACELLA Then
                Dim xdx As Integer
                If BTOptions.Ladder.GRAFICOSX Then
                    ' The offset here is the configured chart width GRAFICOSX_Spazio.
                    xdx = BTOptions.Ladder.GRAFICOSX_Spazio
                Else
                    xdx = 0
                End If
                For i As Integer = 0 To NUMEROCOLONNE - 1
                    ' Width is added before the comparison, so xdx is the right edge of column i,
                    ' and the first column whose right edge lies past the click is the hit. With
                    ' an offset of 100 and cells 50 wide, a click at x=170 fails at 150 and hits
                    ' column 1 at 200.
                    xdx = xdx + LARGHEZZACELLA
                    If e.X < xdx Then
                        ' Clicking the lay cell cancels the runner's lay orders across prices 1.01
                        ' to 1000, but only while a remaining lay amount exists. The back cell
                        ' does the same for back orders.
                        If i = COLONNASCOMMESSELAY And BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniLRim > 0 Then
                            'vuole cancellare le scommesse di lay
                            BL_BTmercato.GestisciCancellaScommesse(iBTR_selezionato, modStrategie.STRTG_tipoLato.Banca, 1.01D, 1000D, 0, "")
                        ElseIf i = COLONNASCOMMESSEBACK And BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniBRim > 0 Then
                            'vuole cancellare le scommesse di back
                            BL_BTmercato.GestisciCancellaScommesse(iBTR_selezionato, modStrategie.STRTG_tipoLato.Punta, 1.01D, 1000D, 0, "")
                        ElseIf i = COLONNAAVTOBACK Then
                            'vuole centrare la rispettiva cella quote
                            CentraLadder()
                        ElseIf i = COLONNAAVTOLAY Then
                            'vuole centrare la rispettiva cella quote
                            CentraLadder()
                        End If
                        ' Exit For stops the scan after the first hit, so a single click triggers
                        ' at most one column action.
                        Exit For
                    End If
                Next
            End If

            ' Each active signal adds 32 px of clickable width measured from the right edge. With
            ' both active and a width of 300, any click with x above 236 opens the list.
            If m_cesegnalebanca Or m_cesegnalepunta Then
                Dim largsegnali As Integer = 0
                If m_cesegnalebanca Then largsegnali = largsegnali + 32
                If m_cesegnalepunta Then largsegnali = largsegnali + 32
                If e.X > Me.Width - largsegnali Then
                    'vuole vedere lista segnali
                    If GLOB_frmSegnaliLista Is Nothing Then GLOB_frmSegnaliLista = New frmSegnaliLista
                    GLOB_frmSegnaliLista.Show()
                    GLOB_frmSegnaliLista.BringToFront()
                    GLOB_frmSegnaliLista.MostraSegnaliDiMercato(BL_BTmercato.idMercato)
                End If
            End If
        Catch ex As Exception
            Dim methodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", methodInfo.ReflectedType.FullName, methodInfo.Name, String.Join(",", methodInfo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    'strattegie di colonna
    Private Sub BtnAvToLay_Click(sender As Object, e As EventArgs) Handles BtnAvToLay.Click
        ' Places a lay bet at the price shown on BtnAvToLay. The stake is the toolbar's unmodified
        ' lay stake, passed through ModificaStakeDaToolBar with that price and the ladder's last
        ' row index.
        Try

            'quota leg dopo modificatore stake
            Dim quota As Decimal
            Dim stakeDaAvvio As Decimal

            'scommesse contro law di lay da avtolay stake decrescente
            If eQuotaValida(BtnAvToLay.Text, m_RigaLadderMax = 349) Then

                ' The text is parsed only after eQuotaValida accepts it. The second argument is
                ' simply whether m_RigaLadderMax equals 349, and the same comparison is passed to
                ' the row lookups below.
                quota = ValoreDecDaTXT(BtnAvToLay.Text)
                stakeDaAvvio = ModificaStakeDaToolBar(m_RigaLadderMax, ModApiBetfair.Side.LAY, quota, BL_getStakeSelectedNonMod(ModApiBetfair.Side.LAY), False)

                ' A modified stake below 0.01 stops the order and shows the StakeBasso resource
                ' text in a timed message.
                If CDbl(stakeDaAvvio) < 0.01 Then
                    'stake troppo basso
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                    Exit Sub
                End If

                'gestisce piazzamento scommesse trading
                BL_BTmercato.MKT_gestisciPiazzaScommessa("Ladder", Me.ParentForm, quota, ModApiBetfair.Side.LAY, stakeDaAvvio,
                                                   iBTR_selezionato, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)

            End If

        Catch ex As Exception
            ' Any exception raised while validating or placing the bet is shown to the user in the
            ' same timed message box used for a low stake.
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            Dim methodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", methodInfo.ReflectedType.FullName, methodInfo.Name, String.Join(",", methodInfo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnAvToBack_Click(sender As Object, e As EventArgs) Handles BtnAvToBack.Click
        ' Mirrors the lay button handler: it places a back bet at the price shown on BtnAvToBack,
        ' using the toolbar back stake.
        Try

            'quota back layd opo modificatore stake
            Dim quota As Decimal
            Dim stakeDaAvvio As Decimal

            If eQuotaValida(BtnAvToBack.Text, m_RigaLadderMax = 349) Then

                quota = ValoreDecDaTXT(BtnAvToBack.Text)
                stakeDaAvvio = ModificaStakeDaToolBar(m_RigaLadderMax, ModApiBetfair.Side.BACK, quota, BL_getStakeSelectedNonMod(ModApiBetfair.Side.BACK), False)

                ' The same 0.01 minimum applies here, after the stake has been modified.
                If CDbl(stakeDaAvvio) < 0.01 Then
                    'stake troppo basso
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                    Exit Sub
                End If

                'gestisce piazzamento scommesse trading
                BL_BTmercato.MKT_gestisciPiazzaScommessa("Ladder", Me.ParentForm, quota, ModApiBetfair.Side.BACK, stakeDaAvvio,
                                                   iBTR_selezionato, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)

            End If

        Catch ex As Exception
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            Dim methodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", methodInfo.ReflectedType.FullName, methodInfo.Name, String.Join(",", methodInfo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnPuntaATLm1_Click(sender As Object, e As EventArgs) Handles BtnPuntaATLm1.Click
        ' Places a back bet at the price found one ladder row after the row of the lay button's
        ' price.
        Try
            If eQuotaValida(BtnAvToLay.Text, m_RigaLadderMax = 349) Then
                ' A button price of 1.01 or less is skipped, so no step to the next row is
                ' attempted from there.
                If CDbl(ValoreDecDaTXT(BtnAvToLay.Text)) > 1.01 Then

                    ' The price is converted to its row index, 1 is added, and the new row is
                    ' mapped back to a price.
                    Dim quota = BLGetQuotaDaRiga(getRigaQuota(ValoreDecDaTXT(BtnAvToLay.Text), m_RigaLadderMax = 349) + 1)

                    ' The bet goes ahead only when the row lookup returns a positive price.
                    If quota > 0 Then

                        ' The stake is modified for the stepped price, not the button's price, so
                        ' it can differ from a bet placed straight from the button.
                        Dim stakeDaAvvio = ModificaStakeDaToolBar(m_RigaLadderMax, ModApiBetfair.Side.BACK, quota, BL_getStakeSelectedNonMod(ModApiBetfair.Side.BACK), False)
                        If CDbl(stakeDaAvvio) < 0.01 Then
                            'stake troppo basso
                            MessaggioErroreTemporizzato(My.Resources.RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                        Else
                            'gestisce piazzamento scommesse trading
                            BL_BTmercato.MKT_gestisciPiazzaScommessa("Ladder", Me.ParentForm, quota, ModApiBetfair.Side.BACK, stakeDaAvvio,
                                                       iBTR_selezionato, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)

                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            Dim methodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", methodInfo.ReflectedType.FullName, methodInfo.Name, String.Join(",", methodInfo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnBancaATBp1_Click(sender As Object, e As EventArgs) Handles BtnBancaATBp1.Click
        ' Mirrors the handler above for the opposite side: it places a lay bet at the price one
        ' row before the back button's price.
        Try
            If eQuotaValida(BtnAvToBack.Text, m_RigaLadderMax = 349) Then
                ' Prices of 1000 or more are skipped, so no step to the previous row is attempted
                ' from there.
                If ValoreDecDaTXT(BtnAvToBack.Text) < 1000 Then

                    ' The row index is reduced by 1 here, the opposite direction to the
                    ' back-one-row handler.
                    Dim quota = BLGetQuotaDaRiga(getRigaQuota(ValoreDecDaTXT(BtnAvToBack.Text), m_RigaLadderMax = 349) - 1)

                    If quota > 0 Then

                        Dim stakeDaAvvio = ModificaStakeDaToolBar(m_RigaLadderMax, ModApiBetfair.Side.LAY, quota, BL_getStakeSelectedNonMod(ModApiBetfair.Side.LAY), False)
                        If CDbl(stakeDaAvvio) < 0.01 Then
                            'stake troppo basso
                            MessaggioErroreTemporizzato(My.Resources.RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                        Else
                            'gestisce piazzamento scommesse trading
                            BL_BTmercato.MKT_gestisciPiazzaScommessa("Ladder", Me.ParentForm, quota, ModApiBetfair.Side.LAY, stakeDaAvvio,
                                                       iBTR_selezionato, False, GLOB_MAINFORM.getTipoPersistenzaSel(), False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)

                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            Dim methodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", methodInfo.ReflectedType.FullName, methodInfo.Name, String.Join(",", methodInfo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub PicGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles PicGrid.MouseUp
        ' Turns a mouse release on the grid into a row index, a column index, the mouse button and
        ' the fractional position inside the cell. These are handed to ClicksuCellaLadder.
        Try
            'click su cella quota ladder
            If BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then
                Dim xdx As Integer
                Dim rigaok As Long

                ' Fix truncates toward zero before the row offset of the top visible row is added.
                ' With cells 20 high, a first row of 100 and y=45, this gives 2 + 100 = 102.
                rigaok = Fix(e.Y / ALTEZZACELLA) + m_primariga

                'su click aree scommesse si gestiscono eventuali cancellazioni scommesse
                If rigaok >= 0 And rigaok <= m_RigaLadderMax Then
                    If BTOptions.Ladder.GRAFICOSX Then
                        xdx = BTOptions.Ladder.GRAFICOSX_Spazio
                        ' Clicks inside the left chart area are ignored rather than treated as
                        ' column 0.
                        If e.X < xdx Then Exit Sub
                    Else
                        xdx = 0
                    End If

                    For i As Integer = 0 To NUMEROCOLONNE - 1
                        xdx = xdx + LARGHEZZACELLA
                        If e.X < xdx Then
                            ' The last argument is the click's fraction across the cell. With
                            ' cells 50 wide and no chart area, x=70 lands in column 1 (edge 100),
                            ' and 1 - 30/50 = 0.4.
                            ClicksuCellaLadder(CInt(rigaok), i, e.Button, CDec(1 - ((xdx - e.X) / LARGHEZZACELLA)))
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Dim methodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", methodInfo.ReflectedType.FullName, methodInfo.Name, String.Join(",", methodInfo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
