' Cancels and removes one market's order records. Simulated executable bets on the runners are
' cancelled in whole or in part, and entries are deleted from the pending-order list and from the
' stop-loss list, which holds both stop-loss trades and conditional bets told apart by
' ScommessaCondizionata. The class also counts each kind and tracks how much of each bet is newly
' matched. The deletion routines follow one pattern: loop over a filtered copy, remove each hit
' from the live list, and raise EventoVariatiPendingSLMercato once, only if something went. Each
' routine catches its own exceptions and returns a default or a "#"-prefixed message instead of
' throwing.
Imports Newtonsoft.Json
Imports ScottPlot
Imports ScottPlot.Renderable
Imports ModApiBetfair
Imports System.Linq
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.ComponentModel.DataAnnotations

Partial Public Class clsBTMercato

    ''' <summary>
    ''' Works on orders with status EXECUTABLE on runners 1 to numero_runners, limited to the ids in
    ''' listaidgiocate unless that list is empty. It returns the comma-separated betIds of fully
    ''' cancelled orders; partly cancelled orders stay open and are not listed. For example, with
    ''' sizeRemaining 10 and qtaDaCancellare 4, sizeCancelled rises by 4, sizeRemaining drops to 6
    ''' and the id is not returned.
    ''' </summary>
    Public Function SIMUL_CancellaScommessa(parametri As ParametriCancellaOrdine) As String

        Try
            Dim tempListIDCancellati As New List(Of String)
            For i = 1 To numero_runners
                ' FindAll yields a separate list, so removing entries from OrdiniSIMULAZIONE
                ' inside the loop does not disturb the iteration.
                For Each ord In BTRunner(i).OrdiniSIMULAZIONE.FindAll(Function(o) o.status = OrderStatus.EXECUTABLE).ToList
                    ' An empty listaidgiocate selects every executable order on every runner, so
                    ' callers must fill it to target specific bets.
                    If parametri.listaidgiocate.Contains(ord.betId) = True Or parametri.listaidgiocate.Count = 0 Then
                        ' An order with nothing matched leaves no trace when fully cancelled, so
                        ' it is dropped from the list. A partly matched order must keep its
                        ' matched part and is only closed.
                        If ord.sizeMatched = 0 Then
                            ' A qtaDaCancellare of 0, or one reaching the remaining size, means
                            ' cancel everything still open; a smaller value is a partial cancel.
                            If parametri.qtaDaCancellare = 0 OrElse parametri.qtaDaCancellare >= ord.sizeRemaining Then
                                BTRunner(i).OrdiniSIMULAZIONE.Remove(ord)
                                tempListIDCancellati.Add(ord.betId)
                            Else
                                ord.sizeCancelled += parametri.qtaDaCancellare
                                ord.sizeRemaining -= parametri.qtaDaCancellare
                            End If
                        Else
                            ' For example, with sizeMatched 5, sizeRemaining 3 and qtaDaCancellare
                            ' 0, sizeCancelled grows by 3, sizeRemaining becomes 0 and the order
                            ' is kept with status EXECUTION_COMPLETE.
                            If parametri.qtaDaCancellare = 0 OrElse parametri.qtaDaCancellare >= ord.sizeRemaining Then
                                ord.status = OrderStatus.EXECUTION_COMPLETE
                                ord.sizeCancelled += ord.sizeRemaining
                                ord.sizeRemaining = 0
                                tempListIDCancellati.Add(ord.betId)
                            Else
                                ord.sizeCancelled += parametri.qtaDaCancellare
                                ord.sizeRemaining -= parametri.qtaDaCancellare
                            End If
                        End If
                    End If
                Next
            Next
            ' Only a full cancellation sets prenotato on GLOB_mymarkets; partial reductions leave
            ' it unchanged.
            If tempListIDCancellati.Count > 0 Then
                If GLOB_mymarkets IsNot Nothing Then GLOB_mymarkets.prenotato = True
            End If
            ' Yields an empty string when no order was fully cancelled, including when only
            ' partial reductions were made.
            Return String.Join(", ", tempListIDCancellati)
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                     objMethodBase.ReflectedType.FullName,
                                     objMethodBase.Name,
                                     String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' The leading "#" lets a caller tell an error message apart from a list of bet ids.
            Return "#" & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Removes every pending order whose idOrdinePadre equals id_padre, with no side, runner or
    ''' price filter and no logging. Unlike DeletePendingOrder, it leaves mkt_ordinidaripetere
    ''' untouched. The event is raised once, only if at least one order was removed.
    ''' </summary>
    Public Sub DeletePendingOrderDiPadre(id_padre As String)


        Try
            Dim trovato As Boolean
            For Each po In mkt_pendingOrders.FindAll(Function(o) o.idOrdinePadre = id_padre).ToList
                mkt_pendingOrders.Remove(po)
                trovato = True
            Next
            If trovato = True Then

                RaiseEvent EventoVariatiPendingSLMercato(Me)

            End If
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                         objMethodBase.ReflectedType.FullName,
                                         objMethodBase.Name,
                                         String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Deletes pending orders selected by id, side, runner and price, logs each one unless nolog is
    ''' set, and can also drop the matching repeat entry. The price bounds are inclusive: with
    ''' minquota 1.5 and maxquota 3, an order at 3 is removed and one at 3.05 is kept.
    ''' </summary>
    Public Sub DeletePendingOrder(id_ordine As String, cancellaOrdiniRip As Boolean, lato As STRTG_tipoLato, iBTR As Integer, minquota As Decimal, maxquota As Decimal, Optional nolog As Boolean = False)


        Try
            Dim trovato As Boolean
            ' Pending orders whose parent or own id is id_ordine, or all of them when id_ordine is
            ' empty, are candidates; the side, runner (-1 for all) and price filters narrow them.
            For Each po In mkt_pendingOrders.FindAll(Function(o) id_ordine = "" OrElse o.idOrdinePadre = id_ordine OrElse o.id = id_ordine).ToList
                ' And binds tighter than Or, so the side test reads as (BACK and Punta) or (LAY
                ' and Banca) or Entrambi; with Entrambi, either side passes.
                If (po.lato = Side.BACK And lato = STRTG_tipoLato.Punta Or po.lato = Side.LAY And lato = STRTG_tipoLato.Banca Or lato = STRTG_tipoLato.Entrambi) AndAlso (po.iBTR = iBTR Or iBTR = -1) AndAlso (po.QuotaPending >= minquota And po.QuotaPending <= maxquota) Then
                    If nolog = False Then
                        Dim logText As String = My.Resources.RisorseBT.Cancellazione_chiusura_trade & " " & IIf(po.lato = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " @ ", My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " @ ") & po.QuotaPending.ToString & " | Rif: " & po.idOrdinePadre
                        AddLogMercato("", logText, modOpzioni.temaSelezionato.testoLVverde, True, "", "")
                        ScriviLogFile("Trading", logText, idMercato)
                    End If
                    ' The repeat entry is found by the parent id. If several pending orders share
                    ' one parent, the first removes the entry and the later lookups find Nothing.
                    If cancellaOrdiniRip = True Then
                        Dim rip As clScommessaDaRipetere = mkt_ordinidaripetere.Find(Function(o) o.idOrdine = po.idOrdinePadre)
                        If rip IsNot Nothing Then mkt_ordinidaripetere.Remove(rip)
                    End If
                    mkt_pendingOrders.Remove(po)
                    trovato = True
                End If
            Next
            ' Raising the event once after the loop, not once per removal, gives listeners a
            ' single change notice per call.
            If trovato = True Then

                RaiseEvent EventoVariatiPendingSLMercato(Me)

            End If
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                         objMethodBase.ReflectedType.FullName,
                                         objMethodBase.Name,
                                         String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' The defaults cover both sides, every runner and prices from 1.01 to 1000. The price filter
    ''' uses the activation price, while the log line also shows the execution price. With a
    ''' non-empty id, conditional bets sharing that id or parent are removed too, because the
    ''' ScommessaCondizionata check applies only to the empty-id case.
    ''' </summary>
    Public Sub DeleteStopLossTrading(id_ordine As String, Optional latoSTRTG As STRTG_tipoLato = STRTG_tipoLato.Entrambi, Optional idrunner As Integer = -1, Optional minquota As Decimal = 1.01D, Optional maxquota As Decimal = 1000D, Optional nolog As Boolean = False)

        Try
            Dim trovato As Boolean = False
            ' An empty id takes every stop-loss but not the conditional bets, which share the list.
            For Each slt In mkt_stopLosses.FindAll(Function(o) If(id_ordine = "", o.ScommessaCondizionata = False, o.idOrdinePadre = id_ordine OrElse o.id = id_ordine)).ToList
                ' The side test has the same And-over-Or precedence as in DeletePendingOrder:
                ' Entrambi accepts both BACK and LAY.
                If (slt.lato = Side.BACK And latoSTRTG = STRTG_tipoLato.Punta Or slt.lato = Side.LAY And latoSTRTG = STRTG_tipoLato.Banca Or latoSTRTG = STRTG_tipoLato.Entrambi) AndAlso (slt.iBTR = idrunner Or idrunner = -1) AndAlso (slt.prezzoattivazione >= minquota And slt.prezzoattivazione <= maxquota) Then
                    If nolog = False Then
                        Dim logText As String = My.Resources.RisorseBT.Cancellazione_Stop_Loss_trading & " " & IIf(slt.lato = Side.LAY, My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " @ ", My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " @ ") & slt.prezzoesecuzione.ToString & " " & My.Resources.RisorseBT.ATTIVAZIONE & " @ " & slt.prezzoattivazione.ToString & " | Rif: " & slt.idOrdinePadre
                        AddLogMercato("", logText, modOpzioni.temaSelezionato.testoLVverde, True, "", "")
                        ScriviLogFile("Trading", logText, idMercato)
                    End If
                    mkt_stopLosses.Remove(slt)
                    trovato = True
                End If
            Next
            If trovato = True Then

                RaiseEvent EventoVariatiPendingSLMercato(Me)

            End If
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                         objMethodBase.ReflectedType.FullName,
                                         objMethodBase.Name,
                                         String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Removes and always logs every stop-loss list entry with the given parent, conditional bets
    ''' included, with no side, runner or price filter.
    ''' </summary>
    Private Sub DeleteStopLossTradingDiPadre(idOrdinePadre As String)

        Try
            Dim trovato As Boolean = False
            For Each slt In mkt_stopLosses.FindAll(Function(o) o.idOrdinePadre = idOrdinePadre).ToList
                ' The text matches the log in DeleteStopLossTrading, so both deletion paths read
                ' the same in the market log and the file.
                Dim logText As String = My.Resources.RisorseBT.Cancellazione_Stop_Loss_trading & " " & IIf(slt.lato = Side.LAY, My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " @ ", My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " @ ").ToString + slt.prezzoesecuzione.ToString + " " & My.Resources.RisorseBT.ATTIVAZIONE & " @ " + slt.prezzoattivazione.ToString & " Rif: " & slt.idOrdinePadre
                AddLogMercato("", logText, modOpzioni.temaSelezionato.testoLVverde, True, "", "")
                ScriviLogFile("Trading", logText, idMercato)
                mkt_stopLosses.Remove(slt)
                trovato = True
            Next
            If trovato = True Then

                RaiseEvent EventoVariatiPendingSLMercato(Me)

            End If
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                         objMethodBase.ReflectedType.FullName,
                                         objMethodBase.Name,
                                         String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Counts stop-loss list entries flagged as conditional bets. Added to ContaStopLossTrading, it
    ''' gives the total size of mkt_stopLosses.
    ''' </summary>
    Public Function ContaScommesseCondizionate() As Integer
        Try
            Dim c As Integer = 0
            For Each slt In mkt_stopLosses.FindAll(Function(m) m.ScommessaCondizionata = True)
                c += 1
            Next
            Return c
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                     objMethodBase.ReflectedType.FullName,
                                     objMethodBase.Name,
                                     String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
        ' Reached only after an exception, so a failure reads as zero entries.
        Return 0
    End Function

    ''' <summary>
    ''' Counts the stop-loss list entries that are not conditional bets, the same set an empty id
    ''' selects in DeleteStopLossTrading.
    ''' </summary>
    Public Function ContaStopLossTrading() As Integer
        Try
            Dim c As Integer = 0
            For Each slt In mkt_stopLosses.FindAll(Function(m) m.ScommessaCondizionata = False)
                c += 1
            Next
            Return c
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                     objMethodBase.ReflectedType.FullName,
                                     objMethodBase.Name,
                                     String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Matches on own id or parent id, then applies side, runner and inclusive activation-price
    ''' filters like DeleteStopLossTrading. The ScommessaCondizionata flag is not checked, so a
    ''' stop-loss trade with a matching id is removed as well.
    ''' </summary>
    Public Sub DeleteScommessaCond(id_ordine As String, Optional tranneMantieniSosp As Boolean = False, Optional lato As STRTG_tipoLato = STRTG_tipoLato.Entrambi, Optional idrunner As Integer = -1, Optional minquota As Decimal = 1.01D, Optional maxquota As Decimal = 1000D, Optional nolog As Boolean = False, Optional tagAutomazione As String = "")

        Try
            Dim trovato As Boolean = False
            'Cerca scommessa condizionata da uno stop Loss da rimuovere      
            For Each slt In mkt_stopLosses.FindAll(Function(o) o.idOrdinePadre = id_ordine OrElse o.id = id_ordine).ToList
                ' When tranneMantieniSosp is True, entries with SCCond_MantieniSeSospeso set are
                ' kept; when it is False, the flag is ignored.
                If (tranneMantieniSosp = False Or slt.SCCond_MantieniSeSospeso = False) AndAlso (slt.lato = Side.BACK And lato = STRTG_tipoLato.Punta Or slt.lato = Side.LAY And lato = STRTG_tipoLato.Banca Or lato = STRTG_tipoLato.Entrambi) AndAlso (slt.iBTR = idrunner Or idrunner = -1) AndAlso (slt.prezzoattivazione >= minquota And slt.prezzoattivazione <= maxquota) Then
                    If nolog = False Then
                        ' Unlike the stop-loss log lines, this text has no parent reference.
                        Dim logText As String = My.Resources.RisorseBT.Cancellazione_scommessa_condizionata & " " & IIf(slt.lato = Side.LAY, My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " @ ", My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " @ ").ToString + slt.prezzoesecuzione.ToString + " " & My.Resources.RisorseBT.ATTIVAZIONE & " @ " + slt.prezzoattivazione.ToString
                        AddLogMercato("", logText, modOpzioni.temaSelezionato.testoLVverde, True, "", "")
                        ScriviLogFile("Trading", logText, idMercato)
                    End If
                    mkt_stopLosses.Remove(slt)
                    trovato = True
                End If
            Next
            If trovato = True Then

                RaiseEvent EventoVariatiPendingSLMercato(Me)

            End If
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                         objMethodBase.ReflectedType.FullName,
                                         objMethodBase.Name,
                                         String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Tracks the matched size of each bet in m_listaOrdParzAbb, keyed by betId, and reports the
    ''' newly matched amount through abbinatoOra. For example, a first call with sizeMatched 4 adds
    ''' an entry, sets abbinatoOra to 4 and returns True. A later call at 10 sets it to 6 and
    ''' returns True. Another call at 10 returns False.
    ''' </summary>
    Private Function TryAddParzAbb(ByRef ord As BookOrder, ByRef abbinatoOra As Decimal) As Boolean

        Try
            'Se ordine esiste già in listaOrdPARZabb
            Dim idScommessa As String = ord.betId
            Dim obj As OrdParzAbb = m_listaOrdParzAbb.Find(Function(o) o.betid = idScommessa)
            If obj Is Nothing Then
                ' Aggiungi ordine abbinato (parzialmente) in listaOrdParzAbb
                Dim n As New OrdParzAbb With {.betid = ord.betId, .sizeabb = CDec(ord.sizeMatched), .quotarich = CDec(ord.price), .datalastabb = Now, .quotamediaabb = CDec(ord.avgPriceMatched), .simulationmode = ModoSIMULAZIONE}
                Me.m_listaOrdParzAbb.Add(n)
                abbinatoOra = CDec(ord.sizeMatched)
                Return True
            Else
                ' Se l'ordine è stato parzialmente abbinato rispetto all'ultora conosciuta
                If obj.sizeabb < ord.sizeMatched Then
                    ' Aggiorna in sizeabb: sizeAbb + quanto matchato
                    abbinatoOra = CDec(ord.sizeMatched - obj.sizeabb)
                    ' Storing the new total makes the next call measure only the matching that
                    ' happens after this one.
                    obj.sizeabb = CDec(ord.sizeMatched)
                    obj.datalastabb = Now
                    Return True
                Else
                    ' abbinatoOra keeps the value the caller passed in, so it should be read only
                    ' when the result is True.
                    Return False
                End If
            End If
        Catch ex As Exception
            Dim objMethodBase As MethodBase = MethodBase.GetCurrentMethod()
            Dim parameters As String = String.Format("{0}.{1}({2})",
                                         objMethodBase.ReflectedType.FullName,
                                         objMethodBase.Name,
                                         String.Join(",", objMethodBase.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
        ' Nothing converts to False for a Boolean, so an exception reads as "nothing newly
        ' matched".
        Return Nothing
    End Function


End Class
