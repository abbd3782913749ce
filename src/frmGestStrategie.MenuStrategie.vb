' Handlers for the strategy-editor form's menus, toolbar buttons, tree view, file list and context
' menu, each of which either acts directly or hands off to editing, saving and moving routines on
' the same partial class. They share the loaded strategy in GESTSTRTG_strategia, the list entries
' in ElencoFilesStrategie with the selected entry index m_IndiceSelezionato, and the current
' folder path stored in lvfile.Tag. Node kinds in the tree are told apart by ImageKey ("S", "R",
' "C", "CN", "A", "AZ"), and the node's Tag carries the id used to look up the underlying object.
' The flag m_PrevieniEspandiNodo is set elsewhere and cleared by the tree handlers here, so it
' suppresses only one expand or collapse.
Imports System.ComponentModel
Imports System.IO
Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

#Region "COSTANTI"
#End Region

#Region "VARIABILI"
#End Region

#Region "PROPRIETA'"

#End Region


#Region "BOTTONI E MENU PRINCIPALI"


    Private Sub ClonaStrategiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClonaStrategiaToolStripMenuItem.Click
        ClonaStrategia()
    End Sub

    Private Sub SalvaTutteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvaTutteToolStripMenuItem.Click
        SalvaTutte()
    End Sub

    Private Sub SalvaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvaToolStripMenuItem.Click
        ' False keeps the current file name; the "save as" item below passes True to the same
        ' routine.
        SalvaStrategia(False)
    End Sub

    Private Sub SalvaConNomeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvaConNomeToolStripMenuItem.Click
        SalvaStrategia(True)
    End Sub

    Private Sub RinominaStrategiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RinominaStrategiaToolStripMenuItem.Click
        Try
            ' Nothing to rename when no strategy is loaded.
            If GESTSTRTG_strategia Is Nothing Then Return
            ' The prompt is prefilled with the current name; InputBox returns an empty string when
            ' the user cancels, which the length check below treats as "no change".
            Dim nuovonome As String = InputBox(My.Resources.RisorseBT.Nuovo_Nome_Strategia, My.Resources.RisorseBT.Rinomina_Strategia, GESTSTRTG_strategia.nome)
            If nuovonome.Length > 0 Then
                ' The list row index is captured before the tree is rebuilt and the title changed,
                ' and is used at the end to reselect and scroll back to the same row.
                Dim IndexTMP As Integer = lvfile.SelectedItems(0).Index
                GESTSTRTG_strategia.nome = nuovonome



                ' The tree is rebuilt from the object model, so the new name appears on the
                ' strategy node without editing tree nodes by hand.
                showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)

                Me.Text = m_titolobase & " | " & GESTSTRTG_strategia.nome

                If lvfile.SelectedItems.Count = 1 Then
                    ' The list label is updated in place rather than by reloading the folder,
                    ' which keeps the row and its index unchanged.
                    lvfile.SelectedItems.Item(0).Text = nuovonome
                End If

                ' Only top-level nodes are checked; any with ImageKey "S" is scrolled into view.
                For Each t As TreeNode In tree.Nodes
                    If t.ImageKey = "S" Then
                        t.EnsureVisible()
                    End If
                Next


                lvfile.Items(IndexTMP).Selected = True
                lvfile.Items(IndexTMP).EnsureVisible()
                afterElementEdit(False)
            End If
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            ' Builds a description of the failing method in the form
            ' "Namespace.frmGestStrategie.MethodName(System.Object sender,System.EventArgs e)".
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' A double-click on a TreeView node toggles its expansion. The flag is set on the second
    ''' MouseDown (tree_MouseDown), before that toggle, and cleared here once the double-click has
    ''' been handled.
    ''' </summary>
    Private Sub tree_DoubleClick(sender As Object, e As EventArgs) Handles tree.DoubleClick
        m_PrevieniEspandiNodo = False
    End Sub

    Private Sub TSB_NuovoNodoCondiz_Click(sender As Object, e As EventArgs) Handles TSB_NuovoNodoCondiz.Click
        EditaNodoCondizioni(tree.SelectedNode, True)
    End Sub

    Private Sub NuovoNodoCondizioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuovoNodoCondizioniToolStripMenuItem.Click
        EditaNodoCondizioni(tree.SelectedNode, True)
    End Sub

    Private Sub NuovaAzioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuovaAzioneToolStripMenuItem.Click
        ' The third argument is True when the selected node itself has ImageKey "AZ", and False
        ' for any other node kind.
        EditaAzione(tree.SelectedNode, True, tree.SelectedNode.ImageKey = "AZ")
    End Sub

    Private Sub NuovaCondizioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuovaCondizioneToolStripMenuItem.Click
        EditaCondizione(tree.SelectedNode, True)
    End Sub

    Private Sub IncollaNodoCondizioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncollaNodoCondizioniToolStripMenuItem.Click
        Try
            ' The selected node's Tag is the id of the target condition node; a clone of
            ' m_nodoCondCopiato is appended to its children, so pasting twice gives two
            ' independent copies rather than one shared object.
            GESTSTRTG_strategia.getNodoCondById(CStr(tree.SelectedNode.Tag)).nodi.Add(CType(m_nodoCondCopiato.Clone, clNodoCondizioni))
            ' The tree is redrawn from the strategy so the pasted branch becomes visible.
            showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
            afterElementEdit(True)
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try
    End Sub

    Private Sub TSB_TopMost_Click(sender As Object, e As EventArgs) Handles TSB_TopMost.Click
        ' The checked state is toggled here by hand and then copied to the form's TopMost, so the
        ' button and the window stay in step.
        TSB_TopMost.Checked = Not TSB_TopMost.Checked
        Me.TopMost = TSB_TopMost.Checked
    End Sub
    Private Sub CollassaNodiRegoleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollassaNodiRegoleToolStripMenuItem.Click
        ' Only the direct children of the first root node are collapsed; deeper nodes keep their
        ' own expanded state and reappear that way when a parent is reopened.
        For Each nodo As TreeNode In tree.Nodes(0).Nodes
            nodo.Collapse()
        Next
    End Sub

    Private Sub EspandiTuttiINodiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EspandiTuttiINodiToolStripMenuItem.Click
        tree.ExpandAll()
    End Sub
#End Region


#Region "EVENTI TREEVIEW"

    ''' <summary>
    ''' When the flag is set, this one expansion is cancelled; clearing it right away lets the next
    ''' expand go through normally.
    ''' </summary>
    Private Sub tree_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tree.BeforeExpand
        e.Cancel = m_PrevieniEspandiNodo
        m_PrevieniEspandiNodo = False
    End Sub

    Private Sub tree_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles tree.MouseDoubleClick
        ' Clears the flag even when no expand or collapse followed the double-click, so a stale
        ' True cannot block a later toggle.
        m_PrevieniEspandiNodo = False
    End Sub

    Private Sub tree_BeforeCollapse(sender As Object, e As TreeViewCancelEventArgs) Handles tree.BeforeCollapse
        ' Same one-shot rule as BeforeExpand, applied to collapsing.
        e.Cancel = m_PrevieniEspandiNodo
        m_PrevieniEspandiNodo = False
    End Sub

    Private Sub TSB_NuovoVP_Click(sender As Object, e As EventArgs) Handles TSB_NuovoVP.Click
        ' The toolbar button and the menu item below make the same call, so both paths create a
        ' new entry under the selected node.
        EditaVP(tree.SelectedNode, True)
    End Sub

    Private Sub NuovoValorePredefinitoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuovoValorePredefinitoToolStripMenuItem.Click
        EditaVP(tree.SelectedNode, True)
    End Sub

    Private Sub TSB_MoveUP_Click(sender As Object, e As EventArgs) Handles TSB_MoveUP.Click
        Try

            ' A locked strategy cannot be reordered; the warning is shown and nothing is moved.
            If m_strategiabloccata = True Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If

            ' The move routine is chosen by node kind: "R" moves a rule, "C" or "CN" moves a
            ' condition, "A" moves an action; any other kind is ignored. True here means up, and
            ' the down button passes False.
            If tree.SelectedNode.ImageKey = "R" Then
                MoveRegola(True, CStr(tree.SelectedNode.Tag))
            ElseIf tree.SelectedNode.ImageKey = "C" Or tree.SelectedNode.ImageKey = "CN" Then
                MoveCondizione(True, CStr(tree.SelectedNode.Tag))
            ElseIf tree.SelectedNode.ImageKey = "A" Then
                ' For an action, the id of the grandparent node is passed along with whether its
                ' parent node has ImageKey "AZ", so the move routine can find the list that holds
                ' the action.
                MoveAzione(True, CStr(tree.SelectedNode.Tag), CStr(tree.SelectedNode.Parent.Parent.Tag), tree.SelectedNode.Parent.ImageKey = "AZ")
            End If
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try

    End Sub

    Private Sub TSB_MoveDown_Click(sender As Object, e As EventArgs) Handles TSB_MoveDown.Click
        Try

            ' Same lock check as the up button, which keeps the two directions consistent.
            If m_strategiabloccata = True Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If

            If tree.SelectedNode.ImageKey = "R" Then
                MoveRegola(False, CStr(tree.SelectedNode.Tag))
            ElseIf tree.SelectedNode.ImageKey = "C" Or tree.SelectedNode.ImageKey = "CN" Then
                MoveCondizione(False, CStr(tree.SelectedNode.Tag))
            ElseIf tree.SelectedNode.ImageKey = "A" Then
                MoveAzione(False, CStr(tree.SelectedNode.Tag), CStr(tree.SelectedNode.Parent.Parent.Tag), tree.SelectedNode.Parent.ImageKey = "AZ")
            End If
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try
    End Sub

    Private Sub NuovaRegolaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuovaRegolaToolStripMenuItem.Click
        ' No node is passed, so the new rule is not tied to the current tree selection.
        EditaRegola(Nothing, True, False)
    End Sub
#End Region
#Region "EVENTi LISTVIEW"
    Private Sub lvfile_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvfile.MouseDoubleClick
        Try
            ' If any entry in the list is unsaved, the user is asked before leaving the folder; a
            ' Cancel result aborts the navigation and the unsaved entries stay as they are.
            If ElencoFilesStrategie.Find(Function(ef) ef.salvato = False) IsNot Nothing Then
                If ShowBT_MSGBOX(Me,
                                 My.Resources.RisorseBT.Strategie_non_salvate & vbCrLf & vbCrLf &
                                 My.Resources.RisorseBT.QST_Proseguire_senza_salvare,
                                 My.Resources.RisorseBT.Avvertenza,
                                 BTMSGBoxIcon.question,
                                 My.Resources.RisorseBT.NO,
                                 My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If
            ' Only a single selected folder row triggers navigation; double-clicking a strategy
            ' row does nothing here.
            If lvfile.SelectedItems.Count = 1 AndAlso CStr(lvfile.SelectedItems(0).ImageKey) = "folder" Then
                ' The selected strategy index is reset to -1 before the list is reloaded from the
                ' folder path in the row's Tag, so no stale index points into the new list.
                m_IndiceSelezionato = -1
                LeggiListaFilesStrategie(CStr(lvfile.SelectedItems(0).Tag))
            End If
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try

    End Sub
#End Region

#Region "EVENTI CONTEXT MENU"

    Private Sub MenuStripStrategie_Opening(sender As Object, e As CancelEventArgs) Handles MenuStripStrategie.Opening
        Try
            ' The context menu adapts to the selection: folder items are shown only for a single
            ' folder row, and strategy items are enabled only for a single non-folder row.
            If lvfile.SelectedItems.Count = 1 Then
                EliminaCartellaToolStripMenuItem.Visible = CStr(lvfile.SelectedItems(0).ImageKey) = "folder"
                RinominaCartellaToolStripMenuItem.Visible = CStr(lvfile.SelectedItems(0).ImageKey) = "folder"
                ' Rename and clone need the strategy to be unprotected (Free) or unlocked by the
                ' user (MyUnlocked). Because AndAlso stops on a folder row, the list entry at
                ' m_IndiceSelezionato is read only when a strategy row is selected.
                RinominaStrategiaToolStripMenuItem.Enabled = CStr(lvfile.SelectedItems(0).ImageKey) <> "folder" AndAlso (ElencoFilesStrategie(m_IndiceSelezionato).strategia.PWprotected(False) = STRTG_protectionStatus.Free Or ElencoFilesStrategie(m_IndiceSelezionato).strategia.PWprotected(False) = STRTG_protectionStatus.MyUnlocked)
                ClonaStrategiaToolStripMenuItem.Enabled = CStr(lvfile.SelectedItems(0).ImageKey) <> "folder" AndAlso (ElencoFilesStrategie(m_IndiceSelezionato).strategia.PWprotected(False) = STRTG_protectionStatus.Free Or ElencoFilesStrategie(m_IndiceSelezionato).strategia.PWprotected(False) = STRTG_protectionStatus.MyUnlocked)
            Else
                ' With no selection or several selected rows, every folder and strategy action is
                ' hidden or disabled.
                EliminaCartellaToolStripMenuItem.Visible = False
                RinominaCartellaToolStripMenuItem.Visible = False
                RinominaStrategiaToolStripMenuItem.Enabled = False
                ClonaStrategiaToolStripMenuItem.Enabled = False
            End If
            ' The five preset slots are enabled only when a strategy is selected and saved;
            ' AndAlso keeps index -1 from being used to read the list.
            StratPredef1_TSMI.Enabled = m_IndiceSelezionato >= 0 AndAlso ElencoFilesStrategie(m_IndiceSelezionato).salvato
            StratPredef2_TSMI.Enabled = m_IndiceSelezionato >= 0 AndAlso ElencoFilesStrategie(m_IndiceSelezionato).salvato
            StratPredef3_TSMI.Enabled = m_IndiceSelezionato >= 0 AndAlso ElencoFilesStrategie(m_IndiceSelezionato).salvato
            StratPredef4_TSMI.Enabled = m_IndiceSelezionato >= 0 AndAlso ElencoFilesStrategie(m_IndiceSelezionato).salvato
            StratPredef5_TSMI.Enabled = m_IndiceSelezionato >= 0 AndAlso ElencoFilesStrategie(m_IndiceSelezionato).salvato
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try
    End Sub

    Private Sub CreaNuovaCartellaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreaNuovaCartellaToolStripMenuItem.Click
        Try
            ' The new folder is created inside the current folder, whose path is in lvfile.Tag; an
            ' empty name (including a cancelled prompt) or a folder that already exists leaves
            ' everything unchanged.
            Dim dirnew As String = InputBox(My.Resources.RisorseBT.Digitare_Nome_Cartella, My.Resources.RisorseBT.Nuova_Cartella, "")
            If dirnew.Length > 0 AndAlso Not Directory.Exists(lvfile.Tag & "/" & dirnew) Then
                Directory.CreateDirectory(lvfile.Tag & "/" & dirnew)
                ' The list is reloaded from the same folder so the new folder row appears; the
                ' empty second argument is passed the same way by the delete and rename handlers.
                AggiornaLVStrategie(CStr(lvfile.Tag), "")
            End If
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try
    End Sub

    Private Sub EliminaCartellaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminaCartellaToolStripMenuItem.Click
        Try
            ' The check is repeated here even though the menu item is only visible for a single
            ' folder row, so the handler does nothing if the selection is different.
            If lvfile.SelectedItems.Count = 1 AndAlso CStr(lvfile.SelectedItems(0).ImageKey) = "folder" Then
                ' The confirmation shows the full path taken from the row's Tag; only an Ok result
                ' goes on to delete.
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Conferma_Canc_Cartella & vbCrLf & vbCrLf & lvfile.SelectedItems(0).Tag, My.Resources.RisorseBT.Eliminazione_Cartella, BTMSGBoxIcon.question,
                                 My.Resources.RisorseBT.NO,
                                 My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                    ' Directory.Delete without the recursive flag throws on a non-empty folder,
                    ' and that exception lands in the Catch below, so only empty folders are
                    ' removed.
                    Directory.Delete(CStr(lvfile.SelectedItems(0).Tag))
                    AggiornaLVStrategie(CStr(lvfile.Tag), "")
                End If
            End If
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try
    End Sub

    Private Sub RinominaCartellaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RinominaCartellaToolStripMenuItem.Click
        Try
            ' The prompt shows the folder's current name, taken from the last part of its path,
            ' and starts with an empty input field.
            Dim dirnew As String = InputBox(My.Resources.RisorseBT.Digitare_Nome_Cartella & vbCrLf & vbCrLf & Path.GetFileName(lvfile.SelectedItems(0).Tag), My.Resources.RisorseBT.Rinomina_Cartella, "")
            If dirnew.Length > 0 Then
                ' Directory.Move to a new path in the same parent renames the folder; it throws if
                ' the target already exists, and the Catch below takes that case.
                Directory.Move(CStr(lvfile.SelectedItems(0).Tag), lvfile.Tag & "/" & dirnew)
                ' Reloading the current folder replaces the renamed row, whose Tag still held the
                ' old path.
                AggiornaLVStrategie(CStr(lvfile.Tag), "")
            End If
        Catch ex As Exception
            Dim st As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})",
                        st.ReflectedType.FullName, st.Name,
                        String.Join(",", st.GetParameters().[Select](Of String)(
                                    Function(o)
                                        Return String.Format("{0} {1}", o.ParameterType, o.Name)
                                    End Function).ToArray()))
        End Try
    End Sub

#End Region

End Class
