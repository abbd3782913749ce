' Valutazione degli ordini pending (chiusure trade) del mercato a ogni book: piazzamento delle
' contropuntate per la parte abbinata dell'ordine padre e mappe pending del ladder.
Imports System.Reflection
Imports SyriRen.My.Resources

Partial Public Class clsBTMercato

    ''' <summary>
    ''' Per ogni ordine pending cerca l'ordine padre sull'exchange (o tra gli ordini simulati) e
    ''' piazza a QuotaPending, sul lato del pending, la parte abbinata del padre non ancora coperta
    ''' (ricalcolata sulle quote se smart). Il pending esce dalla lista quando il padre è chiuso o,
    ''' già visto, sparisce senza essere in spostamento. Poi ricostruisce le mappe pending.
    ''' </summary>
    Private Sub valutaOrdiniPending()
        Dim eseguitoQUALCOSA As Boolean
        Try
            ' Copia della lista: i pending chiusi vengono tolti durante il giro.
            For Each po As pendingOrder In mkt_pendingOrders.ToList
                ' Il padre spostato ha un nuovo id: il nuovo ordine vale quanto restava del vecchio.
                If Not String.IsNullOrEmpty(po.TriggerIdFuturo) Then
                    po.idOrdinePadre = po.TriggerIdFuturo
                    po.TriggerIdFuturo = ""
                    po.ScommessaPadreInSpostamento = False
                    po.OrdinePadreSize -= po.qtaoriginaleordinata
                    po.qtaoriginaleordinata = 0
                    eseguitoQUALCOSA = True
                End If

                Dim listaPerRicerca As List(Of BookOrder)
                If ModoSIMULAZIONE Then
                    listaPerRicerca = BTRunner(po.iBTR).OrdiniSIMULAZIONE
                Else
                    listaPerRicerca = btMarketbook.runners(BTRunner(po.iBTR).idB0SuMarketBook).orders
                End If
                Dim padre As BookOrder = Nothing
                If listaPerRicerca IsNot Nothing Then padre = listaPerRicerca.Find(Function(o) o.betId = po.idOrdinePadre)

                If padre Is Nothing Then
                    If po.OrdinePadreComparso AndAlso Not po.ScommessaPadreInSpostamento Then
                        mkt_pendingOrders.Remove(po)
                        eseguitoQUALCOSA = True
                    End If
                    Continue For
                End If
                po.OrdinePadreComparso = True

                ' OrdinePadreSize può essere minore della size del padre (pending creato su un
                ' ordine già in parte abbinato): l'abbinato di prima non va coperto.
                Dim nuovoAbbinato As Decimal = Math.Round(CDec(padre.sizeMatched) - (CDec(padre.size) - po.OrdinePadreSize) - po.qtaoriginaleordinata, 2)
                Dim padreChiuso As Boolean = (padre.status = OrderStatus.EXECUTION_COMPLETE)

                If nuovoAbbinato > 0 Then
                    Dim stake As Decimal
                    If po.smart Then
                        stake = Math.Round(nuovoAbbinato * po.OrdinePadreQuota / po.QuotaPending, 2)
                    Else
                        stake = nuovoAbbinato
                    End If
                    po.qtaoriginaleordinata += nuovoAbbinato
                    If po.smart Then
                        po.qtaAncoraDaOrdinare = Math.Max(0D, Math.Round((po.OrdinePadreSize - po.qtaoriginaleordinata) * po.OrdinePadreQuota / po.QuotaPending, 2))
                    Else
                        po.qtaAncoraDaOrdinare = Math.Max(0D, po.OrdinePadreSize - po.qtaoriginaleordinata)
                    End If
                    If po.persistenza = PersistenceType.MARKET_ON_CLOSE AndAlso btMarketbook.bspReconciled Then
                        po.persistenza = PersistenceType.LAPSE
                    End If
                    API_PiazzaScommessaCaller(po.idmercatostrategia, po.slot1a5strategia, po.nomeregola,
                                              RisorseBT.CHIUSURA_TRADE,
                                              po.lato, po.QuotaPending, stake,
                                              po.iBTR, False, po.persistenza, False, 0, 0, False, False, 0, 0, False, False, False, False, False, 0, po.idOrdinePadre, "",
                                              po.customerOrderRef,
                                              po.customerStrategyRef, padreChiuso, False, "")
                    eseguitoQUALCOSA = True
                End If

                If padreChiuso Then
                    mkt_pendingOrders.Remove(po)
                    eseguitoQUALCOSA = True
                End If
            Next

            If eseguitoQUALCOSA Then RaiseEvent EventoVariatiPendingSLMercato(Me)

            ' Come per le mappe degli stop loss: solo per i mercati aperti in finestra o nel
            ' tabellone ladder, azzerate solo se il giro prima le aveva riempite.
            If listaIDFinestreMercato.Contains(idMercato) Or listaIDLadderTabellone.Contains(idMercato) Then
                If m_mappePendingVuote = False Then
                    For numr As Integer = 1 To numero_runners
                        ReDim BTRunner(numr).MappaPendingB(RigaLadderMax)
                        ReDim BTRunner(numr).MappaPendingL(RigaLadderMax)
                        ReDim BTRunner(numr).MappaPendingBQ(RigaLadderMax)
                        ReDim BTRunner(numr).MappaPendingLQ(RigaLadderMax)
                    Next
                End If
                For Each po As pendingOrder In mkt_pendingOrders
                    If po.QuotaPendingRiga >= 0 AndAlso po.QuotaPendingRiga <= RigaLadderMax Then
                        With BTRunner(po.iBTR)
                            If po.lato = ModApiBetfair.Side.BACK Then
                                .MappaPendingB(po.QuotaPendingRiga) += po.qtaAncoraDaOrdinare
                                .MappaPendingBQ(po.QuotaPendingRiga) += 1
                            Else
                                .MappaPendingL(po.QuotaPendingRiga) += po.qtaAncoraDaOrdinare
                                .MappaPendingLQ(po.QuotaPendingRiga) += 1
                            End If
                        End With
                    End If
                Next
                m_mappePendingVuote = (mkt_pendingOrders.Count = 0)
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

End Class
