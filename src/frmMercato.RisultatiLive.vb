' Refreshes the market form's live-results area from whichever score feed matches the form's sport
' id: the "1" branch reads goals, timeline, possession, lineups and match details from risCalcio,
' the "7522" branch looks up a BFTennisResult by event id, and the "2" branch reads sets, games
' and serving from risTB. All branches share the one-shot flag m_prima_ricevuto_risultati, which
' enables the menu items and saves settings on the first usable result. Layout changes are
' collected in a local flag so the form is repositioned once, at the end. Any exception is logged
' and swallowed, so the next call simply tries again.
Imports Betfair.ESAClient.Protocol
Imports SyriRen.ladderCalcio
Imports SyriRen.TIPO_EVENTO_TEMPO_REALE
Imports SyriRen.TIPO_TeamHA
Imports SyriRen.modBFTennisScores
Imports ScottPlot
Imports System.Net.Mail
Imports System.Linq
Imports SyriRen.modOpzioni
Imports SyriRen.SetupCSV
Imports MimeKit
Imports SyriRen.modAutomazione
Imports SyriRen.modLadderMaker


Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and works only on form fields, so it can be called repeatedly on every
    ''' refresh. Each call reapplies the current feed state, and caches such as m_risultatoCalcio
    ''' keep unchanged labels from being rewritten.
    ''' </summary>
    Private Sub RappresentaRisultati()

        ' Set by a branch when a control that affects layout changes visibility, or on the first
        ' tennis result. It is checked once after the branches so RiposizionaControlliForm runs a
        ' single time for those changes.
        Dim daRiposizionare As Boolean

        Try

            ' PicStats is repainted on every call in this branch, even when the result bars are
            ' turned off in the options.
            If FRMMKT_idsport = "1" Then 'Uniformare con metodo afterscorechanged
                PicStats.Invalidate()


                ' The rest runs only if live results are on and at least one of the time bar or
                ' result bar is enabled.
                If BTOptions.Risultati.RisultatiLiveAttivi AndAlso (BTOptions.Risultati.BarraTempi Or BTOptions.Risultati.BarraRisultato) Then

                    ' There are three outcomes. With no data and the market not closed, or with
                    ' data not yet elaborato, the results are reset through
                    ' AnnullamentoRisultatiCalcio. With elaborated data, the display is drawn.
                    ' With no data and a closed market, nothing happens.
                    If risCalcio Is Nothing And m_btmercato.btMarketbook.status <> MarketStatus.CLOSED Then
                        AnnullamentoRisultatiCalcio()
                    ElseIf Not risCalcio Is Nothing AndAlso Not risCalcio.elaborato Then
                        AnnullamentoRisultatiCalcio()
                    ElseIf Not risCalcio Is Nothing Then


                        ' The predictor tab is added back only if it is missing, not detached into
                        ' its own window, and enabled in the window options.
                        If m_predictorAttivo Then

                            If TabControl1.TabPages.Contains(TP_Predictor) = False And Not tabPredictor_staccata _
                            And BTOptions.FinestraMercato.schedaPredictor Then TabControl1.TabPages.Add(TP_Predictor)

                            ' The lambda reset button is shown once lambda1 is positive. It is
                            ' never hidden again here.
                            If risCalcio.lambda1 > 0 Then
                                BtnLambdaReset.Visible = True
                            End If

                            TP_Predictor.Enabled = True

                        End If

                        ' Every ladder receives the raw score string before the display formatting
                        ' below changes it.
                        Dim risultato_attuale As String = risCalcio.GetRisultato

                        For Each L As bookladder In listaladders

                            L.cambiatorisultato(risultato_attuale)

                        Next

                        ' A score with a bracketed part is split onto two lines, with a line break
                        ' before each "(", and the label switches to font8bold. For example, "1 -
                        ' 1 (4 - 3)" shows "1 - 1" above "(4 - 3)". The font is not reset in this
                        ' method.
                        If risultato_attuale.Contains("(") Then
                            risultato_attuale = risultato_attuale.Replace("(", vbNewLine & "(") ' per sicurezza
                            lblScore.Font = font8bold
                        End If

                        ' m_risultatoCalcio holds the formatted text. The label and the
                        ' impossible-score update through AggiornaCasiSVSP run only when the
                        ' displayed score actually changes.
                        If Not risultato_attuale = m_risultatoCalcio Then
                            m_risultatoCalcio = risultato_attuale
                            lblScore.Text = m_risultatoCalcio
                            If BTOptions.Risultati.RisultatiImpossibili Then AggiornaCasiSVSP(True)
                        End If

                        ' The match-state label is written only on change, which avoids needless
                        ' repaints.
                        If risCalcio.StatoPartita <> lblTempoTrascorso.Text Then
                            lblTempoTrascorso.Text = risCalcio.StatoPartita
                        End If

                        ' The time bar gets the bar minute, the real minute, the match length and
                        ' the event list on every call.
                        With TimeBar1
                            .minutobarra = risCalcio.MinutoBarra
                            .minutovero = risCalcio.MinutoVero
                            .tempopartita = risCalcio.tempopartita
                            .setEventi(risCalcio.eventi)
                        End With


                        ' A value of -1 marks first-half goals as unknown, so both sides must be
                        ' known. The text is built and compared before it is assigned. With 2 and
                        ' 1 it reads the RIS_Match_Status_1T resource followed by ": 2 - 1".
                        If risCalcio.GoalF1T_H > -1 And risCalcio.GoalF1T_A > -1 Then
                            If TimeBar1.risultato1t <> My.Resources.RisorseBT.RIS_Match_Status_1T & ": " & risCalcio.GoalF1T_H.ToString & " - " & risCalcio.GoalF1T_A.ToString Then
                                TimeBar1.risultato1t = My.Resources.RisorseBT.RIS_Match_Status_1T & ": " & risCalcio.GoalF1T_H.ToString & " - " & risCalcio.GoalF1T_A.ToString
                            End If
                        End If


                        ' The lineups button appears once the home lineup has entries. If the
                        ' lineups window is open, its table is rebuilt on every call.
                        If risCalcio.FormazioneH.Count > 0 Then
                            TSBFormazioni.Visible = True
                            If Not myfrmformazioni Is Nothing Then myfrmformazioni.TabellaFormazioni()
                        End If


                        ' Visibility depends only on the away share being positive, so a 0 away
                        ' share hides the label whatever the home share is. The tooltip is
                        ' refreshed whenever possession exists, but the label is shown only in the
                        ' normal window mode.
                        If risCalcio.RIS_possperc_away > 0 Then
                            ToolTip1.SetToolTip(lblPossesso, My.Resources.RisorseBT.Possesso_palla & ": " & risCalcio.RIS_possperc_home & " % | " & risCalcio.RIS_possperc_away & " %")

                            If modo_FinMercato = modoFinMercato.normale Then


                                If lblPossesso.Visible = False Then
                                    lblPossesso.Visible = True
                                    daRiposizionare = True
                                End If
                                ' The label is repainted on every call while it is shown, so it
                                ' reflects the current percentages.
                                lblPossesso.Invalidate()
                            End If
                        Else
                            If lblPossesso.Visible = True Then
                                lblPossesso.Visible = False
                                daRiposizionare = True
                            End If
                        End If


                        ' This setup runs once per form, on the first elaborated result. It fills
                        ' the team names, enables and checks both bar menu items, adds the
                        ' statistics tab, and then saves the settings through
                        ' FMKT_AggiornaParametriCFG after the flag is set.
                        If Not m_prima_ricevuto_risultati Then
                            lblhome.Text = m_btmercato.NomeHome
                            lblAway.Text = m_btmercato.NomeAway
                            BarraRisultatoTSMI.Enabled = True
                            BarraTempoTSMI.Enabled = True
                            BarraRisultatoTSMI.Checked = BTOptions.Risultati.BarraRisultato
                            BarraTempoTSMI.Checked = BTOptions.Risultati.BarraTempi
                            If TabControl1.TabPages.Contains(TP_Stats) = False And BTOptions.FinestraMercato.schedaStatistiche Then TabControl1.TabPages.Add(TP_Stats) 'ora contiene anche h2h
                            splitContStatistiche.Panel1Collapsed = False
                            ' The head-to-head panel stays collapsed when m_cisonoH2H is False.
                            splitContStatistiche.Panel2Collapsed = Not m_cisonoH2H

                            m_prima_ricevuto_risultati = True

                            FMKT_AggiornaParametriCFG(False, False, False)

                        End If

                        ' The stadium is read only while m_nomestadio is empty, and "()" is
                        ' stripped from it. A name that is blank after trimming becomes the
                        ' localized "not available" text. Because that text is not empty, the feed
                        ' is not checked again.
                        If m_nomestadio = "" AndAlso Not risCalcio.NomeStadio Is Nothing AndAlso risCalcio.NomeStadio.Length > 0 Then
                            m_nomestadio = risCalcio.NomeStadio.Replace("()", "")
                            If m_nomestadio.Trim.Length = 0 Then m_nomestadio = My.Resources.RisorseBT.Stadio_non_disponibile
                        End If

                        ' The referee is captured once and shown as a fading tooltip on the
                        ' elapsed-time label.
                        If m_nomearbitro = "" AndAlso Not risCalcio.Arbitro Is Nothing AndAlso risCalcio.Arbitro.Length > 0 Then
                            m_nomearbitro = risCalcio.Arbitro
                            If m_nomearbitro.Length > 0 Then
                                TT_Arbitro.UseFading = True
                                TT_Arbitro.SetToolTip(lblTempoTrascorso, m_nomearbitro)
                            End If
                        End If

                        ' When CaricaGagliardetti returns True, the layout is redone right away.
                        ' This is independent of daRiposizionare, so one call can reposition
                        ' twice.
                        If CaricaGagliardetti() Then
                            RiposizionaControlliForm()
                        End If

                        ' Each side's playing system is stored once, the first time it arrives
                        ' non-empty, and attached as a tooltip to that side's picture box.
                        If m_SistemaGiocoH = "" AndAlso Not risCalcio.SistemaGiocoH Is Nothing AndAlso risCalcio.SistemaGiocoH.Length > 0 Then
                            m_SistemaGiocoH = risCalcio.SistemaGiocoH
                            ToolTip1.SetToolTip(pichome, risCalcio.SistemaGiocoH)
                        End If

                        If m_SistemaGiocoA = "" AndAlso Not risCalcio.SistemaGiocoA Is Nothing AndAlso risCalcio.SistemaGiocoA.Length > 0 Then
                            m_SistemaGiocoA = risCalcio.SistemaGiocoA
                            ToolTip1.SetToolTip(picaway, risCalcio.SistemaGiocoA)
                        End If

                        ' The predictor views are redrawn after all the data above has been
                        ' updated.
                        If m_predictorAttivo Then
                            DrawPredictorEvents()
                            DrawPredictorPlots()
                        End If

                        ' Both name labels are repainted on every call, not only on the first
                        ' result.
                        lblAway.Invalidate()
                        lblhome.Invalidate()


                    End If

                End If

            ElseIf FRMMKT_idsport = "7522" Then '----------------------------TAB TENNIS


                ' FRMMKT_ideventoRIS is used to look up the result. When the lookup returns
                ' Nothing, the waiting message shows instead.
                Dim tmp As BFTennisResult = getTBResultsByEventID(FRMMKT_ideventoRIS)

                If Not tmp Is Nothing Then

                    ' The set header, serving icons and status are hidden before the refill. Only
                    ' the status can come back in this branch.
                    lblSet.Visible = False
                    lblStatusTennis.Visible = False
                    PbServingH.Visible = False
                    PbServingA.Visible = False
                    lblTennisPuntiH.ForeColor = Color.Gold
                    lblTennisPuntiA.ForeColor = Color.Gold

                    ' The feed is aligned to the market by comparing home names without regard to
                    ' case. If the market's home is "A" and the feed lists "B" as home, the Else
                    ' branch swaps every field so the left column still shows the market's home
                    ' side.
                    If tmp.score.home.name.ToLower = m_btmercato.NomeHome.ToLower Then
                        lblHomeTennis.Text = tmp.score.home.name
                        lblAwayTennis.Text = tmp.score.away.name

                        lblTennisPuntiH.Text = tmp.score.home.score
                        lblTennisPuntiA.Text = tmp.score.away.score

                        ' Each period column is shown only if that side's quarterByQuarter has
                        ' enough entries, up to four. Missing periods are hidden rather than
                        ' blanked.
                        lblSet1H.Visible = tmp.score.home.quarterByQuarter.Count > 0
                        If tmp.score.home.quarterByQuarter.Count > 0 Then lblSet1H.Text = tmp.score.home.quarterByQuarter(0).ToString
                        lblSet1A.Visible = tmp.score.away.quarterByQuarter.Count > 0
                        If tmp.score.away.quarterByQuarter.Count > 0 Then lblSet1A.Text = tmp.score.away.quarterByQuarter(0).ToString

                        lblSet2H.Visible = tmp.score.home.quarterByQuarter.Count > 1
                        If tmp.score.home.quarterByQuarter.Count > 1 Then lblSet2H.Text = tmp.score.home.quarterByQuarter(1).ToString
                        lblSet2A.Visible = tmp.score.away.quarterByQuarter.Count > 1
                        If tmp.score.away.quarterByQuarter.Count > 1 Then lblSet2A.Text = tmp.score.away.quarterByQuarter(1).ToString

                        lblSet3H.Visible = tmp.score.home.quarterByQuarter.Count > 2
                        If tmp.score.home.quarterByQuarter.Count > 2 Then lblSet3H.Text = tmp.score.home.quarterByQuarter(2).ToString
                        lblSet3A.Visible = tmp.score.away.quarterByQuarter.Count > 2
                        If tmp.score.away.quarterByQuarter.Count > 2 Then lblSet3A.Text = tmp.score.away.quarterByQuarter(2).ToString

                        lblSet4H.Visible = tmp.score.home.quarterByQuarter.Count > 3
                        If tmp.score.home.quarterByQuarter.Count > 3 Then lblSet4H.Text = tmp.score.home.quarterByQuarter(3).ToString
                        lblSet4A.Visible = tmp.score.away.quarterByQuarter.Count > 3
                        If tmp.score.away.quarterByQuarter.Count > 3 Then lblSet4A.Text = tmp.score.away.quarterByQuarter(3).ToString

                    Else

                        ' This mirrors the block above with the feed's home and away swapped.
                        lblHomeTennis.Text = tmp.score.away.name
                        lblAwayTennis.Text = tmp.score.home.name

                        lblTennisPuntiH.Text = tmp.score.away.score
                        lblTennisPuntiA.Text = tmp.score.home.score

                        lblSet1H.Visible = tmp.score.away.quarterByQuarter.Count > 0
                        If tmp.score.away.quarterByQuarter.Count > 0 Then lblSet1H.Text = tmp.score.away.quarterByQuarter(0).ToString
                        lblSet1A.Visible = tmp.score.home.quarterByQuarter.Count > 0
                        If tmp.score.home.quarterByQuarter.Count > 0 Then lblSet1A.Text = tmp.score.home.quarterByQuarter(0).ToString

                        lblSet2H.Visible = tmp.score.away.quarterByQuarter.Count > 1
                        If tmp.score.away.quarterByQuarter.Count > 1 Then lblSet2H.Text = tmp.score.away.quarterByQuarter(1).ToString
                        lblSet2A.Visible = tmp.score.home.quarterByQuarter.Count > 1
                        If tmp.score.home.quarterByQuarter.Count > 1 Then lblSet2A.Text = tmp.score.home.quarterByQuarter(1).ToString

                        lblSet3H.Visible = tmp.score.away.quarterByQuarter.Count > 2
                        If tmp.score.away.quarterByQuarter.Count > 2 Then lblSet3H.Text = tmp.score.away.quarterByQuarter(2).ToString
                        lblSet3A.Visible = tmp.score.home.quarterByQuarter.Count > 2
                        If tmp.score.home.quarterByQuarter.Count > 2 Then lblSet3A.Text = tmp.score.home.quarterByQuarter(2).ToString

                        lblSet4H.Visible = tmp.score.away.quarterByQuarter.Count > 3
                        If tmp.score.away.quarterByQuarter.Count > 3 Then lblSet4H.Text = tmp.score.away.quarterByQuarter(3).ToString
                        lblSet4A.Visible = tmp.score.home.quarterByQuarter.Count > 3
                        If tmp.score.home.quarterByQuarter.Count > 3 Then lblSet4A.Text = tmp.score.home.quarterByQuarter(3).ToString

                    End If

                    ' The column headers follow the feed's home count whichever way the sides were
                    ' mapped. The fifth column is always hidden in this branch.
                    lblset1.Visible = tmp.score.home.quarterByQuarter.Count > 0
                    lblset2.Visible = tmp.score.home.quarterByQuarter.Count > 1
                    lblset3.Visible = tmp.score.home.quarterByQuarter.Count > 2
                    lblset4.Visible = tmp.score.home.quarterByQuarter.Count > 3
                    lblSet5H.Visible = False
                    lblSet5A.Visible = False
                    lblset5.Visible = False

                    ' The status text comes from m_RicevitoreRis.getTBStatus only when a status is
                    ' present. Otherwise it stays hidden from the reset above.
                    If Not tmp.status Is Nothing Then
                        lblStatusTennis.Text = m_RicevitoreRis.getTBStatus(tmp)
                        lblStatusTennis.ForeColor = temaSelezionato.testoLVverde
                        lblStatusTennis.Visible = True
                    End If

                    ' Tennis has no time bar, so only the result bar item is enabled. daRiposizionare forces
                    ' a layout pass for the tennis panel.
                    If Not m_prima_ricevuto_risultati Then

                        BarraRisultatoTSMI.Enabled = True
                        BarraRisultatoTSMI.Checked = BTOptions.Risultati.BarraRisultato

                        daRiposizionare = True

                        m_prima_ricevuto_risultati = True

                        FMKT_AggiornaParametriCFG(False, False, False)


                    End If

                Else ' non ci sono risultati oppure NON ho trovato la partita oppure NON l' ho ancora agganciata
                    ' The set and points labels are left unchanged, so the last known score stays
                    ' on screen under the yellow waiting message.
                    lblStatusTennis.Text = My.Resources.RisorseBT.Attesa_Risultati
                    lblStatusTennis.ForeColor = Color.Yellow
                    lblStatusTennis.Visible = True
                    lblStatusTennis.Invalidate()

                End If


            ElseIf FRMMKT_idsport = "2" Then '----------------------------

                ' The "2" branch works from risTB. Its first-result setup and waiting message
                ' mirror the "7522" branch.
                If Not risTB Is Nothing Then

                    Dim tennisFinished As Boolean = False
                    ' Both "finished" and "raindelay" are matched in lowercase and count as
                    ' stopped. A stopped match freezes the points and hides the serving icons.
                    If Not risTB.matchStatus Is Nothing Then tennisFinished = risTB.matchStatus.ToLower = "finished" Or risTB.matchStatus.ToLower = "raindelay"

                    ' TENNIS_Min_Current_Set only grows. If it reached 3 and the feed later
                    ' reports set 2, columns 1 to 3 stay visible while column 2 is highlighted.
                    If risTB.currentSet > TENNIS_Min_Current_Set Then TENNIS_Min_Current_Set = risTB.currentSet

                    lblStatusTennis.Visible = False
                    lblSet.Visible = risTB.currentSet > 0
                    ' The set label is hidden while currentSet is 0. Otherwise it shows the
                    ' abbreviated ordinal followed by "Set".
                    lblSet.Text = getAbbreviazContatore(risTB.currentSet) & " Set"
                    ' Points are left at their last value once the match has stopped.
                    If Not tennisFinished Then
                        lblTennisPuntiH.Text = risTB.score.home.score
                        lblTennisPuntiA.Text = risTB.score.away.score
                    End If
                    lblTennisPuntiH.ForeColor = Color.Gold
                    lblTennisPuntiA.ForeColor = Color.Gold

                    If tennisFinished Then '[1473]
                        PbServingH.Visible = False
                        PbServingA.Visible = False
                    Else
                        PbServingH.Visible = risTB.score.home.isServing
                        PbServingA.Visible = risTB.score.away.isServing
                    End If


                    ' Column visibility follows the high-water mark, not the live currentSet.
                    lblSet1H.Visible = TENNIS_Min_Current_Set >= 1
                    lblSet1A.Visible = TENNIS_Min_Current_Set >= 1
                    lblset1.Visible = TENNIS_Min_Current_Set >= 1

                    lblSet2H.Visible = TENNIS_Min_Current_Set >= 2
                    lblSet2A.Visible = TENNIS_Min_Current_Set >= 2
                    lblset2.Visible = TENNIS_Min_Current_Set >= 2

                    lblSet3H.Visible = TENNIS_Min_Current_Set >= 3
                    lblSet3A.Visible = TENNIS_Min_Current_Set >= 3
                    lblset3.Visible = TENNIS_Min_Current_Set >= 3

                    lblSet4H.Visible = TENNIS_Min_Current_Set >= 4
                    lblSet4A.Visible = TENNIS_Min_Current_Set >= 4
                    lblset4.Visible = TENNIS_Min_Current_Set >= 4

                    lblSet5H.Visible = TENNIS_Min_Current_Set >= 5
                    lblSet5A.Visible = TENNIS_Min_Current_Set >= 5
                    lblset5.Visible = TENNIS_Min_Current_Set >= 5


                    ' Only the column for the live set is gold and the rest are white. IIf returns
                    ' Object, which is converted to Color when it is assigned.
                    lblSet1H.ForeColor = IIf(risTB.currentSet = 1, Color.Gold, Color.White)
                    lblSet1A.ForeColor = IIf(risTB.currentSet = 1, Color.Gold, Color.White)
                    lblSet2H.ForeColor = IIf(risTB.currentSet = 2, Color.Gold, Color.White)
                    lblSet2A.ForeColor = IIf(risTB.currentSet = 2, Color.Gold, Color.White)
                    lblSet3H.ForeColor = IIf(risTB.currentSet = 3, Color.Gold, Color.White)
                    lblSet3A.ForeColor = IIf(risTB.currentSet = 3, Color.Gold, Color.White)
                    lblSet4H.ForeColor = IIf(risTB.currentSet = 4, Color.Gold, Color.White)
                    lblSet4A.ForeColor = IIf(risTB.currentSet = 4, Color.Gold, Color.White)
                    lblSet5H.ForeColor = IIf(risTB.currentSet = 5, Color.Gold, Color.White)
                    lblSet5A.ForeColor = IIf(risTB.currentSet = 5, Color.Gold, Color.White)

                    ' These are the sets won by each side, shown whether or not the match has
                    ' stopped.
                    lblTennisSetH.Text = risTB.score.home.sets
                    lblTennisSetA.Text = risTB.score.away.sets
                    lblTennisSetH.Visible = True
                    lblTennisSetA.Visible = True
                    lblTennisSet.Visible = True

                    ' Only the words "Finished" and "RainDelay" are replaced with localized text.
                    ' Any other status text passes through unchanged, shown in light green.
                    If tennisFinished Then '1473
                        If Not risTB.matchStatus Is Nothing Then
                            lblStatusTennis.Text = risTB.matchStatus.Replace("Finished", My.Resources.RisorseBT.Eventi_Terminata).Replace("RainDelay", My.Resources.RisorseBT.TENNIS_Sospesa_per_pioggia)
                            lblStatusTennis.ForeColor = Color.LightGreen
                            lblStatusTennis.Visible = True
                        End If
                    Else

                        ' Completed-set games fill the columns in sequence order, and entries
                        ' beyond the fifth are ignored. The Select Case below then overwrites the
                        ' live set's column with the current games. For example, with currentSet
                        ' 2, sequence "6","3" and games "4", the columns read "6" and "4".
                        Dim k As Integer = 0
                        For Each s As String In risTB.score.home.gameSequence
                            If k = 0 Then lblSet1H.Text = s
                            If k = 1 Then lblSet2H.Text = s
                            If k = 2 Then lblSet3H.Text = s
                            If k = 3 Then lblSet4H.Text = s
                            If k = 4 Then lblSet5H.Text = s
                            k += 1
                        Next

                        k = 0
                        For Each s As String In risTB.score.away.gameSequence
                            If k = 0 Then lblSet1A.Text = s
                            If k = 1 Then lblSet2A.Text = s
                            If k = 2 Then lblSet3A.Text = s
                            If k = 3 Then lblSet4A.Text = s
                            If k = 4 Then lblSet5A.Text = s
                            k += 1
                        Next

                        Select Case risTB.currentSet
                            Case 1
                                lblSet1H.Text = risTB.score.home.games
                            Case 2
                                lblSet2H.Text = risTB.score.home.games
                            Case 3
                                lblSet3H.Text = risTB.score.home.games
                            Case 4
                                lblSet4H.Text = risTB.score.home.games
                            Case 5
                                lblSet5H.Text = risTB.score.home.games
                        End Select

                        Select Case risTB.currentSet
                            Case 1
                                lblSet1A.Text = risTB.score.away.games
                            Case 2
                                lblSet2A.Text = risTB.score.away.games
                            Case 3
                                lblSet3A.Text = risTB.score.away.games
                            Case 4
                                lblSet4A.Text = risTB.score.away.games
                            Case 5
                                lblSet5A.Text = risTB.score.away.games
                        End Select

                    End If

                    ' Unlike the "7522" branch, names are set only on the first result and are
                    ' taken from the feed as they are, without matching them to the market's home
                    ' side.
                    If Not m_prima_ricevuto_risultati Then
                        lblHomeTennis.Text = risTB.score.home.name
                        lblAwayTennis.Text = risTB.score.away.name
                        BarraRisultatoTSMI.Enabled = True
                        BarraRisultatoTSMI.Checked = BTOptions.Risultati.BarraRisultato
                        daRiposizionare = True

                        m_prima_ricevuto_risultati = True

                        FMKT_AggiornaParametriCFG(False, False, False)


                    End If

                Else ' non ci sono risultati oppure NON ho trovato la partita oppure NON l' ho ancora agganciata
                    lblStatusTennis.Text = My.Resources.RisorseBT.Attesa_Risultati
                    lblStatusTennis.ForeColor = Color.Yellow
                    lblStatusTennis.Visible = True
                    lblStatusTennis.Invalidate()

                End If

            End If

            ' This one layout pass covers every visibility change collected by the branches above.
            If daRiposizionare Then
                RiposizionaControlliForm()
            End If


        Catch ex As Exception
            ' The method name is logged with the exception, and the exception is not rethrown. A
            ' failure partway through leaves some controls updated and others stale until the next
            ' call.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub


End Class
