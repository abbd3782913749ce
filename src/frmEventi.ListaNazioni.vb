' Keeps the events form's market list and nation list up to date. The timer tick refreshes markets
' at most once every 30 seconds: in today's mode it reloads the race card, otherwise it re-runs
' the filter search or re-reads the selected event's market catalogue. SR_AggiornaListaNazioni
' rebuilds the nation list from listCountries, sorts it and re-checks the nations saved in the INI
' file or the ones checked before the rebuild. The shared flag m_nocheckListaNazioni is set True
' whenever check boxes are changed in code and set back to False afterwards.
Imports SyriRen.ModFun
Imports SyriRen.modMain
Imports System.Runtime.Serialization.Formatters
Imports SyriRen.clsBetfairMarketsSQL
Imports SyriRen.modOpzioni
Imports SyriRen.clsScalpingRules
Imports SyriRen.frmScalpingAutoString
Imports System.Net.Http

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only sport ids "7" and "4339" write a market list. Any other id writes nothing, but the
    ''' timestamp is still updated, so the timer waits another 30 seconds. If an exception is
    ''' thrown, the timestamp is not updated, so the next tick past the threshold tries again.
    ''' </summary>
    Public Async Sub AggiornaMercatiModoTodays()
        Try
            Await modApiBetfairRace.OttieniTodaysRaceCard(m_idsport)
            If m_idsport = "7" Then
                Call SR_ScriviListaCatalogoMercati(True, FiltraListaMKTCATNazEVenue(todayscard_horse), "")
            ElseIf m_idsport = "4339" Then
                Call SR_ScriviListaCatalogoMercati(True, FiltraListaMKTCATNazEVenue(todayscard_greyhounds), "")
            End If
            m_lastAggMercati = Now()
        Catch ex As Exception
            Dim mName = System.Reflection.MethodInfo.GetCurrentMethod
            Dim sNomeMetodo = String.Format("{0}.{1}({2})", mName.ReflectedType.FullName, mName.Name, String.Join(",", mName.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when exactly one event is selected or today's mode is on.
    ''' </summary>
    Private Async Sub tmrUpdateMarkets_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrUpdateMarkets.Tick
        Try
            If lvEventi.SelectedItems.Count = 1 Or modotodays Then
                ' - frequenza aggiornamento mercati
                Dim timespan As TimeSpan = Now - m_lastAggMercati
                ' The test is strictly greater than 30. If the last refresh was at 10:00:00, a
                ' tick at 10:00:30 does nothing and a tick at 10:00:31 refreshes.
                If timespan.TotalSeconds > 30 Then
                    If modotodays Then

                        ' 15/12/22 qua c'è da fare il controllo hittest perchè se il mouse è sopra la listview cambiano hittest e icone liste
                        Dim rectClient As Rectangle = lvMercati.ClientRectangle

                        ' In today's mode m_lastAggMercati is left unchanged while the mouse is
                        ' over the list, so every later tick checks again and refreshes once the
                        ' pointer leaves.
                        If rectClient.Contains(lvMercati.PointToClient(Control.MousePosition)) Then
                        Else
                            ' This call is not awaited, so the tick handler ends before the race
                            ' card arrives. The called method catches its own exceptions.
                            AggiornaMercatiModoTodays()
                        End If

                    Else
                        If m_modoricerca = modoRicerca.filtro Then
                            Await SR_RicercaFiltri(False)
                        Else
                            Await SR_LeggiCatalogoMercati(True, m_idevento_tab_mercati)
                        End If


                    End If

                End If
            End If

        Catch ex As Exception

            Dim mName = System.Reflection.MethodInfo.GetCurrentMethod
            Dim sNomeMetodo = String.Format("{0}.{1}({2})", mName.ReflectedType.FullName, mName.Name, String.Join(",", mName.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

    Public Async Function SR_AggiornaListaNazioni(ByVal leggiSelezDaConfig As Boolean) As Task
        Dim sNazioniSelezionate As String
        Try
            Dim risultato As ModApiBetfair.listCountriesResult
            Dim comparer As clsListViewItemComparer
            Dim sNazioni As String
            Dim arNazioni() As String

            m_nocheckListaNazioni = True
            ' Read the checked nations before the list is cleared, because Clear drops their check
            ' state.
            If Not leggiSelezDaConfig Then
                sNazioniSelezionate = GetElencoNazioniSelezionate(False)
            End If

            ' When the date picker is checked, its value is passed as both bounds. Otherwise
            ' DateTime.MinValue is passed for both.
            If DateTimePicker1.Checked Then
                risultato = Await ModApiBetfair.listCountries(m_idsport, DateTimePicker1.Value, DateTimePicker1.Value)
            Else
                risultato = Await ModApiBetfair.listCountries(m_idsport, DateTime.MinValue, DateTime.MinValue)
            End If

            If risultato IsNot Nothing Then
                listaNazioni.BeginUpdate()
                listaNazioni.Items.Clear()
                If risultato.result IsNot Nothing Then
                    For Each nazione As ModApiBetfair.CountryCodeResult In risultato.result
                        ' The text shows the market count, for example "GB (42)". The Tag holds
                        ' only the code, so later matching ignores the count.
                        Dim lvI As ListViewItem = listaNazioni.Items.Add(nazione.countryCode & " (" & nazione.marketCount.ToString() & ")")
                        lvI.UseItemStyleForSubItems = False
                        lvI.ImageKey = nazione.countryCode
                        lvI.Tag = nazione.countryCode
                        lvI.SubItems.Add(modNations.getNationNameFromCode(nazione.countryCode, modOpzioni.BTOptions.Generale.language))
                    Next
                End If
            End If

            listaNazioni.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            listaNazioni.Columns(0).Width = 120
            ' The list is sorted once by the text in column 0, which starts with the country code.
            ' The sorter is then removed, so later changes to the items do not re-sort the list.
            comparer = New clsListViewItemComparer(0)
            comparer.sortOrder = SortOrder.Ascending
            listaNazioni.ListViewItemSorter = comparer
            listaNazioni.Sort()
            listaNazioni.ListViewItemSorter = Nothing

            sNazioni = ""
            If leggiSelezDaConfig Then
                ' For sports without nation support nSazioni stays empty and nothing is checked.
                If modSports.getNazioniSupportateBySportID(m_idsport) Then
                    sNazioni = modMain.leggiChiaveINI(SELECTORCFGSECT, "Nations_" & m_idsport, "")
                End If
            Else
                sNazioni = sNazioniSelezionate
            End If

            If sNazioni.Length > 0 Then
                ' The saved value is a comma-separated list of codes. "GB,IE" checks the items
                ' whose Tag is exactly GB or IE; the comparison is case-sensitive and spaces are
                ' kept.
                arNazioni = Split(sNazioni, ",")
                For Each lvItem As ListViewItem In listaNazioni.Items
                    If arNazioni.Contains(CStr(lvItem.Tag)) Then
                        lvItem.Checked = True
                    End If
                Next
            End If

            m_nocheckListaNazioni = False
            listaNazioni.EndUpdate()
        Catch ex As Exception
            Dim mName = System.Reflection.MethodInfo.GetCurrentMethod
            Dim sNomeMetodo = String.Format("{0}.{1}({2})", mName.ReflectedType.FullName, mName.Name, String.Join(",", mName.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Reset the flag and end the update here too, so a failure does not leave both set.
            m_nocheckListaNazioni = False
            listaNazioni.EndUpdate()
            LogError(ex, mName)
        End Try
    End Function

    Private Async Sub BtnTuNaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTuNaz.Click
        modMain.LASTACTIVITYTIME = Now()

        ' Check every nation, then reload the events once for the whole new selection.
        m_nocheckListaNazioni = True
        For Each element As ListViewItem In listaNazioni.Items
            element.Checked = True
        Next
        m_nocheckListaNazioni = False

        Await SR_LeggiListaEventi()
    End Sub

    Private Async Sub BtnNeNaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNeNaz.Click
        modMain.LASTACTIVITYTIME = Now()

        ' Uncheck every nation, then reload the events once.
        m_nocheckListaNazioni = True
        For Each element As ListViewItem In listaNazioni.Items
            element.Checked = False
        Next
        m_nocheckListaNazioni = False

        Await SR_LeggiListaEventi()
    End Sub


    Private Async Sub listaNazioni_MouseUp(sender As Object, e As MouseEventArgs) Handles listaNazioni.MouseUp


    End Sub


    Private Async Sub BtnNazioniEuropa_Click(sender As Object, e As EventArgs) Handles BtnNazioniEuropa.Click
        SelectContinente("EUR")
    End Sub

End Class
