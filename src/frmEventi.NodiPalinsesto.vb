' Keeps the event, market, country, competition and favourites list views redrawn under the dark
' theme, and inserts list items into groups kept in ascending order by date or header text. Builds
' a tree from a nested BetfairNode hierarchy by recursive descent. Each branch passes its sport id
' and event id down, so that market nodes get a "mkt{sport}|{event}|{market}" tag and events
' nested in other events are recorded in EventiInEventi. Selecting a tree node enables the
' favourites and monitor buttons only for those market tags, and the add-favourite handler parses
' the tag back into ids. Three checkboxes act as one exclusive search-mode selector, guarded by
' flags against re-entrant change events.
Partial Public Class frmEventi
    Inherits Form

    ''' <summary>
    ''' Only the list views on the currently selected tab are redrawn, and only when the dark theme
    ''' flag is set; lists on other tabs are left alone.
    ''' </summary>
    Private Sub frmEventi_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        Try
            If Visible = True Then
                If TabControl1.SelectedTab Is TabPage1 Then
                    If GLOB_ISTEMASCURO = True Then
                        modListViewHeader.forzaRidisegnoOltreHeader(lvEventi)
                        modListViewHeader.forzaRidisegnoOltreHeader(lvMercati)
                    End If
                ElseIf TabControl1.SelectedTab Is Tab_Nazioni Then
                    If GLOB_ISTEMASCURO = True Then
                        modListViewHeader.forzaRidisegnoOltreHeader(listaNazioni)
                    End If
                ElseIf TabControl1.SelectedTab Is Tab_Competizioni Then
                    If GLOB_ISTEMASCURO = True Then
                        modListViewHeader.forzaRidisegnoOltreHeader(ListaCompetizioni)
                    End If
                ElseIf TabControl1.SelectedTab Is Tab_Preferiti Then
                    If GLOB_ISTEMASCURO = True Then
                        modListViewHeader.forzaRidisegnoOltreHeader(lvPreferiti)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name,
                          String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' Groups are looked up by key. A new group's Tag is the start date if one is given, otherwise
    ''' the header text, and that Tag is the sort key. An empty key returns without adding the item
    ''' at all.
    ''' </summary>
    Private Sub AddListItemToGroup(ByRef lista As ListView, key As String, headertext As String,
                                   ByRef li As ListViewItem, Optional datainizio As Date = #12:00:00 AM#)

        Try

            If key = "" Then Exit Sub
            If lista.Groups(key) Is Nothing Then
                Dim grp As New ListViewGroup(key, headertext)
                ' The default value (Date.MinValue) means "no date", so in that case the header
                ' text becomes the sort key instead.
                If datainizio <> #12:00:00 AM# Then
                    grp.Tag = datainizio
                Else
                    grp.Tag = headertext
                End If

                'Scopriamo dove mettere il nuovo evento.... Questo serve a mantenere l'ordine giusto nei gruppi
                'nella LISTVIEW per data.....
                Dim templistaGruppi As New List(Of ListViewGroup)
                ' Tag is Object, so the comparison is late-bound. Groups with smaller tags go
                ' first, then the new group, then the rest. Example: existing tags 10:00 and 14:00
                ' plus a new 12:00 give the order 10:00, 12:00, 14:00.
                For Each gr As ListViewGroup In lista.Groups
                    If gr.Tag < grp.Tag Then
                        templistaGruppi.Add(gr)
                    End If
                Next
                templistaGruppi.Add(grp)
                For Each gr As ListViewGroup In lista.Groups
                    If gr.Tag >= grp.Tag Then
                        templistaGruppi.Add(gr)
                    End If
                Next
                ' The new group gets its position by clearing the collection and re-adding every
                ' group in the sorted order.
                lista.Groups.Clear()
                For Each gr As ListViewGroup In templistaGruppi
                    lista.Groups.Add(gr)
                Next
            End If
            ' Runs for both new and existing groups, so a key already present just appends the
            ' item to that group.
            lista.Groups(key).Items.Add(li)

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name,
                          String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' On first show only the events and markets lists are redrawn, whatever tab is selected.
    ''' </summary>
    Private Sub frmEventi_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If GLOB_ISTEMASCURO = True Then
                modListViewHeader.forzaRidisegnoOltreHeader(lvEventi)
                modListViewHeader.forzaRidisegnoOltreHeader(lvMercati)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name,
                          String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' All three checkboxes share this handler, so they behave like radio buttons.
    ''' </summary>
    Private Sub chkHotEvents_CheckedChanged(sender As Object, e As EventArgs) _
        Handles chkHotEvents.CheckedChanged, chkNormale.CheckedChanged, chkFiltro.CheckedChanged
        Try

            ' Changes are ignored before initialisation and during loading, so programmatic setup
            ' does not trigger a mode change.
            If m_inizializzato = False Then Exit Sub
            If m_caricamento = True Then Exit Sub
            If m_blocco_Check_modo = True Then Exit Sub
            ' Set before unchecking, because each Checked assignment below raises this handler
            ' again; the flag makes those nested calls exit at once.
            m_blocco_Check_modo = True

            chkHotEvents.Checked = False
            chkNormale.Checked = False
            chkFiltro.Checked = False
            ' The clicked box is re-checked through late binding. Clicking a box to uncheck it
            ' also ends up here and re-checks it, so exactly one mode stays selected.
            sender.checked = True

            m_blocco_Check_modo = False

            ' Hot events and normal mode give the top panel 400 pixels; filter mode shrinks it to
            ' 100.
            If chkHotEvents.Checked Then
                m_modoricerca = modoRicerca.hotEvents

                Try
                    ' The SplitterDistance setter throws if the value is outside the range allowed
                    ' by the current size. That exception is swallowed so the mode change still
                    ' goes through.
                    SplitContainer1.SplitterDistance = 400
                Catch ex As Exception

                End Try

            ElseIf chkNormale.Checked Then
                m_modoricerca = modoRicerca.normale

                Try
                    SplitContainer1.SplitterDistance = 400
                Catch ex As Exception

                End Try

            ElseIf chkFiltro.Checked Then
                m_modoricerca = modoRicerca.filtro
                Try
                    SplitContainer1.SplitterDistance = 100
                Catch ex As Exception

                End Try

            End If

            ' Called only after the guard flag is cleared and m_modoricerca is set.
            VariatoModoRicerca()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name,
                          String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


    Private Sub BtnRemovePref_Click(sender As Object, e As EventArgs) Handles BtnRemovePref.Click
        Try
            LASTACTIVITYTIME = Now()
            Dim Listaid As New List(Of Tuple(Of String, String))

            ' For each selected market row, the sport id is the second comma-separated field of
            ' the first subitem's Tag, and it is paired with the row's own Tag. For example, a
            ' subitem tag "a,b" gives "b".
            For Each li As ListViewItem In lvMercati.SelectedItems

                Dim sportid As String = li.SubItems(0).Tag.Split(",")(1)

                Listaid.Add(New Tuple(Of String, String)(sportid, li.Tag))
            Next
            PREF_EliminaListaId(Listaid)
            ' After removal, the add button is enabled and remove is disabled. Invalidate repaints
            ' the list.
            BtnAddPref.Enabled = True
            BtnRemovePref.Enabled = False
            lvMercati.Invalidate()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name,
                          String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Recursive. questoramo_event_id and questoramo_event_type carry the nearest event id and
    ''' sport id from ancestor nodes down to markets.
    ''' </summary>
    Private Sub PALI_esplodiBFnode(ByRef nodo_BF As BetfairNode, ByRef nodoalberopadre As TreeNode,
                                   Optional questoramo_event_id As String = "", Optional questoramo_event_type As String = "")

        Try
            ' TOTAL_POINTS_LINE markets are skipped together with all their children.
            If nodo_BF.marketType = "TOTAL_POINTS_LINE" Then
                Exit Sub
            End If

            Dim questoevento_id As String = ""

            Dim textsopra As String = ""

            ' The text is built as "venue | start | name", with the start taken from startTime or
            ' else marketStartTime. Missing parts are omitted: venue "X", no times and name "Y"
            ' give "X | Y".
            If nodo_BF.venue IsNot Nothing Then textsopra = nodo_BF.venue.ToString & " | "

            If nodo_BF.startTime.HasValue Then
                textsopra &= nodo_BF.startTime.Value.ToString("G", BTDATEFORMAT) & " | " & nodo_BF.name
            ElseIf nodo_BF.marketStartTime.HasValue Then
                textsopra &= nodo_BF.marketStartTime.Value.ToString("G", BTDATEFORMAT) & " | " & nodo_BF.name
            Else
                textsopra = textsopra & nodo_BF.name
            End If
            Dim nodoAGGIUNTO As TreeNode

            ' Sport nodes without children are not added, so empty sports never appear in the
            ' tree.
            If nodo_BF.type = NodeTypeEnum.EVENT_TYPE.ToString Then
                If nodo_BF.children IsNot Nothing AndAlso nodo_BF.children.Count > 0 Then
                    nodoAGGIUNTO = nodoalberopadre.Nodes.Add(textsopra)
                Else
                    Exit Sub
                End If
            Else
                nodoAGGIUNTO = nodoalberopadre.Nodes.Add(textsopra)
            End If


            If nodo_BF.type = NodeTypeEnum.EVENT_TYPE.ToString Then
                ' A sport whose id is at position i (0 to 38) of getOrderedSportID gets image 5+i;
                ' for example, position 2 gets image 7. A sport with no match keeps the default
                ' image.
                For index2 As Integer = 0 To 38
                    If nodo_BF.id = getOrderedSportID(index2) Then
                        nodoAGGIUNTO.ImageIndex = 5 + index2
                        nodoAGGIUNTO.SelectedImageIndex = 5 + index2
                        Exit For
                    End If
                Next
                PALI_totevtypes += 1
                ' From here on, this id is passed to every descendant as the sport id.
                questoramo_event_type = nodo_BF.id
            ElseIf nodo_BF.type = NodeTypeEnum.MARKET.ToString Then

                ' Market images are cached in PALI_imagelist under the market type key and added
                ' only once. When no image exists, index 1 is used.
                If PALI_imagelist.Images(nodo_BF.marketType) Is Nothing AndAlso getImageMarket(nodo_BF.marketType) IsNot Nothing Then
                    PALI_imagelist.Images.Add(nodo_BF.marketType, getImageMarket(nodo_BF.marketType))
                End If
                If PALI_imagelist.Images(nodo_BF.marketType) IsNot Nothing Then
                    nodoAGGIUNTO.ImageKey = nodo_BF.marketType
                    nodoAGGIUNTO.SelectedImageKey = nodo_BF.marketType
                Else
                    nodoAGGIUNTO.ImageIndex = 1
                    nodoAGGIUNTO.SelectedImageIndex = 1
                End If

                ' Example: sport "1", event "123", market "1.456" give "mkt1|123|1.456".
                ' TreeView1_AfterSelect and TSB_AddPref_Click rely on this prefix and order.
                nodoAGGIUNTO.Tag = "mkt" & questoramo_event_type & "|" & questoramo_event_id & "|" & nodo_BF.id
                PALI_totmarkets += 1

            ElseIf nodo_BF.type = NodeTypeEnum.EVENT.ToString Then

                nodoAGGIUNTO.ImageIndex = 2
                nodoAGGIUNTO.SelectedImageIndex = 2
                If nodo_BF.countryCode IsNot Nothing Then
                    ' Flag images are copied once from the main form's ImlFlags into the local
                    ' image list, keyed by country code. Codes without a flag keep image 2.
                    If PALI_imagelist.Images(nodo_BF.countryCode) Is Nothing AndAlso GLOB_MAINFORM.ImlFlags.Images(nodo_BF.countryCode) IsNot Nothing Then
                        PALI_imagelist.Images.Add(nodo_BF.countryCode, GLOB_MAINFORM.ImlFlags.Images(nodo_BF.countryCode))
                    End If
                    If PALI_imagelist.Images(nodo_BF.countryCode) IsNot Nothing Then
                        nodoAGGIUNTO.ImageKey = nodo_BF.countryCode
                        nodoAGGIUNTO.SelectedImageKey = nodo_BF.countryCode
                    End If
                End If


                nodoAGGIUNTO.Tag = nodo_BF.id
                ' An event nested inside another event is recorded in EventiInEventi under the
                ' parent's id, with no duplicate child ids.
                If questoramo_event_id.Length > 0 Then
                    'Qui teniamo una lista di eventi dentro altri eventi....
                    If EventiInEventi.ContainsKey(questoramo_event_id) = False Then
                        EventiInEventi.Add(questoramo_event_id, New List(Of String))
                    End If
                    If EventiInEventi(questoramo_event_id).Contains(nodo_BF.id) = False Then
                        EventiInEventi(questoramo_event_id).Add(nodo_BF.id)
                    End If
                End If
                ' This event's id becomes the event id passed to its children, so markets below it
                ' are tagged with it.
                questoevento_id = nodo_BF.id
                PALI_totevents += 1
            ElseIf nodo_BF.type = NodeTypeEnum.GROUP.ToString Then
                nodoAGGIUNTO.ImageIndex = 3
                nodoAGGIUNTO.SelectedImageIndex = 3
                nodoAGGIUNTO.Tag = nodo_BF.id
                ' Groups pass the enclosing event id through, so markets inside a group still
                ' carry the outer event.
                questoevento_id = questoramo_event_id
                Dim testo As String = nodo_BF.name
                ' The name is cut at the first " - ". InStr is 1-based, so subtracting 1 gives the
                ' Substring length. For example, "Italy - Serie A" gives 6, then Substring(0,5),
                ' which is "Italy".
                If InStr(testo, " - ") > 0 Then
                    testo = testo.Substring(0, InStr(testo, " - ") - 1)
                End If

                ' Names starting with "Fixtures" skip the nation-code lookup and get no flag.
                If testo.StartsWith("Fixtures") = False Then
                    Dim codicesito As String = getNationCodeFromName(testo, BTOptions.Generale.language)
                    If codicesito <> "" Then
                        If PALI_imagelist.Images(codicesito) Is Nothing AndAlso GLOB_MAINFORM.ImlFlags.Images(codicesito) IsNot Nothing Then
                            PALI_imagelist.Images.Add(codicesito, GLOB_MAINFORM.ImlFlags.Images(codicesito))
                        End If
                        If PALI_imagelist.Images(codicesito) IsNot Nothing Then
                            nodoAGGIUNTO.ImageKey = codicesito
                            nodoAGGIUNTO.SelectedImageKey = codicesito
                        End If
                    End If
                End If
            ElseIf nodo_BF.type = NodeTypeEnum.RACE.ToString Then 'quando è un race

                ' Only sport ids "7" and "4339" get a race icon, keyed by the sport id; other
                ' sports keep the default.
                If questoramo_event_type = "7" Then
                    nodoAGGIUNTO.ImageKey = "7"
                    nodoAGGIUNTO.SelectedImageKey = "7"
                ElseIf questoramo_event_type = "4339" Then
                    nodoAGGIUNTO.ImageKey = "4339"
                    nodoAGGIUNTO.SelectedImageKey = "4339"
                End If
                ' The part of the race id before the first "." becomes the event id for children;
                ' for example, "123.456" gives "123". Without a dot the event id stays empty, so
                ' child market tags get an empty event field.
                If nodo_BF.id.Contains(".") Then
                    questoevento_id = nodo_BF.id.Substring(0, nodo_BF.id.IndexOf("."))
                End If
                nodoAGGIUNTO.Tag = nodo_BF.id
            End If


            ' Children receive the event id chosen above and the sport id of this branch.
            If nodo_BF.children IsNot Nothing AndAlso nodo_BF.children.Count > 0 Then
                For Each NODO_BFF As BetfairNode In nodo_BF.children
                    PALI_esplodiBFnode(NODO_BFF, nodoAGGIUNTO, questoevento_id, questoramo_event_type)
                Next
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name,
                          String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub


    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try


            ' Both buttons are enabled only for market nodes, identified by the "mkt" tag prefix.
            TSB_AddPref.Enabled = e.Node.Tag IsNot Nothing AndAlso e.Node.Tag.ToString <> "" AndAlso e.Node.Tag.StartsWith("mkt")

            TSB_AddMonitor.Enabled = e.Node.Tag <> "" AndAlso e.Node.Tag.StartsWith("mkt")
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name,
                          String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    Private Sub TSB_AddPref_Click(sender As Object, e As EventArgs) Handles TSB_AddPref.Click
        Try
            LASTACTIVITYTIME = Now()
            If TreeView1.SelectedNode.Tag <> "" AndAlso TreeView1.SelectedNode.Tag.StartsWith("mkt") Then

                ' Removing "mkt" and splitting on "|" turns "mkt1|123|1.456" into sport "1", event
                ' "123" and market "1.456". The node text is used as the market description.
                Dim lista As String() = TreeView1.SelectedNode.Tag.Replace("mkt", "").Split("|")
                Dim listpar As New List(Of clSimpleMarketIDS)
                listpar.Add(New clSimpleMarketIDS With {.idevento = lista(1), .idmercato = lista(2),
                    .idSport = lista(0), .descr_mercato = TreeView1.SelectedNode.Text})

                ' The first argument is the sport id taken from the tag.
                PREF_AddMarketsToFavorites(lista(0), Me, listpar)

            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name,
                          String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

End Class
