' Drives the nations filter of the events form and fills in competition icons for event rows. Each
' filter action sets check boxes in listaNazioni in bulk with m_nocheckListaNazioni raised, lowers
' the flag, awaits SR_LeggiListaEventi to reload the events and invalidates TabControl1 to repaint
' it. afterLogin runs the first load in a fixed order while m_caricamento is raised.
' CercaIconeCompetizioniMancanti queries market catalogues for events whose rows lack an image key
' and caches each event's competition name in m_pairEventCompetition.
Imports System.Reflection

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    Private Async Sub SelectContinente(codicecontinente As String)
        Try
            LASTACTIVITYTIME = Now

            m_nocheckListaNazioni = True
            listaNazioni.BeginUpdate()
            For Each lvi As ListViewItem In listaNazioni.Items
                ' Rows of the chosen continent are always checked. With chkAggNazioni checked the
                ' other rows keep their state, so the continent is added to the current selection
                ' instead of replacing it.
                If getContinente(lvi.Tag) = codicecontinente Then
                    lvi.Checked = True
                ElseIf chkAggNazioni.Checked = False Then
                    lvi.Checked = False
                End If
            Next
            listaNazioni.EndUpdate()
            m_nocheckListaNazioni = False

            Await SR_LeggiListaEventi()
            TabControl1.Invalidate()
        Catch ex As Exception
        End Try
    End Sub

    Public Async Function afterLogin() As Task
        Try
            ' m_caricamento stays raised for the whole load and is lowered on both the success
            ' path and the error path.
            m_caricamento = True

            SR_SetColonneRisAttive(False)
            SR_AggiornamentoCFG(True, True, False, True, True)
            Await SR_PREFERITI_CompilaPreferiti()

            ' Nations and competitions are refreshed before the events are read.
            Await SR_AggiornaListaNazioni(True)
            Await SR_AggiornaListaCompetizioni(True)
            Await SR_LeggiListaEventi()

            ' The sport id is cleared before the filters are reapplied.
            m_idsport = ""
            SR_cambiatiFiltri()
            SR_VariazioneRisultati()

            m_caricamento = False
        Catch ex As Exception
            m_caricamento = False
            LogError(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function

    Private Async Sub AzzeraFiltroNazioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AzzeraFiltroNazioniToolStripMenuItem.Click
        LASTACTIVITYTIME = Now

        m_nocheckListaNazioni = True
        For Each lvi As ListViewItem In listaNazioni.Items
            lvi.Checked = False
        Next
        m_nocheckListaNazioni = False

        Await SR_LeggiListaEventi()
        TabControl1.Invalidate()
    End Sub

    Private Async Sub FiltraEventiPerQuestaNazioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FiltraEventiPerQuestaNazioneToolStripMenuItem.Click
        ' Acts only when exactly one event row is selected.
        If lvEventi.SelectedItems.Count <> 1 Then Return

        Dim nazione As String = lvEventi.SelectedItems(0).Text

        m_nocheckListaNazioni = True
        For Each lvi As ListViewItem In listaNazioni.Items
            ' The event row's text is compared with each nation's Tag, so only nations tagged with
            ' that text stay checked and all others are cleared. For example, selecting a row
            ' showing "IT" leaves only the nations tagged "IT" checked.
            lvi.Checked = (lvi.Tag = nazione)
        Next
        m_nocheckListaNazioni = False

        Await SR_LeggiListaEventi()
        TabControl1.Invalidate()
    End Sub

    Private Async Sub CercaIconeCompetizioniMancanti()
        Try
            If ValidSession() Then
                ' Runs only for sport id "1", which is also the event type sent in the catalogue
                ' request.
                If m_idsport = "1" Then
                    Dim l_eventi As List(Of String) = New List(Of String)
                    For Each lvi As ListViewItem In lvEventi.Items
                        ' Collects distinct ids of events whose rows have no image key and no
                        ' cached competition, at most 40 per call. For example, with 55 such rows,
                        ' the first 40 are queried now and the rest on a later call.
                        If lvi.ImageKey = "" AndAlso Not l_eventi.Contains(lvi.Tag) AndAlso Not m_pairEventCompetition.ContainsKey(lvi.Tag) Then
                            l_eventi.Add(lvi.Tag)
                            If l_eventi.Count = 40 Then Exit For
                        End If
                    Next
                    If l_eventi.Count > 0 Then
                        ' Requests MATCH_ODDS market catalogues for the collected events.
                        Dim l_elencomercati As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue(
                            "", New List(Of String) From {"1"}, l_eventi,
                            Nothing, Nothing, Nothing,
                            Nothing, New List(Of String) From {"MATCH_ODDS"},
                            "", 0, "", "", False, False, True, False, "", 1000, Nothing, Nothing, False, False)
                        For Each marketCatalogue As MarketCatalogue In l_elencomercati
                            ' If several markets share an event, the competition name of the first
                            ' one returned is the one cached.
                            If Not m_pairEventCompetition.ContainsKey(marketCatalogue.[event].id) Then
                                m_pairEventCompetition.Add(marketCatalogue.[event].id, marketCatalogue.competition?.name)
                            End If
                        Next
                        ' Requested events with no returned market are stored with no competition,
                        ' so later calls move on to the remaining events.
                        For Each idevento As String In l_eventi
                            If Not m_pairEventCompetition.ContainsKey(idevento) Then m_pairEventCompetition.Add(idevento, Nothing)
                        Next
                        For Each lvi As ListViewItem In lvEventi.Items
                            If lvi.ImageKey = "" Then
                                Dim idevento As String = lvi.Tag
                                ' Find takes the first returned market for the event.
                                Dim comp As MarketCatalogue = l_elencomercati.Find(Function(o) o.[event].id = idevento)
                                ' Events with no returned market keep an empty key.
                                If comp IsNot Nothing Then
                                    Dim ImageKey As String = GetImageKeyFromCompetition(comp.competition?.name)
                                    ' A competition with no known image gets "_", so the row no
                                    ' longer has an empty key and later searches skip it.
                                    If ImageKey = "" Then
                                        lvi.ImageKey = "_"
                                    Else
                                        lvi.ImageKey = ImageKey
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
