' Event handlers for a betting ladder user control that show one runner's market. They switch the
' lower panel between a tab strip and a single maximised control, and paint the price grid, the
' strategy-slot strip and the matched-share bar. They also handle clicks that cancel unmatched
' bets, start or remove strategies and search for a runner. BL_BTmercato holds the market and
' iBTR_selezionato the selected runner index; most handlers read both. The strategy strip splits
' its work: MouseMove records which slot is under the mouse in the m_AS_* fields, and Paint and
' MouseClick both act on those fields, so the order is move, then paint or click.
Imports Betfair.ESAClient.Protocol
Imports SyriRen.clsBTMercato
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Linq
Imports SyriRen.modOpzioni
Imports System.Xml.Serialization
Imports SyriRen.modStrategie
Imports SyriRen.modLog
Imports SyriRen.modConnessioni
Imports SyriRen.modMain
Imports SyriRen.modDeclino
Imports SyriRen.clsOrdine
Imports Betfair.ESASwagger.Model
Imports Betfair.ESAClient.Cache
Imports System.Reflection.MethodBase
Imports Betfair.ESAClient.Auth


Partial Public Class bookladder
    Inherits UserControl


    Private Sub BtnChartMaxMin_Click(sender As Object, e As System.EventArgs) Handles BtnChartMaxMin.Click

        Try
            ' m_linguettetabnascoste True means the tabs are hidden and only one control sits in
            ' Panel2. This branch puts each known control back into its fixed tab page (0 RT
            ' chart, 1 chart, 2 matched trades, 3 my bets, 4 automation) before the tab strip
            ' itself is added back.
            If m_linguettetabnascoste Then
                m_linguettetabnascoste = False
                BtnChartMaxMin.Image = My.Resources.RisorseBT._12_down
                'Metti tutti i controlli nel tab corretto
                For Each ctrl As Control In SplitContainer1.Panel2.Controls
                    If ctrl Is Pic_Automazione Then
                        TabGrafico.TabPages(4).Controls.Add(ctrl)
                    ElseIf ctrl Is SplitContainerRTChart Then
                        TabGrafico.TabPages(0).Controls.Add(ctrl)
                    ElseIf ctrl Is lvMyBets Then
                        TabGrafico.TabPages(3).Controls.Add(ctrl)
                    ElseIf ctrl Is PBoxGrafico Then
                        TabGrafico.TabPages(1).Controls.Add(ctrl)
                    ElseIf ctrl Is lvMatched Then
                        TabGrafico.TabPages(2).Controls.Add(ctrl)
                    End If
                Next
                'Mostra la linguetta
                SplitContainer1.Panel2.Controls.Add(TabGrafico)
                TabGrafico.Visible = True
            Else
                m_linguettetabnascoste = True
                BtnChartMaxMin.Image = My.Resources.RisorseBT._12_up
                ' Clearing Panel2 also removes TabGrafico. Adding the selected tab's control to
                ' Panel2 then takes it away from its tab page, because a WinForms control has only
                ' one parent. The maximised view shows the control that was on the selected tab.
                SplitContainer1.Panel2.Controls.Clear()
                'Mostra il controllo del tab selezionato
                If TabGrafico.SelectedTab Is TP_Automazione Then
                    SplitContainer1.Panel2.Controls.Add(Pic_Automazione)
                ElseIf TabGrafico.SelectedTab Is TP_RTChart Then
                    SplitContainer1.Panel2.Controls.Add(SplitContainerRTChart)
                ElseIf TabGrafico.SelectedTab Is TP_Ordini Then
                    SplitContainer1.Panel2.Controls.Add(lvMyBets)
                ElseIf TabGrafico.SelectedTab Is TP_Grafico Then
                    SplitContainer1.Panel2.Controls.Add(PBoxGrafico)
                ElseIf TabGrafico.SelectedTab Is TP_Trades Then
                    SplitContainer1.Panel2.Controls.Add(lvMatched)
                End If
                TabGrafico.Visible = False
            End If

            ' In the dark theme the two list views need a forced redraw below their header after
            ' being moved. Only the one on the selected tab is redrawn.
            If GLOB_ISTEMASCURO Then
                If TabGrafico.SelectedTab Is TP_Ordini Then
                    ForzaRidisegnoOltreHeader(lvMyBets)
                ElseIf TabGrafico.SelectedTab Is TP_Trades Then
                    ForzaRidisegnoOltreHeader(lvMatched)
                End If
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Shared by lblWOM and lbllast. sender is used late-bound, so DisplayRectangle is resolved at
    ''' run time. The border is drawn only in the dark theme.
    ''' </summary>
    Private Sub lblWOM_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles lblWOM.Paint, lbllast.Paint
        If GLOB_ISTEMASCURO Then
            ControlPaint.DrawBorder(e.Graphics, sender.DisplayRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
        End If
    End Sub


    ''' <summary>
    ''' Handles both cash-out menu items as a pair of radio options: both are unchecked, then the
    ''' clicked one (sender) is checked. Clicking CashOutSelezioneTSMI leaves Distribuito off and
    ''' Selezione on. The flag asks for the cash-out column to be recalculated in the new mode.
    ''' </summary>
    Private Sub CashOutDistribuitoTSMI_Click(sender As Object, e As System.EventArgs) Handles CashOutDistribuitoTSMI.Click, CashOutSelezioneTSMI.Click
        Try
            CashOutDistribuitoTSMI.Checked = False
            CashOutSelezioneTSMI.Checked = False
            m_forzaricalcoloColcashout = True
            sender.checked = True
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub bookladder_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Try

            ' The chart timer is stopped first, so no tick runs while the rest of the control is
            ' torn down.
            TimerGraficoBF.Stop()
            If f_pannelloinf_detached IsNot Nothing Then
                f_pannelloinf_detached.Close()
                f_pannelloinf_detached.Dispose()
            End If


            ' A removed ladder must stop handling the market's and the results' events.
            BL_BTmercato = Nothing
            m_RicevitoreRis = Nothing
            ' Disposing the graphics resources comes after the client, so nothing that draws is
            ' left holding fonts or pens that no longer exist.
            myclientgrafico.Dispose() 'clients per chartt e RT
            DisposeGraphicsResources()
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    Private Sub RicercaSelezioneToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles RicercaSelezioneToolStripMenuItem.Click
        Try


            ' InputBox returns an empty string when cancelled, so Length 0 means no search and no
            ' message.
            Dim s As String = InputBox(My.Resources.RisorseBT.Ricerca_Selezione_richiesta, My.Resources.RisorseBT.Ricerca_Selezione)
            Dim trovato As Boolean
            If s.Length > 0 Then
                ' The search starts just after the current selection and runs to the end without
                ' wrapping. With index 2 selected, only items 3 onward are tested, so a match at
                ' index 1 is reported as not found. With no selection (-1) it starts at 0. The
                ' test is a case-insensitive prefix match on each item's Description.
                For i = cmbTitolo.SelectedIndex + 1 To cmbTitolo.Items.Count - 1
                    If cmbTitolo.Items.Item(i).Description.ToLower.StartsWith((s).ToLower) Then
                        cmbTitolo.SelectedIndex = i
                        trovato = True
                        Exit For
                    End If
                Next
            End If
            If Not trovato And s.Length > 0 Then
                MsgBox(My.Resources.RisorseBT.Nessuna_Selezione_Ricerca, MsgBoxStyle.Information, My.Resources.RisorseBT.Avvertenza)
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub cmbTitolo_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cmbTitolo.MouseDown
        Try

            ' When unmatched-bet counts are shown, two 15-pixel squares near the right edge of the
            ' runner combo act as buttons. The first cancels the runner's unmatched bets of one
            ' kind (NroScNonAbbinate), and the second, 17 pixels further right (15 wide plus a
            ' 2-pixel gap), those counted by NroScNonAbbinate_P.
            If BTOptions.Ladder.MostraScomm = True Then

                If BL_BTmercato.BTRunner(iBTR_selezionato).NroScNonAbbinate > 0 Then


                    ' For example, with a width of 200 and DISTBORDODXQUADSCOMM of 40, the first
                    ' square spans x 160 to 175 and the second 177 to 192. Bounds are inclusive.
                    Dim x1 As Integer = cmbTitolo.DisplayRectangle.Width - DISTBORDODXQUADSCOMM
                    Dim x2 As Integer = x1 + 15
                    Dim y1 As Integer = cmbTitolo.Top + 3
                    Dim y2 As Integer = cmbTitolo.Bounds.Height - 6

                    If (e.X >= x1 And e.X <= x2 And e.Y >= y1 And e.Y <= y2) Then

                        ' Cancels on both sides across the whole price range 1.01 to 1000. The
                        ' fifth argument is 1 here and 2 for the second square, picking which
                        ' group of unmatched bets goes.
                        BL_BTmercato.GestisciCancellaScommesse(Me.iBTR_selezionato, STRTG_tipoLato.Entrambi, 1.01D, 1000, 1, "")

                    End If
                End If


                ' Tested on its own, not as an Else, so each square works only while its own count
                ' is above zero.
                If BL_BTmercato.BTRunner(iBTR_selezionato).NroScNonAbbinate_P > 0 Then

                    Dim x1 As Integer = cmbTitolo.DisplayRectangle.Width - DISTBORDODXQUADSCOMM + 15 + 2
                    Dim x2 As Integer = x1 + 15
                    Dim y1 As Integer = cmbTitolo.Top + 3
                    Dim y2 As Integer = cmbTitolo.Bounds.Height - 6

                    If (e.X >= x1 And e.X <= x2 And e.Y >= y1 And e.Y <= y2) Then

                        BL_BTmercato.GestisciCancellaScommesse(Me.iBTR_selezionato, STRTG_tipoLato.Entrambi, 1.01D, 1000, 2, "")
                    End If

                End If

            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Raised by the market when final profit and loss are available. The button is updated and the
    ''' whole control repainted at once.
    ''' </summary>
    Private Sub BL_BTmercato_OttenutiPLFinali(ByRef sender As Object) Handles BL_BTmercato.OttenutiPLFinali


        Try

            ImpostaRisultatiLordiFinali()
            Me.Refresh()

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

    Private Sub ImpostaRisultatiLordiFinali()
        Try
            ' The final-result button is shown only if the selected runner has executed back or
            ' lay orders, judged by their summed amounts being above zero. Otherwise it is hidden,
            ' so a runner never traded shows no result.
            If (BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniBExec + BL_BTmercato.BTRunner(iBTR_selezionato).ImportoTotaleOrdiniLExec) > 0 Then
                Dim risvince As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).MKT_Chiuso_PL_Lordo
                BtnSeVince.Enabled = True
                ToolTip1.SetToolTip(BtnSeVince, My.Resources.RisorseBT.Risultato_Lordo_Finale)
                ' Single-value mode: only valore1, the gross P/L after the market closed, is
                ' displayed.
                BtnSeVince.valore2attivo = False
                BtnSeVince.Visible = True

                BtnSeVince.valore1 = risvince


            Else
                BtnSeVince.Visible = False
            End If


            ' Panel1 holds the button area, so it is invalidated to repaint with the new value or
            ' without the button.
            SplitContainer1.Panel1.Invalidate()

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub
    Private Sub btnChartOpen_Click(sender As Object, e As System.EventArgs) Handles btnChartOpen.Click
        ' Opening the chart is done by checking the lower-panel menu item, so it goes the same way
        ' as choosing that item.
        PannelloInferioreTSMI.Checked = True
    End Sub


    Private Sub FitControlFontToWidth(ByVal rb As RadioButton)


        Try

            ' Exits until the graphics resources (the m_font* fonts) have been created.
            If Not m_graphicresinit Then Exit Sub
            ' Width is always measured with m_font9, whatever font the button had before, so the
            ' result depends only on the text.
            rb.Font = m_font9
            Dim width As Integer = TextRenderer.MeasureText(rb.Text, rb.Font).Width

            ' Bands are tested in order with inclusive ends, and the first match wins: up to
            ' LARGHEZZABARRAMAPPABOOK keeps size 9, up to 30 gives 8, up to 36 gives 7, up to 40
            ' gives the small 6, and anything wider gets a 5-point Small Fonts. A width exactly on
            ' a boundary takes the earlier, larger band.
            If width >= 0 AndAlso width <= LARGHEZZABARRAMAPPABOOK Then
                ' rbNET is drawn bold in the three larger bands. In the two smallest, it gets the
                ' same regular font as the others.
                If rb Is rbNET Then
                    rb.Font = New Font(m_font9, FontStyle.Bold)
                Else
                    rb.Font = m_font9
                End If
            ElseIf width >= LARGHEZZABARRAMAPPABOOK AndAlso width <= 30 Then
                If rb Is rbNET Then
                    rb.Font = New Font(m_font8, FontStyle.Bold)
                Else
                    rb.Font = m_font8
                End If
            ElseIf width >= 30 AndAlso width <= 36 Then
                If rb Is rbNET Then
                    rb.Font = New Font(m_font7, FontStyle.Bold)
                Else
                    rb.Font = m_font7
                End If
            ElseIf width >= 36 AndAlso width <= 40 Then
                rb.Font = m_fontpiccolo6
            Else
                rb.Font = New Font("Small Fonts", 5, FontStyle.Regular, GraphicsUnit.Point)

            End If


        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    Private Sub bookladder_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' Keeps the ladder centred whenever the control is resized.
        CentraLadder()

    End Sub

    Private Sub rbNET_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles rbNET.MouseDown

        'salva l'opzione on mouse down

        If RadioButton1.Checked Then
            m_checkedpreNET = 1
        ElseIf RadioButton2.Checked Then
            m_checkedpreNET = 2
        ElseIf RadioButton3.Checked Then
            m_checkedpreNET = 3
        ElseIf RadioButton4.Checked Then
            m_checkedpreNET = 4
        ElseIf RadioButton5.Checked Then
            m_checkedpreNET = 5
        ElseIf RadioButton6.Checked Then
            m_checkedpreNET = 6
        ElseIf RadioButton7.Checked Then
            m_checkedpreNET = 7
        ElseIf RadioButton8.Checked Then
            m_checkedpreNET = 8
        ElseIf RadioButton9.Checked Then
            m_checkedpreNET = 9
        ElseIf RadioButton10.Checked Then
            m_checkedpreNET = 10
        End If


    End Sub

    Private Sub Pic_Automazione_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Pic_Automazione.Paint
        Try

            ' Hover state from MouseMove is passed in so the slot or preset under the mouse can be
            ' highlighted. The runner shown is the one selected in the ladder.
            DisegnaApplicatoreStrategie(BL_BTmercato, e.Graphics, m_AS_SlotOccupatoMouse, m_AS_IndicePredefMouse, e.ClipRectangle, Me.iBTR_selezionato, True, m_AS_IBTRMouse, False)

        Catch ex As Exception


            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub Pic_Automazione_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Pic_Automazione.MouseMove
        Try

            ' All hover indices are reset on every move, so leaving the strip, or landing in a
            ' gap, clears the highlight.
            m_AS_SlotOccupatoMouse = -1
            m_AS_IBTRMouse = -1
            m_AS_SlotVuotoMouse = -1

            ' Slots are 22 pixels wide starting at x = 1, with running strategies in the row y 1
            ' to 19. Bounds are exclusive, so e.X = 50 falls in slot 3 (45 < 50 < 67), while x =
            ' 23 falls in no slot. Slot numbers are 1-based; EsecutoriStrategia is indexed from 0.
            For i = 1 To MAX_NRO_STRATEGIE_CONTEMP

                If ((e.X > 1 + ((i - 1) * 22)) And (e.X < 1 + (i * 22))) And ((e.Y > 1) And (e.Y < 19)) Then
                    ' Slots without a strategy are recorded separately from occupied ones, so a
                    ' click can open the menu for an empty slot and act on the strategy in an
                    ' occupied slot.
                    If BL_BTmercato.EsecutoriStrategia(i - 1).Strategia(False) Is Nothing Then
                        m_AS_SlotVuotoMouse = i
                    Else
                        m_AS_SlotOccupatoMouse = i
                        m_AS_IBTRMouse = Me.iBTR_selezionato
                    End If
                    Exit For
                End If
            Next

            m_AS_IndicePredefMouse = -1
            ' Preset strategies use the same 22-pixel columns in a second row, y 22 to 40. Their
            ' 1-based index is used directly on GLOB_strategieimmediate.
            For i = 1 To MAX_NRO_STRATEGIE_PREDEF

                If ((e.X > 1 + ((i - 1) * 22)) And (e.X < 1 + (i * 22))) And
                    ((e.Y > 22) And (e.Y < 40)) Then

                    m_AS_IndicePredefMouse = i
                    m_AS_IBTRMouse = Me.iBTR_selezionato
                    Exit For
                End If
            Next

            ' Repaints on every move so the highlight follows the mouse.
            Pic_Automazione.Invalidate()


        Catch ex As Exception


            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub Pic_Automazione_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Pic_Automazione.MouseClick
        Try


            ' Strategy clicks do nothing unless the market is OPEN.
            If BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then

                If e.Button = System.Windows.Forms.MouseButtons.Right Then

                    ' A right-click on an occupied slot works in two steps: if the strategy is
                    ' running it is stopped, and if it is already stopped it is removed. Two
                    ' right-clicks clear a running strategy.
                    If m_AS_SlotOccupatoMouse > 0 Then
                        'se c'è uno strategy executor nello slot 
                        With BL_BTmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)
                            If .Strategia(False) IsNot Nothing Then
                                If .StatoStrategia = True Then
                                    'se attiva disattivala
                                    .StatoStrategia = False


                                Else
                                    'se non e attiva, eliminala
                                    .Strategia(False) = Nothing

                                End If

                            End If

                        End With


                    End If



                ElseIf e.Button = System.Windows.Forms.MouseButtons.Left Then

                    ''attiva strategia 
                    If m_AS_SlotOccupatoMouse > 0 Then

                        ' A left-click on an occupied slot only starts a stopped strategy. A
                        ' running one is left as it is.
                        With BL_BTmercato.EsecutoriStrategia(m_AS_SlotOccupatoMouse - 1)

                            If .Strategia(False) IsNot Nothing Then
                                If .StatoStrategia = True Then
                                Else
                                    .StatoStrategia = True

                                End If

                            End If
                        End With

                    Else
                        ' A left-click on an empty slot opens the strategy menu at the mouse
                        ' position. Emptiness is checked again in case the slot filled since the
                        ' last move.
                        If m_AS_SlotVuotoMouse > 0 Then
                            If BL_BTmercato.EsecutoriStrategia(m_AS_SlotVuotoMouse - 1).Strategia(False) Is Nothing Then
                                MostraMenuStrategieLad(m_AS_SlotVuotoMouse, e.Location)
                            End If
                        End If
                    End If

                    ' Checked independently of the slot row. A preset with a non-empty name is
                    ' applied straight away to the selected runner.
                    If m_AS_IndicePredefMouse > 0 Then
                        If GLOB_strategieimmediate(m_AS_IndicePredefMouse).Length > 0 Then
                            BL_BTmercato.ApplicaImmStrategia(0, GLOB_strategieimmediate(m_AS_IndicePredefMouse), iBTR_selezionato, False)
                        End If
                    End If

                End If


            End If



        Catch ex As Exception


            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Draws the price grid of the selected runner, one row per price tick from m_primariga: the
    ''' amounts available to back and to lay on their own colours, the price, my unmatched back and
    ''' lay stakes, and, where those columns are on, the cash-out, the traded volume and the
    ''' PIQ of each price. The cell under the mouse is outlined.
    ''' </summary>
    Private Sub PicGrid_Paint(sender As Object, e As PaintEventArgs) Handles PicGrid.Paint
        Try
            e.Graphics.Clear(temaSelezionato.genericBG)
            ' The background is cleared before this test, so with no market, no book or runner
            ' index 0, the grid stays blank.
            If BL_BTmercato Is Nothing OrElse BL_BTmercato.btMarketbook Is Nothing OrElse iBTR_selezionato = 0 Then Exit Sub

            Dim tr As clBT_Runner = BL_BTmercato.BTRunner(iBTR_selezionato)
            Dim sfondoPunta As New SolidBrush(BTOptions.Colori.COLORESFONDOPUNTA)
            Dim sfondoBanca As New SolidBrush(BTOptions.Colori.COLORESFONDOBANCA)
            Dim testoPunta As New SolidBrush(IdealTextColor(BTOptions.Colori.COLORESFONDOPUNTA))
            Dim testoBanca As New SolidBrush(IdealTextColor(BTOptions.Colori.COLORESFONDOBANCA))

            ' The loop runs 0 to m_numero_righe inclusive, which is m_numero_righe + 1 rows, so a
            ' last partly visible row is drawn too.
            For r As Integer = 0 To m_numero_righe
                ' riga is the absolute ladder row (one price tick) for screen row r, offset by the
                ' scroll position m_primariga.
                Dim riga As Long = m_primariga + r
                ' Rows before the ladder start, past m_RigaLadderMax, or past the end of the
                ' runner's price arrays are skipped, leaving those screen rows blank.
                If riga < 0 OrElse riga > m_RigaLadderMax OrElse riga > tr.availabletoback.GetUpperBound(0) Then Continue For
                ' For example, if ALTEZZACELLA were 18, screen row 3 would start at y = 54.
                Dim y As Integer = r * ALTEZZACELLA

                ' Cell c of this row starts after the chart space, LARGHEZZACELLA wide.
                Dim cella = Function(c As Integer) New Rectangle(m_QuestoSpazioGrafico + c * LARGHEZZACELLA, y, LARGHEZZACELLA, ALTEZZACELLA)

                ' Both available-amount cells are filled with their colour even when empty, so the
                ' back and lay columns read as solid bands. Amounts are drawn only when above
                ' zero, rounded to whole units.
                e.Graphics.FillRectangle(sfondoPunta, cella(COLONNAAVTOBACK))
                e.Graphics.FillRectangle(sfondoBanca, cella(COLONNAAVTOLAY))
                If tr.availabletoback(riga) > 0 Then e.Graphics.DrawString(tr.availabletoback(riga).ToString("#0", BTNUMBERFORMAT), m_font8, testoPunta, cella(COLONNAAVTOBACK), GLOB_sf_centrato)
                If tr.availabletolay(riga) > 0 Then e.Graphics.DrawString(tr.availabletolay(riga).ToString("#0", BTNUMBERFORMAT), m_font8, testoBanca, cella(COLONNAAVTOLAY), GLOB_sf_centrato)
                ' The best prices to back and to lay get the best-cell border.
                If riga = tr.BestRowToBack Then e.Graphics.DrawRectangle(m_penback, cella(COLONNAAVTOBACK))
                If riga = tr.BestRowToLay Then e.Graphics.DrawRectangle(m_penlay, cella(COLONNAAVTOLAY))

                ' The price comes from the row index, so every visible row shows its tick even
                ' with no money on it.
                e.Graphics.DrawString(BLGetQuotaDaRiga(riga).ToString("#0.00", BTNUMBERFORMAT), m_font8Bold, temaSelezionato.brush_genericFG, cella(COLONNAPREZZO), GLOB_sf_centrato)

                ' My unmatched stakes at this price are shown only where present, on the same back
                ' or lay colours, with up to two decimals.
                If tr.Map_OrdiniB(riga) > 0 Then
                    e.Graphics.FillRectangle(sfondoPunta, cella(COLONNASCOMMESSEBACK))
                    e.Graphics.DrawString(tr.Map_OrdiniB(riga).ToString("#0.##", BTNUMBERFORMAT), m_font8Bold, testoPunta, cella(COLONNASCOMMESSEBACK), GLOB_sf_centrato)
                End If
                If tr.Map_OrdiniL(riga) > 0 Then
                    e.Graphics.FillRectangle(sfondoBanca, cella(COLONNASCOMMESSELAY))
                    e.Graphics.DrawString(tr.Map_OrdiniL(riga).ToString("#0.##", BTNUMBERFORMAT), m_font8Bold, testoBanca, cella(COLONNASCOMMESSELAY), GLOB_sf_centrato)
                End If

                ' A negative column index means that column is switched off. The cash-out array
                ' may be missing or shorter than the ladder, and a zero value is left blank. The
                ' text colour follows the value through getColorFromDecimal.
                If COLONNACASHOUT >= 0 AndAlso m_cashoutDiRiga IsNot Nothing AndAlso riga <= m_cashoutDiRiga.GetUpperBound(0) AndAlso m_cashoutDiRiga(riga) <> 0 Then
                    e.Graphics.DrawString(m_cashoutDiRiga(riga).ToString("#0.00", BTNUMBERFORMAT), m_font7, New SolidBrush(getColorFromDecimal(m_cashoutDiRiga(riga), False)), cella(COLONNACASHOUT), GLOB_sf_centrato)
                End If
                ' Volume and PIQ columns are likewise drawn only when switched on and above zero.
                If COLONNAVOLUMI >= 0 AndAlso tr.Volumi(riga) > 0 Then
                    e.Graphics.DrawString(tr.Volumi(riga).ToString("#0", BTNUMBERFORMAT), m_font7, temaSelezionato.brush_genericFG, cella(COLONNAVOLUMI), GLOB_sf_centrato)
                End If
                If COLONNAPIQ >= 0 AndAlso tr.PIQ(riga) > 0 Then
                    e.Graphics.DrawString(tr.PIQ(riga).ToString("#0", BTNUMBERFORMAT), m_font7, temaSelezionato.brush_genericFG, cella(COLONNAPIQ), GLOB_sf_centrato)
                End If

                ' A separator runs along the bottom pixel of each row, across all NUMEROCOLONNE
                ' columns.
                e.Graphics.DrawLine(m_pennalinealoser, m_QuestoSpazioGrafico, y + ALTEZZACELLA - 1, m_QuestoSpazioGrafico + NUMEROCOLONNE * LARGHEZZACELLA, y + ALTEZZACELLA - 1)
                ' The cell under the mouse is outlined only when its row is this one and a column
                ' is recorded (m_colonnamouse >= 0).
                If riga = m_rigamouse AndAlso m_colonnamouse >= 0 Then e.Graphics.DrawRectangle(m_penna_bordo_sp2, cella(m_colonnamouse))
            Next

            sfondoPunta.Dispose()
            sfondoBanca.Dispose()
            testoPunta.Dispose()
            testoBanca.Dispose()
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Under the matched total, a bar as wide as the runner's share of the market's matched total,
    ''' which AggiornaLadder keeps in the label's Tag (0 to 1).
    ''' </summary>
    Private Sub lblMatched_Paint(sender As Object, e As PaintEventArgs) Handles lblMatched.Paint
        Try
            ' A missing Tag counts as 0, so no bar is drawn. For example, a Tag of 0.25 on a label
            ' 120 pixels wide gives a 30-pixel bar.
            Dim quota As Single = CSng(If(lblMatched.Tag, 0))
            ' The label is painted entirely by hand: background, then bar, then centred text on
            ' top, so the text stays readable over the bar.
            e.Graphics.Clear(lblMatched.BackColor)
            e.Graphics.FillRectangle(m_brushsfondofasciatradata, 0, 0, lblMatched.ClientSize.Width * quota, lblMatched.ClientSize.Height)
            e.Graphics.DrawString(lblMatched.Text, lblMatched.Font, New SolidBrush(lblMatched.ForeColor), lblMatched.ClientRectangle, GLOB_sf_centrato)
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmsg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
