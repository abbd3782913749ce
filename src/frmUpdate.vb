Imports System.ComponentModel
Imports System.IO
Imports System.Net

''' <summary>
''' Form that shows release notes, downloads an update file with a progress bar, then runs it
''' elevated and ends the application; the caller must set percorsorelativo and nomefile before the
''' OK button is clicked.
''' </summary>
Public Class frmUpdate
    ''' <summary>
    ''' The update URL is built as URLBASE &amp; percorsorelativo &amp; "/" &amp; nomefile, and the
    ''' file is saved under the same nomefile in GLOBAL_cartellafilescomuni.
    ''' </summary>
    Public percorsorelativo As String
    Public nomefile As String
    ''' <summary>
    ''' Set in BtnOk_Click and read again in DownloadCompletato to check for and launch the
    ''' downloaded file.
    ''' </summary>
    Private percorsolocalefileagg As String
    Private wc As WebClient
    Public Sub New()
        InitializeComponent()
        If MODOXTRADER Then
            PictureBox1.Image = My.Resources.RisorseBT.xtrader_logo
            Me.Text = "Una nuova versione di " & GLOB_APPNAME & " è disponibile"
            lblistruzioni.Text = "È disponibile una nuova versione di " & GLOB_APPNAME & ", clicca su 'Avvia il download e aggiorna' per scaricare e installare l'aggiornamento."
        End If
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
            TryCast(Me.txtnovita, RichTextBox).BackColor = Color.LightGray
        End If
    End Sub
    ''' <summary>
    ''' Downloads the notes file to the common folder, loads it into txtnovita, then deletes the
    ''' local copy.
    ''' </summary>
    Public Sub CaricaNoteRelease(remoteUrl As String)
        Dim filenovita As String
        Dim path As String
        'Recupero il nome del file dall'ultimo "/" del path
        Try
            If (remoteUrl.Length > 0) Then
                ' An empty URL or one without "/" leaves txtnovita unchanged, because no exception
                ' reaches the fallback.
                If (InStr(remoteUrl, "/") > 0) Then
                    filenovita = StrReverse(remoteUrl)
                    filenovita = Mid(filenovita, 1, InStr(filenovita, "/") - 1)
                    filenovita = StrReverse(filenovita)
                    path = GLOBAL_cartellafilescomuni & filenovita
                    If File.Exists(path) Then File.Delete(path)
                    Using wc As New WebClient()
                    wc.DownloadFile(remoteUrl, path)
                    If IO.File.Exists(path) Then
                        ' LoadFile with only a path expects RTF content, so a non-RTF file throws
                        ' and lands in the fallback below.
                        txtnovita.LoadFile(path)
                        IO.File.Delete(path)
                    End If
                    End Using
                End If
            End If
        Catch ex As Exception
            ' Any failure to download or load shows the localized "not available" text in bold and
            ' centered.
            txtnovita.Font = New Font("Courier New", 12, FontStyle.Bold)
            txtnovita.Text = vbCrLf & vbCrLf & My.Resources.RisorseBT.Elenco_Novita_Non_Disponibile
            'Selezioniamo tutto
            txtnovita.SelectAll()
            'Centriamo il testo
            txtnovita.SelectionAlignment = HorizontalAlignment.Center
        End Try
    End Sub
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Try
            ' Both buttons stay disabled while the download runs and are re-enabled only if
            ' starting it fails.
            BtnAnnulla.Enabled = False
            BtnOk.Enabled = False
            wc = New WebClient()
            ' Handlers are attached before the download starts so that no progress or completion
            ' event is missed.
            AddHandler wc.DownloadProgressChanged, AddressOf ProgChanged
            AddHandler wc.DownloadFileCompleted, AddressOf DownloadCompletato
            percorsolocalefileagg = GLOBAL_cartellafilescomuni & nomefile
            ProgressBar1.Visible = True
            ' Returns at once, and the outcome arrives in DownloadCompletato.
            wc.DownloadFileAsync(New Uri(URLBASE & percorsorelativo & "/" & nomefile), percorsolocalefileagg)
            wc.Dispose()
        Catch ex As Exception
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
            BtnAnnulla.Enabled = True
            BtnOk.Enabled = True
        End Try

    End Sub
    Private Sub ProgChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        Try
            ' The label shows percent, bytes received and total, e.g. 512000 of 1024000 bytes
            ' gives 50.
            ProgressBar1.Value = (e.ProgressPercentage)
            ProgressBar1.Invalidate()
            lbldownloadstatus.Text = My.Resources.RisorseBT.Loading_File_Agg & e.ProgressPercentage.ToString & "%   " & e.BytesReceived.ToString & " " & My.Resources.RisorseBT.bytes_scaricati & " / " & e.TotalBytesToReceive.ToString & " bytes"
        Catch ex As Exception
        End Try
    End Sub
    Private Sub DownloadCompletato(sender As Object, e As AsyncCompletedEventArgs)
        Try
            ' On error the form is closed and disposed, so the update is abandoned.
            If Not (e.Error Is Nothing) Then
                MsgBox(My.Resources.RisorseBT.Agg_Programma_Errore & vbCrLf & vbCrLf & e.Error.Message, MsgBoxStyle.Critical, My.Resources.RisorseBT.Errore)
                Me.Close()
                Me.Dispose()
            Else
                If (File.Exists(percorsolocalefileagg)) Then
                    Hide()
                    MsgBox(String.Format(My.Resources.RisorseBT.Agg_Programma, GLOB_APPNAME, vbCrLf), MsgBoxStyle.Information, My.Resources.RisorseBT.Download_completato)
                    Dim aggprg As ProcessStartInfo = New ProcessStartInfo()
                    aggprg.UseShellExecute = True
                    aggprg.WorkingDirectory = GLOBAL_cartellafilescomuni
                    aggprg.FileName = percorsolocalefileagg
                    ' The "runas" verb with UseShellExecute asks Windows to start the file with
                    ' elevation.
                    aggprg.Verb = "runas"
                    ' Whether Process.Start succeeds or throws, the End statement after it
                    ' terminates the whole application.
                    Try
                        Process.Start(aggprg)
                    Catch ex As Exception
                    End Try
                    End
                Else
                    ' If the file is missing the form is only hidden, not disposed.
                    MsgBox(My.Resources.RisorseBT.File_non_trovato, MsgBoxStyle.Critical, My.Resources.RisorseBT.Avvertenza)
                    Hide()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
