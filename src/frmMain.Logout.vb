' Logs the user out and tears down session-bound state, and also holds the main form's resize
' layout and the toolbar handlers that open shared child windows. DoLogout saves configuration,
' the monitor list and favourites first, then ends the remote session unless the caller says none
' exists. Only after that does it stop clients, timers and receivers, close market windows, reset
' queues and restore the title. The other handlers each lazily create one global form, reuse it on
' later clicks, and force a redraw when the dark theme is on.
Imports System.Collections.Concurrent
Imports System.Windows.Forms
Imports System.Threading
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "INIZIO"
    ''' <summary>
    ''' Pass noSessDisp when the session is already gone: the heartbeat and remote logout are
    ''' skipped and messNoSess becomes the message shown. Cleanup runs only if the remote logout
    ''' returned True or noSessDisp is set. Otherwise the session state is left intact and only the
    ''' saving steps have run.
    ''' </summary>
    Public Sub DoLogout(Optional silente As Boolean = False, Optional noSessDisp As Boolean = False, Optional messNoSess As String = "", Optional NoSaldoAccount As Boolean = False)
        Dim ris As Boolean, mess As String
        Try

            ' Configuration, the monitor list and favourites are written before anything is torn
            ' down, so they are saved even when the remote logout then fails.
            ConfigScriviPreLogout()

            scriviFileListaMonitor()

            If Not GLOB_GestoreSegnali Is Nothing Then
                GLOB_GestoreSegnali.Dispose()
            End If

            PREF_ScriviPreferiti(GLOBAL_cartellafilescomuni & "pref.dat", "")
            GLOB_frmeventi?.SR_SalvaCFG()

            mess = ""


            ' The account balance is read only for the "IT" jurisdiction, and only when the caller
            ' has not passed NoSaldoAccount.
            If NoSaldoAccount = False And ExchangeJurisdiction = "IT" Then
                LeggiSaldoAccount()
            End If

            If noSessDisp Then
                mess = messNoSess
            Else
                ' The heartbeat is switched off and its timer stopped before logging out, so no
                ' keep-alive tick fires against a session being closed.
                If BTOptions.Betfair.AttivaHeartBeat Then
                    HBDisattivaHeartBeat()
                    tmrHeartBeat.Stop()
                End If
                ' ris stays False unless this call succeeds, which decides whether the teardown
                ' block below runs.
                ris = LogoutSessione(mess)
            End If
            If ris Or noSessDisp Then

                ' Clearing the token and vendor id marks the session as invalid for
                ' ValidSession-style checks such as the one in frmMain_Resize.
                sessToken = ""
                vendorClientid = ""


                destroyClientBFAccount()
                ' The race-status client is destroyed only under the "COM" jurisdiction.
                If ExchangeJurisdiction = "COM" Then
                    destroyClientRaceStatus()
                End If

                If Not MainRicevitoreRIS Is Nothing Then
                    MainRicevitoreRIS.StopRisCalcio()
                    MainRicevitoreRIS.StopRisTennis()
                    MainRicevitoreRIS.StopTipsters()
                    MainRicevitoreRIS.StopStandings()
                    MainRicevitoreRIS.StopTerminate()
                End If

                If Not GLOB_GestoreRaceDetails Is Nothing Then
                    GLOB_GestoreRaceDetails.Dispose()
                    GLOB_GestoreRaceDetails = Nothing
                End If


                tmrKeepAlive.Stop()

                tmr1secSCT.Stop()
                Timer60sec.Stop()

                BTListaordinichiusi_last = Nothing

                setInterfaccia(False)

                If Not HTTPClientRIS Is Nothing Then
                    HTTPClientRIS.Dispose()
                End If
                ' ToList copies the form collection first, because closing a form removes it from
                ' Application.OpenForms and would break a live enumeration.
                For Each fr As frmMercato In Application.OpenForms.OfType(Of frmMercato)().ToList
                    fr.Close()
                    fr.Dispose()
                Next

                If Not silente Then ShowBT_MSGBOX(Me, mess, My.Resources.RisorseBT.Logout_eseguito, BTMSGBoxIcon.info, "", "", Nothing, 350, 250, True, "")
                ScriviLogFile("Login", My.Resources.RisorseBT.Logout_eseguito, "")

                If Not BTListaMercati Is Nothing Then
                    For Each m In BTListaMercati
                    Next
                End If

                BTListaMercati = Nothing

                listaRegistroSuoni = Nothing
                ' The call-tracking queues are recreated empty rather than set to Nothing, so code
                ' that enqueues after a new login finds usable queues.
                NGapicallsQueue = New Queue
                NGapicallsdateQueue = New Queue

                ESAapicallsdateQueue = New Queue
                ESAapicallsQueue = New Queue


                If Not _clientCache Is Nothing Then
                    ' Disconnect is called only while the cache reports Connected. Stop and the
                    ' reset to Nothing happen in every case, so the next login builds a new cache
                    ' client.
                    If _clientCache.Status = Betfair.ESAClient.Protocol.ConnectionStatus.Connected Then
                        _clientCache.Client.Disconnect()
                    End If
                    _clientCache.Stop()
                    _clientCache = Nothing
                End If

                ' The window title base is chosen by jurisdiction, and under "IT" also by
                ' MODOXTRADER. The version suffix is then appended.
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

                Me.Text = Me.Text & " - " & My.Resources.RisorseBT.Versione & ": " & My.Application.Info.Version.ToString

                SalvaValoriMemApplicazione()

            End If
        Catch ex As Exception
            ' The full method signature is built through reflection, so the log entry names
            ' exactly which method failed.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ScriviLogFile(firma, ex.ToString, "")
        End Try
    End Sub
#End Region


    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try


            ' Without a valid session, Panel2 shows a centred hint label, login button and logos.
            ' With a session, all of them are hidden.
            If Not ValidSession() Then

                lblsuggerimento.Left = 0
                lblsuggerimento.Width = SplitContainerMain.Panel2.Width
                ' The Double result of the division is rounded on assignment. For example, a panel
                ' height of 600 and a label height of 40 give Top 280, so the button sits at 320.
                lblsuggerimento.Top = (SplitContainerMain.Panel2.Height - lblsuggerimento.Height) / 2

                btnAccedi.Left = (SplitContainerMain.Panel2.Width - btnAccedi.Width) / 2
                btnAccedi.Top = lblsuggerimento.Top + lblsuggerimento.Height

                'PICLOGOBT
                picLogoBT.Left = (SplitContainerMain.Panel2.Width - picLogoBT.Width) / 2
                ' The logo is placed two thirds of the way down the free space above the label.
                ' With label Top 280 and logo height 100 this gives (280-100)*2/3 = 120, and the
                ' logo is shown only while that free space is positive.
                picLogoBT.Top = (lblsuggerimento.Top - picLogoBT.Height) * 2 / 3
                picLogoBT.Visible = (lblsuggerimento.Top - picLogoBT.Height) > 0

                If MODOXTRADER = False Then
                    PicLogoBF.Left = (SplitContainerMain.Panel2.Width - PicLogoBF.Width) / 2
                    ' The second logo is placed a third of the way into the space left below the
                    ' label after subtracting its own height and the button height. It is hidden
                    ' when that space runs out.
                    PicLogoBF.Top = lblsuggerimento.Top + lblsuggerimento.Height + (SplitContainerMain.Panel2.Height - lblsuggerimento.Top - lblsuggerimento.Height - PicLogoBF.Height - btnAccedi.Height) / 3
                    PicLogoBF.Visible = (SplitContainerMain.Panel2.Height - PicLogoBF.Top - lblsuggerimento.Height - PicLogoBF.Height - btnAccedi.Height) > 0
                End If


                ' The login button is shown only when the panel is more than twice as wide as the
                ' button.
                btnAccedi.Visible = SplitContainerMain.Panel2.Width > 2 * btnAccedi.Width

            Else
                lblsuggerimento.Visible = False
                picLogoBT.Visible = False
                PicLogoBF.Visible = False

                btnAccedi.Visible = False
            End If

            SplitContainerMain.Invalidate()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSBFiltroMercati_Click(sender As Object, e As EventArgs) Handles TSBFiltroMercati.Click
        Try
            If GLOB_frmselettore Is Nothing Then
                GLOB_frmselettore = New frmSelettore
            End If
            ' Setting Normal restores a minimized selector before it is brought to the front.
            GLOB_frmselettore.WindowState = FormWindowState.Normal
            GLOB_frmselettore.Show()
            GLOB_frmselettore.BringToFront()
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(GLOB_frmselettore.ListSelettore)
            End If


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSBMonitorMercati_Click(sender As Object, e As EventArgs) Handles TSBMonitorMercati.Click
        ' Opening the monitor counts as user activity, so LASTACTIVITYTIME is refreshed.
        LASTACTIVITYTIME = Now
        CreaFrmMonitor()
    End Sub

    ''' <summary>
    ''' Pass mostra = False to create and initialize the monitor without showing it. The 1200x600
    ''' size is applied only on first creation, so a size the user chose later is kept.
    ''' </summary>
    Public Sub CreaFrmMonitor(Optional mostra As Boolean = True)
        If GLOB_frmmonitor Is Nothing Then
            GLOB_frmmonitor = New frmMonitorMercati
            GLOB_frmmonitor.inizializzaForm(MainRicevitoreRIS)
            GLOB_frmmonitor.Size = New Drawing.Size(1200, 600)
        End If

        If mostra Then
            GLOB_frmmonitor.WindowState = FormWindowState.Normal
            GLOB_frmmonitor.Show()
            GLOB_frmmonitor.BringToFront()

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(GLOB_frmmonitor.lvmonitor)
            End If
        End If


    End Sub

    Sub MostraTerminate()
        Try
            If GLOB_frmterminate Is Nothing Then
                GLOB_frmterminate = New frmTerminate

            End If

            ' Terminate data is processed before the form is shown, so the window opens with
            ' current content.
            BTRIS_ProcessaTerminate()
            GLOB_frmterminate.WindowState = FormWindowState.Normal
            GLOB_frmterminate.Show()
            GLOB_frmterminate.BringToFront()

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(GLOB_frmterminate.lvTerminate)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ScriviLogFile(firma, ex.ToString, "")
        End Try
    End Sub


#Region "MENU"

    Private Sub TSBSelettoreEventi_Click(sender As Object, e As EventArgs) Handles TSBSelettoreEventi.Click
        Try
            ' The event selector panel is collapsed whenever the toolbar button is unchecked.
            SplitContainerMain.Panel1Collapsed = Not TSBSelettoreEventi.Checked

            ' Forms hosted in Panel2 do not re-fit on their own when Panel1 collapses. Toggling a
            ' maximized form to Normal and back makes it fill the new panel size. Only the first
            ' maximized form is handled, and the loop stops at it even if it is hidden.
            For Each fr As Form In SplitContainerMain.Panel2.Controls.OfType(Of Form)()
                If fr.WindowState = FormWindowState.Maximized Then
                    If fr.Visible Then
                        fr.WindowState = FormWindowState.Normal
                        fr.WindowState = FormWindowState.Maximized
                    End If

                    Exit For
                End If
            Next


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


#End Region


End Class
