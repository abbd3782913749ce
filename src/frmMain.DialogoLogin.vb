' Partial frmMain code for the market-window menu, the session keep-alive timer, the About and
' bets menu items, and the two login dialogs. Market windows are matched to their menu entries
' through the item's Tag, which holds the market id compared against each open frmMercato. The
' login paths share the INI keys for a remembered username and the fields BFUser, sessToken and
' IDENTITYSSO, which BFSessionLogin uses after the dialog closes. Most handlers swallow
' exceptions, so failures leave state as it was at the point of the throw.
Imports System.Net.WebRequestMethods
Imports SyriRen.ModApiRequest
Imports SyriRen.ModApiPayloads
Imports SyriRen.ModApiResult
Imports System.IO.Compression
Imports System.Drawing.Drawing2D
Imports ScottPlot
Imports ScottPlot.WinForms
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices
Imports Betfair.ESASwagger.Model
Imports SyriRen.ModApiMarketData
Imports BetfairPlayerControl
Imports SyriRen.ModInterfacciaWs
Imports System.Runtime.InteropServices
Imports System.Net.NetworkInformation
Imports Newtonsoft.Json

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

#Region "Finestra Mercati"

    ''' <summary>
    ''' Removes the menu entry whose Tag equals mktid, detaching its click handler first so the
    ''' removed item no longer holds a reference to this form.
    ''' </summary>
    Public Sub EliminaMenuFMercato(mktid As String)
        Try
            For Each toolitem As ToolStripItem In MercatiToolStripMenuItem.DropDownItems
                If toolitem.Tag = mktid Then
                    RemoveHandler toolitem.Click, AddressOf mnumercato_click
                    ' Exit For right after removing is required: continuing to enumerate a
                    ' collection that was just changed would throw, and only one entry per market
                    ' is expected.
                    MercatiToolStripMenuItem.DropDownItems.Remove(toolitem)
                    Exit For
                End If
            Next
            ' The extra item is shown only when more than four entries exist, for example five
            ' entries after an add gives True and four after this removal gives False.
            ToolStripMenuItem10.Visible = (MercatiToolStripMenuItem.DropDownItems.Count > 4)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnumercato_click(sender As Object, e As EventArgs)
        Try
            Dim myForm As frmMercato
            ' Brings forward the first open market window whose id equals the clicked item's Tag;
            ' if none matches, nothing happens.
            For Each myForm In Application.OpenForms.OfType(Of frmMercato)()
                If myForm.FRMMKT_idMercato = sender.tag Then
                    myForm.Show()
                    myForm.Activate()
                    myForm.BringToFront()
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Timer"

    ''' <summary>
    ''' Sends a keep-alive only while the session is valid and adapts the timer: on failure it
    ''' retries after 10 seconds, on success it waits 900000 ms (15 minutes).
    ''' </summary>
    Private Sub tmrKeepAlive_Tick(sender As Object, e As EventArgs) Handles tmrKeepAlive.Tick
        Try
            If ValidSession() Then
                Dim betfairerror As String = ""
                If Not KeepAlive(betfairerror) Then
                    If BTOptions.Log.LogAttivo Then ScriviLogFile("Error", "ERROR " & (104).ToString() & ": " & betfairerror, "")
                    tmrKeepAlive.Interval = 10 * 1000
                Else
                    tmrKeepAlive.Interval = 60000 * 15
                End If
            Else
                ' On an invalid session the interval is left as it was, so the check repeats at
                ' the last rate.
                If BTOptions.Log.LogAttivo Then ScriviLogFile("Error", "ERROR " & (105).ToString() & ": Invalid Session on KeepAlive request.", "")
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Menu"

    Private Sub InformazioniSuSyriRenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformazioniSuSyriRenToolStripMenuItem.Click
        Try
            Dim myabout As New frmAbout
            If MODOXTRADER Then myabout.Text = "Informazioni su XTrader"
            myabout.ShowDialog()
            ' ShowDialog does not dispose a modal form, so it is disposed explicitly once closed.
            myabout.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LeMieScommesseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI_BetsStatus.Click
        ApriFinestraOrdini(False)
    End Sub
#End Region
#Region "Login"

    Private Sub TSMI_Login_Click(sender As Object, e As EventArgs) Handles TSMI_Login.Click
        DoLogin()
    End Sub

    ''' <summary>
    ''' Reconnection variant of the login dialog: endpoint controls are hidden, so IDENTITYSSO keeps
    ''' its current value. Returns True only after a successful BFSessionLogin; incomplete input
    ''' falls through to the default False without clearing BFUser or sessToken.
    ''' </summary>
    Private Function ShowLoginDialogRecupero() As Boolean
        Dim myForm As New frmLogin
        Try
            myForm.GroupBox2.Visible = False
            myForm.cmbEndpoint.Visible = False
            myForm.lblEndpoint.Visible = False
            myForm.lblReconn.Visible = True
            ' The username is prefilled only when saveusername is set and a stored value exists;
            ' the stored value is passed through AESD with the same key string that AESE uses when
            ' saving.
            If CBool(leggiChiaveINI("BetFair", "saveusername", "0")) Then
                myForm.chkRicordaUsername.Checked = True
                Dim tempusr = INIWrapper.GetINIValue(GLOBAL_cartellafilescomuni & GLOBAL_nomefileini, "BetFair", "username")
                If tempusr.Length > 0 Then
                    myForm.txtUser.Text = AESD(tempusr, "YOUR_PASSPHRASE_HERE")
                Else
                    myForm.txtUser.Text = ""
                End If
            Else
                myForm.chkRicordaUsername.Checked = False
                myForm.txtUser.Text = ""
            End If
            ' Top-most windows are lowered so the modal dialog is not hidden behind them; the
            ' Finally block restores them on every path, including exceptions.
            UnTopMostAll()
            myForm.ShowDialog(Me)
            If myForm.DialogResult = DialogResult.OK Then
                If (myForm.txtUser.Text.Trim.Length = 0 Or myForm.txtPassword.Text.Trim.Length = 0) Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Dati_Login_Incompleti, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.Warning, "", "", Nothing, 0, 0, True, "")
                Else
                    Dim betfairerror As String = ""
                    If BFSessionLogin(myForm.txtUser.Text, myForm.txtPassword.Text, betfairerror) Then
                        If myForm.chkRicordaUsername.Checked = True Then
                            scriviChiaveINI("BetFair", "username", AESE(myForm.txtUser.Text, "YOUR_PASSPHRASE_HERE"))
                            scriviChiaveINI("BetFair", "saveusername", "1")
                        Else
                            scriviChiaveINI("BetFair", "username", "")
                            scriviChiaveINI("BetFair", "saveusername", "0")
                        End If
                        BFUser = myForm.txtUser.Text
                        Return True
                    Else
                        BFUser = ""
                        sessToken = ""
                        Return False
                    End If
                End If
            Else
                BFUser = ""
                sessToken = ""
                Return False
            End If
        Catch ex As Exception
        Finally
            myForm.Close()
            myForm.Dispose()
            ReTopMostAll(Me)
        End Try
    End Function

    ''' <summary>
    ''' Full login dialog. cancelbtn is only ever set to True here, so callers must initialise it;
    ''' simulationmode and darkmodechecked are written only on a successful login.
    ''' </summary>
    Private Function ShowLoginDialog(ByRef cancelbtn As Boolean, ByRef messaggioerrore As String, ByRef simulationmode As Boolean, ByRef darkmodechecked As Boolean) As Boolean
        Dim myForm As New frmLogin
        Try
            If CBool(leggiChiaveINI("BetFair", "saveusername", "0")) Then
                myForm.chkRicordaUsername.Checked = True
                Dim tempusr = INIWrapper.GetINIValue(GLOBAL_cartellafilescomuni & GLOBAL_nomefileini, "BetFair", "username")
                If tempusr.Length > 0 Then
                    myForm.txtUser.Text = AESD(tempusr, "YOUR_PASSPHRASE_HERE")
                Else
                    myForm.txtUser.Text = ""
                End If
            Else
                myForm.chkRicordaUsername.Checked = False
                myForm.txtUser.Text = ""
            End If
            If CBool(leggiChiaveINI("General", "StartInSimulationMode", "0")) Then
                myForm.chkSimulationMode.Checked = True
            End If
            myForm.chkDarkMode.Checked = (leggiChiaveINI("Colors", "ColorTheme", "0") = "1")
            If ExchangeJurisdiction = "COM" Then
                ' The saved endpoint index is applied only if it fits the combo's items, e.g.
                ' index 3 with three items is ignored and the combo keeps its default.
                If BTOptions.Betfair.DefaultIntEnpoint <= (myForm.cmbEndpoint.Items.Count - 1) Then
                    myForm.cmbEndpoint.SelectedIndex = BTOptions.Betfair.DefaultIntEnpoint
                End If
            End If
            If myForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' IDENTITYSSO is set only for IT, ES and COM; for COM an index outside 0 to 2,
                ' such as -1 with nothing selected, leaves the previous host unchanged.
                Select Case ExchangeJurisdiction
                    Case "IT"
                        IDENTITYSSO = "identitysso.betfair.it"
                    Case "ES"
                        IDENTITYSSO = "identitysso.betfair.es"
                    Case "COM"
                        If myForm.cmbEndpoint.SelectedIndex = 0 Then
                            IDENTITYSSO = "identitysso.betfair.com"
                        ElseIf myForm.cmbEndpoint.SelectedIndex = 1 Then
                            IDENTITYSSO = "identitysso.betfair.ro"
                        ElseIf myForm.cmbEndpoint.SelectedIndex = 2 Then
                            IDENTITYSSO = "identitysso.betfair.com.au"
                        End If
                End Select
                If BFSessionLogin(myForm.txtUser.Text, myForm.txtPassword.Text, messaggioerrore) Then
                    If myForm.chkRicordaUsername.Checked = True Then
                        scriviChiaveINI("BetFair", "username", AESE(myForm.txtUser.Text, "YOUR_PASSPHRASE_HERE"))
                        scriviChiaveINI("BetFair", "saveusername", "1")
                    Else
                        scriviChiaveINI("BetFair", "username", "")
                        scriviChiaveINI("BetFair", "saveusername", "0")
                    End If
                    simulationmode = myForm.chkSimulationMode.Checked
                    darkmodechecked = myForm.chkDarkMode.Checked
                    ' Dark mode is not saved here; the caller receives it through darkmodechecked.
                    scriviChiaveINIBool("General", "StartInSimulationMode", myForm.chkSimulationMode.Checked)
                    If ExchangeJurisdiction = "COM" Then
                        ' The endpoint index is persisted only for COM, matching the only
                        ' jurisdiction where it is read back.
                        scriviChiaveINI("BetFair", "DefaultEndpoint", myForm.cmbEndpoint.SelectedIndex.ToString())
                    End If
                    BFUser = myForm.txtUser.Text
                    ' Assigning to the function name sets the result without leaving; the form
                    ' is closed and disposed in Finally below.
                    ShowLoginDialog = True
                Else
                    BFUser = ""
                    sessToken = ""
                    ShowLoginDialog = False
                End If
            Else
                cancelbtn = True
                ShowLoginDialog = False
            End If
        Catch ex As Exception
            ' Return inside Catch still runs the Finally block, so the form is disposed even when
            ' an exception occurs; ByRef outputs may already be partly set at that point.
            Return False
        Finally
            myForm.Close()
            myForm.Dispose()
        End Try
    End Function
#End Region

End Class
