' Builds a one-line readable summary of the condition being edited in the form. It reads the
' selected condition type and then only the controls that belong to that type. The Select compares
' the item's idSelezione with enum member names and picks the matching branch. Each branch
' concatenates control texts, resource strings and formatted numbers, using " | " between parts.
' Text about the selected runner comes from the GetDescrizioneSelezione family of helpers. Every
' non-empty result ends with the text returned by getDescrizioneMercato.
Imports Betfair.ESAClient.Protocol
Imports BTData
Imports FinanceLib
Imports LibreriaTelegram


Partial Public Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an empty string when no usable condition type is chosen. Otherwise it returns the
    ''' optional negation prefix, the type-specific text and the market description, in that order.
    ''' Whatever an exception interrupts is handled in the Catch block at the end.
    ''' </summary>
    Private Function getDescrizioneCondizione() As String
        Try
            ' Bracketed suffix that several branches strip from the type description with Replace.
            ' A description shaped like "Name [X]" becomes "Name" when X is the resource text.
            ' Replace removes every occurrence of the suffix, not only a trailing one.
            Dim abbr As String = " [" & My.Resources.RisorseBT.Abbr_RIS & "]"
            Dim Testo As String = ""
            ' Index 0 counts as "no type", the same as -1 (nothing selected). Both cases go to the
            ' Else branch and return "".
            If CmbTipoCondizione.SelectedIndex > 0 Then
                ' The negation prefix is written into Testo before the Select. Every branch
                ' appends to Testo, so the prefix is kept at the start of the text.
                If chkNega.Checked Then
                    Testo = "[" & My.Resources.RisorseBT.NON & "] "
                End If
                ' SelectedItem is an Object, so idSelezione and description are resolved by late
                ' binding at run time. The Case values are enum names turned into strings, so
                ' idSelezione must hold the member name. If no Case matches, Testo keeps only the
                ' prefix and then gets the market description.
                Select Case CmbTipoCondizione.SelectedItem.idSelezione
                    ' The cash-out scope is chosen by priority: whole market first, then global,
                    ' and the selection only when neither box is checked.
                    Case modStrategie.STRTG_tipoCondizione.CashoutDisponibile.ToString
                        Testo = Testo &
                            CmbTipoCondizione.SelectedItem.description & " " &
                            CmbOperatore5.Text & " " &
                            CtlbtRefValueCO.GetDescrizione()
                        If chkCashoutTotaleMKT.Checked Then
                            Testo += " | " & chkCashoutTotaleMKT.Text
                        ElseIf chkCashoutGlob.Checked Then
                            Testo += " | " & chkCashoutGlob.Text
                        Else
                            ' The selection text is checked for length before use, so an empty
                            ' selection adds no dangling " | ".
                            If GetDescrizioneSelezione().Length > 0 Then
                                Testo += " | " & GetDescrizioneSelezione()
                            End If
                        End If

                    Case modStrategie.STRTG_tipoCondizione.QuotaPrimoLivBook.ToString
                        ' This type starts from the odds-type combo text instead of the type
                        ' description. It always adds " | " before the selection text, even when
                        ' that text is empty.
                        Testo = Testo & cmbTipoQuotaValQuota.Text & " " & CmbOperatore.Text & " " & CtlbtRefValue1.GetDescrizione() & " | " & GetDescrizioneSelezione()
                    Case modStrategie.STRTG_tipoCondizione.StatoMercato.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description
                        Testo &= " = " & CmbStatoMercato.Text
                    Case modStrategie.STRTG_tipoCondizione.PL_Conto.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description
                        ' "C2" prints the reference value as currency with two decimals, using the
                        ' symbol and pattern of the BTNUMBERFORMAT provider.
                        Testo &= " " & CmbOperatore21.Text & " " & NUD_PLConto_ValoreRif.Value.ToString("C2", BTNUMBERFORMAT)
                    Case modStrategie.STRTG_tipoCondizione.ErisultatoImpossibile.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description
                        Testo = Testo & " | " & GetDescrizioneSelezione()
                    ' The counting mode follows a priority order: matched value, then unmatched
                    ' value, and count of bets as the fallback when neither of the first two is
                    ' checked.
                    Case modStrategie.STRTG_tipoCondizione.ContaScommesse.ToString
                        If rbContaValore.Checked Then
                            Testo &= rbContaValore.Text
                        Else
                            If rbContaValoreNonAbb.Checked Then
                                Testo &= rbContaValoreNonAbb.Text
                            Else
                                Testo &= rbContaNumero.Text
                            End If

                        End If
                        Testo &= " " & CmbLato.Text & " " & CmbOperatore8.Text
                        ' Only the matched-value mode prints the number as currency. The
                        ' unmatched-value and count modes use the plain Decimal ToString of the
                        ' same control.
                        If rbContaValore.Checked Then
                            Testo &= " " & NUP_NScomm.Value.ToString("C2", BTNUMBERFORMAT)
                        Else
                            Testo &= " " & NUP_NScomm.Value.ToString
                        End If
                        ' The three match-status flags are tested one after another. Any
                        ' combination, from none to all three, adds its own " | " segment.
                        If chkAbbTot.Checked Then
                            Testo &= " | " & My.Resources.RisorseBT.SC_Abbinate_totalmente
                        End If
                        If chkAbbParz.Checked Then
                            Testo &= " | " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente
                        End If
                        If chkNonAbb.Checked Then
                            Testo &= " | " & My.Resources.RisorseBT.SC_Non_Abbinate
                        End If
                        ' The whole-market option replaces the selection description; it is never
                        ' added alongside it.
                        If chkContaScommTuttoMercato.Checked Then
                            Testo &= " | " & My.Resources.RisorseBT.Tutto_Il_Mercato
                        Else
                            Testo &= " | " & GetDescrizioneSelezione()
                        End If

                    Case modStrategie.STRTG_tipoCondizione.PosizioneMieScommesse.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description
                        Testo = Testo & " | " & GetDescrizioneSelezione()
                        ' The side, operator and position come after the selection, each separated
                        ' by a single space.
                        Testo = Testo & " | " & CmbLatoMieSc.Text & " " & CmbOperatore14.Text & " " & NUP_PosMieSc.Value.ToString
                    Case modStrategie.STRTG_tipoCondizione.SpreadPuntaBancaSelezione.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description
                        ' The unit " ticks" is a literal here, not a resource string.
                        Testo = Testo & " " & CmbOperatore2.Text & " " & NUP_TicksSpread.Value.ToString & " ticks"
                        Testo = Testo & " | " & GetDescrizioneSelezione()
                    Case modStrategie.STRTG_tipoCondizione.TempoUltimoAbbin.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " " & CmbOperatore19.Text & " " & NUP_TDaScomm.Value.ToString & " " & CmbUnita2.Text
                        Testo = Testo & " | " & GetDescrizioneSelezione()
                    Case modStrategie.STRTG_tipoCondizione.TempoNonSospesoMKT.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description
                        Testo = Testo & " " & CmbOperatore3.Text & " " & NUP_TNS.Value.ToString & " " & CmbUnita.Text
                    Case modStrategie.STRTG_tipoCondizione.PercentualeBookMKT.ToString
                        ' These combos are concatenated through SelectedItem. VB's & turns a
                        ' Nothing item into an empty string, so an empty combo leaves a gap
                        ' instead of throwing.
                        Testo &= cmbPuntaBanca2.SelectedItem & " " & CmbOperatore4.SelectedItem & " " & NUP_PercBook.Value.ToString & " %"
                    Case modStrategie.STRTG_tipoCondizione.RisultatoPartita.ToString
                        ' IIf evaluates both arguments and returns an Object, which & then
                        ' converts to text. When the first-half option is on, the
                        ' end-of-first-half label sits between the description and ": ". The
                        ' result has the form "...: 2 - 1", taken from the two goal combos.
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "") & IIf(rbRisPartitaPrimoTempo.Checked, " " & My.Resources.RisorseBT.Fine_Primo_Tempo & " ", "") & ": " & CmbGol1.Text & " - " & CmbGol2.Text
                    Case modStrategie.STRTG_tipoCondizione.MercatoInGioco.ToString
                        ' The three in-play options are tested in order. If none of them is
                        ' checked, this type adds nothing before the market text.
                        If rbMercatoInGiocoSI.Checked Then
                            Testo &= rbMercatoInGiocoSI.Text
                        Else
                            If rbMercatoInGiocoNO.Checked Then
                                Testo &= rbMercatoInGiocoNO.Text
                            Else
                                If rbMercatoInGiocoNONSARA.Checked Then
                                    Testo &= rbMercatoInGiocoNONSARA.Text
                                End If
                            End If
                        End If
                    Case modStrategie.STRTG_tipoCondizione.TipoMercato.ToString
                        ' Index 0 of the market-type combo means "any". Otherwise the combo's
                        ' SelectedValue, its bound value rather than its display text, follows ":
                        ' ".
                        If CmbTipoMercato.SelectedIndex > 0 Then
                            Testo = Testo & CmbTipoCondizione.SelectedItem.description & ": " & CmbTipoMercato.SelectedValue
                        Else
                            Testo = Testo & CmbTipoCondizione.SelectedItem.description
                        End If
                    Case modStrategie.STRTG_tipoCondizione.NumeroSelezioniMercato.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " " & CmbOperatore6.SelectedItem & " " & NupNsel.Value.ToString
                    Case modStrategie.STRTG_tipoCondizione.VolumePercentuale.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " " & CmbOperatore23.SelectedItem & " " & NUD_VolPercent.Value.ToString & " %"
                    Case modStrategie.STRTG_tipoCondizione.VolumeScambiato.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " " & CmbOperatore7.SelectedItem & " " & NUP_VolMercato.Value.ToString
                        ' Traded volume is scoped to the whole market when the box is checked, and
                        ' to the selection otherwise.
                        If chkVolComplMercato.Checked Then
                            Testo = Testo & " | " & chkVolComplMercato.Text
                        Else
                            Testo = Testo & " | " & GetDescrizioneSelezione()
                        End If
                    Case modStrategie.STRTG_tipoCondizione.LiquiditaDisponibile.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " " & CmbOperatore22.SelectedItem & " " & NUP_Liquidita.Value.ToString
                        ' This uses the same scope rule as volume, with its own whole-market box.
                        If chkLiqComplMercato.Checked Then
                            Testo = Testo & " | " & chkLiqComplMercato.Text
                        Else
                            Testo = Testo & " | " & GetDescrizioneSelezione()
                        End If
                    Case modStrategie.STRTG_tipoCondizione.ScommessaInPiazzamento.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description
                        ' A bet being placed is described for the whole market or for the
                        ' selection, never both.
                        If chkScInCorsoTuttoMercato.Checked Then
                            Testo &= " | " & chkScInCorsoTuttoMercato.Text
                        Else
                            Testo &= " | " & GetDescrizioneSelezione()
                        End If
                    Case modStrategie.STRTG_tipoCondizione.NumeroEsecRegola.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " " & CmbOperatore9.SelectedItem & " " & NUP_EsecRegola.Value.ToString
                        ' The rule name is added only when a real rule is picked, meaning index
                        ' above 0.
                        If CmbRegola.SelectedIndex > 0 Then
                            Testo &= " | " & CmbRegola.Text
                        End If
                        ' The true and false options are separate Ifs, and each adds its own
                        ' "Conditions:" segment when checked. With neither checked, no such
                        ' segment appears.
                        If rbEsecRegolaV.Checked Then
                            Testo &= " | " & My.Resources.RisorseBT.Condizioni & ": " & rbEsecRegolaV.Text
                        End If
                        If rbEsecRegolaF.Checked Then
                            Testo &= " | " & My.Resources.RisorseBT.Condizioni & ": " & rbEsecRegolaF.Text
                        End If
                    Case modStrategie.STRTG_tipoCondizione.NumeroGoalsPartita.ToString
                        ' The goal-count description has the abbreviation suffix removed before
                        ' the operator and value are added.
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "") & " " & CmbOperatore10.SelectedItem & " " & NUP_NGoalsPartita.Value.ToString

                    Case modStrategie.STRTG_tipoCondizione.RelazioneGoals.ToString
                        ' The first-half label carries a leading and trailing space, so when it is
                        ' checked this part begins with a space.
                        Testo &= IIf(rbRelGoals1T.Checked, " " & My.Resources.RisorseBT.Fine_Primo_Tempo & " ", "") & Label27.Text & " " & CmbOperatore11.Text & " " & Label28.Text & " " & CmbPiuOMeno.Text & " " & NUP_RelazGoals.Value.ToString & " " & Label29.Text
                    Case modStrategie.STRTG_tipoCondizione.ProfittoPerdita.ToString
                        ' For the market-wide profit/loss, the max option is written whenever min
                        ' is not checked.
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " " & CmbOperatore12.SelectedItem & " " & CtlbtRefValuePL_Pot.GetDescrizione()
                        If chkprofittoperditamkt.Checked Then
                            Testo &= " | " & chkprofittoperditamkt.Text
                            If rbPLMin.Checked Then
                                Testo &= " | " & rbPLMin.Text
                            Else
                                Testo &= " | " & rbPLMax.Text
                            End If
                        Else
                            Testo &= " | " & GetDescrizioneSelezione()
                        End If


                    Case modStrategie.STRTG_tipoCondizione.PosizioneTradingSelezione.ToString
                        ' The selection part ends with " | ". Each checked side label is then
                        ' added with a trailing space, so several sides can be listed before the
                        ' threshold segment.
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " | " & GetDescrizioneSelezione() & " | "
                        If chkPosTradPunta.Checked Then Testo &= My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " "
                        If chkPosTradBanca.Checked Then Testo &= My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " "
                        If chkPosTradEqualizzata.Checked Then Testo &= My.Resources.RisorseBT.POS_TRADING_EQUALIZZATA & " "
                        Testo &= " | " & My.Resources.RisorseBT.Soglia & ": " & NUP_PosTradSoglia.Value.ToString
                    Case modStrategie.STRTG_tipoCondizione.EventiSquadra.ToString
                        ' Index 0 of the event combo means no event type, and the branch falls
                        ' back to the bare description with the suffix removed.
                        If CmbTipoEvento.SelectedIndex > 0 Then
                            Testo &= CmbTipoEvento.Text & " " & CmbOperatore13.Text & " " & NUP_EventiSquadra.Value.ToString & " | " & CmbCasaOspite.Text
                        Else
                            Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "")
                        End If
                    Case modStrategie.STRTG_tipoCondizione.SaldoContoBetfair.ToString
                        ' "Conto " is a literal string. Exposure is written whenever the balance
                        ' option is not checked.
                        Testo = Testo & "Conto "
                        If rbSaldo.Checked Then
                            Testo = Testo & rbSaldo.Text
                        Else
                            Testo = Testo & rbEsposizione.Text
                        End If


                        Testo = Testo & " " & CmbOperatore15.Text & " " & NUP_Saldo.Value.ToString
                    Case modStrategie.STRTG_tipoCondizione.ValoreScambiatoSelezione.ToString
                        ' This type starts from the traded-value type item instead of the type
                        ' description. ToString is called on it, so an item must be selected.
                        Testo = Testo & CmbTipoValoreScambiato.SelectedItem.ToString & " | " & GetDescrizioneSelezione() & " | " & CmbOperatore25.Text & " " & CtlbtRefValueValSc.GetDescrizione
                    Case modStrategie.STRTG_tipoCondizione.StrategiaApplicata.ToString
                        ' When the running-strategy box is not checked, IIf yields "", and the
                        ' text ends with the trailing " | ".
                        Testo &= My.Resources.RisorseBT.CONDIZIONE_StrategiaApplicata & " | " & txtNomeStrat.Text & " | " & IIf(chk_StratInEsec.Checked, My.Resources.RisorseBT.StatoStrat_InEsecuzione, "")
                    Case modStrategie.STRTG_tipoCondizione.ConfrontaQuoteSelezioni.ToString
                        ' Each comparison type gets its second part from a different helper: odds,
                        ' historical odds, or volume.
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " | " & GetDescrizioneSelezione() & " | " & GetDescrizioneSelezione2()
                    Case modStrategie.STRTG_tipoCondizione.ConfrontoQuoteStorico.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " | " & GetDescrizioneSelezione() & " | " & GetDescrizioneSelezione2ConfrSt()
                    Case modStrategie.STRTG_tipoCondizione.ConfrontaVolumeSelezioni.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " | " & GetDescrizioneSelezione() & " | " & GetDescrizioneSelezione2Vol()
                    Case modStrategie.STRTG_tipoCondizione.Formula.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " | " & txtFormula.Text
                    Case modStrategie.STRTG_tipoCondizione.TempoPartita.ToString
                        ' The first-half, second-half and any-time options share the same operator
                        ' and minute controls. The interval option writes only its label. If no
                        ' option is checked, nothing follows the type text.
                        If rbPrimoTempo.Checked Then
                            Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "") & " | " & rbPrimoTempo.Text & " " & CmbOperatore18.Text & " " & NUP_MinutoPartita.Value.ToString
                        Else
                            If rbSecondoTempo.Checked Then
                                Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "") & " | " & rbSecondoTempo.Text & " " & CmbOperatore18.Text & " " & NUP_MinutoPartita.Value.ToString
                            Else
                                If rbTempoQualsiasi.Checked Then
                                    Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "") & " | " & rbTempoQualsiasi.Text & " " & CmbOperatore18.Text & " " & NUP_MinutoPartita.Value.ToString
                                Else
                                    If rbTempoIntervallo.Checked Then
                                        Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "") & " | " & rbTempoIntervallo.Text
                                    End If
                                End If
                            End If
                        End If
                    Case modStrategie.STRTG_tipoCondizione.TennisServizio.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "")
                        ' Server B is written whenever server A is not checked.
                        If rbServizioA.Checked Then
                            Testo &= " | " & rbServizioA.Text
                        Else
                            Testo &= " | " & rbServizioB.Text
                        End If
                    Case modStrategie.STRTG_tipoCondizione.TennisPuntoVinto.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "")
                        ' Point winner B is written whenever A is not checked.
                        If rbTennisPuntoA.Checked Then
                            Testo &= " | " & rbTennisPuntoA.Text
                        Else
                            Testo &= " | " & rbTennisPuntoB.Text
                        End If
                    Case modStrategie.STRTG_tipoCondizione.CalcioGoalSegnato.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "")
                        ' Each team option produces seconds, the seconds abbreviation, the "from"
                        ' resource and the team label. If no team option is checked, only the
                        ' description remains.
                        If rbGoalSquadraCasa.Checked Then
                            Testo &= " | " & NUD_SecondiGoal.Value.ToString & " " & My.Resources.RisorseBT.Abbrev_sec & " " & My.Resources.RisorseBT.Da_da_a & " " & rbGoalSquadraCasa.Text
                        Else
                            If rbGoalSquadraOspite.Checked Then
                                Testo &= " | " & NUD_SecondiGoal.Value.ToString & " " & My.Resources.RisorseBT.Abbrev_sec & " " & My.Resources.RisorseBT.Da_da_a & " " & rbGoalSquadraOspite.Text
                            Else
                                If rbSquadraQualsiasiSegnaGoal.Checked Then
                                    Testo &= " | " & NUD_SecondiGoal.Value.ToString & " " & My.Resources.RisorseBT.Abbrev_sec & " " & My.Resources.RisorseBT.Da_da_a & " " & rbSquadraQualsiasiSegnaGoal.Text
                                End If
                            End If
                        End If
                    Case modStrategie.STRTG_tipoCondizione.TennisPunteggio.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "")
                        ' Each score combo is independent, and index 0 means "not set". A and B
                        ' are literal player markers placed before each label.
                        If CmbSetVinti1.SelectedIndex > 0 Then
                            Testo &= " | A " & lblsetvinti1.Text & " " & CmbSetVinti1.Text
                        End If
                        If CmbSetVinti2.SelectedIndex > 0 Then
                            Testo &= " | B " & lblsetvinti2.Text & " " & CmbSetVinti2.Text
                        End If
                        If CmbGiochiVinti1.SelectedIndex > 0 Then
                            Testo &= " | A " & lblgiochivinti1.Text & " " & CmbGiochiVinti1.Text
                        End If
                        If CmbGiochiVinti2.SelectedIndex > 0 Then
                            Testo &= " | B " & lblgiochivinti2.Text & " " & CmbGiochiVinti2.Text
                        End If
                        If CmbPuntiVinti1.SelectedIndex > 0 Then
                            Testo &= " | A " & lblpuntivinti1.Text & " " & CmbPuntiVinti1.Text
                        End If
                        If CmbPuntiVinti2.SelectedIndex > 0 Then
                            Testo &= " | B " & lblpuntivinti2.Text & " " & CmbPuntiVinti2.Text
                        End If
                    Case modStrategie.STRTG_tipoCondizione.TennisPunteggioRel.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description.Replace(abbr, "") & " | "
                        ' The same unit combo text is used for both players' sides of the
                        ' relation.
                        Testo &= cmbUnitaTennisRisRel.Text & " A " & CmbOperatore20.Text & " " & cmbUnitaTennisRisRel.Text & " B " & CmbPiuOMeno4.Text & " " & NUP_Tennis_PTRel.Value.ToString

                    Case modStrategie.STRTG_tipoCondizione.ValoreMemorizzato.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " "
                        ' The scope options (market, selection, strategy) are tested in order. The
                        ' variable name is always added after " | ".
                        If rbSVMercato.Checked Then
                            Testo &= rbSVMercato.Text
                        Else
                            If rbSVSelezione.Checked Then
                                Testo &= rbSVSelezione.Text
                            Else
                                If rbSVStrategia.Checked Then
                                    Testo &= rbSVStrategia.Text
                                End If
                            End If
                        End If
                        Testo &= " | " & txtNomeSV.Text & " "
                        ' The value type decides which input is shown. Integer, decimal and odds
                        ' share CmbOperatore26, while the text type uses its own text operator
                        ' combo.
                        If rbSVTipoInt.Checked Then
                            Testo &= CmbOperatore26.Text & " " & NUD_SV_Int.Value.ToString
                        Else
                            If rbSVTipoDec.Checked Then
                                Testo &= CmbOperatore26.Text & " " & NUD_SV_Dec.Value.ToString
                            Else
                                If rbSVTipoSTR.Checked Then
                                    Testo &= CmbOpTestoSV.Text & " " & txtSVValore.Text
                                Else
                                    If rbSVTipoOdd.Checked Then
                                        Testo &= CmbOperatore26.Text & " " & DUD_SVOdd.Text
                                    End If
                                End If
                            End If
                        End If
                    Case modStrategie.STRTG_tipoCondizione.Racestatus.ToString
                        ' ToString is called on the selected race status, so a status must be
                        ' selected.
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " | " & CmbRaceStatus.SelectedItem.ToString

                    Case modStrategie.STRTG_tipoCondizione.RaceTimer.ToString
                        ' The race timer starts from the timer type text and ends with the unit
                        ' label's text.
                        Testo = Testo & CmbTipoRaceTimer.Text & " " & CmbOperatore27.Text & " " & NUD_RaceTimer.Value.ToString & " " & lblRaceTimerUnita.Text
                    Case modStrategie.STRTG_tipoCondizione.StatoSelezione.ToString
                        Testo = Testo & CmbTipoCondizione.SelectedItem.description & " = " & CmbSelectionStatus.SelectedItem.ToString
                        ' Same as cash-out: the selection segment appears only when its
                        ' description is non-empty.
                        If GetDescrizioneSelezione.Length > 0 Then
                            Testo &= " | " & GetDescrizioneSelezione()
                        End If
                    Case modStrategie.STRTG_tipoCondizione.PosSelOrd.ToString
                        ' The sorted-position text uses the Selection resource and the order
                        ' combo. The inverted-order note is added in parentheses before the
                        ' operator and value.
                        Testo = Testo & My.Resources.RisorseBT.Selezione & " " & CmbSelOrd.Text
                        If chkOrdInvPosSel.Checked Then
                            Testo &= " (" & My.Resources.RisorseBT.Ordine_Invertito & ")"
                        End If
                        Testo &= " " & CmbOperatore28.Text & " " & NUD_PosSelOrd.Value.ToString
                End Select

                ' The market description is appended to every condition type. It is concatenated
                ' with no separator added here.
                Testo &= getDescrizioneMercato()

                Return Testo
            Else
                Return ""
            End If
        Catch ex As Exception
            ' On any exception the Catch builds a method signature text. Here that is the
            ' reflected type's full name, ".getDescrizioneCondizione" and empty parentheses,
            ' because the method takes no parameters. Execution then reaches End Function without
            ' a Return, so the caller receives Nothing instead of a string.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function

End Class
