' Handles the market window's toolbar and tab interactions: the total automatic cash-out button,
' the details and chart windows, order and sound reactions to market bet events, right-click
' toggling of strategy executors, and dragging the selected tab out into a floating frmDetached
' window. Tab detaching spans several handlers. MouseDown records the start point, MouseMove
' starts DoDragDrop once the pointer has moved far enough, and QueryContinueDrag calls
' StaccaPagina when the button is released. StaccaPagina moves the TabPage into the new window and
' sets the matching *_staccata flag, which records which pages are currently detached.
Imports System.Drawing.Drawing2D
Imports System.Runtime.ExceptionServices
Imports BetfairNG.ESAClient.Protocol
Imports SyriRen.ExcelTrading
Imports MailKit.Net.Pop3
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Web.WebView2.Core
Imports ScottPlot.Styles
Imports ScottPlot.WinForms
Imports ScottPlot.WinForms.FormsPlot
Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs SetCashOutAutomaticoTot first, then reads cashoutAutoTOT_ON, so the button colour
    ''' reflects the state that call leaves. When the mode is on, the button turns dark blue in the
    ''' dark theme or light yellow otherwise; when off, it takes the theme's button background.
    ''' </summary>
    Public Sub ClickCashOutDX()
        Try
            m_btmercato.SetCashOutAutomaticoTot()


            If m_btmercato.cashoutAutoTOT_ON Then

                If GLOB_ISTEMASCURO Then
                    TS_BTN_Cashout.BackColor = Color.DarkBlue
                Else

                    TS_BTN_Cashout.BackColor = Color.LightYellow
                End If
            Else
                TS_BTN_Cashout.BackColor = temaSelezionato.buttonBG
            End If

            ' The null-conditional call skips the notification when no timer form exists.
            myfrmTimer?.VariatoStatoCOutAuto()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Builds the details list once, bound to this market, this form and FRMMKT_ideventoRIS; later
    ''' clicks reuse that instance.
    ''' </summary>
    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            If myfrmDettagli Is Nothing Then
                myfrmDettagli = New frmGenericList(m_RicevitoreRis)
                With myfrmDettagli
                    .SetdatiMercato(m_btmercato, Me, FRMMKT_ideventoRIS)
                    .Show()
                    ' A WindowState of 0 is FormWindowState.Normal, which restores a minimized
                    ' window before it is brought to front.
                    .WindowState = 0
                    .BringToFront()
                End With
            Else
                With myfrmDettagli
                    .Show()
                    .WindowState = 0
                    .BringToFront()
                End With
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Either percentage label opens the chart, creating and binding it to the market only on first
    ''' use.
    ''' </summary>
    Private Sub TSL_P_DoubleClick(sender As Object, e As EventArgs) Handles lblPercPunta.DoubleClick, lblPercBanca.DoubleClick
        Try
            If Me.myfrmchart Is Nothing Then

                Me.myfrmchart = New frmChart

                With Me.myfrmchart
                    .Text = m_btmercato.getTitoloMercato(False)
                    .SetDatiMercato(m_btmercato)
                    ' Clicking this menu item programmatically selects the back/lay percentage
                    ' view, and the reused chart repeats it so that view is shown again each time.
                    .PercentualePuntaBancaDelBook2ToolStripMenuItem.PerformClick()

                    .Show()
                    .WindowState = 0
                    .BringToFront()

                End With

            Else
                With Me.myfrmchart
                    .PercentualePuntaBancaDelBook2ToolStripMenuItem.PerformClick()

                    .Show()
                    .WindowState = 0
                    .BringToFront()

                End With
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Every change to the market's bets refreshes the order list, the cases and the pending list.
    ''' </summary>
    Private Sub m_btmercato_EventoCambiateScommesseMercato() Handles m_btmercato.EventoCambiateScommesseMercato
        Try

            CompilaLVOrdini(False)
            AggiornaCasiSVSP(False)
            CompilaLVPending()
            ' The three counters come from the runner at index 0: unmatched, partially matched and
            ' fully matched bets.
            With m_btmercato.BTRunner(0)
                lblScommesseA.Text = .NroScNonAbbinate.ToString
                lblScommesseP.Text = .NroScAbbinateParzialmente.ToString
                lblScommesseE.Text = .NroScAbbinateTotalmente.ToString
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pending stop-loss changes need only the pending list redrawn.
    ''' </summary>
    Private Sub m_btmercato_EventoVariatiPendingSLMercato(ByRef sender As Object) Handles m_btmercato.EventoVariatiPendingSLMercato
        CompilaLVPending()
    End Sub
    Private Sub m_btmercato_OrdineCompletamenteAbbinato(ByRef sender As Object, idscommessa As String, quantitaeseguita As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean) Handles m_btmercato.OrdineCompletamenteAbbinato
        Try

            ' Four gates must all pass before a sound plays: sounds enabled, this sound's option
            ' on, more than 5 seconds since dataCAMBIOSIMULAZIONE, and more than 3 seconds since
            ' the window opened.
            If GLOB_DisabilitaSuoni = False Then
                If BTOptions.Suoni.Suono1_matched_MKT Then
                    'è il primo caricamento mercato?
                    If DateAndTime.DateDiff(DateInterval.Second, dataCAMBIOSIMULAZIONE, Now) > 5 Then
                        'sono passati più di 2 ( o 3) secondi dalla apertura della finestra mercato?

                        If (Now - m_dataAperturaFinestra).TotalSeconds > 3 Then
                            ' The configured path has its [APPLICATION]\ and [PROGRAMDATA]\
                            ' prefixes replaced by the startup folder and the common files folder.
                            ' The same expression is built again for playback.
                            If IO.File.Exists(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                                ' Playback is skipped when GiaSuonatoEvento reports the ABBTOT key
                                ' as already played within the 1000 window. Otherwise the key is
                                ' recorded first and the file plays asynchronously, so the market
                                ' thread is not held.
                                If GiaSuonatoEvento("0", "ABBTOT", 1000) = False Then
                                    addRegistroSuoni("0", "ABBTOT")
                                    PlayWavAsync(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors the full-match handler with its own option, FileWav8 and the ABBPARZ key, so full
    ''' and partial matches are throttled independently.
    ''' </summary>
    Private Sub m_btmercato_OrdineParzialmenteAbbinato(ByRef sender As Object, idscommessa As String, quantitaeseguita As Decimal, quantitarimanente As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean) Handles m_btmercato.OrdineParzialmenteAbbinato
        Try

            If GLOB_DisabilitaSuoni = False Then
                If BTOptions.Suoni.Suono8_partmatched_MKT Then
                    'è il primo caricamento mercato?
                    If DateAndTime.DateDiff(DateInterval.Second, dataCAMBIOSIMULAZIONE, Now) > 5 Then
                        'sono passati più di 2 ( o 3) secondi dalla apertura della finestra mercato?

                        If (Now - m_dataAperturaFinestra).TotalSeconds > 3 Then
                            If IO.File.Exists(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                                If GiaSuonatoEvento("0", "ABBPARZ", 1000) = False Then
                                    addRegistroSuoni("0", "ABBPARZ")
                                    PlayWavAsync(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only the right button acts. A strategy button's Tag is 1-based, so Tag 3 selects executor
    ''' index 2. An inactive executor is switched on; an active one is cleared by assigning Nothing
    ''' through the indexer. Nothing happens when no executor exists.
    ''' </summary>
    Private Sub TSB_AutomazioneMKT_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TSB_Strat1.MouseDown, TSB_Strat2.MouseDown, TSB_Strat3.MouseDown, TSB_Strat4.MouseDown, TSB_Strat5.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                If Not m_btmercato.EsecutoriStrategia(sender.tag - 1)(True) Is Nothing Then
                    If Not m_btmercato.EsecutoriStrategia(sender.tag - 1).StatoStrategia Then
                        m_btmercato.EsecutoriStrategia(sender.tag - 1).StatoStrategia = True
                    Else
                        m_btmercato.EsecutoriStrategia(sender.tag - 1)(True) = Nothing
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Creates a floating window for whichever tab is selected. Each tab type sets its kind, icon
    ''' and detached flag; the grid and Traderscopio tabs also get minimum sizes.
    ''' </summary>
    Private Sub StaccaPagina()
        Try
            Dim fc As New frmDetached
            fc.rifFRMMercato = Me
            fc.chkONTOP.Visible = True

            Dim maxlarghezza = 0
            If TabControl1.SelectedTab Is TP_LogEventi Then
                fc.tipo = tipoFinestraStaccata.tab_log
                fc.Icon = IconaDaImmagine(imlPages.Images("LOG"))
                tabLog_staccata = True
            ElseIf TabControl1.SelectedTab Is TP_Griglia Then
                fc.tipo = tipoFinestraStaccata.tab_griglia
                fc.Icon = IconaDaImmagine(imlPages.Images("GRID"))
                fc.MinimumSize = New Size(300, 250)
                tabGrid_staccata = True
            ElseIf TabControl1.SelectedTab Is TP_Scommesse Then
                fc.tipo = tipoFinestraStaccata.tab_casi
                fc.Icon = IconaDaImmagine(imlPages.Images("SCOMMESSE"))
                tabCasi_staccata = True
            ElseIf TabControl1.SelectedTab Is TP_Stats Then
                fc.tipo = tipoFinestraStaccata.tab_statistiche
                fc.Icon = IconaDaImmagine(imlPages.Images("STATS"))
                tabStat_staccata = True
            ElseIf TabControl1.SelectedTab Is TP_InAttesa Then
                fc.tipo = tipoFinestraStaccata.tab_inattesa
                fc.Icon = IconaDaImmagine(imlPages.Images("INATTESA"))
                tabInAttesa_staccata = True
            ElseIf TabControl1.SelectedTab Is TP_Ladder Then
                fc.tipo = tipoFinestraStaccata.tab_ladder
                fc.Icon = IconaDaImmagine(imlPages.Images("LADDER"))
                ' Ladder width adds 30 to each ladder column. For example, columns of 200 and 220
                ' give 230 + 250 = 480.
                For i = 0 To m_numeroladders - 1
                    maxlarghezza = maxlarghezza + (TableLayoutPanel_Ladders.GetColumnWidths(i) + 30)
                Next

                tabLadder_staccata = True
                ' The ladder window is also kept in m_rifFRMLadderstaccata, unlike the other tabs.
                m_rifFRMLadderstaccata = fc
            ElseIf TabControl1.SelectedTab Is TP_Predictor Then
                fc.tipo = tipoFinestraStaccata.tab_predictor
                fc.Icon = IconaDaImmagine(imlPages.Images("PREDICTOR"))
                tabPredictor_staccata = True
            ElseIf TabControl1.SelectedTab Is TP_EqPrices Then
                fc.tipo = tipoFinestraStaccata.tab_quoteEQ
                fc.Icon = IconaDaImmagine(imlPages.Images("EQUIVALENTI"))
                tabQE_staccata = True
            ElseIf TabControl1.SelectedTab Is TP_ValoriMemorizzati Then
                fc.tipo = tipoFinestraStaccata.tab_storedvalues
                fc.Icon = IconaDaImmagine(imlPages.Images("STORED"))
                tabVM_staccata = True
            ElseIf TabControl1.SelectedTab Is TP_Traderscopio Then
                fc.tipo = tipoFinestraStaccata.tab_traderscopio
                fc.Icon = IconaDaImmagine(imlPages.Images("TRADERSCOPIO"))
                tabTS_staccata = True
                fc.MinimumSize = New Size(600, 400)
            End If

            fc.StartPosition = FormStartPosition.Manual
            fc.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
            fc.ControlBox = True
            ' The window opens just up and left of the cursor; the ladder and grid cases below
            ' override this position.
            fc.Location = New Point(Control.MousePosition.X - 100, Control.MousePosition.Y - 50)
            fc.Text = m_btmercato.getTitoloMercato(False)

            fc.TabControl1.Dock = DockStyle.Fill
            With fc.TabControl1.TabPages
                ' Adding the selected TabPage to the new window's TabControl removes it from
                ' TabControl1, because a WinForms control has a single parent.
                .Add(TabControl1.SelectedTab)
            End With
            If fc.tipo = tipoFinestraStaccata.tab_ladder Then
                fc.Width = maxlarghezza
                ' Aligns the ladder window's right edge with the primary screen's working area.
                ' With a working width of 1920 and maxlarghezza 480, its left edge is at 1440.
                fc.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - (maxlarghezza), Control.MousePosition.Y - 50)
            ElseIf fc.tipo = tipoFinestraStaccata.tab_statistiche Then
                fc.Width = 600

            ElseIf fc.tipo = tipoFinestraStaccata.tab_griglia Then
                ' The starting height is the grid's column header offset plus the tab strip, plus
                ' the window's non-client height (Height minus ClientSize.Height), so later
                ' additions size the client area.
                Dim nuovaaltezzaGriglia = ((griglia.Top + griglia.ColumnHeadersHeight) + TabControl1.Top + TabControl1.ItemSize.Height + fc.Height) - fc.ClientSize.Height
                For Each dr As DataGridViewRow In griglia.Rows

                    ' Only visible rows count toward the height, so hidden runners do not enlarge
                    ' the window.
                    If dr.Visible Then
                        Dim dv As New DataGridViewRow
                        dv = dr.Clone

                        nuovaaltezzaGriglia = nuovaaltezzaGriglia + dv.Height
                    End If
                Next
                If BTOptions.TradingGrid.PulsStake Then
                    nuovaaltezzaGriglia += PanelStakeGriglia.Height
                End If
                If TS_HiddenRunners.Visible Then
                    nuovaaltezzaGriglia += TS_HiddenRunners.Height
                End If
                ' A fixed 36 pixels is added after the optional stake panel and hidden-runner
                ' strip.
                nuovaaltezzaGriglia += 36
                Dim maxlarghezzaGriglia As Integer = STAT_larghezzavalori
                ' Width is STAT_larghezzavalori plus every column's width, whether or not the
                ' column is visible.
                For Each col As DataGridViewColumn In griglia.Columns
                    maxlarghezzaGriglia += col.Width
                Next
                ' Width is capped at the screen width minus 50. For example, a total of 1000 stays
                ' 1000 on a 1920 screen but becomes 950 on a 1000 screen. Left is then set to 50.
                fc.Size = New Size(Math.Min(maxlarghezzaGriglia, Screen.PrimaryScreen.Bounds.Width - 50), nuovaaltezzaGriglia)
                fc.Left = 50
            Else
                ' Other tabs take the size of the main tab control.
                fc.Size = TabControl1.Size
            End If
            fc.TabControl1.Visible = True
            fc.TopMost = True
            fc.Show()
            fc.Refresh()


        Catch ex As Exception

        End Try
    End Sub
    Private Sub TabControl1_QueryContinueDrag(sender As Object, e As QueryContinueDragEventArgs) Handles TabControl1.QueryContinueDrag
        Try
            ' This fires repeatedly during DoDragDrop. Once the left button is no longer held, the
            ' drag is cancelled and the page is detached, wherever the pointer was released.
            If Control.MouseButtons <> MouseButtons.Left Then
                e.Action = DragAction.Cancel
                StaccaPagina()
            Else
                e.Action = DragAction.Continue
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Turns off the standard drag-and-drop cursors for the tab drag.
    ''' </summary>
    Private Sub TabControl1_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles TabControl1.GiveFeedback
        e.UseDefaultCursors = False
    End Sub

    Private Sub TabControl1_MouseMove(sender As Object, e As MouseEventArgs) Handles TabControl1.MouseMove
        Try
            If e.Button = MouseButtons.Left Then
                ' The drag starts only after the pointer moves more than Detach_Offset pixels on
                ' either axis from the press point, so ordinary tab clicks do not detach pages.
                If System.Math.Abs(Detach_StartPosition.X - e.X) > Detach_Offset OrElse
            System.Math.Abs(Detach_StartPosition.Y - e.Y) > Detach_Offset Then

                    TabControl1.DoDragDrop(sender, DragDropEffects.Move)
                    ' DoDragDrop returns only when the drag ends, so the start point is reset
                    ' afterwards; assigning Nothing to the Point gives (0,0).
                    Detach_StartPosition = Nothing
                End If
            Else
                Detach_StartPosition = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A left press stores the origin for the drag threshold. A right press opens the visibility
    ''' menu at the screen cursor position.
    ''' </summary>
    Private Sub TabControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles TabControl1.MouseDown

        Try

            If e.Button = MouseButtons.Left Then

                Detach_StartPosition = e.Location
            ElseIf e.Button = MouseButtons.Right Then

                ContextMenuVisibilita.Show(Control.MousePosition)
            End If
        Catch ex As Exception
        End Try

    End Sub


End Class
