' Handles the strategy action that places a conditional bet, made of an activation quote and a
' placement quote, on one or more selections. Azione_PIazzaScCond picks the target market, checks
' that the strategy market is open and resolves the selections. For each selection it works out
' the stake, asks AzionePiazzaScCondGetQuote for both quotes, converts the stake into the amount
' actually bet, and passes everything to the market's GestisciPiazzaScCondizionata. Results reach
' the caller through the Boolean return plus the ByRef sintesi text and the ByRef stopparegola
' flag.
Imports SyriRen.clsBTMercato

Partial Public Class clsEsecutoreStrat

    ''' <summary>
    ''' Returns True only when every resolved selection has been passed to
    ''' GestisciPiazzaScCondizionata. On any failure it returns False, puts the reason in sintesi
    ''' and sometimes sets stopparegola. nomeregola is passed ByVal, so truncating it later does not
    ''' affect the caller.
    ''' </summary>
    Private Function Azione_PIazzaScCond(ByRef az As modStrategie.clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String,
                                         nomeregola As String) As Boolean
        Try
            Dim axp = DirectCast(az.ParametriAz, modStrategie.clPA_PiazzaScCondizionata)

            ' Normalizes the placement identifier to a non-null, trimmed string before it reaches
            ' GestisciPiazzaScCondizionata, so a Nothing value becomes an empty string.
            If axp.idPiazza Is Nothing Then
                axp.idPiazza = ""
            Else
                axp.idPiazza = axp.idPiazza.Trim
            End If
            Dim cmercato As clsBTMercato = Nothing

            ' With AltroMercato the action works on another market looked up by
            ' EXEC_AltroMercatoId. If that market is not found, the rule is stopped.
            If az.AltroMercato Then
                cmercato = getBTMercatobyID(az.EXEC_AltroMercatoId)
                If cmercato Is Nothing Then
                    stopparegola = True
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    Return False
                End If
            Else
                cmercato = m_mercato
            End If

            ' The status is read from m_mercato, not from cmercato. Suspended and closed markets
            ' return False without touching stopparegola, so the stop flag stays as the caller
            ' passed it.
            If m_mercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_SOSPESO
                Return False
            ElseIf m_mercato.btMarketbook.status = MarketStatus.CLOSED Then
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_CHIUSO
                Return False
            End If

            'Selezione
            Dim idSelezioni As New List(Of Integer)
            ' GetSelIDSbyPAR fills idSelezioni from the action parameters. A manual-choice failure
            ' keeps the rule running, while any other selection failure stops it.
            If Not GetSelIDSbyPAR(idSelezioni, cmercato, axp) Then
                If axp.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                    ' SelezioneManuale is shown plus one, so a stored value of 0 is displayed as
                    ' selection 1.
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (axp.SelezioneManuale + 1).ToString & ")"
                    stopparegola = False
                Else
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE
                    stopparegola = True
                End If
                Return False
            End If

            ' Each selection is handled in turn. A failure on a later selection returns False
            ' after earlier selections have already been submitted and their results appended to
            ' sintesi.
            For Each idselez In idSelezioni
                Dim stake As Decimal = 0
                If axp.tipostake = modStrategie.STRTG_tipoStake.fisso Then
                    stake = axp.stake
                ElseIf axp.tipostake = modStrategie.STRTG_tipoStake.perccassa Then
                    ' Percentage of exposure plus balance, rounded to cents. For example, stake 5,
                    ' exposure 200 and balance 800 give 0.05 × 1000 = 50.00.
                    stake = Math.Round((axp.stake / 100) * (GLOB_AccountEsposizione + GLOB_AccountSaldo), 2)
                ElseIf axp.tipostake = modStrategie.STRTG_tipoStake.percsaldo Then
                    ' Percentage of the balance only. For example, stake 5 with balance 800 gives
                    ' 40.00.
                    stake = Math.Round((axp.stake / 100) * GLOB_AccountSaldo, 2)
                ElseIf axp.tipostake = modStrategie.STRTG_tipoStake.valorepredefinito Then
                    ' Looks up the predefined value by id in the current strategy market. If the
                    ' id is missing, the method returns False without setting stopparegola.
                    Dim vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(v As modStrategie.clValorePredefinito) v.id = axp.idStakePredef)
                    If vp IsNot Nothing Then
                        stake = vp.valoredec
                    Else
                        sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                        Return False
                    End If
                ElseIf axp.tipostake = modStrategie.STRTG_tipoStake.formula Then
                    ' The formula variables are substituted from cmercato, which may be the other
                    ' market. The formulaQM branch below always substitutes them from m_mercato.
                    stake = Math.Round(
                                    DecimalDaFormula(ValutaEspressione(cmercato.SostituisciVariabiliEspressione(axp.formulaStake, Me))),
                                    2)
                ElseIf axp.tipostake = modStrategie.STRTG_tipoStake.formulaQM Then
                    stake = Math.Round(
                                    DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(axp.formulaStake, Me))),
                                    2)
                ElseIf axp.tipostake = modStrategie.STRTG_tipoStake.valoreMem Then
                    ' Reads a named stored value from the selection, the market, the strategy or
                    ' the application. If no value matches the name, the stake stays 0 and the
                    ' zero check below ends the action.
                    Dim sv As modStrategie.clBT_StoredValue = Nothing
                    Select Case axp.svStakeDove
                        Case modStrategie.STRTG_SVDove.selezione
                            sv = cmercato.BTRunner(idselez).Runner_Stored_Values.Find(Function(s) s.nome = axp.svStakeNome)
                        Case modStrategie.STRTG_SVDove.mercato
                            sv = cmercato.MarketStoredValues.Find(Function(s) s.nome = axp.svStakeNome)
                        Case modStrategie.STRTG_SVDove.strategia
                            sv = ValoriMemorizzatiStrategia.Find(Function(s) s.nome = axp.svStakeNome)
                        Case modStrategie.STRTG_SVDove.applicazione
                            sv = ValoriMemorizzatiApplicazione.Find(Function(s) s.nome = axp.svStakeNome)
                    End Select
                    If sv IsNot Nothing Then stake = sv.valoredec
                End If

                ' A zero stake, from an unmatched stored value, a formula result or a configured
                ' 0, returns False without setting sintesi or stopparegola.
                If stake = 0 Then Return False

                Dim errMsg As String = ""
                Dim BEST_q_attiva As Decimal = 0
                Dim BEST_q_piazza As Decimal = 0

                ' Both quotes come from cmercato for this selection. Any error from the quote
                ' routine stops the rule, and its message becomes the summary.
                If Not AzionePiazzaScCondGetQuote(axp, cmercato, idselez, BEST_q_attiva, BEST_q_piazza, errMsg) Then
                    sintesi = errMsg
                    stopparegola = True
                    Return False
                End If
                Dim statoPiazza As ModApiBetfair.Side
                If axp.lato = modStrategie.STRTG_tipoLato.Punta Then
                    statoPiazza = ModApiBetfair.Side.BACK
                Else
                    statoPiazza = ModApiBetfair.Side.LAY
                End If

                ' Turns the base stake into the amount bet. The options are tested in a fixed
                ' order: liability, one-tick profit, payout, then balance percentage. The first
                ' flag that is set wins, and if none is set the base stake is used unchanged.
                Dim stakeEffettivoScommessa As Decimal
                If axp.profittoresponsabilita Then
                    stakeEffettivoScommessa = getStakeXResponsabilita(BEST_q_piazza, stake)
                ElseIf axp.profitto1tick Then
                    stakeEffettivoScommessa = modMain.getStakeFrom1TickProfit(cmercato.RigaLadderMax, stake, statoPiazza, BEST_q_piazza, 1, False)
                ElseIf axp.payoutstake Then
                    stakeEffettivoScommessa = modMain.getStakeFromPayout(stake, BEST_q_piazza)
                ElseIf axp.percsaldo Then
                    ' On the back side the balance percentage is the bet amount itself. On the lay
                    ' side the same amount is treated as the liability and converted with
                    ' getStakeXResponsabilita at the placement quote.
                    If statoPiazza = ModApiBetfair.Side.BACK Then
                        stakeEffettivoScommessa = Math.Round(stake / 100 * GLOB_AccountSaldo, 2)
                    Else
                        stakeEffettivoScommessa = getStakeXResponsabilita(BEST_q_piazza, (stake / 100 * GLOB_AccountSaldo))
                    End If
                Else
                    stakeEffettivoScommessa = stake
                End If

                ''stake minimo
                If stakeEffettivoScommessa < 0.01 Then
                    ' Rejects effective stakes under 0.01, which includes negative results from
                    ' formulas or conversions, and stops the rule.
                    sintesi = My.Resources.RisorseBT.StakeBasso
                    stopparegola = True
                    Return False
                End If

                ' A zero quote comes from missing market data, an unmatched stored value or a tick
                ' shift that falls off the ladder. The check runs after the stake conversion,
                ' which has already used BEST_q_piazza.
                If BEST_q_attiva = 0 Or BEST_q_piazza = 0 Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_QNC
                    stopparegola = True
                    Return False
                End If
                ' The rule name is cut to its first 32 characters before it is passed along with
                ' the order.
                If nomeregola.Length > 32 Then nomeregola = nomeregola.Substring(0, 32)
                ' Each selection's result text is appended to sintesi on its own line. The side is
                ' passed as True for Punta (back) and False otherwise.
                sintesi &= cmercato.GestisciPiazzaScCondizionata(Nothing, "0", BEST_q_attiva, axp.lato = modStrategie.STRTG_tipoLato.Punta,
                                      stakeEffettivoScommessa, idselez, True, BEST_q_piazza,
                                               axp.insegui, axp.mantienisesospeso,
                                                   nomeregola, axp.idPiazza, m_strategiaMercato.id) & vbCrLf
            Next
            Return True

        Catch ex As Exception
            ' Any exception stops the rule and reports its message as the summary.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Computes quotaAttiva and quotapiazza for one runner. Each quote is first chosen by its
    ''' source type and then optionally shifted by a delta. If a source finds nothing, the ByRef
    ''' value keeps what the caller passed in. It returns False only for a missing predefined value
    ''' or an exception.
    ''' </summary>
    Private Function AzionePiazzaScCondGetQuote(ByVal par As modStrategie.clPA_PiazzaScCondizionata,
                          ByVal mercatoCalcQuote As clsBTMercato,
                          ByVal idrunner As Integer,
                          ByRef quotaAttiva As Decimal, ByRef quotapiazza As Decimal,
                          ByRef testoerrore As String) As Boolean
        Try
            '' Q_A
            Select Case par.tipoquota_A
                ' A fixed quote is used exactly as configured. The delta step below skips it.
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa
                    quotaAttiva = par.quotaattivazione
                Case modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta
                    ' escludimiescommesse_A is passed to the best-price lookup, so the activation
                    ' quote can be computed with or without the user's own bets.
                    quotaAttiva = mercatoCalcQuote.getBestAvToBack(idrunner, par.escludimiescommesse_A)
                Case modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca
                    quotaAttiva = mercatoCalcQuote.getBestAvToLay(idrunner, par.escludimiescommesse_A)
                Case modStrategie.STRTG_tipoQuotaScommessa.UQS
                    quotaAttiva = mercatoCalcQuote.BTRunner(idrunner).LastPricePrec
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata
                    ' Every ladder helper receives the same Boolean, RigaLadderMax = 349, so row
                    ' and quote conversions stay consistent with the market's ladder.
                    quotaAttiva = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMIN, mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                    quotaAttiva = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMAX, mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                    quotaAttiva = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAVOLMAX, mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.Formula
                    ' The formula result is snapped to the nearest valid quote on the ladder. It
                    ' is not used raw.
                    quotaAttiva =
                            modLadder.QuotaValidaPiuVicina(
                                DecimalDaFormula(
                                    ValutaEspressione(mercatoCalcQuote.SostituisciVariabiliEspressione(par.formulaquota_A, Me))),
                            mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.FormulaQM
                    quotaAttiva =
                            modLadder.QuotaValidaPiuVicina(
                                     DecimalDaFormula(
                                    ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota_A, Me))),
                             mercatoCalcQuote.RigaLadderMax = 349)
                ' The quote is taken from a previous bet on the runner, filtered by the reference
                ' type, the back/lay type and the fully, partly or not matched flags.
                Case modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec
                    quotaAttiva = mercatoCalcQuote.getQuotaPrec(idrunner, par.tiporifprec_A, par.tiporifprecPB_A, par.RifPrecTotAbb_A, par.RifPrecParzAbb_A, par.RifPrecNonAbb_A)
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta
                    quotaAttiva = mercatoCalcQuote.GetPrezzoDiCaricoPunta(idrunner)
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca
                    quotaAttiva = mercatoCalcQuote.GetPrezzoDiCaricoBanca(idrunner)
                ' Looks up the predefined value in the current strategy market by id. A missing id
                ' is the only configuration error that makes this method return False.
                Case modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito
                    'prende il valore della strategia del mercato 
                    Dim vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(v As modStrategie.clValorePredefinito) v.id = par.idQuotaPredef_A)
                    If vp IsNot Nothing Then
                        quotaAttiva = vp.valoredec
                    Else
                        testoerrore = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                        Return False
                    End If
                ' Stored quotes are read from valoreodd, whereas the stake path reads valoredec
                ' from the same kind of object.
                Case modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato
                    Dim sv As modStrategie.clBT_StoredValue = Nothing
                    Select Case par.svDove_A
                        Case modStrategie.STRTG_SVDove.selezione
                            sv = mercatoCalcQuote.BTRunner(idrunner).Runner_Stored_Values.Find(Function(s) s.nome = par.svNome_A)
                        Case modStrategie.STRTG_SVDove.mercato
                            sv = mercatoCalcQuote.MarketStoredValues.Find(Function(s) s.nome = par.svNome_A)
                        Case modStrategie.STRTG_SVDove.strategia
                            sv = ValoriMemorizzatiStrategia.Find(Function(s) s.nome = par.svNome_A)
                        Case modStrategie.STRTG_SVDove.applicazione
                            sv = ValoriMemorizzatiApplicazione.Find(Function(s) s.nome = par.svNome_A)
                    End Select
                    If sv IsNot Nothing Then quotaAttiva = sv.valoreodd
            End Select

            ' Deltas apply only to market-derived quotes that are already positive. A zero quote
            ' stays zero, and the caller then rejects it.
            If par.tipoquota_A <> modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                If quotaAttiva > 0 Then
                    If par.deltaTipo_A = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                        ' The shift moves down the ladder by deltaticks_A rows. For example, a
                        ' quote at row 100 with deltaticks_A 3 becomes the quote at row 97. A
                        ' negative delta moves up. A result outside 0 to RigaLadderMax sets the
                        ' quote to 0.
                        Dim riga = getRigaQuota(quotaAttiva, mercatoCalcQuote.RigaLadderMax = 349)
                        riga = riga - par.deltaticks_A
                        If riga >= 0 And riga <= mercatoCalcQuote.RigaLadderMax Then
                            quotaAttiva = getQuotaRiga(riga, mercatoCalcQuote.RigaLadderMax = 349)
                        Else
                            quotaAttiva = 0
                        End If
                    ElseIf par.deltaTipo_A = modStrategie.STRTG_tipoDeltaQuota.quota Then
                        ' Adds an absolute amount and snaps the result to the nearest valid quote.
                        ' For example, 2.50 plus 0.12 gives 2.62 before snapping.
                        quotaAttiva = modLadder.QuotaValidaPiuVicina(quotaAttiva + par.deltaDec_A, mercatoCalcQuote.RigaLadderMax = 349)
                    ElseIf par.deltaTipo_A = modStrategie.STRTG_tipoDeltaQuota.perc_quota Then
                        ' Adds a percentage of the whole quote. For example, quote 3.0 with delta
                        ' 10 gives 3.0 + 0.3 = 3.3, which is then snapped.
                        quotaAttiva = modLadder.QuotaValidaPiuVicina(quotaAttiva + par.deltaDec_A / 100 * quotaAttiva, mercatoCalcQuote.RigaLadderMax = 349)
                    ElseIf par.deltaTipo_A = modStrategie.STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        ' Adds a percentage of the quote minus one. For example, quote 3.0 with
                        ' delta 10 gives 3.0 + 0.1 × 2 = 3.2, which is then snapped.
                        quotaAttiva = modLadder.QuotaValidaPiuVicina(quotaAttiva + par.deltaDec_A / 100 * (quotaAttiva - 1), mercatoCalcQuote.RigaLadderMax = 349)
                    End If
                End If
            End If

            'Q_P   
            Select Case par.tipoquota_P
                ' The placement quote follows the same source rules as the activation quote, using
                ' the _P fields and its own exclusion flag.
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa
                    quotapiazza = par.quotapiazzamento
                Case modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta
                    quotapiazza = mercatoCalcQuote.getBestAvToBack(idrunner, par.escludimiescommesse_P)
                Case modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca
                    quotapiazza = mercatoCalcQuote.getBestAvToLay(idrunner, par.escludimiescommesse_P)
                Case modStrategie.STRTG_tipoQuotaScommessa.UQS
                    quotapiazza = mercatoCalcQuote.BTRunner(idrunner).LastPricePrec
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata
                    quotapiazza = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMIN, mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                    quotapiazza = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAMAX, mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                    quotapiazza = getQuotaRiga(mercatoCalcQuote.BTRunner(idrunner).RIGAVOLMAX, mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.Formula
                    quotapiazza =
                        modLadder.QuotaValidaPiuVicina(
                            DecimalDaFormula(
                                ValutaEspressione(mercatoCalcQuote.SostituisciVariabiliEspressione(par.formulaquota_P, Me))),
                            mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.FormulaQM
                    quotapiazza =
                        modLadder.QuotaValidaPiuVicina(
                                 DecimalDaFormula(
                                    ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota_P, Me))),
                             mercatoCalcQuote.RigaLadderMax = 349)
                Case modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec
                    quotapiazza = mercatoCalcQuote.getQuotaPrec(idrunner, par.tiporifprec_P, par.tiporifprecPB_P, par.RifPrecTotAbb_P, par.RifPrecParzAbb_P, par.RifPrecNonAbb_P)
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta
                    quotapiazza = mercatoCalcQuote.GetPrezzoDiCaricoPunta(idrunner)
                Case modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca
                    quotapiazza = mercatoCalcQuote.GetPrezzoDiCaricoBanca(idrunner)
                Case modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito
                    'prende il valore della strategia del mercato 
                    Dim vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(v As modStrategie.clValorePredefinito) v.id = par.idQuotaPredef_P)
                    If vp IsNot Nothing Then
                        quotapiazza = vp.valoredec
                    Else
                        testoerrore = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                        Return False
                    End If

                Case modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato
                    Dim sv As modStrategie.clBT_StoredValue = Nothing
                    Select Case par.svDove_P
                        Case modStrategie.STRTG_SVDove.selezione
                            sv = mercatoCalcQuote.BTRunner(idrunner).Runner_Stored_Values.Find(Function(s) s.nome = par.svNome_P)
                        Case modStrategie.STRTG_SVDove.mercato
                            sv = mercatoCalcQuote.MarketStoredValues.Find(Function(s) s.nome = par.svNome_P)
                        Case modStrategie.STRTG_SVDove.strategia
                            sv = ValoriMemorizzatiStrategia.Find(Function(s) s.nome = par.svNome_P)
                        Case modStrategie.STRTG_SVDove.applicazione
                            sv = ValoriMemorizzatiApplicazione.Find(Function(s) s.nome = par.svNome_P)
                    End Select
                    If sv IsNot Nothing Then quotapiazza = sv.valoreodd
            End Select

            ' The same delta rules apply to the placement quote with the _P parameters, and a
            ' fixed placement quote is never shifted.
            If par.tipoquota_P <> modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                If quotapiazza > 0 Then
                    If par.deltaTipo_P = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                        Dim riga = getRigaQuota(quotapiazza, mercatoCalcQuote.RigaLadderMax = 349)
                        riga = riga - par.deltaticks_P
                        If riga >= 0 And riga <= mercatoCalcQuote.RigaLadderMax Then
                            quotapiazza = getQuotaRiga(riga, mercatoCalcQuote.RigaLadderMax = 349)
                        Else
                            quotapiazza = 0
                        End If
                    ElseIf par.deltaTipo_P = modStrategie.STRTG_tipoDeltaQuota.quota Then
                        quotapiazza = modLadder.QuotaValidaPiuVicina(quotapiazza + par.deltaDec_P, mercatoCalcQuote.RigaLadderMax = 349)
                    ElseIf par.deltaTipo_P = modStrategie.STRTG_tipoDeltaQuota.perc_quota Then
                        quotapiazza = modLadder.QuotaValidaPiuVicina(quotapiazza + par.deltaDec_P / 100 * quotapiazza, mercatoCalcQuote.RigaLadderMax = 349)
                    ElseIf par.deltaTipo_P = modStrategie.STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        quotapiazza = modLadder.QuotaValidaPiuVicina(quotapiazza + par.deltaDec_P / 100 * (quotapiazza - 1), mercatoCalcQuote.RigaLadderMax = 349)
                    End If
                End If
            End If
            ' A True result does not guarantee positive quotes. The caller checks both for zero
            ' before placing.
            Return True

        Catch ex As Exception
            ' Exceptions are reported through testoerrore. The ByRef quotes may already hold
            ' partial results at that point.
            testoerrore = ex.Message
            Return False
        End Try
    End Function



End Class
