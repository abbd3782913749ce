' Places a bet on one runner of the loaded market, and works out a stake from the keyboard
' modifiers held down. MKT_gestisciPiazzaScommessa first checks that the runner is active and the
' stake is valid. It then either opens a confirmation dialog, prefilled from the trading options,
' and places what the user confirms, or places the bet at once. Single bets go through
' API_PiazzaScommessaCaller. Order lists built by API_GetParametriScommesse go together through
' API_PiazzaScommessaMultiCaller. GetValoreStakeModTasti is separate: it caps the stake to the
' available volume at a ladder row, or sizes it from the matched position across the runners.
Imports SyriRen.ModApiBetfair
Imports SyriRen.modMain
Imports Microsoft.Web.WebView2.WinForms
Imports Newtonsoft.Json

Partial Public Class clsBTMercato

#Region "GUI"
    ''' <summary>
    ''' iBTR indexes BTRunner, and quota and stake are the requested price and amount.
    ''' forzaFinestraConferma forces the dialog and forzasilente suppresses it. tipovoid marks a
    ''' void request, RichiediCancella asks to clear the runner's bets first, and richiedifokistant
    ''' asks for instant fill-or-kill. Any exception ends in the Catch and is shown as a timed
    ''' message.
    ''' </summary>
    Public Sub MKT_gestisciPiazzaScommessa(ByVal tagLogMercato As String, ByRef FRMchiamante As Form, ByVal quota As Decimal, ByVal latoscommessa As ModApiBetfair.Side, ByVal stake As Decimal, ByVal iBTR As Integer,
                                          ByVal forzaFinestraConferma As Boolean, ByVal persistenza As ModApiBetfair.PersistenceType,
                                          Optional ByVal forzanotrading As Boolean = False, Optional ByVal RichiediCancella As Boolean = False,
                                          Optional tipovoid As Boolean = False, Optional ByVal forzasilente As Boolean = False,
                                          Optional ByVal richiedifokistant As Boolean = False
                                          )
        Try
            'VERIFICA CHE IL RUNNER SIA ATTIVO (NO RIMOSSO O INATTIVO O VINTO PERSO...)
            If btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).status <> ModApiBetfair.RunnerStatus.ACTIVE Then
                Exit Sub
            End If
            Dim vRischioNecessario As Decimal
            If latoscommessa = ModApiBetfair.Side.BACK Then
                vRischioNecessario = (quota - 1) * stake
            Else
                vRischioNecessario = stake
            End If
            ' A stake under 0.01 shows a 10-second timed message and exits before any dialog or
            ' placement.
            If stake < 0.01 Then _
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.StakeBasso, 300, 220, 10000L, -1, -1, False) : Exit Sub
            ' Void requests follow CashOut.ConfermaVoid. Other requests follow CONFERMA_SCOMMESSA
            ' or forzaFinestraConferma. forzasilente overrides both and sends the request to the
            ' immediate branch.
            If Not forzasilente AndAlso ((tipovoid And BTOptions.CashOut.ConfermaVoid) Or (Not tipovoid And (BTOptions.Trading.CONFERMA_SCOMMESSA Or forzaFinestraConferma))) Then
                'esegue finestra di conferma
                Dim FRM As New frmScommessaSingola
                ' The starting-price persistence option is offered only on a BSP market that is
                ' not yet reconciled.
                FRM.rbPersistSP.Visible = btMarketcatalogue.description.bspMarket And Not btMarketbook.bspReconciled
                FRM.ObiettivoVoid = tipovoid
                ' For a void, all six side and trade choices are hidden, and the void label
                ' replaces them.
                If tipovoid Then
                    FRM.Text &= " " & My.Resources.RisorseBT.AZIONE_VoidSelezione
                    FRM.RBBanca.Visible = False
                    FRM.RBPunta.Visible = False
                    FRM.RBBancaPunta.Visible = False
                    FRM.RBPuntaBanca.Visible = False
                    FRM.RbBPSubito.Visible = False
                    FRM.RBPBSubito.Visible = False

                    FRM.lblVoid.Text = My.Resources.RisorseBT.AZIONE_VoidSelezione
                    FRM.lblVoid.Visible = True

                    FRM.GBTipoScommessa.Text = ""

                End If

                FRM.chkCancellaScommesse.Checked = RichiediCancella
                FRM.chkCancellaScommesse.Visible = True

                ' caricamento stays True for the whole prefill. It is reset only after
                ' aggiornaFinestra and AggiornaPrevisioneScommessa have run on the final values.
                FRM.caricamento = True

                FRM.chkSmartTrading.Checked = BTOptions.Trading.TRADING_SMART
                FRM.DeltaTicks = BTOptions.Trading.TRADING_TICKS
                ' Keep-in-play is enabled only when the market turns in play. Otherwise lapse is
                ' forced. When it is enabled, an incoming LAPSE selects lapse and any other
                ' persistence selects keep.
                FRM.RBPersistTieni.Enabled = btMarketcatalogue.description.turnInPlayEnabled
                If btMarketcatalogue.description.turnInPlayEnabled Then
                    If persistenza = ModApiBetfair.PersistenceType.LAPSE Then _
                            FRM.RBPersistNessuna.Checked = True Else FRM.RBPersistTieni.Checked = True
                Else
                    FRM.RBPersistNessuna.Checked = True
                End If
                FRM.lblSelezione.Text = BTRunner(iBTR).selectionNameWH
                FRM.setModoOrdine(Me, iBTR, False)

                ' With trading off, or forzanotrading set, the dialog offers a plain back or lay.
                ' Both stake boxes get the same stake, and the instant fill-or-kill box is hidden
                ' in simulation mode.
                If Not BTOptions.Trading.TRADING_ATTIVO Or forzanotrading Then
                    FRM.RBPunta.Checked = False
                    FRM.RBPunta.Checked = (latoscommessa = ModApiBetfair.Side.BACK)
                    FRM.RBBanca.Checked = (latoscommessa = ModApiBetfair.Side.LAY)

                    FRM.UDStake1.Value = stake
                    FRM.UDQuota1.selectedItem = quota.ToString("#.##", BTNUMBERFORMAT)
                    FRM.UDStake2.Value = stake

                    FRM.chkFOKIst.Visible = Not ModoSIMULAZIONE
                    FRM.chkFOKIst.Checked = richiedifokistant
                Else
                    ' TRADING_SUBITO picks the "immediate pair" radio buttons instead of the
                    ' ordinary back-lay and lay-back pair. A BACK entry maps to back-then-lay and
                    ' a LAY entry to lay-then-back.
                    If BTOptions.Trading.TRADING_SUBITO Then
                        FRM.RBPBSubito.Checked = (latoscommessa = ModApiBetfair.Side.BACK)
                        FRM.RbBPSubito.Checked = (latoscommessa = ModApiBetfair.Side.LAY)
                    Else
                        FRM.RBPuntaBanca.Checked = (latoscommessa = ModApiBetfair.Side.BACK)
                        FRM.RBBancaPunta.Checked = (latoscommessa = ModApiBetfair.Side.LAY)
                    End If
                    FRM.UDQuota1.selectedItem = quota.ToString("#.##", BTNUMBERFORMAT)
                    If latoscommessa = ModApiBetfair.Side.BACK Then
                        ' A back entry exits TRADING_TICKS ticks lower on the ladder. A
                        ' non-positive offset price falls back to 1.01, the lowest price used in
                        ' this file.
                        If getQuotaConOffset(quota, -BTOptions.Trading.TRADING_TICKS, RigaLadderMax) > 0 Then FRM.UDQuota2.selectedItem = getQuotaConOffset(quota, -BTOptions.Trading.TRADING_TICKS, RigaLadderMax).ToString("#.##", BTNUMBERFORMAT) Else FRM.UDQuota2.selectedItem = (1.01).ToString("#.##", BTNUMBERFORMAT)
                        FRM.UDStake1.Value = stake
                        If BTOptions.Trading.TRADING_SMART Then
                            ' Smart trading equalises the exit: stake times entry price divided by
                            ' exit price, rounded to 2 decimals. Example: stake 10 at 3.0 with
                            ' exit 2.5 gives 30 / 2.5 = 12.00. Without smart trading, the exit
                            ' stake equals the entry stake.
                            If getQuotaConOffset(quota, -BTOptions.Trading.TRADING_TICKS, RigaLadderMax) > 0 Then FRM.UDStake2.Value = Math.Round((((stake * quota)) / getQuotaConOffset(quota, -BTOptions.Trading.TRADING_TICKS, RigaLadderMax)), 2) Else FRM.UDStake2.Value = stake
                        Else
                            FRM.UDStake2.Value = stake
                        End If

                    Else
                        ' A lay entry exits TRADING_TICKS ticks higher. Any offset price outside 0
                        ' to 1000 is replaced by "1000", the ceiling used for cancellations below.
                        If getQuotaConOffset(quota, BTOptions.Trading.TRADING_TICKS, RigaLadderMax) > 0 AndAlso getQuotaConOffset(quota, BTOptions.Trading.TRADING_TICKS, RigaLadderMax) <= 1000 Then FRM.UDQuota2.selectedItem = getQuotaConOffset(quota, BTOptions.Trading.TRADING_TICKS, RigaLadderMax).ToString("#.##", BTNUMBERFORMAT) Else FRM.UDQuota2.selectedItem = "1000"
                        FRM.UDStake1.Value = stake
                        If BTOptions.Trading.TRADING_SMART Then
                            ' The same equalising formula applies. Example: stake 10 at 4.0 with
                            ' exit 5.0 gives 40 / 5 = 8.00.
                            If getQuotaConOffset(quota, BTOptions.Trading.TRADING_TICKS, RigaLadderMax) > 0 Then FRM.UDStake2.Value = Math.Round((((stake * quota)) / getQuotaConOffset(quota, BTOptions.Trading.TRADING_TICKS, RigaLadderMax)), 2) Else FRM.UDStake2.Value = stake
                        Else
                            FRM.UDStake2.Value = stake
                        End If
                    End If

                End If

                FRM.aggiornaFinestra()
                FRM.AggiornaPrevisioneScommessa()
                FRM.BtnInvia.Select()

                FRM.caricamento = False
                ' Topmost windows are lowered before the modal dialog. The Finally block restores
                ' them with ReTopMostAll, after closing and disposing the form, even if placement
                ' throws.
                Call UnTopMostAll()

                Try
                FRM.ShowDialog(FRMchiamante)
                ' Nothing is placed unless the dialog returns OK. The runner index is read back
                ' from the form through GetIBTR rather than reusing iBTR.
                If FRM.DialogResult = DialogResult.OK Then
                    'piazza l'ordine

                    Dim k As Integer = FRM.GetIBTR
                    'elimina ordine stoploss per riproporle correttamente

                    If FRM.chkCancellaScommesse.Checked Then _
                        GestisciCancellaScommesse(k, STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "") : DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, k, 1.01D, 1000D, True)

                    ' The persistence radio buttons are tested in order: lapse, keep, then
                    ' starting price.
                    Dim persist As ModApiBetfair.PersistenceType
                    If FRM.RBPersistNessuna.Checked Then persist = ModApiBetfair.PersistenceType.LAPSE _
                    Else If FRM.RBPersistTieni.Checked Then persist = ModApiBetfair.PersistenceType.PERSIST _
                    Else If FRM.rbPersistSP.Checked Then persist = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE

                    ' A trade pair is a single call with the trading flag True and the form's
                    ' DeltaTicks. Repeats are enabled only when RIP_NUMERO is above 0 and the
                    ' request is not a void. The stakes come from the labels' Tag values, not from
                    ' the up-down controls.
                    If FRM.RBBancaPunta.Checked Or FRM.RBPuntaBanca.Checked Then
                        'pb
                        API_PiazzaScommessaCaller("", 0, "", tagLogMercato,
                                                  IIf(FRM.RBPuntaBanca.Checked, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY),
                                                  ValoreDecDaTXT(FRM.UDQuota1.Text), CDec(FRM.lblStake1.Tag),
                                                  k,
                                                  BTOptions.Trading.FOK_ATTIVO, persist, True, 0, FRM.DeltaTicks, BTOptions.Trading.TRADING_SMART,
                                                  BTOptions.Trading.SL_ATTIVO, 0, 0, False, False, False, False,
                                                  BTOptions.Trading.RIP_NUMERO > 0 And Not tipovoid, BTOptions.Trading.RIP_NUMERO, "", "", BTOptions.Trading.BetTag,
                                                  "", False, False, "")
                    ElseIf FRM.RBPunta.Checked Or FRM.RBBanca.Checked Then
                        'punta / banca
                        API_PiazzaScommessaCaller("", 0, "", tagLogMercato,
                                     IIf(FRM.RBPunta.Checked, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY),
                                      ValoreDecDaTXT(FRM.UDQuota1.Text), CDec(FRM.lblStake1.Tag),
                                      k,
                                  BTOptions.Trading.FOK_ATTIVO, persist, False, 0,
                                      0, False, BTOptions.Trading.SL_ATTIVO, 0, 0, False, False, False, False, False,
                                      BTOptions.Trading.RIP_NUMERO, "", "", "", "", False,
                                      FRM.chkFOKIst.Checked, ""
                                      )

                    ElseIf FRM.RBPBSubito.Checked Or FRM.RbBPSubito.Checked Then


                        ' Both legs of an immediate pair are built as order parameters. The BACK
                        ' leg takes price and stake 1 for back-then-lay, and price and stake 2 for
                        ' lay-then-back. The LAY leg at 176 takes the other pair, so each leg
                        ' keeps its own price and stake.
                        Dim vquota, vstake As Decimal
                        If FRM.RBPBSubito.Checked Then
                            vquota = ValoreDecDaTXT(FRM.UDQuota1.Text)
                            vstake = CDec(FRM.lblStake1.Tag)
                        Else
                            vquota = ValoreDecDaTXT(FRM.UDQuota2.Text)
                            vstake = CDec(FRM.lblStake2.Tag)
                        End If
                        Dim listp1 As New List(Of ParametriPiazzaOrdine)
                        Dim vmsg As String = ""
                        listp1 = API_GetParametriScommesse("", 0, "",
                                                 Side.BACK,
                                                 vquota, vstake,
                                                  k,
                                              BTOptions.Trading.FOK_ATTIVO, persist, False, vmsg, 0, 0, False, False, BTOptions.Trading.SL_ATTIVO, 0,
                                              0, False, False, False, False, False,
                                              BTOptions.Trading.RIP_NUMERO, "", "",
                                              False, "")


                        If FRM.RBPBSubito.Checked Then
                            vquota = ValoreDecDaTXT(FRM.UDQuota2.Text)
                            vstake = CDec(FRM.lblStake2.Tag)
                        Else
                            vquota = ValoreDecDaTXT(FRM.UDQuota1.Text)
                            vstake = CDec(FRM.lblStake1.Tag)
                        End If

                        Dim listp2 As List(Of ParametriPiazzaOrdine) = API_GetParametriScommesse("", 0, "",
                                                 Side.LAY,
                                                 vquota, vstake,
                                                  k,
                                              BTOptions.Trading.FOK_ATTIVO, persist, False, vmsg, 0, 0, False, False, BTOptions.Trading.SL_ATTIVO, 0,
                                              0, False, False, False, False, False,
                                              BTOptions.Trading.RIP_NUMERO, "", "",
                                              False, "")

                        ' Only the first parameter set of each list is kept. The back leg comes
                        ' first and the lay leg second, and both go in one multi-order call.
                        Dim listfinale As New List(Of ParametriPiazzaOrdine)
                        listfinale.Add(listp1(0))
                        listfinale.Add(listp2(0))

                        API_PiazzaScommessaMultiCaller("", 0, "", "", tagLogMercato, "", listfinale)

                    End If
                End If
                Finally
                FRM.Close()
                FRM.Dispose()

                Call ReTopMostAll(FRMchiamante)
                End Try
            Else
                'scommessa immediata
                Dim tagliato As Boolean = False
                ' On the immediate path, IntercettaIPR checks the profit ratio for the side. A
                ' failed check blocks placement entirely.
                If BTOptions.Trading.IntercettaIPR Then
                    If latoscommessa = ModApiBetfair.Side.BACK Then
                        tagliato = Not VerificaProfitRatioBack(quota, stake)
                    Else
                        tagliato = Not VerificaProfitRatioLay(quota, stake)
                    End If
                End If

                If tagliato Then
                    'non piazza
                    'avvisa , in finestra temporizzata che scad perche intercettata profit ratio non valido
                    Dim frm As New frmMSG With {.TIMEOUT = 3000}
                    frm.picwarning.Visible = True

                    frm.lblmsg.Text = My.Resources.RisorseBT.API_ERR_INVALID_PROFIT_RATIO
                    frm.Show()


                Else
                    ' Clearing here uses the caller's iBTR and the same full price range as the
                    ' dialog path.
                    If RichiediCancella Then GestisciCancellaScommesse(iBTR, STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "") : DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, iBTR, 1.01D, 1000D, True)
                    ' With trading and TRADING_SUBITO on, API_GetParametriScommesse returns the
                    ' whole entry-and-exit list and all of it is sent together. A void request
                    ' masks trading, smart sizing and repeats. Instant fill-or-kill applies only
                    ' when trading is off.
                    If Not tipovoid And BTOptions.Trading.TRADING_ATTIVO And BTOptions.Trading.TRADING_SUBITO Then
                        Dim msg As String = ""

                        Dim listp As List(Of ParametriPiazzaOrdine) = API_GetParametriScommesse("", 0, "",
                                                  latoscommessa,
                                                 quota,
                                                 stake,
                                                  iBTR,
                                                  BTOptions.Trading.FOK_ATTIVO, persistenza,
                                                  Not tipovoid And BTOptions.Trading.TRADING_ATTIVO,
                                                  msg,
                                                  0, BTOptions.Trading.TRADING_TICKS, Not tipovoid And BTOptions.Trading.TRADING_SMART,
                                                      BTOptions.Trading.TRADING_SUBITO, BTOptions.Trading.SL_ATTIVO,
                                                      0, 0, False, False, False, False,
                                                      Not tipovoid And BTOptions.Trading.RIP_NUMERO > 0 And BTOptions.Trading.TRADING_ATTIVO,
                                                       BTOptions.Trading.RIP_NUMERO, "", "", Not BTOptions.Trading.TRADING_ATTIVO And richiedifokistant, ""
                                                  )
                        API_PiazzaScommessaMultiCaller("", 0, "", "", tagLogMercato, "", listp)
                    Else

                        ' Otherwise a single call is made. The same void masking applies, and
                        ' stop-loss is also masked for a void.
                        API_PiazzaScommessaCaller("", 0, "", tagLogMercato, latoscommessa, quota, stake,
                                                  iBTR,
                                                  BTOptions.Trading.FOK_ATTIVO, persistenza,
                                                  Not tipovoid And BTOptions.Trading.TRADING_ATTIVO,
                                                  0, BTOptions.Trading.TRADING_TICKS, Not tipovoid And BTOptions.Trading.TRADING_SMART,
                                                      Not tipovoid And BTOptions.Trading.SL_ATTIVO,
                                                      0, 0, False, False, False, False,
                                                      Not tipovoid And BTOptions.Trading.RIP_NUMERO > 0 And BTOptions.Trading.TRADING_ATTIVO,
                                                       BTOptions.Trading.RIP_NUMERO, "", "", "", "", False, Not BTOptions.Trading.TRADING_ATTIVO And richiedifokistant, ""
                                                  )
                    End If

                End If

            End If


            ' The caller is brought back to front after either path, when one was given.
            If FRMchiamante IsNot Nothing Then _
                FRMchiamante.BringToFront()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' The exception text is shown for 10 seconds. Steps that already ran, such as
            ' cancellations, are not undone.
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000L, -1, -1, False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns the stake to use for a click at ladder row riga. Control caps it to the available
    ''' volume. Shift sizes it from the matched position. With neither key, the default is returned.
    ''' The result is never negative, and any exception yields 0.
    ''' </summary>
    Public Function GetValoreStakeModTasti(ByVal valorestakedefault As Decimal, ByVal iBTR As Integer, ByVal lato As ModApiBetfair.Side,
                                       ByVal riga As Long) As Decimal
        Try
            ' Control is tested first, so Control plus Shift behaves as Control alone.
            Dim ctrllay As Boolean = ((Control.ModifierKeys And Keys.Control) = Keys.Control)
            Dim shiftlay As Boolean = ((Control.ModifierKeys And Keys.Shift) = Keys.Shift)

            If ctrllay Then
                ''sponda quota              
                If lato = ModApiBetfair.Side.BACK Then
                    ' The cap applies only when the available amount is positive and smaller than
                    ' the default. Example: default 50 with 12.40 available gives 12.40; with 0
                    ' available it stays 50.
                    If BTRunner(iBTR).availabletoback(riga) < valorestakedefault And BTRunner(iBTR).availabletoback(riga) > 0 Then _
                    valorestakedefault = BTRunner(iBTR).availabletoback(riga)
                Else
                    If BTRunner(iBTR).availabletolay(riga) < valorestakedefault And BTRunner(iBTR).availabletolay(riga) > 0 Then _
                    valorestakedefault = BTRunner(iBTR).availabletolay(riga)
                End If
            Else
                If shiftlay Then
                    '''selective
                    'verifico se ci sono scommesse piazzate o in piazzamento e in base a quelle determino la quota
                    Dim pb, bp As Decimal
                    pb = Decimal.Zero : bp = Decimal.Zero

                    For ir As Integer = 1 To numero_runners
                        Dim idB0SuMarketBook As Integer = BTRunner(ir).idB0SuMarketBook

                        Dim a_orders As System.Collections.Generic.List(Of BookOrder)
                        ' Simulation reads the runner's OrdiniSIMULAZIONE list, and live mode
                        ' reads the market book's orders. A missing list contributes nothing.
                        If ModoSIMULAZIONE Then
                            a_orders = BTRunner(ir).OrdiniSIMULAZIONE
                        Else
                            a_orders = btMarketbook.runners(idB0SuMarketBook).orders
                        End If

                        If a_orders IsNot Nothing Then
                            For Each o_order As BookOrder In a_orders
                                ' Only executable or completed orders count, and only their
                                ' matched size at the average matched price.
                                If o_order.status = OrderStatus.EXECUTION_COMPLETE Or o_order.status = OrderStatus.EXECUTABLE Then
                                    If ir = iBTR Then
                                        'calcolo in EURO
                                        If o_order.side = ModApiBetfair.Side.BACK Then
                                            pb += CDec(o_order.sizeMatched) * (CDec(o_order.avgPriceMatched) - 1)
                                            bp -= CDec(o_order.sizeMatched)
                                        Else
                                            pb -= CDec(o_order.sizeMatched) * (CDec(o_order.avgPriceMatched) - 1)
                                            bp += CDec(o_order.sizeMatched)
                                        End If
                                    Else
                                        'calcolo in EURO
                                        If o_order.side = ModApiBetfair.Side.BACK Then
                                            bp += CDec(o_order.sizeMatched) * (CDec(o_order.avgPriceMatched) - 1)
                                            pb -= CDec(o_order.sizeMatched)
                                        Else
                                            bp -= CDec(o_order.sizeMatched) * (CDec(o_order.avgPriceMatched) - 1)
                                            pb += CDec(o_order.sizeMatched)
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        ' The stake is recomputed on the running total after each runner, so the
                        ' value after the last runner is returned. BACK with pb below 0 gives -pb
                        ' / (price - 1): pb -20 at price 3.0 gives 10.00. LAY with pb above 0
                        ' gives pb / (price - 1): pb 15 at 4.0 gives 5.00. Any other case gives 0.
                        If lato = ModApiBetfair.Side.BACK And pb < 0 Then
                            valorestakedefault = Math.Round(-pb / (getQuotaRiga(riga, RigaLadderMax = 349) - 1), 2)
                        ElseIf lato = ModApiBetfair.Side.LAY And pb > 0 Then
                            valorestakedefault = Math.Round(pb / (getQuotaRiga(riga, RigaLadderMax = 349) - 1), 2)
                        Else
                            valorestakedefault = 0
                        End If
                    Next
                End If
            End If
            ' Clamps the result to 0 so a negative stake is never returned.
            Return Math.Max(0, valorestakedefault)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

End Class
