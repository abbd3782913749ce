' Shows the application's About dialog. The constructor centres the OK button and applies the dark
' theme colours. frmAbout_Load then sets the product name, website text, version, registered
' customer and licence expiry from ExchangeJurisdiction, MODOXTRADER and the BF licence fields.
' Clicking the link opens a site chosen from the same jurisdiction and mode values, so the
' branches in Load and LinkLabel1_LinkClicked have to be changed together.
Imports System.IO.Compression
Public Class frmAbout
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        'centro il pulsante
        BtnOk.Left = (Width - BtnOk.Width) / 2
        'visualizzo il tema selezionato
        If GLOB_ISTEMASCURO Then
            ' The dark title bar and the colour scheme are applied only when the dark theme is
            ' active; the background and link colours below are set for either theme.
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If
        ' In XTrader mode with the dark theme, Load later overrides this background with black.
        BackColor = temaSelezionato.genericBG
        LinkLabel1.LinkColor = temaSelezionato.testoLVblu
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'in caso di modalità xtrader
        If ExchangeJurisdiction = "IT" Then
            If MODOXTRADER Then
                If GLOB_ISTEMASCURO Then
                    'background nero
                    BackColor = Color.Black
                    'immagine logo nera
                    PictureBox1.BackColor = Color.Black
                    ' The logo is inverted so that it stays readable on the black background.
                    PictureBox1.Image = InvertImageColors(My.Resources.RisorseBT.xtrader_logo)
                    'tutte le label a sfondo nero
                    For Each mylbl As Label In Me.Controls.OfType(Of Label)()
                        mylbl.BackColor = Color.Black
                    Next
                Else
                    PictureBox1.Image = My.Resources.RisorseBT.xtrader_logo
                End If
                lblApplicationName.Text = "XTrader"
                LinkLabel1.Text = "www.sampleworks.example"
                ' ChrW(160) is a non-breaking space, so "trading sportivo" stays on one line when
                ' the label wraps.
                Label1.Text = "Utility personale per il trading" & ChrW(160) & "sportivo"
                Label2.Text = "Copyright " & ChrW(169) & " 2026 SAMPLEWORKS"
            Else
                lblApplicationName.Text = "SyriRen Italia"
                LinkLabel1.Text = "www.sportsuite-it.example"
            End If
            'spagna
        ElseIf ExchangeJurisdiction = "ES" Then
            lblApplicationName.Text = "SyriRen España"
            LinkLabel1.Text = "www.sportsuite-es.example"
        Else
            lblApplicationName.Text = "SyriRen"
            LinkLabel1.Text = "www.sportsuite.example"
        End If
        'versione e data release
        lblversione.Text = My.Resources.RisorseBT.Versione & ": " & My.Application.Info.Version.ToString
        'registrazione e scadenza
        If Not BFnome Is Nothing AndAlso BFnome.Length > 0 Then
            ' This runs only when a first name is present; otherwise the label keeps its designer
            ' text.
            If MODOXTRADER Then
                lblRegistrataA.Text = String.Format("Cliente: {0} {1}", BFnome, BFcognome)
            Else
                lblRegistrataA.Text = String.Format(My.Resources.RisorseBT.About_Registrato_a, BFnome, BFcognome)
            End If

        End If
        'scadenza
        If BFScadenza > Date.MinValue Then lblscadenza.Text = String.Format(My.Resources.RisorseBT.About_Lic_Valida_Fino_Al, BFScadenza.ToString("g", BTDATEFORMAT))

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        'visualizzo l'url del sito della jurisdiction usata
        Dim myUrl As String
        If ExchangeJurisdiction = "IT" Then
            If MODOXTRADER Then
                myUrl = "https://www.sampleworks.example"
            Else
                myUrl = "https://www.sportsuite-it.example"
            End If
        ElseIf ExchangeJurisdiction = "ES" Then
            myUrl = "https://www.sportsuite-es.example"
        ElseIf ExchangeJurisdiction = "COM" Then
            myUrl = "https://www.sportsuite.example"
        End If
        ' explorer.exe passes the URL to the default browser, and any launch error is ignored, so
        ' the dialog stays open without a message.
        Try
            Process.Start(New ProcessStartInfo() With {
                        .UseShellExecute = True,
                        .FileName = "explorer.exe",
                        .Arguments = myUrl
                                })
        Catch ex As Exception
        End Try
    End Sub
End Class
