Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports Newtonsoft.Json

''' <summary>
''' Login dialog that hosts a WebView2 page and closes with OK once the page posts a message
''' carrying session data, or with Cancel from the button.
''' </summary>
Public Class frmBFLAGLogin
    Sub New()
        InitializeComponent()
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        ' This is an Async Sub, so the constructor returns before the browser is ready, and errors
        ' show up only in the log.
        InizializzaWebView()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        DialogResult = DialogResult.Cancel
        Hide()
    End Sub

    Private Sub WebView21_WebMessageReceived(sender As Object, e As CoreWebView2WebMessageReceivedEventArgs) Handles WebView21.WebMessageReceived
        ' This is a plain substring test on the raw JSON, and the lookups below expect the
        ' SessionToken, Balance and UserId keys all to be present.
        If e.WebMessageAsJson.Contains("SessionToken") Then
            Dim TokenData = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(e.WebMessageAsJson)
            sessToken = CStr(TokenData("SessionToken"))
            ' Balance arrives in hundredths, so 12345 becomes 123.45.
            GLOB_AccountSaldo = CDec(TokenData("Balance") / 100)
            BFLAG_userid = CStr(TokenData("UserId"))

            DialogResult = DialogResult.OK
            Hide()
        End If
    End Sub

    Private Sub WebView21_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs) Handles WebView21.NavigationCompleted
    End Sub

    Private Sub WebView21_NavigationStarting(sender As Object, e As CoreWebView2NavigationStartingEventArgs) Handles WebView21.NavigationStarting
    End Sub

    Private Async Sub InizializzaWebView()
        Try
            ' The browser stays hidden until its runtime has started: without it (no WebView2
            ' runtime) the control cannot paint.
            WebView21.Visible = False
            Dim env As CoreWebView2Environment = Await CoreWebView2Environment.CreateAsync(Nothing, GLOBAL_cartellafilescomuni, Nothing)
            Await WebView21.EnsureCoreWebView2Async(env)
            WebView21.Visible = True
            Me.WebView21.CoreWebView2.Settings.IsWebMessageEnabled = True
            Dim script As String = "window.addEventListener('message', (event) => {
                                                    window.chrome.webview.postMessage(event.data);
                                                });"

            ' Runs in every document created after this call, relaying window message events to
            ' the host so they raise WebMessageReceived.
            Await WebView21.CoreWebView2.AddScriptToExecuteOnDocumentCreatedAsync(script)
        Catch ex As Exception
            ' If creating the browser fails, it stays hidden and the dialog waits for Cancel.
            ScriviLogFile("Error", ex.Message, "")
        End Try

    End Sub
End Class
