' Moves a runner's open orders from one price to another, and computes a weight-of-money figure
' for each runner. Both move methods take their order list from the simulated orders or the live
' market book and filter it by side. They then log a line with AddLogMercato and pass bet ids,
' source price, target price, total size and a persistence flag to API_SpostaScommessaCaller.
' ValutaWOMS reads the top three back and lay levels of each runner from btMarketbook and writes
' BTRunner(ir).WOM. Exceptions are caught inside each method instead of reaching the caller.
Imports SyriRen.ModApiBetfair
Imports SyriRen.modMain


Partial Public Class clsBTMercato

    ''' <summary>
    ''' Finds the runner in btMarketcatalogue by selection id. A positive handicap is appended to
    ''' the name with a plus sign and up to two decimals, so 1.5 gives "Name +1.5". A zero or
    ''' negative handicap returns the bare name.
    ''' </summary>
    Public Function getNomeSelezioneWHDaId(idSelezione As Long, handicap As Double) As String
        Try
            Dim runner As RunnerCatalog = btMarketcatalogue.runners.Find(Function(x) x.selectionId = idSelezione)
            If Not runner Is Nothing Then
                If handicap > 0 Then
                    Return runner.runnerName & " " & IIf(handicap > 0, "+", "") & handicap.ToString("#.##")
                Else
                    Return runner.runnerName
                End If
            End If
            ' An empty string means the selection id is not in the catalogue.
            Return ""
        Catch ex As Exception
            Dim methodInfo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", methodInfo.ReflectedType.FullName, methodInfo.Name, String.Join(",", methodInfo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' An exception also yields an empty string, so callers cannot tell it apart from a
            ' missing runner.
            Return ""
        End Try
    End Function


    ' lato = BACK --> uso ceOrdineTaggato PUNTA
    ' lato = LAY  --> uso ceOrdineTaggato BANCA
    Public Sub GestisciSpostaScommessaDaTag(tag As String, deltaticks As Integer, quotaA As Decimal, lato As ModApiBetfair.Side, iBTR As Integer)
        ' Each order on the requested side that carries the tag is moved on its own, with its own
        ' log line and API call. The target is quotaA when it is positive; otherwise it is offset
        ' by deltaticks from the order's tagged price.
        Try

            ' ***************************************************************************
            ' ***** aggiunta 21mag75 per Simulazione *******

            Dim lOrdini As List(Of BookOrder)

            ' In simulation mode the runner's simulated orders replace the live order list. The
            ' live list is reached through the runner's idB0SuMarketBook index.
            If ModoSIMULAZIONE = True Then
                lOrdini = BTRunner(iBTR).OrdiniSIMULAZIONE

            Else
                lOrdini = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).orders
            End If
            ' ************* fine aggiunta timbro simulazione ********
            Dim appStaccaID As String
            Dim numeroOrdiniAllaQuota As Integer

            numeroOrdiniAllaQuota = 0
            Dim importoscommesso As Decimal = 0
            Dim PersistoOggi As Boolean = False
            Dim vQuotaTarget As Decimal

            ' The filter reduces to x.side = lato for BACK or LAY, so any other lato selects
            ' nothing. Order status is not filtered here.
            For Each o As BookOrder In lOrdini.FindAll(Function(x) (lato = ModApiBetfair.Side.BACK And x.side = lato) OrElse (lato = ModApiBetfair.Side.LAY And x.side = lato)).ToList
                ' The value from ceOrdineTaggato is both the match test and the source price. Zero
                ' or less means the order lacks the tag and is skipped; a positive value is logged
                ' as the "from" price and passed on.
                Dim idx As Decimal = ceOrdineTaggato(o.betId, tag)


                If idx > 0 Then     'Gestisce solo gli ordini aperti col tag che ha attivato la stoploss.
                    If quotaA > 0 Then      'Se questo oggetto ha la quota limite sopra alla quale non deve esporre nuove scommesse, allora riduco a quella quota (se è maggiore sposta a quella quota)
                        vQuotaTarget = quotaA
                    Else
                        ' With quotaA at zero or below, getQuotaConOffset derives the target from
                        ' the tagged price, deltaticks and the RigaLadderMax bound.
                        vQuotaTarget = getQuotaConOffset(idx, deltaticks, RigaLadderMax)
                    End If
                    'quotoffset consideriamo che il ladder su cui siamo può spostarsi max di 3 passi

                    importoscommesso = o.sizeRemaining

                    '21lug75  -> impostato persistenza in tutti i casi
                    If o.persistenceType = ModApiBetfair.PersistenceType.PERSIST Then
                        ' PersistoOggi is declared outside the loop and never reset. After one
                        ' persistent order is met, every later order in the same call is sent with
                        ' the flag set.
                        PersistoOggi = True
                    End If

                    ' A fresh list per order means each API call carries exactly one bet id, and
                    ' the count in the log reads 1.
                    Dim oDettaglioScommesseAllaQuota As New List(Of String)
                    oDettaglioScommesseAllaQuota.Add(o.betId)

                    appStaccaID = modMain.staccaID

                    numeroOrdiniAllaQuota = numeroOrdiniAllaQuota + 1
                    AddLogMercato(appStaccaID, My.Resources.RisorseBT.SPOSTA_SCOMMESSA & " " & IIf(lato = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString & " [" & BTRunner(iBTR).selectionNameWH & "] " & importoscommesso.ToString & " @ " & idx.ToString & " --> " & vQuotaTarget.ToString & " (" & oDettaglioScommesseAllaQuota.Count.ToString & " " & My.Resources.RisorseBT.Scommesse & ")", modOpzioni.temaSelezionato.testoLVverde, False, modOpzioni.BTOptions.Trading.BetTag, "")
                    API_SpostaScommessaCaller(appStaccaID, oDettaglioScommesseAllaQuota, idx, vQuotaTarget, lato, iBTR, importoscommesso, PersistoOggi)
                End If
            Next
        Catch ex As Exception
            Dim methodInfo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            AddLogMercato(modMain.staccaID, NomeMetodo(methodInfo) & " " & ex.Message, modOpzioni.temaSelezionato.testoLVrosso, False, modOpzioni.BTOptions.Trading.BetTag, "")
        End Try
    End Sub


    ' lato = BACK --> uso ceOrdineTaggato PUNTA
    ' lato = LAY  --> uso ceOrdineTaggato BANCA

    Public Sub GestisciSpostaScommessa(QuotaFrom As Decimal, QuotaTo As Decimal, lato As ModApiBetfair.Side, iBTR As Integer, Optional solosetag As String = "")
        ' Collects every executable order on the side whose price matches QuotaFrom, optionally
        ' only those tagged with solosetag. All of them are moved to QuotaTo in a single call,
        ' with their remaining sizes summed.
        Try
            Dim lOrdini As List(Of BookOrder)

            If ModoSIMULAZIONE = True Then
                lOrdini = BTRunner(iBTR).OrdiniSIMULAZIONE

            Else
                lOrdini = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).orders
            End If

            Dim oDettaglioScommesseAllaQuotaFrom As New List(Of String)
            Dim numeroOrdiniAllaQuota As Integer

            Dim importoscommessoallaquota As Decimal = 0

            Dim appStaccaID As String
            Dim PersisteOggi As Boolean = False

            ' The order price goes through formatta2decimali before the exact comparison with
            ' QuotaFrom, so QuotaFrom must be given in that same two-decimal form to match.
            For Each o As BookOrder In lOrdini.FindAll(Function(x) ((lato = ModApiBetfair.Side.BACK And x.side = lato) OrElse (lato = ModApiBetfair.Side.LAY And x.side = lato)) And x.status = OrderStatus.EXECUTABLE AndAlso formatta2decimali(x.price) = QuotaFrom).ToList
                'goldrun5  e solo quelle taggate col solosetag 

                Dim laseleziodneinsospeso As Boolean

                ' An empty solosetag turns off tag filtering, and every matching order is taken.
                If solosetag = "" Then
                    laseleziodneinsospeso = True
                Else
                    laseleziodneinsospeso = ceOrdineTaggato(o.betId, solosetag) > 0
                End If
                If laseleziodneinsospeso = True Then
                    oDettaglioScommesseAllaQuotaFrom.Add(o.betId)
                    ' The remaining sizes add up; orders with 5 and 7.5 remaining give 12.5 in the
                    ' log and in the call.
                    importoscommessoallaquota = importoscommessoallaquota + o.sizeRemaining
                    If o.persistenceType = ModApiBetfair.PersistenceType.PERSIST Then
                        ' A single persistent order makes the whole batch persistent.
                        PersisteOggi = True
                    End If
                End If

            Next

            ' When nothing matched, no log line is written and no API call is made.
            If oDettaglioScommesseAllaQuotaFrom.Count > 0 Then

                appStaccaID = modMain.staccaID

                numeroOrdiniAllaQuota = numeroOrdiniAllaQuota + 1
                AddLogMercato(appStaccaID, My.Resources.RisorseBT.SPOSTA_SCOMMESSA & " " & IIf(lato = ModApiBetfair.Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString & " [" & BTRunner(iBTR).selectionNameWH & "] " & importoscommessoallaquota.ToString & " @ " & QuotaFrom.ToString & " --> " & QuotaTo.ToString & " (" & oDettaglioScommesseAllaQuotaFrom.Count.ToString & " " & My.Resources.RisorseBT.Scommesse & ")", modOpzioni.temaSelezionato.testoLVverde, False, modOpzioni.BTOptions.Trading.BetTag, "")

                API_SpostaScommessaCaller(appStaccaID, oDettaglioScommesseAllaQuotaFrom, QuotaFrom, QuotaTo, lato, iBTR, importoscommessoallaquota, PersisteOggi)
            End If

        Catch ex As Exception
            Dim methodInfo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            AddLogMercato(modMain.staccaID, NomeMetodo(methodInfo) & " " & ex.Message, modOpzioni.temaSelezionato.testoLVrosso, False, modOpzioni.BTOptions.Trading.BetTag, "")
        End Try
    End Sub

#Region "Wom"


    'Per runners non piu attivo e che quindi ha tutto a 0, mettere : segno 0 e importo 0

    Private Sub ValutaWOMS()
        ' For runners 1 to numero_runners, sums the sizes of the first three back and first three
        ' lay price levels. The ratio chosen by FormulaWom is stored in each runner's WOM.
        Try

            Dim BACKMaxVolume As Decimal
            Dim LaybackMaxVolume As Decimal

            Dim mybook As MarketBook = btMarketbook

            For ir As Integer = 1 To numero_runners

                BACKMaxVolume = 0
                LaybackMaxVolume = 0

                Dim mrkid = BTRunner(ir).idB0SuMarketBook
                Dim exchangemrk As ExchangePrices = mybook.runners(mrkid).ex
                ' At least three levels are needed on a side; with fewer, that side's volume stays
                ' 0 and WOM becomes 0.
                If exchangemrk.availableToBack.Count > 2 Then
                    For i = 0 To 2
                        BACKMaxVolume = BACKMaxVolume + exchangemrk.availableToBack(i).size
                    Next
                Else
                    BACKMaxVolume = 0
                End If

                If exchangemrk.availableToLay.Count > 2 Then
                    For i = 0 To 2
                        LaybackMaxVolume = LaybackMaxVolume + exchangemrk.availableToLay(i).size
                    Next
                Else
                    LaybackMaxVolume = 0
                End If

                exchangemrk = Nothing
                ' With back 300 and lay 200: formula 1 gives (1.5 − 1) × 100 = 50, formula 2 gives
                ' 150, and formula 3 gives 200 / 500 × 100 = 40. Any other FormulaWom value leaves
                ' WOM unchanged.
                If LaybackMaxVolume > 0 And BACKMaxVolume > 0 Then
                    If BTOptions.Generale.FormulaWom = 1 Then
                        BTRunner(ir).WOM = (BACKMaxVolume / LaybackMaxVolume - 1) * 100
                    ElseIf BTOptions.Generale.FormulaWom = 2 Then
                        BTRunner(ir).WOM = (BACKMaxVolume / LaybackMaxVolume) * 100
                    ElseIf BTOptions.Generale.FormulaWom = 3 Then
                        BTRunner(ir).WOM = (LaybackMaxVolume / (LaybackMaxVolume + BACKMaxVolume)) * 100

                    End If

                Else
                    ' A zero volume on either side sets WOM to 0, which also keeps the divisions
                    ' from running with a zero divisor.
                    BTRunner(ir).WOM = 0
                End If

            Next

        Catch ex As Exception
            Dim methodInfo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ' Errors here go to the log file under idMercato rather than to the market log.
            ScriviLogFile("Error", NomeMetodo(methodInfo) & " " & ex.Message, idMercato)
        End Try
    End Sub


#End Region

End Class
