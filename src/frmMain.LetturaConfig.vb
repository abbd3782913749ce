' Loads every user setting from INI sections into the grouped fields of BTOptions, a few
' form-level globals, and the main form's toolbar and status controls, all inside the single
' method ConfigLeggi. Each value is read as text through leggiChiaveINI or leggiChiaveINIDec with
' a default, then converted with CBool, CInt, Val, BTCint or ColorTranslator.FromHtml, and
' sometimes clamped or replaced when out of range. Groups are filled strictly in sequence inside
' one Try block, so the first conversion that throws ends the load and leaves every later group
' with its previous values. Helper loaders, the predefined strategies, graphics resources and race
' times run only after all option groups succeed. m_lettaconfig is set to True only at the very
' end.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs top to bottom with no early exit; a failure anywhere is caught at the bottom, logged
    ''' with the method signature, and not rethrown, so callers learn of a partial load only through
    ''' m_lettaconfig staying unset.
    ''' </summary>
    Private Sub ConfigLeggi()
        Try
            ' Writes a start marker to the "Log" channel using a localized resource string, before
            ' any key is read.
            ScriviLogFile("Log", My.Resources.RisorseBT.Lettura_Configurazione, "")
            ' Scratch string reused for three jobs: the StrategyAuto keys, the two stake-type
            ' codes, and the loop variable over market-type enum names further down.
            Dim cod As String

            'CONFIGURAZIONE GENERALE & MESSAGGI
            With BTOptions.Generale
                ' Favourite event type ids are stored as one comma-separated string; an empty
                ' value yields an empty list rather than a list holding one empty id.
                Dim favsStr As String = leggiChiaveINI("General", "FavEventTypeIds", "")
                Dim favs() As String
                If favsStr.Length > 0 Then
                    ' StringSplitOptions.None keeps empty entries and does no trimming, so "7,,1"
                    ' becomes three ids ("7", "", "1") and " 7" keeps its leading space.
                    favs = favsStr.Split({","}, StringSplitOptions.None)
                    If favs.Count > 0 Then
                        .FavEventTypeIds = favs.ToList
                    Else
                        .FavEventTypeIds = New List(Of String)
                    End If
                Else
                    .FavEventTypeIds = New List(Of String)
                End If
                ' Val reads only the leading numeric part and gives 0 for text, so "2x" gives 2
                ' and "abc" gives 0 without throwing; CInt then narrows the Double to Integer.
                .tipo_perc_pl = CInt(Val(leggiChiaveINI("General", "PercentPLMode", "2")))
                '0=disattivato
                '1=validità
                '2=mercato
                '3=minuto
                .FormulaWom = BTCint(leggiChiaveINI("General", "WomFormula", "1"))
                ' The stored Telegram id is passed through AESD with API_KEY before being kept in
                ' memory.
                .idTelegram = AESD(leggiChiaveINI("General", "TelegramID", ""), API_KEY)
                ' CBool on a string accepts "1"/"0" and "True"/"False"; any other text throws
                ' InvalidCastException, which jumps to the Catch and skips every group after this
                ' one.
                .ConfermaChiusura = CBool(leggiChiaveINI("General", "CloseConfirm", "1"))
                .ModoTimerStake = CBool(leggiChiaveINI("General", "StakeOnTimer", "0"))
                .MemorizzaDatiStorici = CBool(leggiChiaveINI("General", "StoreMarketData", "1"))
                .CompattaBarraPulsanti = CBool(leggiChiaveINI("General", "CompactToolBar", "0"))
                .MostraConfermaAddMon = CBool(leggiChiaveINI("General", "AddMonitorConfirm", "1"))
                .MostraConfermaAddPref = CBool(leggiChiaveINI("General", "AddFavConfirm", "1"))
                .PLNETTO = CBool(leggiChiaveINI("General", "NetPL", "1"))
                .AutomazioneMessaggiErrore = CBool(leggiChiaveINI("General", "BotMsg", "0"))
                ' The monitor limit is normalised right after reading: 0 falls back to 50 and
                ' anything above 200 is capped, e.g. 350 becomes 200 while 120 is kept.
                .NMAXmktMonitor = BTCint(leggiChiaveINI("General", "MonitorLimit", "50"))
                If .NMAXmktMonitor = 0 Then .NMAXmktMonitor = 50
                If .NMAXmktMonitor > 200 Then .NMAXmktMonitor = 200
            End With

            'SEGNALI
            BTOptions.Segnali.AutoAddToMonitor = CBool(leggiChiaveINI("Signals", "AutoAddToMonitor", "0"))

            'FINESTRE DEI MERCATI
            With BTOptions.FinestraMercato

                ' These two market-window flags are read from the General section, not from
                ' MktWindow like the rest of this group.
                .UnaFinestraMKTAllaVolta = CBool(leggiChiaveINI("General", "OneMarketForm", "1"))
                .ApriFinestraIngrandita = CBool(leggiChiaveINI("General", "MaximizedMarketForm", "1"))

                'Finestra Mercato
                .mostraMaxMinPL = CBool(leggiChiaveINI("MktWindow", "ShowMaxMinPL", "1"))
                .mostraStato = CBool(leggiChiaveINI("MktWindow", "ShowStatus", "1"))
                .mostraBetDelay = CBool(leggiChiaveINI("MktWindow", "ShowBetDelay", "1"))
                .mostraLastUpdate = CBool(leggiChiaveINI("MktWindow", "ShowLastUpdate", "1"))
                .mostraLiquidita = CBool(leggiChiaveINI("MktWindow", "ShowLiq", "1"))
                .mostraAbbinate = CBool(leggiChiaveINI("MktWindow", "ShowMatched", "1"))
                .mostraFreqAgg = CBool(leggiChiaveINI("MktWindow", "ShowFreq", "1"))
                .mostraLastSusp = CBool(leggiChiaveINI("MktWindow", "ShowLastSusp", "1"))
                .mostraBarraPulsanti = CBool(leggiChiaveINI("MktWindow", "ShowToolBar", "1"))
                .mostraBarraDiStato = CBool(leggiChiaveINI("MktWindow", "ShowToolStrip", "1"))
                .mostraBarraProbabilita = CBool(leggiChiaveINI("MktWindow", "ShowProbBar", "1"))
                .schedaLadder = CBool(leggiChiaveINI("MktWindow", "PageLadder", "1"))
                .schedaStatistiche = CBool(leggiChiaveINI("MktWindow", "PageStatistics", "1"))
                .schedaTraderscopio = CBool(leggiChiaveINI("MktWindow", "PageTraderscope", "1"))
                .schedaLog = CBool(leggiChiaveINI("MktWindow", "PageLog", "1"))
                .schedaRiepilogo = CBool(leggiChiaveINI("MktWindow", "PageSummary", "1"))
                .schedaPredictor = CBool(leggiChiaveINI("MktWindow", "PagePredictor", "1"))
                .schedaPending = CBool(leggiChiaveINI("MktWindow", "PagePending", "1"))
                ' The opening page is also read from General; plain CInt throws on non-numeric
                ' text, aborting the rest of the load.
                .PaginaApertura = CInt(leggiChiaveINI("General", "MktOpenPage", "0"))

                'strategie auto
                .strategieAuto = New List(Of String)
                ' Scans the fixed keys StrategyAuto1 to StrategyAuto20 and appends only non-empty
                ' ones, so gaps are closed up: keys 1 and 3 set give a two-item list whose second
                ' item came from key 3.
                For i As Integer = 1 To 20
                    cod = leggiChiaveINI("MktWindow", "StrategyAuto" & i.ToString, "")
                    If cod.Length > 0 Then .strategieAuto.Add(cod)
                Next

            End With

            'BETFAIR
            With BTOptions.Betfair

                ' The default endpoint is read only for the COM jurisdiction; elsewhere
                ' DefaultIntEnpoint keeps whatever value it already had.
                If ExchangeJurisdiction = "COM" Then
                    .DefaultIntEnpoint = CInt(leggiChiaveINI("BetFair", "DefaultEndpoint", "0"))
                End If

                ' ESA mode uses Val and a "> 0" test instead of CBool, so any positive number such
                ' as "2" turns it on and text turns it off without raising an exception.
                .modoESA = Val(leggiChiaveINI("BetfairBook", "ESAMode", "0")) > 0
                .ESA_ConflateMS = BTCint(leggiChiaveINI("BetfairBook", "ConflateMS", "0"))
                .QUOTEVIRTUALIBOOK = CBool(leggiChiaveINI("BetfairBook", "Virtualise", "1"))
                .modoESAResubscribeIfLost = CBool(leggiChiaveINI("BetFair", "ResubscribeIfLost", "0"))
                .UsaMarketVersion = CBool(leggiChiaveINI("BetFair", "UseMarketVersion", "1"))
                .Gestione_Sessione = CBool(leggiChiaveINI("BetfairBook", "SessionTimeManagement", "1"))
                .RegulatorNotAvailableTrick = CBool(leggiChiaveINI("BetfairBook", "RegulatorNotAvailableRedo", "1"))
                ' The session timer label on the status strip is shown only when session-time
                ' management is enabled.
                TSSTimerSessione.Visible = .Gestione_Sessione
                ' The streaming refresh interval has a floor of 0.2: a stored 0.05 becomes 0.2,
                ' larger values pass through.
                .UPDATEBOOKFREQUENCYSTREAM = CDec(Math.Max(0.2, CDbl(leggiChiaveINIDec("BetfairBook", "UpdateFreqStream", 0.2D))))
                ' The non-streaming refresh interval has a floor of 0.5 and defaults to 1, so a
                ' stored 0.3 becomes 0.5.
                .UPDATEBOOKFREQUENCYNG = CDec(Math.Max(0.5, CDbl(leggiChiaveINIDec("BetfairBook", "UpdateFreq", 1D))))
                .AccountAutoUpdate = CBool(leggiChiaveINI("BetfairAccount", "AutoUpdate", "0"))
                .AccountFreq = BTCint(leggiChiaveINI("BetfairAccount", "UpdateFreq", "60"))
                ' Converts seconds to the timer's milliseconds, with at least one second: 60 gives
                ' 60000 ms, and 0 or a negative value gives 1000 ms.
                tmrSaldo.Interval = Math.Max(.AccountFreq, 1) * 1000
                ' The balance timer is enabled only after its Interval has been set, so it never
                ' starts with the old period.
                tmrSaldo.Enabled = .AccountAutoUpdate
                .NascondiSaldo = CBool(leggiChiaveINI("BetfairAccount", "HideAmount", "0"))
                .MostraIDUtente = CBool(leggiChiaveINI("BetfairAccount", "ShowUserId", "0"))
                ' "And" does not short-circuit, so ValidSession() is called on every one of these
                ' four lines; each item is visible only when its option allows it and a session is
                ' valid at this moment.
                TSL_idutente.Visible = .MostraIDUtente And ValidSession()
                Status_Account.Visible = Not .NascondiSaldo And ValidSession()
                Status_Account2.Visible = Not .NascondiSaldo And ValidSession()
                TSS_AggiornaSaldo.Visible = Not .NascondiSaldo And ValidSession()
                ' Requests per second are clamped to 1..20: "30" gives 20 and "0" gives 1;
                ' non-numeric text makes CInt throw.
                .MaxRichiesteSecNG = Math.Max(1, Math.Min(20, CInt(leggiChiaveINI("BetfairAccount", "MaxReqPerSec", "15"))))

                ' Heartbeat is read last in this group and affects no control here.
                .AttivaHeartBeat = CBool(leggiChiaveINI("BetFair", "HeartBeatOn", "0"))


            End With


            'TRADING

            TSCmbPersistenza.SelectedIndex = Math.Max(0, CInt(leggiChiaveINI("Trading", "Persistence", "0")))

            With BTOptions.Trading
                .IntercettaIPR = CBool(leggiChiaveINI("Trading", "IPR_Prevent", "1"))
                .MonitorOnBet = CBool(leggiChiaveINI("Trading", "MonitorOnBet", "0"))
                ' Liability limits are read as decimals with a default of 1000 for both the
                ' per-bet and per-market values.
                .Maximum_Liability = leggiChiaveINIDec("Trading", "MaximumLiability", 1000)
                .Maximum_Liability_Market = leggiChiaveINIDec("Trading", "MaximumMarketLiability", 1000)
                .BetTag = leggiChiaveINI("Trading", "Tag", "")
                .NETButton = CBool(leggiChiaveINI("Trading", "NetButton", "1"))
                .AutoDelMonitorClosed = CBool(leggiChiaveINI("Trading", "MonitorAutoRemove", "0"))
                .AutoDelMonitorClosedMin = BTCint(leggiChiaveINI("Trading", "MonitorAutoRemoveMin", "1"))
                .AudoDelMonitorClosedOnlyNoBets = CBool(leggiChiaveINI("Trading", "MonitorAutoRemoveOnlyNoBets", "0"))
                'ORDERS
                .TRADING_ATTIVO = CBool(leggiChiaveINI("Trading", "TradingOn", "0"))
                ' The Trading toolbar button and the repeat drop-down both mirror the TradingOn
                ' flag, so the repeat control is hidden while trading is off.
                ToolStripButtonTrading.Checked = .TRADING_ATTIVO
                TSDDB_Ripeti.Visible = .TRADING_ATTIVO
                .TRADING_SUBITO = CBool(leggiChiaveINI("Trading", "TradingSimultaneously", "0"))
                .TRADING_SMART = CBool(leggiChiaveINI("Trading", "SmartBets", "0"))
                ToolStripButtonSmart.Checked = .TRADING_SMART
                ' Fills stake slots 1 to 10, so Stakes must have an upper bound of at least 10;
                ' slot 0 is not touched here.
                For i As Integer = 1 To 10
                    .Stakes(i) = leggiChiaveINIDec("Trading", "stake" & i.ToString, 1)
                    ' A zero stake is replaced by its slot number, e.g. stake4 = 0 becomes 4.
                    If .Stakes(i) = 0 Then .Stakes(i) = i
                Next
                ' The tick offset falls back to 3 when it reads as 0; the stop-loss tick values
                ' below have no such fallback.
                .TRADING_TICKS = BTCint(leggiChiaveINI("Trading", "Offset", "3"))
                If .TRADING_TICKS = 0 Then .TRADING_TICKS = 3
                ' These three tick counts use plain CInt, so non-numeric text throws instead of
                ' defaulting.
                .SL_TICKS_ATTIVA = CInt(leggiChiaveINI("Trading", "SL_Ticks_Activate", "2"))
                .SL_TICKS_PIAZZA = CInt(leggiChiaveINI("Trading", "SL_Ticks_Place", "5"))
                .SCCOND_TICKS_PIAZZA = CInt(leggiChiaveINI("Trading", "SCCOND_Ticks_Place", "2"))
                .SL_SMART = CBool(leggiChiaveINI("Trading", "SL_Smart", "0"))
                .SL_INSEGUI = CBool(leggiChiaveINI("Trading", "SL_Follow", "0"))
                .SL_MANTIENISESOSPESO = CBool(leggiChiaveINI("Trading", "SL_Persist", "0"))
                .SL_ATTIVO = CBool(leggiChiaveINI("Trading", "StopLossOn", "0"))
                TSB_StopLoss.Checked = .SL_ATTIVO
                .RIP_INSEGUI = CBool(leggiChiaveINI("Trading", "REP_Follow", "0"))
                .FOK_TIME = BTCint(leggiChiaveINI("Trading", "FillOrKillTime", "10"))
                .FOK_ATTIVO = CBool(leggiChiaveINI("Trading", "FillOrKillOn", "0"))
                TSB_Fillorkill.Checked = .FOK_ATTIVO
                ' Order confirmation and deletion of unmatched bets live in the General section
                ' but are stored in the Trading group and mirrored on toolbar buttons.
                .CONFERMA_SCOMMESSA = CBool(leggiChiaveINI("General", "OrderConfirmation", "1"))
                TSBConfermaScomm.Checked = .CONFERMA_SCOMMESSA
                .CANCELLA_NONABB_SELEZIONE = CBool(leggiChiaveINI("General", "DelUnmatchedBets", "0"))
                TSB_CancNonAbbSel.Checked = .CANCELLA_NONABB_SELEZIONE
            End With

            'STAKESELECTOR
            With TSDD_TipoStakePunta
                ' The back stake type is a one-letter code; the drop-down takes the text and image
                ' of the matching menu item and keeps the letter in Tag.
                cod = leggiChiaveINI("Trading", "BackStakeType", "S")
                Select Case cod
                    Case "S"
                        .Tag = "S"
                        .Text = StakePuntaToolStripMenuItem.Text
                        .Image = StakePuntaToolStripMenuItem.Image
                    Case "P"
                        .Tag = "P"
                        .Text = ProfittoToolStripMenuItem.Text
                        .Image = ProfittoToolStripMenuItem.Image
                    Case "T"
                        .Tag = "T"
                        .Text = ProfittoTickToolStripMenuItemP.Text
                        .Image = ProfittoTickToolStripMenuItemP.Image
                    Case "Y"
                        .Tag = "Y"
                        .Text = PayoutPToolStripMenuItem.Text
                        .Image = PayoutPToolStripMenuItem.Image
                    Case "D"
                        .Tag = "D"
                        .Text = SaldoPuntaToolStripMenuItem.Text
                        .Image = SaldoPuntaToolStripMenuItem.Image
                    ' Any unknown code, including lowercase "s", falls back to the "S" stake entry
                    ' so the drop-down never stays blank.
                    Case Else
                        .Tag = "S"
                        .Text = StakePuntaToolStripMenuItem.Text
                        .Image = StakePuntaToolStripMenuItem.Image
                End Select
            End With

            ' The lay side uses the same scheme, but its letter set has "L" where the back side
            ' has "P", so a code valid for one side can fall back to "S" on the other.
            With TSDD_TipoStakeBanca
                cod = leggiChiaveINI("Trading", "LayStakeType", "S")
                Select Case cod
                    Case "S"
                        .Tag = "S"
                        .Text = StakeBancaToolStripMenuItem.Text
                        .Image = StakeBancaToolStripMenuItem.Image
                    Case "L"
                        .Tag = "L"
                        .Text = ResponsabilitàToolStripMenuItem.Text
                        .Image = ResponsabilitàToolStripMenuItem.Image
                    Case "T"
                        .Tag = "T"
                        .Text = ProfittoTickToolStripMenuItemB.Text
                        .Image = ProfittoTickToolStripMenuItemB.Image
                    Case "Y"
                        .Tag = "Y"
                        .Text = PayoutBToolStripMenuItem.Text
                        .Image = PayoutBToolStripMenuItem.Image
                    Case "D"
                        .Tag = "D"
                        .Text = SaldoBancaToolStripMenuItem.Text
                        .Image = SaldoBancaToolStripMenuItem.Image
                    Case Else
                        .Tag = "S"
                        .Text = StakeBancaToolStripMenuItem.Text
                        .Image = StakeBancaToolStripMenuItem.Image
                End Select
            End With

            'LADDER 
            With BTOptions.Ladder
                ' Ladder options are split into two With blocks; this first part is read before
                ' the grid settings and the second part after them.
                .MODOCOLORAZIONECELLEPUNTABANCA = BTCint(leggiChiaveINI("Ladder", "BackLayCellsColorMode", "1"))
                .GRAFICOSX = CBool(leggiChiaveINI("Ladder", "LeftChart", "1"))
                .GRAFICOSX_Tipo = BTCint(leggiChiaveINI("Ladder", "LeftChartType", "0"))
                .NUMEROMAXLADDERS = BTCint(leggiChiaveINI("Ladder", "NumOfLadders", "3"))
                .GRAFICOSX_Time = BTCint(leggiChiaveINI("Ladder", "LeftChartTimeFrame", "15"))
                ' The left chart time frame must divide 600 evenly, otherwise it resets to 15: 30
                ' is kept (600 Mod 30 = 0), 45 becomes 15 (600 Mod 45 = 15), and 0 also becomes
                ' 15.
                If .GRAFICOSX_Time = 0 Then
                    .GRAFICOSX_Time = 15
                Else
                    If 600 Mod .GRAFICOSX_Time > 0 Then .GRAFICOSX_Time = 15
                End If
                ' Five tab heights fill AltezzaSchede(0) to (4); the first four default to 255 and
                ' the fifth to 100.
                .AltezzaSchede(0) = BTCint(leggiChiaveINI("Ladder", "PageHeight1", "255"))
                .AltezzaSchede(1) = BTCint(leggiChiaveINI("Ladder", "PageHeight2", "255"))
                .AltezzaSchede(2) = BTCint(leggiChiaveINI("Ladder", "PageHeight3", "255"))
                .AltezzaSchede(3) = BTCint(leggiChiaveINI("Ladder", "PageHeight4", "255"))
                .AltezzaSchede(4) = BTCint(leggiChiaveINI("Ladder", "PageHeight5", "100"))
            End With

            'GRID 
            With BTOptions.TradingGrid
                ' Back and lay column counts below 1 fall back to 3, e.g. 0 or -2 gives 3.
                .NUMCOLONNEPUNTA = BTCint(leggiChiaveINI("Grid", "NColBack", "3"))
                If .NUMCOLONNEPUNTA < 1 Then .NUMCOLONNEPUNTA = 3
                .NUMCOLONNEBANCA = BTCint(leggiChiaveINI("Grid", "NColLay", "3"))
                If .NUMCOLONNEBANCA < 1 Then .NUMCOLONNEBANCA = 3
                .GRAFICO_Tipo = BTCint(leggiChiaveINI("Grid", "ChartType", "0"))
                .GRAFICO_Time = BTCint(leggiChiaveINI("Grid", "ChartTimeFrame", "1"))
                ' The grid chart time frame is at least 1; 0 or negatives become 1.
                If .GRAFICO_Time < 1 Then .GRAFICO_Time = 1
                .Colonna_Grafico = CBool(leggiChiaveINI("Grid", "ShowChart", "1"))
                .Colonna_Automazione = CBool(leggiChiaveINI("Grid", "ShowAutomation", "1"))
                .PulsStake = CBool(leggiChiaveINI("Grid", "StakeButtons", "1"))
                .Colonna_WOM = CBool(leggiChiaveINI("Grid", "WOMColumn", "1"))
                .Colonna_Volumi = CBool(leggiChiaveINI("Grid", "VolumeColumn", "1"))
                .Colonna_UVS = CBool(leggiChiaveINI("Grid", "LTPColumn", "1"))
                .Colonna_CandleStickBtn = CBool(leggiChiaveINI("Grid", "CandleStickBtnColumn", "1"))
                .Colonna_Scalper = CBool(leggiChiaveINI("Grid", "ScalperColumn", "0"))
                ' Scalper offsets are read as whole numbers and kept even when the scalper column
                ' is off.
                .Scalper_Offset_Back = BTCint(leggiChiaveINI("Grid", "ScalperBackOffset", "0"))
                .Scalper_Offset_Lay = BTCint(leggiChiaveINI("Grid", "ScalperLayOffset", "0"))
                .MostraScomm = CBool(leggiChiaveINI("Grid", "ShowOrders", "1"))
                .AbbinaInApertura = CBool(leggiChiaveINI("Grid", "MatchOnClick", "1"))
                .ProgressivoBetfair = CBool(leggiChiaveINI("Grid", "ShowBetfairIndex", "1"))
                .coloraCellaNome = CBool(leggiChiaveINI("Grid", "ColoredSelName", "0"))
                .abilitaNascondiSel = CBool(leggiChiaveINI("Grid", "HideSelActive", "1"))
                .mostraTitoliColonne = CBool(leggiChiaveINI("Grid", "ShowColumnHeaders", "1"))
                .mostraPrevisioneScommessa = CBool(leggiChiaveINI("Grid", "ShowBetPreview", "1"))
                .BlinkCelle = CBool(leggiChiaveINI("Grid", "CellsBlink", "1"))
            End With

            ' Second half of the ladder settings; reopening the same group does not reset the
            ' values set earlier.
            With BTOptions.Ladder
                .GRAFICOSX_Spazio = BTCint(leggiChiaveINI("Ladder", "LeftChartWidth", "150"))
                .LarghCelle = BTCint(leggiChiaveINI("Ladder", "CellWidth", "40"))
                .AltCelle = BTCint(leggiChiaveINI("Ladder", "CellHeight", "16"))
                .GRAFICO_PROB = CBool(leggiChiaveINI("Ladder", "LeftChartProb", "1"))
                .ColonnaVolumiAttiva = CBool(leggiChiaveINI("Ladder", "VolumesCol", "1"))
                .preselTab = CInt(leggiChiaveINI("Ladder", "PreselTab", "0"))
                .RealTimeChartVolumes = CBool(leggiChiaveINI("Ladder", "RTChartVolumes", "1"))
                .RealTimeChartSeconds = BTCint(leggiChiaveINI("Ladder", "RTChartsSeconds", "120"))
                .MostraVolumiRecenti = CBool(leggiChiaveINI("Ladder", "RecVolumes", "1"))
                .MostraUVSinRigaUQS = CBool(leggiChiaveINI("Ladder", "UVSinUQS", "1"))
                .ShowClassicScrollBar = CBool(leggiChiaveINI("Ladder", "ClassicScrollBar", "0"))
                .GraficoBFAttivo = CBool(leggiChiaveINI("Ladder", "SelectionChart", "1"))
                .AttivaPulsStake = CBool(leggiChiaveINI("Ladder", "StakeButtons", "1"))
                .MostraScomm = CBool(leggiChiaveINI("Ladder", "ShowOrders", "1"))
                .MostraQuotaPiazzaSL = CBool(leggiChiaveINI("Ladder", "ShowPlacePriceSL", "1"))
                .NUMEROQUOTE_TENDENZ = BTCint(leggiChiaveINI("Ladder", "MarketDirectionNOQ", "3"))
                ' The recent-volume window defaults to 600, built with CStr because the default
                ' must be passed as text.
                .VolRecentisecondi = BTCint(leggiChiaveINI("Ladder", "RecTime", CStr(600)))
                .OrdineSelezioni = BTCint(leggiChiaveINI("Ladder", "SelectionOrder", "1"))
                .TrackingMouse = CBool(leggiChiaveINI("Ladder", "MouseTracking", "1"))
                .MostraSintesiSc = CBool(leggiChiaveINI("Ladder", "MouseBetDescription", "1"))
                .MostraPanel1R = CBool(leggiChiaveINI("Ladder", "FirstTitleRow", "1"))
                .MostraPanel3R = CBool(leggiChiaveINI("Ladder", "ThirdTitleRow", "1"))
                ' The title-row order is kept as the raw comma-separated string, with no split or
                ' check here.
                .Panel1ROrder = leggiChiaveINI("Ladder", "FirstTitleRowOrder", "P,W,L,M")
                .PuntaASX = CBool(leggiChiaveINI("Ladder", "BackOnLeft", "0"))
                .ShowStartingPrices = CBool(leggiChiaveINI("Ladder", "StartingPrices", "1"))
                .VolumiPerc = CBool(leggiChiaveINI("Ladder", "PercVolumes", "0"))
                .ColonnaPIQAttiva = CBool(leggiChiaveINI("Ladder", "PIQColumn", "1"))
                .ScommesseSuColPrezzo = CBool(leggiChiaveINI("Ladder", "BetsColsOnPrices", "0"))
                .ColonnaCashoutAttiva = CBool(leggiChiaveINI("Ladder", "CashOutColumn", "1"))
                .Auto_Centra = CBool(leggiChiaveINI("Ladder", "AutoCenter", "0"))
                ' Auto-centre delay is at least 2 seconds, so a stored 1 becomes 2.
                .Auto_Centra_Sec = Math.Max(2, BTCint(leggiChiaveINI("Ladder", "AutoCenterTime", "10")))
                .Auto_Centra_Dopo_Sosp = CBool(leggiChiaveINI("Ladder", "AutoCenterAfterSusp", "0"))
                .MostraProgressivoBetfair = CBool(leggiChiaveINI("Ladder", "ShowBetfairIndex", "1"))
                .MostraUQSInTitolo = CBool(leggiChiaveINI("Ladder", "LastTradedPriceInSelector", "1"))
            End With

            'CASHOUT
            With BTOptions.CashOut
                ' Default auto-cashout values for selection and global are decimals defaulting to
                ' 1.
                .ValoreDefaultCashOutSelezione = leggiChiaveINIDec("Cashout", "DefaultAutoCashoutSelez", 1)
                .ValoreDefaultCashOutGlobale = leggiChiaveINIDec("Cashout", "DefaultAutoCashoutGlob", 1)
                .QuoteLiveCashout = CBool(leggiChiaveINI("Cashout", "QuoteLive", "1"))
                .Conferma_Cash_Out = CBool(leggiChiaveINI("Cashout", "CashOutConfirm", "1"))
                .ConfermaVoid = CBool(leggiChiaveINI("Cashout", "VoidConfirm", "1"))
                .Cancella_Sc_Cash_Out = CBool(leggiChiaveINI("Cashout", "CashOutCancelBets", "1"))
                .Cancella_Sc_Void = CBool(leggiChiaveINI("Cashout", "VoidCancelBets", "1"))
                .ControllaPercBook = CBool(leggiChiaveINI("Cashout", "CheckForBook", "0"))
                .EscludiMieScCalcolo = CBool(leggiChiaveINI("Cashout", "CashoutNoMyBets", "0"))
                .ColCashOutLadderDistrib = CBool(leggiChiaveINI("Cashout", "ColCashOutLadderDistr", "1"))
                .ConsentiOrdiniAltraSel = CBool(leggiChiaveINI("Cashout", "AllowOrdersOtherSel", "1"))
                ' Book percentage thresholds default to 75 for lay and 125 for back and are read
                ' as decimals without range checks.
                .MinPercBookB = leggiChiaveINIDec("Cashout", "MinLayBook", 75)
                .MaxPercBookP = leggiChiaveINIDec("Cashout", "MaxBackBook", 125)
                .TipoQuotaCashout = CInt(leggiChiaveINI("Cashout", "TipoQuotaCO", "0"))
            End With

            ' Picks the localized sounds folder name for the default WAV paths; jurisdictions
            ' other than IT, COM and ES leave it empty.
            Dim percsounds As String = ""
            Select Case ExchangeJurisdiction
                Case "IT"
                    percsounds = "Suoni"
                Case "COM"
                    percsounds = "Sounds"
                Case "ES"
                    percsounds = "Sonidos"
            End Select

            'SUONI 

            With BTOptions.Suoni
                ' Each sound has a market-window flag, a monitor flag and a WAV path; keys are
                ' always "Sounds" whatever the jurisdiction.
                .Suono1_matched_MKT = CBool(leggiChiaveINI("Sounds", "DoSoundMatched", "1"))
                .Suono1_matched_MON = CBool(leggiChiaveINI("Sounds", "DoSoundMatchedMon", "1"))
                ' The default path keeps the literal [PROGRAMDATA] placeholder; it is stored here
                ' unexpanded.
                .FileWav1 = leggiChiaveINI("Sounds", "FileWavMatched", "[PROGRAMDATA]\" & percsounds & "\beep1.wav")
                .Suono2_placed_MKT = CBool(leggiChiaveINI("Sounds", "DOSoundPlaced", "1"))
                .Suono2_placed_MON = CBool(leggiChiaveINI("Sounds", "DOSoundPlacedMon", "1"))
                .FileWav2 = leggiChiaveINI("Sounds", "FileWavPlaced", "[PROGRAMDATA]\" & percsounds & "\beep4.wav")
                .Suono3_cancelled_MKT = CBool(leggiChiaveINI("Sounds", "DOSoundCancelled", "1"))
                .Suono3_cancelled_MON = CBool(leggiChiaveINI("Sounds", "DOSoundCancelledMon", "1"))
                .FileWav3 = leggiChiaveINI("Sounds", "FileWavCancelled", "[PROGRAMDATA]\" & percsounds & "\beep2.wav")
                .Suono4_marketsuspended_MKT = CBool(leggiChiaveINI("Sounds", "DoSoundMKTSuspended", "1"))
                .Suono4_marketsuspended_MON = CBool(leggiChiaveINI("Sounds", "DoSoundMKTSuspendedMon", "1"))
                .FileWav4 = leggiChiaveINI("Sounds", "FileWavMKTSuspended", "[PROGRAMDATA]\" & percsounds & "\beep3.wav")
                .Suono5_marketinplay_MKT = CBool(leggiChiaveINI("Sounds", "DoSoundMKTInPlay", "1"))
                .Suono5_marketinplay_MON = CBool(leggiChiaveINI("Sounds", "DoSoundMKTInPlayMon", "1"))
                .FileWav5 = leggiChiaveINI("Sounds", "FileWavMKTInPlay", "[PROGRAMDATA]\" & percsounds & "\beep5.wav")
                .Suono6_marketclosed_MKT = CBool(leggiChiaveINI("Sounds", "DoSoundMKTClosed", "1"))
                .Suono6_marketclosed_MON = CBool(leggiChiaveINI("Sounds", "DoSoundMKTClosedMon", "1"))
                .FileWav6 = leggiChiaveINI("Sounds", "FileWavMKTClosed", "[PROGRAMDATA]\" & percsounds & "\beep6.wav")
                .Suono7_goal_MKT = CBool(leggiChiaveINI("Sounds", "DoSoundGoal", "1"))
                .Suono7_goal_MON = CBool(leggiChiaveINI("Sounds", "DoSoundGoalMon", "1"))
                .FileWav7 = leggiChiaveINI("Sounds", "FileWavGoal", "[PROGRAMDATA]\" & percsounds & "\beep7.wav")
                ' Extra flags for the goal sounds restrict them to markets that are not closed.
                .Suono7_goal_NotClosed = CBool(leggiChiaveINI("Sounds", "GoalNonClosedOnly", "1"))
                .Suono10_goalann_MKT = CBool(leggiChiaveINI("Sounds", "DoSoundGoalDis", "1"))
                .Suono10_goalann_MON = CBool(leggiChiaveINI("Sounds", "DoSoundGoalDisMon", "1"))
                .FileWav10 = leggiChiaveINI("Sounds", "FileWavGoalDis", "[PROGRAMDATA]\" & percsounds & "\beep10.wav")
                .Suono10_goalann_NotClosed = CBool(leggiChiaveINI("Sounds", "GoalDisNonClosedOnly", "1"))
                .Suono8_partmatched_MKT = CBool(leggiChiaveINI("Sounds", "DoSoundPartMatched", "1"))
                .Suono8_partmatched_MON = CBool(leggiChiaveINI("Sounds", "DoSoundPartMatchedMon", "1"))
                .FileWav8 = leggiChiaveINI("Sounds", "FileWavPartMatched", "[PROGRAMDATA]\" & percsounds & "\beep8.wav")
                .Suono9_prossimoinizio_MKT = CBool(leggiChiaveINI("Sounds", "DoSoundPreMatch", "1"))
                .Suono9_prossimoinizio_MON = CBool(leggiChiaveINI("Sounds", "DoSoundPreMatchMon", "1"))
                .FileWav9 = leggiChiaveINI("Sounds", "FileWavPreMatch", "[PROGRAMDATA]\" & percsounds & "\beep9.wav")
                ' Pre-match sound timing is stored as an amount plus a unit code, both read as
                ' whole numbers.
                .Suono9_QtaTempo = BTCint(leggiChiaveINI("Sounds", "FileWavPreMatchValue", "0"))
                .Suono9_UnitaMisuraTempo = CInt(BTCint(leggiChiaveINI("Sounds", "FileWavPreMatchUnit", "0")))
                .Suono11_Account_Up = CBool(leggiChiaveINI("Sounds", "DoSoundAccountUp", "1"))
                .FileWav11 = leggiChiaveINI("Sounds", "FileWavFundsUp", "[PROGRAMDATA]\" & percsounds & "\beep11.wav")
                .Suono12_Account_Down = CBool(leggiChiaveINI("Sounds", "DoSoundAccountDown", "1"))
                .FileWav12 = leggiChiaveINI("Sounds", "FileWavFundsDown", "[PROGRAMDATA]\" & percsounds & "\beep12.wav")
            End With
            'RISULTATI
            With BTOptions.Risultati
                ' Live-results switches come from LiveResults, while the time-bar event toggles
                ' come from a separate Timebar section.
                .RisultatiLiveAttivi = CBool(leggiChiaveINI("LiveResults", "LiveResults", "0"))
                .RisultatiImpossibili = CBool(leggiChiaveINI("LiveResults", "ImpossibleResults", "0"))
                .BloccaPuntaImposs = CBool(leggiChiaveINI("LiveResults", "PreventImpossible", "1"))
                .TimeBar_Cartellini = CBool(leggiChiaveINI("Timebar", "Cards", "1"))
                .TimeBar_Goals = CBool(leggiChiaveINI("Timebar", "Goals", "1"))
                .TimeBar_Sostituzioni = CBool(leggiChiaveINI("Timebar", "Substitutions", "1"))
                .TimeBar_TiriinPorta = CBool(leggiChiaveINI("Timebar", "ShotsOnTarget", "1"))
                .TimeBar_Corner = CBool(leggiChiaveINI("Timebar", "Corners", "1"))
                .TimeBar_Var = CBool(leggiChiaveINI("Timebar", "Var", "1"))
                .BarraTempi = CBool(leggiChiaveINI("LiveResults", "Timebar", "1"))
                .BarraRisultato = CBool(leggiChiaveINI("LiveResults", "ScoreBar", "1"))
                .CartelliniInRisultato = CBool(leggiChiaveINI("LiveResults", "CardsinScoreBar", "1"))
            End With
            'COLORI
            With BTOptions.Colori
                ' FromHtml accepts both "#RRGGBB" strings and named colours such as "GreenYellow",
                ' which is why defaults mix the two forms.
                .COLORESFONDOBANCA = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "BackBackground", "#EACBDB"))
                .COLORESFONDOPUNTA = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "LayBackground", "#D2E1E9"))
                .COLORECELLAMIGLIOREPUNTA = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "AvailabletoBack", "#8080FF"))
                .COLORECELLAMIGLIOREBANCA = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "AvailabletoLay", "#FF80FF"))
                .COLORESFONDOSPREAD = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "SpreadBackGround", "#E6E6FA"))
                .COLORESFONDOSCOMMESSE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "ExecutableOrders", "#FFA500"))
                .COLORESFONDOPARZESEG = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "PartialFilledOrders", "GreenYellow"))
                .COLORESFONDOTOTESEG = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "ExecutedOrders", "LightGreen"))
                .COLORESFONDOPENDING = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "PendingOrders", "#63C563"))
                .COLOREISTOGRAMMAVOLUMI = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "Volumes", "#60CDFF"))
                .COLOREVOLUMIREC = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "RecVolumes", "#FDE353"))
                .COLORESFONDOSTOP = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "StopLoss", "#FF0000"))
                .COLORESFONDOSCOMMCOND = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "CondOrder", "#B357E3"))
                .COLORESFONDOCELLAPRICE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "PricesCol", "#C0C0C0"))
                .COLORETESTOCELLAPRICE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "PricesColText", "#000000"))
                .COLORESFONDOTRACKING = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "MouseMoveBackground", "#FFB6C1"))
                .COLORESFONDOPIQ = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "PIQBackground", "#FFFFE0"))
                .COLOREGRAFICOQUOTACRESCENTE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "ChartAsc", "#90EE90"))
                .COLOREGRAFICOQUOTADECRESCENTE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "ChartDesc", "#FF7F50"))
                .COLOREGRAFICOQUOTACOSTANTE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "ChartConst", "#8A8A8A"))
                .COLOREBLINKCOST = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "BlinkConst", "#FFFF00"))
                .COLOREBLINKCRESC = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "BlinkCresc", "#90EE90"))
                .COLOREBLINKDECR = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "BlinkDecr", "#FF8888"))
                .COLORESELEZFAVORITA = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "FavSelection", "Blue"))
                .COLOREPREDICTORSFONDO = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "PredictorBack", "BlueViolet"))
                .COLOREPREDICTORTESTO = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "PredictorFore", "White"))
                .COLOREMIGLIORIQUOTEINPLAY = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "InplayBestPrices", "LightGoldenrodYellow"))
                .COLOREQUOTAVARIAZIONETICK = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "TickChange", "Blue"))
                .COLORELASTTRADEDPRICE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "LTP", "Blue"))
                .COLORESFONDOEXECSTOP = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "ExecSL", "LightSeaGreen"))
                .COLORESELVINCENTE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "WinnerSelection", "#FFFF00"))
                .COLORETESTOSELVINCENTE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "WinnerSelectionText", "Black"))
                .COLORESELPERDENTE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "LoserSelection", "#D3D3D3"))
                .COLORETESTOSELPERDENTE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "LoserSelectionText", "Red"))
                .COLOREMERCATOSOSPESO = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "SuspendedMarket", "#FFA500"))
                .COLOREMERCATOCHIUSO = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "ClosedMarket", "#ADD8E6"))
                .COLORERISULTATOATTUALE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "CurrentResult", "#00FFFF"))
                .COLORERISULTATOPROSSIMO = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "NearResult", "#FFFACD"))
                .COLORERISULTATOIMPOSSIBILE = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "ImpossibleResult", "#D3D3D3"))
                .COLOREWOMUP = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "WomUp", "LightGreen"))
                .COLOREWOMDOWN = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "WomDown", "#FF9696"))
                ' Selection colours 1 to 45 use per-index defaults from coloridefault, so both
                ' arrays need an upper bound of at least 45.
                For i As Integer = 1 To 45
                    .ColoriSel(i) = ColorTranslator.FromHtml(leggiChiaveINI("Colors", "Selection" & i.ToString, .coloridefault(i)))
                    'inizializzo anche i brush relativi ai colori
                    brushesSelezioni(i) = New System.Drawing.SolidBrush(.ColoriSel(i))
                Next

                'colori tipi mercato
                .coloriTipiMercato = New Dictionary(Of String, Color)
                ' Enum names are sorted alphabetically and the "NONSELEZIONATO" entry is skipped;
                ' the reused cod variable serves as the loop variable.
                For Each cod In [Enum].GetNames(GetType(modStrategie.STRTG_tipoMercato)).OrderBy(Function(x) x.ToString)
                    If cod <> "NONSELEZIONATO" Then
                        ' Each market type reads key "COLOR_" plus its name, defaulting to the
                        ' current theme's list-view background converted back to HTML text.
                        .coloriTipiMercato.Add(cod, ColorTranslator.FromHtml(leggiChiaveINI("Colors", "COLOR_" & cod, ColorTranslator.ToHtml(temaSelezionato.listvwSfondo))))
                    End If
                Next

            End With

            'GRAFICO CANDLESTICK
            With BTOptions.CandleStickCharts
                ' The stored value goes through BTCint and then CBool, so any non-zero number
                ' turns volumes on.
                .Volume = CBool(BTCint(leggiChiaveINI("Charts", "CandlestickVolume", "1")))
                .ZoomAuto = BTCint(leggiChiaveINI("Charts", "CandlestickZoomAuto", "2"))
                .TimeframeSec = BTCint(leggiChiaveINI("Charts", "CandlestickTimeframe", "15"))
                .RSIPeriod = BTCint(leggiChiaveINI("Charts", "CandlestickRSIPeriod", "14"))
            End With

            'impostazioni BTOptions.LinearCharts
            With BTOptions.LinearCharts
                ' Linear chart refresh frequency and zoom mode are whole numbers with no clamping
                ' here.
                .FreqAggSec = BTCint(leggiChiaveINI("Charts", "LinearFreq", "3"))
                .ZoomAuto = BTCint(leggiChiaveINI("Charts", "LinearZoomAuto", "2"))
            End With

            'impostazioni globali
            With BTOptions.Generale
                .TabellaOverUnderCalcio = CBool(leggiChiaveINI("General", "OverUnderTableOn", "1"))
                'colonne selettore
                .ColSelR_Live = CBool(leggiChiaveINI("General", "ColSelR_Live", "1"))
                ' The BT selector column defaults to off for IT and ES and on elsewhere; a stored
                ' value overrides either default.
                If ExchangeJurisdiction = "IT" Or ExchangeJurisdiction = "ES" Then
                    .ColSelR_BT = CBool(leggiChiaveINI("General", "ColSelR_BT", "0"))
                Else
                    .ColSelR_BT = CBool(leggiChiaveINI("General", "ColSelR_BT", "1"))
                End If
                .ColSelR_EventName = CBool(leggiChiaveINI("General", "ColSelR_EventName", "1"))
                .ColSelR_StartTime = CBool(leggiChiaveINI("General", "ColSelR_StartTime", "1"))
                .ColSelR_Score = CBool(leggiChiaveINI("General", "ColSelR_Score", "1"))
                .ColSelR_MatchTime = CBool(leggiChiaveINI("General", "ColSelR_MatchTime", "1"))
                .ColSelR_OrdA = CBool(leggiChiaveINI("General", "ColSelR_OrdA", "1"))
                .ColSelR_OrdP = CBool(leggiChiaveINI("General", "ColSelR_OrdP", "1"))
                .ColSelR_OrdE = CBool(leggiChiaveINI("General", "ColSelR_OrdE", "1"))
                .ColSelR_PL = CBool(leggiChiaveINI("General", "ColSelR_PL", "1"))
                .ColSelR_VolAbb = CBool(leggiChiaveINI("General", "ColSelR_VolAbb", "1"))
                .ColSelR_Liq = CBool(leggiChiaveINI("General", "ColSelR_Liq", "1"))
                .ColSelR_NroSel = CBool(leggiChiaveINI("General", "ColSelR_NroSel", "1"))
                .ColSelR_SF = CBool(leggiChiaveINI("General", "ColSelR_SF", "1"))
                .ColSelR_QP = CBool(leggiChiaveINI("General", "ColSelR_QP", "1"))
                .ColSelR_QB = CBool(leggiChiaveINI("General", "ColSelR_QB", "1"))
                .ColSelR_PercBookP = CBool(leggiChiaveINI("General", "ColSelR_PercBookP", "1"))
                .ColSelR_PercBookB = CBool(leggiChiaveINI("General", "ColSelR_PercBookB", "1"))
                ' The default column order lists the same codes as the ColSelR_ flags above, as
                ' one comma-separated string.
                .ColSelOrder = leggiChiaveINI("General", "DefaultColSelOrder", "EventName,StartTime,Score,MatchTime,Live,BT,OrdA,OrdP,OrdE,PL,VolAbb,Liq,NroSel,SF,QP,QB,PercBookP,PercBookB")
            End With
            ' Simulation details are disabled only when the stored value is exactly 1; "2" leaves
            ' them enabled, and non-numeric text throws in CInt.
            NoSimulationDetails = CInt(leggiChiaveINI("General", "DisableSimulationDetails", "0")) = 1

            ' These loaders run only after every option group above has been assigned; an
            ' exception earlier skips them too.
            SetCompattezzaToolBar()
            LeggiShortCuts()
            LeggiListaFiltriMercati()
            LeggiTSMarkers()

            'strategie immediate
            For i As Integer = 1 To 5
                GLOB_strategieImmediate(i) = leggiChiaveINI("General", "PredefinedStrategy" & i.ToString, "")
                If GLOB_strategieImmediate(i).Length > 0 AndAlso File.Exists(GLOB_strategieImmediate(i)) Then
                    ' A file that exists but cannot be parsed into a strategy has its path cleared
                    ' too, so the slot behaves as unset.
                    Dim st = LeggiStrategiaDaFile(GLOB_strategieImmediate(i))
                    If Not st Is Nothing Then
                        GLOB_strategieImmediateNome(i) = st.nome
                        GLOB_strategieImmediateStartSel(i) = st.StrategiaRichiedeStartDaSelezione()
                    Else
                        GLOB_strategieImmediate(i) = ""
                        GLOB_strategieImmediateNome(i) = ""
                        GLOB_strategieImmediateStartSel(i) = False
                    End If
                Else
                    ' When the file is missing, the stored path is kept while the name is blanked
                    ' and the flag cleared, e.g. a deleted file leaves its path in the slot but no
                    ' display name.
                    GLOB_strategieImmediateNome(i) = ""
                    GLOB_strategieImmediateStartSel(i) = False
                End If
            Next

            'risorse grafiche opzioni
            InitializeOptionsGraphicsResources()

            'BETFAIR: race times
            If ExchangeJurisdiction = "COM" Then
                InizializzaDefaultRacetimes()
                ' A fresh dictionary per call avoids duplicate-key errors from Add when the
                ' configuration is reloaded.
                BTOptions.RaceTimes = New Dictionary(Of String, Integer)
                For Each kv In DefaultRaceTimes
                    BTOptions.RaceTimes.Add(kv.Key, BTCint(leggiChiaveINI("RaceTimes", kv.Key, kv.Value.ToString)))
                Next
            End If

            ' Reached only if every step above succeeded; after any exception this flag keeps its
            ' previous value.
            m_lettaconfig = True
        Catch ex As Exception
            ' Builds a "Type.Method(params)" label from reflection; this method has no parameters,
            ' so the list inside the parentheses is empty.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ScriviLogFile("Error", String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray())), "")
            ' The exception message goes to a second "Error" line; the exception is swallowed and
            ' settings already assigned stay in place.
            ScriviLogFile("Error", ex.Message, "")
        End Try
    End Sub

End Class
