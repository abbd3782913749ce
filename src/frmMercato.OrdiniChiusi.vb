' Both handlers in this part of the market form react to user actions and market closure. The menu
' click handler opens another market window through the main form, reading the target ids from the
' clicked item's Tag. CompilaLVOrdiniChiusi fills the orders list view with closed orders. In
' simulation mode those orders come from each runner's simulated orders; otherwise they come from
' a listClearedOrders request for this form's market. Afterwards, once final profit and loss have
' been read or when simulating, it writes the gross result to the status label, the timer window
' and the runners list.
Imports Newtonsoft.Json

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Crea la finestra del mercato selezionato 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Async Sub mnumercatievento_click(sender As Object, e As EventArgs)

        ' Any failure is logged and shown, and ends the handler without opening a window.
        Try
            ' For sport id "7" the Tag holds two comma-separated values, passed as the second and
            ' third arguments in place of the current event id and the Tag. A Tag without a comma
            ' makes valore(1) throw, which ends up in the Catch below.
            If m_btmercato.idSport = "7" Then
                Dim valore() As String = sender.tag.Split(",")
                Await GLOB_MAINFORM.creaFinestraMercato(m_btmercato.idSport, valore(0), valore(1), "", "", modoFinMercato.indefinito)
            Else
                ' For every other sport the window opens on the current event, with the whole Tag
                ' used as the market argument.
                Await GLOB_MAINFORM.creaFinestraMercato(m_btmercato.idSport, m_btmercato.idEvento, CStr(sender.tag), "", "", modoFinMercato.indefinito)
            End If
        Catch ex As Exception
            ' The reflected current method lets LogError record where the failure happened.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
            ' Unlike CompilaLVOrdiniChiusi, this handler also shows the error to the user in a
            ' warning box.
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try

    End Sub


#Region "Oggetti Storicizzazione"



    ''' <summary>
    ''' Compila il listview degli ordini chiusi
    ''' </summary>
    ''' <remarks></remarks>
    Private Async Sub CompilaLVOrdiniChiusi()

        ' Being Async Sub, nothing awaits this routine, so every error must be caught here.
        ' Failures are only logged, and the list keeps whatever it already showed.
        Try

            ' The two branches build rows with the same column layout: 0 bet id, 1 selection, 2
            ' bet type, 3 side, 4 persistence, 5 placed, 6 price, 7 size, 8 matched, 9 blank, 10
            ' average price, 11 outcome, 12 execution date, 13 win amount, 14 loss amount, 15 and
            ' 16 blank.
            If ModoSIMULAZIONE Then
                ' Compila usando gli ordini in SIMULAZIONE
                lvOrdini.Items.Clear()
                ' Runners are indexed from 1 to m_numero_runners, matching how BTRunner is
                ' addressed throughout this routine.
                For cont As Integer = 1 To m_numero_runners
                    Dim idB0Runner = m_btmercato.BTRunner(cont).idB0SuMarketBook
                    Dim idb0Master = m_btmercato.BTRunner(cont).idB0SuMarketCat
                    Dim mioOrdineSIMULAZIONE As List(Of BookOrder) = m_btmercato.BTRunner(cont).OrdiniSIMULAZIONE
                    ' Tiro fuori gli ordini matchati
                    Dim listaOrdiniMatchati As List(Of BookOrder) = mioOrdineSIMULAZIONE.FindAll(Function(o) o.sizeMatched > 0)
                    ' Only simulated orders with some matched stake become rows. Unmatched ones
                    ' have no outcome to show.
                    For Each ordine In listaOrdiniMatchati

                        ' aggiungo ordine a listview
                        Dim op As ListViewItem = lvOrdini.Items.Add(ordine.betId) : op.ForeColor = Drawing.Color.Gray
                        With op
                            ' Without this, the per-column fonts and colours set below would be
                            ' ignored in favour of the item's style.
                            .UseItemStyleForSubItems = False
                            .SubItems.Add(m_btmercato.BTRunner(cont).selectionNameWH)
                            ' Keeping the runner index on the selection cell lets later code find
                            ' the runner from a row.
                            .SubItems(1).Tag = cont
                            .SubItems.Add(getDescrBreveTipoScommessa(ordine.orderType))
                            .SubItems.Add(IIf(ordine.side = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString)
                            .SubItems.Add(getDescrPersistenza(ordine.persistenceType))
                            .SubItems.Add(ordine.placedDate.ToLocalTime.ToString("G", BTDATEFORMAT))
                            .SubItems.Add(ordine.price.ToString)
                            .SubItems(6).Font = font9bold
                            .SubItems.Add(ordine.size.ToString("C2", BTNUMBERFORMAT))
                            .SubItems(7).Font = font9bold
                            .SubItems.Add(ordine.sizeMatched.ToString("C2", BTNUMBERFORMAT))
                            .SubItems.Add("")
                            .SubItems.Add(ordine.avgPriceMatched.ToString("#0.00", BTNUMBERFORMAT))

                            ' Determino se l'ordine è vincente o no, in base allo stato del cavallo anziché allo status dell'ordine
                            Dim vinta As Boolean = (m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(cont).idB0SuMarketBook).status = RunnerStatus.PLACED Or m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(cont).idB0SuMarketBook).status = RunnerStatus.WINNER)
                            ' The outcome comes from the runner's status, not from the order. A
                            ' BACK wins when the runner is PLACED or WINNER, and a LAY wins when
                            ' it is neither.
                            Dim esitoVincente As Boolean = (vinta And ordine.side = ModApiBetfair.Side.BACK) Or (Not vinta And ordine.side = ModApiBetfair.Side.LAY)
                            .SubItems.Add(IIf(esitoVincente, My.Resources.RisorseBT.VINCENTE, My.Resources.RisorseBT.PERDENTE).ToString)
                            Dim execdate As DateTime = m_btmercato.getExecDate(ordine.betId, False)
                            ' Comparing a DateTime with Nothing tests for its default value, which
                            ' is how a missing execution date is detected.
                            If execdate = Nothing Then
                                .SubItems.Add(My.Resources.RisorseBT.Non_Disp_Abbr)
                            Else
                                .SubItems.Add(execdate.ToString("G", BTDATEFORMAT))
                            End If

                            ' Winning and losing amounts go into separate columns, and the unused
                            ' one is left blank so every row keeps the same number of cells.
                            If esitoVincente Then
                                ' Win bet
                                Dim winprofit As Decimal
                                If ordine.side = ModApiBetfair.Side.BACK Then
                                    ' Example: a BACK matched for 10 at an average of 3.0 wins
                                    ' (3.0 - 1) * 10 = 20. A LAY matched for 10 wins just the 10
                                    ' stake.
                                    winprofit = CDec((ordine.avgPriceMatched - 1) * ordine.sizeMatched)
                                Else
                                    winprofit = (CDec(ordine.sizeMatched))
                                End If
                                .SubItems.Add(winprofit.ToString("C2", BTNUMBERFORMAT))
                                .SubItems.Add("")
                                .SubItems(ORDINICOLONNASEVINCE).ForeColor = temaSelezionato.testoLVverde
                                .SubItems(11).ForeColor = temaSelezionato.testoLVverde
                            Else
                                ' Lose bet
                                Dim loseprofit As Decimal
                                If ordine.side = ModApiBetfair.Side.BACK Then
                                    ' The same bets lost give -10 for the BACK, and -(3.0 - 1) *
                                    ' 10 = -20 for the LAY, which is its liability.
                                    loseprofit = CDec(-ordine.sizeMatched)
                                Else
                                    loseprofit = CDec(-(ordine.avgPriceMatched - 1) * ordine.sizeMatched)
                                End If
                                .SubItems.Add("")
                                .SubItems.Add(loseprofit.ToString("C2", BTNUMBERFORMAT))
                                .SubItems(14).ForeColor = temaSelezionato.testoLVrosso
                                .SubItems(11).ForeColor = temaSelezionato.testoLVrosso
                            End If

                            .SubItems(11).Font = font9bold
                            .SubItems(ORDINICOLONNASEVINCE).Font = font9bold
                            .SubItems(14).Font = font9bold
                            ' Two blank cells fill the trailing columns so the row has the full
                            ' width.
                            .SubItems.Add("")
                            .SubItems.Add("")

                            .Tag = ordine.betId
                        End With
                    Next
                Next
                ' In simulation the status label shows the gross final result only when some bet
                ' was matched. Otherwise it says the market is closed with none of the user's bets
                ' matched.
                If m_btmercato.MKT_TotMyBetsMatched > 0 Then
                    TSL_Chiusura.Text = $"{My.Resources.RisorseBT.Risultato_Lordo_Finale}: {m_btmercato.MKT_Chiuso_PL_Lordo.ToString("C2", BTNUMBERFORMAT)}"
                    TSL_Chiusura.ForeColor = getColorFromDecimal(m_btmercato.MKT_Chiuso_PL_Lordo, False)
                Else
                    TSL_Chiusura.Text = $"{My.Resources.RisorseBT.MERCATO_CHIUSO} | {My.Resources.RisorseBT.Nessuna_mia_scommessa_abbinata}"
                    TSL_Chiusura.Invalidate()
                End If
            Else
                ' Compila usando ordini reali con le API
                Dim risposta As String = Await ModApiBetfair.PostHttpClientRequest("{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listClearedOrders"",  ""params"": {""betStatus"": ""SETTLED"", ""includeItemDescription"":""true"", ""marketIds"": [ """ + FRMMKT_idMercato + """]  } ,""id"": 1  }")
                ' Deserializzo l'oggetto
                Dim JSONModel As ModApiBetfair.listClearedOrders_Root = JsonConvert.DeserializeObject(Of ModApiBetfair.listClearedOrders_Root)(risposta)
                ' If the response cannot be deserialized or has no result, the list is not cleared
                ' and its earlier rows stay.
                If JSONModel IsNot Nothing Then
                    If JSONModel.result IsNot Nothing Then
                        lvOrdini.Items.Clear()
                        For Each ordine In JSONModel.result.clearedOrders
                            Dim op As ListViewItem = lvOrdini.Items.Add(ordine.betId)
                            op.UseItemStyleForSubItems = False
                            op.SubItems.Add(m_btmercato.getNomeSelezioneWHDaId(ordine.selectionId, ordine.handicap))
                            op.SubItems.Add(modMain.getDescrBreveTipoScommessa(ordine.orderType))
                            op.SubItems.Add(IIf(ordine.side = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString)
                            op.SubItems.Add(modMain.getDescrPersistenza(ordine.persistenceType))
                            op.SubItems.Add(ordine.placedDate.ToLocalTime.ToString("G", BTDATEFORMAT))
                            ' Real cleared orders fill both the size and matched columns with
                            ' sizeSettled, and the price column with the requested price.
                            op.SubItems.Add(ordine.priceRequested.ToString)
                            op.SubItems(6).Font = font9bold
                            op.SubItems.Add(ordine.sizeSettled.ToString("C2", BTNUMBERFORMAT))
                            op.SubItems(7).Font = font9bold
                            op.SubItems.Add(ordine.sizeSettled.ToString("C2", BTNUMBERFORMAT))
                            op.SubItems.Add("")
                            op.SubItems.Add(ordine.priceMatched.ToString("#0.00", BTNUMBERFORMAT))
                            ' Here the outcome is taken from the exchange's betOutcome. The
                            ' displayed amount is its reported profit rather than a value computed
                            ' locally.
                            op.SubItems.Add(IIf(ordine.betOutcome = "WON", My.Resources.RisorseBT.VINCENTE, My.Resources.RisorseBT.PERDENTE))
                            Dim execdate As DateTime = m_btmercato.getExecDate(ordine.betId, False)
                            If execdate = Nothing Then
                                op.SubItems.Add(My.Resources.RisorseBT.Non_Disp_Abbr)
                            Else
                                op.SubItems.Add(execdate.ToString("G", BTDATEFORMAT))
                            End If
                            If ordine.betOutcome = "WON" Then
                                op.SubItems.Add(ordine.profit.ToString("C2", BTNUMBERFORMAT))
                                op.SubItems.Add("")
                                op.SubItems(ORDINICOLONNASEVINCE).ForeColor = temaSelezionato.testoLVverde
                                op.SubItems(11).ForeColor = temaSelezionato.testoLVverde
                            Else
                                op.SubItems.Add("")
                                op.SubItems.Add(ordine.profit.ToString("C2", BTNUMBERFORMAT))
                                op.SubItems(14).ForeColor = temaSelezionato.testoLVrosso
                                op.SubItems(11).ForeColor = temaSelezionato.testoLVrosso
                            End If
                            op.SubItems(11).Font = font9bold
                            op.SubItems(ORDINICOLONNASEVINCE).Font = font9bold
                            op.SubItems(14).Font = font9bold
                            op.SubItems.Add("")
                            op.SubItems.Add("")
                            op.Tag = ordine.betId
                        Next
                        'aggiorno conteggio numero scommesse
                        TP_Scommesse.Text = "[" & lvOrdini.Items.Count & "] " & My.Resources.RisorseBT.Riepilogo

                    End If
                End If
            End If

            lvOrdini.Visible = True

            'SOLO SE MERCATO FINITO, COMPILO Colonne vinte Perse
            If m_btmercato.LettiPLFinali Or ModoSIMULAZIONE Then
                If m_btmercato.MKT_TotMyBetsMatched > 0 Then
                    TSL_Chiusura.Text = $"{My.Resources.RisorseBT.Risultato_Lordo_Finale}: {m_btmercato.MKT_Chiuso_PL_Lordo.ToString("C2", BTNUMBERFORMAT)}"
                    TSL_Chiusura.ForeColor = getColorFromDecimal(m_btmercato.MKT_Chiuso_PL_Lordo, False)
                    ' The timer window is optional. When it exists, its running indicator image is
                    ' removed and the label shows the closing result instead.
                    If Not myfrmTimer Is Nothing Then
                        With myfrmTimer
                            .lblincorso.Image = Nothing
                            .lblincorso.BackColor = temaSelezionato.labelBG
                            Dim plMostrato As Decimal = m_btmercato.MKT_Chiuso_PL_Lordo
                            ' Commission is applied only to a positive result when the net P&L
                            ' option is on. A loss is shown at its gross value.
                            If BTOptions.Generale.PLNETTO And plMostrato > 0 Then
                                plMostrato = plMostrato * m_btmercato.MoltiplicatoreCommissioni
                            End If
                            .lblincorso.Text = plMostrato.ToString("C2", BTNUMBERFORMAT)
                            .lblincorso.ForeColor = getColorFromDecimal(plMostrato, False)
                            .lblincorso.Visible = True
                        End With
                    End If
                End If
                ' Each row of LVCasi carries its runner index in Tag. Columns 8 and 9 there show
                ' the runner's closed gross P&L, coloured by its sign, or are blanked.
                For Each itm As ListViewItem In LVCasi.Items
                    Dim cont As Integer = itm.Tag
                    ' Runners with no executed back or lay amount get both columns cleared rather
                    ' than a zero result.
                    If m_btmercato.BTRunner(cont).ImportoTotaleOrdiniBExec + m_btmercato.BTRunner(cont).ImportoTotaleOrdiniLExec > 0 Then
                        Dim mkPL As Decimal = m_btmercato.BTRunner(cont).MKT_Chiuso_PL_Lordo
                        SetLVSubItem(itm.SubItems(8), mkPL.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(mkPL, False), True)
                        SetLVSubItem(itm.SubItems(9), "", Nothing, Nothing, False)
                    Else
                        SetLVSubItem(itm.SubItems(8), "", Nothing, Nothing, False)
                        SetLVSubItem(itm.SubItems(9), "", Nothing, Nothing, False)
                    End If
                Next
            End If

        Catch ex As Exception
            ' Errors are logged with the current method and are not shown to the user.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
        End Try

    End Sub


#End Region

End Class
