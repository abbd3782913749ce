' Lays out the market window's controls top to bottom according to the display mode in
' modo_FinMercato and the checked state of the bar menu items. RiposizionaControlliForm keeps a
' running vertical offset that starts just below PanelTitolo. It places each visible strip in turn
' and adds that strip's height, then sizes the trading split, the grid or the single-view control
' to fill the space left. The Resize handler adjusts window state and border style before calling
' it. RiposizionaControlliForm in turn calls riposiziona_lblNomeEventoOrario to place the event
' label after the tab headers.
Imports System.Windows.Forms
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Enums
Imports Betfair.ESAClient.Facade
Imports Betfair.ESAClient.Betting
Imports Betfair.ESAClient.Streaming

Imports Betfair.ESAClient.Orders
Imports SyriRen.modMain
Imports System.Security.Cryptography
Imports System.Web

''' <summary>
''' Rappresenta una finestra di Mercato, contenente griglia PULSANTI e Ladder
''' </summary>
''' <remarks></remarks>
Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form



    'agg.25.05.2022

    Public Sub RiposizionaControlliForm()
        '---------------------------------------


        If m_caricamento Then Return


        ' SuspendLayout holds back relayout while many bounds change one after another, and
        ' ResumeLayout near the end applies them in one pass.
        Try
            Me.SuspendLayout()
            '------------------------------------
            ' RIPOSIZIONAMENTI VARI
            '----------------------------------------

            '---SCOMMESSE:
            lblRisultato.Top = 2

            ' The trading split and the in-play label exist only in normale mode; the other modes
            ' show a single control instead.
            SplitTrading.Visible = modo_FinMercato = modoFinMercato.normale
            lblInGioco.Visible = modo_FinMercato = modoFinMercato.normale
            ' With no market book the three bet labels are hidden. Otherwise they show only in
            ' normale, sologriglia or solotraderscopio mode, and only while the market status is
            ' not CLOSED.
            If m_btmercato.btMarketbook Is Nothing Then
                lblScommesseA.Visible = False
                lblScommesseE.Visible = False
                lblScommesseP.Visible = False
            Else
                lblScommesseA.Visible = (modo_FinMercato = modoFinMercato.normale Or modo_FinMercato = modoFinMercato.sologriglia Or modo_FinMercato = modoFinMercato.solotraderscopio) And m_btmercato.btMarketbook.status <> MarketStatus.CLOSED
                lblScommesseE.Visible = (modo_FinMercato = modoFinMercato.normale Or modo_FinMercato = modoFinMercato.sologriglia Or modo_FinMercato = modoFinMercato.solotraderscopio) And m_btmercato.btMarketbook.status <> MarketStatus.CLOSED
                lblScommesseP.Visible = (modo_FinMercato = modoFinMercato.normale Or modo_FinMercato = modoFinMercato.sologriglia Or modo_FinMercato = modoFinMercato.solotraderscopio) And m_btmercato.btMarketbook.status <> MarketStatus.CLOSED
            End If

            ' posYProssimoControllo is the top for the next stacked control, so the order of the
            ' blocks below sets the on-screen order. Example: PanelTitolo at Top 0 with Height 30
            ' gives 32, and a 25 px toolbar moves it to 57.
            Dim posYProssimoControllo As Integer = PanelTitolo.Top + 2 + PanelTitolo.Height


            ' The status strip follows its menu item in every mode, but it is positioned only in
            ' the normale branch further down.
            StatusStrip1.Visible = BarraDiStatoTSMI.Checked
            If BarraPulsantiTSMI.Checked Then
                ToolStrip1.Location = New Point(4, posYProssimoControllo)
                ToolStrip1.Width = PanelTitolo.Width
                ToolStrip1.Visible = True
                posYProssimoControllo += ToolStrip1.Height
            Else
                ToolStrip1.Visible = False
            End If


            ' The time bar can appear only in normale mode; any other mode hides it along with the
            ' probability and score panels.
            If modo_FinMercato = modoFinMercato.normale Then
                If BarraTempoTSMI.Checked Then
                    TimeBar1.Visible = True
                    TimeBar1.Top = posYProssimoControllo
                    TimeBar1.Left = 4
                    TimeBar1.Width = PanelTitolo.Width
                    posYProssimoControllo += TimeBar1.Height
                Else
                    TimeBar1.Visible = False
                End If
                SplitTrading.Left = 4
                SplitTrading.Width = PanelTitolo.Width
            Else
                TimeBar1.Visible = False
                PanelProb.Visible = False
                PanelScore.Visible = False
            End If


            If modo_FinMercato = modoFinMercato.normale Or modo_FinMercato = modoFinMercato.sologriglia Or modo_FinMercato = modoFinMercato.solotraderscopio Then
                ' picSegnale sits 6 px left of the bet labels in the modes where they can show,
                ' and 6 px left of BtnPreferiti otherwise.
                picSegnale.Left = lblScommesseA.Left - picSegnale.Width - 6
            Else
                picSegnale.Left = BtnPreferiti.Left - picSegnale.Width - 6
            End If


            If modo_FinMercato = modoFinMercato.normale Then
                ' The status strip is pinned 4 px above the bottom of the client area and matches
                ' the title width.
                StatusStrip1.Location = New Point(4, Me.ClientRectangle.Height - StatusStrip1.Height - 4)
                StatusStrip1.Width = PanelTitolo.Width

                '---------------------------
                ' PANEL RISULTATI + PROBABILITA
                '----------------------------------------

                If Not m_panelscore Is Nothing Then
                    m_panelscore.Visible = BarraRisultatoTSMI.Checked
                    If BarraRisultatoTSMI.Checked Then
                        m_panelscore.Location = New Point(4, posYProssimoControllo)
                        m_panelscore.Width = PanelTitolo.Width
                        ' The width left for the labels is the panel width minus 6 px plus the
                        ' width of each visible team picture. lblRisultato takes 8/12 of it and
                        ' lblTempoTrascorso 2/12, leaving 2/12 for lblInfo. Example: 600 px with
                        ' two visible 30 px pictures gives 528, so the result is 352 and the time
                        ' 88, which picks the 10 pt font.
                        Dim LarghezzaDisponibile As Integer = m_panelscore.Width
                        If pichome.Visible Then LarghezzaDisponibile = LarghezzaDisponibile - (6 + pichome.Width)
                        If picaway.Visible Then LarghezzaDisponibile = LarghezzaDisponibile - (6 + picaway.Width)
                        lblRisultato.Width = CInt(Fix(LarghezzaDisponibile * 8 / 12))

                        Dim altezzatext As Integer

                        With lblTempoTrascorso
                            .Top = 2
                            .Width = CInt(Fix(LarghezzaDisponibile * 2 / 12))
                            .Height = m_panelscore.Height - 3
                            ' Font size follows the label width: under 100 px uses 10 pt, under
                            ' 200 px uses 14 pt, otherwise 16 pt. A new Font is created only when
                            ' the size or style changes.
                            Dim dimensioneFont As Single
                            If .Width < 100 Then
                                dimensioneFont = 10
                            ElseIf .Width < 200 Then
                                dimensioneFont = 14
                            Else
                                dimensioneFont = 16
                            End If
                            If .Font.Size <> dimensioneFont OrElse .Font.Style <> FontStyle.Bold Then
                                ' A control with no font of its own returns its parent's Font
                                ' object, so the old font is disposed only when it is not the
                                ' parent's; otherwise the parent would be left holding a disposed
                                ' font.
                                Dim vecchioFont As Font = .Font
                                .Font = New Font(vecchioFont.FontFamily, dimensioneFont, FontStyle.Bold)
                                If .Parent Is Nothing OrElse Not vecchioFont Is .Parent.Font Then
                                    vecchioFont.Dispose()
                                End If
                            End If
                        End With
                        ' STADIO
                        If m_nomestadio.Length > 0 Then
                            lblInfo.Visible = True
                            lblInfo.Top = lblTempoTrascorso.Top
                            lblInfo.Width = CInt(Fix(LarghezzaDisponibile * 2 / 12))
                            lblInfo.Height = lblTempoTrascorso.Height
                        Else
                            lblInfo.Visible = False
                            lblRisultato.Width = CInt(Fix(LarghezzaDisponibile * 10 / 12))
                        End If

                        ' Horizontal order is time label, home picture, result, away picture, info
                        ' label, with 3 px between neighbours. A hidden picture is skipped, so the
                        ' next item follows the previous one directly.
                        If pichome.Visible Then
                            pichome.Left = lblTempoTrascorso.Left + lblTempoTrascorso.Width + 3
                            lblRisultato.Left = pichome.Left + pichome.Width + 3
                        Else
                            lblRisultato.Left = lblTempoTrascorso.Left + lblTempoTrascorso.Width + 3
                        End If
                        ' When the possession label is shown it sits along the bottom of the score
                        ' panel under lblRisultato, and the result label shrinks to make room.
                        If lblPossesso.Visible Then
                            lblPossesso.Top = m_panelscore.Height - lblPossesso.Height
                            lblPossesso.Width = lblRisultato.Width
                            lblPossesso.Left = lblRisultato.Left
                            lblRisultato.Height = m_panelscore.Height - lblPossesso.Height - 2
                        Else
                            lblRisultato.Height = m_panelscore.Height - 4
                        End If
                        If picaway.Visible = True Then
                            picaway.Left = lblRisultato.Left + lblRisultato.Width + 3
                            If m_nomestadio.Length > 0 Then
                                lblInfo.Left = picaway.Left + picaway.Width + 3
                            End If

                        Else
                            If m_nomestadio.Length > 0 Then
                                lblInfo.Left = lblRisultato.Left + lblRisultato.Width + 3
                            End If

                        End If
                        If m_nomestadio.Length > 0 Then
                            lblInfo.Invalidate()
                        End If

                        '**************---TEXT BY HANDICAP---*****************
                        posYProssimoControllo += m_panelscore.Height + 2

                        altezzatext = lblRisultato.Height - 4
                        lblScore.Height = altezzatext
                        lblhome.Height = altezzatext
                        lblAway.Height = altezzatext

                        ' The score label is centred over lblRisultato, and the home and away
                        ' labels split the rest evenly, less 2 px each. Example: result 352 wide
                        ' and score 40 gives a side width of 154. Home ends flush at the score's
                        ' left edge, and away starts at its right edge.
                        lblScore.Location = New Point(
                            lblRisultato.Left + (lblRisultato.Width - lblScore.Width) / 2,
                                                      lblRisultato.Top + 2)
                        lblhome.Width = (lblRisultato.Width - lblScore.Width) / 2 - 2
                        lblAway.Width = lblhome.Width
                        lblhome.Location = New Point(lblScore.Left - lblhome.Width, lblRisultato.Top + 2)
                        lblAway.Location = New Point(lblScore.Left + lblScore.Width, lblRisultato.Top + 2)
                    End If
                End If

                ' In the probability bar btnCompetizione stays at the left and the two percentage
                ' labels stack beside it at half its height. ProbBar1 stretches up to
                ' BtnTipoMercato at the right edge. Example: panel 600, button 80, labels 50, type
                ' button 60 puts ProbBar1 at 135 with width 403.
                PanelProb.Visible = BarraProbabilitàTSMI.Checked
                If BarraProbabilitàTSMI.Checked Then
                    PanelProb.Width = PanelTitolo.Width
                    PanelProb.Location = New Point(4, posYProssimoControllo)
                    btnCompetizione.Left = 0
                    lblPercPunta.Location = New Point(btnCompetizione.Left + btnCompetizione.Width + 2, btnCompetizione.Top)
                    lblPercPunta.Height = btnCompetizione.Height / 2
                    lblPercBanca.Location = New Point(lblPercPunta.Left, lblPercPunta.Top + lblPercPunta.Height)
                    lblPercBanca.Height = lblPercPunta.Height
                    ProbBar1.Top = btnCompetizione.Top
                    ProbBar1.Left = lblPercPunta.Left + lblPercPunta.Width + 3
                    ProbBar1.Width = PanelProb.Width - ProbBar1.Left - BtnTipoMercato.Width - 2
                    ProbBar1.Height = btnCompetizione.Height
                    BtnTipoMercato.Location = New Point(PanelProb.Width - BtnTipoMercato.Width, btnCompetizione.Top)
                    BtnTipoMercato.Height = btnCompetizione.Height
                    posYProssimoControllo += PanelProb.Height + 2
                End If
            ElseIf Not m_panelscore Is Nothing Then
                ' Outside normale mode the score panel is hidden but still kept.
                m_panelscore.Visible = False
            End If


            'PANELRACETIME--------------------------------------
            If PanelRaceTime.Visible Then
                PanelRaceTime.Top = posYProssimoControllo
                PanelRaceTime.Left = 5
                PanelRaceTime.Width = PanelTitolo.Width - 2
                posYProssimoControllo += PanelRaceTime.Height + 2

                SplitTrading.Top = posYProssimoControllo
            Else
                SplitTrading.Top = posYProssimoControllo
            End If

            ' The split fills down to 4 px above the status strip when the strip is enabled, or 4
            ' px above the client bottom otherwise.
            If modo_FinMercato = modoFinMercato.normale Then
                If BarraDiStatoTSMI.Checked Then
                    SplitTrading.Height = Me.ClientRectangle.Height - SplitTrading.Top - StatusStrip1.Height - 4
                Else
                    SplitTrading.Height = Me.ClientRectangle.Height - SplitTrading.Top - 4
                End If
                lblNomeEventoOrario.Top = TabControl1.Top + 4

            End If

            ' The grid gives up height for the stake panel when the PulsStake option is on and for
            ' the hidden-runners strip when it is visible. That strip is then placed directly
            ' under the grid.
            Dim altezzaHiddenRunners As Integer = 0
            If TS_HiddenRunners.Visible Then
                altezzaHiddenRunners = TS_HiddenRunners.Height
            End If

            'GRIGLIA:-------------------------------------------

            If modOpzioni.BTOptions.TradingGrid.PulsStake Then
                griglia.Height = PanelGriglia.Height - PanelStakeGriglia.Height - griglia.Top - 2 - altezzaHiddenRunners
            Else
                griglia.Height = PanelGriglia.Height - 6 - griglia.Top - altezzaHiddenRunners
            End If

            If TS_HiddenRunners.Visible Then
                TS_HiddenRunners.Top = griglia.Top + griglia.Height
            End If

            ' The in-play label is right-aligned 9 px from the client edge, level with the tab
            ' headers.
            lblInGioco.Location = New Point(Me.ClientSize.Width - lblInGioco.Width - 4 - 5, TabControl1.Top + 4)


            ' The event label shows only when its right edge stays left of the in-play label;
            ' riposiziona_lblNomeEventoOrario then recomputes its position and visibility.
            lblNomeEventoOrario.Visible = lblInGioco.Left > lblNomeEventoOrario.Left + lblNomeEventoOrario.Width And (modo_FinMercato = modoFinMercato.normale)

            riposiziona_lblNomeEventoOrario()

            If ProbBar1.Visible Then ProbBar1.Invalidate()
            If PanelRaceTime.Visible Then PanelRaceTime.Invalidate()

            If GLOB_ISTEMASCURO AndAlso (Me.lvOrdini.Visible Or Me.lvordinistaccata) Then
                forzaRidisegnoOltreHeader(Me.lvOrdini)
            End If

            ' When the Ladder tab is current, the first ladder is selected; the count check skips
            ' this for an empty list.
            If modo_FinMercato = modoFinMercato.normale AndAlso TabControl1.SelectedTab Is TP_Ladder Then
                If Not listaladders Is Nothing AndAlso listaladders.Count > 0 Then
                    listaladders.First.Select()

                End If
            End If

            ' RESET:

            If modo_FinMercato = modoFinMercato.sololadder Then
                With listaladders.First
                    .Dock = DockStyle.None
                    .Left = 3
                    .Top = posYProssimoControllo
                    If (BarraDiStatoTSMI.Checked) Then
                        .Height = Me.ClientRectangle.Height - posYProssimoControllo - 4 - StatusStrip1.Height - 4
                    Else
                        .Height = Me.ClientRectangle.Height - posYProssimoControllo - 4
                    End If
                    .Width = Me.ClientRectangle.Width - 6

                    .Anchor = AnchorStyles.Left Or
                            AnchorStyles.Right Or
                            AnchorStyles.Bottom Or
                            AnchorStyles.Top
                End With
            ElseIf modo_FinMercato = modoFinMercato.sologriglia Then
                With PanelGriglia
                    .Dock = DockStyle.None
                    .Left = 3
                    .Top = posYProssimoControllo
                    If (BarraDiStatoTSMI.Checked) Then
                        .Height = Me.ClientRectangle.Height - posYProssimoControllo - 4 - StatusStrip1.Height - 4
                    Else
                        .Height = Me.ClientRectangle.Height - posYProssimoControllo - 4
                    End If
                    .Width = Me.ClientRectangle.Width - 8

                    .Anchor = AnchorStyles.Left Or
                            AnchorStyles.Right Or
                            AnchorStyles.Bottom Or
                            AnchorStyles.Top
                End With

            ElseIf modo_FinMercato = modoFinMercato.solotraderscopio Then
                With CtlTraderscopio1
                    .Dock = DockStyle.None
                    .Left = 3
                    .Top = posYProssimoControllo
                    If (BarraDiStatoTSMI.Checked) Then
                        .Height = Me.ClientRectangle.Height - posYProssimoControllo - 4 - StatusStrip1.Height - 4
                    Else
                        .Height = Me.ClientRectangle.Height - posYProssimoControllo - 4
                    End If

                    .Width = Me.ClientRectangle.Width - 8

                    .Anchor = AnchorStyles.Left Or
                            AnchorStyles.Right Or
                            AnchorStyles.Bottom Or
                            AnchorStyles.Top
                End With
            ElseIf modo_FinMercato = modoFinMercato.normale Then

            End If
            'GRIGLIA:
            griglia.Width = PanelGriglia.ClientSize.Width - 6
            ' The window title stretches from its left edge up to the favourites button.
            lblWindowTitolo.Width = BtnPreferiti.Left - lblWindowTitolo.Left

            Me.ResumeLayout()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Resize handler: it does nothing while m_abilitaresize is False, otherwise it adjusts window
    ''' state and border style, then relays out the controls.
    ''' </summary>
    Private Sub frmMercato_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' 2022.09.04 v23.38
        Try

            If m_abilitaresize = False Then
                Return
            End If


            ' For a window with a parent going straight from minimized to maximized, the state is
            ' set to Normal and then back to Maximized. Each assignment raises Resize again. The
            ' nested calls run with m_lastFormState already past Minimized, so the condition fails
            ' and no further bounce happens.
            If Not Me.Parent Is Nothing AndAlso
                               (m_lastFormState = FormWindowState.Minimized And
                Me.WindowState = FormWindowState.Maximized) Then
                'Minimized -> Normal -> *** Maximized
                Me.WindowState = FormWindowState.Normal
                Me.WindowState = FormWindowState.Maximized
            End If

            ' The state is saved so the next resize can detect the minimized-to-maximized jump.
            m_lastFormState = Me.WindowState

            ' Normal and maximized windows get no border; in any other state the window has a
            ' sizable border.
            Select Case Me.WindowState
                Case FormWindowState.Normal, FormWindowState.Maximized
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                Case Else
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            End Select

            ' The maximize button image is refreshed before layout so it matches the new window
            ' state.
            UpdateBtnWindowMaxImage()

            RiposizionaControlliForm()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Places the event label 10 px after the combined width of all tab headers, and only in
    ''' normale mode. Example: headers 70, 80 and 90 wide put it at 250. A 300 px label then ends at
    ''' 550 and stays visible if lblInGioco starts at 600.
    ''' </summary>
    Public Sub riposiziona_lblNomeEventoOrario()
        Try

            If Me.modo_FinMercato <> modoFinMercato.normale Then Return

            Dim larghezzaTabs As Integer = 0
            For i = 0 To TabControl1.TabPages.Count - 1
                larghezzaTabs = larghezzaTabs + TabControl1.GetTabRect(i).Width
            Next
            lblNomeEventoOrario.Left = larghezzaTabs + 10
            lblNomeEventoOrario.Visible = lblInGioco.Left > lblNomeEventoOrario.Left + lblNomeEventoOrario.Width

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
