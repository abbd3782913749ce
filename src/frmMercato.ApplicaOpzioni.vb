' Applies the current BTOptions settings to this market window: toolbar tooltips and menu shortcut
' keys, status bar items, optional tab pages, market-type colors, and the pens and brushes used
' for drawing. FMKT_AggiornaParametriCFG is the entry point. Its three flags decide how much is
' reapplied, and it calls AggiornaSelettoreQV, plus setShortcuts only when called from options.
' The code reads the shared BTOptions object and per-market state such as m_btmercato,
' m_MarketType and risCalcio, which must already be set. The whole update is skipped while
' m_caricamento is true, and each of the three methods catches its own exceptions without
' rethrowing, so a failure partway leaves the controls updated up to that point.
Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    Private Sub setShortcuts()
        Try
            ' Null-conditional access yields Nothing when the tag has no shortcut, and If treats
            ' that as False. A missing shortcut and a disabled one therefore both produce the
            ' plain tooltip; the key text in brackets is appended only for an active shortcut.
            If BTOptions.getShortcutByTag("Mkt_AddMarketToMonitor")?.attivo Then
                TSB_AddMonitorMercati.ToolTipText = My.Resources.RisorseBT.Aggiungi_Mkt_A_Monitor & " [" & BTOptions.getShortcutByTag("Mkt_AddMarketToMonitor").GetString & "]"
            Else
                TSB_AddMonitorMercati.ToolTipText = My.Resources.RisorseBT.Aggiungi_Mkt_A_Monitor
            End If
            If BTOptions.getShortcutByTag("Mkt_AddMarketToFav")?.attivo Then
                ToolTip1.SetToolTip(BtnPreferiti, My.Resources.RisorseBT.Preferiti_Aggiunta_Rimozione & " [" & BTOptions.getShortcutByTag("Mkt_AddMarketToFav").GetString & "]")
            Else
                ToolTip1.SetToolTip(BtnPreferiti, My.Resources.RisorseBT.Preferiti_Aggiunta_Rimozione)
            End If

            If BTOptions.getShortcutByTag("Mkt_LadderCenter")?.attivo Then
                TSB_Centra.ToolTipText = My.Resources.RisorseBT.centra_tutte_le_ladders & " [" & BTOptions.getShortcutByTag("Mkt_LadderCenter").GetString & "]"
            Else
                TSB_Centra.ToolTipText = My.Resources.RisorseBT.centra_tutte_le_ladders
            End If

            If BTOptions.getShortcutByTag("Mkt_Detach")?.attivo Then
                ToolTip1.SetToolTip(BtnWindowDetach, My.Resources.RisorseBT.Stacca_la_finestra & " [" & BTOptions.getShortcutByTag("Mkt_Detach").GetString & "]")
            Else
                ToolTip1.SetToolTip(BtnWindowDetach, My.Resources.RisorseBT.Stacca_la_finestra)
            End If

            If BTOptions.getShortcutByTag("Mkt_SaveLog")?.attivo Then
                TSB_SalvaLog.ToolTipText = My.Resources.RisorseBT.Salva_Log_mercato & " [" & BTOptions.getShortcutByTag("Mkt_SaveLog").GetString & "]"
            Else
                TSB_SalvaLog.ToolTipText = My.Resources.RisorseBT.Salva_Log_mercato
            End If

            If BTOptions.getShortcutByTag("Mkt_MyBets")?.attivo Then
                TSB_Abbinate.ToolTipText = My.Resources.RisorseBT.Pannello_Scommesse & " [" & BTOptions.getShortcutByTag("Mkt_MyBets").GetString & "]"
            Else
                TSB_Abbinate.ToolTipText = My.Resources.RisorseBT.Pannello_Scommesse
            End If

            If BTOptions.getShortcutByTag("Mkt_CancelAllBets")?.attivo Then
                TSB_Cancella_Tutte.ToolTipText = My.Resources.RisorseBT.Cancella_scommesse_in_attesa & " [" & BTOptions.getShortcutByTag("Mkt_CancelAllBets").GetString & "]"
            Else
                TSB_Cancella_Tutte.ToolTipText = My.Resources.RisorseBT.Cancella_scommesse_in_attesa
            End If

            If BTOptions.getShortcutByTag("Mkt_CashoutTot")?.attivo Then
                ' The suffix is kept in a field rather than applied inline, so the same " [key]"
                ' text stays available after this method returns; it is empty when the shortcut is
                ' missing or inactive.
                descrSceltaRapidaCashTot = " [" & BTOptions.getShortcutByTag("Mkt_CashoutTot").GetString & "]"
            Else
                descrSceltaRapidaCashTot = ""
            End If

            TS_BTN_Cashout.ToolTipText = My.Resources.RisorseBT.Cash_out_totale & descrSceltaRapidaCashTot

            ' Every menu shortcut is cleared first, so a shortcut that was disabled or removed
            ' since the last call does not keep its old key binding; only the active ones below
            ' are assigned again.
            DutchingPuntaToolStripMenuItem.ShortcutKeys = Keys.None
            DutchingBancaToolStripMenuItem.ShortcutKeys = Keys.None
            GraficiMercatoToolStripMenuItem.ShortcutKeys = Keys.None
            CandlestickSelezioniToolStripMenuItem.ShortcutKeys = Keys.None
            PuntaMultiplaToolStripMenuItem.ShortcutKeys = Keys.None
            BancaMultiplaToolStripMenuItem.ShortcutKeys = Keys.None
            MostraBarraInferiorePerTutteLeLadderToolStripMenuItem.ShortcutKeys = Keys.None
            NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem.ShortcutKeys = Keys.None
            TSMI_VaiEvento.ShortcutKeys = Keys.None
            CancellaTutteCTToolStripMenuItem.ShortcutKeys = Keys.None

            Dim sc As clOPT_ShortCut

            ' Each block repeats the same pattern: look up by tag, skip if Nothing or inactive,
            ' otherwise let setShortCutToTSMI bind the key to the menu item.
            sc = BTOptions.getShortcutByTag("Mkt_BackDutching")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, DutchingPuntaToolStripMenuItem)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_LayDutching")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, DutchingBancaToolStripMenuItem)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_Chart")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, GraficiMercatoToolStripMenuItem)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_CandleStickChart")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, CandlestickSelezioniToolStripMenuItem)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_MultiBack")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, PuntaMultiplaToolStripMenuItem)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_MultiLay")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, BancaMultiplaToolStripMenuItem)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_Ladders_Footer_ON")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, MostraBarraInferiorePerTutteLeLadderToolStripMenuItem)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_Ladders_Footer_OFF")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_GoToEvent")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, TSMI_VaiEvento)
            End If

            sc = BTOptions.getShortcutByTag("Mkt_CancelAllTradeBets")
            If Not sc Is Nothing Then
                If sc.attivo Then setShortCutToTSMI(sc, CancellaTutteCTToolStripMenuItem)
            End If

            ' Refreshes the status strip after all the changes above.
            StatusStrip1.Refresh()


        Catch ex As Exception
            ' Any exception is caught here and not rethrown, so callers such as
            ' FMKT_AggiornaParametriCFG continue after a failure in the middle of the shortcut
            ' setup.
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors BTOptions.Betfair.QUOTEVIRTUALIBOOK into two menu items that are always set opposite
    ''' to each other, and shows the same state as SI/NO in the dropdown caption.
    ''' </summary>
    Public Sub AggiornaSelettoreQV()
        Try
            If BTOptions.Betfair.QUOTEVIRTUALIBOOK Then
                TSMI_QuoteVirtuali_SI.Checked = True
                TSMI_QuoteVirtuali_NO.Checked = False
            Else
                TSMI_QuoteVirtuali_SI.Checked = False
                TSMI_QuoteVirtuali_NO.Checked = True
            End If
            ' IIf returns Object, so ToString is needed before concatenating the chosen resource
            ' string.
            TSDD_QuoteVirtuali.Text = My.Resources.RisorseBT.Quote_virtuali & ": " & IIf(BTOptions.Betfair.QUOTEVIRTUALIBOOK, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO).ToString
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' daopzioni marks a call after the options were changed, dasetmarketitem a call after the
    ''' market item was set, and aggiornatoCFGgriglia that the grid configuration changed. Status
    ''' bar, tabs, colors and the Betfair frequency text are reapplied only when one of the first
    ''' two flags is set. Result/time bars, layout, race status, pens, brushes and the Traderscopio
    ''' control are refreshed on every call outside loading.
    ''' </summary>
    Public Sub FMKT_AggiornaParametriCFG(ByVal daopzioni As Boolean, ByVal dasetmarketitem As Boolean, ByVal aggiornatoCFGgriglia As Boolean)
        Dim MWO As clOPT_MktWindow
        If Not m_caricamento Then
            Try
                ' The grid is rebuilt only when both flags hold. For example, a call with
                ' dasetmarketitem alone never reinitialises it, even if aggiornatoCFGgriglia is
                ' True.
                If daopzioni And aggiornatoCFGgriglia Then
                    InizializzaGriglia()
                End If
                If daopzioni Or dasetmarketitem Then
                    ' Resets the form's stored last cash-out amount each time options or the
                    ' market item are applied.
                    m_lastBtnCashOutAmount = -10000000
                    MWO = BTOptions.FinestraMercato
                    'opzioni da clOPT_MktWindow
                    TSS_StatoMercato.Visible = MWO.mostraStato
                    TSSL_PLMIN.Visible = MWO.mostraMaxMinPL
                    TSSL_PLMAX.Visible = MWO.mostraMaxMinPL
                    TSS_RitardoScomm.Visible = MWO.mostraBetDelay
                    TSL_LastUpdate.Visible = MWO.mostraLastUpdate
                    TS_Liquidita.Visible = MWO.mostraLiquidita
                    StatusUPDATEBOOKFREQUENCY.Visible = MWO.mostraFreqAgg
                    TSS_TotaleAbbinate.Visible = MWO.mostraAbbinate
                    BarraDiStatoTSMI.Checked = MWO.mostraBarraDiStato
                    BarraPulsantiTSMI.Checked = MWO.mostraBarraPulsanti
                    BarraProbabilitàTSMI.Checked = MWO.mostraBarraProbabilita

                    ' Total matched is formatted as currency with two decimals using
                    ' BTNUMBERFORMAT.
                    If MWO.mostraAbbinate Then TSS_TotaleAbbinate.Text = My.Resources.RisorseBT.Abbinate & ": " & m_btmercato.btMarketbook.totalMatched.ToString("C2", BTNUMBERFORMAT)

                    If MWO.mostraLastSusp Then
                        ' Comparing a Date with Nothing compares it with the default Date value,
                        ' so the last-suspension label is shown only when a suspension time has
                        ' been recorded.
                        If m_btmercato.MKT_datasospeso > Nothing Then
                            TSS_LastSusp.Text = My.Resources.RisorseBT.Abbr_Ult_Sosp & " " & m_btmercato.MKT_datasospeso.ToString("T")
                            TSS_LastSusp.Visible = True
                        Else
                            TSS_LastSusp.Visible = False
                        End If
                    Else
                        TSS_LastSusp.Visible = False
                    End If
                    PanelStakeGriglia.Visible = BTOptions.TradingGrid.PulsStake
                    PulsantiStakeGrigliaToolStripMenuItem.Checked = BTOptions.TradingGrid.PulsStake

                    ' The old pen is disposed before being replaced, to release its GDI handle;
                    ' the null-conditional call covers the first time, when no pen exists yet.
                    m_penSospesoTratt?.Dispose()
                    m_penSospesoTratt = New Pen(BTOptions.Colori.COLOREMERCATOSOSPESO)
                    m_penSospesoTratt.Width = 2
                    m_penSospesoTratt.DashStyle = Drawing2D.DashStyle.Dash
                    m_penSospesoTratt.DashOffset = 5

                    m_penChiusoTratt?.Dispose()
                    m_penChiusoTratt = New Pen(BTOptions.Colori.COLOREMERCATOCHIUSO)
                    m_penChiusoTratt.Width = 2
                    m_penChiusoTratt.DashStyle = Drawing2D.DashStyle.Dash
                    m_penChiusoTratt.DashOffset = 5

                    Dim coloreDaApliccare As System.Drawing.Color
                    ' Linear search of the per-market-type color table; the first entry whose key
                    ' equals m_MarketType wins. If none matches, the color stays the default empty
                    ' Color.
                    For Each k In BTOptions.Colori.coloriTipiMercato
                        If k.Key = m_MarketType Then
                            coloreDaApliccare = k.Value
                            Exit For
                        End If
                    Next

                    ' If the configured color equals the other theme's generic background, it is
                    ' swapped for the current theme's list background. For example, with the
                    ' standard theme selected, a type colored with the dark theme's generic
                    ' background gets the standard list background instead.
                    If coloreDaApliccare = temaScuro.genericBG And temaSelezionato Is temaStandard Then
                        coloreDaApliccare = temaStandard.listvwSfondo
                    ElseIf coloreDaApliccare = temaStandard.genericBG And GLOB_ISTEMASCURO Then
                        coloreDaApliccare = temaScuro.listvwSfondo
                    End If

                    BtnTipoMercato.BackColor = coloreDaApliccare
                    ' The foreground is derived from the background actually applied, so the
                    ' button text follows any theme swap above.
                    BtnTipoMercato.ForeColor = IdealTextColor(coloreDaApliccare)

                    ' Each optional tab is removed or added according to its option. The Contains
                    ' checks keep it from being added twice or removed when absent. A re-added
                    ' page is appended at the end of TabControl1, not at its former position.
                    If Not BTOptions.FinestraMercato.schedaLadder Then
                        If TabControl1.TabPages.Contains(TP_Ladder) Then TabControl1.TabPages.Remove(TP_Ladder)
                    Else
                        If Not TabControl1.TabPages.Contains(TP_Ladder) Then TabControl1.TabPages.Add(TP_Ladder)
                    End If

                    If Not BTOptions.FinestraMercato.schedaTraderscopio Then
                        If TabControl1.TabPages.Contains(TP_Traderscopio) Then TabControl1.TabPages.Remove(TP_Traderscopio)
                    Else
                        If Not TabControl1.TabPages.Contains(TP_Traderscopio) Then TabControl1.TabPages.Add(TP_Traderscopio)
                    End If

                    If Not BTOptions.FinestraMercato.schedaRiepilogo Then
                        If TabControl1.TabPages.Contains(TP_Scommesse) Then TabControl1.TabPages.Remove(TP_Scommesse)
                    Else
                        If Not TabControl1.TabPages.Contains(TP_Scommesse) Then TabControl1.TabPages.Add(TP_Scommesse)
                    End If

                    If Not BTOptions.FinestraMercato.schedaPending Then
                        If TabControl1.TabPages.Contains(TP_InAttesa) Then TabControl1.TabPages.Remove(TP_InAttesa)
                    Else
                        If Not TabControl1.TabPages.Contains(TP_InAttesa) Then TabControl1.TabPages.Add(TP_InAttesa)
                    End If

                    If Not BTOptions.FinestraMercato.schedaLog Then
                        If TabControl1.TabPages.Contains(TP_LogEventi) Then TabControl1.TabPages.Remove(TP_LogEventi)
                    Else
                        If Not TabControl1.TabPages.Contains(TP_LogEventi) Then TabControl1.TabPages.Add(TP_LogEventi)
                    End If

                    If Not BTOptions.FinestraMercato.schedaPredictor Then
                        If TabControl1.TabPages.Contains(TP_Predictor) Then TabControl1.TabPages.Remove(TP_Predictor)
                    Else
                        ' The predictor tab is added only when risCalcio exists, even if the
                        ' option is on.
                        If Not TabControl1.TabPages.Contains(TP_Predictor) And Not risCalcio Is Nothing Then TabControl1.TabPages.Add(TP_Predictor)
                    End If

                    If Not BTOptions.FinestraMercato.schedaStatistiche Then
                        If TabControl1.TabPages.Contains(TP_Stats) Then TabControl1.TabPages.Remove(TP_Stats)
                    Else
                        ' The stats tab applies only to sport id "1" with at least one H2H entry
                        ' for the event. For sport "1" without H2H data the tab is left as it is,
                        ' and m_cisonoH2H is only ever set to True here.
                        If m_btmercato.idSport = "1" Then
                            Dim h2h As BT_H2HDiEvento = getH2HByEventID(m_btmercato.idEvento)
                            If Not h2h Is Nothing Then
                                If h2h.listah2h.Count > 0 Then
                                    If Not TabControl1.TabPages.Contains(TP_Stats) Then TabControl1.TabPages.Add(TP_Stats)
                                    m_cisonoH2H = True
                                End If
                            End If
                        Else
                            If TabControl1.TabPages.Contains(TP_Stats) Then TabControl1.TabPages.Remove(TP_Stats)
                        End If
                    End If

                    MWO = Nothing
                    AggiornaSelettoreQV()

                    ' The frequency shown depends on modoESA: the stream setting when it is on,
                    ' the NG setting otherwise.
                    If BTOptions.Betfair.modoESA Then
                        StatusUPDATEBOOKFREQUENCY.Text = BTOptions.Betfair.UPDATEBOOKFREQUENCYSTREAM.ToString & " " & My.Resources.RisorseBT.Abbrev_sec

                    Else
                        StatusUPDATEBOOKFREQUENCY.Text = BTOptions.Betfair.UPDATEBOOKFREQUENCYNG.ToString & " " & My.Resources.RisorseBT.Abbrev_sec

                    End If

                End If
                ' The result bar is disabled and unchecked until live results are enabled and the
                ' first results have arrived. Once enabled, its checked state is reloaded from
                ' options only on the two triggering flags; otherwise the user's current toggle is
                ' kept.
                If Not BTOptions.Risultati.RisultatiLiveAttivi Or Not m_prima_ricevuto_risultati Then
                    BarraRisultatoTSMI.Checked = False
                    BarraRisultatoTSMI.Enabled = False
                Else
                    BarraRisultatoTSMI.Enabled = True
                    If daopzioni Or dasetmarketitem Then
                        BarraRisultatoTSMI.Checked = BTOptions.Risultati.BarraRisultato
                    End If
                End If

                ' The formations button is only hidden here. It becomes visible solely through the
                ' sport "1" branch below, when the home lineup has entries.
                If Not BTOptions.Risultati.RisultatiLiveAttivi Then
                    TSBFormazioni.Visible = False
                End If

                ' The time bar needs sport id "1", received results and live results enabled; in
                ' every other case it is forced unchecked and disabled.
                If m_btmercato.idSport = "1" And m_prima_ricevuto_risultati And BTOptions.Risultati.RisultatiLiveAttivi Then
                    BarraTempoTSMI.Enabled = True
                    If daopzioni Or dasetmarketitem Then
                        BarraTempoTSMI.Checked = BTOptions.Risultati.BarraTempi
                    End If
                    If Not risCalcio Is Nothing Then
                        If Not risCalcio.FormazioneH Is Nothing Then
                            TSBFormazioni.Visible = risCalcio.FormazioneH.Count > 0
                        End If
                    End If
                Else
                    BarraTempoTSMI.Checked = False
                    BarraTempoTSMI.Enabled = False
                End If
                ' Shortcuts are re-read only after an options change, because they come only from
                ' BTOptions.
                If daopzioni Then setShortcuts()

                ' For sport id "1" the team labels are repainted and the time bar's events are
                ' reset, so they redraw with the new settings.
                If m_btmercato.idSport = "1" Then
                    lblhome.Invalidate()
                    lblAway.Invalidate()
                    TimeBar1.ResetEventi()
                End If
                ' Layout is recalculated on every call, since the visibility changes above alter
                ' the space the controls take.
                RiposizionaControlliForm()

                If daopzioni Or dasetmarketitem Then
                    ' Ladder sizes and grid stake buttons depend on options, so they are rebuilt
                    ' only on the two triggering flags.
                    FMKT_RidimensionaLadders()
                    AggiornaPulsantiStakeGriglia()
                End If

                ' Race status is written only for sport ids "7" and "4339".
                If m_btmercato.idSport = "7" Or m_btmercato.idSport = "4339" Then
                    ScriviRaceStatus()
                End If

                ' Chart pens and text brushes are recreated on every call, each old one disposed
                ' first. The back and lay text brushes take the ideal contrast color of their
                ' configured background.
                m_penna_grafico_quota_costante?.Dispose()
                m_penna_grafico_quota_crescente?.Dispose()
                m_penna_grafico_quota_decrescente?.Dispose()
                m_penna_grafico_quota_costante = New Pen(BTOptions.Colori.COLOREGRAFICOQUOTACOSTANTE, 3)
                m_penna_grafico_quota_crescente = New Pen(BTOptions.Colori.COLOREGRAFICOQUOTACRESCENTE, 3)
                m_penna_grafico_quota_decrescente = New Pen(BTOptions.Colori.COLOREGRAFICOQUOTADECRESCENTE, 3)
                m_brushtestobanca?.Dispose()
                m_brushtestopunta?.Dispose()
                m_brushfavorita?.Dispose()
                m_brushtestobanca = New SolidBrush(IdealTextColor(BTOptions.Colori.COLORESFONDOBANCA))
                m_brushtestopunta = New SolidBrush(IdealTextColor(BTOptions.Colori.COLORESFONDOPUNTA))
                m_brushfavorita = New SolidBrush(BTOptions.Colori.COLORESELEZFAVORITA)

                ' The embedded Traderscopio control reapplies its own configuration last, after
                ' the form's settings are in place.
                CtlTraderscopio1.AggiornaParametriCFG()
            Catch ex As Exception
                Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End Try
        End If
    End Sub

End Class
