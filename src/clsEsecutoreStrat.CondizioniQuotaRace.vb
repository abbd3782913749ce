' Evaluates strategy conditions that compare a runner's price, the ladder distance of the user's
' own unmatched orders, the race status, the race timer, or an impossible-result check against a
' configured reference. Each function receives the condition, sets the ByRef summary text shown to
' the user, sets the ByRef stop flag when the rule must halt, and returns whether the condition
' holds. Price and own-order checks resolve the target market (own or another by ID) and the
' selection list via GetSelIDSbyPAR before looping over runners. In "any selection" mode they
' reset a named dictionary of selection IDs, add each matching runner to it, and raise
' VariatoIDSEL_STRAT once the loop ends.
Partial Public Class clsEsecutoreStrat

#Region "Variabili e Proprietà private"

#End Region

#Region "Eventi"

#End Region

#Region "Verifica Condizione"

    ''' <summary>
    ''' Compares a price of one or more runners with a reference value. The reference is a fixed
    ''' number, a named predefined value, or a formula. In specific-selection mode the result comes
    ''' from the first listed runner that has a positive price. In "any" mode it is True when at
    ''' least one runner matches. Each matching runner's index is recorded in the strategy
    ''' dictionary. A missing other market, or a failed automatic selection lookup, sets
    ''' stopparegola. A failed manual selection only returns False and leaves the flag as the caller
    ''' passed it.
    ''' </summary>
    Private Function Condizione_ValQuotaSel(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean

        Try

            Dim cav As modStrategie.clPC_RiferimentoValore = co.ParametriCond
            Dim btmercato As clsBTMercato = Nothing

            ' With AltroMercato the condition reads a different market found by
            ' EXEC_AltroMercatoId, so every later read uses btmercato rather than m_mercato.
            If co.AltroMercato Then
                btmercato = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If btmercato Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                btmercato = m_mercato
            End If
            ' The flag is handed to getQuotaRiga so that traded-range rows are turned into prices
            ' with the ladder that matches this market's maximum row.
            Dim ladderClassica As Boolean = btmercato.RigaLadderMax = 349
            If btmercato.btMarketbook Is Nothing Then
                sintesi = My.Resources.RisorseBT.Dati_mkt_nd
                Return False
            End If


            'recupero l'id della selezione corrente.
            Dim IDselezione As New List(Of Integer)

            ' "Any" mode skips ID resolution because the loop below then visits every runner.
            If cav.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then

                If Not GetSelIDSbyPAR(IDselezione, btmercato, cav) Then
                    If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                        ' SelezioneManuale is shown plus one, so a stored 0 appears to the user as
                        ' "Sel. 1".
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (cav.SelezioneManuale + 1).ToString & ")"
                        Return False
                    Else
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                        stopparegola = True
                        Return False
                    End If
                End If

            End If

            Dim quotavalref As Decimal

            ' RiferimentoInt chooses the reference source: 0 uses RiferimentoDec, 1 looks up a
            ' predefined value by name, and 2 evaluates a formula. Any other value leaves
            ' quotavalref at 0.
            If cav.RiferimentoInt = 0 Then
                quotavalref = cav.RiferimentoDec
            ElseIf cav.RiferimentoInt = 1 Then
                Dim valoX As modStrategie.clValorePredefinito = m_strategiaMercato.ValoriPredefiniti.Find(Function(o) o.nome = cav.RiferimentoFormula)
                If valoX IsNot Nothing Then
                    quotavalref = valoX.valoredec
                Else
                    sintesi = My.Resources.RisorseBT.VP_Non_Trovato_STRTG
                    Return False
                End If
            ElseIf cav.RiferimentoInt = 2 Then
                ' Market variables are substituted into the formula text before evaluation, and
                ' the result is rounded to two decimals, so 1.987 becomes 1.99.
                quotavalref = Math.Round(DecimalDaFormula(ValutaEspressione(btmercato.SostituisciVariabiliEspressione(cav.RiferimentoFormula, Me))), 2)
            End If

            ' This is the summary for "any" mode before the loop. A matching runner overwrites it
            ' with its own line.
            If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then sintesi = My.Resources.RisorseBT.Qualsiasi & " | " & GetEnumDescriptionLoc(cav.TipoQuota) & " " & GetEnumDescription(cav.operatore) & " " & quotavalref.ToString

            ' The dictionary is cleared first, so after this call it holds only the runners that
            ' match now.
            If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then Me.m_strategiaMercato.ResetDicIDSel(cav.NomeVMIdSel)
            Dim cond_soddisfatta_unasel As Boolean
            ' Runner indices are 1-based here, and IDselezione is compared directly against k.
            For k = 1 To btmercato.numero_runners
                If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Or IDselezione.Contains(k) Then

                    Dim quotaSelezione As Decimal

                    ' NonDefinito falls back to the side setting, and the other cases name the
                    ' price source outright. The max, min and most-traded cases read ladder rows
                    ' and convert them to prices.
                    Select Case cav.TipoQuota
                        Case modStrategie.STRTG_tipoQuotaValoreBook.NonDefinito
                            If cav.lato = modStrategie.STRTG_tipoLato.Punta Then
                                quotaSelezione = btmercato.getBestAvToBack(k, cav.escludimiescommesse)
                            ElseIf cav.lato = modStrategie.STRTG_tipoLato.Banca Then
                                quotaSelezione = btmercato.getBestAvToLay(k, cav.escludimiescommesse)
                            End If
                        Case modStrategie.STRTG_tipoQuotaValoreBook.MigliorePunta
                            quotaSelezione = btmercato.getBestAvToBack(k, cav.escludimiescommesse)
                        Case modStrategie.STRTG_tipoQuotaValoreBook.MiglioreBanca
                            quotaSelezione = btmercato.getBestAvToLay(k, cav.escludimiescommesse)
                        Case modStrategie.STRTG_tipoQuotaValoreBook.UQS
                            quotaSelezione = btmercato.BTRunner(k).LastPricePrec
                        Case modStrategie.STRTG_tipoQuotaValoreBook.QuotaMaxScambiata
                            quotaSelezione = getQuotaRiga(btmercato.BTRunner(k).RIGAMAX, ladderClassica)
                        Case modStrategie.STRTG_tipoQuotaValoreBook.QuotaMinScambiata
                            quotaSelezione = getQuotaRiga(btmercato.BTRunner(k).RIGAMIN, ladderClassica)
                        Case modStrategie.STRTG_tipoQuotaValoreBook.QuotaPiuScambiata
                            quotaSelezione = getQuotaRiga(btmercato.BTRunner(k).RIGAVOLMAX, ladderClassica)
                        Case modStrategie.STRTG_tipoQuotaValoreBook.QuotaMediaScPunta
                            quotaSelezione = btmercato.GetPrezzoDiCaricoPunta(k)
                        Case modStrategie.STRTG_tipoQuotaValoreBook.QuotaMediaScBanca
                            quotaSelezione = btmercato.GetPrezzoDiCaricoBanca(k)
                    End Select

                    ' A price of zero means no price is available, and such runners are skipped.
                    ' In specific mode the loop then moves on to the next listed runner instead of
                    ' returning.
                    If quotaSelezione > 0 Then

                        Dim CondSodddisfatta As Boolean

                        Select Case cav.operatore
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                                CondSodddisfatta = quotaSelezione < quotavalref
                            Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                                CondSodddisfatta = quotaSelezione <= quotavalref
                            ' This is exact decimal equality. A best back of 2.02 against a
                            ' reference of 2.00 fails Uguale but passes Diverso.
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                                CondSodddisfatta = quotaSelezione = quotavalref
                            Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                                CondSodddisfatta = quotaSelezione >= quotavalref
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                                CondSodddisfatta = quotaSelezione > quotavalref
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                                CondSodddisfatta = quotaSelezione <> quotavalref
                        End Select

                        ' Specific mode returns on the first listed runner with a price, so any
                        ' later IDs in IDselezione are never tested.
                        If cav.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then

                            sintesi = btmercato.BTRunner(k).selectionNameWH & " | " & My.Resources.RisorseBT.Quota & " " & quotaSelezione.ToString & " " & GetEnumDescription(cav.operatore) & " " & quotavalref.ToString
                            Return CondSodddisfatta

                        Else

                            If CondSodddisfatta Then

                                sintesi = btmercato.BTRunner(k).selectionNameWH & " | " & My.Resources.RisorseBT.Quota & " " & quotaSelezione.ToString & " " & GetEnumDescription(cav.operatore) & " " & quotavalref.ToString

                                ' The index is stored only when a dictionary name is configured.
                                ' Blank or space-only names skip storage.
                                If cav.NomeVMIdSel.Trim.Length > 0 Then _
                                        Me.m_strategiaMercato.AddIDSelToDic(cav.NomeVMIdSel, k)

                                sintesi = btmercato.BTRunner(k).selectionNameWH & " | " & My.Resources.RisorseBT.Quota & " " & quotaSelezione.ToString & " " & GetEnumDescription(cav.operatore) & " " & quotavalref.ToString & vbCrLf

                                ' This flag stays True once set, which turns the "any" result into
                                ' "at least one runner matched".
                                cond_soddisfatta_unasel = True

                            End If
                        End If
                    End If

                End If
            Next

            ' The event fires after every "any" evaluation, even when nothing matched, so
            ' listeners also see a dictionary that was just emptied.
            If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM _
                Then RaiseEvent VariatoIDSEL_STRAT(Me)

            Return cond_soddisfatta_unasel

        Catch ex As Exception

            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

            ' Any exception halts the rule, and the exception message becomes the summary.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Measures how many ladder rows the user's best executable order sits beyond the opposite best
    ''' available price, and compares that distance with RiferimentoInt. Market and selection
    ''' resolution follow the price condition. Here a failed manual selection explicitly clears
    ''' stopparegola. A selection without executable orders on the chosen side counts as not
    ''' satisfied.
    ''' </summary>
    Private Function Condizione_PosizioneMieSc(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean

        Try

            Dim cav As modStrategie.clPC_RiferimentoValore = co.ParametriCond

            Dim btmercato As clsBTMercato = Nothing
            If co.AltroMercato Then
                btmercato = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If btmercato Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                btmercato = m_mercato
            End If
            ' This flag chooses which ladder getRigaQuota uses to map an order price to a row.
            Dim ladderClassica As Boolean = btmercato.RigaLadderMax = 349
            If btmercato.btMarketbook Is Nothing Then
                sintesi = My.Resources.RisorseBT.Dati_mkt_nd
                Return False
            End If


            'recupero l'id della selezione corrente.
            Dim IDselezione As New List(Of Integer)
            If cav.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                If Not GetSelIDSbyPAR(IDselezione, btmercato, cav) Then
                    If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (cav.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    Else
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                        stopparegola = True
                        Return False
                    End If
                End If
            End If

            If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then Me.m_strategiaMercato.ResetDicIDSel(cav.NomeVMIdSel)
            Dim ris As Boolean = False

            ' The market name prefixes every summary line appended below.
            sintesi = btmercato.btMarketcatalogue.marketName & " | "

            Dim numsel As Integer
            Dim RigaLaddervsMie As Integer

            For k = 1 To btmercato.numero_runners

                ' The selection number is derived from the runner's 0-based catalogue position
                ' plus one, and that number is what IDselezione is matched against.
                numsel = btmercato.BTRunner(k).idB0SuMarketCat + 1
                If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Or IDselezione.Contains(numsel) Then
                    Dim miescommessesel As Integer = 0
                    Dim RigaPIU As Integer
                    Dim RigaLadderSel As Integer
                    If cav.lato = modStrategie.STRTG_tipoLato.Punta Then

                        ' Back orders are measured against the best lay row, and the distance is
                        ' the highest back order row minus that row.
                        RigaLadderSel = btmercato.getBestRowAvToLay(numsel, True)
                        ' -1 is below any real row, so the first order found always replaces it.
                        RigaPIU = -1

                        Dim lo As List(Of BookOrder)
                        ' In simulation mode the runner's simulated orders are read; otherwise the
                        ' live orders come from the market book runner at idB0SuMarketBook.
                        If ModoSIMULAZIONE Then
                            lo = btmercato.BTRunner(k).OrdiniSIMULAZIONE
                        Else
                            lo = btmercato.btMarketbook.runners(btmercato.BTRunner(k).idB0SuMarketBook).orders
                        End If

                        If lo IsNot Nothing Then
                            ' Only executable BACK orders are counted, and each one is counted so
                            ' the empty case can be detected below.
                            For Each ment In lo.FindAll(Function(o) (o.status = ModApiBetfair.OrderStatus.EXECUTABLE AndAlso o.side = ModApiBetfair.Side.BACK))
                                miescommessesel += 1
                                Dim riga As Long = getRigaQuota(ment.price, ladderClassica)
                                If riga > RigaPIU Then RigaPIU = riga
                            Next
                        End If

                        ' For example, a best lay at row 120 and the highest back order at row 123
                        ' give 3.
                        RigaLaddervsMie = RigaPIU - RigaLadderSel
                    ElseIf cav.lato = modStrategie.STRTG_tipoLato.Banca Then

                        RigaLadderSel = btmercato.getBestRowAvToBack(numsel, True)
                        ' Starting one past RigaLadderMax guarantees that any real order row is
                        ' lower, so the minimum is found.
                        RigaPIU = btmercato.RigaLadderMax + 1

                        Dim lo As List(Of BookOrder)
                        If ModoSIMULAZIONE Then
                            lo = btmercato.BTRunner(k).OrdiniSIMULAZIONE
                        Else
                            lo = btmercato.btMarketbook.runners(btmercato.BTRunner(k).idB0SuMarketBook).orders
                        End If

                        If lo IsNot Nothing Then
                            For Each ment In lo.FindAll(Function(o) (o.status = ModApiBetfair.OrderStatus.EXECUTABLE AndAlso o.side = ModApiBetfair.Side.LAY))
                                Dim riga As Long = getRigaQuota(ment.price, ladderClassica)
                                If riga < RigaPIU Then RigaPIU = riga
                                miescommessesel += 1
                            Next
                        End If

                        ' The sign is reversed so a positive value means the lowest lay order sits
                        ' above the best back row. A best back at row 118 and the lowest lay at
                        ' row 115 give 0 - 115 + 118 = 3.
                        RigaLaddervsMie = 0 - RigaPIU + RigaLadderSel
                    End If

                    ' RiferimentoInt is a row distance here. A distance of 3 with MaggioreUguale
                    ' and reference 2 is satisfied.
                    If miescommessesel > 0 Then
                        Select Case cav.operatore
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                                ris = RigaLaddervsMie < cav.RiferimentoInt
                            Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                                ris = RigaLaddervsMie <= cav.RiferimentoInt
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                                ris = RigaLaddervsMie = cav.RiferimentoInt
                            Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                                ris = RigaLaddervsMie >= cav.RiferimentoInt
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                                ris = RigaLaddervsMie > cav.RiferimentoInt
                            Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                                ris = RigaLaddervsMie <> cav.RiferimentoInt
                        End Select
                    Else
                        ' With no orders the distance is meaningless, so the result is False and a
                        ' "no bets" note is appended.
                        ris = False
                        sintesi = sintesi & " | " & My.Resources.RisorseBT.Nessuna_mia_scommessa
                    End If

                    ' Specific mode returns on the first listed selection it reaches, whether or
                    ' not it had orders.
                    If cav.sceltaSelezione <> modStrategie.STRTG_tipoSelezione.Qualsiasi_VM Then
                        sintesi = sintesi & btmercato.BTRunner(numsel).selectionNameWH & " | " & RigaLaddervsMie.ToString & " " & GetEnumDescription(cav.operatore) & " " & cav.RiferimentoInt.ToString
                        Return ris
                    Else
                        If ris Then
                            sintesi = sintesi & btmercato.BTRunner(numsel).selectionNameWH & " | " & RigaLaddervsMie.ToString & " " & GetEnumDescription(cav.operatore) & " " & cav.RiferimentoInt.ToString & vbCrLf
                            'se è qualsiasi memorizza id sel nel dictionary
                            If cav.NomeVMIdSel.Trim.Length > 0 Then _
            Me.m_strategiaMercato.AddIDSelToDic(cav.NomeVMIdSel, numsel)

                            ' Assigning the function name records success while the loop
                            ' continues, so every matching runner can still be added to the
                            ' dictionary.
                            Condizione_PosizioneMieSc = True
                        End If
                    End If

                End If

            Next

            If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.Qualsiasi_VM _
                Then RaiseEvent VariatoIDSEL_STRAT(Me)

            ' This stays False unless some runner matched in "any" mode.
            Return Condizione_PosizioneMieSc

        Catch ex As Exception

            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks whether the current race status equals the configured one. It always reads m_mercato,
    ''' regardless of co.AltroMercato. When the status is DATA_UNAVAILABLE it appends a "not
    ''' available" note to the summary instead of replacing it, and returns False.
    ''' </summary>
    Private Function Condizione_RaceStatus(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean

        Try
            Dim cav As modStrategie.clPC_RaceStatus = co.ParametriCond

            If m_mercato.MKT_RaceStatus = modApiBetfairRace.RaceStatus.DATA_UNAVAILABLE _
                    Then sintesi &= My.Resources.RisorseBT.Non_Disp_Abbr : Return False

            ' The result is plain equality between the configured status and the market's current
            ' status.
            Condizione_RaceStatus = (cav.marketracestatus = m_mercato.MKT_RaceStatus)

        Catch ex As Exception

            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compares a race timing value with ValoreRif. The value is elapsed seconds, remaining
    ''' seconds, or percent completed or remaining, all taken from m_mercato. A total race time of
    ''' zero is treated as no timing data: a note is appended and the function returns False.
    ''' </summary>
    Private Function Condizione_RaceTimer(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean


        Try
            Dim cav As modStrategie.clPC_RaceTimer = co.ParametriCond
            If m_mercato.RACE_TotSecs = 0 Then
                sintesi &= My.Resources.RisorseBT.Non_Disp_Abbr
                Return False
            End If

            Dim valcalc As Decimal
            ' If tipo matches none of the four constants, valcalc stays 0 and is still compared.
            If cav.tipo = clsBTMercato.TYPE_RACE_TEMPOTRASCORSO Then
                valcalc = m_mercato.RACE_timeelapsed.TotalSeconds
            ElseIf cav.tipo = clsBTMercato.TYPE_RACE_TEMPORIMANENTE Then
                valcalc = m_mercato.RACE_timeleft.TotalSeconds
            ElseIf cav.tipo = clsBTMercato.TYPE_RACE_PERCAVV Then
                ' RACE_percent is a fraction. With 0.4, the completed type gives 40 and the
                ' remaining type gives (1 - 0.4) * 100 = 60.
                valcalc = m_mercato.RACE_percent * 100
            ElseIf cav.tipo = clsBTMercato.TYPE_RACE_PERCRIM Then
                valcalc = (1 - m_mercato.RACE_percent) * 100
            End If

            ' An operator outside these cases falls through to the function's default return
            ' value, which is False.
            Select Case cav.operatore
                Case modStrategie.STRTG_tipoOperatoreConfronto.Minore
                    Return valcalc < cav.ValoreRif
                Case modStrategie.STRTG_tipoOperatoreConfronto.MinoreUguale
                    Return valcalc <= cav.ValoreRif
                Case modStrategie.STRTG_tipoOperatoreConfronto.Uguale
                    Return valcalc = cav.ValoreRif
                Case modStrategie.STRTG_tipoOperatoreConfronto.MaggioreUguale
                    Return valcalc >= cav.ValoreRif
                Case modStrategie.STRTG_tipoOperatoreConfronto.Maggiore
                    Return valcalc > cav.ValoreRif
                Case modStrategie.STRTG_tipoOperatoreConfronto.Diverso
                    Return valcalc <> cav.ValoreRif
            End Select

        Catch ex As Exception

            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks whether the first resolved selection's result is already impossible, using event
    ''' results that are looked up per sport. For sport ID "1" it uses the event results together
    ''' with the availability flags, and for "2" it uses tennis results. When results are missing it
    ''' returns False, and it halts the rule only if RISArrestaSeND is set. Other sport IDs skip
    ''' both checks and end with False.
    ''' </summary>
    Private Function Condizione_RisultatoImp(ByRef co As modStrategie.clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, ByVal nomeregola As String) As Boolean

        Try

            Dim IDselezione As New List(Of Integer)
            Dim risbt As cls_BTRis = Nothing
            Dim resTB As BFTennisResult = Nothing
            Dim cav As modStrategie.clPC_RiferimentoValore = co.ParametriCond

            If m_mercato.idSport = "1" Then
                risbt = getRisBTEvento(m_mercato.idEvento)
                ' Results count as missing when neither source flag is set or when no result
                ' exists for this event.
                If (Not (BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili) Or risbt Is Nothing) Then
                    ' RISArrestaSeND decides whether missing results halt the rule or only make
                    ' this evaluation fail.
                    If co.RISArrestaSeND Then
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                        stopparegola = True
                    End If
                    Return False
                End If
            ElseIf m_mercato.idSport = "2" Then
                resTB = getTBResultsByEventID(m_mercato.idEvento)
                If resTB Is Nothing Then
                    If co.RISArrestaSeND Then
                        addLogStrategia(My.Resources.RisorseBT.MSGERR_RisultatiNonDisponibili.Replace("%1", co.nome), nomeregola)
                        stopparegola = True
                    End If
                    Return False
                End If
            End If

            Dim btmercato As clsBTMercato = Nothing
            If co.AltroMercato Then
                btmercato = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If btmercato Is Nothing Then
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                btmercato = m_mercato
            End If

            ' The selection is resolved even in "any" mode, and only IDselezione(0) is used below.
            If Not GetSelIDSbyPAR(IDselezione, btmercato, cav) Then
                If cav.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (cav.SelezioneManuale + 1).ToString & ")"
                    stopparegola = False
                    Return False
                Else
                    addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                    sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                    stopparegola = True
                    Return False
                End If
            End If

            If m_mercato.idSport = "1" Then

                ' The impossible-result option must be enabled and a results source must be
                ' available. Otherwise the condition is logged as unavailable and the rule is
                ' halted.
                If (modOpzioni.BTOptions.Risultati.RisultatiImpossibili And (BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili)) Then
                    ' The 1-based selection ID is reduced by one to index the catalogue runners
                    ' when passing the runner name and market type.
                    Return ERisultatoImpossibile(btmercato.idEvento, btmercato.btMarketcatalogue.runners(IDselezione(0) - 1).runnerName, btmercato.btMarketcatalogue.description.marketType, IDselezione(0))
                Else
                    addLogStrategia(String.Format(My.Resources.RisorseBT.Cond_RIS_ND, co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If

            ElseIf m_mercato.idSport = "2" Then
                ' The tennis check gets the result object, market type, first selection ID and
                ' runner count, and its answer is returned directly.
                Return ErisultatoTennisImpossibile(resTB, btmercato.btMarketcatalogue.description.marketType, IDselezione(0), btmercato.numero_runners)
            End If


        Catch ex As Exception

            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

            ' As in the other conditions, an exception halts the rule and puts the exception
            ' message in the summary.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function

#End Region

End Class
