' Fills the markets list view of the events form from a list of Betfair market catalogues, then
' enriches each row with live market-book data. The single method first decides between a full
' rebuild and an in-place update. It then creates or reuses one row per market, tagged with its
' market id, and for sport id "1" feeds the over/under columns and the correct-score radar. Next
' it requests market books in batches and writes status, order counts, profit/loss, best prices
' and book percentages into the optional columns. Calls are serialised through the
' m_scrivendomercati flag, which every exit path clears.
#Region "Imports"

Imports System.ComponentModel
Imports System.Diagnostics.Process
Imports MailKit
Imports Microsoft

#End Region 'Imports

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

#Region "Subs"

    ''' <summary>
    ''' Rebuilds or refreshes lvMercati: aggiornamento asks for an update of existing rows,
    ''' catalogomercati supplies the markets (Nothing or empty ends early after resetting labels),
    ''' and idevento is kept as the current event of the markets tab. As an Async Sub it returns to
    ''' its caller at the first Await, so callers cannot wait for it and overlapping runs are held
    ''' back only by m_scrivendomercati.
    ''' </summary>
    Private Async Sub SR_ScriviListaCatalogoMercati(aggiornamento As Boolean, catalogomercati As List(Of MarketCatalogue), idevento As String)
        ' mercati di uno stesso evento (es.: Partita di calcio: 1X2 e Over/Under e ecc..)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Remembers the correct-score catalogue met during the row loop so its book can later
            ' go to SR_AggiornaRadarRes; it stays Nothing on updates, because it is only assigned
            ' on a full rebuild in normal search with sport "1".
            Dim catalogomercatosingolo1 As MarketCatalogue = Nothing

            Const TIMER_EVENTI_MKTINFO_CATALOGO As Integer = 100 'msec
            ' Polls every 100 ms until a previous run clears the flag, which is set right after;
            ' each run must therefore clear it on every exit, including the early Exit Sub paths
            ' and the Catch, or later calls would wait forever.
            While Me.m_scrivendomercati ' se sto aspettando mando un evento asincrono e aspetto la fine
                Await Task.Delay(TIMER_EVENTI_MKTINFO_CATALOGO)
            End While
            Me.m_scrivendomercati = True

            ' Holds the market id of the single selected row so that row can be selected again
            ' after the rows change.
            Dim selectedMkt As String
            Dim nomeCompetizione As String = ""
            Dim valoresessione As Decimal = 0
            ' Collects the ids of every listed market; the market-book loop below drains it batch
            ' by batch.
            Dim idMercati As List(Of String) = New List(Of String) ' per suddividere le chiamate
            ' Suspends repainting until the matching EndUpdate; each exit path calls EndUpdate so
            ' the list does not stay frozen.
            Me.lvMercati.BeginUpdate()

            ' An update needs existing rows to refresh, so an empty list falls back to a full
            ' rebuild.
            If aggiornamento And Me.lvMercati.Items.Count = 0 Then
                aggiornamento = False
            End If

            If Not (catalogomercati Is Nothing) Then
                If Not (catalogomercati.Count() = 0) Then

                    ' lvOverUnder.Tag holds the event id stored by the previous normal-mode run
                    ' for sport "1"; when the new catalogues belong to another event the rows are
                    ' rebuilt, except in modotodays mode.
                    If catalogomercati.Item(0).event.id <> Me.lvOverUnder.Tag Then
                        If Not Me.modotodays Then
                            aggiornamento = False
                        End If
                    End If

                End If
            End If

            If Not aggiornamento Then
                ' A full rebuild drops every row and switches off automatic sorting, so rows keep
                ' insertion order until the explicit sort near the end.
                Me.lvMercati.Items.Clear()
                Me.lvMercati.Sorting = SortOrder.None
            End If

            ' salvo il selected market id
            If Me.lvMercati.SelectedItems.Count = 1 Then
                selectedMkt = Me.lvMercati.SelectedItems(0).Tag
            Else
                selectedMkt = ""
            End If

            nomeCompetizione = ""
            ' Groups are recreated on each call; only markets of event types 4339 and 7 are put
            ' back into groups further down.
            Me.lvMercati.Groups.Clear()

            If Not aggiornamento Then ' creazione iniziale del listview
                ' Runs before the loop so the over/under columns exist when the loop writes their
                ' Tag values.
                Me.OVERUNDER_Crea() ' cerco header mercati per List OverUnder
            End If

            If Me.m_modoricerca = modoRicerca.filtro Then
                ' In filter mode the competition label shows the chosen predefined filter name
                ' through a resource format string.
                Me.lblcompetizione.Text = String.Format(My.Resources.RisorseBT.Processor_Nome_Filtro, Me.CmbFiltriPredefiniti.Text)
            End If

            Dim newListVI As ListViewItem

            If Not (catalogomercati Is Nothing) Then

                For Each myMarketCatalogue In catalogomercati

                    Dim itemtoAdd As ListViewItem.ListViewSubItemCollection

                    newListVI = Nothing

                    ' Over/under catalogues are recorded only on a full rebuild in normal search
                    ' with sport "1". Each type suffix X5 maps to column X+1 of lvOverUnder, so
                    ' OVER_UNDER_25 goes to column 3, and the column Tag keeps that market id.
                    If Me.m_idsport = "1" And Not aggiornamento And Me.m_modoricerca = modoRicerca.normale Then
                        If myMarketCatalogue.description.marketType = "OVER_UNDER_05" Then
                            Me.lvOverUnder.Columns(1).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "OVER_UNDER_15" Then
                            Me.lvOverUnder.Columns(2).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "OVER_UNDER_25" Then
                            Me.lvOverUnder.Columns(3).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "OVER_UNDER_35" Then
                            Me.lvOverUnder.Columns(4).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "OVER_UNDER_45" Then
                            Me.lvOverUnder.Columns(5).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "OVER_UNDER_55" Then
                            Me.lvOverUnder.Columns(6).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "OVER_UNDER_65" Then
                            Me.lvOverUnder.Columns(7).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "OVER_UNDER_75" Then
                            Me.lvOverUnder.Columns(8).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "OVER_UNDER_85" Then
                            Me.lvOverUnder.Columns(9).Tag = myMarketCatalogue.marketId
                        ElseIf myMarketCatalogue.description.marketType = "CORRECT_SCORE" Or myMarketCatalogue.description.marketType = "CORRECT_SCORE_IT" Then
                            catalogomercatosingolo1 = myMarketCatalogue
                        End If
                    End If

                    Dim m2match As Boolean = False
                    ' When simulating with the chkMieScommesse box checked, a market is listed
                    ' only if its simulated record counts at least one unmatched, partly matched
                    ' or fully matched bet on its first runner, and markets without a record are
                    ' hidden; in every other case all markets are listed.
                    If ModoSIMULAZIONE And Me.chkMieScommesse.Checked Then
                        Dim btm1 As clsBTMercato
                        btm1 = BTListaMercati.Find(Function(m1) m1.idMercato = myMarketCatalogue.marketId)
                        If Not (btm1 Is Nothing) Then
                            m2match = (btm1.BTRunner(0).NroScNonAbbinate + btm1.BTRunner(0).NroScAbbinateParzialmente + btm1.BTRunner(0).NroScAbbinateTotalmente) > 0
                        Else
                            m2match = False
                        End If
                    Else
                        m2match = True
                    End If
                    If m2match Then

                        Dim flagMktDaCrear As Boolean = False
                        ' On update the row is looked up by market id, which is the item Tag. A
                        ' market not yet shown gets a new row, while an existing row keeps its
                        ' static columns and only the live columns below are refreshed.
                        If aggiornamento Then
                            newListVI = GetLVItembyTag(Me.lvMercati, myMarketCatalogue.marketId)
                            If newListVI Is Nothing Then
                                flagMktDaCrear = True
                            End If
                        Else
                            flagMktDaCrear = True
                        End If

                        If flagMktDaCrear Then
                            ' Columns 0 to 2 are always created: the ">" marker, the status
                            ' placeholder "..." (overwritten from the market book) and the market
                            ' name.
                            newListVI = Me.lvMercati.Items.Add(">") ' 0
                            newListVI.UseItemStyleForSubItems = False
                            newListVI.Tag = myMarketCatalogue.marketId

                            itemtoAdd = newListVI.SubItems

                            itemtoAdd.Add("...") ' segno
                            ' The status sub-item Tag carries the event name, and column 0's Tag
                            ' below carries "marketType,eventId", for example "OVER_UNDER_25,123".
                            newListVI.SubItems(1).Tag = myMarketCatalogue.event.name ' nome evento

                            ' per GH e HR il nome del mercato basta da solo
                            If (myMarketCatalogue.eventType.Id = "4339") Or (myMarketCatalogue.eventType.Id = "7") Then
                                itemtoAdd.Add(myMarketCatalogue.marketName)
                            Else
                                ' Names starting with "game " in any letter case are prefixed with
                                ' the event name, so market "Game 2" of event "A v B" shows as "A
                                ' v B | Game 2".
                                If myMarketCatalogue.marketName.ToLower.StartsWith("game ") Then
                                    itemtoAdd.Add(String.Concat(myMarketCatalogue.event.name, " | ", myMarketCatalogue.marketName))
                                Else
                                    itemtoAdd.Add(myMarketCatalogue.marketName)
                                End If

                            End If

                            newListVI.SubItems(0).Tag = myMarketCatalogue.description.marketType & "," & myMarketCatalogue.event.id

                            ' coloro il mercato in base al tipo di mercato
                            Dim c As Color = Color.Empty
                            ' The market type's configured colour is found by a linear scan; an
                            ' unknown type leaves Color.Empty.
                            For Each kvp As KeyValuePair(Of String, Color) In BTOptions.Colori.coloriTipiMercato
                                If kvp.Key = myMarketCatalogue.description.marketType Then
                                    c = kvp.Value
                                    Exit For
                                End If
                            Next

                            ' A colour equal to one theme's list background is swapped for the
                            ' active theme's background, so a market configured with the other
                            ' theme's background is drawn like a plain row.
                            If c = temaScuro.listvwSfondo And temaSelezionato Is temaStandard Then
                                c = temaStandard.listvwSfondo
                                ' il mercato deve usare il colore del tema standard
                            ElseIf c = temaStandard.listvwSfondo And GLOB_ISTEMASCURO Then
                                c = temaScuro.listvwSfondo
                            End If

                            newListVI.SubItems(2).BackColor = c
                            ' IdealTextColor picks the foreground from the background so the
                            ' market name stays readable.
                            newListVI.SubItems(2).ForeColor = IdealTextColor(newListVI.SubItems(2).BackColor)

                            ' Optional columns are appended in a fixed order, each only when its
                            ' COLONNAMKT index is non-negative. The code below uses those indexes
                            ' as SubItems positions, so they must match this append order.
                            If Me.COLONNAMKTEVENTONOME >= 0 Then
                                itemtoAdd.Add("") ' EVENT_NAME
                            End If
                            If Me.COLONNAMKTINIZIO >= 0 Then
                                itemtoAdd.Add("") ' INIZIO
                            End If
                            If Me.COLONNAMKTRISULTATO >= 0 Then
                                itemtoAdd.Add("") ' RISULTATO
                            End If
                            If Me.COLONNAMKTTEMPOPARTITA >= 0 Then
                                itemtoAdd.Add("") ' TEMPO PARTITA
                            End If
                            If Me.COLONNAMKTINGIOCO >= 0 Then
                                itemtoAdd.Add("") ' INGIOCO
                            End If
                            If Me.COLONNAMKTBETTINGTYPE >= 0 Then
                                itemtoAdd.Add("") ' BETTING TYPE
                            End If
                            If Me.COLONNAMKTORDATT >= 0 Then
                                itemtoAdd.Add("") ' ORD ATT
                            End If
                            If Me.COLONNAMKTORDPART >= 0 Then
                                itemtoAdd.Add("") ' ORD PARZ
                            End If
                            If Me.COLONNAMKTORDESEG >= 0 Then
                                itemtoAdd.Add("") ' ORD EFF
                            End If
                            If Me.COLONNAMKTMAXMINPL >= 0 Then
                                itemtoAdd.Add("") ' MAXPL / MINPL
                            End If
                            If Me.COLONNAMKTMATCHED >= 0 Then
                                itemtoAdd.Add("") ' MATCHED
                            End If
                            If Me.COLONNAMKTLIQ >= 0 Then
                                itemtoAdd.Add("") ' LIQ
                            End If
                            If Me.COLONNAMKTNRORUNNERS >= 0 Then
                                itemtoAdd.Add("") ' RUNNERS
                            End If
                            If Me.COLONNAMKTNOMEVINCENTE >= 0 Then
                                itemtoAdd.Add("") ' SELEZIONE VINCENTE
                            End If
                            If Me.COLONNAMKTMINPUNTA >= 0 Then
                                itemtoAdd.Add("") ' MEGLIOR BACK
                            End If
                            If Me.COLONNAMKTMINBANCA >= 0 Then
                                itemtoAdd.Add("") ' MEGLIOR LAY
                            End If
                            If Me.COLONNAMKTPERCPUNTA >= 0 Then
                                itemtoAdd.Add("") ' PROB %
                            End If
                            If Me.COLONNAMKTPERCBANCA >= 0 Then
                                itemtoAdd.Add("") ' PROB %
                            End If

                            If Me.COLONNAMKTINIZIO >= 0 Then
                                ' The start time is converted to local time and shown in the "g"
                                ' (short date and time) pattern of BTDATEFORMAT.
                                newListVI.SubItems(Me.COLONNAMKTINIZIO).Text = myMarketCatalogue.marketStartTime.ToLocalTime().ToString("g", BTDATEFORMAT)
                            End If

                            If Me.COLONNAMKTEVENTONOME >= 0 Then
                                newListVI.SubItems(Me.COLONNAMKTEVENTONOME).Text = myMarketCatalogue.event.name
                                newListVI.SubItems(Me.COLONNAMKTEVENTONOME).Tag = myMarketCatalogue.event.id
                            End If

                            ' Tag "G" records that the market turns in play; the in-play column
                            ' reads it later to show yes or no before the market is live. It is
                            ' written only when the row is created.
                            If Me.COLONNAMKTINGIOCO >= 0 AndAlso myMarketCatalogue.description.turnInPlayEnabled Then
                                newListVI.SubItems(Me.COLONNAMKTINGIOCO).Tag = "G"
                            End If

                            If Me.COLONNAMKTBETTINGTYPE >= 0 Then
                                ' The betting type is reduced to one letter: O for ODDS, H for
                                ' double-line and S for single-line Asian handicap; any other type
                                ' leaves the cell blank.
                                Select Case myMarketCatalogue.description.bettingType
                                    Case "ODDS"
                                        newListVI.SubItems(Me.COLONNAMKTBETTINGTYPE).Text = "O"
                                    Case "ASIAN_HANDICAP_DOUBLE_LINE"
                                        newListVI.SubItems(Me.COLONNAMKTBETTINGTYPE).Text = "H"
                                    Case "ASIAN_HANDICAP_SINGLE_LINE"
                                        newListVI.SubItems(Me.COLONNAMKTBETTINGTYPE).Text = "S"
                                    Case Else
                                        newListVI.SubItems(Me.COLONNAMKTBETTINGTYPE).Text = ""
                                End Select
                                newListVI.SubItems(Me.COLONNAMKTBETTINGTYPE).BackColor = temaSelezionato.listvwdarkerBG
                                newListVI.SubItems(Me.COLONNAMKTBETTINGTYPE).ForeColor = temaSelezionato.listviewTesto
                            End If

                            itemtoAdd = Nothing

                        End If
                        ' Sums the catalogue matched amount of every listed market, new or reused;
                        ' the total appears in the title text after the batches.
                        valoresessione += myMarketCatalogue.totalMatched
                        If Me.COLONNAMKTNRORUNNERS >= 0 Then
                            ' The runners column starts with the catalogue runner count; the
                            ' market-book pass replaces it with "active/total" only when some
                            ' runners are inactive.
                            SetLVSubItem(newListVI.SubItems(Me.COLONNAMKTNRORUNNERS), myMarketCatalogue.runners.Count.ToString, Nothing, Nothing, False)
                        End If

                        ' SCRIVO IL NOME DELLA COMPETIZIONE SOLO PER IL PRIMO MERCATO LETTO
                        If nomeCompetizione.Length = 0 Then
                            ' Sports "7" and "4339" leave the name empty, so this check repeats
                            ' harmlessly on later markets. Other sports take the first market that
                            ' has a competition, with " | " appended as the label separator.
                            If Me.m_idsport = "7" Or Me.m_idsport = "4339" Then
                                nomeCompetizione = ""
                            Else
                                If Not myMarketCatalogue.competition Is Nothing Then
                                    nomeCompetizione = myMarketCatalogue.competition.Name & " | "
                                End If
                            End If
                        End If

                        ' Only listed markets are queued for market-book requests, so markets
                        ' hidden by the simulation filter are never requested.
                        idMercati.Add(myMarketCatalogue.marketId)

                        ' nel caso di GH o HR
                        If (myMarketCatalogue.eventType.Id = "4339") Or (myMarketCatalogue.eventType.Id = "7") Then
                            ' Markets are grouped by start time: the key is the local start time
                            ' as a file-time string, so markets starting at the same moment share
                            ' a group. The header is "start | venue", plus " [raceType]" for type
                            ' 7 when a race type is present.
                            Me.AddListItemToGroup(Me.lvMercati, myMarketCatalogue.marketStartTime.ToLocalTime().ToFileTimeUtc().ToString(), myMarketCatalogue.marketStartTime.ToLocalTime().ToString("g", BTDATEFORMAT) & " | " & myMarketCatalogue.event.venue & IIf(myMarketCatalogue.eventType.Id = "7" And Not myMarketCatalogue.description.raceType = "", " [" & myMarketCatalogue.description.raceType & "]", "").ToString(), newListVI, myMarketCatalogue.marketStartTime)
                        End If

                    End If

                Next

            End If

            ' The competition name, without its " | " separator, picks an image key for the
            ' selected event only when that event has none yet.
            If Not nomeCompetizione.Length = 0 Then
                If Me.lvEventi.SelectedItems.Count = 1 Then
                    If Not Me.lvEventi.SelectedItems(0).ImageKey = "" Then
                    Else
                        Me.lvEventi.SelectedItems(0).ImageKey = GetImageKeyFromCompetition(nomeCompetizione.Replace(" | ", ""))
                    End If

                End If
            End If
            ' With markets present, the label and the current event id depend on the mode. Filter
            ' mode and modotodays clear the event id. Normal and hot-events searches keep idevento
            ' and show "competition | event | start", taking the start date from the selected
            ' event's sub-item 2 Tag and formatting it with "f".
            If Not (catalogomercati Is Nothing) Then
                If catalogomercati.Count() > 0 Then
                    If Me.m_modoricerca = modoRicerca.filtro Then
                        Me.m_idevento_tab_mercati = ""
                    ElseIf Me.m_modoricerca = modoRicerca.hotEvents Or Me.m_modoricerca = modoRicerca.normale Then
                        If Me.modotodays Then
                            Me.lblcompetizione.Text = Me.BtnTodaysCard.Text
                            Me.m_idevento_tab_mercati = ""
                        Else
                            Me.m_idevento_tab_mercati = idevento
                            If Me.lvEventi.SelectedItems.Count > 0 Then
                                Me.lblcompetizione.Text = nomeCompetizione & catalogomercati.Item(0).event.name & " | " & CDate(Me.lvEventi.SelectedItems(0).SubItems(2).Tag).ToString("f")
                            End If
                        End If
                    End If
                Else

                    ' An empty list in filter mode reports the row count. Other modes show the
                    ' no-markets message, zero the 5 by 5 CORRECT_SCORE_idmktcatb1 grid and the
                    ' three CORRECT_SCORE_altriHDA values, and repaint the radar.
                    If Me.m_modoricerca = modoRicerca.filtro Then
                        Me.lbltitolomercati.Text = Me.lvMercati.Items.Count.ToString & " " & My.Resources.RisorseBT.Mercati
                    Else
                        Me.lbltitolomercati.Text = My.Resources.RisorseBT.Nessun_mercato_disp_evento
                        For cnt = 0 To 4
                            For cnt2 = 0 To 4
                                Me.CORRECT_SCORE_idmktcatb1(cnt, cnt2) = 0
                            Next
                        Next
                        For cnt = 0 To 2
                            Me.CORRECT_SCORE_altriHDA(cnt) = 0
                        Next
                        Me.PicRadarRes.Invalidate()
                    End If

                    If Not Me.m_modoricerca = modoRicerca.filtro Then
                        Me.lblcompetizione.Text = ""
                    End If

                    ' This early exit must release the write flag, end the update and reset the
                    ' cursor itself, because the cleanup at the end is skipped; the over/under
                    ' view is recreated for the cleared list.
                    Me.picEvento.Image = Nothing
                    Me.m_scrivendomercati = False
                    Me.lvMercati.Items.Clear()
                    Me.m_idevento_tab_mercati = ""
                    Me.lvMercati.EndUpdate()
                    Me.OVERUNDER_Crea() ' cerco header mercati per List OverUnder
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Else
                ' A Nothing list takes the same reset path as an empty one, except that rows are
                ' not cleared and the over/under view is not recreated.
                If Me.m_modoricerca = modoRicerca.filtro Then
                    Me.lbltitolomercati.Text = Me.lvMercati.Items.Count.ToString & " " & My.Resources.RisorseBT.Mercati
                Else
                    Me.lbltitolomercati.Text = My.Resources.RisorseBT.Nessun_mercato_disp_evento
                    For cnt = 0 To 4
                        For cnt2 = 0 To 4
                            Me.CORRECT_SCORE_idmktcatb1(cnt, cnt2) = 0
                        Next
                    Next
                    For cnt = 0 To 2
                        Me.CORRECT_SCORE_altriHDA(cnt) = 0
                    Next
                    Me.PicRadarRes.Invalidate()
                End If

                If Not Me.m_modoricerca = modoRicerca.filtro Then
                    Me.lblcompetizione.Text = ""
                End If

                Me.picEvento.Image = Nothing
                Me.m_scrivendomercati = False
                Me.lvMercati.EndUpdate()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' From here catalogomercati holds at least one market; the list Tag keeps the first
            ' market's event name.
            Me.lvMercati.Tag = catalogomercati.Item(0).event.name 'nome evento
            ' Selects again the row whose market id was saved before the rows changed.
            If Not selectedMkt = "" Then
                newListVI = GetLVItembyTag(Me.lvMercati, selectedMkt)
                newListVI.Selected = True
            End If

            If idMercati.Count > 0 Then

                ' Stores the event id that the next call compares at its start, which keeps later
                ' normal refreshes for sport "1" of the same event in update mode.
                If Me.m_idsport = "1" And Me.m_modoricerca = modoRicerca.normale Then
                    Me.lvOverUnder.Tag = idevento
                End If

                Dim marketbooks As List(Of MarketBook)

                ' Market books are requested in batches of at most TIMER_EVENTI_MERCATI_SEC ids
                ' until the queue is empty; with a batch size of 10, 25 markets take calls of 10,
                ' 10 and 5 ids.
                Do While idMercati.Count > 0

                    Dim tempidMercati As List(Of String) = New List(Of String) ' devo fare una copia altrimenti va in errore remove

                    For Each sel In idMercati.ToList

                        tempidMercati.Add(sel)
                        idMercati.Remove(sel)
                        If tempidMercati.Count = TIMER_EVENTI_MERCATI_SEC Then ' in questo modo cerco di aggiornare almeno quelli che si riescono (rate limit)
                            Exit For
                        End If

                    Next

                    marketbooks = New List(Of MarketBook)
                    Dim lmbr As ListMarketBookRoot = Nothing

                    ' A failed call or a missing result leaves marketbooks empty, so that batch's
                    ' rows keep their previous values and the loop moves on.
                    lmbr = Await ModApiBetfair.ListMarketBookSemplificato(tempidMercati)
                    If Not (lmbr Is Nothing) Then
                        If Not (lmbr.result Is Nothing) Then
                            marketbooks = lmbr.result
                        End If
                    End If

                    For Each mb As MarketBook In marketbooks

                        ' Books are matched to rows by market id. A book without a row skips the
                        ' column updates but still reaches the radar and over/under steps at the
                        ' end of this loop.
                        Dim lvmostrato As ListViewItem = GetLVItembyTag(Me.lvMercati, mb.marketId)
                        Dim newListVI_MB As ListViewItem
                        newListVI_MB = lvmostrato

                        If Not newListVI_MB Is Nothing Then

                            ' For example, 8 active out of 10 runners shows "8/10"; with all
                            ' runners active the catalogue count stays.
                            If Me.COLONNAMKTNRORUNNERS >= 0 And mb.numberOfActiveRunners < mb.numberOfRunners Then
                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTNRORUNNERS), mb.numberOfActiveRunners.ToString & "/" & mb.numberOfRunners.ToString, Nothing, Nothing, False)
                            End If

                            '------------------------------------
                            ' se sto facendo simulazione i dati vengono aggiornati qui..... (chiamato da mainLoop)
                            Dim nscdaabbinare As Integer = 0
                            Dim nscabbinate As Integer = 0
                            Dim nscannullate As Integer = 0
                            ' Three counters feed the order columns. In simulation they come from
                            ' the first runner of the simulated market record. Live, each runner
                            ' order counts as complete when EXECUTION_COMPLETE, as partly matched
                            ' when EXECUTABLE with some size matched, and as waiting when
                            ' EXECUTABLE with nothing matched; other statuses are not counted.
                            If ModoSIMULAZIONE Then

                                Dim btm As clsBTMercato = getBTMercatobyID(mb.marketId)
                                If Not btm Is Nothing Then
                                    nscannullate = btm.BTRunner(0).NroScAbbinateParzialmente
                                    nscdaabbinare = btm.BTRunner(0).NroScNonAbbinate
                                    nscabbinate = btm.BTRunner(0).NroScAbbinateTotalmente
                                End If
                            Else
                                For Each runner In mb.runners
                                    If Not runner.orders Is Nothing Then
                                        For Each o In runner.orders
                                            ' verifico le scommesse completate (sia abbinate che non)
                                            If o.status = OrderStatus.EXECUTION_COMPLETE Then
                                                nscabbinate += 1
                                            Else
                                                ' verifico le scommesse attive abbinate e non
                                                If o.status = OrderStatus.EXECUTABLE Then
                                                    If o.sizeMatched > 0 Then
                                                        nscannullate += 1
                                                    Else
                                                        nscdaabbinare += 1
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                Next

                            End If
                            ' Each order count goes to its own column, and the last SetLVSubItem
                            ' argument is true only when that count is above zero.
                            If Me.COLONNAMKTORDATT >= 0 Then
                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTORDATT), nscdaabbinare.ToString, Nothing, Nothing, nscdaabbinare > 0)
                            End If

                            If Me.COLONNAMKTORDPART >= 0 Then
                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTORDPART), nscannullate.ToString, Nothing, Nothing, nscannullate > 0)
                            End If

                            If Me.COLONNAMKTORDESEG >= 0 Then
                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTORDESEG), nscabbinate.ToString, Nothing, Nothing, nscabbinate > 0)
                            End If

                            ' Matched and available amounts are shown as currency with two
                            ' decimals in BTNUMBERFORMAT on the theme background.
                            If Me.COLONNAMKTMATCHED >= 0 Then
                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMATCHED), mb.totalMatched.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                            End If
                            If Me.COLONNAMKTLIQ >= 0 Then
                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTLIQ), mb.totalAvailable.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                            End If

                            If Me.COLONNAMKTMAXMINPL >= 0 Then

                                ' P/L needs a tracked market record. If none exists but the market
                                ' has orders, a new clsBTMercato is loaded by GetBTMaybeLocal on a
                                ' pool thread while this method blocks on its result. The record
                                ' is added to BTListaMercati only when loading succeeds.
                                Dim btmercato As clsBTMercato = getBTMercatobyID(mb.marketId)
                                If btmercato Is Nothing Then
                                    If nscdaabbinare + nscannullate + nscabbinate > 0 Then
                                        btmercato = New clsBTMercato
                                        Dim risultato As Boolean = Task.Run(Function()
                                                                                Return btmercato.GetBTMaybeLocal(mb.marketId, mb)
                                                                            End Function).Result

                                        If risultato = True Then
                                            BTListaMercati.Add(btmercato)
                                        Else
                                            btmercato = Nothing
                                        End If
                                    End If
                                End If
                                If Not btmercato Is Nothing Then
                                    ' A record that is not running has its book refreshed here
                                    ' through AggBook before its P/L fields are read.
                                    If Not btmercato.isRunning Then
                                        btmercato.AggBook()
                                    End If
                                    ' A closed market shows its final gross P/L once read,
                                    ' multiplied by the commission factor when positive and net
                                    ' P/L is enabled; until then it shows "...".
                                    If Not btmercato.btMarketbook Is Nothing AndAlso btmercato.btMarketbook.status = MarketStatus.CLOSED Then
                                        If btmercato.LettiPLFinali Then
                                            Dim pf As Decimal = btmercato.MKT_Chiuso_PL_Lordo
                                            If (pf > 0) And BTOptions.Generale.PLNETTO Then pf *= btmercato.MoltiplicatoreCommissioni
                                            SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMAXMINPL), FormatNumber(pf, 2), Nothing, getColorFromDecimal(pf, False), True)
                                        Else
                                            SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMAXMINPL), "...", Nothing, temaSelezionato.listviewTesto, True)
                                        End If
                                    Else
                                        ' pf is the best and pv the worst outcome, and with net
                                        ' P/L only positive values are reduced by the commission
                                        ' factor. With a factor of 0.95, a max of 10 and a min of
                                        ' -4 become 9.50 and -4.
                                        Dim pf As Decimal = btmercato.MKT_MaxPL
                                        Dim pv As Decimal = btmercato.MKT_MinPL

                                        If BTOptions.Generale.PLNETTO Then
                                            If (pv > 0) Then
                                                pv *= btmercato.MoltiplicatoreCommissioni
                                            End If
                                            If (pf > 0) Then
                                                pf *= btmercato.MoltiplicatoreCommissioni
                                            End If
                                        End If

                                        If (pv <> 0) Or (pf <> 0) Then ' se ho delle scommesse (matched o non) stampo il risultato
                                            ' When both ends are equal within 0.01 a single value
                                            ' is shown in its gain or loss colour; otherwise the
                                            ' cell reads "min / max" in plain text colour, such as
                                            ' "-4.00 / 9.50"; with both zero the cell is cleared.
                                            If Math.Abs(pv - pf) < 0.01 Then
                                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMAXMINPL), FormatNumber(pv, 2), Nothing, getColorFromDecimal(pv, False), nscannullate + nscabbinate > 0)
                                            Else

                                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMAXMINPL), FormatNumber(pv, 2) & " / " & FormatNumber(pf, 2), Nothing, temaSelezionato.listviewTesto, False)
                                            End If
                                        Else

                                            SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMAXMINPL), "", Nothing, Nothing, False)
                                        End If

                                    End If
                                End If

                            End If

                            ' Column 1 shows the market status: closed and suspended use their
                            ' configured colours with a readable text colour, open uses the theme
                            ' colours, and any other status shows its enum name.
                            Select Case mb.status
                                Case MarketStatus.CLOSED
                                    SetLVSubItem(newListVI_MB.SubItems(1), My.Resources.RisorseBT.STATO_MERCATO_CHIUSO, BTOptions.Colori.COLOREMERCATOCHIUSO, IdealTextColor(BTOptions.Colori.COLOREMERCATOCHIUSO), False)
                                Case MarketStatus.SUSPENDED
                                    SetLVSubItem(newListVI_MB.SubItems(1), My.Resources.RisorseBT.STATO_MERCATO_SOSPESO, BTOptions.Colori.COLOREMERCATOSOSPESO, IdealTextColor(BTOptions.Colori.COLOREMERCATOSOSPESO), False)
                                Case MarketStatus.OPEN
                                    SetLVSubItem(newListVI_MB.SubItems(1), My.Resources.RisorseBT.STATO_MERCATO_APERTO, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                Case Else
                                    SetLVSubItem(newListVI_MB.SubItems(1), mb.status.ToString, temaSelezionato.listvwSfondo, Nothing, False)
                            End Select

                            ' While the market is in play the column shows the Ora resource in
                            ' blue. Otherwise it shows SI or NO depending on the "G" Tag set when
                            ' the row was created, so a reused row keeps its original value.
                            If Me.COLONNAMKTINGIOCO >= 0 Then
                                If mb.inplay Then
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTINGIOCO), My.Resources.RisorseBT.Ora, Nothing, temaSelezionato.testoLVblu, True)
                                Else
                                    If newListVI_MB.SubItems(Me.COLONNAMKTINGIOCO).Tag = "G" Then
                                        SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTINGIOCO), My.Resources.RisorseBT.SI, Nothing, temaSelezionato.listviewTesto, False)
                                    Else
                                        SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTINGIOCO), My.Resources.RisorseBT.NO, Nothing, temaSelezionato.listviewTesto, False)
                                    End If
                                End If
                            End If

                            ' The loop finds the favourite and sums implied probabilities.
                            ' bestback and bestlay start at 10000 so any real price beats them,
                            ' and a value still above 1000 afterwards prints "-".
                            Dim MinPuntaZero As Boolean = False
                            Dim MinBancaZero As Boolean = False
                            Dim tot_prob_sconto_back As Decimal = 0
                            Dim tot_prob_sconto_lay As Decimal = 0
                            Dim bestback As Decimal = 10000
                            Dim bestlay As Decimal = 10000
                            Dim nomeRunner2 As String = ""

                            For Each R As Runner In mb.runners

                                ' Among runners with both sides offered, the one with the lowest
                                ' best back price supplies bestback, its own best lay and the
                                ' runner name.
                                If R.ex.availableToBack.Count > 0 And R.ex.availableToLay.Count > 0 Then
                                    If R.ex.availableToBack(0).price < bestback Then
                                        bestback = R.ex.availableToBack(0).price
                                        bestlay = R.ex.availableToLay(0).price
                                        nomeRunner2 = Me.GetRunnerNameByIDS(catalogomercati, mb.marketId, R.selectionId, R.handicap)
                                    End If
                                ElseIf R.ex.availableToBack.Count = 0 And R.ex.availableToLay.Count > 0 AndAlso R.ex.availableToLay(0).price < mb.runners.Count Then ' Betfair Incohertent Data
                                    bestback = 1
                                    bestlay = R.ex.availableToLay(0).price
                                    nomeRunner2 = Me.GetRunnerNameByIDS(catalogomercati, mb.marketId, R.selectionId, R.handicap)
                                End If

                                ' Each side's book percentage sums 1/price of every runner's best
                                ' offer: prices 2.0, 4.0 and 4.0 give 0.5 + 0.25 + 0.25 = 1.0,
                                ' shown as "100.0%". A runner with no offer on a side flags that
                                ' side so its percentage prints "-".
                                If R.ex.availableToBack.Count > 0 Then
                                    If R.ex.availableToBack(0).price > 0 Then
                                        tot_prob_sconto_back += 1 / R.ex.availableToBack(0).price
                                    End If
                                Else
                                    MinPuntaZero = True
                                End If

                                If R.ex.availableToLay.Count > 0 Then
                                    If R.ex.availableToLay(0).price > 0 Then
                                        tot_prob_sconto_lay += 1 / R.ex.availableToLay(0).price
                                    End If
                                Else
                                    MinBancaZero = True
                                End If

                            Next

                            If Me.COLONNAMKTNOMEVINCENTE >= 0 Then
                                SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTNOMEVINCENTE), nomeRunner2, Nothing, Nothing, False)
                            End If

                            ' A best back of 0 or above 1000 (no qualifying runner) prints "-",
                            ' exactly 1 prints "(1)", and any other value prints the price on the
                            ' back colours.
                            If Me.COLONNAMKTMINPUNTA >= 0 Then
                                If bestback = 0 Or bestback > 1000 Then
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMINPUNTA), "-", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                ElseIf bestback = 1 Then
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMINPUNTA), "(1)", BTOptions.Colori.COLORESFONDOPUNTA, m_colore_testopunta, False)
                                Else
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMINPUNTA), bestback.ToString, BTOptions.Colori.COLORESFONDOPUNTA, m_colore_testopunta, False)
                                End If
                            End If

                            If Me.COLONNAMKTMINBANCA >= 0 Then
                                If bestlay = 0 Or bestlay > 1000 Then
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMINBANCA), "-", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                Else
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTMINBANCA), bestlay.ToString, BTOptions.Colori.COLORESFONDOBANCA, m_colore_testobanca, False)
                                End If
                            End If

                            ' Each percentage column prints "-" when any runner lacks an offer on
                            ' that side; otherwise it prints the sum times 100 with one decimal
                            ' and a percent sign.
                            If Me.COLONNAMKTPERCPUNTA >= 0 Then
                                If MinPuntaZero Then
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTPERCPUNTA), "-", temaSelezionato.listvwSfondo, Nothing, False)
                                Else
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTPERCPUNTA), FormatNumber(tot_prob_sconto_back * 100, 1) & "%", temaSelezionato.listvwSfondo, Nothing, False)
                                End If

                                If MinPuntaZero Then
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTPERCPUNTA), "-", temaSelezionato.listvwSfondo, Nothing, False)
                                Else
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTPERCPUNTA), FormatNumber(tot_prob_sconto_back * 100, 1) & "%", temaSelezionato.listvwSfondo, Nothing, False)
                                End If

                            End If

                            If Me.COLONNAMKTPERCBANCA >= 0 Then
                                If MinBancaZero Then
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTPERCBANCA), "-", Nothing, Nothing, False)
                                Else
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTPERCBANCA), FormatNumber(tot_prob_sconto_lay * 100, 1) & "%", temaSelezionato.listvwSfondo, Nothing, False)
                                End If

                                If MinBancaZero Then
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTPERCBANCA), "-", Nothing, Nothing, False)
                                Else
                                    SetLVSubItem(newListVI_MB.SubItems(Me.COLONNAMKTPERCBANCA), FormatNumber(tot_prob_sconto_lay * 100, 1) & "%", temaSelezionato.listvwSfondo, Nothing, False)
                                End If
                            End If
                        End If

                        If Not mb.marketId Is Nothing Then
                            If Me.m_idsport = "1" Then ' MktCatalog Business Rule: x soccer devo leggere gli x mercati inglesi (per gestire le traduzioni)
                                ' The remembered correct-score catalogue passes its matching book
                                ' to SR_AggiornaRadarRes; on updates it is Nothing, so the radar
                                ' keeps its last state.
                                If Not (catalogomercatosingolo1 Is Nothing) Then
                                    If mb.marketId = catalogomercatosingolo1.marketId Then
                                        SR_AggiornaRadarRes(catalogomercatosingolo1, mb)
                                    End If
                                End If
                            End If
                        End If

                        If Not mb.marketId Is Nothing Then ' Over/Under
                            If Me.m_idsport = "1" Then ' MktCatalog Business Rule: x soccer devo leggere gli x mercati inglesi (per gestire le traduzioni)
                                ' OVERUNDER_Fill receives every book for sport "1", but only while
                                ' lvOverUnder holds exactly five rows.
                                If Me.lvOverUnder.Items.Count = 5 Then
                                    Me.OVERUNDER_Fill(mb)
                                End If

                            End If
                        End If

                    Next

                Loop

                ' After all batches the title shows the row count. In single-event mode it instead
                ' shows the count, the summed catalogue matched value and the current time through
                ' a resource format string.
                Me.lbltitolomercati.ForeColor = temaSelezionato.labelFG
                If Me.modotodays Or Me.m_modoricerca = modoRicerca.filtro Then
                    Me.lbltitolomercati.Text = Me.lvMercati.Items.Count.ToString & " " & My.Resources.RisorseBT.Mercati
                Else
                    Me.lbltitolomercati.Text = String.Format(My.Resources.RisorseBT.frmEventi_Mercati_Evento, Me.lvMercati.Items.Count.ToString, valoresessione.ToString("C2", BTNUMBERFORMAT), FormatDateTime(Now, DateFormat.LongTime))
                End If


                ' Column 0's header shows "*" while m_listaMarketTypesSel has entries, and is
                ' blank otherwise.
                If Not m_listaMarketTypesSel Is Nothing AndAlso m_listaMarketTypesSel.Count > 0 Then
                    Me.lvMercati.Columns(0).Text = "*"
                Else
                    Me.lvMercati.Columns(0).Text = ""
                End If
            End If

            ' On a full rebuild outside modotodays, rows are sorted once by column 2, the market
            ' name, in ascending order. The sorter is removed right after so rows added by later
            ' updates are not resorted. Selection-dependent buttons are disabled, since a rebuild
            ' leaves no row selected.
            If Not aggiornamento Then

                If Not Me.modotodays Then
                    Dim lvItmComparer As New clsListViewItemComparer(2)
                    lvItmComparer.sortOrder = SortOrder.Ascending
                    Me.lvMercati.ListViewItemSorter = lvItmComparer
                    Me.lvMercati.Sort()
                    Me.lvMercati.ListViewItemSorter = Nothing
                End If
                Me.BtnAddMonitor.Enabled = False
                Me.BtnAddPref.Enabled = False
                Me.BtnRemovePref.Enabled = False
            End If

            If Me.lvEventi.SelectedItems.Count > 0 And Not Me.modotodays Then
                ' The event picture reuses the selected event's image key to pick a flag from the
                ' main form's image list.
                Me.picEvento.Image = GLOB_MAINFORM.ImlFlags.Images(Me.lvEventi.SelectedItems(0).ImageKey)
            End If

            ' Closes the BeginUpdate made at the start so the list repaints; the over/under view
            ' is invalidated to show its filled values.
            Me.lvMercati.EndUpdate()
            Me.lvOverUnder.Invalidate()

            ' In dark theme the list area outside the header is forced to redraw, then row icons
            ' are refreshed before the write flag is released last.
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(Me.lvMercati)
            Me.AggiornaIconeLVMercati(Nothing)
            Me.m_scrivendomercati = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Any failure is logged with the current method, then the list update is closed, the
            ' write flag released and the cursor restored, so the next call is not left waiting.
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex, metodo)
            Me.lvMercati.EndUpdate()
            Me.m_scrivendomercati = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region 'Subs

End Class
