' Fills the ListaCompetizioni list view with competitions, or with venues when m_idsport is "4339"
' or "7", fetched through ModApiBetfair. Each row shows a name and its market count, with an
' identifier kept in Tag. After filling, the list re-checks rows from either an INI key or the
' selection read during the refresh, sorts by name, and updates the select buttons and the tab
' caption. The check-all, uncheck-all and reset-filter handlers change every row's check state and
' then reload events once through SR_LeggiListaEventi. All of them raise
' m_nocheckListaCompetizioni while they change items in code and lower it afterwards.
Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SR: Aggiorna la lista delle competizioni coinvolte
    ''' </summary>
    Async Function SR_AggiornaListaCompetizioni(leggiSelezDaConfig As Boolean) As Task
        Try
            ' The flag is raised before any item changes and is lowered on both the normal path
            ' and the exception path, so it does not stay set after this method returns.
            m_nocheckListaCompetizioni = True

            ' BeginUpdate suspends repainting while the list is rebuilt, so every exit path must
            ' reach EndUpdate, which is why the Catch block calls it too.
            ListaCompetizioni.BeginUpdate()
            ListaCompetizioni.Items.Clear()

            ' This string becomes the selection to restore further down when leggiSelezDaConfig is
            ' False.
            Dim sListaCompSel As String = GetElencoCompetizioniSelezionate(False, False) 'non devo controllare se selezionati
            ' The nations selected on the form narrow the API query.
            Dim strElencoNazioni As String = GetElencoNazioniSelezionate(True)

            ' For these two sport ids the list holds venues instead of competitions, and the same
            ' test later picks the tab caption, so both places must change together.
            If m_idsport = "4339" Or m_idsport = "7" Then
                If (DateTimePicker1.Checked = True) Then
                    ' When the picker is checked, its value is passed as both the start and the
                    ' end argument. When it is unchecked, both are Nothing and no date limit is
                    ' sent.
                    Dim risVenue = Await ModApiBetfair.listVenues(m_idsport, strElencoNazioni, "", DateTimePicker1.Value, DateTimePicker1.Value)

                    ' A null response or null result leaves the list empty, which later disables
                    ' both select buttons.
                    If (risVenue IsNot Nothing) AndAlso (risVenue.result IsNot Nothing) Then
                        For Each ris As ModApiBetfair.VenueResult In risVenue.result
                            ' Venues carry no separate id here, so the venue name is both the row
                            ' text and the Tag, and restoring a selection matches venues by name.
                            Dim lvi As ListViewItem = ListaCompetizioni.Items.Add(ris.venue)
                            lvi.UseItemStyleForSubItems = False

                            ' The market count goes in the second column, and
                            ' UseItemStyleForSubItems False lets sub-items be styled apart from
                            ' the row.
                            lvi.SubItems.Add(ris.marketCount.ToString)

                            'Memorizzo ID dell'oggetto nel Tag (non visualizzato)
                            lvi.Tag = ris.venue
                        Next
                    End If
                Else
                    ' This is the same fill as the dated branch above, but with no date limit.
                    Dim risVenue = Await ModApiBetfair.listVenues(m_idsport, strElencoNazioni, "", Nothing, Nothing)

                    If (risVenue IsNot Nothing) AndAlso (risVenue.result IsNot Nothing) Then
                        For Each ris As ModApiBetfair.VenueResult In risVenue.result
                            Dim lvi As ListViewItem = ListaCompetizioni.Items.Add(ris.venue)
                            lvi.UseItemStyleForSubItems = False

                            lvi.SubItems.Add(ris.marketCount.ToString)

                            'Memorizzo ID dell'oggetto nel Tag (non visualizzato)
                            lvi.Tag = ris.venue
                        Next
                    End If
                End If
            Else
                If (DateTimePicker1.Checked = True) Then
                    Dim risCompetizioni = Await ModApiBetfair.listCompetitions(m_idsport, strElencoNazioni, "", DateTimePicker1.Value, DateTimePicker1.Value)

                    If (risCompetizioni IsNot Nothing) AndAlso (risCompetizioni.result IsNot Nothing) Then
                        For Each ris As ModApiBetfair.CompetitionResult In risCompetizioni.result
                            ' Competitions show their name but keep competition.id in Tag, so
                            ' saved selections are matched by id, not by the displayed name.
                            Dim lvi As ListViewItem = ListaCompetizioni.Items.Add(ris.competition.name)
                            lvi.UseItemStyleForSubItems = False

                            lvi.SubItems.Add(ris.marketCount.ToString)

                            'Memorizzo ID dell'oggetto nel Tag (non visualizzato)
                            lvi.Tag = ris.competition.id
                        Next
                    End If
                Else
                    Dim risCompetizioni = Await ModApiBetfair.listCompetitions(m_idsport, strElencoNazioni, "", Nothing, Nothing)

                    If (risCompetizioni IsNot Nothing) AndAlso (risCompetizioni.result IsNot Nothing) Then
                        For Each ris As ModApiBetfair.CompetitionResult In risCompetizioni.result
                            Dim lvi As ListViewItem = ListaCompetizioni.Items.Add(ris.competition.name)

                            lvi.UseItemStyleForSubItems = False

                            lvi.SubItems.Add(ris.marketCount.ToString)

                            'Memorizzo ID dell'oggetto nel Tag (non visualizzato)
                            lvi.Tag = ris.competition.id
                        Next
                    End If
                End If
            End If

            '-----------------------------------
            'seleziono le competizioni lette dalla configurazione
            Dim strVC As String = ""

            If (leggiSelezDaConfig = True) Then 'leggo dal file di ini perchè l'ultima selezione è ancora salvata sulla configurazione
                ' The key is per sport, for example Competitions_7 for sport 7, so each sport
                ' keeps its own saved selection.
                strVC = leggiChiaveINI(SELECTORCFGSECT, String.Concat("Competitions_", m_idsport), "")
            Else 'è una nuova selezione (dopo aver cliccato tutti)
                strVC = sListaCompSel
            End If

            ' An empty string leaves every row unchecked.
            If strVC.Length > 0 Then
                ' For example, "12,34" splits into "12" and "34", and only rows whose Tag equals
                ' one of those strings get checked. Saved ids with no matching row are simply
                ' ignored.
                Dim vc() As String = Split(strVC, ",")

                For Each item As ListViewItem In ListaCompetizioni.Items
                    If vc.Contains(item.Tag) Then
                        item.Checked = True
                    End If
                Next
            End If
            '----------------------------------

            Dim lstSorter As New clsListViewItemComparer(0)
            lstSorter.sortOrder = SortOrder.Ascending

            ' Assigning the sorter and then calling Sort orders the rows ascending by column 0,
            ' the name.
            ListaCompetizioni.ListViewItemSorter = lstSorter

            lstSorter.Column = 0
            ListaCompetizioni.Sort()

            ' Clearing the sorter after the single Sort keeps the list from re-sorting itself on
            ' later item changes.
            ListaCompetizioni.ListViewItemSorter = Nothing

            ' Column widths follow the content, so long names and counts are not cut off.
            ListaCompetizioni.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)

            ' Both select buttons are disabled when the query returned no rows.
            BtnTuComp.Enabled = (ListaCompetizioni.Items.Count > 0)
            BtnNeComp.Enabled = (ListaCompetizioni.Items.Count > 0)

            ListaCompetizioni.EndUpdate()

            If m_idsport = "4339" Or m_idsport = "7" Then
                Tab_Competizioni.Text = My.Resources.RisorseBT.Filtro_Luoghi
            Else
                Tab_Competizioni.Text = My.Resources.RisorseBT.Filtro_Competizioni
            End If

            ' The flag is lowered only after checks and sorting are done, so the restored checks
            ' above all happen while it is set.
            m_nocheckListaCompetizioni = False

            ' This repaints the tab strip so the new caption shows.
            TabControl1.Invalidate()

        Catch ex As Exception
            ' This balances BeginUpdate and clears the flag, so the list stays usable after a
            ' failed API call.
            ListaCompetizioni.EndUpdate()
            m_nocheckListaCompetizioni = False
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function


    Private Async Sub listaCompetizioni_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListaCompetizioni.MouseUp

    End Sub

    ''' <summary>
    ''' SEleziona tutto
    ''' </summary>
    Private Async Sub BtnTuComp_Click(sender As Object, e As EventArgs) Handles BtnTuComp.Click
        Try
            ' Records the time of this user action.
            LASTACTIVITYTIME = Now
            ' Rows are checked in bulk with the flag raised, and events are then reloaded once
            ' instead of once per row.
            m_nocheckListaCompetizioni = True

            For Each it As ListViewItem In ListaCompetizioni.Items
                it.Checked = True
            Next

            m_nocheckListaCompetizioni = False

            ' The flag is already lowered when the event list is rebuilt from the new selection.
            Await SR_LeggiListaEventi()

            TabControl1.Invalidate()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Deseleziona tutto
    ''' </summary>
    Private Async Sub BtnNeComp_Click(sender As Object, e As EventArgs) Handles BtnNeComp.Click
        Try
            LASTACTIVITYTIME = Now
            ' This follows the same pattern as select-all: a bulk uncheck with the flag raised,
            ' then a single reload.
            m_nocheckListaCompetizioni = True

            For Each it As ListViewItem In ListaCompetizioni.Items
                it.Checked = False
            Next

            m_nocheckListaCompetizioni = False

            Await SR_LeggiListaEventi()

            TabControl1.Invalidate()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Azzera filtro competizioni
    ''' </summary>
    Private Async Sub AzzeraFiltroCompetizioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AzzeraFiltroCompetizioniToolStripMenuItem.Click
        Try
            LASTACTIVITYTIME = Now

            ' This does the same as BtnNeComp_Click: it clears every check under the flag, then
            ' reloads events once.
            m_nocheckListaCompetizioni = True

            For Each it As ListViewItem In ListaCompetizioni.Items
                it.Checked = False
            Next

            m_nocheckListaCompetizioni = False

            ' The reload runs after the flag is lowered, using a list with no row checked.
            Await SR_LeggiListaEventi()

            TabControl1.Invalidate()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
