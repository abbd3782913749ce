' Strategy actions and one condition for the rule executor: cashing out or voiding selections on
' one market or on every monitored market, resetting a rule's execution counters, and comparing a
' stored value with a reference. Each action casts az.ParametriAz to its parameter class, writes a
' readable outcome into sintesi and sets stopparegola when the rule should halt, returning True on
' success. The cash-out and void actions first normalise idPiazza and percentualeCO, then resolve
' selection ids through GetSelIDSbyPAR and hand each id to the market's cash-out routine or to
' doVoidSelezione_STRAT. They read the executor's m_mercato, m_strategiaMercato and the market
' list BTListaMercati. Every method catches exceptions and turns them into a False result.
Imports System.Threading
Imports SyriRen.modStrategie

Partial Public Class clsEsecutoreStrat

#Region "Azioni"
    ''' <summary>
    ''' Cashes out whole positions or chosen selections. With TuttiMercatiMonitor it walks every
    ''' market flagged monitor and returns False if any of them was suspended, closed or had no
    ''' resolvable selections, while still processing the rest; otherwise it works on m_mercato or,
    ''' with AltroMercato, on the market found by EXEC_AltroMercatoId. stopparegola is raised for
    ''' cases such as a missing market, a failed non-manual selection lookup or an exception.
    ''' </summary>
    Private Function Azione_Cashout(ByRef az As clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            Dim mypar As clPA_Cashout = az.ParametriAz
            ' A missing place id becomes an empty string and any other is trimmed, so the cash-out
            ' calls below never receive Nothing or surrounding spaces.
            If mypar.idPiazza Is Nothing Then

                mypar.idPiazza = ""
            Else
                mypar.idPiazza = mypar.idPiazza.Trim
            End If
            ' A zero percentage is replaced by 1 before any call uses it; other values pass
            ' through unchanged.
            If mypar.percentualeCO = 0 Then
                mypar.percentualeCO = 1
            End If
            ' TuttiMercatiMonitor selects the loop over every monitored market; AltroMercato is
            ' then not consulted.
            If az.TuttiMercatiMonitor = True Then
                ' b_res starts True and only ever flips to False, so one failing market makes the
                ' whole action fail while the remaining markets are still processed.
                Dim b_res As Boolean = True
                For Each mercato As clsBTMercato In BTListaMercati
                    If mercato.monitor = True Then

                        ' Status errors, like every branch below, assign sintesi rather than
                        ' append to it, so after the loop sintesi holds the text written for the
                        ' last monitored market.
                        If mercato.btMarketbook.status = ESAClient.Enums.MarketStatus.SUSPENDED Then
                            sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_SOSPESO
                            b_res = False
                        ElseIf mercato.btMarketbook.status = ESAClient.Enums.MarketStatus.CLOSED Then
                            sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_CHIUSO
                            b_res = False
                        Else
                            ' Rule names longer than 32 characters are cut to their first 32
                            ' before being passed twice to the cash-out call; a 40-character name
                            ' keeps characters 0 to 31.
                            If nomeregola.Length > 32 Then nomeregola = nomeregola.Substring(0, 32)
                            If mypar.cashouttotale = True Then
                                ' Whole-market cash-out on mercato, whose returned string becomes
                                ' the summary. The first argument is the executor's own market id,
                                ' not mercato's.
                                sintesi = mercato.DoCashoutTotaleSilent(m_mercato.idMercato, Me, m_strategiaMercato.nome, nomeregola, mypar.tipocashout, mypar.cancellascommesse, nomeregola, m_strategiaMercato.id, mypar.percentualeCO)
                            Else
                                Dim myselezione_par As New List(Of Integer)

                                ' GetSelIDSbyPAR fills the fresh list with the selection ids
                                ' chosen by the parameters; a False result is treated as a failed
                                ' lookup.
                                If GetSelIDSbyPAR(myselezione_par, mercato, mypar) = False Then
                                    ' A failed manual choice is reported with its 1-based position
                                    ' (SelezioneManuale 0 shows as "Sel. 1") and leaves the rule
                                    ' running, while other selection modes stop it.
                                    If mypar.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (mypar.SelezioneManuale + 1).ToString & ")"
                                        stopparegola = False
                                    Else
                                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE
                                        stopparegola = True
                                    End If
                                    b_res = False
                                Else
                                    Dim mypersistence As ModApiBetfair.PersistenceType
                                    ' persistenza 0 maps to LAPSE; every other value, negatives
                                    ' included, maps to PERSIST.
                                    If mypar.persistenza = 0 Then
                                        mypersistence = ModApiBetfair.PersistenceType.LAPSE
                                    Else
                                        mypersistence = ModApiBetfair.PersistenceType.PERSIST
                                    End If
                                    ' The summary restarts here with a label, then gets one line
                                    ' per selection.
                                    sintesi = My.Resources.RisorseBT.CashOutSelezione & ": "
                                    For Each idsel As Integer In myselezione_par

                                        ' The eighth argument is always 0 in this path, whereas
                                        ' the single-market path computes it through
                                        ' GetQuotaFromParam for quotapersonalizzata; the flag
                                        ' passed is the negation of TipoCO_Sel.
                                        Dim cash As clCashout = mercato.DoCashoutSelezSilent(m_mercato.idMercato, Me, m_strategiaMercato.nome, nomeregola, idsel, mypar.tipocashout, mypar.cancellascommesse, 0, Not mypar.TipoCO_Sel, nomeregola, m_strategiaMercato.id, mypersistence, mypar.idPiazza, mypar.percentualeCO)
                                        ' A Nothing result adds no name or figures, yet the line
                                        ' break below is still appended, leaving an empty line for
                                        ' that selection.
                                        If cash IsNot Nothing Then
                                            sintesi &= mercato.BTRunner(idsel).selectionNameWH & " "
                                            ' A positive odds value is shown as stake @ odds with
                                            ' at most two decimals in BTNUMBERFORMAT, e.g. stake
                                            ' 12.5 and odds 2.346 give "12.5 @ 2.35"; otherwise
                                            ' the error code picks the message, and codes not
                                            ' listed here add nothing after the name.
                                            If cash.quota > 0 Then

                                                sintesi &= cash.stake.ToString & " @ " & cash.quota.ToString("#.##", BTNUMBERFORMAT)
                                            Else
                                                If cash.errore = BTErrorCode.IPR Then
                                                    sintesi &= My.Resources.RisorseBT.ERR_CO_SEL_AUTOMAZIONE_IPR
                                                ElseIf cash.errore = BTErrorCode.StakeTroppoBasso Then
                                                    sintesi &= My.Resources.RisorseBT.ERR_CO_SEL_AUTOMAZIONE_STAKE
                                                ElseIf cash.errore = BTErrorCode.EsitiGiaEqualizzati Then
                                                    sintesi &= My.Resources.RisorseBT.ERR_CO_SEL_GIAEQ
                                                ElseIf cash.errore = BTErrorCode.NoQuotePerBancare Then
                                                    sintesi &= My.Resources.RisorseBT.ERR_NoQuotePerBancare
                                                ElseIf cash.errore = BTErrorCode.NoQuotePerPuntare Then
                                                    sintesi &= My.Resources.RisorseBT.ERR_NoQuotePerPuntare
                                                End If
                                            End If

                                        End If
                                        sintesi &= vbCrLf
                                    Next
                                End If

                            End If

                        End If

                    End If

                Next
                Return b_res
            Else
                Dim mymarket As clsBTMercato = Nothing
                ' The separate target market comes from getBTMercatobyID; if it returns Nothing
                ' the rule is stopped.
                If az.AltroMercato = True Then

                    mymarket = getBTMercatobyID(az.EXEC_AltroMercatoId)
                    If mymarket Is Nothing Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO

                        stopparegola = True
                        Return False
                    End If

                Else
                    mymarket = m_mercato

                End If
                Dim r As Long = mymarket.RigaLadderMax
                ' Unlike the missing-market case, a suspended or closed market returns False
                ' without touching stopparegola, so the caller's current value stands.
                If mymarket.btMarketbook.status = ESAClient.Enums.MarketStatus.SUSPENDED Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_SOSPESO

                    Return False
                ElseIf mymarket.btMarketbook.status = ESAClient.Enums.MarketStatus.CLOSED Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_CHIUSO

                    Return False
                Else
                    If nomeregola.Length > 32 Then nomeregola = nomeregola.Substring(0, 32)
                    If mypar.cashouttotale = True Then
                        ' Returns True whatever text comes back, so the Boolean result does not
                        ' depend on the returned string.
                        sintesi = mymarket.DoCashoutTotaleSilent(m_mercato.idMercato, Me, m_strategiaMercato.nome, nomeregola, mypar.tipocashout, mypar.cancellascommesse, nomeregola, m_strategiaMercato.id, mypar.percentualeCO)
                        Return True
                    Else

                        Dim myselezione_par2 As New List(Of Integer)
                        ' Here every lookup failure uses the generic message and stops the rule,
                        ' without the manual-selection distinction made in the all-markets path.
                        If GetSelIDSbyPAR(myselezione_par2, mymarket, mypar) = False Then
                            sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE

                            stopparegola = True
                            Return False

                        Else
                            Dim mypersistence As ModApiBetfair.PersistenceType
                            If mypar.persistenza = 0 Then
                                mypersistence = ModApiBetfair.PersistenceType.LAPSE
                            Else
                                mypersistence = ModApiBetfair.PersistenceType.PERSIST
                            End If
                            For Each idsel As Integer In myselezione_par2
                                Dim mystake As Decimal = 0
                                ' Only with quotapersonalizzata is the eighth argument computed
                                ' per selection by GetQuotaFromParam, which also receives sintesi;
                                ' in every other mode 0 is passed.
                                If mypar.tipocashout = STRTG_tipoQuoteCashoutGlob.quotapersonalizzata Then

                                    mystake = GetQuotaFromParam(mypar, idsel, mymarket, sintesi)
                                End If
                                Dim cash As clCashout = mymarket.DoCashoutSelezSilent(m_mercato.idMercato, Me, m_strategiaMercato.nome, nomeregola, idsel, mypar.tipocashout, mypar.cancellascommesse, mystake, Not mypar.TipoCO_Sel, nomeregola, m_strategiaMercato.id, mypersistence, mypar.idPiazza, mypar.percentualeCO)
                                ' Each line carries its own label, and the line break is appended
                                ' only when a result came back, so a Nothing result leaves no
                                ' trace in sintesi.
                                If cash IsNot Nothing Then
                                    sintesi &= My.Resources.RisorseBT.CashOutSelezione & " " & mymarket.BTRunner(idsel).selectionNameWH & " "
                                    If cash.quota > 0 Then

                                        sintesi &= cash.stake.ToString & " @ " & cash.quota.ToString("#.##", BTNUMBERFORMAT)
                                    Else
                                        If cash.errore = BTErrorCode.IPR Then
                                            sintesi &= My.Resources.RisorseBT.ERR_CO_SEL_AUTOMAZIONE_IPR
                                        ElseIf cash.errore = BTErrorCode.StakeTroppoBasso Then
                                            sintesi &= My.Resources.RisorseBT.ERR_CO_SEL_AUTOMAZIONE_STAKE
                                        ElseIf cash.errore = BTErrorCode.EsitiGiaEqualizzati Then
                                            sintesi &= My.Resources.RisorseBT.ERR_CO_SEL_GIAEQ
                                        ElseIf cash.errore = BTErrorCode.NoQuotePerBancare Then
                                            sintesi &= My.Resources.RisorseBT.ERR_NoQuotePerBancare
                                        ElseIf cash.errore = BTErrorCode.NoQuotePerPuntare Then
                                            sintesi &= My.Resources.RisorseBT.ERR_NoQuotePerPuntare
                                        End If
                                    End If
                                    sintesi &= vbCrLf
                                End If
                            Next
                            ' Success is reported once the loop ends, even when some selections
                            ' came back with an error code or Nothing.
                            Return True
                        End If

                    End If

                End If


            End If

        Catch ex As Exception
            ' Any exception, including a failed cast of ParametriAz, replaces the summary with its
            ' message and stops the rule.
            sintesi = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Voids the chosen selections on every monitored market or on one target market through
    ''' doVoidSelezione_STRAT, which writes its report into msg. Parameter normalisation and market
    ''' choice follow Azione_Cashout, but there is no whole-market option and no rule-name
    ''' truncation, and the single-market path goes straight to the selection lookup without the
    ''' status checks applied to monitored markets.
    ''' </summary>
    Private Function Azione_VoidSel(ByRef az As clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try
            ' The same list instance is passed to GetSelIDSbyPAR for every monitored market in the
            ' loop below, whereas Azione_Cashout creates a new list per market.
            Dim myselezione_par As New List(Of Integer)
            Dim mypar As clPA_Cashout = az.ParametriAz
            If mypar.idPiazza Is Nothing Then

                mypar.idPiazza = ""
            Else
                mypar.idPiazza = mypar.idPiazza.Trim
            End If
            If mypar.percentualeCO = 0 Then
                mypar.percentualeCO = 1
            End If
            If az.TuttiMercatiMonitor = True Then
                Dim b_res As Boolean = True
                For Each mercato As clsBTMercato In BTListaMercati
                    If mercato.monitor = True Then

                        ' Status errors assign sintesi while void reports below are appended, so
                        ' reports from earlier markets can be replaced by a later market's error
                        ' text.
                        If mercato.btMarketbook.status = ESAClient.Enums.MarketStatus.SUSPENDED Then
                            sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_SOSPESO
                            b_res = False
                        ElseIf mercato.btMarketbook.status = ESAClient.Enums.MarketStatus.CLOSED Then
                            sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MKT_CHIUSO
                            b_res = False
                        Else

                            If GetSelIDSbyPAR(myselezione_par, mercato, mypar) = False Then

                                If mypar.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (mypar.SelezioneManuale + 1).ToString & ")"
                                    stopparegola = False
                                Else
                                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE
                                    stopparegola = True
                                End If
                                b_res = False
                            Else
                                Dim mypersistence As ModApiBetfair.PersistenceType
                                If mypar.persistenza = 0 Then
                                    mypersistence = ModApiBetfair.PersistenceType.LAPSE
                                Else
                                    mypersistence = ModApiBetfair.PersistenceType.PERSIST
                                End If
                                For Each idsel As Integer In myselezione_par
                                    Dim msg As String = ""
                                    ' The all-markets path passes the normalized percentage, as
                                    ' does the single-market path below.
                                    If doVoidSelezione_STRAT(idsel, mercato, m_strategiaMercato.nome, nomeregola, mypar.cancellascommesse, mypersistence, msg, mypar.idPiazza, mypar.percentualeCO) = True Then
                                        ' A True result appends msg; on False the text in msg is
                                        ' dropped and only b_res records the failure.
                                        sintesi &= msg
                                    Else
                                        b_res = False
                                    End If
                                Next
                            End If
                        End If
                    End If

                Next
                Return b_res
            Else
                Dim mymarket As clsBTMercato = Nothing
                ' AltroMercato picks the target market by EXEC_AltroMercatoId; an unknown id stops
                ' the rule.
                If az.AltroMercato = True Then

                    mymarket = getBTMercatobyID(az.EXEC_AltroMercatoId)
                    If mymarket Is Nothing Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO

                        stopparegola = True
                        Return False
                    End If
                Else

                    mymarket = m_mercato

                End If
                ' Same failure handling as the all-markets path: a failed manual choice leaves the
                ' rule running, any other stops it.
                If GetSelIDSbyPAR(myselezione_par, mymarket, mypar) = False Then

                    If mypar.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (mypar.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                    Else
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE
                        stopparegola = True
                    End If
                    Return False
                Else

                    Dim mypersistence As ModApiBetfair.PersistenceType
                    If mypar.persistenza = 0 Then
                        mypersistence = ModApiBetfair.PersistenceType.LAPSE
                    Else
                        mypersistence = ModApiBetfair.PersistenceType.PERSIST
                    End If
                    ' Every selection is attempted; the action returns False if any single void
                    ' reported failure.
                    Dim b_res As Boolean = True
                    For Each idsel As Integer In myselezione_par
                        Dim msg As String = ""
                        If doVoidSelezione_STRAT(idsel, mymarket, m_strategiaMercato.nome, nomeregola, mypar.cancellascommesse, mypersistence, msg, mypar.idPiazza, mypar.percentualeCO) = True Then
                            sintesi &= msg
                        Else
                            b_res = False

                        End If
                    Next
                    Return b_res

                End If
            End If


        Catch ex As Exception
            ' Exceptions replace the summary with their message and stop the rule.
            sintesi = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Zeroes both execution counters of the rule in this strategy with the given id. An unknown
    ''' id sets stopparegola and returns without the True result.
    ''' </summary>
    Private Function Azione_ResettaRegola(ByRef az As clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String) As Boolean
        Try

            Dim mypar As clPA_ResettaEsecRegola = az.ParametriAz
            ' The rule is looked up by id only in the current strategy's rule list; List.Find
            ' returns the first match, so only that one is reset.
            Dim reg As clRegola = m_strategiaMercato.regole.Find(Function(x) x.id = mypar.idregola)
            If reg IsNot Nothing Then
                reg.ESEC_NumeroEsecEffettive = 0
                reg.ESEC_NumeroEsecEffettiveFalse = 0
                sintesi = My.Resources.RisorseBT.Resettate_esecuzioni & " " & reg.nome

                Return True
            Else
                ' No Return follows here: execution leaves the Try block and the function ends
                ' with the Boolean default, False.
                sintesi = My.Resources.RisorseBT.Regola_Non_Trovata

                stopparegola = True
            End If
        Catch ex As Exception
            sintesi = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function
#End Region
#Region "Condizioni"
    ''' <summary>
    ''' Compares a stored value with the reference in par, choosing fields by tipovalore: integers,
    ''' decimals and odds use the six numeric operators, text uses operatoretesto, and dates compare
    ''' against an offset reference. Before comparing, a line with value, operator description and
    ''' reference is appended to sintesi. A type or operator not handled falls through every Select,
    ''' and the function then returns the Boolean default False, as it does on an exception.
    ''' </summary>
    Private Function Cond_ValoreMemorizzatoSV(ByRef mercatoBT As clsBTMercato, miostored As clBT_StoredValue, ByRef par As clPC_StoredVaue, ByRef sintesi As String) As Boolean
        Try

            Dim mystring As String
            Select Case par.tipovalore
                Case STRTG_TipoStoredValue.tipo_integer
                    sintesi &= ": " & miostored.valoreint.ToString & " " & GetEnumDescription(par.operatore) & " " & par.valorerifint.ToString & vbCrLf
                    Select Case par.operatore
                        Case STRTG_tipoOperatoreConfronto.Minore
                            Return miostored.valoreint < par.valorerifint
                        Case STRTG_tipoOperatoreConfronto.MinoreUguale
                            Return miostored.valoreint <= par.valorerifint
                        Case STRTG_tipoOperatoreConfronto.Uguale
                            Return miostored.valoreint = par.valorerifint
                        Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                            Return miostored.valoreint >= par.valorerifint
                        Case STRTG_tipoOperatoreConfronto.Maggiore
                            Return miostored.valoreint > par.valorerifint
                        Case STRTG_tipoOperatoreConfronto.Diverso
                            Return miostored.valoreint <> par.valorerifint
                    End Select
                Case STRTG_TipoStoredValue.tipo_decimal
                    sintesi &= ": " & miostored.valoredec.ToString & " " & GetEnumDescription(par.operatore) & " " & par.valorerifdec.ToString & vbCrLf
                    Select Case par.operatore
                        Case STRTG_tipoOperatoreConfronto.Minore
                            Return miostored.valoredec < par.valorerifdec
                        Case STRTG_tipoOperatoreConfronto.MinoreUguale
                            Return miostored.valoredec <= par.valorerifdec
                        Case STRTG_tipoOperatoreConfronto.Uguale
                            Return miostored.valoredec = par.valorerifdec
                        Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                            Return miostored.valoredec >= par.valorerifdec
                        Case STRTG_tipoOperatoreConfronto.Maggiore
                            Return miostored.valoredec > par.valorerifdec
                        Case STRTG_tipoOperatoreConfronto.Diverso
                            Return miostored.valoredec <> par.valorerifdec
                    End Select
                Case STRTG_TipoStoredValue.tipo_string
                    ' With a market given, the stored text first goes through FillVariabiliEmail
                    ' with m_mercato and this executor, so the expanded text, not the raw one, is
                    ' both shown and compared; without one the raw text is used.
                    If mercatoBT IsNot Nothing Then
                        mystring = mercatoBT.FillVariabiliEmail(miostored.valorestr, m_mercato, Me)
                    Else
                        mystring = miostored.valorestr
                    End If
                    sintesi &= ": " & mystring & " " & GetEnumDescriptionLoc(par.operatoretesto) & " " & par.valoreriftxt & vbCrLf
                    ' Uguale uses the VB string = operator, which follows the file's Option
                    ' Compare setting; Contains is an ordinal, case-sensitive search, while
                    ' StartsWith without a comparison argument follows the current culture.
                    Select Case par.operatoretesto
                        Case STRTG_tipoOperatoreConfrontoTesto.Uguale
                            Return mystring = par.valoreriftxt
                        Case STRTG_tipoOperatoreConfrontoTesto.Contiene
                            Return mystring.Contains(par.valoreriftxt)
                        Case STRTG_tipoOperatoreConfrontoTesto.IniziaPer
                            Return mystring.StartsWith(par.valoreriftxt)
                    End Select
                Case STRTG_TipoStoredValue.tipo_odd
                    sintesi &= ": " & miostored.valoreodd.ToString & " " & GetEnumDescription(par.operatore) & " " & par.valorerifodd.ToString & vbCrLf
                    Select Case par.operatore
                        Case STRTG_tipoOperatoreConfronto.Minore
                            Return miostored.valoreodd < par.valorerifodd
                        Case STRTG_tipoOperatoreConfronto.MinoreUguale
                            Return miostored.valoreodd <= par.valorerifodd
                        Case STRTG_tipoOperatoreConfronto.Uguale
                            Return miostored.valoreodd = par.valorerifodd
                        Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                            Return miostored.valoreodd >= par.valorerifodd
                        Case STRTG_tipoOperatoreConfronto.Maggiore
                            Return miostored.valoreodd > par.valorerifodd
                        Case STRTG_tipoOperatoreConfronto.Diverso
                            Return miostored.valoreodd <> par.valorerifodd
                    End Select
                Case STRTG_TipoStoredValue.tipo_datetime
                    Dim datatoconfronto As Date
                    ' tiporifdata 0 takes the fixed reference date from par; any other value uses
                    ' the local time at the moment of evaluation.
                    If par.tiporifdata = 0 Then
                        datatoconfronto = par.valorerifdatetime
                    Else
                        datatoconfronto = Now
                    End If

                    ' Only the Hours, Minutes and Seconds components of deltat are applied, so
                    ' whole days and milliseconds are ignored: a delta of 1 day 02:30:00 moves the
                    ' reference by 2h30m. Any non-zero piuomenodata subtracts, e.g. Now 10:00:00
                    ' with deltat 00:15:00 gives 09:45:00, and a stored 09:30:00 with Minore is
                    ' True.
                    If par.piuomenodata = 0 Then
                        datatoconfronto = datatoconfronto.AddMinutes(par.deltat.Minutes)
                        datatoconfronto = datatoconfronto.AddHours(par.deltat.Hours)
                        datatoconfronto = datatoconfronto.AddSeconds(par.deltat.Seconds)
                    Else
                        datatoconfronto = datatoconfronto.AddMinutes(-par.deltat.Minutes)
                        datatoconfronto = datatoconfronto.AddHours(-par.deltat.Hours)
                        datatoconfronto = datatoconfronto.AddSeconds(-par.deltat.Seconds)
                    End If

                    ' The "G" format prints the current culture's short date with long time.
                    sintesi &= ": " & miostored.valoredatetime.ToString("G") & " " & GetEnumDescription(par.operatore) & " " & datatoconfronto.ToString("G").ToString & vbCrLf
                    Select Case par.operatore
                        Case STRTG_tipoOperatoreConfronto.Minore
                            Return miostored.valoredatetime < datatoconfronto
                        Case STRTG_tipoOperatoreConfronto.MinoreUguale
                            Return miostored.valoredatetime <= datatoconfronto
                        Case STRTG_tipoOperatoreConfronto.Uguale
                            ' Uguale needs an exact match down to the tick, so seconds alone are
                            ' not enough.
                            Return miostored.valoredatetime = datatoconfronto
                        Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                            Return miostored.valoredatetime >= datatoconfronto
                        Case STRTG_tipoOperatoreConfronto.Maggiore
                            Return miostored.valoredatetime > datatoconfronto
                        Case STRTG_tipoOperatoreConfronto.Diverso
                            Return miostored.valoredatetime <> datatoconfronto
                    End Select
            End Select

        Catch ex As Exception

            ' An exception returns False without adding an error to sintesi, leaving only what was
            ' appended before it.
            Return False
        End Try
    End Function


#End Region
End Class
