' Fills the open-orders list view. LeggiScommesseAperte gathers order summaries in one of two
' ways: from simulated orders held on running markets, or from a listCurrentOrders JSON-RPC
' request for the strategy in TSDD_Strat.Tag. For each order it adds one row to the view and a
' clDatiOrdine entry to DatiOrdiniAperti, then hands off to CompletaDatiScAperte. That method
' fetches market catalogues for the distinct market ids, writes event, market and selection names
' into the rows through indiceListView, and drops rows left without an image key. DatiOrdiniAperti
' is shared state that each refresh replaces, and the double-click handler reads it by bet id to
' open an order's market.
Imports System.Web
Imports ModApiBetfair
Imports Newtonsoft.Json

Partial Public Class frmOrdini
    Inherits Form

#Region "Leggi Ordini Aperti"

    ''' <summary>
    ''' Rebuilds the order list from simulated orders or from listCurrentOrders; any exception is
    ''' logged, and the view is left as it got apart from the count and the refresh icon.
    ''' </summary>
    Async Sub LeggiScommesseAperte()

        ' While a cancel-all is in progress the refresh is skipped, so the current rows stay
        ' untouched.
        If cancellatutteincorso Then Exit Sub

        Try

            ' The animated gear marks a refresh in progress; both the success path and the
            ' exception path reset it to the static gear.
            If GLOB_ISTEMASCURO Then
                BtnAggiorna.Image = My.Resources.RisorseBT._24_gear_ani_white
            Else
                BtnAggiorna.Image = My.Resources.RisorseBT._24_gear_ani_black
            End If

            Dim listaordiniaperti As List(Of ModApiBetfair.CurrentOrderSummary) = Nothing
            ' Set to True only when a listed order is EXECUTABLE, and drives the cancel-all button
            ' at the end.
            Dim CancTEnabled As Boolean = False

            If ModoSIMULAZIONE Then

                ' The sport filter is the Tag of each checked toolbar button whose name starts
                ' with SPORT; an empty list means every sport passes.
                Dim listasport As New List(Of String)
                For Each item As ToolStripButton In ToolStrip1.Items.OfType(Of ToolStripButton)
                    If item.Name.StartsWith("SPORT") AndAlso item.Checked = True Then
                        listasport.Add(item.Tag)
                    End If
                Next

                listaordiniaperti = New List(Of ModApiBetfair.CurrentOrderSummary)

                ' Only markets that have a book, are not CLOSED and report running are scanned.
                For Each mm As clsBTMercato In BTListaMercati.FindAll(Function(m) (Not (m.btMarketbook Is Nothing OrElse m.btMarketbook.status = ModApiBetfair.MarketStatus.CLOSED)) And m.isRunning()) ' nn considero i mercati chiusi
                    ' The three order counters on runner 0 act as a gate: a market is scanned only
                    ' when their sum is positive, and its runners are then read from index 1 to
                    ' numero_runners.
                    If (listasport.Count = 0 Or listasport.Contains(mm.idSport)) AndAlso (mm.BTRunner(0).NroScNonAbbinate + mm.BTRunner(0).NroScAbbinateParzialmente + mm.BTRunner(0).NroScAbbinateTotalmente) > 0 Then
                        For i As Integer = 1 To mm.numero_runners
                            For Each ord As BookOrder In mm.BTRunner(i).OrdiniSIMULAZIONE
                                ' An empty strategy tag accepts every simulated order; otherwise
                                ' only orders whose CustomerStrategyRef equals the tag are kept.
                                If TSDD_Strat.Tag = "" OrElse ord.CustomerStrategyRef = TSDD_Strat.Tag Then
                                    ' Each simulated BookOrder is mapped into the same
                                    ' CurrentOrderSummary shape the live request yields, so the
                                    ' row-filling loop below serves both modes.
                                    listaordiniaperti.Add(New CurrentOrderSummary With {.marketId = mm.idMercato, .betId = ord.betId, .selectionId = mm.BTRunner(i).selectionId, .handicap = mm.BTRunner(i).handicap, .averagePriceMatched = ord.avgPriceMatched, .placedDate = ord.placedDate, .persistenceType = ord.persistenceType,
                                                       .side = ord.side, .status = ord.status, .priceSize = New PriceSize With {.price = ord.price, .size = ord.size}, .customerOrderRef = ord.CustomerOrderRef, .customerStrategyRef = ord.CustomerStrategyRef})
                                End If
                            Next
                        Next
                    End If
                Next

            Else

                ' The selected strategy tag is sent as the single customerStrategyRefs entry, with
                ' empty marketIds and dateRange.
                Dim strateg As String = TSDD_Strat.Tag
                'Test di Ritorno!
                Dim TestRespo = Await PostHttpClientRequest("{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listCurrentOrders"", " &
                          " ""params"": {""marketIds"": [ ], ""orderProjection"": ""ALL"",""dateRange"":{} , ""customerStrategyRefs"":[""" & strateg & """]} ,""id"": 1 }")

                ' An empty response leaves listaordiniaperti as Nothing, so the list is cleared
                ' and the count shows zero.
                If TestRespo.Length > 0 Then

                    Dim risultatoordiniaperti As listCurrentOrders_results = JsonConvert.DeserializeObject(Of listCurrentOrders_results)(TestRespo)
                    listaordiniaperti = risultatoordiniaperti.result.currentOrders

                End If

            End If

            ' riempie la lista
            listAttuali.Items.Clear()
            ' Replaced rather than cleared, so that a CompletaDatiScAperte still awaiting an
            ' earlier catalogue can tell by reference that its list is stale.
            DatiOrdiniAperti = New List(Of clDatiOrdine)

            If Not listaordiniaperti Is Nothing Then

                Dim indicelista As Integer = 0

                For Each elemento As CurrentOrderSummary In listaordiniaperti

                    indicelista += 1

                    ' The row text stays empty and the bet id goes into subitem 1, which the
                    ' double-click handler matches against.
                    Dim listitem As ListViewItem = listAttuali.Items.Add("")
                    listitem.UseItemStyleForSubItems = False

                    Dim dati As New clDatiOrdine
                    dati.idMercato = elemento.marketId
                    dati.idSelezione = elemento.selectionId
                    dati.handicap = elemento.handicap
                    ' Stores the row index so that CompletaDatiScAperte can later write names into
                    ' this same row.
                    dati.indiceListView = listitem.Index
                    dati.betId = elemento.betId

                    listitem.Tag = elemento.betId

                    With listitem.SubItems

                        .Add(elemento.betId)
                        .Add(getDescrBreveTipoScommessa(elemento.orderType))
                        .Add(elemento.placedDate.ToLocalTime.ToString("G", BTDATEFORMAT))

                        ' Placeholders at subitems 4, 5 and 6 are filled later by
                        ' CompletaDatiScAperte once the market catalogues arrive.
                        .Add("")    ' nome_evento
                        .Add("")    ' nome_mercato
                        .Add("")    ' nome_selezione

                        .Add(IIf(elemento.side = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA))
                        .Add(getDescrPersistenza(elemento.persistenceType))
                        .Add(elemento.priceSize.price.ToString("#0.##", BTNUMBERFORMAT))
                        ' For LIMIT_ON_CLOSE orders the amount column shows bspLiability instead
                        ' of the priceSize size.
                        If elemento.orderType = OrderType.LIMIT_ON_CLOSE Then .Add(elemento.bspLiability.ToString("C2", BTNUMBERFORMAT)) Else .Add(elemento.priceSize.size.ToString("C2", BTNUMBERFORMAT))
                        ' The status lands at subitem 11. An executable order is coloured by
                        ' whether anything has matched: sizeMatched 2.5 gives the partly-executed
                        ' text and colour, while 0 gives the plain executable ones.
                        Select Case elemento.status
                            Case OrderStatus.EXECUTABLE
                                If elemento.sizeMatched > 0 Then
                                    .Add(My.Resources.RisorseBT.OrderStatus_EXECUTABLE_PM)
                                    .Item(11).BackColor = BTOptions.Colori.COLORESFONDOPARZESEG
                                Else
                                    .Add(My.Resources.RisorseBT.OrderStatus_EXECUTABLE)
                                    .Item(11).backColor = BTOptions.Colori.COLORESFONDOSCOMMESSE
                                End If
                                ' Marks the order as still cancellable; the final re-check of the
                                ' cancel-all button in CompletaDatiScAperte relies on this flag.
                                dati.incorso = True ' sulla scommessa è rimasto qyualcosa da eseguire
                                CancTEnabled = True
                            ' A completed order shows the executed text when its type is LIMIT or
                            ' something matched; a completed non-LIMIT order with nothing matched
                            ' shows "SP" on light pink.
                            Case OrderStatus.EXECUTION_COMPLETE
                                If elemento.orderType = OrderType.LIMIT Or elemento.sizeMatched > 0 Then
                                    .Add(My.Resources.RisorseBT.EseguitaSI)
                                    .Item(11).BackColor = BTOptions.Colori.COLORESFONDOTOTESEG
                                Else
                                    .Add("SP")
                                    .Item(11).BackColor = Color.lightpink
                                End If
                            ' PENDING, EXPIRED and other statuses keep the subitem's default back
                            ' colour, which the following text-colour line then reads.
                            Case OrderStatus.PENDING
                                .Add(My.Resources.RisorseBT.OrderStatus_PENDING)
                            Case OrderStatus.EXPIRED
                                .Add(My.Resources.RisorseBT.OrderStatus_EXPIRED)
                            Case Else
                                .Add(elemento.status)
                        End Select

                        'gestione colore testo
                        .Item(11).forecolor = IdealTextColor(.Item(11).BackColor)

                        .Add(elemento.sizeMatched.ToString("C2", BTNUMBERFORMAT))
                        .Add(elemento.averagePriceMatched.ToString("#0.####", BTNUMBERFORMAT))
                        ' The matched date is written only when something matched; the empty cell
                        ' otherwise keeps the later columns at their positions.
                        If elemento.sizeMatched > 0 Then .Add(elemento.matchedDate.ToLocalTime.ToString("G", BTDATEFORMAT)) Else .Add("")
                        .Add(elemento.sizeRemaining.ToString("C2", BTNUMBERFORMAT))
                        .Add(elemento.customerOrderRef)

                        ' The strategy column shows the dropdown text when the ref equals its tag,
                        ' otherwise the name looked up by id, falling back to the raw ref when the
                        ' lookup returns an empty name.
                        If Not elemento.customerStrategyRef Is Nothing AndAlso elemento.customerStrategyRef.Length > 0 Then

                            If elemento.customerStrategyRef = TSDD_Strat.Tag Then
                                .Add(TSDD_Strat.Text)
                            Else
                                Dim nomstrat As String = modStrategie.getStrategyNameByID(elemento.customerStrategyRef)
                                If nomstrat.Length > 0 Then
                                    .Add(nomstrat)
                                Else
                                    .Add(elemento.customerStrategyRef)
                                End If
                            End If

                        Else

                            .Add("")

                        End If

                        If elemento.status = OrderStatus.EXECUTABLE Then
                            ' Only executable orders get a cancel cell, tagged with their bet id;
                            ' every other status gets an empty cell.
                            .Add(My.Resources.RisorseBT.Cancella).Tag = elemento.betId
                        Else
                            .Add("")
                        End If
                    End With
                    ' aggiunge dati non necessari alla visualizzazione listview, ma utile a gestire le transazioni
                    DatiOrdiniAperti.Add(dati)
                Next

                ' CompletaDatiScAperte is an Async Sub called without Await, so the count below is
                ' set before names arrive, and that method sets the count again after removing
                ' rows.
                CompletaDatiScAperte()

            End If

            lbltotscommaperte.Text = String.Format(My.Resources.RisorseBT.Scommesse_Elencate, listAttuali.Items.Count.ToString)
            If ModoSIMULAZIONE Then lbltotscommaperte.Text &= " | " & My.Resources.RisorseBT.Disclaimer_Orrdini_Simul



            ' Enabled when at least one order is executable, then re-evaluated by
            ' CompletaDatiScAperte over the rows that survive.
            BtnCancTutte.Enabled = CancTEnabled

            BtnAggiorna.Image = My.Resources.RisorseBT._24_gear

        Catch ex As Exception

            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' On failure the count reflects only the rows added before the exception.
            lbltotscommaperte.Text = String.Format(My.Resources.RisorseBT.Scommesse_Elencate, listAttuali.Items.Count.ToString)
            BtnAggiorna.Image = My.Resources.RisorseBT._24_gear

        End Try

    End Sub

    Private Async Sub listAttuali_DoubleClick(sender As Object, e As EventArgs) Handles listAttuali.DoubleClick

        ' Acts only on a single selected row.
        If listAttuali.SelectedItems.Count <> 1 Then Exit Sub

        ' Matching is on the text of subitem 1, the bet id written when the row was built.
        Dim dati As clDatiOrdine = DatiOrdiniAperti.Find(Function(m) m.betId = listAttuali.SelectedItems.Item(0).SubItems.Item(1).Text)

        If Not dati Is Nothing Then

            ' idsport and idevento are filled only by CompletaDatiScAperte from the catalogue, so
            ' they carry data only once that lookup has completed.
            Await frmMain.creaFinestraMercato(dati.idsport, dati.idevento, dati.idMercato, "", "", modoFinMercato.indefinito)

            ' Brings this form back above the market window just opened.
            BringToFront()

        End If

    End Sub

    Private Async Sub CompletaDatiScAperte()

        Try

            ' crea una lista dei mercati interessati
            Dim listamercati As New List(Of String)

            ' costruisce la listamercati tramite DatiOrdiniAperti
            For Each pm As clDatiOrdine In DatiOrdiniAperti
                ' Keeps market ids distinct, so each market is requested only once.
                If Not listamercati.Contains(pm.idMercato) Then
                    listamercati.Add(pm.idMercato)
                End If
            Next

            ' Legge l'elenco degli sport 
            Dim listasport As New List(Of String)
            For Each it As ToolStripButton In ToolStrip1.Items.OfType(Of ToolStripButton)
                If it.Name.StartsWith("SPORT") AndAlso it.Checked = True Then
                    listasport.Add(it.Tag)
                End If
            Next

            ' con listamercati legge i dati mercato occorrenti
            Dim datiAvvio = DatiOrdiniAperti
            ' A single catalogue request covers all markets in the list.
            Dim listacatmercati = Await ModApiBetfair.ListMarketCatalogue("", Nothing, Nothing, listamercati, Nothing, Nothing, Nothing, Nothing, "", 0, "", "", False, False, True, False, "", 1000, Nothing, Nothing, False, False)
            ' If a newer refresh replaced DatiOrdiniAperti during the await, this result belongs
            ' to an outdated list and is discarded.
            If Not datiAvvio Is DatiOrdiniAperti Then Exit Sub

            If Not listacatmercati Is Nothing Then
                For Each dat As clDatiOrdine In DatiOrdiniAperti

                    Dim cerca As MarketCatalogue = listacatmercati.Find(Function(m) m.marketId = dat.idMercato)

                    If Not cerca Is Nothing Then

                        dat.idsport = cerca.eventType.Id
                        dat.nomeMercato = cerca.marketName
                        dat.nomeEvento = cerca.event.name
                        dat.idevento = cerca.event.id

                        Dim ceca As RunnerCatalog = cerca.runners.Find(Function(m) m.selectionId = dat.idSelezione)
                        ' The selection name is the runner name, a space and the handicap in
                        ' "#.##"; handicap 0 formats as an empty string, leaving a trailing space,
                        ' while 1.5 gives "1.5".
                        If Not ceca Is Nothing Then dat.nomeSelezione = ceca.runnerName & " " & ceca.handicap.ToString("#.##")
                    End If
                Next

                ' scorre la listView

                For Each datoord As clDatiOrdine In DatiOrdiniAperti

                    ' Rows for sports not checked in the toolbar are skipped here, so their
                    ' ImageKey stays empty and the removal pass below drops them.
                    If listasport.Count = 0 Or listasport.Contains(datoord.idsport) Then

                        ' The stored index is still valid because no rows are removed until after
                        ' this loop.
                        Dim aggiorna = listAttuali.Items.Item(datoord.indiceListView)

                        aggiorna.ImageKey = getImageKeyBySportID(datoord.idsport)
                        aggiorna.SubItems.Item(4).Text = datoord.nomeEvento
                        aggiorna.SubItems.Item(5).Text = datoord.nomeMercato
                        aggiorna.SubItems.Item(6).Text = datoord.nomeSelezione

                    End If

                Next

                ' rimuove gli sconosciuti che non sono legati ad alcun sport!
                For Each itemlv As ListViewItem In listAttuali.Items.Cast(Of ListViewItem).ToList()
                    ' Rows without an image key are removed; the items were copied into a list
                    ' first, so removing them does not disturb the enumeration.
                    If itemlv.ImageKey = "" Then
                        listAttuali.Items.Remove(itemlv)
                    End If
                Next

                lbltotscommaperte.Text = String.Format(My.Resources.RisorseBT.Scommesse_Elencate, listAttuali.Items.Count.ToString)
                If ModoSIMULAZIONE Then lbltotscommaperte.Text &= " | " & My.Resources.RisorseBT.Disclaimer_Orrdini_Simul
                ' Cancel-all is enabled only if some remaining row's Tag matches the bet id of an
                ' order flagged incorso.
                BtnCancTutte.Enabled = listAttuali.Items.Cast(Of ListViewItem)().Any(Function(r) DatiOrdiniAperti.Exists(Function(d) d.incorso AndAlso d.betId = CStr(r.Tag)))

            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
