' Gathers markets into the monitor list and opens a selected monitored market in a market window.
' The "my markets" path reads the in-memory market list in simulation mode. Otherwise it chains
' two JSON-RPC calls: listEvents finds events that have orders, and listMarketCatalogue then
' fetches those events' markets. The signals path takes valid signals whose market is not yet
' monitored. Both paths build clSimpleMarketIDS records, pass the whole batch to
' AddMarketsToMonitor in one call, or show an info box when the batch is empty.
Imports Newtonsoft.Json

Partial Public Class frmMonitorMercati
    Inherits Form

    ''' <summary>
    ''' Being an Async Sub, callers cannot await it or see its exceptions, so every failure is
    ''' handled by its own Catch, which logs the error and shows the exception text.
    ''' </summary>
    Private Async Sub AddMonitorMiei()
        Try
            If ModoSIMULAZIONE Then
                Dim BTListaMercatiDaAggiungere As New List(Of clSimpleMarketIDS)
                For Each mrct As clsBTMercato In BTListaMercati
                    ' Only the first runner's three counters are summed, and any total above zero
                    ' qualifies the market. For example, counters 0, 1 and 0 give 1 and add the
                    ' market, while 0, 0 and 0 skip it.
                    If mrct.BTRunner(0).NroScNonAbbinate + mrct.BTRunner(0).NroScAbbinateParzialmente + mrct.BTRunner(0).NroScAbbinateTotalmente > 0 Then
                        Dim nuovoSimpleMarket As New clSimpleMarketIDS With {
                            .idevento = mrct.idEvento,
                            .idmercato = mrct.idMercato,
                            .descr_evento = mrct.btMarketcatalogue.event.name,
                            .descr_mercato = mrct.btMarketcatalogue.marketName,
                            .idSport = mrct.idSport
                        }
                        BTListaMercatiDaAggiungere.Add(nuovoSimpleMarket)
                    End If
                Next
                ' Markets are handed over as a single batch, so AddMarketsToMonitor runs once per
                ' click rather than once per market.
                If BTListaMercatiDaAggiungere.Count > 0 Then
                    AddMarketsToMonitor(Me, BTListaMercatiDaAggiungere, False, False)
                Else
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_No_Mie_Scomm, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 0, 0, True, "")
                End If
            Else

                Dim json As String
                Dim lstListEventsResults As List(Of listEvents_results) = Nothing
                ' The request is a one-element JSON-RPC batch array with id 1, which is why the
                ' reply is read as a List and only element 0 is used. The withOrders filter lists
                ' both EXECUTABLE and EXECUTION_COMPLETE, so events with open or finished orders
                ' both come back.
                json = Await PostHttpClientRequest("[" & "{" & Chr(34) & "jsonrpc" & Chr(34) & ": " & Chr(34) & "2.0" & Chr(34) & ", " & Chr(34) & "method" & Chr(34) & ": " & Chr(34) & "SportsAPING/v1.0/listEvents" & Chr(34) & ", " & Chr(34) & "params" & Chr(34) & ": { " & Chr(34) & "filter" & Chr(34) & ": { " & Chr(34) & "withOrders" & Chr(34) & " : " & "[ " & Chr(34) & "EXECUTABLE" & Chr(34) & "," & Chr(34) & "EXECUTION_COMPLETE" & Chr(34) & "] } " & ", " & Chr(34) & "locale" & Chr(34) & " : " & Chr(34) & BTOptions.Generale.language & Chr(34) & "  }, " & Chr(34) & "id" & Chr(34) & ": 1 }" & "]")
                ' A Nothing reply or one containing INVALID_APP_KEY skips parsing and shows the
                ' "no markets" box from the final Else branch.
                If json IsNot Nothing AndAlso Not json.Contains("INVALID_APP_KEY") Then
                    lstListEventsResults = JsonConvert.DeserializeObject(Of List(Of listEvents_results))(json)
                    If lstListEventsResults IsNot Nothing Then
                        ' Element 0 matches the single call placed in the request batch.
                        Dim ListEventsResults As listEvents_results = lstListEventsResults(0)
                        Dim EventsResultss As List(Of EventResult) = Nothing
                        ' If result is Nothing, for instance on an error reply, the method ends
                        ' without any message.
                        If ListEventsResults.result IsNot Nothing Then
                            EventsResultss = ListEventsResults.result

                            Dim lstElementi As New List(Of String)

                            ' Event ids are gathered so the second call can restrict the catalogue
                            ' to exactly these events.
                            For Each evR As EventResult In EventsResultss
                                lstElementi.Add(evR.event.id)
                            Next

                            ' The helper's output goes straight between the brackets of the
                            ' eventIds array, so it must already be quoted, comma-separated JSON
                            ' text.
                            Dim stringa As String = GetStringaVirgoletteFromList(lstElementi)

                            ' The EVENT and EVENT_TYPE projections are required, because the
                            ' loop below reads mktCat.event and mktCat.eventType. Without them
                            ' those fields stay Nothing, and the resulting exception is
                            ' reported by the Catch with no market added. At most 1000
                            ' markets are returned per call.
                            json = Await PostHttpClientRequest("[" & "{ " & Chr(34) & "jsonrpc" & Chr(34) & ": " & Chr(34) & "2.0" & Chr(34) & ", " & Chr(34) & "method" & Chr(34) & ": " & Chr(34) & "SportsAPING/v1.0/listMarketCatalogue" & Chr(34) & ", " & Chr(34) & "params" & Chr(34) & ": { " & Chr(34) & "filter" & Chr(34) & ":  { " & Chr(34) & "eventIds" & Chr(34) & ": [ " & stringa & " ], " & Chr(34) & "withOrders" & Chr(34) & " : " & "[ " & Chr(34) & "EXECUTABLE" & Chr(34) & "," & Chr(34) & "EXECUTION_COMPLETE" & Chr(34) & "] } " & ", " & Chr(34) & "maxResults" & Chr(34) & ": " & Chr(34) & "1000" & Chr(34) & ",  " & Chr(34) & "currencyCode" & Chr(34) & ": " & Chr(34) & ACCOUNTCURRENCY & Chr(34) & ", " & Chr(34) & "locale" & Chr(34) & ": " & Chr(34) & BTOptions.Generale.language & Chr(34) & ", " & Chr(34) & "marketProjection" & Chr(34) & ": [ " & Chr(34) & "COMPETITION" & Chr(34) & ", " & Chr(34) & "EVENT" & Chr(34) & ", " & Chr(34) & "EVENT_TYPE" & Chr(34) & ",  " & Chr(34) & "MARKET_START_TIME" & Chr(34) & "] }, " & Chr(34) & "id" & Chr(34) & ": 1 }" & "]")
                            ' Unlike the first call, a failed or rejected reply here ends the
                            ' method silently.
                            If json IsNot Nothing AndAlso Not json.Contains("INVALID_APP_KEY") Then
                                Dim BBResp As List(Of MarketCatalogueRoot) = JsonConvert.DeserializeObject(Of List(Of MarketCatalogueRoot))(json)
                                If BBResp IsNot Nothing Then
                                    ' Only the first reply element is read, matching the single
                                    ' call with id 1 in the request.
                                    If BBResp(0).result IsNot Nothing Then
                                        Dim lstMarketCatalogues As List(Of MarketCatalogue) = BBResp(0).result

                                        Dim BTMListaMercatiDaAggiungere As New List(Of clSimpleMarketIDS)

                                        For Each mktCat As MarketCatalogue In lstMarketCatalogues
                                            ' Markets whose id already tags a row in lvmonitor are
                                            ' skipped, so clicking again adds only markets that
                                            ' are new since the last click.
                                            If GetLVItembyTag(Me.lvmonitor, mktCat.marketId) Is Nothing Then
                                                Dim nuovoSimpleMarket As New clSimpleMarketIDS With {
                                                    .idevento = mktCat.event.id,
                                                    .idmercato = mktCat.marketId,
                                                    .descr_evento = mktCat.event.name,
                                                    .descr_mercato = mktCat.marketName,
                                                    .idSport = mktCat.eventType.Id
                                                }
                                                BTMListaMercatiDaAggiungere.Add(nuovoSimpleMarket)
                                            End If
                                        Next
                                        ' An empty batch here means every market with orders is
                                        ' already in the monitor, and the same info box as for no
                                        ' orders is shown.
                                        If BTMListaMercatiDaAggiungere.Count > 0 Then
                                            AddMarketsToMonitor(Me, BTMListaMercatiDaAggiungere, False, False)
                                        Else
                                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_No_Mie_Scomm, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_No_Mie_Scomm, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
                    End If
                Else
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_No_Mie_Scomm, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
                End If
            End If
        Catch ex As Exception
            ' The reflected method is passed to LogError so the log entry names where the failure
            ' happened.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
        End Try
    End Sub


    ''' <summary>
    ''' Selects signals flagged valido and queues any whose market is not already being monitored.
    ''' </summary>
    Private Async Sub AddMonitorSegnali()
        Try
            Dim BTListaMercatiDaAggiungere As New List(Of clSimpleMarketIDS)
            ' The FindAll predicate excludes invalid signals before any market lookup takes place.
            For Each sgn As cl_Segnale In GLOB_GestoreSegnali.getListaSegnali().FindAll(Function(s) s.valido)
                Dim trovato As Boolean = False
                ' The signal's market is looked up among the loaded markets to decide whether it
                ' still needs adding.
                Dim mer As clsBTMercato = modMain.getBTMercatobyID(sgn.marketID)
                If mer IsNot Nothing Then
                    ' A market that is unknown, or known with monitor False, is queued. For
                    ' example, a signal for a market loaded with monitor True is skipped, while
                    ' one with no loaded market is added.
                    If mer.monitor = False Then
                        trovato = True
                    End If
                Else
                    trovato = True
                End If
                If trovato Then
                    ' All fields come from the signal itself, so markets that have not been loaded
                    ' can still be added.
                    Dim nuovoSimpleMarket As New clSimpleMarketIDS With {
                        .idevento = sgn.eventId,
                        .idmercato = sgn.marketID,
                        .descr_evento = sgn.eventName,
                        .descr_mercato = sgn.marketName,
                        .idSport = sgn.eventTypeId
                    }
                    BTListaMercatiDaAggiungere.Add(nuovoSimpleMarket)
                End If
            Next
            If BTListaMercatiDaAggiungere.Count > 0 Then
                AddMarketsToMonitor(Me, BTListaMercatiDaAggiungere, False, False)
            Else
                ' This box uses the signals-specific warning text instead of the orders text used
                ' above.
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_No_Segnali, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ' This builds a "Type.Method(type name,...)" description from reflection. A method
            ' with no parameters gives an empty pair of parentheses.
            Dim descrMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected monitored market in a window that starts on the ladder view.
    ''' </summary>
    Private Async Sub ApriMercatoLadderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApriMercatoLadderTSMI.Click
        Try
            ' Exactly one selected row is required; with zero or several rows selected the click
            ' does nothing.
            If lvmonitor.SelectedItems.Count = 1 Then
                ' The tags of subitems 2, 0 and 3 are passed in that order as the first three
                ' arguments, and "TP_Ladder" selects the starting view. The call is awaited so
                ' that BringToFront runs after the new window has been created.
                Await GLOB_MAINFORM.creaFinestraMercato(CStr(lvmonitor.SelectedItems.Item(0).SubItems(2).Tag), CStr(lvmonitor.SelectedItems.Item(0).SubItems(0).Tag), CStr(lvmonitor.SelectedItems.Item(0).SubItems(3).Tag), "TP_Ladder", "", modoFinMercato.indefinito)
                ' This puts the monitor form back in front of the window just opened.
                Me.BringToFront()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Identical to the ladder handler except that the window opens on the Traderscopio view.
    ''' </summary>
    Private Async Sub ApriFinestraMercatoTraderscopioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApriFinestraMercatoTraderscopioTSMI.Click
        Try
            If lvmonitor.SelectedItems.Count = 1 Then
                ' Same subitem tag order as the ladder handler, with "TP_Traderscopio" as the view
                ' name.
                Await GLOB_MAINFORM.creaFinestraMercato(CStr(lvmonitor.SelectedItems.Item(0).SubItems(2).Tag), CStr(lvmonitor.SelectedItems.Item(0).SubItems(0).Tag), CStr(lvmonitor.SelectedItems.Item(0).SubItems(3).Tag), "TP_Traderscopio", "", modoFinMercato.indefinito)
                Me.BringToFront()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ' Errors are logged and shown here the same way as in the ladder handler.
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
        End Try
    End Sub

End Class
