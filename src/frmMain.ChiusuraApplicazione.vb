Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub ConfigScriviChiusura()

        ' Saving is skipped unless the configuration was read at startup and at least one login
        ' happened in this run, so these preferences are written only when both flags are set.
        If Not m_lettaconfig Then Exit Sub
        If Not m_almenounlogin Then Exit Sub


        Dim formcaricamento As frmLoading
        formcaricamento = New frmLoading

        Try


            ScriviLogFile("Log", My.Resources.RisorseBT.Salvataggio_Configurazione, "")

            ' The loading form is shown and DoEvents is called before the saves start, so its
            ' message is painted even though the INI and file writes that follow block the UI
            ' thread.
            formcaricamento.TopLevel = True
            With formcaricamento
                .lblmessage.Text = My.Resources.RisorseBT.Salvataggio_Configurazione
                .Show()
                .BringToFront()
                .Invalidate()
                Application.DoEvents()
            End With

            ' The window state is stored as its integer enum value, for example 2 for a maximized
            ' window.
            scriviChiaveINI("UI", "MainWindowState", BTCint(Me.WindowState).ToString)

            ' Slots 1 to 5 of GLOB_strategieImmediate are written under keys PredefinedStrategy1
            ' to PredefinedStrategy5; any index 0 is not written.
            For i = 1 To 5
                scriviChiaveINI("General", "PredefinedStrategy" & i.ToString, GLOB_strategieImmediate(i))
            Next

            With BTOptions.LinearCharts
                scriviChiaveINI("Charts", "LinearFreq", .FreqAggSec.ToString)
            End With

            ' These three saves run only if every INI write above succeeded, because any exception
            ' jumps straight to the Catch.
            SalvaShortCuts()
            SalvaListaFiltri()
            SalvaTSMarkers()
        Catch ex As Exception
            ' The log gets the failing method's signature, built by reflection as
            ' "type.method(paramtype name,...)", and then the exception message; the error is not
            ' rethrown.
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            ScriviLogFile("Error", String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)), "")
            ScriviLogFile("Error", ex.Message, "")

        Finally
            ' The loading form is closed and disposed whether or not saving failed.
            formcaricamento.Close()
            formcaricamento.Dispose()

        End Try


    End Sub



    Private Sub ToolStripAggiornaSaldo_Click(sender As Object, e As EventArgs) Handles TSS_AggiornaSaldo.Click
        LeggiSaldoAccount()
    End Sub

    Private Sub ToolStripButtonTrading_Click(sender As Object, e As EventArgs) Handles ToolStripButtonTrading.Click
        ' The button's Checked state is already toggled when Click fires, so it is copied into the
        ' options as the new trading state and saved at once.
        BTOptions.Trading.TRADING_ATTIVO = ToolStripButtonTrading.Checked
        scriviChiaveINIBool("Trading", "TradingOn", BTOptions.Trading.TRADING_ATTIVO)

        ' The repeat drop-down is shown only while trading is on.
        TSDDB_Ripeti.Visible = BTOptions.Trading.TRADING_ATTIVO
    End Sub

    Private Sub ToolStripButtonSmart_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSmart.Click
        BTOptions.Trading.TRADING_SMART = ToolStripButtonSmart.Checked
        scriviChiaveINIBool("Trading", "SmartBets", BTOptions.Trading.TRADING_SMART)
    End Sub

    Private Sub TSBStatoOrdini_Click(sender As Object, e As EventArgs) Handles TSBStatoOrdini.Click
        ApriFinestraOrdini(False)
    End Sub

    Private Sub ComboOffset_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboOffset.SelectedIndexChanged
        ' Changes made while the form is not visible, such as when the index is set during setup,
        ' are neither applied nor saved. The offset is the combo index plus one, so index 0 means
        ' 1 tick.
        If Me.Visible Then
            BTOptions.Trading.TRADING_TICKS = ComboOffset.SelectedIndex + 1
            scriviChiaveINI("Trading", "Offset", BTOptions.Trading.TRADING_TICKS.ToString)
        End If
    End Sub

    Private Sub TSS_Login_Click(sender As Object, e As EventArgs) Handles TSS_Login.Click
        Try
            ' Any use of the login button counts as user activity.
            LASTACTIVITYTIME = Now
            If Not ValidSession() Then
                DoLogin()
            Else
                ' Logout runs only when the confirmation dialog returns Ok; any other answer
                ' leaves the session open.
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.QST_disconnessione, My.Resources.RisorseBT.Conferma_disconnessione, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                    DoLogout(False, False, "", True)
                Else
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim m As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray))
            ScriviLogFile("Error", m, "")
            ScriviLogFile("Error", ex.Message, "")

        End Try

    End Sub

    Private Sub frmMain_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            LASTACTIVITYTIME = Now

            ' With close confirmation on, topmost windows are lowered first so the dialog is not
            ' hidden behind them. A Cancel answer restores them and cancels the close; any other
            ' answer restores them and goes on.
            If BTOptions.Generale.ConfermaChiusura Then
                UnTopMostAll()
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Conferma_Chiusura.Replace("%1", vbCrLf), String.Format(My.Resources.RisorseBT.Titolo_chiusura, GLOB_APPNAME), BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 400, 250, False, "") = MsgBoxResult.Cancel Then
                    ReTopMostAll(Me)
                    e.Cancel = True
                    Exit Sub
                    'Chiusura non confermata
                End If
                ReTopMostAll(Me)
            End If


            ' From here the close goes ahead, so the orders window is closed and the session is
            ' logged out before the configuration is saved.
            e.Cancel = False
            'CHIUSURA APPLICAZIONE

            If GLOB_frmordini IsNot Nothing Then
                GLOB_frmordini.Close()
                GLOB_frmordini = Nothing
            End If

            If ValidSession() Then DoLogout(False, False, "", False)

            ' The configuration save runs after logout; it still writes only if a login happened
            ' earlier in this run.
            ConfigScriviChiusura()

            ReleaseOptionsGraphicsResources()

            ScriviLogFile("", My.Resources.RisorseBT.Titolo_chiusura, "")

            'CHIUDE TUTTE LE FORM
            Dim formdachiudere As List(Of System.Windows.Forms.Form)
            ' The open forms, except this one, are copied into a list first, because closing a
            ' form removes it from OpenForms and enumerating that collection directly while it
            ' changes would throw.
            formdachiudere = My.Application.OpenForms.Cast(Of Form).Except({Me}).ToList
            formdachiudere.ForEach(Sub(form) form.Close())

            ScriviLogFile("", String.Format(My.Resources.RisorseBT.LOG_FINESESSIONE, GLOB_APPNAME), "")

            'pulisce processi EXCEL zombie
            If GLOB_ExcelApp IsNot Nothing Then
                ' FinalReleaseComObject drops every runtime reference to the Excel COM object, so
                ' its process is not kept alive by this application.
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(GLOB_ExcelApp)
            End If

        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim m As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray))
            ScriviLogFile("Error", m, "")
            ScriviLogFile("Error", ex.Message, "")

        End Try
    End Sub

    Private Sub LeggiTSMarkers()
        Try


            ' The list is replaced with an empty one first, so it stays empty if the file is
            ' missing or deserialization throws.
            listaTSMarker = New List(Of cl_TradescropeMarker)


            If File.Exists(GLOBAL_cartellafilescomuni & "TSMarkers.dat") Then
                Dim s As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' BinderTipiConsentiti is set as the binder that resolves the type names read from
                ' the stream during deserialization.
                s.Binder = New BinderTipiConsentiti
                Dim aStreamFromFile As FileStream

                aStreamFromFile = New FileStream(GLOBAL_cartellafilescomuni & "TSMarkers.dat", FileMode.Open, FileAccess.Read)
                Try
                    aStreamFromFile.Position = 0
                    ' The whole file is read back as the marker list; the stream is closed in the
                    ' Finally even if this throws.
                    listaTSMarker = s.Deserialize(aStreamFromFile)
                Finally
                    aStreamFromFile.Close()
                    aStreamFromFile.Dispose()
                End Try
            End If


        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim m As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray))
            ScriviLogFile("Error", m, "")
            ScriviLogFile("Error", ex.Message, "")

        End Try
    End Sub

    Private Sub scriviFileListaMonitor()
        Try
            ' With no market list there is nothing to resolve, so the file is left untouched.
            If BTListaMercati Is Nothing Then Exit Sub

            Dim monitorfilestream As StreamWriter
            ' Append is False, so the file is truncated. If the monitor window is not open,
            ' monitor.dat ends up empty.
            monitorfilestream = My.Computer.FileSystem.OpenTextFileWriter(GLOBAL_cartellafilescomuni & "monitor.dat", False)
            Try

            If GLOB_frmmonitor IsNot Nothing Then
                For Each el As ListViewItem In GLOB_frmmonitor.lvmonitor.Items
                    ' The market ID is taken from each row's Tag, and rows whose market cannot be
                    ' found are skipped.
                    Dim mercato As clsBTMercato = getBTMercatobyID(el.Tag)
                    If mercato IsNot Nothing Then
                        ' Each line is idSport, event id, market id, a 1 or 0 flag from wl, and
                        ' then the note, separated by commas. For example, sport 1, event 30,
                        ' market 1.5, flag on and note "x" gives "1,30,1.5,1,x".
                        monitorfilestream.WriteLine(mercato.idSport.ToString & "," & mercato.btMarketcatalogue.[event].id & "," & mercato.btMarketcatalogue.marketId & "," & IIf(mercato.wl, "1", "0") & "," & mercato.NotaMonitor)
                    End If
                Next

            End If

            Finally
                monitorfilestream.Close()
                monitorfilestream.Dispose()
            End Try

        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim m As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray))
            ScriviLogFile("Error", m, "")
            ScriviLogFile("Error", ex.Message, "")

        End Try

    End Sub

    Private Sub tmrSaldo_Tick(sender As Object, e As EventArgs) Handles tmrSaldo.Tick
        ' Each timer tick refreshes the account balance in the same way as the manual balance
        ' button.
        LeggiSaldoAccount()
    End Sub

    Private Sub TSPUNTAOBANCAText_Leave(sender As Object, e As EventArgs) Handles TSPUNTAText.Leave, TSBANCAText.Leave
        ' On leaving the box, the text is reparsed and reformatted with at most two decimals. For
        ' example, 2.5 shows as "2.5", 0.333 as "0.33" and 3 as "3", using the separator from
        ' BTNUMBERFORMAT.
        sender.Text = ValoreDecDaTXT(sender.Text).ToString("#0.##", BTNUMBERFORMAT)
    End Sub

    Private Sub TSPUNTAOBANCAText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TSPUNTAText.KeyPress, TSBANCAText.KeyPress
        Try
            ' Digits, the configured decimal separator, backspace (8) and Enter (13) leave Handled
            ' false, so the key is accepted; every other key is suppressed. For example, typing
            ' "a" does nothing.
            Select Case e.KeyChar
                Case "0"c To "9"c : Exit Sub
                Case CChar(BTNUMBERFORMAT.NumberDecimalSeparator)
                Case Chr(8), Chr(13)
                Case Else
                    e.Handled = True
            End Select

        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim m As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray))

        End Try

    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerMain.SplitterMoved

        Try
            Dim f As frmMercato
            ' Only the first maximized child form in the right panel is refreshed, because the
            ' loop exits after it.
            For Each f In SplitContainerMain.Panel2.Controls.OfType(Of Form)
                If f.WindowState = FormWindowState.Maximized Then

                    f.SuspendLayout()
                    ' Switching to Normal and back to Maximized makes the child form fill the new
                    ' panel size; its controls are then placed again.
                    f.WindowState = FormWindowState.Normal
                    f.WindowState = FormWindowState.Maximized
                    f.ResumeLayout()

                    f.RiposizionaControlliForm()
                    Exit For
                End If
            Next


            ' The login button is centered in the right panel. For example, a panel 800 wide and a
            ' button 120 wide give Left = 340.
            btnAccedi.Left = (SplitContainerMain.Panel2.Width - btnAccedi.Width) / 2

        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim m As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray))

        End Try
    End Sub

    Private Sub TSB_OpzioniSL_Click(sender As Object, e As EventArgs) Handles TSB_OpzioniSL.Click
        Try
            Dim FRM As frmStopLoss
            FRM = New frmStopLoss
            Try
            With FRM
                ' The dialog is filled from the current trading options; nothing is changed unless
                ' it returns OK.
                .chkTrading.Checked = BTOptions.Trading.TRADING_ATTIVO
                .UDTradingOffset.Value = BTOptions.Trading.TRADING_TICKS
                .chkScommesseSmart.Checked = BTOptions.Trading.TRADING_SMART
                .chkSLSmart.Checked = BTOptions.Trading.SL_SMART
                .chkSLAttivo.Checked = BTOptions.Trading.SL_ATTIVO
                .chkInsegui.Checked = BTOptions.Trading.SL_INSEGUI
                .chkSLPersist.Checked = BTOptions.Trading.SL_MANTIENISESOSPESO
                .NUPD_Attiva.Value = BTOptions.Trading.SL_TICKS_ATTIVA
                .NUPD_Piazza.Value = BTOptions.Trading.SL_TICKS_PIAZZA
                .NUPD_PiazzaSCCond.Value = BTOptions.Trading.SCCOND_TICKS_PIAZZA


                .chkScommTempor.Checked = BTOptions.Trading.FOK_ATTIVO
                .NUPDfok.Value = BTOptions.Trading.FOK_TIME


                .chkRipInsegui.Checked = BTOptions.Trading.RIP_INSEGUI
                .NUP_Ripetizioni.Value = BTOptions.Trading.RIP_NUMERO
                .txtBetTag.Text = BTOptions.Trading.BetTag

                .chkDelUnmatchedBets.Checked = BTOptions.Trading.CANCELLA_NONABB_SELEZIONE


                Dim rev As DialogResult = .ShowDialog

                If rev = DialogResult.OK Then

                    ' On OK, each option is copied back from the dialog, most are saved to the INI
                    ' at once, and the matching toolbar controls are updated to match.
                    BTOptions.Trading.CANCELLA_NONABB_SELEZIONE = .chkDelUnmatchedBets.Checked
                    scriviChiaveINIBool("General", "DelUnmatchedBets", BTOptions.Trading.CANCELLA_NONABB_SELEZIONE)
                    TSB_CancNonAbbSel.Checked = BTOptions.Trading.CANCELLA_NONABB_SELEZIONE

                    BTOptions.Trading.TRADING_ATTIVO = .chkTrading.Checked
                    scriviChiaveINIBool("Trading", "TradingOn", BTOptions.Trading.TRADING_ATTIVO)

                    ToolStripButtonTrading.Checked = BTOptions.Trading.TRADING_ATTIVO
                    TSDDB_Ripeti.Visible = BTOptions.Trading.TRADING_ATTIVO

                    BTOptions.Trading.TRADING_TICKS = .UDTradingOffset.Value
                    scriviChiaveINI("Trading", "Offset", BTOptions.Trading.TRADING_TICKS.ToString)
                    ' Setting the combo index fires ComboOffset_SelectedIndexChanged, which, while
                    ' the form is visible, saves the same Offset value again. The index is ticks
                    ' minus one, so 3 ticks selects index 2.
                    ComboOffset.SelectedIndex = BTOptions.Trading.TRADING_TICKS - 1

                    BTOptions.Trading.TRADING_SMART = .chkScommesseSmart.Checked
                    ToolStripButtonSmart.Checked = BTOptions.Trading.TRADING_SMART

                    BTOptions.Trading.SL_ATTIVO = .chkSLAttivo.Checked
                    scriviChiaveINIBool("Trading", "SmartBets", BTOptions.Trading.TRADING_SMART)

                    TSB_StopLoss.Checked = BTOptions.Trading.SL_ATTIVO

                    BTOptions.Trading.SL_SMART = .chkSLSmart.Checked
                    scriviChiaveINIBool("Trading", "SL_Smart", BTOptions.Trading.SL_SMART)

                    BTOptions.Trading.SL_INSEGUI = .chkInsegui.Checked
                    scriviChiaveINIBool("Trading", "SL_Follow", BTOptions.Trading.SL_INSEGUI)

                    BTOptions.Trading.SL_MANTIENISESOSPESO = .chkSLPersist.Checked
                    scriviChiaveINIBool("Trading", "SL_Persist", BTOptions.Trading.SL_MANTIENISESOSPESO)

                    BTOptions.Trading.SL_TICKS_ATTIVA = .NUPD_Attiva.Value
                    scriviChiaveINI("Trading", "SL_Ticks_Activate", BTOptions.Trading.SL_TICKS_ATTIVA.ToString)

                    BTOptions.Trading.SL_TICKS_PIAZZA = .NUPD_Piazza.Value
                    scriviChiaveINI("Trading", "SL_Ticks_Place", BTOptions.Trading.SL_TICKS_PIAZZA.ToString)

                    BTOptions.Trading.SCCOND_TICKS_PIAZZA = .NUPD_PiazzaSCCond.Value
                    scriviChiaveINI("Trading", "SCCOND_Ticks_Place", BTOptions.Trading.SCCOND_TICKS_PIAZZA.ToString)

                    BTOptions.Trading.FOK_TIME = .NUPDfok.Value
                    scriviChiaveINI("Trading", "FillOrKillTime", BTOptions.Trading.FOK_TIME.ToString)

                    BTOptions.Trading.RIP_INSEGUI = .chkRipInsegui.Checked
                    scriviChiaveINIBool("Trading", "REP_Follow", BTOptions.Trading.RIP_INSEGUI)

                    BTOptions.Trading.RIP_NUMERO = .NUP_Ripetizioni.Value
                    ' The repeat count is used directly as the combo index, so a count of 0
                    ' selects the first item.
                    TSCB_Ripetizioni.SelectedIndex = BTOptions.Trading.RIP_NUMERO

                    BTOptions.Trading.FOK_ATTIVO = .chkScommTempor.Checked
                    scriviChiaveINIBool("Trading", "FillOrKillON", BTOptions.Trading.FOK_ATTIVO)
                    TSB_Fillorkill.Checked = BTOptions.Trading.FOK_ATTIVO

                    BTOptions.Trading.BetTag = .txtBetTag.Text
                    scriviChiaveINI("Trading", "Tag", BTOptions.Trading.BetTag)

                End If
            End With

            Finally
                ' The dialog is disposed in every case, including when copying the values back
                ' throws.
                FRM.Dispose()
                FRM = Nothing
            End Try


        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim m As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray))
            ScriviLogFile("Error", m, "")
            ScriviLogFile("Error", ex.Message, "")

        End Try
    End Sub

    Private Sub HBAttivaHeartBeat()
        Try
            ' The client is created and one heartbeat is sent immediately before the timer starts;
            ' further heartbeats come from tmrHeartBeat ticks. If creation or the first heartbeat
            ' throws, the timer is never started.
            CreateClientHB()
            HBPerformHeartBeat()
            tmrHeartBeat.Start()


        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim m As String = String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", x.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray))
            ScriviLogFile("Error", m, "")
            ScriviLogFile("Error", ex.Message, "")

        End Try
    End Sub

    Private Sub tmrHeartBeat_Tick(sender As Object, e As EventArgs) Handles tmrHeartBeat.Tick
        HBPerformHeartBeat()
    End Sub

    Private Sub GestoreStrategieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GestoreStrategieToolStripMenuItem.Click
        ' The automation window is opened with an empty string argument.
        chiamaFinestraAutomazione("")
    End Sub


End Class
