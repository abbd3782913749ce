' These routines clone or delete parts of the strategy held in GESTSTRTG_strategia (actions,
' condition groups, single conditions and default values), starting from the TreeNode the user
' picked. Each node's Tag carries the id of its model object, and the parent's ImageKey or Tag
' tells which list or group owns it. Every routine first refuses to act while m_strategiabloccata
' is set. It then changes the model list by id, rebuilds the whole tree with showStrategyTree and
' calls afterElementEdit. Ids needed after the rebuild are read beforehand, because the rebuild
' replaces the old TreeNode objects.
Imports Betfair.ESAClient.Auth
Imports Betfair
Imports System.Web
Imports System.Net.Mail

Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

#Region "Private var"

#End Region

#Region " Metodi di gestione"

    ''' <summary>
    ''' The action node sits under a list node, and that list node sits under the rule node, so
    ''' nodo.Parent.Parent.Tag gives the rule id. The clone goes into the same list as the original:
    ''' azioni when the list node's ImageKey is "AZ", otherwise azioniCondFalse.
    ''' </summary>
    Private Sub ClonaAzione(ByRef nodo As TreeNode)
        Try
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If

            Dim id_selected As String = nodo.Tag
            Dim azione As modStrategie.clAzione
            azione = GESTSTRTG_strategia.getAzioneById(id_selected)
            Dim regola As modStrategie.clRegola = GESTSTRTG_strategia.getRegolaById(nodo.Parent.Parent.Tag)
            Dim newAzione As modStrategie.clAzione = azione.Clone
            ' The copy's name is the localized Copia_di text, a space, then the original name, so
            ' "Buy" becomes that prefix followed by " Buy".
            newAzione.nome = My.Resources.RisorseBT.Copia_di & " " & newAzione.nome
            'ora aggiunge l'azione
            If nodo.Parent.ImageKey = "AZ" Then
                regola.azioni.Add(newAzione)
            Else
                regola.azioniCondFalse.Add(newAzione)
            End If
            ' After the rebuild, the node is found again by the clone's id, since references to
            ' nodes from before the rebuild no longer belong to the tree.
            showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
            TreeSelectNodeByTag(tree, Nothing, newAzione.id.ToString)
            ' The last argument is True only when the clone was added to the azioni list rather
            ' than azioniCondFalse.
            ShowAzione(GESTSTRTG_strategia, newAzione, txtDescrizione, nodo.Parent.ImageKey = "AZ")
            Me.SplitContainerDescr.Panel1Collapsed = True
            ' Cloning passes False here, while the condition and action deletions clear
            ' txtDescrizione and pass True.
            afterElementEdit(False)
        Catch ex As Exception
            ' The catch builds a "Type.Method(params)" signature through reflection. For these
            ' methods the parameter part reads "System.Windows.Forms.TreeNode& nodo", because a
            ' ByRef parameter reports a by-reference type.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The lock check runs before the Try here. The clone is appended to the nodi list of the group
    ''' named by the parent node's Tag, so it becomes a sibling of the copied group. Unlike
    ''' ClonaAzione, the clone is not renamed or reselected after the rebuild.
    ''' </summary>
    Private Sub ClonaNodoCondizioni(ByRef nodo As TreeNode)
        If m_strategiabloccata Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        End If
        Try
            Dim id_selected As String = nodo.Tag
            Dim nodoCondSel As modStrategie.clNodoCondizioni
            nodoCondSel = GESTSTRTG_strategia.getNodoCondById(id_selected)
            Dim nodoPadreC As modStrategie.clNodoCondizioni = GESTSTRTG_strategia.getNodoCondById(nodo.Parent.Tag)
            Dim nd As modStrategie.clNodoCondizioni = nodoCondSel.Clone
            nodoPadreC.nodi.Add(nd)
            showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
            afterElementEdit(False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub EliminaNodoVP(ByRef nodo As TreeNode)
        Try
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If
            ' Deletion goes ahead only when the dialog returns MsgBoxResult.Ok. Any other result
            ' leaves the model and tree unchanged.
            If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.QST_EliminaVP, vbCrLf & vbCrLf & "[" & nodo.Text & "]"), My.Resources.RisorseBT.Conferma_eliminazione_regola, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                Dim idSel As String = nodo.Tag
                ' When no default value has this id, nothing is removed and the tree is not
                ' rebuilt.
                Dim vp As modStrategie.clValorePredefinito = GESTSTRTG_strategia.ValoriPredefiniti.Find(Function(x) x.id = idSel)
                If vp IsNot Nothing Then
                    GESTSTRTG_strategia.ValoriPredefiniti.Remove(vp)
                    ' Unlike the other routines, the rebuild passes "VP" instead of an empty
                    ' string.
                    showStrategyTree(tree, GESTSTRTG_strategia, "VP", Nothing, Nothing)
                    afterElementEdit(False)
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub EliminaCondizione(ByRef nodo As TreeNode)
        Try
            Dim id_selected As String
            Dim condsel As modStrategie.clCondizione
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If
            id_selected = nodo.Tag
            ' The condition is looked up before confirmation only so that its name can appear in
            ' the prompt.
            condsel = GESTSTRTG_strategia.getCondizioneById(id_selected)
            ' The parent's id is saved now because nodo is stale once the tree is rebuilt.
            Dim nodoParentId As String = nodo.Parent.Tag
            If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.QST_Elimina_Condizione, vbCrLf & vbCrLf & "[" & condsel.nome & "]"), My.Resources.RisorseBT.Conferma_eliminazione_condizione, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                ' getNodoCondByIdCond returns the group that owns the condition. The condition is
                ' then removed from that group's condizioni list by id, and a missing id only
                ' refreshes the view.
                Dim nodocond As modStrategie.clNodoCondizioni = GESTSTRTG_strategia.getNodoCondByIdCond(id_selected)
                Dim cond As modStrategie.clCondizione = nodocond.condizioni.Find(Function(x) x.id = id_selected)
                If cond IsNot Nothing Then
                    nodocond.condizioni.Remove(cond)
                End If
                showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
                txtDescrizione.Text = ""
                afterElementEdit(True)
                ' Selection moves to the parent group, so the focus lands on a node that still
                ' exists.
                TreeSelectNodeByTag(tree, Nothing, nodoParentId)
                Me.SplitContainerDescr.Panel1Collapsed = True
                tree.Focus()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub EliminaNodoCondizioni(ByRef nodo As TreeNode)
        Try
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If
            Dim nodoPadre As modStrategie.clNodoCondizioni = Nothing
            ' Only the logical group kinds (AND, OR, MINMAX and their NOT forms) resolve a parent
            ' group. A parent with key "R" means the group is the rule's base node, which cannot
            ' be deleted, so the routine warns and stops. For any other key nodoPadre stays
            ' Nothing.
            Select Case nodo.Parent.ImageKey
                Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"
                    nodoPadre = GESTSTRTG_strategia.getNodoCondById(nodo.Parent.Tag)
                Case "R"
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.STRTG_Nodo_Condizioni_Base, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 200, True, "")
                    Exit Sub
            End Select
            Dim nodoCondSel As modStrategie.clNodoCondizioni
            ' The group is fetched by the node's own id. If no group matches, no prompt is shown
            ' and nothing changes.
            nodoCondSel = GESTSTRTG_strategia.getNodoCondById(nodo.Tag)
            If nodoCondSel IsNot Nothing Then
                If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.QST_Elimina_Nodo_Cond, vbCrLf & vbCrLf), My.Resources.RisorseBT.Conferma_eliminazione_nodo_condizioni, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                    ' Removal is by reference from the parent's nodi list, which takes the whole
                    ' subtree of conditions and nested groups with it.
                    nodoPadre.nodi.Remove(nodoCondSel)
                    showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
                    txtDescrizione.Text = ""
                    afterElementEdit(True)
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub EliminaAzione(ByRef nodo As TreeNode)
        Try
            Dim id_selected As String
            Dim azione As modStrategie.clAzione
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If
            id_selected = nodo.Tag
            azione = GESTSTRTG_strategia.getAzioneById(id_selected)
            ' The action is looked up first only to show its name in the confirmation prompt.
            If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.QST_Elimina_Azione, vbCrLf & vbCrLf & "[" & azione.nome & "]"), My.Resources.RisorseBT.Conferma_eliminazione_azione, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                ' The rule id, taken from the grandparent node, is kept for reselecting after the
                ' rebuild.
                Dim parentParentId As String = nodo.Parent.Parent.Tag
                Dim foundFalse As Boolean
                ' Every rule is searched, checking azioni before azioniCondFalse in each rule, and
                ' the loop stops at the first match. foundFalse records whether the match came
                ' from the false list.
                For Each regola As modStrategie.clRegola In GESTSTRTG_strategia.regole
                    Dim act As modStrategie.clAzione = regola.azioni.Find(Function(x) x.id = id_selected)
                    If act IsNot Nothing Then
                        'azione trovata!
                        regola.azioni.Remove(act)
                        Exit For
                    End If
                    act = regola.azioniCondFalse.Find(Function(x) x.id = id_selected)
                    If act IsNot Nothing Then
                        'azione trovata!
                        regola.azioniCondFalse.Remove(act)
                        foundFalse = True
                        Exit For
                    End If
                Next
                showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
                txtDescrizione.Text = ""
                afterElementEdit(True)
                ' The rule node is found again in the rebuilt tree, and the child list node that
                ' held the action gets selected. For example, an action removed from
                ' azioniCondFalse leaves foundFalse True, so the child whose Tag is "AZFALSE" is
                ' chosen.
                Dim parentNode As TreeNode = TreeGetNodeByTag(tree, Nothing, parentParentId)
                For Each nodeFF As TreeNode In parentNode.Nodes
                    If (nodeFF.Tag = "AZ" And foundFalse = False) Or (nodeFF.Tag = "AZFALSE" And foundFalse = True) Then
                        tree.SelectedNode = nodeFF
                        nodeFF.EnsureVisible()
                        Exit For
                    End If
                Next
                ' Collapsing Panel1 of SplitContainerDescr matches what the clone and
                ' condition-delete paths do after their edits.
                Me.SplitContainerDescr.Panel1Collapsed = True
                tree.Focus()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#End Region

End Class
