' Handles three events of the strategy tree: a double click opens the editor for the clicked
' element, a single click sets up the toolbar and description pane, and a finished label edit
' renames the element in the model. Each handler picks the case from the node's ImageKey and finds
' the model object through GESTSTRTG_strategia, using the id held in the node's Tag. They share
' form state: the m_PrevieniEspandiNodo flag, the "Ridis" marker in tree.Tag, tree.LabelEdit and
' the selection in lvfile. Each handler catches any exception and formats its own method name and
' parameter list into msg.
Option Explicit On

Imports System.Xml.Serialization
Imports Betfair.ESAClient.Protocol
Imports System.Text.Json
Imports Newtonsoft.Json
Imports SyriRen.modStrategie

Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Opens the editor that matches the node kind. Keys with no Case here, such as "VP", "AZ" or
    ''' "AZFALSE", do nothing on double click.
    ''' </summary>
    Private Sub tree_NodeMouseDoubleClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tree.NodeMouseDoubleClick

        Try

            ' Stores in a form-level flag whether the click count was 2.
            ' TreeNodeMouseClickEventArgs derives from MouseEventArgs, so the cast holds. This
            ' handler never reads the flag back.
            m_PrevieniEspandiNodo = (CType(e, MouseEventArgs).Clicks = 2)
            Select Case e.Node.ImageKey
                Case "S"
                    EditaStrategia()
                Case "R"
                    EditaRegola(e.Node, False, False)
                Case "C", "CN"
                    EditaCondizione(e.Node, False)
                Case "A"
                    ' The last argument is True when the action sits under the "AZ" group. It is
                    ' False when it sits under the other group of the rule.
                    EditaAzione(e.Node, False, e.Node.Parent.ImageKey = "AZ")
                Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"
                    EditaNodoCondizioni(e.Node, False)
                Case "VPS", "VPP"
                    ' Passes the tree's selected node, not e.Node.
                    EditaVP(tree.SelectedNode, False)
            End Select

        Catch ex As Exception
            'gestione errore
            Dim msg As String = String.Format("{0}.{1}({2})", Reflection.MethodInfo.GetCurrentMethod.ReflectedType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


    ''' <summary>
    ''' Writes an accepted new label into the model object behind the node, then refreshes its
    ''' description.
    ''' </summary>
    Private Sub tree_AfterLabelEdit(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tree.AfterLabelEdit

        Try

            ' A rename is refused when the strategy is marked as locked, or when
            ' PWprotected(False) returns Unlocked. The Exit Sub returns before the LabelEdit reset
            ' at the end.
            If (m_strategiabloccata Or GESTSTRTG_strategia.PWprotected(False) = STRTG_protectionStatus.Unlocked) Then
                e.CancelEdit = True
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            Else
                If tree.Tag <> "Ridis" Then ' non rinominare nulla in caso di ridisegna strategia
                    ' A Nothing label leaves the model untouched and does not cancel the edit. An
                    ' empty label is cancelled further down.
                    If Not e.Label Is Nothing Then
                        If e.Label.Length > 0 Then
                            If Not e.Node Is Nothing Then

                                Dim selindex As Integer

                                ' Saves the list row so it can be selected again after
                                ' afterElementEdit. With zero or several rows selected, the index
                                ' is -1 and nothing is restored.
                                If lvfile.SelectedItems.Count = 1 Then
                                    selindex = lvfile.SelectedItems(0).Index
                                Else
                                    selindex = -1
                                End If

                                If e.Node.ImageKey = "S" Then
                                    ' A name containing "~" is refused with a timed message, and
                                    ' the old label stays. This branch also exits before LabelEdit
                                    ' is turned off.
                                    If e.Label.Contains("~") Then
                                        MessaggioErroreTemporizzato("~ symbol not allowed in strategy name.", 300, 220, 10000, -1, -1, False)
                                        e.CancelEdit = True
                                        Exit Sub
                                    Else
                                        GESTSTRTG_strategia.nome = e.Label
                                        ' The title is rebuilt from the base title, for example a
                                        ' base "Editor" and a name "Lay draw" give "Editor | Lay
                                        ' draw".
                                        Me.Text = m_titolobase & " | " & GESTSTRTG_strategia.nome
                                    End If
                                ElseIf e.Node.ImageKey = "R" Then
                                    ' Rules, conditions and actions are found by the id in the
                                    ' node's Tag. They are renamed in place and shown again in
                                    ' txtDescrizione.
                                    Dim regola As clRegola = GESTSTRTG_strategia.getRegolaById(e.Node.Tag)
                                    regola.nome = e.Label
                                    ShowRegola(regola, txtDescrizione)
                                ElseIf e.Node.ImageKey = "C" Or e.Node.ImageKey = "CN" Then
                                    Dim condizione As clCondizione = GESTSTRTG_strategia.getCondizioneById(e.Node.Tag)
                                    condizione.nome = e.Label
                                    ShowCondizione(GESTSTRTG_strategia, condizione, txtDescrizione)
                                ElseIf e.Node.ImageKey = "A" Then
                                    Dim azione As clAzione = GESTSTRTG_strategia.getAzioneById(e.Node.Tag)
                                    azione.nome = e.Label
                                    ShowAzione(GESTSTRTG_strategia, azione, txtDescrizione, e.Node.Parent.ImageKey = "AZ")
                                End If
                                ' Runs after every accepted rename. It also runs for node kinds
                                ' that none of the branches above match, whose label is then not
                                ' stored in the model.
                                afterElementEdit(False)
                                If selindex > -1 Then
                                    lvfile.Items(selindex).Selected = True
                                    lvfile.Items(selindex).EnsureVisible()
                                End If

                            End If
                        Else
                            e.CancelEdit = True
                        End If
                    End If
                End If
            End If
            ' Turns in-place editing off again after each attempt, so a later rename has to switch
            ' it back on.
            tree.LabelEdit = False

        Catch ex As Exception
            'gestione errore
            Dim msg As String = String.Format("{0}.{1}({2})", Reflection.MethodInfo.GetCurrentMethod.ReflectedType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Updates the toolbar and description for the clicked node.
    ''' </summary>
    Private Sub tree_NodeMouseClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tree.NodeMouseClick
        Try

            ' Hides every toolbar button and the description panel first. Each case then shows
            ' only its own buttons, so a node kind not listed ends with all of them hidden.
            TSB_NuovaRegola.Visible = False
            TSB_Edit.Visible = False
            TSB_NuovaCondizione.Visible = False
            TSB_NuovaAzione.Visible = False
            TSB_NuovoNodoCondiz.Visible = False
            TSB_NuovoVP.Visible = False
            TSB_SeparatoreUpDown.Visible = False
            TSB_MoveUP.Visible = False
            TSB_MoveDown.Visible = False
            SplitContainerDescr.Panel1Collapsed = True

            Select Case e.Node.ImageKey
                Case "VP"
                    TSB_NuovoVP.Visible = True
                    ShowValoriPredefiniti(GESTSTRTG_strategia, txtDescrizione)
                Case "VPS", "VPP"
                    TSB_Edit.Text = My.Resources.RisorseBT.Modifica_Valore_Predefinito
                    TSB_Edit.Visible = True
                    ShowValorePredefinito(GESTSTRTG_strategia, CLng(e.Node.Tag), txtDescrizione)
                Case "S"
                    ShowStrategia(GESTSTRTG_strategia, txtDescrizione, True)
                    TSB_NuovaRegola.Visible = True
                    SplitContainerDescr.Panel1Collapsed = False ' mostro la descrizione
                    TSB_Edit.Text = My.Resources.RisorseBT.Proprieta_Strategia
                    TSB_Edit.Visible = True
                Case "R"
                    ShowRegola(GESTSTRTG_strategia.getRegolaById(e.Node.Tag), txtDescrizione)
                    TSB_Edit.Text = My.Resources.RisorseBT.Modifica_Regola
                    TSB_Edit.Visible = True
                    TSB_MoveUP.Visible = True
                    TSB_MoveDown.Visible = True
                    ' The separator is shown only for rules. Conditions and actions show the move
                    ' buttons without it.
                    TSB_SeparatoreUpDown.Visible = True
                    Dim rule As clRegola = GESTSTRTG_strategia.getRegolaById(e.Node.Tag)
                    If Not rule Is Nothing Then
                        ' Up is enabled unless the rule is first, and Down unless it is last. With
                        ' 3 rules, index 0 gives Up off and Down on, and index 2 gives Up on and
                        ' Down off. If the lookup returns Nothing, Enabled keeps its earlier
                        ' value.
                        TSB_MoveUP.Enabled = GESTSTRTG_strategia.regole.IndexOf(rule) > 0
                        TSB_MoveDown.Enabled = GESTSTRTG_strategia.regole.IndexOf(rule) < GESTSTRTG_strategia.regole.Count - 1
                    End If
                Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"
                    TSB_NuovaCondizione.Visible = True
                    TSB_NuovoNodoCondiz.Visible = True
                    ShowNodoCondizioni(GESTSTRTG_strategia.getNodoCondById(e.Node.Tag), txtDescrizione)
                Case "C", "CN"
                    ShowCondizione(GESTSTRTG_strategia, GESTSTRTG_strategia.getCondizioneById(e.Node.Tag), txtDescrizione)
                    TSB_Edit.Text = My.Resources.RisorseBT.Modifica_Condizione
                    TSB_Edit.Visible = True
                    TSB_MoveUP.Visible = True
                    TSB_MoveDown.Visible = True
                    ' The parent node is looked up from the condition id. The condition's order is
                    ' checked within that parent's condizioni list, not across the whole strategy.
                    Dim p As clNodoCondizioni = GESTSTRTG_strategia.getNodoCondByIdCond(e.Node.Tag)
                    Dim c As clCondizione = GESTSTRTG_strategia.getCondizioneById(e.Node.Tag)
                    If (Not p Is Nothing) And (Not c Is Nothing) Then
                        TSB_MoveUP.Enabled = p.condizioni.IndexOf(c) > 0
                        TSB_MoveDown.Enabled = p.condizioni.IndexOf(c) < p.condizioni.Count - 1
                    End If
                Case "A"
                    ShowAzione(GESTSTRTG_strategia, GESTSTRTG_strategia.getAzioneById(e.Node.Tag), txtDescrizione, e.Node.Parent.ImageKey = "AZ")
                    TSB_Edit.Text = My.Resources.RisorseBT.Modifica_Azione
                    TSB_Edit.Visible = True
                    TSB_MoveUP.Visible = True
                    TSB_MoveDown.Visible = True
                    Dim a As clAzione = GESTSTRTG_strategia.getAzioneById(e.Node.Tag)
                    ' The rule is the grandparent node: action node, then its "AZ" or "AZFALSE"
                    ' group, then the rule node whose Tag holds the rule id.
                    Dim r As clRegola = GESTSTRTG_strategia.getRegolaById(e.Node.Parent.Parent.Tag)
                    If (Not r Is Nothing) And (Not a Is Nothing) Then
                        ' Actions under "AZ" are ordered in azioni, and the others in
                        ' azioniCondFalse. The move buttons therefore check the list the node
                        ' belongs to.
                        If e.Node.Parent.ImageKey = "AZ" Then
                            TSB_MoveUP.Enabled = r.azioni.IndexOf(a) > 0
                            TSB_MoveDown.Enabled = r.azioni.IndexOf(a) < r.azioni.Count - 1
                        Else
                            TSB_MoveUP.Enabled = r.azioniCondFalse.IndexOf(a) > 0
                            TSB_MoveDown.Enabled = r.azioniCondFalse.IndexOf(a) < r.azioniCondFalse.Count - 1
                        End If
                    End If
                Case "AZ"
                    ' The group node's parent is the rule. The flag is True for the "AZ" group and
                    ' False for "AZFALSE", matching the list used for the move buttons above.
                    ShowNodoAzioni(GESTSTRTG_strategia.getRegolaById(e.Node.Parent.Tag), txtDescrizione, True)
                    TSB_NuovaAzione.Visible = True
                Case "AZFALSE"
                    ShowNodoAzioni(GESTSTRTG_strategia.getRegolaById(e.Node.Parent.Tag), txtDescrizione, False)
                    TSB_NuovaAzione.Visible = True
            End Select
        Catch ex As Exception
            'gestione errore
            Dim msg As String = String.Format("{0}.{1}({2})", Reflection.MethodInfo.GetCurrentMethod.ReflectedType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

#Disable Warning BC42105 ' Not all paths return a value
#Disable Warning BC42106 ' Not all paths return a value

End Class

#Enable Warning BC42106
#Enable Warning BC42105
