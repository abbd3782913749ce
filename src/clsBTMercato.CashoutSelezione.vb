' Fills email templates with market and runner values, works out the price for a runner's cash-out
' order, places that cash-out either at once or after a confirmation dialog, and turns API error
' codes into resource messages. Every method reads shared state on the market object:
' btMarketcatalogue for static market data, btMarketbook for live totals, and the BTRunner entries
' numbered 1 to numero_runners. The dialog path gets its proposal from ValutaCashoutDisponibileSel
' and places it through API_PiazzaScommessaCaller. The silent path passes the whole job to
' DoCashoutSelezSilent.
Imports SyriRen.ModApiBetfair
Imports Betfair.ESAClient.Contracts
Imports Betfair.ESAClient.Protocol

Partial Public Class clsBTMercato



    'valori minima e massima P/L e cash out totale; andranno in excel

    '2017.03.13 VALORE CASH OUT TOTALE DEL MERCATO



    Public Function FillVariabiliEmail(ByVal testo As String, ByRef mktesecuzione As clsBTMercato, ByRef esecutorestrat As clsEsecutoreStrat) As String
        ' testo is reassigned after each Replace, so if a lookup fails partway (for example a
        ' Nothing event, competition or executor) the catch returns the text with the earlier
        ' placeholders replaced and the later ones left as written.
        Try
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NOME_STRATEGIA, esecutorestrat.Strategia(False).nome)
            ' Date and time placeholders use the current clock formatted through the BTDATEFORMAT
            ' culture: "d" gives the short date and "T" gives the long time.
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_DATA_ATTUALE, Now.ToString("d", modMain.BTDATEFORMAT))
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_ORA_ATTUALE, Now.ToString("T", modMain.BTDATEFORMAT))
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NOME_MERCATO, Me.btMarketcatalogue.marketName)
            ' The market start time is converted to local time before it is formatted with "g",
            ' the short date plus short time pattern.
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_DATA_INIZIO_MERCATO, Me.btMarketcatalogue.marketStartTime.ToLocalTime.ToString("g", modMain.BTDATEFORMAT))
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NUMERO_SELEZIONI, Me.btMarketcatalogue.runners.Count.ToString)
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NOME_EVENTO, Me.btMarketcatalogue.event.name)
            ' FormatNumber rounds to two decimals with grouping, so 1234.5 becomes 1,234.50 under
            ' a culture that groups with commas.
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_VOLUME_MERCATO, FormatNumber(Me.btMarketbook.totalMatched, 2)) 'BACKLAY Totale
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_MERCATO_MAXPL, FormatNumber(Me.MKT_MaxPL, 2))
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_MERCATO_MINPL, FormatNumber(Me.MKT_MinPL, 2))
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_STATO_MERCATO, btmarketbook.status.tostring())
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_ID_EVENTO, Me.btMarketcatalogue.event.id)
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_ID_MERCATO, Me.btMarketcatalogue.marketId)
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_TIPOMERCATO, Me.btMarketcatalogue.description.marketType)
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NUMEROVINCITORI, Me.btMarketbook.numberOfWinners.ToString)

            ' The elapsed-time text is inserted exactly as it is already held in
            ' TIMELABEL_testotempo.
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_TEMPO_DA_INIZIO, Me.TIMELABEL_testotempo)

            'campionato (per stabilire se si tratta del tennis)
            If Me.idSport = "7" Or Me.idSport = "4339" Then
                ' For sport ids 7 and 4339 the competition placeholder takes the event venue; all
                ' other sports take the competition name. If the chosen source is Nothing, the
                ' placeholder stays in the text.
                If btmarketcatalogue.event.venue IsNot Nothing Then
                    testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NOME_COMPETIZIONE, Me.btMarketcatalogue.event.venue)
                End If
            Else
                If btmarketcatalogue.competition IsNot Nothing Then
                    testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NOME_COMPETIZIONE, Me.btMarketcatalogue.competition.name)
                End If
            End If

            ' Total market cash-out is formatted like the other market totals, two decimals with
            ' grouping.
            testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_MERCATO_CASHOUT, FormatNumber(Me.MKT_cashoutTOT, 2))

            'RISULTATO EVENTO SE DISPONIBILE
            If testo.Contains(My.Resources.RisorseBT.VARIABILI_EMAIL_RISULTATO_EVENTO) Then
                'qui recupero il risultato
                If idSport = "1" Then 'calcio
                    ' The result lookup runs only when the template contains the result
                    ' placeholder, so templates without it never trigger the by-event query. Sport
                    ' id 1 uses getRisBTEvento; ids 2 and 7522 use getTBResultsByEventID. Other
                    ' sports, or a Nothing result, leave the placeholder unchanged.
                    Dim risultato_evento As mod_RisultatiBT.cls_BTRis = getRisBTEvento(idEvento)

                    If risultato_evento IsNot Nothing Then
                        testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_RISULTATO_EVENTO, risultato_evento.GetRisultato)
                    End If
                ElseIf idSport = "2" Or idSport = "7522" Then 'tennis,bask
                    Dim RisultatoEvento As modBFTennisScores.BFTennisResult = getTBResultsByEventID(idEvento)
                    If RisultatoEvento IsNot Nothing Then
                        testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_RISULTATO_EVENTO, getTennisBasketRis(RisultatoEvento, "", ""))
                    End If
                End If
            End If

            'nome selezione vincente(GESTIRE MULTIVINCENTI/VOID E ROSSI)
            Dim allnomiselvincenti As New List(Of String)


            ' Runners are numbered from 1. Each runner that EIBTRVincente flags adds its display
            ' name, so two winners A and B give "A,B".
            For i As Integer = 1 To Me.numero_runners
                If Me.EIBTRVincente(i) Then
                    allnomiselvincenti.Add(Me.BTRunner(i).selectionNameWH) 'MODIFICA 2019.09.17
                End If
            Next

            If allnomiselvincenti.Count > 0 Then
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NOME_SEL_VINCENTE, String.Join(",", allnomiselvincenti))
            Else
                ' With no flagged winner the placeholder is still replaced, with the resource text
                ' wrapped in angle brackets, so the raw tag never reaches the email.
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NOME_SEL_VINCENTE, "<" & My.Resources.RisorseBT.selezione_vincente_non_disponibile & ">")
            End If


            'PL CHIUSO only if PL>0
            If Me.MKT_Chiuso_PL_Lordo > 0 And modOpzioni.BTOptions.Generale.PLNETTO Then
                ' Commission is applied only when the gross closed P/L is positive and the net
                ' option is on. With a multiplier of 0.95, a gross 10 is shown as 9.50. Zero and
                ' losses are shown gross, all in "C2" currency format.
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_MERCATO_CHIUSO_PL, (Me.MKT_Chiuso_PL_Lordo * Me.MoltiplicatoreCommissioni).ToString("C2", modMain.BTNUMBERFORMAT))
            Else
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_MERCATO_CHIUSO_PL, Me.MKT_Chiuso_PL_Lordo.ToString("C2", modMain.BTNUMBERFORMAT))
            End If


            ' Per-runner placeholders are built by putting the runner number in place of %1 in the
            ' resource key, so pass j = 3 targets the keys for runner 3.
            For j As Integer = 1 To Me.numero_runners
                ' The runner's position in btMarketbook.runners comes from idB0SuMarketBook, not
                ' from j. The volume lookup on the marketbook list below depends on that index.
                Dim n0 As Long = Me.BTRunner(j).idB0SuMarketBook
                'qui non uso piu Me.... ma BTRunner(j)...
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_QUOTA_PUNTA.Replace("%1", j.ToString), Me.BTRunner(j).BestAvToBack.ToString())
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_QUOTA_BANCA.Replace("%1", j.ToString), Me.BTRunner(j).BestAvToLay.ToString())
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_NOME_SELEZIONE.Replace("%1", j.ToString), Me.BTRunner(j).selectionNameWH)

                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_VOLUME_SELEZIONE.Replace("%1", j.ToString), Me.btMarketbook.runners.Item(CInt(n0)).totalMatched.ToString("C2", modMain.BTNUMBERFORMAT))
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_CASHOUT_SELEZIONE.Replace("%1", j.ToString), Me.BTRunner(j).CASHOUTDISPONIBILE.valoreCashOut.ToString("C2", modMain.BTNUMBERFORMAT))
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_VINCITAPOT_SELEZIONE.Replace("%1", j.ToString), Me.BTRunner(j).PLSeVince.ToString("C2", modMain.BTNUMBERFORMAT))

                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_UQS.Replace("%1", j.ToString), Me.BTRunner(j).LastPricePrec.ToString)
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_UVS.Replace("%1", j.ToString), Me.BTRunner(j).LastTradedAmount.ToString)
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_MAXQS.Replace("%1", j.ToString), Me.BTRunner(j).maxTradedPrice.ToString)
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_MINQS.Replace("%1", j.ToString), Me.BTRunner(j).minTradedPrice.ToString)

                ' The ladder row stored in RIGAVOLMAX is turned back into a price with
                ' getQuotaRiga before it is written into the text.
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_QUOTAPIUSC.Replace("%1", j.ToString), modLadder.getQuotaRiga(BTRunner(j).RIGAVOLMAX, RigaLadderMax = 349).ToString())
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_VOLUMEQUOTAPIUSC.Replace("%1", j.ToString), Me.BTRunner(j).VolumeMax.ToString())

                ' Both average-price placeholders are filled per runner from
                ' GetPrezzoDiCaricoPunta and GetPrezzoDiCaricoBanca, and their default ToString
                ' output is used as is.
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_QUOTA_MEDIA_SCPUNTA.Replace("%1", j.ToString), Me.GetPrezzoDiCaricoPunta(j).ToString)
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_QUOTA_MEDIA_SCBANCA.Replace("%1", j.ToString), Me.GetPrezzoDiCaricoBanca(j).ToString)
                testo = testo.Replace(My.Resources.RisorseBT.VARIABILI_EMAIL_ID_SELEZIONE.Replace("%1", j.ToString), CStr(Me.BTRunner(j).selectionId))
            Next

            ' The returned text has every recognised placeholder filled in; tags this method does
            ' not know pass through unchanged.
            Return testo
        Catch ex As Exception
            Return testo
        End Try
    End Function


    'ottiene la migliore quota a cui è possibile fare cashout; se la quota richiesta non è disponibile restituisce la quota + o - 1
    Public Function getQuotaCashOut(iBTR As Integer, lato As ModApiBetfair.Side, tipoquota As modStrategie.STRTG_tipoQuoteCashoutGlob) As Decimal
        ' Any exception returns 0, and the guarded ladder steps below also return 0, so callers
        ' must read 0 as "no usable price".
        Try
            Dim Q_ToBack As Decimal
            Dim Q_ToLay As Decimal


            ' When EscludiMieScCalcolo is set, best back and lay prices are recomputed through
            ' getBestAvToBack and getBestAvToLay with True. Otherwise the runner's cached
            ' BestAvToBack and BestAvToLay are used.
            If modOpzioni.BTOptions.CashOut.EscludiMieScCalcolo Then
                Q_ToBack = Me.getBestAvToBack(iBTR, True)
                Q_ToLay = Me.getBestAvToLay(iBTR, True)
            Else
                Q_ToBack = Me.BTRunner(iBTR).BestAvToBack
                Q_ToLay = Me.BTRunner(iBTR).BestAvToLay
            End If

            Dim Valore_CashOut_Selezione As Decimal
            'qui accedo alle quote 1 e 2 del cash out globale
            If lato = Side.BACK Then

                ' For a BACK order, quotadisponibile takes the best back price and piuredditizia
                ' takes the best lay price. The other two modes step one ladder row away from one
                ' of those prices.
                Select Case tipoquota

                    Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibile
                        Valore_CashOut_Selezione = Q_ToBack
                    Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1

                        'qui devo annullare il cash out e
                        If Q_ToBack < 1000 Then
                            ' This moves one row from the best back price by way of getRigaQuota
                            ' and getQuotaRiga. When the price is not below 1000 the step is
                            ' skipped and 0 is returned.
                            Valore_CashOut_Selezione = modLadder.getQuotaRiga(modLadder.getRigaQuota(Q_ToBack, RigaLadderMax = 349) - 1, RigaLadderMax = 349)
                        Else
                            Valore_CashOut_Selezione = 0
                        End If

                    Case modStrategie.STRTG_tipoQuoteCashoutGlob.davantialbook '            lastPriceTraded, quotasuccessivaalbook, davantialbook, piuredditizia
                        If Q_ToLay > 1.01 Then
                            ' This moves one row from the best lay price in the other direction.
                            ' It runs only when that price is above 1.01; otherwise the result is
                            ' 0.
                            Valore_CashOut_Selezione = modLadder.getQuotaRiga(modLadder.getRigaQuota(Q_ToLay, RigaLadderMax = 349) + 1, RigaLadderMax = 349)
                        Else
                            Valore_CashOut_Selezione = 0
                        End If
                    Case modStrategie.STRTG_tipoQuoteCashoutGlob.piuredditizia
                        Valore_CashOut_Selezione = Q_ToLay
                End Select
            Else
                ' A LAY order mirrors the BACK table with the two sides swapped: quotadisponibile
                ' uses lay, piuredditizia uses back, and the ±1 and in-front modes reuse the same
                ' guarded row steps.
                Select Case tipoquota

                    Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibile
                        Valore_CashOut_Selezione = Q_ToLay

                    Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1

                        If Q_ToLay > 1.01 Then
                            Valore_CashOut_Selezione = modLadder.getQuotaRiga(modLadder.getRigaQuota(Q_ToLay, RigaLadderMax = 349) + 1, RigaLadderMax = 349)
                        Else
                            Valore_CashOut_Selezione = 0
                        End If

                    Case modStrategie.STRTG_tipoQuoteCashoutGlob.davantialbook
                        If Q_ToBack < 1000 Then
                            Valore_CashOut_Selezione = modLadder.getQuotaRiga(modLadder.getRigaQuota(Q_ToBack, RigaLadderMax = 349) - 1, RigaLadderMax = 349)
                        Else
                            Valore_CashOut_Selezione = 0
                        End If

                    Case modStrategie.STRTG_tipoQuoteCashoutGlob.piuredditizia
                        Valore_CashOut_Selezione = Q_ToBack


                End Select
            End If

            ' The price is returned unrounded. Any ladder snapping comes only from the
            ' getQuotaRiga calls in the stepped modes.
            Return Valore_CashOut_Selezione
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Cashes out one runner. With confirmation off and forzaconferma False the order goes through
    ''' DoCashoutSelezSilent with no dialog. Otherwise the evaluated cash-out is shown in
    ''' frmScommessaSingola and placed only on OK. Exceptions are caught and their message is shown
    ''' to the user.
    ''' </summary>
    Public Sub DoCashoutSelezione(ByRef FRMchiamante As Form, tipoquota As modStrategie.STRTG_tipoQuoteCashoutGlob, iBTR As Integer, Optional rigacliccata As Long = -1, Optional cashoutdistribuito As Boolean = True, Optional forzaconferma As Boolean = False)

        Try

            ' rigacliccata defaults to -1, meaning no row was clicked. In that case quotacliccata
            ' stays 0 and is passed on that way to both paths.
            Dim quotacliccata As Decimal = 0
            If rigacliccata >= 0 Then
                quotacliccata = modLadder.getQuotaRiga(rigacliccata, RigaLadderMax = 349)

            End If

            If Not modOpzioni.BTOptions.CashOut.Conferma_Cash_Out And forzaconferma = False Then
                Dim meserr As String = ""
                Dim esecutore As clsEsecutoreStrat = Nothing
                ' The silent path sends empty strategy fields and a Nothing executor. It takes its
                ' cancel-bets choice from the options and its persistence from the main form, and
                ' uses a factor of 1.
                Dim BET_cashout As modMain.clCashout = DoCashoutSelezSilent(meserr, esecutore, "", "", iBTR, tipoquota, modOpzioni.BTOptions.CashOut.Cancella_Sc_Cash_Out, quotacliccata, cashoutdistribuito, "", "", modMain.GLOB_MAINFORM.getTipoPersistenzaSel, "", 1D)

                ' Only an order that comes back is logged, with the runner name, the stake and the
                ' price formatted "#.##". A Nothing result shows no message.
                If BET_cashout IsNot Nothing Then
                    modMain.ScriviLogFile("Trading", My.Resources.RisorseBT.CashOutSelezione & " " & Me.BTRunner(iBTR).selectionNameWH & " " & BET_cashout.stake.ToString & " @ " & BET_cashout.quota.ToString("#.##", modMain.BTNUMBERFORMAT), Me.idMercato)
                End If
            Else

                ' This call only evaluates the cash-out and places nothing. Because other runners
                ' may be allowed, the rest of the method uses BET_cashout.iBTR instead of the iBTR
                ' that was passed in.
                Dim BET_cashout As modMain.clCashout = Me.ValutaCashoutDisponibileSel(tipoquota, iBTR, quotacliccata, cashoutdistribuito, modOpzioni.BTOptions.CashOut.ConsentiOrdiniAltraSel)

                ' A price of 0 means the evaluation found no cash-out. The else branch then shows
                ' a timed message for the known error codes; any other code shows nothing.
                If BET_cashout.quota > 0 Then

                    Dim frm As New frmScommessaSingola
                    ' caricamento is set back to False only just before ShowDialog, so all the
                    ' control setup below runs while the flag is on.
                    frm.caricamento = True
                    frm.SetModoCashout(Me, BET_cashout.iBTR, rigacliccata >= 0, Me.TipoQuotaCashout)

                    frm.GBCashoutAv.Visible = True

                    ' A distributed cash-out opens the slider at 50; a single-runner cash-out
                    ' opens it at 100.
                    If cashoutdistribuito Then
                        frm.TrackBar1.Value = 50
                    Else
                        frm.TrackBar1.Value = 100
                    End If

                    frm.chkCancellaScommesse.Visible = True
                    frm.chkCancellaScommesse.Checked = modOpzioni.BTOptions.CashOut.Cancella_Sc_Cash_Out


                    'gestione della persistenza VALUTARE SE UGUALIZZARE A STRATEGIE PERSISTENZA GLOBALE
                    frm.RBPersistNessuna.Checked = modMain.GLOB_MAINFORM.getTipoPersistenzaSel = ModApiBetfair.PersistenceType.LAPSE

                    ' Persistence defaults follow the main form's current setting. The SP option
                    ' is not preset here, though it is read back after OK.
                    frm.RBPersistTieni.Checked = modMain.GLOB_MAINFORM.getTipoPersistenzaSel = ModApiBetfair.PersistenceType.PERSIST

                    ' Only the side chosen by the evaluation can be selected; the opposite radio
                    ' button is disabled.
                    If BET_cashout.lato = Side.BACK Then
                        frm.RBBanca.Enabled = False
                        frm.RBPunta.Checked = True
                    Else
                        frm.RBBanca.Checked = True
                        frm.RBPunta.Enabled = False
                    End If
                    ' The price is selected as a "#.##" string, so it must match the text form of
                    ' the up-down's list items.
                    frm.UDQuota1.SelectedItem = BET_cashout.quota.ToString("#.##", modMain.BTNUMBERFORMAT)

                    '15/02/2018
                    frm.RBPuntaBanca.Enabled = False
                    frm.RBBancaPunta.Enabled = False
                    frm.RBPBSubito.Enabled = False
                    frm.Text = My.Resources.RisorseBT.Conferma_Cash_Out_Selezione

                    ' The stake control is hidden. The stake that is actually placed is read from
                    ' lblStake1.Tag after OK, not from UDStake1.
                    frm.UDStake1.Value = BET_cashout.stake
                    frm.UDStake1.Visible = False
                    frm.lblSelezione.Text = Me.BTRunner(BET_cashout.iBTR).selectionNameWH


                    frm.aggiornaFinestra()

                    frm.AggiornaPrevisioneCashout() 'chiamato qui per pagare la rincorsa
                    frm.BtnInvia.Select()


                    ' Topmost windows are lowered before the modal dialog. The Finally block
                    ' restores them and disposes the form even if the dialog or the placement
                    ' throws.
                    modMain.UnTopMostAll()
                    Try
                    frm.caricamento = False
                    frm.ShowDialog(FRMchiamante)

                    If frm.DialogResult = DialogResult.OK Then
                        ' Before the new order, bets on the runner on both sides across the whole
                        ' 1.01 to 1000 range are cancelled and its stop-loss entries are deleted.
                        If frm.chkCancellaScommesse.Checked Then
                            'qui cancello le scommesse sulla selezione
                            GestisciCancellaScommesse(BET_cashout.iBTR, modStrategie.STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "")
                            DeleteStopLossTrading("", modStrategie.STRTG_tipoLato.Entrambi, BET_cashout.iBTR, 1.01D, 1000D, True) '2016
                        End If

                        ' The price is read back from the dialog text, so a price the user edited
                        ' overrides the evaluated one.
                        Dim quota As Decimal = modMain.ValoreDecDaTXT(frm.UDQuota1.Text)
                        ' Persistence follows whichever radio button is checked; with none checked
                        ' it keeps its default value.
                        Dim tipoPersistenza As PersistenceType = Nothing
                        If frm.RBPersistNessuna.Checked Then
                            tipoPersistenza = PersistenceType.LAPSE
                        ElseIf frm.RBPersistTieni.Checked Then
                            tipoPersistenza = PersistenceType.PERSIST
                        ElseIf frm.rbPersistSP.Checked Then
                            tipoPersistenza = PersistenceType.MARKET_ON_CLOSE
                        End If
                        ' The side comes from RBPunta: BACK when it is checked, otherwise LAY. The
                        ' order goes to the runner chosen by the evaluation.
                        Me.API_PiazzaScommessaCaller("", 0, "", My.Resources.RisorseBT.CashOutSelezione, CType(IIf(frm.RBPunta.Checked, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY), ModApiBetfair.Side), quota, CDec(frm.lblStake1.Tag), BET_cashout.iBTR, False, tipoPersistenza, False, 0, 0, False, False, 0, 0, False, False, False, False, False, 0, "", "", "", "", False, False, "")


                    End If

                    Finally
                    frm.Close()
                    frm.Dispose()
                    modMain.ReTopMostAll(FRMchiamante)
                    End Try
                Else
                    ' Each recognised evaluation error shows a timed resource message using the
                    ' same size and 10000 timeout as the exception handler.
                    If BET_cashout.errore = modMain.BTErrorCode.StakeTroppoBasso Then
                        modMain.MessaggioErroreTemporizzato(My.Resources.RisorseBT.StakeBasso, 300, 220, 10000, -1, -1, False)
                    ElseIf BET_cashout.errore = modMain.BTErrorCode.IPR Then
                        modMain.MessaggioErroreTemporizzato(My.Resources.RisorseBT.ERR_CO_SEL_AUTOMAZIONE_IPR, 300, 220, 10000, -1, -1, False)
                    ElseIf BET_cashout.errore = modMain.BTErrorCode.EsitiGiaEqualizzati Then
                        modMain.MessaggioErroreTemporizzato(My.Resources.RisorseBT.ERR_CO_SEL_GIAEQ, 300, 220, 10000, -1, -1, False)
                    ElseIf BET_cashout.errore = modMain.BTErrorCode.NoQuotePerBancare Then
                        modMain.MessaggioErroreTemporizzato(My.Resources.RisorseBT.ERR_NoQuotePerBancare, 300, 220, 10000, -1, -1, False)
                    ElseIf BET_cashout.errore = modMain.BTErrorCode.NoQuotePerPuntare Then
                        modMain.MessaggioErroreTemporizzato(My.Resources.RisorseBT.ERR_NoQuotePerPuntare, 300, 220, 10000, -1, -1, False)
                    End If


                End If
            End If

        Catch ex As Exception
            ' Any exception in either path is shown to the user as a timed message and is not
            ' passed back to the caller.
            modMain.MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try
    End Sub
    ''' <summary>
    ''' Known API error code strings map to resource texts. Any other string is returned unchanged,
    ''' so "MARKET_SUSPENDED" gets the resource text while an unlisted code is shown as it came.
    ''' </summary>
    Private Function TraduzioneErroreAPI(MessaggioErrorein As String) As String
        Select Case MessaggioErrorein

            Case "INSUFFICIENT_FUNDS"
                Return My.Resources.RisorseBT.API_ERR_INSUFFICIENT_FUNDS
            Case "BET_ACTION_ERROR"
                Return My.Resources.RisorseBT.API_ERR_BET_ACTION_ERROR
            Case "LOSS_LIMIT_EXCEEDED"
                Return My.Resources.RisorseBT.API_ERR_LOSS_LIMIT_EXCEEDED
            Case "MARKET_SUSPENDED"
                Return My.Resources.RisorseBT.API_ERR_MARKET_SUSPENDED
            Case "BET_TAKEN_OR_LAPSED"
                Return My.Resources.RisorseBT.API_ERR_BET_TAKEN_OR_LAPSED
            Case "INVALID_PERSISTENCE_TYPE"
                Return My.Resources.RisorseBT.API_ERR_INVALID_PERSISTENCE_TYPE
            Case "INVALID_BET_SIZE"
                Return My.Resources.RisorseBT.API_ERR_INVALID_BET_SIZE
            Case "REGULATOR_IS_NOT_AVAILABLE"
                Return My.Resources.RisorseBT.API_ERR_REGULATOR_IS_NOT_AVAILABLE
            Case "CANCELLED_NOT_PLACED"
                Return My.Resources.RisorseBT.API_ERR_CANCELLED_NOT_PLACED
            Case "ERROR_IN_ORDER"
                Return My.Resources.RisorseBT.API_ERR_ERROR_IN_ORDER
            Case "INVALID_PROFIT_RATIO"
                Return My.Resources.RisorseBT.API_ERR_INVALID_PROFIT_RATIO
            Case Else
                Return MessaggioErrorein
        End Select
    End Function

End Class
