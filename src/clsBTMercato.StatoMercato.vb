' Manages a market's running state and derives display and position figures from its market book.
' ValutaStartMercato and ValutaStopMercatoChiusFMKT switch the main, history and timers timers
' together. They change the shared NMercatiAttivi counter only when the main timer actually
' changes state, and that timer's Enabled flag is what isRunning reports. The history timer tick
' samples market and per-runner prices into HistoryMarketData and HistoryRunnerData, then raises
' HistoryDataAdded. The other methods read the one-based BTRunner entries up to numero_runners to
' build the time label, offsetting orders, average entry prices, winner names and the total
' cashout figure.
Partial Public Class clsBTMercato

    ''' <summary>
    ''' da chiamare quando si ferma il mercato
    ''' </summary>
    ''' <returns>restituisce false se dava errore</returns>
    ''' <remarks></remarks>
    Public Function ValutaStopMercatoChiusFMKT() As Boolean
        ' Returns True only when the timers were actually stopped. When monitor is True or the
        ' main timer was already disabled, execution leaves the Try with no Return, so the
        ' function yields the Boolean default, False.
        Try
            ' With monitor set, nothing is stopped and NMercatiAttivi is left unchanged.
            If monitor = False Then
                If m_MainMarketTimer.Enabled = True Then
                    '***** mercato in corso...
                    '---- Conteggio numero di mercati attivi
                    NMercatiAttivi -= 1
                    '---- Stop timer principale
                    m_MainMarketTimer.Stop()
                    ' The history and timers timers stop with the main one, mirroring the start
                    ' sequence so the three stay in step after a normal stop.
                    m_HistoryTimer.Stop()
                    m_TimersTimer.Stop()
                    Return True
                Else
                    '--- c'era già fermo
                End If
            End If
        Catch ex As Exception
            '---- Errore
            Return False
        End Try
    End Function

    ''' <summary>
    ''' da chiamare quando si avvia il mercato
    ''' </summary>
    ''' <returns>restituisce false se il mercato era attivo o dava errore</returns>
    ''' <remarks></remarks>
    Public Function ValutaStartMercato() As Boolean

        Try
            ' The Enabled check guards the NMercatiAttivi increment, so a repeated call on a
            ' running market returns False without counting it twice.
            If m_MainMarketTimer.Enabled = False Then

                '***** mercato non in corso...
                '---- Conteggio numero di mercati attivi
                NMercatiAttivi += 1

                '---- start timer principale
                m_MainMarketTimer.Start()
                m_HistoryTimer.Start()
                m_TimersTimer.Start()
                '---- forza update
                MainMarketTimer_Tick(Nothing, EventArgs.Empty)

                ' Reached after the direct MainMarketTimer_Tick call with a Nothing sender, which
                ' refreshes data at once instead of after the first interval.
                Return True
            Else
                '--- c'era già attivo
                Return False
            End If
        Catch ex As Exception
            ' If something throws after Start, the result reports the main timer's real state, so
            ' a partly completed start can still return True.
            Return m_MainMarketTimer.Enabled
        End Try

    End Function

    ''' <summary>
    ''' Converts seconds to milliseconds with a floor of 200 ms in ESA mode and 500 ms otherwise.
    ''' For example, 0.1 s gives 100, raised to 200 in ESA mode, while 0.75 s gives 750 in either
    ''' mode. Exceptions are swallowed and leave the previous interval in place.
    ''' </summary>
    Public Sub SetTimerInterval(ByVal intervalsec As Decimal)
        Try
            If BTOptions.Betfair.modoESA Then
                'min 200 millisecondi
                m_MainMarketTimer.Interval = Math.Max(200, 1000 * intervalsec)
            Else
                'min 500 millisecondi
                m_MainMarketTimer.Interval = Math.Max(500, 1000 * intervalsec)
            End If

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Running means only that the main market timer is enabled; the history timer can stop on its
    ''' own when the market closes.
    ''' </summary>
    Public Function isRunning() As Boolean
        Return m_MainMarketTimer.Enabled
    End Function

    ''' <summary>
    ''' Places one order that levels the runner's position. A positive win P/L is laid at the best
    ''' lay price and a negative one is backed at the best back price, with stake = |PLSeVince| /
    ''' (price − 1) rounded to cents. Example: PLSeVince 10 at best lay 3.0 gives a 5.00 lay, whose
    ''' liability 5 × 2 = 10 cancels the win.
    ''' </summary>
    Public Function doVoidSelezione(ByRef FRM_Chiamante As System.Windows.Forms.Form, ByVal iBTR As Integer, ByVal forzasilente As Boolean, ByVal cancellascommesse As Boolean, ByVal persistenza As ModApiBetfair.PersistenceType, ByRef feedbackoperazione As String) As Boolean
        Try
            Dim myquota As Decimal
            Dim mystake As Decimal
            Dim OPSide As ModApiBetfair.Side

            ' Stays 0 when PLSeVince is exactly 0 or no price is available; execution then takes
            ' the failure branch and OPSide keeps its default.
            mystake = 0

            '--- cerco il miglior prezzo disponibile
            Select Case True
                Case BTRunner(iBTR).PLSeVince > 0
                    myquota = BTRunner(iBTR).BestAvToLay
                    If myquota > 0 Then
                        ' A best price of exactly 1 makes the divisor zero, and the resulting
                        ' exception is caught so the method returns False.
                        mystake = Math.Round(BTRunner(iBTR).PLSeVince / (myquota - 1), 2)
                    End If
                    OPSide = ModApiBetfair.Side.LAY

                Case BTRunner(iBTR).PLSeVince < 0
                    myquota = BTRunner(iBTR).BestAvToBack
                    If myquota > 0 Then
                        mystake = Math.Round((-BTRunner(iBTR).PLSeVince) / (myquota - 1), 2)
                    End If
                    OPSide = ModApiBetfair.Side.BACK

            End Select
            '****************
            If mystake >= 0.01 Then
                If FRM_Chiamante IsNot Nothing Then

                    Select Case BTOptions.CashOut.TipoQuotaCashout
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibile
                            'ok si fa
                        Case Else
                    End Select

                End If

                ' The order goes through MKT_gestisciPiazzaScommessa with the void confirmation
                ' option and the caller's persistence, cancel and silence flags. Its return value
                ' is not checked, so True only means the call was made.
                MKT_gestisciPiazzaScommessa("Void | " & BTRunner(iBTR).selectionNameWH, FRM_Chiamante, myquota, OPSide, mystake, iBTR, BTOptions.CashOut.ConfermaVoid, persistenza, True, cancellascommesse, True, forzasilente, False)
                feedbackoperazione = "Void | " & BTRunner(iBTR).selectionNameWH & " | " & IIf(OPSide = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString & " " & mystake.ToString & " @ " & myquota.ToString("#.##", modMain.BTNUMBERFORMAT)
                ' The same feedback text goes to the market log and to the Trading log file,
                ' giving runner, side, stake and price in both.
                AddLogMercato("", feedbackoperazione, temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                ScriviLogFile("Trading", feedbackoperazione, idMercato)
                Return True
            Else
                ' Below 0.01 stake, a timed error message is shown unless the caller asked for
                ' silence.
                If forzasilente = False Then
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.Impossibile_Azzerare, 300, 220, 10000L, -1, -1, False)
                End If
                Return False

            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recomputes TIMELABEL_testo, its time-only part TIMELABEL_testotempo and TIMELABEL_colore
    ''' from the market book status and the scheduled start. TIMELABEL_lastUpdate moves only when
    ''' the text or colour actually changes.
    ''' </summary>
    Private Sub calcolaTIMELABEL()

        Try
            Dim oldT As String = TIMELABEL_testo
            Dim oldC As Color = TIMELABEL_colore

            ' Without a market book only the text is cleared; the colour and the time-only text
            ' keep their previous values.
            If btMarketbook Is Nothing Then
                TIMELABEL_testo = ""
            Else

                Select Case btMarketbook.status
                    Case MarketStatus.OPEN
                        If btMarketbook.inplay = True Then
                            TIMELABEL_colore = temaSelezionato.testoLVblu
                            Dim DateDiffResult As TimeSpan

                            ' Comparing with Nothing tests for the default Date, meaning no
                            ' in-play time was recorded.
                            If MKT_dataingioco = Nothing Then
                                '--- non è stato registrato l'ingresso in gioco del mercato, uso l'ora di avvio prevista
                                DateDiffResult = Now - (btMarketcatalogue.marketStartTime.ToLocalTime)
                            Else
                                DateDiffResult = Now - MKT_dataingioco
                            End If

                            ' In play the total hours are shown, so whole days are counted in the
                            ' hour figure.
                            If DateDiffResult.TotalHours >= 1 Then
                                ' Example: 1 day 2 h 5 min 9 s in play gives TotalHours 26.08,
                                ' truncated to "26:05:09"; under an hour only minutes and seconds
                                ' appear.
                                TIMELABEL_testo = My.Resources.RisorseBT.IN_GIOCO & " | " & My.Resources.RisorseBT.Iniziata_da & " " & String.Format("{0:D2}:{1:D2}:{2:D2}", CInt(Math.Truncate(DateDiffResult.TotalHours)), DateDiffResult.Minutes, DateDiffResult.Seconds)
                                TIMELABEL_testotempo = String.Format("{0:D2}:{1:D2}:{2:D2}", CInt(Math.Truncate(DateDiffResult.TotalHours)), DateDiffResult.Minutes, DateDiffResult.Seconds)
                            Else
                                TIMELABEL_testo = My.Resources.RisorseBT.IN_GIOCO & " | " & My.Resources.RisorseBT.Iniziata_da & " " & String.Format("{0:D2}:{1:D2}", DateDiffResult.Minutes, DateDiffResult.Seconds)
                                TIMELABEL_testotempo = String.Format("{0:D2}:{1:D2}", DateDiffResult.Minutes, DateDiffResult.Seconds)
                            End If

                        Else
                            ' Before the scheduled start the label counts down: an optional day
                            ' count, then the Hours component (not total hours) with minutes and
                            ' seconds, or just minutes and seconds.
                            If Now < btMarketcatalogue.marketStartTime.ToLocalTime Then
                                Dim DateDiffResult As TimeSpan = btMarketcatalogue.marketStartTime.ToLocalTime - Now

                                Dim sggiorni As String

                                If DateDiff("d", Now, btMarketcatalogue.marketStartTime.ToLocalTime) > 0 Then
                                    sggiorni = DateDiff("d", Now, btMarketcatalogue.marketStartTime.ToLocalTime).ToString & " " & My.Resources.RisorseBT.Giorni & ", "
                                Else
                                    sggiorni = ""
                                End If


                                If DateDiffResult.Hours > 0 Then
                                    sggiorni = sggiorni & String.Format("{0:D2}:{1:D2}:{2:D2}", DateDiffResult.Hours, DateDiffResult.Minutes, DateDiffResult.Seconds)
                                Else
                                    sggiorni = sggiorni & String.Format("{0:D2}:{1:D2}", DateDiffResult.Minutes, DateDiffResult.Seconds)
                                End If

                                ' The leading "- " marks the short text as time remaining.
                                TIMELABEL_testotempo = "- " & sggiorni

                                TIMELABEL_testo = String.Format(My.Resources.RisorseBT.TempoPreMatch, sggiorni, btMarketcatalogue.marketStartTime.ToLocalTime.ToString("HH:mm"))
                                ' In the last 30 seconds before the start the label turns red.
                                If (btMarketcatalogue.marketStartTime.ToLocalTime - Now).TotalSeconds <= 30 Then
                                    TIMELABEL_colore = temaSelezionato.testoLVrosso
                                Else
                                    TIMELABEL_colore = temaSelezionato.labelFG
                                End If


                            Else
                                ' Past the scheduled start but not yet in play, the label shows
                                ' time elapsed since the scheduled start, in dark red, together
                                ' with the expected start time.
                                Dim DateDiffResult As TimeSpan = Now - btMarketcatalogue.marketStartTime.ToLocalTime
                                Dim sggiorni As String
                                If DateDiff("d", btMarketcatalogue.marketStartTime.ToLocalTime, Now) > 0 Then
                                    sggiorni = DateDiff("d", btMarketcatalogue.marketStartTime.ToLocalTime, Now).ToString & " " & My.Resources.RisorseBT.Giorni & ", "
                                Else
                                    sggiorni = ""
                                End If

                                If DateDiffResult.Hours > 0 Then
                                    sggiorni = sggiorni & String.Format("{0:D2}:{1:D2}:{2:D2}", DateDiffResult.Hours, DateDiffResult.Minutes, DateDiffResult.Seconds)
                                Else
                                    sggiorni = sggiorni & String.Format("{0:D2}:{1:D2}", DateDiffResult.Minutes, DateDiffResult.Seconds)
                                End If

                                TIMELABEL_testotempo = sggiorni
                                TIMELABEL_testo = My.Resources.RisorseBT.Presto_In_Gioco & " + " & sggiorni & " | " & My.Resources.RisorseBT.inizio_previsto & " " & btMarketcatalogue.marketStartTime.ToLocalTime.ToShortTimeString
                                TIMELABEL_colore = temaSelezionato.testoLVrossoScuro

                            End If
                        End If

                    Case MarketStatus.SUSPENDED
                        ' Elapsed time since MKT_datasospeso, shown using the Hours component
                        ' rather than total hours.
                        Dim DateDiffResult As TimeSpan = Now - MKT_datasospeso
                        ' A suspension time at or after now shows only the suspended text with an
                        ' empty time part.
                        If DateDiffResult.TotalMilliseconds > 0 Then
                            TIMELABEL_testo = My.Resources.RisorseBT.STATO_MERCATO_SOSPESO & " - " & String.Format("{0:D2}:{1:D2}:{2:D2}", DateDiffResult.Hours, DateDiffResult.Minutes, DateDiffResult.Seconds)
                            TIMELABEL_testotempo = String.Format("{0:D2}:{1:D2}:{2:D2}", DateDiffResult.Hours, DateDiffResult.Minutes, DateDiffResult.Seconds)
                        Else
                            TIMELABEL_testo = My.Resources.RisorseBT.STATO_MERCATO_SOSPESO
                            TIMELABEL_testotempo = ""
                        End If
                        TIMELABEL_colore = temaSelezionato.testoLVrosso

                    Case MarketStatus.CLOSED
                        TIMELABEL_testo = My.Resources.RisorseBT.MERCATO_CHIUSO
                        ' The closing time is appended only when one was recorded; otherwise
                        ' TIMELABEL_testotempo keeps its earlier content.
                        If MKT_datachiusura <> Nothing Then
                            TIMELABEL_testo &= " | " & MKT_datachiusura.ToString("G", BTDATEFORMAT)
                            TIMELABEL_testotempo = MKT_datachiusura.ToString("G", BTDATEFORMAT)
                        End If
                        TIMELABEL_colore = temaSelezionato.testoLVblu

                End Select

            End If

            'gestione data ultimo aggiornamento TIMELABEL
            If TIMELABEL_testo <> oldT Or TIMELABEL_colore <> oldC Then
                TIMELABEL_lastUpdate = Now

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Average back entry price is ExecBStakeXAvgP (sum of stake × price) divided by the executed
    ''' back stake, passed to QuotaValidaPiuVicina with the flag RigaLadderMax = 349. Example: 10 @
    ''' 2.0 and 30 @ 3.0 give 110 / 40 = 2.75. It returns 0 when nothing was executed, which also
    ''' avoids a division by zero.
    ''' </summary>
    Public Function GetPrezzoDiCaricoPunta(idBTRunner As Integer) As Decimal
        If BTRunner(idBTRunner).ImportoTotaleOrdiniBExec > 0 Then
            GetPrezzoDiCaricoPunta = QuotaValidaPiuVicina(BTRunner(idBTRunner).ExecBStakeXAvgP / BTRunner(idBTRunner).ImportoTotaleOrdiniBExec, RigaLadderMax = 349)
        Else
            GetPrezzoDiCaricoPunta = 0
        End If
    End Function

    ''' <summary>
    ''' Same calculation on the lay side, using ExecLStakeXAvgP and the executed lay stake.
    ''' </summary>
    Public Function GetPrezzoDiCaricoBanca(idBTRunner As Integer) As Decimal
        If BTRunner(idBTRunner).ImportoTotaleOrdiniLExec > 0 Then
            GetPrezzoDiCaricoBanca = QuotaValidaPiuVicina(BTRunner(idBTRunner).ExecLStakeXAvgP / BTRunner(idBTRunner).ImportoTotaleOrdiniLExec, RigaLadderMax = 349)
        Else
            GetPrezzoDiCaricoBanca = 0
        End If
    End Function
    ''' <summary>
    ''' Joins with commas the names of runners flagged by EIBTRVincente, scanning indices 1 to
    ''' numero_runners; it returns an empty string when none match or on error.
    ''' </summary>
    Public Function GetNomiVincitori() As String
        Try
            Dim kvincit As New List(Of String)
            For k = 1 To numero_runners
                If EIBTRVincente(k) = True Then kvincit.Add(BTRunner(k).selectionNameWH)
            Next
            Return String.Join(",", kvincit)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sets MKT_cashoutTOT and MKT_cashoutTOT_disponibile. The flag becomes True only when an
    ''' evaluated runner offers a cashout and the chosen flow is at least MKT_MinPL.
    ''' </summary>
    Private Sub calcolaCashoutTotale(runnervincente As Integer)

        Try
            Dim flussocashoutMAX As Decimal

            '--- la situazione cashout totale va calcolata solo con entrambi i lati abbinati
            If Math.Abs(MKT_MaxPL - MKT_MinPL) <= 0.01 Then
                MKT_cashoutTOT_disponibile = False
                MKT_cashoutTOT = 0
                Return
            End If

            '--- ci sono scommesse in corso o nessuna scommessa abbinata?
            If ListaIBTRScommesseInCorso.Count > 0 Or (BTRunner(0).NroScAbbinateTotalmente = 0 And BTRunner(0).NroScAbbinateParzialmente = 0) Then
                MKT_cashoutTOT_disponibile = False
                MKT_cashoutTOT = 0
                Return
            End If

            ' Sized numero_runners + 1 so runner indices 1..numero_runners map directly; index 0
            ' stays 0.
            Dim flussipl(numero_runners) As Decimal
            Dim CODUNCHECKED As Boolean = False
            ' For runner kr the flow is its FLUSSICASHOUT(1), plus its f1Aggiuntivo when its
            ' cashout has a price and at least 0.01 stake. To that it adds every other runner's
            ' FLUSSICASHOUT(2) and, with more than two runners, their f2Aggiuntivo when priced.
            For kr = 1 To numero_runners
                '---calcolo il peggiore PL nell'ipotesi che il runner kr perda
                '--  pl = flussoCASHOUT1 + SOMMA(FLUSSICASHOUT2)
                flussipl(kr) = BTRunner(kr).FLUSSICASHOUT(1)

                If BTRunner(kr).CASHOUTDISPONIBILE.quota > 0 And BTRunner(kr).CASHOUTDISPONIBILE.stake >= 0.01 Then
                    flussipl(kr) += BTRunner(kr).CASHOUTDISPONIBILE.f1Aggiuntivo
                    ' Records that at least one evaluated runner has a usable cashout; without
                    ' this the total stays unavailable.
                    CODUNCHECKED = True
                End If

                For kx = 1 To numero_runners
                    If kx <> kr Then
                        flussipl(kr) += BTRunner(kx).FLUSSICASHOUT(2)
                        If numero_runners > 2 Then
                            If BTRunner(kx).CASHOUTDISPONIBILE.quota > 0 Then
                                flussipl(kr) += BTRunner(kx).CASHOUTDISPONIBILE.f2Aggiuntivo
                            End If
                        End If
                    End If
                Next

                ' With two runners only kr = 1 is evaluated, so only runner 1's cashout can set
                ' CODUNCHECKED.
                If numero_runners = 2 Then Exit For
            Next

            If CODUNCHECKED = True Then
                ' Example with two runners: runner 1 with FLUSSICASHOUT(1) 5 and f1Aggiuntivo 2,
                ' and runner 2 with FLUSSICASHOUT(2) 3, give flussipl(1) = 10. With MKT_MinPL −4
                ' the cashout is available at 10. An out-of-range runnervincente throws, and the
                ' swallowed exception leaves the previous values.
                flussocashoutMAX = flussipl(runnervincente)
                If numero_runners = 2 Then
                    flussocashoutMAX = flussipl(1)
                End If

                If flussocashoutMAX < MKT_MinPL Then
                    MKT_cashoutTOT_disponibile = False
                    MKT_cashoutTOT = 0
                Else
                    MKT_cashoutTOT_disponibile = True
                    MKT_cashoutTOT = flussocashoutMAX
                End If
            Else
                MKT_cashoutTOT_disponibile = False
                MKT_cashoutTOT = 0
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Records one sample per tick, but returns at once unless historical storage is enabled or a
    ''' chart is active on this market.
    ''' </summary>
    Private Sub m_HistoryTimer_Tick(sender As Object, e As EventArgs)
        Try

            If BTOptions.Generale.MemorizzaDatiStorici = False And ChartActiveOnMkt = False Then Exit Sub

            If btMarketbook Is Nothing = False Then
                If btMarketbook.status = MarketStatus.CLOSED Then
                    ' On CLOSED the timer stops, but this tick still records a sample through the
                    ' non-suspended branch.
                    m_HistoryTimer.Stop()
                End If

                If btMarketbook.status = MarketStatus.SUSPENDED Then
                    'aggiunge valore nullo
                    HistoryMarketData.Addvalore(Now, Double.NaN, Double.NaN)
                    For k = 1 To numero_runners
                        HistoryRunnerData(k - 1).Addvalore(Now, Double.NaN, Double.NaN, Double.NaN, Double.NaN, Double.NaN)
                    Next
                Else
                    Dim db_ptpunta As Double
                    Dim db_pcbanca As Double
                    ' Negative percentages are stored as NaN rather than as values.
                    If MKT_PercentualePunta < 0 Then
                        db_ptpunta = Double.NaN
                    Else
                        db_ptpunta = MKT_PercentualePunta
                    End If

                    If MKT_PercentualeBanca < 0 Then
                        db_pcbanca = Double.NaN
                    Else
                        db_pcbanca = MKT_PercentualeBanca
                    End If

                    HistoryMarketData.Addvalore(Now, db_ptpunta, db_pcbanca)

                    For k = 1 To numero_runners
                        ' HistoryRunnerData is zero-based while BTRunner is one-based, hence k -
                        ' 1. Traded volume comes from the market book runner at idB0SuMarketBook.
                        HistoryRunnerData(k - 1).Addvalore(Now, BTRunner(k).LastPricePrec, BTRunner(k).BestAvToBack, BTRunner(k).BestAvToLay, BTRunner(k).WOM, btMarketbook.runners(BTRunner(k).idB0SuMarketBook).totalMatched)
                    Next

                End If

                ' Raised after every recorded sample, whether suspended or not.
                RaiseEvent HistoryDataAdded(Me)

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Removes the first stored value whose nome matches. An idrunner of 0 targets
    ''' MarketStoredValues, and any other value targets that runner's Runner_Stored_Values. A
    ''' missing name changes nothing, and errors such as an invalid runner index are swallowed.
    ''' </summary>
    Public Sub deleteStoredValue(nome As String, idrunner As Integer)
        Try
            If idrunner = 0 Then
                Dim x As modStrategie.clBT_StoredValue = MarketStoredValues.Find(Function(oProperty As modStrategie.clBT_StoredValue) oProperty.nome = nome)
                If x IsNot Nothing Then
                    MarketStoredValues.Remove(x)
                End If

            Else
                Dim x As modStrategie.clBT_StoredValue = BTRunner(idrunner).Runner_Stored_Values.Find(Function(oProperty As modStrategie.clBT_StoredValue) oProperty.nome = nome)
                If x IsNot Nothing Then
                    BTRunner(idrunner).Runner_Stored_Values.Remove(x)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
