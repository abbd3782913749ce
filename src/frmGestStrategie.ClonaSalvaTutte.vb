' Handles cloning and saving for the strategy editor form. Clone requests are routed by the
' selected tree node's ImageKey or by the selected strategy file. A strategy cloned from the file
' list gets a numeric temporary id as its tag, which getIndexromTag and
' lvfile_SelectedIndexChanged use to find it until it has a file name. SalvaTutte first copies the
' form's working strategy GESTSTRTG_strategia back into ElencoFilesStrategie, then writes every
' entry not marked salvato. It asks for a path when the file is missing, and refreshes the list
' view only if at least one write succeeded.
Imports System.IO
Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

    Private Sub ClonaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClonaToolStripMenuItem.Click
        Try
            ' If no node is selected, nothing happens. If the ImageKey is not one of the listed
            ' keys, no case matches and nothing is cloned.
            If tree.SelectedNode Is Nothing = False Then
                Select Case tree.SelectedNode.ImageKey
                    Case "R" ' Regola
                        ClonaRegola(tree.SelectedNode)
                    Case "C", "CN" ' Condizione
                        ClonaCondizione(tree.SelectedNode)
                    Case "A" ' Azione
                        ClonaAzione(tree.SelectedNode)
                    ' The logical group nodes (AND/OR/MINMAX and their negated forms) are cloned
                    ' as whole condition groups, separately from single conditions "C"/"CN".
                    Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX" ' Condizione
                        ClonaNodoCondizioni(tree.SelectedNode)
                    Case "VPS", "VPP"
                        ClonaVP(tree.SelectedNode)
                End Select
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As Reflection.ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_SalvaConNome_Click(sender As Object, e As EventArgs) Handles TSB_SalvaConNome.Click
        SalvaStrategia(True)
    End Sub

    ''' <summary>
    ''' The check on m_strategiabloccata comes before any lookup, so a locked strategy shows the
    ''' warning and its list of default values is never changed.
    ''' </summary>
    Private Sub ClonaVP(ByRef nodo As TreeNode)
        Dim val As clValorePredefinito, valow As clValorePredefinito

        If m_strategiabloccata = True Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza,
                          BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Return
        End If
        Try
            Dim tg As String
            tg = nodo.Tag
            ' The node Tag holds the default value's id. If no entry has that id, val is Nothing
            ' and the method does nothing.
            val = GESTSTRTG_strategia.ValoriPredefiniti.Find(Function(x As clValorePredefinito) x.id = tg)
            If val Is Nothing = False Then
                ' Only valoredec, tipo and a name prefixed with the localized "Copia_di" text are
                ' copied into the new entry. No id is assigned to it here.
                valow = New clValorePredefinito
                valow.valoredec = val.valoredec
                valow.nome = My.Resources.RisorseBT.Copia_di & " " & val.nome
                valow.tipo = val.tipo
                GESTSTRTG_strategia.ValoriPredefiniti.Add(valow)
                ' The tree is rebuilt from the strategy and given the source entry's id. The
                ' description pane is then filled for that same id.
                showStrategyTree(Me.tree, GESTSTRTG_strategia, val.id.ToString(), Nothing, Nothing)
                ShowValorePredefinito(GESTSTRTG_strategia, val.id, txtDescrizione)
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As Reflection.ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Finds the ElencoFilesStrategie position matching a list-view tag. An unsaved new file
    ''' matches when its idnuovofile equals the tag. Any entry matches when its FileName equals the
    ''' tag, ignoring case. If nothing matches, the result is -1.
    ''' </summary>
    Private Function getIndexromTag(tag As String) As Integer
        Try
            Dim i As Integer = 0

            For Each item As clStrategiaFile In ElencoFilesStrategie
                ' The idnuovofile check runs first, but the FileName check still runs for the same
                ' item, so an entry can match either way.
                If item.nuovoFileNonSalvato = True Then
                    If item.idnuovofile = tag Then
                        Return i
                    End If
                End If
                If item.strategia.FileName.ToLower() = tag.ToLower() Then
                    Return i
                End If
                i += 1
            Next
            Return -1
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As Reflection.ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function
    Private Sub lvfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvfile.SelectedIndexChanged
        Dim isStrategy As Boolean
        Try
            ' Only a single selection is handled. With zero or several rows selected, isStrategy
            ' stays False and the strategy buttons below are disabled.
            If lvfile.SelectedItems.Count = 1 Then
                ' A tag is treated as a strategy if it contains ".bts" (a saved file path) or is
                ' numeric (the idnuovofile of an unsaved clone). For example, "c:\strat\a.bts" and
                ' "17" both go to the lookup.
                If lvfile.SelectedItems(0).Tag.ToLower().Contains(".bts") Or IsNumeric(lvfile.SelectedItems(0).Tag) Then
                    m_IndiceSelezionato = getIndexromTag(lvfile.SelectedItems(0).Tag)
                    If m_IndiceSelezionato >= 0 Then
                        SetStrategiaAttuale(ElencoFilesStrategie(m_IndiceSelezionato).strategia)
                        isStrategy = True
                        ' Save is enabled only while the selected entry has unsaved changes.
                        TSB_Save.Enabled = Not ElencoFilesStrategie(m_IndiceSelezionato).salvato
                        m_selectedtag = lvfile.SelectedItems(0).Tag
                    End If
                Else
                    ' A row whose tag is neither a .bts path nor numeric just shows its tag in the
                    ' status strip and does not change the current strategy.
                    TSS_Nomefile.Text = lvfile.SelectedItems(0).Tag
                End If
            End If
            TSB_EliminaStrat.Enabled = isStrategy
            EliminaStrategiaToolStripMenuItem.Enabled = isStrategy
            TSB_ClonaStrat.Enabled = isStrategy
            ClonaStrategiaToolStripMenuItem.Enabled = isStrategy
            lvfile.Focus()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As Reflection.ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_ClonaStrat_Click(sender As Object, e As EventArgs) Handles TSB_ClonaStrat.Click
        ClonaStrategia()
    End Sub

    ''' <summary>
    ''' Clones the entry at m_IndiceSelezionato, so a strategy row must already be selected, as the
    ''' enabling logic in lvfile_SelectedIndexChanged ensures.
    ''' </summary>
    Private Sub ClonaStrategia()
        Try
            Dim strat As clStrategia
            strat = ElencoFilesStrategie(m_IndiceSelezionato).strategia.Clone()

            strat.nome = My.Resources.RisorseBT.Copia_di & " " & strat.nome
            ' With FileName cleared, SalvaTutte's File.Exists test fails for the clone, so the
            ' clone is saved through the Save dialog.
            strat.FileName = ""
            ' staccaID is called twice: once for the strategy's own id and once for the file
            ' entry's idnuovofile, which later acts as its numeric list-view tag.
            strat.id = staccaID()
            TSB_NuovaRegola.Visible = True
            Dim csf As clStrategiaFile
            csf = New clStrategiaFile
            csf.strategia = strat
            csf.salvato = False
            csf.nuovoFileNonSalvato = True
            csf.idnuovofile = staccaID()
            ElencoFilesStrategie.Add(csf)
            SetStrategiaAttuale(strat)
            AggiornaLVStrategie(lvfile.Tag, "")

            ' Selecting the last row raises lvfile_SelectedIndexChanged, which re-resolves the
            ' index through the new tag and updates the toolbar state.
            lvfile.Items(lvfile.Items.Count - 1).Selected = True
            lvfile.Items(lvfile.Items.Count - 1).EnsureVisible()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As Reflection.ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub TSB_SalvaTutte_Click(sender As Object, e As EventArgs) Handles TSB_SalvaTutte.Click
        SalvaTutte()
    End Sub

    Private Sub SalvaTutte()
        Try
            Dim savedsomething As Boolean = False
            ' Copies the strategy open in the form back into its list entry before the loop, so
            ' the in-form edits are what get written. This is skipped when m_IndiceSelezionato is
            ' not a valid index.
            If m_IndiceSelezionato >= 0 AndAlso m_IndiceSelezionato < ElencoFilesStrategie.Count Then
                ElencoFilesStrategie(m_IndiceSelezionato).strategia = GESTSTRTG_strategia
            End If
            ' Entries already marked salvato are skipped, so only changed or new strategies are
            ' written.
            For Each item As clStrategiaFile In ElencoFilesStrategie
                If item.salvato = False Then
                    ' An existing file is overwritten silently. An empty name or a missing file
                    ' falls through to the dialog.
                    If item.strategia.FileName <> "" AndAlso File.Exists(item.strategia.FileName) Then
                        If SalvaStrategiaSuFile(item.strategia.FileName, item.strategia) = True Then
                            item.salvato = True
                            savedsomething = True
                        End If
                    Else
                        ' Chiedi il percorso se non esiste
                        Dim premutook As Boolean
                        premutook = False
                        With SaveFileDialog1
                            ' The dialog opens in the folder shown by the list view and proposes
                            ' the strategy name as the file name with a .bts extension.
                            .InitialDirectory = lvfile.Tag
                            .FileName = item.strategia.nome
                            .Filter = My.Resources.RisorseBT.File_Strategia_Filter
                            .DefaultExt = "bts"
                        End With
                        Dim nomecompleto As String = ""
                        If SaveFileDialog1.ShowDialog = vbOK Then
                            'carica percorso
                            nomecompleto = SaveFileDialog1.FileName.ToLower()
                            premutook = True
                        Else
                            ' Cancelling leaves this entry unsaved and moves on to the next one,
                            ' so one cancel does not stop the other saves.
                            premutook = False
                        End If
                        If premutook = True Then
                            If SalvaStrategiaSuFile(nomecompleto, item.strategia) = True Then
                                item.salvato = True
                                ' nuovoFileNonSalvato is cleared only on this path. Entries saved
                                ' over an existing file keep whatever value they already had.
                                item.nuovoFileNonSalvato = False
                                savedsomething = True
                            End If
                        End If

                    End If
                End If
            Next
            ' The list is rebuilt only after at least one successful write, so a run where nothing
            ' was saved leaves the list view as it was.
            If savedsomething = True Then
                AggiornaLVStrategie(lvfile.Tag, "")
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As Reflection.ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Unlike the other handlers in this file, a failure here is also reported to the user
            ' with the exception message.
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza,
                          BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub
    Private Sub txtdescrizionestrategia_TextChanged(sender As Object, e As EventArgs) Handles txtdescrizionestrategia.TextChanged
        ' When m_notextchangeddescr is True, the text change is ignored, so the description box
        ' can be filled without marking the strategy as edited.
        If m_notextchangeddescr = False Then
            GESTSTRTG_strategia.descrizione = txtdescrizionestrategia.Text
            ' afterElementEdit is called with False after copying the text into the working
            ' strategy.
            afterElementEdit(False)
        End If
    End Sub
    Private Sub lvfile_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvfile.DrawColumnHeader
        Try
            Dim rec As Rectangle

            rec = e.Bounds
            ' A zero-width column falls back to default drawing instead of being custom painted.
            If rec.Width > 0 Then
                ' The fill and border rectangle is shrunk by 2 pixels in each direction, leaving a
                ' gap between adjacent headers. The text still uses the full bounds.
                rec.Width -= 2
                rec.Height -= 2
                e.Graphics.FillRectangle(temaSelezionato.brush_listviewSfondoIntestazione, rec)
                e.Graphics.DrawRectangle(Pens.LightGray, rec)

                e.Graphics.DrawString(e.Header.Text, e.Font, temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrato)
                ' sender is late-bound here, so Columns.count is resolved at run time against the
                ' list view that raised the event.
                If e.ColumnIndex = sender.Columns.count - 1 Then
                    ' Disegna l'header anche sopra l'ultima colonna, perchè di solito è più larga delle altre
                    DisegnaOltreHeader(sender, e.Bounds)
                End If
            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As Reflection.ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
