' Drives the strategy tree's context menu and its copy and paste commands. The Opening handler
' chooses which menu items show from the selected node's ImageKey. The copy handler stores a clone
' of the selected rule, action, condition or condition node in one of four form fields:
' m_regolaCopiata, m_azioneCopiata, m_condizioneCopiata or m_nodoCondCopiato. The Opening handler
' reads those fields to decide whether a paste item appears, so a paste is offered only after a
' matching copy. Each paste inserts a further clone into the strategy, rebuilds the tree with
' showStrategyTree, reselects the new item by its id and shows its details; the last handlers pass
' list clicks and new or delete commands to other routines.
Imports SyriRen.modMain
Imports SyriRen.My

Partial Public Class frmGestStrategie
    Inherits Form


    ''' <summary>
    ''' Each Case sets most items explicitly, so the menu does not keep state left over from the
    ''' node it was last opened on. The ImageKey strings are the node kinds the tree uses: S
    ''' strategy, R rule, A action, AZ and AZFALSE action folders, C and CN conditions, and the AND,
    ''' OR and MINMAX family for condition groups.
    ''' </summary>
    Private Sub MenuStripNodo_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MenuStripNodo.Opening
        ' If no node is selected, tree.SelectedNode is Nothing and the first access throws; the
        ' Catch below takes it, and the menu keeps whatever visibility it already had.
        Try
            Select Case tree.SelectedNode.ImageKey
                ' VPP and VPS nodes offer only the new default value command; every copy, paste
                ' and expand or collapse item is hidden.
                Case "VPP", "VPS"
                    CopiaToolStripMenuItem.Visible = False
                    IncollaRegolaToolStripMenuItem.Visible = False
                    IncollaAzioneToolStripMenuItem.Visible = False
                    IncollaCondizioneToolStripMenuItem.Visible = False
                    NuovaCondizioneToolStripMenuItem.Visible = False
                    NuovaAzioneToolStripMenuItem.Visible = False
                    NuovoNodoCondizioniToolStripMenuItem.Visible = False
                    IncollaNodoCondizioniToolStripMenuItem.Visible = False
                    ToolStripMenuItemSep1.Visible = False
                    CollassaNodiRegoleToolStripMenuItem.Visible = False
                    EspandiTuttiINodiToolStripMenuItem.Visible = False
                    NuovoValorePredefinitoToolStripMenuItem.Visible = True
                    TestCondizioneTSMI.Visible = False
                Case "R" 'Copy
                    CopiaToolStripMenuItem.Visible = True
                    IncollaRegolaToolStripMenuItem.Visible = False
                    IncollaAzioneToolStripMenuItem.Visible = False
                    IncollaCondizioneToolStripMenuItem.Visible = False
                    NuovaCondizioneToolStripMenuItem.Visible = False
                    NuovaAzioneToolStripMenuItem.Visible = False
                    NuovoNodoCondizioniToolStripMenuItem.Visible = False
                    IncollaNodoCondizioniToolStripMenuItem.Visible = False
                    ToolStripMenuItemSep1.Visible = False
                    CollassaNodiRegoleToolStripMenuItem.Visible = False
                    EspandiTuttiINodiToolStripMenuItem.Visible = False
                    TestCondizioneTSMI.Visible = False
                Case "A"
                    ToolStripMenuItemSep1.Visible = True
                    CopiaToolStripMenuItem.Visible = True
                    IncollaRegolaToolStripMenuItem.Visible = False
                    IncollaAzioneToolStripMenuItem.Visible = False
                    IncollaCondizioneToolStripMenuItem.Visible = False
                    NuovaCondizioneToolStripMenuItem.Visible = False
                    NuovaAzioneToolStripMenuItem.Visible = False
                    NuovoNodoCondizioniToolStripMenuItem.Visible = False
                    IncollaNodoCondizioniToolStripMenuItem.Visible = False
                    CollassaNodiRegoleToolStripMenuItem.Visible = False
                    EspandiTuttiINodiToolStripMenuItem.Visible = False
                    TestCondizioneTSMI.Visible = False
                ' The action folders cannot be copied themselves, but they accept a new action
                ' and, once an action has been copied, a paste.
                Case "AZ", "AZFALSE"
                    IncollaRegolaToolStripMenuItem.Visible = False
                    IncollaAzioneToolStripMenuItem.Visible = m_azioneCopiata IsNot Nothing
                    IncollaCondizioneToolStripMenuItem.Visible = False
                    CopiaToolStripMenuItem.Visible = False
                    NuovaCondizioneToolStripMenuItem.Visible = False
                    NuovaAzioneToolStripMenuItem.Visible = True
                    NuovoNodoCondizioniToolStripMenuItem.Visible = False
                    IncollaNodoCondizioniToolStripMenuItem.Visible = False
                    ToolStripMenuItemSep1.Visible = False
                    CollassaNodiRegoleToolStripMenuItem.Visible = False
                    EspandiTuttiINodiToolStripMenuItem.Visible = False
                    TestCondizioneTSMI.Visible = False
                ' Both condition kinds can be copied, but the condition test item appears only for
                ' plain C nodes, not for CN.
                Case "C", "CN"
                    IncollaRegolaToolStripMenuItem.Visible = False
                    IncollaAzioneToolStripMenuItem.Visible = False
                    IncollaCondizioneToolStripMenuItem.Visible = False
                    CopiaToolStripMenuItem.Visible = True
                    ToolStripMenuItemSep1.Visible = False
                    NuovaCondizioneToolStripMenuItem.Visible = False
                    NuovaAzioneToolStripMenuItem.Visible = False
                    NuovoNodoCondizioniToolStripMenuItem.Visible = False
                    IncollaNodoCondizioniToolStripMenuItem.Visible = False
                    CollassaNodiRegoleToolStripMenuItem.Visible = False
                    EspandiTuttiINodiToolStripMenuItem.Visible = False
                    TestCondizioneTSMI.Visible = (tree.SelectedNode.ImageKey = "C")
                ' The strategy root is where a copied rule is pasted, and it is the only node that
                ' offers expanding and collapsing the rule nodes.
                Case "S"
                    ToolStripMenuItemSep1.Visible = True
                    IncollaRegolaToolStripMenuItem.Visible = m_regolaCopiata IsNot Nothing
                    IncollaAzioneToolStripMenuItem.Visible = False
                    IncollaCondizioneToolStripMenuItem.Visible = False
                    CopiaToolStripMenuItem.Visible = False
                    NuovaCondizioneToolStripMenuItem.Visible = False
                    NuovaAzioneToolStripMenuItem.Visible = False
                    NuovoNodoCondizioniToolStripMenuItem.Visible = False
                    IncollaNodoCondizioniToolStripMenuItem.Visible = False
                    CollassaNodiRegoleToolStripMenuItem.Visible = True
                    EspandiTuttiINodiToolStripMenuItem.Visible = True
                    TestCondizioneTSMI.Visible = False
                ' A condition group accepts new conditions and new subgroups, and it offers a
                ' paste of a condition or of a group only when the matching field holds a copy.
                Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"
                    IncollaRegolaToolStripMenuItem.Visible = False
                    IncollaCondizioneToolStripMenuItem.Visible = m_condizioneCopiata IsNot Nothing
                    IncollaAzioneToolStripMenuItem.Visible = False
                    CopiaToolStripMenuItem.Visible = True
                    ' A group whose parent is a rule node is that rule's top-level group, so Clona
                    ' is hidden there and shown only for nested groups.
                    If tree.SelectedNode.Parent.ImageKey = "R" Then
                        ClonaToolStripMenuItem.Visible = False
                    Else
                        ClonaToolStripMenuItem.Visible = True
                    End If
                    NuovaCondizioneToolStripMenuItem.Visible = True
                    NuovaAzioneToolStripMenuItem.Visible = False
                    NuovoNodoCondizioniToolStripMenuItem.Visible = True
                    IncollaNodoCondizioniToolStripMenuItem.Visible = m_nodoCondCopiato IsNot Nothing
                    ToolStripMenuItemSep1.Visible = True
                    CollassaNodiRegoleToolStripMenuItem.Visible = False
                    EspandiTuttiINodiToolStripMenuItem.Visible = False
                    TestCondizioneTSMI.Visible = False
                Case Else
                    IncollaRegolaToolStripMenuItem.Visible = False
                    CopiaToolStripMenuItem.Visible = False
                    IncollaAzioneToolStripMenuItem.Visible = False
                    IncollaCondizioneToolStripMenuItem.Visible = False
                    NuovaCondizioneToolStripMenuItem.Visible = False
                    NuovaAzioneToolStripMenuItem.Visible = False
                    NuovoNodoCondizioniToolStripMenuItem.Visible = False
                    IncollaNodoCondizioniToolStripMenuItem.Visible = False
                    ToolStripMenuItemSep1.Visible = False
                    CollassaNodiRegoleToolStripMenuItem.Visible = False
                    EspandiTuttiINodiToolStripMenuItem.Visible = False
                    TestCondizioneTSMI.Visible = False
            End Select
            ' Recomputed after the Select, so the per-case separator values above are overridden.
            ' The separator shows whenever at least one item that creates something is currently
            ' visible, including NuovaRegolaToolStripMenuItem, which this handler never sets.
            ToolStripMenuItemSep1.Visible =
                NuovoValorePredefinitoToolStripMenuItem.Visible Or
                NuovaAzioneToolStripMenuItem.Visible Or
                NuovoNodoCondizioniToolStripMenuItem.Visible Or
                NuovaCondizioneToolStripMenuItem.Visible Or
                NuovaRegolaToolStripMenuItem.Visible
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' When the strategy is locked, a warning is shown and nothing is copied, so the stored copies
    ''' keep their earlier values.
    ''' </summary>
    Private Sub CopiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopiaToolStripMenuItem.Click
        If m_strategiabloccata Then
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            Exit Sub
        End If
        Try
            ' Each node's Tag holds the id of its object, which the matching getXById lookup
            ' resolves; a copy replaces only the field for that kind and leaves the other three
            ' untouched.
            Select Case tree.SelectedNode.ImageKey
                Case "R" 'Copy
                    m_regolaCopiata = GESTSTRTG_strategia.getRegolaById(tree.SelectedNode.Tag).Clone
                    ' The stored copy's name gets the Copia_di resource text and a space in front,
                    ' so a rule named Regola1 becomes that prefix followed by " Regola1". Every
                    ' later paste of this copy carries the same name.
                    m_regolaCopiata.nome = My.Resources.RisorseBT.Copia_di & " " & m_regolaCopiata.nome
                Case "A"
                    m_azioneCopiata = GESTSTRTG_strategia.getAzioneById(tree.SelectedNode.Tag).Clone
                    m_azioneCopiata.nome = My.Resources.RisorseBT.Copia_di & " " & m_azioneCopiata.nome
                Case "C", "CN"
                    m_condizioneCopiata = GESTSTRTG_strategia.getCondizioneById(tree.SelectedNode.Tag).Clone
                    m_condizioneCopiata.nome = My.Resources.RisorseBT.Copia_di & " " & m_condizioneCopiata.nome
                Case "AND", "NOTAND", "OR", "NOTOR", "MINMAX", "NOTMINMAX"
                    ' Unlike the other kinds, a copied condition group keeps its original name,
                    ' with no prefix added.
                    Dim nc As modStrategie.clNodoCondizioni = GESTSTRTG_strategia.getNodoCondById(tree.SelectedNode.Tag)
                    m_nodoCondCopiato = nc.Clone
            End Select
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' The menu shows this item only on the S node and only when m_regolaCopiata is set; the Case
    ''' also ignores any other node kind.
    ''' </summary>
    Private Sub IncollaRegolaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncollaRegolaToolStripMenuItem.Click
        Try
            Select Case tree.SelectedNode.ImageKey
                Case "S"
                    ' The strategy gets a further clone rather than the stored copy itself, so the
                    ' same copy can be pasted again and each paste adds its own object.
                    Dim nuovaRegola As modStrategie.clRegola = m_regolaCopiata.Clone
                    GESTSTRTG_strategia.regole.Add(nuovaRegola)
                    ' The whole tree is rebuilt from GESTSTRTG_strategia instead of a single node
                    ' being inserted, so the new rule appears only after this call. The selection
                    ' is then restored by the new rule's id.
                    showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
                    TreeSelectNodeByTag(tree, Nothing, nuovaRegola.id.ToString)
                    ShowRegola(nuovaRegola, txtDescrizione)
                    ' Hides Panel1 of the description split, leaving the rule description in view.
                    SplitContainerDescr.Panel1Collapsed = True
            End Select
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try

    End Sub

    Private Sub IncollaAzioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncollaAzioneToolStripMenuItem.Click
        Try
            ' The selected node is an AZ or AZFALSE folder; its parent is the rule node, whose Tag
            ' gives the rule id. If no rule matches, the paste does nothing.
            Dim cregola = GESTSTRTG_strategia.getRegolaById(tree.SelectedNode.Parent.Tag)
            If cregola IsNot Nothing Then
                Dim az As modStrategie.clAzione = m_azioneCopiata.Clone

                Dim azTrue As Boolean
                ' An AZ folder takes the action into azioni, and any other folder, namely AZFALSE,
                ' into azioniCondFalse. azTrue tells ShowAzione which of the two lists was used
                ' and stays False for the second.
                If tree.SelectedNode.ImageKey = "AZ" Then
                    cregola.azioni.Add(az)
                    azTrue = True
                Else
                    cregola.azioniCondFalse.Add(az)
                End If
                showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
                TreeSelectNodeByTag(tree, Nothing, az.id.ToString)
                ShowAzione(GESTSTRTG_strategia, az, txtDescrizione, azTrue)
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try

    End Sub

    Private Sub IncollaCondizioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncollaCondizioneToolStripMenuItem.Click
        Try
            ' The selected node is a condition group; its Tag is the group id, and the pasted
            ' condition is appended to the end of that group's condizioni.
            Dim cNC As modStrategie.clNodoCondizioni = GESTSTRTG_strategia.getNodoCondById(tree.SelectedNode.Tag)
            ' The stored condition is cloned again, as with rules and actions, so repeated pastes
            ' give separate conditions that all carry the prefixed name set at copy time.
            Dim c As modStrategie.clCondizione = m_condizioneCopiata.Clone
            cNC.condizioni.Add(c)
            ' The tree is rebuilt and the new condition is selected by its id before its details
            ' are written to txtDescrizione.
            showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
            TreeSelectNodeByTag(tree, Nothing, c.id.ToString)
            ShowCondizione(GESTSTRTG_strategia, c, txtDescrizione)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' A click refreshes the list; when GLOB_ISTEMASCURO is set, forzaRidisegnoOltreHeader is also
    ''' called for the area outside the header.
    ''' </summary>
    Private Sub lvfile_Click(sender As Object, e As EventArgs) Handles lvfile.Click
        lvfile.Refresh()
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(lvfile)
        End If
    End Sub

    ''' <summary>
    ''' Creating a strategy is handled entirely by CreaNuovaStrategia; this handler only connects
    ''' the menu item to it.
    ''' </summary>
    Private Sub NuovaStrategiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuovaStrategiaToolStripMenuItem.Click
        CreaNuovaStrategia()
    End Sub

    ''' <summary>
    ''' Deleting a strategy is handled entirely by EliminaStrategia, with no checks made here first.
    ''' </summary>
    Private Sub EliminaStrategiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminaStrategiaToolStripMenuItem.Click
        EliminaStrategia()
    End Sub

End Class
