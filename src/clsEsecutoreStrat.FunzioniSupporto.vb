' Support routines for a strategy executor that work out odds ranges, place a void order, check
' which markets the strategy covers, count bets per runner and reassign manually chosen runners.
' The odds-range routine resolves a lower and an upper odds, each from one of many sources (fixed
' value, best prices, traded extremes, formulas, earlier bets, average prices, predefined or
' stored values), then shifts each one by ticks, by an absolute amount or by a percentage. The
' void routine sizes an opposite order from the runner's profit if it wins and queues it in
' listaPiazzaScCiclo rather than placing it directly. addScommSuRunner and getNScommsuRunner share
' the m_NroScommStratSuSelezione list, so counts read zero until bets have been recorded for a
' runner id.
Imports MailKit
Imports MimeKit
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class clsEsecutoreStrat


    ''' <summary>
    ''' Counter entry kept in m_NroScommStratSuSelezione, one per runner id in idsel, holding how
    ''' many bets the strategy has recorded for that runner.
    ''' </summary>
    Private Class cl_ContaScommSel
        Public idsel As String
        Public contatore As Long
    End Class

    ' definizione evento cambiato runner specifico

    ' variabili per la memorizzazione di valori double


    ' --------------------------------------------------------------------------------
    ''' <summary>
    ''' condizione: calcola la quota minima e la quota massima del range
    ''' </summary>
    ''' <param name="par">parametri</param>
    ''' <param name="mercatoCalcQuote">mercato</param>
    ''' <param name="idrunner">runner</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    ' --------------------------------------------------------------------------------
    Private Function Cond_GetQuoteDaRangeLiqVol(par As clPC_VolumeLiquidita, mercatoCalcQuote As clsBTMercato, idrunner As Integer, ByRef quota_min As Decimal, ByRef quota_max As Decimal, ByRef testoerrore As String, nomeregola As String) As Boolean
        ' Any exception here, such as a runner index outside BTRunner or a failed conversion,
        ' returns False with the message in testoerrore; quota_min and quota_max may then hold
        ' partly computed values.
        Try

            ' With no range restriction the full span 1.01–1000 is returned and no delta is
            ' applied.
            If par.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi Then
                quota_min = 1.01
                quota_max = 1000

            ElseIf par.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or par.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                ' quota 1
                Select Case par.tipoquota_1
                    ' If no case below matches, quota_min keeps whatever the caller passed in,
                    ' because it is ByRef and only assigned inside a matching case.
                    Case STRTG_tipoQuotaScommessa.QuotaFissa
                        quota_min = par.quota_1
                    Case STRTG_tipoQuotaScommessa.MigliorePunta
                        quota_min = mercatoCalcQuote.getBestAvToBack(idrunner, par.escludimiescommesse_1)
                    Case STRTG_tipoQuotaScommessa.MiglioreBanca
                        quota_min = mercatoCalcQuote.getBestAvToLay(idrunner, par.escludimiescommesse_1)
                    Case STRTG_tipoQuotaScommessa.UQS
                        quota_min = mercatoCalcQuote.BTRunner(idrunner).LastPricePrec
                    Case STRTG_tipoQuotaScommessa.QuotaMinScambiata
                        ' The flag RigaLadderMax = 349I is passed to every ladder conversion in
                        ' this method, so odds-to-row and row-to-odds lookups stay consistent for
                        ' the same market.
                        quota_min = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMIN, mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                        quota_min = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMAX, mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                        quota_min = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAVOLMAX, mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.Formula
                        ' The formula's variables are filled from mercatoCalcQuote and the
                        ' expression is evaluated; DecimalDaFormula turns an empty or unparsable
                        ' result into 0, and the value is then snapped to the nearest valid odds.
                        quota_min = QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(mercatoCalcQuote.SostituisciVariabiliEspressione(par.formulaquota_1, Me))), mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.FormulaQM
                        ' Same as Formula, except that variables are substituted from m_mercato,
                        ' while the snapping still uses mercatoCalcQuote's ladder flag.
                        quota_min = QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota_1, Me))), mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.RifScommessaPrec
                        quota_min = mercatoCalcQuote.getQuotaPrec(idrunner, par.tiporifprec_1, par.tiporifprecPB_1, par.RifPrecTotAbb_1, par.RifPrecParzAbb_1, par.RifPrecNonAbb_1)
                    Case STRTG_tipoQuotaScommessa.QuotaMediaScPunta
                        quota_min = mercatoCalcQuote.GetPrezzoDiCaricoPunta(idrunner)
                    Case STRTG_tipoQuotaScommessa.QuotaMediaScBanca
                        quota_min = mercatoCalcQuote.GetPrezzoDiCaricoBanca(idrunner)
                    Case STRTG_tipoQuotaScommessa.ValorePredefinito
                        ' Predefined values are matched by id in the strategy's ValoriPredefiniti
                        ' list.
                        Dim vPreDec = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = par.idQuotaPredef_1)
                        quota_min = vPreDec?.valoredec
                    Case STRTG_tipoQuotaScommessa.ValoreMemorizzato
                        Dim vMemDbl As clBT_StoredValue = Nothing
                        ' The stored value is looked up by name in the chosen scope (runner,
                        ' market, strategy or application); if it is not found, quota_min is left
                        ' unchanged.
                        Select Case par.svDove_1
                            Case STRTG_SVDove.selezione
                                vMemDbl = mercatoCalcQuote.BTRunner(idrunner).Runner_Stored_Values.Find(Function(x) x.nome = par.svNome_1)
                            Case STRTG_SVDove.mercato
                                vMemDbl = mercatoCalcQuote.MarketStoredValues.Find(Function(x) x.nome = par.svNome_1)
                            Case STRTG_SVDove.strategia
                                vMemDbl = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = par.svNome_1)
                            Case STRTG_SVDove.applicazione
                                vMemDbl = ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = par.svNome_1)
                        End Select
                        If vMemDbl IsNot Nothing Then
                            quota_min = vMemDbl.valoreodd
                        End If
                End Select
                ' Offsets apply only to computed sources and only to positive results, so a 0 from
                ' a missing price stays 0 instead of being shifted.
                If par.tipoquota_1 <> STRTG_tipoQuotaScommessa.QuotaFissa Then
                    If quota_min > 0 Then
                        If par.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                            Dim idxriga = getRigaQuota(quota_min, mercatoCalcQuote.RigaLadderMax = 349I)
                            ' Subtracting deltaticks_1 from the row index moves that many ladder
                            ' rows; for example, row 20 with a delta of 3 becomes row 17.
                            idxriga = idxriga - par.deltaticks_1
                            ' A shifted row outside 0..RigaLadderMax yields 0 rather than clamping
                            ' to the ladder's ends.
                            If idxriga >= 0 And idxriga <= mercatoCalcQuote.RigaLadderMax Then
                                quota_min = getQuotaRiga(idxriga, mercatoCalcQuote.RigaLadderMax = 349I)
                            Else
                                quota_min = 0
                            End If
                        ElseIf par.deltaTipo_1 = STRTG_tipoDeltaQuota.quota Then
                            ' Absolute shift, then snap: 2.00 with a delta of 0.05 gives 2.05.
                            quota_min = QuotaValidaPiuVicina(quota_min + par.deltaDec_1, mercatoCalcQuote.RigaLadderMax = 349I)
                        ElseIf par.deltaTipo_1 = STRTG_tipoDeltaQuota.perc_quota Then
                            ' Percentage of the odds: 2.00 with a delta of 10 gives 2.00 + 0.20 =
                            ' 2.20 before snapping.
                            quota_min = QuotaValidaPiuVicina(quota_min + (par.deltaDec_1 / 100) * quota_min, mercatoCalcQuote.RigaLadderMax = 349I)
                        ElseIf par.deltaTipo_1 = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                            ' Percentage of the odds minus one: 3.00 with a delta of 10 gives 3.00
                            ' + 0.1 × 2 = 3.20 before snapping.
                            quota_min = QuotaValidaPiuVicina(quota_min + ((par.deltaDec_1 / 100) * (quota_min - 1)), mercatoCalcQuote.RigaLadderMax = 349I)
                        End If


                    End If

                End If
            End If ' end if singola quota o range quote

            ' A single odds uses the already shifted lower value as the upper bound too; Qualsiasi
            ' matches neither branch and keeps 1.01–1000.
            If par.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Then
                quota_max = quota_min
            ElseIf par.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                ' quota 2
                Select Case par.tipoquota_2
                    ' The upper odds mirrors the lower-odds logic exactly, using the parameters
                    ' suffixed _2.
                    Case STRTG_tipoQuotaScommessa.QuotaFissa
                        quota_max = par.quota_2
                    Case STRTG_tipoQuotaScommessa.MigliorePunta
                        quota_max = mercatoCalcQuote.getBestAvToBack(idrunner, par.escludimiescommesse_2)
                    Case STRTG_tipoQuotaScommessa.MiglioreBanca
                        quota_max = mercatoCalcQuote.getBestAvToLay(idrunner, par.escludimiescommesse_2)
                    Case STRTG_tipoQuotaScommessa.UQS
                        quota_max = mercatoCalcQuote.BTRunner(idrunner).LastPricePrec
                    Case STRTG_tipoQuotaScommessa.QuotaMinScambiata
                        quota_max = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMIN, mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                        quota_max = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMAX, mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                        quota_max = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAVOLMAX, mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.Formula
                        quota_max = QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(mercatoCalcQuote.SostituisciVariabiliEspressione(par.formulaquota_2, Me))), mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.FormulaQM
                        quota_max = QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota_2, Me))), mercatoCalcQuote.RigaLadderMax = 349I)
                    Case STRTG_tipoQuotaScommessa.RifScommessaPrec
                        quota_max = mercatoCalcQuote.getQuotaPrec(idrunner, par.tiporifprec_2, par.tiporifprecPB_2, par.RifPrecTotAbb_2, par.RifPrecParzAbb_2, par.RifPrecNonAbb_2)
                    Case STRTG_tipoQuotaScommessa.QuotaMediaScPunta
                        quota_max = mercatoCalcQuote.GetPrezzoDiCaricoPunta(idrunner)
                    Case STRTG_tipoQuotaScommessa.QuotaMediaScBanca
                        quota_max = mercatoCalcQuote.GetPrezzoDiCaricoBanca(idrunner)
                    Case STRTG_tipoQuotaScommessa.ValorePredefinito
                        Dim vPreDec = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = par.idQuotaPredef_2)
                        quota_max = vPreDec?.valoredec
                    Case STRTG_tipoQuotaScommessa.ValoreMemorizzato
                        Dim vMemDbl As clBT_StoredValue = Nothing
                        Select Case par.svDove_2
                            Case STRTG_SVDove.selezione
                                vMemDbl = mercatoCalcQuote.BTRunner(idrunner).Runner_Stored_Values.Find(Function(x) x.nome = par.svNome_2)
                            Case STRTG_SVDove.mercato
                                vMemDbl = mercatoCalcQuote.MarketStoredValues.Find(Function(x) x.nome = par.svNome_2)
                            Case STRTG_SVDove.strategia
                                vMemDbl = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = par.svNome_2)
                            Case STRTG_SVDove.applicazione
                                vMemDbl = ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = par.svNome_2)
                        End Select
                        If vMemDbl IsNot Nothing Then
                            quota_max = vMemDbl.valoreodd
                        End If
                End Select
                If par.tipoquota_2 <> STRTG_tipoQuotaScommessa.QuotaFissa Then
                    ' As for the lower odds, a 0 upper value is left unshifted, and an
                    ' out-of-ladder tick shift below also gives 0.
                    If quota_max > 0 Then
                        If par.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                            Dim idxriga = getRigaQuota(quota_max, mercatoCalcQuote.RigaLadderMax = 349I)
                            idxriga = idxriga - par.deltaticks_2
                            If idxriga >= 0 And idxriga <= mercatoCalcQuote.RigaLadderMax Then
                                quota_max = getQuotaRiga(idxriga, mercatoCalcQuote.RigaLadderMax = 349I)
                            Else
                                quota_max = 0
                            End If
                        ElseIf par.deltaTipo_2 = STRTG_tipoDeltaQuota.quota Then
                            quota_max = QuotaValidaPiuVicina(quota_max + par.deltaDec_2, mercatoCalcQuote.RigaLadderMax = 349I)
                        ElseIf par.deltaTipo_2 = STRTG_tipoDeltaQuota.perc_quota Then
                            quota_max = QuotaValidaPiuVicina(quota_max + (par.deltaDec_2 / 100) * quota_max, mercatoCalcQuote.RigaLadderMax = 349I)
                        ElseIf par.deltaTipo_2 = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                            quota_max = QuotaValidaPiuVicina(quota_max + ((par.deltaDec_2 / 100) * (quota_max - 1)), mercatoCalcQuote.RigaLadderMax = 349I)
                        End If
                    End If
                End If
            End If

            ' True means only that no exception occurred; either bound may still be 0, so callers
            ' must check the values.
            Return True
        Catch objException As Exception
            testoerrore = objException.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts an evaluated formula string to Decimal; empty text, or text CDec cannot parse under
    ''' the current culture, gives 0 instead of an error.
    ''' </summary>
    Private Function DecimalDaFormula(risformula As String) As Decimal
        Try
            If risformula.Length > 0 Then
                Return CDec(risformula)
            Else
                Return 0
            End If
        Catch objException As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds an order that offsets the runner's profit if it wins, optionally cancelling its
    ''' existing bets first, and queues it for placement; returns False when no stake of at least
    ''' 0.01 results or on any exception.
    ''' </summary>
    Private Function doVoidSelezione_STRAT(iBTR As Integer, ByRef mercatovoid As clsBTMercato, nomestrategia As String, nomeregola As String, cancellascommesse As Boolean, persistenza As PersistenceType, ByRef feedbackoperazione As String, tagAutomazione As String, Optional percentage As Decimal = 1) As Boolean
        Try
            Dim quotavoid As Decimal
            Dim sidevoid As Side
            ' 30/03/2020 variazione per passare da aptesso al percentage che richiede questo ok e che passa da qui nella regola
            Dim Voidvol As Decimal = 0
            ' The runner's profit if it wins decides the side: a positive profit is offset with a
            ' lay and a negative one with a back; a zero profit leaves the stake at 0, so the
            ' method returns False.
            Dim plvoid As Decimal = mercatovoid.BTRunner(iBTR).PLSeVince

            ' calcolo parametri di piazzatura
            If plvoid > 0 Then
                quotavoid = mercatovoid.BTRunner(iBTR).BestAvToLay
                If quotavoid > 0 Then
                    ' Lay stake = profit / (odds − 1): a profit of 10 at a best lay of 3.00 gives
                    ' 10 / 2 = 5.00.
                    Voidvol = Math.Round(plvoid / (quotavoid - 1), 2)
                End If
                sidevoid = Side.LAY

            ElseIf plvoid < 0 Then
                quotavoid = mercatovoid.BTRunner(iBTR).BestAvToBack
                If quotavoid > 0 Then
                    ' Back stake = loss / (odds − 1): a profit of −6 at a best back of 4.00 gives
                    ' 6 / 3 = 2.00. Odds of exactly 1 would divide by zero and end in the catch,
                    ' returning False.
                    Voidvol = Math.Round((-plvoid) / (quotavoid - 1), 2)
                End If
                sidevoid = Side.BACK

            End If

            ' The 0.01 minimum is checked before percentage scales the stake, so a partial void
            ' can end up below 0.01; for example, 0.01 × 0.5 = 0.005.
            If (Voidvol >= 0.01) Then
                Voidvol = Voidvol * percentage
                'annullo scommesse sulla selezione che sto per invalidare
                ' 04/09/2018 solo se devo annullarle (variazione su questa regola, per abbinarla a quella
                ' di trading detail (cancellazione scommesse da annullare solo se va in green
                If cancellascommesse Then
                    ' Existing bets on both sides across the whole 1.01–1000 range are cancelled,
                    ' and trading stop-losses removed, only when the caller asks for it.
                    mercatovoid.GestisciCancellaScommesse(iBTR, STRTG_tipoLato.Entrambi, 1.01, 1000, 0, "")
                    mercatovoid.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, iBTR, 1.01, 1000, True)
                End If

                Dim betId As String = ""

                ' Order parameters come from the market's helper; only the first entry is added to
                ' listaPiazzaScCiclo, so the order is queued for the executor's cycle rather than
                ' sent here.
                Dim lsp As List(Of ParametriPiazzaOrdine) = mercatovoid.API_GetParametriScommesse(m_mercato.idMercato, indiceEsecutore1to5, nomeregola, sidevoid, quotavoid, Voidvol, iBTR, False, persistenza, False, betId, 0, 0, False, False, False, 0, 0, False, False, False, False, False, 0, nomeregola, m_strategiaMercato.id, False, tagAutomazione)
                listaPiazzaScCiclo.Add(lsp.First)
                ' The percentage appears in the feedback text only when it is below 1; for
                ' example, 0.5 produces "Void 50.00% | " followed by the order description.
                feedbackoperazione = "Void" & IIf(percentage < 1, " " & (percentage * 100).ToString("F2", BTNUMBERFORMAT) & "%", "") & " | " & mercatovoid.GetTestoParametriOrdine(lsp(0))
                addLogStrategia(feedbackoperazione, nomeregola)
                mercatovoid.AddLogMercato("", feedbackoperazione, temaSelezionato.testoLVverde, False, nomestrategia, "")
                ScriviLogFile("Automation", feedbackoperazione, mercatovoid.idMercato)
                Return True
            Else
                ' A timed error message for a stake that cannot be computed is shown only when the
                ' general option for automation error messages is on.
                If BTOptions.Generale.AutomazioneMessaggiErrore Then
                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.Impossibile_Azzerare, 300, 220, 10000L, -1, -1, False)
                End If

                Return False
            End If
        Catch objException As Exception
            ' On an exception feedbackoperazione is left unchanged and nothing is queued.
            Return False
        End Try
    End Function


    Public Function CoinvolgeMercato(idmkt As String) As Boolean
        ' Reports whether idmkt is one of the strategy's executed markets; a missing strategy or
        ' any exception gives False.
        Try
            If m_strategiaMercato Is Nothing Then
                Return False
            Else
                Return m_strategiaMercato.ESEC_ListaMercati.Contains(idmkt)
            End If
        Catch objException As Exception
            Return False
        End Try
    End Function


    Public Sub addScommSuRunner(runnerid As String)
        ' Adds one to the runner's bet count, creating the entry at 1 the first time; exceptions
        ' are swallowed, so a failed increment goes unnoticed.
        Try
            ' verifica se esiste già la variabile
            Dim valstoredEsist As cl_ContaScommSel = m_NroScommStratSuSelezione.Find(Function(x) x.idsel = runnerid)
            If Not valstoredEsist Is Nothing Then
                valstoredEsist.contatore += 1
            Else
                valstoredEsist = New cl_ContaScommSel
                valstoredEsist.contatore = 1
                valstoredEsist.idsel = runnerid
                m_NroScommStratSuSelezione.Add(valstoredEsist)
            End If

        Catch objException As Exception
        End Try
    End Sub

    Private Function getNScommsuRunner(runnerid As String) As Long
        ' Returns the recorded bet count for the runner id, and 0 when it has never been recorded
        ' or on any exception.
        Try
            Dim valstoredEsist As cl_ContaScommSel = m_NroScommStratSuSelezione.Find(Function(x) x.idsel = runnerid)
            If Not valstoredEsist Is Nothing Then
                Return valstoredEsist.contatore
            Else
                Return 0
            End If
        Catch objException As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' memorizza il cambiamento dell'id runner sul mercato della selezione i-sima su cui devo piazzare in automatico
    ''' </summary>
    ''' <param name="indice1a5sel">indice della selezione da 1 a 5</param>
    ''' <param name="NuovoiBTR">indice del nuovo runner sulla lista btrunner</param>
    ''' <remarks></remarks>
    Public Sub cambiaRunnerSpecificoStrategia(indice1a5sel As Integer, NuovoiBTR As Integer)
        ' Writes the new runner's selectionId and handicap into slot indice1a5sel of the
        ' strategy's manual selections; an index of 0 or less clears the slot to 0/0.
        Try
            If Not m_strategiaMercato Is Nothing Then
                ' Index 0 is treated like a negative index, clearing the slot, so BTRunner(0) can
                ' never be assigned through this method.
                If NuovoiBTR > 0 Then
                    m_strategiaMercato.indexSelezioniManualiL(indice1a5sel) = m_mercato.BTRunner(NuovoiBTR).selectionId
                    m_strategiaMercato.indexSelezioniManualiH(indice1a5sel) = m_mercato.BTRunner(NuovoiBTR).handicap
                Else
                    m_strategiaMercato.indexSelezioniManualiL(indice1a5sel) = 0
                    m_strategiaMercato.indexSelezioniManualiH(indice1a5sel) = 0
                End If
            End If
            ' The event is raised even when there is no strategy and nothing was stored, but not
            ' if the assignment above threw, since the catch skips it.
            RaiseEvent CambiatoRunnersSpecificiStrategia(Me, indice1a5sel, NuovoiBTR)
        Catch objException As Exception
        End Try
    End Sub

End Class
