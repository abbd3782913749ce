' Keeps two list views on the form in step with market data. One method refreshes a single row of
' the markets list when a market's status or orders change. The other rebuilds the favourites list
' by reading market catalogues in batches of twenty. The rebuild sets the shared flag
' m_aggiornandoPreferiti at its start, so a call made while one is still running returns at once.
' It then passes to PREF_EliminaListaId the stored favourites that the catalogue no longer
' returned.
Option Explicit On
Option Infer Off
Imports Betfair.ESAClient.Protocol
Imports System.Linq
Imports Betfair.ESAClient.Cache
Imports SyriRen.modListViewHeader
Imports Betfair.ESAClient.Orders
Imports System.Threading.Tasks

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Aggiornamento SINGOLO Mercato
    ''' </summary>
    ''' <param name="btm"></param>
    ''' <param name="variatolostato"></param>
    ''' <param name="variatiordini"></param>
    ''' <remarks></remarks>
    Public Async Sub SR_NOTIFICA_UpdateMercato(btm As clsBTMercato, variatolostato As Boolean, variatiordini As Boolean)
        Try
            ' Notifications for markets of a sport other than the one shown are ignored.
            If btm.idSport <> m_idsport Then Exit Sub
            Dim rIdEvento, rIdMercato As String
            rIdEvento = btm.idEvento : rIdMercato = btm.idMercato
            ' Goes on only when the markets tab shows this market's event, or shows no event at
            ' all (empty id).
            If Not (m_idevento_tab_mercati = rIdEvento Or m_idevento_tab_mercati = "") Then Exit Sub
            Dim lvItem As ListViewItem = Nothing
            ' The row is found by the market id stored in its Tag, and only when something
            ' changed. With both flags False, lvItem stays Nothing and the method exits.
            If variatiordini Or variatolostato Then lvItem = GetLVItembyTag(lvMercati, rIdMercato)
            If lvItem Is Nothing Then Exit Sub

            ' The status goes in SubItems(1). Closed and suspended use fixed option colours, with
            ' the text colour taken from IdealTextColor. Open uses the theme colours. Any other
            ' status shows its enum name on the theme background.
            If variatolostato Then
                Select Case btm.btMarketbook.status
                    Case MarketStatus.CLOSED : SetLVSubItem(lvItem.SubItems(1),
                                  My.Resources.RisorseBT.STATO_MERCATO_CHIUSO,
                                 BTOptions.Colori.COLOREMERCATOCHIUSO, IdealTextColor(BTOptions.Colori.COLOREMERCATOCHIUSO))
                    Case MarketStatus.SUSPENDED : SetLVSubItem(lvItem.SubItems(1),
                                  My.Resources.RisorseBT.STATO_MERCATO_SOSPESO,
                                 BTOptions.Colori.COLOREMERCATOSOSPESO, IdealTextColor(BTOptions.Colori.COLOREMERCATOSOSPESO))
                    Case MarketStatus.OPEN : SetLVSubItem(lvItem.SubItems(1),
                       My.Resources.RisorseBT.STATO_MERCATO_APERTO, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)
                    Case Else : SetLVSubItem(lvItem.SubItems(1), btm.btMarketbook.status.ToString, temaSelezionato.listvwSfondo)
                End Select
            End If

            If variatiordini Then

                ' Counters for fully executed, partly matched and unmatched orders, which feed the
                ' three order columns and the colouring of the profit cell.
                Dim NumOrderComplete As Integer = 0
                Dim NumOrderParzMatched As Integer = 0
                Dim NumOrderNonMatched As Integer = 0

                ' <ConteggioOrdini>
                If ModoSIMULAZIONE Then                   ' MODO SIMULAZIONE

                    ' In simulation the three counts are read from the counters of the first
                    ' runner in BTRunner only.
                    If btm IsNot Nothing Then
                        NumOrderParzMatched = btm.BTRunner(0).NroScAbbinateParzialmente
                        NumOrderNonMatched = btm.BTRunner(0).NroScNonAbbinate
                        NumOrderComplete = btm.BTRunner(0).NroScAbbinateTotalmente
                    End If

                Else              ' MODO REALE
                    ' In real mode every book order of every runner is counted. EXECUTION_COMPLETE
                    ' counts as complete. EXECUTABLE with sizeMatched > 0 counts as partly
                    ' matched, and otherwise as unmatched. Any other status is not counted.
                    ' Example: orders complete, executable with 5 matched, and executable with 0
                    ' matched give 1 / 1 / 1.
                    For Each runner As Runner In btm.btMarketbook.runners
                        If runner.orders IsNot Nothing Then
                            For Each bookorder As BookOrder In runner.orders
                                If bookorder.status = OrderStatus.EXECUTION_COMPLETE Then
                                    NumOrderComplete += 1
                                ElseIf bookorder.status = OrderStatus.EXECUTABLE Then
                                    If bookorder.sizeMatched > 0 Then
                                        NumOrderParzMatched += 1
                                    Else
                                        NumOrderNonMatched += 1
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If

                ' A column constant below zero means the column is not shown and is skipped. Each
                ' count cell gets "count > 0" as the last argument of SetLVSubItem.
                If COLONNAMKTORDATT >= 0 Then _
                     SetLVSubItem(lvItem.SubItems(COLONNAMKTORDATT),
                                  NumOrderNonMatched.ToString,
                                  Nothing, Nothing, (NumOrderNonMatched > 0))

                If COLONNAMKTORDPART >= 0 Then _
                     SetLVSubItem(lvItem.SubItems(COLONNAMKTORDPART),
                                  NumOrderParzMatched.ToString,
                                  Nothing, Nothing, (NumOrderParzMatched > 0))

                If COLONNAMKTORDESEG >= 0 Then _
                     SetLVSubItem(lvItem.SubItems(COLONNAMKTORDESEG),
                                  NumOrderComplete.ToString,
                                  Nothing, Nothing, (NumOrderComplete > 0))

                ' Total matched and total available are written as currency with two decimals,
                ' using BTNUMBERFORMAT.
                If COLONNAMKTMATCHED >= 0 Then _
                     SetLVSubItem(lvItem.SubItems(COLONNAMKTMATCHED),
                                  btm.btMarketbook.totalMatched.ToString("C2", BTNUMBERFORMAT),
                                  temaSelezionato.listvwSfondo)

                If COLONNAMKTLIQ >= 0 Then _
                     SetLVSubItem(lvItem.SubItems(COLONNAMKTLIQ),
                                  btm.btMarketbook.totalAvailable.ToString("C2", BTNUMBERFORMAT),
                                  temaSelezionato.listvwSfondo)

                '  <ConteggioValore> 
                If COLONNAMKTMAXMINPL >= 0 AndAlso btm IsNot Nothing Then
                    ' AGG 031020
                    If Not btm.isRunning Then btm.AggBook()


                    ' A closed market shows its final gross profit once LettiPLFinali is set.
                    ' Until then it shows "..." as a placeholder.
                    If btm.btMarketbook IsNot Nothing AndAlso btm.btMarketbook.status = MarketStatus.CLOSED Then
                        If btm.LettiPLFinali Then
                            Dim plf As Decimal = btm.MKT_Chiuso_PL_Lordo
                            ' With the net option, only a positive amount is scaled by
                            ' MoltiplicatoreCommissioni, and losses are shown unchanged. Example:
                            ' a gross profit of 10 with a multiplier of 0.95 shows 9.50.
                            If plf > 0 And BTOptions.Generale.PLNETTO Then plf *= btm.MoltiplicatoreCommissioni
                            SetLVSubItem(lvItem.SubItems(COLONNAMKTMAXMINPL),
                                             FormatNumber(plf, 2),
                                             Nothing,
                                             getColorFromDecimal(plf), True)
                        Else
                            SetLVSubItem(lvItem.SubItems(COLONNAMKTMAXMINPL),
                                          "...", ,
                                          temaSelezionato.listviewTesto, True)

                        End If
                    Else
                        ' For a market that is not closed, the cell shows the range between the
                        ' lowest and highest profit.
                        Dim my_max, my_min As Decimal
                        my_max = btm.MKT_MaxPL
                        my_min = btm.MKT_MinPL
                        If BTOptions.Generale.PLNETTO Then
                            ' The same rule applies to each bound: only positive bounds are
                            ' reduced by the commission multiplier.
                            If my_min > 0 Then my_min *= btm.MoltiplicatoreCommissioni
                            If my_max > 0 Then my_max *= btm.MoltiplicatoreCommissioni
                        End If
                        ' When both bounds are zero, the cell is cleared.
                        If (my_min <> 0 Or my_max <> 0) Then
                            ' Bounds less than one cent apart show a single value, coloured by its
                            ' sign. Its last argument is True when any order is fully or partly
                            ' matched. Otherwise the cell shows "min / max" in the theme text
                            ' colour, for example "-5.00 / 12.40".
                            If CDbl(Math.Abs(my_min - my_max)) < 0.01 Then
                                SetLVSubItem(lvItem.SubItems(COLONNAMKTMAXMINPL),
                                             FormatNumber(my_min, 2),
                                             Nothing,
                                             getColorFromDecimal(my_min), (NumOrderParzMatched + NumOrderComplete > 0))
                            Else
                                SetLVSubItem(lvItem.SubItems(COLONNAMKTMAXMINPL),
                                             FormatNumber(my_min, 2) & " / " & FormatNumber(my_max, 2),
                                              , temaSelezionato.listviewTesto)
                            End If
                        Else
                            SetLVSubItem(lvItem.SubItems(COLONNAMKTMAXMINPL), "")
                        End If
                    End If
                End If

            End If

            Exit Sub

        Catch ex As Exception
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            ' Builds a "Type.Method(ParamType name, ...)" text from reflection.
            Dim errMessage As String = String.Format("{0}.{1}({2})", method.ReflectedType.FullName, method.Name,
                                            String.Join(",", method.GetParameters().[Select](
                                                Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Aggiornamento PREFERITI
    ''' </summary>
    ''' <remarks></remarks>
    Public Async Function SR_PREFERITI_CompilaPreferiti() As Task
        ' Records whether BeginUpdate is in effect, so the Catch calls EndUpdate only when drawing
        ' was actually suspended.
        Dim aggiornamentoSospeso As Boolean = False
        Try
            ' Se già sta aggiornando esce
            If m_aggiornandoPreferiti Then Exit Function
            ' The check and the set both run before the first Await. A call that arrives while
            ' this one waits on the catalogue therefore sees True and returns.
            m_aggiornandoPreferiti = True

            Dim TOT_Preferiti As Integer
            ' Counts the favourites already queued across batches. Each pass of the loop starts
            ' past this position.
            TOT_Preferiti = 0 ' Contatore dei preferiti già elaborati
            ' Collects the market ids the catalogue returned, plus every id of a batch whose
            ' request returned Nothing, so none of those is treated as expired.
            Dim Array_Id_StillPresent As New List(Of String)

            lvPreferiti.BeginUpdate()
            aggiornamentoSospeso = True
            ' The list is emptied and rebuilt in full on every call.
            lvPreferiti.Items.Clear()

            ' 30/09/2013
            ' Ogni chiamata all'API può prendere un max di 20 market.
            ' I Preferiti memorizzati (anche quelli non LIVE) sono reperiti usando PREF_GetPreferiti(m_idsport).

            Dim my_listPreferiti As List(Of clPreferito) = PREF_GetPreferiti(m_idsport)
            Dim blocco As Integer
            Dim idMarkets As List(Of String)
            Dim marketCats As List(Of MarketCatalogue)
            Dim catalogoLetto As Boolean
            ' Each pass scans the list from the start and takes up to the next 20 favourites after
            ' TOT_Preferiti. Example: 45 favourites give passes of 1–20, 21–40 and 41–45, then 45
            ' < 45 ends the loop. An empty list makes one empty pass and stops.
            Do
                ' Reperisce 20 preferiti e cerca i Market Cat
                Dim lvwItem As ListViewItem
                blocco = 0 ' Contatore dei blocchi da 20
                Dim posizione As Integer = 0 ' Posizione del preferito nella lista
                idMarkets = New List(Of String)
                Dim Preferito As clPreferito
                For Each Preferito In my_listPreferiti
                    posizione += 1
                    If posizione > TOT_Preferiti Then
                        TOT_Preferiti = posizione
                        idMarkets.Add(Preferito.idMercato)
                        blocco += 1
                        If blocco = 20 Then Exit For
                    End If
                Next
                ' Reperisce M.Cat '
                If idMarkets.Count > 0 Then

                    ' The catalogue is filtered by the current sport and the batch's market ids,
                    ' with a limit of 1000 results.
                    marketCats = Await ListMarketCatalogue("", New List(Of String) From {m_idsport},
                                                                        Nothing,
                                                                        idMarkets,
                                                                        Nothing,
                                                                        Nothing,
                                                                        Nothing,
                                                                        Nothing,
                                                                        "",
                                                                        0,
                                                                        "", "",
                                                                        False, False, False, False,
                                                                        "", 1000,
                                                                        Nothing, Nothing,
                                                                        False, False)   ' Tutti

                    If marketCats IsNot Nothing Then
                        ' Set once any batch gets an answer. If no batch does, the expiry step
                        ' below is skipped, so a failed read removes no favourites.
                        catalogoLetto = True
                        For Each mc As MarketCatalogue In marketCats
                            Array_Id_StillPresent.Add(mc.marketId)
                            lvwItem = lvPreferiti.Items.Add("")
                            lvwItem.UseItemStyleForSubItems = False
                            ' The row Tag holds the market id.
                            lvwItem.Tag = mc.marketId
                            lvwItem.Text = mc.[event].countryCode
                            ' An event with no country code gets its image from the competition
                            ' name, when it has one. Otherwise the country code itself is the image key.
                            If mc.[event].countryCode = "" AndAlso mc.competition IsNot Nothing Then
                                lvwItem.ImageKey = GetImageKeyFromCompetition(mc.competition.name)
                            Else
                                lvwItem.ImageKey = mc.[event].countryCode
                            End If
                            Dim pref As clPreferito
                            ' Sub-items in order: 1 local start time, 2 event name (Tag = event
                            ' id), 3 market name (Tag = market id), 4 competition, or venue when
                            ' there is none, 5 note.
                            lvwItem.SubItems.Add(mc.marketStartTime.ToLocalTime.ToString("g", BTDATEFORMAT))
                            lvwItem.SubItems.Add(mc.[event].name)
                            lvwItem.SubItems(2).Tag = mc.[event].id
                            lvwItem.SubItems.Add(mc.marketName)
                            lvwItem.SubItems(3).Tag = mc.marketId
                            If mc.competition IsNot Nothing Then
                                lvwItem.SubItems.Add(mc.competition.name)
                            Else
                                lvwItem.SubItems.Add(mc.[event].venue)
                            End If
                            ' When a stored favourite matches, it also receives the local start
                            ' time and an "event | market" name.
                            pref = PREF_GetPreferito(mc.[event].id, mc.marketId)
                            If pref Is Nothing Then
                                lvwItem.SubItems.Add("")
                            Else
                                lvwItem.SubItems.Add(pref.nota)
                                pref.EventStartTime = mc.marketStartTime.ToLocalTime
                                pref.nomeMercato = mc.[event].name & " | " & mc.marketName
                            End If
                            ' SubItems(1).Tag marks with "video" the rows whose event has video
                            ' available.
                            If isVideoAvailable(mc.[event].id) Then
                                lvwItem.SubItems(1).Tag = "video"
                            Else
                                lvwItem.SubItems(1).Tag = ""
                            End If
                        Next
                    Else
                        ' A batch with no catalogue answer keeps all its ids as still present.
                        Array_Id_StillPresent.AddRange(idMarkets)
                    End If

                End If
            Loop While TOT_Preferiti < my_listPreferiti.Count

            ' 30/09/2013
            ' Ora gestione dei preferiti NON TROVATI tra quelli LIVE.
            ' Può capitare che si carichino preferiti NON LIVE, perchè nel db locale 
            ' Mercati Live rimasti memorizzati o per una diversa usabilità della API (a seconda della modalità CACHE)
            ' Questi mercati non vengono cancellati, ma non verranno cercati fino al prossimo controllo.

            ' Correzione 
            Dim elencoPreferitiScaduti As New List(Of Tuple(Of String, String))
            ' Expired means a stored favourite whose market id is in neither list, collected as an
            ' (event id, market id) pair.
            If catalogoLetto Then
                Dim ArrayPref As List(Of clPreferito) = PREF_GetPreferiti(m_idsport).ToList

                For Each pref As clPreferito In ArrayPref
                    If Not Array_Id_StillPresent.Contains(pref.idMercato) Then
                        elencoPreferitiScaduti.Add(New Tuple(Of String, String)(pref.idEvento, pref.idMercato))
                    End If
                Next
            End If

            ' Called even when the list of expired pairs is empty.
            PREF_EliminaListaId(elencoPreferitiScaduti)

            With lvPreferiti
                ' Drawing resumes and the flag is cleared before the repaint. The dark theme also
                ' needs the area below the header redrawn.
                .EndUpdate()
                aggiornamentoSospeso = False
                .Invalidate()
                If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(lvPreferiti)

            End With
            ' Select-all needs at least one row, and delete needs a selected row. The rebuild
            ' leaves no row selected, so delete is disabled.
            BtnSelPrefTutti.Enabled = lvPreferiti.Items.Count > 0
            BtnElimina.Enabled = lvPreferiti.SelectedItems.Count > 0
            ' The tab caption shows the row count, for example "[7]", and drops it when the list
            ' is empty.
            If lvPreferiti.Items.Count > 0 Then
                Tab_Preferiti.Text = My.Resources.RisorseBT.Preferiti + " [" + lvPreferiti.Items.Count.ToString + "]"
            Else
                Tab_Preferiti.Text = My.Resources.RisorseBT.Preferiti
            End If

            ' The flag is cleared only here or in the Catch. Any exit that skips both leaves later
            ' calls returning at once.
            m_aggiornandoPreferiti = False

        Catch ex As Exception
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errMessage As String = String.Format("{0}.{1}({2})", method.ReflectedType.FullName, method.Name,
                                            String.Join(",", method.GetParameters().[Select](
                                                Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' After logging, drawing is restored if it was suspended, and the flag is released so
            ' the next rebuild can run.
            LogError(ex, method)
            If aggiornamentoSospeso Then lvPreferiti.EndUpdate()
            m_aggiornandoPreferiti = False
        End Try
    End Function


End Class
