' Partial code of the market form that reacts to events raised by m_btmercato (the market going in
' play, a strategy changing state) and fills the LVCasi list with each runner's matched amounts,
' order counts and profit or loss if that runner wins. All handlers read the shared m_btmercato
' object and the form's own flags, such as m_primavoltaingiocoInQuestaFRM and
' m_PrimaElabBookFatta, to decide what to redraw and when a sound may play. AggiornaCasiSVSP works
' in two passes: it first creates one row per visible runner and then fills those rows by
' position, so the order of the second pass must match the first. The remaining handlers bring the
' form to the front on a click and add the current market to the monitored markets.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports SyriRen.mod_RisultatiBT
Imports SyriRen.modMercatoLayout
Imports ScottPlot

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

#Region "PerEventi"
    ''' <summary>
    ''' Handles the in-play notice. It always swaps the status icon and tooltip and repaints the
    ''' grid. The one-time setup and the sound each depend on their own flags, so the handler can be
    ''' raised more than once without repeating them.
    ''' </summary>
    Private Sub EventoPassaInGioco(ByRef sender As Object, proprio_ora As Boolean) Handles m_btmercato.MKTPassaInGioco
        Try
            TSLINPLAY.Image = My.Resources.RisorseBT._16_inplay
            TSLINPLAY.ToolTipText = My.Resources.RisorseBT.IN_GIOCO
            ' The flag makes the animation button, results panel and layout change run once per
            ' form instance. Later in-play notices only refresh the icon and grid. The animation
            ' button stays hidden for sport ids "7" and "4339".
            If Not m_primavoltaingiocoInQuestaFRM Then
                TSB_Animazione.Visible = m_btmercato.idSport <> "7" AndAlso m_btmercato.idSport <> "4339"
                m_primavoltaingiocoInQuestaFRM = True
                If BTOptions.Risultati.RisultatiLiveAttivi Then
                    ' RappresentaRisultati runs before RiposizionaControlliForm, so the layout is
                    ' recalculated after the results controls exist.
                    RappresentaRisultati()
                    RiposizionaControlliForm()
                End If

            End If
            ' No sound plays until the first book processing has finished, and none plays when
            ' proprio_ora is False.
            If m_PrimaElabBookFatta Then
                If proprio_ora Then
                    ' GiaSuonatoEvento is checked with the event id, tag "G" and 3000, and
                    ' addRegistroSuoni then records the play. If GiaSuonatoEvento reports that the
                    ' sound was already played, the form stays silent, so a repeated notice for
                    ' the same event does not sound again.
                    If Not modMain.GLOB_DisabilitaSuoni AndAlso BTOptions.Suoni.Suono5_marketinplay_MKT AndAlso Not GiaSuonatoEvento(m_btmercato.idEvento, "G", 3000) Then
                        addRegistroSuoni(m_btmercato.idEvento, "G")
                        ' The configured path may hold the placeholders [APPLICATION]\ and
                        ' [PROGRAMDATA]\. They are replaced with the startup path and the shared
                        ' files folder, and the same expansion is used for the existence check and
                        ' for the play call.
                        If System.IO.File.Exists(BTOptions.Suoni.FileWav5.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                            PlayWavAsync(BTOptions.Suoni.FileWav5.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                        End If
                    End If
                End If
            End If
            ' Repaint the grid so its cells reflect the new in-play state.
            griglia.Invalidate()
        Catch ex As Exception
            Dim methodName As String = Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName + "." + Reflection.MethodBase.GetCurrentMethod.Name + "(" + String.Join(",", (From x In System.Reflection.MethodInfo.GetCurrentMethod.GetParameters() Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray()) + ")"
        End Try
    End Sub

    ''' <summary>
    ''' Keeps toolbar slot indice1to5 (1 to 5) in step with that slot's strategy. The colour shows
    ''' play or stop, the tooltip shows the strategy name, and the PLAY/STOP counters are recomputed
    ''' on every notice. An index outside 1 to 5 leaves BTN_strat as Nothing. For the four handled
    ''' reasons the first use of the button then throws, the Catch takes it, and the counters are
    ''' not refreshed.
    ''' </summary>
    Private Sub EventoMKTVariataStrategia(ByRef sender As Object, indice1to5 As Integer, motivo As modStrategie.eventiVariazioneStrategia) Handles m_btmercato.EV_AUTOM_VariataStrategia
        Try
            Dim BTN_strat As ToolStripButton = Nothing
            Select Case indice1to5
                Case 1
                    BTN_strat = TSB_Strat1
                Case 2
                    BTN_strat = TSB_Strat2
                Case 3
                    BTN_strat = TSB_Strat3
                Case 4
                    BTN_strat = TSB_Strat4
                Case 5
                    BTN_strat = TSB_Strat5
            End Select
            If motivo = modStrategie.eventiVariazioneStrategia.caricata Then
                'OK E' notificato il caricamento di una strategia : leggo la strategia: METTI COLORE DI BASE SE STOP, COLORE PLAY SE PLAY
                If m_btmercato.EsecutoriStrategia(indice1to5 - 1).StatoStrategia Then
                    BTN_strat.BackColor = COLORESTRATPLAY
                Else
                    BTN_strat.BackColor = COLORESTRATSTOP
                End If
                BTN_strat.ToolTipText = (CType(sender, clsBTMercato)).EsecutoriStrategia(indice1to5 - 1)(0).nome
                ' A strategy that needs a start selection adds the runner name to its tooltip,
                ' giving "name (runner)". The runner is found from the executor's selection id and
                ' handicap.
                If m_btmercato.EsecutoriStrategia(indice1to5 - 1)(0).StrategiaRichiedeStartDaSelezione Then
                    Dim nome_runner As String = (CType(sender, clsBTMercato).getNomeSelezioneWHDaId(m_btmercato.EsecutoriStrategia(indice1to5 - 1)(0).ESEC_StartSelectionId, m_btmercato.EsecutoriStrategia(indice1to5 - 1)(0).ESEC_StartSelectionHandicap))
                    BTN_strat.ToolTipText &= " (" & nome_runner & ")"
                End If
                ' The stored-values list is rebuilt on load, start and cancel, but not on stop.
                CompilaLVStoredValues()
            ElseIf motivo = modStrategie.eventiVariazioneStrategia.avviata Then
                CompilaLVStoredValues()
                BTN_strat.BackColor = COLORESTRATPLAY
            ElseIf motivo = modStrategie.eventiVariazioneStrategia.arrestata Then
                BTN_strat.BackColor = COLORESTRATSTOP
            ElseIf motivo = modStrategie.eventiVariazioneStrategia.annullata Then
                ' Cancelling returns the slot to the theme background and a generic tooltip such
                ' as "[Strategia 3]", built from the localized word and the slot number.
                BTN_strat.BackColor = temaSelezionato.genericBG
                CompilaLVStoredValues()
                BTN_strat.ToolTipText = "[" & My.Resources.RisorseBT.Strategia & " " & indice1to5.ToString & "]"
            End If
            ' The counter labels show only when their count is above zero. The same counts fill
            ' the formatted tooltips.
            setButtonsStrategieImmediate()
            TSL_STRATPLAY.Text = m_btmercato.contastrategiePLAY.ToString
            TSL_STRATPLAY.Visible = m_btmercato.contastrategiePLAY > 0
            TSL_STRATPLAY.ToolTipText = String.Format(My.Resources.RisorseBT.Strategie_Mercato_PLAY, m_btmercato.contastrategiePLAY.ToString)
            TSL_STRATSTOP.Text = m_btmercato.contastrategieSTOP.ToString
            TSL_STRATSTOP.Visible = m_btmercato.contastrategieSTOP > 0
            TSL_STRATSTOP.ToolTipText = String.Format(My.Resources.RisorseBT.Strategie_Mercato_STOP, m_btmercato.contastrategieSTOP.ToString)
        Catch ex As Exception
            Dim methodName As String = Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName + "." + Reflection.MethodBase.GetCurrentMethod.Name + "(" + String.Join(",", (From x In System.Reflection.MethodInfo.GetCurrentMethod.GetParameters() Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray()) + ")"
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Public resync of all five strategy button colours from the current executors, for use
    ''' outside the change events. It does nothing when no market is attached. A slot whose first
    ''' executor entry is Nothing shows the theme background.
    ''' </summary>
    Public Sub verificaSeHoStrategia()
        Try
            If m_btmercato Is Nothing Then Exit Sub
            For indice As Integer = 1 To 5
                Dim BTN_strat As ToolStripButton = Nothing
                Select Case indice
                    Case 1
                        BTN_strat = TSB_Strat1
                    Case 2
                        BTN_strat = TSB_Strat2
                    Case 3
                        BTN_strat = TSB_Strat3
                    Case 4
                        BTN_strat = TSB_Strat4
                    Case 5
                        BTN_strat = TSB_Strat5
                End Select
                ' Presence is judged on element (0) of the slot. This is the same entry the change
                ' handler reads for the name and the start selection.
                If m_btmercato.EsecutoriStrategia(indice - 1)(0) IsNot Nothing Then
                    If m_btmercato.EsecutoriStrategia(indice - 1).StatoStrategia Then
                        BTN_strat.BackColor = COLORESTRATPLAY
                    Else
                        BTN_strat.BackColor = COLORESTRATSTOP
                    End If
                Else
                    BTN_strat.BackColor = temaSelezionato.genericBG
                End If
            Next
        Catch ex As Exception
            Dim methodName As String = Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName + "." + Reflection.MethodBase.GetCurrentMethod.Name + "(" + String.Join(",", (From x In System.Reflection.MethodInfo.GetCurrentMethod.GetParameters() Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray()) + ")"
        End Try
    End Sub

    ''' <summary>
    ''' Fills LVCasi with one row per non-hidden runner. When ricrea is True, or the list is empty,
    ''' the rows are rebuilt; otherwise the existing rows are updated in place. Runners are 1-based
    ''' in BTRunner, zero-based in btMarketcatalogue.runners (i - 1), and reach btMarketbook.runners
    ''' through idB0SuMarketBook.
    ''' </summary>
    Private Sub AggiornaCasiSVSP(ricrea As Boolean)
        Try
            Dim nascondiRisImposs As Boolean
            ' The checkbox is read once, so both passes use the same hide setting during a call.
            nascondiRisImposs = chkNascondiRisImposs.Checked
            ' Rebuilding resets the headers of columns 8 and 9 to gross and net "if it wins" and
            ' clears every row.
            If ricrea Then
                LVCasi.Columns(8).Text = My.Resources.RisorseBT.Lordo_Se_Vince
                LVCasi.Columns(9).Text = My.Resources.RisorseBT.Netto_Se_Vince
            End If

            Dim prossimo_win As Boolean
            ' Rows are created only here. Without ricrea, a change in the set of visible runners
            ' is not picked up, and the second pass keeps writing into the existing rows by
            ' position.
            If LVCasi.Items.Count = 0 Or ricrea Then
                If ricrea Then
                    LVCasi.Items.Clear()
                End If

                ' Declared with upper bound m_numero_runners, so index 0 is unused and runner i
                ' uses slot i.
                Dim impossibili(m_numero_runners) As Boolean
                For i = 1 To m_numero_runners
                    ' Impossibility is worked out only when both the hide checkbox and the
                    ' impossible-results option are on, and only for runners not yet settled as
                    ' LOSER, PLACED or WINNER. In every other case the slot stays False and the
                    ' row is shown.
                    If nascondiRisImposs AndAlso BTOptions.Risultati.RisultatiImpossibili AndAlso
                        m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status <> RunnerStatus.LOSER AndAlso
                        m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status <> RunnerStatus.PLACED AndAlso
                        m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status <> RunnerStatus.WINNER Then
                        ' Sport id "1" with a football score uses the football check, and "2" with
                        ' a tennis score uses the tennis check, each only for market types listed
                        ' in mercati_ris_impossibili. Every other case treats only REMOVED runners
                        ' as impossible.
                        If FRMMKT_idsport = "1" AndAlso risCalcio IsNot Nothing Then
                            If mercati_ris_impossibili.Contains(m_MarketType) Then
                                impossibili(i) = mod_RisultatiBT.ERisultatoImpossibile(m_btmercato.idEvento, m_btmercato.btMarketcatalogue.runners(i - 1).runnerName, m_MarketType, i)
                            End If
                        ElseIf FRMMKT_idsport = "2" AndAlso risTB IsNot Nothing Then
                            If mercati_ris_impossibili.Contains(m_MarketType) Then
                                impossibili(i) = modBFTennisScores.ErisultatoTennisImpossibile(risTB, m_MarketType, i, m_numero_runners)
                            End If
                        Else
                            impossibili(i) = (m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.REMOVED)
                        End If
                    End If

                    ' HIDDEN runners never get a row. The others get one unless they are
                    ' impossible while the hide setting is on.
                    If (nascondiRisImposs = False Or Not impossibili(i)) AndAlso m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status <> RunnerStatus.HIDDEN Then
                        Dim l As ListViewItem = LVCasi.Items.Add(m_btmercato.BTRunner(i).selectionNameWH)
                        If m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.REMOVED Then
                            l.ForeColor = temaSelezionato.genericDisabledFG
                        End If
                        ' The Tag keeps the 1-based runner index. Turning off
                        ' UseItemStyleForSubItems lets each cell keep its own colours.
                        l.Tag = i
                        l.UseItemStyleForSubItems = False
                        ' Nine sub items follow the name, so each row has cells 0 to 9. Cells 1
                        ' and 2 hold the back average price and stake, 3 and 4 the lay average
                        ' price and stake, 5 to 7 the order counts, and 8 and 9 the gross and net
                        ' result if the runner wins.
                        l.SubItems.Add("") 'Punta
                        l.SubItems.Add("")
                        l.SubItems.Add("") 'banca
                        l.SubItems.Add("")
                        l.SubItems.Add("") 'n non acc
                        l.SubItems.Add("") 'n parzialmente
                        l.SubItems.Add("") 'n acc
                        l.SubItems.Add("") 'casi se vince
                        l.SubItems.Add("")
                    End If
                Next
            End If

            ' jj counts the rows this pass shows, and row jj - 1 is taken to belong to runner i.
            ' The pass relies on the rows having been created in the same runner order with the
            ' same selection.
            Dim jj As Integer
            jj = 0
            For i = 1 To m_numero_runners
                If m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status <> RunnerStatus.HIDDEN Then
                    Dim impossibile As Boolean
                    impossibile = False
                    prossimo_win = False
                    ' For unsettled runners this pass also works out prossimo_win. It computes
                    ' impossibility whenever the option is on, whatever the checkbox says, so with
                    ' the checkbox off an impossible runner is still shown and tagged "I".
                    If (Not (m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.LOSER)) And
                        (Not (m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.PLACED)) And
                        (Not (m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.WINNER)) Then
                        If BTOptions.Risultati.RisultatiImpossibili Then
                            If FRMMKT_idsport = "1" AndAlso risCalcio IsNot Nothing Then
                                If mercati_ris_impossibili.Contains(m_MarketType) Then
                                    impossibile = mod_RisultatiBT.ERisultatoImpossibile(m_btmercato.idEvento, m_btmercato.btMarketcatalogue.runners(i - 1).runnerName, m_MarketType, i)
                                    ' prossimo_win is computed from the current home and away
                                    ' goals in risCalcio together with the runner name.
                                    prossimo_win = mod_RisultatiBT.ERisultatoProssimo(risCalcio.GoalAtt_H, risCalcio.GoalAtt_A, m_btmercato.btMarketcatalogue.runners(i - 1).runnerName, m_MarketType)
                                End If
                            ElseIf FRMMKT_idsport = "2" AndAlso risTB IsNot Nothing Then
                                If mercati_ris_impossibili.Contains(m_MarketType) Then
                                    impossibile = modBFTennisScores.ErisultatoTennisImpossibile(risTB, m_MarketType, i, m_numero_runners)
                                End If
                            Else
                                impossibile = (m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.REMOVED)
                            End If
                        End If
                    End If

                    ' Same as "not hiding, or not impossible", the test that decides which runners
                    ' get a row.
                    If (nascondiRisImposs = False) Or (nascondiRisImposs = True And impossibile = False) Then
                        jj = jj + 1
                        Dim l As ListViewItem = LVCasi.Items(jj - 1)
                        If m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.REMOVED Then
                            l.SubItems(0).Tag = "R"
                        ElseIf impossibile Then
                            l.SubItems(0).Tag = "I"
                        ElseIf prossimo_win Then
                            l.SubItems(0).Tag = "P"
                        ElseIf m_risultatoCalcio = m_btmercato.btMarketcatalogue.runners(i - 1).runnerName Then
                            l.SubItems(0).Tag = "A"
                        ElseIf m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.WINNER Then
                            l.SubItems(0).Tag = "W"
                        ElseIf m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.PLACED Then
                            l.SubItems(0).Tag = "PL"
                        ElseIf m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.LOSER Then
                            l.SubItems(0).Tag = "L"
                        Else
                            modMain.SetLVSubItem(l.SubItems(0), m_btmercato.BTRunner(i).selectionNameWH, temaSelezionato.listvwSfondo, Nothing, False)
                        End If
                        ' The average price is the stake-weighted mean. For example, 10 backed at
                        ' 2.0 and 30 at 3.0 give ExecBStakeXAvgP 110 over a total of 40, which is
                        ' 2.75. The > 0 guard avoids dividing by zero, and when nothing is matched
                        ' these cells are not written at all.
                        If m_btmercato.BTRunner(i).ImportoTotaleOrdiniBExec > 0 Then
                            Dim sfondo = BTOptions.Colori.COLORESFONDOPUNTA
                            modMain.SetLVSubItem(l.SubItems(2), m_btmercato.BTRunner(i).ImportoTotaleOrdiniBExec.ToString("C2", modMain.BTNUMBERFORMAT), sfondo, modMain.IdealTextColor(sfondo), False)
                            modMain.SetLVSubItem(l.SubItems(1), (m_btmercato.BTRunner(i).ExecBStakeXAvgP / m_btmercato.BTRunner(i).ImportoTotaleOrdiniBExec).ToString("#0.00", modMain.BTNUMBERFORMAT), sfondo, modMain.IdealTextColor(sfondo), False)
                        End If
                        ' The same calculation for lay bets, using the lay colour, fills cells 3
                        ' and 4.
                        If m_btmercato.BTRunner(i).ImportoTotaleOrdiniLExec > 0 Then
                            Dim sfondo = BTOptions.Colori.COLORESFONDOBANCA
                            modMain.SetLVSubItem(l.SubItems(4), m_btmercato.BTRunner(i).ImportoTotaleOrdiniLExec.ToString("C2", modMain.BTNUMBERFORMAT), sfondo, modMain.IdealTextColor(sfondo), False)
                            modMain.SetLVSubItem(l.SubItems(3), (m_btmercato.BTRunner(i).ExecLStakeXAvgP / m_btmercato.BTRunner(i).ImportoTotaleOrdiniLExec).ToString("#0.00", modMain.BTNUMBERFORMAT), sfondo, modMain.IdealTextColor(sfondo), False)
                        End If
                        ' The last argument is True only when the count is positive, for
                        ' unmatched, partly matched and fully matched orders alike.
                        modMain.SetLVSubItem(l.SubItems(5), m_btmercato.BTRunner(i).NroScNonAbbinate.ToString, temaSelezionato.listvwlighterBG, Nothing, m_btmercato.BTRunner(i).NroScNonAbbinate > 0)
                        modMain.SetLVSubItem(l.SubItems(6), m_btmercato.BTRunner(i).NroScAbbinateParzialmente.ToString, temaSelezionato.listvwlighterBG, Nothing, m_btmercato.BTRunner(i).NroScAbbinateParzialmente > 0)
                        modMain.SetLVSubItem(l.SubItems(7), m_btmercato.BTRunner(i).NroScAbbinateTotalmente.ToString, temaSelezionato.listvwlighterBG, Nothing, m_btmercato.BTRunner(i).NroScAbbinateTotalmente > 0)

                        ' Double-line Asian handicap markets show only a label in cell 8. No
                        ' profit figure is computed for them.
                        If m_btmercato.btMarketcatalogue.description.bettingType <> "ASIAN_HANDICAP_DOUBLE_LINE" Then
                            ' Once the final P/L has been read, cell 8 shows the closed gross P/L,
                            ' but only for runners with matched money. Cell 9 is cleared in this
                            ' case.
                            If m_btmercato.LettiPLFinali Then
                                If m_btmercato.BTRunner(i).ImportoTotaleOrdiniBExec + m_btmercato.BTRunner(i).ImportoTotaleOrdiniLExec > 0 Then
                                    Dim p As Decimal = m_btmercato.BTRunner(i).MKT_Chiuso_PL_Lordo
                                    modMain.SetLVSubItem(l.SubItems(8), p.ToString("C2", modMain.BTNUMBERFORMAT), Nothing, modMain.getColorFromDecimal(p, False), True)
                                Else
                                    modMain.SetLVSubItem(l.SubItems(8), "", Nothing, Nothing, False)
                                End If
                                modMain.SetLVSubItem(l.SubItems(9), "", Nothing, Nothing, False)
                            Else
                                ' With a single winner, the net figure applies
                                ' MoltiplicatoreCommissioni only to a positive result. For
                                ' example, with a multiplier of 0.95, 50.00 shows a net of 47.50,
                                ' while -20.00 stays -20.00.
                                If m_btmercato.btMarketbook.numberOfWinners = 1 Then
                                    Dim p As Decimal = m_btmercato.BTRunner(i).PLSeVince
                                    Dim c = modMain.getColorFromDecimal(p, False)
                                    modMain.SetLVSubItem(l.SubItems(8), p.ToString("C2", modMain.BTNUMBERFORMAT), Nothing, c, True)
                                    If p > 0 Then
                                        modMain.SetLVSubItem(l.SubItems(9), (p * m_btmercato.MoltiplicatoreCommissioni).ToString("C2", modMain.BTNUMBERFORMAT), Nothing, c, True)
                                    Else
                                        modMain.SetLVSubItem(l.SubItems(9), (p).ToString("C2", modMain.BTNUMBERFORMAT), Nothing, c, True)
                                    End If
                                Else
                                    ' With several winners, the result depends on the other
                                    ' winners, so a range is shown. When the bounds differ, cells
                                    ' 8 and 9 show "max / min" in the neutral colour given for 0;
                                    ' when they are equal, one value is shown in its own colour.
                                    Dim massimovince As Decimal = m_btmercato.BTRunner(i).PLSeVince
                                    Dim minimovince As Decimal = m_btmercato.BTRunner(i).PLSeVinceMin
                                    If massimovince <> minimovince Then
                                        modMain.SetLVSubItem(l.SubItems(8), massimovince.ToString("C2", modMain.BTNUMBERFORMAT) & " / " & minimovince.ToString("C2", modMain.BTNUMBERFORMAT), Nothing, modMain.getColorFromDecimal(0, False), True)
                                    Else
                                        modMain.SetLVSubItem(l.SubItems(8), massimovince.ToString("C2", modMain.BTNUMBERFORMAT), Nothing, modMain.getColorFromDecimal(massimovince, False), True)
                                    End If
                                    ' Each bound is reduced for commission only when it is
                                    ' positive. For example, at 0.95 a max of 30 and a min of -10
                                    ' become "28.50 / -10.00".
                                    If massimovince > 0 Then
                                        massimovince = massimovince * m_btmercato.MoltiplicatoreCommissioni
                                    End If
                                    If minimovince > 0 Then
                                        minimovince = minimovince * m_btmercato.MoltiplicatoreCommissioni
                                    End If
                                    If massimovince <> minimovince Then
                                        modMain.SetLVSubItem(l.SubItems(9), massimovince.ToString("C2", modMain.BTNUMBERFORMAT) & " / " & minimovince.ToString("C2", modMain.BTNUMBERFORMAT), Nothing, modMain.getColorFromDecimal(0, False), True)
                                    Else
                                        modMain.SetLVSubItem(l.SubItems(9), massimovince.ToString("C2", modMain.BTNUMBERFORMAT), Nothing, modMain.getColorFromDecimal(massimovince, False), True)
                                    End If
                                End If
                            End If
                        Else
                            modMain.SetLVSubItem(l.SubItems(8), "ASIAN HANDICAP", Nothing, Nothing, False)
                        End If
                        l = Nothing
                    End If
                End If
            Next
            ' Repaint the list so the new Tags and cell colours are drawn.
            LVCasi.Invalidate()
        Catch ex As Exception
            Dim methodName As String = Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName + "." + Reflection.MethodBase.GetCurrentMethod.Name + "(" + String.Join(",", (From x In System.Reflection.MethodInfo.GetCurrentMethod.GetParameters() Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray()) + ")"
        End Try
    End Sub

    ''' <summary>
    ''' Clicking any of the listed areas brings this form to the front, gives it focus and redraws
    ''' each ladder in listaladders, so the ladders are current when the form becomes active.
    ''' </summary>
    Private Sub PortamiInPrimoPiano(sender As Object, e As EventArgs) Handles lblTempoTrascorso.Click, StatusStrip1.Click, TimeBar1.Click, TP_Ladder.Click, TP_Griglia.Click, griglia.Click, TP_Scommesse.Click, TP_LogEventi.Click, lvLog.Click, ToolStrip1.Click, TP_Predictor.Click, TP_EqPrices.Click, lblPercPunta.Click, lblPercBanca.Click, lblInfo.Click, TableLayoutPanel_Ladders.Click, ToolStrip_VM.Click, Me.Click
        Try
            Me.BringToFront()
            Me.Focus()
            For Each l In listaladders
                l.AggiornaLadder()
            Next
        Catch ex As Exception
            Dim methodName As String = Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName + "." + Reflection.MethodBase.GetCurrentMethod.Name + "(" + String.Join(",", (From x In System.Reflection.MethodInfo.GetCurrentMethod.GetParameters() Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray()) + ")"
        End Try

    End Sub


    ''' <summary>
    ''' Builds a one-item list with this form's event and market ids, event and market names, and
    ''' sport. It passes the list to modMonitorati.AddMarketsToMonitor with both flags set to False.
    ''' </summary>
    Private Sub TSAddMonitorMercati_Click(sender As Object, e As EventArgs) Handles TSB_AddMonitorMercati.Click
        Try
            Dim mercatiDaMonitorare As New List(Of modMain.clSimpleMarketIDS)
            Dim mercatoDaMonitorare As New modMain.clSimpleMarketIDS
            mercatoDaMonitorare.idevento = FRMMKT_idevento
            mercatoDaMonitorare.idmercato = FRMMKT_idMercato
            mercatoDaMonitorare.descr_evento = m_btmercato.btMarketcatalogue.[event].name
            mercatoDaMonitorare.descr_mercato = m_btmercato.btMarketcatalogue.marketName
            mercatoDaMonitorare.idSport = m_btmercato.idSport
            mercatiDaMonitorare.Add(mercatoDaMonitorare)
            If mercatiDaMonitorare.Count > 0 Then
                modMonitorati.AddMarketsToMonitor(Me, mercatiDaMonitorare, False, False)
            End If

        Catch ex As Exception
            Dim methodName As String = Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName + "." + Reflection.MethodBase.GetCurrentMethod.Name + "(" + String.Join(",", (From x In System.Reflection.MethodInfo.GetCurrentMethod.GetParameters() Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray()) + ")"
        End Try
    End Sub


End Class
