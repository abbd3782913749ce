' Loads one market into the market window: SetMarketItem stores the passed clsBTMercato, takes the
' market type, runner count and sport from its catalogue, and sets up the toolbar items, labels,
' tabs and lists from the catalogue and book. Runner-indexed arrays are sized from the catalogue
' runner count before the ladders, grid and predictor are built, so those builders depend on the
' sizes set here. The m_caricamento flag is held True while the ladders, grid and pending list are
' built, and it is cleared before the configuration refresh. Sport ids choose most branches: "1"
' enables head-to-head and the predictor, "2" the tennis set labels, and "7" and "4339" the race
' texts.
Imports Betfair.ESAClient.Enums
Imports Betfair.ESAClient.Protocol

Partial Public Class frmMercato
    Inherits Form


    ''' <summary>
    ''' Binds this window to one market and fills every panel from it. Steps run in order inside one
    ''' Try; if any step throws, the catch logs the error and ends the method, so the later steps
    ''' never run, m_caricamento stays True and m_dataAperturaFinestra is not set.
    ''' </summary>
    Public Sub SetMarketItem(ByRef mybtm As clsBTMercato, nometabpresel As String)
        Try

            ' Raised first so that code checking the flag during the building steps below sees the
            ' window as still loading; it is cleared only after CompilaLVPending.
            m_caricamento = True
            m_btmercato = mybtm
            ' The trader panel gets the same market object before any local field is derived from
            ' it.
            Me.CtlTraderscopio1.SetMarketItem(mybtm, False)
            m_MarketType = m_btmercato.btMarketcatalogue.description.marketType
            m_numero_runners = m_btmercato.btMarketcatalogue.runners.Count
            ' An upper bound of m_numero_runners gives indexes 0 to n, so runner positions 1 to n
            ' are usable, matching the 1-based BTRunner loops later in the method.
            ReDim m_segnale_presente_punta(m_numero_runners)
            ReDim m_segnale_presente_banca(m_numero_runners)

            risCalcio = getRisBTEvento(FRMMKT_ideventoRIS)
            risTB = getTBResultsByEventID(FRMMKT_ideventoRIS)
            FRMMKT_idsport = mybtm.idSport
            Dim myimgname As Bitmap = getImageBySportId(FRMMKT_idsport)
            ' A sport with no picture keeps the form's default icon and image.
            If Not myimgname Is Nothing Then
                Me.Icon = IconaDaImmagine(myimgname)
                Me.PicWindowIcon.Image = myimgname
                Me.PicWindowIcon.BackColor = Color.Transparent
            End If

            FRMMKT_idevento = mybtm.btMarketcatalogue.event.id
            FRMMKT_idMercato = mybtm.btMarketcatalogue.marketId


            ' Animation is offered only for an in-play market, and never for sports "7" or "4339",
            ' which the branches further down treat as races.
            TSB_Animazione.Visible = mybtm.MKT_ingioco AndAlso m_btmercato.idSport <> "7" AndAlso m_btmercato.idSport <> "4339"
            ' The ladder menu is shown only for a CLASSIC price ladder; the market button text
            ' later notes when the ladder is not available.
            LadderTSMI.Visible = mybtm.btMarketcatalogue.description.priceLadderDescription.type = PriceLadderType.CLASSIC

            ' BTRunner(0) holds the unmatched, partly matched and fully matched bet counts shown
            ' in the three counters.
            With m_btmercato.BTRunner(0)
                lblScommesseA.Text = (.NroScNonAbbinate).ToString
                lblScommesseP.Text = (.NroScAbbinateParzialmente).ToString
                lblScommesseE.Text = (.NroScAbbinateTotalmente).ToString
            End With

            ' The null test comes first because calling Count on a missing list would throw; with
            ' no delay models the label keeps its designer visibility.
            If Not m_btmercato.btMarketbook.betDelayModels Is Nothing Then
                If m_btmercato.btMarketbook.betDelayModels.Count > 0 Then
                    ' The models are joined with commas, so two models "A" and "B" show as "A,B".
                    TSL_BetDelayModels.Text = String.Join(",", m_btmercato.btMarketbook.betDelayModels.ToArray)
                    TSL_BetDelayModels.Visible = True
                End If
            End If

            ' Video availability is stored in m_VideoDisponibile as well as used for the button,
            ' so other members can read it.
            m_VideoDisponibile = ModApiBetfair.isVideoAvailable(FRMMKT_idevento)
            TSB_Video.Visible = m_VideoDisponibile

            ' Sports "2" and "7522" share the tennis score panel and sport "1" uses the standard
            ' one; any other sport leaves m_panelscore as Nothing, so code that uses it has to
            ' check for Nothing.
            If (mybtm.idSport = "2" Or mybtm.idSport = "7522") Then
                m_panelscore = Me.PanelScoreTennis
            ElseIf mybtm.idSport = "1" Then
                m_panelscore = Me.PanelScore
            Else
                m_panelscore = Nothing
            End If

            ' The first icon depends only on whether the market will turn in play.
            If mybtm.btMarketcatalogue.description.turnInPlayEnabled = True Then
                TSLINPLAY.Image = My.Resources.RisorseBT._16_notinplay
                TSLINPLAY.ToolTipText = My.Resources.RisorseBT.NON_IN_GIOCO
            Else
                TSLINPLAY.Image = My.Resources.RisorseBT._16_notgoinginplay
                TSLINPLAY.ToolTipText = My.Resources.RisorseBT.Non_Sarà_in_gioco
            End If
            ' Runs after the block above, so a market already in play always ends with the in-play
            ' icon, whatever turnInPlayEnabled says.
            If mybtm.MKT_ingioco Then
                TSLINPLAY.Image = My.Resources.RisorseBT._16_inplay
                TSLINPLAY.ToolTipText = My.Resources.RisorseBT.IN_GIOCO
            End If

            ' The three set labels are visible only for sport "2".
            lblTennisSet.Visible = (FRMMKT_idsport = "2")
            lblTennisSetH.Visible = (FRMMKT_idsport = "2")
            lblTennisSetA.Visible = (FRMMKT_idsport = "2")
            ' A market already under monitoring cannot be added again.
            TSB_AddMonitorMercati.Enabled = Not (m_btmercato.monitor)

            ' Plot arrays use upper bound n-1, so they are 0-based with exactly one slot per
            ' runner, unlike the n+1 slot blink arrays below.
            ReDim predictorplots(m_numero_runners - 1)
            ReDim pointsplots(m_numero_runners - 1)
            ReDim m_BlinkaGriglia(m_numero_runners)
            ReDim m_BlinkaGrigliaBrush(m_numero_runners)
            ReDim m_BlinkaGrigliaLATO(m_numero_runners)

            Dim mybtt As clTipsters = getTipsterByEventID(mybtm.idEvento)
            ' The tipster button appears only when a tipster record exists for this event.
            TSB_Tipsters.Visible = Not mybtt Is Nothing


            ' Head-to-head history is loaded only for sport "1"; with no record nothing is
            ' changed, and with an empty list the statistics area is hidden instead.
            If mybtm.idSport = "1" Then
                Dim myh2h = mod_RisultatiBT.getH2HByEventID(mybtm.idEvento)
                If Not myh2h Is Nothing Then
                    If myh2h.listah2h.Count > 0 Then
                        Dim goalh As Integer = 0
                        Dim goala As Integer = 0
                        Dim goalp As Integer = 0
                        Dim totgh As Integer = 0
                        Dim totga As Integer = 0
                        ' Rows are added newest match first. goalh, goala and goalp count wins of
                        ' this market's home team, wins of its away team and draws; totgh and
                        ' totga add up the goals each team scored.
                        For Each item As BT_MatchH2H In myh2h.listah2h.OrderByDescending(Function(h) h.data_evento).ToList
                            ' SubItem 0 is the date, so the league is column 1, the two team names
                            ' are columns 2 and 3, the score is column 4 and the venue is column
                            ' 5.
                            Dim mylvt = Me.lvH2H.Items.Add(item.data_evento.ToString("g", BTNUMBERFORMAT))
                            ' Without this, per-column Font and ForeColor settings on subitems are
                            ' ignored by the ListView.
                            mylvt.UseItemStyleForSubItems = False
                            mylvt.SubItems.Add(item.leaguename)
                            ' teams_swap means the past match had this market's away team at home,
                            ' so the names are reversed to keep column 2 as that match's home
                            ' side.
                            If item.teams_swap = True Then
                                mylvt.SubItems.Add(m_btmercato.NomeAway)
                                mylvt.SubItems.Add(m_btmercato.NomeHome)
                            Else
                                mylvt.SubItems.Add(m_btmercato.NomeHome)
                                mylvt.SubItems.Add(m_btmercato.NomeAway)
                            End If
                            ' Column 2 is always the past match's home side, so its cell is
                            ' highlighted when goalH wins; the win counter is then credited to
                            ' whichever market team that side was.
                            If item.goalH > item.goalA Then
                                mylvt.SubItems(2).Font = font9bold
                                mylvt.SubItems(2).ForeColor = temaSelezionato.testoLVverde
                                If item.teams_swap = True Then
                                    goala = goala + 1
                                Else
                                    goalh = goalh + 1
                                End If
                            ElseIf item.goalH < item.goalA Then
                                mylvt.SubItems(3).Font = font9bold
                                mylvt.SubItems(3).ForeColor = temaSelezionato.testoLVverde
                                If item.teams_swap = True Then
                                    goalh = goalh + 1
                                Else
                                    goala = goala + 1
                                End If
                            Else
                                mylvt.SubItems(2).ForeColor = temaSelezionato.testoLVblu
                                mylvt.SubItems(3).ForeColor = temaSelezionato.testoLVblu
                                goalp = goalp + 1
                            End If
                            ' Goals go to the market teams, not to the match's home and away; with
                            ' swap, a 2-1 result adds 1 to totgh and 2 to totga.
                            If item.teams_swap = True Then
                                totgh = totgh + item.goalA
                                totga = totga + item.goalH
                            Else
                                totgh = totgh + item.goalH
                                totga = totga + item.goalA
                            End If
                            mylvt.SubItems.Add(item.goalH.ToString & " - " & item.goalA.ToString)
                            ' The venue is the stadium followed by a space and the place; with
                            ' only a place the text starts with a space, and with neither it is
                            ' empty.
                            Dim luogoPartita = ""
                            If Not item.stadio Is Nothing Then
                                luogoPartita = CStr(item.stadio)

                            End If
                            If Not item.luogo Is Nothing Then
                                luogoPartita = luogoPartita & " " & item.luogo
                            End If
                            mylvt.SubItems.Add(luogoPartita)

                        Next
                        ' Every row adds one to exactly one of goalh, goala or goalp, so their sum
                        ' equals the row count and is above zero here. Example: 3 home wins, 1
                        ' draw and 1 away win out of 5 give 60.00%, 20.00% and 20.00%; 9 and 4
                        ' total goals give averages 1.80 and 0.80.
                        Me.lblH2H.Text = My.Resources.RisorseBT.Scontri_Diretti & ": " & m_btmercato.NomeHome & " " & (goalh / (goalh + goala + goalp) * 100).ToString("F2", BTNUMBERFORMAT) & "% | " & My.Resources.RisorseBT.Pareggio & " " & (goalp / (goalh + goala + goalp) * 100).ToString("F2", BTNUMBERFORMAT) & "% | " & m_btmercato.NomeAway & " " & (goala / (goalh + goala + goalp) * 100).ToString("F2", BTNUMBERFORMAT) & "%   " & My.Resources.RisorseBT.Media_GOAL & ": " & (totgh / myh2h.listah2h.Count).ToString("F2", BTNUMBERFORMAT) & " | " & (totga / myh2h.listah2h.Count).ToString("F2", BTNUMBERFORMAT)
                        ' Marks that head-to-head rows were filled, for other members to read.
                        m_cisonoH2H = True

                    Else
                        ' An empty history hides the lower statistics panel and removes the
                        ' statistics tab.
                        splitContStatistiche.Panel2Collapsed = True
                        TabControl1.TabPages.Remove(TP_Stats)
                    End If
                End If
            End If

            ' The starting order mode comes from the trading grid options; the highlight pen and
            ' the gold button color follow the checked choice.
            rbAbbina.Checked = BTOptions.TradingGrid.AbbinaInApertura

            If rbAbbina.Checked Then
                m_pennaevid = m_pennablusp2
                rbAbbina.BackColor = Color.Gold
                rbAbbina.ForeColor = IdealTextColor(Color.Gold)
                rbProponi.BackColor = Color.Transparent
                rbProponi.ForeColor = IdealTextColor(Color.Transparent)
            Else
                m_pennaevid = m_pennabiancasp2
                rbAbbina.BackColor = Color.Transparent
                rbAbbina.ForeColor = IdealTextColor(Color.Transparent)
                rbProponi.BackColor = Color.Gold
                rbProponi.ForeColor = IdealTextColor(Color.Gold)

            End If

            ' Races use the event venue and other sports use the competition name; if that value
            ' is missing, the text stays empty, so the competition button, the flag tooltip and
            ' the title prefix are all blank.
            Dim tooltipstr = ""
            If mybtm.idSport = "7" Or mybtm.idSport = "4339" Then
                ' CORSE DI CAVALLI
                If Not m_btmercato.btMarketcatalogue.event.venue Is Nothing Then
                    tooltipstr = m_btmercato.btMarketcatalogue.event.venue
                End If

            Else
                '    NON SONO CORSE
                If Not (m_btmercato.btMarketcatalogue.competition Is Nothing) Then
                    tooltipstr = m_btmercato.btMarketcatalogue.competition.name
                End If

            End If

            ' NAZIONI SUPPORTATE PER MERCATO

            If getNazioniSupportateBySportID(m_btmercato.idSport) Then
                ' The flag image list is keyed by the event country code; a code with no image
                ' hides the flag, as does a sport without supported countries.
                If Not GLOB_MAINFORM.ImlFlags.Images.Item(m_btmercato.btMarketcatalogue.event.countryCode) Is Nothing Then
                    Me.picFlag.Image = GLOB_MAINFORM.ImlFlags.Images.Item(m_btmercato.btMarketcatalogue.event.countryCode)
                    Me.ToolTip1.SetToolTip(Me.picFlag, tooltipstr)
                    Me.picFlag.Visible = True
                Else
                    Me.picFlag.Visible = False
                End If
            Else
                Me.picFlag.Visible = False
            End If

            btnCompetizione.Text = tooltipstr
            btnCompetizione.TextAlign = ContentAlignment.MiddleCenter

            ' Texts longer than 10 characters switch to a smaller bold font so they fit the
            ' button.
            If tooltipstr.Length > 10 Then
                btnCompetizione.Font = font7bold
            End If
            ' IIf returns Object, hence ToString; with the competition "Serie A" the title is
            ' "Serie A | " plus the market title, and with no competition it is the market title
            ' alone.
            Me.Text = IIf(tooltipstr.Length > 0, tooltipstr & " | ", "").ToString & m_btmercato.getTitoloMercato(True)
            ' The custom title bar copies the form text; for sport "7" the race type is added
            ' later to this label only, not to Me.Text.
            Me.lblWindowTitolo.Text = Me.Text

            ' A winner count of 0 or less leaves the label empty, so the race text added below
            ' then starts with ", ".
            If m_btmercato.NumeroVincitori = 1 Then
                lblNomeEventoOrario.Text = My.Resources.RisorseBT.Vincitore_1
            ElseIf m_btmercato.NumeroVincitori > 1 Then
                lblNomeEventoOrario.Text = String.Format(My.Resources.RisorseBT.Vincitori_N, m_btmercato.NumeroVincitori.ToString)
            Else
                lblNomeEventoOrario.Text = ""
            End If

            If m_btmercato.idSport = "7" Then
                ' Duration in seconds is shown raw and as minutes:seconds; 95 seconds gives
                ' "(01:35)". The format shows only minutes and seconds, so any hours are not
                ' displayed.
                If m_btmercato.RACE_TotSecs > 0 Then
                    With lblNomeEventoOrario
                        .Text = .Text & ", " & String.Format(My.Resources.RisorseBT.Race_Durata_Stimata, m_btmercato.RACE_TotSecs.ToString) & " (" & TimeSpan.FromSeconds(m_btmercato.RACE_TotSecs).ToString("mm\:ss") & ")"
                    End With
                End If
                If (Not m_btmercato.btMarketcatalogue.description.raceType Is Nothing) AndAlso m_btmercato.btMarketcatalogue.description.raceType.Length > 0 Then
                    With lblWindowTitolo
                        .Text = .Text & " [" & m_btmercato.btMarketcatalogue.description.raceType & "]"

                    End With

                End If

            End If

            ' Ladders, grid, SP and stored-value state and the pending list are rebuilt while
            ' m_caricamento is still True.
            RicreaLadders()
            Me.chkSP.Visible = (m_btmercato.btMarketcatalogue.description.bspMarket)
            ' The SP box is always cleared; it is shown only for BSP markets.
            Me.chkSP.Checked = False

            InizializzaGriglia()
            AggiornaCasiSVSP(True)
            CompilaLVPending()

            m_caricamento = False

            ' Runs after the loading flag is cleared, so the configuration refresh is handled as a
            ' normal update rather than as part of loading.
            FMKT_AggiornaParametriCFG(False, True, True)

            m_btmercato.ValutaStartMercato()
            If m_btmercato.idSport = "7" Or m_btmercato.idSport = "4339" Then
                ' Race markets show the local start time in short form before the market name;
                ' both branches add the same name, so WIN and other types give identical text.
                BtnTipoMercato.Text = m_btmercato.btMarketcatalogue.marketStartTime.ToLocalTime.ToString("t") & " | "
                If m_MarketType = "WIN" Then
                    BtnTipoMercato.Text = BtnTipoMercato.Text & m_btmercato.btMarketcatalogue.marketName

                Else
                    BtnTipoMercato.Text = BtnTipoMercato.Text & m_btmercato.btMarketcatalogue.marketName

                End If
            Else
                BtnTipoMercato.Text = m_btmercato.btMarketcatalogue.marketName
                ' For non-race markets a non-CLASSIC ladder is noted in the button text.
                If m_btmercato.btMarketcatalogue.description.priceLadderDescription.type <> PriceLadderType.CLASSIC Then
                    BtnTipoMercato.Text = BtnTipoMercato.Text & " [" & My.Resources.RisorseBT.Ladder_Non_Disponibile & "]"
                End If
            End If

            BtnTipoMercato.Image = getImageMarket(m_MarketType)
            BtnTipoMercato.ImageAlign = ContentAlignment.TopCenter
            BtnTipoMercato.TextAlign = ContentAlignment.BottomCenter

            ' prelevo il colore del mercato
            Dim camx As Color

            ' The first color whose key equals the market type is used; with no match, camx keeps
            ' the default Color value.
            For Each mycol In BTOptions.Colori.coloriTipiMercato
                If mycol.Key = m_MarketType Then
                    camx = mycol.Value
                    Exit For
                End If
            Next

            BtnTipoMercato.FlatStyle = FlatStyle.Flat

            BtnTipoMercato.FlatAppearance.BorderColor = Color.Gray

            ' A market color equal to the other theme's generic background is replaced with the
            ' active theme's list background, so the button does not blend into that background.
            If camx = temaScuro.genericBG And temaSelezionato Is temaStandard Then
                'assegno un altro colore
                camx = temaStandard.listvwSfondo
            Else
                If camx = temaStandard.genericBG And GLOB_ISTEMASCURO Then
                    'assegno un altro colore
                    camx = temaScuro.listvwSfondo
                End If
            End If
            BtnTipoMercato.BackColor = camx
            BtnTipoMercato.ForeColor = IdealTextColor(camx)
            ' Text color is derived from the final background, so it contrasts with whatever color
            ' was chosen above.
            BtnTipoMercato.ForeColor = IdealTextColor(BtnTipoMercato.BackColor)

            Dim xratio, yratio As Double
            Dim textSize As Size = TextRenderer.MeasureText(BtnTipoMercato.Text, BtnTipoMercato.Font)
            ' Width and height ratios each keep a 10% margin. Example: a 120x40 button, a 9 pt
            ' font and text measuring 150x15 give xratio 0.72 and yratio 2.4.
            xratio = (BtnTipoMercato.Width / textSize.Width) * 0.9
            textSize = TextRenderer.MeasureText(BtnTipoMercato.Text, BtnTipoMercato.Font)
            yratio = (BtnTipoMercato.Height / textSize.Height) * 0.9
            ' Height counts at half weight and the size is capped at 8; in the example min(1.2,
            ' 0.72) times 9 is 6.48, floored to 6 pt.
            Dim ratio = CInt(Math.Min(8, Math.Floor(BtnTipoMercato.Font.Size * Math.Min(yratio * 0.5, xratio))))
            BtnTipoMercato.Font = New Font(BtnTipoMercato.Font.FontFamily, ratio, FontStyle.Bold)

            ' Forces a repaint with the new colors and font.
            BtnTipoMercato.Invalidate()

            CompilaLVStoredValues()
            ' IN CASO DI MERCATO CORRECT SCORE - APRO UN'ALTRA SCHEDA NELLA FINESTRA APPOSITA.
            If m_MarketType = "CORRECT_SCORE" Or m_MarketType = "CORRECT_SCORE_IT" Then
                ' The equivalent prices tab is added once; when it is already present, its rows
                ' are not added again.
                If Not TabControl1.TabPages.Contains(Me.TP_EqPrices) Then
                    TabControl1.TabPages.Add(Me.TP_EqPrices)

                    lvQuoteEq.BackColor = temaSelezionato.listvwSfondo
                    Dim mylvt As ListViewItem
                    ' Each row is a market name, an outcome and four numeric columns that start at
                    ' "0"; the Tag identifies the outcome ("1", "x", "2", "UNDER_05", "OVER_05"
                    ' and so on) independently of the translated text.
                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("MATCH_ODDS"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add(m_btmercato.NomeHome)
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "1"
                    ' Only the first two cells, market and outcome, get theme colors; the four
                    ' numeric cells keep their default colors.
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwSfondo
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next

                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("MATCH_ODDS"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add(My.Resources.RisorseBT.Pareggio)
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "x"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwSfondo
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next

                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("MATCH_ODDS"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add(m_btmercato.NomeAway)
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "2"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwSfondo
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next

                    ' Goal lines alternate backgrounds by line: 0.5 and 2.5 use the lighter
                    ' background, 1.5 and 3.5 the normal one, which groups each Under/Over pair.
                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("OVER_UNDER_05"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add("Under 0.5 goals")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "UNDER_05"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwlighterBG
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next

                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("OVER_UNDER_05"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add("Over 0.5 goals")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "OVER_05"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwlighterBG
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next
                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("OVER_UNDER_15"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add("Under 1.5 goals")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "UNDER_15"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwSfondo
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next

                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("OVER_UNDER_15"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add("Over 1.5 goals")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "OVER_15"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwSfondo
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next
                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("OVER_UNDER_25"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add("Under 2.5 goals")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "UNDER_25"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwlighterBG
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next

                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("OVER_UNDER_25"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add("Over 2.5 goals")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "OVER_25"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwlighterBG
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto
                    Next

                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("OVER_UNDER_35"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add("Under 3.5 goals")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "UNDER_35"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwSfondo
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto

                    Next

                    mylvt = lvQuoteEq.Items.Add(ModApiBetfair.TraduciMarketType("OVER_UNDER_35"))
                    mylvt.UseItemStyleForSubItems = False
                    mylvt.SubItems.Add("Over 3.5 goals")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.SubItems.Add("0")
                    mylvt.Tag = "OVER_35"
                    For c = 0 To 1
                        mylvt.SubItems(c).BackColor = temaSelezionato.listvwSfondo
                        mylvt.SubItems(c).ForeColor = temaSelezionato.listviewTesto
                    Next


                End If
            End If

            ' The hide-impossible-results box appears for sports "1" and "2" when the market type
            ' is in mercati_ris_impossibili, and always for sport "7".
            Me.chkNascondiRisImposs.Visible = ((m_btmercato.idSport = "1" Or m_btmercato.idSport = "2") AndAlso mercati_ris_impossibili.Contains(m_MarketType)) Or (m_btmercato.idSport = "7")

            ' The predictor runs only for football markets of these types; the goal line below is
            ' set only for OVER_UNDER_05 to OVER_UNDER_65, and any other type leaves
            ' PredictorNGRefUnderOver unchanged.
            If m_btmercato.idSport = "1" AndAlso (m_MarketType = "MATCH_ODDS" Or m_MarketType.StartsWith("OVER_UNDER_") Or m_MarketType = "TEAM_A_TO_SCORE" Or m_MarketType = "TEAM_B_TO_SCORE" Or m_MarketType = "BOTH_TEAMS_TO_SCORE" Or m_MarketType = "CORRECT_SCORE" Or m_MarketType = "CORRECT_SCORE_IT" Or m_MarketType = "HALF_TIME") Then

                If m_MarketType = "OVER_UNDER_05" Then
                    PredictorNGRefUnderOver = 0.5
                ElseIf m_MarketType = "OVER_UNDER_15" Then
                    PredictorNGRefUnderOver = 1.5
                ElseIf m_MarketType = "OVER_UNDER_25" Then
                    PredictorNGRefUnderOver = 2.5
                ElseIf m_MarketType = "OVER_UNDER_35" Then
                    PredictorNGRefUnderOver = 3.5
                ElseIf m_MarketType = "OVER_UNDER_45" Then
                    PredictorNGRefUnderOver = 4.5
                ElseIf m_MarketType = "OVER_UNDER_55" Then
                    PredictorNGRefUnderOver = 5.5
                ElseIf m_MarketType = "OVER_UNDER_65" Then
                    PredictorNGRefUnderOver = 6.5
                End If


                ' Runners are read from BTRunner 1 to n and added already checked.
                For cx = 1 To m_numero_runners
                    Me.chkLBSelezioni.Items.Add(m_btmercato.BTRunner(cx).selectionNameWH, True)
                Next

                m_predictorAttivo = True
                ' Track bars hold lambdas times 100, so a lambda1 of 1.35 puts TrackBar1 at 135;
                ' without stored lambdas they start at 150 and 100 and the reset button is hidden.
                If m_btmercato.lambda1 > 0 Or m_btmercato.lambda2 > 0 Then
                    Me.TrackBar1.Value = m_btmercato.lambda1 * 100
                    Me.TrackBar2.Value = m_btmercato.lambda2 * 100
                Else
                    Me.TrackBar1.Value = 150
                    Me.TrackBar2.Value = 100
                    Me.BtnLambdaReset.Visible = False
                End If
                ' The predictor tab needs both football result data and the predictor tab option,
                ' and it is added once.
                If Not risCalcio Is Nothing Then
                    If Not TabControl1.TabPages.Contains(Me.TP_Predictor) Then
                        If BTOptions.FinestraMercato.schedaPredictor Then
                            TabControl1.TabPages.Add(Me.TP_Predictor)
                        End If
                    End If
                End If
                ' One datiypredictor entry per runner, recreated on each call, is built before the
                ' elements and plots are drawn.
                listadatiypredictor = New List(Of datiypredictor)
                For c = 1 To m_numero_runners
                    listadatiypredictor.Add(New datiypredictor)
                Next
                Me.lblNome1.Text = Me.m_btmercato.NomeHome
                Me.lblNome2.Text = Me.m_btmercato.NomeAway
                DrawPredictorElements()
                DrawPredictorPlots()

            End If

            ' The upper statistics panel is shown only when football result data was found
            ' earlier.
            If risCalcio Is Nothing Then
                splitContStatistiche.Panel1Collapsed = True
            Else
                splitContStatistiche.Panel1Collapsed = False

            End If

            CreaMenuMercati()

            If m_btmercato.idSport = "7" Then
                ' Sort choices depend on the first runner's metadata, so a race whose first runner
                ' lacks cloth or stall data offers neither option.
                If m_MarketType = "OTHER_PLACE" Or m_MarketType = "WIN" Or m_MarketType = "EACH_WAY" Then
                    If Not m_btmercato.btMarketcatalogue.runners(0).metadata.CLOTH_NUMBER Is Nothing Then
                        Me.cmbOrdinaGrid.Items.Add(My.Resources.RisorseBT.Saddle_Cloth_Number)
                    End If
                    If Not m_btmercato.btMarketcatalogue.runners(0).metadata.STALL_DRAW Is Nothing Then
                        Me.cmbOrdinaGrid.Items.Add(My.Resources.RisorseBT.Stall_Number)
                    End If
                End If
                If m_btmercato.RACE_TotSecs > 0 Then
                    ToolTip1.SetToolTip(PanelRaceTime, String.Format(My.Resources.RisorseBT.Tempo_corsa_stimato, m_btmercato.RACE_TotSecs.ToString))

                End If


            End If
            ' OrElse stops the status check when there is no book; a missing or closed book hides
            ' the three bet counters.
            If m_btmercato.btMarketbook Is Nothing OrElse m_btmercato.btMarketbook.status = MarketStatus.CLOSED Then
                Me.lblScommesseA.Visible = False
                Me.lblScommesseE.Visible = False
                Me.lblScommesseP.Visible = False
                ' For a closed market with matched bets, the closure label is shown and the closed
                ' orders list is filled.
                If m_btmercato.BTRunner(0).NroScAbbinateTotalmente > 0 Then
                    Me.TSL_Chiusura.Visible = True
                    Me.TSL_Chiusura.Invalidate()
                    CompilaLVOrdiniChiusi()
                End If
            End If
            RiscriviLogMercato()

            ' The opening is written to the log file together with the final window title and the
            ' market id.
            ScriviLogFile("UI", My.Resources.RisorseBT.Log_Apertura_FrmMkt & " " & Text, FRMMKT_idMercato)

            lblInGioco.Text = m_btmercato.TIMELABEL_testo
            lblInGioco.ForeColor = m_btmercato.TIMELABEL_colore
            ' The time label sits 4 px below the top of the tab control and 9 px from the right
            ' edge of the client area.
            lblInGioco.Top = TabControl1.Top + 4
            lblInGioco.Left = Me.ClientSize.Width - lblInGioco.Width - 4 - 5
            ' Records when the time label was last refreshed.
            m_timelabel_last = Now
            ' Minimum and maximum P/L are computed only with matched bets; otherwise both show
            ' zero in currency format.
            If m_btmercato.MKT_TotMyBetsMatched > 0 Then
                scriviMaxPLMinPl()
            Else
                TSSL_PLMIN.Text = (0).ToString("C2", BTNUMBERFORMAT)
                TSSL_PLMAX.Text = (0).ToString("C2", BTNUMBERFORMAT)
            End If
            m_btmercato.AddLogMercato("", My.Resources.RisorseBT.Apertura_Finestra_MKT, temaSelezionato.testoLVblu, False, "", "")
            ' Set only after the whole market log and P/L setup above has run.
            m_mercatosettato = True

            ' Live results are drawn only when the results option is on.
            If BTOptions.Risultati.RisultatiLiveAttivi Then
                RappresentaRisultati()

            End If

            ' The star icon reflects whether sport, event and market are already saved as a
            ' favorite.
            If PREF_GiaPreferito(m_btmercato.idSport, FRMMKT_idevento, FRMMKT_idMercato) Then

                Me.BtnPreferiti.Image = My.Resources.RisorseBT._12_pref_on
            Else
                Me.BtnPreferiti.Image = My.Resources.RisorseBT._12_pref_off
            End If
            ' Applies the current market status to the window through the shared status handler.
            VariazioneStatoMercato(m_btmercato.btMarketbook.status)

            ' Double-line Asian handicap markets replace the winners text with a fixed label.
            If m_btmercato.btMarketcatalogue.description.bettingType = "ASIAN_HANDICAP_DOUBLE_LINE" Then
                lblNomeEventoOrario.Text = "Asian Handicap Market"
            End If

            TSB_Next.Visible = (m_btmercato.idSport = "7" Or m_btmercato.idSport = "4339")

            ' A named tab is selected if present; an unknown name leaves the current selection.
            ' With no name, the configured opening page is used, and each option is applied only
            ' when its tab exists.
            If nometabpresel.Length > 0 Then
                For Each item As TabPage In Me.TabControl1.TabPages
                    If item.Name = nometabpresel Then
                        Me.TabControl1.SelectedTab = item
                        Exit For
                    End If
                Next
            Else

                If BTOptions.FinestraMercato.PaginaApertura = clOPT_MktWindow.PaginaFMKT.griglia Then
                    If Me.TabControl1.TabPages.Contains(Me.TP_Griglia) Then
                        Me.TabControl1.SelectedTab = TP_Griglia
                    End If


                ElseIf BTOptions.FinestraMercato.PaginaApertura = clOPT_MktWindow.PaginaFMKT.ladder Then
                    If Me.TabControl1.TabPages.Contains(Me.TP_Ladder) Then
                        Me.TabControl1.SelectedTab = TP_Ladder
                    End If
                ElseIf BTOptions.FinestraMercato.PaginaApertura = clOPT_MktWindow.PaginaFMKT.traderscopio Then
                    If Me.TabControl1.TabPages.Contains(Me.TP_Traderscopio) Then
                        Me.TabControl1.SelectedTab = Me.TP_Traderscopio
                    End If
                ElseIf BTOptions.FinestraMercato.PaginaApertura = clOPT_MktWindow.PaginaFMKT.sololadder Then
                    If Me.TabControl1.TabPages.Contains(Me.TP_Ladder) Then
                        CambiaModoTrading(modoFinMercato.sololadder)
                    End If
                ElseIf BTOptions.FinestraMercato.PaginaApertura = clOPT_MktWindow.PaginaFMKT.sologriglia Then
                    If Me.TabControl1.TabPages.Contains(Me.TP_Griglia) Then
                        CambiaModoTrading(modoFinMercato.sologriglia)
                    End If
                ElseIf BTOptions.FinestraMercato.PaginaApertura = clOPT_MktWindow.PaginaFMKT.solotraderscopio Then
                    If Me.TabControl1.TabPages.Contains(Me.TP_Traderscopio) Then
                        CambiaModoTrading(modoFinMercato.solotraderscopio)
                    End If
                End If
            End If

            verificaSeHoStrategia()

            ' PLAY and STOP strategy counters are shown only when above zero, and their tooltips
            ' state the same count.
            TSL_STRATPLAY.Text = m_btmercato.contastrategiePLAY.ToString
            TSL_STRATPLAY.Visible = (m_btmercato.contastrategiePLAY > 0)
            TSL_STRATPLAY.ToolTipText = String.Format(My.Resources.RisorseBT.Strategie_Mercato_PLAY, m_btmercato.contastrategiePLAY.ToString)
            TSL_STRATSTOP.Text = m_btmercato.contastrategieSTOP.ToString
            TSL_STRATSTOP.Visible = (m_btmercato.contastrategieSTOP > 0)
            TSL_STRATSTOP.ToolTipText = String.Format(My.Resources.RisorseBT.Strategie_Mercato_STOP, m_btmercato.contastrategieSTOP.ToString)

            ' The cash-out odds type is copied from the options onto the market each time the
            ' window loads it.
            m_btmercato.TipoQuotaCashout = BTOptions.CashOut.TipoQuotaCashout

            verificaPresenzaSegnali()

            ' Auto-strategy entries apply when they begin with this market type and contain a
            ' comma; the third comma-separated field is passed to ApplicaImmStrategia, so
            ' "MATCH_ODDS,a,b" passes "b".
            For Each str As String In BTOptions.FinestraMercato.strategieAuto
                If str.Length > 0 Then
                    If str.StartsWith(m_btmercato.btMarketcatalogue.description.marketType) AndAlso str.Contains(",") Then
                        Dim strx = str.Split(",")
                        m_btmercato.ApplicaImmStrategia(0, strx(2), 0, False)
                    End If
                End If
            Next


            m_dataAperturaFinestra = Now
        Catch ex As Exception
            ' The current method's reflection data is passed to LogError so that the log names the
            ' method that failed.
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try


    End Sub

End Class
