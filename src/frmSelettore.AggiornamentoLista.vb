' Rebuilds the market selector list from the form's filter controls. It turns the controls into
' JSON filter fragments, a UTC time window and name lists, then awaits ListMarketCatalogue. When
' selection filters exist, it fetches books in batches of 30 and keeps only the market ids that
' ApplicaFiltroSelezioniAMkt accepts. It then refills ListSelettore with the rows that pass, and
' sorts them by the last sorted column. The m_blocca_aggLista flag is set for the whole run and
' cleared in Finally, so a refresh fired during an await returns at once instead of interleaving.
Imports System.Diagnostics.CodeAnalysis
Imports System.Reflection
Imports System.Threading
Imports System.Web
Imports SyriRen.Json

Partial Public Class frmSelettore
    Inherits Form

    ''' <summary>
    ''' Async Sub, so callers cannot await it. Each Await hands control back to the UI loop, which
    ''' is why the guard flags below matter.
    ''' </summary>
    Private Async Sub AggiornaListaSelettore()

        ' Leaves without touching the list when a refresh is already running or
        ' m_blocca_aggLista_newfiltro is set. It also leaves when the form is not loaded yet or
        ' there is no connection.
        If m_blocca_aggLista = True Or m_blocca_aggLista_newfiltro = True Then
            Exit Sub
        End If

        If m_finestracaricata = False Then
            Exit Sub
        End If

        If Not StatoConnessioneInternet Then
            Exit Sub
        End If

        Try

            ' Set inside the Try so the Finally clears it even when the request or the list build
            ' throws.
            m_blocca_aggLista = True

            Me.Cursor = Cursors.WaitCursor
            TSSLMercatiSel.Text = My.Resources.RisorseBT.Caricamento

            'esegue un refresh della lista

            Dim filtro_inspeed As String = ""
            ' Each filter is a JSON "key : value" fragment, and an empty string means no
            ' constraint. Index 2 therefore sends no play-state filter.
            If cmbOperativita.SelectedIndex = 0 Then
                filtro_inspeed = """turnInPlayEnabled"" : true"
            ElseIf cmbOperativita.SelectedIndex = 1 Then
                filtro_inspeed = """turnInPlayEnabled"" : false"
            ElseIf cmbOperativita.SelectedIndex = 2 Then
                filtro_inspeed = ""
            End If

            Dim filtro_ingioco As String
            ' With neither radio checked, the fragment stays empty and in-play state is not
            ' filtered.
            If rbInGiocoSi.Checked Then
                filtro_ingioco = """inPlayOnly"" : true"
            ElseIf rbInGiocoNo.Checked Then
                filtro_ingioco = """inPlayOnly"" : false"
            Else
                filtro_ingioco = ""

            End If

            Dim DATStart As Date, DATEnd As Date
            If RBTime1.Checked Then

                ' Windows are sent in UTC. The first two options start now and span 2 or 6 hours.
                DATStart = Now.ToUniversalTime
                DATEnd = Now.ToUniversalTime.AddHours(2)

            ElseIf RBTime2.Checked Then

                DATStart = Now.ToUniversalTime
                DATEnd = Now.ToUniversalTime.AddHours(6)

            ElseIf RBTime3.Checked Then

                'programmati nelle prossime 24 ore

                DATStart = DateSerial(Now.Year, Now.Month, Now.Day).ToUniversalTime
                ' DateSerial gives local midnight today, which is then shifted to UTC. In a UTC+1
                ' zone the window runs from 23:00 UTC yesterday to 23:00 UTC today.
                DATEnd = DATStart.AddHours(24)

            ElseIf RBTime4.Checked Then

                ' Same midnight plus 24 hours, so the window covers tomorrow's full local day.
                DATStart = DateSerial(Now.Year, Now.Month, Now.Day).ToUniversalTime.AddHours(24)
                DATEnd = DATStart.AddHours(24)

            ElseIf RBTime5.Checked Then

                DATStart = DateSerial(Now.Year, Now.Month, Now.Day).ToUniversalTime
                ' Seven days from today's local midnight.
                DATEnd = DATStart.AddDays(7)

            End If

            Dim filtro_data As String
            ' With RBTime6 the dates are not used and no start-time filter is sent.
            If RBTime6.Checked Then
                filtro_data = ""
            Else
                ' Builds a fragment like "marketStartTime" : {"from":"<start>","to":"<end>"}, with
                ' both ends formatted by daDataAStringa.
                filtro_data = """marketStartTime"" : {""from"":""" & daDataAStringa(DATStart) & """,""to"":""" & daDataAStringa(DATEnd) & """}"
            End If

            Dim LISTPrice As List(Of String) = New List(Of String)
            ' Empty when neither box is checked.
            If chkDynamic.Checked Then LISTPrice.Add("DYNAMIC")
            If chkPassive.Checked Then LISTPrice.Add("PASSIVE")

            Dim LISTRaceType As List(Of String) = New List(Of String)
            ' Race types and the CHRaceType column apply only to sport id "7". Adding or removing
            ' the column here keeps the header count matching the extra sub-item added for that
            ' sport further down.
            If m_idsport = "7" Then
                If chkRTHarness.Checked Then
                    LISTRaceType.Add("Harness")
                End If
                If chkRTFlat.Checked Then
                    LISTRaceType.Add("Flat")
                End If
                If chkRTHurdle.Checked Then
                    LISTRaceType.Add("Hurdle")
                End If
                If chkRTChase.Checked Then
                    LISTRaceType.Add("Chase")
                End If
                If chkRTBumper.Checked Then
                    LISTRaceType.Add("Bumper")
                End If
                If chkRTNHFlat.Checked Then
                    LISTRaceType.Add("NH Flat")
                End If
                If ChkRTSteeple.Checked Then
                    LISTRaceType.Add("Steeple")
                End If
                If ChkRTNovalue.Checked Then
                    LISTRaceType.Add("NO_VALUE")
                End If
                If Not ListSelettore.Columns.Contains(CHRaceType) Then
                    ListSelettore.Columns.Add(CHRaceType)
                End If
            Else
                If ListSelettore.Columns.Contains(CHRaceType) Then
                    ListSelettore.Columns.Remove(CHRaceType)
                End If
            End If

            Dim project As Integer
            ' If neither BSP radio is checked, project keeps its default of 0.
            If rbBSPNo.Checked Then
                project = 2
            ElseIf rbBSPSi.Checked Then
                project = 1
            End If

            Dim objListaMercati As List(Of MarketCatalogue)
            ' For these two sport ids, the competition list goes in the seventh argument and the
            ' sixth is Nothing. These ids also pass the race types. Other sports pass competitions
            ' sixth and no race types. Both calls ask for up to 1000 markets.
            If (m_idsport = "4339" Or m_idsport = "7") Then

                objListaMercati = Await ListMarketCatalogue(txtNomeEvento.Text, New List(Of String) From {m_idsport}, Nothing, Nothing, GetListaNazioniSelezionate(), Nothing, GetListaCompetizioniSelezionate(), GetListaMarketTypesSelezionati(), filtro_inspeed, project, filtro_ingioco, filtro_data, chkMieScommesse.Checked, chkPiuAbbinate.Checked, False, False, "", 1000, LISTPrice, LISTRaceType, chkSegnali.Checked, False)

            Else
                objListaMercati = Await ListMarketCatalogue(txtNomeEvento.Text, New List(Of String) From {m_idsport}, Nothing, Nothing, GetListaNazioniSelezionate(), GetListaCompetizioniSelezionate(), Nothing, GetListaMarketTypesSelezionati(), filtro_inspeed, project, filtro_ingioco, filtro_data, chkMieScommesse.Checked, chkPiuAbbinate.Checked, False, False, "", 1000, LISTPrice, Nothing, chkSegnali.Checked, False)
            End If

            ' A Nothing result empties the list in the Else branch.
            If (Not objListaMercati Is Nothing) Then

                'Determina i mercati che rispettano il filtro
                Dim objListaMercatiFiltrati As New List(Of String)
                ' Only when selection filters exist are market books fetched. Without filters,
                ' every catalogue market is eligible.
                If QuestoFiltroMercati.listaFiltriSelezioni.Count > 0 Then

                    Dim list_cnt_ids As New List(Of String)

                    'Aspetto rallentamento richieste
                    Dim frm_wait As New frmLoading
                    frm_wait.lblmessage.Text = My.Resources.RisorseBT.Loading_Dati_Scommesse
                    frm_wait.TopLevel = True
                    frm_wait.Refresh()
                    ' The wait form is shown modeless, so this method keeps running while it is
                    ' open.
                    frm_wait.Show()

                    Try
                    Dim step_id As Integer = 0
                    Dim rec_cnt As Integer = 0
                    For Each appmkt In objListaMercati

                        rec_cnt += 1
                        step_id += 1
                        list_cnt_ids.Add(appmkt.marketId)

                        ' A request goes out every 30 ids, or at the last market for the
                        ' remainder. For 65 markets, that is batches of 30, 30 and 5. rec_cnt
                        ' keeps the running total shown in the wait message.
                        If step_id = 30 Or (appmkt Is objListaMercati.Last) Then

                            'Esegue una richiesta multipla di 30 id mercato
                            Dim objListaMercatiCompleti As ListMarketBookRoot = Await ListMarketBookSemplificato(list_cnt_ids)
                            If Not objListaMercatiCompleti Is Nothing Then
                                If Not objListaMercatiCompleti.result Is Nothing Then

                                    For Each appmktCompleto In objListaMercatiCompleti.result

                                        ' Pairs each returned book with its catalogue entry by
                                        ' marketId, so the filter can see both price and catalogue
                                        ' data.
                                        Dim appMKTCatalogue As MarketCatalogue = objListaMercati.Find(Function(m) m.marketId = appmktCompleto.marketId)

                                        If ApplicaFiltroSelezioniAMkt(appmktCompleto, appMKTCatalogue, QuestoFiltroMercati) Then

                                            'Aggiunge mercato alla lista di quelli selezionabili
                                            objListaMercatiFiltrati.Add(appmktCompleto.marketId)

                                        End If

                                    Next

                                End If

                            End If

                            ' Resets the batch counter and starts a new id list for the next
                            ' request.
                            step_id = 0
                            list_cnt_ids = New List(Of String)

                            ' Pauses half a second between batch requests to space them out.
                            ' Thread.Sleep blocks the calling thread for that time.
                            Thread.Sleep(500)
                            frm_wait.lblmessage.Text = String.Format(My.Resources.RisorseBT.Filtro_Mercati, rec_cnt.ToString, objListaMercatiFiltrati.Count.ToString)
                            frm_wait.lblmessage.Invalidate()

                        End If

                        ' Escape ends the batching early. Markets not checked yet never reach
                        ' objListaMercatiFiltrati, so the list below leaves them out rather than
                        ' showing them unfiltered. A poll that fails (no user32 under Mono) reads as not pressed.
                        Dim statoesc As Short = 0
                        Try
                            statoesc = GetAsyncKeyState(Keys.Escape)
                        Catch
                        End Try
                        ' GetAsyncKeyState's Short is converted to Boolean, so any nonzero state
                        ' ends the loop.
                        If statoesc Then Exit For

                    Next

                    Finally
                        ' Closes the wait form even when a batch request throws.
                        frm_wait.Close()
                    End Try

                End If

                'Aggiorna la lista

                ListSelettore.BeginUpdate()
                ListSelettore.Items.Clear()

                ' Rows are added ordered by market name and then re-sorted after the loop.
                For Each mktADD As MarketCatalogue In objListaMercati.OrderBy(Function(mkt) mkt.marketName).ToList

                    Dim appIncludi As Boolean = False

                    ' In simulation with "my bets" checked, a market is kept only if its first
                    ' runner has any bets. For example, 0 partly matched, 1 fully matched and 0
                    ' unmatched gives 1 > 0, so the market is included.
                    If ModoSIMULAZIONE And chkMieScommesse.Checked = True Then

                        Dim objMercato As clsBTMercato = BTListaMercati.Find(Function(m) m.idMercato = mktADD.marketId)
                        If Not objMercato Is Nothing Then

                            appIncludi = (objMercato.BTRunner(0).NroScAbbinateParzialmente + objMercato.BTRunner(0).NroScAbbinateTotalmente + objMercato.BTRunner(0).NroScNonAbbinate > 0)

                        End If

                    Else

                        appIncludi = True

                    End If

                    ' Live-stream mode additionally requires video for the market's event.
                    If chkLiveStream.Checked = True Then
                        appIncludi = appIncludi And isVideoAvailable(mktADD.event.id)
                    End If

                    ' The market must also reach the NUP_Abbinate matched amount. When selection
                    ' filters exist, it must also be among the ids that passed them. Markets
                    ' skipped by Escape are left out.
                    If appIncludi = True AndAlso (mktADD.totalMatched >= NUP_Abbinate.Value) Then

                        'Applica il filtro dei mercati selezionabili

                        If (QuestoFiltroMercati.listaFiltriSelezioni.Count = 0) Or (objListaMercatiFiltrati.Contains(mktADD.marketId)) Then

                            'come primo colonna usa la nazione.
                            'se non c'è la nazione ma la competizione è valorizzata invece uso l'immagine della competizione disponibile in calcio
                            Dim lviAdd As ListViewItem
                            ' The first column holds the country code and its flag image. With no
                            ' country, the competition image is used; with no competition either,
                            ' the cell has no image.
                            If getNazioniSupportateBySportID(m_idsport) Then
                                lviAdd = ListSelettore.Items.Add(mktADD.event.countryCode)
                                If mktADD.event.countryCode = "" Then
                                    If mktADD.competition Is Nothing Then
                                    Else
                                        'uso l'immagine della competizione
                                        lviAdd.ImageKey = GetImageKeyFromCompetition(mktADD.competition.name)
                                    End If
                                Else
                                    lviAdd.ImageKey = mktADD.event.countryCode
                                End If
                            Else
                                ' Sports without country support show an empty first cell with the
                                ' sport's image.
                                lviAdd = ListSelettore.Items.Add("")
                                lviAdd.ImageKey = getImageKeyBySportID(m_idsport)
                            End If

                            ' The item Tag and sub-item 5's Tag both carry the marketId. Sub-item
                            ' 1's Tag marks video availability, and sub-item 3's Tag holds the
                            ' event id.
                            lviAdd.Tag = mktADD.marketId
                            lviAdd.UseItemStyleForSubItems = False
                            lviAdd.SubItems.Add(mktADD.marketStartTime.ToLocalTime.ToString("g", BTDATEFORMAT))
                            If isVideoAvailable(mktADD.event.id) Then
                                lviAdd.SubItems(1).Tag = "video"
                            Else
                                lviAdd.SubItems(1).Tag = ""
                            End If
                            lviAdd.SubItems.Add("")

                            lviAdd.SubItems.Add(mktADD.event.name)

                            If mktADD.competition Is Nothing Then
                                ' Without a competition, these two sport ids show the event venue
                                ' in that column.
                                If m_idsport = "7" Or m_idsport = "4339" Then
                                    lviAdd.SubItems.Add(mktADD.event.venue)
                                Else
                                    lviAdd.SubItems.Add("")
                                End If
                            Else
                                lviAdd.SubItems.Add(mktADD.competition.name)
                            End If

                            lviAdd.SubItems.Add(mktADD.marketName)
                            lviAdd.SubItems.Add(mktADD.totalMatched.ToString("C2", BTNUMBERFORMAT))
                            lviAdd.SubItems(3).Tag = mktADD.event.id
                            lviAdd.SubItems(5).Tag = mktADD.marketId
                            lviAdd.SubItems.Add(mktADD.runners.Count.ToString)
                            'aggiunge sempre una colonna vuota per permettere poi l'inserimento degli orari scommessa senza errori in caso di sort X index colonna.
                            lviAdd.SubItems.Add("")

                            ' This extra empty sub-item lines up with the CHRaceType column added
                            ' above for this sport.
                            If m_idsport = "7" Then lviAdd.SubItems.Add("")
                        End If

                    End If

                Next

                ListSelettore.EndUpdate()

                'ricorda anche come ultimo ordinamento per mettere in testa il record non proprio selezionato che fa da volta in volta da sottotitolo.

                Dim appCmpLVIClass As New clsListViewItemComparer(lastcolsorted)
                appCmpLVIClass.sortOrder = SortOrder.Ascending
                ListSelettore.ListViewItemSorter = appCmpLVIClass
                If (lastcolsorted = 1) Then appCmpLVIClass.isDate = True
                ListSelettore.Sort()
                ListSelettore.ListViewItemSorter = Nothing
                ListSelettore.EndUpdate()

            Else
                ListSelettore.Items.Clear()
            End If

            ' The list has been rebuilt with no selection, so the buttons that act on a selected
            ' market are disabled.
            TSSLMercatiSel.Text = String.Format(My.Resources.RisorseBT.Selettore_Stato, ListSelettore.Items.Count.ToString)
            TSBApriMercato.Enabled = False
            TSBAddMonitor.Enabled = False
            TSBAddPreferiti.Enabled = False

            CompletaStatoInPlay()

            ' Only when GLOB_ISTEMASCURO is set is the list forced to redraw beyond its header.
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(ListSelettore)
            End If

        Catch ex As Exception
            ' On any failure, the error is logged, the list is emptied and the exception message
            ' is shown in the status strip.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            LogError(ex, metodo)
            ListSelettore.Items.Clear()
            ListSelettore.EndUpdate()
            TSSLMercatiSel.Text = ex.Message
        Finally
            ' Restores the cursor and releases the guard, so the next refresh can run.
            Me.Cursor = Cursors.Default
            m_blocca_aggLista = False
        End Try

    End Sub

End Class
