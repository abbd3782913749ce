' Runs the whole login sequence of the main form as one async routine. It checks jurisdiction and
' connectivity, obtains the API key and the subscription state, and shows the login dialog. It
' then resolves the customer id and licence state from the vendor service and branches on that
' state into activation, renewal or error handling. Only when the licence state is active does it
' go on to initialise the session: exchange rate, fresh per-session lists and queues, dedicated
' API clients, timers, results receivers, stake menus, simulation mode and the colour theme. GoTo
' labels share the exit paths. Any exception is logged and the interface is disabled.
Imports System.Net.Mail
Imports System.Net.WebRequestMethods
Imports System.Reflection
Imports System.Web.HttpUtility
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Microsoft.Web.WebView2.Core
Imports MimeKit
Imports Newtonsoft.Json.Linq

Partial Public Class frmMain
    Inherits Form

    Private Async Sub DoLogin()

        Try

            Dim script As String = ""

            ' When the jurisdiction is "IT" and the other mode flag is off, a notice is shown and
            ' the interface stays disabled before any network work is done.
            If ExchangeJurisdiction = "IT" And Not MODOXTRADER Then ' L'Italia è ora disabilitata
                ShowBT_MSGBOX(Me, "Il programma non è più distributo in Italia. " & _
                              "Se hai un account su Betfair.com puoi utilizzare la versione di SyriRen International scaricabile da www.tradingsuite.example." & vbCrLf &
                    "Se hai un account su Betfair.it ed avevi ancora una licenza attiva di SyriRen Italia, scrivi a info@tradingsuite.example per maggiori informazioni sulle attuali soluzioni disponibili.",
                              My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, , , , 450, 250)
                Call setInterfaccia(False)
                Exit Sub
            End If

            ' Without a connection, control jumps straight to the nologin label near the end,
            ' which shows the connection error and disables the interface.
            If Not StatoConnessioneInternet Then GoTo nologin


            '---------------------------------------
            ' 2023-07: In XTRADER richiediamo all'utente la APIKEY (in Settings)
            '          Questa non deve più essere richiesta all'utente su BT (ora è gestita internamente)
            '          Tuttavia in caso di problemi se l'utente entra in settings può inserirla a mano è forzarla
            '
            '
            If MODOXTRADER Then


                ' The stored key is read from XTrader.ini in the common files folder. It is passed
                ' through AESD with the same passphrase that AESE uses when the key is saved after
                ' a successful login.
                Dim t2 As String = INIWrapper.GetINIValue(GLOBAL_cartellafilescomuni & "XTrader.ini", "BetFair", "ApiKey")
                If t2.Length > 0 Then
                    ApiKey = mod_Cript.AESD(t2, "YOUR_AES_PASSPHRASE")
                Else
                    ApiKey = ""
                End If
                If ApiKey.Length = 0 Then
                    Dim apiKeyAnnullata As Boolean
                    ' When no key is stored, the user is asked for one. The dialog reports
                    ' cancellation through the by-reference flag, and cancelling ends the login
                    ' quietly without an error message.
                    ApiKey = ShowApiKeyForm(apiKeyAnnullata)
                    If apiKeyAnnullata Then
                        setInterfaccia(False)
                        Exit Sub
                    End If
                    ' A dialog that returns an empty string without being cancelled is treated as
                    ' an invalid key.
                    If ApiKey.Length = 0 Then
                        ShowBT_MSGBOX(Me, "API KEY non valida o non inserita, impossibile effettuare il login.", My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore, , , , 300, 200)
                        Call setInterfaccia(False)
                        Exit Sub
                    End If
                End If

            End If

            '-------------------------------


            Dim esito_XT As Boolean = False
            If MODOXTRADER Then
                Dim stato_xt As String = ""
                ' getXT returns success and fills stato_xt by reference. "R" marks an expired
                ' subscription, and on other failures stato_xt carries the text that is shown to
                ' the user.
                esito_XT = getXT(stato_xt)
                If stato_xt = "R" Then ' Scaduto
                    Call setInterfaccia(False)
                    If ShowBT_MSGBOX(Me, "Il tuo abbonamento è scaduto, per proseguire ad utilizzare XTrader è necessario rinnovarlo.",
                                     String.Format(My.Resources.RisorseBT.Abbonamento_Tuo_scaduto_Titolo, GLOB_APPNAME), BTMSGBoxIcon.warning,
                                     "Annulla", "Rinnova",
                                     , 300, 250, False) = MsgBoxResult.Ok Then
                        ' An Ok answer, from the renewal button, opens the renewal page in the
                        ' shell. Either way the login stops here.
                        Process.Start(New ProcessStartInfo With {
                            .UseShellExecute = True,
                            .FileName = "explorer.exe",
                            .Arguments = "https://renewals.tradingsuite.example"
                        })
                    End If
                    Exit Sub
                ElseIf esito_XT = False Then ' Errore
                    ShowBT_MSGBOX(Me, stato_xt, My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore, , , , 300, 250)
                    setInterfaccia(False)
                    Exit Sub
                End If
            End If


            Dim invalidApiKey As Boolean
            Dim isSimulation As Boolean
            Dim temaScuroScelto As Boolean


            If Not MODOXTRADER Or esito_XT Then

                ' ShowLoginDialog fills invalidApiKey, script, isSimulation and temaScuroScelto by
                ' reference. A False result jumps to errorelogin, where script becomes part of the
                ' error text.
                If Not ShowLoginDialog(invalidApiKey, script, isSimulation, temaScuroScelto) Then GoTo errorelogin

            Else

                GoTo error_end

            End If

            ' The account client is created before the vendor calls below, which follow it.
            CreateClientBFAccount()


            '****************************************************
            ' Inizializzazione salvataggio dati su BT Server   *
            '                                                  *
            Dim customerData = Await modApiBetfairVendor.getVendorCliendId()

            ' A non-empty id that does not start with "#" counts as a valid customer. A leading
            ' "#" marks an error code, which invalidLogin extracts.
            modApiBetfairVendor.vendorClientid = customerData
            If modApiBetfairVendor.vendorClientid.Length > 0 AndAlso Not modApiBetfairVendor.vendorClientid.StartsWith("#") Then

                TSL_idutente.Text = "| " & modApiBetfairVendor.vendorClientid & " | " & BFUser

                If MODOXTRADER Then

                    ' In this mode the licence was already confirmed by getXT, so the state is set
                    ' to 1 directly and the key that worked is saved for the next start.
                    m_StatoUtente = 1
                    scriviChiaveINI("BetFair", "ApiKey", mod_Cript.AESE(ApiKey, "YOUR_AES_PASSPHRASE"))

                Else

                    ' Both day counters are reset before the subscription query. The
                    ' trial-or-registered choice below and the renewal reminder near the end read
                    ' them.
                    giornitotali = 0
                    giornirimanenti = 0

                    m_StatoUtente = Await modApiBetfairVendor.getApplicationSubscriptionHistory()

                End If

            Else

                GoTo invalidLogin

            End If



            '****************************************************
            ' comunichiamo con la licenza su BT Server         *
            '                                                  *
            Select Case m_StatoUtente
                ' State 1 still requires the account details call to succeed before the title bar
                ' and menus are set up.
                Case 1 ' OK
                    ' Check if account is active
                    Dim esitoAccount As Boolean = Await modApiBetfairAccount.getAccountDetails()
                    If esitoAccount = True Then
                        Dim messaggio_adesso As String = ""
                        If MODOXTRADER = False Then
                            ' Fewer than 30 total days is treated as a trial and shows the
                            ' quick-purchase item. Otherwise the registered message and the
                            ' customer-area and renewal items are shown.
                            If giornitotali < 30 Then
                                messaggio_adesso = My.Resources.RisorseBT.Versione_di_prova
                                AcquistoAbbonamentoRapidoToolStripMenuItem.Visible = True
                            Else
                                messaggio_adesso = My.Resources.RisorseBT.Versione_registrata
                                AreaClientiToolStripMenuItem.Visible = True
                                RinnovoAbbonamentoRapidoToolStripMenuItem.Visible = True
                            End If

                            messaggio_adesso &= " - " & String.Format(My.Resources.RisorseBT.Giorni_rimanenti, giornirimanenti.ToString, giornitotali.ToString)
                        Else
                            ' XTExpiryMode picks which of two prefixes goes before the expiry
                            ' date. The date is always formatted dd/MM/yyyy.
                            If XTExpiryMode = 1 Then
                                messaggio_adesso = mod_Cript.AESD("9axPWydbH2edS5hzBtQbaw==0xBGQuIe60ndQgIcOPDPgOZrEJnzcFCOWkIHkLoM+eN=", mod_Cript.API_KEY) & " " & XTExpiry.ToString("dd/MM/yyyy")
                            Else
                                messaggio_adesso = mod_Cript.AESD("RTQiJXU4VEzQY5iJfSLrQO==zjoqkZEWFZ46tgQ/aO32VtGSV4rzVTr7DChP/T37glnk9cwIYPboRlMfoa1ULh3p", mod_Cript.API_KEY) & " " & XTExpiry.ToString("dd/MM/yyyy")
                            End If
                            AreaClientiToolStripMenuItem.Visible = True
                        End If
                        ' The base title depends on the jurisdiction. A value other than IT, ES or
                        ' COM leaves the current title in place before the status message is
                        ' appended.
                        If ExchangeJurisdiction = "IT" Then
                            If MODOXTRADER Then
                                Me.Text = "XTrader"
                            Else
                                Me.Text = "SyriRen Italia"
                            End If
                        ElseIf ExchangeJurisdiction = "ES" Then
                            Me.Text = "SyriRen España"
                        ElseIf ExchangeJurisdiction = "COM" Then
                            Me.Text = "SyriRen"
                        End If

                        Me.Text &= " - " & messaggio_adesso
                        ' Date.MinValue means no previous login was recorded, so the last-access
                        ' suffix is added only for a real date.
                        If lastLoginDate > Date.MinValue Then Me.Text &= " (" & My.Resources.RisorseBT.Ultimo_accesso_precedente & ": " & CStr(lastLoginDate) & ")"
                        ' *******************************************************************
                        PromoToolStripMenuItem.Visible = (giornitotali < 30) And (MODOXTRADER = False)

                    Else

                        ' A failed account check logs out, shows a mode-specific error and returns
                        ' without reaching error_end.
                        Call DoLogout(True, False, , True)
                        If MODOXTRADER Then

                            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Accesso_Fallito, mod_Cript.AESD("3ZebNO3iTYjzTLrQHIEUnG==EXk8B+2MGwyi2OblXIHGiVhm0AesYXFGN8uEF0midNHN/muv2vSp685EdewnMhT0wrjw1vyS76Lzr9oCu28T2xJ0agssgaX34qbf1ubUEx14lv62IIYv5HdcVbDTO1yRKll18PcADs2VgTtbYhdIsPXMl8uUv9rtHgpgo7eRG74=", mod_Cript.API_KEY)), My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore, , , , 250, 200)

                        Else

                            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Accesso_Fallito, "BTERROR_07"), My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore, , , , 250, 200)
                        End If
                        Return
                    End If

                Case -1

                    ' BTActivateSub returns 0 when blocked by country, -1 on a communication
                    ' error, and 1 or 2 when a trial or a subscription was activated.
                    Dim CountryRestricted As Integer = Await BTActivateSub()
                    Select Case CountryRestricted
                        Case 0 ' È stato bloccato per paese
                            DoLogout(True, False, , True)
                            btnAccedi.Visible = True
                            Exit Sub
                        Case -1 'Errore di comunicazione
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Attivazione_Trial_Fallita, My.Resources.RisorseBT.Attivazione_Errore_Titolo, BTMSGBoxIcon.errore)
                            DoLogout(True, False, , True)
                            btnAccedi.Visible = True
                            Exit Sub
                        Case 1, 2 ' TRIAL ATTIVATO o REINSTAURATO / SOTTOSCRIZIONE ATTIVATA
                            Dim modaleDueMinuti As New frmMSG
                            ' The modal waits 120000 ms (two minutes) with its OK button hidden,
                            ' so the user cannot dismiss it early.
                            modaleDueMinuti.TIMEOUT = 120000
                            modaleDueMinuti.lblmsg.Text = My.Resources.RisorseBT.Procedura_Due_Minuti
                            modaleDueMinuti.nodatacaption = True
                            If CountryRestricted = 1 Then
                                modaleDueMinuti.Text = My.Resources.RisorseBT.Attivazione_versione_prova
                            ElseIf CountryRestricted = 2 Then
                                modaleDueMinuti.Text = My.Resources.RisorseBT.Attivazione_abbonamento
                            End If
                            modaleDueMinuti.BtnOK.Visible = False
                            modaleDueMinuti.Width = 300
                            modaleDueMinuti.Height = 200
                            modaleDueMinuti.pickey.Visible = True
                            modaleDueMinuti.ShowDialog()
                            modaleDueMinuti.Dispose()
                            modaleDueMinuti = Nothing

                            Dim esito As Boolean = Await modApiBetfairAccount.getAccountDetails()
                            If esito Then
                                ' The argument is True only for a trial activation (1), and False
                                ' for a subscription (2).
                                Call BTConfirmSub(CountryRestricted = 1)
                            End If

                            Call DoLogout(True, False, , True)
                            ' After logging out, a new login attempt starts from the beginning.
                            ' DoLogin is an Async Sub, so it is not awaited, and this call exits
                            ' immediately.
                            DoLogin()
                            Exit Sub
                    End Select

                Case StatoUtenteBTObjectEnum.noinvoice, StatoUtenteBTObjectEnum.subexpired

                    ' The account details are refreshed before the prompts, and the result is
                    ' ignored here.
                    Await modApiBetfairAccount.getAccountDetails()

                    ' The text and title depend on whether the state is subexpired or noinvoice.
                    ' The second button, labelled yes, returns Ok and leads to DoRinnovo.
                    If ShowBT_MSGBOX(Me, CStr(IIf(m_StatoUtente = StatoUtenteBTObjectEnum.subexpired, String.Format(My.Resources.RisorseBT.Abbonamento_Tuo_Scaduto_Testo, modApiBetfairVendor.vendorClientid), String.Format(My.Resources.RisorseBT.Abbonamento_Trial_Scaduto_Testo, modApiBetfairVendor.vendorClientid))),
                                 CStr(IIf(m_StatoUtente = StatoUtenteBTObjectEnum.subexpired, My.Resources.RisorseBT.Abbonamento_Tuo_scaduto_Titolo, My.Resources.RisorseBT.Abbonamento_Trial_Scaduto_Titolo)),
                                     BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI,
                                     , , 250, False) = MsgBoxResult.Ok Then
                        ' When DoRinnovo returns True, the session is left open. Otherwise the
                        ' user is logged out.
                        If DoRinnovo(False) Then
                            Exit Sub
                        End If
                        Call DoLogout(True, False, , True)
                        Exit Sub
                    Else

                        ' When the first offer is declined, a second prompt can open a web page
                        ' chosen by state (noinvoice or expired) and by jurisdiction.
                        If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Abbonamento_Scaduto_Rinnovare,
                                 My.Resources.RisorseBT.Abbonamento_Scaduto_Rinnovare_Titolo,
                                     BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI,
                                     , , 250, False) = MsgBoxResult.Ok Then
                            If m_StatoUtente = StatoUtenteBTObjectEnum.noinvoice Then ' No Invoice
                                Dim LINKTOPEN As String = ""
                                If ExchangeJurisdiction = "IT" Then
                                    LINKTOPEN = mod_Cript.AESD("TWwMVtk5gphxrc4FL5H2hJ==gmbbnwmuvmvXB/QWNeGS8g5xrNAlr8cU13EXz5+lmEXZJM+wdlkG7MSqE5jEzaML", mod_Cript.API_KEY)
                                ElseIf ExchangeJurisdiction = "ES" Then
                                    LINKTOPEN = mod_Cript.AESD("Kpk8pB+Rrqvf1AbdbXA+lH==EO/X7WUFhTQzCVyUbUjBntiL+qYFVOr6B+rcmCIAtApcDIJk4B/5QUH4Fi1Zo8J0", mod_Cript.API_KEY)
                                ElseIf ExchangeJurisdiction = "COM" Then
                                    LINKTOPEN = mod_Cript.AESD("Gl6TsgKPbJiBooF5z9a2zy==8tmdMNR6muyHYIet003TyGm513biB7v260YC09dRd3v=", mod_Cript.API_KEY)
                                End If

                                Process.Start(New ProcessStartInfo With {
                                    .UseShellExecute = True,
                                    .FileName = "explorer.exe",
                                    .Arguments = LINKTOPEN
                                })
                            Else
                                Dim LINKTOPEN As String = ""
                                If ExchangeJurisdiction = "IT" Then
                                    LINKTOPEN = mod_Cript.AESD("AIgryMdkyKUm3mZYS0L07t==PLSTLW/adXGO0p2G1BD85q48yO1M+VNXkqK1ujEhJQtt3oH1b1EC4+adbftploRO", mod_Cript.API_KEY)
                                ElseIf ExchangeJurisdiction = "ES" Then
                                    LINKTOPEN = mod_Cript.AESD("UH6KJzZQ/PVa7of0qMK6Wt==DWgcPiSW/FpsKKTvRtS8imlUsfCEQZRYJS7vJ8oEeuXcgYpVmuYNqogQBhkZQy6v", mod_Cript.API_KEY)
                                ElseIf ExchangeJurisdiction = "COM" Then
                                    LINKTOPEN = mod_Cript.AESD("0PiQmluKaG4vGC2poMZywg==J8Y4PdFfDvfLXP8VSB92RTs4MCIhpPu3GpC8ejZafcigdqcGUtdPNsUhes7LGfqr", mod_Cript.API_KEY)
                                End If

                                Process.Start(New ProcessStartInfo With {
                                    .UseShellExecute = True,
                                    .FileName = "explorer.exe",
                                    .Arguments = LINKTOPEN
                                })
                            End If
                        End If

                    End If

                    ' Every path through the expired and no-invoice branch that reaches here ends
                    ' in logout.
                    Call DoLogout(True, False)
                    Exit Sub

                ' State 0 shows error code BTERROR_03, logs out and still runs the news check.
                Case 0 ' Frezza di sicurezza attivata
                    ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Accesso_Fallito, "BTERROR_03"), My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore)
                    Call DoLogout(True, False)
                    Call BTXTCheckForNews()
                    Exit Sub

            End Select

            ' After a successful state 1, control continues at error_end, which holds the
            ' remaining gate checks.
            GoTo error_end


invalidLogin:

            Dim r4 As String
            ' The code after "#" becomes the shown error. For example, "#E5" gives "E5". A bare
            ' "#" or any other invalid id falls back to "BTERROR_02".
            If modApiBetfairVendor.vendorClientid.Length > 1 AndAlso modApiBetfairVendor.vendorClientid.StartsWith("#") Then
                r4 = Mid(modApiBetfairVendor.vendorClientid, 2)
            Else
                r4 = "BTERROR_02"
            End If
            ' The code is passed to BTErrorDebug and the user is logged out before the message
            ' appears.
            BTErrorDebug(r4)
            Call DoLogout(True, False)
            ShowBT_MSGBOX(Me, String.Format(
                          My.Resources.RisorseBT.Accesso_Fallito,
                          r4), My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore)

            Call BTXTCheckForNews()
            Exit Sub
errorelogin:
            Call setInterfaccia(False)
            ' When the dialog failed for a reason other than an invalid key, the error and the
            ' script text are shown. When the key was invalid, control falls through to error_end,
            ' which exits without a message.
            If (Not invalidApiKey) Then
                ShowBT_MSGBOX(Me, String.Format(
                              My.Resources.RisorseBT.Accesso_Fallito, vbNewLine & vbNewLine & script), My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore, , , , 400)
                Call BTXTCheckForNews()
                Exit Sub
            End If
error_end:


            If invalidApiKey Then
                Exit Sub
            End If

            ' Session setup continues only when the licence state equals
            ' StatoUtenteBTObjectEnum.active.
            If m_StatoUtente <> StatoUtenteBTObjectEnum.active Then
                Exit Sub
            End If

            ' The flag records that at least one login reached this point. News is checked and the
            ' relogin state is reset before services start.
            m_almenounlogin = True
            Call BTXTCheckForNews()

            StatoRilogin = StatoRiloginEnum.nologin
            '************************************
            'PREPARAZIONE BTXTRADER BT CONNECTOR*
            '************************************
            If MODOXTRADER Then
                Call XTConfirmSub()
            End If

            ' A negative rate means the exchange rate could not be obtained. The session is
            ' closed, because stake amounts depend on this rate.
            RATEVERSUSGBP = Await getAccountCurrencyRate(ACCOUNTCURRENCY) ' aggiorno tasso di cambio

            If RATEVERSUSGBP < 0 Then
                ScriviLogFile("Login", My.Resources.RisorseBT.Errore_Tasso_Cambio)
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Errore_Tasso_Cambio, My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore, , , , 350, 200)
                Call DoLogout(False, False)
                Exit Sub
            End If

            ' The hour and the time of the rate fetch are stored for later refreshes of the rate.
            LASTHOUR_CURRENCYRATE = Now.Hour

            m_LastTryAccountCurrencyRate = Now()

            '************************************
            '"""QUI INIZIANO I SERVIZI VERI E PROPRI"""
            '************************************
            BTListaMercati = New List(Of clsBTMercato)()
            ' Every per-session list is replaced with a new empty instance, so data from an
            ' earlier session is not carried over after logout and login.
            ListaMKTMonitorati = New List(Of String)()
            ListaBTRis = New List(Of cls_BTRis)
            BTListaTipsters = New List(Of clTipsters)
            BTListaH2H = New List(Of BT_H2HDiEvento)
            listaTerminate = New List(Of cls_BTRisTerminate)
            listaGaglEventiCalcio = New List(Of clGaglEventoCalcio)
            ScommesseTemporizzate = New List(Of ScommessaTemporizzata)
            listaIDFinestreMercato = New List(Of String)
            listaIDLadderTabellone = New List(Of String)
            idMercatiLambdaNotificati = New List(Of String)
            SIMULclearedOrders = New List(Of ModApiBetfair.ClearedOrderSummary)
            listaRegistroSuoni = New List(Of registrosuono)

            '************************************************'
            ' Ripristino stato precedente program       '
            '************************************************'

            LeggiValoriMemApplicazione() ' carica da .ini le info sullo stato precedente

            '************************************************'
            ' Preferiti                                      '
            '************************************************'

            Call PREF_LeggiPreferiti(GLOBAL_cartellafilescomuni & "pref.dat", "", False)

            ' The call queues and their timestamp queues are recreated empty, one pair for the NG
            ' calls and one pair for the ESA calls.
            NGapicallsQueue = New Queue
            NGapicallsdateQueue = New Queue
            ESAapicallsQueue = New Queue
            ESAapicallsdateQueue = New Queue

            Call LeggiSaldoDaFile()
            ' The stored balance is loaded from file before the success entry is written to the
            ' log.
            ScriviLogFile("Login", My.Resources.RisorseBT.Login_Eseguito)

            ' Crea/Attiva una connessione DEDICATA per le richieste TRADING
            CreateClientBF()
            ' The race-status client and the race cards are set up only for the COM jurisdiction.
            ' The two race-card requests are awaited one after the other.
            If ExchangeJurisdiction = "COM" Then
                ' Crea/Attiva una connessione DEDICATA per le richieste Race status
                modApiBetfairRace.CreateClientRaceStatus()
                Await modApiBetfairRace.OttieniTodaysRaceCard("7")
                Await modApiBetfairRace.OttieniTodaysRaceCard("4339")
            End If


            ' Crea/Attiva una connessione DEDICATA per le richieste mercati
            mod_RisultatiBT.CreateClientRIS()

            ' The live video list is loaded after the results client is created.
            Call LeggiVideoLive_async()

            GLOB_GestoreSegnali = New modSegnali.clGestoreSegnali()

            ' The keep-alive, one-second and sixty-second timers start only once the clients and
            ' queues above exist.
            tmrKeepAlive.Start()
            tmr1secSCT.Start()


            Timer60sec.Start()


            ' The closed orders of the last 24 hours are loaded, and the time of this read is
            ' stored for later comparisons.
            BTlistaOrdiniChiusi = Await BTLeggiScommesseChiuse24h()
            BTListaordinichiusi_last = Now()

            Call LeggifileListaMonitor()
            Call LeggiSaldoAccount() ' Legge saldo e avaible to bet portfolio


            ListEventTypes()

            GLOB_GestoreRaceDetails = New modApiBetfairRace.BTRaceDetails()


            ' The results receiver is created and its five feeds are started only when live
            ' results are enabled in the options.
            If BTOptions.Risultati.RisultatiLiveAttivi Then
                MainRicevitoreRIS = New cl_ricevitoreRIS()

                MainRicevitoreRIS.StartRisCalcio()
                MainRicevitoreRIS.StartRisTennis()
                MainRicevitoreRIS.StartTipsters()
                MainRicevitoreRIS.StartStandings()
                MainRicevitoreRIS.StartTerminate()
            End If

            '*************************************
            ' EVENTI ABILIATO PER QUALSIASI STATO '
            '*************************************
            GLOB_frmeventi.SetRicevitore(MainRicevitoreRIS)
            Await GLOB_frmeventi.afterLogin()

            '********************************************************
            ' Avvio di servizio heartbeat qualora fosse attivo. '
            '********************************************************


            If ValidSession() Then
                If BTOptions.Betfair.AttivaHeartBeat = True Then
                    HBAttivaHeartBeat()
                End If
            End If

            ' The activity time is set after all startup calls, so that the setup itself counts as
            ' the last activity.
            LASTACTIVITYTIME = Now

            '************************************************'
            ' Ripristino dello stato di trading           '
            '************************************************'
            TSPUNTAText.Text = leggiChiaveINIDec("Trading", "DefaultBackStake", 1).ToString("#0.##", BTNUMBERFORMAT)
            TSBANCAText.Text = leggiChiaveINIDec("Trading", "DefaultLayStake", 1).ToString("#0.##", BTNUMBERFORMAT)

            ' The menu is cleared first so that a repeated login does not add the items twice. It
            ' is then refilled with stakes 1 to 10 from the options, all sharing one click
            ' handler.
            MenuStakes.Items.Clear()
            For i = 1 To 10
                AddHandler MenuStakes.Items.Add(BTOptions.Trading.Stakes(i).ToString("#0.##", BTNUMBERFORMAT)).Click, AddressOf mnustakes_Clicked
            Next

            ' ************************
            ' ogni giorno il rinnovo
            ' ************************
            If Not MODOXTRADER Then
                ' The renewal invitation appears only for accounts with more than 30 total days,
                ' and only when exactly 7, 3 or 1 days remain.
                If giornitotali > 30 AndAlso (giornirimanenti = 7 Or giornirimanenti = 3 Or giornirimanenti = 1) Then
                    BTInvitoRinnovo()
                End If
            End If

            ' The simulation choice made in the login dialog sets the menu check. Only when
            ' simulation is on is the mode switched.
            If isSimulation Then
                TSMI_ModalitàSimulazione.Checked = True
                Call SimulationModeSwitch(False, True)
            Else
                TSMI_ModalitàSimulazione.Checked = False
            End If
            '*******************
            ' IMAGES
            TSS_Login.Image = My.Resources.RisorseBT._16_gray
            TSS_AggiornaSaldo.Image = My.Resources.RisorseBT._16_refresh
            TSS_Connessione.Image = My.Resources.RisorseBT._16_conn_high

            '*******************
            ' COLORI
            '*******************

            If temaScuroScelto Then
                temaSelezionato = temaScuro
                GLOB_ISTEMASCURO = True
            Else
                temaSelezionato = temaStandard
                GLOB_ISTEMASCURO = False
            End If

            ' The icons are updated before the interface is enabled, and the colour scheme is
            ' applied after it.
            Call AggiornaIconeDarkNormal()

            Call setInterfaccia(True)

            ApplicaSchemaColori(Me, Me.Controls)

            ' These colours are set after ApplicaSchemaColori, so they are the last values written
            ' to the two stake boxes. The text colour is derived from each background.
            TSPUNTAText.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
            TSBANCAText.BackColor = BTOptions.Colori.COLORESFONDOBANCA
            TSPUNTAText.ForeColor = modMain.IdealTextColor(TSPUNTAText.BackColor)
            TSBANCAText.ForeColor = modMain.IdealTextColor(TSBANCAText.BackColor)

            ' The window frame follows the chosen theme through the native window handle.
            UseImmersiveDarkMode(Me.Handle, temaScuroScelto)

            ApplicaSchemaColori(GLOB_frmeventi, GLOB_frmeventi.Controls)

            ' The theme is saved as "1" for dark and "0" for standard, so the next start can use
            ' it.
            scriviChiaveINI(
                                "Colors", "ColorTheme",
                                CStr(IIf(temaScuroScelto, "1", "0"))
                            )

            ' The menu strip turns orange while simulation is active, unless simulation details
            ' are suppressed.
            If ModoSIMULAZIONE And Not NoSimulationDetails Then
                MenuStrip1.BackColor = Color.DarkOrange
            Else
                MenuStrip1.BackColor = SystemColors.Control
            End If
            ToolStrip1.Refresh()


            ' One timed warning is shown if any automatic strategy entry contains a comma. The
            ' loop stops at the first match, so the warning appears at most once.
            For Each str2 As String In BTOptions.FinestraMercato.strategieAuto
                If str2.Length > 0 AndAlso str2.Contains(",") Then
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.Warning_Strat_Auto, 300, 220)
                    Exit For
                End If
            Next

            Exit Sub

' This label is reached only through the GoTo on a missing connection. The normal success path
' leaves just before it through Exit Sub.
nologin:
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Connessione_Assente, My.Resources.RisorseBT.Errore_Login, BTMSGBoxIcon.errore)
            Call setInterfaccia(False)

        Catch ex As Exception

            ' The log entry is named from the current method: its reflected type, its name and a
            ' comma-separated list of "type name" parameters, which is empty for this method. The
            ' interface is then disabled.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ScriviLogFile(nomeMetodo, ex.ToString())
            Call setInterfaccia(False)

        End Try

    End Sub

End Class
