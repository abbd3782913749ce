' Fills in the in-play columns of ListSelettore's rows and handles the actions that open a market
' window or tick every competition on or off. CompletaStatoInPlay sends the row Tags to
' ListMarketCatalogue in batches of up to 200. It first queries with inPlayOnly false and, when
' fewer catalogues come back than ids were sent, queries again with inPlayOnly true. Each returned
' catalogue is matched to its row by marketId. The competition buttons set
' m_blocca_listacomp_ItemChecked around their bulk check changes, then await CreaListatipimercati
' before calling AggiornaListaSelettore.
Imports System.Data.Common
Imports Newtonsoft.Json

Partial Public Class frmSelettore
    Inherits Form

    Private Async Sub CompletaStatoInPlay()
        Try
            Dim compMarket As List(Of MarketCatalogue)
            Dim elencoCompetizioni As New List(Of String)
            Dim conta As Integer = 0
            Dim contaMercati As Integer = 0
            ' The loop is 1-based, so each index is shifted by one when reading Items.
            For left As Integer = 1 To ListSelettore.Items.Count
                If left > ListSelettore.Items.Count Then Exit For
                elencoCompetizioni.Add(ListSelettore.Items(left - 1).Tag)
                conta += 1
                ' A batch is sent when 200 Tags are collected or the last row is reached. For
                ' example, 450 rows give calls of 200, 200 and 50.
                If conta = 200 Or left = ListSelettore.Items.Count Then
                    ' The filter string asks for markets regardless of in-play state, with at most
                    ' 1000 results. Items are matched by marketId, so rows whose market is absent
                    ' keep their old text.
                    compMarket = Await ModApiBetfair.ListMarketCatalogue("", New List(Of String) From {m_idsport}, Nothing, elencoCompetizioni, Nothing, Nothing, Nothing, Nothing, "", 0, """inPlayOnly"" : false", "", False, chkPiuAbbinate.Checked, True, False, "", 1000, Nothing, Nothing, False, False)
                    Dim vediLVItem As ListViewItem
                    Dim idMercato As String
                    If Not compMarket Is Nothing Then
                        For Each c As MarketCatalogue In compMarket
                            vediLVItem = GetLVItembyTag(ListSelettore, c.marketId)
                            If Not vediLVItem Is Nothing Then
                                ' Sub-item 2 shows SI or NO from turnInPlayEnabled.
                                If c.description.turnInPlayEnabled Then
                                    vediLVItem.SubItems(2).Text = My.Resources.RisorseBT.SI
                                Else
                                    vediLVItem.SubItems(2).Text = My.Resources.RisorseBT.NO
                                End If
                                ' Builds the bet delay text: "PASSIVE", "DYNAMIC", "PASSIVE,
                                ' DYNAMIC", or empty when the list is null or holds neither.
                                idMercato = ""
                                If Not c.description.betDelayModels Is Nothing Then
                                    If c.description.betDelayModels.Contains(BetDelayModel.PASSIVE) Then
                                        idMercato = idMercato & "PASSIVE"
                                    End If
                                    If c.description.betDelayModels.Contains(BetDelayModel.DYNAMIC) Then
                                        If idMercato.Length > 0 Then
                                            idMercato = idMercato & ", "
                                        End If
                                        idMercato = idMercato & "DYNAMIC"
                                    End If
                                End If
                                vediLVItem.SubItems(8).Text = idMercato
                                'aggiunto per completare tipologia corsa
                                If m_idsport = "7" Then vediLVItem.SubItems(9).Text = c.description.raceType
                            End If
                            ' This counts every returned catalogue, including those with no
                            ' matching row, and feeds the check below.
                            contaMercati += 1
                        Next
                    End If
                    ' A short result triggers a second query restricted to in-play markets. For
                    ' example, 200 ids sent and 180 returned leads to the inPlayOnly true call for
                    ' the same list.
                    If contaMercati < elencoCompetizioni.Count Then
                        compMarket = Await ModApiBetfair.ListMarketCatalogue("", New List(Of String) From {m_idsport}, Nothing, elencoCompetizioni, Nothing, Nothing, Nothing, Nothing, "", 0, """inPlayOnly"" : true", "", False, chkPiuAbbinate.Checked, True, False, "", 1000, Nothing, Nothing, False, False)
                        If Not compMarket Is Nothing Then
                            For Each c As MarketCatalogue In compMarket
                                vediLVItem = GetLVItembyTag(ListSelettore, c.marketId)
                                If Not vediLVItem Is Nothing Then
                                    ' Rows found in the in-play query get the Ora text in the
                                    ' theme's blue colour through SetLVSubItem. The delay and race
                                    ' type columns are rewritten as in the first pass.
                                    SetLVSubItem(vediLVItem.SubItems(2), My.Resources.RisorseBT.Ora, Nothing, temaSelezionato.testoLVblu, True)
                                    idMercato = ""
                                    If Not c.description.betDelayModels Is Nothing Then
                                        If c.description.betDelayModels.Contains(BetDelayModel.PASSIVE) Then
                                            idMercato = idMercato & "PASSIVE"
                                        End If
                                        If c.description.betDelayModels.Contains(BetDelayModel.DYNAMIC) Then
                                            If idMercato.Length > 0 Then
                                                idMercato = idMercato & ", "
                                            End If
                                            idMercato = idMercato & "DYNAMIC"
                                        End If
                                    End If
                                    vediLVItem.SubItems(8).Text = idMercato
                                    'aggiunto per completare tipologia corsa
                                    If m_idsport = "7" Then vediLVItem.SubItems(9).Text = c.description.raceType
                                End If
                            Next
                        End If
                    End If
                    ' The counters and the id list are reset so the next batch starts empty.
                    conta = 0
                    contaMercati = 0
                    elencoCompetizioni = New List(Of String)
                End If
            Next
        Catch ex As Exception
            ' Errors here are only logged, with no message shown to the user.
            Dim M As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, M)
        End Try
    End Sub


    Private Async Sub TSBApriMercato_Click(sender As Object, e As EventArgs) Handles TSBApriMercato.Click
        Try
            ' Opening a market needs exactly one selected row.
            If ListSelettore.SelectedItems.Count <> 1 Then Exit Sub

            ' The Tags of sub-items 3 and 5 of the selected row are passed as the two identifiers
            ' that creaFinestraMercato needs.
            Await frmMain.creaFinestraMercato(m_idsport, CStr(ListSelettore.SelectedItems(0).SubItems(3).Tag), CStr(ListSelettore.SelectedItems(0).SubItems(5).Tag), "", "", modoFinMercato.indefinito)
            ' After the market window is created, the selector is raised again and the list is
            ' repainted.
            BringToFront()
            ListSelettore.Invalidate()
        Catch ex As Exception
            Dim M As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, M)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try
    End Sub

    Private Async Sub ListSelettore_DoubleClick(sender As Object, e As EventArgs) Handles ListSelettore.DoubleClick
        Try
            If ListSelettore.SelectedItems.Count <> 1 Then Exit Sub

            ' Does the same as the toolbar button, so both paths open the market in the same way.
            Await frmMain.creaFinestraMercato(m_idsport, CStr(ListSelettore.SelectedItems(0).SubItems(3).Tag), CStr(ListSelettore.SelectedItems(0).SubItems(5).Tag), "", "", modoFinMercato.indefinito)
            BringToFront()
            ListSelettore.Invalidate()
        Catch ex As Exception
            Dim M As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, M)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try
    End Sub

    Private Async Sub BtnTuComp_Click(sender As Object, e As EventArgs) Handles BtnTuComp.Click
        ' Nothing happens until the form has finished loading.
        If m_finestracaricata Then
            ' The flag is set while checks change in bulk and cleared afterwards. It lets
            ' ItemChecked handling skip each single change.
            m_blocca_listacomp_ItemChecked = True
            For i As Integer = 1 To listCompetizioni.Items.Count
                listCompetizioni.SetItemChecked(i - 1, True)
            Next
            m_blocca_listacomp_ItemChecked = False

            ' Awaited so the market type list is rebuilt before the selector list is refreshed
            ' from it.
            Await CreaListatipimercati(True)

            AggiornaListaSelettore()
        End If
    End Sub

    Private Async Sub BtnNeComp_Click(sender As Object, e As EventArgs) Handles BtnNeComp.Click
        Try
            If m_finestracaricata Then
                ' This follows the same flag, rebuild and refresh order as BtnTuComp, but unticks
                ' every competition.
                m_blocca_listacomp_ItemChecked = True
                For i As Integer = 1 To listCompetizioni.Items.Count
                    listCompetizioni.SetItemChecked(i - 1, False)
                Next
                m_blocca_listacomp_ItemChecked = False

                Await CreaListatipimercati(True)

                AggiornaListaSelettore()
            End If
        Catch ex As Exception
            Dim M As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, M)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try
    End Sub
End Class
