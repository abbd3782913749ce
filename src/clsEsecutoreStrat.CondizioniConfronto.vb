' Evaluates four kinds of strategy-rule condition on a market (spread between ladder rows, current
' or historical quote comparison, two-selection quote comparison and matched-volume comparison),
' plus a helper that shifts a quote by ticks, an amount or a percentage. Each Condizione_ function
' casts co.ParametriCond to its parameter class, picks the market (another one by id when
' co.AltroMercato is set, else m_mercato), resolves the selections through GetSelIDSbyPAR or
' GetSelIDSbyPARCONFR, reads the values and applies par.operatore. Results go back through the
' ByRef arguments: sintesi gets the readable outcome and stopparegola is set when the rule must be
' halted. Only the spread check in any-selection mode touches shared state: it rewrites
' m_strategiaMercato's selection-id list and raises VariatoIDSEL_STRAT.
Imports SyriRen.modStrategie

Partial Public Class clsEsecutoreStrat

    ''' <summary>
    ''' Controlla se la condizione per lo spread della selezione del mercato è verificata.
    ''' </summary>
    ''' <param name="co">Condizione da controllare</param>
    ''' <param name="stopparegola">Segnala se la regola deve essere bloccata per via di un errore grave</param>
    ''' <param name="sintesi">Sintesi della condizione verificata</param>
    ''' <param name="nomeregola">Nome della regola</param>
    ''' <returns>Vero se la condizione è verificata</returns>
    Private Function Condizione_Spread(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Dim ris As Boolean
        Try
            ' CType throws InvalidCastException if ParametriCond is not a clPC_RiferimentoValore;
            ' the Catch below turns that into a stopped rule with the exception text as sintesi.
            Dim par As clPC_RiferimentoValore = CType(co.ParametriCond, clPC_RiferimentoValore)

            Dim SelIDS As List(Of Integer)
            Dim mercato As clsBTMercato = Nothing

            ' An unresolvable other-market id is a hard error: it is logged and stops the rule,
            ' whereas a missing current market would surface later as an exception in the Catch.
            If co.AltroMercato Then
                mercato = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercato Is Nothing Then
                    Me.addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercato = m_mercato
            End If

            ' SelIDS is filled only when a specific selection mode is used; in Qualsiasi_VM mode
            ' it stays empty and the loop below tests every runner instead.
            SelIDS = New List(Of Integer)
            If par.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                If Not GetSelIDSbyPAR(SelIDS, mercato, par) Then
                    ' A manual choice that cannot be resolved is reported in sintesi but leaves
                    ' the rule running (stopparegola False); the selection number is shown
                    ' 1-based, so SelezioneManuale 0 appears as "Sel. 1".
                    If par.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    Else
                        ' Any other unresolved selection mode is logged, copied into sintesi and
                        ' stops the rule.
                        Me.addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                        sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                        stopparegola = True
                        Return False
                    End If
                End If
            End If
            ' The named selection-id list is cleared before the scan so that, after the loop, it
            ' holds only runners matching in this evaluation.
            If par.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                m_strategiaMercato.ResetDicIDSel(par.NomeVMIdSel)
            End If

            Dim indice As Integer
            Dim spread As Integer
            Dim sceltaManualePiazzata As Boolean = False

            ' Runner indices here are 1-based, from 1 to numero_runners, and are the same values
            ' stored in SelIDS and in the id list.
            For i As Integer = 1 To mercato.numero_runners

                If (par.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM) Or SelIDS.Contains(i) Then

                    indice = CInt(mercato.getBestRowAvToLay(i, par.escludimiescommesse))
                    ' Spread is the number of ladder rows strictly between the best row available
                    ' to lay and the best row available to back: with lay row 10 and back row 13,
                    ' 13 - 10 - 1 = 2; adjacent rows give 0.
                    spread = CInt(mercato.getBestRowAvToBack(i, par.escludimiescommesse)) - indice - 1

                    ' RiferimentoInt is compared as an integer row count, so a condition like
                    ' "spread <= 1" holds when the two best prices are at most one row apart.
                    Select Case par.operatore
                        Case STRTG_tipoOperatoreConfronto.Minore
                            ris = (spread < par.RiferimentoInt)
                        Case STRTG_tipoOperatoreConfronto.MinoreUguale
                            ris = spread <= par.RiferimentoInt
                        Case STRTG_tipoOperatoreConfronto.Uguale
                            ris = spread = par.RiferimentoInt
                        Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                            ris = spread >= par.RiferimentoInt
                        Case STRTG_tipoOperatoreConfronto.Maggiore
                            ris = spread > par.RiferimentoInt
                        Case STRTG_tipoOperatoreConfronto.Diverso
                            ris = spread <> par.RiferimentoInt
                    End Select

                    ' In specific-selection mode only the first runner found in SelIDS, in
                    ' ascending index order, is evaluated; the method returns its result
                    ' immediately, so later selected runners are never checked and no event is
                    ' raised.
                    If par.sceltaSelezione <> STRTG_tipoSelezione.Qualsiasi_VM Then
                        sintesi &= mercato.BTRunner(i).selectionNameWH & " | Spread (" & spread.ToString & ") " & GetEnumDescription(par.operatore) & " " & par.RiferimentoInt.ToString
                        Return ris
                    Else
                        ' In any-selection mode every runner is checked; each match adds a line to
                        ' sintesi and, when a list name is configured, its index to the named
                        ' list.
                        If ris Then
                            sintesi &= mercato.BTRunner(i).selectionNameWH & " | Spread (" & spread.ToString & ") " & GetEnumDescription(par.operatore) & " " & par.RiferimentoInt.ToString & vbNewLine
                            ' A blank NomeVMIdSel means matches are only reported in sintesi and
                            ' not stored.
                            If par.NomeVMIdSel.Trim.Length > 0 Then
                                m_strategiaMercato.AddIDSelToDic(par.NomeVMIdSel, i)
                            End If
                            sceltaManualePiazzata = True
                        End If
                    End If

                End If

            Next

            ' The event fires after the whole scan even when nothing matched, so listeners also
            ' see a list that was just cleared.
            If par.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                RaiseEvent VariatoIDSEL_STRAT(Me)
            End If

            ' True when at least one runner matched in any-selection mode; also False when
            ' specific mode resolved selections but none of them lies in 1..numero_runners.
            Return sceltaManualePiazzata

        Catch ex As Exception
            ' Any runtime error, such as a failed cast or a bad index, stops the rule and replaces
            ' sintesi with the exception message.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Controlla se la condizione per il confronto delle quote attuali con quelle storiche è verificata.
    ''' </summary>
    ''' <param name="co">Condizione da controllare</param>
    ''' <param name="stopparegola">Segnala se la regola deve essere bloccata per via di un errore grave</param>
    ''' <param name="sintesi">Sintesi della condizione verificata</param>
    ''' <param name="nomeregola">Nome della regola</param>
    ''' <returns>Vero se la condizione è verificata</returns>
    Private Function Condizione_ConfrontoQuotestorico(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean

        Try

            ' Quote A and quote B can each be read either now or at a past instant, per the
            ' adesso1/adesso2 flags and the deltat1/deltat2 offsets.
            Dim par As clPC_ConfrontoQuoteStorico = CType(co.ParametriCond, clPC_ConfrontoQuoteStorico)

            Dim selid1 As Integer
            Dim selid2 As Integer
            Dim quota1 As Decimal
            Dim quota2 As Decimal
            Dim mercato As clsBTMercato = Nothing

            ' Same market resolution as the other conditions: an unknown other-market id is logged
            ' and stops the rule.
            If co.AltroMercato Then
                mercato = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercato Is Nothing Then
                    Me.addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercato = m_mercato
            End If

            'gestisco le selezioni da confrontare
            If Not GetSelIDSbyPARCONFR(selid1, selid2, mercato, par) Then
                ' If either side was a manual choice the failure only fills sintesi and leaves
                ' stopparegola untouched; otherwise it is logged and the rule stops.
                If (par.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale) Or (par.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale) Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE
                    Return False
                Else
                    Me.addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            End If

            'Calcolo prima quota
            If par.adesso1 Then
                ' Live quote: tipoquota1 0 reads the best price available to back,
                ' Migl_Quota_Banca the best available to lay, UQS the runner's LastPricePrec; any
                ' other value leaves quota1 at 0, which later yields Una_O_Piu_Quote_ND. False is
                ' passed for the exclude-own-bets flag.
                If par.tipoquota1 = 0 Then
                    quota1 = mercato.getBestAvToBack(selid1, False)
                ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.Migl_Quota_Banca Then
                    quota1 = mercato.getBestAvToLay(selid1, False)
                ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.UQS Then
                    quota1 = mercato.BTRunner(selid1).LastPricePrec
                End If
            Else
                ' The target instant is now minus deltat1, as an OLE Automation date (a Double of
                ' days), so it compares directly with the datix timestamps.
                Dim ora As Double = (Now - par.deltat1).ToOADate
                ' History arrays are 0-based while selection ids start at 1, hence selid1 - 1; the
                ' scan takes the first sample whose time is at or after the target, so with
                ' deltat1 of 30 seconds it picks the earliest sample not older than 30 seconds.
                For i As Integer = 0 To mercato.HistoryRunnerData(selid1 - 1).numerovalori - 1
                    If mercato.HistoryRunnerData(selid1 - 1).datix(i) >= ora Then
                        If par.tipoquota1 = 0 Then
                            ' A NaN in the stored series is turned into 0 so it fails the later
                            ' positivity test instead of being converted to Decimal, which would
                            ' throw.
                            If Double.IsNaN(mercato.HistoryRunnerData(selid1 - 1).batb(i)) Then
                                quota1 = 0
                            Else
                                quota1 = mercato.HistoryRunnerData(selid1 - 1).batb(i)
                            End If

                        ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.Migl_Quota_Banca Then
                            If Double.IsNaN(mercato.HistoryRunnerData(selid1 - 1).batl(i)) Then
                                quota1 = 0
                            Else
                                quota1 = mercato.HistoryRunnerData(selid1 - 1).batl(i)
                            End If
                        ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.UQS Then
                            If Double.IsNaN(mercato.HistoryRunnerData(selid1 - 1).lastprices(i)) Then
                                quota1 = 0
                            Else
                                quota1 = mercato.HistoryRunnerData(selid1 - 1).lastprices(i)
                            End If
                        End If
                        ' Stops at the first qualifying sample; if no sample is recent enough,
                        ' quota1 stays 0.
                        Exit For
                    End If
                Next
            End If

            ' Quote B is only read and shifted when quote A is available, so a missing A skips
            ' straight to the "not available" result.
            If quota1 > 0 Then
                If par.adesso2 Then
                    If par.tipoquota2 = 0 Then
                        quota2 = mercato.getBestAvToBack(selid2, False)
                    ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.Migl_Quota_Banca Then
                        quota2 = mercato.getBestAvToLay(selid2, False)
                    ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.UQS Then
                        quota2 = mercato.BTRunner(selid2).LastPricePrec
                    End If
                Else
                    ' Same history lookup as for quote A, using deltat2 and the second selection's
                    ' series.
                    Dim ora As Double = (Now - par.deltat2).ToOADate
                    For i As Integer = 0 To mercato.HistoryRunnerData(selid2 - 1).numerovalori - 1
                        If mercato.HistoryRunnerData(selid2 - 1).datix(i) >= ora Then
                            If par.tipoquota2 = 0 Then
                                If Double.IsNaN(mercato.HistoryRunnerData(selid2 - 1).batb(i)) Then
                                    quota2 = 0
                                Else
                                    quota2 = mercato.HistoryRunnerData(selid2 - 1).batb(i)
                                End If
                            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.Migl_Quota_Banca Then
                                If Double.IsNaN(mercato.HistoryRunnerData(selid2 - 1).batl(i)) Then
                                    quota2 = 0
                                Else
                                    quota2 = mercato.HistoryRunnerData(selid2 - 1).batl(i)
                                End If
                            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.UQS Then
                                If Double.IsNaN(mercato.HistoryRunnerData(selid2 - 1).lastprices(i)) Then
                                    quota2 = 0
                                Else
                                    quota2 = mercato.HistoryRunnerData(selid2 - 1).lastprices(i)
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If
                ' The offset is applied only to quote B, after it is read; piuomeno 0 means shift
                ' upwards, any other value downwards.
                quota2 = shiftaQuota(quota2, par.piuomeno = 0, par.tipodelta, par.deltaticks, par.deltavol, CInt(mercato.RigaLadderMax))
            End If

            ' Both quotes must be positive; a zero from a missing sample, a NaN, an unknown quote
            ' type or a failed shift makes the condition false with Una_O_Piu_Quote_ND.
            If (quota1 > 0) And (quota2 > 0) Then
                ' sintesi is appended to, keeping whatever text the caller already holds, whereas
                ' failure paths overwrite it.
                sintesi &= My.Resources.RisorseBT.Quota & " A " & quota1.ToString & " " & GetEnumDescription(par.operatore) & My.Resources.RisorseBT.Quota & " B " & quota2.ToString
                Select Case par.operatore
                    Case STRTG_tipoOperatoreConfronto.Minore
                        Return quota1 < quota2

                    Case STRTG_tipoOperatoreConfronto.MinoreUguale
                        Return quota1 <= quota2

                    Case STRTG_tipoOperatoreConfronto.Uguale
                        Return quota1 = quota2

                    Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                        Return quota1 >= quota2

                    Case STRTG_tipoOperatoreConfronto.Maggiore
                        Return quota1 > quota2

                    Case STRTG_tipoOperatoreConfronto.Diverso
                        Return quota1 <> quota2
                    Case Else
                        Return False
                End Select
            Else
                ' This replaces sintesi entirely instead of appending.
                sintesi = My.Resources.RisorseBT.Una_O_Piu_Quote_ND
                Return False
            End If

        Catch ex As Exception
            ' Runtime errors, such as a selection id outside the history arrays, stop the rule and
            ' report the exception text.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Controlla se la condizione per il confronto delle quote delle selezioni corrente è verificata.
    ''' </summary>
    ''' <param name="co">Condizione da controllare</param>
    ''' <param name="stopparegola">Segnala se la regola deve essere bloccata per via di un errore grave</param>
    ''' <param name="sintesi">Sintesi della condizione verificata</param>
    ''' <param name="nomeregola">Nome della regola</param>
    ''' <returns>Vero se la condizione è verificata</returns>
    Private Function Condizione_ConfrontoQuote(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try

            ' clPC_ConfrontaSelezioni is shared with the volume comparison; here it supplies two
            ' quote types, the own-bets exclusion flag and the shift applied to quote B.
            Dim par As clPC_ConfrontaSelezioni = CType(co.ParametriCond, clPC_ConfrontaSelezioni)
            Dim selid1 As Integer
            Dim selid2 As Integer
            Dim quota1 As Decimal
            Dim quota2 As Decimal
            Dim mercato As clsBTMercato = Nothing

            If co.AltroMercato Then
                mercato = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercato Is Nothing Then
                    Me.addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercato = m_mercato
            End If

            ' The flag is true only when the market's highest ladder row equals 349; it is passed
            ' to the ladder helpers that convert rows or adjust quotes.
            Dim isladder350 As Boolean = mercato.RigaLadderMax = 349

            'gestisco le selezioni da confrontare
            If Not GetSelIDSbyPARCONFR(selid1, selid2, mercato, par) Then
                ' A failed manual choice only fills sintesi; any other failed resolution is
                ' logged, copied into sintesi and stops the rule.
                If (par.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale) Or (par.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale) Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE
                    Return False
                Else
                    Me.addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                    sintesi = My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome)
                    stopparegola = True
                    Return False
                End If
            End If

            'Calcolo prima quota
            If par.tipoquota1 = 0 Then
                ' Both quotes support more sources than the historical variant: best back and lay
                ' prices honouring EscludiMieScommesse, LastPricePrec, max and min traded price,
                ' the price of the row with the most volume, and the average back or lay load
                ' price. An unlisted type leaves the quote at 0.
                quota1 = mercato.getBestAvToBack(selid1, par.EscludiMieScommesse)
            ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.Migl_Quota_Banca Then
                quota1 = mercato.getBestAvToLay(selid1, par.EscludiMieScommesse)
            ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.UQS Then 'UQS
                quota1 = mercato.BTRunner(selid1).LastPricePrec
            ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.QMAXS Then 'della scommessa max
                quota1 = mercato.BTRunner(selid1).maxTradedPrice
            ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.QMINS Then 'della scommessa min
                quota1 = mercato.BTRunner(selid1).minTradedPrice
            ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.QPIUS Then 'della scommessa di maggior volume
                ' RIGAVOLMAX is a ladder row index, turned into a price by modLadder.getQuotaRiga
                ' using the ladder flag computed above.
                quota1 = modLadder.getQuotaRiga(mercato.BTRunner(selid1).RIGAVOLMAX, isladder350)
            ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.QMEDIASCPUNTA Then 'Prezzo di carico medio scommessa punta
                quota1 = mercato.GetPrezzoDiCaricoPunta(selid1)
            ElseIf par.tipoquota1 = STRTG_tipoQuotaConfronto.QMEDIASCBANCA Then 'Prezzo di carico medio scommessa banca
                quota1 = mercato.GetPrezzoDiCaricoBanca(selid1)
            End If

            'Calcolo seconda quota
            If par.tipoquota2 = 0 Then
                ' Quote B is chosen from the same sources, independently of quote A, and may come
                ' from a different selection.
                quota2 = mercato.getBestAvToBack(selid2, par.EscludiMieScommesse)
            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.Migl_Quota_Banca Then
                quota2 = mercato.getBestAvToLay(selid2, par.EscludiMieScommesse)
            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.UQS Then 'UQS
                quota2 = mercato.BTRunner(selid2).LastPricePrec
            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.QMAXS Then 'della scommessa max
                quota2 = mercato.BTRunner(selid2).maxTradedPrice
            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.QMINS Then 'della scommessa min
                quota2 = mercato.BTRunner(selid2).minTradedPrice
            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.QPIUS Then 'della scommessa di maggior volume
                quota2 = modLadder.getQuotaRiga(mercato.BTRunner(selid2).RIGAVOLMAX, isladder350)
            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.QMEDIASCPUNTA Then 'Prezzo di carico medio scommessa punta
                quota2 = mercato.GetPrezzoDiCaricoPunta(selid2)
            ElseIf par.tipoquota2 = STRTG_tipoQuotaConfronto.QMEDIASCBANCA Then 'Prezzo di carico medio scommessa banca
                quota2 = mercato.GetPrezzoDiCaricoBanca(selid2)
            End If

            ' Unlike the historical variant, the shift is always applied here, even when quote B
            ' is 0; a 0 then fails the positivity check below.
            quota2 = shiftaQuota(quota2, par.piuomeno = 0, par.tipodelta, par.deltaticks, par.deltavol, CInt(mercato.RigaLadderMax))

            ' The readable outcome is appended before the positivity check, so when a quote is
            ' missing this text is replaced by the not-available message.
            sintesi &= mercato.BTRunner(selid1).selectionNameWH & " " & quota1.ToString & " " & GetEnumDescription(par.operatore) & " " & mercato.BTRunner(selid2).selectionNameWH & " " & quota2.ToString

            ' Both quotes must be strictly positive before any operator is applied; an unlisted
            ' operator gives False.
            If (quota1 > 0) And (quota2 > 0) Then

                Select Case par.operatore
                    Case STRTG_tipoOperatoreConfronto.Minore
                        Return quota1 < quota2

                    Case STRTG_tipoOperatoreConfronto.MinoreUguale
                        Return quota1 <= quota2

                    Case STRTG_tipoOperatoreConfronto.Uguale
                        Return quota1 = quota2

                    Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                        Return quota1 >= quota2

                    Case STRTG_tipoOperatoreConfronto.Maggiore
                        Return quota1 > quota2

                    Case STRTG_tipoOperatoreConfronto.Diverso
                        Return quota1 <> quota2
                    Case Else
                        Return False
                End Select
            Else
                ' Overwrites the text appended above, so sintesi shows only the not-available
                ' message.
                sintesi = My.Resources.RisorseBT.Una_O_Piu_Quote_ND
                Return False
            End If


        Catch ex As Exception
            ' Errors, such as an index outside the runner list, stop the rule and report the
            ' exception text.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns quotain moved up (piu True) or down by the delta type chosen: whole ticks through
    ''' modLadder.getQuotaConOffset, or an absolute amount or percentage whose raw result goes
    ''' through modLadder.QuotaValidaPiuVicina. A tipodelta outside the four handled values reaches
    ''' the end without a Return and yields the Decimal default, 0, which callers treat as an
    ''' unavailable quote.
    ''' </summary>
    Private Function shiftaQuota(quotain As Decimal, piu As Boolean, tipodelta As STRTG_tipoDeltaQuota, deltaint As Integer, deltadec As Decimal, rigaLaddermax As Integer) As Decimal
        Try

            ' Only the non-tick branches use this flag; the tick branch passes the raw highest row
            ' index instead.
            Dim isladder350 As Boolean = rigaLaddermax = 349

            ' Tick shift: deltaint 2 with piu False passes -2 as the offset.
            If tipodelta = STRTG_tipoDeltaQuota.ticks Then
                If piu Then
                    Return modLadder.getQuotaConOffset(quotain, deltaint, rigaLaddermax)
                Else
                    Return modLadder.getQuotaConOffset(quotain, -deltaint, rigaLaddermax)
                End If
            ElseIf tipodelta = STRTG_tipoDeltaQuota.quota Then
                ' Absolute shift: quote 2.50 with deltadec 0.10 upwards gives 2.60 before
                ' adjustment.
                If piu Then
                    Return modLadder.QuotaValidaPiuVicina(quotain + deltadec, isladder350)
                Else
                    Return modLadder.QuotaValidaPiuVicina(quotain - deltadec, isladder350)
                End If
            ElseIf tipodelta = STRTG_tipoDeltaQuota.perc_quota Then
                ' Percentage of the quote: 3.00 with deltadec 10 upwards gives 3.00 + 0.10 × 3.00
                ' = 3.30 before adjustment.
                If piu Then
                    Return modLadder.QuotaValidaPiuVicina(quotain + (deltadec / 100) * quotain, isladder350)
                Else
                    Return modLadder.QuotaValidaPiuVicina(quotain - (deltadec / 100) * quotain, isladder350)
                End If
            ElseIf tipodelta = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                ' Percentage of the quote minus one: 3.00 with deltadec 10 upwards gives 3.00 +
                ' 0.10 × 2.00 = 3.20; downwards 2.80.
                If piu Then
                    Return modLadder.QuotaValidaPiuVicina(quotain + (deltadec / 100) * (quotain - 1), isladder350)
                Else
                    Return modLadder.QuotaValidaPiuVicina(quotain - (deltadec / 100) * (quotain - 1), isladder350)
                End If
            End If

        Catch ex As Exception
            ' Any error while shifting gives 0, so the calling condition reports the quote as not
            ' available instead of failing.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Controlla se la condizione per il confronto dei volumi delle selezioni è verificata.
    ''' </summary>
    ''' <param name="co">Condizione da controllare</param>
    ''' <param name="stopparegola">Segnala se la regola deve essere bloccata per via di un errore grave</param>
    ''' <param name="sintesi">Sintesi della condizione verificata</param>
    ''' <param name="nomeregola">Nome della regola</param>
    ''' <returns>Vero se la condizione è verificata</returns>
    Private Function Condizione_ConfrontoVolumi(ByRef co As clCondizione, ByRef stopparegola As Boolean, ByRef sintesi As String, nomeregola As String) As Boolean
        Try

            ' Only piuomeno, deltavol, operatore and the two selection choices of
            ' clPC_ConfrontaSelezioni are used here.
            Dim par As clPC_ConfrontaSelezioni = CType(co.ParametriCond, clPC_ConfrontaSelezioni)
            Dim selid1 As Integer
            Dim selid2 As Integer
            Dim mercato As clsBTMercato = Nothing

            If co.AltroMercato Then
                mercato = getBTMercatobyID(co.EXEC_AltroMercatoId)
                If mercato Is Nothing Then
                    Me.addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDMERCATO.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            Else
                mercato = m_mercato
            End If

            'verifico che mi sia stato passato il book
            If mercato.btMarketbook Is Nothing Then
                ' Without a market book the condition is simply false; the rule is not stopped.
                sintesi = My.Resources.RisorseBT.CONDIZIONE_ConfrontaVolumeSelezioni & ": " & My.Resources.RisorseBT.Book_non_disponibile
                Return False
            End If

            'gestisco le selezioni da confrontare
            If Not GetSelIDSbyPARCONFR(selid1, selid2, mercato, par) Then
                ' A failed manual choice only fills sintesi; any other failed resolution is logged
                ' and stops the rule, leaving sintesi unchanged.
                If (par.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale) Or (par.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale) Then
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE
                    Return False
                Else
                    Me.addLogStrategia(My.Resources.RisorseBT.MSGERR_INDIVIDSELEZ.Replace("%1", co.nome), nomeregola)
                    stopparegola = True
                    Return False
                End If
            End If

            'Calcolo dei volumi
            Dim vol1 As Decimal = CDec(mercato.btMarketbook.runners(mercato.BTRunner(selid1).idB0SuMarketBook).totalMatched)
            ' Volumes are read from the market book's runner list using each runner's
            ' idB0SuMarketBook position, not the selection id, then converted to Decimal.
            Dim vol2 As Decimal = CDec(mercato.btMarketbook.runners(mercato.BTRunner(selid2).idB0SuMarketBook).totalMatched)

            ' Only volume B is shifted: with vol2 1000 and deltavol 200, piuomeno 0 gives 1200 and
            ' any other value 800.
            If par.piuomeno = 0 Then 'piu
                vol2 = vol2 + par.deltavol
            Else
                vol2 = vol2 - par.deltavol
            End If

            ' Both volumes are shown in currency format with two decimals using BTNUMBERFORMAT,
            ' appended to any existing sintesi text.
            sintesi &= "Volume " & mercato.BTRunner(selid1).selectionNameWH & " " & vol1.ToString("C2", BTNUMBERFORMAT) & " " & GetEnumDescription(par.operatore) & " Volume " & mercato.BTRunner(selid2).selectionNameWH & " " & vol2.ToString("C2", BTNUMBERFORMAT)

            ' No positivity check applies here: zero or negative volumes, including a shifted vol2
            ' below zero, are compared as they are; an unlisted operator gives False.
            Select Case par.operatore
                Case STRTG_tipoOperatoreConfronto.Minore
                    Return vol1 < vol2

                Case STRTG_tipoOperatoreConfronto.MinoreUguale
                    Return vol1 <= vol2

                Case STRTG_tipoOperatoreConfronto.Uguale
                    Return vol1 = vol2

                Case STRTG_tipoOperatoreConfronto.MaggioreUguale
                    Return vol1 >= vol2

                Case STRTG_tipoOperatoreConfronto.Maggiore
                    Return vol1 > vol2

                Case STRTG_tipoOperatoreConfronto.Diverso
                    Return vol1 <> vol2

                Case Else
                    Return False
            End Select

        Catch ex As Exception
            ' Errors such as an out-of-range book index stop the rule and put the exception
            ' message in sintesi.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try
    End Function

End Class
