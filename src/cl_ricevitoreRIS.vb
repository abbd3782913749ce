' Polls remote sources for live sports data on five timers and feeds the results into shared
' application state: soccer scores, tennis and basketball scores, tipster and head-to-head lists,
' league standings, and finished events. The constructor runs every fetch once, and the Start and
' Stop methods then turn periodic polling on and off. Each poll decodes the response into globals
' such as BTRIS_Header, ListaBTRis, BTTennisBasketResults and listaTerminate, and may retune its
' own timer from the header's aggfreqsec. Soccer data goes through BTSoccer_Ricevi,
' BFSoccer_Ricevi, BFSoccer_Elabora and then BTRIS_Elabora, which sets goal flags on markets and
' strategy executors. Events are raised so listeners can react, and the status form is refreshed
' after each soccer or tennis poll.
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports Newtonsoft.Json

Public Class cl_ricevitoreRIS

    ''' <summary>
    ''' Raised after a soccer poll when BTRIS_RisultatiPresenti is True, meaning a header and a
    ''' result list were both available.
    ''' </summary>
    Public Event RisultatiPresenti(ByRef sender As Object)

    ''' <summary>
    ''' Raised after a soccer poll when BTRIS_RisultatiPresenti is False; at that point the soccer
    ''' timer is also reset to 15 seconds.
    ''' </summary>
    Public Event RisultatiAssemti(ByRef sender As Object)

    ''' <summary>
    ''' Raised with idsport "1" after BTRIS_Elabora has processed a fresh soccer set, and with "2"
    ''' after UpdateTBScores has received a non-empty tennis/basketball response.
    ''' </summary>
    Public Event RisultatiVariati(ByRef sender As Object, ByVal idsport As String)

    ''' <summary>
    ''' Raised only when RiceviTipsters has decoded a new header and list, after the tipsters timer
    ''' has been retuned.
    ''' </summary>
    Public Event VariazioneTipsters(ByRef sender As Object)

    ''' <summary>
    ''' Raised only when BTRIS_RiceviTerminate returned True, so listaTerminate and
    ''' BTTerminate_Header hold the new data.
    ''' </summary>
    Public Event VariazioneTerminate(ByRef sender As Object)


    ''' <summary>
    ''' Set only by BTRIS_Elabora: True once a header and ListaBTRis both exist, and back to False
    ''' when the list is dropped for being older than 90 seconds.
    ''' </summary>
    Private BTRIS_RisultatiPresenti As Boolean

    ''' <summary>
    ''' Timestamp of the newest data set BTRIS_Elabora has handled. It starts at the Date default,
    ''' so the first set received is always newer; a set that is not newer than this value skips
    ''' goal detection.
    ''' </summary>
    Private DataUltimoSetProc As Date

    Private m_timerRIS_Soccer As Timer
    ''' <summary>
    ''' Soccer event ids requested from the per-event endpoint. BFSoccer_Ricevi rebuilds it from
    ''' in-play markets and prunes ids that the response no longer contains.
    ''' </summary>
    Private m_listaIdEventiCalcioLive As List(Of String)
    ''' <summary>
    ''' Assigning Nothing to a Date gives its default value. Scrivifrmdatilive compares against that
    ''' default to decide whether source [2] has ever returned results.
    ''' </summary>
    Private m_DataUltimoSetRisBF As Date = Nothing
    ''' <summary>
    ''' Copied from BTRIS_Header.dataris each time BTSoccer_Ricevi accepts a payload, and shown as
    ''' the last update time for source [1].
    ''' </summary>
    Private m_DataUltimoSetRisBT As Date = Nothing

    ''' <summary>
    ''' URL template for the IT jurisdiction, passed through AESD with API_KEY before use. The
    ''' resulting text must contain "%1", which is replaced by the comma-joined event ids; the INT
    ''' and ES variants below also carry "%2" for the language.
    ''' </summary>
    Private BFCalcio_Url As String = "53uWzlLhh1tkDmX51RzHsA==Thlml9zZPLE1ERnJe8wUB0CGZslrtoYLWmL5cpe+sdYuktU2iT0jOcZGZUQ8eA9RXMmaoEbisNIlX5bD4XWuxltQ+jieFj3MWgvpOpfehjYBDitDKrqpA6aoCbOW80BjzrHg3fudpQeXpm/G9sEqBSQs4CGgq7wGHZpBfTLGX5o="

    Private BFCalcio_Url_INT As String = "lCgJLcWTXb+L6pYPOAw4rA==vnUfVcg22YepjoxkjUJZAQwVw7gzzbY2sxKQyIfYip4V/v/sxw3bBloA6pNhcRy/008IXn5SI3+lcKMZup9C651QcBN5Sc0AvfOqV+gREOOoN3/qXaBYjke1BIVNft50W3fnaX0mn3auvJ2vxwWEQFYKUYgp4zsQWY+de1usXZU="
    Private BFCalcio_Url_ES As String = "7WBG+SQIKgEnY46A/U482w==2n+u7qRNZsOCiZjU3+ne6dc/Nou+Vex/A8gaypVrnG6+fLk/MGTL0htV5h441q0yfA4XTOp2OT68P0R1VaYSNiLzoToh3jf0LDgN9lg257uEg4EpjdZTC0TDQCdBKwWB1A8ZllGrr9EsMoAvw0UvAP663xoOOHzUf8HDn9nKD+8="


    ''' <summary>
    ''' Rebuilt as a new list on every BFSoccer_Ricevi call and filled batch by batch.
    ''' BFSoccer_Elabora reads it, so it must have been assigned by a receive call before
    ''' elaboration.
    ''' </summary>
    Private BFCalcioResults As List(Of BFCalcioResult)
    Private m_timerRIS_Tennis As Timer
    ''' <summary>
    ''' Set to Now whenever UpdateTBScores gets a non-empty response body, even one with zero
    ''' results, and displayed in the form.
    ''' </summary>
    Private TBLastResults As Date = Nothing
    ''' <summary>
    ''' True only after a tennis/basketball response that contained at least one result; every
    ''' empty, failed or skipped poll sets it to False.
    ''' </summary>
    Public RisultatiLiveTBDisponibili As Boolean
    ''' <summary>
    ''' Event ids sent to the tennis/basketball endpoint. Ids of in-play markets are added, and ids
    ''' missing from a non-empty response are removed.
    ''' </summary>
    Public TennisBasketlistaIds As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Each tennis template is passed through AESD with API_KEY, and its "%1" is replaced by all
    ''' ids in TennisBasketlistaIds in a single request, without batching.
    ''' </summary>
    Private TennisResultsUrl As String = "PbMvV8Cddxzladu2dsDsdA==BNTPLEz9PFOO8t90HvLmEWHy8k1LLttm2OurAojifY9/ObFYsRXtOgJ6vlXQOA0j2cfhaICToMzSVK1XUVrJA8JWOAzA+awmFMrAA8oiWfBgFNkRn6QBR/DLCMGKrtSJ"
    Private TennisResultUrlCOM As String = "KvveFerEdsgkt+ipWUk4GA==cLsU1Q0zPa5vYuoaKhlWONsUEd5uO1mI/xIX/GOlJ9YZseMEP9wmdfa8XewGGZjuOIJKJ9PvvS2iM1Jtp9LzPF+udftfx+8nMY4nhnXL0C4mZj6fGNfP1lTOGH5aU3kW"
    Private TennisResultUrlES As String = "YFlPFt9BXhY7irWaVw9Tnw==JQAL5GgzY4xcovJO/r5HpvBwOt9vO6SydMHmw75m38Tu0F8/llHSNNSI1qB4u+QvCyLO+Qnkc/OjlAsbxdN44fLBzrwV/gFlKCLKFkBapDjFpXVEUE0ggUX7X0Zl1A9W"


    ''' <summary>
    ''' Starts at 15 minutes. After each successful tipsters fetch it follows the header's
    ''' aggfreqsec, falling back to 30 minutes when that value is not positive.
    ''' </summary>
    Private m_timerTIPSTERS As Timer

    ''' <summary>
    ''' Starts at one hour and is then driven by BTRIS_StandingsHeader.aggfreqsec, with a 30-minute
    ''' fallback.
    ''' </summary>
    Private m_timerSTANDINGS As Timer


    ''' <summary>
    ''' Starts at one hour. After a successful fetch it follows BTTerminate_Header.aggfreqsec, and a
    ''' non-positive value gives 15 seconds rather than an hour.
    ''' </summary>
    Private m_timerTERMINATE As Timer


    ''' <summary>
    ''' Builds the five timers with default intervals of 15 s, 5 s, 15 min, 1 h and 1 h, then runs
    ''' each fetch once straight away. The timers are not started here, so polling continues only
    ''' after the caller uses the Start methods. The Async Sub fetches return at their first pending
    ''' Await, so the constructor finishes before their data arrives.
    ''' </summary>
    Public Sub New()
        m_timerRIS_Soccer = New Timer
        m_timerRIS_Soccer.Interval = 15000
        AddHandler m_timerRIS_Soccer.Tick, AddressOf m_timerRIS_Soccer_Tick

        m_timerRIS_Tennis = New Timer
        m_timerRIS_Tennis.Interval = 5000
        AddHandler m_timerRIS_Tennis.Tick, AddressOf m_timerRIS_Tennis_Tick

        m_timerTIPSTERS = New Timer
        m_timerTIPSTERS.Interval = 900000
        AddHandler m_timerTIPSTERS.Tick, AddressOf m_timerTIPSTERS_Tick

        m_timerSTANDINGS = New Timer
        m_timerSTANDINGS.Interval = 3600000
        AddHandler m_timerSTANDINGS.Tick, AddressOf m_timerSTANDINGS_Tick

        m_timerTERMINATE = New Timer
        m_timerTERMINATE.Interval = 3600000
        AddHandler m_timerTERMINATE.Tick, AddressOf m_timerTERMINATE_Tick

        TentaRicezioneCalcio()
        TentaRicezioneTennis()
        TentaRicezioneTipsters()
        TentaRicezioneStandings()
        TentaRicezioneTERMINATE()
    End Sub

    ''' <summary>
    ''' Polls tennis and basketball only while live results are enabled, but always refreshes the
    ''' form. UpdateTBScores is an Async Sub and is not awaited, so the form can show the state from
    ''' a previous poll.
    ''' </summary>
    Private Sub TentaRicezioneTennis()
        Try
            If BTOptions.Risultati.RisultatiLiveAttivi Then
                UpdateTBScores()
            End If
            Scrivifrmdatilive()
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Starting a timer only enables its Tick, so the next fetch comes one Interval later. The
    ''' constructor has already made the immediate first fetch.
    ''' </summary>
    Public Sub StartRisCalcio()
        m_timerRIS_Soccer.Start()
    End Sub

    Public Sub StartRisTennis()
        m_timerRIS_Tennis.Start()
    End Sub

    Public Sub StartTipsters()
        m_timerTIPSTERS.Start()
    End Sub

    Public Sub StartStandings()
        m_timerSTANDINGS.Start()
    End Sub

    Public Sub StartTerminate()
        m_timerTERMINATE.Start()
    End Sub

    Public Sub StopRisCalcio()
        m_timerRIS_Soccer.Stop()
    End Sub

    Public Sub StopRisTennis()
        m_timerRIS_Tennis.Stop()
    End Sub

    Public Sub StopTipsters()
        m_timerTIPSTERS.Stop()
    End Sub

    Public Sub StopStandings()
        m_timerSTANDINGS.Stop()
    End Sub

    Public Sub StopTerminate()
        m_timerTERMINATE.Stop()
    End Sub

    ''' <summary>
    ''' Runs only when ValidSession() is true. UpdateCalcioScores is an Async Sub and is not
    ''' awaited, so the BTRIS_RisultatiPresenti test below normally sees the state left by an
    ''' earlier completed update.
    ''' </summary>
    Private Sub TentaRicezioneCalcio()
        Try
            If ValidSession() Then
                UpdateCalcioScores()
                If (BTRIS_RisultatiPresenti) Then

                    RaiseEvent RisultatiPresenti(Me)
                    ' Follows the server's requested frequency. For example, aggfreqsec 10 gives
                    ' 10000 ms, while 0 or a negative value falls back to 15000 ms. The Interval
                    ' is written only when it differs, which avoids resetting the countdown on
                    ' every tick.
                    If (m_timerRIS_Soccer.Interval <> BTRIS_Header.aggfreqsec * 1000) Then
                        If (BTRIS_Header.aggfreqsec > 0) Then
                            m_timerRIS_Soccer.Interval = BTRIS_Header.aggfreqsec * 1000
                        Else
                            m_timerRIS_Soccer.Interval = 15000
                        End If
                    End If
                Else
                    ' With no results the header frequency is ignored and polling returns to 15
                    ' seconds.
                    RaiseEvent RisultatiAssemti(Me)
                    m_timerRIS_Soccer.Interval = 15000
                End If
                Scrivifrmdatilive()
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub m_timerRIS_Soccer_Tick(sender As Object, e As EventArgs)
        TentaRicezioneCalcio()
    End Sub

    Private Sub m_timerRIS_Tennis_Tick(sender As Object, e As EventArgs)
        TentaRicezioneTennis()
    End Sub

    Private Sub m_timerTIPSTERS_Tick(sender As Object, e As EventArgs)
        TentaRicezioneTipsters()
    End Sub


    Private Sub m_timerSTANDINGS_Tick(sender As Object, e As EventArgs)
        TentaRicezioneStandings()
    End Sub

    Private Sub m_timerTERMINATE_Tick(sender As Object, e As EventArgs)
        TentaRicezioneTERMINATE()
    End Sub

    ''' <summary>
    ''' Adds an id once; duplicates are ignored and the list is created on first use. Exceptions are
    ''' swallowed, so a failure leaves the list unchanged.
    ''' </summary>
    Public Sub tryCalcioAddEventID(ByVal idevento As String)
        Try
            If m_listaIdEventiCalcioLive Is Nothing Then
                m_listaIdEventiCalcioLive = New List(Of String)
            End If
            If Not m_listaIdEventiCalcioLive.Contains(idevento) Then
                m_listaIdEventiCalcioLive.Add(idevento)
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Merges BFCalcioResults into ListaBTRis. If no header exists yet it creates one with
    ''' aggfreqsec 15. Because it runs after BTSoccer_Ricevi has replaced ListaBTRis, its changes
    ''' sit on top of the newest list from the other source. An exception stops the loop, and
    ''' records already updated keep their new values.
    ''' </summary>
    Public Sub BFSoccer_Elabora()
        Try
            If BTRIS_Header Is Nothing Then
                BTRIS_Header = New cls_BTHeaderRisultati
                BTRIS_Header.dataris = Now
                BTRIS_Header.aggfreqsec = 15
            End If
            If ListaBTRis Is Nothing Then
                ListaBTRis = New List(Of cls_BTRis)
            End If

            ' Recupero i risultati presenti e aggiorno la ListaRis
            For Each nr As BFCalcioResult In BFCalcioResults
                ' Looks for an existing soccer record with the same event id and sport "1". If
                ' none is found, a new record with idfonte 1 is appended and updated below like
                ' any other.
                Dim risex As cls_BTRis = ListaBTRis.Find(Function(r As cls_BTRis) r.idEvento = nr.eventId.ToString _
                  And r.idsport.ToString = "1")

                If (risex Is Nothing) Then
                    'Aggiungo risultato
                    Dim nrbt As New cls_BTRis
                    nrbt.idEvento = nr.eventId.ToString
                    nrbt.GoalAtt_H = BTCint(nr.score.home.score)
                    nrbt.GoalAtt_A = BTCint(nr.score.away.score)
                    nrbt.MinutoVero = nr.timeElapsed
                    nrbt.dataelab = Now
                    nrbt.elaborato = True
                    nrbt.idfonte = 1
                    ListaBTRis.Add(nrbt)
                    risex = nrbt
                End If

                Dim ris As BFCalcioScore = nr.score
                ' Nothing is updated unless both current scores are non-empty. When they are, the
                ' header's dataris is refreshed to now, which keeps BTRIS_Elabora from dropping
                ' the list as stale.
                If ((Not ris.home.score Is Nothing) AndAlso (ris.home.score <> "") AndAlso ris.away.score _
                    IsNot Nothing AndAlso (ris.away.score <> "")) Then

                    BTRIS_Header.dataris = Date.Now

                    risex.GoalAtt_H = BTCint(ris.home.score)
                    risex.GoalAtt_A = BTCint(ris.away.score)
                    risex.MinutoVero = nr.timeElapsed

                    ' The half-time goal count can only grow. For example, a stored 1 stays 1 if
                    ' the feed later reports 0 or an empty value.
                    If (Not ris.home.halfTimeScore Is Nothing) AndAlso (ris.home.halfTimeScore <> "") AndAlso BTCint(ris.home.halfTimeScore) > risex.GoalF1T_H Then
                        risex.GoalF1T_H = BTCint(ris.home.halfTimeScore)
                    End If

                    If (Not ris.away.halfTimeScore Is Nothing) AndAlso (ris.away.halfTimeScore <> "") AndAlso BTCint(ris.away.halfTimeScore) > risex.GoalF1T_A Then
                        risex.GoalF1T_A = BTCint(ris.away.halfTimeScore)
                    End If

                    ' Penalty scores, unlike half-time scores, are overwritten with whatever
                    ' non-empty value arrives.
                    If Not ris.home.penaltiesScore Is Nothing AndAlso ris.home.penaltiesScore <> "" Then
                        risex.GoalPenalties_H = BTCint(ris.home.penaltiesScore)
                    End If
                    If Not ris.away.penaltiesScore Is Nothing AndAlso ris.away.penaltiesScore <> "" Then
                        risex.GoalPenalties_A = BTCint(ris.away.penaltiesScore)
                    End If

                    ' Converts the feed status into tempopartita codes: 1 first half, 2 second
                    ' half, 3 interval, 5 first extra half, 6 extra-time interval, 8 second extra
                    ' half, 7 penalties, 4 finished. MinutoBarra is capped per phase while
                    ' MinutoVero includes added time. For example, KickOff with 47 regular and 2
                    ' added minutes gives MinutoBarra 45, MinutoVero 49, and a status reading
                    ' "<first-half text>, 49'".
                    If (Not nr.matchStatus Is Nothing) Then
                        Select Case nr.matchStatus
                            Case "KickOff"  '00	INIZIO PARTITA	Si	No	No	No
                                risex.tempopartita = 1
                                risex.MinutoBarra = Math.Min(nr.elapsedRegularTime, 45)
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_1T + ", " + risex.MinutoVero.ToString + "'"
                            Case "FirstHalfEnd"   '01	FINE PRIMO TEMPO	Si	No	No	Confermata
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Fine1T
                                risex.tempopartita = 3
                                risex.MinutoBarra = 45
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime
                            Case "SecondHalfKickOff"  '02	INIZIO SECONDO TEMPO	Si	No	No	No
                                risex.MinutoBarra = Math.Min(nr.elapsedRegularTime, 90)
                                risex.tempopartita = 2
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_2T + ", " + risex.MinutoVero.ToString + "'"

                            Case "HalfTimeOvertime"   '03	INTERVALLO TEMPI SUPPLETTIVI	Si	No	Si	Confermata
                                risex.MinutoBarra = 45
                                risex.tempopartita = 3
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Fine1T
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime

                            Case "FirstHalfOvertime"   '04	PRIMO TEMPO SUPPLETTIVO	Si	No	No	Non Confermata
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_TempiSuppl + ", " + risex.MinutoVero.ToString + "'"
                                risex.tempopartita = 5
                                risex.MinutoBarra = Math.Min(nr.elapsedRegularTime + nr.elapsedAddedTime, 115)

                            Case "SecondHalfOvertime"   '05	SECONDO TEMPO SUPPLETTIVO	Si	No	No	Non Confermata
                                risex.MinutoBarra = Math.Min(nr.elapsedRegularTime + nr.elapsedAddedTime, 120)
                                risex.tempopartita = 8
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_2TS + ", " + risex.MinutoVero.ToString + "'"

                            Case "ExtraTimeKickOff"   '09	INIZIO TEMPO SUPPLETTIVO	Si	No	No	No
                                risex.MinutoBarra = Math.Min(nr.elapsedRegularTime + nr.elapsedAddedTime, 115)
                                risex.tempopartita = 5
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_TempiSuppl + ", " + risex.MinutoVero.ToString + "'"

                            Case "ExtraTimePause"   '10	INTERVALLO TEMPO SUPPLETTIVO	Si	No	No	No
                                risex.MinutoBarra = 105
                                risex.MinutoVero = 105
                                risex.tempopartita = 6
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Fine1TS

                            Case "ExtraTimeSecondHalfKickOff"   '11	INIZIO SECONDO TEMPO SUPPLETTIVO	Si	No	No	No
                                risex.MinutoBarra = Math.Min(nr.elapsedRegularTime + nr.elapsedAddedTime, 120)
                                risex.tempopartita = 8
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_2TS + ", " + risex.MinutoVero.ToString + "'"

                            Case "Penalties", "AwaitingPenaltyShootout"   '12	CALCI DI RIGORE	Si	No	No	No
                                risex.MinutoBarra = 120
                                risex.MinutoVero = 120
                                risex.tempopartita = 7       'CDR
                                risex.StatoPartita = My.Resources.RisorseBT.Stato_Partita_CDR

                            ' A finished match takes its final score from fullTimeScore when that
                            ' is non-empty, replacing the live score copied above.
                            Case "Finished"   '20	TERMINATA	No	No	No	No
                                risex.tempopartita = 4
                                risex.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Terminata
                                If (Not ris.home.fullTimeScore Is Nothing) And (ris.home.fullTimeScore <> "") Then
                                    risex.GoalAtt_H = BTCint(ris.home.fullTimeScore)
                                End If
                                If (Not ris.away.fullTimeScore Is Nothing) And (ris.away.fullTimeScore <> "") Then
                                    risex.GoalAtt_A = BTCint(ris.away.fullTimeScore)
                                End If
                                risex.MinutoBarra = nr.elapsedRegularTime
                                risex.MinutoVero = nr.elapsedRegularTime + nr.elapsedAddedTime

                            ' No field is changed for this status, so the record keeps whatever
                            ' the previous status set.
                            Case "AwaitingOvertime"    '70	ATTENDENTE SUPPLEMENTARI	No	No	No	No

                        End Select

                    End If

                    ' Card and corner counts are copied only while the stored value is -1. Any
                    ' other value is kept, so later changes in the feed do not reach records that
                    ' already hold a count.
                    If (risex.CartelliniGialli_H = -1) Then
                        risex.CartelliniGialli_H = ris.home.numberOfYellowCards
                    End If
                    If (risex.CartelliniGialli_A = -1) Then
                        risex.CartelliniGialli_A = ris.away.numberOfYellowCards
                    End If
                    If (risex.CartelliniRossi_H = -1) Then
                        risex.CartelliniRossi_H = ris.home.numberOfRedCards
                    End If
                    If (risex.CartelliniRossi_A = -1) Then
                        risex.CartelliniRossi_A = ris.away.numberOfRedCards
                    End If

                    If (risex.CalciDAngolo_H = -1) Then
                        risex.CalciDAngolo_H = ris.home.numberOfCorners
                    End If
                    If (risex.CalciDAngolo_A = -1) Then
                        risex.CalciDAngolo_A = ris.away.numberOfCorners
                    End If
                End If

            Next

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Writes the source and event summaries into GLOB_frmdatilive, creating the form on first use.
    ''' Source [1] reflects BTRIS_RisultatiBTDisponibili and source [2] reflects
    ''' BTRIS_RisultatiBFDisponibili. Exceptions are swallowed, so labels that were not reached keep
    ''' their previous text.
    ''' </summary>
    Public Sub Scrivifrmdatilive()
        Try
            If GLOB_frmdatilive Is Nothing Then
                GLOB_frmdatilive = New frmdatilive
            End If

            ' When neither soccer source is available, only the "no live events" text and blank
            ' counters are shown.
            If BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili Then

                If BTRIS_RisultatiBTDisponibili Then
                    GLOB_frmdatilive.lblFonte1.Text = "[1] " & My.Resources.RisorseBT.Ultimo_aggiornamento & ": " & m_DataUltimoSetRisBT.ToString("G", BTDATEFORMAT)
                Else
                    GLOB_frmdatilive.lblFonte1.Text = "[1] " & My.Resources.RisorseBT.Non_Disp_Abbr
                End If

                If BTRIS_RisultatiBFDisponibili Then
                    ' The BF flag can be True while no batch has ever returned a result. The
                    ' timestamp then still holds the Date default, so the text shows "not
                    ' available" instead of a meaningless date.
                    If m_DataUltimoSetRisBF <> Nothing Then
                        GLOB_frmdatilive.lblFonte2.Text = "[2] " & My.Resources.RisorseBT.Ultimo_aggiornamento & ": " & m_DataUltimoSetRisBF.ToString("G", BTDATEFORMAT)
                    Else
                        GLOB_frmdatilive.lblFonte2.Text = "[2] " & My.Resources.RisorseBT.Ultimo_aggiornamento & ": " & My.Resources.RisorseBT.Non_Disp_Abbr
                    End If
                Else
                    GLOB_frmdatilive.lblFonte2.Text = "[2] " & My.Resources.RisorseBT.Non_Disp_Abbr
                End If

                ' This label shows the current size of ListaBTRis, which includes records merged
                ' from both sources.
                GLOB_frmdatilive.Label2.Text = My.Resources.RisorseBT.Numero_eventi_live_con_risultati & ": " & ListaBTRis.Count.ToString
                If Not listaTerminate Is Nothing Then
                    GLOB_frmdatilive.Label3.Text = My.Resources.RisorseBT.Numero_eventi_terminati & ": " & listaTerminate.Count.ToString
                Else
                    GLOB_frmdatilive.Label3.Text = ""
                End If
            Else
                GLOB_frmdatilive.lblFonte1.Text = My.Resources.RisorseBT.Eventi_Live_No_Disp
                GLOB_frmdatilive.Label2.Text = ""
                GLOB_frmdatilive.Label3.Text = ""
            End If

            ' The count comes from ContaRisTennisBasket, which returns 0 if the result list was
            ' never created.
            If RisultatiLiveTBDisponibili Then
                GLOB_frmdatilive.lblTennis.Text = String.Format(My.Resources.RisorseBT.Tennis_Risultati, ContaRisTennisBasket.ToString)
                GLOB_frmdatilive.lbltennislast.Text = My.Resources.RisorseBT.Ultimo_aggiornamento & ": " & TBLastResults.ToString("G", BTDATEFORMAT)
            Else
                GLOB_frmdatilive.lblTennis.Text = ""
                GLOB_frmdatilive.lbltennislast.Text = ""
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Same add-once rule as tryCalcioAddEventID, applied to the public tennis/basketball id list.
    ''' </summary>
    Public Sub tryTennisBasketAddEventID(ByVal idevento As String)
        Try
            If TennisBasketlistaIds Is Nothing Then
                TennisBasketlistaIds = New List(Of String)
            End If
            If Not TennisBasketlistaIds.Contains(idevento) Then
                TennisBasketlistaIds.Add(idevento)
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 both when the list does not exist and when reading it fails.
    ''' </summary>
    Public Function ContaRisTennisBasket() As Integer
        Try
            If (BTTennisBasketResults Is Nothing) Then
                Return 0
            End If
            Return BTTennisBasketResults.Count

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds a one-line status for tennis ("2") or basketball ("7522"). Any other eventTypeId, or
    ''' an exception, leaves the function without a Return, so the caller receives Nothing.
    ''' </summary>
    Public Function getTBStatus(ByRef ris As BFTennisResult) As String
        Try
            Select Case ris.eventTypeId.ToString
                Case "2"
                    ' Holds at most five set scores (indices 0 to 4); a sixth entry in the home
                    ' gameSequence raises an exception, which is caught. ultimoset tracks only the
                    ' home sequence, so away entries beyond it are not printed.
                    Dim temp(4) As String
                    Dim i = 0
                    Dim ultimoset = -1
                    Dim uss As String
                    For Each s In ris.score.home.gameSequence
                        temp(i) = s
                        If i > ultimoset Then ultimoset = i
                        i += 1
                    Next
                    i = 0
                    For Each s In ris.score.away.gameSequence
                        temp(i) += "-" + s
                        i += 1
                    Next
                    uss = ""
                    ' Example: home gameSequence "6","3", away "4","6", and current games 2-1.
                    ' This gives "6-4 | 3-6 | 2-1", and with no matchStatus the text is prefixed
                    ' with the abbreviation for currentSet followed by " set | ".
                    For i = 0 To ultimoset
                        uss += temp(i) + " | "
                    Next
                    uss += ris.score.home.games.ToString + "-" + ris.score.away.games.ToString
                    ' While a match has no status only the set is shown as the prefix. Otherwise
                    ' the status is appended, with "Finished" and "RainDelay" replaced by
                    ' localized text and any other value passed through unchanged.
                    If (ris.matchStatus Is Nothing) Then
                        uss = getAbbreviazContatore(ris.currentSet) + " set | " + uss
                    Else
                        uss += " | " + ris.matchStatus.Replace("Finished", My.Resources.RisorseBT.Eventi_Terminata).Replace("RainDelay", My.Resources.RisorseBT.TENNIS_Sospesa_per_pioggia)
                    End If
                    Return uss
                ' Basketball statuses map to quarter labels with the elapsed minutes, for example
                ' "Q3, 5'". Unknown statuses are returned as received.
                Case "7522"
                    Select Case ris.status
                        Case "FirstPeriod"
                            Return "Q1, " + ris.timeElapsed.ToString + "'"
                        Case "SecondPeriod"
                            Return "Q2, " + ris.timeElapsed.ToString + "'"
                        Case "FirstHalfEnd"
                            Return My.Resources.RisorseBT.RIS_Match_Status_Fine1Meta_Basket
                        Case "SecondHalfEnd"
                            Return My.Resources.RisorseBT.RIS_Match_Status_Terminata
                        Case "ThirdPeriod"
                            Return "Q3, " + ris.timeElapsed.ToString + "'"
                        Case "FourthPeriod"
                            Return "Q4, " + ris.timeElapsed.ToString + "'"
                        Case "PeriodBreak"
                            Return My.Resources.RisorseBT.RIS_Match_Status_PausaPeriodo_Basket
                        Case "ExtraTime"
                            Return My.Resources.RisorseBT.RIS_Match_Status_TempiSuppl
                        Case Else
                            Return ris.status
                    End Select
            End Select
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function

    ''' <summary>
    ''' Needs an internet connection and live results enabled. After a successful fetch it retunes
    ''' the timer; for example, aggfreqsec 120 gives 120000 ms, and a non-positive value gives 15000
    ''' ms. The event is raised even when no header was decoded.
    ''' </summary>
    Private Async Sub TentaRicezioneTERMINATE()
        Try
            If StatoConnessioneInternet Then
                If BTOptions.Risultati.RisultatiLiveAttivi Then
                    If (Await BTRIS_RiceviTerminate()) Then

                        If Not BTTerminate_Header Is Nothing Then
                            If m_timerTERMINATE.Interval <> BTTerminate_Header.aggfreqsec * 1000 Then
                                If BTTerminate_Header.aggfreqsec > 0 Then
                                    m_timerTERMINATE.Interval = BTTerminate_Header.aggfreqsec * 1000
                                Else
                                    m_timerTERMINATE.Interval = 15000
                                End If
                            End If
                        End If
                        RaiseEvent VariazioneTerminate(Me)

                    End If
                End If
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' On success the timer follows BTRIS_StandingsHeader.aggfreqsec. For example, 1800 seconds
    ''' gives 1800000 ms, and a non-positive value gives 30 minutes.
    ''' </summary>
    Private Async Sub TentaRicezioneStandings()
        Try
            If BTOptions.Risultati.RisultatiLiveAttivi Then
                If (Await RiceviStandings()) Then
                    If m_timerSTANDINGS.Interval <> BTRIS_StandingsHeader.aggfreqsec * 1000 Then
                        If BTRIS_StandingsHeader.aggfreqsec > 0 Then
                            m_timerSTANDINGS.Interval = BTRIS_StandingsHeader.aggfreqsec * 1000
                        Else
                            m_timerSTANDINGS.Interval = 30 * 60 * 1000
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The VariazioneTipsters event fires only when RiceviTipsters returned True, after the
    ''' interval has been adjusted from BTRIS_TipstersHeader.
    ''' </summary>
    Private Async Sub TentaRicezioneTipsters()
        Try
            If BTOptions.Risultati.RisultatiLiveAttivi Then
                If (Await RiceviTipsters()) Then

                    If m_timerTIPSTERS.Interval <> BTRIS_TipstersHeader.aggfreqsec * 1000 Then
                        If BTRIS_TipstersHeader.aggfreqsec > 0 Then
                            m_timerTIPSTERS.Interval = BTRIS_TipstersHeader.aggfreqsec * 1000
                        Else
                            m_timerTIPSTERS.Interval = 30 * 60 * 1000
                        End If
                    End If
                    RaiseEvent VariazioneTipsters(Me)
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    ''' <summary>
    ''' Fetches the tipsters payload, a Base64 string of gzip-compressed text. It decodes the header
    ''' into BTRIS_TipstersHeader, the list into BTListaTipsters and, when present, head-to-head
    ''' data into BTListaH2H. It returns False on an empty or filtered body or on an error.
    ''' </summary>
    Private Async Function RiceviTipsters() As Task(Of Boolean)
        Try
            Dim URLDIRTIPSTERSRES As String

            ' The COM and ES branches use the same template; each template is passed through AESD
            ' with API_KEY below.
            If ExchangeJurisdiction = "IT" Then
                URLDIRTIPSTERSRES = "9ophu++vLRSr6lyAP4QFCA==oketNscX21VKYxn3ramNFijy7o5ziVp7NQ+iO3R2rTR0/AJPIqsKLc8AtV1bydNK9VyuYaXTIx7OqBjuLIAydQ=="

            ElseIf (ExchangeJurisdiction = "COM") Then
                URLDIRTIPSTERSRES = "YNiuc+I0WFBl0ZF3/znq4Q==tWjTiihfHi3KGSqGGLiKzJhNH8anstnHalaiEwZD5ytd1GLTIiofHkzU5vP4L1cxSRbKstCc6dGZG8GjgxlLbQ=="
            ElseIf (ExchangeJurisdiction = "ES") Then
                URLDIRTIPSTERSRES = "YNiuc+I0WFBl0ZF3/znq4Q==tWjTiihfHi3KGSqGGLiKzJhNH8anstnHalaiEwZD5ytd1GLTIiofHkzU5vP4L1cxSRbKstCc6dGZG8GjgxlLbQ=="

            End If


            URLDIRTIPSTERSRES = AESD(URLDIRTIPSTERSRES, API_KEY)
            Dim response As Net.Http.HttpResponseMessage = Await HTTPClientRIS.GetAsync(URLDIRTIPSTERSRES)
            response.EnsureSuccessStatusCode()
            Dim jsonResponse As String = Await response.Content.ReadAsStringAsync()

            ' A body containing the marker text checked here is treated as no data rather than
            ' decoded, since it would not be valid Base64.
            If jsonResponse.Length > 0 AndAlso Not jsonResponse.Contains("Imunify360") Then
                Dim decodedData As Byte() = Convert.FromBase64String(jsonResponse)

                Dim datauncompressed As String
                Using ms As New MemoryStream(decodedData)
                    Using gzipStream As New GZipStream(ms, CompressionMode.Decompress)
                        Using reader As New StreamReader(gzipStream)
                            datauncompressed = reader.ReadToEnd()
                        End Using
                    End Using
                End Using

                ' The decompressed text is split on "#####". Part 0 is the header JSON and part 1
                ' the list JSON; fewer than two parts raises an index exception, which is caught
                ' and gives False.
                Dim arr() As String = Split(datauncompressed, "#####")

                Dim strHead As String = arr(0)
                BTRIS_TipstersHeader = JsonConvert.DeserializeObject(Of cls_BTHeaderRisultati)(strHead)

                Dim strBody As String = arr(1)
                BTListaTipsters = JsonConvert.DeserializeObject(Of List(Of clTipsters))(strBody)

                ' UBound above 1 means at least three parts, so head-to-head data is optional.
                ' Without it, BTListaH2H keeps its previous value.
                If UBound(arr) > 1 Then
                    Dim strH2H As String = arr(2)
                    BTListaH2H = JsonConvert.DeserializeObject(Of List(Of BT_H2HDiEvento))(strH2H)
                End If

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' An error whose message contains "403" switches live results off globally. Every
            ' fetch gated on RisultatiLiveAttivi then does nothing, and the timers keep ticking
            ' idly until the option is turned on again.
            If ex.Message.Contains("403") Then
                BTOptions.Risultati.RisultatiLiveAttivi = False
                MessaggioErroreTemporizzato("Live results server is not available. Live results are switched off.", 300, 220, 10000, -1, -1, False)
            End If
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Order matters here. BTSoccer_Ricevi replaces ListaBTRis wholesale, so BFSoccer_Elabora must
    ''' run after it, or the merged data would be discarded. BTRIS_Elabora runs last so goal
    ''' detection sees both sources. With live results off, both availability flags are cleared and
    ''' nothing is fetched.
    ''' </summary>
    Public Async Sub UpdateCalcioScores()
        Try

            If (BTOptions.Risultati.RisultatiLiveAttivi) Then

                Dim risbt As Boolean = Await BTSoccer_Ricevi()
                BTRIS_RisultatiBTDisponibili = risbt

                Dim ris As Boolean = Await BFSoccer_Ricevi()
                BTRIS_RisultatiBFDisponibili = ris

                If BTRIS_RisultatiBFDisponibili Then
                    BFSoccer_Elabora()
                End If

                Await BTRIS_Elabora()
            Else
                BTRIS_RisultatiBTDisponibili = False
                BTRIS_RisultatiBFDisponibili = False
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes m_listaIdEventiCalcioLive from the market list, then requests results in batches
    ''' and collects them in BFCalcioResults. It returns True whenever there was at least one id to
    ''' request, even if nothing came back, and False when there are no ids, no session or no
    ''' connection.
    ''' </summary>
    Private Async Function BFSoccer_Ricevi() As Task(Of Boolean)
        Try
            If StatoConnessioneInternet Then
                If ValidSession() Then
                    If (m_listaIdEventiCalcioLive Is Nothing) Then
                        m_listaIdEventiCalcioLive = New List(Of String)
                    End If

                    ' Only open, in-play soccer markets qualify. Their event ids are added but
                    ' never removed here; removal happens after the responses are read.
                    If (BTListaMercati IsNot Nothing) Then
                        Dim ltm = BTListaMercati.FindAll(Function(b) b.idSport = "1" And b.MKT_ingioco And Not b.btMarketbook Is Nothing AndAlso Not b.btMarketbook.status = MarketStatus.CLOSED)
                        For Each b In ltm
                            ' Example: an event that opened 200 minutes ago is skipped, one that
                            ' opened 30 minutes ago is added. An open date in the future gives a
                            ' negative span and also passes.
                            Dim tempoevento = Now - b.btMarketcatalogue.event.openDate.ToLocalTime
                            If tempoevento.TotalMinutes < 180 Then
                                tryCalcioAddEventID(b.idEvento)
                            End If
                        Next
                    End If

                    BFCalcioResults = New List(Of BFCalcioResult)
                    Dim url As String
                    If (m_listaIdEventiCalcioLive.Count > 0) Then
                        Dim pointer As Integer = -1
                        ' pointer starts at -1 and marks the last id sent. The inner loop takes up
                        ' to 600 ids per request, so 1250 ids make three requests of 600, 600 and
                        ' 50.
                        While (pointer < m_listaIdEventiCalcioLive.Count - 1)
                            Dim listascan As New List(Of String)

                            While (listascan.Count < 600 And pointer < m_listaIdEventiCalcioLive.Count - 1)
                                pointer += 1
                                listascan.Add(m_listaIdEventiCalcioLive(pointer))
                            End While

                            ' IT uses a template with only the id placeholder. ES and every other
                            ' jurisdiction also replace "%2" with the configured language.
                            If ExchangeJurisdiction = "IT" Then
                                url = AESD(BFCalcio_Url, API_KEY).Replace("%1", String.Join(",", listascan))

                            ElseIf ExchangeJurisdiction = "ES" Then
                                url = AESD(BFCalcio_Url_ES, API_KEY).Replace("%1", String.Join(",", listascan)).Replace("%2", BTOptions.Generale.language)
                            Else
                                url = AESD(BFCalcio_Url_INT, API_KEY).Replace("%1", String.Join(",", listascan)).Replace("%2", BTOptions.Generale.language)
                            End If
                            Dim response As Net.Http.HttpResponseMessage = Await HTTPClientRIS.GetAsync(url)
                            response.EnsureSuccessStatusCode()
                            Dim jsonResponse As String = Await response.Content.ReadAsStringAsync()

                            If jsonResponse.Length > 0 Then
                                Dim ril As List(Of BFCalcioResult) = JsonConvert.DeserializeObject(Of List(Of BFCalcioResult))(jsonResponse)
                                If (Not ril Is Nothing) Then
                                    If (ril.Count > 0) Then
                                        ' The BF timestamp moves only when a batch returns at
                                        ' least one result, so BTRIS_Elabora treats an empty
                                        ' response as no new data.
                                        m_DataUltimoSetRisBF = Now

                                        For Each evento In ril
                                            BFCalcioResults.Add(evento)
                                        Next
                                    End If
                                End If
                            End If

                        End While

                        ' Ids absent from every response are dropped, so the feed decides when an
                        ' event stops being requested. An event whose market still qualifies is
                        ' added again on the next poll.
                        For Each idev In m_listaIdEventiCalcioLive.ToList
                            Dim risdev As BFCalcioResult = BFCalcioResults.Find(Function(b) b.eventId.ToString = idev)
                            If (risdev Is Nothing) Then
                                m_listaIdEventiCalcioLive.Remove(idev)
                            End If
                        Next

                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            If ex.Message.Contains("403") Then
                BTOptions.Risultati.RisultatiLiveAttivi = False
                MessaggioErroreTemporizzato("Live results server is not available. Live results are switched off.", 300, 220, 10000, -1, -1, False)
            End If
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Fetches a Base64, gzip-compressed soccer payload of "header#####list". On success it
    ''' replaces BTRIS_Header and ListaBTRis and records the header time. If there is no connection,
    ''' or the text is complete but has no separator, the function ends without a Return and yields
    ''' False.
    ''' </summary>
    Private Async Function BTSoccer_Ricevi() As Task(Of Boolean)
        Try
            If StatoConnessioneInternet Then
                Dim URLDIRTENNISRES As String

                If ExchangeJurisdiction = "IT" Then
                    URLDIRTENNISRES = "qItuBnoxLHrFHVElQ/x6HA==v4NaszL+vSYHmA66IEKKO0J7KoRP4t3sbTptZ5zErZ+52MqreyvqLi0IdaZrcqNQFHYYc6E+puoLUKSrR255AA=="

                ElseIf (ExchangeJurisdiction = "ES") Then
                    URLDIRTENNISRES = "6WiIoFP9R2pyKFcAxuxoFQ==wsQdhsb4uIQ8tHL5UKnxKcoIzu5RErvZkYoIt8CumnhaLJ4Q5eb4eBRf/Vqi8fs1MGrb9C/VAGA82f+H8RQdRg=="
                ElseIf (ExchangeJurisdiction = "COM") Then
                    URLDIRTENNISRES = "6WiIoFP9R2pyKFcAxuxoFQ==wsQdhsb4uIQ8tHL5UKnxKcoIzu5RErvZkYoIt8CumnhaLJ4Q5eb4eBRf/Vqi8fs1MGrb9C/VAGA82f+H8RQdRg=="

                End If


                URLDIRTENNISRES = AESD(URLDIRTENNISRES, API_KEY)
                Dim response As Net.Http.HttpResponseMessage = Await HTTPClientRIS.GetAsync(URLDIRTENNISRES, Net.Http.HttpCompletionOption.ResponseContentRead)
                response.EnsureSuccessStatusCode()
                Dim jsonResponse As String = Await response.Content.ReadAsStringAsync()
                ' An empty body, or one containing the filter marker text, returns False and
                ' leaves the existing ListaBTRis in place.
                If jsonResponse IsNot Nothing AndAlso jsonResponse.Length > 0 AndAlso Not jsonResponse.Contains("Imunify360") Then
                    Dim decodedData As Byte() = Convert.FromBase64String(jsonResponse)

                    Dim datauncompressed As String
                    Using ms As New MemoryStream(decodedData)
                        Using gzipStream As New GZipStream(ms, CompressionMode.Decompress)
                            Using reader As New StreamReader(gzipStream)
                                datauncompressed = reader.ReadToEnd()
                            End Using
                        End Using
                    End Using

                    ' The text must end like a JSON array, which guards against a truncated
                    ' payload. If it does not, the soccer list is emptied and False is returned.
                    If datauncompressed.EndsWith("}]") Or datauncompressed.EndsWith("[]") Then
                        If datauncompressed.Contains("#####") Then
                            Dim arr() As String = Split(datauncompressed, "#####")

                            Dim strHead As String = arr(0)
                            BTRIS_Header = JsonConvert.DeserializeObject(Of cls_BTHeaderRisultati)(strHead)
                            ' The source [1] timestamp comes from the server's header, not the
                            ' local clock. The 90-second freshness check in BTRIS_Elabora
                            ' therefore depends on both clocks agreeing.
                            m_DataUltimoSetRisBT = BTRIS_Header.dataris

                            Dim strBody As String = arr(1)
                            ListaBTRis = JsonConvert.DeserializeObject(Of List(Of cls_BTRis))(strBody)
                            Return True
                        End If
                    Else
                        ListaBTRis = New List(Of cls_BTRis)
                        Return False
                    End If
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            If ex.Message.Contains("403") Then
                BTOptions.Risultati.RisultatiLiveAttivi = False
                MessaggioErroreTemporizzato("Live results server is not available. Live results are switched off.", 300, 220, 10000, -1, -1, False)
            End If
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            AddLogDebug(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Processes the current ListaBTRis only when its newest timestamp is later than
    ''' DataUltimoSetProc and less than 90 seconds old. Processing translates status codes, detects
    ''' goals on matching markets and active executors, and spreads lambda values. Data that is too
    ''' old clears the list. It returns False only when header or list is missing or an error
    ''' occurs.
    ''' </summary>
    Private Async Function BTRIS_Elabora() As Task(Of Boolean)
        Try
            If (BTRIS_Header Is Nothing) Then
                BTRIS_RisultatiPresenti = False
                Return False
            End If

            If (ListaBTRis Is Nothing) Then
                BTRIS_RisultatiPresenti = False
                Return False
            End If

            BTRIS_RisultatiPresenti = True

            ' Se ho aggiornamenti procedo...
            ' Questo evento è lanciato per far inviare l'aggiornamento a tutte le getiscistrat
            ' Il controllo per verificare gli aggiornamenti IMPORTANTI è fatto dopo e lanciato con eventi separati
            Dim dataultimomercato As Date = m_DataUltimoSetRisBT
            ' Uses whichever source updated most recently. For example, if BT was set 100 s ago
            ' and BF 40 s ago, the BF time is used and 40 s passes the 90-second check.
            If (m_DataUltimoSetRisBF > m_DataUltimoSetRisBT) Then
                dataultimomercato = m_DataUltimoSetRisBF
            End If

            If (dataultimomercato > DataUltimoSetProc) Then
                ' Considero solo i risultati non vecchi di più di 90 secondi
                Dim diffsec = DateDiff(DateInterval.Second, dataultimomercato, Now)
                If diffsec < 90 Then
                    ' Short status codes are replaced by localized text. A value that is already
                    ' localized matches none of the codes and stays as it is, so repeated passes
                    ' leave it alone.
                    For Each nr In ListaBTRis
                        ' setto stato partita virgolettato
                        If nr.StatoPartita = "INT" Or nr.StatoPartita = "SUSP" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Sospesa
                        ElseIf nr.StatoPartita = "ABD" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Abandoned
                        ElseIf nr.StatoPartita = "CANC" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Cancelled
                        ElseIf nr.StatoPartita = "FT" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Terminata
                        ElseIf nr.StatoPartita = "AET" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_AET
                        ElseIf nr.StatoPartita = "BT" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_BT
                        ElseIf nr.StatoPartita = "P" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_P
                        ElseIf nr.StatoPartita = "PST" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_PST
                        ElseIf nr.StatoPartita = "HT" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Fine1T
                        ElseIf nr.StatoPartita = "PEN" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR
                        ElseIf nr.StatoPartita = "AWD" Then
                            nr.StatoPartita = My.Resources.RisorseBT.RIS_Match_Status_AWD
                        End If

                        ' Prefixes of the form "1°T, " and "2°T, " are swapped for the localized
                        ' half labels while the minute part is kept.
                        nr.StatoPartita = nr.StatoPartita.Replace("1°T, ", My.Resources.RisorseBT.RIS_Match_Status_1T + ", ")
                        nr.StatoPartita = nr.StatoPartita.Replace("2°T, ", My.Resources.RisorseBT.RIS_Match_Status_2T + ", ")


                        If (Not BTListaMercati Is Nothing) Then

                            Dim listam As List(Of clsBTMercato) = BTListaMercati.FindAll(Function(m) m.idEvento = nr.idEvento)

                            For Each m In listam
                                ' gestisco transizioni goal calcio
                                If Not m.MKT_CalcioHGoalPrec = -1 Then
                                    ' -1 in the previous goal count means no reading yet, so the
                                    ' first pass only stores the count. Afterwards, going from 1
                                    ' to 2 sets the goal flag and time, writes a log line and may
                                    ' play a sound; going from 2 to 1 clears them as an annulled
                                    ' goal.
                                    If nr.GoalAtt_H > m.MKT_CalcioHGoalPrec Then
                                        m.MKT_CalcioHFattoGoal = True
                                        m.MKT_OraCalcioHFattoGoal = Now
                                        m.AddLogMercato("", String.Format(My.Resources.RisorseBT.Log_Goal_Segnato, nr.GetRisultato), temaSelezionato.listviewTesto, False, "", "")
                                        If (Not GLOB_DisabilitaSuoni) Then
                                            m.InvocaSuonoGoalSegnato()
                                        End If
                                    ElseIf nr.GoalAtt_H < m.MKT_CalcioHGoalPrec Then
                                        m.MKT_CalcioHFattoGoal = False
                                        m.MKT_OraCalcioHFattoGoal = Nothing
                                        m.AddLogMercato("", String.Format(My.Resources.RisorseBT.Log_Goal_Annullato, nr.GetRisultato), temaSelezionato.listviewTesto, False, "", "")
                                        If (Not GLOB_DisabilitaSuoni) Then
                                            m.InvocaSuonoGoalAnnullato()
                                        End If
                                    End If
                                End If

                                ' The current count is stored even on the first pass, so the next
                                ' comparison has a baseline.
                                m.MKT_CalcioHGoalPrec = nr.GoalAtt_H

                                ' The away side follows the same rules as the home side, with its
                                ' own flag, time and baseline.
                                If Not m.MKT_CalcioAGoalPrec = -1 Then
                                    If nr.GoalAtt_A > m.MKT_CalcioAGoalPrec Then
                                        m.MKT_CalcioAFattoGoal = True
                                        m.MKT_OraCalcioAFattoGoal = Now
                                        m.AddLogMercato("", String.Format(My.Resources.RisorseBT.Log_Goal_Segnato, nr.GetRisultato), temaSelezionato.listviewTesto, False, "", "")
                                        If (Not GLOB_DisabilitaSuoni) Then
                                            m.InvocaSuonoGoalSegnato()
                                        End If
                                    ElseIf nr.GoalAtt_A < m.MKT_CalcioAGoalPrec Then
                                        m.MKT_CalcioAFattoGoal = False
                                        m.MKT_OraCalcioAFattoGoal = Nothing
                                        m.AddLogMercato("", String.Format(My.Resources.RisorseBT.Log_Goal_Annullato, nr.GetRisultato), temaSelezionato.listviewTesto, False, "", "")
                                        If (Not GLOB_DisabilitaSuoni) Then
                                            m.InvocaSuonoGoalAnnullato()
                                        End If
                                    End If
                                End If
                                m.MKT_CalcioAGoalPrec = nr.GoalAtt_A

                                ' Only executors whose StatoStrategia is true are updated. They
                                ' get the same rise and fall transitions as the market, without
                                ' log entries or sounds.
                                For Each et In m.EsecutoriStrategia.FindAll(Function(e) e.StatoStrategia)
                                    ' gestisco transizioni goal calcio
                                    If Not et.ESE_CalcioHGoalPrec = -1 Then
                                        If (nr.GoalAtt_H > et.ESE_CalcioHGoalPrec) Then
                                            et.ESE_CalcioHFattoGoal = True
                                            et.ESE_OraCalcioHFattoGoal = Date.Now
                                        ElseIf nr.GoalAtt_H < et.ESE_CalcioHGoalPrec Then
                                            et.ESE_CalcioHFattoGoal = False
                                            et.ESE_OraCalcioHFattoGoal = Nothing
                                        End If
                                    End If
                                    et.ESE_CalcioHGoalPrec = nr.GoalAtt_H

                                    If Not et.ESE_CalcioAGoalPrec = -1 Then
                                        If (nr.GoalAtt_A > et.ESE_CalcioAGoalPrec) Then
                                            et.ESE_CalcioAFattoGoal = True
                                            et.ESE_OraCalcioAFattoGoal = Date.Now
                                        ElseIf nr.GoalAtt_A < et.ESE_CalcioAGoalPrec Then
                                            et.ESE_CalcioAFattoGoal = False
                                            et.ESE_OraCalcioAFattoGoal = Nothing
                                        End If
                                    End If
                                    et.ESE_CalcioAGoalPrec = nr.GoalAtt_A
                                Next
                            Next
                        End If
                    Next

                    ' Records with a positive lambda1 feed lambda values to markets. The
                    ' final-result market is handled once per id, tracked in
                    ' idMercatiLambdaNotificati, and its runners get starting back and lay prices
                    ' only if runner 0 has none yet.
                    Dim listnr As List(Of cls_BTRis) = ListaBTRis.FindAll(Function(e) e.lambda1 > 0)
                    For Each nr In listnr
                        If Not idMercatiLambdaNotificati.Contains(nr.idMercatoRisFinale) Then
                            Dim mb = getBTMercatobyID(nr.idMercatoRisFinale)
                            If Not mb Is Nothing Then
                                idMercatiLambdaNotificati.Add(nr.idMercatoRisFinale)
                                ' Runner indices follow the record's fields: 0 takes the "1"
                                ' prices, 1 the "2" prices and 2 the "X" prices.
                                If (mb.BTRunner(0).StartingBATB = 0) Then
                                    mb.BTRunner(0).StartingBATB = nr.quotastart1B
                                    mb.BTRunner(1).StartingBATB = nr.quotastart2B
                                    mb.BTRunner(2).StartingBATB = nr.quotastartXB
                                    mb.BTRunner(0).StartingBATL = nr.quotastart1L
                                    mb.BTRunner(1).StartingBATL = nr.quotastart2L
                                    mb.BTRunner(2).StartingBATL = nr.quotastartXL
                                End If
                                mb.lambda1 = nr.lambda1
                                mb.lambda2 = nr.lambda2
                            End If
                        End If
                        ' Every other market of the same event gets the lambdas on every pass, not
                        ' just the first.
                        If (Not BTListaMercati Is Nothing) Then
                            Dim lm As List(Of clsBTMercato) = BTListaMercati.FindAll(Function(m) m.idEvento = nr.idEvento And m.idMercato <> nr.idMercatoRisFinale)
                            For Each m In lm
                                m.lambda1 = nr.lambda1
                                m.lambda2 = nr.lambda2
                            Next
                        End If
                    Next

                    ' Raised only on the branch that processed fresh data, not when stale data was
                    ' dropped.
                    RaiseEvent RisultatiVariati(Me, "1")
                Else
                    ' gestione degli elementi troppo vecchi
                    ' li perdo!!!!!
                    ListaBTRis = New List(Of cls_BTRis)
                    BTRIS_RisultatiPresenti = False
                End If
                ' Recorded on both branches, so a set rejected as stale is not examined again on
                ' later passes.
                DataUltimoSetProc = dataultimomercato
            Else
                ' With no newer data, the list is dropped once the header's dataris is more than
                ' 90 seconds old. BFSoccer_Elabora refreshes dataris whenever it applies a score.
                Dim diffsec = DateDiff(DateInterval.Second, BTRIS_Header.dataris, Now)
                If diffsec > 90 Then
                    ListaBTRis = New List(Of cls_BTRis)
                    BTRIS_RisultatiPresenti = False
                End If
            End If

            Return True

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collects the ids of in-play tennis and basketball markets, asks for all of them in one
    ''' request, and keeps BTTennisBasketResults in step with the response. For tennis, it then
    ''' marks on each strategy executor whether each side has just won a point, game or set. The
    ''' availability flag is False after any failure.
    ''' </summary>
    Public Async Sub UpdateTBScores()
        Try

            If TennisBasketlistaIds Is Nothing Then
                TennisBasketlistaIds = New List(Of String)
            End If
            If BTTennisBasketResults Is Nothing Then
                BTTennisBasketResults = New List(Of BFTennisResult)
            End If

            If Not BTListaMercati Is Nothing Then
                For Each b In BTListaMercati.FindAll(Function(x) (x.idSport = "2" Or x.idSport = "7522") And x.MKT_ingioco)
                    tryTennisBasketAddEventID(b.idEvento)
                Next
            End If

            ' With no ids nothing is requested, and the flag goes to False without raising an
            ' event.
            If (TennisBasketlistaIds.Count > 0) Then
                Dim url As String = ""
                If (ExchangeJurisdiction = "IT") Then
                    url = AESD(TennisResultsUrl, API_KEY).Replace("%1", String.Join(",", TennisBasketlistaIds))
                ElseIf ExchangeJurisdiction = "ES" Then
                    url = AESD(TennisResultUrlES, API_KEY).Replace("%1", String.Join(",", TennisBasketlistaIds))
                ElseIf ExchangeJurisdiction = "COM" Then
                    url = AESD(TennisResultUrlCOM, API_KEY).Replace("%1", String.Join(",", TennisBasketlistaIds))
                End If

                ' Only IT, ES and COM produce a URL; for any other jurisdiction the request is
                ' made with an empty string.
                Dim response As Net.Http.HttpResponseMessage = Await HTTPClientRIS.GetAsync(url)
                response.EnsureSuccessStatusCode()
                Dim jsonResponse As String = Await response.Content.ReadAsStringAsync()
                If jsonResponse.Length > 0 Then

                    Dim ril As List(Of BFTennisResult) = JsonConvert.DeserializeObject(Of List(Of BFTennisResult))(jsonResponse)
                    ' gestione risultati
                    If Not ril Is Nothing AndAlso (ril.Count > 0) Then
                        ' faccio l'operazione di aggiornamento solo se ho risultati

                        ' passo1 aggiorno elementi in memoria
                        For Each nr In ril.FindAll(Function(t) t.eventTypeId.ToString = "2" Or t.eventTypeId.ToString = "7522")
                            ' An existing result for the same event is replaced by the new object,
                            ' not updated field by field.
                            Dim risinmemoria As BFTennisResult = BTTennisBasketResults.Find(Function(f) f.eventId = nr.eventId)
                            If Not risinmemoria Is Nothing Then
                                BTTennisBasketResults.Remove(risinmemoria)
                                BTTennisBasketResults.Add(nr)
                            Else
                                BTTennisBasketResults.Add(nr)
                            End If
                        Next

                        ' passo2 cancello dalla whitelist ids che non sono piu presenti
                        For Each idev In TennisBasketlistaIds.ToList
                            ' Ids are pruned only after a non-empty response, so an empty list
                            ' never clears the whitelist.
                            Dim ris = ril.Find(Function(nr) nr.eventId.ToString = idev)
                            If ris Is Nothing Then
                                TennisBasketlistaIds.Remove(idev)
                            End If
                        Next

                        ' passo3 cancello dalla lista che contiene elementi che non sono più nella whitelist
                        For Each idev In BTTennisBasketResults.ToList
                            ' Results for events no longer in the whitelist are removed, keeping
                            ' the stored list no larger than the whitelist.
                            If Not TennisBasketlistaIds.Contains(idev.eventId.ToString) Then
                                BTTennisBasketResults.Remove(idev)
                            End If
                        Next

                        ' passo4 scorro tutti i risultati tennis attivi e aggiorno gli esecutori
                        If Not BTTennisBasketResults Is Nothing Then
                            If BTTennisBasketResults.Count > 0 Then
                                ' Only tennis results drive point detection; basketball results
                                ' are stored but not compared.
                                For Each ris In BTTennisBasketResults.FindAll(Function(t) t.eventTypeId.ToString = "2")
                                    ' passo5 scorro tutti gli esecutori abbinati ad eventi tennis
                                    For Each m In BTListaMercati.FindAll(Function(b) b.idEvento = ris.eventId.ToString)
                                        For Each es In m.EsecutoriStrategia
                                            ' risultato tennis è elaborato solo se ci sono elementi record precedenti
                                            If Not es.TennisALastP = "" AndAlso
                                                    Not es.TennisBLastP = "" AndAlso
                                                    Not es.TennisALastG = "" AndAlso
                                                    Not es.TennisBLastG = "" AndAlso
                                                    Not es.TennisALastS = "" AndAlso
                                                    Not es.TennisBLastS = "" Then
                                                ' Example for the home side: stored sets "0", games
                                                ' "2", points "15", then new sets "0", games "2",
                                                ' score "30", which sets TennisAPunto. A change of
                                                ' games with a non-zero game count, or a change of
                                                ' sets with a non-zero set count, also sets it.
                                                ' Unchanged values or a reset to "0" clear it.
                                                If es.TennisALastS = ris.score.home.sets Then
                                                    If es.TennisALastG = ris.score.home.games Then
                                                        If ris.score.home.score <> "0" AndAlso Not ris.score.home.score = es.TennisALastP Then
                                                            es.TennisAPunto = True
                                                        Else
                                                            es.TennisAPunto = False
                                                        End If
                                                    Else
                                                        If ris.score.home.games <> "0" Then
                                                            es.TennisAPunto = True
                                                        Else
                                                            es.TennisAPunto = False
                                                        End If
                                                    End If
                                                Else
                                                    If ris.score.home.sets <> "0" Then
                                                        es.TennisAPunto = True
                                                    Else
                                                        es.TennisAPunto = False
                                                    End If
                                                End If

                                                If es.TennisBLastS = ris.score.away.sets Then
                                                    If es.TennisBLastG = ris.score.away.games Then
                                                        If ris.score.away.score <> "0" AndAlso Not ris.score.away.score = es.TennisBLastP Then
                                                            es.TennisBPunto = True
                                                        Else
                                                            es.TennisBPunto = False
                                                        End If
                                                    Else
                                                        If ris.score.away.games <> "0" Then
                                                            es.TennisBPunto = True
                                                        Else
                                                            es.TennisBPunto = False
                                                        End If
                                                    End If
                                                Else
                                                    If ris.score.away.sets <> "0" Then
                                                        es.TennisBPunto = True
                                                    Else
                                                        es.TennisBPunto = False
                                                    End If
                                                End If



                                            End If
                                            ' The baseline is stored on every pass. The first pass
                                            ' therefore fills the six Last fields that the check
                                            ' above requires, and only later passes can flag
                                            ' points.
                                            es.TennisALastP = ris.score.home.score
                                            es.TennisBLastP = ris.score.away.score
                                            es.TennisALastG = ris.score.home.games
                                            es.TennisBLastG = ris.score.away.games
                                            es.TennisALastS = ris.score.home.sets
                                            es.TennisBLastS = ris.score.away.sets
                                        Next
                                    Next
                                Next
                            End If
                        End If
                        ' Becomes True only after a response with at least one result; an empty
                        ' list sets it to False.
                        RisultatiLiveTBDisponibili = True
                    Else
                        RisultatiLiveTBDisponibili = False
                    End If

                    ' The timestamp and RisultatiVariati("2") follow any non-empty body, even one
                    ' that decoded to no results.
                    TBLastResults = Now
                    RaiseEvent RisultatiVariati(Me, "2")
                Else
                    RisultatiLiveTBDisponibili = False
                End If
            Else
                RisultatiLiveTBDisponibili = False
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            RisultatiLiveTBDisponibili = False
        End Try

    End Sub


    ''' <summary>
    ''' Fetches standings in the same Base64, gzip, "header#####list" format and stores them in
    ''' BTRIS_StandingsHeader and BTListaStandings. Any exception, including fewer than two parts,
    ''' ends at the final Return False.
    ''' </summary>
    Private Async Function RiceviStandings() As Task(Of Boolean)
        Try
            Dim URLDIRSTANDINGSRES As String

            If ExchangeJurisdiction = "IT" Then
                URLDIRSTANDINGSRES = "kApW+dE6UBHRGcFspAP3EA==58GUz0YLwBOtrqNq9FlSDtMGk9noQU9inkAhJrwyaXnZB/LDYqd0hGXiuOZa5OJAajc9gfJ+dD8lnulvsgOCwoOhmPIwUinDWxP8ZTQBecw="

            ElseIf (ExchangeJurisdiction = "ES") Then
                URLDIRSTANDINGSRES = "+FEYmk5Li6234ZfcNeRZDQ==Ussi6QBWo4gZKhPB0BPJMyG23kY34h5YPa5JEnVmDXCECHO28FBQRaRydcx4uCTXmmXZycxoYEw2CQqF3lJrPQ=="
            ElseIf (ExchangeJurisdiction = "COM") Then
                URLDIRSTANDINGSRES = "+FEYmk5Li6234ZfcNeRZDQ==Ussi6QBWo4gZKhPB0BPJMyG23kY34h5YPa5JEnVmDXCECHO28FBQRaRydcx4uCTXmmXZycxoYEw2CQqF3lJrPQ=="

            End If


            URLDIRSTANDINGSRES = AESD(URLDIRSTANDINGSRES, API_KEY)
            Dim response As Net.Http.HttpResponseMessage = Await HTTPClientRIS.GetAsync(URLDIRSTANDINGSRES)
            response.EnsureSuccessStatusCode()
            Dim jsonResponse As String = Await response.Content.ReadAsStringAsync()

            If jsonResponse.Length > 0 AndAlso Not jsonResponse.Contains("Imunify360") Then
                Dim decodedData As Byte() = Convert.FromBase64String(jsonResponse)

                Dim datauncompressed As String
                Using ms As New MemoryStream(decodedData)
                    Using gzipStream As New GZipStream(ms, CompressionMode.Decompress)
                        Using reader As New StreamReader(gzipStream)
                            datauncompressed = reader.ReadToEnd()
                        End Using
                    End Using
                End Using

                ' Only the first two parts are read; anything after a second separator is ignored.
                Dim arr() As String = Split(datauncompressed, "#####")

                Dim strHead As String = arr(0)
                BTRIS_StandingsHeader = JsonConvert.DeserializeObject(Of cls_BTHeaderRisultati)(strHead)

                Dim strBody As String = arr(1)
                BTListaStandings = JsonConvert.DeserializeObject(Of List(Of BT_LeagueStandings))(strBody)

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            If ex.Message.Contains("403") Then
                BTOptions.Risultati.RisultatiLiveAttivi = False
                MessaggioErroreTemporizzato("Live results server is not available. Live results are switched off.", 300, 220, 10000, -1, -1, False)
            End If
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Fetches finished events in the Base64, gzip, "header#####list" format and replaces
    ''' BTTerminate_Header and listaTerminate. It returns True only for a complete array with
    ''' exactly two parts; every other case, including errors, returns False.
    ''' </summary>
    Private Async Function BTRIS_RiceviTerminate() As Task(Of Boolean)
        Try
            Dim URLDIRBTTerminateRIS = ""

            If ExchangeJurisdiction = "IT" Then
                URLDIRBTTerminateRIS = "fLDu9XoR2AAZUsP0i6wZ8A==Y9iSgJW8H2dIlbbmO9RfiROryMcWU1f/cAe8YkMR1tYVwJacj/576uWFRLiuNJ9GDWDSrrko2m+QtKONYM2frNzPX78M/JFXDyyy/MDQOaw="

            ElseIf ExchangeJurisdiction = "ES" Then
                URLDIRBTTerminateRIS = "mVLpkgWF4sYkB5bwjpAlgg==Pru6ndvLHlHw86iTJog/mKfd82jCtmvyk0dSLwYYG7tQr5GkH+8iLNllPqpUfcH1Qr9VKbn/ZUpT6ZHs8JIWqA=="

            ElseIf ExchangeJurisdiction = "COM" Then
                URLDIRBTTerminateRIS = "mVLpkgWF4sYkB5bwjpAlgg==Pru6ndvLHlHw86iTJog/mKfd82jCtmvyk0dSLwYYG7tQr5GkH+8iLNllPqpUfcH1Qr9VKbn/ZUpT6ZHs8JIWqA=="

            End If

            URLDIRBTTerminateRIS = AESD(URLDIRBTTerminateRIS, API_KEY)
            Dim response As Net.Http.HttpResponseMessage = Await HTTPClientRIS.GetAsync(URLDIRBTTerminateRIS, Net.Http.HttpCompletionOption.ResponseContentRead)
            response.EnsureSuccessStatusCode()
            Dim jsonResponse As String = Await response.Content.ReadAsStringAsync()

            If jsonResponse.Length > 0 AndAlso Not jsonResponse.Contains("Imunify360") Then
                Dim decodedData As Byte() = Convert.FromBase64String(jsonResponse)

                Dim datauncompressed As String
                Using ms As New MemoryStream(decodedData)
                    Using gzipStream As New GZipStream(ms, CompressionMode.Decompress)
                        Using reader As New StreamReader(gzipStream)
                            datauncompressed = reader.ReadToEnd()
                        End Using
                    End Using
                End Using

                ' The text must end like a JSON array before anything is parsed; a truncated
                ' payload leaves the previous data in place.
                If datauncompressed.EndsWith("}]") Or datauncompressed.EndsWith("[]") Then
                    If (datauncompressed.Contains("#####")) Then
                        Dim arr() As String = Split(datauncompressed, "#####")
                        ' Exactly two parts are required, so a payload with extra sections is
                        ' rejected.
                        If (arr.Length = 2) Then

                            Dim strHead As String = arr(0)
                            BTTerminate_Header = JsonConvert.DeserializeObject(Of cls_BTHeaderRisultati)(strHead)

                            Dim strBody As String = arr(1)
                            listaTerminate = JsonConvert.DeserializeObject(Of List(Of cls_BTRisTerminate))(strBody)
                            ' A body that deserializes to Nothing becomes an empty list. This
                            ' keeps the form's count of finished events at zero instead of blank.
                            If listaTerminate Is Nothing Then
                                listaTerminate = New List(Of cls_BTRisTerminate)
                            End If

                            Return True
                        End If
                    End If
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
        Return False
    End Function


End Class
