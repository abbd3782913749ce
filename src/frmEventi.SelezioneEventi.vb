Imports System.Reflection
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Enums
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Cache
Imports Betfair.Springboard
Imports Newtonsoft.Json
Imports MailKit.Net.Imap
Imports MailKit
Imports MailKit.Search
Imports SyriRen.clsTabCompleter
Imports SyriRen.clsAutoBetHelper
Imports SyriRen.clsRefreshManager
Imports SyriRen.modListViewHeader

Partial Public Class frmEventi

    '********************************
    '* Funzioni Preferiti
    '********************************
    Private Async Sub AggiornatiPreferiti()

        ' An Async Sub cannot be awaited by its caller, so this Try is the only place its
        ' exceptions, including those from the awaited call, are caught.
        Try

            'Aggiorno i miei preferiti nel json
            Await SR_PREFERITI_CompilaPreferiti()

            'COLORO GLI EVENTUALI PREFERITI NEL LISTVIEW MERCATI
            For Each oData As ListViewItem In lvMercati.SelectedItems
                '****************************************************************************************************************************
                '* ATTENZIONE: In tag ho insierito VenueID,CompID,EventID,MarketID dove gli indici 0-1-2-3
                '* invece nei preferiti ho inserito idsport,comp,print(MarketID)
                '* quindi bisogna passare -> PRMVenueID, PRMCompID, PRMmarketID
                '****************************************************************************************************************************
                Dim PRMmarketID As String = oData.SubItems(0).Tag.Split(",")(1)
                ' The Contains check keeps a single "P" marker in the tag, so repeated refreshes
                ' don't keep appending to it. Only selected rows are re-marked here.
                If PREF_GiaPreferito(Me.m_idsport, PRMmarketID, oData.Tag) Then : If Not oData.SubItems(2).Tag.Contains("P") Then : oData.SubItems(2).Tag &= "P" : End If

                Else : If oData.SubItems(2).Tag.Contains("P") Then : oData.SubItems(2).Tag = oData.SubItems(2).Tag.Replace("P", "") : End If
                End If
            Next oData

            'aggiorno lo schermo tramite un Invalidate()

            lvMercati.Invalidate()

        Catch ex As Exception

            'se arrivano errori....
            Dim errorObj As System.Exception = ex : Dim MB As MethodBase = MethodBase.GetCurrentMethod()
            LogError(errorObj, MB)

        End Try

    End Sub

    '********************************
    '* lvEventi.SelectedIndexChanged
    '* 
    '********************************
    Private Async Sub lvEventi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvEventi.SelectedIndexChanged

        ' This handler also fires when the selection is cleared. The market catalogue is read only
        ' when exactly one event is selected.
        Try

            'aggiorno time refresh
            LASTACTIVITYTIME = Now
            'OTTIENI lista mercati) _________________________________________
            'leggo la lista dei mercati
            If lvEventi.SelectedItems.Count = 1 Then _
            Await SR_LeggiCatalogoMercati(False, lvEventi.SelectedItems(0).Tag)
            '_______________________________________________________

            'FORZO RIDIPEGNO DELL'HEADER COL DARK MODE
            If GLOB_ISTEMASCURO Then : forzaRidisegnoOltreHeader(lvEventi) : End If

        Catch ex As Exception

            'se arrivano errori....
            Dim errorObj As System.Exception = ex : Dim MB As MethodBase = MethodBase.GetCurrentMethod()
            LogError(errorObj, MB)

        End Try

    End Sub

    '********************************************
    '* BtnCerca_Click   -> 
    '* tasto PASSO 3 di ricerca in basso a dx
    '********************************************
    Private Async Sub BtnCerca_Click(sender As Object, e As EventArgs) Handles BtnCerca.Click

        'aggiorno time refresh
        LASTACTIVITYTIME = Now
        ' SR_AggiornaListeNazioniECompetizioni is awaited, so SR_LeggiListaEventi starts only
        ' after the competition list has finished refreshing.
        Await SR_AggiornaListeNazioniECompetizioni()

        '--- stampo la ricerca nella lista
        Await SR_LeggiListaEventi()

    End Sub

    '********************************************
    '* SR_AggiornaListeNazioniECompetizioni
    '* aggiorna le liste delle nazioni e delle competizioni
    '********************************************
    Private Async Function SR_AggiornaListeNazioniECompetizioni() As System.Threading.Tasks.Task
    
        ' Countries are rebuilt only when m_COMPILANAZIONI is set. The competition list is
        ' refreshed in every case, after the country call.
        Try
            If Me.m_COMPILANAZIONI Then : Await SR_AggiornaListaNazioni(False) : End If : Await SR_AggiornaListaCompetizioni(False)
        Catch ex As Exception
            LogError(ex, MethodBase.GetCurrentMethod())
        End Try

    End Function

    '********************************************
    '* txtFiltro_KeyUp
    '* quando preme tasto enter nella ricerca
    '********************************************
    Private Async Sub txtFiltro_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFiltro.KeyUp

        'aggiorno time refresh
        LASTACTIVITYTIME = Now
        'premuto enter
        If e.KeyValue = Keys.Enter Then : Await SR_LeggiListaEventi() : End If

    End Sub

End Class
