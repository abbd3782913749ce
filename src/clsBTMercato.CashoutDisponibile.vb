' Works out the single cashout order that brings a selection's two cashout flows together, and
' resets a market's orders, strategies, runners and P/L state when simulation mode is toggled. It
' also reports which other markets' strategies involve this market, downloads an image over HTTP,
' maps a selection id and handicap to a runner index, and appends entries to the market log. The
' methods share the 1-based BTRunner array, which ResetModoSimulazione rebuilds from the market
' catalogue and the other methods read. ResetModoSimulazione writes its outcome through
' AddLogMercato. Each method catches its own exceptions and returns a default (Nothing, False or
' 0) instead of throwing.
Imports Betfair.ESAClient.Auth
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices
Imports ModLibreria
Imports ModTelegram

Partial Public Class clsBTMercato
#Enable Warning CC0004 ' Block all exceptions from being ignored




    ''' <summary>
    ''' Returns a clCashout holding side, price, stake, target runner and the expected value after
    ''' the order, or an error code with quota left at 0. Returns Nothing if anything throws, so
    ''' callers must check for Nothing before reading fields.
    ''' </summary>
    Public Function ValutaCashoutDisponibileSel(tipoquota As STRTG_tipoQuoteCashoutGlob, iBTR As Integer,
                                         quotaforzata As Decimal, cashoutdistribuito As Boolean, consentiordinialtrasel As Boolean) As clCashout
        Try
            ' Starts from the selected runner's own two flows; on markets with other runner counts
            ' these are the only inputs.
            Dim retVal As New clCashout With {.iBTR = iBTR, .f1 = BTRunner(iBTR).FLUSSICASHOUT(1), .f2 = BTRunner(iBTR).FLUSSICASHOUT(2)}

            If btMarketbook.runners.Count = 2 Then
                ' In a two-runner market 3 - iBTR swaps 1 and 2. The other runner's flows are
                ' added crossed, its (2) onto f1 and its (1) onto f2, so both runners count toward
                ' one pair of totals.
                Dim iBTR_v As Int32 = 3 - iBTR
                retVal.f1 += BTRunner(iBTR_v).FLUSSICASHOUT(2)
                retVal.f2 += BTRunner(iBTR_v).FLUSSICASHOUT(1)
            End If

            ' f1 above f2 means a lay order on this runner is needed to bring them level.
            If retVal.f1 > retVal.f2 Then
                retVal.lato = modApiBetfair.Side.LAY
                ' A quotaforzata of 0 means no forced price, so the price comes from
                ' getQuotaCashOut; any other value is used as given.
                If quotaforzata = 0 Then retVal.quota = getQuotaCashOut(iBTR, modApiBetfair.Side.LAY, tipoquota) Else retVal.quota = quotaforzata
                If retVal.quota > 0 Then
                    If cashoutdistribuito Then
                        ' Example: f1=30, f2=10, quota 2.5 gives stake 8 and value 18. The
                        ' additions below are -12 and +8, leaving both flows at 18.
                        retVal.stake = Math.Round((retVal.f1 - retVal.f2) / retVal.quota, 2)
                        retVal.valoreCashOut = retVal.f2 + retVal.stake
                    Else
                        ' Without distribution the stake is the absolute value of f2, and the
                        ' value is computed from f1 and f2 at this price instead of from an equal
                        ' split.
                        retVal.stake = Math.Round(Math.Abs(retVal.f2), 2)
                        retVal.valoreCashOut = retVal.f1 + Math.Round(retVal.f2 * (retVal.quota - 1), 2)
                    End If
                    ' The lay order's effect on each flow: f1 loses stake*(quota-1) and f2 gains
                    ' the stake. Rounding to cents can leave the two flows a cent apart.
                    retVal.f1Aggiuntivo = -Math.Round(retVal.stake * (retVal.quota - 1), 2)
                    retVal.f2Aggiuntivo = retVal.stake
                End If
                ' The alternative of backing the other runner is only tried in a two-runner
                ' market, with no forced price and when orders on the other selection are allowed.
                If btMarketbook.runners.Count = 2 And quotaforzata = 0 And consentiordinialtrasel Then
                    Dim idBTRopp As Int32 = 3 - iBTR
                    Dim quotaopposta As Decimal = getQuotaCashOut(idBTRopp, ModApiBetfair.Side.BACK, tipoquota)
                    If quotaopposta > 0 Then
                        Dim stakeopposta As Decimal
                        ' Same example with an opposite back price of 1.6: stake 12.5 and value
                        ' 30-12.5=17.5. That is below 18, so the lay order on this runner is kept.
                        stakeopposta = Math.Round((retVal.f1 - retVal.f2) / quotaopposta, 2)
                        Dim valutaperqualebook As Decimal = retVal.f1 - stakeopposta
                        ' The alternative wins on a higher value, or when this runner had no price
                        ' (quota 0) and the alternative value is not zero. The Or is not
                        ' short-circuit, so both sides are always evaluated.
                        If valutaperqualebook > retVal.valoreCashOut Or (valutaperqualebook <> 0 And retVal.quota = 0) Then
                            retVal.lato = modApiBetfair.Side.BACK
                            retVal.quota = quotaopposta
                            retVal.stake = stakeopposta
                            ' The target runner changes here, so callers must place the order on
                            ' retVal.iBTR and not on the index they passed in.
                            retVal.iBTR = idBTRopp
                            retVal.valoreCashOut = valutaperqualebook
                            retVal.f1Aggiuntivo = -stakeopposta
                            retVal.f2Aggiuntivo = Math.Round(stakeopposta * (quotaopposta - 1), 2)
                        End If
                    End If
                End If
                ' Still no price from either runner, so there is nothing to lay at.
                If retVal.quota = 0 Then
                    retVal.errore = BTErrorCode.NoQuotePerBancare
                End If
            ElseIf retVal.f1 < retVal.f2 Then
                ' f1 below f2 mirrors the case above, with a back order on this runner.
                retVal.lato = modApiBetfair.Side.BACK
                If quotaforzata = 0 Then retVal.quota = getQuotaCashOut(iBTR, ModApiBetfair.Side.BACK, tipoquota) Else retVal.quota = quotaforzata
                If retVal.quota > 0 Then
                    If cashoutdistribuito Then
                        ' Example: f1=10, f2=30, quota 2.5 gives stake 8 and value 22. The
                        ' additions +12 and -8 leave both flows at 22.
                        retVal.stake = Math.Round((retVal.f2 - retVal.f1) / retVal.quota, 2)
                        retVal.valoreCashOut = retVal.f2 - retVal.stake
                    Else
                        retVal.stake = Math.Round(Math.Abs(retVal.f2), 2)
                        retVal.valoreCashOut = retVal.f1 + Math.Round(retVal.f2 * (retVal.quota - 1), 2)
                    End If
                    retVal.f1Aggiuntivo = Math.Round(retVal.stake * (retVal.quota - 1), 2)
                    retVal.f2Aggiuntivo = -retVal.stake
                End If
                If btMarketbook.runners.Count = 2 And quotaforzata = 0 And consentiordinialtrasel Then
                    Dim idBTRopp As Int32 = 3 - iBTR
                    ' The mirror alternative is a lay on the other runner. With price 1.6: stake
                    ' 20/1.6=12.5 and value 10+12.5=22.5, which beats 22. The additions then give
                    ' f1=22.5 and f2=30-7.5=22.5.
                    Dim quotaopposta As Decimal = getQuotaCashOut(idBTRopp, ModApiBetfair.Side.LAY, tipoquota)
                    If quotaopposta > 0 Then
                        Dim stakeopposta As Decimal
                        stakeopposta = Math.Round((retVal.f2 - retVal.f1) / quotaopposta, 2)
                        Dim valutaperqualebook As Decimal = retVal.f1 + stakeopposta
                        If valutaperqualebook > retVal.valoreCashOut Or (valutaperqualebook <> 0 And retVal.quota = 0) Then
                            retVal.lato = modApiBetfair.Side.LAY
                            retVal.quota = quotaopposta
                            retVal.stake = stakeopposta
                            retVal.iBTR = idBTRopp
                            retVal.valoreCashOut = valutaperqualebook
                            retVal.f1Aggiuntivo = stakeopposta
                            retVal.f2Aggiuntivo = -Math.Round(stakeopposta * (quotaopposta - 1), 2)
                        End If
                    End If
                End If
                ' No back price on this runner and no usable lay on the other, so the error is
                ' set.
                If retVal.quota = 0 Then
                    retVal.errore = BTErrorCode.NoQuotePerPuntare
                End If
            Else
                ' Equal flows need no order. Quota 0 makes the checks below skip and marks the
                ' result as not placeable.
                retVal.errore = BTErrorCode.EsitiGiaEqualizzati
                retVal.quota = 0
            End If
            ' Each error path in this method leaves quota at 0, so callers can treat quota > 0 as
            ' an order ready to send.
            If retVal.quota > 0 Then
                ' A stake that rounds below one cent cannot be placed and is rejected.
                If retVal.stake < 0.01 Then
                    retVal.quota = 0
                    retVal.errore = BTErrorCode.StakeTroppoBasso
                Else
                    ' The profit-ratio check depends on the final side, which the opposite-runner
                    ' switch may have flipped.
                    If (retVal.lato = modApiBetfair.Side.BACK) Then
                        If Not VerificaProfitRatioBack(retVal.quota, retVal.stake) Then
                            retVal.quota = 0
                            retVal.errore = BTErrorCode.IPR
                        End If
                    Else
                        If Not VerificaProfitRatioLay(retVal.quota, retVal.stake) Then
                            retVal.quota = 0
                            retVal.errore = BTErrorCode.IPR
                        End If
                    End If
                End If
            End If
            Return retVal
        Catch ex As Exception
#Disable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
#Enable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stops every strategy executor, discards tagged and pending orders and stop losses, rebuilds
    ''' all runner objects, and zeroes the market P/L and cashout totals. It then logs the current
    ''' mode and raises EventoResetModoSimulazione.
    ''' </summary>
    Public Sub ResetModoSimulazione()
        Try
            m_ordiniStratTaggati = New List(Of clPiazzateStrat)
            For Each s In EsecutoriStrategia
                s.StatoStrategia = False
                s.Strategia(False) = Nothing
            Next
            ' The order store cleared depends on the current mode: simulated order lists per
            ' runner, or the order lists of the live market book runners.
            If ModoSIMULAZIONE = True Then
                For iBTR As Int32 = 1 To numero_runners
                    BTRunner(iBTR).OrdiniSIMULAZIONE = New List(Of BookOrder)
                Next
            Else
                If btMarketbook IsNot Nothing Then
                    If btMarketbook.runners IsNot Nothing Then
                        For Each r In btMarketbook.runners
                            r.orders = New List(Of BookOrder)
                        Next
                    End If
                End If
            End If
            m_ForzaEvCambScommSimulChanged = True
            If BTOptions.Betfair.modoESA Then PrimaNGStreaming = False
            mkt_pendingOrders = New List(Of pendingOrder)
            mkt_stopLosses = New List(Of clStopLoss)
            ' Index 0 also gets a fresh runner, but only indexes from 1 up are filled from the
            ' catalogue.
            For i As Integer = 0 To numero_runners
                BTRunner(i) = New clBT_Runner
                With BTRunner(i)
                    ' When RigaLadderMax is not 349, every ladder map is reallocated with upper
                    ' bound RigaLadderMax, giving RigaLadderMax+1 zeroed cells. The empty-map
                    ' flags are set to match.
                    If RigaLadderMax <> 349 Then

                        .availabletoback = New Decimal(RigaLadderMax) {}
                        .availabletolay = New Decimal(RigaLadderMax) {}
                        .VolumiPrec = New Decimal(RigaLadderMax) {}
                        .Volumi = New Decimal(RigaLadderMax) {}
                        .Map_OrdiniB = New Decimal(RigaLadderMax) {}
                        .Map_OrdiniBQ = New Int32(RigaLadderMax) {}
                        .Map_OrdiniL = New Decimal(RigaLadderMax) {}
                        .Map_OrdiniLQ = New Int32(RigaLadderMax) {}
                        .Map_OrdiniB_Mant = New Int32(RigaLadderMax) {}
                        .Map_OrdiniL_Mant = New Int32(RigaLadderMax) {}
                        .MappaPendingB = New Decimal(RigaLadderMax) {}
                        .MappaPendingL = New Decimal(RigaLadderMax) {}
                        .MappaPendingBQ = New Int32(RigaLadderMax) {}
                        .MappaPendingLQ = New Int32(RigaLadderMax) {}
                        .MappaSL_B = New Decimal(RigaLadderMax) {}
                        .MappaSL_L = New Decimal(RigaLadderMax) {}
                        .MappaSL_BQ = New Int32(RigaLadderMax) {}
                        .MappaSL_LQ = New Int32(RigaLadderMax) {}
                        .MappaPEx_B = New Decimal(RigaLadderMax) {}
                        .MappaPEx_L = New Decimal(RigaLadderMax) {}
                        .MappaPEx_BQ = New Int32(RigaLadderMax) {}
                        .MappaPEx_LQ = New Int32(RigaLadderMax) {}
                        .MappaSC_BQ = New Int32(RigaLadderMax) {}
                        .MappaSC_LQ = New Int32(RigaLadderMax) {}
                        .MappaTimersB = New Int32(RigaLadderMax) {}
                        .MappaTimersL = New Int32(RigaLadderMax) {}
                        m_mappeSLVuote = True
                        m_mappePendingVuote = True
                        m_mappeTimersVuote = True

                    End If
                    m_VR_IniziatoVR = False
                    If i > 0 Then
                        ' Runner i corresponds to zero-based index i-1 in both the market book and
                        ' the catalogue. The catalogue must therefore list at least numero_runners
                        ' runners, or the indexing throws and the rest of the reset is skipped.
                        .idB0SuMarketBook = i - 1
                        .idB0SuMarketCat = i - 1
                        .selectionId = btMarketcatalogue.runners(i - 1).selectionId
                        .handicap = btMarketcatalogue.runners(i - 1).handicap
                        .selectionNameWH = getNomeSelezionWHdaMcatB1(i)
                        .MKT_Chiuso_PL_Lordo = 0
                    End If
                End With
            Next
            ' Runs only after every runner's ids and names are set from the catalogue.
            M_AggiornaRif_MKTC_MKTB()
            MKT_MaxPL = 0
            MKT_MinPL = 0
            MKT_Chiuso_PL_Lordo = 0
            m_leggiPLchiuso = True
            LettiPLFinali = False
            FallitaLetturaPLFinali = False
            m_leggiPLchiuso_DataLast = Nothing
            m_leggiPLchiuso_DataFirst = Nothing
            MKT_TotMyBetsMatched = -1
            cashoutAutoTOT_ON = False
            cashoutAutoTOT_VAL = 0
            MKT_cashoutTOT = 0
            MKT_cashoutTOT_disponibile = False
            ' The log line reports the mode in force after the reset.
            If ModoSIMULAZIONE = True Then
                AddLogMercato("", My.Resources.RisorseBT.Simul_Attivata, temaSelezionato.testoLVblu, False, "", "")
            Else AddLogMercato("", My.Resources.RisorseBT.Simul_Disattivata, temaSelezionato.testoLVblu, False, "", "")
            End If
            ' Raised last, so handlers see the fully rebuilt runner and order state.
            RaiseEvent EventoResetModoSimulazione(Me)
        Catch ex As Exception
#Disable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
#Enable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any strategy executor of another market in BTListaMercati reports that it
    ''' involves this market. Both ByRef outputs are overwritten on entry.
    ''' </summary>
    Public Function STRTG_CoinvoltoInStratAltriMKT(ByRef descrizionecoinvolgimento As String, ByRef listamercaticoinvolgimento As List(Of String)) As Boolean
        Try
            Dim coinvoltointrat As Boolean = False
            descrizionecoinvolgimento = My.Resources.RisorseBT.Questo_mercato & ":" & vbCrLf &
                                        getTitoloMercato(False) & vbCrLf & vbCrLf
            listamercaticoinvolgimento = New List(Of String)
            ' Markets with the same idMercato as this one are skipped, so only other markets are
            ' examined.
            For Each b In BTListaMercati.FindAll(Function(ByVal o As clsBTMercato) o.idMercato <> idMercato)
                For Each ES As clsEsecutoreStrat In b.EsecutoriStrategia
                    If ES.CoinvolgeMercato(idMercato) Then
                        ' A market id is added once per involving executor, so the list can hold
                        ' duplicates when several strategies of one market qualify.
                        listamercaticoinvolgimento.Add(b.idMercato)
                        descrizionecoinvolgimento &= My.Resources.RisorseBT.Strategia & ":" & vbCrLf &
                                                        ES.Strategia(False).nome & vbCrLf &
                                                        My.Resources.RisorseBT.Mercato & ":" & vbCrLf &
                                                        b.btMarketcatalogue.marketName & vbCrLf & vbCrLf
                        coinvoltointrat = True
                    End If
                Next
            Next
            Return coinvoltointrat
        Catch ex As Exception
#Disable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
#Enable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            ' On an exception the outputs may already be partly filled while the result is False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Downloads the image at urlpic and returns it decoded, or Nothing on a non-success status or
    ''' any exception. Blocking on .Result makes the caller wait for the whole download.
    ''' </summary>
    Private Function getImagePettorina(urlpic As String, ByRef miohttpclient As System.Net.Http.HttpClient) As Bitmap
#Disable Warning CC0004 ' Block all exceptions from being ignored
        Try
            Dim hrm As System.Net.Http.HttpResponseMessage = miohttpclient.GetAsync(urlpic).Result
            If hrm.IsSuccessStatusCode Then
                Dim mystream As System.IO.MemoryStream
                ' The stream is not disposed here; GDI+ images loaded from a stream need that
                ' stream to stay open for the image's lifetime.
                mystream = New System.IO.MemoryStream(hrm.Content.ReadAsByteArrayAsync.Result)
                Return System.Drawing.Image.FromStream(mystream)
            Else
                Return Nothing
            End If
        Catch ex As Exception
#Disable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
#Enable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            Return Nothing
        End Try
#Enable Warning CC0004 ' Block all exceptions from being ignored
    End Function

    ''' <summary>
    ''' Linear scan over runners 1 to numero_runners. A runner matches only when both selectionId
    ''' and handicap are equal; the handicap is compared with exact Double equality.
    ''' </summary>
    Public Function getiBTRDaIdeHandicap(selectionId As Long, handicap As Double) As Int32
#Disable Warning CC0004 ' Block all exceptions from being ignored
        Try
            For i As Int32 = 1 To numero_runners
                If BTRunner(i).selectionId = selectionId AndAlso BTRunner(i).handicap = handicap Then
                    Return i
                End If
            Next
            ' A match is never at index 0, so 0 serves as the not-found result.
            Return 0
        Catch ex As Exception
#Disable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
#Enable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            ' Nothing converts to 0 for Int32, so an exception looks the same as not found.
            Return Nothing
        End Try
#Enable Warning CC0004 ' Block all exceptions from being ignored
    End Function

    ''' <summary>
    ''' Appends a timestamped entry to ListaLog and notifies listeners through EventoNuovoLog.
    ''' </summary>
    Public Sub AddLogMercato(idOperazione As String, descrizione As String, coloreTesto As Color, Optional confermaimmediata As Boolean = False, Optional tagDescrittivo As String = "", Optional betidBF As String = "")
#Disable Warning CC0004 ' Block all exceptions from being ignored
        Try


            ' DataOraDiConferma is set to the creation time only when confermaimmediata is True;
            ' otherwise it stays Nothing. IIf evaluates both branches before choosing.
            Dim nuovoelemento As cl_ElementoLogMercato = New cl_ElementoLogMercato With {.data = Now, .descrizione = descrizione,
                                                                                         .idOperazione = idOperazione, .coloreTesto = coloreTesto,
                                                                                         .DataOraDiConferma = IIf(confermaimmediata, Now, Nothing),
                                                                                         .tagDescrittivo = tagDescrittivo, .BetIdBF = betidBF}
            ListaLog.Add(nuovoelemento)
            ' Raised after the entry is added, so handlers already find it in ListaLog.
            RaiseEvent EventoNuovoLog(Me, nuovoelemento)
        Catch ex As Exception
#Disable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
            String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
#Enable Warning BC42105 ' Gli argomenti non possono essere tutti inclusi in espressione lambda perché contiene gruppi ByRef non corrispondenti
        End Try
#Enable Warning CC0004 ' Block all exceptions from being ignored
    End Sub



End Class
