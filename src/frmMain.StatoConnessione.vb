' Handles the main form's toolbar and menu commands, plus a timer that watches the internet
' connection. On each tick a fresh probe is compared with the stored connection flag, and the
' handler acts only when they differ. On a loss it shows a timed message, writes logs and marks
' the status bar. On a return it confirms with a ping, may resubscribe streamed markets and
' refresh open market windows, then stores the new state. The other handlers reuse or create
' single child windows, open pages through explorer.exe, run the activation-key renewal loop and
' draw the account balance chart, and many of them stamp LASTACTIVITYTIME with the current time.
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices.WindowsRuntime
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Microsoft.VisualBasic.Devices
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Cache
Imports System.Text.Json
Imports Betfair.ESAClient.Facade
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Reuses the first open strategy window if there is one, otherwise creates one. In both cases
    ''' a non-empty nomefile is then passed to ApriStrategia. On error, a message box shows the
    ''' exception text, titled with the method's type, name and parameter list.
    ''' </summary>
    Sub chiamaFinestraAutomazione(Optional nomefile As String = "")

        ' Starts False and is set True only inside the loop, so the creation branch runs only when
        ' no strategy window was found.
        Dim gia_aperta As Boolean

        Try

            For Each OpenForm As frmGestStrategie In Application.OpenForms.OfType(Of frmGestStrategie)
                OpenForm.Show()
                If nomefile.Length > 0 Then
                    OpenForm.ApriStrategia(nomefile)
                End If
                gia_aperta = True
                OpenForm.WindowState = FormWindowState.Normal
                OpenForm.BringToFront()
                ' Only the first matching window is used, even if several are open.
                Exit For
            Next

            If Not gia_aperta Then
                Dim OpenForm As New frmGestStrategie
                ' Show raises the form's Load before ApriStrategia runs on the new instance.
                OpenForm.Show()
                If nomefile.Length > 0 Then
                    OpenForm.ApriStrategia(nomefile)
                End If
                OpenForm.Show()
                OpenForm.WindowState = FormWindowState.Normal
            End If

        Catch ex As Exception

            Const argSep As String = ","
            With System.Reflection.MethodBase.GetCurrentMethod
                ' Builds a caption such as
                ' "Namespace.frmMain.chiamaFinestraAutomazione(System.String nomefile)" from
                ' reflection on the running method.
                Dim msg As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(argSep, (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
                ShowBT_MSGBOX(Me, ex.Message, msg, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
            End With

        End Try

    End Sub

    Private Sub TSB_Automazione_Click(sender As Object, e As EventArgs) Handles TSB_Automazione.Click
        ' Passing "" opens or raises the window without loading a strategy.
        chiamaFinestraAutomazione("")
    End Sub

    Private Sub TSMI_Opzioni_Click(sender As Object, e As EventArgs) Handles TSMI_Opzioni.Click
        ' The menu item and the toolbar button share the same entry point with the same argument
        ' -1.
        doOpzioni(-1)
    End Sub

    Private Sub TSB_BTOpzioni_Click(sender As Object, e As EventArgs) Handles TSB_BTOpzioni.Click
        doOpzioni(-1)
    End Sub

    Private Sub GuidaDelProgrammaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI_GuidaDelProgramma.Click

        Try

            Dim url As String = ""

            ' The page address is decoded by AESD with API_KEY, and the encoded string is chosen
            ' by jurisdiction. Any other jurisdiction leaves url as "", and explorer.exe is still
            ' started with empty arguments.
            If ExchangeJurisdiction = "IT" Then
                ' Only the IT jurisdiction distinguishes MODOXTRADER and selects a different
                ' encoded address for it.
                If MODOXTRADER Then
                    url = AESD("VPXiLT2HXq7Dpq1piL9SJj==szIKODQpeRg8pIxrvfbl9anCFfXkeqWU4f6QPUo0x5uACvBC0iPo19E0Ewxe2fEH", API_KEY)
                Else
                    url = AESD("5Vv6qPqbHKZUeJ2p1JshaB==0yZKogmRFyn4RyOGkls5JVwWHK+Fo1NHqKDCw1h9g9D=", API_KEY)
                End If
            ElseIf ExchangeJurisdiction = "ES" Then
                url = AESD("uuexhqd/HRvklrS4cz76ut==+GURZK8WQvsrGuvBwNDTPXWWUwUmNpZegkG0xSsOKNW=", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                url = AESD("Ng/R1GCn1rAb5GTZtDsgrz==Ze2A8AkPFOk/j6lpaQFm4AfoMG9qOtUdRoqGAx7tkp3=", API_KEY)
            End If

            ' The address is opened by passing it as an argument to explorer.exe, with shell
            ' execution enabled.
            Process.Start(New ProcessStartInfo With {.UseShellExecute = True, .FileName = "explorer.exe", .Arguments = url})

        Catch ex As Exception
            Const argSep As String = ","
            With System.Reflection.MethodBase.GetCurrentMethod
                Dim msg As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(argSep, (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
            End With

        End Try

    End Sub

    ''' <summary>
    ''' Nothing beyond resetting m_appenariconnnesso happens while the probe result matches
    ''' StatoConnessioneInternet. Icons, status text and logs change only on ticks where the two
    ''' differ.
    ''' </summary>
    Private Sub tmrConnectionStatus_Tick(sender As Object, e As EventArgs) Handles tmrConnectionStatus.Tick

        ' Always True, so the test in the True case reduces to StatoConnessioneInternet being
        ' True.
        Dim SITOATTIVO As Boolean = True

        Try

            ' Reset on every tick. It stays True only for the tick on which a return of the
            ' connection was confirmed by ping.
            m_appenariconnnesso = False
            Dim InternetActive As Boolean = InternetOn()

            If InternetActive <> StatoConnessioneInternet Then

                ' Loss path: the stored flag is updated at once, without any ping confirmation.
                If StatoConnessioneInternet Then
                    StatoConnessioneInternet = InternetActive
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.Connessione_Assente, 300, 150, 10000, CInt(My.Computer.Screen.Bounds.Size.Width / 5), CInt(My.Computer.Screen.Bounds.Size.Height / 5), False)
                    ScriviLogFile("", My.Resources.RisorseBT.Connessione_Assente, "")
                Else

                    ' Return path: the stored flag changes only if the ping confirms. If the ping
                    ' fails, the flag stays False, so the next tick sees the difference again and
                    ' pings again.
                    If ConfermaConnessionePing() Then
                        ''sono tornato connesso , devo tentare di riconnettermi

                        m_appenariconnnesso = True
                        ' Markets are resubscribed only when ESA mode is on, at least one market
                        ' is subscribed, the session is valid and the resubscribe option is set.
                        ' If any of these fails, the flag still becomes True, but no reconnection
                        ' message or log is written here.
                        If BTOptions.Betfair.modoESA Then
                            If NUMEROMERCATISOTTOSCRITTIESA > 0 Then
                                If ValidSession() Then
                                    If BTOptions.Betfair.modoESAResubscribeIfLost Then
                                        ResubscribeMarkets()
                                        ' Each open market window reloads its lists after the
                                        ' resubscription.
                                        For Each frm As frmMercato In Application.OpenForms.OfType(Of frmMercato)()
                                            frm.RefreshLists()
                                        Next
                                        MessaggioErroreTemporizzato(My.Resources.RisorseBT.Connessione_Presente, 300, 150, 10000, CInt(My.Computer.Screen.Bounds.Size.Width / 5), CInt(My.Computer.Screen.Bounds.Size.Height / 5), False)
                                        ScriviLogFile("", My.Resources.RisorseBT.Connessione_Presente, "")
                                    End If
                                End If
                            End If
                        End If
                        ' Updated after resubscribing, so the icon and status code below see the
                        ' confirmed state.
                        StatoConnessioneInternet = InternetActive

                    End If

                End If

                ' The icon follows the stored flag, not the raw probe. After an unconfirmed
                ' return, it keeps showing no connection.
                If StatoConnessioneInternet Then
                    TSS_Connessione.Image = My.Resources.RisorseBT._16_conn_high
                    TSS_Connessione.ToolTipText = My.Resources.RisorseBT.Connessione_Presente
                Else
                    TSS_Connessione.Image = My.Resources.RisorseBT._16_noconnection
                    TSS_Connessione.ToolTipText = My.Resources.RisorseBT.Connessione_Assente
                End If

                Select Case StatoConnessioneInternet
                    Case True
                        ' Example: the probe is True, the stored flag is False and the ping
                        ' succeeds. The flag becomes True, the status text is cleared, and every
                        ' market in BTListaMercati logs the connection as present.
                        If StatoConnessioneInternet = SITOATTIVO Then
                            TSSL_Status.Text = ""
                            TSS_Connessione.ToolTipText = My.Resources.RisorseBT.Connessione_Presente
                            TSSL_Status.ForeColor = temaSelezionato.genericFG
                            If BTListaMercati IsNot Nothing Then
                                For Each mercato In BTListaMercati
                                    mercato.AddLogMercato("", My.Resources.RisorseBT.Connessione_Presente, temaSelezionato.testoLVblu, False, "", "")
                                Next
                            End If

                        End If
                    ' This branch is also reached on each tick where the probe sees a connection
                    ' but the ping does not confirm it. The loss time and the market logs are
                    ' written only on the tick where the probe itself reports the loss.
                    Case Else

                        If Not InternetActive Then
                            ' Records the time of the tick that detected the loss, and shows it in
                            ' long-time format ("T") before the warning text.
                            m_datamancanzaconnessione = Now
                            TSSL_Status.Text = m_datamancanzaconnessione.ToString("T") & " | " & My.Resources.RisorseBT.Warning_Connessione_Assente
                            TSSL_Status.ForeColor = temaSelezionato.testoLVrosso
                            If BTListaMercati IsNot Nothing Then
                                For Each mercato In BTListaMercati
                                    mercato.AddLogMercato("", My.Resources.RisorseBT.Connessione_Assente, temaSelezionato.testoLVblu, False, "", "")
                                Next
                            End If
                        End If

                End Select

            End If

        Catch ex As Exception
            Const argSep As String = ","
            With System.Reflection.MethodBase.GetCurrentMethod
                Dim msg As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(argSep, (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
            End With

        End Try

    End Sub

    Private Sub GuidaExchangeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuidaExchangeTSMI.Click
        ' Stamps activity, then opens a fixed page through explorer.exe. Any exception from
        ' Process.Start is caught with no message.
        Dim url As String
        LASTACTIVITYTIME = Now
        url = "https://guida.vendor.example"
        Try
            Process.Start(New ProcessStartInfo With {.UseShellExecute = True, .FileName = "explorer.exe", .Arguments = url})
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InformazioniBFTSMI_Click(sender As Object, e As EventArgs) Handles InformazioniBFTSMI.Click
        ' Same pattern as the other fixed-page handlers: stamp activity, open the page, catch any
        ' launch exception.
        Dim url As String
        LASTACTIVITYTIME = Now
        url = "https://info.vendor.example"
        Try
            Process.Start(New ProcessStartInfo With {.UseShellExecute = True, .FileName = "explorer.exe", .Arguments = url})
        Catch ex As Exception
        End Try

    End Sub

    Private Sub GiocoResponsabileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GiocoResponsabileToolStripMenuItem.Click
        ' Same fixed-page pattern, with an address written directly in the code.
        Dim url As String
        LASTACTIVITYTIME = Now
        url = "https://www.betfair.it/aboutUs/giocoresponsabile/"
        Try
            Process.Start(New ProcessStartInfo With {.UseShellExecute = True, .FileName = "explorer.exe", .Arguments = url})
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SelettoreMercatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI_MarketsFilter.Click

        Try
            ' GLOB_frmselettore holds a single shared selector window, created on first use and
            ' reused by later clicks.
            If GLOB_frmselettore Is Nothing Then
                GLOB_frmselettore = New frmSelettore
            End If

            GLOB_frmselettore.WindowState = FormWindowState.Normal
            GLOB_frmselettore.Show()
            GLOB_frmselettore.BringToFront()

        Catch ex As Exception
            Const argSep As String = ","
            With System.Reflection.MethodBase.GetCurrentMethod
                Dim msg As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(argSep, (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
            End With
        End Try

    End Sub

    Private Sub TSPUNTAText_MouseDown(sender As Object, e As MouseEventArgs) Handles TSPUNTAText.MouseDown
        Try
            LASTACTIVITYTIME = Now
            ' Only the right button opens the menu. The stake box takes focus first, then
            ' MenuStakes opens at its right edge, at point (Width, 0) in the box's coordinates.
            If e.Button = MouseButtons.Right Then
                TSPUNTAText.Focus()
                MenuStakes.Show(TSPUNTAText.Control, New Point(TSPUNTAText.Width, 0))
            End If
        Catch ex As Exception
            Const argSep As String = ","
            With System.Reflection.MethodBase.GetCurrentMethod
                Dim msg As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(argSep, (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
            End With
        End Try
    End Sub

    Private Sub TSBANCAText_MouseDown(sender As Object, e As MouseEventArgs) Handles TSBANCAText.MouseDown
        Try
            LASTACTIVITYTIME = Now
            ' Mirrors the handler for TSPUNTAText: right-click focuses this box and opens the same
            ' MenuStakes at its right edge.
            If e.Button = MouseButtons.Right Then
                TSBANCAText.Focus()
                MenuStakes.Show(TSBANCAText.Control, New Point(TSBANCAText.Width, 0))
            End If
        Catch ex As Exception
            Const argSep As String = ","
            With System.Reflection.MethodBase.GetCurrentMethod
                Dim msg As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(argSep, (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
            End With
        End Try
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' The base call runs first, so Load handlers have run before the renderers are replaced.
        MyBase.OnLoad(e)

        ' Assign the custom renderer to the ToolStrip
        ToolStrip1.Renderer = New CustomRenderer()
        ' The menu strip gets its own CustomRenderer instance, separate from the toolbar's.
        MenuStrip1.Renderer = New CustomRenderer()

    End Sub

    Private Sub InserisciChiaveDiRegistrazioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InserisciChiaveDiRegistrazioneToolStripMenuItem.Click
        DoRinnovo(True)
    End Sub

    ''' <summary>
    ''' Loops on the result of BTRenewSub. A result of 1 shows an activation dialog, then logs out
    ''' and back in and returns True. A result of -17 reports an already-used token and returns
    ''' False. Any other result returns False silently if avvisit is True after the call; otherwise
    ''' it shows a failure message and tries again.
    ''' </summary>
    Private Function DoRinnovo(damenu As Boolean) As Boolean

        'fa apparire la finestra per inserire il solo key di attivazione , è il token della stessa durata della login
        'aggiunge all'utente la licenza collegandola al suo username

        Try

            Dim tentaancora As Boolean
            Dim avvisit As Boolean

            Do
                ' Cleared at the start of each pass, so only the failure branch below can repeat
                ' the loop.
                tentaancora = False
                Select Case BTRenewSub(avvisit, damenu)
                    Case 1
                        Dim frm As New frmMSG
                        ' 120000 ms is two minutes.
                        frm.TIMEOUT = 120000
                        frm.lblmsg.Text = My.Resources.RisorseBT.Procedura_Due_Minuti
                        frm.nodatacaption = True
                        frm.Text = My.Resources.RisorseBT.Attivazione_Token
                        ' The OK button is hidden and the key picture is shown. ShowDialog blocks
                        ' until this dialog closes, and only then does the logout and login run.
                        frm.BtnOK.Visible = False
                        frm.Width = 300
                        frm.Height = 200
                        frm.pickey.Visible = True
                        frm.ShowDialog()
                        ' in tal caso WEBLicenseManager.Authentication() ritorna 5 la connessione è attiva
                        DoLogout(True, False, "", False)
                        ' Logging out and back in rebuilds the session after a successful
                        ' activation.
                        DoLogin()
                        Return True
                    Case -17
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Attivazione_Errore_TokenUsato, My.Resources.RisorseBT.Attivazione_Errore_Titolo, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                        tentaancora = False
                        Return False
                    Case Else
                        If avvisit Then

                            Return False
                        Else
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Attivazione_Token_Fallita, My.Resources.RisorseBT.Attivazione_Errore_Titolo, BTMSGBoxIcon.errore, "", "", Nothing, 300, 200, True, "")
                            ' Repeats the renewal until it succeeds, the token is reported as
                            ' used, or avvisit comes back True.
                            tentaancora = True
                        End If
                End Select
            Loop While tentaancora

            Return False

        Catch ex As Exception
            Const argSep = ","
            With System.Reflection.MethodBase.GetCurrentMethod
                Dim msg = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(argSep, (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
                Return False
            End With

        End Try

    End Function

    Private Sub TSMI_EventiTerminati_Click(sender As Object, e As EventArgs) Handles TSMI_EventiTerminati.Click
        LASTACTIVITYTIME = Now
        MostraTerminate()
    End Sub

    Private Sub OffertaPerTeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OffertaPerTeToolStripMenuItem.Click
        Dim url As String
        LASTACTIVITYTIME = Now
        Dim args As String = ""
        ' Builds one quoted argument from a decoded, jurisdiction-specific prefix followed by
        ' vendorClientid. The quotes keep it as a single argument to explorer.exe. Any other
        ' jurisdiction leaves args as "".
        If ExchangeJurisdiction = "IT" Then
            args = """" & AESD("89zQMbbJfbhEGyGUuA0Ozi==sKxtJSprXr5Tnw7m6tZOKuvH2esolbBnggU8uelxCYaG3TLYB1S7Q/tWJ7uzx9Sh8cel+AuPDz3jLFa0LzuATr==", API_KEY) & modApiBetfairVendor.vendorClientid & """"
        ElseIf ExchangeJurisdiction = "ES" Then
            args = """" & AESD("dfPrDbRB4fs5BN/nEZBFIR==x/FaTFgByLpcvC0TJ2HhxyOxNLV6ix6OCqQNc5TFo6+/gEDFT7OcZ0B9lNbIxlxwQxYfMiSQ2zGojlljjjujmR==", API_KEY) & modApiBetfairVendor.vendorClientid & """"
        ElseIf ExchangeJurisdiction = "COM" Then
            args = """" & AESD("veYQJ4G1tq/sC95duYNRFA==ijkUNe1SL4arLMQrTUJDzJR/yPfQ+ufju7ANXyZvZ1G4AnDqVibMNhhGhZ72LyIU5zP0mYQ3wqHOuQS5TlNUHs==", API_KEY) & modApiBetfairVendor.vendorClientid & """"
        End If
        url = args
        Try
            Process.Start(New ProcessStartInfo With {.UseShellExecute = True, .FileName = "explorer.exe", .Arguments = url})
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ToolStrip1_Click(sender As Object, e As EventArgs) Handles ToolStrip1.Click

        ' A click anywhere on ToolStrip1 counts as user activity.
        LASTACTIVITYTIME = Now

    End Sub

    Private Sub TSMI_ModalitàSimulazione_Click(sender As Object, e As EventArgs) Handles TSMI_ModalitàSimulazione.Click
        ' Both calls to SimulationModeSwitch here pass the same fixed arguments (True, False).
        SimulationModeSwitch(True, False)
    End Sub

    ''' <summary>
    ''' Turns listaSaldo into three parallel arrays (OLE date, total balance, exposure) and finds
    ''' the maximum and minimum balance with their dates. It then reuses an open balance chart,
    ''' marked by tiposaldo, or creates one. The chart is drawn and titled with the max and min.
    ''' </summary>
    Private Sub GraficoSaldo()
        LASTACTIVITYTIME = Now
        Dim GiornoMaxOADATE() As Double
        Dim SaldoTotaleOADATE() As Double
        Dim EsposizioneOADATE() As Double
        Dim indice As Long
        Dim guadagnomax As Decimal
        Dim gdatamax As Date
        Dim guadagnomin As Decimal
        Dim datamin As Date

        Try

            ' New approach , lista saldo.

            'il saldo giornaliero é stato popolato con i dati della funzione che scrive i dati di chiusura o aggiorna in corso giornata.
            ' avremo quindi solo le variazioni di Saldo.

            If listaSaldo Is Nothing Then Exit Sub

            ' If listaSaldo has no rows, the arrays stay Nothing and are passed to DisegnaSaldo as
            ' Nothing.
            GiornoMaxOADATE = Nothing
            SaldoTotaleOADATE = Nothing
            EsposizioneOADATE = Nothing

            ' Max starts at 0 and is replaced by the first row's balance, and Min starts at 1000000.
            ' If every balance is 1000000 or more, Min stays 1000000 and datamin keeps Date's
            ' default.
            guadagnomax = 0
            guadagnomin = 1000000
            Me.Cursor = Cursors.WaitCursor

            ' Starts at -1 so the first row lands at index 0. Each row grows all three arrays by
            ' one, so three rows give indexes 0 to 2 and arrays of length 3.
            indice = -1

            For Each riga In listaSaldo
                indice = indice + 1
                ReDim Preserve GiornoMaxOADATE(indice)
                ReDim Preserve SaldoTotaleOADATE(indice)
                ReDim Preserve EsposizioneOADATE(indice)
                ' ToOADate gives the date as a Double number of days, the numeric form the chart
                ' axis takes.
                GiornoMaxOADATE(indice) = CDate(riga.data).ToOADate()
                SaldoTotaleOADATE(indice) = CDbl(riga.saldotot)
                EsposizioneOADATE(indice) = CDbl(riga.esposizione)
                ' Example: balances 50, 80 and 30 give a max of 80 with its date, and a min of 30.
                ' The strict comparison keeps the earliest date on ties.
                If indice = 0 OrElse riga.saldotot > guadagnomax Then
                    guadagnomax = riga.saldotot
                    gdatamax = riga.data
                End If
                ' Also a strict comparison, so an equal later balance does not move datamin.
                If riga.saldotot < guadagnomin Then
                    guadagnomin = riga.saldotot
                    datamin = riga.data
                End If
            Next

            Dim frm As frmChart = Nothing

            ' Only a chart with tiposaldo True is reused; other open chart windows are left alone.
            For Each OpenForm As frmChart In Application.OpenForms.OfType(Of frmChart)
                If OpenForm.tiposaldo Then
                    frm = OpenForm
                    Exit For
                End If
            Next

            If frm Is Nothing Then
                frm = New frmChart
                frm.tiposaldo = True
                With frm
                    ' These menu items are hidden only when the chart is created here, not when an
                    ' existing balance chart is reused.
                    .DatoDaRappresentareToolStripMenuItem1.Visible = False
                    .FrequenzaDiAggiornamentoToolStripMenuItem.Visible = False
                End With
            End If

            ' The wait cursor is restored before drawing. The Catch block also restores it if
            ' building the arrays fails.
            Me.Cursor = Cursors.Default

            With frm
                .DisegnaSaldo(GiornoMaxOADATE, SaldoTotaleOADATE, EsposizioneOADATE)
                ' Only the second margin argument is given (0.5); the first keeps its default.
                .FormsPlot1.Plot.AxisAuto(, 0.5)

                .FormsPlot1.Refresh()
                ' The title uses "C2" with BTNUMBERFORMAT for the amounts and the long-date
                ' pattern "D" for both dates.
                .Text = My.Resources.RisorseBT.Saldo_Account & " | Max " & guadagnomax.ToString("C2", BTNUMBERFORMAT) & ", " & gdatamax.ToString("D") & " | Min " & guadagnomin.ToString("C2", BTNUMBERFORMAT) & ", " & datamin.ToString("D")
                .WindowState = FormWindowState.Normal
                .Show()
                .BringToFront()
            End With

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Const argSep As String = ","
            With System.Reflection.MethodBase.GetCurrentMethod
                Dim msg As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(argSep, (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
                ' This handler writes the reflected method signature and the exception text to the
                ' log file.
                ScriviLogFile("", msg & " " & ex.Message, "")
            End With
        End Try

    End Sub

End Class
