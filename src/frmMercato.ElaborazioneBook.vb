' Refreshes the market window each time the market object raises ElaboratoBook, copying the latest
' book figures into status-strip labels, the event-time label and the total cash-out button. Most
' controls are written only when the new text, colour or value differs from what is shown, with
' form fields caching the last delay, time-label stamp and cash-out amount. A flag makes a
' one-time setup step run on the first book processed. After that the grid, the cases list and the
' percentage labels are repainted, the correct-score and auto-sort features run when enabled, and
' Excel is updated last.
Imports System.Net.WebRequestMethods
Imports Betfair.ESAClient
Imports BetfairCOM.Betfair.API.Interop

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

#Region "Variabili Form"
#End Region

#Region "----------------------- FUNZIONI UTILI FORM MERCATO ----------------------"
    '------------------------------------------------------------------------------------------
    Private Sub EventoElaboratoBook(ByRef sender As Object) Handles m_btmercato.ElaboratoBook
        ' Every exception raised while refreshing is caught at the end, so the handler returns
        ' normally to whatever raised ElaboratoBook.
        Try


            ' Both times are formatted with the "T" long-time pattern, so the comparison is to the
            ' second; the label turns green only while the streamed change time matches the
            ' current clock second.
            If BTOptions.FinestraMercato.mostraLastUpdate Then
                If BTOptions.Betfair.modoESA Then
                    Dim valoredomanda As String = m_btmercato.ESA_MarketChanged.ToString("T", BTDATEFORMAT)
                    If valoredomanda = Now.ToString("T", BTDATEFORMAT) Then
                        TSL_LastUpdate.ForeColor = temaSelezionato.testoLVverde
                    Else
                        TSL_LastUpdate.ForeColor = temaSelezionato.genericFG
                    End If
                    ' Assigning only on change avoids repainting the status strip on every update.
                    If valoredomanda <> TSL_LastUpdate.Text Then TSL_LastUpdate.Text = valoredomanda
                Else
                    ' Without streaming there is no market-change time, so the local time of this
                    ' refresh is shown instead.
                    TSL_LastUpdate.Text = Now.ToString("T", BTDATEFORMAT)
                End If
            End If
            If BTOptions.FinestraMercato.mostraLiquidita Then
                Dim valoredomandaliq As String = My.Resources.RisorseBT.Liq_mercato & ": " & m_btmercato.btMarketbook.totalAvailable.ToString("C2", BTNUMBERFORMAT)
                If valoredomandaliq <> TS_Liquidita.Text Then TS_Liquidita.Text = valoredomandaliq
            End If
            If BTOptions.FinestraMercato.mostraBetDelay Then
                ' betDelayRappresentato holds the delay last written to the label, so the text is
                ' rebuilt only when the book's delay changes.
                If betDelayRappresentato <> m_btmercato.btMarketbook.betDelay Then
                    TSS_RitardoScomm.Text = m_btmercato.btMarketbook.betDelay.ToString & " " & My.Resources.RisorseBT.Abbrev_sec
                    betDelayRappresentato = m_btmercato.btMarketbook.betDelay
                End If
            End If
            If BTOptions.FinestraMercato.mostraLastSusp Then
                ' A Date compared with Nothing is compared with its default minimum value, so this
                ' holds only once a suspension time has been set.
                If m_btmercato.MKT_datasospeso > Nothing Then
                    Dim valoredomanda4String As String = My.Resources.RisorseBT.Abbr_Ult_Sosp & " " & m_btmercato.MKT_datasospeso.ToString("T")
                    If valoredomanda4String <> TSS_LastSusp.Text Then
                        TSS_LastSusp.Text = valoredomanda4String
                        TSS_LastSusp.Visible = True
                    End If
                End If
            End If
            '-----------------------------------------------------------------------------------------
            '----------------------------------- ORARIO EVENTO -------------------------
            If m_timelabel_last <> m_btmercato.TIMELABEL_lastUpdate Then
                ' The flag starts False and becomes True only when the label text changes, because
                ' only then can its width, and so its position, change.
                Dim aggTestolblInGioco As Boolean
                With lblInGioco
                    Dim valore As String
                    valore = m_btmercato.TIMELABEL_testo
                    If valore <> .Text Then
                        aggTestolblInGioco = True
                        .Text = valore
                    End If
                    Dim valore1Col As Color = m_btmercato.TIMELABEL_colore
                    If valore1Col <> .ForeColor Then .ForeColor = valore1Col
                    If aggTestolblInGioco Then
                        ' The label is right-aligned with an 8 pixel margin; with a client width
                        ' of 800 and a label width of 120, Left becomes 672.
                        .Left = Me.ClientSize.Width - .Width - 4 - 4
                        ' The event name stays visible only if it ends before the time label
                        ' starts and the window is in normal mode.
                        lblNomeEventoOrario.Visible = (.Left > lblNomeEventoOrario.Left + lblNomeEventoOrario.Width) And (modo_FinMercato = modoFinMercato.normale)
                    End If
                End With
                ' Storing the stamp means this block runs again only after the market object
                ' produces a new time label.
                m_timelabel_last = m_btmercato.TIMELABEL_lastUpdate
            End If
            If m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                'CASHOUT TOTALE AUTOMATICO---------------------------------------------------
                m_forzaCashoutTotNoDisp = (BTOptions.CashOut.ControllaPercBook AndAlso ((m_btmercato.MKT_PercentualeBanca <= (BTOptions.CashOut.MinPercBookB / 100) * m_btmercato.btMarketbook.numberOfWinners) Or (m_btmercato.MKT_PercentualePunta >= (BTOptions.CashOut.MaxPercBookP / 100) * m_btmercato.btMarketbook.numberOfWinners))) Or _
                                          m_btmercato.ListaIBTRScommesseInCorso.Count > 0
                ' The forcing flag set just above is True when the book check is on and either the
                ' lay book is at most MinPercBookB percent of the winner count or the back book is
                ' at least MaxPercBookP percent of it, or when any in-progress bets are listed.
                ' With MinPercBookB 95 and one winner the limit is 0.95, so a lay book of 0.93
                ' hides the button.
                If m_btmercato.MKT_cashoutTOT_disponibile = False Or m_forzaCashoutTotNoDisp = True Then
                    If TS_BTN_Cashout.Visible Then
                        TS_BTN_Cashout.Visible = False
                        TSL_CashoutTot.Visible = False
                    End If
                Else
                    'il testo del bottone cashout lo aggiorno solo se è cambiato...
                    If m_lastBtnCashOutAmount <> m_btmercato.MKT_cashoutTOT Then
                        Dim Valore2Dec As Decimal
                        Valore2Dec = m_btmercato.MKT_cashoutTOT
                        ' Only positive amounts are scaled for net display; with a multiplier of
                        ' 0.95, 10.00 becomes 9.50, while losses keep their gross value.
                        If Valore2Dec > 0 AndAlso BTOptions.Generale.PLNETTO = True Then Valore2Dec *= m_btmercato.MoltiplicatoreCommissioni
                        TS_BTN_Cashout.Text = Valore2Dec.ToString("C2", BTNUMBERFORMAT)
                        TS_BTN_Cashout.ForeColor = getColorFromDecimal(Valore2Dec, True)
                        ' Mode 1 expresses the gross cash-out as a share of the worst loss: a
                        ' cash-out of -20 with MinPL -80 shows -25.00 %. The ratio is computed
                        ' only when MinPL is negative, so the divisor is never zero.
                        If BTOptions.Generale.tipo_perc_pl = 1 Then
                            If m_btmercato.MKT_MinPL < 0 Then
                                TS_BTN_Cashout.ToolTipText = ((m_btmercato.MKT_cashoutTOT / (-m_btmercato.MKT_MinPL)) * 100).ToString("#0.00", BTNUMBERFORMAT) & " % | " & My.Resources.RisorseBT.Cash_out_totale & descrSceltaRapidaCashTot
                            Else
                                TS_BTN_Cashout.ToolTipText = My.Resources.RisorseBT.Cash_out_totale & descrSceltaRapidaCashTot
                            End If
                        ElseIf BTOptions.Generale.tipo_perc_pl = 2 Then 'Percentuale sul saldo account
                            If GLOB_AccountSaldo > 0 Then
                                TS_BTN_Cashout.ToolTipText = ((m_btmercato.MKT_cashoutTOT / GLOB_AccountSaldo) * 100).ToString("#0.00", BTNUMBERFORMAT) & " % | " & My.Resources.RisorseBT.Cash_out_totale & descrSceltaRapidaCashTot
                            Else
                                TS_BTN_Cashout.ToolTipText = My.Resources.RisorseBT.Cash_out_totale & descrSceltaRapidaCashTot
                            End If
                        End If
                        ' The cache holds the gross amount, so the text, colour and tooltip are
                        ' rebuilt only when that amount changes, not when display options alone
                        ' change.
                        m_lastBtnCashOutAmount = m_btmercato.MKT_cashoutTOT
                    End If
                    If TS_BTN_Cashout.Visible = False Then
                        TS_BTN_Cashout.Visible = True
                        TSL_CashoutTot.Visible = True
                    End If

                    ' A distinct background marks automatic total cash-out, with a colour chosen
                    ' for dark or light themes.
                    If m_btmercato.cashoutAutoTOT_ON Then
                        If GLOB_ISTEMASCURO Then
                            TS_BTN_Cashout.BackColor = Color.DarkBlue
                        Else
                            TS_BTN_Cashout.BackColor = Color.LightYellow
                        End If
                    Else
                        TS_BTN_Cashout.BackColor = temaSelezionato.buttonBG
                    End If
                End If
            End If
            ' One-time setup on the first processed book: enable the toolbar, apply the configured
            ' selection order and fill the order lists, which are skipped for a closed market.
            If m_PrimaElabBookFatta = False Then
                ToolStrip1.Enabled = True
                OrdinaSelezioniLaddersPerPosizione(BTOptions.Ladder.OrdineSelezioni, DiscendenteToolStripMenuItem.Checked)
                OrdinaSelezioniGrigliaPerPosizione(BTOptions.Ladder.OrdineSelezioni, DiscendenteToolStripMenuItem.Checked)
                If BTOptions.FinestraMercato.mostraAbbinate Then TSS_TotaleAbbinate.Text = My.Resources.RisorseBT.Abbinate & ": " & m_btmercato.btMarketbook.totalMatched.ToString("C2", BTNUMBERFORMAT)
                If m_btmercato.btMarketbook.status = MarketStatus.CLOSED Then
                    chkNascondiRisImposs.Enabled = False
                Else
                    CompilaLVOrdini(False)
                    CompilaLVPending()
                End If
                AggiornaCasiSVSP(False)
                centraLadders()
                ' Setting the flag last means that if any setup step throws, the whole block is
                ' retried on the next book.
                m_PrimaElabBookFatta = True
            End If
            ' The grid and cases list are repainted on every book.
            griglia.Invalidate()
            LVCasi.Invalidate()

            valutaPulsantiAttivi()

            If BTOptions.FinestraMercato.mostraAbbinate Then
                If m_btmercato.MKT_EvidenziaTotalMatched Then
                    TSS_TotaleAbbinate.ForeColor = temaSelezionato.testoLVblu
                Else
                    If TSS_TotaleAbbinate.ForeColor <> temaSelezionato.genericFG Then TSS_TotaleAbbinate.ForeColor = temaSelezionato.genericFG
                End If
            End If

            ' Equalised prices are recomputed only for correct-score markets, and only while their
            ' tab is selected or detached.
            If (m_MarketType = "CORRECT_SCORE" Or m_MarketType = "CORRECT_SCORE_IT") AndAlso (TabControl1.SelectedTab Is TP_EqPrices Or tabQE_staccata) Then
                QUOTE_EQ_Elabora()
            End If

            ' The descending flag comes from SelectedIndex = 1 for every criterion except volume,
            ' which uses index 0, so volume sorts the opposite way for the same combo choice.
            If chkOrdinaGridAuto.Checked = True AndAlso griglia.Visible Then
                Select Case cmbOrdinaGrid.SelectedIndex
                    Case 0
                        OrdinaSelezioniGrigliaPerPosizione(modStrategie.STRTG_tipoSelezione.PosBetfair, CmbCrescDecresc.SelectedIndex = 1)
                    Case 1
                        OrdinaSelezioniGrigliaPerPosizione(modStrategie.STRTG_tipoSelezione.PosUQS, CmbCrescDecresc.SelectedIndex = 1)
                    Case 2
                        OrdinaSelezioniGrigliaPerPosizione(modStrategie.STRTG_tipoSelezione.PosVolume, CmbCrescDecresc.SelectedIndex = 0)
                    Case 3
                        OrdinaSelezioniGrigliaPerPosizione(modStrategie.STRTG_tipoSelezione.PosQuoteB, CmbCrescDecresc.SelectedIndex = 1)
                    Case 4
                        OrdinaSelezioniGrigliaPerPosizione(modStrategie.STRTG_tipoSelezione.PosQuoteP, CmbCrescDecresc.SelectedIndex = 1)
                    Case 5
                        OrdinaSelezioniGrigliaPerPosizione(modStrategie.STRTG_tipoSelezione.SaddleClothNumber, CmbCrescDecresc.SelectedIndex = 1)
                    Case 6
                        OrdinaSelezioniGrigliaPerPosizione(modStrategie.STRTG_tipoSelezione.StallNumber, CmbCrescDecresc.SelectedIndex = 1)
                End Select
            End If

            lblPercPunta.Invalidate()
            lblPercBanca.Invalidate()

            ' Excel is updated last, after all on-screen values have been refreshed.
            If m_ExcelConnected Then ExcelUpdate()
        Catch ex As Exception
            ' The catch block reads the current method's reflected type, name and parameter list
            ' to build a description string.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


#End Region
End Class
