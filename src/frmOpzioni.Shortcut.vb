' Sets up the sound, keyboard-shortcut and race-time sections of the options form, and draws its
' tabs, combo boxes and list views itself. Default buttons write preset wav paths into the lblWav
' labels and raise editati_suoni. For shortcuts, picking a row in lvShortCuts splits its text into
' modifier check boxes and a key name, and BtnSetSC rebuilds the text and checks it. A new
' shortcut is refused if another row already has it. For menu-item entries it must also pass
' testShortCutKey. Both default-reset paths rebuild their list view from getShortCutDefault or
' getDefaultRaceDuration.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.Text
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports Betfair.ESAClient

Partial Public Class frmOpzioni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each default button writes a preset path into one slot label and raises editati_suoni, so
    ''' the sound settings count as changed. Male, female and beep buttons for the same slot write
    ''' to the same label, so the last one clicked wins.
    ''' </summary>
    Private Sub BtnDefaultFemale2_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale2.Click
        ' Default paths keep the literal [PROGRAMDATA] token in front; it is not resolved here.
        lblWav2.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Piazzamento
        editati_suoni = True
    End Sub

    ''' <summary>
    ''' Beep defaults point straight at a file in the sounds folder. The voice defaults instead add
    ''' a male or female subfolder resource and a named wav resource.
    ''' </summary>
    Private Sub BtnDefaultBeep3_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep3.Click
        lblWav3.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep2.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep5_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep5.Click
        lblWav5.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep5.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep4_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep4.Click
        lblWav4.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep3.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep6_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep6.Click
        lblWav6.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep6.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep7_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep7.Click
        lblwav7.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep7.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep9_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep9.Click
        lblwav9.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep9.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep11_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep11.Click
        lblwav11.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep11.wav"
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultBeep12_Click(sender As Object, e As EventArgs) Handles BtnDefaultBeep12.Click
        lblwav12.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & "\beep12.wav"
        editati_suoni = True
    End Sub

    ''' <summary>
    ''' Slots 7 and 9 are written with the lowercase lblwav names. These are the same labels the
    ''' beep buttons for those slots set.
    ''' </summary>
    Private Sub BtnDefaultMale7_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale7.Click
        lblwav7.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Goal
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale9_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale9.Click
        lblwav9.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Evento_Sta_Per_Iniziare
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultFemale7_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale7.Click
        lblwav7.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Goal
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultFemale9_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale9.Click
        lblwav9.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Evento_Sta_Per_Iniziare
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale6_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale6.Click
        lblWav6.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Mercato_Chiuso
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultFemale6_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale6.Click
        lblWav6.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Mercato_Chiuso
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale4_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale4.Click
        lblWav4.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Mercato_Sospeso
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultFemale4_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale4.Click
        lblWav4.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_Mercato_Sospeso
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale5_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale5.Click
        lblWav5.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_InGioco
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultFemale5_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale5.Click
        lblWav5.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_InGioco
        editati_suoni = True
    End Sub

    Private Sub BtnDefaultMale3_Click(sender As Object, e As EventArgs) Handles BtnDefaultMale3.Click
        lblWav3.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_MALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_CancOrdineRiuscita
        editati_suoni = True

    End Sub

    Private Sub BtnDefaultFemale3_Click(sender As Object, e As EventArgs) Handles BtnDefaultFemale3.Click
        lblWav3.Text = "[PROGRAMDATA]\" & GLOB_SOUNDS_FOLDER_NAME & My.Resources.RisorseBT.SOUNDS_FEMALE_VOICES_FOLDER & My.Resources.RisorseBT.NomeFileWav_CancOrdineRiuscita
        editati_suoni = True
    End Sub

    Private Sub lvShortCuts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvShortCuts.SelectedIndexChanged

        ' The editor group is shown only for exactly one selected row. With no selection or
        ' several rows it is hidden, so BtnSetSC's own single-row check is the only guard if it is
        ' clicked anyway.
        If lvShortCuts.SelectedItems.Count = 1 Then
            ' aggiorna controls della selezione
            Dim key As String = lvShortCuts.SelectedItems.Item(0).SubItems(2).Text
            ' Column 2 holds the whole shortcut text. Removing the modifier prefixes leaves the
            ' bare key name, so "CTRL+ALT+F5" becomes "F5".
            key = key.Replace("CTRL+", "").Replace("ALT+", "").Replace("SHIFT+", "")
            ' The check boxes are set from the unstripped text, so each modifier's presence is
            ' read before its prefix is gone.
            chkSC_CTRL.Checked = lvShortCuts.SelectedItems.Item(0).SubItems(2).Text.Contains("CTRL")
            chkSC_ALT.Checked = lvShortCuts.SelectedItems.Item(0).SubItems(2).Text.Contains("ALT")
            chkSC_SHIFT.Checked = lvShortCuts.SelectedItems.Item(0).SubItems(2).Text.Contains("SHIFT")
            lbldescrSC.Text = lvShortCuts.SelectedItems.Item(0).SubItems(1).Text
            txtSC_Key.Text = key
            gbShortCut.Visible = True
        Else
            gbShortCut.Visible = False
        End If

    End Sub

    Private Sub txtSC_Key_KeyUp(sender As Object, e As KeyEventArgs) Handles txtSC_Key.KeyUp
        ' Whatever the text box has just inserted is replaced by the Keys enum name of the
        ' released key. Pressing F5 gives "F5", and the digit 1 gives "D1". This is the same form
        ' KeysConverter parses in BtnSetSC.
        txtSC_Key.Text = e.KeyCode.ToString()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Throws away the current list and rebuilds it from the default of each entry in shortcuttags.
    ''' Any exception is swallowed silently, which can leave the list partly rebuilt.
    ''' </summary>
    Private Sub BtnSC_Default_Click(sender As Object, e As EventArgs) Handles BtnSC_Default.Click
        Try
            lvShortCuts.Items.Clear()
            Dim shortcutsdefault = New List(Of clOPT_ShortCut)
            For Each st In shortcuttags.ToList
                shortcutsdefault.Add(getShortCutDefault(st))
            Next
            ' Rows are sorted by description. Column 0 stays empty, column 1 is the description
            ' and column 2 is the shortcut text that the selection and duplicate checks read.
            For Each shortc In shortcutsdefault.OrderBy(Function(f) f.description)
                Dim lvi = lvShortCuts.Items.Add("")
                lvi.SubItems.Add(shortc.description)
                lvi.SubItems.Add(shortc.GetString)
                ' The tag is kept on the row so BtnSetSC can look the option up again with
                ' BTOptions.getShortcutByTag.
                lvi.Tag = shortc.tag
                lvi.Checked = shortc.attivo
            Next

            ' The flag is raised even though only defaults were loaded, so the rebuilt list counts
            ' as an edit.
            editati_shortcuts = True

            ' Under the dark theme the list needs an extra forced redraw beyond the header after
            ' being refilled.
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvShortCuts)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnSetSC_Click(sender As Object, e As EventArgs) Handles BtnSetSC.Click

        If lvShortCuts.SelectedItems.Count = 1 Then
            Dim nuovaScorciatoia As String = ""
            ' Prefixes are added in SHIFT, CTRL, ALT order. The duplicate check below compares
            ' this exact text, so modifier order is part of the match.
            If chkSC_SHIFT.Checked Then nuovaScorciatoia &= "SHIFT+"
            If chkSC_CTRL.Checked Then nuovaScorciatoia &= "CTRL+"
            If chkSC_ALT.Checked Then nuovaScorciatoia &= "ALT+"
            nuovaScorciatoia &= txtSC_Key.Text
            Dim giaEsiste As Boolean
            For Each lvit As ListViewItem In lvShortCuts.Items
                ' The selected row is skipped, so giving a row back its own current shortcut is
                ' not a duplicate.
                If lvit Is lvShortCuts.SelectedItems.Item(0) Then Continue For
                If lvit.SubItems(2).Text = nuovaScorciatoia Then
                    giaEsiste = True
                    Exit For
                End If
            Next
            If Not giaEsiste Then
                ' verifica memonic ammesse
                Dim cnv_from_string As New System.Windows.Forms.KeysConverter
                ' The bare key name is parsed back into a Keys value, and the checked modifiers
                ' are then ORed in. With CTRL checked and "F5" the result is Keys.F5 Or
                ' Keys.Control.
                Dim questekeys As System.Windows.Forms.Keys = cnv_from_string.ConvertFromString(txtSC_Key.Text)
                If chkSC_CTRL.Checked Then questekeys = questekeys Or Keys.Control
                If chkSC_SHIFT.Checked Then questekeys = questekeys Or Keys.Shift
                If chkSC_ALT.Checked Then questekeys = questekeys Or Keys.Alt

                ' Only options marked as menu items must pass the menu shortcut test. Other
                ' entries take the new text as it is.
                If BTOptions.getShortcutByTag(lvShortCuts.SelectedItems.Item(0).Tag).menuitem Then
                    ' testa se consentita memonica
                    If Not testShortCutKey(questekeys) Then
                        ' The rejected text is shown before the message, and the row keeps its old
                        ' shortcut.
                        ShowBT_MSGBOX(Me, nuovaScorciatoia & vbNewLine & My.Resources.RisorseBT.SC_ERROR,
                                      My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 350, 200, True, "")
                    Else
                        lvShortCuts.SelectedItems.Item(0).SubItems(2).Text = nuovaScorciatoia
                    End If
                Else
                    lvShortCuts.SelectedItems.Item(0).SubItems(2).Text = nuovaScorciatoia
                End If

                ' Raised whenever no duplicate was found, including when the menu-item test
                ' rejected the value and nothing changed.
                editati_shortcuts = True
            Else
                ' A duplicate shows the bare error message and leaves both the row and
                ' editati_suoni or editati_shortcuts unchanged.
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.SC_ERROR,
                              My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 350, 200, True, "")
                Exit Sub

            End If
        End If

    End Sub

    ''' <summary>
    ''' Each DrawItem call repaints the whole strip. The client area is filled first, then every tab
    ''' is drawn, with the selected one highlighted, whichever tab the event was raised for.
    ''' </summary>
    Private Sub TabOpzioni_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabOpzioni.DrawItem

        Try
            ' The sender is used late-bound as the tab control, so ClientRectangle, TabPages and
            ' GetTabRect are resolved at run time.
            e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
            With sender
                For t As Integer = 0 To .TabPages.Count - 1
                    Dim t_ As TabPage = .TabPages(t)
                    Dim r As Rectangle = .GetTabRect(t)
                    If .SelectedIndex = t Then
                        e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, r)
                    End If
                    ' Tab captions use the shared GLOB_sf_centrosx string format inside each tab's
                    ' rectangle.
                    e.Graphics.DrawString(.TabPages(t).Text, e.Font, temaSelezionato.brush_genericFG, r, GLOB_sf_centrosx)
                Next
            End With

        Catch ex As Exception
            ' ignora quando non inizializzato
        End Try

    End Sub

    ''' <summary>
    ''' Checks a key combination by assigning it to a main-form menu item's ShortcutKeys. The test
    ''' depends on that setter throwing for a combination it does not accept. The parameter is
    ''' passed ByRef but is not changed.
    ''' </summary>
    Private Function testShortCutKey(ByRef questekeys As Keys) As Boolean
        Try
            GLOB_MAINFORM.Encript_TSMI.ShortcutKeys = questekeys
            ' The trial value is cleared straight away. After any successful test that menu item
            ' is left with no shortcut at all, whatever it had before.
            GLOB_MAINFORM.Encript_TSMI.ShortcutKeys = Keys.None
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Column 1 of each row is reset from the default duration looked up by the row's first-column
    ''' text. The numeric editor is hidden so it cannot keep showing a value from before the reset.
    ''' </summary>
    Private Sub BtnDefaultRaceTimes_Click(sender As Object, e As EventArgs) Handles BtnDefaultRaceTimes.Click
        Try
            For Each elemento As ListViewItem In lvRaceTimes.Items
                elemento.SubItems(1).Text = getDefaultRaceDuration(elemento.Text).ToString
            Next
            NUD_Race_Time.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every listed combo box shares one owner-draw routine, so styling changes belong in
    ''' BT_COMBO_DrawItem.
    ''' </summary>
    Private Sub COMBO_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbLargGraf.DrawItem,
                                                                                 cmbAltCelle.DrawItem,
                                                                                 cmblargcelle.DrawItem,
                                                                                 CmbChartFreq.DrawItem,
                                                                                 CmbChartTimeframe.DrawItem,
                                                                                 cmbTimeFrameGrSX.DrawItem,
                                                                                 cmbTimeFrameGriglia.DrawItem,
                                                                                 cmbquoteTendenza.DrawItem,
                                                                                 CmbLingua.DrawItem,
                                                                                 CmbUnitaTempo.DrawItem,
                                                                                 CmbSecondiRTCharts.DrawItem,
                                                                                 CmbRSI.DrawItem,
                                                                                 cmbPreselTabLadder.DrawItem,
                                                                                 CBTimeSaldo.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub

    Private Sub listviews_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lv_ColonneSR.DrawColumnHeader,
                                                                                                         lvFilesLog.DrawColumnHeader,
                                                                                                         lvShortCuts.DrawColumnHeader
        ' The column's DisplayIndex, its on-screen position after any reordering, is passed along
        ' as well as the header event itself.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub

    Private Sub listviews_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvEventTypes.DrawItem,
                                                                                             lv_ColonneSR.DrawItem,
                                                                                             lvFilesLog.DrawItem,
                                                                                             lvShortCuts.DrawItem
        ' Only column headers are custom drawn. Rows and subitems in these list views use the
        ' default rendering.
        e.DrawDefault = True
    End Sub

    Private Sub listviews_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvEventTypes.DrawSubItem,
                                                                                                   lv_ColonneSR.DrawSubItem,
                                                                                                   lvFilesLog.DrawSubItem,
                                                                                                   lvShortCuts.DrawSubItem
        e.DrawDefault = True
    End Sub
End Class
