' Login dialog that hosts a WebView2 browser and takes the session token from its cookies instead
' of from a form. The constructor starts browser setup without waiting for it, and the navigation
' handler is attached only once the browser core exists. On each navigation start, the handler
' reads the cookies for the destination URL and rebuilds them into a header string. When an ssoid
' cookie is among them, ParseCookie fills sessToken and lastLoginDate, and the dialog hides with
' OK or Retry. The loggedin flag stops any further cookie checks after a successful login.
Imports System.Web.HttpUtility
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Text
Imports System.ComponentModel.Design
Imports System.Data.SqlTypes
Imports System.Runtime.InteropServices.ComTypes
Imports Microsoft.VisualBasic.Logging

Public Class frmXTraderLogin

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel

        ' Initialize WebView2
        InizializzaWebView()
    End Sub
    ''' <summary>
    ''' Setting DialogResult and hiding ends a modal ShowDialog with Cancel while keeping the form
    ''' instance alive.
    ''' </summary>
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Filled from an errorCode cookie when no ssoid is present, or with a fixed message when
    ''' reading cookies throws; nothing here clears it.
    ''' </summary>
    Public errorCode As String

    ''' <summary>
    ''' Returns True only when an ssoid pair is found. Any exception returns False, including CDate
    ''' failing on the date after sessToken has already been assigned.
    ''' </summary>
    Private Function ParseCookie(cookieHeader As String) As Boolean
        Try
            If String.IsNullOrWhiteSpace(cookieHeader) Then
                Return False
            End If

            Dim cookiePairs As String() = cookieHeader.Split(";"c)

            Dim cookieDict As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each cookiePair As String In cookiePairs
                ' Splitting at the first "=" keeps values that contain "=" whole: "a=b=c" gives
                ' key "a" and value "b=c", and a pair with no "=" gets an empty value.
                Dim strings As String() = cookiePair.Split(New Char() {"="c}, 2)
                Dim key As String = strings(0).Trim()
                Dim value As String = ""
                If strings.Length > 1 Then
                    value = strings(1).Trim()
                End If
                If Not String.IsNullOrEmpty(key) Then
                    ' Keys are compared ignoring case, and a repeated key keeps its last value.
                    cookieDict(key) = value
                End If
            Next

            ' If both are present, ssoid wins over errorCode.
            If cookieDict.ContainsKey("ssoid") Then
                sessToken = cookieDict("ssoid")
                If cookieDict.ContainsKey("lastLoginDate") Then
                    lastLoginDate = CDate(cookieDict("lastLoginDate"))
                End If

                Return True
            ElseIf cookieDict.ContainsKey("errorCode") Then
                errorCode = cookieDict("errorCode")
                Return False
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' As an Async Sub called from the constructor, it runs on after the form is built, and
    ''' failures are only logged. The second CreateAsync argument is the user data folder, so
    ''' cookies persist in that folder between runs.
    ''' </summary>
    Private Async Sub InizializzaWebView()
        Try
            ' The browser stays hidden until its runtime has started: without it (no WebView2
            ' runtime) the control cannot paint.
            WebView21.Visible = False
            Dim Env = Await Microsoft.Web.WebView2.Core.CoreWebView2Environment.CreateAsync(Nothing, GLOBAL_cartellafilescomuni)
            Await WebView21.EnsureCoreWebView2Async(Env)
            WebView21.Visible = True

            WebView21.CoreWebView2.Settings.IsWebMessageEnabled = True

            AddHandler WebView21.CoreWebView2.NavigationStarting, AddressOf CoreWebView2_NavigationStarting
        Catch ex As Exception
            ScriviLogFile("Error", ex.Message, "")
        End Try
    End Sub

    Private loggedin As Boolean
    ''' <summary>
    ''' Being Async Sub, it does not hold back the navigation; cookies are read for e.Uri, the page
    ''' about to load, not the current one.
    ''' </summary>
    Private Async Sub CoreWebView2_NavigationStarting(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationStartingEventArgs)
        Try
            ' After a successful login, later navigations are ignored.
            If loggedin = True Then Exit Sub
            ' If login page, then get the SSOID
            Try
                ' Ensure WebView2 component is properly initialized
                Dim targetUrl As String = e.Uri
                If String.IsNullOrEmpty(targetUrl) OrElse WebView21 Is Nothing OrElse WebView21.CoreWebView2 Is Nothing Then Exit Sub

                Try
                    Dim cookieManager = WebView21.CoreWebView2.CookieManager
                    Dim cookies = Await cookieManager.GetCookiesAsync(targetUrl)
                    If cookies IsNot Nothing AndAlso cookies.Count > 0 Then
                        Dim cookieStringBuilder As New StringBuilder()
                        For Each cookie As Microsoft.Web.WebView2.Core.CoreWebView2Cookie In cookies
                            ' Turns the cookie objects back into "name=value; name=value" text,
                            ' the format ParseCookie splits.
                            cookieStringBuilder.Append(cookie.Name).Append("=").Append(cookie.Value).Append("; ")
                        Next

                        ' Get cookie header and remove possible additional whitespace or ";"
                        Dim cookieHeader As String = cookieStringBuilder.ToString().TrimEnd(New Char() {" "c, ";"c})

                        ' The cookie string is parsed only once it holds the session identifier,
                        ' in whatever position
                        If cookies.Exists(Function(c) c.Name = "ssoid") Then
                            Try
                                ' Parse cookie header, extract Betfair SSOID and assign it to global variable (the following function returns false if errorCode<>"")
                                If ParseCookie(cookieHeader) Then
                                    loggedin = True
                                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                                    Hide()
                                Else
                                    ' Retry means an ssoid cookie appeared but parsing failed, for
                                    ' example an errorCode cookie or a bad date.
                                    Me.DialogResult = System.Windows.Forms.DialogResult.Retry
                                    loggedin = False
                                    Hide()
                                End If
                            Catch
                                Me.DialogResult = System.Windows.Forms.DialogResult.Retry
                                loggedin = False
                                Hide()
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    loggedin = False
                    ' This path leaves DialogResult unchanged, so the dialog stays open.
                    errorCode = "Errore nell'autenticazione."
                End Try
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

End Class
