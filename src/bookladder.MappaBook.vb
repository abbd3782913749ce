' Handles the mouse actions and custom drawing of a ladder control for one runner of a market, the
' one at index iBTR_selezionato in BL_BTmercato.BTRunner. Button and label handlers pass cash-out,
' void and chart requests to the market object or to the parent market form, and they save edited
' stake amounts to the options, the main-form menu and the INI file. A double-click moves the
' control into a floating frmDetached window and sets staccato, which cambiatorisultato then
' checks before it retitles that window. picBook_Paint draws a vertical overview of the whole
' ladder: the traded range, the marker for the rows in view, the rows with back or lay volume and
' the previous last price. The stake radio buttons share their colouring through SetRBColors, and
' setRBNET keeps the NET button in step with the difference between executed back and lay totals.
Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' A left click cashes out the selected runner at once, using the cash-out price type from the
    ''' global options. A right click passes the runner to SetCashoutAutomaticoSel. Other mouse
    ''' buttons do nothing.
    ''' </summary>
    Private Sub BtnCashOut_MouseDown(sender As Object, e As MouseEventArgs) Handles BtnCashOut.MouseDown

        Try

            Dim tipoquoteCashout As modStrategie.STRTG_tipoQuoteCashoutGlob = BTOptions.CashOut.TipoQuotaCashout

            If e.Button = MouseButtons.Left Then
                BL_BTmercato.DoCashoutSelezione(ParentForm, tipoquoteCashout, iBTR_selezionato, -1, True, False)
            ElseIf e.Button = MouseButtons.Right Then
                BL_BTmercato.SetCashoutAutomaticoSel(iBTR_selezionato)
            End If

        Catch ex As Exception

            ' The error is shown in a timed message first and then logged together with the method
            ' that raised it.
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            LogError(ex, currentMethod)

        End Try
    End Sub
    ''' <summary>
    ''' Moves the ladder into a floating window. It returns early when there is no market form, when
    ''' that form is in ladder-only mode, or when the ladder is already detached.
    ''' </summary>
    Private Sub panel1_doubleclickStaccaLadder(ByVal sender As System.Object,
                                           ByVal e As System.EventArgs)
        Try
            If RIF_frmMercato Is Nothing Then Exit Sub
            If RIF_frmMercato.modo_FinMercato = modoFinMercato.sololadder Then Exit Sub
            If staccato Then Exit Sub

            Dim fd As New frmDetached() With {
                .rifFRMMercato = RIF_frmMercato,
                .tipo = tipoFinestraStaccata.bookladder,
                .Size = Size,
                .StartPosition = FormStartPosition.Manual,
                .Location = MousePosition,
                .Text = BL_BTmercato.getTitoloMercato(False)
            }
            ' A WinForms control has only one parent, so adding it to the new panel takes it out
            ' of the market form's layout. FMKT_RidimensionaLadders then lays out the ladders that
            ' remain.
            fd.Panel1.Controls.Add(Me)
            fd.Panel1.Visible = True
            ' The minimum width is the ladder's total width plus 18 pixels, so the window cannot
            ' be shrunk below the columns.
            fd.MinimumSize = New System.Drawing.Size(getLarghezzaTot() + 18, m_TEMPOEVID)
            fd.Icon = IconaDaImmagine(My.Resources.RisorseBT._16_ladder)
            fd.Show()
            fd.TopMost = True
            Me.Cursor = Cursors.Default
            RIF_frmMercato.FMKT_RidimensionaLadders()

            ' The flag is set only after every step has succeeded. If something throws earlier, it
            ' stays False and a later double-click can try again.
            staccato = True
        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try
    End Sub
    ''' <summary>
    ''' Adds the current result to the floating window's title, for example "&lt;market title&gt; |
    ''' &lt;abbr&gt;: 12.5". While the ladder is docked, ParentForm is the market form, so its title
    ''' is left alone.
    ''' </summary>
    Public Sub cambiatorisultato(ByVal risultato As String)


        Try

            If staccato Then
                ParentForm.Text = BL_BTmercato.getTitoloMercato(False) & " | " & My.Resources.RisorseBT.Risultato_attuale_Abbr & ": " & risultato
            End If

        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try
    End Sub
    ''' <summary>
    ''' Handles a right click on any of the ten stake buttons. The input box opens with the button's
    ''' current text. Cancelling returns an empty string, which changes nothing, and a value that is
    ''' not positive shows an error.
    ''' </summary>
    Private Sub Stakebutton_MouseDown(sender As Object, e As MouseEventArgs) Handles RadioButton7.MouseDown, RadioButton6.MouseDown, RadioButton5.MouseDown, RadioButton4.MouseDown, RadioButton3.MouseDown, RadioButton2.MouseDown, RadioButton1.MouseDown, RadioButton10.MouseDown, RadioButton9.MouseDown, RadioButton8.MouseDown

        Try

            If e.Button = MouseButtons.Right Then
                Dim res As String = InputBox(My.Resources.RisorseBT.Importo_pulsante_stake, My.Resources.RisorseBT.Impostazione_pulsante_stake, sender.text)

                If res.Length > 0 Then
                    If ValoreDecDaTXT(res) > 0 Then
                        ' The "#0.##" format drops trailing zeros and rounds to two decimals: 2.5
                        ' shows as "2.5", 10 as "10" and 3.456 as "3.46".
                        sender.text = ValoreDecDaTXT(res).ToString("#0.##", BTNUMBERFORMAT)
                        ' The Tag holds a 1-based stake number. Stakes is indexed with it
                        ' directly, while the menu items are zero-based: tag 3 updates Stakes(3),
                        ' MenuStakes.Items(2) and INI key "stake3".
                        Dim i As Integer = BTCint(sender.tag)

                        BTOptions.Trading.Stakes(i) = ValoreDecDaTXT(res)
                        GLOB_MAINFORM.MenuStakes.Items(i - 1).Text = BTOptions.Trading.Stakes(i).ToString()
                        scriviChiaveINIDec("Trading", "stake" & i.ToString, BTOptions.Trading.Stakes(i))
                    Else
                        ShowBT_MSGBOX(ParentForm, My.Resources.RisorseBT.Indicare_importo_valido, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                    End If
                End If
                ' The font is refitted after every right click, including a cancelled one, so the
                ' text always fits the button width.
                FitControlFontToWidth(sender)

            End If
        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try
    End Sub
    ''' <summary>
    ''' Voids the selected runner only while the market is not CLOSED. It passes on the option for
    ''' cancelling and the main form's persistence type. On a closed market it shows an information
    ''' message with the selection name instead.
    ''' </summary>
    Private Sub BtnSeVince_Click(sender As Object, e As EventArgs) Handles BtnSeVince.Click
        Try

            Dim s As String


            If BL_BTmercato.btMarketbook.status <> MarketStatus.CLOSED Then

                s = ""

                BL_BTmercato.doVoidSelezione(ParentForm, iBTR_selezionato, False, BTOptions.CashOut.Cancella_Sc_Void, GLOB_MAINFORM.getTipoPersistenzaSel, s)
            Else
                ShowBT_MSGBOX(ParentForm, My.Resources.RisorseBT.Nota_PL_Selezioni, My.Resources.RisorseBT.Selezione & ": " & BL_BTmercato.BTRunner(iBTR_selezionato).selectionNameWH, BTMSGBoxIcon.info, "", "", Nothing, 350, 220, True, "")
            End If
        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try
    End Sub
    ''' <summary>
    ''' Repaints the overview so that the marker, drawn from m_primariga and m_numero_righe, is
    ''' redrawn after a scroll.
    ''' </summary>
    Private Sub PanelGrid_Scroll(sender As Object, e As ScrollEventArgs)

        picBook.Refresh()

    End Sub
    ''' <summary>
    ''' Maps all m_RigaLadderMax + 1 ladder rows onto the drawable height a, so row r lands at about
    ''' r / (m_RigaLadderMax + 1) * a pixels.
    ''' </summary>
    Private Sub picBook_Paint(sender As Object, e As PaintEventArgs) Handles picBook.Paint

        Try

            Dim l, a As Integer

            l = picBook.Width - 6
            a = picBook.Height - 3

            Dim quota_best_back, quota_best_lay As Decimal
            ' The lowest and highest traded prices mark the ends of the traded-range band.
            quota_best_back = BL_BTmercato.BTRunner(iBTR_selezionato).minTradedPrice
            quota_best_lay = BL_BTmercato.BTRunner(iBTR_selezionato).maxTradedPrice

            ' A zero price means nothing has traded, so no band is drawn.
            If (quota_best_back > 0 And quota_best_lay > 0) Then

                ' getRigaQuota needs to know whether the ladder's last row is 349.
                Dim ladderClassica As Boolean = (m_RigaLadderMax = 349)
                Dim r1, r2 As Long


                r1 = getRigaQuota(quota_best_back, ladderClassica)
                r2 = getRigaQuota(quota_best_lay, ladderClassica)

                Dim y1, y2 As Integer

                ' The row from the higher price is the top and the band height is r1 - r2 + 1
                ' rows. With m_RigaLadderMax = 349, a = 350, r2 = 100 and r1 = 109, the band runs
                ' from y = 100 with a height of 10. Assigning the Double result to an Integer
                ' rounds it.
                y2 = r2 / (m_RigaLadderMax + 1) * a
                y1 = (r1 - r2 + 1) / (m_RigaLadderMax + 1) * a


                e.Graphics.FillRectangle(Brushes.LightCoral, 0, y2, l + 5, y1)

            End If

            ' A gradient brush cannot be built over a rectangle of zero height, so drawing stops
            ' here.
            If a <= 0 Then Exit Sub

            Dim lgb As System.Drawing.Drawing2D.LinearGradientBrush
            Dim rc As Rectangle

            rc = New Rectangle With {
                .X = 2,
                .Y = 1,
                .Width = l,
                .Height = a
            }
            ' The dark scheme uses darker grays for the background.
            If BTOptions.Colori.SchemaColori = clOPT_Colors.TipiSchemaColori.Scuro Then
                lgb = New System.Drawing.Drawing2D.LinearGradientBrush(rc,
                                                                       Color.FromArgb(200, 200, 200),
                                            Color.FromArgb(220, 220, 220),
                                            Drawing2D.LinearGradientMode.Horizontal)
            Else
                lgb = New System.Drawing.Drawing2D.LinearGradientBrush(rc,
                                                                       Color.FromArgb(222, 222, 222),
                                                                       Color.FromArgb(244, 244, 244),
                                            Drawing2D.LinearGradientMode.Horizontal)
            End If


            e.Graphics.FillRectangle(lgb, rc)
            ' GDI+ brushes hold unmanaged resources, so this one is disposed before the variable
            ' is reused for the marker.
            lgb.Dispose()
            e.Graphics.DrawRectangle(Pens.DarkGray, rc)

            ' The marker uses the same scale for the visible rows: with 350 rows, a = 350 and 20
            ' rows shown from row 100, the top is 100 and the height is 20. A height that rounds
            ' to 0 becomes 5 pixels, moved up 2 so it stays centred on the spot.
            Dim altezzaMarcatore As Integer = m_numero_righe / (m_RigaLadderMax + 1) * a
            Dim topMarcatore As Integer = m_primariga / (m_RigaLadderMax + 1) * a
            If altezzaMarcatore = 0 Then
                altezzaMarcatore = 5
                topMarcatore = topMarcatore - 2
            End If

            Dim rcsx2 As Rectangle
            rcsx2 = New Rectangle With {
                .X = 2,
                .Y = topMarcatore,
                .Width = l + 1,
                .Height = altezzaMarcatore + 1
            }
            lgb = New System.Drawing.Drawing2D.LinearGradientBrush(rc,
                                                                   Color.FromArgb(222, 222, 244),
                                        Color.White,
                                        Drawing2D.LinearGradientMode.Horizontal)

            e.Graphics.FillRectangle(lgb, rcsx2)
            lgb.Dispose()

            Dim penna1 As Pen
            ' A runner with bets in progress gets a yellow marker with an orange border and an
            ' hourglass in place of the depth lines. Any other runner gets gray with a blue
            ' border.
            If BL_BTmercato.ListaIBTRScommesseInCorso.Contains(iBTR_selezionato) Then
                e.Graphics.FillRectangle(Brushes.LightGoldenrodYellow, rcsx2)
                penna1 = m_pennaDarkOrangesp2
            Else
                e.Graphics.FillRectangle(Brushes.LightGray, rcsx2)
                penna1 = m_pennablusp2
            End If

            If BL_BTmercato.ListaIBTRScommesseInCorso.Contains(iBTR_selezionato) Then
                ' Centres the 16x16 icon in the marker: X = marker X + (width - 16) / 2, and the
                ' same for Y.
                e.Graphics.DrawImage(My.Resources.RisorseBT._16_hourglass, rcsx2.X + CInt((rcsx2.Width - 16) / 2), rcsx2.Y + CInt((rcsx2.Height - 16) / 2), 16, 16)
            Else

                ' Taking one pixel off keeps the line for the last row inside the frame.
                a -= 1


                With BL_BTmercato.BTRunner(iBTR_selezionato)

                    Dim y_graf As Long
                    ' This loop divides by m_RigaLadderMax, not by m_RigaLadderMax + 1. A row with
                    ' both back and lay volume gets only the back colour, because back is tested
                    ' first.
                    For r = 0 To m_RigaLadderMax - 1
                        y_graf = 1 + CLng(r / m_RigaLadderMax * a)
                        If .availabletoback(r) > 0 Then
                            e.Graphics.DrawLine(m_penback, 5, y_graf, l + 2 - 4, y_graf)
                        ElseIf .availabletolay(r) > 0 Then
                            e.Graphics.DrawLine(m_penlay, 5, y_graf, l + 2 - 4, y_graf)
                        End If
                    Next
                End With

                ' The previous last traded price is drawn as a thick yellow line at its row and
                ' skipped when it is 0.
                If BL_BTmercato.BTRunner(iBTR_selezionato).LastPricePrec > 0 Then
                    Dim r As Long


                    r = getRigaQuota(BL_BTmercato.BTRunner(iBTR_selezionato).LastPricePrec, m_RigaLadderMax = 349)
                    e.Graphics.DrawLine(m_pennaYellowsp3, 3, 1 + CInt(r / m_RigaLadderMax * a), 2 + l, 1 + CInt(r / m_RigaLadderMax * a))
                End If
            End If

            ' The marker border, in the colour chosen above, is drawn only while the market is
            ' OPEN.
            If BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then
                e.Graphics.DrawRectangle(penna1, rcsx2)
            End If

        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try

    End Sub

    ''' <summary>
    ''' Checked buttons turn gold. The NET button, when enabled in the options and not checked,
    ''' takes the colour of the side with the larger executed total. Equal totals, or no market,
    ''' give the theme background. The text colour is then picked to contrast with each background.
    ''' </summary>
    Private Sub SetRBColors()

        Try

            For Each rb As RadioButton In PanelStake.Controls.OfType(Of RadioButton)()
                ' When the NET option is off, rbNET goes through the generic branch below like any
                ' stake button.
                If rb.Name = "rbNET" And BTOptions.Trading.NETButton = True Then
                    If rb.Checked Then
                        rb.BackColor = Color.Gold
                    Else
                        If (BL_BTmercato IsNot Nothing) Then
                            ' Example: executed back 30 and lay 20 give a difference of 10, back
                            ' is larger, so the button takes COLORESFONDOBANCA. Here rb is rbNET,
                            ' so setting rbNET directly changes the same control.
                            If Math.Abs(BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniBExec - BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniLExec) > 0 Then
                                If BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniBExec > BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniLExec Then
                                    rbNET.BackColor = BTOptions.Colori.COLORESFONDOBANCA
                                Else
                                    rbNET.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
                                End If
                            Else
                                rb.BackColor = temaSelezionato.buttonBG
                            End If
                        Else
                            rb.BackColor = temaSelezionato.buttonBG
                        End If
                    End If
                Else
                    rb.BackColor = IIf(rb.Checked, Color.Gold, temaSelezionato.buttonBG)
                End If
                rb.ForeColor = IdealTextColor(rb.BackColor)
            Next

        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try
    End Sub

    ''' <summary>
    ''' Every checked change on a stake button or on NET recolours all the buttons. It fires both
    ''' for the button that is cleared and for the one that is newly checked.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.CheckedChanged, RadioButton9.CheckedChanged, RadioButton10.CheckedChanged, RadioButton7.CheckedChanged, RadioButton6.CheckedChanged, RadioButton5.CheckedChanged, RadioButton4.CheckedChanged, RadioButton3.CheckedChanged, RadioButton1.CheckedChanged, rbNET.CheckedChanged, RadioButton2.CheckedChanged
        SetRBColors()
    End Sub
    ''' <summary>
    ''' When simulation mode is reset, the cash-out and void buttons are hidden, a title entry is
    ''' selected if none is, and the selection is chosen again. The timer pen is then rebuilt: pink
    ''' in simulation with details shown, dodger blue otherwise.
    ''' </summary>
    Private Sub BL_BTmercato_EventoResetModoSimulazione(ByRef sender As Object) Handles BL_BTmercato.EventoResetModoSimulazione

        Try
            BtnSeVince.Visible = False
            BtnCashOut.Visible = False
            BtnCashoutAv.Visible = False
            ' Setting index 0 needs at least one item in the list; on an empty list it throws and
            ' the exception is caught below.
            If cmbTitolo.SelectedIndex = -1 Then cmbTitolo.SelectedIndex = 0
            NuovaSceltaSelezione(False)

            ' The old pen is disposed before it is replaced so its GDI+ handle is released.
            m_pennatimers?.Dispose()
            m_pennatimers = New Pen(If(ModoSIMULAZIONE And Not NoSimulationDetails, Brushes.Pink, Brushes.DodgerBlue))
            m_pennatimers.Width = 3

        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try

    End Sub

    ''' <summary>
    ''' Each label click asks the market form for its chart. The null-conditional call does nothing
    ''' when there is no market form.
    ''' </summary>
    Private Sub lblMatched_Click(sender As Object, e As EventArgs) Handles lblMatched.Click
        Me.RIF_frmMercato?.MostraGraficoVolumi()
    End Sub

    Private Sub lbllast_Click(sender As Object, e As EventArgs) Handles lbllast.Click
        Me.RIF_frmMercato?.MostraGraficoUQS()
    End Sub

    Private Sub lblWOM_Click(sender As Object, e As EventArgs) Handles lblWOM.Click
        Me.RIF_frmMercato?.MostraGraficoWOM()
    End Sub

    ''' <summary>
    ''' In the dark theme the label gets a dark gray border around its display rectangle.
    ''' </summary>
    Private Sub lblpostrading_Paint(sender As Object, e As PaintEventArgs) Handles lblpostrading.Paint
        Try

            MyBase.OnPaint(e)
            If GLOB_ISTEMASCURO Then ControlPaint.DrawBorder(e.Graphics, lblpostrading.DisplayRectangle, Color.DarkGray, ButtonBorderStyle.Solid)

        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try
    End Sub

    ''' <summary>
    ''' With a non-zero difference, the NET button shows it and is coloured like in SetRBColors:
    ''' back 50 and lay 35 show "15". When the difference drops to 0, the label goes back to "NET"
    ''' and the stake checked before NET (m_checkedpreNET, 1 to 10) is checked again. The text check
    ''' makes this restore run only once per change to zero.
    ''' </summary>
    Private Sub setRBNET()
        Try
            'Uscita con totale NET

            Dim diffnet As Decimal = Math.Abs(BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniBExec - BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniLExec)
            If diffnet > 0 Then
                rbNET.Text = diffnet.ToString("#0.##", BTNUMBERFORMAT)
                If rbNET.Checked Then
                    rbNET.BackColor = Color.Gold
                Else
                    If BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniBExec > BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniLExec Then
                        rbNET.BackColor = BTOptions.Colori.COLORESFONDOBANCA
                    Else
                        rbNET.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
                    End If
                End If
            Else
                'Uscita con totale NET=0
                If rbNET.Text <> "NET" Then
                    rbNET.Text = "NET"
                    Select Case m_checkedpreNET
                        Case 1
                            RadioButton1.Checked = True
                        Case 2
                            RadioButton2.Checked = True
                        Case 3
                            RadioButton3.Checked = True
                        Case 4
                            RadioButton4.Checked = True
                        Case 5
                            RadioButton5.Checked = True
                        Case 6
                            RadioButton6.Checked = True
                        Case 7
                            RadioButton7.Checked = True
                        Case 8
                            RadioButton8.Checked = True
                        Case 9
                            RadioButton9.Checked = True
                        Case 10
                            RadioButton10.Checked = True
                    End Select
                    ' Checking another radio button in the same container already clears NET. When
                    ' m_checkedpreNET is 0 or out of range, no button is restored, and this line
                    ' still makes sure NET is unchecked.
                    rbNET.Checked = False
                    m_checkedpreNET = 0
                End If
                ' Runs on every zero-difference call, even when the label already reads "NET".
                SetRBColors()
            End If

            rbNET.ForeColor = IdealTextColor(rbNET.BackColor)
        Catch ex As Exception

            Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim paramNames As String = String.Join(",", currentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, paramNames)

        End Try
    End Sub


End Class
