' Draws the statistics panel's two-sided comparison bars and handles many of the market window's
' smaller events: context menus, bar-visibility toggles, status-bar hover icons, and custom
' painting of menu items and labels. Each bar toggle flips a menu item's Checked flag and then
' calls RiposizionaControlliForm to redo the layout. The ladder "what if" preview is driven from
' outside this file. MovingOnLadderCosaSuccedeSe first asks m_btmercato to compute a forecast for
' a hypothetical bet, then writes each runner's resulting profit and loss into its ladder's
' rtfScommessa box, and HideCosaSuccedeSeLadders hides those boxes again. Most handlers wrap their
' work in Try blocks with empty or discarding Catch parts, so an error ends the handler silently
' instead of reaching the caller.
Imports System.Drawing.Drawing2D
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Protocol
Imports ScottPlot.Drawing
Imports Betfair.ESAClient.Cache
Imports Betfair.ESASwagger.Model
Imports SyriRen.ModApiBetfair
Imports SyriRen.modDataFeed
Imports SyriRen.modPreferiti
Imports SyriRen.modOpzioni
Imports System.Net.Mail
Imports System.Web
Imports SyriRen.modPulsanteGioca

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    '--------------- BTMERCATO
    '-----> FINE BTMERCATO

    Private Sub DisegnaBarraStat(ByRef g As Graphics, valore1 As Object, valore2 As Object, titolo As String, ystart As Integer, minfondoscala As Integer, colore1 As Color, colore2 As Color)
        Try
            '--------- PRIMA DISEGNO LA BARRA RELATIVA

            Dim larTot As Integer = PicStats.Bounds.Width - 30
            ' The 30 px taken off the width leaves a 15 px margin on each side, and Xstart centres
            ' the title column in what remains. For example, a width of 430 gives larTot 400, and
            ' with STAT_larghezzatitoli at 100 Xstart is 15 + 150 = 165.
            Dim Xstart As Integer = 15 + CInt((larTot - STAT_larghezzatitoli) / 2)
            Dim altezzabarra As Integer = 15
            ' The scale is the larger of the two values, but never less than minfondoscala, so
            ' small counts are not stretched to a full bar. valore1 and valore2 are Object, so
            ' this call and the comparisons below rely on late binding to turn them into numbers.
            Dim scala As Integer = Math.Max(minfondoscala, Math.Max(valore1, valore2))
            ' Each side's bar track is half of the width left after the title and an extra 80 px.
            ' With larTot 400 and a 100 px title, that is (400 - 100 - 80) / 2 = 110 px.
            Dim larghezzabarra As Integer = CInt((larTot - STAT_larghezzatitoli - 80) / 2)
            Dim rettTitolo As Rectangle
            rettTitolo.X = Xstart
            rettTitolo.Width = STAT_larghezzatitoli
            rettTitolo.Height = altezzasingolastat
            rettTitolo.Y = ystart
            g.DrawString(titolo, font9bold, temaSelezionato.brush_genericFG, rettTitolo, GLOB_sf_centrato)


            ' The two value labels sit right next to the title: valore1 just to its left and
            ' valore2 just to its right, each STAT_larghezzavalori wide.
            rettTitolo.X = Xstart - STAT_larghezzavalori
            rettTitolo.Width = STAT_larghezzavalori
            g.DrawString(valore1.ToString, font9bold, temaSelezionato.brush_testoLVblu, rettTitolo, GLOB_sf_centrato)
            rettTitolo.X = Xstart + STAT_larghezzatitoli
            rettTitolo.Width = STAT_larghezzavalori
            g.DrawString(valore2.ToString, font9bold, temaSelezionato.brush_testoLVblu, rettTitolo, GLOB_sf_centrato)

            '-------------contorno barra vuota
            Dim brushFondoLadder As Brush
            ' In the dark theme a new grey brush is made for the empty track; otherwise the shared
            ' stock white brush is used.
            If GLOB_ISTEMASCURO Then
                brushFondoLadder = New SolidBrush(Color.FromArgb(90, 90, 90))
            Else
                brushFondoLadder = Brushes.White
            End If
            Dim rettStat As Rectangle
            rettStat.X = 15
            ' Centres the 15 px bar vertically inside the row of height altezzasingolastat that
            ' starts at ystart.
            rettStat.Y = ystart + CInt((altezzasingolastat - altezzabarra) / 2)
            rettStat.Width = larghezzabarra
            rettStat.Height = altezzabarra
            g.FillRectangle(brushFondoLadder, rettStat)

            ' The right track copies the left track's size and Y position and starts just past the
            ' valore2 label.
            Dim rettStat2 As Rectangle = rettStat
            rettStat2.X = Xstart + STAT_larghezzatitoli + STAT_larghezzavalori
            g.FillRectangle(brushFondoLadder, rettStat2)
            ' Only the brush created above is disposed, because the stock white brush is shared.
            If GLOB_ISTEMASCURO Then brushFondoLadder.Dispose()
            '------------termina contorno
            Dim rettEsito As Rectangle
            rettEsito.Y = ystart + CInt((altezzasingolastat - altezzabarra) / 2)
            rettEsito.Height = altezzabarra
            ' The division by scala only happens when a value is positive, and then scala is at
            ' least that value, so it cannot be zero here.
            If valore1 > 0 Then
                ' The left fill is anchored at the left edge of the valore1 label and grows
                ' leftward. For example, with valore1 5, scala 10 and a 110 px track, it is 55 px
                ' wide.
                rettEsito.X = Xstart - STAT_larghezzavalori - CInt(valore1 / scala * larghezzabarra)
                rettEsito.Width = Xstart - STAT_larghezzavalori - rettEsito.X
                ' A value that is tiny compared with the scale can round to zero width, and a
                ' LinearGradientBrush cannot be built on an empty rectangle.
                If rettEsito.Width > 0 Then
                    Dim brushLinColoreP As New LinearGradientBrush(rettEsito, colore1, colore2, LinearGradientMode.ForwardDiagonal)
                    g.FillRectangle(brushLinColoreP, rettEsito)
                    brushLinColoreP.Dispose()
                End If
            End If
            If valore2 > 0 Then
                rettEsito.X = Xstart + STAT_larghezzatitoli + STAT_larghezzavalori
                rettEsito.Width = CInt(valore2 / scala * larghezzabarra)
                If rettEsito.Width > 0 Then
                    ' BackwardDiagonal mirrors the left bar's ForwardDiagonal gradient, so the two
                    ' fills look symmetric around the title.
                    Dim brushLinColoreB As New LinearGradientBrush(rettEsito, colore1, colore2, LinearGradientMode.BackwardDiagonal)
                    g.FillRectangle(brushLinColoreB, rettEsito)
                    brushLinColoreB.Dispose()
                End If
            End If

            ' The outlines are drawn after the fills so they stay visible over the coloured part.
            g.DrawRectangle(Pens.DarkGray, rettStat)
            g.DrawRectangle(Pens.DarkGray, rettStat2)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub PicStats_MouseDown(sender As Object, e As MouseEventArgs) Handles PicStats.MouseDown
        Try
            ' Only a 20 × 20 px area in the bottom-right corner of the picture box reacts to the
            ' mouse.
            If e.X > sender.Width - 20 And e.Y > sender.Height - 20 Then
                Dim myMNU As New ProcessStartInfo()
                myMNU.UseShellExecute = True
                myMNU.FileName = "explorer.exe"

                ' The argument passed to explorer.exe comes from AESD with API_KEY. This default
                ' stays in place unless MODOXTRADER is set, or the jurisdiction is "COM" or "ES".
                ' Any other jurisdiction keeps the default.
                myMNU.Arguments = AESD("Yj5fq1alFue7w2kcbpGkCS==5Q1icxvR7wtpiYIiyDUNaIa/CrRXVeyk7Rwokej+CBClDBwrdQAuAoL0pEPsjupAH4z6DsmYPWF9KeguLJlzXvAti5nzZGaMgz+Lw22Mzi3bDqs0f43fCKewIQTl6fAaMSl8Z6WeloTMDbmNVBaVlSJkbNmrZsz99mH1ppbjoF7=", API_KEY)
                If MODOXTRADER Then
                    myMNU.Arguments = AESD("fyIkHxVy2UPCfYhzlvPfXX==3IG/VD5qO/ynOrzlYqV//l/az+MHkJTXdCGQ3f+MFEq6ZXfJUg+k449uV9QL+85ZCwXHy3FllRGcNVN/hRxaq1ezshf5co050+sVGvms4wfllEq78AtcQsJoiKtVogbw+101ZHUvL/SrmhvrR046DD+Qho855RsoH+ZFBRTm045=", API_KEY)
                Else
                    If ExchangeJurisdiction = "COM" Then
                        myMNU.Arguments = AESD("bLgtQp5r5ISXfCn9VdlW6O==QC0ELyrEr5f9RYcFeHW1lhvvbnEKa/oKAvQcBu4e3kbdopxcnU32d9HfXYv7xMisc5hZv0LRpzEjaABmwLeSe8mXIV1KZU08ftQ//KSkmAu9AppGDU0Ps1QiVfqEwl1uzKjTekptbcCvHPYbdefl4ON3W2+V00TZcIxkS12HBfb=", API_KEY)
                    ElseIf ExchangeJurisdiction = "ES" Then
                        myMNU.Arguments = AESD("MEyT2jD17KCj4gCxKcYpBy==8D3xvTmkGr1vXAA4fjspFS0paxcpVkxB0ep6M0oZpAJ+ClEq1qgUALxhzz8Kb12KP+80BC57t9yjcglTdM9w5HyHtsM2folUz8qksG4deaDl3rvBdZvSMOhRsrsdOJax+iAa/wuoMYkwCBR6906Cr3BhTnewEtt1cJCJh2eCHYu=", API_KEY)
                    End If
                End If

                Process.Start(myMNU)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TabControl1_DoubleClick(sender As Object, e As EventArgs) Handles TabControl1.DoubleClick
        StaccaPagina()
    End Sub

    Private Sub lvH2H_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvH2H.DrawItem
        ' Items and headers are drawn by the system; only the sub-items go through
        ' lv_DrawSubItemCustom.
        e.DrawDefault = True
    End Sub

    Private Sub lvH2H_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvH2H.DrawSubItem
        lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
    End Sub

    Private Sub splitContStatistiche_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles splitContStatistiche.SplitterMoved
        ' DisegnaBarraStat sizes its bars from PicStats' width, so the picture is invalidated
        ' after the splitter moves. In the dark theme the list view is also forced to repaint
        ' below its header.
        If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(lvH2H)
        PicStats.Invalidate()
    End Sub
    Private Sub btnTipoMercato_MouseDown(sender As Object, e As MouseEventArgs) Handles BtnTipoMercato.MouseDown
        If e.Button = MouseButtons.Left Then
            ' A left click opens the other-markets menu just under the button; any other button
            ' opens the visibility menu at the cursor.
            AltriMercati_CMS.Show(sender, New Point(0, sender.Height))
        Else
            ContextMenuVisibilita.Show(MousePosition)
        End If
    End Sub
    Public Sub MovingOnLadder(idb1 As Integer)
        Try
            If myfrmchart IsNot Nothing Then myfrmchart.ForzaSingolaSelezione(idb1)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub MovingOnLadderCosaSuccedeSe(idb1move As Integer, lato As ModApiBetfair.Side, valorestake As Decimal, quota As Decimal)
        Try
            ' The preview runs only while the market is open; otherwise the ladders keep whatever
            ' text they showed before.
            If m_btmercato.btMarketbook.status <> MarketStatus.OPEN Then Exit Sub
            ' This call must come before the loop, because the loop reads the forecast values it
            ' leaves on each runner: PLSeVince, PLSeVinceMin and the PREV_esito fields.
            m_btmercato.CalcolaPrevisioneScommessa(idb1move, quota, valorestake, lato)
            For Each abl As bookladder In listaladders
                ' A stake of zero or less does not compute any figures; every ladder shows the
                ' invalid-stake message instead.
                If valorestake > 0 Then
                    Dim plse As Decimal = m_btmercato.BTRunner(abl.iBTR_selezionato).PLSeVince
                    Dim plsemin As Decimal = m_btmercato.BTRunner(abl.iBTR_selezionato).PLSeVinceMin
                    Dim plmaxfdub As Decimal = m_btmercato.BTRunner(abl.iBTR_selezionato).PREV_esitoLMaxCompleto
                    Dim plminfdub As Decimal = m_btmercato.BTRunner(abl.iBTR_selezionato).PREV_esitoLMinCompleto
                    ' With net P&L enabled, only positive amounts are multiplied by
                    ' MoltiplicatoreCommissioni; losses are shown unchanged.
                    If BTOptions.Generale.PLNETTO Then
                        If plmaxfdub > 0 Then plmaxfdub = plmaxfdub * m_btmercato.MoltiplicatoreCommissioni
                        If plminfdub > 0 Then plminfdub = plminfdub * m_btmercato.MoltiplicatoreCommissioni
                        If plse > 0 Then plse = plse * m_btmercato.MoltiplicatoreCommissioni
                        If plsemin > 0 Then plsemin = plsemin * m_btmercato.MoltiplicatoreCommissioni
                    End If
                    abl.rtfScommessa.Text = ""
                    ' Only the ladder showing the runner under the pointer gets the bet
                    ' description: side and stake in that side's colour, then the odds.
                    If abl.iBTR_selezionato = idb1move Then

                        If lato = Side.BACK Then
                            abl.ScriviTXTScomm(My.Resources.RisorseBT.Pos_Trading_P & " " & valorestake.ToString("C2", BTNUMBERFORMAT), True, IdealTextColor(BTOptions.Colori.COLORESFONDOPUNTA), BTOptions.Colori.COLORESFONDOPUNTA)
                        Else
                            abl.ScriviTXTScomm(My.Resources.RisorseBT.Pos_Trading_B & " " & valorestake.ToString("C2", BTNUMBERFORMAT), True, IdealTextColor(BTOptions.Colori.COLORESFONDOBANCA), BTOptions.Colori.COLORESFONDOBANCA)
                        End If
                        abl.ScriviTXTScomm(" @ " & quota.ToString, True, temaSelezionato.genericFG, temaSelezionato.genericBG)
                        abl.ScriviTXTScomm(" | ", False, temaSelezionato.genericFG, temaSelezionato.genericBG)
                    End If
                    ' Single-winner markets show the result if the runner wins, then the
                    ' full-outcome maximum. Other markets also add each minimum after a slash, but
                    ' only when it differs from its maximum.
                    If m_btmercato.btMarketbook.numberOfWinners = 1 Then
                        abl.ScriviTXTScomm(plse.ToString("C2", BTNUMBERFORMAT), True, getColorFromDecimal(plse, False), temaSelezionato.genericBG)
                        abl.ScriviTXTScomm(" » ", False, temaSelezionato.genericFG, temaSelezionato.genericBG)
                        abl.ScriviTXTScomm(plmaxfdub.ToString("C2", BTNUMBERFORMAT), True, getColorFromDecimal(plmaxfdub, False), temaSelezionato.genericBG)
                    Else
                        abl.ScriviTXTScomm(plse.ToString("C2", BTNUMBERFORMAT), True, getColorFromDecimal(plse, False), temaSelezionato.genericBG)
                        If plsemin <> plse Then
                            abl.ScriviTXTScomm(" / ", True, getColorFromDecimal(0, False), temaSelezionato.genericBG)
                            abl.ScriviTXTScomm(plsemin.ToString("C2", BTNUMBERFORMAT), True, getColorFromDecimal(plsemin, False), temaSelezionato.genericBG)
                        End If
                        abl.ScriviTXTScomm(" » ", False, temaSelezionato.genericFG, temaSelezionato.genericBG)
                        abl.ScriviTXTScomm(plmaxfdub.ToString("C2", BTNUMBERFORMAT), True, getColorFromDecimal(plmaxfdub, False), temaSelezionato.genericBG)
                        If plminfdub <> plmaxfdub Then
                            abl.ScriviTXTScomm(" / ", True, temaSelezionato.genericFG, temaSelezionato.genericBG)
                            abl.ScriviTXTScomm(plminfdub.ToString("C2", BTNUMBERFORMAT), True, getColorFromDecimal(plminfdub, False), temaSelezionato.genericBG)
                        End If
                    End If
                Else
                    abl.rtfScommessa.Text = ""
                    abl.ScriviTXTScomm(My.Resources.RisorseBT.Valore_stake_non_valido, True, Color.Red, temaSelezionato.genericBG)
                End If
                ' The box is made visible in both branches, so the invalid-stake message shows
                ' too.
                abl.rtfScommessa.Visible = True
            Next
        Catch ex As Exception

        End Try
    End Sub
    Public Sub HideCosaSuccedeSeLadders()
        Try
            For Each abl As bookladder In listaladders
                If abl.rtfScommessa.Visible Then abl.rtfScommessa.Visible = False
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BUTTONHIDDENRUNNERCLICK(sender As Object, e As EventArgs)
        Try
            ' The button's Tag holds the grid row index. The row is shown again and its button
            ' removed, and when the last button goes, the strip is hidden and the layout
            ' recomputed.
            griglia.Rows.Item(BTCint(sender.tag)).Visible = True

            TS_HiddenRunners.Items.Remove(sender)
            If TS_HiddenRunners.Items.Count = 0 Then
                TS_HiddenRunners.Hide()
                RiposizionaControlliForm()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub mnumercatievento_paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Dim sendermnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Dim rett As Rectangle = sendermnu.ContentRectangle
            ' The menu item is owner-drawn: a background, the item image, a monitored-market icon
            ' and a favourite icon in 18 px steps, then the text.
            If sendermnu.Selected Then
                e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, rett)
            Else
                e.Graphics.FillRectangle(New SolidBrush(sendermnu.BackColor), rett)
            End If
            Dim rettimage As Rectangle = rett
            rettimage.X += 3
            rettimage.Width = ORDINICOLONNAEDIT
            rettimage.Height = ORDINICOLONNAEDIT
            rettimage.Y += CInt((rett.Height - ORDINICOLONNAEDIT) / 2)
            If sendermnu.Image IsNot Nothing Then e.Graphics.DrawImage(sendermnu.Image, rettimage)
            rettimage.X += 18
            Dim idmercato As String = sender.tag
            Dim ideventocorrente As String = ""
            ' For sport "7" the Tag holds "event,market" and is split into its two parts; for
            ' other sports the Tag is just the market id.
            If m_btmercato.idSport = "7" AndAlso idmercato.Contains(",") Then
                Dim Liste() As String = Split(idmercato, ",")
                idmercato = Liste(1)
                ideventocorrente = Liste(0)
            End If
            If ListaMKTMonitorati.Contains(idmercato) Then e.Graphics.DrawImage(My.Resources.RisorseBT._16_monitor, rettimage)
            ' This reads as (idSport = "7") = False, so for any other sport the event is the
            ' window's current event.
            If m_btmercato.idSport = "7" = False Then ideventocorrente = m_btmercato.idEvento
            rettimage.X += 18
            If PREF_GiaPreferito(m_btmercato.idSport, ideventocorrente, idmercato) Then e.Graphics.DrawImage(My.Resources.RisorseBT._16_pref, rettimage)

            ' The text starts 58 px in, past the item image and the two status icon slots.
            rett.X += 58
            rett.Width -= 58

            If sendermnu.Selected Then
                e.Graphics.DrawString(sendermnu.Text, sendermnu.Font, New SolidBrush(IdealTextColor(temaSelezionato.listvwlighterBG)), rett, GLOB_sf_centrosx)
            Else
                e.Graphics.DrawString(sendermnu.Text, sendermnu.Font, New SolidBrush(IdealTextColor(sendermnu.BackColor)), rett, GLOB_sf_centrosx)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub TastoDestroSuControlli(sender As Object, e As MouseEventArgs) Handles lblRisultato.MouseDown,
        lblScore.MouseDown, lblhome.MouseDown,
        lblAway.MouseDown, lblNomeEventoOrario.MouseDown, ProbBar1.MouseDown, TimeBar1.MouseDown, TableLayoutPanel_Ladders.MouseDown, ToolStrip1.MouseDown, PanelScore.MouseDown, pichome.MouseDown, picaway.MouseDown, PanelRaceTime.MouseDown, PanelScoreTennis.MouseDown, lblPercPunta.MouseDown, lblPercBanca.MouseDown, PanelTitolo.MouseDown, lblWindowTitolo.MouseDown, lblInGioco.MouseDown, ToolStripLVOrdini.MouseDown

        Try
            If e.Button = MouseButtons.Right Then
                ' All of these controls share one handler, so a right click anywhere on the
                ' window's header, score or bars opens the visibility menu.
                ContextMenuVisibilita.Show(MousePosition)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BarraPulsantiTSMI_Click(sender As Object, e As EventArgs) Handles BarraPulsantiTSMI.Click
        ' Each bar toggle only flips the Checked flag; RiposizionaControlliForm then applies the
        ' change to the layout.
        BarraPulsantiTSMI.Checked = Not BarraPulsantiTSMI.Checked
        RiposizionaControlliForm()
    End Sub

    Private Sub BarraTempoTSMI_Click(sender As Object, e As EventArgs) Handles BarraTempoTSMI.Click
        BarraTempoTSMI.Checked = Not BarraTempoTSMI.Checked
        RiposizionaControlliForm()
    End Sub

    Private Sub BarraRisultatoTSMI_Click(sender As Object, e As EventArgs) Handles BarraRisultatoTSMI.Click
        BarraRisultatoTSMI.Checked = Not BarraRisultatoTSMI.Checked
        RiposizionaControlliForm()
    End Sub

    Private Sub BarraProbabilitàToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BarraProbabilitàTSMI.Click
        BarraProbabilitàTSMI.Checked = Not BarraProbabilitàTSMI.Checked
        RiposizionaControlliForm()
    End Sub

    Private Sub BarraDiStatoTSMI_Click(sender As Object, e As EventArgs) Handles BarraDiStatoTSMI.Click
        BarraDiStatoTSMI.Checked = Not BarraDiStatoTSMI.Checked
        RiposizionaControlliForm()
    End Sub

    ''' <summary>
    ''' Shows (True) or hides (False) every bar of the visibility menu, then redoes the layout once.
    ''' </summary>
    Private Sub ImpostaTutteLeBarre(visibili As Boolean)
        BarraPulsantiTSMI.Checked = visibili
        BarraTempoTSMI.Checked = visibili
        BarraRisultatoTSMI.Checked = visibili
        BarraProbabilitàTSMI.Checked = visibili
        BarraDiStatoTSMI.Checked = visibili
        RiposizionaControlliForm()
    End Sub

    Private Sub AttivaTutteTSMI_Click(sender As Object, e As EventArgs) Handles AttivaTutteTSMI.Click
        ImpostaTutteLeBarre(True)
    End Sub

    Private Sub DisattivaTutteTSMI_Click(sender As Object, e As EventArgs) Handles DisattivaTutteTSMI.Click
        ImpostaTutteLeBarre(False)
    End Sub

    Private Sub TSB_Opzioni_Click(sender As Object, e As EventArgs) Handles TSB_Opzioni.Click
        ' Page 2 of the options dialog is the market window page.
        GLOB_MAINFORM.doOpzioni(2)
    End Sub

    Private Sub BtnOpzioniGriglia_Click(sender As Object, e As EventArgs) Handles BtnOpzioniGriglia.Click
        ' Page 3 of the options dialog is the grid page.
        GLOB_MAINFORM.doOpzioni(3)
    End Sub

    ''' <summary>
    ''' Flips the topmost state of the detached window and shows the matching pin icon, as the
    ''' detach does.
    ''' </summary>
    Private Sub BtnTopMost_Click(sender As Object, e As EventArgs) Handles BtnTopMost.Click
        ' eratopmost holds the current state. In the dark theme the pin icon is drawn with its
        ' colours inverted.
        eratopmost = Not eratopmost
        Me.TopMost = eratopmost
        Dim icona As Image = If(eratopmost, My.Resources.RisorseBT._12_topmost, My.Resources.RisorseBT._12_notopmost)
        If GLOB_ISTEMASCURO Then icona = InvertImageColors(icona)
        BtnTopMost.Image = icona
    End Sub

    ' The status bar icons animate while the mouse is over them, as the account icon of the main
    ' window does, and go back to the static icon on leaving.
    Private Sub StatusUPDATEBOOKFREQUENCY_MouseEnter(sender As Object, e As EventArgs) Handles StatusUPDATEBOOKFREQUENCY.MouseEnter
        If GLOB_ISTEMASCURO Then
            StatusUPDATEBOOKFREQUENCY.Image = My.Resources.RisorseBT._24_refresh_ani_white
        Else
            StatusUPDATEBOOKFREQUENCY.Image = My.Resources.RisorseBT._24_refresh_ani_black
        End If
    End Sub

    Private Sub StatusUPDATEBOOKFREQUENCY_MouseLeave(sender As Object, e As EventArgs) Handles StatusUPDATEBOOKFREQUENCY.MouseLeave
        If GLOB_ISTEMASCURO Then
            ' On leaving, the dark theme inverts the black static icon instead of using a separate
            ' white resource.
            StatusUPDATEBOOKFREQUENCY.Image = InvertImageColors(My.Resources.RisorseBT._24_refresh_black)
        Else
            StatusUPDATEBOOKFREQUENCY.Image = My.Resources.RisorseBT._24_refresh_black
        End If
    End Sub

    Private Sub TSS_RitardoScomm_MouseEnter(sender As Object, e As EventArgs) Handles TSS_RitardoScomm.MouseEnter
        If GLOB_ISTEMASCURO Then
            TSS_RitardoScomm.Image = My.Resources.RisorseBT._24_hover_clock_white
        Else
            TSS_RitardoScomm.Image = My.Resources.RisorseBT._24_hover_clock_black
        End If
    End Sub

    Private Sub TSS_RitardoScomm_MouseLeave(sender As Object, e As EventArgs) Handles TSS_RitardoScomm.MouseLeave
        ' The same as the refresh icon: the dark theme gets the inverted black clock.
        If GLOB_ISTEMASCURO Then
            TSS_RitardoScomm.Image = InvertImageColors(My.Resources.RisorseBT._24_clock_black)
        Else
            TSS_RitardoScomm.Image = My.Resources.RisorseBT._24_clock_black
        End If
    End Sub

    ''' <summary>
    ''' Opens the low-latency time window of this market. It is made once; closing it only hides
    ''' it, so a later click shows the same window again.
    ''' </summary>
    Private Sub TSS_RitardoScomm_Click(sender As Object, e As EventArgs) Handles TSS_RitardoScomm.Click
        Try
            If myfrmTimer Is Nothing Then
                myfrmTimer = New frmMKTTime
                ' setmkt runs only when the window is created, binding it to this form's market
                ' and result receiver.
                myfrmTimer.setmkt(m_btmercato, m_RicevitoreRis, Me)
            End If
            myfrmTimer.Show()
            myfrmTimer.BringToFront()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Draws the stadium name in the score panel, in the same style as the elapsed-time label.
    ''' </summary>
    Private Sub lblInfo_Paint(sender As Object, e As PaintEventArgs) Handles lblInfo.Paint
        Try
            ' The background is a vertical gradient from the theme's darker to its lighter list
            ' colour, with m_nomestadio centred on it and a dark grey border around it.
            Dim LGBrx As New LinearGradientBrush(lblInfo.ClientRectangle, temaSelezionato.listvwdarkerBG, temaSelezionato.listvwlighterBG, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(LGBrx, lblInfo.ClientRectangle)
            e.Graphics.DrawString(m_nomestadio, lblInfo.Font, New SolidBrush(lblInfo.ForeColor), lblInfo.ClientRectangle, GLOB_sf_centrato)
            System.Windows.Forms.ControlPaint.DrawBorder(e.Graphics, lblInfo.DisplayRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
