' Works out the price to use for one runner from a strategy parameter object, which is read
' late-bound through Object. A Select on the parameter's price type picks the source: a fixed
' value, live market prices, ladder rows, a formula, earlier bets, average bet prices, presets or
' stored values. For every type except the fixed one, a positive result is then shifted by the
' parameter's offset and snapped back onto the ladder. A result of 0 means no usable price, and
' sintesi is written only when a preset is missing.
Imports System.Reflection
Imports Betfair.ESAClient.Facade
Imports Betfair.ESAClient.Protocol

Partial Public Class clsEsecutoreStrat


    Private Function GetQuotaFromParam(par As Object, id_BTrunner As Integer, ByRef mercatoBT As clsBTMercato, ByRef sintesi As String) As Decimal
        Try
            Dim usaMaxRigaPrecAbb As Boolean
            ' The flag is true when the market's highest ladder row is 349. It is passed to every
            ' getQuotaRiga, getRigaQuota and QuotaValidaPiuVicina call below, so all row and price
            ' conversions use the same ladder.
            usaMaxRigaPrecAbb = mercatoBT.RigaLadderMax = 349
            Select Case par.tipoquota
                Case STRTG_tipoQuotaScommessa.QuotaFissa
                    GetQuotaFromParam = par.quota
                Case STRTG_tipoQuotaScommessa.MigliorePunta
                    GetQuotaFromParam = mercatoBT.getBestAvToBack(id_BTrunner, par.escludimiescommesse)
                Case STRTG_tipoQuotaScommessa.MiglioreBanca
                    GetQuotaFromParam = mercatoBT.getBestAvToLay(id_BTrunner, par.escludimiescommesse)
                Case STRTG_tipoQuotaScommessa.UQS
                    GetQuotaFromParam = mercatoBT.BTRunner(id_BTrunner).LastPricePrec
                Case STRTG_tipoQuotaScommessa.QuotaMinScambiata
                    ' The runner's stored row index (minimum, maximum or most-traded row) is
                    ' turned back into a price through the ladder.
                    GetQuotaFromParam = modLadder.getQuotaRiga(mercatoBT.BTRunner(id_BTrunner).RIGAMIN, usaMaxRigaPrecAbb)
                Case STRTG_tipoQuotaScommessa.QuotaMaxScambiata
                    GetQuotaFromParam = modLadder.getQuotaRiga(mercatoBT.BTRunner(id_BTrunner).RIGAMAX, usaMaxRigaPrecAbb)
                Case STRTG_tipoQuotaScommessa.QuotaPiuScambiata
                    GetQuotaFromParam = modLadder.getQuotaRiga(mercatoBT.BTRunner(id_BTrunner).RIGAVOLMAX, usaMaxRigaPrecAbb)
                Case STRTG_tipoQuotaScommessa.Formula
                    ' Variables in the formula text are substituted, the expression is evaluated
                    ' and the result is converted to Decimal. A positive value is snapped to the
                    ' nearest valid ladder price, and anything else gives 0.
                    Dim val As Decimal = DecimalDaFormula(ValutaEspressione(mercatoBT.SostituisciVariabiliEspressione(par.formulaquota, Me)))
                    If val > 0 Then
                        GetQuotaFromParam = modLadder.QuotaValidaPiuVicina(val, usaMaxRigaPrecAbb)
                    Else
                        GetQuotaFromParam = 0
                    End If
                Case STRTG_tipoQuotaScommessa.FormulaQM
                    'barrato come soluzione per 'Formula' e ora 'FormulaQM' (ex Formula)
                    Dim val As Decimal = DecimalDaFormula(ValutaEspressione(m_mercato.SostituisciVariabiliEspressione(par.formulaquota, Me)))
                    If val > 0 Then
                        GetQuotaFromParam = modLadder.QuotaValidaPiuVicina(val, usaMaxRigaPrecAbb)
                    Else
                        GetQuotaFromParam = 0
                    End If

                Case STRTG_tipoQuotaScommessa.RifScommessaPrec

                    GetQuotaFromParam = mercatoBT.getQuotaPrec(id_BTrunner, par.tiporifprec, par.tiporifprecPB, par.RifPrecTotAbb, par.RifPrecParzAbb, par.RifPrecNonAbb)

                Case STRTG_tipoQuotaScommessa.QuotaMediaScPunta

                    ' Quota pari alla quota media ottenuta con le scommesse piazzate in punta
                    GetQuotaFromParam = mercatoBT.GetPrezzoDiCaricoPunta(id_BTrunner)

                Case STRTG_tipoQuotaScommessa.QuotaMediaScBanca

                    ' Quota pari alla quota media ottenuta con le scommesse piazzate in banca
                    GetQuotaFromParam = mercatoBT.GetPrezzoDiCaricoBanca(id_BTrunner)

                Case STRTG_tipoQuotaScommessa.ValorePredefinito
                    Dim vp As clValorePredefinito
                    ' The preset whose id matches is used. If none matches, sintesi is set
                    ' and the method returns at once, skipping the offset step.
                    vp = m_strategiaMercato.ValoriPredefiniti.Find(Function(o As clValorePredefinito) o.id = par.idQuotaPredef)
                    If vp IsNot Nothing Then
                        GetQuotaFromParam = vp.valoredec
                    Else
                        sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                        Return 0
                    End If
                Case STRTG_tipoQuotaScommessa.ValoreMemorizzato
                    Dim sv As clBT_StoredValue = Nothing
                    ' The stored value is looked up by name in the chosen scope: runner, market,
                    ' strategy or application. If nothing is found, or svDove matches no case, the
                    ' return value keeps its default of 0 and sintesi is left untouched.
                    Select Case par.svDove

                        Case STRTG_SVDove.selezione
                            sv = mercatoBT.BTRunner(id_BTrunner).Runner_Stored_Values.Find(Function(o As clBT_StoredValue) o.Nome = par.svNome)
                        Case STRTG_SVDove.mercato
                            sv = mercatoBT.MarketStoredValues.Find(Function(o As clBT_StoredValue) o.Nome = par.svNome)
                        Case STRTG_SVDove.strategia
                            sv = ValoriMemorizzatiStrategia.Find(Function(o As clBT_StoredValue) o.Nome = par.svNome)
                        Case STRTG_SVDove.applicazione
                            sv = ValoriMemorizzatiApplicazione.Find(Function(o As clBT_StoredValue) o.Nome = par.svNome)
                    End Select
                    If sv IsNot Nothing Then
                        GetQuotaFromParam = sv.valoreodd
                    End If

            End Select
            ' Fixed prices are returned as entered. A zero or negative result is also left alone,
            ' so an offset can never turn a missing price into a real one.
            If par.tipoquota <> STRTG_tipoQuotaScommessa.QuotaFissa Then
                If GetQuotaFromParam > 0 Then
                    If par.deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                        ' A ticks offset works on row indices. For example, a price on row 100
                        ' with deltaticks 3 moves to row 97. A row outside 0 to RigaLadderMax
                        ' gives 0 instead of a price.
                        Dim newSel As Long = getRigaQuota(GetQuotaFromParam, usaMaxRigaPrecAbb)
                        newSel -= par.deltaticks
                        If newSel >= 0 And newSel <= mercatoBT.RigaLadderMax Then
                            GetQuotaFromParam = getQuotaRiga(newSel, usaMaxRigaPrecAbb)
                        Else
                            GetQuotaFromParam = 0
                        End If
                    ElseIf par.deltaTipo = STRTG_tipoDeltaQuota.quota Then
                        ' A plain price offset is added, and the sum is snapped to the nearest
                        ' valid ladder price.
                        GetQuotaFromParam = modLadder.QuotaValidaPiuVicina(GetQuotaFromParam + par.deltaDec, usaMaxRigaPrecAbb)
                    ElseIf par.deltaTipo = STRTG_tipoDeltaQuota.perc_quota Then
                        ' This offset is a percentage of the price. For example, 2.0 with deltaDec
                        ' 10 gives 2.0 + 0.2 = 2.2, which is then snapped to the ladder.
                        GetQuotaFromParam = modLadder.QuotaValidaPiuVicina(GetQuotaFromParam + ((par.deltaDec / 100) * GetQuotaFromParam), usaMaxRigaPrecAbb)
                    ElseIf par.deltaTipo = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        ' This offset is a percentage of the price minus one. For example, 3.0
                        ' with deltaDec 10 gives 3.0 + 0.1 × 2 = 3.2, which is then snapped.
                        GetQuotaFromParam = modLadder.QuotaValidaPiuVicina(GetQuotaFromParam + ((par.deltaDec / 100) * (GetQuotaFromParam - 1)), usaMaxRigaPrecAbb)
                    End If
                End If

            End If
            Return GetQuotaFromParam

        Catch ex As Exception
            ' Any exception ends with a return of 0, the same value used elsewhere in the method
            ' for no price.
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function



End Class
