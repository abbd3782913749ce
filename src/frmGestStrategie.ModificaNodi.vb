' Handles the context menu of the strategy tree on this form. A mouse press selects the node under
' the pointer and, on a right click, shows MenuStripNodo with items made visible according to the
' node's ImageKey; the menu handlers then rename, edit, delete or clone rules and conditions of
' GESTSTRTG_strategia. Each changing operation is refused while m_strategiabloccata is True.
' Otherwise it alters the strategy objects, rebuilds the whole tree with showStrategyTree,
' reselects the affected node by its id tag and calls afterElementEdit to mark the open file as
' modified.
Option Explicit On

Imports System.Math
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json
Imports ScottPlot
Imports System.Windows.Forms

Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

    Private Sub tree_MouseDown(sender As Object, e As MouseEventArgs) Handles tree.MouseDown
        Try
            ' The double-click flag is set before the hit test, so it is raised even when the
            ' click lands on no node.
            If e.Clicks > 1 Then
                m_PrevieniEspandiNodo = True
            End If

            ' HitTest is called late-bound on sender, which is the tree here; selecting the hit
            ' node makes a right click act on the node under the pointer rather than on the
            ' previously selected one.
            Dim hti As TreeViewHitTestInfo = sender.HitTest(e.Location)
            If hti Is Nothing Then Exit Sub
            tree.SelectedNode = hti.Node


            If tree.SelectedNode IsNot Nothing Then
                If e.Button = Windows.Forms.MouseButtons.Right Then

                    ' Only these keys open the menu; a node with any other ImageKey gets no
                    ' context menu.
                    Select Case tree.SelectedNode.ImageKey
                        Case "S", "R", "C", "CN", "A", "AZ", "AZFALSE", "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX", "VPP", "VPS", "VP"
                            ' Example: for "VP" every item is hidden except
                            ' NuovoValorePredefinito, while for "S" NuovaRegola, Modifica and
                            ' Rinomina are visible but Clona and Elimina are not.
                            Me.NuovaRegolaToolStripMenuItem.Visible = (tree.SelectedNode.ImageKey = "S")
                            Me.ClonaToolStripMenuItem.Visible = (tree.SelectedNode.ImageKey <> "S") And (tree.SelectedNode.ImageKey <> "AZ") And (tree.SelectedNode.ImageKey <> "AZFALSE") And (tree.SelectedNode.ImageKey <> "VP")
                            Me.ModificaToolStripMenuItem.Visible = (tree.SelectedNode.ImageKey <> "AZ") And (tree.SelectedNode.ImageKey <> "AZFALSE") And (tree.SelectedNode.ImageKey <> "VP")
                            If (tree.SelectedNode.ImageKey = "AND" Or tree.SelectedNode.ImageKey = "NOTAND" Or tree.SelectedNode.ImageKey = "OR" Or tree.SelectedNode.ImageKey = "NOTOR" Or tree.SelectedNode.ImageKey = "MINMAX" Or tree.SelectedNode.ImageKey = "NOTMINMAX") Then
                                ' A logical group whose parent is a rule node "R" cannot be
                                ' deleted; groups nested inside other groups can.
                                Me.EliminaToolStripMenuItem.Visible = (tree.SelectedNode.Parent.ImageKey <> "R")
                            Else
                                Me.EliminaToolStripMenuItem.Visible = (tree.SelectedNode.ImageKey <> "S" And tree.SelectedNode.ImageKey <> "AZ" And tree.SelectedNode.ImageKey <> "AZFALSE" And tree.SelectedNode.ImageKey <> "VP")
                            End If
                            Me.RinominaToolStripMenuItem.Visible = (tree.SelectedNode.ImageKey <> "AZ") And (tree.SelectedNode.ImageKey <> "AZFALSE") And (tree.SelectedNode.ImageKey <> "AND") And (tree.SelectedNode.ImageKey <> "OR") And (tree.SelectedNode.ImageKey <> "MINMAX") And (tree.SelectedNode.ImageKey <> "NOTAND") And (tree.SelectedNode.ImageKey <> "NOTOR") And (tree.SelectedNode.ImageKey <> "NOTMINMAX") And (tree.SelectedNode.ImageKey <> "VPP") And (tree.SelectedNode.ImageKey <> "VPS") And (tree.SelectedNode.ImageKey <> "VP")
                            Me.NuovoValorePredefinitoToolStripMenuItem.Visible = tree.SelectedNode.ImageKey = "VP"
                            MenuStripNodo.Show(Control.MousePosition)
                    End Select
                End If
            End If
        Catch ex As Exception
            Dim mBase As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim strError As String = String.Format("{0}.{1}({2})", mBase.ReflectedType.FullName, mBase.Name, String.Join(",", mBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    ''' <summary>
    ''' Renaming applies only to strategy, rule, condition and action nodes; other keys fall through
    ''' without effect.
    ''' </summary>
    Private Sub RinominaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RinominaToolStripMenuItem.Click
        Try

            If m_strategiabloccata = True Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                Exit Sub
            End If
            Select Case tree.SelectedNode.ImageKey
                Case "S", "R", "C", "CN", "A"
                    ' LabelEdit must be True before BeginEdit, because the TreeView rejects
                    ' BeginEdit while label editing is off.
                    tree.LabelEdit = True
                    tree.SelectedNode.BeginEdit()
            End Select

        Catch ex As Exception
            Dim mBase As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim strError As String = String.Format("{0}.{1}({2})", mBase.ReflectedType.FullName, mBase.Name, String.Join(",", mBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    ''' <summary>
    ''' Chooses the editor from the node's ImageKey; "AZ", "AZFALSE" and "VP" have no case, matching
    ''' the menu, which hides Modifica for them.
    ''' </summary>
    Private Sub EditaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModificaToolStripMenuItem.Click
        Try

            If tree.SelectedNode IsNot Nothing Then
                Select Case tree.SelectedNode.ImageKey
                    Case "R"
                        EditaRegola(tree.SelectedNode, False, False)
                    Case "C", "CN"
                        EditaCondizione(tree.SelectedNode, False)
                    Case "A"
                        ' The last argument is True only when the action sits directly under an
                        ' "AZ" node.
                        EditaAzione(tree.SelectedNode, False, (tree.SelectedNode.Parent.ImageKey = "AZ"))
                    Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"
                        EditaNodoCondizioni(tree.SelectedNode, False)
                    Case "S"
                        EditaStrategia()
                    Case "VPP", "VPS"
                        EditaVP(tree.SelectedNode, False)
                End Select
            End If

        Catch ex As Exception
            Dim mBase As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim strError As String = String.Format("{0}.{1}({2})", mBase.ReflectedType.FullName, mBase.Name, String.Join(",", mBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

#Region "elimina strategia"

    ''' <summary>
    ''' The node's Tag holds the rule id used to find the clRegola in the strategy.
    ''' </summary>
    Private Sub EliminaRegola(ByRef nodo As TreeNode)
        Try

            If m_strategiabloccata = True Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                Exit Sub
            End If

            Dim idRegola As String = nodo.Tag
            Dim regola As clRegola = GESTSTRTG_strategia.getRegolaById(idRegola)
            ' The dialog offers NO and SI buttons; only a result of MsgBoxResult.Ok goes on to
            ' delete, so any other answer leaves the strategy unchanged.
            If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.QST_Elimina_Regola, ControlChars.CrLf & ControlChars.CrLf & "[" & regola.nome & "]"),
 My.Resources.RisorseBT.Conferma_eliminazione_regola, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False) = MsgBoxResult.Ok _
 Then
                GESTSTRTG_strategia.regole.Remove(regola)
                ' The tree is rebuilt from the strategy objects rather than by removing the single
                ' TreeNode, so the display always follows the model.
                showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
                ' The description panel is cleared because the rule it may have shown no longer
                ' exists.
                txtDescrizione.Text = ""
                ' The default argument True also recomputes StartDaSelezione and refreshes the
                ' file list, since removing a rule can change that flag.
                Me.afterElementEdit()

            End If
        Catch ex As Exception
            Dim mBase As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim strError As String = String.Format("{0}.{1}({2})", mBase.ReflectedType.FullName, mBase.Name, String.Join(",", mBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    ''' <summary>
    ''' Appends a copy of the rule to the end of the strategy's rule list, with the "Copia_di" text
    ''' put before its name.
    ''' </summary>
    Private Sub ClonaRegola(ByRef nodo As TreeNode)
        Try

            If m_strategiabloccata = True Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                Exit Sub
            End If
            Dim regola As clRegola = GESTSTRTG_strategia.getRegolaById(nodo.Tag)
            Dim regola2 As clRegola = regola.Clone
            regola2.nome = My.Resources.RisorseBT.Copia_di & " " & regola2.nome

            GESTSTRTG_strategia.regole.Add(regola2)
            showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
            ' Reselection searches by regola2.id, so it lands on the copy only when Clone gives
            ' the copy an id of its own.
            TreeSelectNodeByTag(tree, Nothing, regola2.id.ToString)
            ShowRegola(regola2, txtDescrizione)
            SplitContainerDescr.Panel1Collapsed = True
            ' False skips the StartDaSelezione recomputation and list refresh, but the file is
            ' still marked unsaved.
            Me.afterElementEdit(False)
        Catch ex As Exception
            Dim mBase As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim strError As String = String.Format("{0}.{1}({2})", mBase.ReflectedType.FullName, mBase.Name, String.Join(",", mBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

#End Region

#Region "aggiorna elenco files"

    ''' <summary>
    ''' Shared by every edit path: marks the entry at m_IndiceSelezionato as unsaved and refreshes
    ''' the save controls and list item. Pass False when the change cannot affect whether the
    ''' strategy needs a start from selection.
    ''' </summary>
    Private Sub afterElementEdit(Optional possibileModificaStartDaSelezione As Boolean = True)
        Try
            ElencoFilesStrategie.Item(m_IndiceSelezionato).salvato = False
            If possibileModificaStartDaSelezione Then
                ' The flag is recomputed from the current strategy and the list view is reloaded
                ' so it shows the new value.
                ElencoFilesStrategie.Item(m_IndiceSelezionato).StartDaSelezione = GESTSTRTG_strategia.StrategiaRichiedeStartDaSelezione
                AggiornaLVStrategie(lvfile.Tag, "")
            End If

            ' Save is enabled only when the strategy already has a file name; a strategy with an
            ' empty FileName leaves both save commands disabled.
            TSB_Save.Enabled = ElencoFilesStrategie.Item(m_IndiceSelezionato).strategia.FileName.Length > 0
            SalvaToolStripMenuItem.Enabled = TSB_Save.Enabled
            If m_selectedtag IsNot Nothing Then
                ' The list item of the open strategy is found through m_selectedtag; if none is
                ' recorded or found, the label stays as it was.
                Dim item As ListViewItem = GetLVItembyTag(lvfile, m_selectedtag)
                If item IsNot Nothing Then
                    ' The trailing "*" marks the strategy as having unsaved changes.
                    item.Text = GESTSTRTG_strategia.nome & "*"
                    item.Selected = True
                End If

            End If

        Catch ex As Exception
            Dim mBase As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim strError As String = String.Format("{0}.{1}({2})", mBase.ReflectedType.FullName, mBase.Name, String.Join(",", mBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

#End Region

#Region "clona strategia"

    ''' <summary>
    ''' The copy goes into the same logical group as the original, found through the Tag of the
    ''' parent tree node, and is added after that group's existing conditions.
    ''' </summary>
    Private Sub ClonaCondizione(ByRef nodo As TreeNode)
        Try

            If m_strategiabloccata = True Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                Exit Sub
            End If
            Dim condizione As clCondizione = GESTSTRTG_strategia.getCondizioneById(nodo.Tag)
            Dim nodoPadre As clNodoCondizioni = GESTSTRTG_strategia.getNodoCondById(nodo.Parent.Tag)
            Dim condizione2 As clCondizione = condizione.Clone()
            condizione2.nome = My.Resources.RisorseBT.Copia_di & " " & condizione2.nome
            nodoPadre.condizioni.Add(condizione2)
            showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
            TreeSelectNodeByTag(tree, Nothing, condizione2.id.ToString)
            ShowCondizione(GESTSTRTG_strategia, condizione2, txtDescrizione)
            ' Unlike ClonaRegola, the description panel's layout is left as it is; only the copy's
            ' description is shown.
            Me.afterElementEdit(False)
        Catch ex As Exception
            Dim mBase As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Dim strError As String = String.Format("{0}.{1}({2})", mBase.ReflectedType.FullName, mBase.Name, String.Join(",", mBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

#End Region

#Region "strutture dati"

#End Region

#Region "componenti"
#End Region

#Region "oggetti strategia"
#End Region

End Class
