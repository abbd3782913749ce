' Shows a live stream or an animated graphic for one event inside a WebView2 browser, with the
' form sized around a frame chosen from the menu. The constructor starts browser setup without
' waiting for it. The initialization handler then sets inizializzato, and the four size menu
' handlers check it before calling gonavigateVideo or gonavigateAnimazione according to modoVideo.
' Both navigation methods fill a jurisdiction template with an id and the frame size, then resize
' the form. After each page load the completion handler starts playback and, outside chat mode,
' picks the border style from the page content.
Imports Microsoft.Web.WebView2.Core

Public Class frmVideo
    Public modoVideo As Boolean
    Public modochat As Boolean
    ''' <summary>
    ''' Live templates: %1 takes the event id, and %2 and %3 take the pixel width and height chosen
    ''' by the size code in gonavigateVideo.
    ''' </summary>
    Public urlLiveIT As String = "https://videoplayer.betfair.it/GetPlayer.do?allowPopup=false&eID=%1&tr=1&width=%2&height=%3"
    Public urlLiveCOM As String = "https://videoplayer.betfair.com/GetPlayer.do?allowPopup=false&eID=%1&tr=1&width=%2&height=%3"
    Public urlLiveES As String = "https://videoplayer.betfair.es/GetPlayer.do?allowPopup=false&eID=%1&tr=1&width=%2&height=%3"
    ''' <summary>
    ''' The race variant takes the market id (idmercato) in %1 instead of the event id, and is used
    ''' only on the COM path when races is True.
    ''' </summary>
    Public urlLiveComRaces As String = "https://videoplayer.betfair.com/GetPlayer.do?tr=1&mID=%1&allowPopup=false&width=%2&height=%3"
    ''' <summary>
    ''' Graphic templates differ from the live ones only by lacking tr=1; gonavigateAnimazione loads
    ''' them through Source, without headers or body.
    ''' </summary>
    Public urlGraficaIT As String = "https://videoplayer.betfair.it/GetPlayer.do?allowPopup=false&eID=%1&width=%2&height=%3"
    Public urlGraficaCOM As String = "https://videoplayer.betfair.com/GetPlayer.do?allowPopup=false&eID=%1&width=%2&height=%3"
    Public urlGraficaES As String = "https://videoplayer.betfair.es/GetPlayer.do?allowPopup=false&eID=%1&width=%2&height=%3"
    ''' <summary>
    ''' Set by the initialization handler, or by InizializzaWebView on failure; while it is False
    ''' the size menu items do nothing.
    ''' </summary>
    Public inizializzato As Boolean
    ''' <summary>
    ''' Set by the caller before any navigation; idevento fills %1 in every template except the race
    ''' one, which uses idmercato.
    ''' </summary>
    Public idevento As String
    Public idmercato As String
    Public races As Boolean
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione
        InitializeComponent()
        ' Theming runs after InitializeComponent because it walks the controls that call creates.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        InizializzaWebView()

    End Sub
    Private Sub frmVideo_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' Loading a blank page stops the stream's sound and picture while the form is hidden;
            ' the check skips this when the browser never finished setup.
            If WebView21.CoreWebView2 IsNot Nothing Then
                WebView21.CoreWebView2.Navigate("about:blank")
            End If
            Me.Hide()
            ' Cancelling the close keeps the form and its initialized browser alive, so a later
            ' Show reuses them without another setup.
            e.Cancel = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' inizializzato becomes True here only when a CoreWebView2 exists, and it gates every size
    ''' change from the menu.
    ''' </summary>
    Private Sub WebView21_CoreWebView2InitializationCompleted(sender As Object, e As CoreWebView2InitializationCompletedEventArgs) Handles WebView21.CoreWebView2InitializationCompleted
        Try
            If WebView21.CoreWebView2 IsNot Nothing Then
                inizializzato = True
                ' Hides the link preview bar that the browser otherwise shows at the bottom when
                ' hovering links.
                WebView21.CoreWebView2.Settings.IsStatusBarEnabled = False
            Else
                inizializzato = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub gonavigateAnimazione(size As Integer)
        Dim w, h As Integer
        Try
            ' Codes 1 to 4 map to 4:3 frames, e.g. code 2 gives 600 by 450; any other code leaves
            ' w and h at 0.
            Select Case size
                Case 1
                    w = 334 : h = 250
                Case 2
                    w = 600 : h = 450
                Case 3
                    w = 800 : h = 600
                Case 4
                    w = 1080 : h = 810
            End Select
            ' Only COM, IT and ES set a new Source; for any other jurisdiction the page stays as
            ' it was but the form is still resized.
            Select Case ExchangeJurisdiction
                Case "COM"
                    ' Each Replace fills one placeholder, so code 1 gives width=334&height=250 in
                    ' the address.
                    WebView21.Source = New Uri(urlGraficaCOM.Replace("%1", idevento).Replace("%2", w.ToString).Replace("%3", h.ToString), UriKind.Absolute)
                Case "IT"
                    WebView21.Source = New Uri(urlGraficaIT.Replace("%1", idevento).Replace("%2", w.ToString).Replace("%3", h.ToString), UriKind.Absolute)
                Case "ES"
                    WebView21.Source = New Uri(urlGraficaES.Replace("%1", idevento).Replace("%2", w.ToString).Replace("%3", h.ToString), UriKind.Absolute)
            End Select
            ' The client area adds 8 pixels each way plus the menu height; with code 3 and a
            ' 24-pixel menu that is 808 by 632.
            Me.SetClientSizeCore(w + 8, h + MenuStrip1.Height + 8)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub gonavigateVideo(size As Integer)
        Dim w, h As Integer
        Try
            Select Case size
                Case 1
                    w = 334 : h = 250
                Case 2
                    w = 600 : h = 450
                Case 3
                    w = 800 : h = 600
                Case 4
                    w = 1080 : h = 810
            End Select
            ' CreateWebResourceRequest takes all headers as one string, one header per line, which
            ' AppendLine supplies.
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("Content-Type: application/x-www-form-urlencoded")
            sb.AppendLine("X-Authentication: " & sessToken)
            ' The body is a JSON object carrying the session token as an ssoid value for the
            ' player host of the current jurisdiction; it stays empty for any other jurisdiction.
            Dim text As String = ""
            If ExchangeJurisdiction = "IT" Then
                text = "{ ""name"": ""ssoid"", ""value"": """ & sessToken & """ , ""domain"":""videoplayer.betfair.it"" }"
            ElseIf ExchangeJurisdiction = "COM" Then
                text = "{ ""name"": ""ssoid"", ""value"": """ & sessToken & """ , ""domain"":""videoplayer.betfair.com"" }"
            ElseIf ExchangeJurisdiction = "ES" Then
                text = "{ ""name"": ""ssoid"", ""value"": """ & sessToken & """ , ""domain"":""videoplayer.betfair.es"" }"
            End If
            ' The request body must be a Stream, so the text is encoded as ASCII and the stream
            ' rewound to position 0 so it is read from the start.
            Dim byteArray As Byte() = System.Text.Encoding.ASCII.GetBytes(text)
            Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
            stream.Write(byteArray, 0, byteArray.Length)
            stream.Seek(0, System.IO.SeekOrigin.Begin)
            Dim req As CoreWebView2WebResourceRequest
            ' IT and ES each use their own template; every other jurisdiction takes the COM
            ' branch, where races selects the market-id template.
            If ExchangeJurisdiction = "IT" Then
                req = WebView21.CoreWebView2.Environment.CreateWebResourceRequest(urlLiveIT.Replace("%1", idevento).Replace("%2", w.ToString).Replace("%3", h.ToString), "GET", stream, sb.ToString)
            ElseIf ExchangeJurisdiction = "ES" Then
                req = WebView21.CoreWebView2.Environment.CreateWebResourceRequest(urlLiveES.Replace("%1", idevento).Replace("%2", w.ToString).Replace("%3", h.ToString), "GET", stream, sb.ToString)
            Else
                If races Then
                    If WebView21.CoreWebView2 IsNot Nothing Then
                        req = WebView21.CoreWebView2.Environment.CreateWebResourceRequest(urlLiveComRaces.Replace("%1", idmercato).Replace("%2", w.ToString).Replace("%3", h.ToString), "GET", stream, sb.ToString)
                    End If
                Else
                    req = WebView21.CoreWebView2.Environment.CreateWebResourceRequest(urlLiveCOM.Replace("%1", idevento).Replace("%2", w.ToString).Replace("%3", h.ToString), "GET", stream, sb.ToString)
                End If

            End If
            ' NavigateWithWebResourceRequest sends the custom headers and body, which setting
            ' Source cannot do.
            If WebView21.CoreWebView2 IsNot Nothing Then
                WebView21.CoreWebView2.NavigateWithWebResourceRequest(req)
            End If

            ' Resized the same way as in gonavigateAnimazione, so both modes give equal frames for
            ' the same code.
            Me.SetClientSizeCore(w + 8, h + MenuStrip1.Height + 8)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each size item acts only after initialization, navigates in the current mode with its code,
    ''' then leaves itself as the only checked item.
    ''' </summary>
    Private Sub MedioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MedioToolStripMenuItem.Click
        Try
            If inizializzato Then
                If modoVideo Then
                    gonavigateVideo(2)
                Else
                    gonavigateAnimazione(2)
                End If
                GrandeToolStripMenuItem.Checked = False
                MedioToolStripMenuItem.Checked = True
                PiccoloToolStripMenuItem.Checked = False
                MassimoToolStripMenuItem.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the medium item, with code 3.
    ''' </summary>
    Private Sub GrandeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrandeToolStripMenuItem.Click
        Try
            If inizializzato Then
                If modoVideo Then
                    gonavigateVideo(3)
                Else
                    gonavigateAnimazione(3)
                End If
                MedioToolStripMenuItem.Checked = False
                PiccoloToolStripMenuItem.Checked = False
                GrandeToolStripMenuItem.Checked = True
                MassimoToolStripMenuItem.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same pattern, with code 1.
    ''' </summary>
    Private Sub PiccoloToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PiccoloToolStripMenuItem.Click
        Try
            If inizializzato Then
                If modoVideo Then
                    gonavigateVideo(1)
                Else
                    gonavigateAnimazione(1)
                End If
                PiccoloToolStripMenuItem.Checked = True
                MedioToolStripMenuItem.Checked = False
                GrandeToolStripMenuItem.Checked = False
                MassimoToolStripMenuItem.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same pattern, with code 4.
    ''' </summary>
    Private Sub MassimoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MassimoToolStripMenuItem.Click
        Try
            If inizializzato Then
                If modoVideo Then
                    gonavigateVideo(4)
                Else
                    gonavigateAnimazione(4)
                End If
                GrandeToolStripMenuItem.Checked = False
                MedioToolStripMenuItem.Checked = False
                PiccoloToolStripMenuItem.Checked = False
                MassimoToolStripMenuItem.Checked = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Called from the constructor as Async Sub, so it returns at the first Await and the
    ''' constructor ends before the WebView is ready. That is why the size handlers check
    ''' inizializzato. On a failure (no WebView2 runtime) the error is logged, the browser
    ''' is hidden, as it cannot paint, and the flag is set so the callers waiting on it
    ''' show the window without a page.
    ''' </summary>
    Private Async Sub InizializzaWebView()
        Try
            ' Lets media start without a click, which the play() call after each navigation
            ' depends on.
            Dim options = New CoreWebView2EnvironmentOptions("--autoplay-policy=no-user-gesture-required")
            ' Nothing selects the installed runtime, and GLOBAL_cartellafilescomuni becomes the
            ' user data folder that holds the browser's cookies and cache.
            Dim env As CoreWebView2Environment = Await CoreWebView2Environment.CreateAsync(Nothing, GLOBAL_cartellafilescomuni, options)
            ' Completing this raises CoreWebView2InitializationCompleted, whose handler sets
            ' inizializzato.
            Await WebView21.EnsureCoreWebView2Async(env)
            ' Turns off the browser's own right-click menu; the page's menu is blocked separately
            ' after each load.
            WebView21.CoreWebView2.Settings.AreDefaultContextMenusEnabled = False
        Catch ex As Exception
            ScriviLogFile("Error", ex.Message, "")
            WebView21.Visible = False
            inizializzato = True
        End Try
    End Sub
    ''' <summary>
    ''' Runs after every navigation, the blank page loaded on close included. The scripts run in
    ''' order: start the player, hide its play button, then cancel the page's contextmenu event
    ''' through jQuery's bind.
    ''' </summary>
    Private Async Sub WebView21_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs) Handles WebView21.NavigationCompleted
        Try
            Await WebView21.ExecuteScriptAsync("document.getElementById('html5Player').play();")
            Await WebView21.ExecuteScriptAsync("document.getElementById('play').style.display = 'none' ;")
            Await WebView21.ExecuteScriptAsync("$(document).bind(""contextmenu"", function (e) {e.preventDefault();});")
            ' In chat mode the page is not inspected and the border style is left as it is.
            If modochat = False Then
                ' The markup comes back as a JSON-encoded string, and Contains still finds the
                ' element id inside it.
                Dim htmlElement As String = Await WebView21.CoreWebView2.ExecuteScriptAsync("document.documentElement.outerHTML")
                If htmlElement.Contains("html5Player") Then
                    ' Requests fullscreen on the player element, using the standard method or a
                    ' prefixed one, and makes the form resizable.
                    Await WebView21.ExecuteScriptAsync("const div = document.getElementById('html5Player');
                      if (div.requestFullscreen) 
                            div.requestFullscreen();
                        else if (div.webkitRequestFullscreen) 
                            div.webkitRequestFullscreen();
                        else if (div.msRequestFullScreen) 
                          div.msRequestFullScreen();")
                    Me.FormBorderStyle = FormBorderStyle.Sizable
                ElseIf htmlElement.Contains("performMCC_TEMP_iframe") And False Then
                    Await WebView21.ExecuteScriptAsync("const div = document.getElementById('performMCC_TEMP_iframe');
                      if (div.requestFullscreen) 
                            div.requestFullscreen();
                        else if (div.webkitRequestFullscreen) 
                            div.webkitRequestFullscreen();
                        else if (div.msRequestFullScreen) 
                          div.msRequestFullScreen();")
                    Me.FormBorderStyle = FormBorderStyle.Sizable
                Else
                    ' Pages without the player get a fixed border, so the size set from the menu
                    ' holds.
                    Me.FormBorderStyle = FormBorderStyle.FixedSingle
                End If
            End If
        Catch ex As System.Exception

        End Try
    End Sub
End Class
