' Builds per-runner candlestick series with a parallel volume list, changes a placed bet's
' persistence through a JSON-RPC updateOrders request, runs a race countdown from the recorded
' start time, prunes order timers and tracks race status. OHLC_Aggiungi extends each runner's
' listaOHLC and listaVolumiOHLC from the last traded price, while OHLC_Ricalcola discards and
' rebuilds both lists from the runner's puntigrafico. Both use m_timeframegraficisec as the candle
' width and m_DataCreazione as the time origin, and both notify listeners with EventoAddOHLC or
' EventoRicreaOHLC. UpdateRaceStatus sets MKT_dataingioco, which RaceTimer_Tick needs before it
' can compute elapsed time, time left and percentage. Every method catches its own exceptions, so
' none propagate to the caller.
Imports Betfair.ESAClient.Protocol
Imports SyriRen.ModApiBetfair
Imports SyriRen.modApiBetfairRace
Imports SyriRen.modMain

Partial Public Class clsBTMercato

    'forse qua non serve

    'ordinati secondo BAcquaRowIndex della maappa ladder

    'evento su tick timer principale

    'segnale a translucent devo fareun update tabella in quanto timer è andato a 0 (0 o cancellato timer)

    'notifica da mercato ad altri oggetti x aggiunta OHLC 

    'notifica da mercato ad altri oggetti x ricreazione OHLC 

    Private Sub OHLC_Aggiungi()


        Try
            'aggiunge punti grafici
            Dim sicambiato As Boolean = False

            ' BTRunner is indexed from 1, and idB0SuMarketBook maps each runner to its position in
            ' btMarketbook.runners. Runners with no last traded price are skipped entirely.
            For I = 1 To Me.numero_runners

                Dim idbsumarketbook As Integer = Me.BTRunner(I).idB0SuMarketBook

                'lista OHLC
                If Me.btMarketbook.runners(idbsumarketbook).lastPriceTraded > 0 Then

                    ' Candles hold RigaLadderMax minus the ladder row of the price, not the price
                    ' itself. The second argument passes whether RigaLadderMax equals 349.
                    Dim RiLcorrente As Decimal = Me.RigaLadderMax - getRigaQuota(Me.btMarketbook.runners(idbsumarketbook).lastPriceTraded, Me.RigaLadderMax = 349)

                    Dim dtl As DateTime

                    ' A runner with a positive ThisTradedAmount either extends the open candle or
                    ' opens new ones carrying that amount. Otherwise it only gets flat filler
                    ' candles.
                    If Me.BTRunner(I).ThisTradedAmount > 0 Then

                        If Me.BTRunner(I).listaOHLC.Count > 0 Then
                            dtl = Me.BTRunner(I).listaOHLC.Last.DateTime

                            ' The last candle is still open while its start plus the timeframe is
                            ' later than Now. With a 60 s timeframe, a candle started at 10:00:00
                            ' and Now at 10:00:45, this candle is updated in place.
                            If dtl.AddSeconds(m_timeframegraficisec) > Now Then
                                'metto sul OHLC corrente

                                If Me.BTRunner(I).listaOHLC.Last.Open = -1 Then
                                    ' -1 is the unset marker for candle fields in this class, so
                                    ' the first value seen becomes Open and also seeds High and
                                    ' Low.
                                    Me.BTRunner(I).listaOHLC.Last.Open = RiLcorrente
                                End If
                                If RiLcorrente > Me.BTRunner(I).listaOHLC.Last.High Or Me.BTRunner(I).listaOHLC.Last.High = -1 Then
                                    Me.BTRunner(I).listaOHLC.Last.High = RiLcorrente
                                End If
                                If RiLcorrente < Me.BTRunner(I).listaOHLC.Last.Low Or Me.BTRunner(I).listaOHLC.Last.Low = -1 Then
                                    Me.BTRunner(I).listaOHLC.Last.Low = RiLcorrente
                                End If
                                Me.BTRunner(I).listaOHLC.Last.Close = RiLcorrente
                                ' listaVolumiOHLC is index-aligned with listaOHLC. Its last entry
                                ' is replaced by the old value plus ThisTradedAmount.
                                Dim volume As Decimal = Me.BTRunner(I).listaVolumiOHLC.Last
                                volume += Me.BTRunner(I).ThisTradedAmount
                                Me.BTRunner(I).listaVolumiOHLC.RemoveAt(Me.BTRunner(I).listaVolumiOHLC.Count - 1)
                                Me.BTRunner(I).listaVolumiOHLC.Add(volume)

                                sicambiato = True
                                ' Skips the candle creation below for this runner.
                                Continue For
                            End If
                        End If

                        ' New candles start where the last one ends. With an empty list, the
                        ' loop's first candle starts one timeframe after m_DataCreazione.
                        If Me.BTRunner(I).listaOHLC.Count > 0 Then
                            dtl = Me.BTRunner(I).listaOHLC.Last.DateTime
                            dtl = dtl.AddSeconds(m_timeframegraficisec)
                        Else
                            dtl = Me.m_DataCreazione.AddSeconds(m_timeframegraficisec)
                        End If

                        ' Each pass advances dtl first and dates the candle one timeframe earlier,
                        ' so gaps are filled contiguously. With a 60 s timeframe, last candle
                        ' 10:00 and Now 10:02:30, candles are added at 10:01 and 10:02.
                        Do While dtl < Now
                            dtl = dtl.AddSeconds(m_timeframegraficisec)
                            Dim nuovomini As New BT_OHLC With {
                                .Open = RiLcorrente,
                                .Close = RiLcorrente,
                                .High = RiLcorrente,
                                .Low = RiLcorrente,
                                .DateTime = dtl.AddSeconds(-m_timeframegraficisec),
                                .TimeSpan = TimeSpan.FromSeconds(m_timeframegraficisec)
                            }
                            Me.BTRunner(I).listaOHLC.Add(nuovomini)
                            ' Only the candle whose end falls after Now gets the traded amount;
                            ' gap candles before it get 0. In the example, 10:01 gets 0 and 10:02
                            ' gets ThisTradedAmount.
                            Me.BTRunner(I).listaVolumiOHLC.Add(If(dtl < Now, 0, Me.BTRunner(I).ThisTradedAmount))
                        Loop
                        sicambiato = True

                    Else
                        'creaz OHLC senza scambi

                        If Me.BTRunner(I).listaOHLC.Count > 0 Then
                            ' Without trading, a still-open last candle is left untouched.
                            dtl = Me.BTRunner(I).listaOHLC.Last.DateTime
                            If dtl.AddSeconds(m_timeframegraficisec) > Now Then
                                Continue For
                            End If
                        End If

                        If Me.BTRunner(I).listaOHLC.Count > 0 Then
                            dtl = Me.BTRunner(I).listaOHLC.Last.DateTime
                            dtl = dtl.AddSeconds(m_timeframegraficisec)
                        Else
                            dtl = Me.m_DataCreazione.AddSeconds(m_timeframegraficisec)
                        End If

                        Do While dtl < Now
                            dtl = dtl.AddSeconds(m_timeframegraficisec)
                            Dim nuovomini As New BT_OHLC With {
                                .High = RiLcorrente,
                                .Low = RiLcorrente,
                                .Open = RiLcorrente,
                                .Close = RiLcorrente,
                                .DateTime = dtl.AddSeconds(-m_timeframegraficisec),
                                .TimeSpan = TimeSpan.FromSeconds(m_timeframegraficisec)
                            }
                            Me.BTRunner(I).listaOHLC.Add(nuovomini)
                            ' In this branch ThisTradedAmount is zero or less, and that value is
                            ' stored for every filler candle.
                            Me.BTRunner(I).listaVolumiOHLC.Add(Me.BTRunner(I).ThisTradedAmount)
                        Loop

                        sicambiato = True
                    End If

                End If

            Next

            ' The event fires once per call, after all runners, and only if at least one runner's
            ' series was touched.
            If sicambiato Then
                RaiseEvent EventoAddOHLC(Me)
            End If

        Catch ex As Exception
            ' On an exception the remaining runners are skipped and no event is raised.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds from scratch, walking fixed windows [dtl, dt2) from m_DataCreazione until a window
    ''' start reaches Now.
    ''' </summary>
    Private Sub OHLC_Ricalcola()

        Try


            For I = 1 To Me.numero_runners

                'lista OHLC
                Me.BTRunner(I).listaOHLC = New List(Of BT_OHLC)
                ' New list instances replace the old ones, so listeners holding the previous lists
                ' keep the stale data.
                Me.BTRunner(I).listaVolumiOHLC = New List(Of Double)

                Dim dtl As DateTime = Me.m_DataCreazione
                Dim dt2 As DateTime = dtl.AddSeconds(Me.m_timeframegraficisec)

                Dim ohlc As New BT_OHLC With {
                    .Open = -1,
                    .Close = -1,
                    .High = -1,
                    .Low = -1,
                    .DateTime = dtl,
                    .TimeSpan = TimeSpan.FromSeconds(m_timeframegraficisec)
                }
                ' ultimorec carries the last row across windows. It stays -1 until the first
                ' Backed or Layed point, so windows before any such point produce no candle.
                Dim ultimorec As Double = -1

                Do
                    Dim volume As Decimal = 0

                    ' The whole list is rescanned for every window. The early exit assumes
                    ' puntigrafico is in ascending datatempo order; a point exactly at dt2 neither
                    ' counts nor stops the scan.
                    For Each pt In Me.BTRunner(I).puntigrafico
                        If pt.datatempo >= dtl And pt.datatempo < dt2 Then
                            'sul timeframe area di ohlc
                            Select Case pt.tipoPunto
                                ' Only Backed and Layed points affect the candle and its volume.
                                Case ModApiBetfair.tipodato.Backed, ModApiBetfair.tipodato.Layed
                                    'solo i punti ladder backed o layed

                                    Dim Ric As Integer = Me.RigaLadderMax - getRigaQuota(pt.quota, Me.RigaLadderMax = 349)

                                    If ohlc.Open = -1 Then
                                        ohlc.Open = Ric
                                    End If

                                    If Ric > ohlc.High Or ohlc.High = -1 Then
                                        ohlc.High = Ric
                                    End If

                                    If Ric < ohlc.Low Or ohlc.Low = -1 Then
                                        ohlc.Low = Ric
                                    End If

                                    ohlc.Close = Ric
                                    volume += pt.volume

                                    ultimorec = Ric

                            End Select
                        ElseIf pt.datatempo > dt2 Then
                            Exit For 'esco dal For Each
                        End If
                    Next

                    ' A window with no points, after the first trade, still gets a flat candle at
                    ' the carried value with volume 0.
                    If ultimorec > -1 Then

                        'correggo eventuali valori di open high low close errati
                        If ohlc.Open = -1 Then
                            ohlc.Open = ultimorec
                        End If

                        If ohlc.Close = -1 Then
                            ohlc.Close = ultimorec
                        End If

                        If ohlc.High = -1 Then
                            ohlc.High = ultimorec
                        End If

                        If ohlc.Low = -1 Then
                            ohlc.Low = ultimorec
                        End If

                        Me.BTRunner(I).listaOHLC.Add(ohlc)
                        Me.BTRunner(I).listaVolumiOHLC.Add(volume)
                    End If

                    ' The Do loop runs at least once per runner, and the last window may end after
                    ' Now.
                    dtl = dt2
                    dt2 = dtl.AddSeconds(Me.m_timeframegraficisec)

                    ' The next candle is seeded with the previous close in all four fields, so its
                    ' Open is that close and its range includes it. For example, a previous close
                    ' of 40 followed by points 42 and 41 gives Open 40, High 42, Low 40, Close 41.
                    ohlc = New BT_OHLC With {
                        .Open = ultimorec,
                        .Close = ultimorec,
                        .High = ultimorec,
                        .Low = ultimorec,
                        .DateTime = dtl,
                        .TimeSpan = TimeSpan.FromSeconds(m_timeframegraficisec)
                    }
                Loop While dtl < Now
            Next

            ' Raised once after every runner has been rebuilt; it is not raised if an exception
            ' interrupts the loop.
            RaiseEvent EventoRicreaOHLC(Me)

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the response contains the SUCCESS status text. Returns False on an
    ''' empty response, a missing status or any exception.
    ''' </summary>
    Public Function API_ModificaPersistenza(betid As String, nuovapers As PersistenceType) As Boolean

        Try


            ' The JSON is built by concatenation; newPersistenceType is the enum member name.
            Dim jsonordine As String =
                "{""jsonrpc"": ""2.0"",""method"": ""SportsAPING/v1.0/updateOrders"",""params"": {""marketId"": """ & Me.idMercato & _
                        """ , ""instructions"":[{""betId"": """ & betid & _
                        """,""newPersistenceType"": """ & nuovapers.ToString() & """}]}, ""id"": 1}"

            ' Reading .Result blocks the calling thread until the POST completes.
            Dim ordinepiazzato As String = PostHttpClientRequest(jsonordine).Result
            If Len(ordinepiazzato) > 0 Then
                ' The match is on exact text with no spaces around the colon.
                If ordinepiazzato.Contains("""status"":""SUCCESS""") Then
                    Dim op1 = ""
                    Dim op2 = ""
                    ' The log shows the change as the opposite type to the new one, as the old
                    ' value. For any other PersistenceType both parts stay blank.
                    Select Case nuovapers
                        Case PersistenceType.LAPSE
                            op1 = My.Resources.RisorseBT.LAPSE
                            op2 = My.Resources.RisorseBT.PERSIST
                        Case PersistenceType.PERSIST
                            op1 = My.Resources.RisorseBT.PERSIST
                            op2 = My.Resources.RisorseBT.LAPSE
                    End Select
                    ' Logged only after a successful update, coloured with the theme's green text.
                    Me.AddLogMercato(betid, My.Resources.RisorseBT.Modifica_Persistenza_Sc & " | " & op2 & " -> " & op1,
                                     temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try

    End Function

    Private Sub RaceTimer_Tick(sender As Object, e As EventArgs)

        Try

            ' Without a start time or with a zero duration, the timer stops and listeners get the
            ' first flag True. This check also prevents a division by zero in the percentage
            ' below.
            If Me.MKT_dataingioco = Date.MinValue Or Me.RACE_TotSecs = 0 Then
                'qua non è possibile utilizzare marketD.inplay perchè potrebbe essere andato a true prematuratamente o non fare più update prima che inizi avere luogo il marketD (anticipo o ritardo scatto inziale), devo basarmi sull'orario di inizio
                Me.m_RaceTimer.Stop()
                RaiseEvent RaceTimerTick(Me, True, False)
                Exit Sub
            End If

            ' Elapsed time is measured against the local start time recorded by UpdateRaceStatus.
            Me.RACE_timeelapsed = Now - Me.MKT_dataingioco

            If Me.RACE_timeelapsed.TotalSeconds > Me.RACE_TotSecs Then
                Me.RACE_timeleft = TimeSpan.FromSeconds(0)
            Else
                ' Reached only when elapsed is at most RACE_TotSecs, so the value is not negative.
                ' The Double-to-Integer conversion rounds, for example 120 − 30.6 = 89.4 becomes
                ' 89.
                Dim sectolt As Integer = Me.RACE_TotSecs - Me.RACE_timeelapsed.TotalSeconds
                If sectolt > 0 Then
                    Me.RACE_timeleft = TimeSpan.FromSeconds(sectolt)
                Else
                    Me.RACE_timeleft = TimeSpan.FromSeconds(0)
                End If
            End If

            ' Elapsed fraction of the expected duration: 30 s of a 120 s race gives 0.25.
            Me.RACE_percent = CDec(Me.RACE_timeelapsed.TotalMilliseconds / (Me.RACE_TotSecs * 1000))

            ' Past 100 % the percentage is reset to 0 and the timer stops, signalled with the
            ' first flag True.
            If Me.RACE_percent > 1 Then
                'se supera il 100% lo blocco
                Me.RACE_percent = 0
                m_RaceTimer.Stop()
                RaiseEvent RaceTimerTick(Me, True, False)
            Else
                RaiseEvent RaceTimerTick(Me, False, False)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub m_TimersTimer_Tick(sender As Object, e As EventArgs)

        Try

            ' Nothing is done or raised when no order timers existed at the start of the tick.
            If m_timersOrdini.Count > 0 Then

                ' The returned flag says whether TIMERS_EliminaScaduti changed the collection. On
                ' a change, m_mappeTimersVuote is reset to False.
                Dim sicambiato As Boolean = TIMERS_EliminaScaduti()
                If sicambiato Then
                    m_mappeTimersVuote = False
                End If
                ' The event still fires when the pruning emptied the collection, because the
                ' change flag is set.
                If sicambiato Or m_timersOrdini.Count > 0 Then
                    RaiseEvent AggiornamentoTimers(Me)
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Public Sub UpdateRaceStatus(nuovostatus As RaceStatus, lastupdate As Date)

        Try

            ' RaceStatusChanged fires only on an actual change, not on repeated updates with the
            ' same status.
            If Me.MKT_RaceStatus <> nuovostatus Then
                Me.MKT_RaceStatus = nuovostatus
                RaiseEvent RaceStatusChanged(Me)
            End If

            ' The start time is set once, on the first OFF status. It takes the time of this
            ' status update, in local time.
            If Me.MKT_RaceStatus = RaceStatus.OFF And Me.MKT_dataingioco = Date.MinValue Then
                Me.MKT_dataingioco = lastupdate.ToLocalTime()
            End If

            ' Stored as received, without the ToLocalTime conversion applied to the start time.
            Me.MKT_RaceStatusLastUPdate = lastupdate

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

End Class
