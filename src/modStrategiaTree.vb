''' <summary>
''' Builds and maintains a WinForms TreeView that shows one strategy. The tree has a root node, then
''' information branches for the source market, selection ids, predefined values and stored values,
''' then one branch per rule holding its nested condition groups and its true and false action
''' lists. showStrategyTree clears and rebuilds the whole tree. For each rule it calls
''' TreeAddNodoRegola to build the rule's skeleton and generaTreeCond_RICORSIVO to fill the
''' condition groups. It calls HideCheckBox on nodes that cannot be toggled. Each node is identified
''' by its Tag, which holds either a fixed marker such as "S", "VP" or "AZ" or an object id as text.
''' The lookup helpers walk the tree depth first and act on the first node whose Tag matches, and
''' those that return a value return Nothing or False when an exception is caught.
''' </summary>
Module modStrategiaTree

    ''' <summary>
    ''' Win32 tree-view message base, 0x1100. Adding 63 gives 4415 (0x113F), the wide-character
    ''' TVM_SETITEM, which matches the Unicode text marshalling that CharSet.Auto selects on
    ''' NT-based Windows.
    ''' </summary>
    Private Const TV_FIRST As Integer = 4352
    Private Const TVM_SETITEM As Integer = TV_FIRST + 63
    ''' <summary>
    ''' Bits 12 to 15 of a tree item's state hold its state-image index, which is what draws the
    ''' checkbox. Writing state 0 under this mask sets that index to 0, meaning no state image.
    ''' </summary>
    Private Const TVIS_STATEIMAGEMASK = &HF000
    ''' <summary>
    ''' Tells the control to read only state and stateMask from the TVITEM and ignore the other
    ''' members.
    ''' </summary>
    Private Const TVIF_STATE = &H8

    ''' <summary>
    ''' Passing lParam ByRef sends the structure's address as the message's lParam, which is how
    ''' TVM_SETITEM expects its item. HideCheckBox ignores the return value.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
    Private Function SendMessage(ByVal hWnd As IntPtr, Msg As Integer, wParam As IntPtr, ByRef lParam As TVITEM) As IntPtr
    End Function

    ''' <summary>
    ''' Sequential layout mirrors the native TVITEM member by member, so the control reads each
    ''' field at the offset it expects. Only mask, hItem, state and stateMask are filled by
    ''' HideCheckBox.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, Pack:=8, CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
    Private Structure TVITEM
        Public mask As Integer
        Public hItem As IntPtr
        Public state As Integer
        Public stateMask As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)>
        Public lpszText As String
        Public cchTextMax As Integer
        Public iImage As Integer
        Public iSelectedImage As Integer
        Public cChildren As Integer
        Public lParam As IntPtr
    End Structure

    ''' <summary>
    ''' Searches depth first below parentnode, never testing parentnode itself, for the first node
    ''' whose Tag equals tagtofind. With parentnode Nothing, the search starts from the children of
    ''' the first top-level node, so other top-level nodes are not visited, and an empty tree gives
    ''' Nothing. A node is tested before its descendants, which are searched before its next
    ''' sibling.
    ''' </summary>
    Public Function TreeGetNodeByTag(ByRef tree As TreeView, ByVal parentnode As TreeNode, ByVal tagtofind As String) As TreeNode
        Try
            If IsNothing(parentnode) Then
                If tree.Nodes.Count > 0 Then
                    parentnode = tree.Nodes(0)
                Else
                    Return Nothing
                End If
            End If
            For Each nod As TreeNode In parentnode.Nodes
                ' Tag is an Object, so the equality is late-bound. The IsNothing guard skips
                ' untagged nodes, such as the stored-value entries built by showStrategyTree.
                If Not IsNothing(nod.Tag) AndAlso nod.Tag = tagtofind Then
                    Return nod
                Else
                    If nod.Nodes.Count > 0 Then
                        ' Recursion happens only into nodes that have children. The first
                        ' non-Nothing result stops the whole search.
                        Dim foundnode = TreeGetNodeByTag(tree, nod, tagtofind)
                        If Not IsNothing(foundnode) Then
                            Return foundnode
                        End If
                    End If
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From p In x.GetParameters Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Uses the same traversal as TreeGetNodeByTag, but selects the match, scrolls it into view and
    ''' returns True. Unlike that method, an empty tree with parentnode Nothing makes Nodes(0)
    ''' throw, and the catch turns this into False.
    ''' </summary>
    Public Function TreeSelectNodeByTag(ByRef tree As TreeView, ByVal parentnode As TreeNode, ByVal tag As String) As Boolean
        Try
            If IsNothing(parentnode) Then
                parentnode = tree.Nodes(0)
            End If
            For Each node As TreeNode In parentnode.Nodes
                If Not IsNothing(node.Tag) AndAlso node.Tag = tag Then
                    tree.SelectedNode = node
                    tree.SelectedNode.EnsureVisible()
                    Return True
                End If
                If node.Nodes.Count > 0 Then
                    If TreeSelectNodeByTag(tree, node, tag) Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From p In x.GetParameters Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Scans only top-level nodes for Tag "S", the marker showStrategyTree puts on the strategy
    ''' root. Nested nodes are never searched.
    ''' </summary>
    Public Function TreeGetStrategyNode(ByRef mytreeview As TreeView) As TreeNode
        Try
            For Each node As TreeNode In mytreeview.Nodes
                If node.Tag = "S" Then
                    Return node
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From p In x.GetParameters Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds a rule node under the strategy root, then three fixed children in this order: the root
    ''' condition group, the true-actions container and the false-actions container. The three ByRef
    ''' parameters receive these children so the caller can fill them. The return value is the rule
    ''' node, or Nothing on failure.
    ''' </summary>
    Public Function TreeAddNodoRegola(ByRef tree As TreeView, ByVal regola As clRegola, ByRef ngco As TreeNode, ByRef npaz As TreeNode, ByRef npazf As TreeNode) As TreeNode
        Try
            Dim nodostrategia As TreeNode = Nothing
            ' The root is located by ImageKey "S", not by Tag, so showStrategyTree's root must
            ' keep that image key.
            For Each nodo As TreeNode In tree.Nodes
                If nodo.ImageKey = "S" Then
                    nodostrategia = nodo
                    Exit For
                End If
            Next
            'aggiungi sotto nodo regola
            If IsNothing(nodostrategia) Then
                ' With no strategy root, nothing is added and the ByRef outputs keep whatever the
                ' caller passed.
                Return Nothing
            End If
            Dim nodoregola As TreeNode = nodostrategia.Nodes.Add(regola.nome)
            With nodoregola
                .Checked = regola.attiva
                .ImageKey = "R"
                .SelectedImageKey = .ImageKey
                ' Lookup helpers and reselection after a rebuild match nodes through this id
                ' string.
                .Tag = regola.id.ToString   'se attiva >= 0 se disattiva < 0
                ' A new bold Font is derived from the tree's current font for each rule node.
                .NodeFont = New Font(tree.Font, FontStyle.Bold)
                ' Comparing to Nothing tests against the type's default value, so a custom
                ' background applies only once one has been set. Active rules then get a text
                ' color from IdealTextColor for that background, while inactive rules get the
                ' theme's disabled color in both branches.
                If regola.EDIT_ColoreSfondo <> Nothing Then
                    .BackColor = regola.EDIT_ColoreSfondo
                    If regola.attiva Then
                        .ForeColor = IdealTextColor(.BackColor)
                    Else
                        .ForeColor = temaSelezionato.genericDisabledFG
                    End If
                Else
                    If regola.attiva Then
                        .ForeColor = temaSelezionato.genericFG
                    Else
                        .ForeColor = temaSelezionato.genericDisabledFG
                    End If
                End If
            End With

            'inserisci sottopath condizione radice e ragruppamenti
            Select Case regola.nodoCondizioniRegola.legameCondizioni
                ' Label example: a negated AND group for which contaCondizioniNodo(False, True)
                ' returns 3 reads "3 <Condizioni text> [NOT][AND]" with image key "NOTAND". The
                ' non-negated form drops "[NOT]" and uses "AND".
                Case STRTG_tipoLegameCond.legameAND
                    ngco = nodoregola.Nodes.Add(regola.nodoCondizioniRegola.contaCondizioniNodo(False, True) & " " &
                                                My.Resources.RisorseBT.Condizioni & " " & IIf(regola.nodoCondizioniRegola.negato, "[NOT]", "") & "[AND]")
                    If regola.nodoCondizioniRegola.negato Then
                        ngco.ImageKey = "NOTAND"
                    Else
                        ngco.ImageKey = "AND"
                    End If
                Case STRTG_tipoLegameCond.legameOR
                    ngco = nodoregola.Nodes.Add(regola.nodoCondizioniRegola.contaCondizioniNodo(False, True) & " " &
                                                My.Resources.RisorseBT.Condizioni & " " & IIf(regola.nodoCondizioniRegola.negato, "[NOT]", "") & "[OR]")
                    If regola.nodoCondizioniRegola.negato Then
                        ngco.ImageKey = "NOTOR"
                    Else
                        ngco.ImageKey = "OR"
                    End If
                ' The MINMAX link puts STRTG_Cond_Esatte, formatted with NumeroCondEsatteMin and
                ' NumeroCondEsatteMax, inside the brackets, with image key "MINMAX" or
                ' "NOTMINMAX".
                Case STRTG_tipoLegameCond.legameMINMAX
                    ngco = nodoregola.Nodes.Add(regola.nodoCondizioniRegola.contaCondizioniNodo(False, True) & " " &
                                                My.Resources.RisorseBT.Condizioni & " " & IIf(regola.nodoCondizioniRegola.negato, "[NOT]", "") & "[" & String.Format(My.Resources.RisorseBT.STRTG_Cond_Esatte, regola.nodoCondizioniRegola.NumeroCondEsatteMin.ToString, regola.nodoCondizioniRegola.NumeroCondEsatteMax.ToString) & "]")
                    If regola.nodoCondizioniRegola.negato Then
                        ngco.ImageKey = "NOTMINMAX"
                    Else
                        ngco.ImageKey = "MINMAX"
                    End If
            End Select
            ' Runs for whichever branch was taken. Keeping SelectedImageKey equal to ImageKey
            ' stops the icon from changing when the node is selected.
            ngco.SelectedImageKey = ngco.ImageKey
            ngco.Tag = regola.nodoCondizioniRegola.id.ToString   'se attivo >= 0 se disattivato '< 0
            ngco.Checked = regola.nodoCondizioniRegola.attivo
            ' The checkbox mirrors attivo, and inactive groups are drawn in the theme's disabled
            ' color.
            If Not regola.nodoCondizioniRegola.attivo Then
                ngco.ForeColor = temaSelezionato.genericDisabledFG
            Else
                ngco.ForeColor = temaSelezionato.genericFG
            End If

            'aggiungi sottonodo Azioni
            npaz = nodoregola.Nodes.Add(String.Format(My.Resources.RisorseBT.STRTG_Conteggio_Azioni_Vero, regola.ContaAzioni(False, True).ToString, regola.ContaAzioni(True, True).ToString))
            npaz.ImageKey = "AZ"
            npaz.SelectedImageKey = npaz.ImageKey
            ' The fixed tags "AZ" here and "AZFALSE" below mark the containers instead of an id,
            ' and their checkboxes are removed because they have no active flag.
            npaz.Tag = "AZ"
            ' HideCheckBox reads node.Handle, so it is called only after the node has been added
            ' to the tree.
            HideCheckBox(tree, npaz)

            npazf = nodoregola.Nodes.Add(String.Format(My.Resources.RisorseBT.STRTG_Conteggio_Azioni_Falso, regola.ContaAzioni(False, False).ToString, regola.ContaAzioni(True, False).ToString))
            npazf.ImageKey = "AZFALSE"
            npazf.SelectedImageKey = npazf.ImageKey
            npazf.Tag = "AZFALSE"
            HideCheckBox(tree, npazf)

            ' showStrategyTree ignores this return value and works with the ByRef children
            ' instead.
            Return nodoregola
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From p In x.GetParameters Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Clears the tree and rebuilds it for strategia; a Nothing strategia leaves the tree empty. A
    ''' non-empty idnodosel is the Tag of the node to reselect afterwards. A Nothing
    ''' strategia.ValoriPredefiniti is replaced with an empty list, and a Nothing valorimemorizzati
    ''' is replaced with a new list, which reaches the caller's variable because the parameter is
    ''' ByRef.
    ''' </summary>
    Public Sub showStrategyTree(ByRef tree As TreeView, ByRef strategia As clStrategia, Optional idnodosel As String = "", Optional ByRef valorimemorizzati As List(Of clBT_StoredValue) = Nothing, Optional ByRef mktAppl As clsBTMercato = Nothing)
        Try
            'svuota nodi
            tree.BeginUpdate()
            ' Tag stays "Ridis" during the rebuild and is reset at the end of the strategia
            ' branch or in the catch. With a Nothing strategia it stays "Ridis".
            tree.Tag = "Ridis"
            ' Every image key used below, such as "S", "R", "AND", "VP" and "A", must exist in
            ' frmMain.imlStrategia.
            tree.ImageList = frmMain.imlStrategia
            ' Clearing makes the strategy root the first top-level node, which tree.Nodes(0)
            ' relies on at the end.
            tree.Nodes.Clear()

            If Not IsNothing(strategia) Then
                tree.Indent = 22
                'aggiungi nodo strategia
                Dim radice_strategia As TreeNode = tree.Nodes.Add(strategia.nome)
                radice_strategia.NodeFont = New Font(tree.Font.FontFamily, 10, FontStyle.Bold)
                ' ImageKey "S" is what TreeAddNodoRegola searches for, and Tag "S" is what
                ' TreeGetStrategyNode searches for, so both must stay.
                radice_strategia.ImageKey = "S"
                radice_strategia.ForeColor = temaSelezionato.testoLVblu
                radice_strategia.Tag = "S"
                HideCheckBox(tree, radice_strategia)
                If mktAppl IsNot Nothing Then
                    ' The source node is added with empty text, which one of the two branches
                    ' below then fills.
                    Dim nseelseMkt As TreeNode = radice_strategia.Nodes.Add("")
                    nseelseMkt.Tag = "Source"
                    HideCheckBox(tree, nseelseMkt)
                    ' A positive start selection id produces text naming that selection, resolved
                    ' with its handicap, together with the market title. Zero or a negative id
                    ' produces market-only text.
                    If strategia.ESEC_StartSelectionId > 0 Then
                        nseelseMkt.Text = String.Format(My.Resources.RisorseBT.Applicata_Da_Selezione, mktAppl.getNomeSelezioneWHDaId(strategia.ESEC_StartSelectionId, strategia.ESEC_StartSelectionHandicap), mktAppl.getTitoloMercato(False))
                        nseelseMkt.ImageKey = "DASEL"
                        nseelseMkt.SelectedImageKey = nseelseMkt.ImageKey
                    Else
                        nseelseMkt.Text = String.Format(My.Resources.RisorseBT.Applicata_Da_Mercato, mktAppl.getTitoloMercato(False))
                        nseelseMkt.ImageKey = "DAMKT"
                        nseelseMkt.SelectedImageKey = nseelseMkt.ImageKey
                    End If
                End If
                'aggiungi dizionario selezioni
                If Not strategia.ESEC_dicSelIDS Is Nothing AndAlso strategia.ESEC_dicSelIDS.Count > 0 Then
                    ' Shown only for a non-empty dictionary. The label is the resource text, then
                    ' " | ", then the number of entries.
                    Dim selIds As TreeNode = radice_strategia.Nodes.Add(My.Resources.RisorseBT.SELEZIONI & " | " & strategia.ESEC_dicSelIDS.Count.ToString)
                    selIds.Tag = "IDSEL"
                    selIds.ImageKey = "IDSELMAIN"
                    selIds.SelectedImageKey = selIds.ImageKey
                    selIds.ForeColor = temaSelezionato.genericFG
                    HideCheckBox(tree, selIds)
                    For Each coppiaSel As KeyValuePair(Of String, List(Of Integer)) In strategia.ESEC_dicSelIDS
                        ' Example: key "X" with list {3, 7} gives "X = 3,7". The child's Tag is
                        ' the key itself.
                        Dim selid As TreeNode = selIds.Nodes.Add(coppiaSel.Key & " = " & String.Join(",", coppiaSel.Value))
                        selid.ImageKey = "LISTIDSEL"
                        selid.SelectedImageKey = selid.ImageKey
                        selid.Tag = coppiaSel.Key
                        HideCheckBox(tree, selid)
                    Next
                End If

                'aggiungi valori predefiniti
                Dim nodoVP As TreeNode = radice_strategia.Nodes.Add(My.Resources.RisorseBT.Valori_Predefiniti)
                nodoVP.Tag = "VP"
                nodoVP.ImageKey = "VP"
                nodoVP.SelectedImageKey = nodoVP.ImageKey
                nodoVP.ForeColor = temaSelezionato.genericFG
                HideCheckBox(tree, nodoVP)

                ' This changes strategia itself, not just the tree.
                If strategia.ValoriPredefiniti Is Nothing Then strategia.ValoriPredefiniti = New List(Of clValorePredefinito)

                For Each valpre As clValorePredefinito In strategia.ValoriPredefiniti
                    Dim newv As TreeNode = nodoVP.Nodes.Add(valpre.nome)
                    ' Quota values use "#.##": 1.5 shows as "1.5" and 2 shows as "2", with at most
                    ' two decimals. Every other type uses "C2", currency with two decimals. Both
                    ' are formatted through BTNUMBERFORMAT.
                    If valpre.tipo = STRTG_tipoValorePredef.Quota Then
                        newv.Text += $" | {valpre.valoredec.ToString("#.##", BTNUMBERFORMAT)}"
                    Else
                        newv.Text += $" | {valpre.valoredec.ToString("C2", BTNUMBERFORMAT)}"
                    End If
                    newv.Tag = valpre.id.ToString
                    ' Only Stake and Quota receive image keys. Other types fall back to the tree's
                    ' default image.
                    Select Case valpre.tipo
                        Case STRTG_tipoValorePredef.Stake
                            newv.ImageKey = "VPS"
                            newv.SelectedImageKey = newv.ImageKey
                        Case STRTG_tipoValorePredef.Quota
                            newv.ImageKey = "VPP"
                            newv.SelectedImageKey = newv.ImageKey
                    End Select
                    HideCheckBox(tree, newv)
                Next
                If valorimemorizzati Is Nothing Then valorimemorizzati = New List(Of clBT_StoredValue)
                ' The stored-values branch appears only with at least one entry, and its label
                ' carries the count.
                If valorimemorizzati.Count > 0 Then
                    Dim nodoVM As TreeNode = radice_strategia.Nodes.Add(My.Resources.RisorseBT.STRTG_Valori_mem_della_strategia & " | " & valorimemorizzati.Count.ToString)
                    nodoVM.Tag = "VM"
                    nodoVM.ImageKey = "VM"
                    nodoVM.SelectedImageKey = nodoVM.ImageKey
                    nodoVM.ForeColor = temaSelezionato.genericFG
                    HideCheckBox(tree, nodoVM)
                    ' These children get no Tag, so Tag-based lookups skip them.
                    For Each valsto As clBT_StoredValue In valorimemorizzati
                        Dim newv As TreeNode = nodoVM.Nodes.Add(valsto.nome)
                        ' The value suffix and icon follow tipo, and datetime uses the "G" general
                        ' pattern. An unmatched tipo leaves only the name and an empty image key.
                        Select Case valsto.tipo
                            Case STRTG_TipoStoredValue.tipo_string
                                newv.Text += " | " & valsto.valorestr
                                newv.ImageKey = "STR"
                            Case STRTG_TipoStoredValue.tipo_integer
                                newv.Text += " | " & valsto.valoreint.ToString
                                newv.ImageKey = "INT"
                            Case STRTG_TipoStoredValue.tipo_decimal
                                newv.Text += " | " & valsto.valoredec.ToString(BTNUMBERFORMAT)
                                newv.ImageKey = "DEC"
                            Case STRTG_TipoStoredValue.tipo_odd
                                newv.Text += " | " & valsto.valoreodd.ToString(BTNUMBERFORMAT)
                                newv.ImageKey = "ODD"
                            Case STRTG_TipoStoredValue.tipo_datetime
                                newv.Text += " | " & valsto.valoredatetime.ToString("G")
                                newv.ImageKey = "DATETIME"
                        End Select
                        newv.SelectedImageKey = newv.ImageKey
                        HideCheckBox(tree, newv)
                    Next
                End If

                For Each regola As clRegola In strategia.regole
                    'creazione nodo regola e radice delle condizioni
                    Dim ngco As TreeNode = Nothing
                    Dim npaz As TreeNode = Nothing
                    Dim npazf As TreeNode = Nothing
                    ' TreeAddNodoRegola finds the root just added through its "S" image key and
                    ' returns ngco, npaz and npazf through ByRef for the loops below.
                    TreeAddNodoRegola(tree, regola, ngco, npaz, npazf)
                    'generazione condizioni
                    generaTreeCond_RICORSIVO(regola.nodoCondizioniRegola, ngco)
                    'generazione azioni comprese quelle annidate
                    For i = 0 To 10
                        For Each azione As clAzione In regola.azioni
                            If azione.priorita = i Then
                                Dim nodoaz As TreeNode = npaz.Nodes.Add(azione.nome)
                                nodoaz.ImageKey = "A"
                                nodoaz.SelectedImageKey = nodoaz.ImageKey
                                nodoaz.Tag = azione.id.ToString
                                nodoaz.Checked = azione.attiva
                                If Not azione.attiva Then
                                    nodoaz.ForeColor = temaSelezionato.genericDisabledFG
                                Else
                                    nodoaz.ForeColor = temaSelezionato.genericFG
                                End If
                            End If
                        Next
                    Next
                    ' Uses the same priority ordering for the false-branch actions, placed under
                    ' npazf.
                    For i = 0 To 10
                        For Each azione As clAzione In regola.azioniCondFalse
                            If azione.priorita = i Then
                                Dim nodoaz As TreeNode = npazf.Nodes.Add(azione.nome)
                                nodoaz.ImageKey = "A"
                                nodoaz.SelectedImageKey = nodoaz.ImageKey
                                nodoaz.Tag = azione.id.ToString
                                nodoaz.Checked = azione.attiva
                                If Not azione.attiva Then
                                    nodoaz.ForeColor = temaSelezionato.genericDisabledFG
                                Else
                                    nodoaz.ForeColor = temaSelezionato.genericFG
                                End If
                            End If
                        Next
                    Next
                Next
                ' Nodes(0) is the strategy root. Everything is expanded, then the root is scrolled
                ' into view.
                tree.Nodes(0).ExpandAll()
                tree.Nodes(0).EnsureVisible()
                ' The control gets focus before any reselection.
                tree.Select()
                ' The search covers only nodes below the root, so the root's own "S" tag cannot be
                ' reselected this way.
                If idnodosel.Length > 0 Then
                    TreeSelectNodeByTag(tree, radice_strategia, idnodosel)
                End If
                ' Reached only after a complete rebuild.
                tree.Tag = ""
            End If
            ' Pairs with BeginUpdate on both paths, including a Nothing strategia.
            tree.EndUpdate()
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod() : LogError(ex, x)
            ' After logging, the rebuild flag is cleared and updating is ended so the control
            ' repaints in whatever partial state was reached.
            If tree IsNot Nothing Then
                tree.Tag = ""
                tree.EndUpdate()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Removes the checkbox of one node in a tree that shows checkboxes, by setting its state-image
    ''' index to 0 through TVM_SETITEM. The node must already belong to the tree so its Handle
    ''' exists. The change is made on the native item, so a rebuild must call this again for each
    ''' new node, as showStrategyTree does.
    ''' </summary>
    Public Sub HideCheckBox(tvw As TreeView, node As TreeNode)
        Try
            Dim tvi As New TVITEM
            tvi.hItem = node.Handle
            tvi.mask = TVIF_STATE
            tvi.stateMask = TVIS_STATEIMAGEMASK
            ' With the mask limited to bits 12 to 15, state 0 clears only the state-image index
            ' and leaves flags such as selection or expansion as they are.
            tvi.state = 0
            SendMessage(tvw.Handle, TVM_SETITEM, IntPtr.Zero, tvi)
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From p In x.GetParameters Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Adds the leaf conditions of a group under nodocondpadre first, then one child node per
    ''' nested group, recursing into each. Within a group, leaves therefore always come before
    ''' subgroups, each kept in list order. Depth follows the nesting of clNodoCondizioni with no
    ''' limit.
    ''' </summary>
    Private Sub generaTreeCond_RICORSIVO(ByVal nodocondizioni As clNodoCondizioni, ByRef nodocondpadre As TreeNode)
        Try
            For Each cond As clCondizione In nodocondizioni.condizioni
                Dim newcond As TreeNode = nodocondpadre.Nodes.Add(cond.nome)
                ' Negated conditions get image key "CN", and the others get "C".
                If cond.nega Then
                    newcond.ImageKey = "CN"
                Else
                    newcond.ImageKey = "C"
                End If
                newcond.SelectedImageKey = newcond.ImageKey
                newcond.Tag = cond.id.ToString
                newcond.Checked = cond.attiva
                If Not cond.attiva Then
                    newcond.ForeColor = temaSelezionato.genericDisabledFG
                Else
                    newcond.ForeColor = temaSelezionato.genericFG
                End If
            Next
            For Each nod As clNodoCondizioni In nodocondizioni.nodi
                Dim nodofig As TreeNode = Nothing
                ' Labels and image keys follow the same scheme as the root group in
                ' TreeAddNodoRegola.
                Select Case nod.legameCondizioni
                    Case STRTG_tipoLegameCond.legameAND
                        nodofig = nodocondpadre.Nodes.Add(nod.contaCondizioniNodo(False, True) & " " &
                                    My.Resources.RisorseBT.Condizioni & " " & IIf(nod.negato, "[NOT]", "") & "[AND]")
                        If nod.negato Then
                            nodofig.ImageKey = "NOTAND"
                        Else
                            nodofig.ImageKey = "AND"
                        End If
                    Case STRTG_tipoLegameCond.legameOR
                        nodofig = nodocondpadre.Nodes.Add(nod.contaCondizioniNodo(False, True) & " " &
                                    My.Resources.RisorseBT.Condizioni & " " & IIf(nod.negato, "[NOT]", "") & "[OR]")
                        If nod.negato Then
                            nodofig.ImageKey = "NOTOR"
                        Else
                            nodofig.ImageKey = "OR"
                        End If
                    Case STRTG_tipoLegameCond.legameMINMAX
                        nodofig = nodocondpadre.Nodes.Add(nod.contaCondizioniNodo(False, True) & " " &
                                    My.Resources.RisorseBT.Condizioni & " " & IIf(nod.negato, "[NOT]", "") & "[ " & String.Format(My.Resources.RisorseBT.STRTG_Cond_Esatte, nod.NumeroCondEsatteMin.ToString, nod.NumeroCondEsatteMax.ToString) & "]")
                        If nod.negato Then
                            nodofig.ImageKey = "NOTMINMAX"
                        Else
                            nodofig.ImageKey = "MINMAX"
                        End If
                End Select
                nodofig.SelectedImageKey = nodofig.ImageKey
                nodofig.Tag = nod.id.ToString      'Se attivo > 0 se disattivato '< 0
                nodofig.Checked = nod.attivo
                If Not nod.attivo Then
                    nodofig.ForeColor = temaSelezionato.genericDisabledFG
                Else
                    nodofig.ForeColor = temaSelezionato.genericFG
                End If
                ' Recursion starts only after the group node is fully set up, so its children are
                ' attached to a finished parent.
                generaTreeCond_RICORSIVO(nod, nodofig)
            Next
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From p In x.GetParameters Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Updates the text and color of the first node anywhere in the tree whose Tag equals idnodo.
    ''' It checks each top-level node, then that node's subtree, before moving to the next top-level
    ''' node. If nothing matches, nothing changes.
    ''' </summary>
    Public Sub STRTG_AggiornaNodoItem(ByRef tree As TreeView, ByVal testo As String, ByVal idnodo As String, coloretesto As Color)
        Try
            tree.BeginUpdate()
            For Each nod As TreeNode In tree.Nodes
                ' The comparison is a late-bound Object-to-String equality, the same as in the
                ' other lookups.
                If nod.Tag = idnodo Then
                    nod.Text = testo
                    nod.ForeColor = coloretesto
                    Exit For
                Else
                    If STRTG_AggiornaNodoSubItem(nod, testo, idnodo, coloretesto) Then
                        Exit For
                    End If
                End If
            Next
            tree.EndUpdate()
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From p In x.GetParameters Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Recursive worker for STRTG_AggiornaNodoItem. It searches the descendants of nodopadre depth
    ''' first, updates the first match, and returns True so every level above stops its loop at
    ''' once.
    ''' </summary>
    Private Function STRTG_AggiornaNodoSubItem(ByRef nodopadre As TreeNode, ByVal testo As String, ByVal idnodo As String, coloretesto As Color) As Boolean
        Try
            For Each nod As TreeNode In nodopadre.Nodes
                If nod.Tag = idnodo Then
                    nod.Text = testo
                    nod.ForeColor = coloretesto
                    Return True
                Else
                    If STRTG_AggiornaNodoSubItem(nod, testo, idnodo, coloretesto) Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Dim x As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", x.ReflectedType.FullName, x.Name, String.Join(",", (From p In x.GetParameters Select String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray))
            Return False
        End Try
    End Function

End Module
