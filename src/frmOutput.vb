' Shows a text log in a window that can stay on top, be saved to a timestamped text file, or be
' cleared after confirmation. Closing the window only hides it, so the same instance and its text
' are kept for later display.
Imports System.IO

Public Class frmOutput
    Public eraTopMost As Boolean

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If GLOB_ISTEMASCURO = True Then
            ' In dark mode the title bar and colour scheme are switched, and the on-top icon is
            ' inverted for contrast.
            Call UseImmersiveDarkMode(Handle, True)
            modOpzioni.ApplicaSchemaColori(Me, Me.Controls)
            TSB_OnTop.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
        Else
            TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost
        End If
        ToolStrip1.Renderer = New clBTRender()
        TSB_Save.Image = My.Resources.RisorseBT._16_save
    End Sub

    ''' <summary>
    ''' Cancelling the close keeps the form alive. Restoring a minimized window first means the next
    ''' Show appears in normal size.
    ''' </summary>
    Private Sub frmOutput_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
            Application.DoEvents()
        End If

        Me.Hide()
        e.Cancel = True

    End Sub
    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        TSB_OnTop.Checked = Not TSB_OnTop.Checked
        ' The checked state is toggled first and then copied to TopMost, so the button always
        ' mirrors the window state.
        Me.TopMost = TSB_OnTop.Checked

    End Sub


    Private Sub TSB_Save_Click(sender As Object, e As EventArgs) Handles TSB_Save.Click
        Try
            With SaveFileDialog1
                .InitialDirectory = GLOBAL_cartellafilescomuni
                ' The suggested name is the current time as yyyyMMdd_HHmmss plus the .txt
                ' extension.
                .FileName = Format(Now, "yyyyMMdd_HHmmss") & ".txt"
                .Filter = My.Resources.RisorseBT.File_Di_Testo & " | *.txt"
                .DefaultExt = "txt"
                .Title = My.Resources.RisorseBT.File_Di_Testo
                If .ShowDialog = DialogResult.OK Then
                    Dim sw As System.IO.StreamWriter
                    sw = File.CreateText(SaveFileDialog1.FileName)
                    ' The writer is closed even if writing fails. The outer Catch then logs the
                    ' error and shows its message.
                    Try
                        sw.Write(TextBox1.Text)
                    Finally
                        sw.Close()
                    End Try
                End If
            End With
        Catch ex As Exception
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub TSB_Pulisci_Click(sender As Object, e As EventArgs) Handles TSB_Pulisci.Click
        ' The text is cleared only when the confirmation box returns Ok.
        If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Output_Strat_Conferma_Pulisci, Me.Text, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
            TextBox1.Text = ""
        End If
    End Sub
End Class
