' Finds, for one runner of the current market book, the best price or ladder row still available
' to lay or to back, and builds a text summary of an order's parameters. Each lookup has a plain
' mode that reads the first entry of the book's availableToLay or availableToBack list. It also
' has a transparent mode, which rebuilds the ladder by row and subtracts the remaining size of the
' program's own executable orders on the opposite side before choosing. Own orders come from the
' runner's simulated list when ModoSIMULAZIONE is set, and from the market book otherwise. The
' price and row variants of each side run the same steps and differ only in what they return.
Partial Public Class clsBTMercato

    ''' <summary>
    ''' Returns 0 (Nothing in a Decimal function) when there is no market book or no lay liquidity.
    ''' Otherwise it returns the first availableToLay price, or in transparent mode the price of the
    ''' highest row whose liquidity remains after our own BACK orders are removed.
    ''' </summary>
    Public Function getBestAvToLay(iBTR As Integer, transparent As Boolean) As Decimal
        Try
            If btMarketbook Is Nothing Then Return Nothing
            ' Maps the program's runner index to the position of the same runner inside
            ' btMarketbook.runners.
            Dim idxRunner As Integer = BTRunner(iBTR).idB0SuMarketBook
            If transparent = False Then
                If btMarketbook.runners(idxRunner).ex.availableToLay.Count > 0 Then
                    Return btMarketbook.runners(idxRunner).ex.availableToLay(0).price
                Else
                    Return Nothing
                End If
            Else
                If btMarketbook.runners(idxRunner).ex.availableToLay.Count > 0 Then
                    ' Ricostruisco eventuali variazioni di liquidità dovute al nostro piazzamento ordini
                    Dim maxLadder(RigaLadderMax) As Decimal '350 gap
                    Dim Riga As Long
                    With btMarketbook.runners(idxRunner).ex
                        For i As Integer = 0 To .availableToLay.Count - 1
                            Riga = getRigaQuota(.availableToLay(i).price, RigaLadderMax = 349)
                            ' If two book prices fall on the same row, the later one overwrites
                            ' the earlier.
                            maxLadder(Riga) = .availableToLay(i).size
                        Next
                    End With
                    Dim lstOrdini As List(Of BookOrder)
                    ' In simulation our orders are not in the market book, so the runner's
                    ' simulated list is used instead.
                    If ModoSIMULAZIONE = True Then
                        lstOrdini = BTRunner(iBTR).OrdiniSIMULAZIONE
                    Else
                        lstOrdini = btMarketbook.runners(idxRunner).orders
                    End If
                    If lstOrdini Is Nothing = False Then
                        ' Only executable BACK orders are subtracted here, since on an exchange an
                        ' unmatched back order is what adds volume to availableToLay.
                        For Each BO In lstOrdini.FindAll(Function(o) o.status = ModApiBetfair.OrderStatus.EXECUTABLE AndAlso o.side = ModApiBetfair.Side.BACK)
                            Riga = getRigaQuota(BO.price, RigaLadderMax = 349)
                            maxLadder(Riga) -= BO.sizeRemaining
                            ' Leftovers within 0.02 of zero are cleared, so a row holding only our
                            ' own order is not treated as available. Example: 10.00 available at a
                            ' row where we back 9.99 leaves 0.01, which is cleared.
                            If Math.Abs(maxLadder(Riga)) <= 0.02 Then maxLadder(Riga) = Nothing
                        Next
                    End If
                    ' Scans from the top row down, so the first positive row is the highest one
                    ' still holding someone else's liquidity; rows driven negative are skipped as
                    ' well.
                    For Riga = RigaLadderMax To 0 Step -1
                        If maxLadder(Riga) > 0 Then
                            Return getQuotaRiga(Riga, RigaLadderMax = 349)
                        End If
                    Next
                Else
                    Return Nothing
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
        End Try
    End Function
    ''' <summary>
    ''' Runs the same steps as getBestAvToLay but returns the ladder row. A result of -1 means no
    ''' market book, no lay liquidity, no surviving row, or an error.
    ''' </summary>
    Public Function getBestRowAvToLay(iBTR As Integer, transparent As Boolean) As Long
        Try
            If btMarketbook Is Nothing Then Return -1
            Dim idxRunner As Integer = BTRunner(iBTR).idB0SuMarketBook
            If transparent = False Then
                If btMarketbook.runners(idxRunner).ex.availableToLay.Count > 0 Then
                    ' Row of the best lay price exactly as the book gives it, with no adjustment
                    ' for our own orders.
                    Return getRigaQuota(btMarketbook.runners(idxRunner).ex.availableToLay(0).price, RigaLadderMax = 349)
                Else
                    Return -1
                End If
            Else
                If btMarketbook.runners(idxRunner).ex.availableToLay.Count > 0 Then
                    ' Ricostruisco eventuali variazioni di liquidità dovute al nostro piazzamento ordini
                    Dim maxLadder(RigaLadderMax) As Decimal '350 gap
                    Dim Riga As Long
                    With btMarketbook.runners(idxRunner).ex
                        For i As Integer = 0 To .availableToLay.Count - 1
                            Riga = getRigaQuota(.availableToLay(i).price, RigaLadderMax = 349)
                            maxLadder(Riga) = .availableToLay(i).size
                        Next
                    End With
                    Dim lstOrdini As List(Of BookOrder)
                    If ModoSIMULAZIONE = True Then
                        lstOrdini = BTRunner(iBTR).OrdiniSIMULAZIONE
                    Else
                        lstOrdini = btMarketbook.runners(idxRunner).orders
                    End If
                    If lstOrdini Is Nothing = False Then
                        For Each BO In lstOrdini.FindAll(Function(o) o.status = ModApiBetfair.OrderStatus.EXECUTABLE AndAlso o.side = ModApiBetfair.Side.BACK)
                            Riga = getRigaQuota(BO.price, RigaLadderMax = 349)
                            maxLadder(Riga) -= BO.sizeRemaining
                            If Math.Abs(maxLadder(Riga)) <= 0.02 Then maxLadder(Riga) = Nothing
                        Next
                    End If
                    For Riga = RigaLadderMax To 0 Step -1
                        If maxLadder(Riga) > 0 Then
                            Return Riga
                        End If
                    Next
                    Return -1
                Else
                    Return -1
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Back counterpart of getBestAvToLay: it subtracts our executable LAY orders from
    ''' availableToBack and searches upward from row 0, so the lowest surviving row wins. Example:
    ''' back liquidity at rows 100 (size 5) and 101 (size 40) and our LAY order of 5 at row 100
    ''' clear row 100, so the price of row 101 is returned.
    ''' </summary>
    Public Function getBestAvToBack(iBTR As Integer, transparent As Boolean) As Decimal
        Dim Riga As Long   ' riga di ladder

        Try
            If btMarketbook Is Nothing Then Return Nothing
            Dim idxRunner As Integer = BTRunner(iBTR).idB0SuMarketBook
            If transparent = False Then
                If btMarketbook.runners(idxRunner).ex.availableToBack.Count > 0 Then
                    Return btMarketbook.runners(idxRunner).ex.availableToBack(0).price
                Else
                    Return Nothing
                End If
            Else
                '*** ORDINE FOK ** fare attenzione che siamo in logica back
                If btMarketbook.runners(idxRunner).ex.availableToBack.Count > 0 Then
                    ' Ricostruisco eventuali variazioni di liquidità dovute al nostro piazzamento ordini
                    Dim maxLadder(RigaLadderMax) As Decimal '350 gap
                    With btMarketbook.runners(idxRunner).ex
                        For i As Integer = 0 To .availableToBack.Count - 1
                            Riga = getRigaQuota(.availableToBack(i).price, RigaLadderMax = 349)
                            maxLadder(Riga) = .availableToBack(i).size
                        Next
                    End With
                    Dim lstOrdini As List(Of BookOrder)
                    If ModoSIMULAZIONE = True Then
                        lstOrdini = BTRunner(iBTR).OrdiniSIMULAZIONE
                    Else
                        lstOrdini = btMarketbook.runners(idxRunner).orders
                    End If
                    If lstOrdini Is Nothing = False Then
                        For Each BO In lstOrdini.FindAll(Function(o) o.status = ModApiBetfair.OrderStatus.EXECUTABLE AndAlso o.side = ModApiBetfair.Side.LAY)
                            Riga = getRigaQuota(BO.price, RigaLadderMax = 349)
                            maxLadder(Riga) -= CDec(BO.sizeRemaining)
                            If Math.Abs(maxLadder(Riga)) <= 0.02 Then maxLadder(Riga) = Nothing
                        Next
                    End If
                    For Riga = 0 To RigaLadderMax
                        If maxLadder(Riga) > 0 Then
                            Return getQuotaRiga(Riga, RigaLadderMax = 349)
                        End If
                    Next
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
        End Try
    End Function
    ''' <summary>
    ''' Returns the lowest surviving back row. When nothing is found it returns RigaLadderMax + 1,
    ''' one past the last valid row, so that callers can still compare the result with real rows.
    ''' </summary>
    Public Function getBestRowAvToBack(iBTR As Integer, transparent As Boolean) As Long
        Dim Riga As Long   ' riga di ladder
        ' Checked before the Try, unlike in the other lookups.
        If btMarketbook Is Nothing Then Return RigaLadderMax + 1
        Try
            Dim idxRunner As Integer = BTRunner(iBTR).idB0SuMarketBook
            If transparent = False Then
                If btMarketbook.runners(idxRunner).ex.availableToBack.Count > 0 Then
                    ' Row of the best back price as the book gives it, with no adjustment for our
                    ' own orders.
                    Return getRigaQuota(btMarketbook.runners(idxRunner).ex.availableToBack(0).price, RigaLadderMax = 349)
                Else
                    Return RigaLadderMax + 1
                End If
            Else
                '*** ORDINE FOK ** fare attenzione che siamo in logica back
                If btMarketbook.runners(idxRunner).ex.availableToBack.Count > 0 Then
                    ' Ricostruisco eventuali variazioni di liquidità dovute al nostro piazzamento ordini
                    Dim maxLadder(RigaLadderMax) As Decimal '350 gap
                    With btMarketbook.runners(idxRunner).ex
                        For i As Integer = 0 To .availableToBack.Count - 1
                            Riga = getRigaQuota(.availableToBack(i).price, RigaLadderMax = 349)
                            maxLadder(Riga) = .availableToBack(i).size
                        Next
                    End With
                    Dim LstOrdini As List(Of BookOrder)
                    If ModoSIMULAZIONE = True Then
                        LstOrdini = BTRunner(iBTR).OrdiniSIMULAZIONE
                    Else
                        LstOrdini = btMarketbook.runners(idxRunner).orders
                    End If
                    If LstOrdini Is Nothing = False Then
                        For Each BO In LstOrdini.FindAll(Function(o) o.status = ModApiBetfair.OrderStatus.EXECUTABLE AndAlso o.side = ModApiBetfair.Side.LAY)
                            Riga = getRigaQuota(BO.price, RigaLadderMax = 349)
                            maxLadder(Riga) -= CDec(BO.sizeRemaining)
                            If Math.Abs(maxLadder(Riga)) <= 0.02 Then maxLadder(Riga) = Nothing
                        Next
                    End If
                    For Riga = 0 To RigaLadderMax
                        If maxLadder(Riga) > 0 Then
                            Return Riga
                        End If
                    Next
                    Return RigaLadderMax + 1
                Else
                    Return RigaLadderMax + 1
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return RigaLadderMax + 1
        End Try
    End Function

    ''' <summary>
    ''' Builds the one-line description of an order about to be placed. It joins side, market and
    ''' runner name, stake in currency format, price, persistence, optional trading, stop-loss and
    ''' timed FOK parts, liability and optional instant FOK with " | ". On any error the exception
    ''' message is returned as the text.
    ''' </summary>
    Public Function GetTestoParametriOrdine(parametri As modMain.ParametriPiazzaOrdine) As String
        Try
            Dim liability As Decimal
            ' Liability is the stake for a back order and stake × (price − 1) for a lay, rounded
            ' to cents. Example: a lay of 10 at 3.5 gives 10 × 2.5 = 25.00.
            If parametri.betside = ModApiBetfair.Side.BACK Then
                liability = parametri.Size
            Else
                liability = Math.Round(parametri.Size * (parametri.quota - 1), 2)
            End If

            ' Stays empty unless a pending repricing is attached, and that emptiness decides
            ' whether the trading part appears in the result.
            Dim RepricingStr As String = ""
            If parametri.eventualepending Is Nothing = False Then
                RepricingStr = "TRADING ON" & IIf(parametri.eventualepending.smart, " (SMART)", "").ToString & " @ " & parametri.eventualepending.QuotaPending.ToString
            End If
            ' The runner is found by selection ID plus handicap, because the displayed runner name
            ' comes from BTRunner.
            Dim iBTR As Integer = getiBTRDaIdeHandicap(parametri.selectionID, parametri.handicap)
            ' IIf evaluates both branches and returns Object, hence the ToString calls. The FOK
            ' time shown is the global BTOptions.Trading.FOK_TIME, not a per-order value.
            Return IIf(parametri.betside = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " ", My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " ").ToString & "[" & btMarketcatalogue.marketName & " | " & BTRunner(iBTR).selectionNameWH & "] " & parametri.Size.ToString("C2", BTNUMBERFORMAT) & " @ " & parametri.quota.ToString("#.##", BTNUMBERFORMAT) & " | " & My.Resources.RisorseBT.Persistenza & " " & getDescrPersistenza(parametri.persistenza) & IIf(RepricingStr.Length > 0, " | " & RepricingStr, "") & IIf(parametri.eventualestop Is Nothing, "", " | SL") & IIf(parametri.fillOrKill, " | " & My.Resources.RisorseBT.Temporizzata & " " & BTOptions.Trading.FOK_TIME.ToString & " " & My.Resources.RisorseBT.Abbrev_sec, "") & " | " & My.Resources.RisorseBT.Responsabilità & " " & liability.ToString("C2", BTNUMBERFORMAT) & IIf(parametri.fokistantaneo, " | " & My.Resources.RisorseBT.FOK_Istantaneo, "")

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ex.Message
        End Try

    End Function


End Class
