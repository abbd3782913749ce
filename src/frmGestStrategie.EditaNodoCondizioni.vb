' Edits a strategy shown in a TreeView: it handles condition-group nodes, default values and
' active flags, and routes toolbar and menu commands by each node's ImageKey. Each node's Tag
' holds the id of its model object. The code looks that id up in GESTSTRTG_strategia, edits the
' object through a modal dialog, and writes the values back only on OK. It then either updates the
' existing TreeNode in place or redraws the whole tree, refreshes txtDescrizione, and calls
' afterElementEdit(False). Editing is refused while m_strategiabloccata is set, and check events
' are ignored while tree.Tag is "Ridis".
#If NETFRAMEWORK Then
Imports Microsoft.Office.Interop
#End If


Imports System.Windows
Imports MailKit
Imports SyriRen.BTMercato.MercatiData
Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' When True, EditaNodoCondizioni and EditaVP show a warning and return before opening any
    ''' dialog; tree_AfterCheck and the delete handler do not consult it.
    ''' </summary>
    Dim m_strategiabloccata As Boolean



#Region "TREE EVENTS"


    ''' <summary>
    ''' With nuovo True, nodotree is the parent, and its Tag is the parent group's id; the new group
    ''' is appended under it. With nuovo False, nodotree is the group being edited, and its label
    ''' and icon are rewritten in place.
    ''' </summary>
    Private Sub EditaNodoCondizioni(ByVal nodotree As TreeNode, ByVal nuovo As Boolean)
        Try
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                Exit Sub
            End If

            Using form As New frmEditNodoCondiz
            ' The same Tag is used for both cases, so it names the parent when creating and the
            ' node itself when editing.
            Dim idnodocond As String = nodotree.Tag
            Dim nodocond As clNodoCondizioni
            Dim nodopadre As clNodoCondizioni

            If nuovo Then
                form.Text = My.Resources.RisorseBT.Nuovo_Nodo_Condizioni
                ' For a new group, nodocond stays unassigned until the dialog returns OK, so
                ' nothing is added on Cancel.
                nodopadre = GESTSTRTG_strategia.getNodoCondById(idnodocond)
            Else
                nodocond = GESTSTRTG_strategia.getNodoCondById(idnodocond)
                Select Case nodocond.legameCondizioni
                    Case STRTG_tipoLegameCond.legameAND
                        form.rbAND.Checked = True
                    Case STRTG_tipoLegameCond.legameOR
                        form.rbOR.Checked = True
                    Case STRTG_tipoLegameCond.legameMINMAX
                        form.rbMINMAX.Checked = True
                End Select
                ' Negative stored counts are shown as 0 in the spin boxes; the AND and OR branches
                ' below overwrite these counts anyway.
                form.NUP_MinCond.Value = Math.Max(0, nodocond.NumeroCondEsatteMin)
                form.NUP_Maxcond.Value = Math.Max(0, nodocond.NumeroCondEsatteMax)
                form.chkNegato.Checked = nodocond.negato

            End If


            ' Only an OK result writes to the model; Cancel leaves both the strategy and the tree
            ' as they were.
            If form.ShowDialog() = DialogResult.OK Then

                If nuovo Then nodocond = New clNodoCondizioni

                ' AND sets min and max to the same count from contaCondizioniNodo(True, True),
                ' e.g. 3 and 3, so every counted condition must hold; for a new group the count is
                ' taken before it has any children.
                If form.rbAND.Checked Then
                    nodocond.legameCondizioni = STRTG_tipoLegameCond.legameAND
                    nodocond.NumeroCondEsatteMin = nodocond.contaCondizioniNodo(True, True)
                    nodocond.NumeroCondEsatteMax = nodocond.contaCondizioniNodo(True, True)
                ElseIf form.rbOR.Checked Then
                    ' OR needs at least one condition and at most all counted conditions, e.g. min
                    ' 1, max 4 for four conditions.
                    nodocond.legameCondizioni = STRTG_tipoLegameCond.legameOR
                    nodocond.NumeroCondEsatteMin = 1
                    nodocond.NumeroCondEsatteMax = nodocond.contaCondizioniNodo(True, True)
                ElseIf form.rbMINMAX.Checked Then
                    ' MINMAX stores the spin box values as entered; no check here keeps min at or
                    ' below max.
                    nodocond.legameCondizioni = STRTG_tipoLegameCond.legameMINMAX
                    nodocond.NumeroCondEsatteMin = Convert.ToInt32(form.NUP_MinCond.Value)
                    nodocond.NumeroCondEsatteMax = Convert.ToInt32(form.NUP_Maxcond.Value)
                End If
                nodocond.negato = form.chkNegato.Checked

                If nuovo Then
                    ' A new child needs a new TreeNode, so the whole tree is redrawn from the
                    ' strategy instead of patched.
                    nodopadre.nodi.Add(nodocond)
                    modStrategiaTree.showStrategyTree(tree, GESTSTRTG_strategia)
                Else
                    ' Label example: if the count is 4 for a negated OR group, the text is "4
                    ' <Condizioni> [NOT][OR]". The image keys set here are the same six keys that
                    ' the delete and check handlers dispatch on.
                    Select Case nodocond.legameCondizioni
                        Case STRTG_tipoLegameCond.legameAND
                            nodotree.Text = nodocond.contaCondizioniNodo(False, True).ToString & " " & My.Resources.RisorseBT.Condizioni & " " & IIf(nodocond.negato, "[NOT]", "") & "[AND]"
                            If nodocond.negato Then nodotree.ImageKey = "NOTAND" Else nodotree.ImageKey = "AND"
                        Case STRTG_tipoLegameCond.legameOR
                            nodotree.Text = nodocond.contaCondizioniNodo(False, True).ToString & " " & My.Resources.RisorseBT.Condizioni & " " & IIf(nodocond.negato, "[NOT]", "") & "[OR]"
                            If nodocond.negato Then nodotree.ImageKey = "NOTOR" Else nodotree.ImageKey = "OR"
                        Case STRTG_tipoLegameCond.legameMINMAX
                            nodotree.Text = nodocond.contaCondizioniNodo(False, True).ToString & " " & My.Resources.RisorseBT.Condizioni & " " & IIf(nodocond.negato, "[NOT]", "") & "[" & My.Resources.RisorseBT.Esatte & " min " & nodocond.NumeroCondEsatteMin.ToString & ", max " & nodocond.NumeroCondEsatteMax.ToString & "]"
                            If nodocond.negato Then nodotree.ImageKey = "NOTMINMAX" Else nodotree.ImageKey = "MINMAX"
                    End Select
                    ' Keeps the icon from changing when the node is selected.
                    nodotree.SelectedImageKey = nodotree.ImageKey
                End If
                modStrategie.ShowNodoCondizioni(nodocond, txtDescrizione)
                afterElementEdit(False)
                ' Reselects the group by its id, which also covers the case where the redraw
                ' replaced every TreeNode.
                modStrategiaTree.TreeSelectNodeByTag(tree, Nothing, nodocond.id.ToString)
            End If
            End Using

        Catch ex As Exception
            ' Reports the failing method's name and the exception message in a warning box instead
            ' of letting the error escape the UI handler.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            ShowBT_MSGBOX(Me, NomeMetodo(metodo) & ": " & ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
        End Try
    End Sub

    ''' <summary>
    ''' Routes Edit by icon: S opens the strategy, R a rule, C/CN a condition, and A an action. For
    ''' an action, True is passed when its parent node is the "AZ" node. Any other key does nothing.
    ''' </summary>
    Private Sub TSB_Edit_Click(sender As Object, e As EventArgs) Handles TSB_Edit.Click
        Try
            If tree.SelectedNode IsNot Nothing Then
                Select Case tree.SelectedNode.ImageKey
                    Case "S"
                        EditaStrategia()
                    Case "R"
                        EditaRegola(tree.SelectedNode, False, False)
                    Case "C", "CN"
                        EditaCondizione(tree.SelectedNode, False)
                    Case "A"
                        EditaAzione(tree.SelectedNode, False, tree.SelectedNode.Parent.ImageKey = "AZ")
                    Case Else
                End Select
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSB_NuovaRegola_Click(sender As Object, e As EventArgs) Handles TSB_NuovaRegola.Click
        ' A new rule has no tree node to start from, so Nothing is passed.
        EditaRegola(Nothing, True, False)
    End Sub

    ''' <summary>
    ''' Routes Delete by icon; condition groups are matched by all six plain and negated keys set in
    ''' EditaNodoCondizioni, and VPS/VPP are default values.
    ''' </summary>
    Private Sub EliminaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminaToolStripMenuItem.Click
        Try

            If tree.SelectedNode IsNot Nothing Then
                Select Case tree.SelectedNode.ImageKey
                    Case "R"
                        EliminaRegola(tree.SelectedNode)
                    Case "C", "CN"
                        EliminaCondizione(tree.SelectedNode)
                    Case "A"
                        EliminaAzione(tree.SelectedNode)
                    Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"
                        EliminaNodoCondizioni(tree.SelectedNode)
                    Case "VPS", "VPP"
                        EliminaNodoVP(tree.SelectedNode)
                    Case Else
                End Select
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    Private Sub TSB_NuovaCondizione_Click(sender As Object, e As EventArgs) Handles TSB_NuovaCondizione.Click
        ' The selected node, possibly Nothing, is passed on to EditaCondizione.
        EditaCondizione(tree.SelectedNode, True)
    End Sub

#Region "VALORI PREDEFINITI"

    ''' <summary>
    ''' When nuovo is False, nodo's Tag holds the default value's id; when nuovo is True, nodo is
    ''' not read.
    ''' </summary>
    Private Sub EditaVP(ByRef nodo As TreeNode, ByVal nuovo As Boolean)
        Try

            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                Exit Sub
            End If

            Using form As New frmValorePredefinito

            If nuovo Then
                form.Text = My.Resources.RisorseBT.Nuovo_VP
            Else
                form.Text = My.Resources.RisorseBT.Modifica_Valore_Predefinito
                Dim IDVP As String = nodo.Tag
                ' The id string is matched against the Tag with Like, so the Tag acts as a
                ' pattern; without wildcard characters it behaves as a plain comparison, and Find
                ' returns the first match or Nothing.
                Dim vp As modStrategie.clValorePredefinito = Me.GESTSTRTG_strategia.ValoriPredefiniti.Find(Function(x) x.id.ToString Like IDVP)
                If vp IsNot Nothing Then
                    form.txtNome.Text = vp.nome
                    ' The combo's item order must follow the STRTG_tipoValorePredef values,
                    ' because the index and the enum value are used interchangeably here and when
                    ' saving.
                    form.CmbTipo.SelectedIndex = vp.tipo
                    If vp.tipo = STRTG_tipoValorePredef.Stake Then
                        form.NUD_Stake.Value = vp.valoredec
                    Else
                        ' The odds are chosen by their text in "#.##" form, e.g. 1.5 becomes "1.5"
                        ' and 2.00 becomes "2", so the item must be written the same way to be
                        ' found.
                        If vp.tipo = STRTG_tipoValorePredef.Quota Then form.DUD_Quota.SelectedItem = vp.valoredec.ToString("#.##", BTNUMBERFORMAT)
                    End If
                End If

            End If

            ' The dialog is shown again with the same form instance after a duplicate-name
            ' warning, so the user's input is kept for the retry.
            Dim riprova As Boolean
            Do
                riprova = False
                If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then


                    Dim vp As modStrategie.clValorePredefinito
                    If nuovo Then
                        ' Name uniqueness uses exact text equality and is checked only when
                        ' creating; renaming an existing value is not checked.
                        If Me.GESTSTRTG_strategia.ValoriPredefiniti.Find(Function(x) x.nome = form.txtNome.Text) Is Nothing Then
                            vp = New modStrategie.clValorePredefinito
                            vp.nome = form.txtNome.Text
                            vp.tipo = form.CmbTipo.SelectedIndex
                            If vp.tipo = STRTG_tipoValorePredef.Stake Then
                                ' Stake is rounded to two decimals, e.g. 10.456 becomes 10.46.
                                vp.valoredec = Math.Round(form.NUD_Stake.Value, 2)
                            Else
                                vp.valoredec = ValoreDecDaTXT(form.DUD_Quota.SelectedItem)
                            End If

                            Me.GESTSTRTG_strategia.ValoriPredefiniti.Add(vp)

                            ' The tree is redrawn, and the new value's id is passed so that its
                            ' node can be targeted after the rebuild.
                            modStrategiaTree.showStrategyTree(tree, Me.GESTSTRTG_strategia, vp.id.ToString)
                            modStrategie.ShowValorePredefinito(GESTSTRTG_strategia, vp.id, txtDescrizione)
                        Else
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.VP_Esiste, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                            riprova = True
                        End If

                    Else
                        Dim IDVP As String = nodo.Tag
                        vp = Me.GESTSTRTG_strategia.ValoriPredefiniti.Find(Function(x) x.id.ToString Like IDVP)
                        If vp IsNot Nothing Then
                            vp.nome = form.txtNome.Text
                            vp.tipo = form.CmbTipo.SelectedIndex
                            If vp.tipo = STRTG_tipoValorePredef.Stake Then
                                vp.valoredec = Math.Round(form.NUD_Stake.Value, 2)
                                ' Stake labels use currency format C2 with BTNUMBERFORMAT, while
                                ' odds labels use the plain default ToString.
                                nodo.Text = vp.nome & " | " & vp.valoredec.ToString("C2", BTNUMBERFORMAT)
                            Else
                                vp.valoredec = ValoreDecDaTXT(form.DUD_Quota.SelectedItem)
                                nodo.Text = vp.nome & " | " & vp.valoredec.ToString
                            End If
                            ' The icon follows the possibly changed type, so the delete handler
                            ' keeps recognising the node as VPS or VPP.
                            Select Case vp.tipo
                                Case STRTG_tipoValorePredef.Quota
                                    nodo.ImageKey = "VPP"
                                    nodo.SelectedImageKey = nodo.ImageKey
                                Case STRTG_tipoValorePredef.Stake
                                    nodo.ImageKey = "VPS"
                                    nodo.SelectedImageKey = nodo.ImageKey
                            End Select

                            modStrategie.ShowValorePredefinito(GESTSTRTG_strategia, vp.id, txtDescrizione)
                        End If
                    End If

                    ' Runs for every OK result, including the pass that ended in a duplicate-name
                    ' warning and an edit whose id was not found.
                    afterElementEdit(False)
                End If
            Loop While riprova
            End Using

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            ShowBT_MSGBOX(Me, NomeMetodo(metodo) & ": " & ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Copies a node's check state to its model object's active flag and grays out inactive nodes.
    ''' Nothing happens while tree.Tag equals "Ridis", so code that sets Checked under that tag does
    ''' not change the model.
    ''' </summary>
    Private Sub tree_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles tree.AfterCheck
        Try

            If tree.Tag <> "Ridis" Then
                Select Case e.Node.ImageKey
                    Case "R"

                        ' The rule is looked up by the node's Tag id; a missing id leaves regola
                        ' Nothing, and the Catch below handles the resulting exception.
                        Dim regola As clRegola = GESTSTRTG_strategia.getRegolaById(e.Node.Tag)
                        regola.attiva = e.Node.Checked
                        modStrategie.ShowRegola(regola, txtDescrizione)
                        If Not regola.attiva Then
                            e.Node.ForeColor = Drawing.Color.LightGray
                        Else
                            e.Node.ForeColor = Drawing.Color.Black
                        End If

                    Case "C", "CN"

                        Dim condizione As clCondizione = GESTSTRTG_strategia.getCondizioneById(e.Node.Tag)
                        condizione.attiva = e.Node.Checked
                        modStrategie.ShowCondizione(GESTSTRTG_strategia, condizione, txtDescrizione)
                        If Not condizione.attiva Then
                            e.Node.ForeColor = Drawing.Color.LightGray
                        Else
                            e.Node.ForeColor = Drawing.Color.Black
                        End If

                    Case "A"

                        Dim azione As clAzione = GESTSTRTG_strategia.getAzioneById(e.Node.Tag)
                        azione.attiva = e.Node.Checked
                        ' Passes whether the action sits under the "AZ" node, as TSB_Edit_Click
                        ' does.
                        modStrategie.ShowAzione(GESTSTRTG_strategia, azione, txtDescrizione, e.Node.Parent.ImageKey = "AZ")
                        If Not azione.attiva Then
                            e.Node.ForeColor = Drawing.Color.LightGray
                        Else
                            e.Node.ForeColor = Drawing.Color.Black
                        End If

                    ' Condition groups use the field attivo, not attiva as rules, conditions and
                    ' actions do.
                    Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"

                        Dim nodocond As clNodoCondizioni = GESTSTRTG_strategia.getNodoCondById(e.Node.Tag)
                        nodocond.attivo = e.Node.Checked
                        modStrategie.ShowNodoCondizioni(nodocond, txtDescrizione)
                        If Not nodocond.attivo Then
                            e.Node.ForeColor = Drawing.Color.LightGray
                        Else
                            e.Node.ForeColor = Drawing.Color.Black
                        End If

                    Case Else
                End Select
                ' Runs for every key, including nodes that matched no case above.
                afterElementEdit(False)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


#End Region


    ''' <summary>
    ''' Does nothing without a selection; True is passed when the selected node is itself the "AZ"
    ''' node.
    ''' </summary>
    Private Sub TSB_NuovaAzione_Click(sender As Object, e As EventArgs) Handles TSB_NuovaAzione.Click
        If tree.SelectedNode Is Nothing Then Exit Sub
        EditaAzione(tree.SelectedNode, True, tree.SelectedNode.ImageKey = "AZ")
    End Sub

End Class
