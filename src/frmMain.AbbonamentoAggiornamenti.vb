' Handles the program's exchanges with the remote service rooted at URLBASE: subscription
' confirmation and renewal, trial and subscription tokens, a reachability test, error reports,
' update checks and news-bar messages, plus deletion of old setup executables. Each network method
' appends the AESD result for a template (decoded with API_KEY) or a page name to URLBASE, fills
' the placeholders with String.Format, then makes a blocking GET through a short-lived HttpClient
' with a 5 or 12 second timeout. Failures are caught inside each method, which then returns a
' neutral value ("", "-5" or 0) or simply hides the loading dialog. ExchangeJurisdiction picks
' endpoints and parameter layouts, MODOXTRADER picks between two product variants, and the
' m_NewsBar fields carry news state from one call to the next.
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports Newtonsoft.Json
Imports ScottPlot
Imports System.Net.Http
Imports System.Web
Imports System.IO
Imports System.Reflection

Imports System.Security.Cryptography
Imports System.Text
Imports VB = Microsoft.VisualBasic

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes leftover setup executables from GLOBAL_cartellafilescomuni; the file-name pattern
    ''' depends on MODOXTRADER, so only the current variant's installers are touched.
    ''' </summary>
    Private Sub VerificaFilesSetupObsoleti()
        Dim files As String()
        Try
            ' GetFiles matches the wildcard in the top folder only; a missing folder or a locked
            ' file throws, and the catch logs error 103 instead of stopping startup.
            files = Directory.GetFiles(GLOBAL_cartellafilescomuni, IIf(MODOXTRADER, "XTrader*.exe", "SyriRen*.exe"))
            For Each filename As String In files
                ' The existence check skips a file that disappeared between listing and deletion.
                If System.IO.File.Exists(filename) Then
                    System.IO.File.Delete(filename)
                End If
            Next
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            'e precedentemente avremmo dovuto cancellare dei file setup
            ScriviLogFile("Error", "BT ERROR 103: " & My.Resources.RisorseBT.Errore_Cancellazione_Files_Setup, "")
        End Try
    End Sub

    ''' <summary>
    ''' Tells the server which client, name, surname and country are in use, with istrial sent as
    ''' "1" or "0"; the reply is read but not used, and any failure, including the 12-second timeout
    ''' surfacing through .Result, is swallowed.
    ''' </summary>
    Private Sub BTConfirmSub(istrial As Boolean)
        Try
            ' For IT the names and country go into the template as plain text, in the order client
            ' id, BFnome, BFcognome, country, trial flag.
            If ExchangeJurisdiction = "IT" Then
                Dim myUri As String = URLBASE & AESD("KbsDm5tSiRDALkjwL0cFRp==tixtq25CKdzF18tUx7oiP3/F+b4kAhunIjajvQ1ymoD+20MfgrDdL2i04HdK3e4NnQzR9c5QlcHHRayi6kguxgYUjAE2ZcnKvRJYm/W4x2D=", API_KEY)
                'blinda contro iniezione di codice
                myUri = String.Format(myUri, vendorClientid, BFnome, BFcognome, BFAccountCountry, IIf(istrial, "1", "0"))
                'dichiara & inizializza l'oggetto cliente http
                Dim httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
                'carica dati
                Dim myRes As String = httpClient.GetStringAsync(myUri).Result
                httpClient.Dispose()
            ElseIf ExchangeJurisdiction = "COM" Then
                ' Names are turned into ASCII bytes, then Base64, then URL-encoded so "+", "/" and
                ' "=" survive in the query; for example "Ann" becomes bytes 65 110 110, then
                ' "QW5u", which UrlEncode leaves unchanged. Characters outside ASCII become "?"
                ' before encoding.
                Dim nm As String = HttpUtility.UrlEncode(Convert.ToBase64String(Encoding.ASCII.GetBytes(BFnome)))
                Dim cm As String = HttpUtility.UrlEncode(Convert.ToBase64String(Encoding.ASCII.GetBytes(BFcognome)))
                Dim co As String = HttpUtility.UrlEncode(Convert.ToBase64String(Encoding.ASCII.GetBytes(BFAccountCountry)))
                ' The COM template takes the trial flag before the country, unlike the IT one.
                Dim myUri As String = URLBASE & AESD("yydMRth8ts727a10zfZrSK==gpFjCPbaMSx1AwV2fO1a3rmdkm/Mr+geySyoqvHYBDoeGR+YYcjoZzztHWtessn85uaXPyxzwy51hbjdW8TWZV==", API_KEY)
                'blinda contro iniezione di codice
                myUri = String.Format(myUri, vendorClientid, nm, cm, IIf(istrial, "1", "0"), co)
                'dichiara & inizializza l'oggetto cliente http
                Dim httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
                'carica dati
                Dim myRes As String = httpClient.GetStringAsync(myUri).Result
                httpClient.Dispose()
            Else
                ' Other jurisdictions send the encoded names and trial flag but no country.
                Dim nm As String = HttpUtility.UrlEncode(Convert.ToBase64String(Encoding.ASCII.GetBytes(BFnome)))
                Dim cm As String = HttpUtility.UrlEncode(Convert.ToBase64String(Encoding.ASCII.GetBytes(BFcognome)))
                Dim myUri As String = URLBASE & AESD("5BQ6+k+z2e8l7Ro2TiWXYS==TDrP3q5Ibi+B487aINLWkbmbE10AMfUysJD8kEqpxLm0EfrNdfic8XorH0Hqcw58", API_KEY)
                'blinda contro iniezione di codice
                myUri = String.Format(myUri, vendorClientid, nm, cm, IIf(istrial, "1", "0"))
                'dichiara & inizializza l'oggetto cliente http
                Dim httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
                'carica dati
                Dim myRes As String = httpClient.GetStringAsync(myUri).Result
                httpClient.Dispose()
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the raw body of the jurisdiction's reach page, or "" if anything fails, so callers
    ''' can treat "" as no connection.
    ''' </summary>
    Private Function BTTestConnection() As String
        Try
            Dim myUri As String = ""
            ' A jurisdiction other than IT, ES or COM leaves myUri empty; the request then fails
            ' and the function returns "".
            If ExchangeJurisdiction = "IT" Then
                myUri = URLBASE & "reachit.php"
            ElseIf ExchangeJurisdiction = "ES" Then
                myUri = URLBASE & "reaches.php"
            ElseIf ExchangeJurisdiction = "COM" Then
                myUri = URLBASE & "reachint.php"
            End If
            Dim httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
            Dim myRes As String = httpClient.GetStringAsync(myUri).Result
            httpClient.Dispose()
            'result
            Return myRes
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reports errorcode together with ExchangeJurisdiction, BFUser and the Windows version string;
    ''' the reply is ignored and any failure is swallowed, so reporting an error never raises
    ''' another.
    ''' </summary>
    Private Sub BTErrorDebug(errorcode As String)
        Try
            Dim myUri As String = URLBASE & AESD("av/61COF8KGgFiRhMl6ZON==3kDOsCfTbfJNvxcEox3PVYNhr2ruYOXaCKm5EkDcps9YH16R9+RDMi6jlIgEFziYsLFel8255xx0dw660HyHLyogphD9lqmvi49Ga+PdMCqru8maDHpa+Li68987h85s", API_KEY)
            'blinda contro iniezione di codice
            myUri = String.Format(myUri, ExchangeJurisdiction, BFUser, errorcode, Environment.OSVersion.VersionString)
            'dichiara & inizializza l'oggetto cliente http
            Dim httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
            'carica dati
            Dim myRes As String = httpClient.GetStringAsync(myUri).Result
            httpClient.Dispose()
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Asks the server for a trial token for BFUser, with the email and promo code. It returns "-2"
    ''' for an unknown user, "1" for an expired trial, "-5" for any other unusable reply or failure,
    ''' or the 14-character token itself.
    ''' </summary>
    Private Function BTGetTrialToken(useremail As String, promocode As String) As String
        'BT 1512 - CRIPTING
        Try
            'secondo step, chiede il token trial se: non trova un token nel server BT, ma ne trova uno su file licenza
            Dim myUri As String = URLBASE & AESD("8pXUPYhrDbXxuUN2SR8FTU==PSqwh9OcD/DJpeblMVXbqMeovaX3lN1ddkCjZ/pXfsqZik62MGxIA9ZlZldskv6gVfkl699s8phXlnoOlQcUNA3+3Ju6Udh6ardC/dHnRpk=", API_KEY)
            myUri = String.Format(myUri, vendorClientid, BFUser, useremail, promocode)
            'dichiara & inizializza l'oggetto cliente http
            Dim httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
            'carica dati
            Dim myRes As String = httpClient.GetStringAsync(myUri).Result
            httpClient.Dispose()
            ' The "-2" and "1" checks must come before the length test; both replies are shorter
            ' than 14 characters and would otherwise be reported as "-5".
            If myRes = "-2" Then
                'Betfair username non trovato su SyriRen
                Return "-2"
            ElseIf myRes = "1" Then
                'Errore trial scaduto, il token è ancora valido, ma lo si cancella da file e non puo' più essere usato il trial
                Return "1"
            ElseIf myRes.Length <> 14 Then
                'errore server, non torna alcun token
                Return "-5"
            Else
                'inserisce in file chiave - token pc
                Return myRes
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            ' A timeout or network error also yields "-5", so callers see the same code for a
            ' server error and for no connection.
            Return "-5"
        End Try
    End Function

    ''' <summary>
    ''' Exchanges an existing bttoken and email for a subscription token; only a 14-character reply
    ''' counts as a token, and anything else, including failures, returns "".
    ''' </summary>
    Private Function BTGetAbbToken(bttoken As String, email As String) As String
        Try
            Dim myUri As String = URLBASE & AESD("PlizBCUUVRNjdx8J2UUmYe==NTT3aIixOtz+BSyIOfFq9bVrUVX9tULXrD/ysv/FE87MSPlAQxRqMDXN15WIzZYWh1eLgD9rfdYls+x7CiPtBrMjGTVwYztgnOkvCLSzM0o=", API_KEY)
            myUri = String.Format(myUri, vendorClientid, BFUser, bttoken, email)
            'dichiara & inizializza l'oggetto cliente http
            Dim httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
            'carica dati
            Dim myRes As String = httpClient.GetStringAsync(myUri).Result
            httpClient.Dispose()
            ' For example, a reply of "0" has length 1 and gives "", while a 14-character reply is
            ' returned unchanged.
            If myRes.Length <> 14 Then
                'errore server, non torna alcun token
                Return ""
            Else
                Return myRes
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Shows frmRegistrazione modally to collect a registration code, then sends it to the server
    ''' with BFUser and the names. damenu shows the data-loss warning and sends "4" instead of "3".
    ''' premutocancel is set True only when the dialog is not closed with OK. The result is the
    ''' server reply as an Int32, or 0 on cancel, an empty reply or failure.
    ''' </summary>
    Private Function BTRenewSub(ByRef premutocancel As Boolean, damenu As Boolean) As Int32
        Try
            Dim mydeposit As New frmRegistrazione
            mydeposit.lbldisclaimer.Visible = damenu    'mostra l'avviso perdita dati
            mydeposit.picwarning.Visible = damenu       'mostra l'avviso perdita dati
            ' txtRegCode is read after ShowDialog returns but before Close, while the form's
            ' controls are still available.
            If mydeposit.ShowDialog = DialogResult.OK Then
                ' Set before the request, so a later network failure still reports that the user
                ' did not cancel.
                premutocancel = False
                Dim myUri As String = URLBASE & AESD("x2MykVC+io1U4QTAjZMv5x==imrd6db0m9W9/B8DthjUPJIKmyFwBsm8+egpPUjNioM0Y/IauxCVMrFZQ1VsFFbikhRoJXKbGT3jJfqfmB/Mz15N0Ocr0+f9vPs+tdamhQcMjE8pR6bJrLGqalEp5+1X", API_KEY)
                'blinda contro iniezione di codice
                myUri = String.Format(myUri, vendorClientid, BFUser, mydeposit.txtRegCode.Text, IIf(damenu, "4", "3"), BFnome, BFcognome)
                'dichiara & inizializza l'oggetto cliente http
                Dim httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(12)}
                'carica dati
                Dim myRes As String = httpClient.GetStringAsync(myUri).Result
                httpClient.Dispose()
                ' In VB string comparison, Nothing and "" are equal, so a missing or empty reply
                ' gives 0 here.
                If myRes = Nothing Then
                    mydeposit.Close()
                    mydeposit = Nothing
                    Return 0
                ElseIf myRes = "" Then
                    mydeposit.Close()
                    Return 0
                Else
                    'eseguo query
                    mydeposit.Close()
                    mydeposit = Nothing
                    ' The reply text is converted to Int32 on return; for example "12" gives 12,
                    ' while non-numeric text throws and the catch returns 0.
                    Return myRes
                End If
            Else
                premutocancel = True
                mydeposit.Close()
                mydeposit = Nothing
                Return 0
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Shows the update search message on the loading dialog, then asks the server whether a newer
    ''' version exists for this version and jurisdiction. It may open frmUpdate, end the
    ''' application, or open a release page. Every path that does not end the application, except a
    ''' skipped non-urgent update, hides frmdialog so startup can go on.
    ''' </summary>
    Private Sub BTXTCheckForUpdates(ByRef frmdialog As frmLoading)
        Try
            With frmdialog
                .lblmessage.Text = My.Resources.RisorseBT.Ricerca_Aggiornamenti
                .lblmessage.Invalidate()
                .restartsecond()
                ' Pumps Windows messages until the dialog's onesecond flag is set, so the message
                ' is drawn and the form stays responsive meanwhile.
                Do
                    Application.DoEvents()
                Loop While Not .onesecond
            End With
            ' Each variant has its own template; both are filled with the same five values.
            Dim myUri As String = If(MODOXTRADER, "rzSxaN5badkacaHFgp9fzQ==RRAvB/XZ2O/2dnfd2cf6immJL1Yk8QXcwa613Wa1du9kEhkXH19aErN6zUdjunltPH4ZxgkQplHlyFFBkEmaO+1kPkjZ66nbOemdbVw3xUoHSD0ZuumH1/rA9leIm7Rq", "RobpJdgwzGW+b0SwyTVPAg==wK5WPVjnPiAsAAz80gfknjscqYo/pGYGy5uUPLpLHpPNC3OhWD6S/m0X9zcKEg4X414lHsfk5aLmWw50PiFz7I9fZlZe6gVHU3G51e8tzl0pkFtTrDZh0SJ0MlfBf88O")
            myUri = URLBASE & AESD(myUri, API_KEY)
            myUri = String.Format(myUri, My.Application.Info.Version.Major.ToString, My.Application.Info.Version.Minor.ToString, My.Application.Info.Version.Build.ToString, My.Application.Info.Version.Revision.ToString, ExchangeJurisdiction)
            If myUri.Length = 0 Then Exit Sub
            Dim mylicenseresponse As String
            ' Create an HttpClient instance
            Dim myClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(5)}
            ' Make a GET request to the API endpoint
            mylicenseresponse = myClient.GetStringAsync(myUri).Result
            myClient.Dispose()
            ' effettua lo split per dateParts
            If mylicenseresponse.Length > 0 Then
                ' A usable reply contains "#" and is not an HTTP error page; anything else just
                ' hides the dialog, and the program carries on offline.
                If InStr(mylicenseresponse, "#") > 0 AndAlso InStr(mylicenseresponse, "404 Not Found") = 0 Then
                    'scompone la stringa: $row['ultimaversione']. '#'. $row['percorsorelativo']. '#'. $row['nomefile']. '#'. $row['notearelease']. '#'. $row['urlpagina'];
                    Dim mydataParts() As String = Split(mylicenseresponse, "#")
                    ' At least five fields are needed: version, relative path, file name, release
                    ' notes and page URL, so "a#b#c#d#e" has UBound 4 and passes. An optional
                    ' sixth field of "1" marks the update as skippable.
                    If UBound(mydataParts) >= 4 Then
                        ' A version field that is empty or 20 characters or longer skips the
                        ' update dialog and goes straight to the release-page check.
                        If mydataParts(0).Length > 0 And mydataParts(0).Length < 20 Then
                            'esce
                            frmdialog.Hide()
                            Dim f As New frmUpdate
                            ' A sixth field of "1" relabels the cancel button so the user can skip
                            ' this update.
                            If UBound(mydataParts) = 5 Then
                                If mydataParts(5) = "1" Then
                                    'aggiornamento non urgente
                                    f.BtnAnnulla.Text = My.Resources.RisorseBT.Aggiornamento_Skip
                                End If
                            End If
                            f.lblveratt.Text = My.Resources.RisorseBT.Versione_attuale & ": " & My.Application.Info.Version.ToString  'versione attuale
                            f.lblvernuova.Text = My.Resources.RisorseBT.Versione_disponibile & ": " & mydataParts(0)  'versione disponibile
                            ' frmUpdate receives the relative path and file name through these
                            ' fields, so they must be set before ShowDialog.
                            f.percorsorelativo = mydataParts(1)
                            f.nomefile = mydataParts(2)
                            If Len(mydataParts(3)) > 0 Then f.CaricaNoteRelease(mydataParts(3))
                            f.ShowDialog()
                            f.Close()
                            f.Dispose()
                            f = Nothing
                            ' Once frmUpdate closes, End stops the whole application unless the
                            ' sixth field is "1". A reply with only five fields therefore forces
                            ' the update.
                            If UBound(mydataParts) = 5 Then
                                If mydataParts(5) <> "1" Then
                                    End
                                End If
                            Else
                                End
                            End If
                        End If
                        'lancia indicazione su url della release
                        If Len(mydataParts(4)) > 0 AndAlso mydataParts(4).StartsWith("http") Then
                            ' The release page opens only when the fifth field starts with "http".
                            ' It is passed to explorer.exe as an argument through the shell, and
                            ' is reached only after a skipped update or an out-of-range version
                            ' field.
                            Dim psi As New ProcessStartInfo With {
                                .UseShellExecute = True,
                                .FileName = "explorer.exe",
                                .Arguments = mydataParts(4)
                            }
                            Process.Start(psi)
                        End If
                    End If
                Else
                    'proceed and stay offline
                    frmdialog.Hide()
                End If
            Else
                frmdialog.Hide()
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            ' Any failure, such as the 5-second timeout, hides the loading dialog so startup is
            ' not blocked.
            frmdialog.Hide()
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the current news item and shows it in ToolStripNews. The reply must have exactly
    ''' five "#"-separated fields: bar text, button text, link target, display seconds and item id.
    ''' On any failure the menu stays without news.
    ''' </summary>
    Private Sub BTXTCheckForNews()
        Try
            Dim myUri As String = If(MODOXTRADER, "d46WZAYCen61HVsByxYtkA==G4LgnjOA7NV1R2KXj3/iFs1nxQQ3UYog0s7+Q8n6hKJdVW8Gl9mTAB34vs72HBMEv84SNPSDhVfIdWxwnVi7DqEuGmTxzul1habedg4Db3M=", "tJm2BB/q7mSty0I9nODGGA==idNWbceM+CTj4UUgwh/Fb07YqhEZgftnyzi+5kOh5ifvz2kXhI0361N9NDF5OTiwOQfvwWaZ7S8du/DNkQjoNxojDtvKRRf6dvqdhewcNv0=")
            myUri = URLBASE & AESD(myUri, API_KEY)
            myUri = String.Format(myUri, My.Application.Info.Version.Major.ToString, My.Application.Info.Version.Minor.ToString, My.Application.Info.Version.Build.ToString, My.Application.Info.Version.Revision.ToString, ExchangeJurisdiction)
            If myUri = "" Then Exit Sub
            ' Create an HttpClient instance
            Dim myClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(5)}
            ' Make a GET request to the API endpoint
            Dim myResponse As String = myClient.GetStringAsync(myUri).Result
            myClient.Dispose()
            If myResponse.Length > 0 Then
                'cerca messaggio
                If InStr(myResponse, "#") > 0 AndAlso InStr(myResponse, "404 Not Found") = 0 Then
                    'scompone la stringa: $descrizioneinbarra '#' $descrizioneinbottone: '#'. $linktarget. '#'. $visibilitasecondi. '#'. $indiceredazionale;
                    Dim myDataParts() As String = Split(myResponse, "#")
                    If UBound(myDataParts) = 4 Then
                        If myDataParts(0).Length > 0 Then
                            ' Texts and the link target in Tag are refreshed on every valid reply,
                            ' even when the id has not changed.
                            TSL_Notizia.Text = myDataParts(0)
                            TSB_Notizia.Text = myDataParts(1)
                            TSB_Notizia.Tag = myDataParts(2)
                            ' The id is converted from text implicitly; a non-numeric value throws
                            ' and leaves the earlier news state as it was.
                            Dim lastID As Int64 = myDataParts(4)
                            ' Only a new id resets the display time and reopens the bar, so
                            ' polling the same item again does not restart its countdown.
                            If lastID <> m_NewsBarLastID Then
                                'definisce il timeout globale
                                m_NewsBarSeconds = BTCint(myDataParts(3))
                                ' A zero seconds field (for example "0") falls back to showing the
                                ' bar for 15 seconds.
                                If m_NewsBarSeconds = 0 Then
                                    m_NewsBarSeconds = 15
                                End If
                                'mostra la toolstrip messaggio
                                ToolStripNews.Visible = True
                                ' Calling the resize handler re-lays out the form now that the
                                ' toolstrip takes space; the activation time stored next is where
                                ' the display countdown starts.
                                Me.frmMain_Resize(Me, EventArgs.Empty)
                                'avvia il conteggio del tempo
                                m_NewsBarActivationDate = Now
                            End If
                            ' The id is stored every time, so the next call compares against the
                            ' latest item received.
                            m_NewsBarLastID = lastID
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'menu senza news
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


End Class
