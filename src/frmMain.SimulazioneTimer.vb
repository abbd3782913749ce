' Handles the monitored-market list, switching simulation mode on and off, and two periodic timers
' that prune old markets and refresh closed-order data. LeggifileListaMonitor rebuilds the monitor
' flags on BTListaMercati from monitor.dat, then refreshes either the ESA subscriptions or the NG
' timers. SimulationModeSwitch sets ModoSIMULAZIONE from the already-toggled menu item and resets
' markets and open forms around it. The cleanup timer removes markets that are not monitored once
' their start time is a day old, and the other timer refetches the last 24 hours of closed bets
' only when some strategy executor asks for account P&L. All four routines catch every exception,
' so a failure ends only the current call.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Web
Imports SyriRen.ModApiBetfair

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Counts markets that end up monitored, including ones already in the list. This count decides
    ''' whether subscriptions are rebuilt.
    ''' </summary>
    Private Async Sub LeggifileListaMonitor()
        Try
            Dim contatore As Integer = 0
            ' Every flag is cleared first, so a market missing from the file stops being monitored
            ' and becomes eligible for removal by tmrPulitoreMercati_Tick.
            For Each mymerc In BTListaMercati
                mymerc.monitor = False
            Next


            If System.IO.File.Exists(GLOBAL_cartellafilescomuni & "monitor.dat") Then
                Dim argomenti() As String

                Using myreader = My.Computer.FileSystem.OpenTextFileReader(GLOBAL_cartellafilescomuni & "monitor.dat")
                While Not myreader.EndOfStream
                    Dim myriga As String = myreader.ReadLine()
                    If myriga.Contains(",") Then
                        argomenti = myriga.Split(",")
                        ' Fields are: Betfair market name, BT market name, BT market id, an
                        ' optional wl flag, then the note. "A,B,123,x" gives NotaMonitor "x";
                        ' "A,B,123,True,x" also sets wl True. Lines with other field counts are
                        ' skipped. A note with a comma in it changes the count, so that line is
                        ' read differently or skipped.
                        If argomenti.Length = 4 Or argomenti.Length = 5 Then
                            Dim bf_marketname, btmarketname, bt_marketid As String
                            bf_marketname = argomenti(0)
                            btmarketname = argomenti(1)
                            bt_marketid = argomenti(2)
                            ' A market already in the list is not created again; it is only set to
                            ' monitor here.
                            Dim tmpmerc As clsBTMercato = getBTMercatobyID(bt_marketid)
                            If tmpmerc Is Nothing Then
                                tmpmerc = New clsBTMercato
                                ' If creation fails, the market is dropped and not counted. A
                                ' CBool failure at the wl field throws to the outer Catch, which
                                ' stops reading the remaining lines.
                                Dim result As Boolean = Await tmpmerc.CreaMercato(bf_marketname, bt_marketid, btmarketname)
                                If result Then
                                    If argomenti.Length = 4 Then
                                        tmpmerc.NotaMonitor = argomenti(3)
                                    Else
                                        tmpmerc.wl = CBool(argomenti(3))
                                        tmpmerc.NotaMonitor = argomenti(4)
                                    End If
                                    BTListaMercati.Add(tmpmerc)
                                    tmpmerc.monitor = True

                                    contatore = contatore + 1
                                Else
                                    tmpmerc = Nothing
                                End If


                            Else
                                ' An existing market keeps its stored wl and note; only its flag
                                ' is restored.
                                tmpmerc.monitor = True
                                contatore = contatore + 1
                            End If
                        End If
                    End If
                End While
                End Using
            End If

            ' Subscriptions or NG timers are only rebuilt when at least one market was added or
            ' set to monitor.
            If contatore > 0 Then
                ' ESA mode refreshes the streaming subscriptions; otherwise the NG polling timers
                ' are recalculated for the new monitored set.
                If BTOptions.Betfair.modoESA Then
                    modBetFairESA.ResubscribeMarkets()
                Else
                    RicalcolaTimersMonitoratiNG()
                End If
                GLOB_PrenotaNotificaVarMercMonitor = True
            End If
        Catch ex As Exception
            Dim currentMethodName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            ' Builds "Type.Method(ParamType name,...)" from reflection for the failing method.
            Dim errstring As String = String.Format("{0}.{1}({2})", currentMethodName.ReflectedType.FullName, currentMethodName.Name, String.Join(",", (From x In currentMethodName.GetParameters Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' Reads TSMI_ModalitàSimulazione.Checked as the requested state. chiediconferma adds a
    ''' confirmation prompt before enabling, and dalogin suppresses the log line when disabling.
    ''' </summary>
    Private Async Sub SimulationModeSwitch(ByVal chiediconferma As Boolean, ByVal dalogin As Boolean)
        Dim mieforms As New List(Of Form)
        Try

            LASTACTIVITYTIME = Now
            ' Forms that are TopMost are lowered so the message boxes appear above them. They are
            ' restored on cancel, at the end, and in the Catch.
            For Each ifrm As Form In Application.OpenForms
                If ifrm.TopMost Then
                    ifrm.TopMost = False
                    mieforms.Add(ifrm)
                End If
            Next
            If TSMI_ModalitàSimulazione.Checked Then
                If chiediconferma Then
                    ' On Cancel the menu check is undone and the method returns before
                    ' ModoSIMULAZIONE or any market changes.
                    If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Avvertenza_SImulazione_2, My.Resources.RisorseBT.Attivazione_Simulazione, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                        TSMI_ModalitàSimulazione.Checked = False
                        For Each ifrm As Form In mieforms
                            ifrm.TopMost = True
                        Next
                        Exit Sub
                    End If
                End If


                ' The flag and the change timestamp are set before the market and form resets
                ' below, so those resets see the new mode.
                ModoSIMULAZIONE = True

                dataCAMBIOSIMULAZIONE = Now
                MenuStrip1.BackColor = Color.DarkOrange
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avvertenza_Simulazione, GLOB_APPNAME, vbCrLf + vbCrLf), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 550, 350, True, "")

                ' The orders form is hidden when entering simulation; it is not shown again when
                ' leaving.
                If GLOB_frmordini IsNot Nothing Then
                    GLOB_frmordini.Visible = False

                End If
            Else
                ModoSIMULAZIONE = False

                dataCAMBIOSIMULAZIONE = Now
                MenuStrip1.BackColor = SystemColors.Control
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Modalita_Simulazione_Off, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
            End If

            ' The simulation label shows only when simulation is on and NoSimulationDetails is
            ' False.
            If GLOB_MKTProcessor IsNot Nothing Then GLOB_MKTProcessor.TSL_Simulazione.Visible = ModoSIMULAZIONE And Not NoSimulationDetails
            ' Each market resets its simulation state on every switch, in both directions.
            For Each m In BTListaMercati
                m.ResetModoSimulazione()
            Next
            TSL_Simulazione.Visible = ModoSIMULAZIONE And Not NoSimulationDetails
            ' Bet status is unavailable while simulating.
            TSMI_BetsStatus.Enabled = Not ModoSIMULAZIONE

            If GLOB_frmordini IsNot Nothing Then
                GLOB_frmordini.resetsimulazione()
            End If
            For Each frmm As frmMercato In Application.OpenForms.OfType(Of frmMercato)()
                frmm.RefreshLists()
                frmm.Invalidate()
            Next

            For Each frmm As frmAutomazioneExec In Application.OpenForms.OfType(Of frmAutomazioneExec)()
                frmm.lvLogStrategia.Refresh()
            Next

            GLOB_frmmonitor?.resetSimulazione()
            GLOB_frmwatchlist?.ResetSimulazione()
            GLOB_frmwatchlist?.ResetSimulazione()

            For Each ifrm As Form In mieforms
                ifrm.TopMost = True
            Next
            ' All processors are stopped on every switch, after the TopMost state has been
            ' restored.
            If GLOB_MKTProcessor IsNot Nothing Then GLOB_MKTProcessor.ArrestaTutti()
            If ModoSIMULAZIONE Then
                'messaggio sul log file
                ScriviLogFile("", My.Resources.RisorseBT.Simul_Attivata, "")
            Else
                ' When switching off during login, no log line is written.
                If Not dalogin Then
                    ScriviLogFile("", My.Resources.RisorseBT.Modalita_Simulazione_Off, "")
                End If
            End If
        Catch ex As Exception
            For Each ifrm As Form In mieforms
                ifrm.TopMost = True
            Next
            Dim currentMethodName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim errstring As String = String.Format("{0}.{1}({2})", currentMethodName.ReflectedType.FullName, currentMethodName.Name, String.Join(",", (From x In currentMethodName.GetParameters Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray))
        End Try

    End Sub

    Private Async Sub Status_Account_Click(sender As Object, e As EventArgs) Handles Status_Account.Click
        GraficoSaldo()
    End Sub

    Private Async Sub TSMI_GraficoSaldo_Click(sender As Object, e As EventArgs) Handles TSMI_GraficoSaldo.Click
        GraficoSaldo()
    End Sub


    Private Async Sub tmrPulitoreMercati_Tick(sender As Object, e As EventArgs) Handles tmrPulitoreMercati.Tick

        Try
            'pulizia mercati vecchi
            If BTListaMercati IsNot Nothing Then
                ' Iterates a copy because markets are removed from BTListaMercati inside the loop.
                ' Example: a start time of 10:00 yesterday checked at 10:30 today gives 24.5
                ' hours, so the market is removed.
                For Each m As clsBTMercato In BTListaMercati.ToList
                    If Not m.monitor Then
                        Dim dtdiff As TimeSpan = Now - m.btMarketcatalogue.marketStartTime.ToLocalTime
                        If dtdiff.TotalHours >= 24 Then
                            ' Strategy executor handlers are detached before the market leaves the
                            ' list.
                            m.rimuoviHandlersEsecutori()
                            BTListaMercati.Remove(m)
                        End If
                    End If
                Next

            End If

            'pulizia listaEventypes e ricaricamento avvenimenti
            If ValidSession() Then
                Dim dt = Now - lastListEventTypes
                ' Event types are reloaded at most once per 24 hours, and each open form that
                ' lists sports is then refreshed.
                If dt.TotalHours >= 24 Then
                    ListEventTypes()
                    If GLOB_frmeventi IsNot Nothing Then
                        GLOB_frmeventi.SR_ElencaSports(True)
                    End If

                    If GLOB_frmpreferiti IsNot Nothing Then
                        GLOB_frmpreferiti.FP_ElencaSports()
                    End If

                    If GLOB_frmordini IsNot Nothing Then
                        GLOB_frmordini.ElencaSports()
                    End If

                    If GLOB_frmselettore IsNot Nothing Then
                        GLOB_frmselettore.ElencaSports()
                    End If

                End If
            End If

            'ricaricamento palinsesto
            If ValidSession() Then
                Dim dt2 = Now - lastPalinsesto
                ' Runs only once lastPalinsesto has been set. The timestamp advances only when
                ' compilaPalinsesto returns True, so a failed reload is tried again on the next
                ' tick.
                If dt2.TotalHours >= 6 AndAlso lastPalinsesto <> Nothing Then
                    If GLOB_frmeventi IsNot Nothing Then
                        If (Await GLOB_frmeventi.compilaPalinsesto) Then
                            lastPalinsesto = Now
                        End If
                    End If
                End If
            End If

            ' Not awaited, so the tick handler does not wait for it and does not observe its
            ' exceptions here.
            LeggiVideoLive_async()
        Catch ex As Exception
            Dim currentMethodName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim errstring As String = String.Format("{0}.{1}({2})", currentMethodName.ReflectedType.FullName, currentMethodName.Name, String.Join(",", (From x In currentMethodName.GetParameters Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray))

        End Try

    End Sub

    Private Async Sub Timer60sec_Tick(sender As Object, e As EventArgs) Handles Timer60sec.Tick
        'clearedorders
        Try
            Dim almenounstratrchiusa As Boolean = False
            ' Exit For leaves only the inner loop. The outer loop keeps going, which costs extra
            ' iterations but does not change the result.
            For Each myBtmerc In BTListaMercati
                For Each myStrat In myBtmerc.EsecutoriStrategia
                    If myStrat.RichiedoPLConto Then
                        almenounstratrchiusa = True
                        Exit For
                    End If
                Next
            Next
            ' solo se almeno una strat è chiusa 
            ' devo ancora caricare, altrimenti niente
            If Not almenounstratrchiusa Then
                Exit Sub
            End If

            ' The list and its timestamp are replaced together. If the fetch throws, both keep
            ' their previous values.
            Dim nuovalista = Await BTLeggiScommesseChiuse24h()
            BTlistaOrdiniChiusi = nuovalista
            BTListaordinichiusi_last = Now

        Catch ex As Exception
            Dim currentMethodName As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod
            Dim errstring As String = String.Format("{0}.{1}({2})", currentMethodName.ReflectedType.FullName, currentMethodName.Name, String.Join(",", (From x In currentMethodName.GetParameters Select (String.Format("{0} {1}", x.ParameterType, x.Name))).ToArray))
        End Try
    End Sub


End Class
