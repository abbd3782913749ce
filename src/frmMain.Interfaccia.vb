' Switches the main window between its logged-in and logged-out states, handles the
' balance-refresh and logout menu items, and saves layout and trading settings before logout.
' setInterfaccia is the central routine: one Boolean sets the enabled or visible state of menus,
' toolbar buttons, status labels and the controls of the shared events form. When it is False, it
' also stops timers and result feeds, clears the event lists, and closes and disposes every
' auxiliary form. ConfigScriviPreLogout reads TSBSelettoreEventi.Checked, which
' setInterfaccia(False) forces to False, so it must run before that call for the saved selector
' state to match the user's choice.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports SyriRen.My.Resources

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "UI"

    ''' <summary>
    ''' Applies the login state to the whole UI. With True it enables session-dependent commands and
    ''' restores the event selector from the INI file; with False it also tears down timers, result
    ''' receivers and secondary forms.
    ''' </summary>
    Public Sub setInterfaccia(logineffettuato As Boolean)
        ' Any exception jumps straight to the logging block, so the steps after the failing line
        ' are skipped and the UI can be left partly updated.
        Try

            ' Commands that need an open session follow the flag directly, while login prompts and
            ' logos below use its negation.
            TSB_BTOpzioni.Enabled = logineffettuato
            TSMI_Opzioni.Enabled = logineffettuato
            SegnaliMenuTSMI.Enabled = logineffettuato
            '...............................................................................Menu file
            lblsuggerimento.Visible = Not logineffettuato
            picLogoBT.Visible = Not logineffettuato
            btnAccedi.Visible = Not logineffettuato
            TSMI_Login.Enabled = Not logineffettuato
            TSMI_Logout.Enabled = logineffettuato
            TSBFiltroMercati.Enabled = logineffettuato
            TSBMonitorMercati.Enabled = logineffettuato
            TSB_TabelloneMercati.Enabled = logineffettuato
            TSBStatoOrdini.Enabled = logineffettuato
            TSMI_TabelloneMercati.Enabled = logineffettuato
            ' The logo shows only when logged out and MODOXTRADER is False. For example, logged
            ' out with MODOXTRADER True gives True And False, so the logo is hidden.
            PicLogoBF.Visible = Not logineffettuato And Not MODOXTRADER
            InserisciChiaveDiRegistrazioneToolStripMenuItem.Visible = logineffettuato And Not MODOXTRADER
            TSMI_MarketsFilter.Enabled = logineffettuato
            TSMI_MieiMercati.Enabled = logineffettuato
            TSMI_MarketsProcessor.Enabled = logineffettuato
            TSMI_MonitorMercati.Enabled = logineffettuato
            TSMI_Preferiti.Enabled = logineffettuato
            ' The live-results item needs both an open session and the RisultatiLiveAttivi option;
            ' a False option keeps it disabled even after login.
            TSMI_StatoRisultatiLive.Enabled = logineffettuato And BTOptions.Risultati.RisultatiLiveAttivi
            TSMI_ModalitàSimulazione.Enabled = logineffettuato
            CancellaTuttiGliOrdiniSuiMercatiTSMI.Enabled = logineffettuato
            MonitorAPIToolStripMenuItem.Enabled = logineffettuato
            ValoriMemTSMI.Enabled = logineffettuato
            OutputStrategieToolStripMenuItem.Enabled = logineffettuato
            DisabilitaTuttiISuoniTSMI.Enabled = logineffettuato
            TSMI_TT.Enabled = logineffettuato
            TSMI_MM.Enabled = logineffettuato
            TSB_TT.Enabled = logineffettuato

            TSStatoDati.Visible = logineffettuato

            ' The status text comes from ValidSession(), not from the parameter, so it reports the
            ' actual session. When valid, it names the stream or non-stream API mode according to
            ' modoESA.
            If ValidSession() Then
                TSSL_Status.Text = IIf(BTOptions.Betfair.modoESA, "API Stream Mode", "API-NG Mode")
                TSSL_Status.ForeColor = temaSelezionato.genericFG
            Else
                TSSL_Status.Text = RisorseBT.Eseguire_Accesso
                TSSL_Status.ForeColor = temaSelezionato.genericFG
            End If

            ToolStrip1.Visible = logineffettuato
            GestoreStrategieToolStripMenuItem.Enabled = logineffettuato

            ChatsToolStripMenuItem.Enabled = logineffettuato

            ToolStripMenuItem2.Visible = logineffettuato And Not MODOXTRADER
            ' The monitored-markets label only makes sense with a streaming connection, so it also
            ' requires modoESA.
            TSSL_Monitorati.Visible = logineffettuato And BTOptions.Betfair.modoESA

            ' On login, the stored EventSelector value sets the check state, and the left panel is
            ' collapsed whenever the selector is unchecked.
            If logineffettuato Then
                TSBSelettoreEventi.Checked = leggiChiaveINI("General", "EventSelector", "1")
                SplitContainerMain.Panel1Collapsed = Not TSBSelettoreEventi.Checked
            Else
                ' On logout the selector is forced off and the panel collapsed, which is why the
                ' pre-logout save must read the check state first.
                TSBSelettoreEventi.Checked = False
                SplitContainerMain.Panel1Collapsed = True
            End If

            'globali
            With GLOB_frmeventi
                'search box
                .BtnCerca.Enabled = logineffettuato
                ' GLOB_frmeventi is used without a Nothing check, so it must already exist
                ' whenever this method runs.
                .DateTimePicker1.Enabled = logineffettuato
                .chkMieScommesse.Enabled = logineffettuato
                .gbInGioco.Enabled = logineffettuato
                .cmbOperativita.Enabled = logineffettuato
                .BtnRefreshEventi.Enabled = logineffettuato
                ' Enabling or disabling the timer with the flag stops periodic market refreshes as
                ' soon as the session ends.
                .tmrUpdateMarkets.Enabled = logineffettuato

                'tabs 
                .TabPage1.Enabled = logineffettuato
                .Tab_Preferiti.Enabled = logineffettuato
                .Tab_Nazioni.Enabled = logineffettuato
                .BtnTuNaz.Enabled = logineffettuato
                .BtnNeNaz.Enabled = logineffettuato
                .BtnNazioniEuropa.Enabled = logineffettuato
                .BtnNazioniAfrica.Enabled = logineffettuato
                .BtnNazioniAsia.Enabled = logineffettuato
                .BtnNazioniCAm.Enabled = logineffettuato
                .BtnNazNordAm.Enabled = logineffettuato
                .BtnNazOceania.Enabled = logineffettuato
                .BtnlNazSudAmerica.Enabled = logineffettuato
                .chkAggNazioni.Enabled = logineffettuato
            End With

            ' Logout-only cleanup: clear account data, stop background work and close every
            ' secondary window.
            If Not logineffettuato Then
                TSSL_Segnali.Visible = False
                AreaClientiToolStripMenuItem.Visible = False
                TSMI_EventiTerminati.Enabled = False
                ' Balance labels are emptied as well as hidden, so no old amount reappears at the
                ' next login before a refresh.
                Status_Account.Text = ""
                Status_Account2.Text = ""

                ' Emptying every list, tree and label on the events form keeps data from the ended
                ' session out of view.
                With GLOB_frmeventi
                    .lblTitoloPreferiti.Text = RisorseBT.Eseguire_Accesso
                    .lvPreferiti.Items.Clear()
                    .lbltitolomercati.Text = ""
                    .lblcompetizione.Text = ""
                    .picEvento.Image = Nothing
                    .lvEventi.Items.Clear()
                    .lvMercati.Items.Clear()
                    .listaNazioni.Items.Clear()
                    .ListaCompetizioni.Items.Clear()
                    .lvOverUnder.Items.Clear()
                    .TreeView1.Nodes.Clear()
                    .TSL_Eventi.Text = ""
                    .TSL_Mercati.Text = ""
                    .TSL_Sports.Text = ""
                End With
                TSS_Login.Image = My.Resources.RisorseBT._16_gray
                TSS_Login.Text = ""
                TSS_Login.ToolTipText = RisorseBT.Disconnesso
                ' Both timers are stopped here; the login branch does not restart them, so another
                ' routine must start them again.
                tmrKeepAlive.Stop()
                tmr1secSCT.Stop()

                ' The results receiver may not have been created yet; when it exists, each feed
                ' (football, tennis, tipsters, standings, terminated) is stopped in turn.
                If MainRicevitoreRIS IsNot Nothing Then
                    MainRicevitoreRIS.StopRisCalcio()
                    MainRicevitoreRIS.StopRisTennis()
                    MainRicevitoreRIS.StopTipsters()
                    MainRicevitoreRIS.StopStandings()
                    MainRicevitoreRIS.StopTerminate()
                End If

                Timer60sec.Stop()
                '........................................................................Close all forms
                If GLOB_frmmonitor IsNot Nothing Then
                    ' The monitor saves its configuration before closing. Each global form is
                    ' closed, disposed and set to Nothing, so a repeated logout call finds nothing
                    ' left to close.
                    GLOB_frmmonitor.SaveConfig()
                    GLOB_frmmonitor.Close()
                    GLOB_frmmonitor.Dispose()
                    GLOB_frmmonitor = Nothing
                End If
                If GLOB_frmpreferiti IsNot Nothing Then
                    GLOB_frmpreferiti.Close()
                    GLOB_frmpreferiti.Dispose()
                    GLOB_frmpreferiti = Nothing
                End If
                If GLOB_frmwatchlist IsNot Nothing Then
                    GLOB_frmwatchlist.Close()
                    GLOB_frmwatchlist.Dispose()
                    GLOB_frmwatchlist = Nothing
                End If
                If GLOB_frmselettore IsNot Nothing Then
                    ' The selector form saves its selection first, because it is disposed right
                    ' after.
                    GLOB_frmselettore.saveSel()
                    GLOB_frmselettore.Close()
                    GLOB_frmselettore.Dispose()
                    GLOB_frmselettore = Nothing
                End If
                If GLOB_frmordini IsNot Nothing Then
                    GLOB_frmordini.Close()
                    GLOB_frmordini.Dispose()
                    GLOB_frmordini = Nothing
                End If
                If GLOB_frmterminate IsNot Nothing Then
                    GLOB_frmterminate.Close()
                    GLOB_frmterminate.Dispose()
                    GLOB_frmterminate = Nothing
                End If
                If GLOB_frmdatilive IsNot Nothing Then
                    GLOB_frmdatilive.Close()
                    GLOB_frmdatilive.Dispose()
                    GLOB_frmdatilive = Nothing
                End If
                ' The session-message form is held in a field of this class rather than a global,
                ' but it is torn down the same way.
                If m_frmMSGSessione IsNot Nothing Then
                    m_frmMSGSessione.Close()
                    m_frmMSGSessione.Dispose()
                    m_frmMSGSessione = Nothing
                End If
                If GLOB_frmTT IsNot Nothing Then
                    GLOB_frmTT.Close()
                    GLOB_frmTT.Dispose()
                    GLOB_frmTT = Nothing
                End If

                If GLOB_frmSegnaliLista IsNot Nothing Then
                    GLOB_frmSegnaliLista.Close()
                    GLOB_frmSegnaliLista.Dispose()
                    GLOB_frmSegnaliLista = Nothing
                End If
                If GLOB_Output IsNot Nothing Then
                    GLOB_Output.Close()
                    GLOB_Output.Dispose()
                    GLOB_Output = Nothing
                End If
                If GLOB_mymarkets IsNot Nothing Then
                    GLOB_mymarkets.Close()
                    GLOB_mymarkets.Dispose()
                    GLOB_mymarkets = Nothing
                End If

                If GLOB_frmchat IsNot Nothing Then
                    GLOB_frmchat.Close()
                    GLOB_frmchat.Dispose()
                    GLOB_frmchat = Nothing
                End If

                If GLOB_APICalls IsNot Nothing Then
                    GLOB_APICalls.Close()
                    GLOB_APICalls.Dispose()
                    GLOB_APICalls = Nothing
                End If

                If GLOB_MKTProcessor IsNot Nothing Then
                    ' Market processors are closed and saved before the form goes away, so their
                    ' state is not lost with the window.
                    GLOB_MKTProcessor.ChiudiESalvaProcessori()
                    GLOB_MKTProcessor.Close()
                    GLOB_MKTProcessor.Dispose()
                    GLOB_MKTProcessor = Nothing
                End If
                If GLOB_VM IsNot Nothing Then
                    GLOB_VM.Close()
                    GLOB_VM.Dispose()
                    GLOB_VM = Nothing
                End If

                ' ToList takes a snapshot because closing a form removes it from
                ' Application.OpenForms during the loop. The embedded WebView2 control is disposed
                ' before its form.
                For Each MioFormAM In Application.OpenForms.OfType(Of frmVideo).ToList
                    MioFormAM.WebView21.Dispose()
                    MioFormAM.Close()
                    MioFormAM.Dispose()
                Next

                ' The same snapshot-and-close pattern covers every open strategy log, dutching and
                ' strategy-editing window, since any number of them may be open.
                For Each MioStrategyLog In Application.OpenForms.OfType(Of frmLogStrategia).ToList
                    MioStrategyLog.Close()
                    MioStrategyLog.Dispose()
                Next

                For Each MioDutching In Application.OpenForms.OfType(Of frmDutching).ToList
                    MioDutching.Close()
                    MioDutching.Dispose()
                Next

                For Each mioeditaz In Application.OpenForms.OfType(Of frmEditAzione).ToList
                    mioeditaz.Close()
                    mioeditaz.Dispose()
                Next

                For Each mioeditcond In Application.OpenForms.OfType(Of frmEditCondizione).ToList
                    mioeditcond.Close()
                    mioeditcond.Dispose()
                Next

                For Each mioeditregola In Application.OpenForms.OfType(Of frmEditRegola).ToList
                    mioeditregola.Close()
                    mioeditregola.Dispose()
                Next

                For Each mioeditNodoCondiz In Application.OpenForms.OfType(Of frmEditNodoCondiz).ToList
                    mioeditNodoCondiz.Close()
                    mioeditNodoCondiz.Dispose()
                Next

                For Each MioGestioneStrategie In Application.OpenForms.OfType(Of frmGestStrategie).ToList
                    MioGestioneStrategie.Close()
                    MioGestioneStrategie.Dispose()
                Next

                ' Simulation mode is switched off on logout, and the menu bar returns to the
                ' system colour.
                TSL_Simulazione.Visible = False
                ModoSIMULAZIONE = False
                MenuStrip1.BackColor = SystemColors.Control
            Else
                ' The login branch only sets the favourites hint and the green connected
                ' indicator; everything else was already handled above.
                GLOB_frmeventi.lblTitoloPreferiti.Text = RisorseBT.Doppio_Click_Mercato
                TSS_Login.Image = My.Resources.RisorseBT._16_green
                TSS_Login.Text = ""
                TSS_Login.ToolTipText = RisorseBT.Connesso
            End If

            TSMI_AggiornaSaldo.Enabled = logineffettuato
            TSMI_GraficoSaldo.Enabled = logineffettuato
            TSMI_BetsStatus.Enabled = logineffettuato
            ' Balance controls need both an open session and NascondiSaldo False; the user ID
            ' label also needs MostraIDUtente.
            Status_Account.Visible = Not BTOptions.Betfair.NascondiSaldo And logineffettuato
            Status_Account2.Visible = Not BTOptions.Betfair.NascondiSaldo And logineffettuato
            TSS_AggiornaSaldo.Visible = Not BTOptions.Betfair.NascondiSaldo And logineffettuato
            TSL_idutente.Visible = BTOptions.Betfair.MostraIDUtente And logineffettuato

            ' Calling the resize handler recomputes the layout, because many toolbar and status
            ' items have just changed visibility.
            frmMain_Resize(Me, EventArgs.Empty)


        Catch ex As Exception
            ' Builds the method signature for the log entry through reflection, for example a name
            ' ending in frmMain.setInterfaccia(System.Boolean logineffettuato).
            Dim thisMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim metodo As String = $"{thisMethod.ReflectedType.FullName}.{thisMethod.Name}({String.Join(",", thisMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            ' Two log lines are written, the signature and then the exception message; the stack
            ' trace is not recorded.
            ScriviLogFile("Error", metodo, "")
            ScriviLogFile("Error", ex.Message, "")
        End Try

    End Sub

    Private Sub TSMI_AggiornaSaldo_Click(sender As Object, e As EventArgs) Handles TSMI_AggiornaSaldo.Click
        ' The balance refresh is delegated to LeggiSaldoAccount; the item is enabled only while
        ' logged in.
        LeggiSaldoAccount()
    End Sub


    Private Sub TSMI_Logout_Click(sender As Object, e As EventArgs) Handles TSMI_Logout.Click
        Try

            ' Asks for confirmation with NO and SI buttons; only an Ok result calls DoLogout,
            ' passing False and empty values for all its options.
            If ShowBT_MSGBOX(Me, RisorseBT.QST_disconnessione, RisorseBT.Conferma_disconnessione, BTMSGBoxIcon.question, RisorseBT.NO, RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                DoLogout(False, False, "", False)
            End If

        Catch ex As Exception
            ' Same reflection-based error logging as in setInterfaccia, giving this handler's own
            ' signature.
            Dim thisMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim metodo As String = $"{thisMethod.ReflectedType.FullName}.{thisMethod.Name}({String.Join(",", thisMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            ScriviLogFile("Error", metodo, "")
            ScriviLogFile("Error", ex.Message, "")
        End Try

    End Sub

#End Region

#Region "CONFIG"


    ''' <summary>
    ''' Saves splitter position, event selector state and trading defaults to the INI file, so they
    ''' can be restored at the next session. It must run while the controls still hold the user's
    ''' values.
    ''' </summary>
    Private Sub ConfigScriviPreLogout()

        Try
            ScriviLogFile("Log", RisorseBT.Salvataggio_Configurazione & "(Pre-Logout)", "")

            ' The splitter distance is saved as text in the UI section.
            scriviChiaveINI("UI", "SplitMainWindow", SplitContainerMain.SplitterDistance.ToString)
            scriviChiaveINIBool("General", "EventSelector", TSBSelettoreEventi.Checked)
            ' The stake-type values come from the drop-down Tag properties, so whatever object
            ' each Tag holds is what gets written.
            scriviChiaveINI("Trading", "BackStakeType", TSDD_TipoStakePunta.Tag)
            scriviChiaveINI("Trading", "LayStakeType", TSDD_TipoStakeBanca.Tag)
            ' If no persistence entry is selected, SelectedIndex is -1 and "-1" is stored.
            scriviChiaveINI("Trading", "Persistence", TSCmbPersistenza.SelectedIndex.ToString)
            ' Stake boxes are free text, so each one goes through ValoreDecDaTXT before being
            ' written as a decimal.
            scriviChiaveINIDec("Trading", "DefaultBackStake", ValoreDecDaTXT(TSPUNTAText.Text))
            scriviChiaveINIDec("Trading", "DefaultLayStake", ValoreDecDaTXT(TSBANCAText.Text))

        Catch ex As Exception
            ' Any failure while saving is only logged, so logout continues even if some keys were
            ' not written.
            Dim thisMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim metodo As String = $"{thisMethod.ReflectedType.FullName}.{thisMethod.Name}({String.Join(",", thisMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            ScriviLogFile("Error", metodo, "")
            ScriviLogFile("Error", ex.Message, "")
        End Try

    End Sub

#End Region

End Class
