' Handles automatic cash-out and bet cancellation for one market, working over the 1-based
' BTRunner array up to numero_runners. CalcolaCashoutDisponibili gets each runner's available
' cash-out from ValutaCashoutDisponibileSel and fires a single-runner cash-out once an armed
' threshold is reached. SetCashOutAutomaticoTot and SetCashoutAutomaticoSel set those thresholds
' through a modal dialog and share TipoQuotaCashout. DoCashoutTotaleSilent uses the same
' evaluation for every runner, can clear open bets through GestisciCancellaScommesse first, and
' then places the closing bets. VerificaSeDaRipetere re-places a bet linked to a trigger order and
' counts its repetitions until none are left.
Imports Betfair.ESASwagger.Model

Partial Public Class clsBTMercato

    ''' <summary>
    ''' Sums one scenario's P/L and widens the extremes with it. Runners in listaidvin add
    ''' FLUSSICASHOUT(1) and all others add FLUSSICASHOUT(2). Example with three runners and
    ''' listaidvin = {2}, where flows (1)/(2) are r1 10/-5, r2 20/-3 and r3 8/-4: the sum is -5 + 20
    ''' - 4 = 11. The extremes only ever widen, so the values they hold before the first scenario
    ''' act as floors and ceilings.
    ''' </summary>
    Private Sub calcoloRangePLScenario(ByVal listaidvin As List(Of Integer), ibtrb1 As Integer, ByRef PLMaxMKT As Decimal, ByRef PLMinMKT As Decimal)
        'calcola il P/L relativo ad una singolo scenario
        'settando inoltre PLSeVinceMin e PLSeVince
        Dim PL_sel As Decimal = 0
        ' Runners are 1-based, so index 0 of BTRunner is never read here.
        For irunner = 1 To numero_runners
            If listaidvin.Contains(irunner) Then
                PL_sel += BTRunner(irunner).FLUSSICASHOUT(1)
            Else
                PL_sel += BTRunner(irunner).FLUSSICASHOUT(2)
            End If
        Next
        ' Keeps runner ibtrb1's best and worst result across every scenario passed for it, not
        ' just the current one.
        If PL_sel > Me.BTRunner(ibtrb1).PLSeVince Then Me.BTRunner(ibtrb1).PLSeVince = PL_sel
        If PL_sel < Me.BTRunner(ibtrb1).PLSeVinceMin Then Me.BTRunner(ibtrb1).PLSeVinceMin = PL_sel

        ' The market range is compared against the runner's running extremes, not PL_sel. The
        ' ByRef PLMaxMKT and PLMinMKT therefore end up covering every runner processed with the
        ' same pair of variables.
        If Me.BTRunner(ibtrb1).PLSeVince > PLMaxMKT Then
            PLMaxMKT = Me.BTRunner(ibtrb1).PLSeVince
        End If
        If Me.BTRunner(ibtrb1).PLSeVinceMin < PLMinMKT Then
            PLMinMKT = Me.BTRunner(ibtrb1).PLSeVinceMin
        End If

    End Sub
    Private Sub VerificaSeDaRipetere(ByVal idOrdineTrigger As String)
        Try
            ' Only the first pending entry whose idTrigger equals the incoming order id is handled
            ' on each call.
            Dim scommessaDaRipetere As clScommessaDaRipetere = mkt_ordinidaripetere.Find(Function(mk) mk.idTrigger = idOrdineTrigger)
            If scommessaDaRipetere IsNot Nothing Then
                ' When chasing is on, the price is recomputed from the current ladder instead of
                ' reusing the stored quotaScommessa. For BACK it moves deltaTicksInseguimentoRip
                ' rows below the best back row, and for LAY the same number of rows above the best
                ' lay row. The result is written back into the entry, so later repetitions start
                ' from it.
                If scommessaDaRipetere.inseguimentoRip Then
                    If scommessaDaRipetere.lato = ModApiBetfair.Side.BACK Then
                        scommessaDaRipetere.quotaScommessa = getQuotaRiga(getBestRowAvToBack(scommessaDaRipetere.iBTR, False) - scommessaDaRipetere.deltaTicksInseguimentoRip, RigaLadderMax = 349)
                    Else
                        scommessaDaRipetere.quotaScommessa = getQuotaRiga(getBestRowAvToLay(scommessaDaRipetere.iBTR, False) + scommessaDaRipetere.deltaTicksInseguimentoRip, RigaLadderMax = 349)
                    End If
                End If
                ' The label number is RipetizioniEseguite + 1, so the first repeat is labelled 1.
                ' The entry's idTrigger is passed through to the new bet together with its
                ' stop-loss settings.
                API_PiazzaScommessaCaller("", 0, "", String.Format(My.Resources.RisorseBT.Ripetizione_Scommessa_Nro, (scommessaDaRipetere.RipetizioniEseguite + 1).ToString),
                                          scommessaDaRipetere.lato, scommessaDaRipetere.quotaScommessa,
                                          scommessaDaRipetere.sizeScommessa, scommessaDaRipetere.iBTR, False, scommessaDaRipetere.persistenza, True,
                                          0, scommessaDaRipetere.deltaTicks,
                                          scommessaDaRipetere.isSmart, scommessaDaRipetere.StopLoss, scommessaDaRipetere.SLAttivaATicks, scommessaDaRipetere.SLPiazzaATicks,
                                          True, scommessaDaRipetere.SLInsegui, True, scommessaDaRipetere.SLSmart, False, 0, "", scommessaDaRipetere.idTrigger, "", "", False, False, "")
                ' The count goes up only after the placement call returns. If that call throws,
                ' the catch below swallows it and the same repetition is tried again on the next
                ' trigger.
                scommessaDaRipetere.RipetizioniEseguite += 1
                ' The test is exact equality, so with RipetizioniRichieste = 3 the entry is
                ' removed straight after the third placement.
                If scommessaDaRipetere.RipetizioniEseguite = scommessaDaRipetere.RipetizioniRichieste Then
                    mkt_ordinidaripetere.Remove(scommessaDaRipetere)
                End If
            End If
        Catch ex2 As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Edits the market-wide automatic cash-out settings. The dialog is filled from the
    ''' cashoutAutoTOT_* fields, and the values are copied back only when the user confirms with OK.
    ''' </summary>
    Public Sub SetCashOutAutomaticoTot()
        'modifica parametri cashout totale automatico
        Try
            Dim frmCAA As New frmCashoutAutomatico
            frmCAA.lblNomeSelezione.Text = getTitoloMercato(False)
            frmCAA.Text = My.Resources.RisorseBT.Cash_Out_Totale_Automatico
            frmCAA.chkCashoutAttivo.Text = My.Resources.RisorseBT.Attiva_CO_Automatico
            ' The placeholder in the CashOut_Esec_Auto text is filled with an empty string here.
            frmCAA.Label1.Text = String.Format(My.Resources.RisorseBT.CashOut_Esec_Auto, "")
            frmCAA.chkCashoutAttivo.Checked = Me.cashoutAutoTOT_ON
            frmCAA.chkdisattivasosp.Checked = Me.cashoutAutoTOT_DisSosp
            frmCAA.NUP_Cashout_Auto.Value = Me.cashoutAutoTOT_VAL
            frmCAA.chkCancellaScommesse.Checked = Me.cashoutAutoTOT_Canc
            frmCAA.chkNetto.Checked = Me.cashoutAutoTOT_Netto
            ' TipoQuotaCashout is an index shared with the per-runner dialog, so changing it in
            ' either dialog changes the price type used by every cash-out evaluation.
            frmCAA.cmbTipoQuote.SelectedIndex = Me.TipoQuotaCashout
            If frmCAA.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.cashoutAutoTOT_ON = frmCAA.chkCashoutAttivo.Checked
                Me.cashoutAutoTOT_VAL = frmCAA.NUP_Cashout_Auto.Value
                Me.cashoutAutoTOT_DisSosp = frmCAA.chkdisattivasosp.Checked
                Me.cashoutAutoTOT_Canc = frmCAA.chkCancellaScommesse.Checked
                Me.cashoutAutoTOT_Netto = frmCAA.chkNetto.Checked
                Me.TipoQuotaCashout = frmCAA.cmbTipoQuote.SelectedIndex
                ' The event is raised on every OK, even when the price type did not change.
                RaiseEvent CambiatoTipoQuotaCashout(Me)
            End If
            frmCAA.Close()
            ' The log line is written after the dialog closes whatever the dialog result, and it
            ' shows the threshold as currency, with a NET suffix when net mode is set.
            ScriviLogFile("Trading", "(" & My.Resources.RisorseBT.ATTIVAZIONE & ") " & My.Resources.RisorseBT.Cash_Out_Totale_Automatico & " | " & Me.getTitoloMercato(False) & " | " & Me.cashoutAutoTOT_VAL.ToString("C2", BTNUMBERFORMAT) & IIf(Me.cashoutAutoTOT_Netto, " (NET)", ""), Me.idMercato)

        Catch ex2 As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same dialog as the total version, but it reads and writes the CashoutSELautomatico* fields
    ''' of one runner, which CalcolaCashoutDisponibili later checks.
    ''' </summary>
    Public Sub SetCashoutAutomaticoSel(ByVal indicerunner As Integer)
        Try
            Dim frmCashoutAutoSel As New frmCashoutAutomatico
            With Me.BTRunner(indicerunner)
                frmCashoutAutoSel.Text = My.Resources.RisorseBT.Cash_Out_Automatico & " | " & btMarketcatalogue.[event].name
                frmCashoutAutoSel.chkCashoutAttivo.Checked = .CashoutSELautomaticoON
                frmCashoutAutoSel.NUP_Cashout_Auto.Value = .CashoutSELautomaticoVAL
                frmCashoutAutoSel.lblNomeSelezione.Text = .selectionNameWH
                frmCashoutAutoSel.chkCancellaScommesse.Checked = .CashoutSELautomaticoCancella
                frmCashoutAutoSel.chkdisattivasosp.Checked = .CashoutSELautomaticoDisattivaSosp
                frmCashoutAutoSel.cmbTipoQuote.SelectedIndex = Me.TipoQuotaCashout
                frmCashoutAutoSel.chkNetto.Checked = .CashoutSELautomaticoNetto
                ' Only runners with index 45 or below get a selection colour and a matching text
                ' colour; higher indexes keep the label's default colours.
                If indicerunner <= 45 Then
                    frmCashoutAutoSel.lblNomeSelezione.BackColor = BTOptions.Colori.ColoriSel(indicerunner)
                    frmCashoutAutoSel.lblNomeSelezione.ForeColor = IdealTextColor(frmCashoutAutoSel.lblNomeSelezione.BackColor)
                End If
                If frmCashoutAutoSel.ShowDialog = Windows.Forms.DialogResult.OK Then
                    .CashoutSELautomaticoON = frmCashoutAutoSel.chkCashoutAttivo.Checked
                    .CashoutSELautomaticoVAL = frmCashoutAutoSel.NUP_Cashout_Auto.Value
                    .CashoutSELautomaticoCancella = frmCashoutAutoSel.chkCancellaScommesse.Checked
                    .CashoutSELautomaticoDisattivaSosp = frmCashoutAutoSel.chkdisattivasosp.Checked
                    .CashoutSELautomaticoNetto = frmCashoutAutoSel.chkNetto.Checked
                    ' Writes back the market-level TipoQuotaCashout as well, not a per-runner
                    ' value.
                    Me.TipoQuotaCashout = frmCashoutAutoSel.cmbTipoQuote.SelectedIndex
                    ScriviLogFile("Trading", "(" & My.Resources.RisorseBT.ATTIVAZIONE & ") " & My.Resources.RisorseBT.Cash_Out_Automatico & " | " & Me.getTitoloMercato(False) & " | " & .selectionNameWH & " | " & .CashoutSELautomaticoVAL.ToString("C2", BTNUMBERFORMAT) & IIf(.CashoutSELautomaticoNetto, " (NET)", ""), Me.idMercato)
                    ' Raised after the log write, and only on OK.
                    RaiseEvent VariatoCOAutoSel(Me, indicerunner)
                End If
            End With
            frmCashoutAutoSel.Close()
        Catch ex2 As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Meant to run on each refresh. It recomputes every runner's CASHOUTDISPONIBILE, so other code
    ''' reading that field sees the latest evaluation.
    ''' </summary>
    Private Sub CalcolaCashoutDisponibili()
        'verifica se ci sono cashout singoli da fare, senza passare per le strategie
        Try
            Dim qualcashoutdisponibile As Boolean
            For i = 1 To Me.numero_runners
                With Me.BTRunner(i)
                    ' A quota of 0 in the result means no cash-out can currently be priced for
                    ' that runner.
                    .CASHOUTDISPONIBILE = ValutaCashoutDisponibileSel(Me.TipoQuotaCashout, i, 0, True, BTOptions.CashOut.ConsentiOrdiniAltraSel)
                    qualcashoutdisponibile = qualcashoutdisponibile Or .CASHOUTDISPONIBILE.quota > 0
                    If .CashoutSELautomaticoON AndAlso .CASHOUTDISPONIBILE.quota > 0 Then
                        ''verifica se la soglia di cashout è stata raggiunta
                        Dim valcashoutdisp = .CASHOUTDISPONIBILE.valoreCashOut
                        ' Net mode scales only positive values by MoltiplicatoreCommissioni. For
                        ' example, a value of 10 with a multiplier of 0.95 becomes 9.5, which does
                        ' not reach a threshold of 10. Negative values are compared unscaled.
                        If valcashoutdisp > 0 And .CashoutSELautomaticoNetto Then
                            valcashoutdisp = valcashoutdisp * Me.MoltiplicatoreCommissioni
                        End If
                        If valcashoutdisp >= .CashoutSELautomaticoVAL Then
                            ' Disarming comes before the cash-out call, so the trigger fires once.
                            ' A later pass will not retry it even if the cash-out does not go
                            ' through.
                            .CashoutSELautomaticoON = False
                            Dim txt As String = ""
                            ' The runner's own cancel flag decides whether its open bets are
                            ' removed as part of the cash-out.
                            DoCashoutSelezSilent(txt, Nothing, "", "", i, Me.TipoQuotaCashout, .CashoutSELautomaticoCancella, 0, False, "", "", GLOB_MAINFORM.getTipoPersistenzaSel(), "", 1)
                            RaiseEvent VariatoCOAutoSel(Me, i)
                        End If
                    End If
                End With
            Next
        Catch e1 As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends one cancellation request for the given bet ids, tagged with the caller's strategy tag.
    ''' An empty list sends nothing, and any exception, including from a null list, is swallowed.
    ''' </summary>
    Public Sub CancellaScommesseConID(ByVal tagstrategia As String, ByVal listaidscommesse As List(Of String), Optional tagAggiuntivoLog As String = "", Optional fineFOK As Boolean = False)
        Try
            If listaidscommesse.Count > 0 Then
                Dim PARAMCANCEL As New ParametriCancellaOrdine With {
                .listaidgiocate = listaidscommesse,
                .idMercato = Me.btMarketbook.marketId,
                .tagAggiuntivoLog = tagAggiuntivoLog,
                .daFineFOK = fineFOK,
                .tagStrategia = tagstrategia
                }
                API_CancellaScommessaCaller(PARAMCANCEL)
            End If

        Catch e1 As Exception
        End Try
    End Sub
    ''' <summary>
    ''' iBTR = 0 means every runner; any other value limits the scan to that runner. The return
    ''' value is a readable summary. If an exception is logged, the function falls through and
    ''' returns Nothing.
    ''' </summary>
    Public Function GestisciCancellaScommesse(iBTR As Integer, latoSTRTG As STRTG_tipoLato, minquota As Decimal, maxquota As Decimal, Optional sottotipo As Integer = 0, Optional ByVal solosetag As String = "") As String
        Try
            Dim ritorno As String
            Dim listaidsbetDACANCELLARE As New List(Of String)
            For iBTR1 As Integer = 1 To Me.numero_runners
                If iBTR = 0 Or iBTR1 = iBTR Then
                    Dim listaOrdini As List(Of BookOrder)
                    ' In simulation the runner's own OrdiniSIMULAZIONE list is scanned. Otherwise
                    ' its orders are read from the market book entry at idB0SuMarketBook.
                    If ModoSIMULAZIONE Then
                        listaOrdini = Me.BTRunner(iBTR1).OrdiniSIMULAZIONE
                    Else
                        listaOrdini = Me.btMarketbook.runners(Me.BTRunner(iBTR1).idB0SuMarketBook).orders
                    End If

                    If listaOrdini IsNot Nothing Then
                        ' An order passes if it is an executable LIMIT order priced between
                        ' minquota and maxquota inclusive, and its side matches latoSTRTG
                        ' (Entrambi matches both sides). A non-zero sottotipo also picks only
                        ' the orders with nothing matched (1) or only the partly matched ones (2).
                        For Each ordcor In listaOrdini.FindAll(Function(m) m.orderType = OrderType.LIMIT AndAlso m.status = OrderStatus.EXECUTABLE AndAlso ((latoSTRTG = STRTG_tipoLato.Entrambi AndAlso (sottotipo = 0 OrElse sottotipo = If(m.sizeMatched = 0, 1, 2))) OrElse (m.side = If(latoSTRTG = STRTG_tipoLato.Banca, ModApiBetfair.Side.LAY, ModApiBetfair.Side.BACK) AndAlso (sottotipo = 0 OrElse sottotipo = If(m.sizeMatched = 0, 1, 2)))) AndAlso m.price >= minquota AndAlso m.price <= maxquota)
                            ' When solosetag is non-empty, only orders for which ceOrdineTaggato
                            ' returns a positive value are cancelled.
                            If solosetag = "" OrElse ceOrdineTaggato(ordcor.betId, solosetag) > 0 Then
                                listaidsbetDACANCELLARE.Add(ordcor.betId)
                            End If
                        Next
                    End If
                End If
            Next
            ' The summary text starts the same way whether or not anything was found.
            ritorno = My.Resources.RisorseBT.Cancellazione_Scommesse_Mercato & " "

            If listaidsbetDACANCELLARE.Count > 0 Then
                If iBTR = 0 Then
                    ritorno &= My.Resources.RisorseBT.CANCELLA_SCOMMESSE & " " & GetEnumDescriptionLoc(latoSTRTG)
                Else
                    ritorno &= GetEnumDescriptionLoc(latoSTRTG) & " " & Me.BTRunner(iBTR).selectionNameWH
                End If
                ' The request is tagged with the BetTag from the options, not with solosetag. All
                ' matching ids from all runners go out in one call.
                Dim PARAMCANCEL As New ParametriCancellaOrdine With {
            .listaidgiocate = listaidsbetDACANCELLARE,
            .idMercato = Me.btMarketbook.marketId,
            .tagStrategia = BTOptions.Trading.BetTag
            }
                API_CancellaScommessaCaller(PARAMCANCEL)
            Else
                ritorno &= "No Bets Found"
            End If
            Return ritorno
        Catch e1 As Exception
            LogError(e1, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' Closes the whole market's exposure for a strategy or a manual caller. percentage scales
    ''' every stake, and 1 means a full cash-out. The return is a summary of the bets placed, or an
    ''' empty string when nothing was placed.
    ''' </summary>
    Public Function DoCashoutTotaleSilent(ByVal idMercatoEsecStrategia As String, ByRef ese As clsEsecutoreStrat,
                                     ByVal nomestrategia As String, ByVal nomeregola As String, ByVal tipoquote As STRTG_tipoQuoteCashoutGlob,
                                     ByVal CancellaScommMercato As Boolean, customerOrderRef As String, customerStrategyRef As String, Optional ByVal percentage As Decimal = 1) As String
        'esegue il cashout su tutte le scommesse attive di uno stesso mercato ad opera di una strategia automatica
        Try
            Dim ErrorBetFrozen As Boolean = False
            Dim SeQualcomandoTotale As Boolean = False
            ' Sized numero_runners + 1 so the array can be indexed by runner number
            ' 1..numero_runners; slot 0 stays empty.
            Dim ScommesseDaPiazzare(numero_runners) As clCashout
            Dim IND_MASS As Integer = -1
            ' The low starting value lets the first qualifying runner become the maximum, even
            ' when its cash-out value is negative.
            Dim massimo As Decimal = -100000
            For i = 1 To Me.numero_runners
                'Monitoraggio del profitto
                ScommesseDaPiazzare(i) = ValutaCashoutDisponibileSel(tipoquote, i, 0, True, BTOptions.CashOut.ConsentiOrdiniAltraSel)
                ' Stays True if any runner's evaluation reported the IPR error, even if other
                ' runners qualify.
                ErrorBetFrozen = ErrorBetFrozen Or ScommesseDaPiazzare(i).errore = BTErrorCode.IPR
                ' A runner qualifies only with a positive price and stake. Among the qualifying
                ' runners, IND_MASS keeps the one with the highest valoreCashOut; on a tie the
                ' lower index wins.
                If ScommesseDaPiazzare(i).quota > 0 AndAlso ScommesseDaPiazzare(i).stake > 0 Then
                    If ScommesseDaPiazzare(i).valoreCashOut > massimo Then
                        massimo = ScommesseDaPiazzare(i).valoreCashOut
                        IND_MASS = i
                    End If
                    SeQualcomandoTotale = True
                End If
            Next
            If SeQualcomandoTotale Then
                If CancellaScommMercato Then
                    'cancella prima tutte le scommesse del mercato
                    Me.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01, 1000, 0, "")
                    Me.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, -1, 1.01, 1000, True)
                End If

                ' With exactly two runners, only one bet is placed, on the runner with the highest
                ' cash-out value. For example, values of 4.2 and 3.9 send a single bet on runner
                ' 1.
                If Me.numero_runners = 2 Then
                    Dim iesecTrader As Integer = 0
                    If ese IsNot Nothing Then
                        iesecTrader = ese.indiceEsecutore1to5
                    End If
                    ' Math.Round on a Decimal rounds half to even, so a stake of 25.37 at
                    ' percentage 0.5 gives 12.685 and rounds to 12.68.
                    Dim stake_size_punt As Decimal = Math.Round(ScommesseDaPiazzare(IND_MASS).stake * percentage, 2)
                    API_PiazzaScommessaCaller(idMercatoEsecStrategia, iesecTrader, nomeregola, My.Resources.RisorseBT.Cash_out_totale, ScommesseDaPiazzare(IND_MASS).lato, ScommesseDaPiazzare(IND_MASS).quota, stake_size_punt, ScommesseDaPiazzare(IND_MASS).iBTR, False, GLOB_MAINFORM.getTipoPersistenzaSel, False, 0, 0, False, False, 0, 0, False, False, False, False, False, 0, "", "", customerOrderRef, customerStrategyRef, False, False, "")
                    ' The percentage suffix appears only below 1. For example, 0.5 shows as "
                    ' 50.00%".
                    Return My.Resources.RisorseBT.Cash_out_totale & IIf(percentage < 1, " " & (percentage * 100).ToString("F2", BTNUMBERFORMAT) & "%", "") & " | " & If(ScommesseDaPiazzare(IND_MASS).lato = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString & " " & stake_size_punt.ToString("C2", BTNUMBERFORMAT) & " @ " & ScommesseDaPiazzare(IND_MASS).quota.ToString("#.##", BTNUMBERFORMAT)
                Else
                    Dim log_lay_cashout As String = ""
                    For i = 1 To Me.numero_runners
                        ' With more than two runners, each runner with a price and a stake of at
                        ' least 0.01 gets its own closing bet, each stake scaled and rounded the
                        ' same way.
                        If ScommesseDaPiazzare(i).quota > 0 AndAlso ScommesseDaPiazzare(i).stake >= 0.01 Then
                            Dim iesecTrader As Integer = 0
                            If ese IsNot Nothing Then
                                iesecTrader = ese.indiceEsecutore1to5
                            End If
                            Dim stake_size_punt As Decimal = Math.Round(ScommesseDaPiazzare(i).stake * percentage, 2)
                            API_PiazzaScommessaCaller(idMercatoEsecStrategia, iesecTrader, nomeregola, My.Resources.RisorseBT.Cash_out_totale, ScommesseDaPiazzare(i).lato, ScommesseDaPiazzare(i).quota, stake_size_punt, ScommesseDaPiazzare(i).iBTR, False, GLOB_MAINFORM.getTipoPersistenzaSel, False, 0, 0, False, False, 0, 0, False, False, False, False, False, 0, "", "", customerOrderRef, customerStrategyRef, False, False, "")
                            log_lay_cashout &= If(ScommesseDaPiazzare(i).lato = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString & " " & stake_size_punt.ToString("C2", BTNUMBERFORMAT) & " @ " & ScommesseDaPiazzare(i).quota.ToString("#.##", BTNUMBERFORMAT) & " | "
                        End If
                    Next

                    Return My.Resources.RisorseBT.Cash_out_totale & IIf(percentage < 1, " " & (percentage * 100).ToString("F2", BTNUMBERFORMAT) & "%", "") & " | " & log_lay_cashout
                End If

            Else
                ' Reached only when no runner qualified, so the Not SeQualcomandoTotale branches
                ' below apply whenever the IPR flag is not set.
                If ese IsNot Nothing Then
                    'se c'è errore frozen e c'è esecuzione strategia, aspetta prima di recuperare quote
                    If BTOptions.Generale.AutomazioneMessaggiErrore Then
                        If ErrorBetFrozen Then
                            MessaggioErroreTemporizzato(My.Resources.RisorseBT.ERR_CO_TOT_MKT_AUTOMAZIONE_IPR, 300, 220, 10000, -1, -1, False)
                        ElseIf Not SeQualcomandoTotale Then
                            MessaggioErroreTemporizzato(My.Resources.RisorseBT.ERR_CO_TOT_AUTOMAZIONE_STAKES, 300, 220, 10000, -1, -1, False)
                        End If
                    End If
                    If ErrorBetFrozen Then
                        ese.addLogStrategia(My.Resources.RisorseBT.ERR_CO_TOT_MKT_AUTOMAZIONE_IPR, nomeregola)
                    ElseIf Not SeQualcomandoTotale Then
                        ese.addLogStrategia(My.Resources.RisorseBT.ERR_CO_TOT_AUTOMAZIONE_STAKES, nomeregola)
                    End If
                Else
                    ' For manual calls, the pop-up is always shown and is prefixed with the market
                    ' title.
                    If ErrorBetFrozen Then
                        MessaggioErroreTemporizzato(Me.getTitoloMercato(False) & vbNewLine & vbNewLine & My.Resources.RisorseBT.ERR_CO_TOT_MKT_AUTOMAZIONE_IPR, 300, 220, 10000, -1, -1, False)
                    ElseIf Not SeQualcomandoTotale Then
                        MessaggioErroreTemporizzato(Me.getTitoloMercato(False) & vbNewLine & vbNewLine & My.Resources.RisorseBT.ERR_CO_TOT_AUTOMAZIONE_STAKES, 300, 220, 10000, -1, -1, False)
                    End If
                End If
                ' The failure is written to the trading log file on both paths.
                If ErrorBetFrozen Then
                    ScriviLogFile("Trading", Me.getTitoloMercato(False) & " | " & My.Resources.RisorseBT.ERR_CO_TOT_MKT_AUTOMAZIONE_IPR, Me.idMercato)
                ElseIf Not SeQualcomandoTotale Then
                    ScriviLogFile("Trading", Me.getTitoloMercato(False) & " | " & My.Resources.RisorseBT.ERR_CO_TOT_AUTOMAZIONE_STAKES, Me.idMercato)
                End If
                Return ""
            End If
        Catch e1 As Exception
            ' Errors are logged and reported as an empty string, the same result as finding
            ' nothing to cash out.
            LogError(e1, System.Reflection.MethodBase.GetCurrentMethod())
            Return ""
        End Try
    End Function

End Class
