' Partial Public Class frmMain opens the options dialog, loads it with the current BTOptions
' values, and, when the user confirms, copies the edited values back into BTOptions and applies
' them to what is already running. The changes reach the results receiver, heartbeat, market
' timers, status bar, toolstrip colours, stakes menu, open market windows, shortcut keys and
' toolbar style. Most refresh steps are gated by the dialog's editato/editati flags, while a few
' are gated by comparing values captured before the copy-back. A confirmed language change ends
' the program. Both normal exit and the error path restore the topmost state via ReTopMostAll.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' indicepagina picks the tab the dialog opens on; the default -1, or any negative value,
    ''' leaves the dialog's own initial tab.
    ''' </summary>
    Public Sub doOpzioni(Optional indicepagina As Integer = -1)


        ' Declared outside the Try so the Catch block can close the loading form if an exception
        ' hits after it was shown.
        Dim formloading As frmLoading = Nothing
        Try

            Dim opz As New frmOpzioni

            opz.Inizializza()
            ' Loads the current BTOptions into the dialog controls; DaFRMOpzioniASetOpzioni
            ' further down does the reverse copy once the user confirms.
            DaSetOpzioniAFRMOpzioni(opz, BTOptions)

            ' For example doOpzioni(2) opens the dialog on its third tab.
            If indicepagina >= 0 Then opz.TabOpzioni.SelectedIndex = indicepagina


            ' Paired with ReTopMostAll, which runs both after the dialog closes and in the Catch,
            ' so every exit path gives back the topmost state removed here.
            UnTopMostAll()
            Me.BringToFront()

            ' Any result other than OK skips all the application steps; the dialog is still closed
            ' further down.
            If opz.ShowDialog = Windows.Forms.DialogResult.OK Then

                'alla chiusura della maschera delle opzioni , in opz stanno i settaggi locali 
                'che poi vengono cicciati in BTOpzions tramite Preleva_opzioni_. in BTOptions ci sono quelli che servono per bt
                ' e le variabili "editato" mi dicono se è stato cambiato qualcosa oppure no. 
                ' se editato up allora che aggiorno,  se non è editato posso anche non aggiornare nulla risparmiando tempo e risorse 

                If opz.rbAPIStream.Checked <> BTOptions.Betfair.modoESA Then
                    ' The radio button is compared against modoESA before the copy-back overwrites
                    ' it, so this warning only appears when the stream choice actually differs
                    ' from the current mode.
                    ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Modifica_ESA, (GLOB_APPNAME)), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 400, 200, False, "")
                End If

                ' The ESA choice is written to the INI file on every OK, whether or not it
                ' changed.
                scriviChiaveINIBool("BetfairBook", "ESAMode", opz.rbAPIStream.Checked)
                ' The loading form stays visible while the settings are applied; DoEvents below
                ' lets it paint before the long synchronous work starts.
                formloading = New frmLoading

                formloading.TopLevel = True

                With formloading
                    .lblmessage.Text = My.Resources.RisorseBT.Applicazione_Configurazione
                    .Show()
                    .BringToFront()
                    .Invalidate()
                End With

                Application.DoEvents()

                ' Old values must be read here, before the copy-back replaces them in BTOptions;
                ' the later comparisons use them to skip costly refreshes when nothing relevant
                ' changed.
                Dim oldlanguage = BTOptions.Generale.language
                Dim oldCompatt = BTOptions.Generale.CompattaBarraPulsanti

                ' Despite their names, these two hold the previous column counts NUMCOLONNEPUNTA
                ' and NUMCOLONNEBANCA of the trading grid.
                Dim old_sr_CUSTOM_VAR_SCORES_Home As Integer = BTOptions.TradingGrid.NUMCOLONNEPUNTA
                Dim old_sr_CUSTOM_VAR_SCORES_Away As Integer = BTOptions.TradingGrid.NUMCOLONNEBANCA

                Dim oldVRInterval As Decimal = BTOptions.Ladder.VolRecentisecondi
                Dim oldConflate = BTOptions.Betfair.ESA_ConflateMS

                ' From here on BTOptions holds the edited values and the dialog's editato flags
                ' say which sections were touched.
                DaFRMOpzioniASetOpzioni(opz, BTOptions, True)

                TSMI_StatoRisultatiLive.Enabled = BTOptions.Risultati.RisultatiLiveAttivi

                ' Starts a receiver only when results are enabled and none exists, and stops and
                ' drops it only when results are disabled and one exists; in the other two cases
                ' nothing happens, so pressing OK again never creates a second receiver.
                If BTOptions.Risultati.RisultatiLiveAttivi = True And MainRicevitoreRIS Is Nothing Then
                    MainRicevitoreRIS = New cl_ricevitoreRIS ' inizializzo e avvio RIS lo fa la classe 
                    MainRicevitoreRIS.StartRisCalcio()
                    MainRicevitoreRIS.StartRisTennis()
                    MainRicevitoreRIS.StartTipsters()
                    MainRicevitoreRIS.StartStandings()
                    MainRicevitoreRIS.StartTerminate()

                ElseIf BTOptions.Risultati.RisultatiLiveAttivi = False And MainRicevitoreRIS IsNot Nothing Then
                    MainRicevitoreRIS.StopRisCalcio()
                    MainRicevitoreRIS.StopRisTennis()
                    MainRicevitoreRIS.StopTipsters()
                    MainRicevitoreRIS.StopStandings()
                    MainRicevitoreRIS.StopTerminate()
                    MainRicevitoreRIS = Nothing
                End If

                ' adesso è nella sezione Opzioni il settaggio lingua 


                If oldlanguage <> BTOptions.Generale.language Then
                    ' Hidden so the question box is not covered by the loading form; it is shown
                    ' again if the user declines.
                    formloading.Hide()

                    ' "%1" in the resource text is replaced by a line break; an Ok result from the
                    ' box saves the language and terminates the program.
                    If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Variata_Lingua.Replace("%1", vbCrLf),
                                         My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then

                        ' With jurisdiction COM the chosen language is saved; IT and ES force "it"
                        ' and "es" regardless of the choice; any other jurisdiction writes
                        ' nothing.
                        If ExchangeJurisdiction = "COM" Then
                            scriviChiaveINI("General", "Language", BTOptions.Generale.language)
                        ElseIf ExchangeJurisdiction = "IT" Then
                            scriviChiaveINI("General", "Language", "it")
                        ElseIf ExchangeJurisdiction = "ES" Then
                            scriviChiaveINI("General", "Language", "es")
                        End If
                        ' The loading form is closed before End, because End stops the process at
                        ' once and none of the following steps run.
                        formloading.Close()
                        formloading.Dispose()
                        End
                    Else
                        formloading.Show()
                        ' On refusal the old language is put back into BTOptions, so the change is
                        ' not kept, and the loading form reappears for the remaining steps.
                        BTOptions.Generale.language = oldlanguage
                    End If
                End If


                ' Heartbeat is touched only when its settings were edited and a session is valid;
                ' with no session nothing is started or stopped here.
                If opz.editato_hb AndAlso ValidSession() Then ' se sono loggato e cambio FQ HeartBeat lo faccio eseguire 
                    If BTOptions.Betfair.AttivaHeartBeat Then
                        HBAttivaHeartBeat()
                    Else
                        HBDisattivaHeartBeat()
                        ' The timer is stopped explicitly in addition to HBDisattivaHeartBeat.
                        tmrHeartBeat.Stop()
                    End If
                End If

                'Trading grid: 
                If opz.editato_prop_griglia Then

                    ' devono dipendere da BTOpzioni e non opz 
                    With BTOptions.TradingGrid

                        'solo se è cambiato numero di colonne devo ricomporre la griglia 
                        If .NUMCOLONNEPUNTA <> old_sr_CUSTOM_VAR_SCORES_Home Or .NUMCOLONNEBANCA <> old_sr_CUSTOM_VAR_SCORES_Away Then
                            ' vado a rifare le griglie.
                            For Each mfrm As frmMercato In Application.OpenForms.OfType(Of frmMercato)()
                                ' Grids are rebuilt only when a column count changed; other grid
                                ' property edits are applied later through
                                ' FMKT_AggiornaParametriCFG with editato_prop_griglia.
                                mfrm.InizializzaGriglia()
                            Next
                        End If

                    End With
                End If

                ' Every runner's recent-volume tracker gets the new interval only when the seconds
                ' value differs from the one captured before the copy-back.
                If oldVRInterval <> BTOptions.Ladder.VolRecentisecondi Then ' se è cambiato setto il nuovo valore alle istanze BTRunner

                    For Each btmkt In BTListaMercati
                        Dim nr = btmkt.btMarketcatalogue.runners.Count
                        ' Runners are indexed from 1 to Count, so a market with 3 runners updates
                        ' BTRunner(1), BTRunner(2) and BTRunner(3).
                        For nriesimo = 1 To nr
                            btmkt.BTRunner(nriesimo).VR.IntervalloSec = BTOptions.Ladder.VolRecentisecondi
                        Next
                    Next

                End If

                With BTOptions.Betfair
                    TSSTimerSessione.Visible = .Gestione_Sessione
                    If BTListaMercati IsNot Nothing Then
                        For Each b As clsBTMercato In BTListaMercati ' aggiorno il tmr mercati in base al tipo API
                            If .modoESA Then
                                ' Minimum refresh interval is 0.2 in stream mode and 0.5
                                ' otherwise; a value of 0.1 is raised to 0.2 (or 0.5) and the
                                ' raised value is written back into BTOptions before the market
                                ' timer is set.
                                If .UPDATEBOOKFREQUENCYSTREAM < 0.2 Then .UPDATEBOOKFREQUENCYSTREAM = 0.2
                                b.SetTimerInterval(.UPDATEBOOKFREQUENCYSTREAM)
                            Else
                                If .UPDATEBOOKFREQUENCYNG < 0.5 Then .UPDATEBOOKFREQUENCYNG = 0.5
                                b.SetTimerInterval(.UPDATEBOOKFREQUENCYNG)

                            End If
                        Next
                    End If

                    If .modoESA = False Then
                        ' RicalcolaTimersMonitoratiNG is called only when not in stream mode.
                        RicalcolaTimersMonitoratiNG()
                    End If

                    'status bar 
                    Status_Account.Visible = Not .NascondiSaldo And ValidSession()
                    ' Balance items appear only when the balance is not hidden and a session is
                    ' valid, so they stay hidden after a logout even if NascondiSaldo is off.
                    Status_Account2.Visible = Not .NascondiSaldo And ValidSession()
                    TSS_AggiornaSaldo.Visible = Not .NascondiSaldo And ValidSession()
                    TSL_idutente.Visible = .MostraIDUtente And ValidSession()
                    ' AccountFreq is in seconds while Timer.Interval is in milliseconds, so 30
                    ' becomes 30000.
                    tmrSaldo.Interval = .AccountFreq * 1000
                    tmrSaldo.Enabled = .AccountAutoUpdate
                End With

                'Settagli vari in toolStrip

                If opz.editati_colori Then
                    With BTOptions.Colori
                        TSPUNTAText.BackColor = .COLORESFONDOPUNTA
                        TSBANCAText.BackColor = .COLORESFONDOBANCA

                        ' Text colour is derived from the new background via IdealTextColor so the
                        ' value stays readable on any chosen colour.
                        TSPUNTAText.ForeColor = IdealTextColor(TSPUNTAText.BackColor)
                        TSBANCAText.ForeColor = IdealTextColor(TSBANCAText.BackColor)

                    End With
                    ' aggiorno tutti i grafici 
                    InitializeOptionsGraphicsResources()
                End If


                ' Trading


                With BTOptions.Trading
                    If opz.editato_trading Then
                        TSBConfermaScomm.Checked = .CONFERMA_SCOMMESSA
                        ToolStripButtonTrading.Checked = .TRADING_ATTIVO
                        ' TRADING_TICKS starts at 1 while the combo index starts at 0, so 1 tick
                        ' selects index 0 and 5 ticks select index 4.
                        ComboOffset.SelectedIndex = .TRADING_TICKS - 1
                        TSDDB_Ripeti.Visible = .TRADING_ATTIVO 'LO faccio vedere solo se trading attivo
                        ToolStripButtonSmart.Checked = .TRADING_SMART
                    End If


                    If opz.editati_stakes Then
                        ' Clearing first keeps the menu at exactly ten items and prevents
                        ' duplicate items and handlers when stakes are edited again.
                        MenuStakes.Items.Clear()
                        For xi = 1 To 10
                            ' Stakes 1 to 10 are formatted with "#0.##" and the separator of
                            ' BTNUMBERFORMAT, so 10 shows as "10" and 2.5 as "2.5"; the Click
                            ' handler is attached to the item that Items.Add returns.
                            AddHandler MenuStakes.Items.Add(.Stakes(xi).ToString("#0.##", BTNUMBERFORMAT)).Click, AddressOf mnustakes_Clicked
                        Next
                    End If
                End With


                For Each f As frmMercato In Application.OpenForms.OfType(Of frmMercato)()
                    ' Every ladder in every open market window receives the stakes and colours
                    ' flags, so it refreshes only what was edited.
                    For Each ctr As bookladder In f.TableLayoutPanel_Ladders.Controls
                        ctr.AggiornaSettaggi(opz.editati_stakes, opz.editati_colori)
                    Next
                    f.FMKT_AggiornaParametriCFG(True, False, opz.editato_prop_griglia)
                    ' Stake buttons on the market grid are refreshed only when stakes were edited.
                    If opz.editati_stakes Then f.AggiornaPulsantiStakeGriglia()
                Next


                'grid results 
                GLOB_frmeventi?.SR_AggiornamentoCFG(opz.editate_colonne_sr, opz.editati_shortcuts, True, opz.editati_sports, False)


                CreaFrmMonitor(False)


                ' Markets are resubscribed only in stream mode and only when the conflate
                ' milliseconds changed.
                If BTOptions.Betfair.modoESA Then
                    If BTOptions.Betfair.ESA_ConflateMS <> oldConflate Then
                        ResubscribeMarkets()
                    End If

                End If

                ' Toolbar style is reapplied only when the compact flag changed.
                If BTOptions.Generale.CompattaBarraPulsanti <> oldCompatt Then
                    SetCompattezzaToolBar()
                End If

                If opz.editati_shortcuts Then
                    setMainShortCuts()

                End If

                ' Normal close of the loading form; on exceptions the Catch closes it instead,
                ' checking that it exists and is not already disposed.
                formloading.Close()
                formloading.Dispose()

            End If

            ' Reached after both OK and a cancelled dialog.
            opz.Close()
            ReTopMostAll(Me)
        Catch ex As Exception
            If formloading IsNot Nothing AndAlso Not formloading.IsDisposed Then
                formloading.Close()
                formloading.Dispose()
            End If
            ReTopMostAll(Me)
            ' The current method is passed to LogError so the log records where the failure
            ' happened.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)

        End Try

    End Sub

    ''' <summary>
    ''' All listed menu items lose their shortcut first, then only the active shortcuts from
    ''' BTOptions are reapplied by tag, so a disabled shortcut leaves its item with none and no old
    ''' key combination lingers.
    ''' </summary>
    Private Sub setMainShortCuts()
        Try
            ' Setting ShortcutKeys to 0 is Keys.None, meaning no shortcut.
            TSMI_Login.ShortcutKeys = 0
            TSMI_AggiornaSaldo.ShortcutKeys = 0
            TSMI_GraficoSaldo.ShortcutKeys = 0
            TSMI_Logout.ShortcutKeys = 0
            TSMI_MonitorMercati.ShortcutKeys = 0
            TSMI_Preferiti.ShortcutKeys = 0
            TSMI_MarketsFilter.ShortcutKeys = 0
            TSMI_MieiMercati.ShortcutKeys = 0

            GestoreStrategieToolStripMenuItem.ShortcutKeys = 0
            TSMI_EventiTerminati.ShortcutKeys = 0

            TSMI_MM.ShortcutKeys = 0
            TSMI_TT.ShortcutKeys = 0
            TSMI_Opzioni.ShortcutKeys = 0
            TSMI_ModalitàSimulazione.ShortcutKeys = 0

            OutputStrategieToolStripMenuItem.ShortcutKeys = 0
            MonitorAPIToolStripMenuItem.ShortcutKeys = 0
            TSMI_TabelloneMercati.ShortcutKeys = 0
            TSMI_BetsStatus.ShortcutKeys = 0
            TSMI_MarketsProcessor.ShortcutKeys = 0
            ChatsToolStripMenuItem.ShortcutKeys = 0
            CancellaTuttiGliOrdiniSuiMercatiTSMI.ShortcutKeys = 0

            ValoriMemTSMI.ShortcutKeys = 0

            CalcolatriceToolStripMenuItem.ShortcutKeys = 0
            SegnaliMenuTSMI.ShortcutKeys = 0

            TSMI_GuidaDelProgramma.ShortcutKeys = 0
            DisabilitaTuttiISuoniTSMI.ShortcutKeys = 0

            Dim s As clOPT_ShortCut

            ' Each tag maps to one menu item; an entry whose attivo is False leaves that item
            ' without a shortcut after the clearing above.
            s = BTOptions.getShortcutByTag("Main_Login")
            If s.attivo Then setShortCutToTSMI(s, TSMI_Login)

            s = BTOptions.getShortcutByTag("Main_Bankroll")
            If s.attivo Then setShortCutToTSMI(s, TSMI_AggiornaSaldo)

            s = BTOptions.getShortcutByTag("Main_BankrollChart")
            If s.attivo Then setShortCutToTSMI(s, TSMI_GraficoSaldo)

            s = BTOptions.getShortcutByTag("Main_Logout")
            If s.attivo Then setShortCutToTSMI(s, TSMI_Logout)

            s = BTOptions.getShortcutByTag("Main_SimulationMode")
            If s.attivo Then setShortCutToTSMI(s, TSMI_ModalitàSimulazione)

            s = BTOptions.getShortcutByTag("Main_StrategiesOutput")
            If s.attivo Then setShortCutToTSMI(s, OutputStrategieToolStripMenuItem)

            s = BTOptions.getShortcutByTag("Main_Options")
            If s.attivo Then setShortCutToTSMI(s, TSMI_Opzioni)

            s = BTOptions.getShortcutByTag("Main_Monitor")
            If s.attivo Then setShortCutToTSMI(s, TSMI_MonitorMercati)

            s = BTOptions.getShortcutByTag("Main_Favourites")
            If s.attivo Then setShortCutToTSMI(s, TSMI_Preferiti)

            s = BTOptions.getShortcutByTag("Main_MarketFilter")
            If s.attivo Then setShortCutToTSMI(s, TSMI_MarketsFilter)

            s = BTOptions.getShortcutByTag("Main_Automation")
            If s.attivo Then setShortCutToTSMI(s, GestoreStrategieToolStripMenuItem)

            s = BTOptions.getShortcutByTag("Main_ClosedEvents")
            If s.attivo Then setShortCutToTSMI(s, TSMI_EventiTerminati)

            s = BTOptions.getShortcutByTag("Main_TT")
            If s.attivo Then setShortCutToTSMI(s, TSMI_TT)

            s = BTOptions.getShortcutByTag("Main_MM")
            If s.attivo Then setShortCutToTSMI(s, TSMI_MM)

            s = BTOptions.getShortcutByTag("Main_MyMarkets")
            If s.attivo Then setShortCutToTSMI(s, TSMI_MieiMercati)

            s = BTOptions.getShortcutByTag("Main_Stat_Betfair")
            If s.attivo Then setShortCutToTSMI(s, MonitorAPIToolStripMenuItem)

            s = BTOptions.getShortcutByTag("Main_MonitorDetails")
            If s.attivo Then setShortCutToTSMI(s, TSMI_TabelloneMercati)
            s = BTOptions.getShortcutByTag("Main_BetsStatus")
            If s.attivo Then setShortCutToTSMI(s, TSMI_BetsStatus)

            s = BTOptions.getShortcutByTag("Main_MarketProcessors")
            If s.attivo Then setShortCutToTSMI(s, TSMI_MarketsProcessor)

            s = BTOptions.getShortcutByTag("Main_Chats")
            If s.attivo Then setShortCutToTSMI(s, ChatsToolStripMenuItem)

            s = BTOptions.getShortcutByTag("Main_Delete_All_Orders")
            If s.attivo Then setShortCutToTSMI(s, CancellaTuttiGliOrdiniSuiMercatiTSMI)

            s = BTOptions.getShortcutByTag("Main_Stored_Values")
            If s.attivo Then setShortCutToTSMI(s, ValoriMemTSMI)

            s = BTOptions.getShortcutByTag("Main_Calculator")
            If s.attivo Then setShortCutToTSMI(s, CalcolatriceToolStripMenuItem)

            s = BTOptions.getShortcutByTag("Main_Signals")
            If s.attivo Then setShortCutToTSMI(s, SegnaliMenuTSMI)

            s = BTOptions.getShortcutByTag("Main_DisableAllSounds")
            If s.attivo Then setShortCutToTSMI(s, DisabilitaTuttiISuoniTSMI)

            s = BTOptions.getShortcutByTag("Main_Help")
            If s.attivo Then setShortCutToTSMI(s, TSMI_GuidaDelProgramma)


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Compact mode shows only images on the eight main toolbar buttons; otherwise each shows image
    ''' and text.
    ''' </summary>
    Private Sub SetCompattezzaToolBar()
        Try
            If BTOptions.Generale.CompattaBarraPulsanti Then

                TSBSelettoreEventi.DisplayStyle = ToolStripItemDisplayStyle.Image
                TSBFiltroMercati.DisplayStyle = ToolStripItemDisplayStyle.Image
                TSBMonitorMercati.DisplayStyle = ToolStripItemDisplayStyle.Image
                TSB_Automazione.DisplayStyle = ToolStripItemDisplayStyle.Image
                TSBStatoOrdini.DisplayStyle = ToolStripItemDisplayStyle.Image
                TSB_TT.DisplayStyle = ToolStripItemDisplayStyle.Image
                TSB_BTOpzioni.DisplayStyle = ToolStripItemDisplayStyle.Image
                TSB_TabelloneMercati.DisplayStyle = ToolStripItemDisplayStyle.Image

            Else
                TSBSelettoreEventi.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                TSBFiltroMercati.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                TSBMonitorMercati.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                TSB_Automazione.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                TSBStatoOrdini.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                TSB_TT.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                TSB_BTOpzioni.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                TSB_TabelloneMercati.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the clicked stake text into whichever of TSPUNTAText or TSBANCAText is selected,
    ''' checking TSPUNTAText first; if neither is selected the click changes nothing.
    ''' </summary>
    Private Sub mnustakes_Clicked(sender As Object, e As EventArgs)
        If TSPUNTAText.Selected Then
            TSPUNTAText.Text = CType(sender, ToolStripItem).Text
        ElseIf TSBANCAText.Selected Then
            TSBANCAText.Text = CType(sender, ToolStripItem).Text
        End If
    End Sub


End Class
