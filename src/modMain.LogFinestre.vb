' Logs text to a per-run file, rounds numbers up, spaces out market polling timers within a
' request budget, and lowers and later restores always-on-top across the open floating windows. It
' also opens the orders window. NomeFileLog is chosen on the first logged line and reused for
' every later line in the process. UnTopMostAll stores each window's TopMost state in its
' eratopmost field, and ReTopMostAll reads those fields back, so the two must be called in that
' order. Each routine catches its own exceptions and never rethrows them, so callers never see a
' failure.
#Region "Imports"

Imports System
Imports System.IO
Imports System.IO.Compression
Imports System.Drawing.Image
Imports System.Windows.Forms.Control
Imports System.Xml.Serialization
Imports System.Web
Imports System.Threading
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.VisualBasic.Strings
Imports Newtonsoft
Imports Betfair.ESASwagger.Model
Imports SyriRen.modOpzioni
Imports SyriRen.ModApiBetfair


#End Region

Partial Public Module modMain 'inizializzazioni

    ''' <summary>
    ''' Does nothing unless logging is enabled in the options. Each call opens the file, writes its
    ''' lines and closes it again. Multi-line text is split so that only the first line carries the
    ''' timestamp, tag and market id, and every continuation line is padded to line up under the
    ''' text column.
    ''' </summary>
    Public Sub ScriviLogFile(tag As String, testo As String, Optional idmercato As String = "")
        Try
            If BTOptions.Log.LogAttivo Then
                ' An empty name means nothing has been logged yet in this run. The name comes from
                ' the current time down to milliseconds, as yyyy_MM_dd_HH_mm_ss_fff.txt inside the
                ' Log subfolder, and is kept for the rest of the run.
                If NomeFileLog.Length = 0 Then
                    NomeFileLog = GLOBAL_cartellafilescomuni & "Log\" & Format(Now, "yyyy_MM_dd_HH_mm_ss_fff") & ".txt"
                End If

                ' The folder is checked on every call, so if the Log folder is removed while the
                ' program runs, it is recreated and the same file name is created again through
                ' CreateText.
                If Not Directory.Exists(GLOBAL_cartellafilescomuni & "Log") Then Directory.CreateDirectory(GLOBAL_cartellafilescomuni & "Log")

                Dim SR As StreamWriter
                If File.Exists(NomeFileLog) Then
                    SR = File.AppendText(NomeFileLog)
                Else
                    SR = File.CreateText(NomeFileLog)
                End If
                ' The Finally closes the writer even if a write throws, so no open handle on the
                ' file is left behind for the next call.
                Try

                ' Only CRLF separates lines, so text with bare LF line breaks stays one logical
                ' line. An empty text gives a single empty element, so sTmp(0) always exists.
                Dim sTmp() As String = Split(testo, vbCrLf)
                Dim ni As Integer
                ' Layout is the 23-character timestamp, then the tag and the market id each
                ' left-aligned in 15 characters, then the text, all tab-separated. Longer tags or
                ' ids are not cut, so they push the columns out of line.
                SR.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & vbTab &
                             String.Format("{0, -15}", tag) & vbTab &
                             String.Format("{0, -15}", idmercato) & vbTab &
                             sTmp(0))
                ' Continuation lines start at index 1 and replace the first three columns with 23,
                ' 15 and 15 spaces, matching the widths used above.
                For ni = 1 To sTmp.Length - 1
                    SR.WriteLine(New String(" "c, 23) & vbTab &
                                 New String(" "c, 15) & vbTab &
                                 New String(" "c, 15) & vbTab &
                                 sTmp(ni))
                Next
                Finally
                    SR.Close()
                    SR.Dispose()
                End Try
            End If
        Catch ex As Exception
            ' If anything in the logging fails, no line is written for that call and the caller
            ' carries on normally.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Rounds toward positive infinity at the given number of decimals. For example, 1.231 with 2
    ''' decimals becomes 123.1, the ceiling is 124, and the result is 1.24. For -1.239 the steps
    ''' give -123.9, then -123, then -1.23. With 0 decimals it is a plain ceiling.
    ''' </summary>
    Public Function RoundUp(ByVal value As Double, ByVal decimals As Integer) As Double
        Try
            Return (Math.Ceiling(value * (10 ^ decimals)) / (10 ^ decimals))
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' If the calculation throws, the input value is returned unchanged.
            Return value
        End Try
    End Function


    ''' <summary>
    ''' Shares a budget of requests per second between market updates. Markets with their own window
    ''' (listed in listaIDFinestreMercato) poll at the configured frequency, and whatever capacity
    ''' is left is shared among the monitored markets that have no window. This call blocks the
    ''' calling thread while it staggers the timers.
    ''' </summary>
    Public Sub RicalcolaTimersMonitoratiNG() 'viene invocato dopo che è stata salvata la configurazione dell'interfaccia e dopo la rimozione di un mercato dalla lista attiva

        Try
            ' Without a session token no timers are recalculated.
            If sessToken.Length = 0 Then Exit Sub

            ' Counts only monitored markets that do not have a window of their own, because those
            ' are the ones sharing the leftover capacity.
            Dim contaMercatiMonitorabili As Integer = 0
            For Each objMercato As clsBTMercato In BTListaMercati
                With objMercato
                    If .monitor And Not listaIDFinestreMercato.Contains(.idMercato) Then contaMercatiMonitorabili += 1
                End With
            Next
            If contaMercatiMonitorabili > 0 Then
                ' Each windowed market uses 1/UPDATEBOOKFREQUENCYNG requests per second. For
                ' example, with a maximum of 10 requests per second, a frequency of 0.5 s and 4
                ' windows, the usage is 10 - 2*4, which leaves 2 requests per second.
                Dim capacitaNGMonitor As Decimal = BTOptions.Betfair.MaxRichiesteSecNG - (1 / BTOptions.Betfair.UPDATEBOOKFREQUENCYNG) * listaIDFinestreMercato.Count
                If capacitaNGMonitor > 0 Then
                    ' The interval is markets divided by capacity, clamped between 0.5 and 15
                    ' seconds and rounded to 2 decimals. With 2 requests per second and 5 markets
                    ' it is 2.5 s. With 40 markets it would be 20 s, so it is capped at 15. With 1
                    ' market and a capacity of 10 it would be 0.1 s, so it is raised to 0.5.
                    UPDATEBOOKFREQUENCYNGMONITOR = Math.Round(Math.Max(CType(Math.Min((1 / capacitaNGMonitor) * contaMercatiMonitorabili, 15), Double), 0.5), 2)
                Else
                    ' With no capacity left, the window-less markets fall back to the slowest
                    ' interval, 15 seconds.
                    UPDATEBOOKFREQUENCYNGMONITOR = 15
                End If

                For Each objMercato As clsBTMercato In BTListaMercati
                    With objMercato
                        If .monitor And Not listaIDFinestreMercato.Contains(.idMercato) Then
                            .SetTimerInterval(UPDATEBOOKFREQUENCYNGMONITOR)
                            ' The pause between starting each timer is the interval divided by the
                            ' number of markets, so the polls are spread evenly across one
                            ' interval. For example, 2.5 s over 5 markets gives 500 ms between
                            ' markets, and the whole loop takes about one interval.
                            System.Threading.Thread.Sleep(UPDATEBOOKFREQUENCYNGMONITOR * 1000 / contaMercatiMonitorabili)
                        End If
                    End With
                Next
            Else 'tutti i mercati monitorati hanno un loro invoke
                ' In this branch every monitored market has a window, so the windowed markets are
                ' reset to the base frequency and the monitor interval is set to the same value.
                For Each objMercato As clsBTMercato In BTListaMercati
                    With objMercato
                        If listaIDFinestreMercato.Contains(.idMercato) Then .SetTimerInterval(BTOptions.Betfair.UPDATEBOOKFREQUENCYNG)
                    End With
                Next
                UPDATEBOOKFREQUENCYNGMONITOR = BTOptions.Betfair.UPDATEBOOKFREQUENCYNG
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Must run before ReTopMostAll. Running it twice in a row would store False on the second pass
    ''' and lose the original state. For each kind of floating window it saves TopMost in eratopmost
    ''' and then clears it, so another window can show above them.
    ''' </summary>
    Public Sub UnTopMostAll()
        Try
            For Each GLOB_frmMercato As frmMercato In Application.OpenForms.OfType(Of frmMercato)
                GLOB_frmMercato.eratopmost = GLOB_frmMercato.TopMost
                If GLOB_frmMercato.eratopmost Then GLOB_frmMercato.TopMost = False
            Next

            For Each frmDetached As frmDetached In Application.OpenForms.OfType(Of frmDetached)
                frmDetached.eratopmost = frmDetached.TopMost
                If frmDetached.eratopmost Then frmDetached.TopMost = False
            Next

            For Each frmAutomazioneExec As frmAutomazioneExec In Application.OpenForms.OfType(Of frmAutomazioneExec)
                frmAutomazioneExec.eratopmost = frmAutomazioneExec.TopMost
                If frmAutomazioneExec.eratopmost Then frmAutomazioneExec.TopMost = False
            Next

            For Each frmgrafici As frmChart In Application.OpenForms.OfType(Of frmChart)
                frmgrafici.eratopmost = frmgrafici.TopMost
                If frmgrafici.eratopmost Then frmgrafici.TopMost = False
            Next
            For Each frmgrafici As frmCandleStickChart In Application.OpenForms.OfType(Of frmCandleStickChart)
                frmgrafici.eratopmost = frmgrafici.TopMost
                If frmgrafici.eratopmost Then frmgrafici.TopMost = False
            Next
            For Each genericlist As frmGenericList In Application.OpenForms.OfType(Of frmGenericList)
                genericlist.eratopmost = genericlist.TopMost
                If genericlist.eratopmost Then genericlist.TopMost = False
            Next

            ' Video and market-time windows have no saved flag. They are simply cleared here, and
            ' ReTopMostAll sets them back to TopMost in every case.
            For Each GLOB_frmMercato As frmVideo In Application.OpenForms.OfType(Of frmVideo)
                GLOB_frmMercato.TopMost = False
            Next
            For Each MKTTime As frmMKTTime In Application.OpenForms.OfType(Of frmMKTTime)
                MKTTime.TopMost = False
            Next

            ' Single-instance windows are held in global variables and may never have been opened,
            ' hence the checks for Nothing.
            If Not GLOB_Output Is Nothing Then
                GLOB_Output.eraTopMost = GLOB_Output.TopMost
                If GLOB_Output.eraTopMost Then GLOB_Output.TopMost = False
            End If

            If Not GLOB_frmwatchlist Is Nothing Then
                GLOB_frmwatchlist.eratopmost = GLOB_frmwatchlist.TopMost
                If GLOB_frmwatchlist.eratopmost Then GLOB_frmwatchlist.TopMost = False
            End If
            If Not GLOB_frmmonitor Is Nothing Then
                GLOB_frmmonitor.eratopmost = GLOB_frmmonitor.TopMost
                If GLOB_frmmonitor.eratopmost Then GLOB_frmmonitor.TopMost = False
            End If
            If Not GLOB_frmpreferiti Is Nothing Then
                GLOB_frmpreferiti.eratopmost = GLOB_frmpreferiti.TopMost
                If GLOB_frmpreferiti.eratopmost Then GLOB_frmpreferiti.TopMost = False
            End If
            If Not GLOB_frmselettore Is Nothing Then
                GLOB_frmselettore.eratopmost = GLOB_frmselettore.TopMost
                If GLOB_frmselettore.eratopmost Then GLOB_frmselettore.TopMost = False
            End If
            If Not GLOB_frmordini Is Nothing Then
                GLOB_frmordini.eratopmost = GLOB_frmordini.TopMost
                ' This tests TopMost rather than eratopmost, which gives the same result because
                ' the flag was just copied from it.
                If GLOB_frmordini.TopMost = True Then GLOB_frmordini.TopMost = False
            End If
            If Not GLOB_frmTT Is Nothing Then
                GLOB_frmTT.eratopmost = GLOB_frmTT.TopMost
                If GLOB_frmTT.eratopmost Then GLOB_frmTT.TopMost = False
            End If
            If Not GLOB_frmMM Is Nothing Then
                GLOB_frmMM.eratopmost = GLOB_frmMM.TopMost
                If GLOB_frmMM.eratopmost Then GLOB_frmMM.TopMost = False
            End If
            If Not GLOB_frmSegnaliLista Is Nothing Then
                GLOB_frmSegnaliLista.eratopmost = GLOB_frmSegnaliLista.TopMost
                If GLOB_frmSegnaliLista.eratopmost Then GLOB_frmSegnaliLista.TopMost = False
            End If
            If Not GLOB_mymarkets Is Nothing Then
                GLOB_mymarkets.eratopmost = GLOB_mymarkets.TopMost
                If GLOB_mymarkets.eratopmost Then GLOB_mymarkets.TopMost = False
            End If
            ' Chat and API-call windows are cleared without saving their state, and ReTopMostAll
            ' sets them to TopMost again in every case.
            If Not GLOB_frmchat Is Nothing Then GLOB_frmchat.TopMost = False 'We use this to manually call the Form_Deactivate method
            If Not GLOB_APICalls Is Nothing Then GLOB_APICalls.TopMost = False 'We use this to manually call the Form_Deactivate method

            If Not GLOB_MKTProcessor Is Nothing Then
                GLOB_MKTProcessor.eratopmost = GLOB_MKTProcessor.TopMost
                ' Here the state is saved, but TopMost is cleared whether or not it was set, which
                ' has the same end effect.
                GLOB_MKTProcessor.TopMost = False 'We use this to manually call the Form_Deactivate method
            End If
            If Not GLOB_VM Is Nothing Then
                GLOB_VM.eratopmost = GLOB_VM.TopMost
                GLOB_VM.TopMost = False 'We use this to manually call the Form_Deactivate method
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Reverses UnTopMostAll. Each form's on-top control (button image, checkbox or menu item) is
    ''' synced with the saved flag, and TopMost is set only where the flag is True. It then
    ''' activates the main form and brings frmParent to the front. frmParent is never reassigned.
    ''' </summary>
    Public Sub ReTopMostAll(ByRef frmParent As System.Windows.Forms.Form)
        Try
            For Each GLOB_frmMercato As frmMercato In Application.OpenForms.OfType(Of frmMercato)
                If GLOB_frmMercato.eratopmost Then
                    ' Market windows show their on-top state with a button image rather than a
                    ' checked state.
                    GLOB_frmMercato.BtnTopMost.Image = My.Resources.RisorseBT._16_topmost
                Else
                    GLOB_frmMercato.BtnTopMost.Image = Nothing
                End If
                If GLOB_frmMercato.eratopmost Then GLOB_frmMercato.TopMost = True
            Next

            For Each frmDetached As frmDetached In Application.OpenForms.OfType(Of frmDetached)
                frmDetached.chkONTOP.Checked = frmDetached.eratopmost
                If frmDetached.eratopmost Then frmDetached.TopMost = True
            Next

            For Each frmAutomazioneExec As frmAutomazioneExec In Application.OpenForms.OfType(Of frmAutomazioneExec)
                frmAutomazioneExec.TSB_OnTop.Checked = frmAutomazioneExec.eratopmost
                If frmAutomazioneExec.eratopmost Then frmAutomazioneExec.TopMost = True
            Next

            For Each frmgrafici As frmChart In Application.OpenForms.OfType(Of frmChart)
                frmgrafici.SempreInPrimoPianoToolStripMenuItem.Checked = frmgrafici.eratopmost
                If frmgrafici.eratopmost Then frmgrafici.TopMost = True
            Next

            For Each frmgrafici As frmCandleStickChart In Application.OpenForms.OfType(Of frmCandleStickChart)
                frmgrafici.SempreInPrimoPianoToolStripMenuItem.Checked = frmgrafici.eratopmost
                If frmgrafici.eratopmost Then frmgrafici.TopMost = True
            Next
            For Each genericlist As frmGenericList In Application.OpenForms.OfType(Of frmGenericList)
                genericlist.TSB_OnTop.Checked = genericlist.eratopmost
                If genericlist.eratopmost Then genericlist.TopMost = True
            Next

            ' Set to TopMost whatever state they had before UnTopMostAll.
            For Each GLOB_frmMercato As frmVideo In Application.OpenForms.OfType(Of frmVideo)
                GLOB_frmMercato.TopMost = True
            Next
            For Each MKTTime As frmMKTTime In Application.OpenForms.OfType(Of frmMKTTime)
                MKTTime.TopMost = True
            Next

            If Not GLOB_Output Is Nothing Then
                GLOB_Output.TSB_OnTop.Checked = GLOB_Output.eraTopMost
                If GLOB_Output.eraTopMost Then GLOB_Output.TopMost = True
            End If

            If Not GLOB_frmwatchlist Is Nothing Then
                GLOB_frmwatchlist.TSB_OnTop.Checked = GLOB_frmwatchlist.eratopmost
                If GLOB_frmwatchlist.eratopmost Then GLOB_frmwatchlist.TopMost = True
            End If
            If Not GLOB_frmmonitor Is Nothing Then
                If GLOB_frmmonitor.eratopmost Then GLOB_frmmonitor.TopMost = True
                GLOB_frmmonitor.TSB_OnTop.Checked = GLOB_frmmonitor.eratopmost
            End If
            If Not GLOB_frmpreferiti Is Nothing Then
                GLOB_frmpreferiti.TSB_Ontop.Checked = GLOB_frmpreferiti.eratopmost
                If GLOB_frmpreferiti.eratopmost Then GLOB_frmpreferiti.TopMost = True
            End If
            If Not GLOB_frmselettore Is Nothing Then
                If GLOB_frmselettore.eratopmost Then GLOB_frmselettore.TopMost = True
                GLOB_frmselettore.SempreInPrimoPianoToolStripMenuItem.Checked = GLOB_frmselettore.eratopmost
            End If
            If Not GLOB_frmordini Is Nothing Then
                GLOB_frmordini.TSB_OnTop.Checked = GLOB_frmordini.eratopmost
                If GLOB_frmordini.eratopmost = True Then GLOB_frmordini.TopMost = True
            End If
            If Not GLOB_frmTT Is Nothing Then
                GLOB_frmTT.TSB_OnTop.Checked = GLOB_frmTT.eratopmost
                If GLOB_frmTT.eratopmost Then GLOB_frmTT.TopMost = True
            End If
            If Not GLOB_frmMM Is Nothing Then
                GLOB_frmMM.TSB_OnTop.Checked = GLOB_frmMM.eratopmost
                If GLOB_frmMM.eratopmost Then GLOB_frmMM.TopMost = True
            End If
            If Not GLOB_frmSegnaliLista Is Nothing Then
                GLOB_frmSegnaliLista.TSB_Topmost.Checked = GLOB_frmSegnaliLista.eratopmost
                If GLOB_frmSegnaliLista.eratopmost Then GLOB_frmSegnaliLista.TopMost = True
            End If
            If Not GLOB_mymarkets Is Nothing Then
                GLOB_mymarkets.TSB_OnTop.Checked = GLOB_mymarkets.eratopmost
                If GLOB_mymarkets.eratopmost Then GLOB_mymarkets.TopMost = True
            End If
            If Not GLOB_frmchat Is Nothing Then GLOB_frmchat.TopMost = True 'We use this to manually call the Form_Deactivate method
            If Not GLOB_APICalls Is Nothing Then GLOB_APICalls.TopMost = True 'We use this to manually call the Form_Deactivate method
            If Not GLOB_MKTProcessor Is Nothing Then
                GLOB_MKTProcessor.TS_Ontop.Checked = GLOB_MKTProcessor.eratopmost
                If GLOB_MKTProcessor.eratopmost Then GLOB_MKTProcessor.TopMost = True 'We use this to manually call the Form_Deactivate method
            End If
            If Not GLOB_VM Is Nothing Then
                GLOB_VM.TS_OnTop.Checked = GLOB_VM.eratopmost
                If GLOB_VM.eratopmost Then GLOB_VM.TopMost = True 'We use this to manually call the Form_Deactivate method
            End If

            ' The main form is activated first and frmParent is brought forward after it, so
            ' frmParent ends up in front of the main form.
            GLOB_MAINFORM.Activate()

            If Not frmParent Is Nothing Then
                ' For a detached window, its owning market window is raised first, so the detached
                ' window then sits above it.
                If TypeOf (frmParent) Is frmDetached Then CType(frmParent, frmDetached).rifFRMMercato.BringToFront()
                frmParent.BringToFront()
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
#Region "finestre generiche"
    ''' <summary>
    ''' The orders window is created once and reused through GLOB_frmordini. Each call reloads
    ''' closed and open bets, restores the window from minimised or maximised, and brings it to the
    ''' front. When preselezionaScommesseAperte is False, the selected tab is left as it was.
    ''' </summary>
    Public Sub ApriFinestraOrdini(preselezionaScommesseAperte As Boolean)
        Try
            If GLOB_frmordini Is Nothing Then GLOB_frmordini = New frmOrdini
            With GLOB_frmordini
                ' Index 1 is the second tab, and it is selected before the data is loaded.
                If preselezionaScommesseAperte Then .TabControl1.SelectedIndex = 1
                .WindowState = FormWindowState.Normal
                .LeggiScommesseChiuse()
                .LeggiScommesseAperte()
                .Show()
                .BringToFront()
            End With
        Catch ex As Exception
            ' Unlike the other routines here, this error is logged and also shown to the user in a
            ' message box over the main form.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(GLOB_MAINFORM, ex.Message, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub
#End Region
End Module
