' Holds per-market state for one betting market and builds the market object: the constructor
' creates the five strategy executors, the order and result lists, and four Windows Forms timers.
' It also projects the profit or loss of a prospective bet onto every runner. It keeps a list of
' order timers, each one counting down the market's bet delay for a placed stake. TIMERS_add and
' TIMERS_EliminaScaduti keep that list in step with the per-runner Back/Lay counters and with
' TIMERS_ImportoTot, and TIMERS_Reset zeroes all three together. The TIMERS_GetDati functions read
' the list for ladder and grid display.
Imports ApiNG_DotNet
Imports Betfair.ESAClient.Protocol

Partial Public Class clsBTMercato

    ''' <summary>
    ''' Date.MaxValue marks a goal time that has not been recorded, so any real time compares
    ''' earlier than it.
    ''' </summary>
    Public MKT_CalcioHFattoGoal As Boolean = False
    Public MKT_OraCalcioHFattoGoal As Date = Date.MaxValue
    Public MKT_CalcioAFattoGoal As Boolean = False
    Public MKT_OraCalcioAFattoGoal As Date = Date.MaxValue
    ''' <summary>
    ''' Previous goal counts start at -1, below any real score, so the first count read always
    ''' differs from them.
    ''' </summary>
    Public MKT_CalcioHGoalPrec As Integer = -1
    Public MKT_CalcioAGoalPrec As Integer = -1

    Public indiceMonitor As Integer = -1
    Public NotaMonitor As String = ""

    Private m_creato_rif_CAT_BOOK As Boolean = False

    Private thisLock As New Object
    Private m_timeframegraficisec As Integer = 10

    Public TIMELABEL_testo As String = ""
    Public TIMELABEL_testotempo As String = ""
    Public TIMELABEL_lastUpdate As Date = Date.MinValue

    Private m_leggiPLchiuso_DataLast As Date = Date.MinValue
    Private m_leggiPLchiuso_DataFirst As Date = Date.MinValue

    Public Event RaceStatusChanged As RaceStatusChangedEventHandler

    Public MKT_RaceStatus As modApiBetfairRace.RaceStatus = modApiBetfairRace.RaceStatus.DORMANT
    Public MKT_RaceStatusLastUPdate As Date = Date.MinValue
    Private MKT_RaceStatusLastCall As Date = Date.MinValue

    Public RACE_TotSecs As Integer = 0
    Public RACE_percent As Decimal = 0


    Private m_primaelab_book_fatta As Boolean = False
    Private m_startingPricesMemorizzati As Boolean = False

    Public ESA_MarketChanged As Date = Date.MinValue

    ' cashout
    Public MKT_cashoutTOT As Decimal = 0

    ''' <summary>
    ''' The setter raises CambiataPrevisioneVincita on every assignment, even when the value does
    ''' not change.
    ''' </summary>
    Public Property StatoPrevisioneVincita As Boolean
        Get
            StatoPrevisioneVincita = m_statoprevisionevincita
        End Get
        Set(value As Boolean)
            m_statoprevisionevincita = value
            RaiseEvent CambiataPrevisioneVincita(Me)
        End Set
    End Property

    ''' <summary>
    ''' Fills PREV_esitoLMaxCompleto and PREV_esitoLMaxThisBet for each runner as if the given bet
    ''' were placed. Single-winner markets are handled here; markets with 2 to 5 winners go to
    ''' calcoloRangeEsitoL; any other winner count leaves the projections untouched. Exceptions are
    ''' caught and nothing is rethrown.
    ''' </summary>
    Sub CalcolaPrevisioneScommessa(ByVal runnerid_BTRb1 As Integer, quota As Decimal, ByVal stake As Decimal, lato As ModApiBetfair.Side)

        Try
            Dim pre_Scom_Se_Vince As Decimal
            Dim pre_Scom_Se_Perde As Decimal

            ' Back 10 at 3.5 gives +25.00 if the runner wins and -10 otherwise. Lay 10 at 3.5
            ' gives -25.00 if the runner wins and +10 otherwise.
            If lato = ModApiBetfair.Side.Back Then
                ' Only the profit part is rounded to cents; the stake side is exact.
                pre_Scom_Se_Vince = Math.Round(stake * (quota - 1), 2)
                pre_Scom_Se_Perde = -stake
            Else
                pre_Scom_Se_Perde = stake
                pre_Scom_Se_Vince = Math.Round(-stake * (quota - 1), 2)
            End If

            If btMarketbook.numberOfWinners = 1 Then
                ' Runners are indexed from 1. Each runner's status is read through its
                ' idB0SuMarketBook index into the market book. Removed runners are skipped and
                ' keep their previous projections.
                For i = 1 To numero_runners
                    If btMarketbook.runners(BTRunner(i).idB0SuMarketBook).status = RunnerStatus.REMOVED Then
                    Else
                        ' The selected runner takes the "if wins" result. Every other runner takes
                        ' the "if loses" result, added to its current PLSeVince.
                        If i = runnerid_BTRb1 Then
                            BTRunner(i).PREV_esitoLMaxCompleto = BTRunner(i).PLSeVince + pre_Scom_Se_Vince
                            BTRunner(i).PREV_esitoLMaxThisBet = pre_Scom_Se_Vince
                        Else
                            BTRunner(i).PREV_esitoLMaxCompleto = BTRunner(i).PLSeVince + pre_Scom_Se_Perde
                            BTRunner(i).PREV_esitoLMaxThisBet = pre_Scom_Se_Perde
                        End If
                    End If
                Next
            ElseIf btMarketbook.numberOfWinners > 1 And btMarketbook.numberOfWinners < 6 Then
                calcoloRangeEsitoL(runnerid_BTRb1, pre_Scom_Se_Vince, pre_Scom_Se_Perde)
            End If
        Catch ex As Exception

            Dim strMessaggioErrore As String = String.Format( _
                           "{0}.{1}({2})", _
                           Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, _
                           Reflection.MethodBase.GetCurrentMethod().Name, _
                           String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters.[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    Public Sub InvocaSuonoGoalAnnullato()
        RaiseEvent EventoSuonoGoalAnnullatoCalcio(Me)
    End Sub
    Public Sub InvocaSuonoGoalSegnato()
        RaiseEvent EventoSuonoGoalSegnatoCalcio(Me)
    End Sub
    ''' <summary>
    ''' Sets up all collections before any timer can tick. The timers are created with their
    ''' handlers attached but not started; a Windows Forms timer starts disabled and ticks on the UI
    ''' thread.
    ''' </summary>
    Public Sub New()

        EsecutoriStrategia = New List(Of clsEsecutoreStrat)
        With Me
            ' Executors are numbered 1 to 5. Each one is subscribed here, and
            ' rimuoviHandlersEsecutori undoes these subscriptions.
            For i = 1 To 5
                EsecutoriStrategia.Add(New clsEsecutoreStrat(Me, i))
                SubscribeEsecutoreHandlers(EsecutoriStrategia.Last)
            Next

            m_ordiniStratTaggati = New List(Of clPiazzateStrat)


            MarketStoredValues = New List(Of modStrategie.clBT_StoredValue)
            ' -1 keeps the matched-bets total apart from a real count of zero.
            MKT_TotMyBetsMatched = -1
            ListaIBTRScommesseInCorso = New List(Of Integer)

            m_listaOrdParzAbb = New List(Of OrdParzAbb)
            m_listaOrdComplAbb = New List(Of OrdTotAbb)
            m_OrdiniBuonFine = New List(Of clOrdineScommessa)
            m_OrdiniFalliti = New List(Of String) ' id ordini non c'è un oggetto errore
            m_OrdiniDaConfermare = New List(Of String)
            mkt_pendingOrders = New List(Of pendingOrder)
            mkt_stopLosses = New List(Of clStopLoss)
            mkt_ordinidaripetere = New List(Of clScommessaDaRipetere)
            m_timersOrdini = New List(Of timerOrdine)

            ' The cash-out price type is read from the options once, at creation, so later option
            ' changes do not reach an existing market.
            m_TipoQuotaCashout = BTOptions.CashOut.TipoQuotaCashout

            m_DataCreazione = Now

            ' Starts with final P/L reading requested and not yet done or failed. Both read
            ' timestamps are cleared.
            m_leggiPLchiuso = True
            LettiPLFinali = False
            Me.FallitaLetturaPLFinali = False
            m_leggiPLchiuso_DataLast = Date.MinValue
            m_leggiPLchiuso_DataFirst = Date.MinValue

            m_MainMarketTimer = New Windows.Forms.Timer With {.Interval = 1000}
            AddHandler m_MainMarketTimer.Tick, AddressOf MainMarketTimer_Tick

            ' LETTURAPLFINALEMAXTSEC is used directly as the timer interval, which is in
            ' milliseconds.
            m_TimersTimer = New Windows.Forms.Timer With {.Interval = LETTURAPLFINALEMAXTSEC}
            AddHandler m_TimersTimer.Tick, AddressOf m_TimersTimer_Tick

            m_RaceTimer = New Windows.Forms.Timer With {.Interval = 200}
            AddHandler m_RaceTimer.Tick, AddressOf RaceTimer_Tick
            m_HistoryTimer = New Windows.Forms.Timer With {.Interval = 1000}
            AddHandler m_HistoryTimer.Tick, AddressOf m_HistoryTimer_Tick
        End With
    End Sub

    ''' <summary>
    ''' Detaches the handlers attached in the constructor, one executor at a time. An exception
    ''' stops the loop and is swallowed.
    ''' </summary>
    Public Sub rimuoviHandlersEsecutori()
        Try
            For Each e As clsEsecutoreStrat In EsecutoriStrategia
                UnsubscribeEsecutoreHandlers(e)
            Next
        Catch ex As Exception

            Dim strMessaggioErrore As String = String.Format( _
                           "{0}.{1}({2})", _
                           Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, _
                           Reflection.MethodBase.GetCurrentMethod().Name, _
                           String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters.[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    ''' <summary>
    ''' For one runner, side and ladder row, returns the summed stake of the matching order timers.
    ''' It also returns the smallest remaining time in ms and the largest total duration. Example:
    ''' timers of 5 s started 2 s ago and 3 s started 1 s ago give 2000 ms remaining and 5 s total.
    ''' seconditotali is not reset, so the caller's incoming value acts as a floor.
    ''' </summary>
    Public Function TIMERS_GetDatiLadder(ByVal iBTR As Integer, ByVal betside As ModApiBetfair.Side, ByVal riga As Integer, ByRef minmillisecondirim As Long, ByRef seconditotali As Integer) As Decimal
        Try
            Dim importo As Decimal = 0
            ' -100000 is a sentinel for "no timer seen yet"; the first match always replaces it.
            minmillisecondirim = -100000
            For Each t As timerOrdine In m_timersOrdini.FindAll(Function(x) x.iBTR = iBTR And x.betside = betside And x.rigaLadder = riga)
                Dim msrim As Integer = CInt(t.tempoSecondi * 1000 - (Now - t.startTime).TotalMilliseconds)
                If msrim < minmillisecondirim Or minmillisecondirim = -100000 Then
                    minmillisecondirim = msrim
                End If
                If t.tempoSecondi > seconditotali Then
                    seconditotali = t.tempoSecondi
                End If
                importo += t.stake
            Next
            ' Clamping turns overdue timers and the no-match sentinel into 0.
            If minmillisecondirim < 0 Then
                minmillisecondirim = 0
            End If
            Return importo
        Catch ex As Exception

            Dim strMessaggioErrore As String = String.Format( _
                           "{0}.{1}({2})", _
                           Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, _
                           Reflection.MethodBase.GetCurrentMethod().Name, _
                           String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters.[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same filter as TIMERS_GetDatiLadder. Here seconditotali and the returned stake come from the
    ''' last matching timer, not a maximum or a sum. The remaining time is not clamped: no match
    ''' leaves -100000 and an overdue timer gives a negative value.
    ''' </summary>
    Public Function TIMERS_GetDatiGrigliaCella(ByVal iBTR As Integer, ByVal rigaladder As Integer, ByVal betside As ModApiBetfair.Side, ByRef millisecondirim As Long, ByRef seconditotali As Integer) As Decimal
        Try
            Dim importo As Decimal = 0
            millisecondirim = -100000
            For Each t As timerOrdine In m_timersOrdini.FindAll(Function(x) x.iBTR = iBTR And x.rigaLadder = rigaladder And x.betside = betside)
                Dim msrim As Integer = CInt(t.tempoSecondi * 1000 - (Now - t.startTime).TotalMilliseconds)
                If msrim < millisecondirim Or millisecondirim = -100000 Then
                    millisecondirim = msrim
                End If
                seconditotali = t.tempoSecondi
                importo = t.stake
            Next
            Return importo
        Catch ex As Exception

            Dim strMessaggioErrore As String = String.Format( _
                           "{0}.{1}({2})", _
                           Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, _
                           Reflection.MethodBase.GetCurrentMethod().Name, _
                           String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters.[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Looks at every timer of the runner, whatever its side or row. It reports the side, price,
    ''' stake and duration of the timer closest to expiry. betside and quota are left as passed in
    ''' when the runner has no timers.
    ''' </summary>
    Public Function TIMERS_GetDatiGriglia(ByVal iBTR As Integer, ByRef betside As ModApiBetfair.Side, ByRef quota As Decimal, ByRef millisecondirim As Long, ByRef seconditotali As Integer) As Decimal
        Try
            Dim importo As Decimal = 0
            millisecondirim = -100000
            For Each t As timerOrdine In m_timersOrdini.FindAll(Function(x) x.iBTR = iBTR)
                Dim msrim As Integer = CInt(t.tempoSecondi * 1000 - (Now - t.startTime).TotalMilliseconds)
                If msrim < millisecondirim Or millisecondirim = -100000 Then
                    millisecondirim = msrim
                    seconditotali = t.tempoSecondi
                    importo = t.stake
                    betside = t.betside
                    ' The stored ladder row is converted back to a price. Whether RigaLadderMax
                    ' equals 349 is passed as the flag, the same way as in TIMERS_add.
                    quota = modLadder.getQuotaRiga(t.rigaLadder, RigaLadderMax = 349)
                End If
            Next
            If millisecondirim < 0 Then
                millisecondirim = 0
            End If
            Return importo
        Catch ex As Exception

            Dim strMessaggioErrore As String = String.Format( _
                           "{0}.{1}({2})", _
                           Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, _
                           Reflection.MethodBase.GetCurrentMethod().Name, _
                           String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters.[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Clears every order timer together with the per-runner Back/Lay counters and the total stake,
    ''' so the aggregates stay consistent with an empty list. The list is replaced, not cleared.
    ''' </summary>
    Public Sub TIMERS_Reset()
        Try
            For i = 1 To numero_runners
                With BTRunner(i)
                    .TIMERS_NROAttiviBack = 0
                    .TIMERS_NROAttiviLay = 0
                End With
            Next
            TIMERS_ImportoTot = 0
            m_timersOrdini = New List(Of timerOrdine)
        Catch ex As Exception

            Dim strMessaggioErrore As String = String.Format( _
                           "{0}.{1}({2})", _
                           Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, _
                           Reflection.MethodBase.GetCurrentMethod().Name, _
                           String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters.[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    Public Function TIMERS_Count() As Integer
        Return m_timersOrdini.Count
    End Function

    ''' <summary>
    ''' Removes timers whose end time has passed and undoes exactly what TIMERS_add added for each
    ''' one. Returns True if at least one was removed, including when an exception stops the loop
    ''' partway.
    ''' </summary>
    Private Function TIMERS_EliminaScaduti() As Boolean
        Dim eliminati As Boolean = False
        Try
            ' The loop walks a separate list of expired timers, so removing from m_timersOrdini
            ' inside it does not break the enumeration.
            For Each t As timerOrdine In m_timersOrdini.FindAll(Function(x) x.endTime < Now).ToList
                If t.betside = ModApiBetfair.Side.Back Then
                    BTRunner(t.iBTR).TIMERS_NROAttiviBack -= 1
                Else
                    BTRunner(t.iBTR).TIMERS_NROAttiviLay -= 1
                End If
                TIMERS_ImportoTot -= t.stake
                m_timersOrdini.Remove(t)
                eliminati = True
            Next
            Return eliminati
        Catch ex As Exception

            Dim strMessaggioErrore As String = String.Format( _
                           "{0}.{1}({2})", _
                           Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, _
                           Reflection.MethodBase.GetCurrentMethod().Name, _
                           String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters.[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return eliminati
        End Try
    End Function

    ''' <summary>
    ''' Starts a countdown of the market's betDelay seconds for a placed stake. Does nothing when no
    ''' market book is loaded.
    ''' </summary>
    Private Sub TIMERS_add(ByVal iBTR As Integer, ByVal idparametripiazza As String, ByVal lato As ModApiBetfair.Side, ByVal qualeprezzo As Decimal, ByVal stake As Decimal)
        Try
            If btMarketbook IsNot Nothing Then
                ' Now is read separately for startTime and endTime, so the two can differ
                ' slightly. Expiry uses endTime, while remaining-time figures use startTime plus
                ' tempoSecondi.
                Dim t As New timerOrdine With {.iBTR = iBTR, .startTime = Now, .tempoSecondi = btMarketbook.betDelay}
                With t
                    .endTime = Now.AddSeconds(btMarketbook.betDelay)
                    .idPiazza = idparametripiazza
                    .betside = lato
                    ' The price is stored as a ladder row, so timers can be matched against ladder
                    ' rows and turned back into a price later.
                    .rigaLadder = modLadder.getRigaQuota(qualeprezzo, RigaLadderMax = 349)
                    .stake = stake
                End With
                ' The counter incremented here must match the one decremented in
                ' TIMERS_EliminaScaduti for the same side.
                If lato = ModApiBetfair.Side.Back Then
                    BTRunner(iBTR).TIMERS_NROAttiviBack += 1
                Else
                    BTRunner(iBTR).TIMERS_NROAttiviLay += 1
                End If
                TIMERS_ImportoTot += stake
                ' Recreates the list if it is missing, so a timer can be added even before the
                ' list has been set.
                If m_timersOrdini Is Nothing Then
                    m_timersOrdini = New List(Of timerOrdine)
                End If
                m_timersOrdini.Add(t)
            End If
        Catch ex As Exception

            Dim strMessaggioErrore As String = String.Format( _
                           "{0}.{1}({2})", _
                           Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, _
                           Reflection.MethodBase.GetCurrentMethod().Name, _
                           String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters.[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

End Class
