' Adds a batch of markets to the monitor and tells the rest of the program about it by setting
' request flags instead of refreshing forms directly. AddMarketsToMonitor checks the monitor cap,
' may ask for confirmation, then walks the ids: it reuses a market found by getBTMercatobyID or
' creates one and appends it to BTListaMercati. It stops when the cap is reached, the list ends or
' Escape is pressed, then reports the outcome. NotificaVariazMercatiMonitor refreshes whichever of
' three global forms currently exist.
Imports System.Drawing
Imports System.Threading
Imports System.Windows.Forms

Module modMonitorati


    ''' <summary>
    ''' Set to True by AddMarketsToMonitor once at least one market was added; this module never
    ''' resets it.
    ''' </summary>
    Public GLOB_PrenotaNotificaVarMercMonitor As Boolean

    ''' <summary>
    ''' Raised only when something was added and aggiungiwl was True, so the wl flag of markets
    ''' changed.
    ''' </summary>
    Public GLOB_PrenotaVariazioneWL As Boolean

    ''' <summary>
    ''' Raised after any successful add, and again when the completion dialog opens the monitor form
    ''' for the first time.
    ''' </summary>
    Public GLOB_PrenotaMonitorAggLista As Boolean

    ''' <summary>
    ''' Each target form is tested for Nothing, so this can be called whether or not those forms are
    ''' open.
    ''' </summary>
    Public Sub NotificaVariazMercatiMonitor()


        If GLOB_frmeventi IsNot Nothing Then
            GLOB_frmeventi.AggiornaIconeLVMercati(Nothing)
        End If
        If GLOB_frmpreferiti IsNot Nothing Then
            GLOB_frmpreferiti.ListPreferiti.Invalidate()
        End If
        If GLOB_mymarkets IsNot Nothing Then
            GLOB_mymarkets.CompilaMieiMercati()
        End If

    End Sub

    ''' <summary>
    ''' Used only to poll the Escape key while the loading form is shown.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll",
                                              CharSet:=System.Runtime.InteropServices.CharSet.Auto,
                                              ExactSpelling:=True)>
    Private Function GetKeyState(kecayCode As Integer) As Short
    End Function

    ''' <summary>
    ''' When silente is True, every dialog, the loading form and the topmost handling are skipped;
    ''' forzaanchetabellone only has an effect in that case. Being Async Sub, callers cannot await
    ''' it and it returns to them at the first awaited CreaMercato.
    ''' </summary>
    Public Async Sub AddMarketsToMonitor(frmchiamante As Form, listaid As List(Of clSimpleMarketIDS),
                                         Optional silente As Boolean = False, Optional forzaanchetabellone As Boolean = False)

        Try

            Dim addedmeventi As Integer = 0

            Dim loopcount As Integer = 0

            Dim interrotto As Boolean = False

            Dim eventigiapresenti As New List(Of String)

            ' Cap check before anything else: if the monitor is already full, warn unless silent
            ' and jump to nodialog without touching any market.
            If BTMercatiMonitorConta() >= BTOptions.Generale.NMAXmktMonitor Then
                If silente = False Then
                    ShowBT_MSGBOX(frmchiamante, String.Format(My.Resources.RisorseBT.Monitor_Massimo_Numero,
                                                              BTOptions.Generale.NMAXmktMonitor.ToString), My.Resources.RisorseBT.Avvertenza,
                                  BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                End If
                GoTo nodialog
            End If

            ' An empty list ends quietly with no message.
            If listaid.Count <= 0 Then GoTo nodialog

            Dim eseguiwl As Boolean

            Dim aggiungiwl As Boolean

            ' Without the dialog, aggiungiwl keeps its default False unless the silent override
            ' below sets it.
            If BTOptions.Generale.MostraConfermaAddMon = False Or silente = True Then
                eseguiwl = True
            Else
                ' Lists at most 15 markets; with 20 ids it shows 15 lines followed by "+ 5" and
                ' the resource word for markets.
                Dim m As String = String.Format(My.Resources.RisorseBT.QST_Aggiunta_Monitor,
                                                       listaid.Count.ToString) & ControlChars.CrLf & ControlChars.CrLf
                Dim pc As Integer
                For Each item In listaid
                    pc += 1
                    If item.descr_evento.Length > 0 Then
                        m &= item.descr_evento & " | " & item.descr_mercato & ControlChars.CrLf
                    Else
                        m &= item.descr_mercato & ControlChars.CrLf
                    End If
                    If pc = 15 And listaid.Count > 15 Then
                        m &= "+ " & (listaid.Count - 15).ToString & " " & My.Resources.RisorseBT.Mercati
                        Exit For
                    End If
                Next
                Dim risposta As MsgBoxResult = ShowBT_MSGBOX(frmchiamante, m, My.Resources.RisorseBT.Aggiunta_Monitor, BTMSGBoxIcon.question,
                                                             My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 550,
                                                             0, False, My.Resources.RisorseBT.Aggiungi_Anche_A_Tab_Mkt)
                ' Ok proceeds with monitoring only, Yes also sets wl; any other result cancels the
                ' whole operation.
                eseguiwl = risposta = MsgBoxResult.Ok Or risposta = MsgBoxResult.Yes
                aggiungiwl = risposta = MsgBoxResult.Yes
            End If


            If silente = True And forzaanchetabellone = True Then aggiungiwl = True

            If eseguiwl = False Then GoTo nodialog

            ' UnTopMostAll is paired with ReTopMostAll at nodialog and in the Catch block.
            If silente = False Then UnTopMostAll()

            Dim eventimancantiaggiunta As New List(Of String)

            Dim loading As frmLoading = Nothing

            If silente = False Then
                loading = New frmLoading
                With loading
                    .lblmessage.Font = New Drawing.Font(.lblmessage.Font.FontFamily, 9.0F, FontStyle.Bold)
                    .lblmessage.Text = My.Resources.RisorseBT.Loading_Agg_Mercati
                    .TopLevel = True
                    .Refresh()
                    .Show()
                End With
            End If

            For Each item In listaid
                Dim addedmercato As Boolean = False
                Dim mm As clsBTMercato = getBTMercatobyID(item.idmercato)
                If mm Is Nothing Then
                    mm = New clsBTMercato
                    addedmercato = True
                    ' A failed creation is reported as unavailable, the market is not appended to
                    ' BTListaMercati, and no cap check is made for it.
                    If Await mm.CreaMercato(item.idSport, item.idmercato, item.idevento) = False Then
                        mm = Nothing
                        eventimancantiaggiunta.Add(item.descr_evento & " | " & item.descr_mercato)
                        GoTo nexitem
                    End If
                    mm.monitor = True
                    mm.wl = aggiungiwl
                    addedmeventi += 1
                    BTListaMercati.Add(mm)
                    ' The cap is checked after each add, so a full monitor stops the loop; the
                    ' remaining ids are neither processed nor reported, and interrotto stays
                    ' False.
                    If BTMercatiMonitorConta() >= BTOptions.Generale.NMAXmktMonitor Then GoTo exitloop
                Else
                    ' Markets already monitored are listed as already present and their wl flag is
                    ' left unchanged.
                    If mm.monitor = True Then
                        eventigiapresenti.Add(item.descr_evento & " | " & item.descr_mercato)
                    Else
                        ' An existing but unmonitored market gets wl overwritten with the current
                        ' choice, even if it was True before.
                        mm.monitor = True
                        mm.wl = aggiungiwl
                        addedmeventi += 1
                        If BTMercatiMonitorConta() >= BTOptions.Generale.NMAXmktMonitor Then GoTo exitloop
                    End If
                End If
nexitem:
                ' The pause follows every creation attempt, failed ones included: 120 ms in ESA
                ' mode, 200 ms otherwise. When called from the UI thread, Thread.Sleep blocks it
                ' for that time.
                If addedmercato = True Then
                    If BTOptions.Betfair.modoESA Then
                        Thread.Sleep(120)
                    Else
                        Thread.Sleep(200)
                    End If
                End If

                ' Counts every processed item, skipped and failed ones included; with 10 ids the
                ' label reads "... 3 / 10" after the third.
                loopcount += 1

                If silente = False Then
                    loading.lblmessage.Text = My.Resources.RisorseBT.Loading_Agg_Mercati & "... " & loopcount.ToString & " / " & listaid.Count.ToString
                    loading.Refresh()
                    ' Virtual key 27 is Escape, and a negative Short means its high bit is set,
                    ' i.e. the key is down. It is polled only once per item, so the current item
                    ' always finishes first. A poll that fails (no user32 under Mono) reads as not pressed.
                    Dim statoesc As Short = 0
                    Try
                        statoesc = GetKeyState(27)
                    Catch
                    End Try
                    If statoesc < 0 Then
                        'interruppi il caricamento....
                        interrotto = True
                        Exit For
                    End If
                End If
            Next
exitloop:

            If silente = False Then
                loading.Hide()
                loading.Close()
            End If

            ' Everything below depends on how many markets were actually switched to monitored,
            ' not on how many ids came in.
            If addedmeventi > 0 Then

                GLOB_PrenotaNotificaVarMercMonitor = True
                If BTOptions.Betfair.modoESA Then

                    ' Resubscription happens only in ESA mode.
                    ResubscribeMarkets()

                End If

                Dim msgdone As String = ""
                ' The choice depends on the size of the input list: a single id gets a message
                ' naming that market, several ids get a message with the added count.
                If listaid.Count > 1 Then
                    msgdone = String.Format(My.Resources.RisorseBT.Monitor_Aggiunta, addedmeventi.ToString)
                Else
                    msgdone = My.Resources.RisorseBT.Monitor_Sintesi & ControlChars.CrLf _
                              & ControlChars.CrLf _
                              & listaid(0).descr_evento & " | " & listaid(0).descr_mercato
                End If
                ' Warns in the summary when this batch filled the monitor.
                If BTMercatiMonitorConta() >= BTOptions.Generale.NMAXmktMonitor Then
                    msgdone &= ControlChars.CrLf & String.Format(My.Resources.RisorseBT.Monitor_Massimo_Numero,
                                                                 BTOptions.Generale.NMAXmktMonitor.ToString)
                End If
                If eventigiapresenti.Count > 0 Then
                    msgdone &= ControlChars.CrLf & String.Format(My.Resources.RisorseBT.Monitor_Aggiunta_Gia_Pres,
                                                                 eventigiapresenti.Count.ToString) _
                                & ControlChars.CrLf _
                                & String.Join(ControlChars.CrLf, eventigiapresenti)
                End If
                If eventimancantiaggiunta.Count > 0 Then
                    msgdone &= ControlChars.CrLf & My.Resources.RisorseBT.Monitor_Aggiunta_Non_Disp _
                                & ControlChars.CrLf _
                                & String.Join(ControlChars.CrLf, eventimancantiaggiunta)
                End If
                If interrotto = True Then msgdone &= ControlChars.CrLf & My.Resources.RisorseBT.Monitor_Aggiunta_Interrotta

                GLOB_PrenotaMonitorAggLista = True
                If aggiungiwl = True Then GLOB_PrenotaVariazioneWL = True
                ' No completion dialog when the confirmation option is off, when silent, or when
                ' the caller is the monitor form itself.
                If BTOptions.Generale.MostraConfermaAddMon = False Or silente = True OrElse TypeOf frmchiamante Is frmMonitorMercati Then GoTo nodialog
                Select Case ShowBT_MSGBOX(frmchiamante, msgdone, My.Resources.RisorseBT.Operazione_completata,
                                          BTMSGBoxIcon.info, "Monitor", "", My.Resources.RisorseBT._16_monitor, 500, 0, False, "")
                    ' A Cancel result opens the monitor form; Exit Sub then returns without
                    ' running ReTopMostAll.
                    Case MsgBoxResult.Cancel
                        ' Records whether the monitor form was missing, so the list refresh is
                        ' requested again for a freshly created form.
                        Dim prima As Boolean = If(GLOB_frmmonitor Is Nothing, True, False)
                        frmMain.CreaFrmMonitor(True)
                        If prima = True Then GLOB_PrenotaMonitorAggLista = True
                        Exit Sub
                End Select
            Else ' se non è stato aggiunto alcun mercato al Monitor
                ' When nothing was added, only a non-silent call reports why: duplicates,
                ' unavailable markets, or both.
                If silente = False Then
                    Dim msgdone As String = My.Resources.RisorseBT.Monitor_No_Aggiunti
                    If eventigiapresenti.Count > 0 Then
                        msgdone &= ControlChars.CrLf & ControlChars.CrLf & String.Format(My.Resources.RisorseBT.Monitor_Aggiunta_Gia_Pres,
                                                                    eventigiapresenti.Count.ToString) _
                                                & ControlChars.CrLf _
                                                & String.Join(ControlChars.CrLf, eventigiapresenti)
                    End If
                    If eventimancantiaggiunta.Count > 0 Then
                        msgdone &= ControlChars.CrLf & My.Resources.RisorseBT.Monitor_Aggiunta_Non_Disp _
                                    & ControlChars.CrLf _
                                    & String.Join(ControlChars.CrLf, eventimancantiaggiunta)
                    End If
                    ' Other callers are offered the monitor form; the monitor form itself just
                    ' gets a plain message and returns.
                    If TypeOf (frmchiamante) IsNot frmMonitorMercati Then
                        Select Case ShowBT_MSGBOX(frmchiamante, msgdone, My.Resources.RisorseBT.Operazione_completata,
                                                  BTMSGBoxIcon.info, "Monitor", "", My.Resources.RisorseBT._16_monitor, 0, 0, False, "")
                            Case MsgBoxResult.Cancel
                                Dim prima As Boolean = If(GLOB_frmmonitor Is Nothing, True, False)
                                frmMain.CreaFrmMonitor(True)
                                If prima = True Then GLOB_PrenotaMonitorAggLista = True
                                Exit Sub
                        End Select
                    Else
                        ShowBT_MSGBOX(frmchiamante, msgdone, My.Resources.RisorseBT.Operazione_completata, BTMSGBoxIcon.info,
                                      "", "", Nothing, 0, 0, False, "")
                        Exit Sub
                    End If
                End If

            End If

' Common exit for the cap, empty, cancelled and no-dialog paths; it restores topmost state only
' for non-silent calls.
nodialog:

            If silente = False Then ReTopMostAll(frmchiamante)

        Catch ex As Exception
            ' Every exception is logged; a silent caller gets no message and its topmost state is
            ' left alone.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            If silente = False Then
                ShowBT_MSGBOX(frmchiamante, ex.Message, My.Resources.RisorseBT.Avvertenza,
                              BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                ReTopMostAll(frmchiamante)
            End If
        End Try

    End Sub

End Module
