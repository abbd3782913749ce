' Manages named option sets on the options form, each stored as a .bto file in the settings folder
' under the shared files folder and chosen through cmbConfigurazioni. Saving runs
' DaFRMOpzioniASetOpzioni then SalvaSetOpzioniSuFile; applying runs LeggiSetOpzioniDaFile then
' DaSetOpzioniAFRMOpzioni. Each change on disk is followed by LeggiConfigurazioni before the combo
' selection is restored. The combo entry at index 0 is never treated as a set file, and the
' selection handler keeps the per-set buttons disabled for it. The file also handles the
' event-type checklist, which raises editati_sports, and the strategy picker menu.
Imports System.IO
Imports System.Reflection

Partial Public Class frmOpzioni
    Inherits System.Windows.Forms.Form

#Region "Gestione Set Opzioni"
    Private Sub BtnCFGAdd_Click(sender As Object, e As EventArgs) Handles BtnCFGAdd.Click
        Try
            Dim nuovonome As String = InputBox(My.Resources.RisorseBT.Set_Opzioni_Indicare_Nome, My.Resources.RisorseBT.Set_Opzioni_Creazione)
            ' InputBox returns an empty string when cancelled, so this test also covers
            ' cancelling. Unlike rename, the name is not trimmed, so a name made only of spaces
            ' passes this test.
            If nuovonome.Length > 0 Then
                ' The folder is created on first use, and the second Exists check skips the save
                ' if creation did not take effect.
                If Not Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_SETTINGS_FOLDER_NAME) Then Directory.CreateDirectory(GLOBAL_cartellafilescomuni & GLOB_SETTINGS_FOLDER_NAME)
                If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_SETTINGS_FOLDER_NAME) Then
                    ' The set's name becomes the file name. For example, "Scalping" gives <shared
                    ' folder><settings folder>\Scalping.bto.
                    Dim nomefile As String = GLOBAL_cartellafilescomuni & GLOB_SETTINGS_FOLDER_NAME & "\" & nuovonome & ".bto"
                    If File.Exists(nomefile) Then
                        ' Only a Cancel result stops the overwrite; any other result deletes the
                        ' existing file so the new set replaces it.
                        If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Set_Opzioni_Sovrascrivi, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then Exit Sub
                        File.Delete(nomefile)
                    End If

                    Dim set_opzioni As New SetOpzioni
                    ' Copies the current state of the form's controls into a fresh SetOpzioni, so
                    ' the new set holds what is on screen, including unapplied edits.
                    DaFRMOpzioniASetOpzioni(Me, set_opzioni, False)

                    If SalvaSetOpzioniSuFile(nomefile, set_opzioni) Then
                        LeggiConfigurazioni()
                        ' The combo is rebuilt by the reload, so the new entry is found again by
                        ' its full path. Find yields Nothing if no entry has that path.
                        cmbConfigurazioni.SelectedItem = elementicombo.Find(Function(x) x.idSelezione = nomefile)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles BtnCFGDelete.Click
        Try
            ' Index 0 is excluded, so the first combo entry can never be deleted.
            If cmbConfigurazioni.SelectedIndex > 0 Then
                ' Unlike the overwrite prompts, which exit only on Cancel, deletion goes ahead
                ' only on an Ok result.
                If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Set_Opzioni_Eliminare_Richiesta, vbNewLine & "<" & cmbConfigurazioni.SelectedItem.Description & ">"), "Elimina Set di Opzioni", BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                    File.Delete(cmbConfigurazioni.SelectedItem.idSelezione)
                    LeggiConfigurazioni()
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub cmbConfigurazioni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbConfigurazioni.SelectedIndexChanged
        ' All five per-set buttons follow the same rule. The save handler relies on this, because
        ' it does not check the index itself.
        BtnCFGDelete.Enabled = cmbConfigurazioni.SelectedIndex > 0
        BtnCFGImposta.Enabled = cmbConfigurazioni.SelectedIndex > 0
        BtnCFGSave.Enabled = cmbConfigurazioni.SelectedIndex > 0
        BtnCFGRename.Enabled = cmbConfigurazioni.SelectedIndex > 0
        BtnEsportaSet.Enabled = cmbConfigurazioni.SelectedIndex > 0
    End Sub

    Private Sub BtnCFGImposta_Click(sender As Object, e As EventArgs) Handles BtnCFGImposta.Click
        Try
            If cmbConfigurazioni.SelectedIndex > 0 Then
                ' The selected value is used directly as the path of the set file.
                Dim nomefile As String = cmbConfigurazioni.SelectedValue
                If File.Exists(nomefile) Then
                    Dim set_opzioni As SetOpzioni = LeggiSetOpzioniDaFile(nomefile)
                    If set_opzioni IsNot Nothing Then
                        DaSetOpzioniAFRMOpzioni(Me, set_opzioni)
                        ' The whole form has just been overwritten from the set rather than edited
                        ' control by control, so every section's edited flag is raised.
                        editati_stakes = True
                        editati_shortcuts = True
                        editate_colonne_sr = True
                        editati_colori = True
                        editato_hb = True
                        editato_prop_griglia = True
                        editato_trading = True
                        editati_sports = True
                        editati_suoni = True

                        ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Set_Opzioni_Leggi, vbNewLine & vbNewLine & "<" & cmbConfigurazioni.SelectedItem.Description & ">." & vbNewLine & vbNewLine), My.Resources.RisorseBT.Operazione_completata, BTMSGBoxIcon.info, "", "", Nothing, 0, 0, True, "")
                    End If
                Else
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.File_non_trovato, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnSaveCFG_Click(sender As Object, e As EventArgs) Handles BtnCFGSave.Click
        Try
            ' The path is read straight from the selected item with no index check. The button is
            ' enabled only when index > 0, so the first entry cannot reach here.
            Dim nomefile As String = cmbConfigurazioni.SelectedItem.idSelezione
            If nomefile.Length > 0 Then
                If File.Exists(nomefile) Then
                    If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Set_Opzioni_Sovrascrivere, My.Resources.RisorseBT.Set_Opzioni_Sovrascrivere_Conferma, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then Exit Sub

                    Dim set_opzioni As New SetOpzioni
                    ' The form's state is captured before the old file is deleted and rewritten
                    ' under the same path.
                    DaFRMOpzioniASetOpzioni(Me, set_opzioni, False)
                    File.Delete(nomefile)
                    If SalvaSetOpzioniSuFile(nomefile, set_opzioni) Then
                        LeggiConfigurazioni()
                        ' The rebuilt combo is reselected by path, the same way as when a set is
                        ' created.
                        cmbConfigurazioni.SelectedItem = elementicombo.Find(Function(x) x.idSelezione = nomefile)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnRename_Click(sender As Object, e As EventArgs) Handles BtnCFGRename.Click
        Try
            If cmbConfigurazioni.SelectedIndex > 0 Then
                Dim indice_attuale As Integer = cmbConfigurazioni.SelectedIndex
                Dim nuovonome As String
                ' This call is paired with ReTopMostAll below, which runs whether or not a name is
                ' entered. Keep both calls around the InputBox.
                UnTopMostAll()
                nuovonome = InputBox(My.Resources.RisorseBT.Set_Opzioni_Rinomina_Nuovo_Nome & vbNewLine & "<" & cmbConfigurazioni.SelectedItem.Description & ">", My.Resources.RisorseBT.Set_Opzioni_Rinomina, cmbConfigurazioni.SelectedItem.Description)
                If nuovonome.Trim.Length > 0 Then
                    ' Trimming is used only for the emptiness test; the untrimmed name builds the
                    ' path.
                    Dim nomefile As String = GLOBAL_cartellafilescomuni & GLOB_SETTINGS_FOLDER_NAME & "\" & nuovonome & ".bto"

                    Dim set_opzioni As SetOpzioni = LeggiSetOpzioniDaFile(cmbConfigurazioni.SelectedItem.idSelezione)
                    ' The original file is deleted only after the new one is saved, and only when
                    ' the path has changed.
                    If set_opzioni IsNot Nothing AndAlso SalvaSetOpzioniSuFile(nomefile, set_opzioni) Then
                        ' The paths are compared ignoring case, as full paths. For example,
                        ' renaming "Set1" to "set1" rewrites the same file and deletes nothing. A
                        ' rename to a different name deletes the old file.
                        If Not String.Equals(Path.GetFullPath(nomefile), Path.GetFullPath(cmbConfigurazioni.SelectedItem.idSelezione), StringComparison.OrdinalIgnoreCase) Then File.Delete(cmbConfigurazioni.SelectedItem.idSelezione)
                    End If
                    LeggiConfigurazioni()
                End If
                ReTopMostAll(Me)
                ' The selection is restored by position, not by path, so it lands on whichever
                ' entry holds that index after the reload.
                cmbConfigurazioni.SelectedIndex = indice_attuale
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnEsportaSet_Click(sender As Object, e As EventArgs) Handles BtnEsportaSet.Click
        Try
            If cmbConfigurazioni.SelectedIndex > 0 Then
                Dim nomefile As String = cmbConfigurazioni.SelectedValue
                Dim nomefile_esportazione As String = ""


                If File.Exists(nomefile) Then
                    SaveFileDialog1.Title = My.Resources.RisorseBT.DIALOG_Salva
                    SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    SaveFileDialog1.Filter = My.Resources.RisorseBT.File_SetOpzioni_Filter
                    SaveFileDialog1.DefaultExt = "bto"
                    ' The dialog proposes the set's own name without ".bto". For example,
                    ' "...\Scalping.bto" becomes "Scalping", and DefaultExt adds the extension
                    ' back.
                    SaveFileDialog1.FileName = Path.GetFileNameWithoutExtension(nomefile)
                    Dim retdlg As Boolean = SaveFileDialog1.ShowDialog() = DialogResult.OK
                    If retdlg Then
                        nomefile_esportazione = SaveFileDialog1.FileName
                    End If

                    If retdlg Then
                        ' File.Copy overwrites here, since the dialog has already asked the user to
                        ' confirm replacing an existing target.
                        File.Copy(nomefile, nomefile_esportazione, True)
                    End If
                Else
                    MsgBox(My.Resources.RisorseBT.File_non_trovato, vbApplicationModal, My.Resources.RisorseBT.Errore)
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnImportaSet_Click(sender As Object, e As EventArgs) Handles BtnImportaSet.Click
        Try
            Dim nomefile As String = ""
            Dim nomefile_importazione As String = ""
            Dim importa As Boolean

            With OpenFileDialog1
                .Title = My.Resources.RisorseBT.DIALOG_Apri
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .Filter = My.Resources.RisorseBT.File_SetOpzioni_Filter
                .DefaultExt = "bto"
                .FileName = ""

                If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                    nomefile = OpenFileDialog1.FileName
                    ' The imported file keeps its own file name and goes into the settings folder.
                    ' The file name decides which existing set it would replace.
                    nomefile_importazione = GLOBAL_cartellafilescomuni & GLOB_SETTINGS_FOLDER_NAME & "\" & Path.GetFileName(nomefile)

                    ' If the chosen file already is the target in the settings folder, nothing
                    ' happens. Without this check, the deletion below would remove the source
                    ' before the copy.
                    If nomefile.Length > 0 AndAlso Not String.Equals(Path.GetFullPath(nomefile), Path.GetFullPath(nomefile_importazione), StringComparison.OrdinalIgnoreCase) Then
                        If File.Exists(nomefile_importazione) Then
                            ' importa starts False, so an answer other than Ok leaves both the
                            ' existing file and the combo untouched.
                            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.File_Opzioni_Esiste_Gia, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                                importa = True
                                File.Delete(nomefile_importazione)
                            End If
                        Else
                            importa = True
                        End If

                        If importa Then
                            ' The target was either absent or deleted just above, so this copy
                            ' runs without overwriting.
                            File.Copy(nomefile, nomefile_importazione)
                            LeggiConfigurazioni()
                        End If
                    End If
                End If

            End With
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
#End Region

#Region "Gestione Tipi di Sport"
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        For Each it As ListViewItem In lvEventTypes.Items
            ' Setting Checked also raises lvEventTypes_ItemChecked for each item whose state
            ' changes. The explicit flag below still marks the list as edited when there are no
            ' items, or when every item already had that state.
            it.Checked = True
        Next
        editati_sports = True
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        For Each it As ListViewItem In lvEventTypes.Items
            it.Checked = False
        Next
        editati_sports = True
    End Sub

    Private Sub lvEventTypes_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvEventTypes.ItemChecked
        ' Any user or code change to an item's check state marks the sports selection as edited.
        editati_sports = True
    End Sub
#End Region

#Region "Gestione Strategie"
    Private Sub BtnSelStrategia_Click(sender As Object, e As EventArgs) Handles BtnSelStrategia.Click
        Try
            ' The menu is rebuilt on every click, so clearing it first stops entries from piling
            ' up across clicks.
            ContextMenuStrip1.Items.Clear()
            If Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then
                ' Inside this method, "path" is this local string and not System.IO.Path, because
                ' Visual Basic names are case-insensitive.
                Dim path As String = GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME
                CreaMenuCartellaStrategie(path, ContextMenuStrip1.Items)
                ' The menu opens just below the clicked control. The point is relative to that
                ' control: x = 0, y = its height.
                ContextMenuStrip1.Show(sender, New Point(0, sender.Height))
            Else
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
End Class
