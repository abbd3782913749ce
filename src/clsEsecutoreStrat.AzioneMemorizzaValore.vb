' Computes one named value for a strategy action and writes it into a market's stored values, at
' strategy, application, market or selection scope. The market can be the strategy's own one or
' another market chosen on the action. Azione_MemorizzaValore first validates the name and, for
' per-selection values, the target selections. It then picks a source: a fixed setting, a formula,
' a market book or catalogue field, an account global, a rule counter, a live result, or a
' per-runner figure. Each value goes to CreaAggiornaStoredValue on the target market, while a
' readable summary builds up in sintesi and stopparegola tells the caller whether the rule must
' stop. Strategy-scoped writes also raise VariatoSV_STRAT.
Imports Betfair.ESASwagger.Model

Partial Public Class clsEsecutoreStrat

    ''' <summary>
    ''' Returns True when the action runs to the end and False when it exits early or throws. On the
    ''' success path sintesi is appended to, never reset, so the caller's text stays in front; on
    ''' the early exits and in the Catch it is overwritten. stopparegola is written only on failure
    ''' paths, so on success it keeps whatever the caller passed in. From az only ParametriAz,
    ''' AltroMercato and EXEC_AltroMercatoId are read, and re only supplies its execution counters.
    ''' </summary>
    Private Function Azione_MemorizzaValore(ByRef az As modStrategie.clAzione,
                                            ByRef re As modStrategie.clRegola,
                                            ByRef stopparegola As Boolean,
                                            ByRef sintesi As String) As Boolean

        'metto qui tutte le variabili locali e globali che passo alle lambda
        Dim m_SV As modStrategie.clPA_StoredValues

        ' Holds the result of the most recent CreaAggiornaStoredValue call. In the per-selection
        ' loop each write replaces it, so only the last one survives. It is read once, negated, as
        ' the argument of VariatoSV_STRAT, and stays at the Boolean default False when no branch
        ' writes anything, for example under an unlisted sport id in the Risultato case.
        Dim m_StoredValue_LetturaAggiornamento As Boolean
        ' Filled by GetSelIDSbyPAR only when the value is per-selection and not meant for all
        ' selections. Its entries are compared with the loop index i, which runs from 1 to
        ' numero_runners, so they must use that same numbering. In every other case it stays empty
        ' and has no effect on which runners are written.
        Dim m_SelIDS As New List(Of Integer)
        ' Market that both receives the write and supplies the market data read below; it is set
        ' by the If that follows before anything reads it.
        Dim m_mkt As clsBTMercato = Nothing


        ' Every exception raised inside ends in the Catch at the bottom, which stops the rule.
        ' This includes a parameter object of the wrong type, a missing catalogue object and a bad
        ' runner or array index.
        Try


            ' The action's parameter object must be a clPA_StoredValues. CType throws on any other
            ' type, and the Catch then stops the rule with the exception text as summary.
            m_SV = CType(az.ParametriAz, modStrategie.clPA_StoredValues)

            'variabile che contiene il mercato su cui scrivo lo SV
            'potrebbe essere diverso da quello della strategia
            If az.AltroMercato Then 'se voglio scrivere il SV su un altro mercato
                ' Looks the other market up by the id configured on the action. When no market is
                ' found the result is Nothing, and the action ends with the market error and the
                ' rule stopped, before any value is computed or written.
                m_mkt = modMain.getBTMercatobyID(az.EXEC_AltroMercatoId)
                If m_mkt Is Nothing Then
                    ' The error text replaces sintesi instead of being appended; the name and
                    ' selection errors below do the same.
                    sintesi = My.Resources.RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                ' Without the other-market option the strategy's own m_mercato is both the data
                ' source and the place where the value is written.
                m_mkt = m_mercato
            End If

            '1)Controllo che abbia un nome
            If m_SV.nomeValore = "" Then
                ' The name is checked before any selection lookup or write. In Visual Basic a
                ' Nothing string compares equal to an empty string, so an unset name is rejected
                ' here too, and the rule is stopped.
                sintesi = My.Resources.RisorseBT.VM_NomeNonValido
                stopparegola = True
                Return False
            End If

            '2) gestione se il valore del mercato oved dipende dallo Scommessa
            'trovo il runner selezionato
            If Not m_SV.ValoreDelMercato AndAlso Not m_SV.CreaSuTutteLeSel Then
                ' Runs only for values that belong to specific selections; market-level values and
                ' the all-selections option skip it. A False result means no usable selection was
                ' found, and the method returns before m_SelIDS is used.
                If Not GetSelIDSbyPAR(m_SelIDS, m_mkt, m_SV) Then
                    ' The two failure outcomes differ. A manual choice that cannot be resolved
                    ' returns False but leaves stopparegola False, so the rule goes on. Any other
                    ' way of choosing the selection stops the rule.
                    If m_SV.sceltaSelezione = modStrategie.STRTG_tipoSelezione.SceltaManuale Then
                        ' SelezioneManuale is shown plus one, so a stored 0 appears as "(Sel. 1)"
                        ' and a stored 2 as "(Sel. 3)"; the addition happens before the conversion
                        ' to text.
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (m_SV.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                        Return False
                    Else
                        sintesi = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE
                        stopparegola = True
                        Return False
                    End If
                End If
            End If

            'MemSuStrategia
            If m_SV.MemSuStrategia Then
                ' Adds the scope label, with the checks run in this order. A value with both the
                ' strategy and the application flag set is labelled Strategia. Mercato or
                ' Selezione appear only when neither storage flag is set, chosen by
                ' ValoreDelMercato.
                sintesi += ">" & My.Resources.RisorseBT.Strategia & " | "
            ElseIf m_SV.MemSuApplicazione Then
                sintesi += ">" & My.Resources.RisorseBT.Applicazione & " | "
            ElseIf m_SV.ValoreDelMercato Then
                sintesi += ">" & My.Resources.RisorseBT.Mercato & " | "
            Else
                sintesi += ">" & My.Resources.RisorseBT.Selezione & " | "
            End If

            'identifico il tipo di SV
            If m_SV.ValoreDelMercato Then 'se il valore è del mercato.........
                ' Summary header for market-level values: the localised description of
                ' tipoValoreMercato, the name, and a Valore label. Each branch below then appends
                ' the value it stored right after that label.
                sintesi &= My.Resources.RisorseBT.Tipo & ": " & modStrategie.GetEnumDescriptionLoc(m_SV.tipoValoreMercato) & " | " & My.Resources.RisorseBT.Nome & ": " & m_SV.nomeValore & " | " & My.Resources.RisorseBT.Valore & ": "
                ' Each case computes one value and writes it with selection index 0, while
                ' per-selection writes in the loop further down pass the runner position i. The
                ' stored type is fixed per case, and only the Fisso case uses the configured
                ' tipovalore.
                Select Case m_SV.tipoValoreMercato

                    Case modStrategie.STRTG_tipoSV_Mercato.Fisso

                        ' For fixed values the configured tipovalore picks which of the five
                        ' valorefisso fields is stored. A tipovalore outside these five cases
                        ' writes nothing and appends nothing after the Valore label.
                        Select Case m_SV.tipovalore

                            Case modStrategie.STRTG_TipoStoredValue.tipo_decimal
                                ' Argument order of every write in this method: name, value,
                                ' stored type, selection index, note, strategy flag, application
                                ' flag, the add_not_overwrite flag, and this executor. Here the
                                ' flag follows the settings, while the string, odd and date
                                ' branches below always pass False.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                  m_SV.nomeValore, m_SV.valorefissoDec, m_SV.tipovalore,
                                                                                  0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                ' The pattern "#0.##" keeps at least one integer digit and at most
                                ' two decimals, so 2 shows as "2", 3.5 as "3.5" and 0.456 as
                                ' "0.46"; BTNUMBERFORMAT supplies the separators.
                                sintesi &= m_SV.valorefissoDec.ToString("#0.##", BTNUMBERFORMAT)

                            Case modStrategie.STRTG_TipoStoredValue.tipo_integer
                                ' An integer fixed value passes the configured add_not_overwrite
                                ' flag, like the decimal one above.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                  m_SV.nomeValore, m_SV.valorefissoInt, m_SV.tipovalore,
                                                                                  0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_SV.valorefissoInt.ToString

                            Case modStrategie.STRTG_TipoStoredValue.tipo_string
                                ' Text values are written with False in place of
                                ' add_not_overwrite, whatever the settings say.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                  m_SV.nomeValore, m_SV.valorefissoStr, m_SV.tipovalore,
                                                                                  0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_SV.valorefissoStr


                            Case modStrategie.STRTG_TipoStoredValue.tipo_odd
                                'qui potevo mettere le variabili in format string, 
                                'ma in questo modo è più leggibile comunque
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                  m_SV.nomeValore, m_SV.valorefissoOdd, m_SV.tipovalore,
                                                                                  0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                ' The odd is shown with its default ToString, without the "#0.##"
                                ' pattern used for fixed decimals.
                                sintesi &= m_SV.valorefissoOdd.ToString

                            Case modStrategie.STRTG_TipoStoredValue.tipo_datetime
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                  m_SV.nomeValore, m_SV.valorefissoDateTime, m_SV.tipovalore,
                                                                                  0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                ' "G" is the general short date and long time pattern; no format
                                ' provider is passed, so the current culture decides the layout.
                                sintesi &= m_SV.valorefissoDateTime.ToString("G")

                        End Select


                    Case modStrategie.STRTG_tipoSV_Mercato.Formula
                        ' The value is built in three steps, innermost first. The market replaces
                        ' variables in the formula text using this executor's context,
                        ' ValutaEspressione evaluates the resulting expression, and
                        ' DecimalDaFormula turns the outcome into a Decimal. The result is always
                        ' stored as tipo_decimal, whatever tipovalore says, and if any step
                        ' throws, the Catch stops the rule.
                        Dim m_valoreFormula As Decimal = DecimalDaFormula(ValutaEspressione(m_mkt.SostituisciVariabiliEspressione(m_SV.formula, Me)))
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_valoreFormula, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_valoreFormula.ToString


                    Case modStrategie.STRTG_tipoSV_Mercato.PercBackBook
                        Dim m_perc As Decimal
                        ' MKT_PercentualePunta is multiplied by 100 and rounded to two decimals,
                        ' so 1.0234 is stored as 102.34. A zero or negative reading is stored as 0
                        ' instead.
                        If (m_mkt.MKT_PercentualePunta > 0) Then
                            m_perc = Math.Round(m_mkt.MKT_PercentualePunta * 100, 2)
                        Else
                            m_perc = 0
                        End If
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_perc, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_perc.ToString("#0.##", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.PercLayBook
                        Dim m_perc As Decimal
                        ' Same scaling as the back case: 0.9876 is stored as 98.76, and a zero or
                        ' negative reading becomes 0.
                        If (m_mkt.MKT_PercentualeBanca > 0) Then
                            m_perc = Math.Round(m_mkt.MKT_PercentualeBanca * 100, 2)
                        Else
                            m_perc = 0
                        End If
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_perc, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_perc.ToString("#0.##", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.TotalMatched
                        ' totalMatched is taken from the cached market book. The summary shows it
                        ' with the currency pattern "C2", two decimals, using BTNUMBERFORMAT.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.btMarketbook.totalMatched, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.btMarketbook.totalMatched.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.RunnersCount
                        ' Counts the entries in the market book's runners list and stores them as
                        ' an integer. The next case instead stores the numberOfActiveRunners field
                        ' reported by the book itself.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.btMarketbook.runners.Count, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.btMarketbook.runners.Count.ToString

                    Case modStrategie.STRTG_tipoSV_Mercato.ActiveRunnersCount
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                               m_SV.nomeValore, m_mkt.btMarketbook.numberOfActiveRunners, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                               0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                               m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.btMarketbook.numberOfActiveRunners.ToString

                    Case modStrategie.STRTG_tipoSV_Mercato.NumSelVincenti
                        ' numberOfWinners is stored as the market book reports it, not derived
                        ' from runner data.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.btMarketbook.numberOfWinners, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.btMarketbook.numberOfWinners.ToString

                    Case modStrategie.STRTG_tipoSV_Mercato.Liquidita
                        ' Market-wide liquidity reads runner slot 0 of BTRunner, not a selection
                        ' position, and adds its TOTVAvtoBack and TOTVAvtoLay totals. The two
                        ' cases that follow store each total on its own. The sum is computed
                        ' twice, once for the write and once for the summary.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.BTRunner(0).TOTVAvtoBack + m_mkt.BTRunner(0).TOTVAvtoLay, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= (m_mkt.BTRunner(0).TOTVAvtoBack + m_mkt.BTRunner(0).TOTVAvtoLay).ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.LiquiditaBack
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.BTRunner(0).TOTVAvtoBack, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.BTRunner(0).TOTVAvtoBack.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.LiquiditaLay
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.BTRunner(0).TOTVAvtoLay, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.BTRunner(0).TOTVAvtoLay.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.MinPL
                        ' MKT_MinPL and, in the next case, MKT_MaxPL are stored exactly as the
                        ' market object holds them, without rounding; only the summary applies the
                        ' two-decimal currency pattern.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.MKT_MinPL, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.MKT_MinPL.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.MaxPL
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.MKT_MaxPL, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.MKT_MaxPL.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.CashOutMercato
                        ' MKT_cashoutTOT is stored as already held by the market object; no
                        ' calculation happens in this method.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.MKT_cashoutTOT, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.MKT_cashoutTOT.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.SiglaNazione
                        ' The catalogue event's countryCode is stored as text with the add flag
                        ' False. If the catalogue has no event object, the property access throws
                        ' and the Catch stops the rule.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.btMarketcatalogue.[event].countryCode, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                False, Me)
                        sintesi &= m_mkt.btMarketcatalogue.[event].countryCode

                    Case modStrategie.STRTG_tipoSV_Mercato.Contatore

                        Dim m_sv_cont As modStrategie.clBT_StoredValue
                        If m_SV.MemSuStrategia Then
                            ' The counter reads its current value before writing. It uses the
                            ' strategy's own ValoriMemorizzatiStrategia list when MemSuStrategia
                            ' is set, and otherwise the target market's MarketStoredValues. Find
                            ' returns the first entry whose nome matches exactly, or Nothing.
                            m_sv_cont = ValoriMemorizzatiStrategia.Find(Function(o As modStrategie.clBT_StoredValue) _
                                                                           (o.nome = m_SV.nomeValore))
                        Else
                            'MemAPPLICAZIONE e su Mercato è la stessa cosa.
                            m_sv_cont = m_mkt.MarketStoredValues.Find(Function(o As modStrategie.clBT_StoredValue) _
                                                                        (o.nome = m_SV.nomeValore))
                        End If
                        Dim m_nuovoValore As Integer
                        ' A missing entry counts as 0, so the first run stores 1; an existing
                        ' entry whose valoreint is 4 is written back as 5.
                        If Not m_sv_cont Is Nothing Then
                            m_nuovoValore = m_sv_cont.valoreint
                        Else
                            m_nuovoValore = 0
                        End If

                        'ora aggiungo 1-----
                        m_nuovoValore += 1


                        ' The incremented total is stored as an integer with False for the add
                        ' flag, whatever add_not_overwrite says in the settings.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_nuovoValore, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                False, Me)
                        sintesi &= m_nuovoValore.ToString

                    Case modStrategie.STRTG_tipoSV_Mercato.AccountSaldo
                        ' GLOB_AccountSaldo, like GLOB_AccountEsposizione in the next case, is a
                        ' global read at the moment the action runs; the chosen market plays no
                        ' part in the value, only in where it is written.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, GLOB_AccountSaldo, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= GLOB_AccountSaldo.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.AccountEsposizione
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, GLOB_AccountEsposizione, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= GLOB_AccountEsposizione.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.PercCommissioni
                        ' The catalogue description's marketBaseRate is stored as a decimal
                        ' unchanged; the summary still formats it with the currency pattern "C2".
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.btMarketcatalogue.description.marketBaseRate, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_mkt.btMarketcatalogue.description.marketBaseRate.ToString("C2", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.NEsecRegolaVerificate
                        ' The execution counters come from the rule passed in.
                        ' ESEC_NumeroEsecEffettive serves the verified option,
                        ' ESEC_NumeroEsecEffettiveFalse the not-verified one, and their sum the
                        ' total, so counts of 3 and 2 give a total of 5.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, re.ESEC_NumeroEsecEffettive, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= re.ESEC_NumeroEsecEffettive.ToString

                    Case modStrategie.STRTG_tipoSV_Mercato.NEsecRegolaNonVerificate
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, re.ESEC_NumeroEsecEffettiveFalse, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= re.ESEC_NumeroEsecEffettiveFalse.ToString

                    Case modStrategie.STRTG_tipoSV_Mercato.NEsecRegolaTot
                        ' The sum of the two counters is computed again for the summary, from the
                        ' same fields.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, re.ESEC_NumeroEsecEffettive + re.ESEC_NumeroEsecEffettiveFalse, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= (re.ESEC_NumeroEsecEffettive + re.ESEC_NumeroEsecEffettiveFalse).ToString

                    Case modStrategie.STRTG_tipoSV_Mercato.PLNettoChiuso
                        ' Starts from MKT_Chiuso_PL_Lordo, and only a positive figure is
                        ' multiplied by MoltiplicatoreCommissioni, so losses and zero pass
                        ' unchanged. With a multiplier of 0.95, a gross 10 becomes 9.50 while a
                        ' gross -4 stays -4.
                        Dim m_PL_NETTO As Decimal = m_mkt.MKT_Chiuso_PL_Lordo
                        'calcolo anche commissioni PER IL VALORE DI riferimento per far trascendere la piattaforma
                        If m_PL_NETTO > 0 Then
                            m_PL_NETTO *= m_mkt.MoltiplicatoreCommissioni
                        End If
                        ' The stored figure is rounded to two decimals. The summary formats the
                        ' unrounded figure with "#0.##", which also shows at most two decimals.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, Math.Round(m_PL_NETTO, 2), modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                m_SV.add_not_overwrite, Me)
                        sintesi &= m_PL_NETTO.ToString("#0.##", BTNUMBERFORMAT)

                    Case modStrategie.STRTG_tipoSV_Mercato.DataOraInizio
                        Dim m_dataora_Start As Date
                        'se è inizializzato lo uso, altrimenti utilizzo i dati della strategia
                        If m_mkt.MKT_dataingioco = Date.MinValue Then
                            m_dataora_Start = m_mkt.btMarketcatalogue.marketStartTime.ToLocalTime
                        Else
                            m_dataora_Start = m_mkt.MKT_dataingioco
                        End If
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                        m_SV.nomeValore, m_dataora_Start, modStrategie.STRTG_TipoStoredValue.tipo_datetime,
                                                                        0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                        False, Me)
                        sintesi &= m_dataora_Start.ToString("G")

                    Case modStrategie.STRTG_tipoSV_Mercato.DataOraUltimoAbb
                        Dim m_DataUltimoAbb As Date
                        ' Takes the later of DateTimeLastTotAbb and DateTimeLastParzAbb on runner
                        ' slot 0. On a tie the else branch picks DateTimeLastParzAbb, which then
                        ' holds the same time.
                        If m_mkt.BTRunner(0).DateTimeLastTotAbb > m_mkt.BTRunner(0).DateTimeLastParzAbb Then
                            m_DataUltimoAbb = m_mkt.BTRunner(0).DateTimeLastTotAbb
                        Else
                            m_DataUltimoAbb = m_mkt.BTRunner(0).DateTimeLastParzAbb
                        End If
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                        m_SV.nomeValore, m_DataUltimoAbb, modStrategie.STRTG_TipoStoredValue.tipo_datetime,
                                                                        0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                        False, Me)
                        sintesi &= m_DataUltimoAbb.ToString("G")

                    Case modStrategie.STRTG_tipoSV_Mercato.DataOraAdesso
                        ' Now is the local clock when the action runs. One variable feeds both the
                        ' write and the summary, so the two always show the same time.
                        Dim m_DataOra_Adesso As Date = Now
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                        m_SV.nomeValore, m_DataOra_Adesso, modStrategie.STRTG_TipoStoredValue.tipo_datetime,
                                                                        0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                        False, Me)
                        sintesi &= m_DataOra_Adesso.ToString("G")

                    Case modStrategie.STRTG_tipoSV_Mercato.NomeMercato
                        ' marketName here and the event name in the next case are stored as text
                        ' with the add flag False.
                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.btMarketcatalogue.marketName, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                False, Me)
                        sintesi &= m_mkt.btMarketcatalogue.marketName

                    Case modStrategie.STRTG_tipoSV_Mercato.NomeEvento

                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                m_SV.nomeValore, m_mkt.btMarketcatalogue.[event].name, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                                0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                False, Me)
                        sintesi &= m_mkt.btMarketcatalogue.[event].name

                    Case modStrategie.STRTG_tipoSV_Mercato.NomeCompetizione
                        ' The catalogue can have no competition object. The event venue is then
                        ' stored under the same name instead, so this value can hold either kind
                        ' of text.
                        If Not m_mkt.btMarketcatalogue.competition Is Nothing Then
                            m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.btMarketcatalogue.competition.name, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                                    0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                    False, Me)
                            sintesi &= m_mkt.btMarketcatalogue.competition.name
                        Else
                            'se non esiste la competizione, uso il luogo dell'evento
                            m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.btMarketcatalogue.[event].venue, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                                    0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                    False, Me)
                            sintesi &= m_mkt.btMarketcatalogue.[event].venue
                        End If

                    Case modStrategie.STRTG_tipoSV_Mercato.Risultato
                        'devo avere a disposizione informazioni sul risultato se disponibile
                        Select Case m_mkt.idSport
                            Case "1" 'se soccer
                                Dim M_calcio As mod_RisultatiBT.cls_BTRis
                                ' getRisBTEvento looks the result object up by the market's event
                                ' id. GetRisultato is called once for the write and once more for
                                ' the summary.
                                M_calcio = mod_RisultatiBT.getRisBTEvento(m_mkt.idEvento)
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                        m_SV.nomeValore, M_calcio.GetRisultato, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                                        0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                        False, Me)
                                sintesi &= M_calcio.GetRisultato
                            Case "2" 'se tennis
                                Dim m_tennis As modBFTennisScores.BFTennisResult
                                Dim m_ris_serie As String
                                m_tennis = modBFTennisScores.getTBResultsByEventID(m_mkt.idEvento)
                                ' For this sport the result text is built by getTennisBasketRis
                                ' with both name arguments as empty strings.
                                m_ris_serie = modBFTennisScores.getTennisBasketRis(m_tennis, "", "")
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                        m_SV.nomeValore, m_ris_serie, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                        0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                        False, Me)
                                sintesi &= m_ris_serie
                            Case "7522" 'se basket
                                Dim m_BK_NomiSquadre() As String
                                Dim m_tennis As modBFTennisScores.BFTennisResult
                                Dim m_ris_serie As String
                                ' getNomiSqByEvento splits team names out of the catalogue event
                                ' name. Entries 0 and 1 are passed on, so the array needs at least
                                ' two items, or the index access throws into the Catch.
                                m_BK_NomiSquadre = mod_RisultatiBT.getNomiSqByEvento(m_mkt.btMarketcatalogue.[event].name)
                                m_tennis = modBFTennisScores.getTBResultsByEventID(m_mkt.idEvento)
                                m_ris_serie = modBFTennisScores.getTennisBasketRis(m_tennis, m_BK_NomiSquadre(0), m_BK_NomiSquadre(1))
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                        m_SV.nomeValore, m_ris_serie, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                        0, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                        False, Me)
                                sintesi &= m_ris_serie
                        End Select


                End Select
            Else 'il valore del mercato è da una selezione
                'sintesi
                sintesi &= My.Resources.RisorseBT.Tipo & ":  " & GetEnumDescriptionLoc(m_SV.tipoValoreSelezione) & " | " & My.Resources.RisorseBT.Nome & ": " & m_SV.nomeValore & " | " & My.Resources.RisorseBT.Valore & ": "

                ' Visits every runner position from 1 to numero_runners and writes the value for
                ' each selected one, passing i both as the BTRunner index and as the selection
                ' index of the write. A market with zero runners writes nothing and appends no
                ' value.
                For i = 1 To m_mkt.numero_runners
                    ' A position is written either because all selections were requested or
                    ' because GetSelIDSbyPAR put it in m_SelIDS. Or evaluates both operands, which
                    ' changes nothing because m_SelIDS is empty in the all-selections case.
                    If m_SV.CreaSuTutteLeSel Or m_SelIDS.Contains(i) Then

                        Select Case m_SV.tipoValoreSelezione

                            ' A fixed value is the same for every chosen selection. Each selection
                            ' gets its own write under index i, and the summary appends the value
                            ' once per selection.
                            Case modStrategie.STRTG_tipoSV_Selezione.Fisso
                                Select Case m_SV.tipovalore

                                    Case modStrategie.STRTG_TipoStoredValue.tipo_decimal
                                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                        m_SV.nomeValore, m_SV.valorefissoDec, m_SV.tipovalore,
                                                                                        i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                        ' Unlike the market-level branch, the decimal is shown
                                        ' with its default ToString, with no "#0.##" pattern or
                                        ' BTNUMBERFORMAT.
                                        sintesi &= m_SV.valorefissoDec.ToString

                                    Case modStrategie.STRTG_TipoStoredValue.tipo_integer
                                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                        m_SV.nomeValore, m_SV.valorefissoInt, m_SV.tipovalore,
                                                                                        i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                        sintesi &= m_SV.valorefissoInt.ToString

                                    Case modStrategie.STRTG_TipoStoredValue.tipo_string
                                        ' As at market level, string, odd and date fixed values
                                        ' pass False for the add flag, while decimal and integer
                                        ' values follow add_not_overwrite.
                                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                        m_SV.nomeValore, m_SV.valorefissoStr, m_SV.tipovalore,
                                                                                        i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                        sintesi &= m_SV.valorefissoStr

                                    Case modStrategie.STRTG_TipoStoredValue.tipo_odd
                                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                        m_SV.nomeValore, m_SV.valorefissoOdd, m_SV.tipovalore,
                                                                                        i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                        sintesi &= m_SV.valorefissoOdd.ToString

                                    Case modStrategie.STRTG_TipoStoredValue.tipo_datetime
                                        m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                        m_SV.nomeValore, m_SV.valorefissoDateTime, m_SV.tipovalore,
                                                                                        i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                        sintesi &= m_SV.valorefissoDateTime.ToString("G")

                                End Select


                            Case modStrategie.STRTG_tipoSV_Selezione.MigliorePunta
                                ' BestAvToBack here and BestAvToLay in the next case are stored as
                                ' tipo_odd, with the add flag always False.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).BestAvToBack, modStrategie.STRTG_TipoStoredValue.tipo_odd,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).BestAvToBack.ToString


                            Case modStrategie.STRTG_tipoSV_Selezione.MiglioreBanca
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).BestAvToLay, modStrategie.STRTG_TipoStoredValue.tipo_odd,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).BestAvToLay.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.TotalMatched
                                ' The per-selection traded total comes from the runner's
                                ' PrecTotalMatched field, not from the market book entry of that
                                ' runner.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).PrecTotalMatched, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).PrecTotalMatched.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.NomeSel
                                ' selectionNameWH of runner i is stored as text with the add flag
                                ' False.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).selectionNameWH, modStrategie.STRTG_TipoStoredValue.tipo_string,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).selectionNameWH

                            Case modStrategie.STRTG_tipoSV_Selezione.Liquidita
                                ' Per-selection liquidity reads runner i instead of slot 0. The
                                ' summary shows the raw sum with default formatting, not the
                                ' currency pattern used at market level.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).TOTVAvtoBack + m_mkt.BTRunner(i).TOTVAvtoLay, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                    m_SV.add_not_overwrite, Me)
                                sintesi &= (m_mkt.BTRunner(i).TOTVAvtoBack + m_mkt.BTRunner(i).TOTVAvtoLay).ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.LiquiditaBack
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).TOTVAvtoBack, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                    m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).TOTVAvtoBack.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.LiquiditaLay
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).TOTVAvtoLay, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione,
                                                                                    m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).TOTVAvtoLay.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.QuotaMin
                                ' minTradedPrice here and maxTradedPrice in the next case are
                                ' stored as odds exactly as held on runner i.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).minTradedPrice, modStrategie.STRTG_TipoStoredValue.tipo_odd,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).minTradedPrice.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.QuotaMax
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).maxTradedPrice, modStrategie.STRTG_TipoStoredValue.tipo_odd,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).maxTradedPrice.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.LTP
                                ' The last traded price comes from the market book, not from
                                ' BTRunner. idB0SuMarketBook of runner i is the index used in
                                ' btMarketbook.runners for this position, and an index outside
                                ' that list throws into the Catch.
                                Dim m_LTP As Decimal = m_mkt.btMarketbook.runners(m_mkt.BTRunner(i).idB0SuMarketBook).lastPriceTraded

                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_LTP, modStrategie.STRTG_TipoStoredValue.tipo_odd,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_LTP.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.LTP_MyBets
                                ' PriceLastAbb is read from the runner object, a different source
                                ' from the market book's lastPriceTraded used in the case above.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).PriceLastAbb, modStrategie.STRTG_TipoStoredValue.tipo_odd,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).PriceLastAbb.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.Quota_Piu_Scambiata
                                ' The second argument of getQuotaRiga is a Boolean: inside an
                                ' expression, = is a comparison in Visual Basic, so it passes
                                ' whether RigaLadderMax equals 349. RIGAVOLMAX of runner i is the
                                ' row argument, and getQuotaRiga is called a second time for the
                                ' summary.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, getQuotaRiga(m_mkt.BTRunner(i).RIGAVOLMAX, m_mkt.RigaLadderMax = 349), modStrategie.STRTG_TipoStoredValue.tipo_odd,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= getQuotaRiga(m_mkt.BTRunner(i).RIGAVOLMAX, m_mkt.RigaLadderMax = 349).ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.Volume_Quota_Piu_Scambiata
                                ' VolumeMax of runner i is stored as a decimal with the add flag
                                ' False.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).VolumeMax, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).VolumeMax.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.LTA
                                ' LastTradedAmount of runner i is stored as a decimal with the add
                                ' flag False.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).LastTradedAmount, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_mkt.BTRunner(i).LastTradedAmount.ToString
                            Case modStrategie.STRTG_tipoSV_Selezione.WOM
                                ' WOM is rounded to two decimals for both the write and the
                                ' summary, so 0.6789 becomes 0.68. This case passes the configured
                                ' add flag.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, Math.Round(m_mkt.BTRunner(i).WOM, 2), modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= Math.Round(m_mkt.BTRunner(i).WOM, 2).ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scommAttesa 'NROSCOMMATTESA
                                ' The order-count cases store integer counters kept on runner i;
                                ' each _P or _B variant reads the field with the same suffix.
                                ' Every one of these nine cases passes the configured
                                ' add_not_overwrite flag.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScNonAbbinate, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScNonAbbinate.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scommAttesa_P 'NROSCOMMATTESA
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScNonAbbinate_P, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScNonAbbinate_P.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scommAttesa_B 'NROSCOMMATTESA
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScNonAbbinate_B, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScNonAbbinate_B.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scommParz
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScAbbinateParzialmente, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScAbbinateParzialmente.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scommParz_P
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScAbbinateParzialmente_P, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScAbbinateParzialmente_P.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scommParz_B
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScAbbinateParzialmente_B, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScAbbinateParzialmente_B.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scpmmEsec
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScAbbinateTotalmente, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScAbbinateTotalmente.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scommEsec_P
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScAbbinateTotalmente_P, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScAbbinateTotalmente_P.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.scommEsec_B
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).NroScAbbinateTotalmente_B, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).NroScAbbinateTotalmente_B.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.VincitaPotenziale
                                ' PLSeVince is stored as held on runner i, without rounding, with
                                ' the configured add flag.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).PLSeVince, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_mkt.BTRunner(i).PLSeVince.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.PosizioneBetfair
                                ' Stores the position itself, so the first runner stores 1 and the
                                ' third stores 3, because i starts at 1.
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, i, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= i.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.CashOutSelezione
                                'CASHOUTSELEZIONE
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_mkt.BTRunner(i).CASHOUTDISPONIBILE.valoreCashOut, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                ' valoreCashOut of runner i's CASHOUTDISPONIBILE object was stored
                                ' as it stands; the summary uses default formatting.
                                sintesi &= m_mkt.BTRunner(i).CASHOUTDISPONIBILE.valoreCashOut.ToString
                            Case modStrategie.STRTG_tipoSV_Selezione.StakeRimPunta

                                ' ModoSIMULAZIONE picks where the orders come from. In simulation
                                ' it is runner i's OrdiniSIMULAZIONE list; otherwise it is the
                                ' orders list of the matching market book runner.
                                Dim m_Ordini As List(Of BookOrder)
                                Dim m_somma As Decimal = 0
                                'prima la trasformo in array
                                If ModoSIMULAZIONE Then
                                    ' FindAll keeps only BACK orders and returns an empty list
                                    ' when none match, so the loop below still runs safely over
                                    ' zero items.
                                    m_Ordini = m_mkt.BTRunner(i).OrdiniSIMULAZIONE.FindAll(Function(o As BookOrder) _
                                                                                                           (o.side = ModApiBetfair.Side.BACK))
                                Else
                                    m_Ordini = m_mkt.btMarketbook.runners(m_mkt.BTRunner(i).idB0SuMarketBook).orders.FindAll(Function(o As BookOrder) _
                                                                                                                        (o.side = ModApiBetfair.Side.BACK))

                                End If
                                ' Adds up sizeRemaining of each BACK order: orders with 5 and 2.50
                                ' left give 7.50, and no orders leave the starting 0.
                                For Each mb In m_Ordini
                                    m_somma += mb.sizeRemaining
                                Next

                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_somma, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_somma.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.StakeRimBanca
                                Dim m_Ordini As List(Of BookOrder)
                                Dim m_somma As Decimal = 0
                                'prima la trasformo in array
                                If ModoSIMULAZIONE Then
                                    ' Same two sources as the back sum above, but filtered to LAY
                                    ' orders.
                                    m_Ordini = m_mkt.BTRunner(i).OrdiniSIMULAZIONE.FindAll(Function(o As BookOrder) _
                                                                                                           (o.side = ModApiBetfair.Side.LAY))
                                Else
                                    m_Ordini = m_mkt.btMarketbook.runners(m_mkt.BTRunner(i).idB0SuMarketBook).orders.FindAll(Function(o As BookOrder) _
                                                                                                                        (o.side = ModApiBetfair.Side.LAY))

                                End If
                                ' sizeRemaining is summed over the LAY orders only; an empty list
                                ' leaves 0.
                                For Each mb In m_Ordini
                                    m_somma += mb.sizeRemaining
                                Next

                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                                    m_SV.nomeValore, m_somma, modStrategie.STRTG_TipoStoredValue.tipo_decimal,
                                                                                    i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, m_SV.add_not_overwrite, Me)
                                sintesi &= m_somma.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.DataOraUltimoAbb
                                Dim m_DataUltimoAbb As Date
                                ' Same rule as at market level but for runner i: the later of
                                ' DateTimeLastTotAbb and DateTimeLastParzAbb, with
                                ' DateTimeLastParzAbb taken on a tie.
                                If m_mkt.BTRunner(i).DateTimeLastTotAbb > m_mkt.BTRunner(i).DateTimeLastParzAbb Then
                                    m_DataUltimoAbb = m_mkt.BTRunner(i).DateTimeLastTotAbb
                                Else
                                    m_DataUltimoAbb = m_mkt.BTRunner(i).DateTimeLastParzAbb
                                End If
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                            m_SV.nomeValore, m_DataUltimoAbb, modStrategie.STRTG_TipoStoredValue.tipo_datetime,
                                                                            i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_DataUltimoAbb.ToString("G")

                            Case modStrategie.STRTG_tipoSV_Selezione.DataOraAdesso
                                ' A fresh Now is read for each selection, so values written by one
                                ' loop can differ by the time the loop takes to run.
                                Dim m_DataOra_Adesso As Date = Now
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                            m_SV.nomeValore, m_DataOra_Adesso, modStrategie.STRTG_TipoStoredValue.tipo_datetime,
                                                                            i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_DataOra_Adesso.ToString("G")

                            Case modStrategie.STRTG_tipoSV_Selezione.HorseOfficialRating

                                Dim m_HOR As Integer
                                ' The catalogue runner is found through idB0SuMarketCat of runner
                                ' i. When it has no metadata the value is 0; otherwise BTCint
                                ' converts OFFICIAL_RATING to an integer.
                                If m_mkt.btMarketcatalogue.runners(m_mkt.BTRunner(i).idB0SuMarketCat).metadata IsNot Nothing Then
                                    m_HOR = BTCint(m_mkt.btMarketcatalogue.runners(m_mkt.BTRunner(i).idB0SuMarketCat).metadata.OFFICIAL_RATING)
                                Else
                                    m_HOR = 0
                                End If
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                            m_SV.nomeValore, m_HOR, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                            i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_HOR.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.HorseAge
                                Dim m_AGE As Integer
                                ' AGE follows the same rule: 0 when the catalogue runner has no
                                ' metadata, otherwise BTCint of the metadata field.
                                If m_mkt.btMarketcatalogue.runners(m_mkt.BTRunner(i).idB0SuMarketCat).metadata IsNot Nothing Then
                                    m_AGE = BTCint(m_mkt.btMarketcatalogue.runners(m_mkt.BTRunner(i).idB0SuMarketCat).metadata.AGE)
                                Else
                                    m_AGE = 0
                                End If
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                            m_SV.nomeValore, m_AGE, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                            i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_AGE.ToString

                            Case modStrategie.STRTG_tipoSV_Selezione.HorseDaysSinceLastRun

                                Dim m_DSLR As Integer
                                ' DAYS_SINCE_LAST_RUN follows the same metadata rule, falling back
                                ' to 0 without metadata.
                                If m_mkt.btMarketcatalogue.runners(m_mkt.BTRunner(i).idB0SuMarketCat).metadata IsNot Nothing Then
                                    m_DSLR = BTCint(m_mkt.btMarketcatalogue.runners(m_mkt.BTRunner(i).idB0SuMarketCat).metadata.DAYS_SINCE_LAST_RUN)
                                Else
                                    m_DSLR = 0
                                End If
                                m_StoredValue_LetturaAggiornamento = m_mkt.CreaAggiornaStoredValue(
                                                                            m_SV.nomeValore, m_DSLR, modStrategie.STRTG_TipoStoredValue.tipo_integer,
                                                                            i, m_SV.nota, m_SV.MemSuStrategia, m_SV.MemSuApplicazione, False, Me)
                                sintesi &= m_DSLR.ToString


                        End Select

                    End If
                Next

            End If

            'modifico l'interfaccia se creo un valore a livello di strategia
            If m_SV.MemSuStrategia Then
                'negli altri due è già gestito in automatico dall'aggiornamento delle quote
                RaiseEvent VariatoSV_STRAT(Me, Not m_StoredValue_LetturaAggiornamento)
            End If

            ' Success is reported whatever CreaAggiornaStoredValue returned. Its result only feeds
            ' the VariatoSV_STRAT argument raised above for strategy-level values, and in the
            ' selection loop only the last write decides it.
            Return True
        Catch ex As Exception
            ' Any exception stops the rule. sintesi is assigned the exception message rather than
            ' appended to, so the text built so far and the caller's text are lost.
            stopparegola = True
            sintesi = ex.Message

            Return False
        End Try


    End Function

End Class
