' Manages the saved market filters of the selector form: a combo lists the filters in the shared
' ListaFiltriMercati that belong to the current sport (m_idsport), and buttons add, overwrite,
' rename or delete them using the current state of the form's filter controls. Add and delete
' rebuild the combo through AggiornaListaFiltriPredef, then refresh the selector list. Add, delete
' and rename then ask GLOB_frmeventi to rebuild its own saved-filter list. Overwrite and delete
' refuse to act on a filter used by an active processor in GLOB_listaProcessori. The remaining
' handlers deal with theming, owner drawing, Ctrl+A selection and resetting filters.
Partial Public Class frmSelettore
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected saved filter after two checks. First, no active processor may reference
    ''' it. Second, the user must confirm. The combo, the selector list and the events form's filter
    ''' list are then refreshed.
    ''' </summary>
    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles BtnDelete.Click
        Try
            ' The index is captured before the rebuild, because AggiornaListaFiltriPredef resets
            ' SelectedIndex to 0.
            Dim cIndex As Integer = Me.CmbFiltriPredefiniti.SelectedIndex
            ' Index 0 is the placeholder entry that AggiornaListaFiltriPredef always inserts
            ' first, so only indices above 0 are real saved filters.
            If Me.CmbFiltriPredefiniti.SelectedIndex > 0 Then
                'controllo che non ci siano catene che lo utilizzano
                If (GLOB_listaProcessori IsNot Nothing) Then
                    ' Only processors with status True block deletion. An inactive processor that
                    ' references this filter does not stop it.
                    For Each pr In GLOB_listaProcessori.FindAll(Function(p) p.status = True)
                        If pr.idFiltro = Me.CmbFiltriPredefiniti.SelectedItem.idSelezione Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_Filtro_Mercati_Elim, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                            Exit Sub
                        End If
                    Next
                End If

                ' The dialog is given NO and SI as its two button captions, and the deletion goes
                ' ahead only when it returns vbOK.
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Filtri_Salvati_Elimina_Richiesta & vbCrLf & "<" & Me.CmbFiltriPredefiniti.SelectedItem.Description & "> ?", My.Resources.RisorseBT.Filtri_Salvati_Elimina_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = vbOK Then
                    ' The loop walks a ToList copy so that Remove does not disturb the
                    ' enumeration. Exit For removes only the first entry whose id and sport both
                    ' match.
                    For Each filt In ListaFiltriMercati.ToList
                        If filt.id = Me.CmbFiltriPredefiniti.SelectedItem.idSelezione And filt.tiposport = m_idsport Then
                            ListaFiltriMercati.Remove(filt)
                            Exit For
                        End If
                    Next
                    ' The flag stays True while the combo is rebound, and is lowered before the
                    ' selector list is refreshed.
                    m_blocca_aggLista_newfiltro = True
                    AggiornaListaFiltriPredef()


                    m_blocca_aggLista_newfiltro = False
                    ' Selects the entry above the deleted one. For example, deleting index 3
                    ' selects index 2. Deleting index 1 leaves index 0 selected, because the
                    ' rebuild already set it.
                    If cIndex > 1 Then CmbFiltriPredefiniti.SelectedIndex = (cIndex - 1)
                    AggiornaListaSelettore()
                    ' The events form keeps its own copy of the saved-filter list, so it is
                    ' rebuilt here to drop the deleted entry.
                    GLOB_frmeventi.AggiornaListaFiltriPredef()
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the selected saved filter with the current control values. It applies the same
    ''' active-processor check and confirmation as delete. The object in ListaFiltriMercati is
    ''' modified in place, and the combo is not rebuilt because the name and id are unchanged.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            If Me.CmbFiltriPredefiniti.SelectedIndex > 0 Then
                'controllo che non ci siano catene che lo utilizzano
                If (GLOB_listaProcessori IsNot Nothing) Then
                    For Each pr In GLOB_listaProcessori.FindAll(Function(p) p.status = True)
                        If pr.idFiltro = Me.CmbFiltriPredefiniti.SelectedItem.idSelezione Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_Filtro_Mercati_Elim, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 250, True, "")
                            Exit Sub
                        End If
                    Next
                End If

                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Filtri_Salvati_Aggiorna_Richiesta & vbCrLf & vbCrLf & "<" & Me.CmbFiltriPredefiniti.SelectedItem.Description & ">", My.Resources.RisorseBT.Filtri_Salvati_Aggiorna_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = vbOK Then

                    'cerco nella lista dei filtri memorizzati in memoria se c'è (con id dell'item selezionato)
                    Dim ce = ListaFiltriMercati.Find(Function(f) f.id = Me.CmbFiltriPredefiniti.SelectedItem.idSelezione)
                    ' The lookup matches on id alone, not on sport. If no filter matches, nothing
                    ' is changed.
                    If ce IsNot Nothing Then 'se c'è
                        'aggiorno il filtro
                        ce.listanazioni = GetListaNazioniSelezionate()
                        ce.listacompetizioni = GetListaCompetizioniSelezionate()
                        ce.listamarkettypes = GetListaMarketTypesSelezionati()
                        ce.liveVideo = Me.chkLiveStream.Checked
                        ce.miescommesse = Me.chkMieScommesse.Checked
                        ce.segnali = Me.chkSegnali.Checked
                        ' The stored value is the combo's index, so the meaning of operativita
                        ' depends on the order of the items in cmbOperativita.
                        ce.operativita = Me.cmbOperativita.SelectedIndex

                        ' The time options map to 1 through 6. If no option is checked, tipoorario
                        ' keeps its previous value.
                        If Me.RBTime1.Checked = True Then
                            ce.tipoorario = 1
                        ElseIf Me.RBTime2.Checked = True Then
                            ce.tipoorario = 2
                        ElseIf Me.RBTime3.Checked = True Then
                            ce.tipoorario = 3
                        ElseIf Me.RBTime4.Checked = True Then
                            ce.tipoorario = 4
                        ElseIf Me.RBTime5.Checked = True Then
                            ce.tipoorario = 5
                        ElseIf Me.RBTime6.Checked = True Then
                            ce.tipoorario = 6
                        End If
                        ' Encoding: Si = 1, No = 0, Entrambi = 2. If none of the three is checked,
                        ' the old value is kept.
                        If Me.rbInGiocoSi.Checked Then
                            ce.ingioco = 1
                        ElseIf Me.rbInGiocoNo.Checked Then
                            ce.ingioco = 0
                        ElseIf Me.rbInGiocoEntrambi.Checked Then
                            ce.ingioco = 2
                        End If

                        ' Unlike ingioco, No is stored as 2 and the unchecked fallback is 0. For
                        ' example, an unchecked Si and No gives BSP = 0.
                        If Me.rbBSPSi.Checked Then
                            ce.BSP = 1
                        ElseIf Me.rbBSPNo.Checked Then
                            ce.BSP = 2
                        Else
                            ce.BSP = 0
                        End If

                        ce.inordineabb = Me.chkPiuAbbinate.Checked
                        ce.nomeevento = Me.txtNomeEvento.Text
                        ' The numeric up-down's Value is assigned directly as the minimum matched
                        ' amount.
                        ce.minimoabb = Me.NUP_Abbinate.Value


                        ' Both lists are cleared and then refilled from the checkboxes, so options
                        ' that are now unchecked are dropped instead of accumulating.
                        ce.listabetdelaymodels?.Clear()
                        If Me.chkDynamic.Checked Then ce.listabetdelaymodels.Add("DYNAMIC")
                        If Me.chkPassive.Checked Then ce.listabetdelaymodels.Add("PASSIVE")

                        ' Race types are rewritten for every sport here, whereas BtnAdd fills them
                        ' only when the sport is "7".
                        ce.listaRaceTypes?.Clear()
                        If chkRTHarness.Checked Then ce.listaRaceTypes.Add("Harness")
                        If chkRTHurdle.Checked Then ce.listaRaceTypes.Add("Hurdle")
                        If chkRTFlat.Checked Then ce.listaRaceTypes.Add("Flat")
                        If chkRTChase.Checked Then ce.listaRaceTypes.Add("Chase")
                        If chkRTBumper.Checked Then ce.listaRaceTypes.Add("Bumper")
                        If chkRTNHFlat.Checked Then ce.listaRaceTypes.Add("NH Flat")
                        If Me.ChkRTSteeple.Checked Then ce.listaRaceTypes.Add("Steeple")
                        If Me.ChkRTNovalue.Checked Then ce.listaRaceTypes.Add("NO_VALUE")

                        ' The selection filters come from QuestoFiltroMercati, the form's working
                        ' filter, not from a control.
                        ce.listaFiltriSelezioni = Me.QuestoFiltroMercati.listaFiltriSelezioni

                    End If
                End If

            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the saved-filter combo. Item 0 is a "&lt;saved filters&gt;" placeholder with an
    ''' empty tag, followed by one entry per filter of the current sport in list order. For example,
    ''' with four stored filters of which two match m_idsport, the combo holds three items and the
    ''' real filters sit at indices 1 and 2.
    ''' </summary>
    Sub AggiornaListaFiltriPredef()
        Try
            ' m_blocca_aggLista is held True for the whole rebind, including the forced
            ' SelectedIndex change below.
            m_blocca_aggLista = True
            Dim lista_newfiltro As New List(Of ElementoComboConTag)
            With lista_newfiltro
                .Add(New ElementoComboConTag("<" & My.Resources.RisorseBT.Filtri_Salvati & ">", ""))
                For Each filt In ListaFiltriMercati.FindAll(Function(f) f.tiposport = m_idsport)
                    .Add(New ElementoComboConTag(filt.nomeFiltro, filt.id))
                Next
            End With

            With Me.CmbFiltriPredefiniti
                ' Binding through DisplayMember and ValueMember is what lets other handlers read
                ' SelectedItem.Description and use SelectedValue as the filter id.
                .DataSource = lista_newfiltro
                .DisplayMember = "Description"
                .ValueMember = "idSelezione"
                .SelectedIndex = 0
            End With
            m_blocca_aggLista = False
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new saved filter from the current controls under a name the user types. It appends
    ''' the filter, rebuilds the combo and selects the new entry, then refreshes the selector list
    ''' and the events form.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles BtnAdd.Click
        Try
            UnTopMostAll()
            Dim nomeFiltro As String = InputBox(My.Resources.RisorseBT.Filtri_Salvati_Nuovo_Richiesta, My.Resources.RisorseBT.Filtri_Salvati_Nuovo_Titolo)
            ' InputBox returns an empty string on cancel or on empty input, so nothing is added
            ' then. This check does not trim, unlike the one in rename.
            If nomeFiltro.Length > 0 Then

                Dim nuovofiltro As New clFiltroMercati()
                nuovofiltro.nomeFiltro = nomeFiltro
                nuovofiltro.tiposport = m_idsport
                nuovofiltro.listanazioni = GetListaNazioniSelezionate()
                nuovofiltro.listacompetizioni = GetListaCompetizioniSelezionate()
                nuovofiltro.listamarkettypes = GetListaMarketTypesSelezionati()
                nuovofiltro.miescommesse = Me.chkMieScommesse.Checked
                nuovofiltro.segnali = Me.chkSegnali.Checked
                nuovofiltro.liveVideo = Me.chkLiveStream.Checked

                nuovofiltro.operativita = Me.cmbOperativita.SelectedIndex

                If Me.RBTime1.Checked = True Then
                    nuovofiltro.tipoorario = 1
                ElseIf Me.RBTime2.Checked = True Then
                    nuovofiltro.tipoorario = 2
                ElseIf Me.RBTime3.Checked = True Then
                    nuovofiltro.tipoorario = 3
                ElseIf Me.RBTime4.Checked = True Then
                    nuovofiltro.tipoorario = 4
                ElseIf Me.RBTime5.Checked = True Then
                    nuovofiltro.tipoorario = 5
                ElseIf Me.RBTime6.Checked = True Then
                    nuovofiltro.tipoorario = 6
                End If
                If Me.rbInGiocoSi.Checked Then
                    nuovofiltro.ingioco = 1
                ElseIf Me.rbInGiocoNo.Checked Then
                    nuovofiltro.ingioco = 0
                ElseIf Me.rbInGiocoEntrambi.Checked Then
                    nuovofiltro.ingioco = 2
                End If
                nuovofiltro.inordineabb = Me.chkPiuAbbinate.Checked
                nuovofiltro.nomeevento = Me.txtNomeEvento.Text
                nuovofiltro.minimoabb = Me.NUP_Abbinate.Value

                nuovofiltro.listaFiltriSelezioni = Me.QuestoFiltroMercati.listaFiltriSelezioni
                If Me.chkDynamic.Checked Then nuovofiltro.listabetdelaymodels.Add("DYNAMIC")
                If Me.chkPassive.Checked Then nuovofiltro.listabetdelaymodels.Add("PASSIVE")
                ' Race types and BSP are filled only when the sport id is "7". For other sports
                ' they stay as the constructor left them.
                If m_idsport = "7" Then
                    If Me.chkRTHarness.Checked Then nuovofiltro.listaRaceTypes.Add("Harness")
                    If chkRTFlat.Checked Then nuovofiltro.listaRaceTypes.Add("Flat")
                    If Me.chkRTChase.Checked Then nuovofiltro.listaRaceTypes.Add("Chase")
                    If Me.chkRTHurdle.Checked Then nuovofiltro.listaRaceTypes.Add("Hurdle")
                    If Me.chkRTBumper.Checked Then nuovofiltro.listaRaceTypes.Add("Bumper")
                    If Me.chkRTNHFlat.Checked Then nuovofiltro.listaRaceTypes.Add("NH Flat")
                    If Me.ChkRTSteeple.Checked Then nuovofiltro.listaRaceTypes.Add("Steeple")
                    If Me.ChkRTNovalue.Checked Then nuovofiltro.listaRaceTypes.Add("NO_VALUE")
                    If Me.rbBSPNo.Checked Then
                        nuovofiltro.BSP = 2
                    ElseIf Me.rbBSPSi.Checked Then
                        nuovofiltro.BSP = 1
                    Else
                        nuovofiltro.BSP = 0
                    End If
                End If

                ' The filter is appended at the end of the list and carries the current sport, so
                ' after the rebuild it is always the last combo item.
                ListaFiltriMercati.Add(nuovofiltro)

                m_blocca_aggLista_newfiltro = True
                AggiornaListaFiltriPredef()

                ' For example, with the placeholder and two existing filters, the new one lands at
                ' index 3, which is Count - 1.
                Me.CmbFiltriPredefiniti.SelectedIndex = (Me.CmbFiltriPredefiniti.Items.Count - 1)
                m_blocca_aggLista_newfiltro = False
                AggiornaListaSelettore()
                GLOB_frmeventi.AggiornaListaFiltriPredef()
            End If
            ReTopMostAll(Me)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' Renames the selected saved filter. The prompt is pre-filled with the current name, and
    ''' whitespace-only input is ignored. The stored filter and the bound combo item are both
    ''' updated, so the current selection is kept without rebinding.
    ''' </summary>
    Private Sub BtnRename_Click(sender As Object, e As EventArgs) Handles BtnRename.Click
        Try
            If Me.CmbFiltriPredefiniti.SelectedIndex > 0 Then

                UnTopMostAll()
                Dim nomeFiltro As String = InputBox(My.Resources.RisorseBT.Filtri_Salvati_Rinomina_Richiesta & vbCrLf & "<" & Me.CmbFiltriPredefiniti.SelectedItem.Description & ">", My.Resources.RisorseBT.Filtri_Salvati_Rinomina_Titolo, Me.CmbFiltriPredefiniti.SelectedItem.Description)
                If nomeFiltro.Trim.Length > 0 Then
                    ' SelectedValue yields idSelezione through the ValueMember set in
                    ' AggiornaListaFiltriPredef.
                    Dim ce = ListaFiltriMercati.Find(Function(f) f.id = Me.CmbFiltriPredefiniti.SelectedValue)
                    If ce IsNot Nothing Then
                        ce.nomeFiltro = nomeFiltro
                        ' The combo items are the bound ElementoComboConTag objects, so their
                        ' description is changed on the item itself. It is set to "" first and
                        ' then to the new name.
                        Me.CmbFiltriPredefiniti.Items(Me.CmbFiltriPredefiniti.SelectedIndex).description = ""
                        Me.CmbFiltriPredefiniti.Items(Me.CmbFiltriPredefiniti.SelectedIndex).description = nomeFiltro
                    End If

                End If


                ReTopMostAll(Me)
                ' Runs even when the rename was cancelled or empty, so the events form is rebuilt
                ' in every case that passes the index check.
                GLOB_frmeventi.AggiornaListaFiltriPredef()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub


    Private Sub CmbFiltriPredefiniti_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbFiltriPredefiniti.DrawItem
        ' Owner drawing of the saved-filter combo is delegated to the shared BT_COMBO_DrawItem2
        ' routine.
        BT_COMBO_DrawItem2(sender, e)
    End Sub

    Private Sub cmbOperativita_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbOperativita.DrawItem
        ' The operativita combo uses the other shared routine, BT_COMBO_DrawItem.
        BT_COMBO_DrawItem(sender, e)
    End Sub
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The custom renderer is applied after the base load, to both the tool strip and the menu
        ' strip.
        Me.ToolStrip1.Renderer = New clBTRender
        Me.MenuStrip1.Renderer = New clBTRender
    End Sub

    Private Sub frmSelettore_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try
            ' In the dark theme, the list area beyond the header is redrawn when the form becomes
            ' visible. It is skipped while the form is being hidden.
            If Me.Visible = True AndAlso GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(Me.ListSelettore)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

    Private Sub frmSelettore_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' The same redraw is done on resize, but only while the form is visible and the dark
            ' theme is active.
            If Me.Visible = True AndAlso GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(Me.ListSelettore)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

    Private Sub ListSelettore_KeyDown(sender As Object, e As KeyEventArgs) Handles ListSelettore.KeyDown
        ' KeyData must equal exactly Ctrl+A, so a combination with Shift or Alt added does not
        ' select all items.
        If e.KeyData = Keys.Control + Keys.A Then
            For Each itm As ListViewItem In Me.ListSelettore.Items
                itm.Selected = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' One handler serves five separators. It does nothing outside the dark theme, which leaves
    ''' their default painting in place.
    ''' </summary>
    Private Sub ToolStripSeparator1_Paint(sender As Object, e As PaintEventArgs) Handles ToolStripSeparator2.Paint, ToolStripSeparator3.Paint, ToolStripSeparator5.Paint, ToolStripSeparator4.Paint, ToolStripSeparator7.Paint
        If GLOB_ISTEMASCURO = True Then
            ' The separator's own BackColor is read late-bound through sender to fill the clip
            ' area.
            Using sfondo As New SolidBrush(sender.backcolor)
                e.Graphics.FillRectangle(sfondo, e.ClipRectangle)
            End Using
            ' Draws a vertical line centred in the clip area from y = 4 to Height - 8. For
            ' example, with a width of 21 and a height of 25, CInt(10.5) rounds to even, giving x
            ' = 10, and the line runs from y = 4 to y = 17.
            e.Graphics.DrawLine(temaSelezionato.menuItemSeparator, CInt(e.ClipRectangle.Width / 2), 4, CInt(e.ClipRectangle.Width / 2), e.ClipRectangle.Height - 8)
        End If

    End Sub

    Private Sub btnDelTXT_Click(sender As Object, e As EventArgs) Handles btnDelTXT.Click
        ' Clears the event-name text filter.
        Me.txtNomeEvento.Text = ""
    End Sub

    Private Sub TSB_ResetFilters_Click(sender As Object, e As EventArgs) Handles TSB_ResetFilters.Click
        ' The first press moves back to the placeholder entry. Only when the placeholder is
        ' already selected does it call ResetAllFilters, so a selected saved filter needs two
        ' presses to fully reset.
        If Me.CmbFiltriPredefiniti.SelectedIndex > 0 Then
            Me.CmbFiltriPredefiniti.SelectedIndex = 0
        Else
            ResetAllFilters()
        End If
    End Sub
End Class
