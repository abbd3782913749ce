' Evaluates the market's stop-loss and conditional bets against each runner's current best prices,
' then fires them, trails them along the ladder or drops them, and rebuilds the per-runner ladder
' maps; a second routine rebuilds per-row timer counts. valutaStopLosses runs in a fixed order. It
' first rebinds stop-losses that carry a TriggerIdFuturo to their new parent. It then walks a copy
' of mkt_stopLosses and, if anything changed, raises EventoVariatiPendingSLMercato once before
' refilling the maps. The flags m_mappeSLVuote and m_mappeTimersVuote persist between passes and
' decide whether the maps are reallocated before being summed again.
Imports System.Reflection
Imports SyriRen.My.Resources

Partial Public Class clsBTMercato

    Private Sub valutaStopLosses()
        ' eseguitoQUALCOSA collects every fire, trail, rebind or removal in the pass, so the
        ' change event is raised at most once at the end, or once from the error handler.
        Dim eseguitoQUALCOSA As Boolean, bvoTmp As clStopLoss, bvo As clStopLoss
        Try
            ' Only non-conditional entries with a non-empty TriggerIdFuturo match. Clearing that
            ' id below keeps each one from being rebound again on later passes.
            For Each bvo In mkt_stopLosses.FindAll(Function(s) s.ScommessaCondizionata = False AndAlso s.TriggerIdFuturo <> "")
                'Ordine che justmet segue un pending non più attivo
                bvo.idOrdinePadre = bvo.TriggerIdFuturo
                bvo.TriggerIdFuturo = ""
                ' The entry counts as off the book again until its new parent is found in the
                ' second loop. Clearing SLspostamentopadre lets that loop look for the parent.
                bvo.ScommessaMasterESulBook = False
                bvo.SLspostamentopadre = False
                If bvo.smart Then
                    ' Smart stakes are rescaled from the original price to the execution price.
                    ' For example, original stake 10, matched 4, prezzooriginale 3.0 and
                    ' prezzoesecuzione 2.0 give stakeInAttesa Round(6*3/2, 2) = 9 and
                    ' stakeCaricato Round(4*3/2, 2) = 6.
                    bvo.stakeInAttesa = Math.Round(((bvo.stakeOrigPadre - bvo.stakeEseguitoPadre) * bvo.prezzooriginale) / bvo.prezzoesecuzione, 2)
                    bvo.stakeCaricato = Math.Round((bvo.stakeEseguitoPadre * bvo.prezzooriginale) / bvo.prezzoesecuzione, 2)
                Else
                    bvo.stakeInAttesa = bvo.stakeOrigPadre - bvo.stakeEseguitoPadre
                    bvo.stakeCaricato = bvo.stakeEseguitoPadre
                End If
                eseguitoQUALCOSA = True
            Next
            ' Enumerating a snapshot keeps the loop valid when the delete calls below change
            ' mkt_stopLosses during the pass.
            For Each bvoTmp In mkt_stopLosses.ToList 'creata una copia della lista per controllare tranquillamente se un root ha un figlio
                bvo = bvoTmp
                If bvo.ScommessaCondizionata Then
                    Dim SIparte As Boolean
                    SIparte = False
                    If bvo.lato = ModApiBetfair.Side.LAY Then
                        ' A LAY conditional fires once the best lay price is at or below its
                        ' activation price. For example, activation 2.5 and best lay 2.4 fire. A
                        ' best price of 0 means no price on that side, and it never fires.
                        SIparte = bvo.prezzoattivazione >= BTRunner(bvo.iBTR).BestAvToLay And BTRunner(bvo.iBTR).BestAvToLay > 0
                    Else
                        ' A BACK conditional fires once the best back price is at or above its
                        ' activation price, again only when that price is positive.
                        SIparte = bvo.prezzoattivazione <= BTRunner(bvo.iBTR).BestAvToBack And BTRunner(bvo.iBTR).BestAvToBack > 0
                    End If
                    If SIparte Then
                        ' A MARKET_ON_CLOSE persistence becomes LAPSE once the market book reports
                        ' bspReconciled, and this happens before the bet is placed.
                        If bvo.Persistenza = PersistenceType.MARKET_ON_CLOSE Then
                            If btMarketbook.bspReconciled Then
                                bvo.Persistenza = PersistenceType.LAPSE
                            End If
                        End If
                        ' The conditional bet is sent with its own strategy market id, slot and
                        ' rule name, at prezzoesecuzione, with stakeCaricato rounded to two
                        ' decimals.
                        API_PiazzaScommessaCaller(bvo.idmercatostrategia, bvo.slot1a5strategia, bvo.nomeregola,
                                                  RisorseBT.STOP_LOSS,
                                                  bvo.lato, bvo.prezzoesecuzione, Math.Round(bvo.stakeCaricato, 2),
                                                  bvo.iBTR, False, bvo.Persistenza, False, 0, 0, False, False, 0, 0, False, False, False, False, False, 0, "", "",
                                                  bvo.customerOrderRef,
                                                  bvo.customerStrategyRef, False, False, "")
                        ' The conditional entry is removed straight after placement, so a later
                        ' pass cannot place it a second time.
                        DeleteScommessaCond(bvo.id, False, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True, "")
                        eseguitoQUALCOSA = True
                    Else
                        If bvo.insegui Then
                            ' The reference is the opposite side's best price, the side that
                            ' trailing follows: a LAY bet's price rises with the best back, a BACK
                            ' bet's falls with the best lay, and neither moves back, so the bet
                            ' fires when the price returns to it.
                            If bvo.lato = ModApiBetfair.Side.LAY Then
                                Dim tmpBestAvSFiltro As Decimal = BTRunner(bvo.iBTR).BestAvToBack
                                If tmpBestAvSFiltro > 0 Then
                                    ' A positive shift means the best back sits on a lower row than
                                    ' the reference. For example, reference row 120 and best back
                                    ' row 117 give 3, so both rows drop by 3. A move the other way
                                    ' leaves them unchanged. RigaLadderMax = 349 is passed as a
                                    ' Boolean, the same in every row and price conversion here.
                                    Dim movimentoRiga As Integer = getRigaQuota(bvo.QuotaAvailableRif, RigaLadderMax = 349) - getRigaQuota(tmpBestAvSFiltro, RigaLadderMax = 349)
                                    If movimentoRiga > 0 Then
                                        bvo.rigaattivazione -= movimentoRiga
                                        bvo.rigaesecuzione -= movimentoRiga
                                        ' A row below 0 is off the ladder, so the entry is
                                        ' removed.
                                        If bvo.rigaattivazione < 0 Or bvo.rigaesecuzione < 0 Then
                                            DeleteScommessaCond(bvo.id, False, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True, "")
                                        End If

                                        bvo.prezzoattivazione = getQuotaRiga(bvo.rigaattivazione, RigaLadderMax = 349)
                                        bvo.prezzoesecuzione = getQuotaRiga(bvo.rigaesecuzione, RigaLadderMax = 349)
                                        ' Storing the current best back as the new reference means
                                        ' the next shift is measured from here. Each pass
                                        ' therefore adds only fresh movement.
                                        bvo.QuotaAvailableRif = BTRunner(bvo.iBTR).BestAvToBack
                                        eseguitoQUALCOSA = True
                                    End If
                                End If
                            Else
                                Dim tmpBestAvSFiltro As Decimal = BTRunner(bvo.iBTR).BestAvToLay
                                If tmpBestAvSFiltro > 0 Then
                                    ' Mirror of the LAY case: the rows only rise, and only when
                                    ' the best lay is on a higher row than the reference.
                                    Dim movimentoRiga As Integer = getRigaQuota(tmpBestAvSFiltro, RigaLadderMax = 349) - getRigaQuota(bvo.QuotaAvailableRif, RigaLadderMax = 349)
                                    If movimentoRiga > 0 Then
                                        bvo.rigaattivazione += movimentoRiga
                                        bvo.rigaesecuzione += movimentoRiga
                                        ' A row above RigaLadderMax is off the top of the ladder,
                                        ' so the entry is removed.
                                        If bvo.rigaattivazione > RigaLadderMax Or bvo.rigaesecuzione > RigaLadderMax Then
                                            DeleteScommessaCond(bvo.id, False, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True, "")
                                        End If

                                        bvo.prezzoattivazione = getQuotaRiga(bvo.rigaattivazione, RigaLadderMax = 349)
                                        bvo.prezzoesecuzione = getQuotaRiga(bvo.rigaesecuzione, RigaLadderMax = 349)
                                        bvo.QuotaAvailableRif = BTRunner(bvo.iBTR).BestAvToLay
                                        eseguitoQUALCOSA = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' occorreUscire records that the parent order could not be confirmed in this
                    ' pass. It only leads to removal at the end if the parent had been seen on the
                    ' book before.
                    Dim occorreUscire As Boolean = False
                    ' While SLspostamentopadre is True, the entry is skipped entirely. It is
                    ' neither refreshed, fired, trailed nor removed.
                    If bvo.SLspostamentopadre = False Then
                        Dim listaPerRicerca As List(Of BookOrder)
                        ' In simulation the parent is looked up in the runner's OrdiniSIMULAZIONE.
                        ' Otherwise it comes from the live market book's runner orders.
                        If ModoSIMULAZIONE Then
                            listaPerRicerca = BTRunner(bvo.iBTR).OrdiniSIMULAZIONE
                        Else
                            listaPerRicerca = btMarketbook.runners(BTRunner(bvo.iBTR).idB0SuMarketBook).orders
                        End If
                        If listaPerRicerca IsNot Nothing Then
                            ' The parent is matched by its bet id, in the simulated list or
                            ' in the market book runner at idB0SuMarketBook.
                            Dim ordinePadreSuExchange As BookOrder = listaPerRicerca.Find(Function(o) o.betId = bvo.idOrdinePadre)

                            If ordinePadreSuExchange IsNot Nothing Then
                                ' The parent's matched size is refreshed on every pass, and both
                                ' stakes are recomputed from it with the same rules as the rebind
                                ' step.
                                bvo.stakeEseguitoPadre = ordinePadreSuExchange.sizeMatched
                                If bvo.smart Then
                                    bvo.stakeInAttesa = Math.Round(((bvo.stakeOrigPadre - bvo.stakeEseguitoPadre) * bvo.prezzooriginale) / bvo.prezzoesecuzione, 2)
                                    bvo.stakeCaricato = Math.Round((bvo.stakeEseguitoPadre * bvo.prezzooriginale) / bvo.prezzoesecuzione, 2)
                                Else
                                    bvo.stakeInAttesa = bvo.stakeOrigPadre - bvo.stakeEseguitoPadre
                                    bvo.stakeCaricato = bvo.stakeEseguitoPadre
                                End If
                                ' This marks that the parent has been seen. Only entries with this
                                ' flag can later be removed when the parent disappears.
                                bvo.ScommessaMasterESulBook = True
                            Else
                                occorreUscire = True
                            End If
                        ElseIf bvo.stakeEseguitoPadre = 0 Then
                            occorreUscire = True
                        End If
                        ' A stop-loss is only fired or trailed once part of the parent is matched.
                        If bvo.stakeEseguitoPadre > 0 Then
                            ' The reference is the opposite side's best price, the side that
                            ' trailing follows: a LAY stop-loss moves down with the best back, a
                            ' BACK one up with the best lay.
                            If bvo.QuotaAvailableRif = 0 Then
                                'Si salva SOLO LA PRIMA VOLTA la Best Av contrario, per fare riferimento a qualche quota raggiungibile per l'utente
                                If bvo.lato = ModApiBetfair.Side.LAY Then
                                    bvo.QuotaAvailableRif = BTRunner(bvo.iBTR).BestAvToBack
                                Else
                                    bvo.QuotaAvailableRif = BTRunner(bvo.iBTR).BestAvToLay
                                End If
                            End If
                            Dim SIPARTE As Boolean = False
                            ' A stop-loss fires when the price has moved against the parent up to
                            ' the activation price: a LAY when the best lay has risen to it, a
                            ' BACK when the best back has fallen to it.
                            If bvo.lato = ModApiBetfair.Side.LAY Then
                                ' For example, a LAY stop-loss with activation 3.0 fires when the
                                ' best lay reaches 3.1. A BACK stop-loss with activation 2.0 fires
                                ' when the best back reaches 1.9.
                                SIPARTE = BTRunner(bvo.iBTR).BestAvToLay >= bvo.prezzoattivazione And BTRunner(bvo.iBTR).BestAvToLay > 0
                            Else
                                SIPARTE = BTRunner(bvo.iBTR).BestAvToBack <= bvo.prezzoattivazione And BTRunner(bvo.iBTR).BestAvToBack > 0
                            End If
                            If SIPARTE Then
                                Dim tmpstakeDaPiazzare As Decimal
                                If bvo.smart Then
                                    ' The stake covers only what the parent has matched. In smart
                                    ' mode it is rescaled to the execution price, as in the rebind
                                    ' example.
                                    tmpstakeDaPiazzare = Math.Round((bvo.stakeEseguitoPadre * bvo.prezzooriginale) / bvo.prezzoesecuzione, 2)
                                Else
                                    tmpstakeDaPiazzare = bvo.stakeEseguitoPadre
                                End If
                                If bvo.Persistenza = PersistenceType.MARKET_ON_CLOSE Then
                                    If btMarketbook.bspReconciled Then
                                        bvo.Persistenza = PersistenceType.LAPSE
                                    End If
                                End If
                                ' Unlike a conditional bet, the stop-loss order is sent with an
                                ' empty strategy market id, slot 0 and an empty rule name.
                                API_PiazzaScommessaCaller("", 0, "",
                                                      RisorseBT.STOP_LOSS,
                                                      bvo.lato, bvo.prezzoesecuzione, Math.Round(tmpstakeDaPiazzare, 2),
                                                      bvo.iBTR, False, bvo.Persistenza, False, 0, 0, False, False, 0, 0, False, False, False, False, False, 0, "", "",
                                                      bvo.customerOrderRef,
                                                      bvo.customerStrategyRef, False, False, "")
                                ' After placement, the parent's pending order is removed, the
                                ' pending bets listed in listaIdPendingLanciati are cancelled, and
                                ' then the stop-loss itself is deleted.
                                DeletePendingOrderDiPadre(bvo.idOrdinePadre)
                                CancellaScommesseConID("", bvo.listaIdPendingLanciati, "", False)
                                DeleteStopLossTrading(bvo.id, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                                eseguitoQUALCOSA = True

                            Else

                                If bvo.insegui Then
                                    If bvo.lato = ModApiBetfair.Side.BACK Then
                                        ' A BACK stop-loss trails downward. Its rows drop by how
                                        ' far the best lay row has fallen below the reference row.
                                        ' For example, reference row 150 and best lay row 146
                                        ' lower both rows by 4, while a rise in the best lay
                                        ' leaves them unchanged.
                                        Dim movimentoRiga As Integer = getRigaQuota(bvo.QuotaAvailableRif, RigaLadderMax = 349) - getRigaQuota(BTRunner(bvo.iBTR).BestAvToLay, RigaLadderMax = 349)
                                        If movimentoRiga > 0 Then
                                            bvo.rigaattivazione -= movimentoRiga
                                            bvo.rigaesecuzione -= movimentoRiga
                                            ' A negative row is outside the ladder, so the
                                            ' stop-loss is removed.
                                            If bvo.rigaattivazione < 0 Or bvo.rigaesecuzione < 0 Then
                                                DeleteStopLossTrading(bvo.id, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                                                eseguitoQUALCOSA = True
                                            End If
                                            bvo.prezzoattivazione = getQuotaRiga(bvo.rigaattivazione, RigaLadderMax = 349)
                                            bvo.prezzoesecuzione = getQuotaRiga(bvo.rigaesecuzione, RigaLadderMax = 349)
                                            bvo.QuotaAvailableRif = BTRunner(bvo.iBTR).BestAvToLay
                                            eseguitoQUALCOSA = True
                                        End If
                                    Else
                                        ' A LAY stop-loss trails upward. Its rows rise by how far
                                        ' the best back row sits above the reference row. For
                                        ' example, reference row 100 and best back row 103 raise
                                        ' both rows by 3.
                                        Dim movimentoRiga As Integer = getRigaQuota(BTRunner(bvo.iBTR).BestAvToBack, RigaLadderMax = 349) - getRigaQuota(bvo.QuotaAvailableRif, RigaLadderMax = 349)
                                        If movimentoRiga > 0 Then
                                            bvo.rigaattivazione += movimentoRiga
                                            bvo.rigaesecuzione += movimentoRiga
                                            ' A row past RigaLadderMax is outside the ladder, so
                                            ' the stop-loss is removed.
                                            If bvo.rigaattivazione > RigaLadderMax Or bvo.rigaesecuzione > RigaLadderMax Then
                                                DeleteStopLossTrading(bvo.id, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                                                eseguitoQUALCOSA = True
                                            End If
                                            bvo.prezzoattivazione = getQuotaRiga(bvo.rigaattivazione, RigaLadderMax = 349)
                                            bvo.prezzoesecuzione = getQuotaRiga(bvo.rigaesecuzione, RigaLadderMax = 349)
                                            bvo.QuotaAvailableRif = BTRunner(bvo.iBTR).BestAvToBack
                                            eseguitoQUALCOSA = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Removal applies only when the parent was on the book earlier and can no
                        ' longer be found. A stop-loss whose parent has never appeared is kept.
                        If occorreUscire And bvo.ScommessaMasterESulBook Then
                            DeleteStopLossTrading(bvo.id, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                            eseguitoQUALCOSA = True
                        End If
                    End If
                End If
            Next
            ' The flag is cleared before raising, so the error handler does not raise the event a
            ' second time.
            If eseguitoQUALCOSA Then
                eseguitoQUALCOSA = False
                RaiseEvent EventoVariatiPendingSLMercato(Me)
            End If

            ' The maps are only built when this market is open in a market window or a ladder
            ' board.
            If listaIDFinestreMercato.Contains(idMercato) Or listaIDLadderTabellone.Contains(idMercato) Then
                'molto importante più avanti si  usano le quantità nelle mappe SOLO se le SL sono state caricate almeno una volta un volta
                If m_mappeSLVuote = False Then
                    ' Runners are indexed from 1 to numero_runners.
                    For numr As Integer = 1 To numero_runners
                        With BTRunner(numr)
                            ' ReDim without Preserve yields zeroed arrays of RigaLadderMax + 1
                            ' cells, covering rows 0 to RigaLadderMax.
                            ReDim .MappaSL_B(RigaLadderMax)
                            ReDim .MappaSL_L(RigaLadderMax)
                            ReDim .MappaPEx_B(RigaLadderMax)
                            ReDim .MappaPEx_L(RigaLadderMax)
                            ReDim .MappaSL_BQ(RigaLadderMax)
                            ReDim .MappaSC_BQ(RigaLadderMax)
                            ReDim .MappaSL_LQ(RigaLadderMax)
                            ReDim .MappaSC_LQ(RigaLadderMax)
                            ReDim .MappaPEx_BQ(RigaLadderMax)
                            ReDim .MappaPEx_LQ(RigaLadderMax)
                        End With
                    Next
                    m_mappeSLVuote = True
                End If
                For Each bvo In mkt_stopLosses
                    ' Only conditional bets and stop-losses whose parent has been seen on the book
                    ' are mapped.
                    If bvo.ScommessaMasterESulBook Or bvo.ScommessaCondizionata Then
                        With BTRunner(bvo.iBTR)
                            ' LAY entries are added to the back-side maps and BACK entries to the
                            ' lay-side maps. Stop-losses add their pending stake and a count at
                            ' the activation row, while conditional bets add only a count.
                            If bvo.lato = ModApiBetfair.Side.LAY Then
                                If bvo.ScommessaCondizionata Then
                                    .MappaSC_BQ(bvo.rigaattivazione) += 1
                                Else
                                    .MappaSL_B(bvo.rigaattivazione) += bvo.stakeInAttesa
                                    .MappaSL_BQ(bvo.rigaattivazione) += 1
                                End If
                                ' The execution-row amounts and counts are filled only when the
                                ' ladder option MostraQuotaPiazzaSL is on.
                                If BTOptions.Ladder.MostraQuotaPiazzaSL Then
                                    .MappaPEx_B(bvo.rigaesecuzione) += bvo.stakeCaricato
                                    .MappaPEx_BQ(bvo.rigaesecuzione) += 1
                                End If
                            Else
                                If bvo.ScommessaCondizionata Then
                                    .MappaSC_LQ(bvo.rigaattivazione) += 1
                                Else
                                    .MappaSL_L(bvo.rigaattivazione) += bvo.stakeInAttesa
                                    .MappaSL_LQ(bvo.rigaattivazione) += 1
                                End If
                                If BTOptions.Ladder.MostraQuotaPiazzaSL Then
                                    .MappaPEx_L(bvo.rigaesecuzione) += bvo.stakeCaricato
                                    .MappaPEx_LQ(bvo.rigaesecuzione) += 1
                                End If
                            End If
                        End With
                    End If
                    m_mappeSLVuote = False
                Next
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            LogError(ex, metodo)
            ' Resetting the flag makes the next pass clear the maps before summing, so partial
            ' sums from a failed pass are not added to again.
            m_mappeSLVuote = False
            If eseguitoQUALCOSA Then RaiseEvent EventoVariatiPendingSLMercato(Me)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds per-runner, per-row counts of the order timers in m_timersOrdini for the back and
    ''' lay sides. The maps are reallocated unless the previous pass ended with no timers.
    ''' </summary>
    Private Sub TIMERS_ValutaMappe()
        Try

            If m_mappeTimersVuote = False Then
                For numr As Integer = 1 To numero_runners
                    ReDim BTRunner(numr).MappaTimersL(RigaLadderMax)
                    ReDim BTRunner(numr).MappaTimersB(RigaLadderMax)
                Next
            End If
            For Each e In m_timersOrdini
                ' Timers with no runner index above 0 or with a negative ladder row are not
                ' counted.
                If e.iBTR > 0 And e.rigaLadder >= 0 Then
                    If e.betside = ModApiBetfair.Side.BACK Then
                        BTRunner(e.iBTR).MappaTimersB(e.rigaLadder) += 1
                    ElseIf e.betside = ModApiBetfair.Side.LAY Then
                        BTRunner(e.iBTR).MappaTimersL(e.rigaLadder) += 1
                    End If
                End If
            Next
            ' The flag stays True only when there are no timers, since the maps were then left
            ' empty, which lets the next pass skip reallocation.
            m_mappeTimersVuote = (m_timersOrdini.Count = 0)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            LogError(ex, metodo)
            ' After an error the flag is False, so the next pass reallocates the maps before
            ' counting.
            m_mappeTimersVuote = False
        End Try
    End Sub


End Class
