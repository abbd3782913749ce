' Event handlers for the options dialog: sound pickers and test playback, the log file list, the
' stake buttons, colour defaults, and the enabling of dependent controls. Sound paths are kept in
' the lblWav labels with "[APPLICATION]\" and "[PROGRAMDATA]\" tokens, and BtnTest_Click expands
' those tokens only when a sound is tested. Editing handlers record what changed in shared flags:
' editati_suoni for sounds, editati_stakes for stakes, editati_colori for colours and
' editate_colonne_sr for columns. On Load the form lists the log files, and each list item's Tag
' holds the file path that the open handlers pass to Notepad. OK checks three refresh intervals
' before it hides the form with DialogResult.OK, and Cancel hides it with DialogResult.Cancel.
Imports SyriRen.modMain
Imports SyriRen.modOpzioni

Partial Public Class frmOpzioni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by the twelve test buttons. The sender is matched by reference to its paired label,
    ''' so BtnTest7 reads lblwav7. If no button matches, i stays empty, the file check fails and
    ''' nothing plays.
    ''' </summary>
    Private Sub BtnTest_Click(sender As Object, e As EventArgs) Handles BtnTest1.Click, BtnTest10.Click, BtnTest11.Click, BtnTest12.Click, BtnTest2.Click, BtnTest3.Click, BtnTest4.Click, BtnTest5.Click, BtnTest6.Click, BtnTest7.Click, BtnTest8.Click, BtnTest9.Click
        Dim i As String = ""
        If sender Is BtnTest1 Then
            i = lblWav1.Text
        ElseIf sender Is BtnTest2 Then
            i = lblWav2.Text
        ElseIf sender Is BtnTest3 Then
            i = lblWav3.Text
        ElseIf sender Is BtnTest4 Then
            i = lblWav4.Text
        ElseIf sender Is BtnTest5 Then
            i = lblWav5.Text
        ElseIf sender Is BtnTest6 Then
            i = lblWav6.Text
        ElseIf sender Is BtnTest7 Then
            i = lblwav7.Text
        ElseIf sender Is BtnTest8 Then
            i = lblWav8.Text
        ElseIf sender Is BtnTest9 Then
            i = lblwav9.Text
        ElseIf sender Is BtnTest10 Then
            i = lblWav10.Text
        ElseIf sender Is BtnTest11 Then
            i = lblwav11.Text
        ElseIf sender Is BtnTest12 Then
            i = lblwav12.Text
        End If
        ' Each token includes its trailing backslash, so the token and the backslash are replaced
        ' together. Elsewhere in this file the [PROGRAMDATA] value is joined straight to a folder
        ' name, as in ElencaLog's "Log\".
        i = Replace(i, "[APPLICATION]\", Application.StartupPath)
        i = Replace(i, "[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)
        ' A missing or unresolved path is ignored without a message. Stop ends any sound already
        ' playing through My.Computer.Audio before the new one starts, and Background mode returns
        ' at once so the dialog stays usable.
        If IO.File.Exists(i) Then
            My.Computer.Audio.Stop()
            My.Computer.Audio.Play(i, AudioPlayMode.Background)
        End If
        ' The flag is set even when nothing was played.
        editati_suoni = True
    End Sub

    ''' <summary>
    ''' Rebuilds lvFilesLog from the *.txt files in the Log subfolder of the common folder. The
    ''' first column holds the file name, the second a readable size, and the Tag the full path that
    ''' BtnApriLog_Click and lvFilesLog_DoubleClick open. If an exception occurs, listing stops and
    ''' the items already added stay in the list.
    ''' </summary>
    Private Sub ElencaLog()
        Try
            ' Clearing first means a repeated call does not duplicate rows.
            lvFilesLog.Items.Clear()
            ' If the folder is missing, the list stays empty.
            If IO.Directory.Exists(GLOBAL_cartellafilescomuni & "Log\") Then
                Dim di As New IO.DirectoryInfo(GLOBAL_cartellafilescomuni & "Log\")
                Dim diar1 As IO.FileInfo() = di.GetFiles("*.txt")
                For Each dra As IO.FileInfo In diar1
                    Dim itm As ListViewItem = lvFilesLog.Items.Add(dra.Name)
                    Dim str As String
                    ' Thresholds are tested from the largest down, so the first match picks the
                    ' largest unit. They are binary multiples but labelled KB/MB/GB/TB. Example:
                    ' 1536 bytes fails the MiB test, passes the 1024 test, and 1536 / 1024 gives
                    ' "1.50 KB".
                    Select Case dra.Length
                        Case Is >= 1099511627776  ' 1 TiB
                            str = FormatNumber(dra.Length / 1099511627776.0, 2) & " TB"
                        Case Is >= 1073741824     ' 1 GiB
                            str = FormatNumber(dra.Length / 1073741824.0, 2) & " GB"
                        Case Is >= 1048576        ' 1 MiB
                            str = FormatNumber(dra.Length / 1048576.0, 2) & " MB"
                        Case Is >= 1024           ' 1 KiB
                            str = FormatNumber(dra.Length / 1024.0, 2) & " KB"
                        ' Sizes under 1024 keep two decimals as well, so 500 bytes becomes "500.00
                        ' bytes". FormatNumber follows the current culture's separators.
                        Case Is >= 0              ' bytes
                            str = FormatNumber(dra.Length, 2) & " bytes"
                        Case Else
                            str = ""
                    End Select
                    itm.SubItems.Add(str)
                    ' The full path, not the displayed name, is what the open handlers launch.
                    itm.Tag = dra.FullName
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The recording interval control can be changed only while chkVolumiRec is ticked.
    ''' </summary>
    Private Sub chkVolumiRec_CheckedChanged(sender As Object, e As EventArgs) Handles chkVolumiRec.CheckedChanged
        UDTimeRec.Enabled = chkVolumiRec.Checked
    End Sub

    ''' <summary>
    ''' Shared by the ten stake buttons. Each button's caption is both the default text in the
    ''' prompt and the place where an accepted amount is stored. If InputBox returns an empty
    ''' string, as it does on Cancel, nothing changes.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, Button10.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click
        Dim result As String = InputBox(My.Resources.RisorseBT.Importo_pulsante_stake, My.Resources.RisorseBT.Impostazione_pulsante_stake, CType(sender, Button).Text)
        If result.Length > 0 Then
            ' Rejects text that contains the separator BTNUMBERFORMAT does not use for decimals.
            ' With "," as the separator, "2.5" is refused instead of being read as another number.
            ' The same test also refuses group separators.
            If (BTNUMBERFORMAT.NumberDecimalSeparator = "." And result.Contains(",")) Or (BTNUMBERFORMAT.NumberDecimalSeparator = "," And result.Contains(".")) Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Errore_Separatore_Decimale, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning)
                Exit Sub
            End If
            ' Only amounts above zero are stored. "#0.##" keeps at most two decimals and drops
            ' trailing zeros, so with "," as the separator "2,50" becomes "2,5" and "3,456"
            ' becomes "3,46".
            If ValoreDecDaTXT(result) > 0 Then
                CType(sender, Button).Text = ValoreDecDaTXT(result).ToString("#0.##", BTNUMBERFORMAT)
                editati_stakes = True
            Else
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Indicare_importo_valido, My.Resources.RisorseBT.Impostazione_pulsante_stake, BTMSGBoxIcon.warning)
            End If
        End If
    End Sub

    Private Sub chksaldo_CheckedChanged(sender As Object, e As EventArgs) Handles chksaldo.CheckedChanged
        CBTimeSaldo.Enabled = chksaldo.Checked
    End Sub

    ''' <summary>
    ''' Key filter for the two refresh-frequency boxes. A key passes only if it is a digit or the
    ''' currency decimal separator of BTNUMBERFORMAT, and all other characters are swallowed.
    ''' </summary>
    Private Sub NUD_API_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NUD_StreamFreq.KeyPress, NUD_NGFreq.KeyPress
        If Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.CurrencyDecimalSeparator) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by the twelve select buttons. It uses the same button-to-label pairing as
    ''' BtnTest_Click, so a chosen file lands in the label that the matching test button plays.
    ''' </summary>
    Private Sub BtnSelFileWav_Click(sender As Object, e As EventArgs) Handles BtnSelFileWav1.Click, BtnSelFileWav10.Click, BtnSelFileWav11.Click, BtnSelFileWav12.Click, BtnSelFileWav2.Click, BtnSelFileWav3.Click, BtnSelFileWav4.Click, BtnSelFileWav5.Click, BtnSelFileWav6.Click, BtnSelFileWav7.Click, BtnSelFileWav8.Click, BtnSelFileWav9.Click
        Dim lbl As Label = Nothing
        If sender Is BtnSelFileWav1 Then
            lbl = lblWav1
        ElseIf sender Is BtnSelFileWav2 Then
            lbl = lblWav2
        ElseIf sender Is BtnSelFileWav3 Then
            lbl = lblWav3
        ElseIf sender Is BtnSelFileWav4 Then
            lbl = lblWav4
        ElseIf sender Is BtnSelFileWav5 Then
            lbl = lblWav5
        ElseIf sender Is BtnSelFileWav6 Then
            lbl = lblWav6
        ElseIf sender Is BtnSelFileWav7 Then
            lbl = lblwav7
        ElseIf sender Is BtnSelFileWav8 Then
            lbl = lblWav8
        ElseIf sender Is BtnSelFileWav9 Then
            lbl = lblwav9
        ElseIf sender Is BtnSelFileWav10 Then
            lbl = lblWav10
        ElseIf sender Is BtnSelFileWav11 Then
            lbl = lblwav11
        ElseIf sender Is BtnSelFileWav12 Then
            lbl = lblwav12
        End If
        ScegliFileSuono(OpenFileDialog1, lbl)
        editati_suoni = True
    End Sub

    ''' <summary>
    ''' Each "Suona" checkbox enables its own select button: Placed goes with 2, Cancelled with 3,
    ''' MKTSuspended with 4, Inplay with 5, MKTClosed with 6 and Goal with 7. Only the select button
    ''' is toggled, and the test and default buttons are left as they are.
    ''' </summary>
    Private Sub ChkSuonaPlaced_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSuonaPlaced.CheckedChanged
        BtnSelFileWav2.Enabled = ChkSuonaPlaced.Checked
        editati_suoni = True
    End Sub

    Private Sub ChkSuonaCancelled_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSuonaCancelled.CheckedChanged
        BtnSelFileWav3.Enabled = ChkSuonaCancelled.Checked
        editati_suoni = True
    End Sub

    Private Sub ChkSuonaInplay_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSuonaInplay.CheckedChanged
        BtnSelFileWav5.Enabled = ChkSuonaInplay.Checked
        editati_suoni = True
    End Sub

    Private Sub ChkSuonaMKTSuspended_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSuonaMKTSuspended.CheckedChanged
        BtnSelFileWav4.Enabled = ChkSuonaMKTSuspended.Checked
        editati_suoni = True
    End Sub

    Private Sub ChkSuonaMKTClosed_CheckedChanged(sender As Object, e As EventArgs)
        BtnSelFileWav6.Enabled = ChkSuonaMKTClosed.Checked
        editati_suoni = True
    End Sub

    Private Sub chkSuonaGoal_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuonaGoal.CheckedChanged
        BtnSelFileWav7.Enabled = chkSuonaGoal.Checked
        editati_suoni = True
    End Sub

    ''' <summary>
    ''' Hiding the balance disables both the balance-refresh checkbox and its interval combo, and
    ''' unticking enables both again.
    ''' </summary>
    Private Sub chkNascondiSaldo_CheckedChanged(sender As Object, e As EventArgs) Handles chkNascondiSaldo.CheckedChanged
        chksaldo.Enabled = Not chkNascondiSaldo.Checked
        CBTimeSaldo.Enabled = Not chkNascondiSaldo.Checked
    End Sub

    ''' <summary>
    ''' Every live-results sub-option is shown or hidden together with the master checkbox. Hidden
    ''' controls keep their values.
    ''' </summary>
    Private Sub chkLiveResults_CheckedChanged(sender As Object, e As EventArgs) Handles chkLiveResults.CheckedChanged
        chkTimeBar.Visible = chkLiveResults.Checked
        chkScoreBar.Visible = chkLiveResults.Checked
        GroupEventiBarraTempi.Visible = chkLiveResults.Checked
        chkRisultatiImposs.Visible = chkLiveResults.Checked
        chkBloccaPuntaScImp.Visible = chkLiveResults.Checked
        lbldisclaimerRIS.Visible = chkLiveResults.Checked
        chkCartelliniBarraRis.Visible = chkLiveResults.Checked
    End Sub

    ''' <summary>
    ''' Resets the colour lists by item position. lvColoriGL needs at least 30 items, lvAltriColori
    ''' 11 and lvColoriSel 45, otherwise an index throws. Only the editor swatches change, and
    ''' editati_colori records the edit.
    ''' </summary>
    Private Sub BtnDefaultColors_Click(sender As Object, e As EventArgs) Handles BtnDefaultColors.Click
        With lvColoriGL
            .Items(0).SubItems(0).BackColor = ColorTranslator.FromHtml("#EACBDB")
            .Items(1).SubItems(0).BackColor = ColorTranslator.FromHtml("#D2E1E9")
            .Items(2).SubItems(0).BackColor = ColorTranslator.FromHtml("#8080FF")
            .Items(3).SubItems(0).BackColor = ColorTranslator.FromHtml("#FF80FF")
            .Items(4).SubItems(0).BackColor = ColorTranslator.FromHtml("#E6E6FA")
            .Items(5).SubItems(0).BackColor = ColorTranslator.FromHtml("#FFA500")
            .Items(6).SubItems(0).BackColor = Color.GreenYellow
            .Items(7).SubItems(0).BackColor = Color.LightGreen
            .Items(8).SubItems(0).BackColor = ColorTranslator.FromHtml("#63C563")
            .Items(9).SubItems(0).BackColor = Color.FromArgb(96, 205, 255)   'azzurrino
            .Items(10).SubItems(0).BackColor = Color.FromArgb(253, 227, 83)
            .Items(11).SubItems(0).BackColor = ColorTranslator.FromHtml("#FF0000")
            .Items(12).SubItems(0).BackColor = ColorTranslator.FromHtml("#B357E3")
            .Items(13).SubItems(0).BackColor = ColorTranslator.FromHtml("#C0C0C0")
            .Items(14).SubItems(0).BackColor = ColorTranslator.FromHtml("#000000")
            .Items(15).SubItems(0).BackColor = ColorTranslator.FromHtml("#FFB6C1")
            .Items(16).SubItems(0).BackColor = ColorTranslator.FromHtml("#FFFFE0")
            .Items(17).SubItems(0).BackColor = ColorTranslator.FromHtml("#90EE90")
            .Items(18).SubItems(0).BackColor = ColorTranslator.FromHtml("#FF7F50")
            .Items(19).SubItems(0).BackColor = ColorTranslator.FromHtml("#8A8A8A")
            .Items(20).SubItems(0).BackColor = ColorTranslator.FromHtml("#FFFF00")
            .Items(21).SubItems(0).BackColor = ColorTranslator.FromHtml("#90EE90")
            .Items(22).SubItems(0).BackColor = ColorTranslator.FromHtml("#FF8888")
            .Items(23).SubItems(0).BackColor = Color.Blue
            .Items(24).SubItems(0).BackColor = Color.BlueViolet
            .Items(25).SubItems(0).BackColor = Color.White
            .Items(26).SubItems(0).BackColor = Color.LightGoldenrodYellow
            .Items(27).SubItems(0).BackColor = Color.Blue
            .Items(28).SubItems(0).BackColor = Color.FromArgb(0, 0, 255)
            .Items(29).SubItems(0).BackColor = Color.LightSeaGreen
        End With

        ' coloridefault is read from index 1 to 45 and written to item i - 1, so default 1 goes to
        ' item 0 and default 45 to item 44.
        For i As Integer = 1 To 45
            lvColoriSel.Items(i - 1).SubItems(0).BackColor = ColorTranslator.FromHtml(BTOptions.Colori.coloridefault(i))
        Next

        With lvAltriColori
            .Items(0).SubItems(0).BackColor = ColorTranslator.FromHtml("#FFFF00") 'frecce strategie scambi piazzati
            .Items(1).SubItems(0).BackColor = Color.Black 'frecce strategie scambi eseguiti
            .Items(2).SubItems(0).BackColor = Color.GreenYellow
            .Items(3).SubItems(0).BackColor = Color.Black
            .Items(4).SubItems(0).BackColor = ColorTranslator.FromHtml("#D3D3D3")
            .Items(5).SubItems(0).BackColor = Color.Red 'cancelled
            .Items(6).SubItems(0).BackColor = ColorTranslator.FromHtml("#FFA500")
            .Items(7).SubItems(0).BackColor = Color.LightBlue
            .Items(8).SubItems(0).BackColor = ColorTranslator.FromHtml("#00FFFF")
            .Items(9).SubItems(0).BackColor = ColorTranslator.FromHtml("#FFFACD")
            .Items(10).SubItems(0).BackColor = ColorTranslator.FromHtml("#D3D3D3")
        End With

        ' Market-type rows are reset to the current theme's list background rather than to a fixed
        ' colour.
        For Each liComp As ListViewItem In lvColoriTipoMercato.Items
            liComp.BackColor = temaSelezionato.listvwSfondo
        Next
        editati_colori = True
    End Sub

    ''' <summary>
    ''' Hide instead of Close keeps the form instance and its control values available after the
    ''' dialog returns.
    ''' </summary>
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each failed check shows a warning and exits, leaving the dialog open with DialogResult
    ''' unchanged. The limits are inclusive: 0.5 passes the first check and 0.49 fails it.
    ''' </summary>
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If CDbl(NUD_NGFreq.Value) < 0.5 Or NUD_NGFreq.Value > 120 Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.CFG_Intervallo_Agg_Book, "0.5", "120"), My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning)
            Exit Sub
        End If
        If CDbl(NUD_StreamFreq.Value) < 0.2 Or NUD_StreamFreq.Value > 120 Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.CFG_Intervallo_Agg_Book, "0.2", "120"), My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning)
            Exit Sub
        End If
        ' The interval is parsed from the selected item's text and must lie between 20 and 3600,
        ' bounds included.
        If ValoreDecDaTXT(CBTimeSaldo.SelectedItem.ToString) < 20 Or ValoreDecDaTXT(CBTimeSaldo.SelectedItem.ToString) > 3600 Then
            ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.CFG_Intervallo_Agg_Saldo, "20", "3600"), My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The log retention control is active only while log deletion is ticked.
    ''' </summary>
    Private Sub chkcancellalog_CheckedChanged(sender As Object, e As EventArgs) Handles chkcancellalog.CheckedChanged
        NUP_Del_Log.Enabled = chkcancellalog.Checked
    End Sub

    ''' <summary>
    ''' The log list is built each time the form loads.
    ''' </summary>
    Private Sub frmOpzioni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ElencaLog()
    End Sub

    ''' <summary>
    ''' Builds the configuration combo from the *.bto files in the settings folder. A file is listed
    ''' only if LeggiSetOpzioniDaFile returns an object for it. dic maps each full path to its file
    ''' name without extension, and Add cannot clash because GetFiles returns distinct paths.
    ''' </summary>
    Private Sub LeggiConfigurazioni()
        dic = New Dictionary(Of String, String)
        If IO.Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_SETTINGS_FOLDER_NAME) Then
            ' This sort by path affects only the order of loading. The order shown in the combo
            ' comes from the sort by name below.
            Dim files As List(Of String) = IO.Directory.GetFiles(GLOBAL_cartellafilescomuni & GLOB_SETTINGS_FOLDER_NAME, "*.bto").OrderBy(Function(s) s).ToList()
            For Each file As String In files
                If modOpzioni.LeggiSetOpzioniDaFile(file) IsNot Nothing Then
                    dic.Add(file, IO.Path.GetFileNameWithoutExtension(file))
                End If
            Next
        End If

        ' The first entry is a "<Selezionare>" placeholder with an empty tag, so the selection
        ' index 0 always means no configuration.
        elementicombo = New List(Of ElementoComboConTag)
        With elementicombo
            .Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.Selezionare & ">", ""))
            For Each elem In dic.OrderBy(Function(d) d.Value)
                .Add(New ElementoComboConTag(elem.Value, elem.Key))
            Next
        End With
        With cmbConfigurazioni
            ' Each ElementoComboConTag shows its Description and exposes idSelezione as the value,
            ' and for real entries that value is the full file path.
            .DataSource = elementicombo
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub BtnApriLog_Click(sender As Object, e As EventArgs) Handles BtnApriLog.Click
        ' Only a single selected row is opened, and its Tag path is passed to Notepad as the
        ' argument.
        If lvFilesLog.SelectedItems.Count = 1 Then
            Dim liComp As ListViewItem = lvFilesLog.SelectedItems(0)
            Process.Start("Notepad", liComp.Tag)
        End If
    End Sub

    Private Sub lvFilesLog_DoubleClick(sender As Object, e As EventArgs) Handles lvFilesLog.DoubleClick
        ' The double click follows the same rule as BtnApriLog_Click.
        If lvFilesLog.SelectedItems.Count = 1 Then
            Dim liComp As ListViewItem = lvFilesLog.SelectedItems(0)
            Process.Start("Notepad", liComp.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so the candle timeframe is enabled only while the candle chart
    ''' is chosen.
    ''' </summary>
    Private Sub rbGraficoLadderCandele_CheckedChanged(sender As Object, e As EventArgs) Handles rbGraficoLadderCandele.CheckedChanged, rbGraficoLadderScambi.CheckedChanged
        cmbTimeFrameGrSX.Enabled = rbGraficoLadderCandele.Checked
    End Sub

    ''' <summary>
    ''' The stream mode enables only conflation. The APING mode enables the polling frequency and
    ''' the requests-per-second limit.
    ''' </summary>
    Private Sub rbAPIStream_CheckedChanged(sender As Object, e As EventArgs) Handles rbAPIStream.CheckedChanged, rbAPING.CheckedChanged
        NUP_Conflation.Enabled = rbAPIStream.Checked
        NUD_NGFreq.Enabled = rbAPING.Checked
        NUP_MaxRichiesteSec.Enabled = rbAPING.Checked
    End Sub

    Private Sub txtTelegram_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelegram.KeyPress

        ' Typed input allows digits, Backspace and "-".
        If Not (IsNumeric(e.KeyChar) Or e.KeyChar = vbBack Or e.KeyChar = "-") Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+V is accepted only when every character on the clipboard is a digit, and the pasted
    ''' text then replaces the whole box. For example, "12345" is taken, while "12a" or "-12" clears
    ''' the candidate so nothing is written. Empty clipboard text also changes nothing.
    ''' </summary>
    Private Sub txtTelegram_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTelegram.KeyDown
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.V Then
            Dim testoincollato As String = Clipboard.GetText
            For i As Integer = 1 To testoincollato.Length
                If Not IsNumeric(Mid(testoincollato, i, 1)) Then
                    testoincollato = ""
                    Exit For
                End If
            Next
            If testoincollato.Length > 0 Then
                txtTelegram.Text = testoincollato
            End If
        End If
    End Sub

    Private Sub BtnTuColSR_Click(sender As Object, e As EventArgs) Handles BtnTuColSR.Click
        ' Ticks every column and records the change through editate_colonne_sr.
        For Each itm As ListViewItem In lv_ColonneSR.Items
            itm.Checked = True
        Next
        editate_colonne_sr = True
    End Sub

    Private Sub BtnNeColSR_Click(sender As Object, e As EventArgs) Handles BtnNeColSR.Click
        ' Unticks every column and records the change the same way.
        For Each itm As ListViewItem In lv_ColonneSR.Items
            itm.Checked = False
        Next
        editate_colonne_sr = True
    End Sub

    ''' <summary>
    ''' Both cashout percentages are editable only while the option is ticked.
    ''' </summary>
    Private Sub chkCashoutPercBook_CheckedChanged(sender As Object, e As EventArgs) Handles chkCashoutPercBook.CheckedChanged
        NUD_PercBanca.Enabled = chkCashoutPercBook.Checked
        NUD_PercPunta.Enabled = chkCashoutPercBook.Checked
    End Sub

#Region "suoni"
    ''' <summary>
    ''' Default buttons write the tokenised path, not a resolved one, and BtnTest_Click resolves it
    ''' at test time.
    ''' </summary>
    Private Sub BtnDefaultBeep1_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep1.Click
        lblWav1.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep1.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep8_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep8.Click
        lblWav8.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep8.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep2_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep2.Click
        ' The default for slot 2 is beep4.wav, not beep2.wav.
        lblWav2.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep4.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale1_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale1.Click
        ' Voice defaults join a resource folder name and a resource file name, so the file chosen
        ' follows the resource strings loaded for the current language.
        lblWav1.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Ordine_Compl_Abb
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultFemale1_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale1.Click
        lblWav1.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Ordine_Compl_Abb
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale8_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale8.Click
        ' The male and female variants differ only in the folder resource. Slot 8 uses the file
        ' name resource NomeFileWav_Ordine_Parz_Abb.
        lblWav8.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Ordine_Parz_Abb
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultFemale8_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale8.Click
        lblWav8.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Ordine_Parz_Abb
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale2_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale2.Click
        ' Slot 2's voice default uses NomeFileWav_Piazzamento from the male voices folder.
        lblWav2.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Piazzamento
        editati_suoni = True
    End Sub

#End Region


End Class
