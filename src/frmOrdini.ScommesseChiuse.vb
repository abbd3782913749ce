' Loads the user's closed bets into the listchiuse list view and shows a bet count and a profit
' total. The bets come either from the in-memory simulated orders or from paged listClearedOrders
' JSON-RPC calls to the Betfair exchange. The chosen date option is turned once into a
' settledDateRange fragment, and both live request loops reuse it. Each listed row also adds its
' settled date and profit to listachiusegrafico, which enables the chart button. In live mode, a
' second paged request grouped by market sums profit minus commission into the total; in
' simulation, that sum is taken over SIMULclearedOrders. The ricercaincorso flag and the disabled
' toolbar block a second load while awaits are pending, and both the normal path and the Catch
' path release them.
Partial Public Class frmOrdini
    Inherits Form

    ''' <summary>
    ''' This is an Async Sub, so callers cannot await it; completion shows only through the UI state
    ''' restored at the end. The whole body sits in Try so that exceptions do not escape to the
    ''' synchronization context.
    ''' </summary>
    Public Async Sub LeggiScommesseChiuse()
        ' Returns at once while an earlier call is still running. The flag is set below before the
        ' first Await, so a click during a pending request cannot start a second pass that clears
        ' and refills the same list.
        If ricercaincorso Then Exit Sub

        Try

            ' Set only when a custom range ends before it starts. The whole load block is then
            ' skipped and the list keeps its previous rows; in simulation it is never set.
            Dim g_redo_ricerca_ordini_chiusi As Boolean
            ' Record offset sent as fromRecord. Each live page moves it on by 1000, and it is
            ' reset to zero before the grouped-by-market loop reuses it.
            Dim conteggio_scommesse_lette_totali As Long
            Dim dateRangeQs As String
            ' Counts the rows added to the list; it is also the divisor for the per-bet average in
            ' the profit label.
            Dim scommesse_read As Integer
            ' Earliest placed date seen, in local time. It starts at Now so any listed bet lowers
            ' it, and the count label shows it when no fixed range is selected.
            Dim dataMinChiuse As Date
            Dim FontProfit As Font

            Dim rispostaScommesseChiuse As String
            ' Running total of profit minus commission. It starts at zero and is filled only once
            ' the list has rows, by the simulated sum or by the grouped-market loop.
            Dim valorerendimento As Decimal

            scommesse_read = 0

            ' Bold variant of the list font, applied only to the outcome and profit columns.
            FontProfit = New Font(listchiuse.Font, FontStyle.Bold)

            ' Both are set before any await so that re-entry is blocked and the filters cannot
            ' change mid-load; every exit path below resets them.
            ricercaincorso = True
            ToolStrip1.Enabled = False

            lblNumTotScommesse.Text = My.Resources.RisorseBT.Loading_Dati_Scommesse
            lblRendValore.Text = ""

            ' The animated gear matches the dark or light theme and signals loading; the static
            ' gear replaces it at the end or in the Catch.
            If GLOB_ISTEMASCURO Then
                BtnAggiornaChiuse.Image = My.Resources.RisorseBT._24_gear_ani_white
            Else
                BtnAggiornaChiuse.Image = My.Resources.RisorseBT._24_gear_ani_black
            End If

            ' Date filters apply only to live requests. Simulation lists whatever
            ' SIMULclearedOrders holds, so dateRangeQs is never built there.
            If Not ModoSIMULAZIONE Then

                Dim dataFine As Date
                Dim dtTempoDa As Date
                Dim dtTempoA As Date

                If rbOggi.Checked Then
                    ' Local midnight of today converted to UTC, so the range covers the local
                    ' calendar day. For example, in UTC+2 it runs from 22:00:00 UTC on the
                    ' previous date to 21:59:59.999 UTC.
                    dataFine = DateSerial(Now.Year, Now.Month, Now.Day).ToUniversalTime
                    dtTempoDa = dataFine

                    dataFine = dataFine.AddHours(23)
                    dataFine = dataFine.AddMinutes(59)
                    dataFine = dataFine.AddSeconds(59)
                    dtTempoA = dataFine.AddMilliseconds(999)

                    ' The fragment begins with its own comma because it is appended straight after
                    ' the fromRecord number in the request body; its bounds are formatted by
                    ' daDataAStringa.
                    dateRangeQs = ", ""settledDateRange"" : {""from"":""" + daDataAStringa(dtTempoDa) + """,""to"":""" + daDataAStringa(dtTempoA) + """}"

                ElseIf rbIeri.Checked Then
                    dataFine = DateSerial(Now.Year, Now.Month, Now.Day).ToUniversalTime
                    ' Goes one day back from today's converted midnight, then adds the same
                    ' 23:59:59.999 ending, which gives the whole previous local day.
                    dtTempoDa = dataFine.AddDays(-1)

                    dataFine = dtTempoDa.AddHours(23)
                    dataFine = dataFine.AddMinutes(59)
                    dataFine = dataFine.AddSeconds(59)
                    dtTempoA = dataFine.AddMilliseconds(999)

                    dateRangeQs = ", ""settledDateRange"" : {""from"":""" + daDataAStringa(dtTempoDa) + """,""to"":""" + daDataAStringa(dtTempoA) + """}"

                ElseIf rblast7days.Checked Then

                    ' Six days back plus today makes seven calendar days. The end is the current
                    ' moment rather than the end of the day.
                    dtTempoDa = DateSerial(Now.Year, Now.Month, Now.Day).AddDays(-6).ToUniversalTime
                    dtTempoA = Now

                    dateRangeQs = ", ""settledDateRange"" : {""from"":""" + daDataAStringa(dtTempoDa) + """,""to"":""" + daDataAStringa(dtTempoA) + """}"

                ElseIf rbDateRange.Checked Then

                    With DateTimePicker1.Value
                        ' Only the date part of each picker is kept. The end date is then pushed
                        ' to 23:59:59.999, so the last selected day is included in full.
                        dtTempoDa = DateSerial(.Year, .Month, .Day).ToUniversalTime
                    End With

                    With DateTimePicker2.Value
                        dtTempoA = DateSerial(.Year, .Month, .Day).ToUniversalTime
                    End With

                    dataFine = dtTempoA
                    dtTempoA = dataFine.AddHours(23)
                    dtTempoA = dtTempoA.AddMinutes(59)
                    dtTempoA = dtTempoA.AddSeconds(59)
                    dtTempoA = dtTempoA.AddMilliseconds(999)

                    ' Example: from the 10th to the 9th gives an end of the 9th at 23:59:59.999,
                    ' which is earlier than the 10th at 00:00, so the flag is raised and the load
                    ' block below is skipped.
                    If dtTempoA < dtTempoDa Then
                        g_redo_ricerca_ordini_chiusi = True
                    End If

                    dateRangeQs = ", ""settledDateRange"" : {""from"":""" + daDataAStringa(dtTempoDa) + """,""to"":""" + daDataAStringa(dtTempoA) + """}"
                Else
                    ' No option checked: in VB, Nothing concatenates as an empty string, so the
                    ' request body carries no date filter.
                    dateRangeQs = Nothing
                End If

            End If

            ' Runs the load unless a reversed custom range was found; in simulation it always
            ' runs.
            If Not g_redo_ricerca_ordini_chiusi Or ModoSIMULAZIONE Then

                conteggio_scommesse_lette_totali = 0

                dataMinChiuse = Now

                ' The list is cleared before BeginUpdate. EndUpdate is called after both loops, or
                ' in the Catch, so painting resumes even after a failure.
                listchiuse.Items.Clear()
                listchiuse.BeginUpdate()

                ' New chart data for each load; every row added below contributes its settled date
                ' and profit.
                listachiusegrafico = New System.Collections.Generic.List(Of cldatipergraficochiuse)

                idRicercaChiuse = staccaID()

                If ModoSIMULAZIONE Then

                    ' The sport filter comes from toolbar buttons whose Name starts with SPORT;
                    ' each checked button contributes its Tag as an event type id.
                    Dim listasport As List(Of String) = New List(Of String)

                    For Each sTSB As ToolStripButton In ToolStrip1.Items.OfType(Of ToolStripButton)()
                        If (sTSB.Name.StartsWith("SPORT")) Then
                            If sTSB.Checked Then
                                listasport.Add(sTSB.Tag)
                            End If
                        End If
                    Next

                    With Me
                        ' Keeps the simulated orders whose eventTypeId is among the checked
                        ' sports. With no sport checked, no rows appear.
                        Dim clOL = SIMULclearedOrders.FindAll(Function(c) listasport.Contains(c.eventTypeId))

                        ' Rows are added newest settled first.
                        For Each scch In (From c As ModApiBetfair.ClearedOrderSummary In clOL Order By c.settledDate Descending)

                            ' An empty strategy Tag means every strategy; otherwise only orders
                            ' whose customerStrategyRef equals the selected strategy are listed.
                            If Me.TSDD_Strat.Tag = "" OrElse (scch.customerStrategyRef = Me.TSDD_Strat.Tag) Then

                                scommesse_read += 1

                                ' The item text is empty, so column zero shows only the sport
                                ' icon, and the Tag keeps the bet id.
                                Dim rowLI = .listchiuse.Items.Add("")
                                rowLI.ImageKey = getImageKeyBySportID(scch.eventTypeId)
                                rowLI.Tag = scch.betId
                                ' Turned off so that the per-column colors and fonts set below
                                ' take effect.
                                rowLI.UseItemStyleForSubItems = False

                                ' Column order matters. Subitem 0 is the item itself, so the bet
                                ' id lands at 1 and the outcome and profit at 13 and 14, the
                                ' indexes used for coloring further down.
                                With rowLI.SubItems

                                    .Add(scch.betId)
                                    .Add(getDescrBreveTipoScommessa(scch.orderType))
                                    .Add(scch.placedDate.ToLocalTime.ToString("G", BTDATEFORMAT))

                                    ' Compares in local time so the date in the label matches what
                                    ' the grid shows.
                                    If (scch.placedDate.ToLocalTime < dataMinChiuse) Then
                                        Dim t As Date = scch.placedDate
                                        dataMinChiuse = t.ToLocalTime
                                    End If

                                    .Add(scch.itemDescription.eventDesc)
                                    .Add(scch.itemDescription.marketDesc)
                                    .Add(scch.itemDescription.runnerDesc)
                                    ' IIf evaluates both resource strings but returns the one
                                    ' matching the side.
                                    .Add(IIf(scch.side = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA))
                                    .Add(getDescrPersistenza(scch.persistenceType))
                                    .Add(scch.priceRequested.ToString("#0.##", BTNUMBERFORMAT))
                                    .Add(scch.sizeSettled.ToString("C2", BTNUMBERFORMAT))
                                    .Add((scch.priceMatched.ToString("#0.##", BTNUMBERFORMAT) & IIf(scch.priceReduced, " (Red)", "")))

                                    ' The settled list shows the last matched date; the voided
                                    ' list puts a fixed marker in the same column so the later
                                    ' indexes stay aligned.
                                    If rbSettled.Checked Then
                                        .Add(scch.lastMatchedDate.ToLocalTime.ToString("G", BTDATEFORMAT))
                                    Else
                                        .Add("(VOIDED)")
                                    End If

                                    ' WON and LOST map to localized text; any other outcome string
                                    ' is shown exactly as received.
                                    Select Case scch.betOutcome
                                        Case "WON"
                                            .Add(My.Resources.RisorseBT.VINCENTE)
                                        Case "LOST"
                                            .Add(My.Resources.RisorseBT.PERDENTE)
                                        Case Else
                                            .Add(scch.betOutcome)
                                    End Select

                                    .Add(scch.profit.ToString("C2", BTNUMBERFORMAT))
                                    .Add(scch.settledDate.ToLocalTime.ToString("G", BTDATEFORMAT))

                                    .Add(scch.customerOrderRef)

                                    'Creo l'elemento x il grafico
                                    listachiusegrafico.Add(New cldatipergraficochiuse With {.data = scch.settledDate _
                                                                                            , .pl = scch.profit})

                                    'RISOLVI NOME STRATEGIA
                                    If scch.customerStrategyRef.Length > 0 Then

                                        'SE CHIAMATA ALL''INTERNO DELLA COMBO STRATEGIE, STO FACENDO LA RICERCA PER LA
                                        'STRATEGIA CORRENTE DELLA COMBO, QUINDI NON FACCIO NESSUNA LETTURA, POSSO RIEMPIRE
                                        'CON IL NOME DELLA STRATEGIA CORRENTE
                                        If (scch.customerStrategyRef = Me.TSDD_Strat.Tag) Then
                                            .Add(Me.TSDD_Strat.Text)
                                        Else
                                            Dim strat = getStrategyNameByID(scch.customerStrategyRef)
                                            If strat.Length > 0 Then
                                                .Add(strat)
                                            Else
                                                .Add(scch.customerStrategyRef)
                                            End If
                                        End If

                                    Else
                                        .Add("")
                                    End If

                                    ' The outcome and profit columns take their color from the
                                    ' sign of the profit. The theme loop below skips these two so
                                    ' it does not overwrite that color.
                                    rowLI.SubItems(13).ForeColor = getColorFromDecimal(scch.profit, False)
                                    rowLI.SubItems(14).ForeColor = getColorFromDecimal(scch.profit, False)
                                    'Setto il valore originale non formattato, che mi serve per il calcolo
                                    'del profitto
                                    rowLI.SubItems(14).Tag = scch.profit

                                    rowLI.SubItems(13).Font = FontProfit
                                    rowLI.SubItems(14).Font = FontProfit

                                    ' Every subitem added so far gets the theme background; the
                                    ' loop runs before the final column is added.
                                    For Each itm As ListViewItem.ListViewSubItem In rowLI.SubItems


                                        itm.BackColor = temaSelezionato.listvwSfondo

                                        If Not (itm Is rowLI.SubItems(13)) And Not (itm Is rowLI.SubItems(14)) Then
                                            itm.ForeColor = temaSelezionato.listviewTesto
                                        End If

                                    Next

                                    ' Final column: whether the price was reduced, as localized
                                    ' yes or no.
                                    .Add(IIf(scch.priceReduced, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO))

                                End With

                            End If


                        Next

                    End With

                Else

                    ' Live mode reads in pages, advancing fromRecord by 1000 per call until the
                    ' exchange reports that no more are available.
                    rispostaScommesseChiuse = ""

                    Do

                        Dim ptID As String = ""

                        ' The selected strategy becomes a customerStrategyRefs filter in the
                        ' request.
                        If Me.TSDD_Strat.Tag.Length > 0 Then
                            ptID = ", ""customerStrategyRefs"":[""" & Me.TSDD_Strat.Tag & """]"
                        End If

                        ' The body is built as a JSON-RPC string. betStatus follows the
                        ' Settled/Voided choice, and the optional fragments add dates, sports,
                        ' locale, strategy and market grouping; each optional part carries its own
                        ' leading comma.
                        rispostaScommesseChiuse = Await PostHttpClientRequest _
                            ("{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listClearedOrders"", ""params"": {""betStatus"": """ _
                             & IIf(rbSettled.Checked, "SETTLED", "VOIDED") _
                             & """, ""includeItemDescription"":""true"", ""fromRecord"":" _
                             & conteggio_scommesse_lette_totali.ToString _
                             & dateRangeQs _
                             & getFiltroSport() _
                             & ", ""locale"" : """ & BTOptions.Generale.language & """" _
                             & ptID _
                             & IIf(chkGroupByMarket.Checked, ",""groupBy"": ""MARKET""", "") _
                             & "} ,""id"": 1}")

                        ' An empty reply skips parsing. The offset still advances, and then the
                        ' loop condition ends the loop.
                        If rispostaScommesseChiuse.Length > 0 Then

                            Dim rootScc As ModApiBetfair.listClearedOrders_Root
                            rootScc = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ModApiBetfair.listClearedOrders_Root)(rispostaScommesseChiuse)

                            ' A reply that does not parse into a result ends paging; the rows
                            ' already read stay in the list.
                            If rootScc Is Nothing OrElse rootScc.result Is Nothing Then Exit Do

                            With Me

                                'qui ho tutte le scommesse per cui l''exchange ha dichiarato il risultato

                                For Each scch In rootScc.result.clearedOrders

                                    scommesse_read += 1

                                    Dim rowLI = .listchiuse.Items.Add("")
                                    rowLI.ImageKey = getImageKeyBySportID(scch.eventTypeId)
                                    rowLI.Tag = scch.betId
                                    rowLI.UseItemStyleForSubItems = False


                                    With rowLI.SubItems

                                        ' A grouped row has no single bet, so the bet id and the
                                        ' runner-level columns are blanks; this keeps the outcome
                                        ' and profit at indexes 13 and 14.
                                        If chkGroupByMarket.Checked Then
                                            .Add("")
                                        Else
                                            .Add(scch.betId)
                                        End If

                                        .Add(getDescrBreveTipoScommessa(scch.orderType))
                                        .Add(scch.placedDate.ToLocalTime.ToString("G", BTDATEFORMAT))

                                        ' Same earliest-date tracking as in simulation, used by
                                        ' the label when no fixed range is selected.
                                        If (scch.placedDate.ToLocalTime < dataMinChiuse) Then
                                            Dim t As Date = scch.placedDate
                                            dataMinChiuse = t.ToLocalTime
                                        End If

                                        .Add(scch.itemDescription.eventDesc)
                                        .Add(scch.itemDescription.marketDesc)
                                        If chkGroupByMarket.Checked Then
                                            .Add("")
                                            .Add("")
                                            .Add("")
                                            .Add("")
                                            .Add("")
                                            .Add("")
                                        Else
                                            .Add(scch.itemDescription.runnerDesc)
                                            .Add(IIf(scch.side = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA))
                                            .Add(getDescrPersistenza(scch.persistenceType))
                                            .Add(CStr(scch.priceRequested))
                                            .Add(scch.sizeSettled.ToString("C2", BTNUMBERFORMAT))
                                            .Add((scch.priceMatched.ToString() & IIf(scch.priceReduced, " (Red)", "")))
                                        End If

                                        If rbSettled.Checked Then
                                            .Add(scch.lastMatchedDate.ToLocalTime.ToString("G", BTDATEFORMAT))
                                        Else
                                            .Add("(VOIDED)")
                                        End If

                                        Select Case scch.betOutcome
                                            Case "WON"
                                                .Add(My.Resources.RisorseBT.VINCENTE)
                                            Case "LOST"
                                                .Add(My.Resources.RisorseBT.PERDENTE)
                                            Case Else
                                                .Add(scch.betOutcome)
                                        End Select

                                        .Add(scch.profit.ToString("C2", BTNUMBERFORMAT))
                                        .Add(scch.settledDate.ToLocalTime.ToString("G", BTDATEFORMAT))

                                        .Add(scch.customerOrderRef)
                                        'Creo l'elemento x il grafico
                                        listachiusegrafico.Add(New cldatipergraficochiuse With {.data = scch.settledDate _
                                                                                                , .pl = scch.profit})

                                        'RISOLVI NOME STRATEGIA
                                        If Not scch.customerStrategyRef Is Nothing AndAlso scch.customerStrategyRef.Length > 0 Then

                                            'SE CHIAMATA ALL''INTERNO DELLA COMBO STRATEGIE, STO FACENDO LA RICERCA PER LA
                                            'STRATEGIA CORRENTE DELLA COMBO, QUINDI NON FACCIO NESSUNA LETTURA, POSSO RIEMPIRE
                                            'CON IL NOME DELLA STRATEGIA CORRENTE
                                            If (scch.customerStrategyRef = Me.TSDD_Strat.Tag) Then
                                                .Add(Me.TSDD_Strat.Text)
                                            Else
                                                Dim strat = getStrategyNameByID(scch.customerStrategyRef)
                                                ' Falls back to the raw strategy reference when
                                                ' getStrategyNameByID returns an empty name.
                                                If strat.Length > 0 Then
                                                    .Add(strat)
                                                Else
                                                    .Add(scch.customerStrategyRef)
                                                End If
                                            End If

                                        Else
                                            .Add("")
                                        End If

                                        ' Same sign-based coloring as in simulation; 13 is the
                                        ' outcome and 14 is the profit.
                                        rowLI.SubItems(13).ForeColor = getColorFromDecimal(scch.profit, False)
                                        rowLI.SubItems(14).ForeColor = getColorFromDecimal(scch.profit, False)


                                        rowLI.SubItems(13).Font = FontProfit
                                        rowLI.SubItems(14).Font = FontProfit

                                        For Each itm As ListViewItem.ListViewSubItem In rowLI.SubItems


                                            itm.BackColor = temaSelezionato.listvwSfondo

                                            If Not (itm Is rowLI.SubItems(13)) And Not (itm Is rowLI.SubItems(14)) Then
                                                itm.ForeColor = temaSelezionato.listviewTesto
                                            End If

                                        Next

                                        ' The price-reduced column is blank when grouping by
                                        ' market, matching the other blanked runner columns.
                                        If chkGroupByMarket.Checked Then
                                            .Add("")
                                        Else
                                            .Add(IIf(scch.priceReduced, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO))
                                        End If

                                    End With


                                Next

                            End With 'fine with form read 

                            'QUI CI DEVO TORNARE PER ANDARE AVANTI NELLE SCOMMESSE PASSATE
                            'devo verificare se sono state lette TUTTE le scommesse per il gg di interesse, se sono state
                            'lette -> nel caso in cui moreavailable sia false oppure per il ciclo di lettura prevista a 1000 sono stati finiti
                            'i records, effettuo una nuova chiamata per leggere i 1000 successivi per lo stesso giorno
                            If Not rootScc.result.moreAvailable Then Exit Do

                        End If

                        'Aggiorno il numero di record già letti -> sarà il nuovo offset per la prossima read
                        conteggio_scommesse_lette_totali += 1000

                        'delay x fare sì che non si superi il limite consentito dall'exchange
                        Await Task.Delay(200)

                    Loop While rispostaScommesseChiuse.Length > 0

                End If 'fine simulaz / no

                'GROUP BY MARKET 
                If listchiuse.Items.Count > 0 Then

                    ' The total is summed over every simulated order, not only the rows just
                    ' listed. Each order adds its profit minus its commission.
                    If ModoSIMULAZIONE Then

                        'Bisogna aggiornare il valore totale
                        For Each scch In (From c As ModApiBetfair.ClearedOrderSummary In SIMULclearedOrders Order By c.marketId Descending)
                            ' The sum passes through Double and goes back into the Decimal on
                            ' assignment. For example, a profit of 12.50 with a commission of 0.63
                            ' adds 11.87.
                            Dim n1 = Convert.ToDouble(valorerendimento)
                            Dim n2 = scch.profit
                            Dim n3 = scch.commission
                            Dim n4 = n2 - n3
                            Dim n5 = n1 + n4
                            valorerendimento = n5
                        Next

                    Else

                        'Reinimposto il valore per la paginazione del grouped market
                        conteggio_scommesse_lette_totali = 0

                        ' A second paged query, always SETTLED and grouped by market, used only to
                        ' total profit minus commission; the rows come from the first loop.
                        Dim rispostaScommesseChiuseGM As String = ""

                        Do

                            Dim ptID As String = ""

                            If Me.TSDD_Strat.Tag.Length > 0 Then
                                ptID = ", ""customerStrategyRefs"":[""" & Me.TSDD_Strat.Tag & """]"
                            End If

                            rispostaScommesseChiuseGM = Await PostHttpClientRequest _
                                ("{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listClearedOrders"", ""params"": {""betStatus"": " _
                                 & """SETTLED""" _
                                 & ", ""includeItemDescription"":""true"", ""groupBy"": ""MARKET"" , ""fromRecord"":" _
                                 & conteggio_scommesse_lette_totali.ToString _
                                 & dateRangeQs _
                                 & getFiltroSport() _
                                 & ", ""locale"" : """ & BTOptions.Generale.language & """" _
                                 & ptID _
                                 & "} ,""id"": 1}")

                            ' Unlike the first loop, an empty reply leaves the offset unchanged,
                            ' and the loop condition ends paging.
                            If rispostaScommesseChiuseGM.Length > 0 Then

                                Dim rootScc As ModApiBetfair.listClearedOrders_Root
                                rootScc = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ModApiBetfair.listClearedOrders_Root)(rispostaScommesseChiuseGM)

                                If rootScc Is Nothing OrElse rootScc.result Is Nothing Then Exit Do

                                With Me

                                    For Each scch In rootScc.result.clearedOrders

                                        ' Same profit-minus-commission accumulation as in
                                        ' simulation, applied to each market summary on the page.
                                        Dim n1 = Convert.ToDouble(valorerendimento)
                                        Dim n2 = scch.profit
                                        Dim n3 = scch.commission
                                        Dim n4 = n2 - n3
                                        Dim n5 = n1 + n4
                                        valorerendimento = n5

                                    Next

                                End With 'fine with form read 

                                'QUI CI DEVO TORNARE PER ANDARE AVANTI NELLE SCOMMESSE PASSATE
                                'devo verificare se sono state lette TUTTE le scommesse per il gg di interesse, se sono state
                                'lette -> nel caso in cui moreavailable sia false oppure per il ciclo di lettura prevista a 1000 sono stati finiti
                                'i records, effettuo una nuova chiamata per leggere i 1000 successivi per lo stesso giorno
                                If Not rootScc.result.moreAvailable Then Exit Do

                                'Aggiorno il numero di record già letti -> sarà il nuovo offset per la prossima read
                                conteggio_scommesse_lette_totali += 1000

                                'delay x fare sì che non si superi il limite consentito dall'exchange
                                Await Task.Delay(200)

                            End If

                        Loop While rispostaScommesseChiuseGM.Length > 0

                    End If 'Fine Simulazione

                End If

                ' Pairs with the BeginUpdate above so the list repaints once with all its rows.
                listchiuse.EndUpdate()

                lblNumTotScommesse.Text = My.Resources.RisorseBT.Scommesse_Totali & ": " & scommesse_read.ToString

                If Not ModoSIMULAZIONE Then

                    ' The suffix names the period. The Else branch covers the last-seven-days
                    ' option or no option, and it shows the earliest placed date instead.
                    If rbOggi.Checked Then
                        lblNumTotScommesse.Text &= " " & My.Resources.RisorseBT.oggi
                    ElseIf rbIeri.Checked Then
                        lblNumTotScommesse.Text &= " " & My.Resources.RisorseBT.ieri
                    ElseIf rbDateRange.Checked Then
                        lblNumTotScommesse.Text &= " " & My.Resources.RisorseBT.Dal_data & " " & DateTimePicker1.Value.ToShortDateString & " " & My.Resources.RisorseBT.Al_data & " " & DateTimePicker2.Value.ToShortDateString
                    Else
                        ' With no rows, this is still the time the load started.
                        lblNumTotScommesse.Text &= " " & My.Resources.RisorseBT.Dal_data & " " & dataMinChiuse.ToShortDateString()
                    End If

                End If

                ' The per-bet average appears only when rows exist and market grouping is off. For
                ' example, a total of 30.00 over 4 bets shows 30.00 | 7.50 followed by the per-bet
                ' abbreviation.
                If scommesse_read > 0 Then
                    If chkGroupByMarket.Checked Then
                        lblRendValore.Text = valorerendimento.ToString("C2", BTNUMBERFORMAT)
                    Else
                        lblRendValore.Text = valorerendimento.ToString("C2", BTNUMBERFORMAT) & " | " & (valorerendimento / scommesse_read).ToString("C2", BTNUMBERFORMAT) & My.Resources.RisorseBT.A_Scommessa_Abbr
                    End If
                Else
                    lblRendValore.Text = valorerendimento.ToString("C2", BTNUMBERFORMAT)
                End If

                ' The label color follows the sign of the total, the same way the profit cells are
                ' colored.
                lblRendValore.ForeColor = getColorFromDecimal(valorerendimento, False)

            End If

            ' Restores the static gear and the toolbar on the normal path, including when the load
            ' block was skipped.
            BtnAggiornaChiuse.Image = My.Resources.RisorseBT._24_gear
            ToolStrip1.Enabled = True

            ricercaincorso = False

            ' The Nothing check covers a call where the load block was skipped before any chart
            ' list had been created.
            BtnGrafico.Enabled = Not (listachiusegrafico Is Nothing) AndAlso listachiusegrafico.Count > 0

        Catch ex As Exception
            ' Mirrors the normal exit so that the toolbar and the guard flag are released and
            ' later loads can start.
            BtnAggiornaChiuse.Image = My.Resources.RisorseBT._24_gear
            ToolStrip1.Enabled = True
            ricercaincorso = False

            ' Rows already added stay in the list, and the count label shows the error instead of
            ' the totals.
            listchiuse.EndUpdate()
            ' The exception message replaces the count text, and LogError receives the current
            ' method for context.
            lblNumTotScommesse.Text = ex.Message
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())

        End Try

    End Sub


End Class
