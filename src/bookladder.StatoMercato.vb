' Keeps the ladder control's buttons, border pens, charts and cash-out display in step with market
' state events raised by BL_BTmercato. An open market enables navigation and betting tools and
' restarts the auto-centre timer; a suspended or closed market disables or hides them, greys the
' grid borders and stops that timer, and closing also stops the chart timer and can show final
' results. Each book update refreshes quick-bet buttons, cash-out rows, the win button, the ladder
' and the timer label, in that order. Every handler catches all exceptions, so a failure never
' leaves the event handler.
Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl


#Region "classe di elaborazione"

#End Region
#Region "Variabili e Costanti"
    ''' <summary>
    ''' Two width-2 pens created once and swapped into m_penna_bordo_sp2: black while the market is
    ''' open, light grey while suspended or closed.
    ''' </summary>
    Private ReadOnly m_penna_bordo_sp2_nera As New System.Drawing.Pen(System.Drawing.Color.Black, 2)
    Private ReadOnly m_penna_bordo_sp2_grigia As New System.Drawing.Pen(System.Drawing.Color.LightGray, 2)



#End Region
#Region "sottoprocedure pulsanti"

#End Region
    ''' <summary>
    ''' Asks GLOB_GestoreSegnali for back and lay signal counts on the selected runner, identified
    ''' by market id, selection id and handicap. The two locals start at zero and hold whatever the
    ''' call leaves in them.
    ''' </summary>
    Public Sub ValutaSegnali()
        Try
            Dim seg_punta As Integer
            Dim seg_banca As Integer
            modSegnali.GLOB_GestoreSegnali.contaSegnaliSelezione(BL_BTmercato.idMercato, _
                                BL_BTmercato.BTRunner(iBTR_selezionato).selectionId, _
                                BL_BTmercato.BTRunner(iBTR_selezionato).handicap, _
                                seg_punta, seg_banca)

            ' Only a positive count sets a flag: seg_punta 3 and seg_banca 0 give m_cesegnalepunta
            ' True and m_cesegnalebanca False. Zero or negative counts leave the flag False.
            m_cesegnalepunta = (seg_punta > 0)
            m_cesegnalebanca = (seg_banca > 0)
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Reacts only when the event's runner index matches the selected runner, so auto cash-out
    ''' changes on other runners leave the button as it is.
    ''' </summary>
    Private Sub VariatoCOAutoSel(ByRef sender As Object, ByVal iBTR_selezionato_IN As Integer) Handles BL_BTmercato.VariatoCOAutoSel

        Try
            If iBTR_selezionato = iBTR_selezionato_IN Then
                SettaBackPulsCashoutAuto()
            End If


        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub
    ''' <summary>
    ''' With auto cash-out on, colours the cash-out button by theme and puts the configured value
    ''' into the tooltip. Otherwise it restores the theme background, the plain tooltip and the
    ''' cash-out marker.
    ''' </summary>
    Private Sub SettaBackPulsCashoutAuto()
        Try
            If BL_BTmercato.BTRunner(iBTR_selezionato).CashoutSELautomaticoON Then
                If GLOB_ISTEMASCURO Then
                    BtnCashOut.BackColor = System.Drawing.Color.FromArgb(162, 35, 29)
                Else
                    BtnCashOut.BackColor = System.Drawing.Color.LightYellow
                End If
                Me.ToolTip1.SetToolTip(Me.BtnCashOut, String.Format(My.Resources.RisorseBT.CashOut_Esec_Auto, BL_BTmercato.BTRunner(iBTR_selezionato).CashoutSELautomaticoVAL.ToString))
            Else
                Me.BtnCashOut.BackColor = temaSelezionato.buttonBG
                Me.ToolTip1.SetToolTip(Me.BtnCashOut, "Cash Out")
                ' Same -1000000 marker that SetSospeso and SetChiuso store, set whenever auto
                ' cash-out is off.
                CASHOUTrappresentato = -1000000
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each processed book: quick-bet buttons first, then cash-out rows and buttons, then
    ''' the win button state, then the ladder redraw and the timer label.
    ''' </summary>
    Private Sub EventoElaboratoBook(ByRef sender As Object) Handles BL_BTmercato.ElaboratoBook

        Try

            AggPulsantiScRapidaLadder()

            RicalcolaCashoutRigheEVisPuls()

            ' Suspended disables the win button. Closed leaves it as SetChiuso set it (enabled but
            ' hidden). Any other status enables it only when a closing price exists.
            If BL_BTmercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                BtnSeVince.Enabled = False
            ElseIf BL_BTmercato.btMarketbook.status = MarketStatus.CLOSED Then

            Else

                ' BestOdds picks the price needed to level the selected runner's P&L. A positive
                ' PLSeVince uses the best lay price and a negative one the best back price. For
                ' example, PLSeVince 12.5 with BestAvToLay 2.04 enables the button, while
                ' BestAvToLay 0 disables it.
                Dim BestOdds As Decimal = 0
                Dim tmpRunner As modMain.clBT_Runner = BL_BTmercato.BTRunner(iBTR_selezionato)
                ' A missing runner, or PLSeVince exactly 0, leaves BestOdds at 0, so the button is
                ' disabled.
                If Not tmpRunner Is Nothing Then

                    If tmpRunner.PLSeVince > 0 Then
                        BestOdds = tmpRunner.BestAvToLay
                    ElseIf tmpRunner.PLSeVince < 0 Then
                        BestOdds = tmpRunner.BestAvToBack

                    End If

                End If
                BtnSeVince.Enabled = (BestOdds > 0)
            End If

            AggiornaLadder()

            ' Text and colour of the timer label come from the market object on each book update.
            Me.lbltimer.Text = BL_BTmercato.TIMELABEL_testo
            Me.lbltimer.ForeColor = BL_BTmercato.TIMELABEL_colore
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Book updates are the only path in this class that writes the error to the log.
            LogError(msg & ": " & ex.ToString())
        End Try


    End Sub

    ''' <summary>
    ''' Undoes what SetSospeso disabled. When apertodasospeso is True, it also marks the reopening
    ''' time on both charts and can re-centre the ladder.
    ''' </summary>
    Private Sub EventoMercatoDivieneAperto(ByRef sender As Object, ByVal apertodasospeso As Boolean) Handles BL_BTmercato.DivieneAperto

        Try
            BtnDOWN.Enabled = True
            BtnUP.Enabled = True
            BtnDOWN_To1.Enabled = True
            BtnUPTo1000.Enabled = True

            TSB_Dutching.Enabled = True
            TSB_ScommMulti.Enabled = True
            tmrAutoCentraL.Start()
            ' The in-play label shows only when the market is not closed and m_modotabellone is
            ' set.
            Me.TSL_InPlay.Visible = (BL_BTmercato.btMarketbook.status <> MarketStatus.CLOSED) And m_modotabellone


            ' Black borders mark an open market. SetSospeso and SetChiuso swap in the grey pens.
            m_penna_bordo_sp1 = Pens.Black
            m_penna_bordo_sp2 = m_penna_bordo_sp2_nera

            BtnCentraLadder.Enabled = True
            BtnDelScomm.Enabled = True

            RicalcolaCashoutRigheEVisPuls()
            ' Repaints the grid so the new border pens take effect.
            Me.PicGrid.Invalidate()

            If apertodasospeso Then
                ' The x position is the current local time as an OLE Automation date, the same
                ' value on both plots, drawn as a dashed line in the suspended colour.
                Me.FormsPlot1.Plot.AddVerticalLine(Now().ToOADate, BTOptions.Colori.COLOREMERCATOSOSPESO, 1.0#, ScottPlot.LineStyle.Dash)
                Me.FormsPlot2.Plot.AddVerticalLine(Now().ToOADate, BTOptions.Colori.COLOREMERCATOSOSPESO, 1.0#, ScottPlot.LineStyle.Dash)
                If BTOptions.Ladder.Auto_Centra_Dopo_Sosp Then
                    CentraLadder()
                End If
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub
    ''' <summary>
    ''' Applies the suspended layout through SetSospeso, disables the multi-bet toolbar tools and
    ''' marks the suspension time on both charts.
    ''' </summary>
    Private Sub EventoMercatoDivieneSospeso(ByRef sender As Object, ByVal suona As Boolean) Handles BL_BTmercato.DivieneSospeso

        Try
            SetSospeso()
            TSB_Dutching.Enabled = False
            TSB_ScommMulti.Enabled = False
            Me.TSL_InPlay.Visible = (BL_BTmercato.btMarketbook.status <> MarketStatus.CLOSED) And m_modotabellone

            Me.FormsPlot1.Plot.AddVerticalLine(Now().ToOADate, BTOptions.Colori.COLOREMERCATOSOSPESO, 1.0#, ScottPlot.LineStyle.Dash)
            Me.FormsPlot2.Plot.AddVerticalLine(Now().ToOADate, BTOptions.Colori.COLOREMERCATOSOSPESO, 1.0#, ScottPlot.LineStyle.Dash)
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub
    Private Sub TSB_ScommMulti_Click(sender As Object, e As EventArgs) Handles TSB_ScommMulti.Click
        Try
            BL_BTmercato.ScommessaMultipla(Me.ParentForm, True)
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Public, so it can also be called outside the event. It disables price navigation, greys
    ''' borders, hides the quick-bet and cash-out buttons, and stops the auto-centre timer.
    ''' </summary>
    Public Sub SetSospeso()
        Try
            BtnDOWN.Enabled = False
            BtnUP.Enabled = False
            BtnDOWN_To1.Enabled = False
            BtnUPTo1000.Enabled = False

            Me.m_penna_bordo_sp1 = System.Drawing.Pens.LightGray
            Me.m_penna_bordo_sp2 = m_penna_bordo_sp2_grigia
            Me.BtnAvToBack.Visible = False
            Me.BtnAvToLay.Visible = False
            Me.BtnBancaATBp1.Visible = False
            Me.BtnPuntaATLm1.Visible = False
            Me.BtnCashOut.Visible = False
            Me.BtnCashoutAv.Visible = False


            ' The win button is disabled before AggPulsanteVincita runs, so that routine sees the
            ' suspended state.
            BtnSeVince.Enabled = False
            AggPulsanteVincita()
            BtnCentraLadder.Enabled = False
            Me.PicGrid.Invalidate()
            ' Clears primodisegnopostrading while the market is suspended.
            primodisegnopostrading = False

            ' Fixed markers: -1 for total matched, -1000000 for WOM and cash-out.
            totalMatchedRappresentato = -1

            WOMrappresentato = -1000000
            CASHOUTrappresentato = -1000000
            ' Repaints the automation and header areas after the markers are reset.
            Me.Pic_Automazione.Invalidate()
            Me.picIntestazione.Invalidate()
            tmrAutoCentraL.Stop()
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Applies the closed layout, disables the multi-bet tools, hides the in-play label and marks
    ''' the close time in the closed colour.
    ''' </summary>
    Private Sub EventoMercatoDivieneChiuso(ByRef sender As Object, ByVal dastatoprec As Boolean) Handles BL_BTmercato.DivieneChiuso
        Try
            SetChiuso()
            TSB_Dutching.Enabled = False
            TSB_ScommMulti.Enabled = False
            Me.TSL_InPlay.Visible = False
            Me.FormsPlot1.Plot.AddVerticalLine(Now().ToOADate, BTOptions.Colori.COLOREMERCATOCHIUSO, 1.0#, ScottPlot.LineStyle.Dash)
            Me.FormsPlot2.Plot.AddVerticalLine(Now().ToOADate, BTOptions.Colori.COLOREMERCATOCHIUSO, 1.0#, ScottPlot.LineStyle.Dash)
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Goes further than SetSospeso. It also stops TimerGraficoBF, disables bet deletion, and hides
    ''' and locks the stake panel and its menu item.
    ''' </summary>
    Public Sub SetChiuso()
        Try
            Me.BtnDOWN.Enabled = False
            Me.BtnUP.Enabled = False
            Me.BtnDOWN_To1.Enabled = False
            Me.BtnUPTo1000.Enabled = False
            Me.TimerGraficoBF.Stop()

            Me.m_penna_bordo_sp1 = System.Drawing.Pens.LightGray
            Me.m_penna_bordo_sp2 = m_penna_bordo_sp2_grigia
            Me.BtnCashOut.Visible = False
            Me.BtnCashoutAv.Visible = False
            Me.BtnAvToBack.Visible = False
            Me.BtnAvToLay.Visible = False
            Me.BtnBancaATBp1.Visible = False
            Me.BtnPuntaATLm1.Visible = False

            ' The win button is enabled here and then hidden further down, so it stays unreachable
            ' after close.
            BtnSeVince.Enabled = True
            BtnCentraLadder.Enabled = False
            BtnDelScomm.Enabled = False
            PanelStake.Visible = False
            PulsantiStakeTSMI.Checked = False
            PulsantiStakeTSMI.Enabled = False
            Me.PicGrid.Invalidate()
            Me.Pic_Automazione.Invalidate()
            BtnSeVince.Visible = False
            ' Final results are shown only when the market reports that its final P&L has been
            ' read.
            If BL_BTmercato.LettiPLFinali Then
                ImpostaRisultatiLordiFinali()
            End If
            ' Forces a resize after panels and buttons are hidden, so the layout is recomputed.
            ForzaResize()
            Me.picIntestazione.Invalidate()
            tmrAutoCentraL.Stop()
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Converts the screen mouse position to PicGrid client coordinates and tests it against the
    ''' grid's client rectangle. Any exception returns False.
    ''' </summary>
    Public Function MouseIsOverGrid() As Boolean
        Dim OverGrid As Boolean
        Try
            OverGrid = PicGrid.ClientRectangle.Contains(PicGrid.PointToClient(MousePosition))
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            OverGrid = False
        End Try
        Return OverGrid
    End Function

    Public Function getLarghezzaTot() As Integer
        Try
            ' Total width is the chart space, plus the cell columns, plus a 5-pixel gap, plus the
            ' book-map bar, plus 2. For example, 200 + 50*6 + 5 + 10 + 2 = 517. Any exception
            ' returns 0.
            Return m_QuestoSpazioGrafico + LARGHEZZACELLA * NUMEROCOLONNE + 5 + LARGHEZZABARRAMAPPABOOK + 2
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim msg As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

End Class
