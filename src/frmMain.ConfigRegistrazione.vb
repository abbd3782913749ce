Imports System.Threading
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Navigation
Imports Betfair.ESAClient.Protocol

Imports System.Threading.Timer
Imports System.Net.Http

Imports Microsoft.VisualBasic.ApplicationServices
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.Logging
Imports System.Text
Imports System.Security.Cryptography
Imports System.Reflection

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Procedure Gestione XTrader"
    ''' <summary>
    ''' IMPOSTAZIONE DELLE OPZIONI PRE-FORM, LINGUA E SCELTA PALLINO A COLORI
    ''' </summary>
    Private Sub ConfigLeggiPreForm()
        ' Every step below runs inside one Try, so a failure part way through (for example a
        ' non-numeric INI value at the log or window-state steps) skips all the later steps and
        ' leaves those options at whatever SetOpzioni gives them.
        Try

            'PALLINO A COLORI
            BTOptions = New SetOpzioni
            ' The reminder shows only when the key parses to 0; a missing key yields "0" and so
            ' shows it, while a stored "1" hides it.
            BTOptions.Generale.ShowLicenseReminder = (BTCint(leggiChiaveINI("General", "NoLicenseReminder", "0")) = 0)

            'Gestione lingua
            If ExchangeJurisdiction = "IT" Then
                ' IT and ES fix the language without asking; the matching culture itself is
                ' applied later by SetLanguage.
                BTOptions.Generale.language = "it"
            ElseIf ExchangeJurisdiction = "ES" Then
                BTOptions.Generale.language = "es"
                ' ES also sets the UI culture right away, before SetLanguage runs below.
                Threading.Thread.CurrentThread.CurrentUICulture = CType(Globalization.CultureInfo.GetCultureInfo("es", False).Clone, System.Globalization.CultureInfo)
            Else
                ' Other jurisdictions use the stored choice; an empty value means no language has
                ' been chosen yet, which triggers the chooser dialog.
                BTOptions.Generale.language = leggiChiaveINI("General", "Language", "")
                If BTOptions.Generale.language = "" Then
                    ' The UI culture is set to English first so the chooser dialog's own resource
                    ' strings load in English before any language exists.
                    Threading.Thread.CurrentThread.CurrentUICulture = CType(Globalization.CultureInfo.GetCultureInfo("en", False).Clone, System.Globalization.CultureInfo)
                    Dim scha As New frmBTMsgBox
                    scha.ComboBox1.Items.Add(My.Resources.RisorseBT.Lingua_Inglese)
                    scha.ComboBox1.Items.Add(My.Resources.RisorseBT.Lingua_Italiano)
                    scha.ComboBox1.Items.Add(My.Resources.RisorseBT.Lingua_Spagnolo)
                    ' Item order is fixed: index 0 English, 1 Italian, 2 Spanish, and the checks
                    ' below map those same indexes back to "en", "it" and "es".
                    scha.ComboBox1.SelectedIndex = 0
                    scha.Label1.Text = String.Format(My.Resources.RisorseBT.Selezionare_Lingua, GLOB_APPNAME)
                    scha.ComboBox1.Visible = True
                    scha.ResizeToText()
                    scha.BtnAnnulla.Visible = True
                    scha.ShowDialog()
                    ' Only OK keeps the choice; any other answer ends the program here with End,
                    ' so SetLanguage and the later steps never run.
                    If scha.risposta = MsgBoxResult.Ok Then
                        If scha.ComboBox1.SelectedIndex = 0 Then
                            BTOptions.Generale.language = "en"
                        ElseIf scha.ComboBox1.SelectedIndex = 1 Then
                            BTOptions.Generale.language = "it"
                        ElseIf scha.ComboBox1.SelectedIndex = 2 Then
                            BTOptions.Generale.language = "es"
                        End If
                        ' Saving the code means the chooser is skipped on the next start, because
                        ' the key will no longer read empty.
                        scriviChiaveINI("General", "Language", BTOptions.Generale.language)
                    Else
                        End
                    End If
                    scha.Close()
                End If
            End If

            ' SetLanguage must follow the block above, because for COM it picks the culture from
            ' BTOptions.Generale.language set there.
            SetLanguage()

            With BTOptions.Log
                ' CBool accepts "0", "1", "True" or "False"; any other text throws and ends this
                ' method at the Catch.
                .LogAttivo = CBool(leggiChiaveINI("General", "Log", "0"))
                .DeleteLog = CBool(leggiChiaveINI("General", "DeleteLog", "0"))
                ' A missing key gives 30 days.
                .DeleteLogDays = BTCint(leggiChiaveINI("General", "DeleteLogDays", "30"))
            End With

            'PALLINO A COLORI
            If leggiChiaveINI("Colors", "ColorTheme", "0") = 1.ToString Then
                BTOptions.Colori.SchemaColori = clOPT_Colors.TipiSchemaColori.Scuro
                temaSelezionato = temaScuro
                GLOB_ISTEMASCURO = True
            Else
                BTOptions.Colori.SchemaColori = clOPT_Colors.TipiSchemaColori.Classico
                temaSelezionato = temaStandard
                GLOB_ISTEMASCURO = False
            End If

            ' The stored integer is cast to FormWindowState (0 Normal, 1 Minimized, 2 Maximized);
            ' a stored "1" becomes Normal, so the main window never opens minimized.
            Dim gg As Windows.Forms.FormWindowState = CType(CInt(leggiChiaveINI("UI", "MainWindowState", "0")), FormWindowState)
            If gg = FormWindowState.Minimized Then
                gg = FormWindowState.Normal
            End If
            Me.WindowState = gg

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

#End Region

#Region "Output Strategie"

    Private Sub OutputStrategieToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutputStrategieToolStripMenuItem.Click
        Try
            ' One instance is created on first use and reused on every later click.
            If GLOB_Output Is Nothing Then GLOB_Output = New frmOutput
            GLOB_Output.Show()
            GLOB_Output.BringToFront()
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

#End Region

#Region "Pulsante Statusbar"

    'VISUALIZZA FINESTRA ORDINI
    Private Sub Status_Account2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Status_Account2.Click
        ApriFinestraOrdini(True)
    End Sub

#End Region

#Region "SALVATAGGIO DELLA POSIZIONE DELLE FINESTRE SUI SCHERMI"

    Private Sub frmMain_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' The events list gets its extra redraw only if that window has already been created.
        If GLOB_frmeventi IsNot Nothing Then
            With GLOB_frmeventi
                forzaRidisegnoOltreHeader(.lvEventi)
            End With
        End If
    End Sub

#End Region

#Region "Disabilita tutti i suoni"

    ''' <summary>
    ''' The menu item's Checked state becomes the global flag, and the status icon is chosen from
    ''' it, with colours inverted under the dark theme.
    ''' </summary>
    Private Sub DisabilitaTuttiISuoniTSMI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisabilitaTuttiISuoniTSMI.Click
        Try
            LASTACTIVITYTIME = Now
            GLOB_DisabilitaSuoni = DisabilitaTuttiISuoniTSMI.Checked
            If GLOB_DisabilitaSuoni Then
                If GLOB_ISTEMASCURO Then
                    TSSL_Sounds.Image = InvertImageColors(My.Resources.RisorseBT._16_sounds_off)
                Else
                    TSSL_Sounds.Image = My.Resources.RisorseBT._16_sounds_off
                End If
            Else
                If GLOB_ISTEMASCURO Then
                    TSSL_Sounds.Image = InvertImageColors(My.Resources.RisorseBT._16_sounds_on)
                Else
                    TSSL_Sounds.Image = My.Resources.RisorseBT._16_sounds_on
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSSL_Sounds_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSSL_Sounds.Click
        Try
            LASTACTIVITYTIME = Now
            ' The status icon toggles the flag itself and copies it into the menu check so both
            ' controls agree. Setting Checked raises no Click, so the menu handler does not run
            ' and undo the toggle.
            GLOB_DisabilitaSuoni = Not GLOB_DisabilitaSuoni
            DisabilitaTuttiISuoniTSMI.Checked = GLOB_DisabilitaSuoni
            If GLOB_DisabilitaSuoni Then
                If GLOB_ISTEMASCURO Then
                    TSSL_Sounds.Image = InvertImageColors(My.Resources.RisorseBT._16_sounds_off)
                Else
                    TSSL_Sounds.Image = My.Resources.RisorseBT._16_sounds_off
                End If
            Else
                If GLOB_ISTEMASCURO Then
                    TSSL_Sounds.Image = InvertImageColors(My.Resources.RisorseBT._16_sounds_on)
                Else
                    TSSL_Sounds.Image = My.Resources.RisorseBT._16_sounds_on
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

#End Region

#Region "Eventi RIS"

    ''' <summary>
    ''' When results are available the status icon and tooltip are shown; RisultatiAssemti below
    ''' clears them again.
    ''' </summary>
    Private Sub MainRicevitoreRIS_RisultatiPresenti(ByRef sender As Object) Handles MainRicevitoreRIS.RisultatiPresenti
        Try
            If GLOB_ISTEMASCURO = True Then
                TSStatoDati.Image = InvertImageColors(My.Resources.RisorseBT._16_score)
            Else
                TSStatoDati.Image = My.Resources.RisorseBT._16_score
            End If
            TSStatoDati.ToolTipText = My.Resources.RisorseBT.Risultati_disponibili
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub MainRicevitoreRIS_RisultatiAssemti(ByRef sender As Object) Handles MainRicevitoreRIS.RisultatiAssemti
        TSStatoDati.Image = Nothing
        TSStatoDati.ToolTipText = ""
    End Sub

    Private Sub MainRicevitoreRIS_VariazioneTerminate(ByRef sender As Object) Handles MainRicevitoreRIS.VariazioneTerminate
        ' Processing of terminated items is handed to BTRIS_ProcessaTerminate on each
        ' VariazioneTerminate event.
        BTRIS_ProcessaTerminate()
    End Sub

#End Region

#Region "Form Segnali"

    Private Sub SegnaliMenuTSMI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SegnaliMenuTSMI.Click
        Try
            ' Created once and reused; under the dark theme its list also gets the extra redraw
            ' beyond the header.
            If GLOB_frmSegnaliLista Is Nothing Then GLOB_frmSegnaliLista = New frmSegnaliLista
            GLOB_frmSegnaliLista.Show()
            GLOB_frmSegnaliLista.BringToFront()
            'PALLINO A COLORI
            If GLOB_ISTEMASCURO Then
                With GLOB_frmSegnaliLista
                    forzaRidisegnoOltreHeader(.lvSegnali)
                End With
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

#End Region

#Region "EVENTO FORM CLOSED"

    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            'PALLINO A COLORI deallocazione risorse
            temaScuro.disposeGraphicResourses()
            temaStandard.disposeGraphicResourses()
            ' Brushes at indexes 1 through 45 are disposed; an exception on one stops the loop, so
            ' the brushes after it stay undisposed.
            For f As Integer = 1 To 45
                brushesSelezioni(f).Dispose()
            Next
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

#End Region

#Region "REGISTRAZIONE"

    ''' <summary>
    ''' Returns the trimmed text on OK. On cancel it sets premutocancel to True and returns ""; the
    ''' flag is never set back to False, so the caller must pass it in as False. An exception
    ''' returns "" without touching the flag.
    ''' </summary>
    Private Function ShowApiKeyForm(ByRef premutocancel As Boolean) As String
        Dim vrit As String
        Try
            Dim scha As New frmRegistrazione
            ' The stored value is read straight from the INI file; an empty value means nothing
            ' has been saved, and the box starts blank.
            Dim appo As String = INIWrapper.GetINIValue(GLOBAL_cartellafilescomuni & GLOBAL_nomefileini, "BetFair", "ApiKey")
            If appo.Length > 0 Then
                scha.txtRegCode.Text = AESD(appo, "ENCRYPTION_KEY_PLACEHOLDER")
            Else
                scha.txtRegCode.Text = ""
            End If
            ' The window title, placeholder and label text all come from AESD decrypting fixed
            ' strings with API_KEY.
            scha.Text = AESD("OtVyHLhk7XPwYZwNmZiEWt==Bbvc0gPeNhAICg9IKO9XQKOEFezPUudO3YTC2XC9N4vVe0heDu7xhGnvHd8whPJR", API_KEY)
            scha.txtRegCode.PlaceholderText = AESD("T8hZ4D6JaMa3qv626OKjYb==uZJ5PeYiw9xOy5xgblkvU72FGvIvfWh09nc4MAgUwMdjcATQpjqChg8BWxzzJRfI", API_KEY)
            scha.Label1.Text = AESD("tk3kPpXgsnjhI8BMiklPmA==Hffsv2ebjJX//utONo6Rgcnx4ZkjlGS5mqSO35Itcxg/LKh32cK8i/9LHvubn7vp", API_KEY)
            scha.lbldisclaimer.Visible = False
            If scha.ShowDialog(Me) = DialogResult.OK Then
                vrit = scha.txtRegCode.Text.Trim
            Else
                premutocancel = True
                vrit = ""
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            vrit = ""
        End Try
        Return vrit
    End Function

    Private Sub DatiLicenzaXTTSMI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatiLicenzaXTTSMI.Click
        Try
            Dim premutocancel As Boolean
            ' ApiKey is assigned before the cancel check, so a cancelled dialog still sets ApiKey
            ' to ""; only the INI write is skipped.
            ApiKey = ShowApiKeyForm(premutocancel)
            If premutocancel Then Exit Sub
            ' The key is stored encrypted with AESE, and ShowApiKeyForm reads it back with AESD
            ' using the same passphrase, so the two must match.
            scriviChiaveINI("BetFair", "ApiKey", AESE(ApiKey, "ENCRYPTION_KEY_PLACEHOLDER"))

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a status of 2 or 3; every other outcome returns False with errore set.
    ''' m_xtLastChk records the attempt time even when the check fails.
    ''' </summary>
    Private Function getXT(ByRef errore As String) As Boolean
        Try
            m_xtLastChk = Now
            Dim httpClient As New HttpClient
            ' After 12 seconds the request is abandoned; the resulting exception surfaces through
            ' Result below and lands in the Catch.
            httpClient.Timeout = TimeSpan.FromSeconds(12)
            Dim res As String
            Using client As HttpClient = httpClient
                Dim uri As String = AESD("DpIC19i/LMLRgjVqBImgSY==0CebH/d0aQo6l5f93GO7ZTphX8ceGrBcHu/vW/qcrNSBZGcBeGobDrU1+VAefBDfD3BuWbpIR4Zj5JQnqzqnylzQ/wxGMgsFuAjyysk010J=", API_KEY)
                ' Each of the two values is turned into ASCII bytes, then Base64, then
                ' URL-encoded, and fills {0} and {1} of the decrypted format string. For example
                ' "ab" becomes "YWI=" and then "YWI%3d".
                uri = String.Format(uri, System.Web.HttpUtility.UrlEncode(Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(AESD("s4BO4m0AGxFpVP1Imni7UL==GiHCPUBqG9H6cRn94qhZtb==", API_KEY)))), System.Web.HttpUtility.UrlEncode(Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(ApiKey))))
                ' Result blocks the calling thread until the reply arrives or the timeout fires.
                res = client.GetStringAsync(uri).Result
                client.Dispose()
            End Using
            If res = Nothing Then
                errore = AESD("Dea3Xy6YrGWhn3Q9lYd/qz==P+trMDMKn1USmB1pSB5760ZS5lqconyLL6AdfjwhpLo4YuTrnSlRPoz6HdzgGL7HmogDVlMEQudbD4eXncWmMx==", API_KEY)
                Return False
            End If
            If res = "" Then
                errore = AESD("+pfNA9hHDyJIDU+NBKZ3IH==NOOkbtrV0FAf+XECJMkVrthnatFOFc9EbU4v+ejLT3vYPTHjj20XebHU/c5OtmZdAh7CUqQ2C1woG8Zwvh5jnN==", API_KEY)
                Return False
            End If
            'se la licenza e' stata scaduta si ritorna lo stato impostato in BTRES (1) o in JSON (2 e 3)
            Dim tmp As Integer
            ' A reply with a comma that is not an HTML page is read as "status,expiry": status 2
            ' sets XTExpiryMode to 1, status 3 sets it to 2, and the second field goes through
            ' CDate into XTExpiry. A date CDate cannot parse throws and ends in the Catch.
            If res.Contains(",") AndAlso res.Contains("<!DOCTYPE html>") = False Then
                Dim appas() As String = res.Split(",")
                tmp = BTCint(appas(0))
                If tmp = 2 Then
                    XTExpiryMode = 1
                ElseIf tmp = 3 Then
                    XTExpiryMode = 2
                End If
                XTExpiry = CDate(appas(1))
            ElseIf IsNumeric(res) = True Then
                tmp = BTCint(res)
            Else
                errore = AESD("qejR1pwzaKYl7OPQl+8QeD==8zaoecCE3JgbimKglM9LXeU9DSjth/SfJuGbYQkmm/wIbjdYQ3ugrvSnGXTrwxR+g7nMO1dRSI44+NdD6f2h2Z==", API_KEY)
                Return False
            End If
            If tmp = 2 Or tmp = 3 Then Return True
            If tmp = 1 Then
                ' Status 1 returns the literal marker "R" in errore instead of a message text.
                errore = "R"
                Return False
            ElseIf tmp = 6 Then
                errore = AESD("ls2a7Q9bcp/d57dmGmV/dX==8nx/gjp2ojfnXxGcZBdXAxQpxBveFULFx25NnAi2WIRyuELwD5gG7swsO4MddUa4a6QF4I4KkhDKSp/QPQt4iG==", API_KEY)
                Return False
            Else
                errore = AESD("rkNvl8scQkclEJOM0WgP0U==BdAqKOpy0N6jv5rDtc/6jJzBmGYtXMNAORnoNaNMqMaoBsNLSjnzsU/+Gllthtr8GaKfQgVeph+CFPC7WpfRaT==", API_KEY)
                Return False
            End If
        Catch ex As Exception
            errore = AESD("j+cQ1Sv7mTZ3tHQu7FoTEn==QlOyw36Wyq2lz04M/LSB+FzYCywoa1ssQUwWCPGuB6bha8c71cjD661teJEAsW4sBfnDbTGtVsleR3FLJa3J2H==", API_KEY)
            Return False
        End Try
    End Function

    Private Sub TSB_CancNonAbbSel_Click(sender As Object, e As EventArgs) Handles TSB_CancNonAbbSel.Click
        ' The Checked state is saved at once under General/DelUnmatchedBets, so the choice
        ' survives a restart.
        BTOptions.Trading.CANCELLA_NONABB_SELEZIONE = TSB_CancNonAbbSel.Checked
        scriviChiaveINIBool("General", "DelUnmatchedBets", BTOptions.Trading.CANCELLA_NONABB_SELEZIONE)
    End Sub

    Public Sub InvocaFormWatchList()
        Try
            ' The form is built once around MainRicevitoreRIS, and RicreaMercatiWL runs only at
            ' that creation; later calls just show the existing window and bring it to the front.
            If GLOB_frmwatchlist Is Nothing Then
                GLOB_frmwatchlist = New frmWatchList(MainRicevitoreRIS)
                GLOB_frmwatchlist.RicreaMercatiWL()
            End If
            GLOB_frmwatchlist.Show()
            GLOB_frmwatchlist.BringToFront()
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            ' Unlike the other handlers here, a failure is passed to LogError along with the
            ' current method.
            LogError(ex, metodo)
        End Try
    End Sub

#End Region

End Class
