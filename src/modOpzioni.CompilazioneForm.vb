' Copies a SetOpzioni settings object into the controls of the options form, one settings group
' after another: general, result columns, market window, colours, log, trading grid, ladder,
' exchange connection, trading, cash-out, stake buttons, charts, sounds, live results and
' shortcuts. Most values go straight into a checkbox, numeric box or radio button. Stored numbers
' that a combo box cannot show directly are first mapped to a list index, and values that are out
' of range or malformed fall back to a default. The routine also reads global state: the exchange
' jurisdiction, the selected theme and the dark-theme flag. It changes the settings object itself
' in one place only, when it clamps the ladder's preselected tab.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Module modOpzioni

    ''' <summary>
    ''' Fills existing rows of lvColoriGL, lvAltriColori and lvColoriSel by position but never adds
    ''' rows to them, so those lists must already hold their rows in the expected order. The other
    ''' list views are cleared and rebuilt here. Because setdiopzioni is ByRef, resetting
    ''' Ladder.preselTab also changes the caller's settings.
    ''' </summary>
    Public Sub DaSetOpzioniAFRMOpzioni(ByRef f_opt As frmOpzioni, ByRef setdiopzioni As SetOpzioni)
        ' With Resume Next, any statement that throws is skipped and the next one runs. For
        ' example, a NumericUpDown value outside its Minimum/Maximum, or a list or combo index
        ' past the end, simply leaves that control as it was.
        On Error Resume Next
        With setdiopzioni.Generale

            ' For the IT and ES jurisdictions the language chooser is hidden and its selection is
            ' left alone. Elsewhere "it" maps to index 1, and "es" maps to index 2 only when the
            ' combo holds three entries. Anything else, including "es" with only two entries,
            ' selects index 0.
            If ExchangeJurisdiction = "IT" Or ExchangeJurisdiction = "ES" Then
                f_opt.CmbLingua.Visible = False
                f_opt.labelLingua.Visible = False
            Else
                If .language = "it" Then
                    f_opt.CmbLingua.SelectedIndex = 1
                ElseIf .language = "es" And f_opt.CmbLingua.Items.Count = 3 Then
                    f_opt.CmbLingua.SelectedIndex = 2
                Else
                    f_opt.CmbLingua.SelectedIndex = 0
                End If
            End If

            ' Rebuilds the sport list from the 39 positions 0 to 38 of getOrderedSportID. Each row
            ' shows the sport name and keeps its id in Tag.
            f_opt.lvEventTypes.Items.Clear()
            Dim eventtypeid As String
            Dim itemxx As ListViewItem
            For i = 0 To 38
                eventtypeid = getOrderedSportID(i)
                itemxx = f_opt.lvEventTypes.Items.Add(getSportNameById(eventtypeid))
                itemxx.Tag = eventtypeid
                ' An empty favourites list counts as "all favourites", so every sport is ticked.
                ' Otherwise only the ids found in FavEventTypeIds are ticked. Or evaluates both
                ' sides, which makes no difference here.
                If .FavEventTypeIds.Contains(eventtypeid) Or .FavEventTypeIds.Count = 0 Then itemxx.Checked = True
            Next
            f_opt.chkPromemoriaLic.Checked = .ShowLicenseReminder
            f_opt.chkplnetto.Checked = .PLNETTO

            ' If NMAXmktMonitor lies outside the control's allowed range, the assignment throws
            ' and is skipped, so the previous value stays.
            f_opt.NUD_MonitorMkt.Value = .NMAXmktMonitor
            f_opt.chkMessaggiAutomazione.Checked = .AutomazioneMessaggiErrore
            f_opt.chkConfermaChiusura.Checked = .ConfermaChiusura
            f_opt.chkModoTimer.Checked = .ModoTimerStake
            f_opt.chkRegistraDatiStorici.Checked = .MemorizzaDatiStorici
            f_opt.chkBarraPulsantiCompatta.Checked = .CompattaBarraPulsanti
            f_opt.chkConfermaAddMon.Checked = .MostraConfermaAddMon
            f_opt.chkConfermaAddPref.Checked = .MostraConfermaAddPref

            f_opt.chkOverUnderSR.Checked = .TabellaOverUnderCalcio

            ' FormulaWom values other than 1, 2 or 3 check none of the three radio buttons, so the
            ' form's current choice stays.
            If setdiopzioni.Generale.FormulaWom = 1 Then
                f_opt.rbWOM1.Checked = True
            ElseIf setdiopzioni.Generale.FormulaWom = 2 Then
                f_opt.rbWOM2.Checked = True
            ElseIf setdiopzioni.Generale.FormulaWom = 3 Then
                f_opt.rbWOM3.Checked = True
            End If

            ' Only 1 (exposure) and 2 (balance) are recognised; any other tipo_perc_pl leaves both
            ' radio buttons untouched.
            If setdiopzioni.Generale.tipo_perc_pl = 1 Then
                f_opt.rbPercEsposizione.Checked = True
            ElseIf setdiopzioni.Generale.tipo_perc_pl = 2 Then
                f_opt.rbPercSaldo.Checked = True
            End If

            f_opt.txtTelegram.Text = .idTelegram

            ' ColSelOrder is a comma-separated list of column keys. If it has a different number
            ' of entries than DEFAULTCOLSELORDER, the whole default order is used instead of
            ' trying to merge the two.
            Dim arrayordine As String() = .ColSelOrder.Split(",")
            If arrayordine.Count <> DEFAULTCOLSELORDER.Split(",").Count Then
                arrayordine = DEFAULTCOLSELORDER.Split(",")
            End If
            ' Rebuilds the column list until a full pass meets only known keys. The first unknown
            ' key swaps in the default order and forces another pass. For example, a saved order
            ' with the right count but one misspelled key is displayed entirely in default order.
            Dim finito As Boolean = True
            f_opt.lv_ColonneSR.Items.Clear()
            Do
                finito = True
                ' Clearing at the start of each pass removes the rows of an aborted pass,
                ' including the blank row already added for the unknown key.
                f_opt.lv_ColonneSR.Items.Clear()
                For i = 0 To arrayordine.Length - 1
                    Dim nomecolonna As String = arrayordine(i)
                    ' The row is added with empty text before its key is checked, so the label and
                    ' checkbox state can be filled in by the Select Case.
                    Dim itemo As ListViewItem = f_opt.lv_ColonneSR.Items.Add("")
                    Select Case nomecolonna
                        Case "Live"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_SR_InGioco
                            itemo.Checked = .ColSelR_Live
                        Case "EventName"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_SR_EventName
                            itemo.Checked = .ColSelR_EventName
                        Case "StartTime"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_SR_StartTime
                            itemo.Checked = .ColSelR_StartTime
                        Case "Score"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_SR_Score
                            itemo.Checked = .ColSelR_Score
                        Case "MatchTime"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_SR_MatchTime
                            itemo.Checked = .ColSelR_MatchTime
                        Case "BT"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_MarketBettingType
                            itemo.Checked = .ColSelR_BT
                        Case "OrdA"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_A
                            itemo.Checked = .ColSelR_OrdA
                        Case "OrdP"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_P
                            itemo.Checked = .ColSelR_OrdP
                        Case "OrdE"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_E
                            itemo.Checked = .ColSelR_OrdE
                        Case "PL"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_PL
                            itemo.Checked = .ColSelR_PL
                        Case "VolAbb"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_Volume
                            itemo.Checked = .ColSelR_VolAbb
                        Case "Liq"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_Liquidita
                            itemo.Checked = .ColSelR_Liq
                        Case "NroSel"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_NSel
                            itemo.Checked = .ColSelR_NroSel
                        Case "SF"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_NomeSelV
                            itemo.Checked = .ColSelR_SF
                        Case "QP"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_QPSV
                            itemo.Checked = .ColSelR_QP
                        Case "QB"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_QBSV
                            itemo.Checked = .ColSelR_QB
                        Case "PercBookP"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_PercP
                            itemo.Checked = .ColSelR_PercBookP
                        Case "PercBookB"
                            itemo.Text = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_PercB
                            itemo.Checked = .ColSelR_PercBookB
                        ' An unrecognised key abandons this pass; the Exit For skips the Tag
                        ' assignment for the blank row, which the next pass clears anyway.
                        Case Else
                            finito = False
                            arrayordine = DEFAULTCOLSELORDER.Split(",")
                            Exit For
                    End Select
                    ' Tag keeps the untranslated column key next to the translated label, so the
                    ' row's identity does not depend on the display language.
                    itemo.Tag = nomecolonna
                Next
            Loop Until finito

            f_opt.chkAddSignalsToMonitor.Checked = setdiopzioni.Segnali.AutoAddToMonitor
            ' The race-time list is filled and the single race-time box hidden only for the COM
            ' jurisdiction; other jurisdictions leave both as designed. Each row shows the key,
            ' with the integer value as a subitem.
            If ExchangeJurisdiction = "COM" Then
                f_opt.lvRaceTimes.Items.Clear()

                For Each monkv As KeyValuePair(Of String, Integer) In setdiopzioni.RaceTimes
                    Dim itemhere As ListViewItem = f_opt.lvRaceTimes.Items.Add(monkv.Key)
                    itemhere.SubItems.Add(monkv.Value.ToString)
                Next

                f_opt.NUD_Race_Time.Visible = False
            End If

            With setdiopzioni.FinestraMercato
                f_opt.chkUnaFinestraMercato.Checked = .UnaFinestraMKTAllaVolta
                f_opt.chkApriMktIngrandita.Checked = .ApriFinestraIngrandita
                f_opt.chkFMmostraStato.Checked = .mostraStato
                f_opt.chkFMmostraMaxMinPL.Checked = .mostraMaxMinPL
                f_opt.chkFMmostraBetDelay.Checked = .mostraBetDelay
                f_opt.chkFMmostraLastUpdate.Checked = .mostraLastUpdate
                f_opt.chkFMmostraLiq.Checked = .mostraLiquidita
                f_opt.chkFMmostraAbbinate.Checked = .mostraAbbinate
                f_opt.chkFMFreqAgg.Checked = .mostraFreqAgg
                f_opt.chkFMmostraLastSusp.Checked = .mostraLastSusp
                f_opt.chkBarraPulsanti.Checked = .mostraBarraPulsanti
                f_opt.chkBarraStato.Checked = .mostraBarraDiStato
                f_opt.chkBarraProb.Checked = .mostraBarraProbabilita
                f_opt.chkFMKTSchedaLadder.Checked = .schedaLadder
                f_opt.chkFMKTSchedaStatistiche.Checked = .schedaStatistiche
                f_opt.chkFMKTSchedaTradescopio.Checked = .schedaTraderscopio
                f_opt.chkFMKTSchedaLog.Checked = .schedaLog
                f_opt.chkFMKTSchedaRiepilogo.Checked = .schedaRiepilogo
                f_opt.chkFMKTPredictor.Checked = .schedaPredictor

                f_opt.chkFMKTPending.Checked = .schedaPending
                ' Each radio button is set to the result of comparing PaginaApertura with its
                ' page, so at most one ends up checked. A value matching none of the six unchecks
                ' all of them.
                f_opt.rbOpenGrid.Checked = .PaginaApertura = clOPT_MktWindow.PaginaFMKT.griglia
                f_opt.rbOpenLadder.Checked = .PaginaApertura = clOPT_MktWindow.PaginaFMKT.ladder
                f_opt.rbOpenTraderscopio.Checked = .PaginaApertura = clOPT_MktWindow.PaginaFMKT.traderscopio
                f_opt.rbOpenSoloLadder.Checked = .PaginaApertura = clOPT_MktWindow.PaginaFMKT.sololadder
                f_opt.rbOpenSoloGriglia.Checked = .PaginaApertura = clOPT_MktWindow.PaginaFMKT.sologriglia
                f_opt.rbOpenSoloTS.Checked = .PaginaApertura = clOPT_MktWindow.PaginaFMKT.solotraderscopio

                f_opt.lvStratauto.Items.Clear()
                ' Each automatic strategy is stored as "first,second,third". The first part
                ' becomes the row text, the second a subitem and the third the row Tag. Entries
                ' that do not split into exactly three parts are skipped, for example a string
                ' with an extra comma.
                For Each strategiaid As String In .strategieAuto
                    Dim stratsp As String() = strategiaid.Split(",")
                    If stratsp.Count = 3 Then
                        Dim nuovoitem As ListViewItem = f_opt.lvStratauto.Items.Add(stratsp(0))
                        nuovoitem.SubItems.Add(stratsp(1))
                        nuovoitem.Tag = stratsp(2)
                    End If
                Next
            End With

            ' Colours are applied by fixed row index, so row n of lvColoriGL must be the row for
            ' the nth colour below. Only the first subitem's background is changed, which acts as
            ' the swatch.
            With setdiopzioni.Colori
                Dim lvw As ListView = f_opt.lvColoriGL
                lvw.Items(0).SubItems(0).BackColor = .COLORESFONDOBANCA
                lvw.Items(1).SubItems(0).BackColor = .COLORESFONDOPUNTA
                lvw.Items(2).SubItems(0).BackColor = .COLORECELLAMIGLIOREPUNTA
                lvw.Items(3).SubItems(0).BackColor = .COLORECELLAMIGLIOREBANCA
                lvw.Items(4).SubItems(0).BackColor = .COLORESFONDOSPREAD
                lvw.Items(5).SubItems(0).BackColor = .COLORESFONDOSCOMMESSE
                lvw.Items(6).SubItems(0).BackColor = .COLORESFONDOPARZESEG
                lvw.Items(7).SubItems(0).BackColor = .COLORESFONDOTOTESEG
                lvw.Items(8).SubItems(0).BackColor = .COLORESFONDOPENDING
                lvw.Items(9).SubItems(0).BackColor = .COLOREISTOGRAMMAVOLUMI
                lvw.Items(10).SubItems(0).BackColor = .COLOREVOLUMIREC
                lvw.Items(11).SubItems(0).BackColor = .COLORESFONDOSTOP
                lvw.Items(12).SubItems(0).BackColor = .COLORESFONDOSCOMMCOND
                lvw.Items(13).SubItems(0).BackColor = .COLORESFONDOCELLAPRICE
                lvw.Items(14).SubItems(0).BackColor = .COLORETESTOCELLAPRICE
                lvw.Items(15).SubItems(0).BackColor = .COLORESFONDOTRACKING
                lvw.Items(16).SubItems(0).BackColor = .COLORESFONDOPIQ
                lvw.Items(17).SubItems(0).BackColor = .COLOREGRAFICOQUOTACRESCENTE
                lvw.Items(18).SubItems(0).BackColor = .COLOREGRAFICOQUOTADECRESCENTE
                lvw.Items(19).SubItems(0).BackColor = .COLOREGRAFICOQUOTACOSTANTE
                lvw.Items(20).SubItems(0).BackColor = .COLOREBLINKCOST
                lvw.Items(21).SubItems(0).BackColor = .COLOREBLINKCRESC
                lvw.Items(22).SubItems(0).BackColor = .COLOREBLINKDECR
                lvw.Items(23).SubItems(0).BackColor = .COLORESELEZFAVORITA
                lvw.Items(24).SubItems(0).BackColor = .COLOREPREDICTORSFONDO
                lvw.Items(25).SubItems(0).BackColor = .COLOREPREDICTORTESTO
                lvw.Items(26).SubItems(0).BackColor = .COLOREMIGLIORIQUOTEINPLAY
                lvw.Items(27).SubItems(0).BackColor = .COLOREQUOTAVARIAZIONETICK
                lvw.Items(28).SubItems(0).BackColor = .COLORELASTTRADEDPRICE
                lvw.Items(29).SubItems(0).BackColor = .COLORESFONDOEXECSTOP
                lvw.Items(30).SubItems(0).BackColor = .COLOREWOMUP
                lvw.Items(31).SubItems(0).BackColor = .COLOREWOMDOWN

                ' Same positional rule for the secondary colour list: eleven rows, indices 0 to
                ' 10.
                lvw = f_opt.lvAltriColori
                lvw.Items(0).SubItems(0).BackColor = .COLORESELVINCENTE
                lvw.Items(1).SubItems(0).BackColor = .COLORETESTOSELVINCENTE
                lvw.Items(2).SubItems(0).BackColor = .COLORESELPIAZZATO
                lvw.Items(3).SubItems(0).BackColor = .COLORETESTOSELPIAZZATO
                lvw.Items(4).SubItems(0).BackColor = .COLORESELPERDENTE
                lvw.Items(5).SubItems(0).BackColor = .COLORETESTOSELPERDENTE
                lvw.Items(6).SubItems(0).BackColor = .COLOREMERCATOSOSPESO
                lvw.Items(7).SubItems(0).BackColor = .COLOREMERCATOCHIUSO
                lvw.Items(8).SubItems(0).BackColor = .COLORERISULTATOATTUALE
                lvw.Items(9).SubItems(0).BackColor = .COLORERISULTATOPROSSIMO
                lvw.Items(10).SubItems(0).BackColor = .COLORERISULTATOIMPOSSIBILE
            End With

            ' ColoriSel is read from index 1 to NUMEROCOLORI, while list rows start at 0. So
            ' ColoriSel(1) colours row 0 and ColoriSel(NUMEROCOLORI) colours the last row.
            For i = 1 To NUMEROCOLORI
                f_opt.lvColoriSel.Items(i - 1).SubItems(0).BackColor = setdiopzioni.Colori.ColoriSel(i)
            Next

            f_opt.lvColoriTipoMercato.Items.Clear()
            ' One row per STRTG_tipoMercato name except NONSELEZIONATO, taken in alphabetical
            ' order of the raw names. The empty first column serves as the colour swatch and Tag
            ' holds the raw name.
            For Each aelem As String In [Enum].GetNames(GetType(STRTG_tipoMercato)).OrderBy(Function(x) x.ToString)
                If aelem <> "NONSELEZIONATO" Then
                    Dim itemh As ListViewItem = f_opt.lvColoriTipoMercato.Items.Add("")
                    Dim testodamostrare As String = TraduciMarketType(aelem)
                    ' When a translation exists the label reads "translation (RAWNAME)"; when
                    ' TraduciMarketType returns the name unchanged, only the raw name is shown.
                    itemh.SubItems.Add(IIf(testodamostrare <> aelem, testodamostrare & " (" & aelem & ")", aelem))
                    itemh.Tag = aelem
                    ' Turning off item style for subitems lets the swatch cell carry its own
                    ' background, separate from the row's theme background.
                    itemh.UseItemStyleForSubItems = False
                    itemh.BackColor = temaSelezionato.listvwSfondo
                End If
            Next
            ' Sorts the rows once with a comparer built for index 1, in ascending order, then
            ' removes the sorter so later changes to the rows do not trigger further sorting.
            Dim lvwComparer As New clsListViewItemComparer(1) : lvwComparer.sortOrder = SortOrder.Ascending
            f_opt.lvColoriTipoMercato.ListViewItemSorter = lvwComparer : f_opt.lvColoriTipoMercato.Sort() : f_opt.lvColoriTipoMercato.ListViewItemSorter = Nothing
            ' For each row, finds the custom colour whose key equals the row's Tag and paints the
            ' swatch with it. Rows without a saved entry keep the theme background set above, and
            ' a missing dictionary leaves every row that way.
            For Each itemf As ListViewItem In f_opt.lvColoriTipoMercato.Items
                If setdiopzioni.Colori.coloriTipiMercato IsNot Nothing Then
                    For Each customColor In setdiopzioni.Colori.coloriTipiMercato
                        If customColor.Key = itemf.Tag Then
                            Dim cdaggiornare As Color = customColor.Value
                            ' A saved colour equal to one theme's list background is treated as
                            ' "no colour" and replaced with the current theme's background. For
                            ' example, a dark background saved while the standard theme is active
                            ' becomes the standard background, so the swatch does not look
                            ' coloured.
                            If cdaggiornare = temaScuro.listvwSfondo And temaSelezionato Is temaStandard Then
                                cdaggiornare = temaStandard.listvwSfondo
                            ElseIf cdaggiornare = temaStandard.listvwSfondo And GLOB_ISTEMASCURO Then
                                cdaggiornare = temaScuro.listvwSfondo
                            End If
                            itemf.SubItems(0).BackColor = cdaggiornare
                            Exit For
                        End If
                    Next
                End If
            Next

            With setdiopzioni.Log
                f_opt.chkattivalog.Checked = .LogAttivo
                f_opt.chkcancellalog.Checked = .DeleteLog
                ' DeleteLogDays outside the numeric box's range is skipped by the error handler.
                f_opt.NUP_Del_Log.Value = .DeleteLogDays
            End With

            With setdiopzioni.TradingGrid
                f_opt.chkPulsantiStakeGriglia.Checked = .PulsStake
                f_opt.chkGridShowWOM.Checked = .Colonna_WOM
                f_opt.chkGrigliaMostraSc.Checked = .MostraScomm
                f_opt.chkGridColVolumi.Checked = .Colonna_Volumi
                f_opt.chkGridColUQS.Checked = .Colonna_UVS
                f_opt.chkGridColPulsCandle.Checked = .Colonna_CandleStickBtn
                f_opt.chkGrigliaColScalper.Checked = .Colonna_Scalper
                f_opt.NUD_Scalper_Back.Value = .Scalper_Offset_Back
                f_opt.NUD_Scalper_Lay.Value = .Scalper_Offset_Lay
                ' Both radio buttons are set explicitly, one as the opposite of the other, so
                ' exactly one of the two is checked.
                f_opt.rbAbbina.Checked = .AbbinaInApertura
                f_opt.rbProponi.Checked = Not .AbbinaInApertura
                f_opt.UDNColPunta.Value = .NUMCOLONNEPUNTA
                f_opt.UDNColBanca.Value = .NUMCOLONNEBANCA
                f_opt.chkProgressivoGriglia.Checked = .ProgressivoBetfair
                f_opt.chkGridColoreNome.Checked = .coloraCellaNome
                f_opt.chkGrigliaNascSel.Checked = .abilitaNascondiSel
                f_opt.ChkRigaTitoliGriglia.Checked = .mostraTitoliColonne
                f_opt.chkGrigliaPrevisioneEsito.Checked = .mostraPrevisioneScommessa
                f_opt.chkCellsBlinkOn.Checked = .BlinkCelle
                ' Maps the stored grid chart timeframe to a combo position: 1, 2, 5, 10, 15, 30,
                ' 60 and 1000 become indices 0 to 7. Any other value selects index 1, the same as
                ' 2; for example, 20 becomes index 1.
                Select Case .GRAFICO_Time
                    Case 1 : f_opt.cmbTimeFrameGriglia.SelectedIndex = 0
                    Case 2 : f_opt.cmbTimeFrameGriglia.SelectedIndex = 1
                    Case 5 : f_opt.cmbTimeFrameGriglia.SelectedIndex = 2
                    Case 10 : f_opt.cmbTimeFrameGriglia.SelectedIndex = 3
                    Case 15 : f_opt.cmbTimeFrameGriglia.SelectedIndex = 4
                    Case 30 : f_opt.cmbTimeFrameGriglia.SelectedIndex = 5
                    Case 60 : f_opt.cmbTimeFrameGriglia.SelectedIndex = 6
                    Case 1000 : f_opt.cmbTimeFrameGriglia.SelectedIndex = 7
                    Case Else : f_opt.cmbTimeFrameGriglia.SelectedIndex = 1
                End Select
                f_opt.chkGraficoGriglia.Checked = .Colonna_Grafico
                f_opt.chkAutomazioneGriglia.Checked = .Colonna_Automazione
            End With

            With setdiopzioni.Ladder
                ' Keeps preselTab within 0 to 4 and writes the clamped value back into the
                ' settings before using it as the combo index.
                If .preselTab > 4 Or .preselTab < 0 Then .preselTab = 0
                f_opt.cmbPreselTabLadder.SelectedIndex = .preselTab
                f_opt.chkRealTimeChartVol.Checked = .RealTimeChartVolumes
                ' Maps real-time chart seconds 30, 60, 120, 300 and 600 to indices 0 to 4. Unknown
                ' values select index 2, the same as 120.
                Select Case setdiopzioni.Ladder.RealTimeChartSeconds
                    Case 30 : f_opt.CmbSecondiRTCharts.SelectedIndex = 0
                    Case 60 : f_opt.CmbSecondiRTCharts.SelectedIndex = 1
                    Case 120 : f_opt.CmbSecondiRTCharts.SelectedIndex = 2
                    Case 300 : f_opt.CmbSecondiRTCharts.SelectedIndex = 3
                    Case 600 : f_opt.CmbSecondiRTCharts.SelectedIndex = 4
                    Case Else : f_opt.CmbSecondiRTCharts.SelectedIndex = 2
                End Select
                f_opt.chkColonnaVolumi.Checked = .ColonnaVolumiAttiva
                f_opt.chkVolumiRec.Checked = .MostraVolumiRecenti
                f_opt.chkMostraUVSinRigaUQS.Checked = .MostraUVSinRigaUQS
                f_opt.chkgraficosxladder.Checked = .GRAFICOSX
                f_opt.NUP_NLadders.Value = .NUMEROMAXLADDERS
                If .GRAFICOSX_Tipo = 0 Then
                    f_opt.rbGraficoLadderScambi.Checked = True
                Else
                    f_opt.rbGraficoLadderCandele.Checked = True
                End If

                ' This reads the grid chart type from TradingGrid even though it sits inside the
                ' Ladder block: 0 selects bars and any other value selects lines.
                If setdiopzioni.TradingGrid.GRAFICO_Tipo = 0 Then
                    f_opt.rbGraficoGrigliaBarre.Checked = True
                Else
                    f_opt.rbGraficoGrigliaLinee.Checked = True
                End If

                ' Maps the ladder side-chart timeframe 10, 15, 20, 30, 60, 120 and 300 to indices
                ' 0 to 6. Other values select index 1, the same as 15.
                Select Case .GRAFICOSX_Time
                    Case 10 : f_opt.cmbTimeFrameGrSX.SelectedIndex = 0
                    Case 15 : f_opt.cmbTimeFrameGrSX.SelectedIndex = 1
                    Case 20 : f_opt.cmbTimeFrameGrSX.SelectedIndex = 2
                    Case 30 : f_opt.cmbTimeFrameGrSX.SelectedIndex = 3
                    Case 60 : f_opt.cmbTimeFrameGrSX.SelectedIndex = 4
                    Case 120 : f_opt.cmbTimeFrameGrSX.SelectedIndex = 5
                    Case 300 : f_opt.cmbTimeFrameGrSX.SelectedIndex = 6
                    Case Else : f_opt.cmbTimeFrameGrSX.SelectedIndex = 1
                End Select
                f_opt.chkladdergrafprob.Checked = .GRAFICO_PROB
                f_opt.chkTrackingMouse.Checked = .TrackingMouse
                f_opt.chkLadderSintesiSc.Checked = .MostraSintesiSc
                f_opt.chkPuntaSX.Checked = .PuntaASX
                f_opt.chkStartingPrices.Checked = .ShowStartingPrices

                f_opt.chkladdervolumeperc.Checked = .VolumiPerc
                f_opt.chkPIQ.Checked = .ColonnaPIQAttiva
                f_opt.chkMieScommSuColPrezzo.Checked = .ScommesseSuColPrezzo
                f_opt.chkColCashout.Checked = .ColonnaCashoutAttiva
                f_opt.chkAutoCentraLadders.Checked = .Auto_Centra
                f_opt.chkCentraLadderSosp.Checked = .Auto_Centra_Dopo_Sosp
                f_opt.NUD_AutoCentraL.Value = .Auto_Centra_Sec
                f_opt.chkAbbNonAbbLadder.Checked = .MostraScomm
                ' These combos are matched by the stored number's string form, so an entry must
                ' have exactly that text. For example, a width of 40 selects the entry "40".
                f_opt.cmbLargGraf.SelectedItem = .GRAFICOSX_Spazio.ToString
                f_opt.cmblargcelle.SelectedItem = .LarghCelle.ToString
                f_opt.cmbAltCelle.SelectedItem = .AltCelle.ToString
                f_opt.chkAttivaGrafico.Checked = .GraficoBFAttivo
                f_opt.chkPulsStakeLadder.Checked = .AttivaPulsStake
                f_opt.chkPanel1R.Checked = .MostraPanel1R
                ' Panel1ROrder lists four letters separated by commas. UBound other than 3 means
                ' the count is not exactly four, and the default "P,W,L,M" is used instead.
                Dim aord As String() = Split(.Panel1ROrder, ",")
                If UBound(aord) <> 3 Then
                    aord = Split("P,W,L,M", ",")
                End If
                Dim aitems As New List(Of ToolStripLabel)
                For yy = 0 To 3
                    ' Each letter picks one toolbar label. Letters other than P, W, L and M add
                    ' nothing, so the toolbar then holds fewer than four labels.
                    Select Case aord(yy)
                        Case "P"
                            aitems.Add(f_opt.TSL_Ladder_1R_Pos)
                        Case "W"
                            aitems.Add(f_opt.TSL_Ladder_1R_Wom)
                        Case "L"
                            aitems.Add(f_opt.TSL_Ladder_1R_LTP)
                        Case "M"
                            aitems.Add(f_opt.TSL_Ladder_1R_Matched)
                    End Select
                Next
                ' The toolbar is emptied and refilled so the labels appear in the saved order.
                f_opt.TS_Ladder1ROrder.Items.Clear()
                f_opt.TS_Ladder1ROrder.Items.AddRange(aitems.ToArray)


                f_opt.chkPanel3R.Checked = .MostraPanel3R
                ' Maps the number of trend odds to a combo position: 3, 5 and 10 become indices 0,
                ' 1 and 2. Both 0 and any unlisted value select index 3.
                Select Case .NUMEROQUOTE_TENDENZ
                    Case 0 : f_opt.cmbquoteTendenza.SelectedIndex = 3
                    Case 3 : f_opt.cmbquoteTendenza.SelectedIndex = 0
                    Case 5 : f_opt.cmbquoteTendenza.SelectedIndex = 1
                    Case 10 : f_opt.cmbquoteTendenza.SelectedIndex = 2
                    Case Else : f_opt.cmbquoteTendenza.SelectedIndex = 3
                End Select
                ' AltezzaSchede must hold at least five entries, one height per ladder tab,
                ' indices 0 to 4.
                f_opt.NudSchedaLadder1.Value = .AltezzaSchede(0)
                f_opt.NudSchedaLadder2.Value = .AltezzaSchede(1)
                f_opt.NudSchedaLadder3.Value = .AltezzaSchede(2)
                f_opt.NudSchedaLadder4.Value = .AltezzaSchede(3)
                f_opt.NudSchedaLadder5.Value = .AltezzaSchede(4)

                ' Same comparison pattern as the opening page: only the radio button matching 1, 2
                ' or 3 is checked, and any other value unchecks all three.
                f_opt.RBColPB1.Checked = .MODOCOLORAZIONECELLEPUNTABANCA = 1
                f_opt.RBColPB2.Checked = .MODOCOLORAZIONECELLEPUNTABANCA = 2
                f_opt.RBColPB3.Checked = .MODOCOLORAZIONECELLEPUNTABANCA = 3
                ' The recent-volume window is accepted only from 30 to 5000 seconds; anything else
                ' shows 600. For example, 20 shows 600.
                If .VolRecentisecondi >= 30 And .VolRecentisecondi <= 5000 Then
                    f_opt.UDTimeRec.Value = .VolRecentisecondi
                Else
                    f_opt.UDTimeRec.Value = 600
                End If
                ' OrdineSelezioni values outside 1 to 4 leave the four ordering radio buttons
                ' unchanged.
                If .OrdineSelezioni = 1 Then
                    f_opt.RBOrdina1.Checked = True
                ElseIf .OrdineSelezioni = 2 Then
                    f_opt.RBOrdina2.Checked = True
                ElseIf .OrdineSelezioni = 3 Then
                    f_opt.RBOrdina3.Checked = True
                ElseIf .OrdineSelezioni = 4 Then
                    f_opt.RBOrdina4.Checked = True
                End If

                f_opt.chkQuotaPiazzaSL.Checked = .MostraQuotaPiazzaSL
                f_opt.chkProgressivoLadder.Checked = .MostraProgressivoBetfair
                f_opt.chkUQSNomeSel.Checked = .MostraUQSInTitolo
            End With

            With setdiopzioni.Betfair
                f_opt.chkQuoteVirt.Checked = .QUOTEVIRTUALIBOOK
                f_opt.chkESAResubscribe.Checked = .modoESAResubscribeIfLost

                f_opt.chkMarketVersion.Checked = .UsaMarketVersion
                f_opt.chkGestioneSessione.Checked = .Gestione_Sessione
                f_opt.chkRegulatorNotAvailable.Checked = .RegulatorNotAvailableTrick
                f_opt.rbAPIStream.Checked = .modoESA


                ' Book refresh intervals are shown at no less than 0.5 for the polling mode and
                ' 0.2 for the stream mode. For example, a stored 0 appears as 0.5 and 0.2
                ' respectively; the stored value itself is not changed.
                f_opt.NUD_NGFreq.Value = Math.Max(0.5, .UPDATEBOOKFREQUENCYNG)
                f_opt.NUD_StreamFreq.Value = Math.Max(0.2, .UPDATEBOOKFREQUENCYSTREAM)
                f_opt.NUP_MaxRichiesteSec.Value = .MaxRichiesteSecNG
                ' Selects the balance refresh entry that equals AccountFreq; a value with no
                ' matching entry does not produce a valid selection.
                f_opt.CBTimeSaldo.SelectedItem = .AccountFreq
                f_opt.chksaldo.Checked = .AccountAutoUpdate
                f_opt.chkNascondiSaldo.Checked = .NascondiSaldo
                f_opt.chkMostraIdUtente.Checked = .MostraIDUtente
                f_opt.chkHeartBeat.Checked = .AttivaHeartBeat
                f_opt.NUP_Conflation.Value = .ESA_ConflateMS

            End With

            With setdiopzioni.Trading
                f_opt.chkConfermaScomm.Checked = .CONFERMA_SCOMMESSA
                f_opt.chkTrading.Checked = .TRADING_ATTIVO
                f_opt.chkScommesseSubito.Checked = .TRADING_SUBITO
                f_opt.chkScommesseSmart.Checked = .TRADING_SMART
                f_opt.UDTradingOffset.Value = .TRADING_TICKS
                f_opt.chkIPR.Checked = .IntercettaIPR
                f_opt.chkAddToMonitorOnBet.Checked = .MonitorOnBet

                ' Liability limits are shown as at least 1, so a stored 0 or a negative limit
                ' appears as 1.
                f_opt.NUP_liabilitylimit.Value = Math.Max(.Maximum_Liability, 1)
                f_opt.NUP_Market_liabilitylimit.Value = Math.Max(.Maximum_Liability_Market, 1)
                f_opt.chkMonitorAutoRemove.Checked = .AutoDelMonitorClosed
                f_opt.NUD_MonitorAutoRemove.Value = .AutoDelMonitorClosedMin
                f_opt.chkAutoRemoveSoloNoSc.Checked = .AudoDelMonitorClosedOnlyNoBets

            End With

            With setdiopzioni.CashOut
                f_opt.chkQuoteLive.Checked = .QuoteLiveCashout
                f_opt.chkConfermaCashOut.Checked = .Conferma_Cash_Out
                f_opt.chkConfermaVoid.Checked = .ConfermaVoid
                f_opt.chkCancellaScCashOut.Checked = .Cancella_Sc_Cash_Out
                f_opt.chkCancellaScVoid.Checked = .Cancella_Sc_Void
                f_opt.chkCashoutPercBook.Checked = .ControllaPercBook
                f_opt.NUD_PercBanca.Value = .MinPercBookB
                f_opt.NUD_PercPunta.Value = .MaxPercBookP
                f_opt.chkEscludiMieScCashOut.Checked = .EscludiMieScCalcolo
                f_opt.rbLadderColCash_Distr.Checked = .ColCashOutLadderDistrib
                f_opt.rbLadderColCash_sel.Checked = Not .ColCashOutLadderDistrib
                f_opt.chkCOAltraSel.Checked = .ConsentiOrdiniAltraSel
                ' Only the four listed cash-out odds types check a radio button; any other value
                ' leaves all four unchanged.
                Select Case .TipoQuotaCashout
                    Case STRTG_tipoQuoteCashoutGlob.davantialbook : f_opt.rb_tq_davantialbook.Checked = True
                    Case STRTG_tipoQuoteCashoutGlob.piuredditizia : f_opt.rb_tq_redditizia.Checked = True
                    Case STRTG_tipoQuoteCashoutGlob.quotadisponibile : f_opt.rb_tq_disponibile.Checked = True
                    Case STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1 : f_opt.rb_tq_disponibilepm1.Checked = True
                End Select
                f_opt.NUP_AutoCashoutSelez.Value = .ValoreDefaultCashOutSelezione
                f_opt.NUP_AutoCashoutGlob.Value = .ValoreDefaultCashOutGlobale

            End With
            With setdiopzioni.Trading
                ' Stake buttons use Stakes indices 1 to 10, formatted with at most two decimals
                ' and the number format in BTNUMBERFORMAT. For example, 2.5 shows as "2.5", 10 as
                ' "10" and 1.234 as "1.23".
                f_opt.Button1.Text = .Stakes(1).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button2.Text = .Stakes(2).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button3.Text = .Stakes(3).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button4.Text = .Stakes(4).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button5.Text = .Stakes(5).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button6.Text = .Stakes(6).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button7.Text = .Stakes(7).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button8.Text = .Stakes(8).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button9.Text = .Stakes(9).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.Button10.Text = .Stakes(10).ToString("#0.##", BTNUMBERFORMAT)
                f_opt.chkNetButton.Checked = .NETButton
            End With

            f_opt.chkCandleStickVolume.Checked = setdiopzioni.CandleStickCharts.Volume

            ' Each zoom radio button is set from a comparison, so only the one matching 0, 1 or 2
            ' is checked; other values uncheck all three.
            f_opt.rbCSZoomAuto0.Checked = setdiopzioni.CandleStickCharts.ZoomAuto = 0
            f_opt.rbCSZoomAuto1.Checked = setdiopzioni.CandleStickCharts.ZoomAuto = 1
            f_opt.rbCSZoomAuto2.Checked = setdiopzioni.CandleStickCharts.ZoomAuto = 2

            f_opt.rbLinZoomAuto0.Checked = setdiopzioni.LinearCharts.ZoomAuto = 0
            f_opt.rbLinZoomAuto1.Checked = setdiopzioni.LinearCharts.ZoomAuto = 1
            f_opt.rbLinZoomAuto2.Checked = setdiopzioni.LinearCharts.ZoomAuto = 2

            ' Candlestick timeframes 10, 15, 30, 60, 120, 300, 600 and 900 seconds map to indices
            ' 0 to 7. Unknown values select index 1, the same as 15 seconds.
            Select Case setdiopzioni.CandleStickCharts.TimeframeSec
                Case 10 : f_opt.CmbChartTimeframe.SelectedIndex = 0
                Case 15 : f_opt.CmbChartTimeframe.SelectedIndex = 1
                Case 30 : f_opt.CmbChartTimeframe.SelectedIndex = 2
                Case 60 : f_opt.CmbChartTimeframe.SelectedIndex = 3
                Case 120 : f_opt.CmbChartTimeframe.SelectedIndex = 4
                Case 300 : f_opt.CmbChartTimeframe.SelectedIndex = 5
                Case 600 : f_opt.CmbChartTimeframe.SelectedIndex = 6
                Case 900 : f_opt.CmbChartTimeframe.SelectedIndex = 7
                Case Else : f_opt.CmbChartTimeframe.SelectedIndex = 1
            End Select
            ' RSI period 0 selects index 0, and periods 5 to 30 select period minus 4, so 5
            ' becomes 1 and 30 becomes 26. Any other period also falls back to index 0.
            Select Case setdiopzioni.CandleStickCharts.RSIPeriod
                Case 0 : f_opt.CmbRSI.SelectedIndex = 0
                Case 5 To 30 : f_opt.CmbRSI.SelectedIndex = setdiopzioni.CandleStickCharts.RSIPeriod - 4
                Case Else : f_opt.CmbRSI.SelectedIndex = 0
            End Select


            ' Linear chart refresh of 1 to 5 seconds maps to indices 0 to 4, and 10 maps to 5.
            ' Other values select index 2, the same as 3 seconds.
            Select Case setdiopzioni.LinearCharts.FreqAggSec
                Case 1 : f_opt.CmbChartFreq.SelectedIndex = 0
                Case 2 : f_opt.CmbChartFreq.SelectedIndex = 1
                Case 3 : f_opt.CmbChartFreq.SelectedIndex = 2
                Case 4 : f_opt.CmbChartFreq.SelectedIndex = 3
                Case 5 : f_opt.CmbChartFreq.SelectedIndex = 4
                Case 10 : f_opt.CmbChartFreq.SelectedIndex = 5
                Case Else : f_opt.CmbChartFreq.SelectedIndex = 2
            End Select

            ' For each sound event there is one checkbox for the market window (MKT), one for the
            ' monitor (MON) and a label showing the chosen file.
            With setdiopzioni.Suoni
                f_opt.chkSuonaMatched.Checked = .Suono1_matched_MKT
                f_opt.chkSuonaMatchedMon.Checked = .Suono1_matched_MON
                f_opt.lblWav1.Text = .FileWav1
                f_opt.ChkSuonaPlaced.Checked = .Suono2_placed_MKT
                f_opt.ChkSuonaPlacedMon.Checked = .Suono2_placed_MON
                f_opt.lblWav2.Text = .FileWav2
                f_opt.ChkSuonaCancelled.Checked = .Suono3_cancelled_MKT
                f_opt.ChkSuonaCancelledMon.Checked = .Suono3_cancelled_MON
                f_opt.lblWav3.Text = .FileWav3
                f_opt.ChkSuonaMKTSuspended.Checked = .Suono4_marketsuspended_MKT
                f_opt.ChkSuonaMKTSuspendedMon.Checked = .Suono4_marketsuspended_MON
                f_opt.lblWav4.Text = .FileWav4
                f_opt.ChkSuonaInplay.Checked = .Suono5_marketinplay_MKT
                f_opt.ChkSuonaInplayMon.Checked = .Suono5_marketinplay_MON
                f_opt.lblWav5.Text = .FileWav5
                f_opt.ChkSuonaMKTClosed.Checked = .Suono6_marketclosed_MKT
                f_opt.ChkSuonaMKTClosedMon.Checked = .Suono6_marketclosed_MON
                f_opt.lblWav6.Text = .FileWav6
                f_opt.chkSuonaPartMatched.Checked = .Suono8_partmatched_MKT
                f_opt.chkSuonaPartMatchedMON.Checked = .Suono8_partmatched_MON
                f_opt.lblWav8.Text = .FileWav8
                f_opt.chkSuonaPrima.Checked = .Suono9_prossimoinizio_MKT
                f_opt.chkSuonaPrimaMon.Checked = .Suono9_prossimoinizio_MON
                f_opt.lblwav9.Text = .FileWav9
                f_opt.NUD_TimeBeforeStart.Value = .Suono9_QtaTempo
                ' The stored time unit is used directly as the combo index, so its numbering must
                ' follow the order of the combo's entries.
                f_opt.CmbUnitaTempo.SelectedIndex = .Suono9_UnitaMisuraTempo
                f_opt.chkSuonaGoal.Checked = .Suono7_goal_MKT
                f_opt.chkSuonaGoalMon.Checked = .Suono7_goal_MON
                f_opt.chkGoalSoundNoClosed.Checked = .Suono7_goal_NotClosed
                f_opt.lblwav7.Text = .FileWav7
                f_opt.chkSuonaGoalAnn.Checked = .Suono10_goalann_MKT
                f_opt.chkSuonaGoalAnnMon.Checked = .Suono10_goalann_MON
                f_opt.chkGoalAnnSoundNoClosed.Checked = .Suono10_goalann_NotClosed
                f_opt.lblWav10.Text = .FileWav10
                f_opt.chkSuonaAccountUp.Checked = .Suono11_Account_Up
                f_opt.lblwav11.Text = .FileWav11
                f_opt.chkSuonaAccountDown.Checked = .Suono12_Account_Down
                f_opt.lblwav12.Text = .FileWav12

            End With

            With setdiopzioni.Risultati
                f_opt.chkLiveResults.Checked = .RisultatiLiveAttivi
                f_opt.chkRisultatiImposs.Checked = .RisultatiImpossibili
                f_opt.chkEventiCartellini.Checked = .TimeBar_Cartellini
                f_opt.chkEventiGoals.Checked = .TimeBar_Goals
                f_opt.ChkEventiSostituzioni.Checked = .TimeBar_Sostituzioni
                f_opt.chkEventiTiri.Checked = .TimeBar_TiriinPorta
                f_opt.chkEventiCorners.Checked = .TimeBar_Corner
                f_opt.chkEventiVar.Checked = .TimeBar_Var

                f_opt.chkBloccaPuntaScImp.Checked = .BloccaPuntaImposs
                f_opt.chkScoreBar.Checked = .BarraRisultato
                f_opt.chkCartelliniBarraRis.Checked = .CartelliniInRisultato
                f_opt.chkTimeBar.Checked = .BarraTempi
            End With

            ' Shortcuts are listed in description order, and only those whose tag appears in
            ' shortcuttags get a row. Columns show an empty cell, the description and the key
            ' string; Tag keeps the tag and the checkbox mirrors attivo.
            f_opt.lvShortCuts.Items.Clear()
            For Each ashortcut In setdiopzioni.ShortCuts.OrderBy(Function(f) f.description)
                If shortcuttags.ToList.Contains(ashortcut.tag) Then
                    Dim nlv As ListViewItem = f_opt.lvShortCuts.Items.Add("")
                    nlv.SubItems.Add(ashortcut.description)
                    nlv.SubItems.Add(ashortcut.GetString)
                    nlv.Tag = ashortcut.tag
                    nlv.Checked = ashortcut.attivo
                End If
            Next

            ' With the dark theme active, the shortcut list is redrawn beyond its header after
            ' being filled.
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(f_opt.lvShortCuts)

        End With
        ' Restores normal error handling, so any later statement in this routine would raise
        ' errors again.
        On Error GoTo 0
    End Sub


End Module
