' Refreshes one row of the market monitor list each time a monitored market object reports that
' its book has been processed. The handler first finds the row, either by the market's stored
' index or, while a removal is running or indices are stale, by searching for the market id tag.
' It can then auto-remove a closed market: it stops that market's strategies, detaches every event
' handler, deletes the row and reindexes the rest. Otherwise it rewrites the visible columns from
' the market's current data: strategy state, in-play, status, book percentages, volume, P/L,
' cashout, bet counts, timestamps and user formulas. Each COLONNA* value holds a column position,
' and -1 means the column is hidden, so its update is skipped.
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Text.Json
Imports SyriRen.modMain
Imports MailKit.Net.Smtp
Imports MimeKit


Partial Public Class frmMonitorMercati
    Inherits Form

    ''' <summary>
    ''' User-defined formulas for the three formula columns, each with a target column (1 to 3) and
    ''' a market type filter; it must hold a list whenever a formula column is shown, because a For
    ''' Each over Nothing throws and only the Catch below would handle it.
    ''' </summary>
    Private m_formule As List(Of cl_FormulaMonitor)


    ''' <summary>
    ''' Runs once per book cycle of a market; sender is cast to clsBTMercato, and anything else
    ''' makes CType throw, which the Catch logs.
    ''' </summary>
    Private Sub EventoElaboratoBookMercato(ByRef sender As Object)
        ' True only once this call has set m_eliminazioneincorso, so the Catch clears that flag
        ' only when this call owns it.
        Dim eliminando As Boolean
        Try
            Dim mercato As clsBTMercato = CType(sender, clsBTMercato)
            ' Also leaves when the list is empty, so the index lookup below never runs against an
            ' empty ListView.
            If Not mercato.monitor OrElse lvmonitor.Items.Count = 0 Then Exit Sub 'poichè asincrono potrebbe essere elaborato dopo che ci sono stati overflow dei mercati e logicamente il mercato in questione non è più monitorato e viene eliminato dalla listview
            Dim idmkt As String = mercato.btMarketcatalogue.marketId
            Dim lvi As ListViewItem
            ' Or evaluates both sides here, which is harmless because both are plain flags; either
            ' one makes the stored index unreliable.
            If (m_eliminazioneincorso Or Not m_indiciaggiornati) Then
                ' A tag search is slower but survives shifted positions; a Nothing result skips
                ' every update below.
                lvi = GetLVItembyTag(lvmonitor, idmkt)
                'non aggiorno gli indici per evitare "race condition" con gli eventi che arrivano in contemporanea 
                'i suddetti saranno aggiornati nel ciclo apri
            Else
                ' Relies on indiceMonitor matching the row position; an out-of-range index throws
                ' and is only logged.
                lvi = lvmonitor.Items(mercato.indiceMonitor)
            End If
            If Not lvi Is Nothing Then
                'Eliminazione automatica
                If BTOptions.Trading.AutoDelMonitorClosed Then
                    With mercato
                        If .btMarketbook.status = MarketStatus.CLOSED Then
                            ' Removes the market only when the executed back and lay totals of the
                            ' first runner entry add up to zero, unless the only-no-bets option is
                            ' off; for example, 10 executed on back with the option on keeps the
                            ' row.
                            If ((.BTRunner(0).ImportoTotaleOrdiniBExec + .BTRunner(0).ImportoTotaleOrdiniLExec = 0) Or Not BTOptions.Trading.AudoDelMonitorClosedOnlyNoBets) Then
                                ' Waits AutoDelMonitorClosedMin minutes after closing: with 5
                                ' minutes and a close at 10:00, an event at 10:04 keeps the row
                                ' and one at 10:05 removes it.
                                If (Now - .MKT_datachiusura).TotalMinutes >= BTOptions.Trading.AutoDelMonitorClosedMin Then
                                    Dim idstratt As String = ""
                                    Dim tags As List(Of String) = New List(Of String)
                                    If Not .STRTG_CoinvoltoInStratAltriMKT(idstratt, tags) Then
                                        'non è coinvolto in alcuna strategia negli altri mercati
                                        'arresto le eventuali strategie
                                        m_eliminazioneincorso = True
                                        ' Both flags are set before teardown, so events arriving
                                        ' meanwhile use the tag search instead of indices that are
                                        ' about to shift.
                                        eliminando = True
                                        ' Each strategy executor is stopped and its strategy
                                        ' cleared before the market stops being monitored.
                                        For Each stratx As clsEsecutoreStrat In .EsecutoriStrategia
                                            stratx.StatoStrategia = False
                                            stratx.Strategia(False) = Nothing
                                        Next
                                        'tolgo di mezzo con segnalazioni pendenti
                                        .monitor = False
                                        ' Every subscription of the form to this market is dropped
                                        ' here; an event newly subscribed to the market also needs
                                        ' a matching RemoveHandler here, otherwise its handler
                                        ' keeps running for a market that has no row.
                                        RemoveHandler .EV_AUTOM_VariataStrategia, AddressOf EventoVariataStrategiaMercato
                                        RemoveHandler .ElaboratoBook, AddressOf EventoElaboratoBookMercato
                                        RemoveHandler .EV_AUTOM_Log, AddressOf EventoLogStrategia
                                        RemoveHandler .OrdineCompletamenteAbbinato, AddressOf EventoOrdineComplAbb
                                        RemoveHandler .OrdineParzialmenteAbbinato, AddressOf EventoOrdineParzlAbb
                                        RemoveHandler .DivieneAperto, AddressOf EventoMercatoDivieneAperto
                                        RemoveHandler .DivieneSospeso, AddressOf EventoMercatoDivieneSospeso
                                        RemoveHandler .DivieneChiuso, AddressOf EventoMercatoDivieneChiuso
                                        RemoveHandler .MKTPassaInGioco, AddressOf EventoMercatoPassaInGioco
                                        RemoveHandler .EV_AUTOM_CambiatoRunnersSpecificiStrategia, AddressOf EventoCambiatoRunnersSpecificiStrategia
                                        RemoveHandler .EventoSuonoStaPerIniziare, AddressOf EventoSuonoStaPerIniziare
                                        RemoveHandler .EventoSuonoGoalSegnatoCalcio, AddressOf EventoSuonoGoalSegnatoCalcio
                                        RemoveHandler .EventoSuonoGoalAnnullatoCalcio, AddressOf EventoSuonoGoalAnnullatoCalcio
                                        RemoveHandler .EventoCambiateScommesseMercato, AddressOf EventoCambiateScommesseMercato
                                        RemoveHandler .RaceStatusChanged, AddressOf EventoRaceStatusChanged
                                        RemoveHandler .cambiatoStatoWL, AddressOf EventoCambiatoStatoWL
                                        RemoveHandler .RaceTimerTick, AddressOf EventoRaceTimerTick
                                        ' Order matters: the row goes first, then its strategy log
                                        ' window closes, then AggiornaIndiciMercati renumbers the
                                        ' remaining rows, and only after that is the removal flag
                                        ' cleared.
                                        lvmonitor.Items.Remove(lvi)
                                        ChiudiFrmLogStrategia(.idMercato)
                                        AggiornaIndiciMercati()
                                        m_eliminazioneincorso = False
                                        m_prenotati_totali = True
                                        ' Exit skips all column updates, since the row no longer
                                        ' exists.
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End With
                End If

                ' The slot is 1-based and 0 means no strategy is being shown; slot 3 reads
                ' EsecutoriStrategia(2).
                If m_currentStrategySlot > 0 Then 'displayto strategy
                    'sono nella situazione di visualizzare i risultati di una strategia
                    Dim estrat As clsEsecutoreStrat = mercato.EsecutoriStrategia(m_currentStrategySlot - 1)
                    ' An empty slot blanks the strategy name, state and log columns and clears the
                    ' name column tag.
                    If estrat.Strategia(False) Is Nothing Then
                        If COLONNASTRAT > -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNASTRAT), "", Nothing, Nothing, [in_grassetto]:=False)
                            lvi.SubItems(COLONNASTRAT).Tag = ""
                        End If
                        If COLONNASTATOSTRAT > -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNASTATOSTRAT), "", Nothing, Nothing, [in_grassetto]:=False)
                        End If
                        If COLONNALOGSTRAT > -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNALOGSTRAT), "", Nothing, Nothing, [in_grassetto]:=False)
                        End If
                    Else
                        'riconfermare
                        If estrat.StatoStrategia Then
                            ' The state column shows PLAY in green or STOP in red, while the name
                            ' column's Tag stores the same word so other code can read the state
                            ' without parsing colours.
                            If COLONNASTATOSTRAT > -1 Then
                                SetLVSubItem(lvi.SubItems(COLONNASTATOSTRAT), "PLAY", Nothing, temaSelezionato.testoLVverde, [in_grassetto]:=False)
                            End If
                            If COLONNASTRAT > -1 Then
                                lvi.SubItems(COLONNASTRAT).Tag = "PLAY"
                            End If
                        Else
                            If COLONNASTATOSTRAT > -1 Then
                                SetLVSubItem(lvi.SubItems(COLONNASTATOSTRAT), "STOP", Nothing, temaSelezionato.testoLVrosso, [in_grassetto]:=False)
                            End If
                            If COLONNASTRAT > -1 Then
                                lvi.SubItems(COLONNASTRAT).Tag = "STOP"
                            End If
                        End If
                        If COLONNASTRAT > -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNASTRAT), estrat.Strategia(False)?.nome, Nothing, Nothing, [in_grassetto]:=False)
                        End If
                        If COLONNALOGSTRAT > -1 Then
                            ' Shows the description of the most recent log entry of this strategy.
                            SetLVSubItem(lvi.SubItems(COLONNALOGSTRAT), estrat.logStrategia.Last.decrizione, Nothing, Nothing, [in_grassetto]:=False)
                        End If
                    End If
                End If

                ' Book-driven columns need btMarketbook; while it is Nothing, only the strategy
                ' and formula columns change.
                If Not mercato.btMarketbook Is Nothing Then 'i dati sono disponibili
                    'inplay x
                    If COLONNAINPLAY > -1 Then
                        ' Three cases: markets that will never go in play get a grey cell, in-play
                        ' markets get cyan on blue, and the rest get the theme colours.
                        If mercato.btMarketcatalogue.description.turnInPlayEnabled Then
                            If mercato.btMarketbook.inplay Then
                                SetLVSubItem(lvi.SubItems(COLONNAINPLAY), My.Resources.RisorseBT.SI, Color.Cyan, Color.Blue, [in_grassetto]:=False)
                            Else
                                SetLVSubItem(lvi.SubItems(COLONNAINPLAY), My.Resources.RisorseBT.NO, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=False)
                            End If
                        Else
                            SetLVSubItem(lvi.SubItems(COLONNAINPLAY), My.Resources.RisorseBT.Non_Sarà_in_gioco, Color.LightGray, Color.Black, [in_grassetto]:=False)
                        End If
                    End If
                    'fine x c inplay

                    'stato x
                    If COLONNASTATO > -1 Then
                        Dim strstato As String
                        Dim colore_sfondo As Color
                        With mercato
                            ' Closed and suspended states use the colours from the options; open
                            ' uses the theme background.
                            Select Case .btMarketbook.status
                                Case MarketStatus.CLOSED
                                    colore_sfondo = BTOptions.Colori.COLOREMERCATOCHIUSO
                                    strstato = My.Resources.RisorseBT.STATO_MERCATO_CHIUSO
                                Case MarketStatus.SUSPENDED
                                    colore_sfondo = BTOptions.Colori.COLOREMERCATOSOSPESO
                                    strstato = My.Resources.RisorseBT.STATO_MERCATO_SOSPESO
                                Case MarketStatus.OPEN
                                    colore_sfondo = temaSelezionato.listvwSfondo
                                    strstato = My.Resources.RisorseBT.STATO_MERCATO_APERTO
                                Case Else
                                    colore_sfondo = temaSelezionato.listvwSfondo
                                    ' An unlisted status is shown as the enum's integer value,
                                    ' converted to the String strstato.
                                    strstato = CInt(.btMarketbook.status)
                            End Select

                        End With
                        ' The text colour is picked by IdealTextColor from the chosen background,
                        ' so it changes together with the status colour.
                        SetLVSubItem(lvi.SubItems(COLONNASTATO), strstato, colore_sfondo, IdealTextColor(colore_sfondo), [in_grassetto]:=False)
                    End If
                    'fine stato x

                    'Nota monitor
                    If COLONNANOTA > -1 Then
                        SetLVSubItem(lvi.SubItems(COLONNANOTA), mercato.NotaMonitor, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=False)
                    End If

                    'percentualepunta x
                    If COLONNAPERCPUNTA > -1 Then
                        ' -1 marks a percentage that is not available; otherwise the fraction is
                        ' shown times 100 with one decimal, so 1.025 becomes 102.5% with the
                        ' current culture's separator.
                        If mercato.MKT_PercentualePunta = -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNAPERCPUNTA), My.Resources.RisorseBT.Non_Disp_Abbr, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=False)
                        Else
                            SetLVSubItem(lvi.SubItems(COLONNAPERCPUNTA), FormatNumber(mercato.MKT_PercentualePunta * 100, 1) & "%", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=False)
                        End If
                    End If
                    'fine percentuale punta

                    'percentualebanca x
                    If COLONNAPERCBANCA > -1 Then
                        If mercato.MKT_PercentualeBanca = -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNAPERCBANCA), My.Resources.RisorseBT.Non_Disp_Abbr, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=False)
                        Else
                            SetLVSubItem(lvi.SubItems(COLONNAPERCBANCA), FormatNumber(mercato.MKT_PercentualeBanca * 100, 1) & "%", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=False)
                        End If
                    End If
                    'fine percentuale banca

                    'volumix c
                    If COLONNAVOLUMI > -1 Then
                        ' Total matched is shown as currency without decimals; it turns yellow on
                        ' black only while MKT_EvidenziaTotalMatched and m_blinkcolonnavolumi are
                        ' both true, and IIf evaluates both colour choices every time.
                        SetLVSubItem(lvi.SubItems(COLONNAVOLUMI), mercato.MKT_totalmatched.ToString("C0", BTNUMBERFORMAT), IIf(mercato.MKT_EvidenziaTotalMatched And m_blinkcolonnavolumi, Color.Yellow, temaSelezionato.listvwSfondo), IIf(mercato.MKT_EvidenziaTotalMatched And m_blinkcolonnavolumi, Color.Black, temaSelezionato.listviewTesto), [in_grassetto]:=False)
                    End If

                    'delay x c
                    If COLONNADELAY > -1 Then
                        SetLVSubItem(lvi.SubItems(COLONNADELAY), mercato.btMarketbook.betDelay.ToString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=False)
                    End If
                    'c minpl
                    '************
                    'AGGIUNTA GESTIONE PL LORDO E NETTO
                    If mercato.MKT_TotMyBetsMatched > 0 Then
                        With mercato
                            ' On a closed market the min and max P/L cells are blanked and the P/L
                            ' column shows the final result instead.
                            If mercato.btMarketbook.status = MarketStatus.CLOSED Then 'SISTEMA PL O PL LORDO?
                                'SISTEMA
                                'SE FINITO E LETTO PL FINALE ALLORA TOTALMATHED IRRILEVANTE NON DEVO CALCOLARE!: vedi evento letti globale
                                'ALTRIMENTI CALCOLO SE VI SONO SCOMMESSE MATCHED SE Pl=? perchè ..
                                If COLONNAMINPL > -1 Then SetLVSubItem(lvi.SubItems(COLONNAMINPL), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=True)
                                If COLONNAMAXPL > -1 Then SetLVSubItem(lvi.SubItems(COLONNAMAXPL), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=True)
                                ' A Tag of "x" locks the P/L cell: once the final value or the
                                ' failure mark is written, later events leave it alone.
                                If COLONNAPL > -1 AndAlso lvi.SubItems(COLONNAPL).Tag <> "x" Then '*****Per evitare di ciclare pl = ...  xchè fail
                                    If .LettiPLFinali Then
                                        If mercato.MKT_TotMyBetsMatched > 0 Then
                                            ' The net figure applies the commission multiplier
                                            ' only to positive gross results; for example, gross
                                            ' 10 with a multiplier of 0.95 shows 9.50, while a
                                            ' gross of -4 shows -4.00. The colour always follows
                                            ' the gross sign.
                                            If mercato.MKT_Chiuso_PL_Lordo > 0 And BTOptions.Generale.PLNETTO Then
                                                SetLVSubItem(lvi.SubItems(COLONNAPL), (mercato.MKT_Chiuso_PL_Lordo * mercato.MoltiplicatoreCommissioni).ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, getColorFromDecimal(mercato.MKT_Chiuso_PL_Lordo, False), [in_grassetto]:=True)
                                            Else
                                                SetLVSubItem(lvi.SubItems(COLONNAPL), mercato.MKT_Chiuso_PL_Lordo.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, getColorFromDecimal(mercato.MKT_Chiuso_PL_Lordo, False), [in_grassetto]:=True)
                                            End If
                                        End If
                                        lvi.SubItems(COLONNAPL).Tag = "x"
                                    Else
                                        If mercato.MKT_TotMyBetsMatched > 0 Then
                                            ' A failed read shows "?" and locks the cell; while
                                            ' the read is pending, "..." stays and the cell is
                                            ' checked again on the next event.
                                            If mercato.FallitaLetturaPLFinali Then
                                                SetLVSubItem(lvi.SubItems(COLONNAPL), "?", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=True)
                                                lvi.SubItems(COLONNAPL).Tag = "x"
                                            Else
                                                SetLVSubItem(lvi.SubItems(COLONNAPL), "...", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, [in_grassetto]:=True)
                                            End If
                                        End If
                                    End If
                                End If
                                '**************

                            ElseIf COLONNAMINPL > -1 Or COLONNAMAXPL > -1 Then '**

                                ' Open markets show the range between worst and best outcome, with
                                ' the same rule as above: only positive values get the commission
                                ' multiplier.
                                Dim minpl As Decimal = .MKT_MinPL
                                Dim maxpl As Decimal = .MKT_MaxPL

                                If BTOptions.Generale.PLNETTO Then
                                    If minpl > 0 Then minpl *= mercato.MoltiplicatoreCommissioni
                                    If maxpl > 0 Then maxpl *= mercato.MoltiplicatoreCommissioni
                                End If
                                '****************
                                If Math.Abs(maxpl - minpl) < 0.03 AndAlso maxpl <> 0 Then

                                    '**************
                                    If COLONNAMINPL > -1 Then lvi.SubItems(COLONNAMINPL).Tag = "E"
                                    ' Both cells get Tag "E" when min and max are within 0.03 of
                                    ' each other and max is not zero, for example min 4.98 and max
                                    ' 5.00; min = max = 0 gives an empty Tag.
                                    If COLONNAMAXPL > -1 Then lvi.SubItems(COLONNAMAXPL).Tag = "E"
                                    '***************
                                Else
                                    If COLONNAMINPL > -1 Then lvi.SubItems(COLONNAMINPL).Tag = ""
                                    If COLONNAMAXPL > -1 Then lvi.SubItems(COLONNAMAXPL).Tag = ""
                                End If
                                '**************
                                If COLONNAMINPL > -1 Then SetLVSubItem(lvi.SubItems(COLONNAMINPL), minpl.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, getColorFromDecimal(minpl, False), [in_grassetto]:=True)
                                If COLONNAMAXPL > -1 Then SetLVSubItem(lvi.SubItems(COLONNAMAXPL), maxpl.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, getColorFromDecimal(maxpl, False), [in_grassetto]:=True)

                            End If

                        End With
                    End If
                    '************

                    'cs COLONNACASHOUT
                    If COLONNACASHOUT > -1 Then
                        With mercato
                            ' Bets still being placed take priority: their amount is shown on
                            ' yellow and the cell Tag becomes "s" instead of a cashout value.
                            If .ListaIBTRScommesseInCorso.Count > 0 Then
                                SetLVSubItem(lvi.SubItems(COLONNACASHOUT), .ImportoScommesseInCorso.ToString("C2", BTNUMBERFORMAT), Color.Yellow, Color.Black, False)
                                lvi.SubItems(COLONNACASHOUT).Tag = "s"
                            Else
                                Dim pl As Decimal
                                lvi.SubItems(COLONNACASHOUT).Tag = ""
                                If .btMarketbook.status = MarketStatus.OPEN Then
                                    If .MKT_cashoutTOT_disponibile Then 'se è nullo allora devo considerare un utile e il cashout è implicito nel PL
                                        ' With the percentage check on, cashout is shown only if
                                        ' the lay fraction is at least MinPercBookB/100 and the
                                        ' back fraction is at most MaxPercBookP/100; with
                                        ' MinPercBookB at 95, a lay fraction of 0.96 passes.
                                        If Not BTOptions.CashOut.ControllaPercBook Or (.MKT_PercentualeBanca >= BTOptions.CashOut.MinPercBookB / 100 AndAlso .MKT_PercentualePunta <= BTOptions.CashOut.MaxPercBookP / 100) Then
                                            If .MKT_cashoutTOT > 0 Then
                                                ' A positive cashout is reduced by the commission
                                                ' multiplier and rounded to cents: 12.345 × 0.95 =
                                                ' 11.72775 gives 11.73. Negative values are only
                                                ' rounded.
                                                pl = Math.Round(.MKT_cashoutTOT * .MoltiplicatoreCommissioni, 2)
                                            Else
                                                pl = Math.Round(.MKT_cashoutTOT, 2)
                                            End If
                                            SetLVSubItem(lvi.SubItems(COLONNACASHOUT), pl.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(pl, False), False)
                                            ' Tag "c" marks a cell holding a real cashout amount,
                                            ' and an empty Tag marks a blank cell.
                                            lvi.SubItems(COLONNACASHOUT).Tag = "c"
                                        Else
                                            SetLVSubItem(lvi.SubItems(COLONNACASHOUT), "", temaSelezionato.listvwSfondo, Nothing, False)
                                        End If
                                    Else
                                        SetLVSubItem(lvi.SubItems(COLONNACASHOUT), "", temaSelezionato.listvwSfondo, Nothing, False)
                                    End If
                                Else
                                    SetLVSubItem(lvi.SubItems(COLONNACASHOUT), "", temaSelezionato.listvwSfondo, Nothing, False)
                                End If
                            End If
                        End With
                    End If
                    'fine cs COLONNACASHOUT
                    With mercato.BTRunner(0)
                        'cs
                        If COLONNASCOMM_NA > -1 Then
                            ' Bet counts come from the first runner entry, and each count is shown
                            ' in bold when it is above zero.
                            SetLVSubItem(lvi.SubItems(COLONNASCOMM_NA), .NroScNonAbbinate.ToString(), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, .NroScNonAbbinate > 0)
                        End If
                        'cs
                        If COLONNASCOMM_AP > -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNASCOMM_AP), .NroScAbbinateParzialmente.ToString(), Nothing, temaSelezionato.listviewTesto, .NroScAbbinateParzialmente > 0)
                        End If
                        'cs
                        If COLONNASCOMM_A > -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNASCOMM_A), .NroScAbbinateTotalmente.ToString(), Nothing, temaSelezionato.listviewTesto, .NroScAbbinateTotalmente > 0)
                        End If
                        'cs
                        If COLONNASCOMM_TR > -1 Then
                            ' Pending orders and stop losses are counted from the market's own
                            ' lists rather than from the runner entry.
                            SetLVSubItem(lvi.SubItems(COLONNASCOMM_TR), mercato.mkt_pendingOrders.Count.ToString(), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, mercato.mkt_pendingOrders.Count > 0)
                        End If
                        'cs
                        If COLONNASCOMM_SL > -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNASCOMM_SL), mercato.mkt_stopLosses.Count.ToString(), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, mercato.mkt_stopLosses.Count > 0)
                        End If
                    End With

                    'Last susp
                    If COLONNALASTSUSP > -1 Then
                        ' Date.MinValue means the market has not been suspended, so the cell stays
                        ' blank.
                        If mercato.MKT_datasospeso = Date.MinValue Then
                            SetLVSubItem(lvi.SubItems(COLONNALASTSUSP), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                        Else
                            SetLVSubItem(lvi.SubItems(COLONNALASTSUSP), mercato.MKT_datasospeso.ToLongTimeString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                        End If
                    End If
                    'Last aggionamento
                    If BTOptions.Betfair.modoESA Then
                        'aggiornamento mercato tramite stream
                        If COLONNALASTAGG > -1 Then
                            ' In streaming mode the time of the last stream change is shown, with
                            ' MinValue meaning none yet; otherwise the time of the last book poll
                            ' is shown.
                            If mercato.ESA_MarketChanged = Date.MinValue Then
                                SetLVSubItem(lvi.SubItems(COLONNALASTAGG), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                            Else
                                SetLVSubItem(lvi.SubItems(COLONNALASTAGG), mercato.ESA_MarketChanged.ToLongTimeString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                            End If
                        End If
                    Else
                        If COLONNALASTAGG > -1 Then
                            SetLVSubItem(lvi.SubItems(COLONNALASTAGG), mercato.ultimoAggBook.ToLongTimeString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                        End If
                    End If
                End If

                'Formule definite dall'utente
                If COLONNAFORMULA1 > -1 Then
                    ' Every formula is checked against the column number and against the market
                    ' type or the "any" type; when several match, each one overwrites the cell, so
                    ' the last in the list is what stays shown.
                    For Each f As cl_FormulaMonitor In m_formule
                        If (f.colonna = 1) And (f.tipomercato = mercato.btMarketcatalogue.description.marketType Or f.tipomercato = My.Resources.RisorseBT.Qualsiasi) Then
                            SetLVSubItem(lvi.SubItems(COLONNAFORMULA1), ValutaEspressione(mercato.SostituisciVariabiliEspressione(f.formula, Nothing)), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                        End If
                    Next
                End If
                If COLONNAFORMULA2 > -1 Then
                    For Each f As cl_FormulaMonitor In m_formule
                        If (f.colonna = 2) And (f.tipomercato = mercato.btMarketcatalogue.description.marketType Or f.tipomercato = My.Resources.RisorseBT.Qualsiasi) Then
                            SetLVSubItem(lvi.SubItems(COLONNAFORMULA2), ValutaEspressione(mercato.SostituisciVariabiliEspressione(f.formula, Nothing)), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                        End If
                    Next
                End If
                If COLONNAFORMULA3 > -1 Then
                    For Each f As cl_FormulaMonitor In m_formule
                        If (f.colonna = 3) And (f.tipomercato = mercato.btMarketcatalogue.description.marketType Or f.tipomercato = My.Resources.RisorseBT.Qualsiasi) Then
                            SetLVSubItem(lvi.SubItems(COLONNAFORMULA3), ValutaEspressione(mercato.SostituisciVariabiliEspressione(f.formula, Nothing)), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                        End If
                    Next
                End If
                'Fine formule
            End If

        Catch ex As Exception
            ' The error is logged with the current method, so a failing row update does not stop
            ' the other rows from updating.
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
            ' Leaving the flag set would keep every later event on the tag search path, so it is
            ' cleared only when this call set it.
            If eliminando Then m_eliminazioneincorso = False
        End Try
    End Sub

End Class
