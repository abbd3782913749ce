Imports System.Web
Imports Microsoft.Web.WebView2.Core

Public Class frmInfoMercato

    Public testoregole As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Starts without waiting, so New returns before the WebView core is ready.
        InizializzaWebView()

        ' Add any initialization after the InitializeComponent() call.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Me.Close()
    End Sub


    Private Sub frmInfoMercato_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnOk.Image = My.Resources.RisorseBT._16_ok
    End Sub

    Private Async Sub InizializzaWebView()
        Dim env As CoreWebView2Environment
        Try
            ' The browser stays hidden until its runtime has started: without it (no WebView2
            ' runtime) the control cannot paint.
            WebView21.Visible = False

            ' Browser user data goes in GLOBAL_cartellafilescomuni. On failure the error is only
            ' logged and WebView21 stays uninitialized.
            env = Await CoreWebView2Environment.CreateAsync(Nothing, GLOBAL_cartellafilescomuni, Nothing)
            Await WebView21.EnsureCoreWebView2Async(env)
            WebView21.Visible = True
        Catch ex As Exception
            ScriviLogFile("Error", ex.Message, "")
        End Try
    End Sub

End Class
