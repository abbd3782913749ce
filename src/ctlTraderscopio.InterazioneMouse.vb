' Turns mouse actions on the trading picture box into betting actions, and keeps its layout and
' toolbars in step with the market's state. Each runner occupies one horizontal row, and the
' ladder band runs from x = 225 for LCOL3 pixels. getXFromQuota maps a price to an x offset, and
' getQuotaFromPercX maps a fraction of the ladder back to a price, so the drawing and the hit
' testing agree. The Resize handler must run first, because it computes LCOL3 and XCOLONNA_STRAT,
' which the mouse handlers read. MouseMove records the hovered strategy slot and the previewed
' bet, and MouseDown acts on those values.
Imports System.Web
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Utils
Imports Newtonsoft.Json
Imports ScottPlot
Imports ScottPlot.Control
Imports ScottPlot.Control.EventProcessor
Imports ScottPlot.Plottable
Partial Public Class ctlTraderscopio
    Inherits System.Windows.Forms.UserControl


    '==================== TRADERSCOPIO ===================================

    'dimensioni e altezze zona traderscopio
    Private Const LCOL1 As Integer = 40
    ''' <summary>
    ''' Width of the second left column. A 5 px margin plus LCOL1 (40) plus LCOL2 (180) puts the
    ''' name zone at x 5..225 and the ladder start at x = 225, as the mouse handlers assume.
    ''' </summary>
    Private Const LCOL2 As Integer = 180

    '====================

    Private Function getXFromQuota(ByVal quota As Decimal) As Integer
        'interpretazione della coordinata X di un pixel come prezzo
        'se la quota è fuori range ritorna la coordinata del prezzo minimo/massimo
        Try
            ' Index 0 spaces prices by ladder row, while any other index spaces them by the
            ' inverse of the price. Both scales put a price equal to m_TS_QuotaLeader at 0, or at
            ' LCOL3 when TSB_Invert is checked.
            If TSCB_ScalaTraderscopio.SelectedIndex = 0 Then 'proporzionale pura

                ' The second argument is True only when RigaLadderMax equals 349. It is passed
                ' unchanged to every ladder lookup here and in getQuotaFromPercX, so both
                ' directions use the same ladder.
                Dim rigaquota As Integer = modLadder.getRigaQuota(m_TS_QuotaLeader, m_btmercato.RigaLadderMax = 349)
                If TSB_Invert.Checked Then
                    ' With the leader on row 100, the price on row 25 and LCOL3 = 400, the
                    ' inverted result is 400*25/100 = 100. The next branch gives 400*75/100 = 300,
                    ' the mirror image.
                    Return CInt((LCOL3 * modLadder.getRigaQuota(quota, m_btmercato.RigaLadderMax = 349)) / rigaquota)
                Else
                    Return CInt((LCOL3 * (rigaquota - modLadder.getRigaQuota(quota, m_btmercato.RigaLadderMax = 349))) / rigaquota)
                End If
            Else 'proporzionale inverso

                If quota > 0 Then
                    If TSB_Invert.Checked Then
                        ' The value is a Double and is converted to the Integer return type. With
                        ' leader 2, price 8 and LCOL3 400, the inverted result is 400/8*2 = 100.
                        Return LCOL3 / quota * m_TS_QuotaLeader
                    Else
                        ' Same example: 400 - 100 = 300. A price of 4 gives 400 - 200 = 200, the
                        ' middle of the ladder.
                        Return LCOL3 - LCOL3 / quota * m_TS_QuotaLeader
                    End If
                Else
                    ' A zero or negative price would divide by zero, so it gets x = 0.
                    Return 0
                End If
            End If

        Catch ex As Exception
            ' Exceptions are swallowed and 0 is returned, the same value as a price at the leader
            ' end.
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            'NON FA NULLA
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' A suspended market disables the trading toolstrip, while the dutching and multi-bet buttons
    ''' stay usable.
    ''' </summary>
    Private Sub m_btmercato_DivieneSospeso(ByRef sender As Object, ByVal dastatoprecedente As Boolean) Handles m_btmercato.DivieneSospeso
        TSB_Dutching.Enabled = True
        TSB_ScommMulti.Enabled = True
        Me.ToolStrip_Traderscopio.Enabled = False
        ' The in-play label stays visible only in tabellone mode, and only if the market is
        ' suspended but not also closed.
        Me.TSL_InPlay.Visible = If(m_btmercato.btMarketbook.status <> MarketStatus.CLOSED, True, False) And m_modotabellone
    End Sub

    ''' <summary>
    ''' A closed market disables the trading toolstrip and hides the in-play label.
    ''' </summary>
    Private Sub m_btmercato_DivieneChiuso(ByRef sender As Object, ByVal dastatoprecedente As Boolean) Handles m_btmercato.DivieneChiuso
        Me.ToolStrip_Traderscopio.Enabled = False
        Me.TSL_InPlay.Visible = False
        TSB_Dutching.Enabled = True
        TSB_ScommMulti.Enabled = True
        Me.TSL_InPlay.Visible = False
    End Sub

    ''' <summary>
    ''' Opens dutching for the whole market with an empty string and a zero decimal as the last
    ''' arguments.
    ''' </summary>
    Private Sub TSB_Dutching_Click(sender As Object, e As EventArgs) Handles TSB_Dutching.Click
        m_btmercato.Dutching(Me.ParentForm, True, "", 0D)
    End Sub

    ''' <summary>
    ''' Only the icon and tooltip change here; the label's visibility is set by the suspend and
    ''' close handlers.
    ''' </summary>
    Private Sub m_btmercato_MKTPassaInGioco(ByRef sender As Object, ByVal proprio_ora As Boolean) Handles m_btmercato.MKTPassaInGioco
        TSL_InPlay.Image = My.Resources.RisorseBT._16_inplay
        TSL_InPlay.ToolTipText = My.Resources.RisorseBT.IN_GIOCO
    End Sub


    ''' <summary>
    ''' Reverts the label to the not-in-play icon and tooltip, and ignores any failure.
    ''' </summary>
    Private Sub m_btmercato_MKTEsceDaInGioco(ByRef sender As Object) Handles m_btmercato.MKTEsceDaInGioco
        Try
            TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay
            TSL_InPlay.ToolTipText = My.Resources.RisorseBT.NON_IN_GIOCO
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            'NON FA NULLA
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the picture height from the number of runners, and from its width the ladder
    ''' width and the strategy column position. Drawing and hit testing read these values.
    ''' </summary>
    Private Sub PanelTraderscopio_Resize(sender As Object, e As EventArgs) Handles PanelTraderscopio.Resize
        Try
            ' No layout is possible before a market and its book are attached, so LCOL3 keeps its
            ' previous value.
            If m_btmercato Is Nothing Then Exit Sub
            If m_btmercato.btMarketbook Is Nothing Then Exit Sub
            ' Rows plus a 10 px top area, two 20 px bands and the title space. For example, 8
            ' runners of 30 px with SPAZIOTITOLO 40 give 240 + 90 = 330.
            Dim altezzazonaTSL As Integer = m_altezzariga_ts * m_numero_runners_AWLP + 10 + 20 + SPAZIOTITOLO + 20
            PicTraderscopio.Size = New Size(PanelTraderscopio.ClientRectangle.Width, altezzazonaTSL)
            ' The ladder gets the client width minus 255 fixed pixels and the volume, signal and
            ' strategy widths. A width of 1000 with those three spaces summing to 200 leaves 545.
            LCOL3 = PicTraderscopio.ClientRectangle.Width - 10 - LCOL1 - LCOL2 - 20 - 5 - SPAZIOVOLUME - SPAZIOSEGNALI - SPAZIOSTRAT 'sommati gli spazi destri per hedgev. cashout. void e la barra del traderscopio
            ' 230 is the ladder start (225) plus 5, so the strategy buttons begin just after the
            ' ladder and the signal and volume spaces.
            XCOLONNA_STRAT = 230 + LCOL3 + SPAZIOSEGNALI + SPAZIOVOLUME

            ' The control grows to fit the picture and both toolstrips.
            Me.altezzacontrollo = altezzazonaTSL + Me.ToolStrip1.Height + Me.ToolStrip_Traderscopio.Height
            Me.Height = altezzacontrollo
            ' This is true only if the height just assigned could not be applied to the control,
            ' and then the panel shows its vertical scrollbar.
            If Me.Height < altezzacontrollo Then
                PanelTraderscopio.VerticalScroll.Visible = True
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The middle button cancels or cashes out the bets drawn under the cursor. Other buttons place
    ''' a bet on the ladder, open runner details or the chart from the name zone, or manage strategy
    ''' slots.
    ''' </summary>
    Private Sub PicTraderscopio_MouseDown(sender As Object, e As MouseEventArgs) Handles PicTraderscopio.MouseDown
        Try
            ' Clicks are ignored while the market is suspended or closed.
            If m_btmercato.btMarketbook.status = MarketStatus.SUSPENDED Or m_btmercato.btMarketbook.status = MarketStatus.CLOSED Then Exit Sub


            ' m_TS_listaRectScommesse holds the rectangle drawn for each open order. Overlapping
            ' rectangles can all match one point.
            If e.Button = MouseButtons.Middle Then
                '***************************************************************
                '****   CANCELLAZIONE SCOMMESSA
                '****************************************************************
                Dim listatc = m_TS_listaRectScommesse.FindAll(
                        Function(tc As clTS_ordinetraderscopio)
                            Return tc.rect.Contains(e.Location)
                        End Function)
                If listatc IsNot Nothing AndAlso listatc.Count > 0 Then
                    Dim listascommesseacancellare As New List(Of String)
                    For Each rt In listatc
                        listascommesseacancellare.Add(rt.betid)
                    Next
                    ' With Shift held, only the first matching bet is cashed out. Other windows
                    ' lose top-most status while the cash-out dialog is up and get it back
                    ' afterwards.
                    If (ModifierKeys And Keys.Shift) = Keys.Shift Then 'CASHOUT
                        modMain.UnTopMostAll()
                        m_btmercato.MKT_gestisciModificaScommessa(listascommesseacancellare.First, BTOptions.CashOut.TipoQuotaCashout)
                        modMain.ReTopMostAll(Me.ParentForm)
                        Me.BringToFront()
                    Else
                        'non propongo dialog di conferma
                        m_btmercato.CancellaScommesseConID("", listascommesseacancellare, "", False)
                    End If

                End If
            Else
                '***************************************************************
                '****   NUOVA SCOMMESSA
                '****************************************************************
                If Me.TSCB_TipoScTraderscopio.SelectedIndex > 0 Then
                    ' LCOL3 must be positive, which means Resize has run, and the runner list must
                    ' be filled before a row can be mapped to a runner.
                    If LCOL3 > 0 AndAlso m_listaIdB1TS IsNot Nothing AndAlso m_listaIdB1TS.Count > 0 Then
                        'RIGA DEL MOUSE
                        m_rigamouse_traderscopio = CInt(Math.Floor((e.Y - 5 - 20 - SPAZIOTITOLO) / m_altezzariga_ts) + 1)
                        ' Rows are 1-based. With m_altezzariga_ts 30 and Y - 25 - SPAZIOTITOLO =
                        ' 70, the row is floor(2.33)+1 = 3, which is m_listaIdB1TS(2).
                        If (m_rigamouse_traderscopio > 0) AndAlso m_rigamouse_traderscopio <= m_numero_runners_AWLP Then
                            Dim ibtrm = m_listaIdB1TS(m_rigamouse_traderscopio - 1)
                            'NOME CLICCATO
                            If (e.X > 5 And e.X < 225) Then
                                ' A click in the name zone opens horse details when idSport is
                                ' "7", or handicap details for ASIAN_HANDICAP_DOUBLE_LINE markets.
                                ' This happens for any button and does not stop the bet logic
                                ' below.
                                If m_btmercato.idSport = "7" Then
                                    m_btmercato.ShowHorseDetail(ibtrm)
                                ElseIf m_btmercato.btMarketcatalogue.description.bettingType = "ASIAN_HANDICAP_DOUBLE_LINE" Then
                                    m_btmercato.ShowHandicapDetail(ibtrm)
                                End If
                            End If
                            ' A bet is placed only in the middle half of the row: for row 3 at 30
                            ' px the centre is 75, and the offset must lie within 7.5 px of it.
                            If (Math.Abs(e.Y - 5 - 20 - SPAZIOTITOLO - ((m_rigamouse_traderscopio - 1) * m_altezzariga_ts + (0.5 * m_altezzariga_ts))) < (0.25 * m_altezzariga_ts)) Then

                                ' The fraction of the ladder width under the cursor. With LCOL3
                                ' 400 and X = 325, it is (325-225)/400 = 0.25.
                                Dim pctxcliccato As Double = CDbl(e.X - 5 - LCOL1 - LCOL2) / LCOL3 'percentuale di X nel Controllo
                                If pctxcliccato >= 0 And pctxcliccato <= 1 Then
                                    'x>=0 e <=1 ho toccato sul ladder
                                    Dim quota = getQuotaFromPercX(pctxcliccato)
                                    ' A zero price comes from the catch in getQuotaFromPercX, so
                                    ' no bet is placed.
                                    If quota > 0 Then
                                        Dim lato As ModApiBetfair.Side
                                        ' In mode 1 the left button backs and any other button
                                        ' lays.
                                        If Me.TSCB_TipoScTraderscopio.SelectedIndex = 1 Then
                                            If e.Button = Windows.Forms.MouseButtons.Left Then
                                                lato = ModApiBetfair.Side.BACK
                                            Else
                                                lato = ModApiBetfair.Side.LAY
                                            End If
                                        ElseIf Me.TSCB_TipoScTraderscopio.SelectedIndex = 2 Then
                                            ' In mode 2 the side comes from the clicked price
                                            ' against the best available prices: at or above the
                                            ' best lay it backs, at or below the best back it
                                            ' lays.
                                            Dim bestb = m_btmercato.getBestAvToBack(ibtrm, False)
                                            Dim bestl = m_btmercato.getBestAvToLay(ibtrm, False)
                                            If quota >= bestl Then
                                                lato = ModApiBetfair.Side.BACK
                                            ElseIf quota <= bestb Then
                                                lato = ModApiBetfair.Side.LAY
                                            Else
                                                ' A price strictly between the two best prices
                                                ' places nothing. Exit Sub leaves the whole handler,
                                                ' so the chart and strategy checks further down are
                                                ' skipped for this click.
                                                Exit Sub
                                            End If
                                        End If
                                        ' The base stake comes from the main form's back or lay
                                        ' toolbar text box, depending on the side.
                                        Dim puntaorabanca As Decimal
                                        If lato = ModApiBetfair.Side.BACK Then
                                            puntaorabanca = ValoreDecDaTXT(GLOB_MAINFORM.TSPUNTAText.Text)
                                        Else
                                            puntaorabanca = ValoreDecDaTXT(GLOB_MAINFORM.TSBANCAText.Text)
                                        End If

                                        ' The stake is first adjusted for the ladder, side and
                                        ' price, and then by GetValoreStakeModTasti using the
                                        ' price's ladder row.
                                        Dim stake As Decimal = modMain.ModificaStakeDaToolBar(m_btmercato.RigaLadderMax, lato, quota, puntaorabanca, False)
                                        stake = m_btmercato.GetValoreStakeModTasti(stake,
                                                                            ibtrm,
                                                                            lato,
                                                                            getRigaQuota(quota, m_btmercato.RigaLadderMax = 349))
                                        ' Holding Ctrl sets the bPiazzeraRunningBook flag on the
                                        ' placement.
                                        Dim bPiazzeraRunningBook As Boolean = ((ModifierKeys And Keys.Control) = Keys.Control)

                                        ' The remaining options come from the main form's
                                        ' persistence selection and the BTOptions trading setting
                                        ' for unmatched bets.
                                        m_btmercato.MKT_gestisciPiazzaScommessa(My.Resources.RisorseBT.Pagina_traderscopio, Me.ParentForm, quota, lato, stake, ibtrm, False, GLOB_MAINFORM.getTipoPersistenzaSel, False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, bPiazzeraRunningBook)
                                    End If
                                End If
                            End If

                        End If
                    End If

                End If
                ' A right click in the name zone (x 5..225) opens the chart for that row's runner.
                If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.X > 5 AndAlso e.X < 225 Then
                    ' cliccato tasto DX disegna grafico se clicco sul nome
                    Dim rigamouse = CInt(Math.Floor((e.Y - 5 - 20 - SPAZIOTITOLO) / m_altezzariga_ts) + 1)
                    If rigamouse > 0 AndAlso rigamouse <= m_numero_runners_AWLP Then
                        'PULS CLICCATO APRI GRAFICO BETFAIR
                        Dim ibtrm = m_listaIdB1TS(rigamouse - 1)
                        ApriGraficoBF(ibtrm)
                    End If
                End If
                ' ************** tasto cliccato sulla zona strategie ******************
                If e.X > XCOLONNA_STRAT And (m_TS_SlotOccupatoMouse > 0 Or m_TS_SlotVuotoMouse > 0) Then


                    Dim rigamouse = CInt(Math.Floor((e.Y - 5 - 20 - SPAZIOTITOLO) / m_altezzariga_ts) + 1)
                    If rigamouse > 0 AndAlso rigamouse <= m_numero_runners_AWLP Then
                        Dim ibtrm = m_listaIdB1TS(rigamouse - 1)

                        ' Right button on an occupied slot: an active strategy is switched off,
                        ' and one that is already off is removed from the slot.
                        If e.Button = Windows.Forms.MouseButtons.Right Then

                            ' DISATTIVO ATTIVO STRATEGIA SE CLICCO SLOT OCCUPATO
                            If m_TS_SlotOccupatoMouse > 0 AndAlso m_btmercato.EsecutoriStrategia(m_TS_SlotOccupatoMouse - 1)(False) IsNot Nothing Then
                                If m_btmercato.EsecutoriStrategia(m_TS_SlotOccupatoMouse - 1).StatoStrategia Then
                                    m_btmercato.EsecutoriStrategia(m_TS_SlotOccupatoMouse - 1).StatoStrategia = False
                                Else
                                    'ELIMINO
                                    m_btmercato.EsecutoriStrategia(m_TS_SlotOccupatoMouse - 1)(False) = Nothing

                                End If
                            End If
                        Else
                            ' Other buttons: an occupied but inactive slot is reactivated, and an
                            ' active one is left alone.
                            If m_TS_SlotOccupatoMouse > 0 Then
                                ' SE E' DISATTIVATA ATTIVO STRATEGIA SE CLICCO SLOT OCCUPATO con il pulsante principale
                                If m_btmercato.EsecutoriStrategia(m_TS_SlotOccupatoMouse - 1)(False) IsNot Nothing Then
                                    If m_btmercato.EsecutoriStrategia(m_TS_SlotOccupatoMouse - 1).StatoStrategia = False Then
                                        m_btmercato.EsecutoriStrategia(m_TS_SlotOccupatoMouse - 1).StatoStrategia = True
                                    End If
                                End If
                            ElseIf m_TS_SlotVuotoMouse > 0 Then
                                ' APRO MENU SOLO SE LO SLOT NON E' OCCUPATO
                                If m_btmercato.EsecutoriStrategia(m_TS_SlotVuotoMouse - 1)(False) Is Nothing Then
                                    ' Stores the runner for the menu's item handler before the
                                    ' menu opens.
                                    ibtr_cliccato_Strategia = ibtrm

                                    ' Slot numbers are 1-based here, while EsecutoriStrategia is
                                    ' indexed from 0.
                                    MostraMenuStrategie(m_TS_SlotVuotoMouse, e.Location)
                                End If
                            End If
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the strategy menu from the strategies folder each time it opens, and shows it at
    ''' the click point relative to the picture.
    ''' </summary>
    Private Sub MostraMenuStrategie(ByVal indiceesecutore As Integer, ByRef punto As Point)
        Try
            ' Clearing first stops items from earlier openings from piling up.
            Me.MenuStrategie.Items.Clear()
            Me.MenuStrategie.Renderer = New clBTRender
            'cartelle
            If IO.Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then

                CreaMenuCartellaStrategie(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, Me.MenuStrategie.Items)
                ' The 1-based slot number travels in Tag so the item handler knows which slot to
                ' fill.
                Me.MenuStrategie.Tag = indiceesecutore
                Me.MenuStrategie.Show(PicTraderscopio, punto)

            Else
                ' If the folder is missing, a warning box is shown instead of the menu.
                modMain.ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Tracks the pointer to show the price, implied percentage and runner in a status label, to
    ''' compute a bet preview, and to record the hovered row and strategy slot for MouseDown.
    ''' </summary>
    Private Sub PicTraderscopio_MouseMove(sender As Object, e As MouseEventArgs) Handles PicTraderscopio.MouseMove


        Try

            ' While the market is suspended or closed, the labels are cleared and nothing else is
            ' updated.
            If m_btmercato.btMarketbook.status = MarketStatus.CLOSED Or m_btmercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                TSL_Traderscopio.Text = ""
                TSL_Traderscopio_tabellone.Text = ""
                Exit Sub
            End If

            If LCOL3 > 0 AndAlso m_listaIdB1TS IsNot Nothing AndAlso m_listaIdB1TS.Count > 0 Then
                Dim rigamouse = CInt(Math.Floor((e.Y - 5 - 20 - SPAZIOTITOLO) / m_altezzariga_ts) + 1)
                ' m_zonatrading uses a different test from the click band: the offset within the
                ' row must lie within 5 px of the row's centre.
                m_zonatrading = (Math.Abs((e.Y - 5 - 20 - SPAZIOTITOLO) Mod (m_altezzariga_ts) - m_altezzariga_ts / 2) < 5)
                m_rigamouse_traderscopio = rigamouse

                If (rigamouse > 0) AndAlso rigamouse <= m_numero_runners_AWLP Then
                    Dim ibtrm = m_listaIdB1TS(rigamouse - 1)
                    ' This is the same middle-half band as in MouseDown, so the preview matches
                    ' where a click would bet.
                    If (Math.Abs(e.Y - 5 - 20 - SPAZIOTITOLO - ((rigamouse - 1) * m_altezzariga_ts + (0.5 * m_altezzariga_ts))) < (0.25 * m_altezzariga_ts)) Then
                        Dim pctxcliccato As Double = CDbl(e.X - 5 - LCOL1 - LCOL2) / LCOL3 'percentuale di X nel Controllo
                        If pctxcliccato >= 0 And pctxcliccato <= 1 Then
                            'x>=0 e <=1 ho toccato sul ladder
                            Dim quota = getQuotaFromPercX(pctxcliccato)
                            If quota > 0 Then

                                If m_modotabellone Then
                                    ' Price 4 shows "4 | 25.00% | name", where 25.00 is 1/4*100.
                                    ' The tabellone label is used in tabellone mode and the normal
                                    ' label otherwise.
                                    TSL_Traderscopio_tabellone.Text = quota.ToString & " | " & (1 / quota * 100).ToString("F2") & "% | " & m_btmercato.BTRunner(ibtrm).selectionNameWH
                                Else
                                    TSL_Traderscopio.Text = quota.ToString & " | " & (1 / quota * 100).ToString("F2") & "% | " & m_btmercato.BTRunner(ibtrm).selectionNameWH
                                End If

                                Dim lato As ModApiBetfair.Side
                                Dim latoValido As Boolean = True
                                If Me.TSCB_TipoScTraderscopio.SelectedIndex = 1 Then
                                    ' While no button is held, e.Button is None, so mode 1
                                    ' previews a LAY.
                                    If e.Button = Windows.Forms.MouseButtons.Left Then
                                        lato = ModApiBetfair.Side.BACK
                                    Else
                                        lato = ModApiBetfair.Side.LAY
                                    End If
                                ElseIf Me.TSCB_TipoScTraderscopio.SelectedIndex = 2 Then
                                    Dim bestb = m_btmercato.getBestAvToBack(ibtrm, False)
                                    Dim bestl = m_btmercato.getBestAvToLay(ibtrm, False)
                                    If quota >= bestl Then
                                        lato = ModApiBetfair.Side.BACK
                                    ElseIf quota <= bestb Then
                                        lato = ModApiBetfair.Side.LAY
                                    Else
                                        ' A price between the best back and best lay gives no
                                        ' valid side, so the preview is switched off.
                                        latoValido = False
                                    End If
                                End If
                                If latoValido Then
                                    Dim puntaorabanca As Decimal
                                    If lato = ModApiBetfair.Side.BACK Then
                                        puntaorabanca = ValoreDecDaTXT(GLOB_MAINFORM.TSPUNTAText.Text)
                                    Else
                                        puntaorabanca = ValoreDecDaTXT(GLOB_MAINFORM.TSBANCAText.Text)
                                    End If
                                    ' The preview uses the toolbar stake as it stands, without the
                                    ' stake adjustments that a click applies.
                                    m_btmercato.CalcolaPrevisioneScommessa(ibtrm, quota, puntaorabanca, lato)
                                    m_btmercato.StatoPrevisioneVincita = True
                                Else
                                    TSL_Traderscopio.Text = ""
                                    TSL_Traderscopio_tabellone.Text = ""

                                    m_btmercato.StatoPrevisioneVincita = False
                                End If
                            Else
                                TSL_Traderscopio.Text = ""
                                TSL_Traderscopio_tabellone.Text = ""

                                m_btmercato.StatoPrevisioneVincita = False
                            End If
                        Else
                            TSL_Traderscopio.Text = ""
                            TSL_Traderscopio_tabellone.Text = ""

                            m_btmercato.StatoPrevisioneVincita = False
                        End If
                    Else
                        TSL_Traderscopio.Text = ""
                        TSL_Traderscopio_tabellone.Text = ""

                        m_btmercato.StatoPrevisioneVincita = False
                    End If

                    ' mostro i PULSANTI SOLO SE MI MUOVO DENTRO LA X DELLE COLONNE STRATEGIA
                    m_TS_SlotOccupatoMouse = -1
                    m_TS_IBTRMouse = -1
                    m_TS_SlotVuotoMouse = -1
                    Dim xapp = e.X - XCOLONNA_STRAT
                    If xapp > 0 Then
                        Dim ypulsante = e.Y - 5 - 20 - SPAZIOTITOLO - ((rigamouse - 1) * m_altezzariga_ts)

                        ' Five buttons, each 22 px wide, start 1 px after XCOLONNA_STRAT. An
                        ' offset of 30 falls in slot 2 (23 < 30 < 45). The y test keeps the
                        ' pointer within the button height from the row top.
                        For k As Integer = 1 To 5
                            If (xapp > 1 + (k - 1) * 22) And (xapp < 1 + (k) * 22) And (ypulsante > 1 And ypulsante < BORDOY_STRAT + LATOPULS) Then
                                m_TS_IBTRMouse = ibtrm
                                ' An occupied slot sets m_TS_SlotOccupatoMouse and an empty one
                                ' sets m_TS_SlotVuotoMouse. The first match ends the loop.
                                If m_btmercato.EsecutoriStrategia(k - 1)(False) IsNot Nothing Then
                                    m_TS_SlotOccupatoMouse = k
                                    PicTraderscopio.Invalidate()
                                    Exit For
                                Else
                                    m_TS_SlotVuotoMouse = k
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    ' Repaints on every move inside a row so the hover state is redrawn.
                    PicTraderscopio.Invalidate()
                Else

                    TSL_Traderscopio.Text = ""
                    TSL_Traderscopio_tabellone.Text = ""

                    m_btmercato.StatoPrevisioneVincita = False

                End If
            Else

                TSL_Traderscopio.Text = ""
                TSL_Traderscopio_tabellone.Text = ""



                m_btmercato.StatoPrevisioneVincita = False


            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

    ''' <summary>
    ''' Inverts getXFromQuota: it turns a 0..1 fraction of the ladder width into a valid ladder
    ''' price. It returns 0 on any exception, and callers skip 0.
    ''' </summary>
    Private Function getQuotaFromPercX(ByVal percx As Double) As Decimal
        Try
            If Me.TSB_Invert.Checked Then
                ' Mirroring the fraction first lets the scale formulas below stay the same whether
                ' or not the ladder is inverted.
                percx = 1 - percx
            End If
            If TSCB_ScalaTraderscopio.SelectedIndex = 0 Then 'proporzionale pura
                Dim rigaquota As Integer = modLadder.getRigaQuota(m_TS_QuotaLeader, m_btmercato.RigaLadderMax = 349)
                ' With the leader on row 100 and fraction 0.25, the row is CInt(100 - 25) = 75,
                ' which maps back to x = 0.25*LCOL3.
                Return getQuotaRiga(CInt(rigaquota - percx * rigaquota), m_btmercato.RigaLadderMax = 349)
            Else 'proporzionale inverso
                ' With leader 2 and fraction 0.5 this gives 2/0.5 = 4, snapped to the nearest
                ' valid price. At fraction 1 the quotient is infinite, CDec throws, and the catch
                ' returns 0.
                Return QuotaValidaPiuVicina(CDec(1 / (1 - percx) * CDbl(m_TS_QuotaLeader)), m_btmercato.RigaLadderMax = 349)
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function
End Class
