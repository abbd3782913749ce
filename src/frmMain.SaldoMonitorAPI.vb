' Keeps the main form's account and connection status current. LeggiSaldoAccount fetches funds and
' exposure, shows them, and appends a row to the balance history, saving it when the values or the
' day change. The timer tick handler works as a periodic dispatcher: it serves requests that other
' code posts by setting flags, opens market windows queued in listaidmercatiaprifinestra, and
' drives a re-login through StatoRilogin (0 idle, 1 requested, 2 running). It also checks the
' subscription, updates the connection, news and session-timeout indicators, and refreshes the
' currency rate hourly. Finally it pushes request counts into bounded chart queues and resets the
' counters.
Imports Betfair.ESAClient

Partial Public Class frmMain
    Inherits Form

#Region "API Monitor"


    ''' <summary> Traccia dettaglio variazioni saldo </summary>
    Private Async Sub LeggiSaldoAccount()
        ' Being an Async Sub, callers cannot await it, so every failure, including those after the
        ' await, is caught here, shown as error text and logged.
        Try
            ' Without a vendor client id or a valid session the method returns at once, and both
            ' labels keep their previous text.
            If vendorClientid.Length = 0 Or Not ValidSession() Then Exit Sub
            ' The "..." placeholders stay visible while getAccountFunds is awaited.
            Status_Account.Text = "..."
            Status_Account2.Text = "..."

            ' getAccountFunds reports success; only then are GLOB_AccountSaldo and
            ' GLOB_AccountEsposizione displayed as currency using BTNUMBERFORMAT.
            If Await getAccountFunds() Then

                Status_Account.Text = RisorseBT.Saldo & ": " & GLOB_AccountSaldo.ToString("C2", BTNUMBERFORMAT)
                Status_Account2.Text = RisorseBT.Esposizione & ": " & GLOB_AccountEsposizione.ToString("C2", BTNUMBERFORMAT)
                Dim cambiato As Boolean

                ' A new history row is needed when exposure or total (balance plus exposure)
                ' differ from the last row, or its day of month differs; a missing or empty list
                ' always records. Example: last row saldotot 120, esposizione 20; now saldo 100,
                ' esposizione 20 gives total 120 on the same day, so nothing is added.
                If listaSaldo IsNot Nothing AndAlso listaSaldo.Count > 0 Then
                    If listaSaldo.Last.esposizione <> GLOB_AccountEsposizione Or listaSaldo.Last.saldotot <> GLOB_AccountSaldo + GLOB_AccountEsposizione Then
                        cambiato = True
                    ElseIf listaSaldo.Last.data.Day <> Now.Day Then
                        cambiato = True
                    End If
                Else
                    cambiato = True
                End If

                'varia saldo lancia salvataggio 
                If cambiato Then

                    ' The stored total is balance plus exposure, the same sum compared above, and
                    ' the row is persisted immediately by SalvaSaldoSuFile.
                    listaSaldo.Add(New rigaSaldo() With {.data = Now, .saldotot = GLOB_AccountSaldo + GLOB_AccountEsposizione, .esposizione = GLOB_AccountEsposizione})
                    SalvaSaldoSuFile()

                End If

            Else 'query non OK
                ' A failed query clears the balance label and shows the error text in the second
                ' label.
                Status_Account.Text = ""
                Status_Account2.Text = RisorseBT.Errore
            End If

        Catch ex As Exception
            Status_Account.Text = ""
            Status_Account2.Text = RisorseBT.Errore
            Dim metodo = System.Reflection.MethodBase.GetCurrentMethod()
            ScriviLogFile("Error", NomeMetodo(metodo) & ": " & ex.Message)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' The steps run in a fixed order on each tick; avviatoRilogin remembers whether this tick
    ''' started the re-login so the Catch can reset its state.
    ''' </summary>
    Private Async Sub tmrMonitorAPI_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMonitorAPI.Tick
        Dim avviatoRilogin As Boolean = False
        Try

            ' Each request flag is served and then cleared, so the requested work runs once per
            ' request.
            If GLOB_PrenotaNotificaVarMercMonitor Then
                NotificaVariazMercatiMonitor()
                GLOB_PrenotaNotificaVarMercMonitor = False
            End If
            If GLOB_PrenotaVariazioneWL Then
                If GLOB_frmwatchlist IsNot Nothing Then
                    GLOB_frmwatchlist.RicreaMercatiWL()
                End If
                GLOB_PrenotaVariazioneWL = False
            End If

            ' This flag is cleared only when MonitorAggiornaLista returns True, so a refresh that
            ' fails is retried on the next tick; with no monitor form the request is dropped.
            If GLOB_PrenotaMonitorAggLista Then
                If GLOB_frmmonitor IsNot Nothing Then
                    If GLOB_frmmonitor.MonitorAggiornaLista Then
                        GLOB_PrenotaMonitorAggLista = False
                    End If
                Else
                    GLOB_PrenotaMonitorAggLista = False
                End If
            End If
            ' The flag is cleared even when the orders form is absent, so the request is not kept
            ' for later.
            If PRENOTA_AggOrdiniAttuali Then
                If GLOB_frmordini IsNot Nothing Then GLOB_frmordini.LeggiScommesseAperte()
                PRENOTA_AggOrdiniAttuali = False
            End If

            'aggiorna bet su testate segnali
            If prenota_Agg_bet_segnali Then
                If GLOB_frmSegnaliLista IsNot Nothing Then
                    GLOB_frmSegnaliLista.AggiornaBetSuSegnali()
                End If
                prenota_Agg_bet_segnali = False
            End If

            If listaidmercatiaprifinestra IsNot Nothing Then
                ' Iterating a copy lets each request be removed before its window is created
                ' without breaking the enumeration.
                Dim cloneprenotaz = listaidmercatiaprifinestra.ToList 'va in errore se si modifica listaidmercatiaprifinestra
                For Each prenotazFinestra In cloneprenotaz
                    ' Remove succeeds only for a request still in the list, so a request already
                    ' taken by an overlapping tick during an await does not open a second window.
                    If listaidmercatiaprifinestra.Remove(prenotazFinestra) Then
                        Await creaFinestraMercato(prenotazFinestra.idsport, prenotazFinestra.idevento, prenotazFinestra.idmercato, prenotazFinestra.titolopagina, "", prenotazFinestra.modotrading)
                    End If
                Next

            End If

            'gestione problemi multilogin
            If StatoRilogin = 1 Then
                ' Moving to 2 before the logout and dialog keeps later ticks from starting a
                ' second re-login while this one runs.
                StatoRilogin = 2
                avviatoRilogin = True
                Dim sLog As String
                LogoutSessione(sLog)

                ' After a recovery login with a non-empty token, the account and exchange clients
                ' are recreated before markets are resubscribed. Otherwise a full logout ends the
                ' tick. Every path returns StatoRilogin to 0.
                If ShowLoginDialogRecupero() Then 'login automatico
                    'verifica token recupero
                    If sessToken <> "" Then
                        CreateClientBFAccount()
                        CreateClientBF()
                        ' The race status client is created only when the jurisdiction is "COM".
                        If ExchangeJurisdiction = "COM" Then
                            CreateClientRaceStatus()
                        End If
                        ResubscribeMarkets()
                        StatoRilogin = 0
                    Else
                        DoLogout(True, True)
                        StatoRilogin = 0
                        Exit Sub
                    End If
                Else
                    DoLogout(True, True)
                    StatoRilogin = 0
                    Exit Sub
                End If
            End If
            PREF_PreferitiAlarmsCheck() 'verifica preferiti in alarm

            If MODOXTRADER Then
                ' The subscription check runs only when more than 11 hours have passed since
                ' m_xtLastChk. getXT fills betf_answer, and an "R" answer logs out, disables the
                ' interface and offers renewal.
                If (Now - m_xtLastChk).TotalHours > 11 Then
                    If ValidSession() Then
                        Dim betf_answer = ""
                        If Not getXT(betf_answer) Then
                            If betf_answer = "R" Then 'errore licenza
                                DoLogout(True)
                                Me.setInterfaccia(False)

                                ' Only the Ok result of the dialog opens the renewal page through
                                ' the shell.
                                If ShowBT_MSGBOX(Me, "Il tuo abbonamento è scaduto, per proseguire ad utilizzare XTrader è necessario rinnovarlo.", String.Format(RisorseBT.Abbonamento_Tuo_scaduto_Titolo, GLOB_APPNAME), BTMSGBoxIcon.warning, "Annulla", "Rinnova", Nothing, 300, 250, False, "") = MsgBoxResult.Ok Then
                                    Dim procStartInfo As New System.Diagnostics.ProcessStartInfo()
                                    procStartInfo.UseShellExecute = True
                                    procStartInfo.FileName = "explorer.exe"
                                    procStartInfo.Arguments = "https://renewals.example"
                                    Process.Start(procStartInfo)
                                End If
                            End If
                            ' Any failed check ends the tick here, skipping the remaining status
                            ' updates.
                            Exit Sub
                        End If
                    End If
                End If
            End If
            If ValidSession() AndAlso Not StatoConnessioneInternet Then
                ' Shows when the connection dropped and for how long. Example: lost at 10:00:00,
                ' now 10:03:07, gives "10:00:00 | … 00:03:07". rt.Hours holds only 0–23, so whole
                ' days are not shown.
                Dim rt = Now - m_datamancanzaconnessione
                TSSL_Status.Text = m_datamancanzaconnessione.ToString("T") & " " & "|" & " " & RisorseBT.Warning_Connessione_Assente & "  " & String.Format("{0:D2}:{1:D2}:{2:D2}", rt.Hours, rt.Minutes, rt.Seconds)
            End If
            If m_NewsBarActivationDate > Date.MinValue Then
                ' Remaining seconds are m_NewsBarSeconds minus the seconds elapsed since
                ' activation. Example: a 30-second bar started 12 s ago shows 18. Once negative,
                ' the bar is hidden, the layout is redone and MinValue marks the bar inactive.
                Dim RemainingTimeCounter As Integer = CInt(m_NewsBarSeconds - DateDiff(DateInterval.Second, m_NewsBarActivationDate, Now))
                If RemainingTimeCounter < 0 Then
                    ToolStripNews.Visible = False
                    frmMain_Resize(Me, EventArgs.Empty)
                    m_NewsBarActivationDate = Date.MinValue
                Else
                    TSL_News_Counter.Text = RemainingTimeCounter.ToString
                End If
            End If

            If ValidSession() And StatoConnessioneInternet Then

                'modo ESA - monitora disconnessione, aggiorna_messaggio errore
                If BTOptions.Betfair.modoESA AndAlso _clientCache IsNot Nothing Then

                    ' Connection state is tracked by transitions. STOPPED after a non-zero
                    ' previous status, or right after a reconnect, triggers a resubscribe.
                    ' Entering DISCONNECTED from another state logs and requests re-login, but
                    ' only when no re-login is already under way.
                    If (_clientCache.Status = Protocol.ConnectionStatus.STOPPED And (m_statoconnClientPrec <> 0 Or m_appenariconnnesso)) Then
                        'resubcribe mercati ESA
                        ResubscribeMarkets()
                        m_appenariconnnesso = False
                    ElseIf (_clientCache.Status = Protocol.ConnectionStatus.DISCONNECTED And m_statoconnClientPrec <> Protocol.ConnectionStatus.DISCONNECTED) Then
                        'chiudi applicazione
                        If BTOptions.Log.LogAttivo Then
                            ScriviLogFile("Error", "BT ERROR " & 100.ToString & ": ESA Disconnected, forced logout.")
                        End If
                        If StatoRilogin = 0 Then StatoRilogin = 1
                    End If

                    ' The status is stored so the next tick can detect a change rather than a
                    ' steady state.
                    If _clientCache IsNot Nothing Then m_statoconnClientPrec = _clientCache.Status
                End If

                ' The rate is fetched only in the first five minutes of an hour not yet served, at
                ' most once every 15 seconds. Example: at 14:02 with LASTHOUR_CURRENCYRATE 13 it
                ' tries; success stores 14, so no further fetch until 15:00. A non-positive result
                ' keeps the old rate and retries later.
                If ValidSession() AndAlso (LASTHOUR_CURRENCYRATE <> Now.Hour) AndAlso Now.Minute < 5 Then
                    If (Now - m_LastTryAccountCurrencyRate).TotalSeconds > 14 Then
                        m_LastTryAccountCurrencyRate = Now
                        Dim rt = Await getAccountCurrencyRate(ACCOUNTCURRENCY)
                        If rt > 0 Then
                            RATEVERSUSGBP = rt
                            LASTHOUR_CURRENCYRATE = Now.Hour
                        End If
                    End If
                End If

                'inazione - logout automatico
                If BTOptions.Betfair.Gestione_Sessione Then
                    ' Inactivity handling. Example: INACTIVITYMINUTES 30 and last activity 10:00
                    ' give a 10:30 deadline. From 10:28 the warning is shown once, guarded by
                    ' MSGELAPSEDTIME, with a countdown. After 10:30 the warning closes and logout
                    ' follows. Earlier, only the countdown updates and any warning is closed.
                    If LASTACTIVITYTIME.AddMinutes(INACTIVITYMINUTES) < Now Then


                        If Me.m_frmMSGSessione IsNot Nothing Then
                            Me.m_frmMSGSessione.Close()
                            Me.m_frmMSGSessione.Dispose()
                        End If

                        If BTOptions.Log.LogAttivo Then
                            ScriviLogFile("Error", "BT ERROR " & 101.ToString & ": " & RisorseBT.Tempo_sessione_scaduto)
                        End If
                        DoLogout(False, False, RisorseBT.Tempo_sessione_scaduto, True)

                    ElseIf LASTACTIVITYTIME.AddMinutes(INACTIVITYMINUTES) < Now.AddMinutes(2) Then
                        If Not MSGELAPSEDTIME Then
                            m_frmMSGSessione = New frmMSG
                            m_frmMSGSessione.TIMEOUT = 120000
                            m_frmMSGSessione.lblmsg.Text = RisorseBT.Tempo_sessione_MSG
                            m_frmMSGSessione.nodatacaption = True
                            m_frmMSGSessione.Text = RisorseBT.Tempo_Sessione_MSG_Titolo
                            m_frmMSGSessione.BtnOK.Visible = False
                            m_frmMSGSessione.Width = 300
                            m_frmMSGSessione.Height = 200
                            m_frmMSGSessione.Show()
                            MSGELAPSEDTIME = True
                        End If
                        ' The "mm\:ss" format shows only the minutes and seconds components of the
                        ' remaining time.
                        TSSTimerSessione.Text = RisorseBT.Tempo_sessione_rimanente & ": " & ((LASTACTIVITYTIME.AddMinutes(INACTIVITYMINUTES) - Now).ToString("mm\:ss"))
                    Else
                        If ValidSession() Then
                            TSSTimerSessione.Text = RisorseBT.Tempo_sessione_rimanente & ": " & ((LASTACTIVITYTIME.AddMinutes(INACTIVITYMINUTES) - Now).ToString("mm\:ss"))
                        Else
                            TSSTimerSessione.Text = RisorseBT.Eseguire_Accesso
                        End If
                        If Me.m_frmMSGSessione IsNot Nothing Then
                            Me.m_frmMSGSessione.Close()
                            Me.m_frmMSGSessione.Dispose()
                        End If
                        MSGELAPSEDTIME = False 'reset
                    End If
                End If
            End If

            'statistiche conessioni http
            If StatoConnessioneInternet Then
                ' Peak values survive the per-tick reset below.
                If RichiesteAlSecondo > STAT_MaxRichiesteAlSecondo Then
                    STAT_MaxRichiesteAlSecondo = RichiesteAlSecondo
                End If
                If RichiesteAlSecondoESA > STAT_MaxRichiesteAlSecondoESA Then
                    STAT_MaxRichiesteAlSecondoESA = RichiesteAlSecondoESA
                End If

                'chart
                If NGapicallsQueue IsNot Nothing And NGapicallsdateQueue IsNot Nothing Then
                    ' Values and their OLE dates go into paired queues that are trimmed together
                    ' above 500 entries, so they keep equal length for the chart's x and y data.
                    NGapicallsQueue.Enqueue(CDbl(RichiesteAlSecondo))
                    NGapicallsdateQueue.Enqueue(Now.ToOADate)
                    If NGapicallsQueue.Count > 500 Then
                        NGapicallsQueue.Dequeue()
                        NGapicallsdateQueue.Dequeue()

                    End If
                End If
                If ESAapicallsQueue IsNot Nothing And ESAapicallsdateQueue IsNot Nothing Then
                    ESAapicallsQueue.Enqueue(CDbl(RichiesteAlSecondoESA))
                    ESAapicallsdateQueue.Enqueue(Now.ToOADate)
                    If ESAapicallsQueue.Count > 500 Then
                        ESAapicallsQueue.Dequeue()
                        ESAapicallsdateQueue.Dequeue()

                    End If
                End If
                If GLOB_APICalls IsNot Nothing AndAlso GLOB_APICalls.Visible Then
                    GLOB_APICalls.updatechart()
                    GLOB_APICalls.TSSL_Statistiche.Text = String.Format(RisorseBT.API_Monitor, RichiesteAlSecondo.ToString, STAT_MaxRichiesteAlSecondo.ToString, RichiesteErrore.ToString, RichiesteSkipped.ToString, RichiesteInElaborazione.ToString, RichiesteAlSecondoESA.ToString, STAT_MaxRichiesteAlSecondoESA.ToString) & IIf(BTOptions.Betfair.modoESA, " | API Stream Mode", " | API-NG Mode")


                End If
                ' The counters restart for each tick, so the counts, peaks and chart reflect
                ' requests per tick interval.
                RichiesteAlSecondo = 0
                RichiesteAlSecondoESA = 0


            End If

        Catch ex As Exception
            ' If this tick began a re-login and it threw midway, the state returns to idle so a
            ' later disconnect can request a new one.
            If avviatoRilogin AndAlso StatoRilogin = 2 Then StatoRilogin = 0
            Dim metodo = System.Reflection.MethodBase.GetCurrentMethod()
            ScriviLogFile("Error", NomeMetodo(metodo) & ": " & ex.Message)
        End Try

    End Sub

End Class
