' Works out the lower and upper odds bounds that a cancel-bet strategy action uses, and returns
' them through two ByRef arguments. Range type Qualsiasi gives fixed bounds. SingolaQuota fills
' only the lower bound. RangeQuote fills both bounds from independent settings: the _1 fields feed
' quota_min and the _2 fields feed quota_max. Each bound first takes a base value from a chosen
' source, such as a fixed value, the best price, traded rows, a formula, a previous bet, a
' predefined value or a stored value. Unless the source is a fixed value, that base is then
' shifted by ticks, by an absolute amount or by a percentage. Every ladder call passes whether
' mercatoCalcQuote.RigaLadderMax equals 349 as its Boolean argument.
Imports SyriRen.modAutomazione
Imports SyriRen.modMain
Imports SyriRen.modQuote
Imports SyriRen.modStrategie

Partial Public Class clsEsecutoreStrat



    ''' <summary>
    ''' mercatoCalcQuote supplies prices, ladder rows and stored values for runner idrunner.
    ''' quota_min and quota_max are only written on the paths described below, so a caller reading
    ''' them afterwards must initialise them first.
    ''' </summary>
    Private Sub AzioneCancellaScommessaGetQuote(par As modStrategie.clPA_CancellaScommessa,
                                       mercatoCalcQuote As clsBTMercato, idrunner As Integer, ByRef quota_min As Decimal, ByRef quota_max As Decimal)
        Try

            ' Qualsiasi ignores every other setting and returns the full 1.01 to 1000 span.
            If par.tipoRangeQuote = modStrategie.STRTG_tipoRangeQuote.Qualsiasi Then
                'Quota Qualsiasi
                quota_min = 1.01D
                quota_max = 1000D
            Else
                ' Both SingolaQuota and RangeQuote compute the lower bound. With SingolaQuota,
                ' quota_max is left as the caller passed it.
                If (par.tipoRangeQuote = modStrategie.STRTG_tipoRangeQuote.SingolaQuota Or
                par.tipoRangeQuote = modStrategie.STRTG_tipoRangeQuote.RangeQuote) Then
                    'Limite inferiore quota o Quota singola
                    Select Case par.tipoquota_1
                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa
                            quota_min = par.quota_1

                        Case modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta
                            ' The best back or lay price can optionally leave out this strategy's
                            ' own bets, according to escludimiescommesse_1.
                            quota_min = mercatoCalcQuote.getBestAvToBack(idrunner, par.escludimiescommesse_1)

                        Case modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca
                            quota_min = mercatoCalcQuote.getBestAvToLay(idrunner, par.escludimiescommesse_1)

                        Case modStrategie.STRTG_tipoQuotaScommessa.UQS
                            quota_min = mercatoCalcQuote.BTRunner(idrunner).LastPricePrec

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata
                            ' These three cases store ladder row indices on the runner, so the row
                            ' is turned back into odds on the market's ladder.
                            quota_min = modLadder.getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMIN, mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                            quota_min = modLadder.getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMAX, mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                            quota_min = modLadder.getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAVOLMAX, mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.Formula
                            ' The expression has its variables substituted, is evaluated and
                            ' converted to Decimal, and is then snapped to the nearest valid odds.
                            ' Formula substitutes through mercatoCalcQuote, while FormulaQM
                            ' substitutes through m_mercato.
                            quota_min = modLadder.QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(mercatoCalcQuote.SostituisciVariabiliEspressione(par.formulaquota_1, Me))), mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.FormulaQM
                            quota_min = modLadder.QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota_1, Me))), mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec
                            ' The previous-bet lookup is filtered by bet-type options and by how
                            ' far the bet was matched (fully, partly or not at all).
                            quota_min = mercatoCalcQuote.getQuotaPrec(idrunner, par.tiporifprec_1, par.tiporifprecPB_1, par.RifPrecTotAbb_1, par.RifPrecParzAbb_1, par.RifPrecNonAbb_1)

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta
                            quota_min = mercatoCalcQuote.GetPrezzoDiCaricoPunta(idrunner)

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca
                            quota_min = mercatoCalcQuote.GetPrezzoDiCaricoBanca(idrunner)

                        Case modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito
                            Dim vpre As modStrategie.clValorePredefinito
                            ' Predefined values are matched by ID within the current
                            ' strategy-market's list.
                            vpre = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.ID = par.idQuotaPredef_1)
                            quota_min = (vpre?.valoredec)

                        Case modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato
                            Dim spre As modStrategie.clBT_StoredValue = Nothing
                            ' The stored value is looked up by name in one of four scopes: this
                            ' runner, the market, the strategy or the whole application. Any other
                            ' svDove_1 value leaves spre as Nothing.
                            Select Case par.svDove_1
                                Case modStrategie.STRTG_SVDove.selezione
                                    spre = mercatoCalcQuote.BTRunner(idrunner).Runner_Stored_Values.Find(Function(x) x.nome = par.svNome_1)

                                Case modStrategie.STRTG_SVDove.mercato
                                    spre = mercatoCalcQuote.MarketStoredValues.Find(Function(x) x.nome = par.svNome_1)

                                Case modStrategie.STRTG_SVDove.strategia
                                    spre = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = par.svNome_1)

                                Case modStrategie.STRTG_SVDove.applicazione
                                    spre = modMain.ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = par.svNome_1)

                            End Select
                            ' A name that is not found leaves quota_min unchanged, so it keeps the
                            ' caller's value.
                            If Not spre Is Nothing Then
                                quota_min = spre.valoreodd
                            End If

                    End Select

                    ' A fixed value is used exactly as entered and never gets a delta.
                    If Not par.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then

                        ' The delta is skipped when the base is zero or negative, so a zero from
                        ' an earlier step or lookup stays zero.
                        If quota_min > 0 Then

                            If par.deltaTipo_1 = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                ' Ticks are applied on ladder rows. For example, if the odds sit
                                ' on row 50 and deltaticks_1 is 3, the result is the odds on row
                                ' 47.
                                Dim r As Long = modLadder.getRigaQuota(quota_min, mercatoCalcQuote.RigaLadderMax = 349)

                                r -= par.deltaticks_1

                                ' If the shifted row leaves 0..RigaLadderMax (for example row 1
                                ' minus 3 ticks gives -2), the bound becomes 0 instead of being
                                ' clamped.
                                If r >= 0 And r <= mercatoCalcQuote.RigaLadderMax Then
                                    quota_min = modLadder.getQuotaRiga(r, mercatoCalcQuote.RigaLadderMax = 349)
                                Else
                                    quota_min = 0
                                End If

                            ElseIf par.deltaTipo_1 = modStrategie.STRTG_tipoDeltaQuota.quota Then
                                ' An absolute delta is added and the sum is snapped to the nearest
                                ' valid odds. For example, 2.5 plus 0.3 gives 2.8.
                                quota_min = modLadder.QuotaValidaPiuVicina(quota_min + par.deltaDec_1, mercatoCalcQuote.RigaLadderMax = 349)
                            ElseIf par.deltaTipo_1 = modStrategie.STRTG_tipoDeltaQuota.perc_quota Then
                                ' A percentage of the odds themselves is added. For example, 3.0
                                ' with deltaDec_1 = 10 gives 3.0 + 0.3 = 3.3 before snapping.
                                quota_min = modLadder.QuotaValidaPiuVicina(quota_min + (par.deltaDec_1 / 100) * quota_min, mercatoCalcQuote.RigaLadderMax = 349)
                            ElseIf par.deltaTipo_1 = modStrategie.STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                                ' A percentage of the odds minus one is added. For example, 3.0
                                ' with deltaDec_1 = 10 gives 3.0 + 0.1 × 2 = 3.2 before snapping.
                                quota_min = modLadder.QuotaValidaPiuVicina(quota_min + (par.deltaDec_1 / 100) * (quota_min - 1), mercatoCalcQuote.RigaLadderMax = 349)
                            End If

                        End If

                    End If

                End If

                ' Only RangeQuote computes an upper bound. It mirrors the lower-bound logic but
                ' reads every _2 setting.
                If par.tipoRangeQuote = modStrategie.STRTG_tipoRangeQuote.RangeQuote Then
                    'Limite superiore quota

                    Select Case par.tipoquota_2
                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa
                            quota_max = par.quota_2

                        Case modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta
                            ' escludimiescommesse_2 controls whether this strategy's own bets are
                            ' left out of the best price, independently of the lower bound's
                            ' setting.
                            quota_max = mercatoCalcQuote.getBestAvToBack(idrunner, par.escludimiescommesse_2)

                        Case modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca
                            quota_max = mercatoCalcQuote.getBestAvToLay(idrunner, par.escludimiescommesse_2)

                        Case modStrategie.STRTG_tipoQuotaScommessa.UQS
                            quota_max = mercatoCalcQuote.BTRunner(idrunner).LastPricePrec

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata
                            quota_max = modLadder.getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMIN, mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                            quota_max = modLadder.getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMAX, mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                            quota_max = modLadder.getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAVOLMAX, mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.Formula
                            ' The formula is snapped with the same ladder flag as the lower bound.
                            ' FormulaQM substitutes through m_mercato instead of mercatoCalcQuote.
                            quota_max = modLadder.QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(mercatoCalcQuote.SostituisciVariabiliEspressione(par.formulaquota_2, Me))), mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.FormulaQM
                            quota_max = modLadder.QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota_2, Me))), mercatoCalcQuote.RigaLadderMax = 349)

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta
                            quota_max = mercatoCalcQuote.GetPrezzoDiCaricoPunta(idrunner)

                        Case modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec
                            quota_max = mercatoCalcQuote.getQuotaPrec(idrunner, par.tiporifprec_2, par.tiporifprecPB_2, par.RifPrecTotAbb_2, par.RifPrecParzAbb_2, par.RifPrecNonAbb_2)

                        Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca
                            quota_max = mercatoCalcQuote.GetPrezzoDiCaricoBanca(idrunner)

                        Case modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito
                            Dim vpre As modStrategie.clValorePredefinito
                            vpre = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.ID = par.idQuotaPredef_2)
                            ' The predefined value is found by idQuotaPredef_2, which may differ
                            ' from the ID used for the lower bound.
                            quota_max = (vpre?.valoredec)

                        Case modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato
                            Dim spre As modStrategie.clBT_StoredValue = Nothing
                            ' The same four stored-value scopes are searched by svNome_2. An
                            ' unknown scope or a missing name leaves quota_max untouched.
                            Select Case par.svDove_2
                                Case modStrategie.STRTG_SVDove.selezione
                                    spre = mercatoCalcQuote.BTRunner(idrunner).Runner_Stored_Values.Find(Function(x) x.nome = par.svNome_2)

                                Case modStrategie.STRTG_SVDove.mercato
                                    spre = mercatoCalcQuote.MarketStoredValues.Find(Function(x) x.nome = par.svNome_2)

                                Case modStrategie.STRTG_SVDove.strategia
                                    spre = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = par.svNome_2)

                                Case modStrategie.STRTG_SVDove.applicazione
                                    spre = modMain.ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = par.svNome_2)

                            End Select
                            If Not spre Is Nothing Then
                                quota_max = spre.valoreodd
                            End If

                    End Select
                    ' As with the lower bound, a fixed upper value skips the delta entirely.
                    If Not par.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then

                        ' A zero or negative upper bound receives no delta.
                        If quota_max > 0 Then

                            If par.deltaTipo_2 = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                ' deltaticks_2 is subtracted from the row, so a positive tick
                                ' count moves to a lower row index.
                                Dim r As Long = modLadder.getRigaQuota(quota_max, mercatoCalcQuote.RigaLadderMax = 349)

                                r -= par.deltaticks_2

                                ' The row bound and the conversion both use mercatoCalcQuote's
                                ' ladder. A row outside the range sets
                                ' quota_max to 0.
                                If r >= 0 And r <= mercatoCalcQuote.RigaLadderMax Then
                                    quota_max = modLadder.getQuotaRiga(r, mercatoCalcQuote.RigaLadderMax = 349)
                                Else
                                    quota_max = 0
                                End If

                            ElseIf par.deltaTipo_2 = modStrategie.STRTG_tipoDeltaQuota.quota Then
                                ' The absolute delta is added to the upper bound and then snapped
                                ' to a valid price.
                                quota_max = modLadder.QuotaValidaPiuVicina(quota_max + par.deltaDec_2, mercatoCalcQuote.RigaLadderMax = 349)
                            ElseIf par.deltaTipo_2 = modStrategie.STRTG_tipoDeltaQuota.perc_quota Then
                                ' For example, quota_max = 4.0 with deltaDec_2 = 5 becomes 4.0 +
                                ' 0.2 = 4.2 before snapping.
                                quota_max = modLadder.QuotaValidaPiuVicina(quota_max + (par.deltaDec_2 / 100) * quota_max, mercatoCalcQuote.RigaLadderMax = 349)
                            ElseIf par.deltaTipo_2 = modStrategie.STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                                ' For example, quota_max = 4.0 with deltaDec_2 = 5 becomes 4.0 +
                                ' 0.05 × 3 = 4.15, which is then snapped to the nearest valid
                                ' odds.
                                quota_max = modLadder.QuotaValidaPiuVicina(quota_max + (par.deltaDec_2 / 100) * (quota_max - 1), mercatoCalcQuote.RigaLadderMax = 349)
                            End If
                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception ends the calculation here and is logged, not rethrown. Bounds already
            ' assigned before the failure are kept, and the rest keep the caller's values.
            Dim mthb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            ' The error log receives the current method's reflection info, so the entry can be
            ' traced back to this calculation.
            LogError(ex, mthb)

        End Try

    End Sub

End Class
