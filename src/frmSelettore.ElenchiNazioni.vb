' Fills and drives the form's nation and competition lists from Betfair API results.
' CreaListaNazioni loads the countries for the current sport, and the buttons check or uncheck
' every nation. After that, each button rebuilds either the venue list (sport ids "7" and "4339")
' or the competition list, which is filtered by the checked nations. Bulk check changes happen
' while m_blocca_listanaz_ItemChecked is raised. Errors are logged and not rethrown.
Imports SyriRen.ModApiBetfair

Partial Public Class frmSelettore
    Inherits Form

    Private Async Function CreaListaCompetizioni(mantieniselezioniprec As Boolean) As Task

        Try


            ' The nation filter and the competition ids checked so far are both read before the
            ' list is cleared, because Items.Clear drops every check.
            Dim s_listanaz As String = GetStringaVirgoletteFromList(GetListaNazioniSelezionate)

            'verifica vecchie selezioni
            Dim listaselezionate As List(Of String) = GetListaCompetizioniSelezionate()


            Dim res_listcomp = Await ModApiBetfair.listCompetitions(m_idsport, s_listanaz, "", Nothing, Nothing)
            If Not res_listcomp Is Nothing Then
                With listCompetizioni
                    .BeginUpdate()
                    .Items.Clear()
                    If Not res_listcomp.result Is Nothing Then
                        For Each Competizione As CompetitionResult In res_listcomp.Result
                            ' A competition named "X" with 12 markets shows as "X (12)". It comes
                            ' back checked only when mantieniselezioniprec is True and its id was
                            ' checked before the reload.
                            .Items.Add(New MyListBoxItem() With {.descrizione = Competizione.Competition.name & " (" & Competizione.marketCount.ToString & ")", .id = Competizione.competition.id}, mantieniselezioniprec And listaselezionate.Contains(Competizione.competition.id))
                        Next
                    End If
                    .EndUpdate()

                End With
            End If

            TitoloListaComp(0)


        Catch ex As Exception
            Dim method As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            LogError(ex, method)
        End Try
    End Function
    Private Async Function CreaListaNazioni() As Task

        Try
            Dim res_listcountr = Await ModApiBetfair.listCountries(SportTSMI.Tag, Nothing, Nothing)

            If Not res_listcountr Is Nothing Then


                With listaNazioni
                    .BeginUpdate()
                    Try
                    .Items.Clear()
                    ' The flag stays raised while items are added so the list's check events can
                    ' tell the change came from code. Clearing it again in Finally means an
                    ' exception cannot leave it set.
                    m_blocca_listanaz_ItemChecked = True
                    If Not res_listcountr.result Is Nothing Then

                        Dim x As ListViewItem

                        For Each Nazione As CountryCodeResult In res_listcountr.Result
                            x = .Items.Add(Nazione.countryCode & " (" & Nazione.marketCount.ToString & ")")
                            x.ImageKey = Nazione.countryCode
                            ' The item text carries the market count, so the bare country code is
                            ' kept in Tag.
                            x.Tag = Nazione.countryCode
                            x.SubItems.Add(getNationNameFromCode(Nazione.countryCode, BTOptions.Generale.language))
                        Next
                    End If

                    m_blocca_listanaz_ItemChecked = False


                    .AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
                    Dim comparer As New clsListViewItemComparer(0)
                    comparer.sortOrder = SortOrder.Ascending
                    ' The list is sorted once by the first column, ascending. The sorter is then
                    ' removed so later inserts are not re-sorted.
                    .ListViewItemSorter = comparer
                    .Sort()
                    .ListViewItemSorter = Nothing

                    Finally
                    m_blocca_listanaz_ItemChecked = False
                    .EndUpdate()
                    End Try
                End With


            End If

            TitoloListaNaz()

        Catch ex As Exception
            Dim method As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            LogError(ex, method)
        End Try

    End Function

    Private Async Sub BtnTuNaz_Click(sender As Object, e As EventArgs) Handles BtnTuNaz.Click
        Try


            ' The flag is raised for the whole loop so each single check change is not handled on
            ' its own. The dependent list is rebuilt once afterwards.
            m_blocca_listanaz_ItemChecked = True

            Dim bb = listaNazioni.Items.Count
            ' Indexes run from 0 to Count-1. An empty list skips the loop.
            For index As Int32 = 1 To bb
                listaNazioni.Items(index - 1).Checked = True
            Next

            m_blocca_listanaz_ItemChecked = False


            ' These two sport ids take venues instead of competitions. Passing True keeps earlier
            ' selections that still appear in the new results.
            If m_idsport = "7" Or m_idsport = "4339" Then
                Await CreaListaVenues(True)
            Else
                Await CreaListaCompetizioni(True)
            End If

            AggiornaListaSelettore()

        Catch ex As Exception
            Dim method As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            LogError(ex, method)
            ' An Async Sub handler has no caller to pass errors to, so the error is also shown to
            ' the user in a timed message.
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)

        End Try

    End Sub

    Private Async Sub BtnNeNaz_Click(sender As Object, e As EventArgs) Handles BtnNeNaz.Click
        Try

            m_blocca_listanaz_ItemChecked = True

            Dim bb = listaNazioni.Items.Count
            For index As Int32 = 1 To bb
                listaNazioni.Items(index - 1).Checked = False
            Next

            m_blocca_listanaz_ItemChecked = False

            If m_idsport = "7" Or m_idsport = "4339" Then
                Await CreaListaVenues(True)
            Else
                Await CreaListaCompetizioni(True)
            End If
            AggiornaListaSelettore()

        Catch ex As Exception
            Dim method As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            LogError(ex, method)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)

        End Try

    End Sub
End Class
