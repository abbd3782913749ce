' Lets the user modify an open bet through a dialog, and ranks the market's runners under several
' different orderings. The modify routine finds the bet among each runner's orders, taken from the
' simulated list or the live market book. It preloads frmScommessaSingola with the bet's side,
' price, remaining size and persistence. On OK it compares the user's choices with the originals
' and chooses one path: change only the persistence, cancel part of the stake, or place a new bet,
' optionally after cancelling the old one. The ranking routines share one selection-sort pattern:
' each pass writes a 1-based rank into a per-runner PosSelezione field, and leftover ranks go to
' unranked runners in index order.
Imports Newtonsoft.Json
Imports betfair.ESAClient.Protocol
Imports SyriRen.ModApiBetfair
Imports System.Text.Json
Partial Public Class clsBTMercato



    ''' <summary>
    ''' Opens the modify dialog for bet betid and applies the user's edit. It exits without showing
    ''' anything when no runner holds an order with that id. Any exception is logged together with
    ''' the method's full signature, and the Finally block disposes the dialog on every path.
    ''' </summary>
    Public Sub MKT_gestisciModificaScommessa(ByVal betid As String, ByVal tipoquotacashout As modStrategie.STRTG_tipoQuoteCashoutGlob)
        Dim quotascommessa As Decimal
        Dim sidescommessa As ModApiBetfair.Side
        Dim stakescommessa As Decimal
        Dim persistenzascommessa As ModApiBetfair.PersistenceType
        Dim f As frmScommessaSingola = Nothing
        Try
            Dim selectionid As Double
            Dim selectionhandicap As Decimal
            Dim sceltoQuotaQB As Boolean
            Dim sceltoQuotaQP As Boolean
            Dim sceltoStakeVincente As Boolean
            Dim pos As Integer
            Dim scommesse As List(Of BookOrder)

            Dim rsel As Integer
            Dim quotaScommessaFloat As Double
            Dim BTordine As BookOrder
            ' BTRunner is indexed from 1 to numero_runners. Each entry maps to its market book
            ' entry through idB0SuMarketBook. The scan stops at the first runner whose order list
            ' contains betid.
            For rsel = 1 To Me.numero_runners
                ' In simulation mode the orders come from the runner's own OrdiniSIMULAZIONE list
                ' instead of the market book.
                If ModoSIMULAZIONE Then
                    scommesse = Me.BTRunner(rsel).OrdiniSIMULAZIONE
                Else
                    scommesse = Me.btMarketbook.runners(Me.BTRunner(rsel).idB0SuMarketBook).orders
                End If

                If Not scommesse Is Nothing Then
                    BTordine = scommesse.Find(Function(p) p.betId = betid)
                    If Not BTordine Is Nothing Then
                        pos = rsel
                        ' The selection id and handicap are always read from the live market book,
                        ' in simulation mode as well.
                        selectionid = btMarketbook.runners(BTRunner(rsel).idB0SuMarketBook).selectionId
                        selectionhandicap = btMarketbook.runners(BTRunner(rsel).idB0SuMarketBook).handicap
                        quotaScommessaFloat = BTordine.price
                        quotascommessa = CDec(quotaScommessaFloat)
                        sidescommessa = BTordine.side
                        ' The dialog stake is the unmatched remainder, not the original size. For
                        ' example, a 10 stake with 4 matched opens the dialog at 6, and the later
                        ' stake comparisons use that 6.
                        stakescommessa = CDec(BTordine.sizeRemaining)
                        persistenzascommessa = BTordine.persistenceType
                        Exit For
                    End If
                End If
            Next

            ' pos can only be 0 here when no order matched, because runner indices start at 1.
            If pos = 0 Then Exit Sub

            f = New frmScommessaSingola
            ' caricamento is raised before any control is filled and lowered only after
            ' aggiornaFinestra and AggiornaPrevisioneScommessa have run, so all of the preloading
            ' happens with the flag set.
            f.caricamento = True
            f.chkSmartTrading.Checked = BTOptions.Trading.TRADING_SMART
            f.DeltaTicks = BTOptions.Trading.TRADING_TICKS

            ' If the persistence is none of the three handled values, all three radio buttons stay
            ' unchecked.
            If persistenzascommessa = ModApiBetfair.PersistenceType.LAPSE Then
                f.RBPersistNessuna.Checked = True
            ElseIf persistenzascommessa = ModApiBetfair.PersistenceType.PERSIST Then
                f.RBPersistTieni.Checked = True
            ElseIf persistenzascommessa = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE Then
                f.rbPersistSP.Checked = True
            End If

            ' setModoOrdine receives the runner position before side, stake and price are assigned
            ' to the controls.
            f.setModoOrdine(Me, pos, True)
            f.RBPunta.Checked = (sidescommessa = ModApiBetfair.Side.BACK)
            f.RBBanca.Checked = (sidescommessa = ModApiBetfair.Side.LAY)
            f.UDStake1.Value = stakescommessa
            ' The price is selected as text using the "#.##" format with BTNUMBERFORMAT. For
            ' example, 2.50 becomes "2.5" and 3.00 becomes "3". The same formatting is used later
            ' to detect a price change.
            f.UDQuota1.SelectedItem = quotascommessa.ToString("#.##", BTNUMBERFORMAT)

            ' These four option buttons are hidden, so a modification offers only a single back or
            ' lay bet.
            f.RBBancaPunta.Visible = False
            f.RBPBSubito.Visible = False
            f.RBPuntaBanca.Visible = False
            f.RbBPSubito.Visible = False

            f.aggiornaFinestra()
            f.AggiornaPrevisioneScommessa()
            f.lblSelezione.Text = BTRunner(pos).selectionNameWH
            f.BtnInvia.Select()
            f.caricamento = False

            f.Text = My.Resources.RisorseBT.Modifica_scommessa
            ' The dialog is owned by the topmost form when one is set, and by the main form
            ' otherwise.
            If GLOB_TOPMOSTFORM IsNot Nothing Then
                f.ShowDialog(GLOB_TOPMOSTFORM)
            Else
                f.ShowDialog(GLOB_MAINFORM)
            End If

            If f.DialogResult = DialogResult.OK Then

                ' And binds tighter than Or in VB, so this reads as three (original persistence
                ' And its button now unchecked) terms joined by Or. The result is True exactly
                ' when the user picked a different persistence.
                sceltoQuotaQB = (persistenzascommessa = ModApiBetfair.PersistenceType.LAPSE) And f.RBPersistNessuna.Checked = False Or
                                    (persistenzascommessa = ModApiBetfair.PersistenceType.PERSIST) And f.RBPersistTieni.Checked = False Or
                                    (persistenzascommessa = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE) And f.rbPersistSP.Checked = False

                ' True when the side was flipped, from back to lay or from lay to back.
                sceltoQuotaQP = (sidescommessa = ModApiBetfair.Side.BACK And f.RBBanca.Checked) Or
                                 (sidescommessa = ModApiBetfair.Side.LAY And f.RBPunta.Checked)

                ' The price change is detected by comparing the dialog text with the original
                ' price, formatted the same way as when the dialog was loaded.
                sceltoStakeVincente = (f.UDQuota1.Text) <> (quotascommessa.ToString("#.##", BTNUMBERFORMAT))
                ' Compares against the unmatched remainder shown in the dialog, not the original
                ' stake.
                Dim sceltoStakeV2 As Boolean = (f.UDStake1.Value) <> stakescommessa

                ' This branch handles the case where only persistence changed, with price, side
                ' and stake untouched; the bet is updated in place rather than replaced. Every
                ' other combination goes to the Else branch. For example, with nothing changed at
                ' all, sceltoQuotaQB is False, so the flow goes to Else. Because sceltoStakeV2 is
                ' also False there, it takes the cancel-and-replace route.
                If sceltoQuotaQB And Not sceltoQuotaQP And Not sceltoStakeVincente And Not sceltoStakeV2 Then
                    If ModoSIMULAZIONE Then
                        ' In simulation mode the stored order object is updated directly and no
                        ' API call is made.
                        scommesse = Me.BTRunner(pos).OrdiniSIMULAZIONE
                        If Not scommesse Is Nothing Then
                            BTordine = scommesse.Find(Function(p) p.betId = betid)
                            If Not BTordine Is Nothing Then
                                If (f.RBPersistNessuna.Checked) Then
                                    BTordine.persistenceType = ModApiBetfair.PersistenceType.LAPSE
                                ElseIf f.RBPersistTieni.Checked Then
                                    BTordine.persistenceType = ModApiBetfair.PersistenceType.PERSIST
                                ElseIf f.rbPersistSP.Checked Then
                                    BTordine.persistenceType = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE
                                End If
                            End If
                        End If
                    Else
                        Dim nuovaPersistence As ModApiBetfair.PersistenceType
                        If (f.RBPersistNessuna.Checked) Then
                            nuovaPersistence = ModApiBetfair.PersistenceType.LAPSE
                        ElseIf f.RBPersistTieni.Checked Then
                            nuovaPersistence = ModApiBetfair.PersistenceType.PERSIST
                        ElseIf f.rbPersistSP.Checked Then
                            nuovaPersistence = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE
                        End If

                        ' The cached order is updated only when the API reports success. This
                        ' keeps the local copy matching what the exchange accepted.
                        If API_ModificaPersistenza(betid, nuovaPersistence) = True Then
                            scommesse = btMarketbook.runners(BTRunner(pos).idB0SuMarketBook).orders
                            If Not scommesse Is Nothing Then
                                BTordine = scommesse.Find(Function(p) p.betId = betid)
                                If Not BTordine Is Nothing Then
                                    BTordine.persistenceType = nuovaPersistence
                                End If
                            End If
                        End If
                    End If
                Else
                    Dim cancellaUltimaPuntata As Boolean
                    Dim PiazzaSecondaPuntata As Boolean
                    Dim StakeNuovaPuntata As Decimal

                    ' Only the stake changed, with the same price and side. The stake is adjusted
                    ' by the difference instead of replacing the whole bet.
                    If (sceltoStakeV2 And Not sceltoStakeVincente And Not sceltoQuotaQP) Then
                        If f.UDStake1.Value > stakescommessa Then
                            ' An increase places just the extra amount as a second bet and keeps
                            ' the original. For example, changing 10 to 15 places a new bet of 5
                            ' at the same price.
                            StakeNuovaPuntata = f.UDStake1.Value - stakescommessa
                            cancellaUltimaPuntata = False
                            PiazzaSecondaPuntata = True
                        Else
                            ' A decrease partially cancels the existing bet by the difference. For
                            ' example, changing 10 to 6 asks for 4 to be cancelled, and no new bet
                            ' is placed.
                            Dim ordiniDaCancellare As List(Of String)
                            ordiniDaCancellare = New List(Of String)
                            ordiniDaCancellare.Add(betid)

                            API_CancellaScommessaCaller(New ParametriCancellaOrdine With
                                                                    {
                                                                        .qtaDaCancellare = stakescommessa - f.UDStake1.Value,
                                                                        .listaidgiocate = ordiniDaCancellare,
                                                                        .idMercato = Me.btMarketbook.marketId,
                                                                        .tagAggiuntivoLog = "",
                                                                        .daFineFOK = False,
                                                                        .tagStrategia = ""
                                                                     })
                            'Cerco lo stopLoss nella lista
                            Dim sl As clStopLoss = mkt_stopLosses.Find(Function(o) o.idOrdinePadre = betid)
                            ' Any stop loss tied to this bet is given the new stake as its
                            ' parent's original stake, so it follows the reduced size.
                            If sl IsNot Nothing Then
                                sl.stakeOrigPadre = f.UDStake1.Value
                            End If
                            cancellaUltimaPuntata = False
                            PiazzaSecondaPuntata = False

                        End If


                    Else
                        ' Price or side changed, or the flow came here with no stake-only change.
                        ' The old bet is cancelled and the full dialog stake is placed as a new
                        ' bet.
                        cancellaUltimaPuntata = True
                        StakeNuovaPuntata = f.UDStake1.Value
                        PiazzaSecondaPuntata = True
                    End If

                    ' A pending order or stop loss attached to the old bet is read here, so its
                    ' settings can be passed on to the new bet.
                    If PiazzaSecondaPuntata Then
                        'parametri coinvolti:

                        ' ''betid (idbetgiocata)
                        Dim listaidbet As List(Of String)
                        listaidbet = New List(Of String)
                        listaidbet.Add(betid)

                        'Ottenimento pendingOrder
                        Dim PivPendingOrder As Boolean
                        PivPendingOrder = False
                        Dim PivDeltaTicksPending As Integer
                        PivDeltaTicksPending = 0
                        Dim SmartPending As Boolean
                        SmartPending = False

                        ' The pending offset is measured in ladder rows: the absolute distance
                        ' between the pending row and the row of the parent's price. For example,
                        ' a pending row of 120 against a parent price on row 115 gives 5.
                        Dim ordinePending As pendingOrder = Me.mkt_pendingOrders.Find(Function(o) o.idOrdinePadre = betid)
                        If Not ordinePending Is Nothing Then
                            PivPendingOrder = True
                            PivDeltaTicksPending = Math.Abs(ordinePending.QuotaPendingRiga - getRigaQuota(ordinePending.OrdinePadreQuota, Me.RigaLadderMax = 349))
                            SmartPending = ordinePending.smart
                        End If

                        'ottenimento stoploss
                        Dim PivStopLoss As Boolean
                        PivStopLoss = False
                        Dim rigareStopLoss As Integer
                        Dim rigaSL_Esecuzione As Integer
                        Dim addInseguimento As Boolean
                        Dim addSmart As Boolean
                        ' The stop-loss activation and execution prices are converted into
                        ' absolute row distances from the original price. For example, original
                        ' row 100, activation 104 and execution 106 give 4 and 6.
                        Dim stoploss As clStopLoss = mkt_stopLosses.Find(Function(o) o.idOrdinePadre = betid)
                        If Not stoploss Is Nothing Then
                            PivStopLoss = True
                            rigareStopLoss = Math.Abs(getRigaQuota(stoploss.prezzoattivazione, Me.RigaLadderMax = 349) - getRigaQuota(stoploss.prezzooriginale, Me.RigaLadderMax = 349))
                            rigaSL_Esecuzione = Math.Abs(getRigaQuota(stoploss.prezzoesecuzione, Me.RigaLadderMax = 349) - getRigaQuota(stoploss.prezzooriginale, Me.RigaLadderMax = 349))
                            addInseguimento = stoploss.insegui
                            addSmart = stoploss.smart
                        End If


                        ' The pending-order and stop-loss lookups above run before this
                        ' cancellation, so their values come from the old bet's records as they
                        ' stood before the cancel.
                        If cancellaUltimaPuntata Then
                            CancellaScommesseConID(BTOptions.Trading.BetTag, listaidbet, My.Resources.RisorseBT.Modifica_scommessa, False)
                        End If

                        ' The new bet takes its persistence from whichever radio button is checked
                        ' in the dialog now.
                        Dim nuovaPersistence As ModApiBetfair.PersistenceType
                        If (f.RBPersistNessuna.Checked) Then
                            nuovaPersistence = ModApiBetfair.PersistenceType.LAPSE
                        ElseIf f.RBPersistTieni.Checked Then
                            nuovaPersistence = ModApiBetfair.PersistenceType.PERSIST
                        ElseIf f.rbPersistSP.Checked Then
                            nuovaPersistence = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE
                        End If

                        ' The side is chosen by whether RBPunta is checked, and the price is
                        ' parsed from the dialog text with ValoreDecDaTXT. The stake is the full
                        ' new amount when the old bet was cancelled, or only the increment
                        ' otherwise. The runner is identified by pos.
                        API_PiazzaScommessaCaller("", 0, "", My.Resources.RisorseBT.Modifica_scommessa,
                                                  IIf(f.RBPunta.Checked, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY),
                                                  ValoreDecDaTXT(f.UDQuota1.Text),
                                                  StakeNuovaPuntata, pos, BTOptions.Trading.FOK_ATTIVO, nuovaPersistence, PivPendingOrder,
                                                  0, PivDeltaTicksPending, SmartPending, PivStopLoss, rigareStopLoss, rigaSL_Esecuzione,
                                                  PivStopLoss, addInseguimento, PivStopLoss, addSmart, False, 0, "", "", "", "", False, False, "")
                    End If
                End If
                ' Raised after every OK, whichever branch ran, and followed by a refresh of the
                ' events form's bet list when that form exists.
                RaiseEvent EventoCambiateScommesseMercato()
                Dim forma As frmEventi = GLOB_frmeventi
                If forma IsNot Nothing Then
                    forma.SR_NOTIFICA_UpdateBetsOnMarketList(Me)
                End If
            End If
            ' The dialog is closed and disposed here on the normal path; Finally disposes it
            ' again.
            f.Close()
            f.Dispose()

        Catch ex As Exception
            ' Builds a "Type.Method(type name,...)" signature with reflection, used as a prefix
            ' for the logged exception text.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(firmaMetodo & " " & ex.ToString())
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' For single-winner markets, ranks active runners by ascending positive PLSeVince. Runners
    ''' with zero or negative PL, and inactive runners, take the trailing ranks in index order. For
    ''' example, PL values A=50, B=-20, C=30 give C=1, A=2 and B=3. In markets with more than one
    ''' winner, each runner's rank is simply its own index.
    ''' </summary>
    Public Sub CalcolaPosizioniPL()
        Try

            Dim res As Boolean
            Dim ii As Integer
            Dim jj As Integer
            Dim TmpPL As Decimal
            Dim candidatoPos As Integer
            Dim mySelList As List(Of Integer)


            If btMarketbook.numberOfWinners = 1 Then
                mySelList = New List(Of Integer)
                For ii = 1 To Me.numero_runners
                    ' This starting ceiling means a PL of 10,000,000 or more is never picked as a
                    ' candidate.
                    TmpPL = CDec(10000000)
                    candidatoPos = 0

                    For jj = 1 To Me.numero_runners
                        If btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                            If Not mySelList.Contains(jj) Then
                                Dim pipPL As Decimal = BTRunner(jj).PLSeVince
                                ' The comparison is strict, so when two runners tie, the one with
                                ' the lower index keeps the better rank.
                                res = (pipPL < TmpPL) And (pipPL > 0)
                                If res = True Then
                                    TmpPL = pipPL
                                    candidatoPos = jj
                                End If
                            End If
                        End If
                    Next

                    If candidatoPos > 0 Then
                        mySelList.Add(candidatoPos)
                        BTRunner(candidatoPos).PosSelezione_PL = ii
                    Else
                        ' Once no runner qualifies, every remaining rank from ii upward goes to
                        ' the first runner not yet ranked, scanning by index. The outer loop then
                        ' stops.
                        For iiFuori As Integer = ii To Me.numero_runners
                            For jjFuori As Integer = 1 To Me.numero_runners
                                If Not mySelList.Contains(jjFuori) Then
                                    BTRunner(jjFuori).PosSelezione_PL = iiFuori
                                    mySelList.Add(jjFuori)
                                    Exit For
                                End If
                            Next
                        Next
                        Exit For
                    End If
                Next
            Else

                For ii = 1 To Me.numero_runners
                    BTRunner(ii).PosSelezione_PL = ii
                Next
            End If

            ' Marks the PL ordering as available.
            ordinamentoPLDisp = True

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Ranks active runners by ascending last traded price, with the starting ceiling of 2000
    ''' bounding which prices can be candidates. Runners with no traded price (0) and inactive
    ''' runners are placed last, in index order. For example, prices 3.5, 0 and 2.1 on runners 1 to
    ''' 3 give runner 3=1, runner 1=2 and runner 2=3.
    ''' </summary>
    Public Sub CalcolaPosizioniUQS()
        Try

            Dim res As Boolean
            Dim ii As Integer
            Dim jj As Integer
            Dim TmpUQS As Decimal
            Dim candidatoPos As Integer
            Dim mySelList As List(Of Integer)
            mySelList = New List(Of Integer)
            For ii = 1 To Me.numero_runners
                TmpUQS = CDec(2000)
                candidatoPos = 0
                For jj = 1 To Me.numero_runners
                    If btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                        If Not mySelList.Contains(jj) Then
                            Dim pipUQS As Decimal = btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).lastPriceTraded
                            res = (pipUQS < TmpUQS) And (pipUQS > 0)
                            If res = True Then
                                TmpUQS = pipUQS
                                candidatoPos = jj
                            End If
                        End If
                    End If
                Next

                If candidatoPos > 0 Then
                    mySelList.Add(candidatoPos)
                    BTRunner(candidatoPos).PosSelezione_UQS = ii
                Else
                    For iiFuori As Integer = ii To Me.numero_runners
                        For jjFuori As Integer = 1 To Me.numero_runners
                            If Not mySelList.Contains(jjFuori) Then
                                BTRunner(jjFuori).PosSelezione_UQS = iiFuori
                                mySelList.Add(jjFuori)
                                Exit For
                            End If
                        Next
                    Next
                    Exit For
                End If
            Next

            ' Marks the last-traded-price ordering as available.
            ordinamentoUQSDisp = True

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Ranks active runners by ascending cloth number taken from the catalogue metadata. It returns
    ''' early when there is no market book.
    ''' </summary>
    Public Sub CalcolaPosizioniSaddleClothN()
        Try
            If btMarketbook Is Nothing Then
                Exit Sub
            End If

            Dim res As Boolean
            Dim ii As Integer
            Dim jj As Integer
            Dim TmpSaddleNumber As Decimal
            Dim candidatoPos As Integer
            Dim mySelList As List(Of Integer)
            mySelList = New List(Of Integer)
            For ii = 1 To Me.numero_runners
                TmpSaddleNumber = CDec(100)
                candidatoPos = 0
                For jj = 1 To Me.numero_runners
                    If btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                        If Not mySelList.Contains(jj) Then
                            ' The catalogue is indexed through idB0SuMarketCat, which is separate
                            ' from the market book index. A value that CInt cannot convert raises
                            ' an exception, and the catch is reached before the flag is set.
                            Dim pipSelection As Integer = CInt(btMarketcatalogue.runners(BTRunner(jj).idB0SuMarketCat).metadata.CLOTH_NUMBER)
                            res = (pipSelection < TmpSaddleNumber) And (pipSelection > 0)
                            If res = True Then
                                TmpSaddleNumber = pipSelection
                                candidatoPos = jj
                            End If
                        End If
                    Else
                        ' Inactive runners are marked as handled without receiving a rank. The
                        ' fill loop skips them too, so their PosSelezione_SaddleClothN keeps
                        ' whatever value it held before.
                        If Not mySelList.Contains(jj) Then mySelList.Add(jj)
                    End If
                Next

                ' With a starting ceiling of 100, only cloth numbers from 1 to 99 can win a pass.
                If candidatoPos > 0 Then
                    mySelList.Add(candidatoPos)
                    BTRunner(candidatoPos).PosSelezione_SaddleClothN = ii
                Else
                    For iiFuori As Integer = ii To Me.numero_runners
                        For jjFuori As Integer = 1 To Me.numero_runners
                            If Not mySelList.Contains(jjFuori) Then
                                BTRunner(jjFuori).PosSelezione_SaddleClothN = iiFuori
                                mySelList.Add(jjFuori)
                                Exit For
                            End If
                        Next
                    Next
                    Exit For
                End If
            Next
            ' Marks the cloth-number ordering as available.
            ordinamentoSaddleClothDisp = True

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the cloth-number ranking, but uses the stall draw converted through
    ''' BTCint. Inactive runners again keep their previous PosSelezione_StallN.
    ''' </summary>
    Public Sub CalcolaPosizioniStallN()
        Try
            If btMarketbook Is Nothing Then
                Exit Sub
            End If
            Dim res As Boolean
            Dim ii As Integer
            Dim jj As Integer
            Dim TmpStallNumber As Decimal
            Dim candidatoPos As Integer
            Dim mySelList As List(Of Integer)
            mySelList = New List(Of Integer)
            For ii = 1 To Me.numero_runners
                TmpStallNumber = CDec(100)
                candidatoPos = 0
                For jj = 1 To Me.numero_runners
                    If btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                        If Not mySelList.Contains(jj) Then
                            Dim pipSelection As Integer = BTCint(btMarketcatalogue.runners(BTRunner(jj).idB0SuMarketCat).metadata.STALL_DRAW)
                            res = (pipSelection < TmpStallNumber) And (pipSelection > 0)
                            If res = True Then
                                TmpStallNumber = pipSelection
                                candidatoPos = jj
                            End If
                        End If
                    Else
                        If Not mySelList.Contains(jj) Then mySelList.Add(jj)
                    End If
                Next

                If candidatoPos > 0 Then
                    mySelList.Add(candidatoPos)
                    BTRunner(candidatoPos).PosSelezione_StallN = ii
                Else
                    For iiFuori As Integer = ii To Me.numero_runners
                        For jjFuori As Integer = 1 To Me.numero_runners
                            If Not mySelList.Contains(jjFuori) Then
                                BTRunner(jjFuori).PosSelezione_StallN = iiFuori
                                mySelList.Add(jjFuori)
                                Exit For
                            End If
                        Next
                    Next
                    Exit For
                End If
            Next
            ' Marks the stall-draw ordering as available.
            ordinamentoStallNDisp = True

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Ranks active runners by descending total matched volume. Because the starting value is -1,
    ''' an active runner with zero volume still qualifies. Ties keep the lower index first. For
    ''' example, volumes 500, 0 and 900 on runners 1 to 3 give runner 3=1, runner 1=2 and runner
    ''' 2=3, and inactive runners fill the last ranks.
    ''' </summary>
    Public Sub CalcolaPosizioniVolumi()
        Try

            Dim res As Boolean
            Dim ii As Integer
            Dim jj As Integer
            Dim TmpV As Decimal
            Dim candidatoPos As Integer
            Dim mySelList As List(Of Integer)
            mySelList = New List(Of Integer)
            For ii = 1 To Me.numero_runners
                TmpV = -1
                candidatoPos = 0
                For jj = 1 To Me.numero_runners
                    If Not mySelList.Contains(jj) Then
                        If btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                            Dim pipV As Decimal = btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).totalMatched
                            res = (pipV > TmpV)
                            If res = True Then
                                TmpV = pipV
                                candidatoPos = jj
                            End If
                        End If
                    End If
                Next

                If candidatoPos > 0 Then
                    mySelList.Add(candidatoPos)
                    BTRunner(candidatoPos).PosSelezione_V = ii
                Else
                    For iiFuori As Integer = ii To Me.numero_runners
                        For jjFuori As Integer = 1 To Me.numero_runners
                            If Not mySelList.Contains(jjFuori) Then
                                BTRunner(jjFuori).PosSelezione_V = iiFuori
                                mySelList.Add(jjFuori)
                                Exit For
                            End If
                        Next
                    Next
                    Exit For
                End If
            Next

            ' Marks the volume ordering as available.
            ordinamentoVolumiDisp = True

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Ranks active runners by ascending best lay price. This ranking sets no availability flag.
    ''' </summary>
    Private Sub CalcolaPosizioniQB()

        Try
            Dim res As Boolean
            Dim ii As Integer
            Dim jj As Integer

            Dim TmpQB As Decimal
            Dim candidatoPos As Integer
            Dim mySelList As List(Of Integer)
            mySelList = New List(Of Integer)
            For ii = 1 To Me.numero_runners
                TmpQB = CDec(2000)
                candidatoPos = 0
                For jj = 1 To Me.numero_runners
                    If btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                        If Not mySelList.Contains(jj) Then
                            'non so se è meglio avere la quota più a punta o la quota visualizzata
                            '(PROBABILMENTE MEGLIO LA PRIMA)
                            Dim pip As Decimal
                            pip = BTRunner(jj).BestAvToLay

                            ' A missing lay price (0) is treated as 1001, which is below the 2000
                            ' ceiling. Such runners are therefore still ranked, but after every
                            ' runner with a real lay price below 1001.
                            If pip = 0 Then pip = CDec(1001)

                            res = (pip < TmpQB) And (pip > 0)
                            If res = True Then
                                TmpQB = pip
                                candidatoPos = jj
                            End If
                        End If
                    End If
                Next

                If candidatoPos > 0 Then
                    mySelList.Add(candidatoPos)
                    BTRunner(candidatoPos).PosSelezioneQB = ii
                Else
                    For iiFuori As Integer = ii To Me.numero_runners
                        For jjFuori As Integer = 1 To Me.numero_runners
                            If Not mySelList.Contains(jjFuori) Then
                                BTRunner(jjFuori).PosSelezioneQB = iiFuori
                                mySelList.Add(jjFuori)
                                Exit For
                            End If
                        Next
                    Next
                    Exit For
                End If
            Next

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Ranks active runners by ascending best back price and returns the index of the runner ranked
    ''' first. It returns 0 when there is no qualifying runner, or when an exception occurs.
    ''' </summary>
    Private Function CalcolaPosizioniQP() As Integer
        Dim campionePerQp As Integer
        Try
            Dim res As Boolean
            Dim ii As Integer
            Dim jj As Integer

            Dim TmpQP As Decimal
            Dim candidatoPos As Integer

            Dim mySelList As List(Of Integer)
            mySelList = New List(Of Integer)
            campionePerQp = 0
            For ii = 1 To Me.numero_runners
                TmpQP = CDec(2000)
                candidatoPos = 0
                For jj = 1 To Me.numero_runners
                    If btMarketbook.runners(BTRunner(jj).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                        If Not mySelList.Contains(jj) Then
                            Dim pip As Decimal = BTRunner(jj).BestAvToBack
                            ' A runner with no back price but a lay price between 0 and 1.2, both
                            ' exclusive, is given a back value of 1. For example, back 0 with lay
                            ' 1.1 becomes 1, which puts that runner ahead of any runner whose back
                            ' price is above 1.
                            If pip = 0 And BTRunner(jj).BestAvToLay > 0 And BTRunner(jj).BestAvToLay < 1.2 Then
                                pip = CDec(1)
                            End If

                            res = (pip < TmpQP) And (pip > 0)
                            If res = True Then
                                TmpQP = pip
                                candidatoPos = jj
                            End If
                        End If
                    End If
                Next

                If candidatoPos > 0 Then
                    mySelList.Add(candidatoPos)
                    BTRunner(candidatoPos).PosSelezioneQP = ii
                Else
                    For iiFuori As Integer = ii To Me.numero_runners
                        For jjFuori As Integer = 1 To Me.numero_runners
                            If Not mySelList.Contains(jjFuori) Then
                                BTRunner(jjFuori).PosSelezioneQP = iiFuori
                                mySelList.Add(jjFuori)
                                Exit For
                            End If
                        Next
                    Next
                    Exit For
                End If

                ' If the first pass finds no candidate, the Exit For in the fill branch leaves the
                ' loop before this line runs. In that case the returned value stays 0.
                If ii = 1 Then campionePerQp = candidatoPos
            Next

            Return campionePerQp

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function


End Class
