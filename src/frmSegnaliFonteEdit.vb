''' <summary>
''' Dialog for defining a data source: the user gives it a name, points it at either a local CSV
''' file or a URL, can turn on automatic updating with an interval, and picks a recognition mode. OK
''' validates these inputs unless modoaprifile is set, then records DialogResult.OK and hides the
''' form, while Cancel hides it with DialogResult.Cancel. The radio, checkbox and combo handlers
''' keep the dependent controls enabled or visible to match the current choice, and the dark colour
''' scheme is applied at construction when the global flag is on.
''' </summary>
Public Class frmSegnaliFonteEdit
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The Handles clauses are wired inside InitializeComponent, so this fires
        ' CmbRiconosc_SelectedIndexChanged and hides the language controls from the start; the
        ' combo must already contain at least one item.
        CmbRiconosc.SelectedIndex = 0

        ' Add any initialization after the InitializeComponent() call.
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        BtnSelFile.Image = My.Resources.RisorseBT._16_open

        ' ******* SCHEMA COLORI * SCURO *
        If modMain.GLOB_ISTEMASCURO Then
            ' Needs the window handle, so reading Handle here creates it before the form is shown.
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

    End Sub
    ''' <summary>
    ''' When True, OK skips every validation below and accepts the form as it is.
    ''' </summary>
    Public modoaprifile As Boolean

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Try

            If modoaprifile = False Then
                If txtNomeServizio.Text.Trim.Length = 0 Then
                    modMain.ShowBT_MSGBOX(Me, "Indicare un nome per la fonte / servizio.", My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                    Exit Sub
                End If

                If rbNomeFile.Checked Then
                    If rbNomeFile.Text.Length > 0 Then
                        ' An empty path also fails File.Exists, so it produces the same "file not
                        ' found" warning.
                        If Not System.IO.File.Exists(txtNomeFile.Text.Trim) Then
                            modMain.ShowBT_MSGBOX(Me, My.Resources.RisorseBT.File_non_trovato, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                            Exit Sub
                        End If
                    End If
                End If
                ' Only the picker's time of day counts as the interval and its date part is
                ' ignored, e.g. 00:02:30 gives 150 seconds.
                Dim T2 As New System.TimeSpan(DateTimePicker1.Value.Hour, DateTimePicker1.Value.Minute, DateTimePicker1.Value.Second)

                ' An interval of 00:00:00 gives 0 seconds and is rejected, while 00:00:01 is
                ' accepted.
                If chkAggAuto.Checked AndAlso T2.TotalSeconds < 1 Then
                    modMain.ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Segnali_Tempo_Agg, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                    Exit Sub
                End If
            End If

            Me.DialogResult = DialogResult.OK
            ' The form is hidden rather than disposed, so the caller can still read its fields
            ' after ShowDialog returns.
            Me.Hide()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so the file and URL inputs are always enabled
    ''' exclusively of each other.
    ''' </summary>
    Private Sub rbNomeFile_CheckedChanged(sender As Object, e As EventArgs) Handles rbNomeFile.CheckedChanged, rbUrl.CheckedChanged
        txtNomeFile.Enabled = rbNomeFile.Checked
        txtURL.Enabled = rbUrl.Checked
        BtnSelFile.Enabled = rbNomeFile.Checked
    End Sub

    Private Sub BtnSelFile_Click(sender As Object, e As EventArgs) Handles BtnSelFile.Click
        With OpenFileDialog1
            .Title = My.Resources.RisorseBT.DIALOG_Apri
            .InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            .Filter = My.Resources.RisorseBT.File_CSV_Filter
            .DefaultExt = "csv"
            .FileName = ""
        End With

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtNomeFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub chkAggAuto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAggAuto.CheckedChanged
        DateTimePicker1.Enabled = chkAggAuto.Checked
    End Sub

    ''' <summary>
    ''' Both combos are owner-drawn through the same shared routine.
    ''' </summary>
    Private Sub ComboBox1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbRiconosc.DrawItem, CmbLingua.DrawItem
        modMain.BT_COMBO_DrawItem(sender, e)
    End Sub

    Private Sub CmbRiconosc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbRiconosc.SelectedIndexChanged
        ' The language choice only appears when the second recognition mode, index 1, is selected.
        CmbLingua.Visible = CmbRiconosc.SelectedIndex = 1
        lbllingua.Visible = CmbRiconosc.SelectedIndex = 1
    End Sub
End Class
