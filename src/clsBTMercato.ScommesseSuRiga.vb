' Acts on a market's orders one ladder row at a time, and keeps up the runner index maps that the
' rest of the class relies on. The row-based actions take orders from the runner's simulated list
' or from the live market book, depending on ModoSIMULAZIONE. They then either cancel those orders
' together or toggle a stop loss for each one, and creating a stop loss can switch the market into
' monitoring. M_AggiornaRif_MKTC_MKTB fills idB0SuMarketBook, idB0SuMarketCat and BTR1_FROM_CAT1
' and clears the saddle-cloth and stall ordering flags; getiBTRByPosition reads those indexes and
' rebuilds any missing ordering before it matches a position. Other helpers give a selection's
' display name, the price that would make a 100% book, and the match dates of partly or fully
' matched bets.
Option Explicit On

Imports System.ComponentModel
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports ESAClient
Imports System.Windows.Forms
Imports System.Threading

Imports SyriRen.modMain


Partial Public Class clsBTMercato

    '--------------------------Monitoraggio--------------------------------

    Public Sub CancellaScommesseSuRiga(ByVal riga As Integer, ByVal lato As Side, ByVal iBTR As Integer)
        Try
            ' Cancels, in one call, every order of the given side whose price falls on ladder row
            ' riga for runner iBTR. It also sums their unmatched stake to build the label that is
            ' passed along with the ids.
            Dim listaordini As New List(Of String)
            Dim bancatotale As Decimal

            Dim ListaScommesse As List(Of BookOrder)

            ' In simulation the runner's own order list is used; otherwise it uses the live orders
            ' of the market-book runner found through idB0SuMarketBook, which
            ' M_AggiornaRif_MKTC_MKTB keeps in step when the book is reordered.
            If ModoSIMULAZIONE Then
                ListaScommesse = BTRunner(iBTR).OrdiniSIMULAZIONE
            Else
                ListaScommesse = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).orders
            End If
            Dim lista As List(Of BookOrder)
            ' Each price is turned into its ladder row with the same RigaLadderMax = 349 flag used
            ' everywhere in this file, so rows and prices stay on one ladder.
            lista = ListaScommesse.FindAll(Function(a) getRigaQuota(a.price, RigaLadderMax = 349) = riga And a.side = lato)
            For Each betfairorder As BookOrder In lista
                listaordini.Add(betfairorder.betId)
                bancatotale = bancatotale + betfairorder.sizeRemaining
            Next
            ' The label reads side, total remaining stake in currency format, and the row's price.
            ' For example, two lays with 5 and 7.50 remaining at row price 2.5 give the lay label,
            ' then 12.50 as currency, then @ 2.5.
            CancellaScommesseConID(BTOptions.Trading.BetTag, listaordini, If(lato = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA) & " " & bancatotale.ToString("C2", BTNUMBERFORMAT) & " @ " & getQuotaRiga(riga, RigaLadderMax = 349).ToString("#.##", BTNUMBERFORMAT), False)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Toggles stop losses for the orders of one side on row riga. An order that already has a stop
    ''' loss in mkt_stopLosses, matched by idOrdinePadre, loses it; an order without one gets a new
    ''' stop loss on the opposite side. The pending-stop-loss event is raised once at the end if
    ''' anything was added or removed.
    ''' </summary>
    Public Sub CreaSLDiScommesseSuRiga(ByVal riga As Integer, ByVal latoscommessa As Side, ByVal iBTR As Integer)
        Try
            Dim ListaScommesse As List(Of BookOrder)

            If ModoSIMULAZIONE Then
                ListaScommesse = BTRunner(iBTR).OrdiniSIMULAZIONE
            Else
                ListaScommesse = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).orders
            End If

            Dim stoplossdaattivare As Boolean = False

            ' A runner with no order list leaves every stop loss untouched and raises no event.
            If ListaScommesse IsNot Nothing Then

                Dim numero_sl_creati As Long = 0

                Dim lista As List(Of BookOrder) = ListaScommesse.FindAll(Function(a) getRigaQuota(a.price, RigaLadderMax = 349) = riga And a.side = latoscommessa)
                For Each betfairorder As BookOrder In lista
                    'QUESTA PARTE E` BRUTTA: DOVREBBE USCIRE E VISTO CHE ENTRA LO TOGLIE
                    Dim esiste As clStopLoss = mkt_stopLosses.Find(Function(a) a.idOrdinePadre = betfairorder.betId)

                    If esiste Is Nothing Then
                        numero_sl_creati = numero_sl_creati + 1

                        Dim fuorirange As Boolean
                        ' The new stop loss copies the order's id, price and persistence, and
                        ' takes its tick distances, smart setting and chase setting from the
                        ' trading options as they are at this moment.
                        Dim nuovostoploss As New clStopLoss With {.id = staccaID, _
                                                                  .DataCreazione = Now, _
                                                                  .idOrdinePadre = betfairorder.betId, _
                                                                  .lato = IIf(latoscommessa = Side.LAY, Side.BACK, Side.LAY), _
                                                                  .prezzooriginale = betfairorder.price, _
                                                                  .iBTR = iBTR, _
                                                                  .Persistenza = betfairorder.persistenceType, _
                                                                  .smart = BTOptions.Trading.SL_SMART, _
                                                                  .deltatickattiva = BTOptions.Trading.SL_TICKS_ATTIVA, _
                                                                  .deltatickpiazza = BTOptions.Trading.SL_TICKS_PIAZZA, _
                                                                  .insegui = BTOptions.Trading.SL_INSEGUI}

                        ' A lay is protected by rows above its price and a back by rows below. For
                        ' a lay on row 100 with SL_TICKS_ATTIVA 3 and SL_TICKS_PIAZZA 5,
                        ' activation is row 103 and execution row 105; a back on row 100 gives 97
                        ' and 95.
                        If latoscommessa = Side.LAY Then
                            nuovostoploss.rigaattivazione = getRigaQuota(nuovostoploss.prezzooriginale, RigaLadderMax = 349) + BTOptions.Trading.SL_TICKS_ATTIVA
                            nuovostoploss.rigaesecuzione = getRigaQuota(nuovostoploss.prezzooriginale, RigaLadderMax = 349) + BTOptions.Trading.SL_TICKS_PIAZZA
                        Else
                            nuovostoploss.rigaattivazione = getRigaQuota(nuovostoploss.prezzooriginale, RigaLadderMax = 349) - BTOptions.Trading.SL_TICKS_ATTIVA
                            nuovostoploss.rigaesecuzione = getRigaQuota(nuovostoploss.prezzooriginale, RigaLadderMax = 349) - BTOptions.Trading.SL_TICKS_PIAZZA
                        End If

                        ' If either row falls outside 0 to RigaLadderMax, the stop loss is not
                        ' stored; its prices are filled only for rows that lie inside the ladder.
                        If nuovostoploss.rigaattivazione < 0 Or nuovostoploss.rigaattivazione > RigaLadderMax Then
                            fuorirange = True
                        Else
                            nuovostoploss.prezzoattivazione = getQuotaRiga(nuovostoploss.rigaattivazione, RigaLadderMax = 349)
                        End If
                        If nuovostoploss.rigaesecuzione < 0 Or nuovostoploss.rigaesecuzione > RigaLadderMax Then
                            fuorirange = True
                        Else
                            nuovostoploss.prezzoesecuzione = getQuotaRiga(nuovostoploss.rigaesecuzione, RigaLadderMax = 349)
                        End If
                        If Not fuorirange Then
                            nuovostoploss.stakeOrigPadre = betfairorder.sizeRemaining
                            ' In smart mode the stake is scaled so that stake times price stays
                            ' the same at the execution price: 10 at 2.0 with execution at 2.5
                            ' becomes 10 × 2.0 / 2.5 = 8.00. Otherwise the remaining stake is
                            ' copied as it is.
                            If nuovostoploss.smart Then
                                nuovostoploss.stakeInAttesa = Decimal.Round(nuovostoploss.stakeOrigPadre * nuovostoploss.prezzooriginale / nuovostoploss.prezzoesecuzione, 2)
                            Else
                                nuovostoploss.stakeInAttesa = nuovostoploss.stakeOrigPadre
                            End If
                            nuovostoploss.stakeCaricato = 0
                            mkt_stopLosses.Add(nuovostoploss)
                            ' Each stored stop loss may switch monitoring on for the whole market,
                            ' through performMonitorOnBet.
                            performMonitorOnBet()
                            stoplossdaattivare = True
                        End If
                    Else
                        mkt_stopLosses.Remove(esiste)
                        stoplossdaattivare = True
                    End If
                Next

            End If
            If stoplossdaattivare Then RaiseEvent EventoVariatiPendingSLMercato(Me)

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Builds the display name for a 1-based catalogue position, appending the handicap when it is
    ''' not zero. A handicap of 1.5 gives the name followed by +1.5, and -1.5 gives the name
    ''' followed by -1.5, because the minus sign comes from ToString. Positions below 1 give an
    ''' empty string.
    ''' </summary>
    Private Function getNomeSelezionWHdaMcatB1(ByVal iMcatB1 As Integer) As String
        Try
            If iMcatB1 < 1 Then
                Return ""
            End If
            Dim handicaprunner As Double = btMarketcatalogue.runners(iMcatB1 - 1).handicap
            If handicaprunner <> 0 Then
                Return (btMarketcatalogue.runners(iMcatB1 - 1).runnerName & " " & IIf(btMarketcatalogue.runners(iMcatB1 - 1).handicap > 0, "+", "") & handicaprunner.ToString)
            Else
                Return btMarketcatalogue.runners(iMcatB1 - 1).runnerName
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Gives the price at which this runner would bring the book of best lay prices to exactly
    ''' 100%. It adds 1/price for every other runner and returns the valid price nearest to 1/(1 -
    ''' sum); with the others at 2.0 and 4.0, the sum is 0.75 and the target is 4.0. It returns 0 if
    ''' any other runner has no price or the sum is already 1 or more.
    ''' </summary>
    Public Function get100BookPriceLay(ByVal indicerunner As Integer) As Decimal
        Dim totale As Decimal = 0
        For i = 1 To numero_runners
            If i <> indicerunner Then
                If BTRunner(i).BestAvToLay > 0 Then
                    totale = totale + (1 / BTRunner(i).BestAvToLay)
                Else
                    Return 0
                End If
            End If
        Next
        If totale < 1 Then
            Return QuotaValidaPiuVicina(1 / (1 - totale), RigaLadderMax = 349)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Same calculation as get100BookPriceLay, but on the best back prices of the other runners.
    ''' </summary>
    Public Function get100BookPriceBack(ByVal indicerunner As Integer) As Decimal
        Dim totale As Decimal = 0
        For i = 1 To numero_runners
            If i <> indicerunner Then
                If BTRunner(i).BestAvToBack > 0 Then
                    totale = totale + (1 / BTRunner(i).BestAvToBack)
                Else
                    Return 0
                End If
            End If
        Next
        If totale < 1 Then
            Return QuotaValidaPiuVicina(1 / (1 - totale), RigaLadderMax = 349)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Turns monitoring on for this market once, when the MonitorOnBet option is set. If the number
    ''' of monitored markets has already reached NMAXmktMonitor, a timed message is shown instead
    ''' and the flag stays off. The two global flags request that the monitor list and its
    ''' notification be refreshed elsewhere.
    ''' </summary>
    Private Sub performMonitorOnBet()
        Try
            If BTOptions.Trading.MonitorOnBet Then
                If Not monitor Then
                    If BTMercatiMonitorConta() >= BTOptions.Generale.NMAXmktMonitor Then
                        MessaggioErroreTemporizzato(String.Format(My.Resources.RisorseBT.Monitor_Massimo_Numero, BTOptions.Generale.NMAXmktMonitor.ToString), 300, 220, 10000, -1, -1, False)
                    Else
                        monitor = True
                        GLOB_PrenotaMonitorAggLista = True
                        GLOB_PrenotaNotificaVarMercMonitor = True
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Looks in the partly-matched or in the fully-matched list by betid. Nothing here is
    ''' DateTime.MinValue, returned when the bet is not found or on any
    ''' error.
    ''' </summary>
    Public Function getExecDate(ByVal idscommessa As String, ByVal parzialmeseg As Boolean) As DateTime
        Try
            If parzialmeseg Then
                Dim listaorderparz As OrdParzAbb = m_listaOrdParzAbb.Find(Function(ByVal a As OrdParzAbb) a.betid = idscommessa)
                If listaorderparz Is Nothing Then
                    Return Nothing
                Else
                    Return listaorderparz.datalastabb
                End If
            Else
                Dim Scommessaabbinatacomp As OrdTotAbb = m_listaOrdComplAbb.Find(Function(ByVal a As OrdTotAbb) a.betid = idscommessa)
                If Scommessaabbinatacomp Is Nothing Then
                    Return Nothing
                Else
                    Return Scommessaabbinatacomp.datatotabb
                End If
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the 0-based book and catalogue indexes on each BTRunner, and the BTR1_FROM_CAT1 map
    ''' from 1-based catalogue position to BTRunner index. It returns False when the book or
    ''' catalogue is missing or there are no runners.
    ''' </summary>
    Private Function M_AggiornaRif_MKTC_MKTB() As Boolean
        Try
            If btMarketbook Is Nothing Or btMarketcatalogue Is Nothing Or numero_runners = 0 Then Return False
            ' Clearing these flags makes getiBTRByPosition recompute the saddle-cloth and stall
            ' orderings on its next call.
            ordinamentoSaddleClothDisp = False
            ordinamentoStallNDisp = False
            ' Gives numero_runners + 1 slots, so indexes 1 to numero_runners can be used and slot
            ' 0 stays unused.
            ReDim BTR1_FROM_CAT1(numero_runners)
            For i As Integer = 1 To numero_runners
                'Se nessuno riordina l'oggetto marketcatalogue
                'oppure se il tipo di mercato è presente nella lista di quelli da riordinare
                If idSport = "7" Or idSport = "4339" Or mercati_reindicizz.Contains(btMarketcatalogue.description.marketType) Then
                    'Visto che sito e applicazione devono necessariamente aggiornarsi
                    'con marketbook e marketcatalogue, in caso di reindicizzazione BTR(i) = BTB(i) = MktCat(i)
                    'diventa necessario modificare, qualora fossero diverse, le coppie 
                    'IdRunner<->idBookrunnerSuBT e IdRunner<->idCatalogRunnerSuBT
                    If btMarketbook.runners(i - 1).selectionId = BTRunner(i).selectionId Then
                        BTRunner(i).idB0SuMarketBook = i - 1
                    Else
                        ' When position i in the book holds another selection, the whole book is
                        ' scanned by selectionId; if nothing matches, idB0SuMarketBook keeps its
                        ' previous value.
                        For i4 As Integer = 0 To btMarketbook.runners.Count - 1
                            If btMarketbook.runners(i4).selectionId = BTRunner(i).selectionId Then
                                BTRunner(i).idB0SuMarketBook = i4
                                Exit For
                            End If
                        Next
                    End If

                    If btMarketcatalogue.runners(i - 1).selectionId = BTRunner(i).selectionId Then
                        BTRunner(i).idB0SuMarketCat = i - 1
                        BTR1_FROM_CAT1(i) = i
                    Else
                        For i3 As Integer = 0 To btMarketcatalogue.runners.Count - 1
                            If btMarketcatalogue.runners(i3).selectionId = BTRunner(i).selectionId Then
                                BTRunner(i).idB0SuMarketCat = i3
                                ' Here the map is written at the catalogue position that was
                                ' found, so for BTRunner 2 found at catalogue index 0,
                                ' BTR1_FROM_CAT1(1) becomes 2.
                                BTR1_FROM_CAT1(i3 + 1) = i
                                Exit For
                            End If
                        Next
                    End If

                Else
                    ' For other sports and market types, book, catalogue and BTRunner are taken to
                    ' share one order.
                    BTRunner(i).idB0SuMarketBook = i - 1
                    BTRunner(i).idB0SuMarketCat = i - 1
                    BTR1_FROM_CAT1(i) = i
                End If

            Next
            Return True
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the 1-based BTRunner index of the active runner that holds the requested position
    ''' under the chosen ordering. It returns 0 when the market is suspended or closed, the position
    ''' exceeds the active count, nothing matches, or an error occurs.
    ''' </summary>
    Public Function getiBTRByPosition(ByVal posizionerichiesta As Integer, ByVal tipoposizione As modStrategie.STRTG_tipoSelezione, ByVal discendente As Boolean) As Integer
        Try
            If btMarketbook.status = MarketStatus.SUSPENDED Or btMarketbook.status = MarketStatus.CLOSED Then Return 0
            'SE LA POSIZIONE RICHIESTA È FUORI RANGE ESCO SUBITO
            If posizionerichiesta > btMarketbook.numberOfActiveRunners Then Return 0
            'SE NON ESISTONO LE POSIZIONI RICHIESTE LE CALCOLO PRIMA DI INIZIARE IL CICLO
            If tipoposizione = STRTG_tipoSelezione.SaddleClothNumber Then
                ' Orderings that are computed lazily are built here once, guarded by their
                ' availability flags; catalogue and quote positions are read directly.
                If Not ordinamentoSaddleClothDisp Then
                    CalcolaPosizioniSaddleClothN()
                End If
            ElseIf tipoposizione = STRTG_tipoSelezione.StallNumber Then
                If Not ordinamentoStallNDisp Then
                    CalcolaPosizioniStallN()
                End If
            ElseIf tipoposizione = STRTG_tipoSelezione.PosUQS Then
                If Not ordinamentoUQSDisp Then
                    CalcolaPosizioniUQS()
                End If
            ElseIf tipoposizione = STRTG_tipoSelezione.PosVolume Then
                If Not ordinamentoVolumiDisp Then
                    CalcolaPosizioniVolumi()
                End If
            End If

            ' Only x(1) is used, holding the candidate position of the runner being checked.
            Dim x(1) As Integer
            For i As Integer = 1 To numero_runners
                ' Runners that are not active are skipped, so positions are compared among active
                ' runners only.
                If (btMarketbook.runners(BTRunner(i).idB0SuMarketBook).status = RunnerStatus.ACTIVE) Then
                    Select Case tipoposizione
                        Case STRTG_tipoSelezione.PosBetfair
                            x(1) = BTRunner(i).idB0SuMarketCat + 1
                        Case STRTG_tipoSelezione.PosQuoteP
                            x(1) = BTRunner(i).PosSelezioneQP
                        Case STRTG_tipoSelezione.PosQuoteB
                            x(1) = BTRunner(i).PosSelezioneQB
                        Case STRTG_tipoSelezione.PosVolume
                            x(1) = BTRunner(i).PosSelezione_V
                        Case STRTG_tipoSelezione.PosUQS
                            x(1) = BTRunner(i).PosSelezione_UQS
                        Case STRTG_tipoSelezione.SaddleClothNumber
                            x(1) = BTRunner(i).PosSelezione_SaddleClothN
                        Case STRTG_tipoSelezione.StallNumber
                            x(1) = BTRunner(i).PosSelezione_StallN
                    End Select
                    If discendente Then
                        ' Descending order mirrors the position over the active count: with 8
                        ' active runners, position 2 becomes 7.
                        x(1) = btMarketbook.numberOfActiveRunners - x(1) + 1
                    End If
                    If x(1) = posizionerichiesta Then
                        Return i
                    End If
                End If
            Next

            Return 0
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function


End Class
