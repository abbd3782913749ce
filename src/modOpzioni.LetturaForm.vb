' Copies the state of an frmOpzioni form into a SetOpzioni, one section at a time: general, market
' window, grid, log, ladder, Betfair, cash-out, sounds, results, colours, trading, charts and
' shortcuts. When salvaini is True, most values are also written to the INI through
' scriviChiaveINI, scriviChiaveINIBool and scriviChiaveINIDec, each right after its field is
' filled. Some steps change shared state directly: BTOptions.Segnali and the brushesSelezioni
' array are updated whatever set is passed in. Sound, colour and stake keys are saved only when
' the form's matching editati_ flag is also set. Errors are suppressed for the whole routine, and
' the shortcut descriptions are filled as the last step, after the shortcut list has been rebuilt.
Partial Public Module modOpzioni


    ''' <summary>
    ''' Reads the controls of f_opt into setdiopzioni and, when salvaini is True, persists values as
    ''' they are assigned. Both arguments are passed ByRef, but only their members change; neither
    ''' reference is replaced. The in-memory fields are refreshed on every call. The INI writes for
    ''' sounds, colours and stakes also depend on the form's editati_suoni, editati_colori and
    ''' editati_stakes flags, so a page the user did not edit keeps its stored keys.
    ''' </summary>
    Public Sub DaFRMOpzioniASetOpzioni(ByRef f_opt As frmOpzioni, ByRef setdiopzioni As SetOpzioni, salvaini As Boolean)
        ' With Resume Next, any statement that throws is skipped and execution continues with the
        ' next one. Causes include a missing list row, a bad conversion or an index past the end
        ' of a collection. One faulty control therefore leaves its target field at its previous
        ' value, and the remaining sections are still processed.
        On Error Resume Next

        '----------------------------------------------------------------------------------------
        'Generale
        '----------------------------------------------------------------------------------------
        If modMain.ExchangeJurisdiction = "IT" Then
            ' Under the IT and ES jurisdictions the language is fixed by the jurisdiction and
            ' CmbLingua is ignored. Race times are rebuilt only in the COM branch, so under these
            ' two jurisdictions they stay as they were.
            setdiopzioni.Generale.language = "it"
        ElseIf modMain.ExchangeJurisdiction = "ES" Then
            setdiopzioni.Generale.language = "es"
        ElseIf modMain.ExchangeJurisdiction = "COM" Then
            ' Only under COM does the combo decide the language: index 0 gives "en", 1 gives "it"
            ' and 2 gives "es". Any other index leaves the previous language in place, for example
            ' -1 when nothing is selected. A jurisdiction other than IT, ES or COM also leaves the
            ' language unchanged.
            If f_opt.CmbLingua.SelectedIndex = 0 Then
                setdiopzioni.Generale.language = "en"
            ElseIf f_opt.CmbLingua.SelectedIndex = 1 Then
                setdiopzioni.Generale.language = "it"
            ElseIf f_opt.CmbLingua.SelectedIndex = 2 Then
                setdiopzioni.Generale.language = "es"
            End If

            'Orari di inizio corse
            setdiopzioni.RaceTimes = New Dictionary(Of String, Integer)
            ' The dictionary is replaced with a new one, so rows removed from the list disappear
            ' from memory. Each row's text becomes the key, and the text of its second column,
            ' converted by BTCint, becomes the value. A repeated row text makes Dictionary.Add
            ' throw; Resume Next skips that row, so the first row with a given text wins.
            For Each lvi As ListViewItem In f_opt.lvRaceTimes.Items
                ' SubItems(1) must exist on every row. If a row lacks it, the indexing throws and
                ' only that row is skipped.
                setdiopzioni.RaceTimes.Add(lvi.Text, BTCint(lvi.SubItems(1).Text))
            Next
            ' Persisting is nested inside the COM branch, so race-time keys are written only under
            ' that jurisdiction.
            If salvaini Then
                ' Each pair held in BTOptions.RaceTimes becomes one key in the race-times section:
                ' the dictionary key is the key name and its integer value is written as text.
                For Each kv In BTOptions.RaceTimes
                    scriviChiaveINI(OPTSectRACETIMES, kv.Key, kv.Value.ToString)
                Next
            End If

        End If

        ' API versus stream mode comes straight from the rbAPIStream radio button. It is kept in
        ' memory, and this routine writes no INI key for it.
        setdiopzioni.Betfair.modoESA = f_opt.rbAPIStream.Checked   '  modo API o STREAM

        With setdiopzioni.Generale
            'Tipi evento preferiti
            .FavEventTypeIds = New List(Of String)
            ' The favourite list is rebuilt on each call, storing each row's Tag rather than its
            ' caption.
            For Each lvi As ListViewItem In f_opt.lvEventTypes.Items
                ' A row is kept when it is checked, or when no row at all is checked. With three
                ' rows and none ticked, all three tags are stored; with one ticked, only that tag
                ' is. An empty selection therefore means every type listed, not none.
                If lvi.Checked Or f_opt.lvEventTypes.CheckedItems.Count = 0 Then .FavEventTypeIds.Add(lvi.Tag)
            Next


            '(6) Promemoria scad. licenza      
            .ShowLicenseReminder = f_opt.chkPromemoriaLic.Checked

            '(8) Memorizza dati mercati storici
            .MemorizzaDatiStorici = f_opt.chkRegistraDatiStorici.Checked


            '(18) Barra pulsanti compatta
            .CompattaBarraPulsanti = f_opt.chkBarraPulsantiCompatta.Checked

            '(19) Conferme add monitor
            .MostraConfermaAddMon = f_opt.chkConfermaAddMon.Checked

            '(20) Conferma add favoriti
            .MostraConfermaAddPref = f_opt.chkConfermaAddPref.Checked

            '(21) mostra tabella under/over gol punt. Soccer
            .TabellaOverUnderCalcio = f_opt.chkOverUnderSR.Checked

            '(22) Modo di visualizzaz della % apertura posizione in un pannello di market window
            If f_opt.rbPercEsposizione.Checked Then
                ' Exposure gives mode 1 and balance gives mode 2. If neither radio is checked, the
                ' previous mode stays, and that value is what gets written as PercentPLMode.
                .tipo_perc_pl = 1
            ElseIf f_opt.rbPercSaldo.Checked Then
                .tipo_perc_pl = 2
            End If

            '(23) Usa PL al netto commissioni
            .PLNETTO = f_opt.chkplnetto.Checked

            '(24) numero max mercati monitorabili
            .NMAXmktMonitor = f_opt.NUD_MonitorMkt.Value

            '(25) Timer stake
            .ModoTimerStake = f_opt.chkModoTimer.Checked

            '(26) Messaggi errore automazione strategie
            .AutomazioneMessaggiErrore = f_opt.chkMessaggiAutomazione.Checked

            '(34)  conferma chiusura
            .ConfermaChiusura = f_opt.chkConfermaChiusura.Checked

            '(48) formula WOM
            If f_opt.rbWOM1.Checked Then
                ' The WOM formula is 1, 2 or 3, from whichever of the three radios is checked.
                ' With none checked the old formula number is kept and saved as WomFormula.
                .FormulaWom = 1
            ElseIf f_opt.rbWOM2.Checked Then
                .FormulaWom = 2
            ElseIf f_opt.rbWOM3.Checked Then
                .FormulaWom = 3
            End If

            '(27) id telegram
            .idTelegram = f_opt.txtTelegram.Text

            '(49) Colonne attive in prematch
            If f_opt.chkColSRDefault.Checked Then
                ' With the default box ticked, only ColSelOrder is replaced by DEFAULTCOLSELORDER.
                ' The individual ColSelR_ flags keep their earlier values and are still written to
                ' the INI further down.
                .ColSelOrder = DEFAULTCOLSELORDER
            Else
                ' Each flag is found by the list item's Tag, not by its position. The rows can
                ' therefore be reordered on the form without a checkbox driving the wrong flag. If
                ' a tag were absent, the lookup or the .Checked access would throw and Resume Next
                ' would leave that flag unchanged.
                .ColSelR_EventName = GetLVItembyTag(f_opt.lv_ColonneSR, "EventName").Checked
                .ColSelR_StartTime = GetLVItembyTag(f_opt.lv_ColonneSR, "StartTime").Checked
                .ColSelR_Score = GetLVItembyTag(f_opt.lv_ColonneSR, "Score").Checked
                .ColSelR_MatchTime = GetLVItembyTag(f_opt.lv_ColonneSR, "MatchTime").Checked
                .ColSelR_Live = GetLVItembyTag(f_opt.lv_ColonneSR, "Live").Checked
                .ColSelR_BT = GetLVItembyTag(f_opt.lv_ColonneSR, "BT").Checked
                .ColSelR_OrdA = GetLVItembyTag(f_opt.lv_ColonneSR, "OrdA").Checked
                .ColSelR_OrdP = GetLVItembyTag(f_opt.lv_ColonneSR, "OrdP").Checked
                .ColSelR_OrdE = GetLVItembyTag(f_opt.lv_ColonneSR, "OrdE").Checked
                .ColSelR_PL = GetLVItembyTag(f_opt.lv_ColonneSR, "PL").Checked
                .ColSelR_VolAbb = GetLVItembyTag(f_opt.lv_ColonneSR, "VolAbb").Checked
                .ColSelR_Liq = GetLVItembyTag(f_opt.lv_ColonneSR, "Liq").Checked
                .ColSelR_NroSel = GetLVItembyTag(f_opt.lv_ColonneSR, "NroSel").Checked
                .ColSelR_SF = GetLVItembyTag(f_opt.lv_ColonneSR, "SF").Checked
                .ColSelR_QP = GetLVItembyTag(f_opt.lv_ColonneSR, "QP").Checked
                .ColSelR_QB = GetLVItembyTag(f_opt.lv_ColonneSR, "QB").Checked
                .ColSelR_PercBookP = GetLVItembyTag(f_opt.lv_ColonneSR, "PercBookP").Checked
                .ColSelR_PercBookB = GetLVItembyTag(f_opt.lv_ColonneSR, "PercBookB").Checked

                ' The order is taken from the rows as they currently appear in lv_ColonneSR,
                ' checked or not. Whether a column is shown is held separately in the flags set
                ' above.
                Dim order As New List(Of String)
                For Each lvi As ListViewItem In f_opt.lv_ColonneSR.Items
                    order.Add(lvi.Tag)
                Next
                ' Tags are joined with commas and no spaces. For example, rows tagged EventName,
                ' Score and PL in that order give "EventName,Score,PL", which is saved as
                ' DefaultColSelOrder.
                .ColSelOrder = String.Join(",", order)
            End If

            ' The general-section keys are written only after all the general fields above are
            ' assigned, so they reflect the values just read, including the fallback list of event
            ' types.
            If salvaini Then
                'Tipi evento preferiti
                scriviChiaveINI(OPTSectGENERAL, "FavEventTypeIds", Join(.FavEventTypeIds.ToArray, ","))

                'Promemoria scad licenza
                If .ShowLicenseReminder Then
                    ' The stored key is the negation of the option: showing the reminder writes
                    ' "0" under NoLicenseReminder, and hiding it writes "1".
                    scriviChiaveINI(OPTSectGENERAL, "NoLicenseReminder", "0")
                Else
                    scriviChiaveINI(OPTSectGENERAL, "NoLicenseReminder", "1")
                End If
                'Memorizza dati mercati storici
                scriviChiaveINIBool(OPTSectGENERAL, "StoreMarketData", .MemorizzaDatiStorici)
                'compatta barra pulsanti 
                scriviChiaveINIBool(OPTSectGENERAL, "CompactToolBar", .CompattaBarraPulsanti)
                'Mostra conferma add monitor
                scriviChiaveINIBool(OPTSectGENERAL, "AddMonitorConfirm", .MostraConfermaAddMon)
                'Mostra conferma add preferiti
                scriviChiaveINIBool(OPTSectGENERAL, "AddFavConfirm", .MostraConfermaAddPref)
                'OverUnderSR
                scriviChiaveINIBool(OPTSectGENERAL, "OverUnderTableOn", .TabellaOverUnderCalcio)

                'tipo visualizzazione perc open position in marketwindow
                scriviChiaveINI(OPTSectGENERAL, "PercentPLMode", CStr(.tipo_perc_pl))

                'segnalazione posizione netta 
                scriviChiaveINIBool(OPTSectGENERAL, "NetPL", .PLNETTO)

                '(24) monitor limit
                scriviChiaveINI(OPTSectGENERAL, "MonitorLimit", CStr(.NMAXmktMonitor))

                '(25) Timer stake
                scriviChiaveINIBool(OPTSectGENERAL, "StakeOnTimer", .ModoTimerStake)

                '(26) messaggi errore
                scriviChiaveINIBool(OPTSectGENERAL, "BotMsg", .AutomazioneMessaggiErrore)

                ' The close-confirmation flag has no separate reading step here beyond the
                ' assignment above; it goes straight to CloseConfirm in the general section.
                scriviChiaveINIBool(OPTSectGENERAL, "CloseConfirm", .ConfermaChiusura)

                'Formula WOM
                scriviChiaveINI(OPTSectGENERAL, "WomFormula", CStr(.FormulaWom))

                '(27) id telegram
                scriviChiaveINI(OPTSectGENERAL, "TelegramID", AESE(.idTelegram, API_KEY))

                'colonne attive in prematch
                scriviChiaveINI(OPTSectGENERAL, "DefaultColSelOrder", .ColSelOrder)

                'Aggiungi automaticamente segnali a monitor
                scriviChiaveINIBool(OPTSectSEGNALI, "AutoAddToMonitor", f_opt.chkAddSignalsToMonitor.Checked)

                ' The Live flag is stored under the key ColSelR_InGioco, not ColSelR_Live. Any
                ' code reading the INI must use that name, while the other column keys match their
                ' field names.
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_InGioco", .ColSelR_Live)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_EventName", .ColSelR_EventName)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_StartTime", .ColSelR_StartTime)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_Score", .ColSelR_Score)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_MatchTime", .ColSelR_MatchTime)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_BT", .ColSelR_BT)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_OrdA", .ColSelR_OrdA)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_OrdP", .ColSelR_OrdP)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_OrdE", .ColSelR_OrdE)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_PL", .ColSelR_PL)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_VolAbb", .ColSelR_VolAbb)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_Liq", .ColSelR_Liq)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_NroSel", .ColSelR_NroSel)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_SF", .ColSelR_SF)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_QP", .ColSelR_QP)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_QB", .ColSelR_QB)
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_PercBookP", .ColSelR_PercBookP)
                ' These column flags are written even when the default order was chosen above, so
                ' they keep whatever values they held before in that case.
                scriviChiaveINIBool(OPTSectGENERAL, "ColSelR_PercBookB", .ColSelR_PercBookB)

            End If

        End With

        'Aggiungi automaticamente segnali a monitor
        BTOptions.Segnali.AutoAddToMonitor = f_opt.chkAddSignalsToMonitor.Checked


        '----------------------------------------------------------------------------------------
        'Windows
        '----------------------------------------------------------------------------------------
        With setdiopzioni.FinestraMercato
            'Una finestra Mercato alla volta
            .UnaFinestraMKTAllaVolta = f_opt.chkUnaFinestraMercato.Checked

            ' The market-window flags below are one-to-one copies of checkbox states, with no
            ' derived values.
            .ApriFinestraIngrandita = f_opt.chkApriMktIngrandita.Checked

            ' Each mostra flag pairs with a key in the market-window section written below, for
            ' example mostraLiquidita with ShowLiq and mostraFreqAgg with ShowFreq.
            .mostraStato = f_opt.chkFMmostraStato.Checked
            .mostraMaxMinPL = f_opt.chkFMmostraMaxMinPL.Checked
            .mostraBetDelay = f_opt.chkFMmostraBetDelay.Checked
            .mostraLastUpdate = f_opt.chkFMmostraLastUpdate.Checked
            .mostraLiquidita = f_opt.chkFMmostraLiq.Checked
            .mostraFreqAgg = f_opt.chkFMFreqAgg.Checked
            .mostraAbbinate = f_opt.chkFMmostraAbbinate.Checked
            .mostraLastSusp = f_opt.chkFMmostraLastSusp.Checked
            .mostraBarraPulsanti = f_opt.chkBarraPulsanti.Checked
            .mostraBarraDiStato = f_opt.chkBarraStato.Checked
            .mostraBarraProbabilita = f_opt.chkBarraProb.Checked

            ' The scheda flags are saved as the Page keys of the market-window section, for
            ' example schedaRiepilogo as PageSummary.
            .schedaLadder = f_opt.chkFMKTSchedaLadder.Checked
            .schedaStatistiche = f_opt.chkFMKTSchedaStatistiche.Checked
            .schedaTraderscopio = f_opt.chkFMKTSchedaTradescopio.Checked
            .schedaLog = f_opt.chkFMKTSchedaLog.Checked
            .schedaRiepilogo = f_opt.chkFMKTSchedaRiepilogo.Checked
            .schedaPredictor = f_opt.chkFMKTPredictor.Checked
            .schedaPending = f_opt.chkFMKTPending.Checked

            ' The first checked radio in this chain decides the opening page. If none is checked,
            ' PaginaApertura keeps its previous value, and that value is saved as MktOpenPage.
            If f_opt.rbOpenGrid.Checked Then
                .PaginaApertura = clOPT_MktWindow.PaginaFMKT.griglia
            ElseIf f_opt.rbOpenLadder.Checked Then
                .PaginaApertura = clOPT_MktWindow.PaginaFMKT.ladder
            ElseIf f_opt.rbOpenTraderscopio.Checked Then
                .PaginaApertura = clOPT_MktWindow.PaginaFMKT.traderscopio
            ElseIf f_opt.rbOpenSoloLadder.Checked Then
                .PaginaApertura = clOPT_MktWindow.PaginaFMKT.sololadder
            ElseIf f_opt.rbOpenSoloGriglia.Checked Then
                .PaginaApertura = clOPT_MktWindow.PaginaFMKT.sologriglia
            ElseIf f_opt.rbOpenSoloTS.Checked Then
                .PaginaApertura = clOPT_MktWindow.PaginaFMKT.solotraderscopio
            End If

            ' The strategy list is rebuilt in row order. Each row becomes one string of three
            ' comma-joined parts: the item text, the second-column text and the Tag.
            .strategieAuto = New List(Of String)
            For Each lvi As ListViewItem In f_opt.lvStratauto.Items
                ' For a row with text "A", second column "B" and Tag "C", the stored entry is
                ' "A,B,C". A Tag of Nothing adds nothing after the last comma.
                .strategieAuto.Add(lvi.Text & "," & lvi.SubItems(1).Text & "," & lvi.Tag)
            Next

            ' The market-window block is saved only after every field above it has been set.
            If salvaini Then

                'PAGINE WINDOW
                'Una finestra mercato alla volta
                scriviChiaveINIBool(OPTSectGENERAL, "OneMarketForm", .UnaFinestraMKTAllaVolta)

                'Apri ingrandita
                scriviChiaveINIBool(OPTSectGENERAL, "MaximizedMarketForm", .ApriFinestraIngrandita)

                ' Status, bar and tab flags go to the market-window section. OneMarketForm and
                ' MaximizedMarketForm above, and MktOpenPage below, go to the general section
                ' instead.
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowStatus", .mostraStato)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowMaxMinPL", .mostraMaxMinPL)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowBetDelay", .mostraBetDelay)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowLastUpdate", .mostraLastUpdate)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowLiq", .mostraLiquidita)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowFreq", .mostraFreqAgg)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowMatched", .mostraAbbinate)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowLastSusp", .mostraLastSusp)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowToolBar", .mostraBarraPulsanti)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowProbBar", .mostraBarraProbabilita)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "ShowToolStrip", .mostraBarraDiStato)

                ' The tab-page keys use English names (PageLadder, PageStatistics and so on),
                ' while the fields use Italian ones, so a key's name does not always match its
                ' field.
                scriviChiaveINIBool(OPTSectMKTWINDOW, "PageLadder", .schedaLadder)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "PageStatistics", .schedaStatistiche)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "PageTraderscope", .schedaTraderscopio)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "PageLog", .schedaLog)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "PageSummary", .schedaRiepilogo)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "PagePredictor", .schedaPredictor)
                scriviChiaveINIBool(OPTSectMKTWINDOW, "PagePending", .schedaPending)

                ' The opening page is written to the general section, away from the other
                ' market-window keys.
                scriviChiaveINI(OPTSectGENERAL, "MktOpenPage", CStr(.PaginaApertura))

                ' Twenty StrategyAuto keys are written on every save. Slots beyond the list length
                ' get an empty string, which clears leftovers from a longer earlier list. With 3
                ' strategies, StrategyAuto1 to StrategyAuto3 hold them and StrategyAuto4 to
                ' StrategyAuto20 become empty. Rows past the twentieth stay in memory but are not
                ' saved.
                For i = 1 To 20
                    If i <= .strategieAuto.Count Then
                        ' Key numbers start at 1 while the list starts at 0, so key StrategyAuto1
                        ' takes element 0.
                        scriviChiaveINI(OPTSectMKTWINDOW, "StrategyAuto" & i.ToString, .strategieAuto(i - 1))
                    Else
                        ' Writing an empty value rather than skipping the key is what removes a
                        ' strategy saved in an earlier session.
                        scriviChiaveINI(OPTSectMKTWINDOW, "StrategyAuto" & i.ToString, "")
                    End If

                Next
            End If


        End With

        '----------------------------------------------------------------------------------------
        'Betfair
        '----------------------------------------------------------------------------------------
        setdiopzioni.Betfair.AttivaHeartBeat = f_opt.chkHeartBeat.Checked   'heartbeat

        ' The grid options are all assigned first and then saved together in the salvaini block
        ' further down.
        With setdiopzioni.TradingGrid
            'progressivo betfair nella grid
            .ProgressivoBetfair = f_opt.chkProgressivoGriglia.Checked

            '(10)Coloring selection name cell
            .coloraCellaNome = f_opt.chkGridColoreNome.Checked

            '(11) Hide selection active
            .abilitaNascondiSel = f_opt.chkGrigliaNascSel.Checked

            '(15) Show column headers
            .mostraTitoliColonne = f_opt.ChkRigaTitoliGriglia.Checked

            '(17) Mostra previsione scommessa su heater grid
            .mostraPrevisioneScommessa = f_opt.chkGrigliaPrevisioneEsito.Checked


            '(22) blocca opzione cells Blink
            .BlinkCelle = f_opt.chkCellsBlinkOn.Checked

            '(6) Numbers of back and lay columns in grid 
            .NUMCOLONNEPUNTA = f_opt.UDNColPunta.Value
            ' Both column counts come from NumericUpDown values and are saved as NColBack and
            ' NColLay using ToString.
            .NUMCOLONNEBANCA = f_opt.UDNColBanca.Value

            '(45) PULSANTIERI NUMERICI PER STAKES CLASSICI Sopra alla grid
            .PulsStake = f_opt.chkPulsantiStakeGriglia.Checked

            '(46) Colonne stake WOM
            .Colonna_WOM = f_opt.chkGridShowWOM.Checked

            '(47) Mostra riga scommesse presenti
            .MostraScomm = f_opt.chkGrigliaMostraSc.Checked

            '(53) Colonna volumi
            .Colonna_Volumi = f_opt.chkGridColVolumi.Checked

            '(56) Colonna UVS
            .Colonna_UVS = f_opt.chkGridColUQS.Checked

            '(57) Colonna pulsante grafico candle stick
            .Colonna_CandleStickBtn = f_opt.chkGridColPulsCandle.Checked

            '(91) colonna scalper
            .Colonna_Scalper = f_opt.chkGrigliaColScalper.Checked

            '(92) offsets dello scalper
            .Scalper_Offset_Back = f_opt.NUD_Scalper_Back.Value
            ' The scalper offsets are read from their spinners and saved as text under
            ' ScalperBackOffset and ScalperLayOffset.
            .Scalper_Offset_Lay = f_opt.NUD_Scalper_Lay.Value


            '(16) Abbina in apertura
            .AbbinaInApertura = f_opt.rbAbbina.Checked

            '(51)grafico
            If f_opt.rbGraficoGrigliaBarre.Checked Then
                ' 0 means bars and 1 means lines, matching the note beside the ChartType key. If
                ' neither radio is checked, the type is left unchanged.
                .GRAFICO_Tipo = 0
            ElseIf f_opt.rbGraficoGrigliaLinee.Checked Then
                .GRAFICO_Tipo = 1
            End If

            'grafico time frame
            Select Case f_opt.cmbTimeFrameGriglia.SelectedIndex
                ' The combo index picks the chart time value: 0 gives 1, 1 gives 2, 2 gives 5, 3
                ' gives TEMPOSECMINAGGRIS, 4 gives 15, 5 gives 30 and 6 gives 60. An index outside
                ' 0 to 7, such as -1, matches no Case and leaves GRAFICO_Time as it was.
                Case 0 : .GRAFICO_Time = 1
                Case 1 : .GRAFICO_Time = 2
                Case 2 : .GRAFICO_Time = 5
                Case 3 : .GRAFICO_Time = TEMPOSECMINAGGRIS
                Case 4 : .GRAFICO_Time = 15
                Case 5 : .GRAFICO_Time = 30
                Case 6 : .GRAFICO_Time = 60
                ' 1000 is the value used for the "Tutto" entry, and it is saved as ChartTimeFrame
                ' like any other interval.
                Case 7 : .GRAFICO_Time = 1000 'Tutto
            End Select

            ' The chart and automation column flags are plain checkbox copies, saved as ShowChart
            ' and ShowAutomation.
            .Colonna_Grafico = f_opt.chkGraficoGriglia.Checked

            '38 automazione
            .Colonna_Automazione = f_opt.chkAutomazioneGriglia.Checked

            ' The grid keys all go to the grid section. Numeric counts and offsets are written as
            ' text, and flags go through scriviChiaveINIBool.
            If salvaini Then
                'Num Colonne
                scriviChiaveINI(OPTSectGRID, "NColBack", .NUMCOLONNEPUNTA.ToString)
                ' The lay column count is written right after the back count, so both are always
                ' persisted together.
                scriviChiaveINI(OPTSectGRID, "NColLay", .NUMCOLONNEBANCA.ToString)

                'progressivo betfair nella grid
                scriviChiaveINIBool(OPTSectGRID, "ShowBetfairIndex", .ProgressivoBetfair)

                'Coloring selection name cell
                scriviChiaveINIBool(OPTSectGRID, "ColoredSelName", .coloraCellaNome)

                ' nasconde selezione attiva mercato 
                scriviChiaveINIBool(OPTSectGRID, "HideSelActive", .abilitaNascondiSel)

                'Mostra titoli colonne
                scriviChiaveINIBool(OPTSectGRID, "ShowColumnHeaders", .mostraTitoliColonne)

                ' riflette lo stato della scommessa in esecuzione
                scriviChiaveINIBool(OPTSectGRID, "ShowBetPreview", .mostraPrevisioneScommessa)

                'blocca opzione cells Blink
                scriviChiaveINIBool(OPTSectGRID, "CellsBlink", .BlinkCelle)

                'pulsantiera numerica degli stakes classici
                scriviChiaveINIBool(OPTSectGRID, "StakeButtons", .PulsStake)


                'Colonne stake WOM
                scriviChiaveINIBool(OPTSectGRID, "WOMColumn", .Colonna_WOM)

                'riga scommesse sopra alla grid
                scriviChiaveINIBool(OPTSectGRID, "ShowOrders", .MostraScomm)

                'Colonna volumi
                scriviChiaveINIBool(OPTSectGRID, "VolumeColumn", .Colonna_Volumi)

                'LTP colonna
                scriviChiaveINIBool(OPTSectGRID, "LTPColumn", .Colonna_UVS)


                'colonna candlestickbutton
                scriviChiaveINIBool(OPTSectGRID, "CandleStickBtnColumn", .Colonna_CandleStickBtn)

                'colonna scalper
                scriviChiaveINIBool(OPTSectGRID, "ScalperColumn", .Colonna_Scalper)

                'offset scalper
                scriviChiaveINI(OPTSectGRID, "ScalperBackOffset", CStr(.Scalper_Offset_Back))
                ' Each scalper offset is written with CStr, so the spinner's decimal value appears
                ' as its text form.
                scriviChiaveINI(OPTSectGRID, "ScalperLayOffset", CStr(.Scalper_Offset_Lay))

                'abbina al click
                scriviChiaveINIBool(OPTSectGRID, "MatchOnClick", .AbbinaInApertura)

                'rendering grafico
                ' 0	barre 1 linee
                scriviChiaveINI(OPTSectGRID, "ChartType", CStr(.GRAFICO_Tipo))

                'time frame grafico
                scriviChiaveINI(OPTSectGRID, "ChartTimeFrame", CStr(.GRAFICO_Time))

                'Colonna grafico
                scriviChiaveINIBool(OPTSectGRID, "ShowChart", .Colonna_Grafico)

                'Colonna automazione
                scriviChiaveINIBool(OPTSectGRID, "ShowAutomation", .Colonna_Automazione)


            End If


        End With

        '----------------------------------------------------------------------------------------
        'LOG
        '----------------------------------------------------------------------------------------
        With setdiopzioni.Log
            ' The log options are read here and, when saving, written to the general section
            ' rather than to a section of their own.
            .LogAttivo = f_opt.chkattivalog.Checked
            .DeleteLog = f_opt.chkcancellalog.Checked
            ' DeleteLogDays takes the spinner value directly and is stored as text under
            ' DeleteLogDays.
            .DeleteLogDays = f_opt.NUP_Del_Log.Value
            If salvaini Then
                scriviChiaveINIBool(OPTSectGENERAL, "Log", .LogAttivo)
                scriviChiaveINIBool(OPTSectGENERAL, "DeleteLog", .DeleteLog)
                ' The three log keys are written together, so the delete flag and its day count
                ' stay consistent in the file.
                scriviChiaveINI(OPTSectGENERAL, "DeleteLogDays", CStr(.DeleteLogDays))
            End If
        End With

        '-----------------------------------------------------------------------------------------------------
        'Scheda ladder
        '-----------------------------------------------------------------------------------------------------

        With setdiopzioni.Ladder

            '46 TIPOCOLORAZIONECELLEPUNTA    ' forma di coloraz cella punta: 1) L'area di backgrond selezionata viene esetsa a tutta la cella punta  2) L'area selezionata viene solo ingrandita
            If f_opt.RBColPB1.Checked Then
                ' Radio buttons 1, 2 and 3 map to colouring modes 1, 2 and 3. If none is checked,
                ' the current mode is kept.
                .MODOCOLORAZIONECELLEPUNTABANCA = 1
            ElseIf f_opt.RBColPB2.Checked Then
                .MODOCOLORAZIONECELLEPUNTABANCA = 2
            ElseIf f_opt.RBColPB3.Checked Then
                .MODOCOLORAZIONECELLEPUNTABANCA = 3
            End If


            If f_opt.RBColPB1.Checked Then
                .MODOCOLORAZIONECELLEPUNTABANCA = 1
            ElseIf f_opt.RBColPB2.Checked Then
                .MODOCOLORAZIONECELLEPUNTABANCA = 2
            ElseIf f_opt.RBColPB3.Checked Then
                .MODOCOLORAZIONECELLEPUNTABANCA = 3
            End If

            ' Several ladder options are saved one by one, right after their assignment. The rest
            ' are saved in the block further down.
            If salvaini Then
                scriviChiaveINI(OPTSectLADDER, "BackLayCellsColorMode", CStr(.MODOCOLORAZIONECELLEPUNTABANCA))
            End If

            ' The left-chart flag is saved as LeftChart immediately after being read.
            .GRAFICOSX = f_opt.chkgraficosxladder.Checked
            If salvaini Then
                scriviChiaveINIBool(OPTSectLADDER, "LeftChart", .GRAFICOSX)
            End If


            'sx grafico tipo
            If f_opt.rbGraficoLadderScambi.Checked Then
                ' 0 means trades and 1 means candles. With neither radio checked the old type is
                ' kept and saved as LeftChartType.
                .GRAFICOSX_Tipo = 0
            ElseIf f_opt.rbGraficoLadderCandele.Checked Then
                .GRAFICOSX_Tipo = 1
            End If
            ' The chart type is persisted even when it was left unchanged above.
            If salvaini Then
                scriviChiaveINI(OPTSectLADDER, "LeftChartType", CStr(.GRAFICOSX_Tipo))
            End If


            '50 NUMEROMAXLADDERS        ' Numero max di ladder che si possono aprire contemporaneamente nella win Mercati
            .NUMEROMAXLADDERS = CInt(f_opt.NUP_NLadders.Value)
            ' CInt rounds the spinner value to the nearest integer, sending halves to the even
            ' one, so 2.5 would be stored as 2 under NumOfLadders.
            If salvaini Then
                scriviChiaveINI(OPTSectLADDER, "NumOfLadders", CStr(.NUMEROMAXLADDERS))
            End If
            'sx grafico time frame
            Select Case f_opt.cmbTimeFrameGrSX.SelectedIndex
                ' The index maps to the left-chart time value: 0 gives TEMPOSECMINAGGRIS, then 15,
                ' 20, 30, 60, 120 and 300 for indexes 1 to 6. There is no Case Else, so an
                ' unmatched index keeps the earlier value.
                Case 0 : .GRAFICOSX_Time = TEMPOSECMINAGGRIS
                Case 1 : .GRAFICOSX_Time = 15
                Case 2 : .GRAFICOSX_Time = 20
                Case 3 : .GRAFICOSX_Time = 30
                Case 4 : .GRAFICOSX_Time = 60
                Case 5 : .GRAFICOSX_Time = 120
                Case 6 : .GRAFICOSX_Time = 300

            End Select
            ' The time frame is written even if no Case matched, so the saved value then equals
            ' the previous one.
            If salvaini Then
                scriviChiaveINI(OPTSectLADDER, "LeftChartTimeFrame", CStr(.GRAFICOSX_Time))
            End If

            '54 presel tab ladder
            .preselTab = f_opt.cmbPreselTabLadder.SelectedIndex
            ' preselTab holds the raw combo index, so -1 is stored as PreselTab when nothing is
            ' selected.
            If salvaini Then
                scriviChiaveINI(OPTSectLADDER, "PreselTab", CStr(.preselTab))
            End If

            ' The real-time volume flag is saved at once as RTChartVolumes.
            .RealTimeChartVolumes = f_opt.chkRealTimeChartVol.Checked
            If salvaini Then
                scriviChiaveINIBool(OPTSectLADDER, "RTChartVolumes", .RealTimeChartVolumes)
            End If

            '6 CmbSecondiRTCharts
            Select Case f_opt.CmbSecondiRTCharts.SelectedIndex
                ' Indexes 0 to 4 give 30, 60, 120, 300 and 600. Any other index leaves
                ' RealTimeChartSeconds unchanged. The value is saved later as RTChartsSeconds.
                Case 0 : .RealTimeChartSeconds = 30
                Case 1 : .RealTimeChartSeconds = 60
                Case 2 : .RealTimeChartSeconds = 120
                Case 3 : .RealTimeChartSeconds = 300
                Case 4 : .RealTimeChartSeconds = 600

            End Select

            '39 COLONNA VOLUMI
            .ColonnaVolumiAttiva = f_opt.chkColonnaVolumi.Checked

            '40 VOLUMI RECENTI
            .MostraVolumiRecenti = f_opt.chkVolumiRec.Checked

            '53 RIGA UVS
            .MostraUVSinRigaUQS = f_opt.chkMostraUVSinRigaUQS.Checked
            '54 PROGRESSIVO BETFAIR
            .MostraProgressivoBetfair = f_opt.chkProgressivoLadder.Checked
            ' The ladder display flags from here on are plain checkbox copies and are saved in the
            ' block below.
            .MostraUQSInTitolo = f_opt.chkUQSNomeSel.Checked

            ' 85 VOLUMI RECENTI NEGLI SSX
            .VolRecentisecondi = f_opt.UDTimeRec.Value

            '23 GRAFICO BETFAIR NELLO SDX
            .GraficoBFAttivo = f_opt.chkAttivaGrafico.Checked

            ' 51 APTTIVA PULSANTI STAKE
            .AttivaPulsStake = f_opt.chkPulsStakeLadder.Checked

            ' 52 quetaPiazzaSL
            .MostraQuotaPiazzaSL = f_opt.chkQuotaPiazzaSL.Checked

            '86 quote mktdir
            Select Case f_opt.cmbquoteTendenza.SelectedIndex
                ' Indexes 0 and 1 give 3 and 5 prices, index 2 gives TEMPOSECMINAGGRIS and index 3
                ' gives 0. Other indexes keep the old count, which is saved as MarketDirectionNOQ.
                Case 0 : .NUMEROQUOTE_TENDENZ = 3
                Case 1 : .NUMEROQUOTE_TENDENZ = 5
                Case 2 : .NUMEROQUOTE_TENDENZ = TEMPOSECMINAGGRIS
                ' A count of 0 is the "Non mostrare" entry.
                Case 3 : .NUMEROQUOTE_TENDENZ = 0 'Non mostrare
            End Select

            '77  ALTEZZA SCHEDE 1
            .AltezzaSchede(0) = CInt(f_opt.NudSchedaLadder1.Value)
            '78  ALTEZZA SCHEDE 2
            .AltezzaSchede(1) = CInt(f_opt.NudSchedaLadder2.Value)
            '79  ALTEZZA SCHEDE 3
            .AltezzaSchede(2) = CInt(f_opt.NudSchedaLadder3.Value)
            '80  ALTEZZA SCHEDE 4
            .AltezzaSchede(3) = CInt(f_opt.NudSchedaLadder4.Value)
            '81  ALTEZZA SCHEDE 5
            .AltezzaSchede(4) = CInt(f_opt.NudSchedaLadder5.Value)

            '87 ORDINE SELEZIONI
            If f_opt.RBOrdina1.Checked Then
                ' Radios 1 to 4 give selection orders 1 to 4. With none checked, the previous
                ' order is kept and saved as SelectionOrder.
                .OrdineSelezioni = 1
            ElseIf f_opt.RBOrdina2.Checked Then
                .OrdineSelezioni = 2
            ElseIf f_opt.RBOrdina3.Checked Then
                .OrdineSelezioni = 3
            ElseIf f_opt.RBOrdina4.Checked Then
                .OrdineSelezioni = 4
            End If

            .GRAFICO_PROB = f_opt.chkladdergrafprob.Checked
            ' These three sizes convert the combo's SelectedItem with CInt, so the items must be
            ' numeric, such as "20". A non-numeric item throws and Resume Next leaves the old size
            ' in place.
            .GRAFICOSX_Spazio = CInt(f_opt.cmbLargGraf.SelectedItem)
            .LarghCelle = CInt(f_opt.cmblargcelle.SelectedItem)
            .AltCelle = CInt(f_opt.cmbAltCelle.SelectedItem)
            .TrackingMouse = f_opt.chkTrackingMouse.Checked

            .MostraSintesiSc = f_opt.chkLadderSintesiSc.Checked

            ' The first title row's visibility is stored here; its item order is rebuilt just
            ' below.
            .MostraPanel1R = f_opt.chkPanel1R.Checked
            Dim order As New List(Of String)
            ' The order is read from the ToolStrip labels in their current display order, using
            ' each label's Tag. Every item in TS_Ladder1ROrder must be a ToolStripLabel, otherwise
            ' the loop throws and the order stays unchanged.
            For Each tsl As ToolStripLabel In f_opt.TS_Ladder1ROrder.Items
                order.Add(tsl.Tag)
            Next
            ' The tags are joined with commas: labels tagged A, B and C give "A,B,C", which is
            ' saved as FirstTitleRowOrder.
            .Panel1ROrder = String.Join(",", order)

            .MostraPanel3R = f_opt.chkPanel3R.Checked

            '52)       ' se True, la punta è vicinissima al mercato stesso, a sinistra
            .PuntaASX = f_opt.chkPuntaSX.Checked

            'prezzi iniziali
            .ShowStartingPrices = f_opt.chkStartingPrices.Checked

            ' volumi percentuali
            .VolumiPerc = f_opt.chkladdervolumeperc.Checked

            '34 COLONNA PIQ ATTiva
            .ColonnaPIQAttiva = f_opt.chkPIQ.Checked

            ' 18 SCOMMESSE SU COL PREZZO
            .ScommesseSuColPrezzo = f_opt.chkMieScommSuColPrezzo.Checked

            '35 COLONNA CASHOUT ATTIVA
            .ColonnaCashoutAttiva = f_opt.chkColCashout.Checked

            ' AUTO CENTRAGGIO
            .Auto_Centra = f_opt.chkAutoCentraLadders.Checked
            .Auto_Centra_Dopo_Sosp = f_opt.chkCentraLadderSosp.Checked
            ' The auto-centre interval is converted with CInt and saved as AutoCenterTime. The two
            ' related flags are saved next to it.
            .Auto_Centra_Sec = CInt(f_opt.NUD_AutoCentraL.Value)

            '55 MOSTRA SCOMMESSE
            .MostraScomm = f_opt.chkAbbNonAbbLadder.Checked

            ' The ladder keys are written in one run, after all the ladder fields above have been
            ' assigned.
            If salvaini Then
                scriviChiaveINI(OPTSectLADDER, "PageHeight1", CStr(.AltezzaSchede(0)))
                scriviChiaveINI(OPTSectLADDER, "PageHeight2", CStr(.AltezzaSchede(1)))
                scriviChiaveINI(OPTSectLADDER, "PageHeight3", CStr(.AltezzaSchede(2)))
                scriviChiaveINI(OPTSectLADDER, "PageHeight4", CStr(.AltezzaSchede(3)))
                scriviChiaveINI(OPTSectLADDER, "PageHeight5", CStr(.AltezzaSchede(4)))
                scriviChiaveINI(OPTSectLADDER, "RecTime", CStr(.VolRecentisecondi))
                scriviChiaveINIBool(OPTSectLADDER, "SelectionChart", .GraficoBFAttivo)
                scriviChiaveINIBool(OPTSectLADDER, "StakeButtons", .AttivaPulsStake)
                scriviChiaveINIBool(OPTSectLADDER, "ShowPlacePriceSL", .MostraQuotaPiazzaSL)
                scriviChiaveINI(OPTSectLADDER, "MarketDirectionNOQ", CStr(.NUMEROQUOTE_TENDENZ))
                scriviChiaveINIBool(OPTSectLADDER, "LastTradedPriceInSelector", .MostraUQSInTitolo)
                scriviChiaveINIBool(OPTSectLADDER, "ShowBetfairIndex", .MostraProgressivoBetfair)
                scriviChiaveINIBool(OPTSectLADDER, "ClassicScrollBar", .ShowClassicScrollBar)
                scriviChiaveINIBool(OPTSectLADDER, "UVSinUQS", .MostraUVSinRigaUQS)
                scriviChiaveINI(OPTSectLADDER, "RTChartsSeconds", CStr(.RealTimeChartSeconds))
                scriviChiaveINIBool(OPTSectLADDER, "VolumesCol", .ColonnaVolumiAttiva)
                scriviChiaveINIBool(OPTSectLADDER, "RecVolumes", .MostraVolumiRecenti)
                scriviChiaveINI(OPTSectLADDER, "SelectionOrder", CStr(.OrdineSelezioni))
                scriviChiaveINIBool(OPTSectLADDER, "LeftChartProb", .GRAFICO_PROB)
                scriviChiaveINI(OPTSectLADDER, "LeftChartWidth", CStr(.GRAFICOSX_Spazio))
                scriviChiaveINI(OPTSectLADDER, "CellWidth", CStr(.LarghCelle))
                scriviChiaveINI(OPTSectLADDER, "CellHeight", CStr(.AltCelle))
                scriviChiaveINIBool(OPTSectLADDER, "MouseTracking", .TrackingMouse)
                scriviChiaveINIBool(OPTSectLADDER, "MouseBetDescription", .MostraSintesiSc)
                scriviChiaveINIBool(OPTSectLADDER, "FirstTitleRow", .MostraPanel1R)
                ' The comma list built above from the ToolStrip tags is stored as it stands.
                scriviChiaveINI(OPTSectLADDER, "FirstTitleRowOrder", .Panel1ROrder)
                scriviChiaveINIBool(OPTSectLADDER, "ThirdTitleRow", .MostraPanel3R)
                scriviChiaveINIBool(OPTSectLADDER, "BackOnLeft", .PuntaASX)
                scriviChiaveINIBool(OPTSectLADDER, "StartingPrices", .ShowStartingPrices)
                scriviChiaveINIBool(OPTSectLADDER, "PercVolumes", .VolumiPerc)
                scriviChiaveINIBool(OPTSectLADDER, "PIQColumn", .ColonnaPIQAttiva)
                scriviChiaveINIBool(OPTSectLADDER, "BetsColsOnPrices", .ScommesseSuColPrezzo)
                scriviChiaveINIBool(OPTSectLADDER, "CashOutColumn", .ColonnaCashoutAttiva)

                'Autocentraggio ladders
                scriviChiaveINIBool(OPTSectLADDER, "AutoCenter", .Auto_Centra)
                ' The auto-centre time and its two flags are written next to each other, so all
                ' three settings are saved together.
                scriviChiaveINI(OPTSectLADDER, "AutoCenterTime", CStr(.Auto_Centra_Sec))
                scriviChiaveINIBool(OPTSectLADDER, "AutoCenterAfterSusp", .Auto_Centra_Dopo_Sosp)
                scriviChiaveINIBool(OPTSectLADDER, "ShowOrders", .MostraScomm)
            End If

        End With

        '-----------------------------------------------------------------------------------------------------
        'Scheda betfair
        '-----------------------------------------------------------------------------------------------------

        With setdiopzioni.Betfair

            '(4) Book locale
            .QUOTEVIRTUALIBOOK = f_opt.chkQuoteVirt.Checked

            '(5 A) facciamo  ResubscribeIfLost
            .modoESAResubscribeIfLost = f_opt.chkESAResubscribe.Checked

            ' (5B) Gestione del tempo di sessione
            .Gestione_Sessione = f_opt.chkGestioneSessione.Checked

            ' (12E) Regulator not available
            .RegulatorNotAvailableTrick = f_opt.chkRegulatorNotAvailable.Checked

            '12 ' freq agg costante
            ' frequenza upd book ESA o Streaming e non NG
            .UPDATEBOOKFREQUENCYNG = f_opt.NUD_NGFreq.Value
            ' The two update frequencies are kept separate, one for the NG path and one for
            ' streaming, and each is saved with scriviChiaveINIDec.
            .UPDATEBOOKFREQUENCYSTREAM = f_opt.NUD_StreamFreq.Value


            '12B conflation ESA in millisecondi
            .ESA_ConflateMS = CInt(f_opt.NUP_Conflation.Value)

            '13  Gestione del saldo
            .AccountAutoUpdate = f_opt.chksaldo.Checked
            ' AccountFreq takes the combo's SelectedItem object itself; CStr turns it into text
            ' when it is saved as UpdateFreq.
            .AccountFreq = f_opt.CBTimeSaldo.SelectedItem   ' frequenza update del saldo

            ' 42
            .MaxRichiesteSecNG = Math.Max(1, Math.Min(20, f_opt.NUP_MaxRichiesteSec.Value))

            ' PANNELLO ACCOUNT;
            .NascondiSaldo = f_opt.chkNascondiSaldo.Checked
            ' The account-panel flags are saved as HideAmount and ShowUserId in the account
            ' section.
            .MostraIDUtente = f_opt.chkMostraIdUtente.Checked

            ' Betfair keys are spread over three sections: general Betfair, book, and account. The
            ' heartbeat flag is written here from the value set earlier in this routine.
            If salvaini Then
                ' OPZ AVANZATE BETFAIR
                scriviChiaveINIBool(OPTSectBETFAIR, "HeartBeatOn", .AttivaHeartBeat)

                ' (4) Book locale
                scriviChiaveINIBool(OPTSectBETFAIRBOOK, "Virtualise", .QUOTEVIRTUALIBOOK)
                ' (5 A) facciamo  ResubscribeIfLost
                scriviChiaveINIBool(OPTSectBETFAIR, "ResubscribeIfLost", .modoESAResubscribeIfLost)
                'usa market version
                scriviChiaveINIBool(OPTSectBETFAIR, "UseMarketVersion", .UsaMarketVersion)

                ' (5B) Gestione del tempo di sessione
                scriviChiaveINIBool(OPTSectBETFAIRBOOK, "SessionTimeManagement", .Gestione_Sessione)

                ' (12E) Regulator not available
                scriviChiaveINIBool(OPTSectBETFAIRBOOK, "RegulatorNotAvailableRedo", .RegulatorNotAvailableTrick)

                '12 ' freqAGG costante 
                scriviChiaveINIDec(OPTSectBETFAIRBOOK, "UpdateFreq", .UPDATEBOOKFREQUENCYNG)

                ' Decimal frequencies use scriviChiaveINIDec, while integers such as the
                ' conflation milliseconds are converted with CStr for scriviChiaveINI.
                scriviChiaveINIDec(OPTSectBETFAIRBOOK, "UpdateFreqStream", .UPDATEBOOKFREQUENCYSTREAM)

                '12B conflation ESA in millisecondi
                scriviChiaveINI(OPTSectBETFAIRBOOK, "ConflateMS", CStr(.ESA_ConflateMS))

                '  Gestione del saldo
                scriviChiaveINIBool(OPTSectBETFAIRACCOUNT, "AutoUpdate", .AccountAutoUpdate)
                ' Account keys follow. MaxReqPerSec stores the request limit clamped to 1..20
                ' above: a spinner value of 0 becomes 1, 35 becomes 20, and 7 stays 7.
                scriviChiaveINI(OPTSectBETFAIRACCOUNT, "UpdateFreq", CStr(.AccountFreq))

                ' max richieste al secondo
                scriviChiaveINI(OPTSectBETFAIRACCOUNT, "MaxReqPerSec", CStr(.MaxRichiesteSecNG))
                ' nasconde saldo
                scriviChiaveINIBool(OPTSectBETFAIRACCOUNT, "HideAmount", .NascondiSaldo)
                ' mostra id utente
                scriviChiaveINIBool(OPTSectBETFAIRACCOUNT, "ShowUserId", .MostraIDUtente)
            End If

        End With

        '-----------------------------------------------------------------------------------------------------
        'Scheda cashout
        '-----------------------------------------------------------------------------------------------------
        With setdiopzioni.CashOut

            '10 TIPO QUOTA CASHOUT AUTOMATICO
            If f_opt.rb_tq_davantialbook.Checked Then
                ' The first checked radio sets the automatic cash-out price type from
                ' STRTG_tipoQuoteCashoutGlob. If none is checked, the type is unchanged and that
                ' value is written as TipoQuotaCO.
                .TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.davantialbook
            ElseIf f_opt.rb_tq_redditizia.Checked Then
                .TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.piuredditizia
            ElseIf f_opt.rb_tq_disponibile.Checked Then
                .TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.quotadisponibile
            ElseIf f_opt.rb_tq_disponibilepm1.Checked Then
                .TipoQuotaCashout = STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
            End If

            ' The default cash-out values for a single selection and for the whole market come
            ' from two spinners and are saved as decimals.
            .ValoreDefaultCashOutSelezione = f_opt.NUP_AutoCashoutSelez.Value
            .ValoreDefaultCashOutGlobale = f_opt.NUP_AutoCashoutGlob.Value

            ' quote live 
            .QuoteLiveCashout = f_opt.chkQuoteLive.Checked
            'conferma cashout, 
            .Conferma_Cash_Out = f_opt.chkConfermaCashOut.Checked
            'conferma void
            .ConfermaVoid = f_opt.chkConfermaVoid.Checked
            'Cancella scommesse abbinate su selezione nel piazzare CashOut
            .Cancella_Sc_Cash_Out = f_opt.chkCancellaScCashOut.Checked

            'Cancella scommesse abbinate su selezione nel piazzare void
            .Cancella_Sc_Void = f_opt.chkCancellaScVoid.Checked
            ' CONTROLLO PERC BOOK
            .ControllaPercBook = f_opt.chkCashoutPercBook.Checked
            ' This flag is saved as CashoutNoMyBets in the cash-out section.
            .EscludiMieScCalcolo = f_opt.chkEscludiMieScCashOut.Checked
            ' COLONNA CASHOUT DISTRIBUITO
            .ColCashOutLadderDistrib = f_opt.rbLadderColCash_Distr.Checked
            ' max perd bookQuote
            .MinPercBookB = f_opt.NUD_PercBanca.Value
            ' Both book-percentage limits are saved as decimals: MinLayBook for the lay side and
            ' MaxBackBook for the back side.
            .MaxPercBookP = f_opt.NUD_PercPunta.Value

            ' CONSENTI ORDINI SU ALTRA SELEZ
            .ConsentiOrdiniAltraSel = f_opt.chkCOAltraSel.Checked

            ' The cash-out keys are written together once every cash-out field has been read.
            If salvaini Then
                ' TIPO QUOTA CASHOUT AUTOMATICO
                scriviChiaveINI(OPTSectCASHOUT, "TipoQuotaCO", CStr(.TipoQuotaCashout))

                'Valore di default cash out selezione
                scriviChiaveINIDec(OPTSectCASHOUT, "DefaultAutoCashoutSelez", .ValoreDefaultCashOutSelezione)

                'Valore di default cash out globale
                scriviChiaveINIDec(OPTSectCASHOUT, "DefaultAutoCashoutGlob", .ValoreDefaultCashOutGlobale)

                'quote live 
                scriviChiaveINIBool(OPTSectCASHOUT, "QuoteLive", .QuoteLiveCashout)
                'conferma cashout, 
                scriviChiaveINIBool(OPTSectCASHOUT, "CashOutConfirm", .Conferma_Cash_Out)
                'conferma void
                scriviChiaveINIBool(OPTSectCASHOUT, "VoidConfirm", .ConfermaVoid)
                'Cancella scommesse abbinate su selezione nel piazzare CashOut
                scriviChiaveINIBool(OPTSectCASHOUT, "CashOutCancelBets", .Cancella_Sc_Cash_Out)
                'Cancella scommesse abbinate su selezione nel piazzare void
                scriviChiaveINIBool(OPTSectCASHOUT, "VoidCancelBets", .Cancella_Sc_Void)

                ' These three flags are saved with English key names that differ from their
                ' Italian fields.
                scriviChiaveINIBool(OPTSectCASHOUT, "CheckForBook", .ControllaPercBook)
                scriviChiaveINIBool(OPTSectCASHOUT, "CashoutNoMyBets", .EscludiMieScCalcolo)
                scriviChiaveINIBool(OPTSectCASHOUT, "ColCashOutLadderDistr", .ColCashOutLadderDistrib)
                ' max perd bookQuote
                scriviChiaveINIDec(OPTSectCASHOUT, "MinLayBook", .MinPercBookB)
                ' The back-book limit is written as a decimal, in the same way as the lay-book
                ' limit just before it.
                scriviChiaveINIDec(OPTSectCASHOUT, "MaxBackBook", .MaxPercBookP)

                'consenti ordini su altra selezione
                scriviChiaveINIDec(OPTSectCASHOUT, "AllowOrdersOtherSel", CDec(.ConsentiOrdiniAltraSel))
            End If

        End With

        '-----------------------------------------------------------------------------------------------------
        'Scheda suoni
        '-----------------------------------------------------------------------------------------------------
        With setdiopzioni.Suoni


            ' Each sound event has a _MKT flag, a _MON flag and a wav path. The path is taken from
            ' the text of a label on the form.
            .Suono1_matched_MKT = f_opt.chkSuonaMatched.Checked
            .Suono1_matched_MON = f_opt.chkSuonaMatchedMon.Checked
            ' The path is whatever text the label currently shows; no existence check is made
            ' here.
            .FileWav1 = f_opt.lblWav1.Text

            .Suono2_placed_MKT = f_opt.ChkSuonaPlaced.Checked
            .Suono2_placed_MON = f_opt.ChkSuonaPlacedMon.Checked
            .FileWav2 = f_opt.lblWav2.Text

            .Suono3_cancelled_MKT = f_opt.ChkSuonaCancelled.Checked
            .Suono3_cancelled_MON = f_opt.ChkSuonaCancelledMon.Checked
            .FileWav3 = f_opt.lblWav3.Text

            .Suono4_marketsuspended_MKT = f_opt.ChkSuonaMKTSuspended.Checked
            .Suono4_marketsuspended_MON = f_opt.ChkSuonaMKTSuspendedMon.Checked
            .FileWav4 = f_opt.lblWav4.Text

            .Suono5_marketinplay_MKT = f_opt.ChkSuonaInplay.Checked
            .Suono5_marketinplay_MON = f_opt.ChkSuonaInplayMon.Checked
            .FileWav5 = f_opt.lblWav5.Text

            .Suono6_marketclosed_MKT = f_opt.ChkSuonaMKTClosed.Checked
            .Suono6_marketclosed_MON = f_opt.ChkSuonaMKTClosedMon.Checked
            .FileWav6 = f_opt.lblWav6.Text

            .Suono7_goal_MKT = f_opt.chkSuonaGoal.Checked
            .Suono7_goal_MON = f_opt.chkSuonaGoalMon.Checked
            .FileWav7 = f_opt.lblwav7.Text
            ' The goal sound and the goal-annulled sound each carry an extra NotClosed flag, saved
            ' as GoalNonClosedOnly and GoalDisNonClosedOnly.
            .Suono7_goal_NotClosed = f_opt.chkGoalSoundNoClosed.Checked

            .Suono10_goalann_MKT = f_opt.chkSuonaGoalAnn.Checked
            .Suono10_goalann_MON = f_opt.chkSuonaGoalAnnMon.Checked
            .FileWav10 = f_opt.lblWav10.Text
            .Suono10_goalann_NotClosed = f_opt.chkGoalAnnSoundNoClosed.Checked

            ' The account-up and account-down sounds have a single flag each, with no _MON
            ' variant.
            .Suono11_Account_Up = f_opt.chkSuonaAccountUp.Checked
            .FileWav11 = f_opt.lblwav11.Text

            .Suono12_Account_Down = f_opt.chkSuonaAccountDown.Checked
            .FileWav12 = f_opt.lblwav12.Text

            .Suono8_partmatched_MKT = f_opt.chkSuonaPartMatched.Checked
            .Suono8_partmatched_MON = f_opt.chkSuonaPartMatchedMON.Checked
            .FileWav8 = f_opt.lblWav8.Text

            .Suono9_prossimoinizio_MKT = f_opt.chkSuonaPrima.Checked
            .Suono9_prossimoinizio_MON = f_opt.chkSuonaPrimaMon.Checked
            .FileWav9 = f_opt.lblwav9.Text
            ' The pre-start warning stores a quantity from the spinner and a unit taken as the raw
            ' combo index.
            .Suono9_QtaTempo = f_opt.NUD_TimeBeforeStart.Value
            .Suono9_UnitaMisuraTempo = f_opt.CmbUnitaTempo.SelectedIndex

            ' Sound keys are written only when salvaini is True and editati_suoni reports that the
            ' sound page was edited. Otherwise the values above live only in memory and the INI
            ' keeps its earlier sound settings.
            If salvaini And f_opt.editati_suoni Then
                '****************************************************************************************
                ' IN VARI PUNTI

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundMatched", .Suono1_matched_MKT)
                ' Each event writes its two flags first and then its wav path, using one key per
                ' value in the sounds section.
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundMatchedMon", .Suono1_matched_MON)
                'File lavoro associato
                scriviChiaveINI(OPTSectSOUNDS, "FileWavMatched", .FileWav1)


                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundPlaced", .Suono2_placed_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundPlacedMon", .Suono2_placed_MON)
                'File lavoro associato
                scriviChiaveINI(OPTSectSOUNDS, "FileWavPlaced", .FileWav2)

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundCancelled", .Suono3_cancelled_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundCancelledMon", .Suono3_cancelled_MON)
                'File lavoro associato
                scriviChiaveINI(OPTSectSOUNDS, "FileWavCancelled", .FileWav3)

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundMKTSuspended", .Suono4_marketsuspended_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundMKTSuspendedMon", .Suono4_marketsuspended_MON)
                'File lavoro associato
                scriviChiaveINI(OPTSectSOUNDS, "FileWavMKTSuspended", .FileWav4)

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundMKTInplay", .Suono5_marketinplay_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundMKTInplayMon", .Suono5_marketinplay_MON)
                'File lavoro associato
                scriviChiaveINI(OPTSectSOUNDS, "FileWavMKTInPlay", .FileWav5)

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundMKTClosed", .Suono6_marketclosed_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundMKTClosedMon", .Suono6_marketclosed_MON)
                'File lavoro associato
                scriviChiaveINI(OPTSectSOUNDS, "FileWavMKTClosed", .FileWav6)

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundGoal", .Suono7_goal_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundGoalMon", .Suono7_goal_MON)
                'File lavoro associato goal
                scriviChiaveINI(OPTSectSOUNDS, "FileWavGoal", .FileWav7)
                scriviChiaveINIBool(OPTSectSOUNDS, "GoalNonClosedOnly", .Suono7_goal_NotClosed)

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundGoalDis", .Suono10_goalann_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundGoalDisMon", .Suono10_goalann_MON)
                'File lavoro associato goal
                scriviChiaveINI(OPTSectSOUNDS, "FileWavGoalDis", .FileWav10)
                'ATTIVA SOLO QUANDO IN GIOCO
                scriviChiaveINIBool(OPTSectSOUNDS, "GoalDisNonClosedOnly", .Suono10_goalann_NotClosed)


                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundAccountUp", .Suono11_Account_Up)
                ' The account sound paths are stored as FileWavFundsUp and FileWavFundsDown, while
                ' their flags use the DoSoundAccount names.
                scriviChiaveINI(OPTSectSOUNDS, "FileWavFundsUp", .FileWav11)

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundAccountDown", .Suono12_Account_Down)
                scriviChiaveINI(OPTSectSOUNDS, "FileWavFundsDown", .FileWav12)

                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundPartMatched", .Suono8_partmatched_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundPartMatchedMon", .Suono8_partmatched_MON)
                'File lavoro associato
                scriviChiaveINI(OPTSectSOUNDS, "FileWavPartMatched", .FileWav8)


                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundPreMatch", .Suono9_prossimoinizio_MKT)
                scriviChiaveINIBool(OPTSectSOUNDS, "DoSoundPreMatchMon", .Suono9_prossimoinizio_MON)
                'File lavoro associato
                scriviChiaveINI(OPTSectSOUNDS, "FileWavPreMatch", .FileWav9)
                ' The quantity is written with ToString and the unit index with CStr, both as
                ' plain text.
                scriviChiaveINI(OPTSectSOUNDS, "FileWavPreMatchValue", .Suono9_QtaTempo.ToString)
                scriviChiaveINI(OPTSectSOUNDS, "FileWavPreMatchUnit", CStr(.Suono9_UnitaMisuraTempo))
            End If

        End With


        '----------------------------------------------------------------------------------------
        'Scheda risultati
        '----------------------------------------------------------------------------------------
        With setdiopzioni.Risultati

            ' The results-tab flags are plain checkbox copies.
            .BarraTempi = f_opt.chkTimeBar.Checked
            .BarraRisultato = f_opt.chkScoreBar.Checked
            .CartelliniInRisultato = f_opt.chkCartelliniBarraRis.Checked
            .RisultatiLiveAttivi = f_opt.chkLiveResults.Checked
            .BloccaPuntaImposs = f_opt.chkBloccaPuntaScImp.Checked
            .RisultatiImpossibili = f_opt.chkRisultatiImposs.Checked

            .TimeBar_Cartellini = f_opt.chkEventiCartellini.Checked
            .TimeBar_Goals = f_opt.chkEventiGoals.Checked
            .TimeBar_Sostituzioni = f_opt.ChkEventiSostituzioni.Checked
            .TimeBar_TiriinPorta = f_opt.chkEventiTiri.Checked
            .TimeBar_Corner = f_opt.chkEventiCorners.Checked
            .TimeBar_Var = f_opt.chkEventiVar.Checked


            ' OPTSectTIMEBAR and OPTSectLIVERESULTS are also used as key names inside the
            ' live-results section, so two flags share their names with sections.
            If salvaini Then

                ' barra tempi
                scriviChiaveINIBool(OPTSectLIVERESULTS, OPTSectTIMEBAR, .BarraTempi)

                ' The score-bar and card flags go to the live-results section under English names.
                scriviChiaveINIBool(OPTSectLIVERESULTS, "ScoreBar", .BarraRisultato)

                ' The card-in-score-bar flag is saved as CardsinScoreBar.
                scriviChiaveINIBool(OPTSectLIVERESULTS, "CardsinScoreBar", .CartelliniInRisultato)

                '01  risultati live attivi
                scriviChiaveINIBool(OPTSectLIVERESULTS, OPTSectLIVERESULTS, .RisultatiLiveAttivi)

                ' motivo blocco punta con risultato impossibile
                scriviChiaveINIBool(OPTSectLIVERESULTS, "PreventImpossible", .BloccaPuntaImposs)

                ' risultati impossibili
                scriviChiaveINIBool(OPTSectLIVERESULTS, "ImpossibleResults", .RisultatiImpossibili)

                ' eventi barra tempi
                scriviChiaveINIBool(OPTSectTIMEBAR, "Cards", .TimeBar_Cartellini)
                ' The individual time-bar event flags go to the time-bar section itself, one key
                ' per event type.
                scriviChiaveINIBool(OPTSectTIMEBAR, "Goals", .TimeBar_Goals)

                scriviChiaveINIBool(OPTSectTIMEBAR, "Substitutions", .TimeBar_Sostituzioni)

                scriviChiaveINIBool(OPTSectTIMEBAR, "ShotsOnTarget", .TimeBar_TiriinPorta)
                scriviChiaveINIBool(OPTSectTIMEBAR, "Corners", .TimeBar_Corner)
                scriviChiaveINIBool(OPTSectTIMEBAR, "Var", .TimeBar_Var)

            End If
        End With
        '----------------------------------------------------------------------------------------
        'Scheda colore
        '----------------------------------------------------------------------------------------
        With setdiopzioni.Colori


            'GRIGLIE LADDERS E SCOMMESSE
            .COLORESFONDOBANCA = f_opt.lvColoriGL.Items(0).SubItems(0).BackColor
            ' Colours are read by fixed position in lvColoriGL, rows 0 to 31. Each row must stay
            ' at the position its field expects: a moved row feeds the wrong field, and a missing
            ' row throws and keeps the old colour. Only the first sub-item's BackColor is read.
            .COLORESFONDOPUNTA = f_opt.lvColoriGL.Items(1).SubItems(0).BackColor
            .COLORECELLAMIGLIOREPUNTA = f_opt.lvColoriGL.Items(2).SubItems(0).BackColor
            .COLORECELLAMIGLIOREBANCA = f_opt.lvColoriGL.Items(3).SubItems(0).BackColor
            .COLORESFONDOSPREAD = f_opt.lvColoriGL.Items(4).SubItems(0).BackColor
            .COLORESFONDOSCOMMESSE = f_opt.lvColoriGL.Items(5).SubItems(0).BackColor
            .COLORESFONDOPARZESEG = f_opt.lvColoriGL.Items(6).SubItems(0).BackColor
            .COLORESFONDOTOTESEG = f_opt.lvColoriGL.Items(7).SubItems(0).BackColor
            .COLORESFONDOPENDING = f_opt.lvColoriGL.Items(8).SubItems(0).BackColor
            .COLOREISTOGRAMMAVOLUMI = f_opt.lvColoriGL.Items(9).SubItems(0).BackColor
            .COLOREVOLUMIREC = f_opt.lvColoriGL.Items(10).SubItems(0).BackColor
            .COLORESFONDOSTOP = f_opt.lvColoriGL.Items(11).SubItems(0).BackColor
            .COLORESFONDOSCOMMCOND = f_opt.lvColoriGL.Items(12).SubItems(0).BackColor
            .COLORESFONDOCELLAPRICE = f_opt.lvColoriGL.Items(13).SubItems(0).BackColor
            .COLORETESTOCELLAPRICE = f_opt.lvColoriGL.Items(14).SubItems(0).BackColor
            .COLORESFONDOTRACKING = f_opt.lvColoriGL.Items(15).SubItems(0).BackColor
            .COLORESFONDOPIQ = f_opt.lvColoriGL.Items(16).SubItems(0).BackColor
            .COLOREGRAFICOQUOTACRESCENTE = f_opt.lvColoriGL.Items(17).SubItems(0).BackColor
            .COLOREGRAFICOQUOTADECRESCENTE = f_opt.lvColoriGL.Items(18).SubItems(0).BackColor
            .COLOREGRAFICOQUOTACOSTANTE = f_opt.lvColoriGL.Items(19).SubItems(0).BackColor
            .COLOREBLINKCOST = f_opt.lvColoriGL.Items(20).SubItems(0).BackColor
            .COLOREBLINKCRESC = f_opt.lvColoriGL.Items(21).SubItems(0).BackColor
            .COLOREBLINKDECR = f_opt.lvColoriGL.Items(22).SubItems(0).BackColor
            .COLORESELEZFAVORITA = f_opt.lvColoriGL.Items(23).SubItems(0).BackColor
            .COLOREPREDICTORSFONDO = f_opt.lvColoriGL.Items(24).SubItems(0).BackColor
            .COLOREPREDICTORTESTO = f_opt.lvColoriGL.Items(25).SubItems(0).BackColor
            .COLOREMIGLIORIQUOTEINPLAY = f_opt.lvColoriGL.Items(26).SubItems(0).BackColor
            .COLOREQUOTAVARIAZIONETICK = f_opt.lvColoriGL.Items(27).SubItems(0).BackColor
            .COLORELASTTRADEDPRICE = f_opt.lvColoriGL.Items(28).SubItems(0).BackColor

            ' Row 29 is the colour for executed stop orders, saved as ExecSL.
            .COLORESFONDOEXECSTOP = f_opt.lvColoriGL.Items(29).SubItems(0).BackColor

            ' Rows 30 and 31 are the WOM up and down colours, saved as WomUp and WomDown.
            .COLOREWOMUP = f_opt.lvColoriGL.Items(30).SubItems(0).BackColor
            .COLOREWOMDOWN = f_opt.lvColoriGL.Items(31).SubItems(0).BackColor

            'ALTRI COLORI
            .COLORESELVINCENTE = f_opt.lvAltriColori.Items(0).SubItems(0).BackColor
            ' The second list, lvAltriColori, is also read by fixed position, rows 0 to 10.
            .COLORETESTOSELVINCENTE = f_opt.lvAltriColori.Items(1).SubItems(0).BackColor
            .COLORESELPIAZZATO = f_opt.lvAltriColori.Items(2).SubItems(0).BackColor
            .COLORETESTOSELPIAZZATO = f_opt.lvAltriColori.Items(3).SubItems(0).BackColor
            .COLORESELPERDENTE = f_opt.lvAltriColori.Items(4).SubItems(0).BackColor
            .COLORETESTOSELPERDENTE = f_opt.lvAltriColori.Items(5).SubItems(0).BackColor
            .COLOREMERCATOSOSPESO = f_opt.lvAltriColori.Items(6).SubItems(0).BackColor
            .COLOREMERCATOCHIUSO = f_opt.lvAltriColori.Items(7).SubItems(0).BackColor
            .COLORERISULTATOATTUALE = f_opt.lvAltriColori.Items(8).SubItems(0).BackColor
            .COLORERISULTATOPROSSIMO = f_opt.lvAltriColori.Items(9).SubItems(0).BackColor
            .COLORERISULTATOIMPOSSIBILE = f_opt.lvAltriColori.Items(10).SubItems(0).BackColor

            'COLORI SELEZIONI
            For i = 1 To NUMEROCOLORI
                ' ColoriSel and brushesSelezioni start at index 1, while the list view starts at
                ' row 0, so selection i reads row i - 1.
                .ColoriSel(i) = f_opt.lvColoriSel.Items(i - 1).SubItems(0).BackColor
                ' A new SolidBrush is created for each slot straight away, so painting switches to
                ' the new colours even when nothing is saved.
                brushesSelezioni(i) = New SolidBrush(.ColoriSel(i))
            Next

            ' Brush slots 46 through 200 are all set to the shared Brushes.WhiteSmoke.
            For i = 46 To 200
                brushesSelezioni(i) = Brushes.WhiteSmoke
            Next


            ' The market-type colour dictionary is rebuilt from scratch, keyed by each row's Tag
            ' with the row's BackColor as the value.
            .coloriTipiMercato = New Dictionary(Of String, Color)
            For Each lvi As ListViewItem In f_opt.lvColoriTipoMercato.Items
                ' A repeated Tag makes Add throw. Resume Next skips it, so the first colour listed
                ' for that tag is kept.
                .coloriTipiMercato.Add(lvi.Tag, lvi.BackColor)
            Next

            ' Colour keys are written only when salvaini is True and the colour page was edited,
            ' as reported by editati_colori.
            If salvaini And f_opt.editati_colori Then

                ' ColorTranslator.ToHtml writes known colours by name, such as "Red", and other
                ' colours as "#RRGGBB". For example, RGB(0,128,255) becomes "#0080FF".
                scriviChiaveINI(OPTSectCOLORS, "BackBackground", ColorTranslator.ToHtml(.COLORESFONDOBANCA))
                scriviChiaveINI(OPTSectCOLORS, "LayBackground", ColorTranslator.ToHtml(.COLORESFONDOPUNTA))
                scriviChiaveINI(OPTSectCOLORS, "AvailabletoBack", ColorTranslator.ToHtml(.COLORECELLAMIGLIOREPUNTA))
                scriviChiaveINI(OPTSectCOLORS, "AvailabletoLay", ColorTranslator.ToHtml(.COLORECELLAMIGLIOREBANCA))
                scriviChiaveINI(OPTSectCOLORS, "SpreadBackGround", ColorTranslator.ToHtml(.COLORESFONDOSPREAD))
                scriviChiaveINI(OPTSectCOLORS, "ExecutableOrders", ColorTranslator.ToHtml(.COLORESFONDOSCOMMESSE))
                scriviChiaveINI(OPTSectCOLORS, "PartialFilledOrders", ColorTranslator.ToHtml(.COLORESFONDOPARZESEG))
                scriviChiaveINI(OPTSectCOLORS, "ExecutedOrders", ColorTranslator.ToHtml(.COLORESFONDOTOTESEG))
                scriviChiaveINI(OPTSectCOLORS, "PendingOrders", ColorTranslator.ToHtml(.COLORESFONDOPENDING))
                scriviChiaveINI(OPTSectCOLORS, "Volumes", ColorTranslator.ToHtml(.COLOREISTOGRAMMAVOLUMI))
                scriviChiaveINI(OPTSectCOLORS, "RecVolumes", ColorTranslator.ToHtml(.COLOREVOLUMIREC))
                scriviChiaveINI(OPTSectCOLORS, "StopLoss", ColorTranslator.ToHtml(.COLORESFONDOSTOP))
                scriviChiaveINI(OPTSectCOLORS, "CondOrder", ColorTranslator.ToHtml(.COLORESFONDOSCOMMCOND))
                scriviChiaveINI(OPTSectCOLORS, "PricesCol", ColorTranslator.ToHtml(.COLORESFONDOCELLAPRICE))
                scriviChiaveINI(OPTSectCOLORS, "PricesColText", ColorTranslator.ToHtml(.COLORETESTOCELLAPRICE))
                scriviChiaveINI(OPTSectCOLORS, "MouseMoveBackground", ColorTranslator.ToHtml(.COLORESFONDOTRACKING))
                scriviChiaveINI(OPTSectCOLORS, "PIQBackground", ColorTranslator.ToHtml(.COLORESFONDOPIQ))
                scriviChiaveINI(OPTSectCOLORS, "ChartAsc", ColorTranslator.ToHtml(.COLOREGRAFICOQUOTACRESCENTE))
                scriviChiaveINI(OPTSectCOLORS, "ChartDesc", ColorTranslator.ToHtml(.COLOREGRAFICOQUOTADECRESCENTE))
                scriviChiaveINI(OPTSectCOLORS, "ChartConst", ColorTranslator.ToHtml(.COLOREGRAFICOQUOTACOSTANTE))
                scriviChiaveINI(OPTSectCOLORS, "BlinkConst", ColorTranslator.ToHtml(.COLOREBLINKCOST))
                scriviChiaveINI(OPTSectCOLORS, "BlinkCresc", ColorTranslator.ToHtml(.COLOREBLINKCRESC))
                scriviChiaveINI(OPTSectCOLORS, "BlinkDecr", ColorTranslator.ToHtml(.COLOREBLINKDECR))
                scriviChiaveINI(OPTSectCOLORS, "FavSelection", ColorTranslator.ToHtml(.COLORESELEZFAVORITA))
                scriviChiaveINI(OPTSectCOLORS, "PredictorBack", ColorTranslator.ToHtml(.COLOREPREDICTORSFONDO))
                scriviChiaveINI(OPTSectCOLORS, "PredictorFore", ColorTranslator.ToHtml(.COLOREPREDICTORTESTO))
                scriviChiaveINI(OPTSectCOLORS, "InplayBestPrices", ColorTranslator.ToHtml(.COLOREMIGLIORIQUOTEINPLAY))
                scriviChiaveINI(OPTSectCOLORS, "TickChange", ColorTranslator.ToHtml(.COLOREQUOTAVARIAZIONETICK))
                scriviChiaveINI(OPTSectCOLORS, "LTP", ColorTranslator.ToHtml(.COLORELASTTRADEDPRICE))

                scriviChiaveINI(OPTSectCOLORS, "ExecSL", ColorTranslator.ToHtml(.COLORESFONDOEXECSTOP))

                scriviChiaveINI(OPTSectCOLORS, "WomUp", ColorTranslator.ToHtml(.COLOREWOMUP))
                scriviChiaveINI(OPTSectCOLORS, "WomDown", ColorTranslator.ToHtml(.COLOREWOMDOWN))

                scriviChiaveINI(OPTSectCOLORS, "WinnerSelection", ColorTranslator.ToHtml(.COLORESELVINCENTE))
                scriviChiaveINI(OPTSectCOLORS, "WinnerSelectionText", ColorTranslator.ToHtml(.COLORETESTOSELVINCENTE))
                scriviChiaveINI(OPTSectCOLORS, "LoserSelection", ColorTranslator.ToHtml(.COLORESELPERDENTE))
                scriviChiaveINI(OPTSectCOLORS, "LoserSelectionText", ColorTranslator.ToHtml(.COLORETESTOSELPERDENTE))
                scriviChiaveINI(OPTSectCOLORS, "SuspendedMarket", ColorTranslator.ToHtml(.COLOREMERCATOSOSPESO))
                scriviChiaveINI(OPTSectCOLORS, "ClosedMarket", ColorTranslator.ToHtml(.COLOREMERCATOCHIUSO))
                scriviChiaveINI(OPTSectCOLORS, "CurrentResult", ColorTranslator.ToHtml(.COLORERISULTATOATTUALE))
                scriviChiaveINI(OPTSectCOLORS, "NearResult", ColorTranslator.ToHtml(.COLORERISULTATOPROSSIMO))
                scriviChiaveINI(OPTSectCOLORS, "ImpossibleResult", ColorTranslator.ToHtml(.COLORERISULTATOIMPOSSIBILE))
                For i = 1 To NUMEROCOLORI
                    ' Selection colours are saved as Selection1 up to Selection followed by
                    ' NUMEROCOLORI, numbered the same way as ColoriSel.
                    scriviChiaveINI(OPTSectCOLORS, "Selection" & i.ToString, ColorTranslator.ToHtml(.ColoriSel(i)))
                Next
                For Each kv In .coloriTipiMercato
                    ' Each market-type colour is saved under "COLOR_" plus its tag, so tag X
                    ' becomes key COLOR_X.
                    scriviChiaveINI(OPTSectCOLORS, "COLOR_" & kv.Key, ColorTranslator.ToHtml(kv.Value))
                Next

            End If


        End With

        '-----------------------------------------------------------------------------------------------------
        'Scheda trading
        '-----------------------------------------------------------------------------------------------------
        With setdiopzioni.Trading

            ' The order confirmation belongs to Trading in memory but is saved to the general
            ' section.
            .CONFERMA_SCOMMESSA = f_opt.chkConfermaScomm.Checked
            If salvaini Then
                scriviChiaveINIBool(OPTSectGENERAL, "OrderConfirmation", .CONFERMA_SCOMMESSA)
            End If


            ' Each trading option below is saved right after its assignment when salvaini is True.
            .TRADING_ATTIVO = f_opt.chkTrading.Checked
            If salvaini Then
                scriviChiaveINIBool(OPTSectTRADING, "TradingOn", .TRADING_ATTIVO)
            End If

            .TRADING_SUBITO = f_opt.chkScommesseSubito.Checked
            If salvaini Then
                scriviChiaveINIBool(OPTSectTRADING, "TradingSimultaneously", .TRADING_SUBITO)
            End If

            ' The offset in ticks comes from the spinner and is saved as Offset.
            .TRADING_TICKS = f_opt.UDTradingOffset.Value
            If salvaini Then
                scriviChiaveINI(OPTSectTRADING, "Offset", CStr(.TRADING_TICKS))
            End If

            .TRADING_SMART = f_opt.chkScommesseSmart.Checked
            If salvaini Then
                scriviChiaveINIBool(OPTSectTRADING, "SmartBets", .TRADING_SMART)
            End If

            ' The IPR flag is saved under the key IPR_Prevent.
            .IntercettaIPR = f_opt.chkIPR.Checked
            If salvaini Then
                scriviChiaveINIBool(OPTSectTRADING, "IPR_Prevent", .IntercettaIPR)
            End If

            .MonitorOnBet = f_opt.chkAddToMonitorOnBet.Checked
            If salvaini Then
                scriviChiaveINI(OPTSectTRADING, "MonitorOnBet", CStr(.MonitorOnBet))
            End If

            .AutoDelMonitorClosed = f_opt.chkMonitorAutoRemove.Checked
            If salvaini Then
                scriviChiaveINIBool(OPTSectTRADING, "MonitorAutoRemove", .AutoDelMonitorClosed)
            End If

            ' The auto-remove delay in minutes is saved as MonitorAutoRemoveMin, and its enabling
            ' flag is saved separately just above.
            .AutoDelMonitorClosedMin = f_opt.NUD_MonitorAutoRemove.Value
            If salvaini Then
                scriviChiaveINI(OPTSectTRADING, "MonitorAutoRemoveMin", CStr(.AutoDelMonitorClosedMin))
            End If
            ' vedi shallopzioni
            .AudoDelMonitorClosedOnlyNoBets = f_opt.chkAutoRemoveSoloNoSc.Checked
            ' The only-without-bets restriction is saved as MonitorAutoRemoveOnlyNoBets.
            If salvaini Then
                scriviChiaveINIBool(OPTSectTRADING, "MonitorAutoRemoveOnlyNoBets", .AudoDelMonitorClosedOnlyNoBets)
            End If

            'liability limit
            .Maximum_Liability = f_opt.NUP_liabilitylimit.Value
            ' The liability limit is saved as a decimal under MaximumLiability.
            If salvaini Then
                scriviChiaveINIDec(OPTSectTRADING, "MaximumLiability", .Maximum_Liability)
            End If
            .Maximum_Liability_Market = f_opt.NUP_Market_liabilitylimit.Value

            'stakes alternativi
            .Stakes(1) = ValoreDecDaTXT(f_opt.Button1.Text)
            ' Stakes 1 to 10 are parsed from the captions of Button1 to Button10 through
            ' ValoreDecDaTXT. Index 0 of Stakes is not touched here.
            .Stakes(2) = ValoreDecDaTXT(f_opt.Button2.Text)
            .Stakes(3) = ValoreDecDaTXT(f_opt.Button3.Text)
            .Stakes(4) = ValoreDecDaTXT(f_opt.Button4.Text)
            .Stakes(5) = ValoreDecDaTXT(f_opt.Button5.Text)
            .Stakes(6) = ValoreDecDaTXT(f_opt.Button6.Text)
            .Stakes(7) = ValoreDecDaTXT(f_opt.Button7.Text)
            .Stakes(8) = ValoreDecDaTXT(f_opt.Button8.Text)
            .Stakes(9) = ValoreDecDaTXT(f_opt.Button9.Text)
            .Stakes(10) = ValoreDecDaTXT(f_opt.Button10.Text)

            '(28) YOU WIN 
            .NETButton = f_opt.chkNetButton.Checked
            ' NetButton and the stakes are saved only when editati_stakes is set.
            If salvaini And f_opt.editati_stakes Then
                scriviChiaveINIBool(OPTSectTRADING, "NetButton", .NETButton)
                For i As Integer = 1 To 10
                    ' Each stake is written as a decimal under stake1 to stake10, matching the
                    ' 1-based Stakes index.
                    scriviChiaveINIDec(OPTSectTRADING, "stake" & i.ToString, .Stakes(i))
                Next i

            End If

        End With

        '-----------------------------------------------------------------------------------------------------
        'Scheda candle stick charts
        '-----------------------------------------------------------------------------------------------------
        With setdiopzioni.CandleStickCharts

            '32) Zoom automatico
            If f_opt.rbCSZoomAuto0.Checked Then
                ' Radios 0, 1 and 2 give auto-zoom modes 0, 1 and 2. With none checked, the old
                ' mode is kept.
                .ZoomAuto = 0
            ElseIf f_opt.rbCSZoomAuto1.Checked Then
                .ZoomAuto = 1
            ElseIf f_opt.rbCSZoomAuto2.Checked Then
                .ZoomAuto = 2
            End If


            '33) volumi attivi
            .Volume = f_opt.chkCandleStickVolume.Checked

            '36) Frequenza intervalli candle stick
            Select Case f_opt.CmbChartTimeframe.SelectedIndex
                ' Indexes 0 to 7 give TEMPOSECMINAGGRIS, 15, 30, 60, 120, 300, 600 and 900.
                Case 0 : .TimeframeSec = TEMPOSECMINAGGRIS
                Case 1 : .TimeframeSec = 15
                Case 2 : .TimeframeSec = 30
                Case 3 : .TimeframeSec = 60
                Case 4 : .TimeframeSec = 120
                Case 5 : .TimeframeSec = 300
                Case 6 : .TimeframeSec = 600
                Case 7 : .TimeframeSec = 900
                ' Unlike most combos in this routine, an unmatched index here falls back to 15
                ' instead of keeping the previous value.
                Case Else
                    .TimeframeSec = 15
            End Select

            '37) PERIODO RSI

            ' 0 = nessuno, 1-26 = periodo da 5 a 30
            Select Case f_opt.CmbRSI.SelectedIndex
                Case 0 : .RSIPeriod = 0
                ' Indexes 1 to 26 give periods 5 to 30 by adding 4: index 1 gives 5, index 10
                ' gives 14 and index 26 gives 30.
                Case 1 To 26 : .RSIPeriod = f_opt.CmbRSI.SelectedIndex + 4
                ' Any other index, including -1, sets the period to 0, the same as the "nessuno"
                ' entry.
                Case Else
                    .RSIPeriod = 0
            End Select

            ' The candlestick keys go to the charts section and are all written as text or flags.
            If salvaini Then

                scriviChiaveINIBool(OPTSectCHARTS, "CandlestickVolume", .Volume)
                scriviChiaveINI(OPTSectCHARTS, "CandlestickZoomAuto", CStr(.ZoomAuto))
                scriviChiaveINI(OPTSectCHARTS, "CandlestickTimeframe", CStr(.TimeframeSec))

                'periodo rsi
                scriviChiaveINI(OPTSectCHARTS, "CandlestickRSIPeriod", CStr(.RSIPeriod))
            End If


        End With
        '-----------------------------------------------------------------------------------------------------
        'Scheda line charts
        '-----------------------------------------------------------------------------------------------------
        With setdiopzioni.LinearCharts

            '32) Zoom automatico
            If f_opt.rbLinZoomAuto0.Checked Then
                ' The linear chart auto-zoom follows the same 0/1/2 radio mapping as the
                ' candlestick chart. It is saved as LinearZoomAuto.
                .ZoomAuto = 0
            ElseIf f_opt.rbLinZoomAuto1.Checked Then
                .ZoomAuto = 1
            ElseIf f_opt.rbLinZoomAuto2.Checked Then
                .ZoomAuto = 2
            End If
            If salvaini Then
                scriviChiaveINI(OPTSectCHARTS, "LinearZoomAuto", CStr(.ZoomAuto))
            End If


            '33) Frequenza agg charts
            Select Case f_opt.CmbChartFreq.SelectedIndex
                ' Indexes 0 to 4 give 1 to 5 and index 5 gives TEMPOSECMINAGGRIS. Any other index
                ' falls back to 3.
                Case 0 : .FreqAggSec = 1
                Case 1 : .FreqAggSec = 2
                Case 2 : .FreqAggSec = 3
                Case 3 : .FreqAggSec = 4
                Case 4 : .FreqAggSec = 5
                Case 5 : .FreqAggSec = TEMPOSECMINAGGRIS
                Case Else
                    .FreqAggSec = 3
            End Select

        End With
        '-----------------------------------------------------------------------------------------------------
        'Scheda shortcut
        '-----------------------------------------------------------------------------------------------------
        setdiopzioni.ShortCuts = New List(Of clOPT_ShortCut)
        ' The shortcut list is replaced by a new one built from lvShortCuts in row order.
        For Each lvi As ListViewItem In f_opt.lvShortCuts.Items
            ' Each shortcut is created with the row's Tag converted by CStr.
            setdiopzioni.ShortCuts.Add(New clOPT_ShortCut With {.tag = CStr(lvi.Tag)})
            ' Last is the shortcut added just above, so its active flag comes from the row's
            ' checkbox.
            setdiopzioni.ShortCuts.Last.attivo = lvi.Checked
            ' The key combination is parsed by FromString from the text of the row's third column.
            setdiopzioni.ShortCuts.Last.FromString(lvi.SubItems(2).Text)
        Next

        ' Descriptions are filled from the completed list, so this call has to stay after the loop
        ' that builds it.
        Shortcuts_FillDescriptions(setdiopzioni)

        '----------------------------------------------------------------------------------------
        On Error GoTo 0

    End Sub

End Module
