' Turns every pending trading signal from the global signal manager into back or lay orders on the
' strategy's market, or on another market chosen by the action. For each signal with no bet yet,
' it picks a price, checks it against the signal's price range, works out a stake from the
' action's settings and scales it by the signal's points. The orders it builds are sent at once
' when another market is targeted, or queued in listaPiazzaScCiclo for the executor's current
' cycle otherwise. The result is True only when at least one order was built. The ByRef flag
' stopparegola tells the caller to stop the rule, and sintesi carries the summary text.
Imports SyriRen.ModApiBetfair
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json
Imports SyriRen.modApiBetfairAccount
Imports SyriRen.modStrategie
Imports SyriRen.modConf
Imports SyriRen.modSegnali
Imports SyriRen.modMain
Imports System.Reflection

Partial Public Class clsEsecutoreStrat

    ''' <summary>
    ''' Azione Piazza Su Segnali
    ''' </summary>
    Private Function Azione_PiazzaSuSegnali(ByRef az As clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean

        Try

            ' Builds up one readable line per accepted order, and is shown in sintesi once the
            ' loop ends.
            Dim txtListaScommesseScommesse As String = ""

            ' Cap on bets per market for this strategy; a zero or negative cap turns the check
            ' off. Once the cap is reached, the rule is stopped before any signal is read.
            If m_strategiaMercato.NmaxScommMercato > 0 AndAlso NroScommStrategiaEX >= m_strategiaMercato.NmaxScommMercato Then
                'Numero Massimo Scommesse raggiunto - Esci
                sintesi = My.Resources.RisorseBT.STRTG_NMaxScMkt
                stopparegola = True
                Return False
            End If

            ' The action's parameters are expected to be of the signal-placing type; any other
            ' type makes this conversion throw, and the handler at the end deals with it.
            Dim parpiazza As clPA_PiazzaSuSegnali = az.ParametriAz
            Dim mk As clsBTMercato = Nothing

            ' When another market is targeted, it is looked up by the id stored on the action. If
            ' no such market exists, the rule is stopped.
            If az.AltroMercato Then
                'Cerca Mercato Altro
                mk = getBTMercatobyID(az.EXEC_AltroMercatoId)
                If mk Is Nothing Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                mk = m_mercato
            End If

            ' A suspended market only skips this run, because stopparegola is left unchanged. A
            ' closed market also stops the rule.
            If mk.btMarketbook.status = MarketStatus.SUSPENDED Then 'Controllo status mercato
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_SOSPESO
                Return False
            ElseIf mk.btMarketbook.status = MarketStatus.CLOSED Then 'Controllo status mercato
                sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_CHIUSO
                stopparegola = True
                Return False
            End If

            ' Holds the orders built from the accepted signals. Nothing is sent until the loop has
            ' finished.
            Dim liststakeazione As New List(Of ParametriPiazzaOrdine)

            ' Parameters saved by older strategies can have no provider name, so null becomes an
            ' empty string.
            If parpiazza.nomeprovider Is Nothing Then parpiazza.nomeprovider = "" 'Vecchie strategie

            'Scorri tutti i segnali
            With GLOB_GestoreSegnali

                ' Only signals with no bet yet (empty betID) are read here. The betID is written
                ' when the order placed from the signal is confirmed.
                For Each sgn As cl_Segnale In .getListaSegnali.FindAll(Function(x) x.betID = "")

                    ' When set, the final stake is multiplied by the signal's points after the
                    ' minimum-stake check.
                    Dim MODULASTAKEXQUOTA As Boolean = parpiazza.modulastakepoints
                    ' Stays 0 when the signal's side is disabled, its bet type is unknown or its
                    ' price is rejected, so the test after the branches skips that signal.
                    Dim stakeBF As Decimal = 0
                    Dim quota As Decimal
                    ' Finds the runner index on the chosen market from the signal's selection and
                    ' handicap. The runner lookups below use this index.
                    Dim iBTR As Integer = mk.getiBTRDaIdeHandicap(sgn.selectionID, sgn.handicap)

                    If (sgn.betType = "BACK") And parpiazza.piazza_punta = True Then 'BACK

                        ' Gets the price from the action's back settings for this runner. sintesi
                        ' is passed in as well.
                        quota = GetQuotaFromParam(parpiazza.quotapunta, iBTR, mk, sintesi)

                        ' A positive price on the signal replaces the configured one when the
                        ' action asks for the signal's price.
                        If sgn.Price > 0 AndAlso parpiazza.usaquotasegnale = True Then quota = sgn.Price 'Usa quota segnale

                        ' For back bets, each bound of the signal is ignored when it is zero or
                        ' negative. Example: minPrice 1.5 and maxPrice 0 with price 4.0 passes,
                        ' because there is no upper limit and 4.0 ≥ 1.5.
                        If quota > 0 AndAlso (parpiazza.ignorarangequotepunta = True _
                        Or ((quota <= sgn.maxPrice Or sgn.maxPrice <= 0) _
                        And (quota >= sgn.minPrice Or sgn.minPrice <= 0))) Then

                            'Quota rientra tra i limiti del segnale
                            Dim stake As Decimal = 0

                            ' The stake type decides the base amount. The flags checked after this
                            ' chain then decide how that amount becomes the stake that is sent.
                            If parpiazza.stakepunta.tipostake = STRTG_tipoStake.fisso Then
                                stake = parpiazza.stakepunta.stake
                            ElseIf parpiazza.stakepunta.tipostake = STRTG_tipoStake.perccassa Then
                                ' Percentage of balance plus exposure. Example: 5 with exposure 20
                                ' and balance 180 gives 0.05 × 200 = 10.00.
                                stake = Math.Round((parpiazza.stakepunta.stake / 100) * (GLOB_AccountEsposizione + GLOB_AccountSaldo), 2)
                            ElseIf parpiazza.stakepunta.tipostake = STRTG_tipoStake.percsaldo Then
                                ' Percentage of the balance alone. Example: 5 with balance 180
                                ' gives 9.00.
                                stake = Math.Round((parpiazza.stakepunta.stake / 100) * GLOB_AccountSaldo, 2)
                            ElseIf parpiazza.stakepunta.tipostake = STRTG_tipoStake.valorepredefinito Then
                                ' If the predefined value is missing, the whole action ends
                                ' without stopping the rule. Any orders already collected for
                                ' earlier signals are dropped.
                                Dim valpredef As clValorePredefinito = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = parpiazza.stakepunta.idStakePredef)
                                ' If the predefined value is not found, the whole action ends here
                                ' without stopping the rule.
                                If valpredef IsNot Nothing Then stake = valpredef.valoredec Else sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG : Return False
                            ElseIf parpiazza.stakepunta.tipostake = STRTG_tipoStake.formula Then
                                ' The formula's variables are filled in from the chosen market
                                ' (mk), then the formula is evaluated and rounded to cents.
                                stake = Math.Round(DecimalDaFormula(ValutaEspressione(mk.SostituisciVariabiliEspressione(parpiazza.stakepunta.formulaStake, Me))), 2)
                            ElseIf parpiazza.stakepunta.tipostake = STRTG_tipoStake.formulaQM Then
                                ' Same as the formula above, but the variables always come from
                                ' the strategy's own market, even when another market is targeted.
                                stake = Math.Round(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(parpiazza.stakepunta.formulaStake, Me))), 2)
                            ElseIf parpiazza.stakepunta.tipostake = STRTG_tipoStake.valoreMem Then
                                Dim svalore As clBT_StoredValue = Nothing
                                ' The stored value is looked up by name in the runner's, the
                                ' market's, the strategy's or the application's list. If no match
                                ' is found, the stake stays 0.
                                Select Case parpiazza.stakepunta.svStakeDove
                                    Case STRTG_SVDove.selezione
                                        svalore = mk.BTRunner(iBTR).Runner_Stored_Values.Find(Function(x) x.nome = parpiazza.stakepunta.svStakeNome)
                                    Case STRTG_SVDove.mercato
                                        svalore = mk.MarketStoredValues.Find(Function(x) x.nome = parpiazza.stakepunta.svStakeNome)
                                    Case STRTG_SVDove.strategia
                                        svalore = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = parpiazza.stakepunta.svStakeNome)
                                    Case STRTG_SVDove.applicazione
                                        svalore = ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = parpiazza.stakepunta.svStakeNome)
                                End Select
                                If svalore IsNot Nothing Then stake = svalore.valoredec
                            End If

                            ' The first flag that is set wins. The stake is then read as a target
                            ' profit, a one-tick profit, a payout, or a percentage of the balance;
                            ' with no flag set, it is used as it is.
                            If parpiazza.stakepunta.profittoresponsabilita Then
                                'Stake è' il profitto desiderato - Definisci la responsabilita'
                                stakeBF = getStakeXResponsabilita(quota, stake) 'Profitto X Responsabilita -> Stake
                            ElseIf parpiazza.stakepunta.profitto1tick Then
                                'Stake è' il profitto con 1 tick favorevole - Definisci lo stake sulla quota da 1 tick favorevole
                                stakeBF = getStakeFrom1TickProfit(mk.RigaLadderMax, stake, Side.BACK, quota, 1, False) 'Profitto 1 Tick
                            ElseIf parpiazza.stakepunta.payoutstake Then
                                'Payout
                                stakeBF = getStakeFromPayout(stake, quota)
                            ElseIf parpiazza.stakepunta.percsaldo Then
                                'Percentuale Saldo corrente
                                stakeBF = Math.Round(stake / 100 * GLOB_AccountSaldo, 2)
                            Else
                                'Normale stake
                                stakeBF = stake
                            End If

                            ' A stake under one cent ends the whole action and stops the rule.
                            ' Orders built earlier in the loop are not sent.
                            If stakeBF < 0.01 Then
                                '------------------------Stake troppo basso
                                sintesi = My.Resources.RisorseBT.StakeBasso
                                stopparegola = True
                                Return False
                            End If

                            ' Cap on bets per runner, where zero or less means no cap. Reaching it
                            ' stops the rule, not just this signal.
                            If getNScommsuRunner(mk.BTRunner(iBTR).selectionId) >= m_strategiaMercato.NmaxScommRunner And m_strategiaMercato.NmaxScommRunner > 0 Then
                                'Numero Massimo Scommesse Runner raggiunto - Non piazzare piu' giocate su questa Selezione
                                sintesi = My.Resources.RisorseBT.STRTG_NMaxScSel
                                stopparegola = True
                                Return False
                            End If

                            ' Scales the stake after the minimum check. Example: a stake of 2.00
                            ' with points 3 becomes 6.00. Zero or negative points leave the stake
                            ' unchanged.
                            If MODULASTAKEXQUOTA = True Then
                                If sgn.points > 0 Then

                                    'Modula Stake per Points segnale
                                    stakeBF *= sgn.points

                                End If
                            End If

                        End If

                    ElseIf ((sgn.betType = "LAY" Or sgn.betType = "BANCA" Or sgn.betType = "CONTRA") And parpiazza.piazza_banca = True) Then  'LAY
                        '-----------------------------------------------------------------------------------------------------------------------------------###LAY
                        quota = GetQuotaFromParam(parpiazza.quotabanca, iBTR, mk, sintesi)

                        ' A LAY, BANCA or CONTRA signal is treated as a lay, using the lay price
                        ' settings.
                        If sgn.Price > 0 AndAlso parpiazza.usaquotasegnale = True Then quota = sgn.Price 'Usa quota segnale

                        ' For lay bets the range works differently from back bets. The price must
                        ' lie within both bounds, unless both bounds are negative. Example:
                        ' minPrice 1.5 and maxPrice 0 rejects a price of 4.0 here, while the back
                        ' branch accepts it.
                        If quota > 0 AndAlso (parpiazza.ignorarangequotebanca = True _
                        Or (quota <= sgn.maxPrice And quota >= sgn.minPrice) _
                        Or (sgn.maxPrice < 0 And sgn.minPrice < 0)) Then

                            ' The lay stake is worked out in the same way as the back stake, but
                            ' uses the lay settings (stakebanca).
                            Dim stake As Decimal = 0

                            'Quota rientra tra i limiti del segnale
                            If parpiazza.stakebanca.tipostake = STRTG_tipoStake.fisso Then
                                stake = parpiazza.stakebanca.stake
                            ElseIf parpiazza.stakebanca.tipostake = STRTG_tipoStake.perccassa Then
                                stake = Math.Round((parpiazza.stakebanca.stake / 100) * (GLOB_AccountEsposizione + GLOB_AccountSaldo), 2)
                            ElseIf parpiazza.stakebanca.tipostake = STRTG_tipoStake.percsaldo Then
                                stake = Math.Round((parpiazza.stakebanca.stake / 100) * GLOB_AccountSaldo, 2)

                            ElseIf parpiazza.stakebanca.tipostake = STRTG_tipoStake.valorepredefinito Then
                                ' A missing predefined value ends the action without stopping the
                                ' rule, just as on the back side.
                                Dim valpredef As clValorePredefinito = m_strategiaMercato.ValoriPredefiniti.Find(Function(x) x.id = parpiazza.stakebanca.idStakePredef)
                                If valpredef IsNot Nothing Then stake = valpredef.valoredec Else sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG : Return False
                            ElseIf parpiazza.stakebanca.tipostake = STRTG_tipoStake.formula Then
                                stake = Math.Round(DecimalDaFormula(ValutaEspressione(mk.SostituisciVariabiliEspressione(parpiazza.stakebanca.formulaStake, Me))), 2)
                            ElseIf parpiazza.stakebanca.tipostake = STRTG_tipoStake.formulaQM Then
                                ' The variables come from the strategy's own market, whichever
                                ' market is targeted.
                                stake = Math.Round(DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(parpiazza.stakebanca.formulaStake, Me))), 2)
                            ElseIf parpiazza.stakebanca.tipostake = STRTG_tipoStake.valoreMem Then
                                Dim svalore As clBT_StoredValue = Nothing
                                Select Case parpiazza.stakebanca.svStakeDove
                                    Case STRTG_SVDove.selezione
                                        svalore = mk.BTRunner(iBTR).Runner_Stored_Values.Find(Function(x) x.nome = parpiazza.stakebanca.svStakeNome)
                                    Case STRTG_SVDove.mercato
                                        svalore = mk.MarketStoredValues.Find(Function(x) x.nome = parpiazza.stakebanca.svStakeNome)
                                    Case STRTG_SVDove.strategia
                                        svalore = ValoriMemorizzatiStrategia.Find(Function(x) x.nome = parpiazza.stakebanca.svStakeNome)
                                    Case STRTG_SVDove.applicazione
                                        svalore = ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = parpiazza.stakebanca.svStakeNome)
                                End Select
                                If svalore IsNot Nothing Then stake = svalore.valoredec
                            End If

                            ' The stake is converted using the lay side. For a one-tick profit,
                            ' Side.LAY is passed so the favourable tick is taken in the lay
                            ' direction.
                            If parpiazza.stakebanca.profittoresponsabilita Then
                                'Stake è' il profitto desiderato - Definisci la responsabilita'
                                stakeBF = getStakeXResponsabilita(quota, stake) 'Profitto X Responsabilita -> Stake
                            ElseIf parpiazza.stakebanca.profitto1tick Then
                                'Stake è' il profitto con 1 tick favorevole - Definisci lo stake sulla quota da 1 tick favorevole
                                stakeBF = getStakeFrom1TickProfit(mk.RigaLadderMax, stake, Side.LAY, quota, 1, False) 'Profitto 1 Tick
                            ElseIf parpiazza.stakebanca.payoutstake Then
                                'Payout
                                stakeBF = getStakeFromPayout(stake, quota)
                            ElseIf parpiazza.stakebanca.percsaldo Then
                                'Percentuale Saldo corrente
                                stakeBF = Math.Round(stake / 100 * GLOB_AccountSaldo, 2)
                            Else
                                'Normale stake
                                stakeBF = stake
                            End If

                            ' The same minimum-stake rule as for back bets applies, and it stops
                            ' the rule.
                            If stakeBF < 0.01 Then
                                '------------------------Stake troppo basso
                                stopparegola = True
                                sintesi = My.Resources.RisorseBT.StakeBasso
                                Return False
                            End If

                            ' The per-runner cap is checked for each signal, so a later signal on
                            ' a full runner stops the rule.
                            If getNScommsuRunner(mk.BTRunner(iBTR).selectionId) >= m_strategiaMercato.NmaxScommRunner And m_strategiaMercato.NmaxScommRunner > 0 Then
                                'Numero Massimo Scommesse Runner raggiunto - Non piazzare piu' giocate su questa Selezione
                                sintesi = My.Resources.RisorseBT.STRTG_NMaxScSel
                                stopparegola = True
                                Return False
                            End If

                            If MODULASTAKEXQUOTA = True Then
                                If sgn.points > 0 Then

                                    'Modula Stake per Points segnale
                                    stakeBF *= sgn.points

                                End If
                            End If

                        End If

                    End If

                    ' Only signals with both a stake and a price go on to become orders.
                    If stakeBF > 0 And quota > 0 Then

                        'Azione su Segnale valida
                        Dim errore As String = ""

                        ' The rule name is cut to 32 characters. Because the parameter itself is
                        ' changed, the multi-market call below also receives the shortened name.
                        If nomeregola.Length > 32 Then nomeregola = nomeregola.Substring(0, 32)

                        ' Builds the order parameters on the chosen market, but passes the
                        ' strategy market's id as the first argument. Any bet type other than
                        ' "BACK" is sent as a lay. A persistenza of 0 means LAPSE; any other value
                        ' means PERSIST.
                        Dim p As List(Of ParametriPiazzaOrdine) = mk.API_GetParametriScommesse(m_mercato.idMercato,
                                                indiceEsecutore1to5,
                                                nomeregola,
                                                CType(IIf(sgn.betType = "BACK", Side.BACK, Side.LAY), Side),
                                                quota,
                                                stakeBF,
                                                iBTR,
                                                False,
                                                CType(IIf(parpiazza.persistenza = 0, PersistenceType.LAPSE, PersistenceType.PERSIST), PersistenceType),
                                                False,
                                                errore,
                                                0, 0, False, BTOptions.Trading.TRADING_SUBITO,
                                                False, 0, 0, True, False, True, False, False, 0, nomeregola,
                                                m_strategiaMercato.id, False, parpiazza.idPiazza)

                        ' Only the first element of the returned list is used. When it is null,
                        ' the error text is added to sintesi and the signal is skipped.
                        If p(0) IsNot Nothing Then
                            ' Stores which signal produced this order.
                            p(0).idSegnale = sgn.id 'Inserisci id segnale che sta generando la giocata

                            If az.AltroMercato Then
                                ' The order text comes from the market that will receive the
                                ' order.
                                txtListaScommesseScommesse &= mk.GetTestoParametriOrdine(p(0)) & vbNewLine
                            Else
                                txtListaScommesseScommesse &= m_mercato.GetTestoParametriOrdine(p(0)) & vbNewLine
                            End If

                            liststakeazione.Add(p(0))
                        Else
                            'ERRORE
                            sintesi &= errore & vbNewLine
                        End If

                    End If

                Next

            End With

            'Invia Scommesse a Mercato
            If liststakeazione.Count > 0 Then
                ' The list of orders sent is appended after any error lines added during the loop.
                sintesi &= My.Resources.RisorseBT.Inviata_a_Mercato & ": " & txtListaScommesseScommesse
            End If

            If liststakeazione.Count > 0 Then

                ' Orders for another market are sent here, all in one call. Orders for the
                ' strategy's own market are only queued, and the executor's cycle sends them.
                If az.AltroMercato Then

                    'Scommessa su Mercato Secondario
                    mk.API_PiazzaScommessaMultiCaller(m_mercato.idMercato,
                                        indiceEsecutore1to5,
                                        m_strategiaMercato.id,
                                        nomeregola, m_strategiaMercato.nome, My.Resources.RisorseBT.Strategia, liststakeazione)

                Else

                    For Each par As ParametriPiazzaOrdine In liststakeazione
                        'Aggiungi gioca alla lista della priorita' corrente
                        listaPiazzaScCiclo.Add(par)
                    Next

                End If

                ' True means at least one order was sent or queued, even if some signals failed.
                Return True

            Else

                'Nessun segnale trovato
                sintesi = My.Resources.RisorseBT.Segnali_Non_Trovati_Mkt
                Return False

            End If

        Catch ex As Exception

            ' Reflection builds a "Type.Method(params)" description of this method from its
            ' declaring type and parameters.
            Dim mb As MethodBase = MethodInfo.GetCurrentMethod()
            Dim btm As String = "{0}.{1}({2})"
            Dim cod As String = mb.ReflectedType.FullName
            Dim cop As String = mb.Name
            Dim ctl As String = ","
            Dim dat As ParameterInfo() = mb.GetParameters()
            Dim des As Func(Of ParameterInfo, String) = Function(o) $"{o.ParameterType} {o.Name}"
            Dim par As String() = dat.Select(des).ToArray()
            String.Format(btm, cod, cop, String.Join(ctl, par))

            ' Any exception ends the action. Its message becomes the summary, and the rule is
            ' stopped.
            sintesi = ex.Message
            stopparegola = True
            Return False

        End Try

    End Function

End Class
