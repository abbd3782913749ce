' Event handlers and helpers for the main window's menus, status bar and timer, together with a
' few startup helpers. Most tool windows are held in shared fields, created on first use and then
' reused, so repeated clicks bring the same window forward. Links for the renewal, chat and video
' windows are obtained from AESD with API_KEY, and the string used depends on ExchangeJurisdiction
' ("IT", "ES" or "COM"). A one-second timer cancels timed bets whose delay has expired and
' refreshes the monitored-markets label. Stored values are kept in a binary file in the shared
' folder: LeggiValoriMemApplicazione loads them and SalvaValoriMemApplicazione writes them back.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub RinnovoAbbonamentoRapidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RinnovoAbbonamentoRapidoToolStripMenuItem.Click
        Dim myuri As String = Nothing
        Try
            ' If the jurisdiction matches none of the three codes, myuri stays Nothing, so New Uri
            ' below throws and control goes to the Catch.
            If ExchangeJurisdiction = "IT" Then
                myuri = AESD("2vsHAQ1hy3lq78+LzJ+RQe==CBBFuJx7Pp8iaeXgY2SgH6jtwbX7pLf8VLsZDWmrJAz4v7YnRm7ha+Nqr3YpzgGRU+qKQMrDT/QaLjxsZraOWn==", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                myuri = AESD("SIZkyCWL4s7v9e63zVPglp==LXv9WpzE9eskTZXa5nu0gOt75wSrbsK46fvlC7vrDGqClAYb6ZNFiduVmiF46I/DYUd/og35a7NHfuOcnHDUOe==", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                myuri = AESD("nT6a47n817mCRGOROEy6Lc==9S+hP66+TBu1zdosVvolSehWU2rqIVf3pDhp/e74tvtrB2qTo/sSKfU7xQlc5PgwVGv7VhOo5JkkO1gCyEw9La==", API_KEY)
            End If

            ' Creates a fresh, undocked video window on each click. Its caption comes from the
            ' text of the menu item that was clicked.
            Dim frm As New frmVideo

            frm.Text = sender.text
            frm.ShowIcon = False
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            ' Half the screen size, for example 1920x1080 gives 960x540.
            frm.Size = New Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 2)

            ' Pumps messages until the form reports inizializzato. The hide and the Source
            ' assignment below depend on the form being ready.
            Do
                Application.DoEvents()
            Loop Until frm.inizializzato

            frm.MenuStrip1.Hide()

            frm.WebView21.Source = New Uri(myuri)

            ' Shown modally, so the handler returns only after the user closes the window.
            frm.ShowDialog()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub LogDebugToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogDebugToolStripMenuItem.Click
        ' Created once with LogDebug set, then reused and brought forward on later clicks.
        If GLOB_Log_Debug Is Nothing Then
            GLOB_Log_Debug = New frmLogStrategia
            GLOB_Log_Debug.LogDebug = True
        End If
        GLOB_Log_Debug.Show()
        GLOB_Log_Debug.BringToFront()
    End Sub

    Private Sub tmr1secSCT_Tick(sender As Object, e As EventArgs) Handles tmr1secSCT.Tick

        Try
            ' Cancels each timed bet once its delay has passed. For example, a bet placed at
            ' 10:00:00 with temposec 5 is cancelled on the first tick at or after 10:00:05.
            If ScommesseTemporizzate.Count > 0 Then

                Dim lid As Boolean
                ' Each removal changes ScommesseTemporizzate, so the scan stops after one removal
                ' and starts again on a fresh copy. With two expired entries this takes three
                ' passes: two that each remove one entry and a last one that finds nothing.
                Do
                    lid = False

                    For Each sct In ScommesseTemporizzate.ToList

                        Dim inizio As DateTime = sct.tempopiazz.AddSeconds(sct.temposec)

                        If Now >= inizio Then

                            Dim mkt As clsBTMercato = getBTMercatobyID(sct.idmercato)

                            ' When the market can't be found, the entry stays in the list and is
                            ' checked again on the next tick.
                            If mkt IsNot Nothing Then
                                Dim listabt As New List(Of String)
                                listabt.Add(sct.idscommessa)
                                ' The reason text reads "FILL OR KILL" followed by the delay in
                                ' seconds and the abbreviation for seconds.
                                mkt.CancellaScommesseConID("", listabt, "FILL OR KILL " & sct.temposec.ToString & " " & My.Resources.RisorseBT.Abbrev_sec, True)
                                ScommesseTemporizzate.Remove(sct)
                                lid = True
                            End If
                        End If

                        If lid Then Exit For
                    Next

                Loop While lid
            End If

            ' Tag holds the last subscribed count that was shown, so the label is rewritten only
            ' when that count changes.
            If BTOptions.Betfair.modoESA AndAlso NUMEROMERCATISOTTOSCRITTIESA <> TSSL_Monitorati.Tag Then
                If NUMEROMERCATISOTTOSCRITTIESA = NMercatiAttivi Then
                    TSSL_Monitorati.Text = String.Format(My.Resources.RisorseBT.Mercati_attivi, NMercatiAttivi.ToString)
                Else
                    TSSL_Monitorati.Text = String.Format(My.Resources.RisorseBT.Mercati_attivi, NMercatiAttivi.ToString) & " (S: " & NUMEROMERCATISOTTOSCRITTIESA.ToString & ")"
                End If
                TSSL_Monitorati.Tag = NUMEROMERCATISOTTOSCRITTIESA
            End If


        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSMI_Opzioni_EnabledChanged(sender As Object, e As EventArgs) Handles TSMI_Opzioni.EnabledChanged
        ' Reapplies the colour scheme when the Options item changes its enabled state, but only
        ' once a theme has been chosen.
        If temaSelezionato IsNot Nothing Then
            ApplicaSchemaColoriAControllo(sender)
        End If
    End Sub

    Private Sub BTInvitoRinnovo()
        'Controllo reminder
        If BTCint(leggiChiaveINI("General", "NoLicenseReminder", "0")) = 0 Then

            Dim frmR As frmRinnovoInvito = New frmRinnovoInvito

            ' %1 in the resource text is replaced with the number of days left.
            frmR.RichTextBox1.Rtf = My.Resources.RisorseBT.Invito_Rinnovo.Replace("%1", giornirimanenti.ToString)

            frmR.ShowDialog(Me)

            Select Case frmR.risposta
                ' Answer 0 opens the jurisdiction's link through explorer.exe and then shows the
                ' dialog again. The answer given on that second showing is not examined here.
                Case 0
                    Dim myuri As String = ""
                    If ExchangeJurisdiction = "IT" Then
                        myuri = AESD("AIgryMdkyKUm3mZYS0L07t==PLSTLW/adXGO0p2G1BD85q48yO1M+VNXkqK1ujEhJQtt3oH1b1EC4+adbftploRO", API_KEY)
                    ElseIf ExchangeJurisdiction = "ES" Then
                        myuri = AESD("UH6KJzZQ/PVa7of0qMK6Wt==DWgcPiSW/FpsKKTvRtS8imlUsfCEQZRYJS7vJ8oEeuXcgYpVmuYNqogQBhkZQy6v", API_KEY)
                    ElseIf ExchangeJurisdiction = "COM" Then
                        myuri = AESD("0PiQmluKaG4vGC2poMZywg==J8Y4PdFfDvfLXP8VSB92RTs4MCIhpPu3GpC8ejZafcigdqcGUtdPNsUhes7LGfqr", API_KEY)
                    End If

                    Dim i As New ProcessStartInfo

                    i.UseShellExecute = True
                    i.FileName = "explorer.exe"
                    i.Arguments = myuri

                    Process.Start(i)

                    frmR.ShowDialog(Me)

                Case 1
                    frmR.Close()
                    frmR.Dispose()
                    ' Answer 1 closes the invitation and starts the renewal with DoRinnovo(False).
                    DoRinnovo(False)
                Case 2
                    frmR.Close()
                    frmR.Dispose()

                Case 3
                    scriviChiaveINI("General", "NoLicenseReminder", "1")
                    frmR.Close()
                    frmR.Dispose()
            End Select

        End If
    End Sub

    Private Sub ChatsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChatsToolStripMenuItem.Click
        Dim myuri As String = Nothing
        Try
            If ExchangeJurisdiction = "IT" Then
                myuri = AESD("5BlOWouM0jEqGVJQ9s/08a==6iSLakeyX1t+BA17wjFsCu6PxNTvILG8emKBP7EhghR=", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                myuri = AESD("F6aBike6ZbY1Ky+DXGR5Jn==zjOBTsB7AkQqawZTL3CirAGf4PSRuSzI22NtlszVWG5=", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                myuri = AESD("a/xp3pZAfx2lXk5HdnLcAv==SKWtjDIL52bhDiOg+Wde+osheqIoUXThdas2h5OnCfK=", API_KEY)
            End If

            ' The chat window is built only once, with its icon taken from the menu item's image.
            ' Later clicks only change its Source and bring it back to the front.
            If GLOB_frmchat Is Nothing Then
                GLOB_frmchat = New frmVideo With {.modochat = True, .TopMost = False, .Text = GLOB_APPNAME & " Chats", .Icon = System.Drawing.Icon.FromHandle((New Bitmap(ChatsToolStripMenuItem.Image).GetHicon)), .Size = New System.Drawing.Size(790, 650)}
                Do
                    Application.DoEvents()
                Loop Until GLOB_frmchat.inizializzato
                GLOB_frmchat.MenuStrip1.Hide()
            End If

            ' An unknown jurisdiction leaves myuri as Nothing, and the resulting exception is
            ' shown in the message box below.
            GLOB_frmchat.WebView21.Source = New Uri(myuri)

            GLOB_frmchat.Show()
            ' Made resizable and restored to Normal each time, so a minimised chat window reopens
            ' at its normal size.
            GLOB_frmchat.FormBorderStyle = FormBorderStyle.Sizable
            GLOB_frmchat.WindowState = FormWindowState.Normal
            GLOB_frmchat.BringToFront()
        Catch ex As Exception
            MessageBox.Show(ex.Message, GLOB_APPNAME & " Chats", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSMI_MieiMercati_Click(sender As Object, e As EventArgs) Handles TSMI_MieiMercati.Click
        If GLOB_mymarkets Is Nothing Then
            GLOB_mymarkets = New frmMyMarkets
        End If
        ' The list is rebuilt on every click, not only when the window is first created.
        GLOB_mymarkets.CompilaMieiMercati()
        GLOB_mymarkets.Show()
        GLOB_mymarkets.BringToFront()
        ' In the dark theme the list view is redrawn past its header after it is shown.
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(GLOB_mymarkets.lvMyMarkets)
        End If
    End Sub

    Private Sub MonitorAPIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonitorAPIToolStripMenuItem.Click
        If GLOB_APICalls Is Nothing Then
            GLOB_APICalls = New frmApiCalls
            GLOB_APICalls.Icon = Icon
            ' The chart is built only when the window is first created.
            GLOB_APICalls.createchart()
        End If

        GLOB_APICalls.Show()

    End Sub

    Private Sub MarketsProcessorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI_MarketsProcessor.Click
        Try
            If GLOB_MKTProcessor Is Nothing Then
                GLOB_MKTProcessor = New frmMarketProcessor
            End If

            GLOB_MKTProcessor.Show()
            GLOB_MKTProcessor.BringToFront()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
        End Try
    End Sub

    Private Sub TSSL_Processors_Click(sender As Object, e As EventArgs) Handles TSSL_Processors.Click
        ' The status-bar label reuses the menu handler, so both entry points open the same
        ' processor window.
        TSMI_MarketsProcessor.PerformClick()
    End Sub

    Private Sub ValoriMemorizzatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ValoriMemTSMI.Click
        Try
            If GLOB_VM Is Nothing Then
                GLOB_VM = New frmValoriMemorizzati
            End If
            ' The list is refilled from the stored values each time the window is shown.
            GLOB_VM.CompilaElenco()
            GLOB_VM.Show()
            GLOB_VM.BringToFront()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub SalvaValoriMemApplicazione()
        ' Nothing is written while the list is Nothing. FileMode.Create replaces any existing file
        ' completely.
        If ValoriMemorizzatiApplicazione IsNot Nothing Then
            Dim filepath As String = GLOBAL_cartellafilescomuni & "StoredValues.dat"
            Try
                Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Using fs As New IO.FileStream(filepath, IO.FileMode.Create, IO.FileAccess.Write)
                    bf.Serialize(fs, ValoriMemorizzatiApplicazione)
                End Using
            Catch ex As Exception
                ' Save errors are shown to the user in a timed message.
                MessaggioErroreTemporizzato(ex.Message, 350, 200)
                Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End Try
        End If
    End Sub

    Private Sub LeggiValoriMemApplicazione()
        Try
            Dim filepath As String = GLOBAL_cartellafilescomuni & "StoredValues.dat"

            ' Reset to an empty list first, so a missing file, an empty file or a failed read all
            ' leave an empty list instead of Nothing.
            ValoriMemorizzatiApplicazione = New List(Of clBT_StoredValue)

            If IO.File.Exists(filepath) Then
                Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' A custom binder is attached before deserializing, so BinderTipiConsentiti
                ' decides which types are resolved from the stream.
                bf.Binder = New BinderTipiConsentiti
                Using fs As New IO.FileStream(filepath, IO.FileMode.Open, IO.FileAccess.Read)
                    If fs.Length > 0 Then
                        fs.Position = 0
                        ValoriMemorizzatiApplicazione = bf.Deserialize(fs)
                    End If
                End Using
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Only reports whether a network interface is up. It doesn't check that any remote host can be
    ''' reached. For that, ConfermaConnessionePing pings a host.
    ''' </summary>
    Private Function InternetOn() As Boolean
        Dim risposta As Boolean
        Try
            If System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                risposta = True
            Else
                risposta = False
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            risposta = False
        End Try
        Return risposta
    End Function

    Private Function ConfermaConnessionePing() As Boolean
        ' Nothing converts to False for a Boolean, so an unrecognised jurisdiction returns False
        ' without pinging.
        Dim risposta As Boolean = Nothing
        Try
            If ExchangeJurisdiction = "IT" Then
                ' Pings the identity host matching the current jurisdiction.
                risposta = My.Computer.Network.Ping("identitysso.betfair.it")
            ElseIf ExchangeJurisdiction = "ES" Then
                risposta = My.Computer.Network.Ping("identitysso.betfair.es")
            ElseIf ExchangeJurisdiction = "COM" Then
                risposta = My.Computer.Network.Ping("identitysso.betfair.com")
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            risposta = False
        End Try
        Return risposta
    End Function

    Private Sub Status_Account_MouseLeave(sender As Object, e As EventArgs) Handles Status_Account.MouseLeave
        ' Leaving the wallet icon restores the static image. In the dark theme this image is the
        ' colour-inverted black one.
        SuspendLayout()
        If GLOB_ISTEMASCURO Then
            Status_Account.Image = InvertImageColors(My.Resources.RisorseBT._24_wallet_black)
        Else
            Status_Account.Image = My.Resources.RisorseBT._24_wallet_black
        End If
        ResumeLayout()
    End Sub

    Private Sub Status_Account_MouseEnter(sender As Object, e As EventArgs) Handles Status_Account.MouseEnter
        SuspendLayout()
        If GLOB_ISTEMASCURO Then
            ' Hovering swaps in the animated image. The dark theme uses a separate white image
            ' instead of inverting.
            Status_Account.Image = My.Resources.RisorseBT._24_wallet_white_ani
        Else
            Status_Account.Image = My.Resources.RisorseBT._24_wallet_black_ani
        End If
        ResumeLayout()
    End Sub

    Private Sub TSBConfermaScomm_CheckedChanged(sender As Object, e As EventArgs) Handles TSBConfermaScomm.CheckedChanged
        ' Skipped while BTOptions is Nothing. Otherwise the checked state updates the trading
        ' option and is saved to the INI file as OrderConfirmation.
        If BTOptions IsNot Nothing Then
            BTOptions.Trading.CONFERMA_SCOMMESSA = TSBConfermaScomm.Checked
            scriviChiaveINIBool("General", "OrderConfirmation", BTOptions.Trading.CONFERMA_SCOMMESSA)
        End If
    End Sub
End Class
