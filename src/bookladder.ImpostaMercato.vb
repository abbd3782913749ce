' A ladder user control that binds to one betting market and keeps its header, cash-out column,
' profit button and quick-bet buttons up to date. SetMercato must run first: it stores the market
' in BL_BTmercato, sets m_RigaLadderMax and the ladder arrays, fills the runner combo and sets up
' the two ScottPlot charts. The other three methods then read that shared market state together
' with the selected runner index iBTR_selezionato. Cash-out per ladder row is stored in
' m_cashoutDiRiga and flagged by m_DisegnareColCashout for drawing elsewhere, while the button
' methods cache previous values so they redraw only on change.
Imports Newtonsoft.Json
Imports System.Web
Imports ScottPlot.WinForms
Imports ScottPlot
Imports ScottPlot.Plottable
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class bookladder
    Inherits UserControl

    ''' <summary>
    ''' Binds the control to a market and prepares every display element from it. The ByRef
    ''' parameters are only read and stored, so the caller's references are not replaced.
    ''' idbtr1presel is a 1-based runner index that picks both the chart image runner and the
    ''' initial combo selection. Any exception is logged with the method signature and leaves the
    ''' control partly set up.
    ''' </summary>
    Public Sub SetMercato(ByRef mercato As clsBTMercato, ByRef rifFRMmercato As frmMercato, idbtr1presel As Integer, modotabellone As Boolean, idevento_RIS As String)
        Try
            ' The market must be stored before anything else, because every later step and the
            ' other methods read BL_BTmercato.
            BL_BTmercato = mercato
            idMercato = mercato.idMercato
            m_modotabellone = modotabellone
            m_ideventoRIS = idevento_RIS
            'Risultato 

            'Pannelli info particolari di servizio
            If m_modotabellone Then
                'live ris calcio
                If BL_BTmercato.idSport = "1" Then
                    'Calcio
                    risCalcio = getRisBTEvento(m_ideventoRIS)
                    If risCalcio IsNot Nothing Then
                        ' Football live line shows match state, score and competition name
                        ' separated by pipes; without a live result only the competition name is
                        ' shown.
                        lblRisultato.Text = risCalcio.StatoPartita & " | " & risCalcio.GetRisultato() & " | " & BL_BTmercato.btMarketcatalogue.competition.name
                    Else
                        lblRisultato.Text = BL_BTmercato.btMarketcatalogue.competition.name
                    End If
                ElseIf BL_BTmercato.idSport = "2" Then
                    'Tennis
                    risTB = getTBResultsByEventID(m_ideventoRIS)
                    If risTB IsNot Nothing Then
                        ' Tennis passes empty strings for the two team names, while basketball
                        ' below passes names looked up for the event.
                        lblRisultato.Text = getTennisBasketRis(risTB, "", "")
                    Else
                        lblRisultato.Text = BL_BTmercato.btMarketcatalogue.competition.name
                    End If
                ElseIf BL_BTmercato.idSport = "7522" Then
                    'Live Basket
                    risTB = getTBResultsByEventID(m_ideventoRIS)

                    If risTB IsNot Nothing Then

                        ' The array is indexed at 0 and 1, so the lookup is expected to return at
                        ' least two names for a basketball event.
                        Dim sqbettingtokens() As String = getNomiSqByEvento(BL_BTmercato.idEvento)
                        lblRisultato.Text = getTennisBasketRis(risTB, sqbettingtokens(0), sqbettingtokens(1))
                    Else
                        lblRisultato.Text = BL_BTmercato.btMarketcatalogue.competition.name
                    End If

                Else
                    ' For other sports the competition name is preferred and the event venue is
                    ' the fallback; if both are Nothing the label keeps its previous text.
                    If BL_BTmercato.btMarketcatalogue.competition IsNot Nothing Then
                        lblRisultato.Text = BL_BTmercato.btMarketcatalogue.competition.name
                    ElseIf BL_BTmercato.btMarketcatalogue.event.venue IsNot Nothing Then
                        lblRisultato.Text = BL_BTmercato.btMarketcatalogue.event.venue
                    End If
                End If
            End If

            lbltimer.Text = BL_BTmercato.TIMELABEL_testo
            lbltimer.ForeColor = BL_BTmercato.TIMELABEL_colore

            ' Sport icon, tooltip and title strip are filled only in board mode, like the result
            ' label above.
            If m_modotabellone Then
                TSL_Sport.Image = getImageBySportId(BL_BTmercato.idSport)
                TSL_Sport.ToolTipText = getSportNameById(BL_BTmercato.idSport)
                TSL_Titolo.Text = mercato.getTitoloMercato(False)
            End If
            ' Highlight arrays are sized by ladder type: a CLASSIC price ladder gets upper bound
            ' 349, any other type gets upper bound 99899.
            If BL_BTmercato.btMarketcatalogue.description.priceLadderDescription.type = PriceLadderType.CLASSIC Then
                ReDim m_evidenziaCOLONNAAVTOLAY(349)
                ReDim m_evidenziaCOLONNAAVTOBACK(349)

            Else
                ReDim m_evidenziaCOLONNAAVTOLAY(99899)
                ReDim m_evidenziaCOLONNAAVTOBACK(99899)

            End If

            'Icona in /non in gioco'
            If BL_BTmercato.btMarketcatalogue.description.turnInPlayEnabled = True Then
                ' The in-play icon is first chosen from whether the market will turn in play, then
                ' overridden below when the market is currently in play.
                TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay
                TSL_InPlay.ToolTipText = My.Resources.RisorseBT.NON_IN_GIOCO
            Else
                TSL_InPlay.Image = My.Resources.RisorseBT._16_notgoinginplay
                TSL_InPlay.ToolTipText = My.Resources.RisorseBT.Non_Sarà_in_gioco
            End If
            If BL_BTmercato.MKT_ingioco = True Then
                TSL_InPlay.Image = My.Resources.RisorseBT._16_inplay
                TSL_InPlay.ToolTipText = My.Resources.RisorseBT.IN_GIOCO
            End If
            Dim LISTAventry As New List(Of modMain.ElementoComboConTag)
            ' Runners are numbered from 1 here; each one's status is read from the market book
            ' through its idB0SuMarketBook position.
            For conta_runner As Integer = 1 To mercato.numero_runners

                'Carica solo i runner ACTIVE, LOSER, WINNER e PLACED

                Dim statointestazione As RunnerStatus = mercato.btMarketbook.runners.Item(mercato.BTRunner(conta_runner).idB0SuMarketBook).status
                ' Only ACTIVE, LOSER, WINNER and PLACED runners enter the combo, so removed
                ' runners cannot be selected.
                If statointestazione = RunnerStatus.ACTIVE _
                    Or statointestazione = RunnerStatus.LOSER _
                    Or statointestazione = RunnerStatus.WINNER _
                    Or statointestazione = RunnerStatus.PLACED Then

                    ' The combo value is the runner index as a string, which is what SelectedValue
                    ' is later matched against.
                    LISTAventry.Add(New modMain.ElementoComboConTag(ModApiBetfair.AccorciaNomeRunner(mercato.BTRunner(conta_runner).selectionNameWH), conta_runner.ToString))

                End If
            Next

            ' The chart image URL comes from a format string returned by AESD with API_KEY, filled
            ' with market id, selection id and handicap of the preselected runner.
            PBoxGrafico.ImageLocation = String.Format(AESD("k42AAAj645H8OuPh2C6bnP==LXgPWp1VF13tp+lQ48sVTmXE/zKPJHQa4bT/V0ERfKzfcxrFOO7QcJVQk4v51d1wlxY+o0T25likm4eUr4suMhORE9j/fnVBUnHPMqYinli0OLrBko0v/EwNTVpD5V9C", API_KEY), mercato.btMarketcatalogue.marketId, mercato.BTRunner(idbtr1presel).selectionId.ToString, mercato.BTRunner(idbtr1presel).handicap.ToString)

            ' The lower panel and the stake buttons follow the stored ladder options, and the
            ' matching menu items are checked to stay in step with them.
            BL_PannelloInfAttivo = BTOptions.Ladder.GraficoBFAttivo
            PannelloInferioreTSMI.Checked = BTOptions.Ladder.GraficoBFAttivo
            SplitContainer1.Panel2Collapsed = Not (BTOptions.Ladder.GraficoBFAttivo)

            PanelStake.Visible = BTOptions.Ladder.AttivaPulsStake
            BL_PulsantiStakeAttivi = BTOptions.Ladder.AttivaPulsStake
            PulsantiStakeTSMI.Checked = BTOptions.Ladder.AttivaPulsStake

            m_BL_numerorunners = BL_BTmercato.btMarketcatalogue.runners.Count

            RIF_frmMercato = rifFRMmercato

            ' m_RigaLadderMax bounds the per-row cash-out array and loop, so it must be set before
            ' any cash-out recalculation.
            m_RigaLadderMax = BL_BTmercato.RigaLadderMax

            DettagliCavalloTSMI.Visible = BL_BTmercato.idSport = "7"

            EvidenziaQuotePredictorToolStripMenuItem.Visible = BL_BTmercato.idSport = "1"

            '****Ridimensionamento Punta & Banca****
            If mercato.btMarketbook.numberOfRunners > 1 Then
                ' With more than one runner the profit button joins its two values with " / ";
                ' AggPulsanteVincita later switches this to " » " while a forecast is active.
                BtnSeVince.separatore = " / "
            End If

            '****End Ridimensionamento Punta & Banca****

            'Aggiorno la griglia 
            AggiornaGraficoLadder(False)

            ''''inizializza un grafico ScottPlot
            Dim x(1) As Double
            ' Two-element X and Y arrays create placeholder series so both charts have plottables
            ' to update later.
            Dim Volume(1) As Double

            scplot = FormsPlot1.Plot.AddScatter(
            x, Volume,
            System.Drawing.Color.White,
            2,
            markerSize:=0,
            markerShape:=MarkerShape.filledCircle, lineStyle:=LineStyle.Solid)

            ' NaN values in the price series leave a gap in the line instead of joining across
            ' missing points.
            scplot.OnNaN = Plottable.ScatterPlot.NanBehavior.Gap

            'Volumi barplot
            SCPLOT_volumiplot = New BarPlot(x, Volume, Nothing, Nothing)
            SCPLOT_volumiplot.Color = Color.LightBlue
            SCPLOT_volumiplot.IsVisible = True

            FormsPlot2.Plot.Add(SCPLOT_volumiplot)
            ' The width is 1/86400 of one X unit; with date values measured in days, as ScottPlot
            ' date axes use, each volume bar spans one second.
            SCPLOT_volumiplot.BarWidth = 1.0 / TimeSpan.FromDays(1).TotalSeconds


            cmbTitolo.BeginUpdate()
            ' DataSource is set between BeginUpdate and EndUpdate, and before SelectedValue, so
            ' the preselected runner can be matched against the bound "idSelezione" values.
            cmbTitolo.DataSource = LISTAventry
            cmbTitolo.DisplayMember = "Description"
            cmbTitolo.ValueMember = "idSelezione"
            cmbTitolo.EndUpdate()
            ' If the preselected runner was filtered out by status, no combo item matches this
            ' value.
            cmbTitolo.SelectedValue = idbtr1presel.ToString

            AggiornaSettaggi(True, True)


            ' Auto-centre timer starts only after the grid and settings are in place; suspended or
            ' closed markets are then switched to their state immediately.
            tmrAutoCentraL.Start()
            If BL_BTmercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                SetSospeso()
            ElseIf BL_BTmercato.btMarketbook.status = MarketStatus.CLOSED Then
                SetChiuso()
            End If


        Catch ex As Exception
            ' Builds "Type.Method(type name, …)" from reflection so the logged error names this
            ' method and its parameter list.
            Dim st As MethodBase = MethodInfo.GetCurrentMethod()
            Dim errMsg As String =
                String.Format("{0}.{1}({2})", st.ReflectedType.FullName,
                st.Name, String.Join(",", st.GetParameters().Select(Function(a) String.Format("{0} {1}", a.ParameterType, a.Name)).ToArray))
            LogError(errMsg & ": " & ex.ToString())
        End Try

    End Sub

 
    ''' <summary>
    ''' mostra pcashout per pulscashout - cambia il colore se è pos neg
    ''' </summary>
    Private Sub RicalcolaCashoutRigheEVisPuls()
        'Esegue un calcolo preciso del cash out' 

        Try
            ' Runs only on an OPEN market with a valid selected runner; otherwise both cash-out
            ' buttons are hidden.
            If BL_BTmercato.btMarketbook.status = MarketStatus.OPEN _
            AndAlso iBTR_selezionato > 0 AndAlso BL_BTmercato.BTRunner(iBTR_selezionato) IsNot Nothing Then
                ' FLUSSICASHOUT(1) and (2) hold the selected runner's two cash flows, rounded to
                ' cents before comparison and caching.
                Dim nuovoCOsel1 As Decimal = Math.Round(BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(1), 2)
                Dim nuovoCOsel2 As Decimal = Math.Round(BL_BTmercato.BTRunner(iBTR_selezionato).FLUSSICASHOUT(2), 2)
                If BL_BTmercato.btMarketbook.runners.Count = 2 Then
                    ' On a two-runner market 3 minus the index gives the other runner (1 to 2, 2
                    ' to 1), whose flows are added crossed, its second to the first and its first
                    ' to the second.
                    Dim altro_idbtr As Integer = 3 - iBTR_selezionato
                    nuovoCOsel1 += Math.Round(BL_BTmercato.BTRunner(altro_idbtr).FLUSSICASHOUT(2), 2)
                    nuovoCOsel2 += Math.Round(BL_BTmercato.BTRunner(altro_idbtr).FLUSSICASHOUT(1), 2)
                End If

                m_DisegnareColCashout = False
                ' Both flows zero means no money involved; equal flows mean the position is
                ' already level, so no column is drawn.
                If nuovoCOsel1 <> 0 Or nuovoCOsel2 <> 0 Then
                    If (nuovoCOsel1) <> (nuovoCOsel2) Then

                        ' The per-row array is rebuilt only when a flow changed or a rebuild was
                        ' forced, and the previous flows are saved at the end for the next
                        ' comparison.
                        If (m_precf1) <> (nuovoCOsel1) Or (m_precf2) <> (nuovoCOsel2) Or m_forzaricalcoloColcashout Then
                            m_forzaricalcoloColcashout = False

                            ' ReDim clears the array and sizes it to m_RigaLadderMax plus one, one
                            ' value per ladder row.
                            ReDim m_cashoutDiRiga(m_RigaLadderMax)
                            Dim modoCashOutRiga As Boolean = CashOutSelezioneTSMI.Checked
                            For lRiga As Long = 0 To m_RigaLadderMax
                                Dim cashoutvalue As Decimal

                                ' Row mode gives f1 plus f2 times (odds minus 1); the other mode
                                ' gives f2 plus (f1 minus f2) divided by the odds. With f1=10,
                                ' f2=-5 and row odds 2.0: row mode 10 + (-5×1) = 5; other mode -5
                                ' + 15/2 = 2.5.
                                If modoCashOutRiga = True Then

                                    cashoutvalue = (nuovoCOsel1 + Math.Round(nuovoCOsel2 * (BLGetQuotaDaRiga(lRiga) - 1), 2))
                                Else
                                    cashoutvalue = (nuovoCOsel2 + (Math.Round(((nuovoCOsel1 - nuovoCOsel2) / BLGetQuotaDaRiga(lRiga)), 2)))
                                End If
                                'se il cash out è >0 allora è un guadagno che và in commissioni 
                                If cashoutvalue > 0 And BTOptions.Generale.PLNETTO Then
                                    ' When net P&L is enabled, only positive results are reduced
                                    ' by the market commission multiplier.
                                    cashoutvalue = Math.Round(cashoutvalue * BL_BTmercato.MoltiplicatoreCommissioni, 2)
                                End If
                                m_cashoutDiRiga(lRiga) = cashoutvalue
                            Next


                            m_precf1 = nuovoCOsel1
                            m_precf2 = nuovoCOsel2
                        End If
                        ' The column is flagged for drawing whenever the flows differ, even if the
                        ' cached values were reused.
                        m_DisegnareColCashout = True
                        '' *******FINE CALCOLO CASH OUT

                    End If

                    ' Cash-out button is clickable only while no bets of this market are in
                    ' progress.
                    BtnCashOut.Enabled = BL_BTmercato.ListaIBTRScommesseInCorso.Count = 0

                    'Calcolo percentuale su riserva 
                    If BTOptions.CashOut.ControllaPercBook Then
                        ' When the book-percentage check is on, a back percentage at or below
                        ' MinPercBookB/100 or a lay percentage at or above MaxPercBookP/100 hides
                        ' both buttons. The jump skips the rest of the button logic.
                        If BL_BTmercato.MKT_PercentualeBanca <= (BTOptions.CashOut.MinPercBookB / 100) _
                    Or BL_BTmercato.MKT_PercentualePunta >= (BTOptions.CashOut.MaxPercBookP / 100) Then

                            BtnCashOut.Visible = False
                            BtnCashoutAv.Visible = False

                            GoTo NONDISPLAYCashoutTAG
                        End If
                    End If

                    'Pulsante nascosto se c'è almeno una scommessa in corso
                    If BL_BTmercato.ListaIBTRScommesseInCorso.Count = 0 Then

                        ' The cash-out button needs unequal flows and an available cash-out price
                        ' above zero; the value comes from CASHOUTDISPONIBILE, not from the
                        ' per-row array.
                        If nuovoCOsel1 <> nuovoCOsel2 AndAlso BL_BTmercato.BTRunner(iBTR_selezionato).CASHOUTDISPONIBILE.quota > 0 Then
                            Dim COselComm As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).CASHOUTDISPONIBILE.valoreCashOut

                            If COselComm > 0 And BTOptions.Generale.PLNETTO Then
                                COselComm = COselComm * BL_BTmercato.MoltiplicatoreCommissioni
                            End If
                            'aggiorna il pulsante solo se il valore è cambiato
                            If CASHOUTrappresentato <> COselComm Then
                                CASHOUTrappresentato = COselComm
                                BtnCashOut.Text = COselComm.ToString("C2", BTNUMBERFORMAT)
                                BtnCashOut.ForeColor = getColorFromDecimal(COselComm, True)

                                If BTOptions.Generale.tipo_perc_pl = modGruppi.TipoMostraPlEnum.PERUNGHIERE AndAlso BL_BTmercato.MKT_MinPL < 0 Then
                                    ' Percentage of the market's worst P&L: cash-out 20 with
                                    ' MKT_MinPL -50 gives 20 / 50 × 100 = 40 %. The saldo variant
                                    ' below divides by the account balance instead and is used
                                    ' only when that balance is positive.
                                    ToolTip1.SetToolTip(BtnCashOut, "Cash Out " &
                                                      FormatNumber(COselComm / -BL_BTmercato.MKT_MinPL * 100, 2) &
                                                      " %")
                                ElseIf BTOptions.Generale.tipo_perc_pl = modGruppi.TipoMostraPlEnum.PERCENTUALESALDOATTUALE AndAlso modApiBetfairAccount.GLOB_AccountSaldo > 0 Then
                                    ToolTip1.SetToolTip(BtnCashOut, "Cash Out " &
                                                      FormatNumber(COselComm / modApiBetfairAccount.GLOB_AccountSaldo * 100, 2) &
                                                      " %")
                                End If

                            End If
                            BtnCashOut.Visible = True
                        Else
                            BtnCashOut.Visible = False
                        End If
                        BtnCashoutAv.Visible = True
                    Else
                        BtnCashOut.Visible = False
                        BtnCashoutAv.Visible = False
                    End If

                Else
                    'Non ci sono fiches coinvolte
                    BtnCashOut.Visible = False
                    BtnCashoutAv.Visible = False
                End If
            Else
                BtnCashOut.Visible = False
                BtnCashoutAv.Visible = False
            End If
NONDISPLAYCashoutTAG:

        Catch ex As Exception
            Dim st As MethodBase = MethodInfo.GetCurrentMethod()
            Dim errMsg As String =
            String.Format("{0}.{1}({2})", st.ReflectedType.FullName,
            st.Name, String.Join(",", st.GetParameters().Select(Function(a) String.Format("{0} {1}", a.ParameterType, a.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Updates the "if wins" button from the selected runner's P&amp;L with one layout for
    ''' single-winner markets and another for multi-winner markets. It does nothing when no market
    ''' is bound or the market is closed.
    ''' </summary>
    Private Sub AggPulsanteVincita()

        Try
            '*********NUOVO CALCOLO VINCITA E COLORE
            If BL_BTmercato IsNot Nothing Then
                If BL_BTmercato.btMarketbook.status <> MarketStatus.CLOSED Then
                    If BL_BTmercato.btMarketbook.numberOfWinners = 1 Then
                        ' In single-winner markets the button appears only when runner 0 has
                        ' matched bets or a win forecast is active; otherwise it is hidden.
                        If BL_BTmercato.BTRunner(0).NroScAbbinateParzialmente > 0 _
                            Or BL_BTmercato.BTRunner(0).NroScAbbinateTotalmente > 0 _
                            Or BL_BTmercato.StatoPrevisioneVincita = True Then


                            Dim vinceNumerocalc As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).PLSeVince
                            Dim vinceOrgNcalc As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).PREV_esitoLMaxCompleto

                            ' Commission is applied only to positive amounts, so losses are shown
                            ' at full value.
                            If BTOptions.Generale.PLNETTO = True Then
                                If vinceNumerocalc > 0 Then
                                    vinceNumerocalc = vinceNumerocalc * BL_BTmercato.MoltiplicatoreCommissioni
                                End If
                                If vinceOrgNcalc > 0 Then
                                    vinceOrgNcalc = vinceOrgNcalc * BL_BTmercato.MoltiplicatoreCommissioni
                                End If
                            End If

                            ' With a forecast active the button shows current P&L » forecast
                            ' maximum; otherwise only the first value is shown, with " / " as
                            ' separator.
                            If BL_BTmercato.StatoPrevisioneVincita = True Then
                                BtnSeVince.valore2attivo = True
                                BtnSeVince.valore2 = vinceOrgNcalc
                                BtnSeVince.separatore = " » "
                            Else
                                BtnSeVince.valore2attivo = False
                                BtnSeVince.separatore = " / "
                            End If
                            BtnSeVince.valore1 = vinceNumerocalc

                            BtnSeVince.Visible = True
                            BtnSeVince.Invalidate()
                        Else
                            BtnSeVince.Visible = False
                        End If

                        ' The tooltip adds a percentage against the worst market P&L or the
                        ' account balance, falling back to the plain text when that base is not
                        ' usable.
                        If BTOptions.Generale.tipo_perc_pl = modGruppi.TipoMostraPlEnum.PERUNGHIERE Then
                            If BL_BTmercato.MKT_MinPL < 0 Then
                                ToolTip1.SetToolTip(BtnSeVince,
                                      FormatNumber(BL_BTmercato.BTRunner(iBTR_selezionato).PLSeVince / -BL_BTmercato.MKT_MinPL * 100, 2) &
                                       " % | " & My.Resources.RisorseBT.Tooltip_Se_Vince)
                            Else
                                ToolTip1.SetToolTip(BtnSeVince, My.Resources.RisorseBT.Tooltip_Se_Vince)
                            End If
                        ElseIf BTOptions.Generale.tipo_perc_pl = modGruppi.TipoMostraPlEnum.PERCENTUALESALDOATTUALE Then
                            If modApiBetfairAccount.GLOB_AccountSaldo > 0 Then
                                ToolTip1.SetToolTip(BtnSeVince,
                                    FormatNumber(BL_BTmercato.BTRunner(iBTR_selezionato).PLSeVince / modApiBetfairAccount.GLOB_AccountSaldo * 100, 2) &
                                     " % | " & My.Resources.RisorseBT.Tooltip_Se_Vince)
                            Else
                                ToolTip1.SetToolTip(BtnSeVince, My.Resources.RisorseBT.Tooltip_Se_Vince)
                            End If
                        End If

                    Else

                        '** COMMISSION CALC
                        'esitoL,esitoLmin,e PREV_LesitoMax sono rilevate con la commissione sottratta
                        'PREV_esitoLMax  esitoLMax completo è l'incognita che comprende la previsione ultima addizionata o sottratta

                        Dim vinceNumerocalc As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).PLSeVince
                        ' Multi-winner markets also read the minimum P&L, so the button can show a
                        ' best / worst pair.
                        Dim vinceMinc As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).PLSeVinceMin
                        Dim vinceOrgNcalc As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).PREV_esitoLMaxCompleto


                        If BTOptions.Generale.PLNETTO = True Then
                            If vinceNumerocalc > 0 Then
                                vinceNumerocalc = vinceNumerocalc * BL_BTmercato.MoltiplicatoreCommissioni
                            End If
                            If vinceOrgNcalc > 0 Then
                                vinceOrgNcalc = vinceOrgNcalc * BL_BTmercato.MoltiplicatoreCommissioni
                            End If
                        End If

                        If BL_BTmercato.StatoPrevisioneVincita = True Then
                            BtnSeVince.separatore = " » "
                            BtnSeVince.valore1 = vinceNumerocalc
                            BtnSeVince.valore2 = vinceOrgNcalc
                            BtnSeVince.valore2attivo = True
                            BtnSeVince.Visible = True
                        Else
                            BtnSeVince.separatore = " / "
                            ' Both values zero hides the button; equal values show a single
                            ' number; different values show both.
                            If vinceNumerocalc <> 0 Or vinceMinc <> 0 Then
                                If vinceNumerocalc = vinceMinc Then
                                    BtnSeVince.valore1 = vinceNumerocalc
                                    BtnSeVince.valore2attivo = False
                                    BtnSeVince.Visible = True
                                Else
                                    BtnSeVince.valore1 = vinceNumerocalc
                                    BtnSeVince.valore2 = vinceMinc
                                    BtnSeVince.valore2attivo = True
                                    BtnSeVince.Visible = True
                                End If
                            Else
                                BtnSeVince.Visible = False

                            End If
                        End If

                    End If
                ElseIf BL_BTmercato.btMarketbook.numberOfWinners = 1 Then

                    ' Reached only when the market is CLOSED and has one winner, clearing the
                    ' percentage tooltip.
                    ToolTip1.SetToolTip(BtnSeVince, "")
                End If
            End If
        Catch ex As Exception
            Dim st As MethodBase = MethodInfo.GetCurrentMethod()
            Dim errMsg As String =
            String.Format("{0}.{1}({2})", st.ReflectedType.FullName,
            st.Name, String.Join(",", st.GetParameters().Select(Function(a) String.Format("{0} {1}", a.ParameterType, a.Name)).ToArray))
            LogError(errMsg & ": " & ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Updates the four quick-bet buttons from the selected runner's best back and lay prices. Each
    ''' side is refreshed only when its price differs from the cached one.
    ''' </summary>
    Private Sub AggPulsantiScRapidaLadder()
        'Aggiorna i pulsanti di scommessa rapida sul miglior prezzo disponibile
        Try

            ' Nothing is done when no runner is selected or the market book is missing.
            If iBTR_selezionato = 0 Then Exit Sub
            If BL_BTmercato.btMarketbook Is Nothing Then Exit Sub


            If BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then

                Dim BestAVTB As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).BestAvToBack

                Dim BestAVTL As Decimal = BL_BTmercato.BTRunner(iBTR_selezionato).BestAvToLay

                If BestAVTB > 0 Then


                    If BestAVTB <> m_bestpricetobackprec Then
                        ' The row of the best back price is saved for use by the quick-bet actions
                        ' whenever that price changes.
                        m_BATB_row = BL_BTmercato.getBestRowAvToBack(iBTR_selezionato, False)
                        ' A price of 1000 gets the small font so it fits the button.
                        If BestAVTB = 1000 Then
                            BtnAvToBack.Font = m_fontpiccolo6
                        Else
                            BtnAvToBack.Font = m_font9
                        End If
                        BtnAvToBack.Text = BestAVTB.ToString("#.##", BTNUMBERFORMAT)

                        ToolTip1.SetToolTip(BtnAvToBack, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " @ " &
                                            BestAVTB.ToString("#.##", BTNUMBERFORMAT))
                        BtnAvToBack.Visible = Not m_HidePulsScommRapida

                        ' The lay button one row above best back is shown only below 1000, since
                        ' no higher ladder price is offered.
                        If BestAVTB < 1000 Then
                            ToolTip1.SetToolTip(BtnBancaATBp1,
                                            My.Resources.RisorseBT.STRTG_tipoLato_BANCA &
                                            " @ " & getQuotaConOffset(BestAVTB, 1, m_RigaLadderMax).ToString("#.##", BTNUMBERFORMAT))
                        End If
                        ' m_HidePulsScommRapida is read only when a price changes, so toggling it
                        ' takes effect on the next price change.
                        BtnBancaATBp1.Visible = BestAVTB < 1000 AndAlso Not m_HidePulsScommRapida

                    End If

                Else
                    BtnAvToBack.Text = ""
                    BtnAvToBack.Visible = False
                    BtnBancaATBp1.Visible = False
                End If
                'LAY & BACK

                If BestAVTL > 0 Then
                    If BestAVTL <> m_bestpricetolayprec Then

                        m_BATL_row = BL_BTmercato.getBestRowAvToLay(iBTR_selezionato, False)

                        If BestAVTL = 1000 Then
                            BtnAvToLay.Font = m_fontpiccolo6
                        Else
                            BtnAvToLay.Font = m_font9
                        End If
                        BtnAvToLay.Text = BestAVTL.ToString("#.##", BTNUMBERFORMAT)
                        ToolTip1.SetToolTip(BtnAvToLay, My.Resources.RisorseBT.STRTG_tipoLato_BANCA &
                                            " @ " & BtnAvToLay.Text)
                        BtnAvToLay.Visible = Not m_HidePulsScommRapida

                        ' The back button one row below best lay needs a price above 1.01, so that
                        ' a lower ladder price exists.
                        If CType(BestAVTL, Double) > 1.01 Then

                            ToolTip1.SetToolTip(BtnPuntaATLm1,
                                                My.Resources.RisorseBT.STRTG_tipoLato_PUNTA &
                                                " @ " & getQuotaConOffset(BestAVTL, -1, m_RigaLadderMax).ToString("#.##", BTNUMBERFORMAT))
                        End If
                        BtnPuntaATLm1.Visible = CType(BestAVTL, Double) > 1.01 AndAlso Not m_HidePulsScommRapida
                    End If


                Else

                    BtnAvToLay.Text = ""
                    BtnAvToLay.Visible = False
                    BtnPuntaATLm1.Visible = False
                End If

                ' Previous prices are cached after both sides, including 0 when a side is empty,
                ' so a new price on that side forces a refresh.
                m_bestpricetobackprec = BestAVTB
                m_bestpricetolayprec = BestAVTL
            Else
                ' Outside OPEN the caches are set to -1, so any real price refreshes the buttons
                ' when the market reopens.
                m_bestpricetobackprec = -1
                m_bestpricetolayprec = -1

                BtnAvToLay.Text = ""
                BtnAvToLay.Visible = False
                BtnPuntaATLm1.Visible = False
                BtnAvToBack.Text = ""
                BtnAvToBack.Visible = False
                BtnBancaATBp1.Visible = False
            End If

        Catch ex As Exception
            Dim st As MethodBase = MethodInfo.GetCurrentMethod()
            Dim errMsg As String =
                String.Format("{0}.{1}({2})", st.ReflectedType.FullName,
                st.Name, String.Join(",", st.GetParameters().Select(Function(a) String.Format("{0} {1}", a.ParameterType, a.Name)).ToArray))
        End Try
    End Sub


End Class
