' Works out the lower and upper odds bounds for one runner from a bet-counting rule's settings,
' and hands them back through the ByRef quota_min and quota_max. Each bound is taken from a
' configured source: fixed odds, best back or lay price, last traded price, a traded ladder row, a
' formula, a previous bet, an average matched price, a preset value or a stored value. Any bound
' not taken from fixed odds can then be shifted by ticks, by an absolute amount or by a
' percentage. The lower bound is always worked out first, and single-odds mode copies it into the
' upper bound. Option Compare Text makes the stored-value name matches below case-insensitive.
Option Compare Text

Imports Betfair.ESAClient.Protocol
Imports SyriRen.modMain
Imports SyriRen.clsBetFairV1
Imports System.Data.Common
Imports Betfair.ESAClient

Partial Public Class clsEsecutoreStrat


    ''' <summary>
    ''' Returns True when the bounds were set and False with testoerrore filled when a preset value
    ''' is missing or an exception is raised. If tipoRangeQuote is none of Qualsiasi, SingolaQuota
    ''' or RangeQuote, both bounds keep the caller's values and True is still returned.
    ''' </summary>
    Private Function Cond_GetQuoteDaRangeConta(par As clPC_ContaScommesse, mercatoCalcQuote As clsBTMercato, idrunner As Integer, ByRef quota_min As Decimal, ByRef quota_max As Decimal, ByRef testoerrore As String, nomeregola As String) As Boolean
        Try
            ' With no restriction the range is fixed at 1.01 to 1000, and no market data is read.
            If par.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi Then
                quota_min = 1.01D
                quota_max = 1000
            Else
                If par.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or par.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                    ' Picks the source of the lower bound from tipoquota_1; a source with no
                    ' matching case leaves quota_min as the caller passed it.
                    Select Case par.tipoquota_1
                        Case STRTG_tipoQuotaScommessa.QuotaFissa
                            quota_min = par.quota_1
                        Case STRTG_tipoQuotaScommessa.MigliorePunta
                            ' The escludimiescommesse_1 flag is passed on unchanged to the
                            ' best-price lookup.
                            quota_min = mercatoCalcQuote.getBestAvToBack(idrunner, par.escludimiescommesse_1)
                        Case STRTG_tipoQuotaScommessa.MiglioreBanca
                            quota_min = mercatoCalcQuote.getBestAvToLay(idrunner, par.escludimiescommesse_1)
                        Case STRTG_tipoQuotaScommessa.UQS
                            quota_min = mercatoCalcQuote.BTRunner(idrunner).LastPricePrec
                        Case STRTG_tipoQuotaScommessa.QuotaMinScambiata
                            ' Every ladder conversion in this method passes True as the second
                            ' argument only when mercatoCalcQuote.RigaLadderMax is 349, so all of
                            ' them read the same ladder as the bounds check further down.
                            quota_min = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMIN, mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                            quota_min = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMAX, mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                            quota_min = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAVOLMAX, mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.Formula
                            ' The formula's variables are substituted against mercatoCalcQuote,
                            ' then it is evaluated, turned into a Decimal and snapped to the
                            ' nearest valid odds.
                            quota_min = QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(mercatoCalcQuote.SostituisciVariabiliEspressione(par.formulaquota_1, Me))), mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.FormulaQM
                            ' Unlike Formula, substitution here uses m_mercato, but snapping still
                            ' follows mercatoCalcQuote's ladder.
                            quota_min = QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota_1, Me))), mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.RifScommessaPrec
                            ' The three RifPrec flags and both reference types are passed on
                            ' unchanged to choose which earlier bet supplies the odds.
                            quota_min = mercatoCalcQuote.getQuotaPrec(idrunner, par.tiporifprec_1, par.tiporifprecPB_1, par.RifPrecTotAbb_1, par.RifPrecParzAbb_1, par.RifPrecNonAbb_1)
                        Case STRTG_tipoQuotaScommessa.QuotaMediaScPunta
                            quota_min = mercatoCalcQuote.GetPrezzoDiCaricoPunta(idrunner)
                        Case STRTG_tipoQuotaScommessa.QuotaMediaScBanca
                            quota_min = mercatoCalcQuote.GetPrezzoDiCaricoBanca(idrunner)
                        Case STRTG_tipoQuotaScommessa.ValorePredefinito
                            Dim vp As clValorePredefinito
                            ' Preset values are matched by id. If none is found, the method
                            ' stops and no maximum is worked out.
                            vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = par.idQuotaPredef_1)
                            If vp IsNot Nothing Then
                                quota_min = vp.valoredec
                            Else
                                testoerrore = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                                Return False
                            End If
                        ' A stored value that cannot be found, including an unhandled svDove, does
                        ' not fail the method: quota_min keeps whatever value it already had.
                        Case STRTG_tipoQuotaScommessa.ValoreMemorizzato
                            Dim sv As clBT_StoredValue = Nothing
                            Select Case par.svDove_1
                                Case STRTG_SVDove.selezione
                                    sv = mercatoCalcQuote.BTRunner(idrunner).Runner_Stored_Values.Find(Function(x) x.nome = par.svNome_1)
                                Case STRTG_SVDove.mercato
                                    sv = mercatoCalcQuote.MarketStoredValues.Find(Function(x) x.nome = par.svNome_1)
                                Case STRTG_SVDove.strategia
                                    sv = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = par.svNome_1)
                                Case STRTG_SVDove.applicazione
                                    sv = ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = par.svNome_1)
                            End Select
                            If sv IsNot Nothing Then
                                quota_min = sv.valoreodd
                            End If
                    End Select
                    ' The offset applies to every source except fixed odds, and only to a positive
                    ' base, so a missing price of 0 stays 0.
                    If par.tipoquota_1 <> STRTG_tipoQuotaScommessa.QuotaFissa Then
                        If quota_min > 0 Then
                            If par.deltaTipo_1 = STRTG_TipoDeltaQuota.ticks Then
                                Dim oldriga As Long
                                ' In tick mode the odds are turned into a ladder row and
                                ' deltaticks_1 is subtracted; for example, row 10 with
                                ' deltaticks_1 = 3 becomes row 7.
                                oldriga = getRigaQuota(quota_min, mercatoCalcQuote.RigaLadderMax = 349)
                                oldriga -= par.deltaticks_1
                                ' A row outside 0..RigaLadderMax sets the bound to 0 instead of
                                ' clamping it to the ladder's edge.
                                If oldriga >= 0 And oldriga <= mercatoCalcQuote.RigaLadderMax Then
                                    quota_min = getQuotaRiga(oldriga, mercatoCalcQuote.RigaLadderMax = 349)
                                Else
                                    quota_min = 0
                                End If
                            ElseIf par.deltaTipo_1 = STRTG_TipoDeltaQuota.quota Then
                                ' Absolute shift, e.g. 2.00 with deltaDec_1 = 0.05 gives 2.05
                                ' before snapping.
                                quota_min = QuotaValidaPiuVicina(quota_min + par.deltaDec_1, mercatoCalcQuote.RigaLadderMax = 349)
                            ElseIf par.deltaTipo_1 = STRTG_TipoDeltaQuota.perc_quota Then
                                ' Percentage of the odds, e.g. 2.00 with deltaDec_1 = 10 gives
                                ' 2.00 + 0.20 = 2.20 before snapping.
                                quota_min = QuotaValidaPiuVicina(quota_min + (par.deltaDec_1 / 100) * quota_min, mercatoCalcQuote.RigaLadderMax = 349)
                            ElseIf par.deltaTipo_1 = STRTG_TipoDeltaQuota.perc_quota_meno_uno Then
                                ' Percentage of the odds minus one, e.g. 3.00 with deltaDec_1 = 10
                                ' gives 3.00 + 0.10 × 2.00 = 3.20 before snapping.
                                quota_min = QuotaValidaPiuVicina(quota_min + (par.deltaDec_1 / 100) * (quota_min - 1), mercatoCalcQuote.RigaLadderMax = 349)
                            End If
                        End If
                    End If
                End If
                ' Single-odds mode reuses the lower bound after its offset, so the upper bound
                ' equals it exactly.
                If par.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Then
                    quota_max = quota_min
                ElseIf par.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                    ' The upper bound follows the same sources and fallbacks as the lower bound,
                    ' but reads the _2 settings.
                    Select Case par.tipoquota_2
                        Case STRTG_tipoQuotaScommessa.QuotaFissa
                            quota_max = par.quota_2
                        Case STRTG_tipoQuotaScommessa.MigliorePunta
                            quota_max = mercatoCalcQuote.getBestAvToBack(idrunner, par.escludimiescommesse_2)
                        Case STRTG_tipoQuotaScommessa.MiglioreBanca
                            quota_max = mercatoCalcQuote.getBestAvToLay(idrunner, par.escludimiescommesse_2)
                        Case STRTG_tipoQuotaScommessa.UQS
                            quota_max = mercatoCalcQuote.BTRunner(idrunner).LastPricePrec
                        Case STRTG_tipoQuotaScommessa.QuotaMinScambiata
                            quota_max = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMIN, mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                            quota_max = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMAX, mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                            quota_max = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAVOLMAX, mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.Formula
                            quota_max = QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(mercatoCalcQuote.SostituisciVariabiliEspressione(par.formulaquota_2, Me))), mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.FormulaQM
                            quota_max = QuotaValidaPiuVicina(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota_2, Me))), mercatoCalcQuote.RigaLadderMax = 349)
                        Case STRTG_tipoQuotaScommessa.RifScommessaPrec
                            quota_max = mercatoCalcQuote.getQuotaPrec(idrunner, par.tiporifprec_2, par.tiporifprecPB_2, par.RifPrecTotAbb_2, par.RifPrecParzAbb_2, par.RifPrecNonAbb_2)
                        Case STRTG_tipoQuotaScommessa.QuotaMediaScPunta
                            quota_max = mercatoCalcQuote.GetPrezzoDiCaricoPunta(idrunner)
                        Case STRTG_tipoQuotaScommessa.QuotaMediaScBanca
                            quota_max = mercatoCalcQuote.GetPrezzoDiCaricoBanca(idrunner)
                        Case STRTG_tipoQuotaScommessa.ValorePredefinito
                            Dim vp As clValorePredefinito
                            vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = par.idQuotaPredef_2)
                            If vp IsNot Nothing Then
                                quota_max = vp.valoredec
                            Else
                                testoerrore = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                                ' Failing here returns False after quota_min has already been
                                ' written.
                                Return False
                            End If
                        Case STRTG_tipoQuotaScommessa.ValoreMemorizzato
                            Dim sv As clBT_StoredValue = Nothing
                            Select Case par.svDove_2
                                Case STRTG_SVDove.selezione
                                    sv = mercatoCalcQuote.BTRunner(idrunner).Runner_Stored_Values.Find(Function(x) x.nome = par.svNome_2)
                                Case STRTG_SVDove.mercato
                                    sv = mercatoCalcQuote.MarketStoredValues.Find(Function(x) x.nome = par.svNome_2)
                                Case STRTG_SVDove.strategia
                                    sv = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = par.svNome_2)
                                Case STRTG_SVDove.applicazione
                                    sv = ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = par.svNome_2)
                            End Select
                            If sv IsNot Nothing Then
                                ' As with the lower bound, a missing stored value leaves quota_max
                                ' unchanged and does not cause a failure.
                                quota_max = sv.valoreodd
                            End If
                    End Select
                    ' The same offset rules apply to the upper bound; a negative deltaDec_2 or
                    ' deltaticks_2 moves it the other way, since nothing here checks the sign.
                    If par.tipoquota_2 <> STRTG_tipoQuotaScommessa.QuotaFissa Then
                        If quota_max > 0 Then
                            If par.deltaTipo_2 = STRTG_TipoDeltaQuota.ticks Then
                                Dim oldriga As Long
                                oldriga = getRigaQuota(quota_max, mercatoCalcQuote.RigaLadderMax = 349)
                                oldriga -= par.deltaticks_2
                                ' The bounds check and the conversion both use
                                ' mercatoCalcQuote's ladder.
                                If oldriga >= 0 And oldriga <= mercatoCalcQuote.RigaLadderMax Then
                                    quota_max = getQuotaRiga(oldriga, mercatoCalcQuote.RigaLadderMax = 349)
                                Else
                                    ' A shifted row off the ladder gives 0, the same as for the
                                    ' lower bound.
                                    quota_max = 0
                                End If
                            ElseIf par.deltaTipo_2 = STRTG_TipoDeltaQuota.quota Then
                                quota_max = QuotaValidaPiuVicina(quota_max + par.deltaDec_2, mercatoCalcQuote.RigaLadderMax = 349)
                            ElseIf par.deltaTipo_2 = STRTG_TipoDeltaQuota.perc_quota Then
                                quota_max = QuotaValidaPiuVicina(quota_max + (par.deltaDec_2 / 100) * quota_max, mercatoCalcQuote.RigaLadderMax = 349)
                            ElseIf par.deltaTipo_2 = STRTG_TipoDeltaQuota.perc_quota_meno_uno Then
                                quota_max = QuotaValidaPiuVicina(quota_max + (par.deltaDec_2 / 100) * (quota_max - 1), mercatoCalcQuote.RigaLadderMax = 349)
                            End If
                        End If
                    End If
                End If
            End If
            ' True is also returned when a stored value was not found, so callers cannot tell that
            ' case apart from success by the return value alone.
            Return True
        Catch ex As Exception
            ' Any exception raised by the lookups or the formula evaluation ends up here; bounds
            ' written before the exception stay set.
            testoerrore = ex.Message
            Return False
        End Try
    End Function


End Class
