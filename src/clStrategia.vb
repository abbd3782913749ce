' Scans a strategy's rules to find which selections they refer to. Each rule is examined in three
' passes: the conditions returned by GetListaCondizioniRegola, then the actions in azioni, then
' the actions in azioniCondFalse. For each entry, its tipo decides which parameter class
' ParametriCond or ParametriAz is cast to, which selection fields are read and which whole-market
' flag excludes it. StrategiaCoinvolgeSceltaManInEsec collects every manually chosen selection as
' its index plus one. StrategiaRichiedeStartDaSelezione stops at the first reference to
' SelezioneApplStratPredef. Both only read regole and turn any exception into their default
' result.
Partial Public Module modStrategie

    Public Partial Class clStrategia
        Implements ICloneable

        ''' <summary>
        ''' Rules that both scans walk in list order; if this is Nothing the For Each throws, and
        ''' the Try blocks turn that into an empty list or False.
        ''' </summary>
        Public regole As List(Of clRegola)

#Region "trading"

        ''' <summary>
        ''' Restituisce una Lista<Integer> contente la selezione manuale (indice+1) utilizzata dalla strategia
        ''' </summary>
        Public Function StrategiaCoinvolgeSceltaManInEsec() As List(Of Integer)

            ' Built up with no de-duplication: two conditions that both point at manual index 2
            ' give {3, 3}. It is declared outside the Try so the Catch can return what was
            ' gathered before a failure.
            Dim elenco = New List(Of Integer)

            Try

                ' For each rule, conditions come first, then true-branch actions, then
                ' false-branch actions, and that fixes the order of entries in the result.
                For Each regola In Me.regole

                    ' The conditions come from a method of the rule rather than a field, so
                    ' whatever that method returns is exactly what gets scanned.
                    Dim lstCondizioni = regola.GetListaCondizioniRegola

                    'loop tra le condizioni
                    For Each condizione In lstCondizioni

                        ' The tipo picks the parameter class to cast to; a tipo not named in any
                        ' Case adds nothing.
                        Select Case condizione.tipo

                            ' These condition kinds are read through clPC_RiferimentoValore
                            ' without consulting its tuttoilmercato flag, so any manual choice is
                            ' taken as is.
                            Case STRTG_tipoCondizione.QuotaPrimoLivBook,
                                 STRTG_tipoCondizione.SpreadPuntaBancaSelezione,
                                 STRTG_tipoCondizione.PosizioneTradingSelezione,
                                 STRTG_tipoCondizione.PosizioneMieScommesse,
                                 STRTG_tipoCondizione.ErisultatoImpossibile,
                                 STRTG_tipoCondizione.VolumePercentuale,
                                 STRTG_tipoCondizione.ValoreScambiatoSelezione,
                                 STRTG_tipoCondizione.ScommessaInPiazzamento

                                ' CType is a checked cast: a ParametriCond of another class raises
                                ' InvalidCastException, and a Nothing value makes the next line
                                ' raise NullReferenceException; either one ends the whole scan in
                                ' the Catch.
                                Dim parcond = CType(condizione.ParametriCond, clPC_RiferimentoValore)
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                    ' The stored index is shifted by one, so SelezioneManuale 0 is
                                    ' reported as 1 and 4 as 5; every other Add below applies the
                                    ' same shift.
                                    elenco.Add(parcond.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoCondizione.VolumeScambiato,
                                STRTG_tipoCondizione.LiquiditaDisponibile

                                Dim parcond = CType(condizione.ParametriCond, clPC_VolumeLiquidita)
                                ' Skipped when tuttoilmercato is set, even if a manual index is
                                ' stored, because the condition then covers the whole market.
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parcond.tuttoilmercato Then
                                    elenco.Add(parcond.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoCondizione.ConfrontaQuoteSelezioni,
                                 STRTG_tipoCondizione.ConfrontaVolumeSelezioni

                                ' Comparisons carry two selections, each with its own choice mode,
                                ' so one condition can add zero, one or two entries; with both
                                ' sides manual at indexes 0 and 2 it adds 1, then 3.
                                Dim parcond = CType(condizione.ParametriCond, clPC_ConfrontaSelezioni)
                                If parcond.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parcond.SelezioneManuale1 + 1)
                                End If
                                If parcond.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parcond.SelezioneManuale2 + 1)
                                End If

                            Case STRTG_tipoCondizione.ConfrontoQuoteStorico

                                ' Same two-sided check on the clPC_ConfrontoQuoteStorico fields;
                                ' if both sides name the same index the value appears twice.
                                Dim parcond = CType(condizione.ParametriCond, clPC_ConfrontoQuoteStorico)
                                If parcond.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parcond.SelezioneManuale1 + 1)
                                End If
                                If parcond.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parcond.SelezioneManuale2 + 1)
                                End If

                            Case STRTG_tipoCondizione.ProfittoPerdita,
                                 STRTG_tipoCondizione.CashoutDisponibile

                                ' Unlike the first group, these kinds read the same
                                ' clPC_RiferimentoValore class but honour its tuttoilmercato flag,
                                ' so a market-wide profit or cashout condition contributes
                                ' nothing.
                                Dim parcond = CType(condizione.ParametriCond, clPC_RiferimentoValore)
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parcond.tuttoilmercato Then
                                    elenco.Add(parcond.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoCondizione.ContaScommesse

                                Dim parcond = CType(condizione.ParametriCond, clPC_ContaScommesse)
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parcond.tuttoilmercato Then
                                    elenco.Add(parcond.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoCondizione.TempoUltimoAbbin

                                ' Same whole-market exclusion as the other counting conditions, on
                                ' the clPC_DeltaTScommesse flag.
                                Dim parcond = CType(condizione.ParametriCond, clPC_DeltaTScommesse)
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parcond.tuttoilmercato Then
                                    elenco.Add(parcond.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoCondizione.ValoreMemorizzato

                                Dim parcond = CType(condizione.ParametriCond, clPC_StoredVaue)
                                ' Here the exclusion flag is valoredelmercato: a value taken at
                                ' market level reports no selection.
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parcond.valoredelmercato Then
                                    elenco.Add(parcond.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoCondizione.StatoSelezione

                                ' The selection settings sit in the nested ParametriSel object
                                ' rather than on the condition parameters, and there is no
                                ' whole-market flag to check.
                                Dim parcond = CType(condizione.ParametriCond, clPC_StatoSelezione)
                                If parcond.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parcond.ParametriSel.SelezioneManuale + 1)
                                End If

                        End Select

                    Next

                    ' Actions of the true branch; each kind is checked with its own exclusion
                    ' flag.
                    For Each azione In regola.azioni

                        Select Case azione.tipo

                            Case STRTG_tipoAzione.PiazzaScommessa
                                Dim parAz = CType(azione.ParametriAz, clPA_PiazzaScommessa)
                                ' TutteLeSelezioni means the bet targets every selection, so the
                                ' single manual index is not reported.
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.TutteLeSelezioni Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.SpostaScommesse
                                Dim parAz = CType(azione.ParametriAz, clPA_SpostaScommessa)
                                ' Move-bet settings keep their selection fields in the nested
                                ' ParametriSel object.
                                If parAz.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.ParametriSel.TutteLeSelezioni Then
                                    elenco.Add(parAz.ParametriSel.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.PiazzaScCondizionata
                                Dim parAz = CType(azione.ParametriAz, clPA_PiazzaScCondizionata)
                                ' Conditional bet placement has no all-selections flag, so any
                                ' manual choice is reported.
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.CancellaScommessa
                                Dim parAz = CType(azione.ParametriAz, clPA_CancellaScommessa)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.TutteLeSelezioni Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.Cashout
                                Dim parAz = CType(azione.ParametriAz, clPA_Cashout)
                                ' A total cashout (cashouttotale) covers the whole market and is
                                ' skipped.
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.cashouttotale Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.VoidSelezione
                                ' Void actions are read through the same clPA_Cashout class as
                                ' cashouts, but cashouttotale is not consulted here, so a manual
                                ' choice is reported regardless of that flag.
                                Dim parAz = CType(azione.ParametriAz, clPA_Cashout)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.MemorizzaValore
                                Dim parAz = CType(azione.ParametriAz, clPA_StoredValues)
                                ' Storing a market-level value (ValoreDelMercato) is skipped.
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.ValoreDelMercato Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            ' These four kinds name no selection and add nothing, the same as any
                            ' action kind not listed.
                            Case STRTG_tipoAzione.MostraMessaggio

                            Case STRTG_tipoAzione.ResettaEsecRegola

                            Case STRTG_tipoAzione.RiproduciSuono

                            Case STRTG_tipoAzione.InviaEmail

                        End Select

                    Next

                    'loop tra le azioni false
                    For Each azione In regola.azioniCondFalse

                        ' Actions for when the rule's conditions are false get the same per-kind
                        ' checks as the true branch; a change to one Select has to be mirrored in
                        ' the other and in StrategiaRichiedeStartDaSelezione.
                        Select Case azione.tipo

                            Case STRTG_tipoAzione.PiazzaScommessa
                                Dim parAz = CType(azione.ParametriAz, clPA_PiazzaScommessa)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.TutteLeSelezioni Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.SpostaScommesse
                                Dim parAz = CType(azione.ParametriAz, clPA_SpostaScommessa)
                                If parAz.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.ParametriSel.TutteLeSelezioni Then
                                    elenco.Add(parAz.ParametriSel.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.PiazzaScCondizionata
                                Dim parAz = CType(azione.ParametriAz, clPA_PiazzaScCondizionata)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.CancellaScommessa
                                Dim parAz = CType(azione.ParametriAz, clPA_CancellaScommessa)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.TutteLeSelezioni Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.Cashout
                                Dim parAz = CType(azione.ParametriAz, clPA_Cashout)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.cashouttotale Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.VoidSelezione
                                Dim parAz = CType(azione.ParametriAz, clPA_Cashout)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.MemorizzaValore
                                Dim parAz = CType(azione.ParametriAz, clPA_StoredValues)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale And Not parAz.ValoreDelMercato Then
                                    elenco.Add(parAz.SelezioneManuale + 1)
                                End If

                            Case STRTG_tipoAzione.MostraMessaggio

                            Case STRTG_tipoAzione.ResettaEsecRegola

                            Case STRTG_tipoAzione.RiproduciSuono

                            Case STRTG_tipoAzione.InviaEmail

                        End Select

                    Next

                Next

                ' Ordering and duplicates are left to the caller; an empty list means no manual
                ' selection is referenced.
                Return elenco

            Catch ex As Exception

                Dim metodo = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                ' On any failure the entries gathered so far are returned, so a caller cannot tell
                ' a partial list from a complete one.
                Return elenco

            End Try

        End Function

        ''' <summary>
        ''' Reports whether any condition or action refers to SelezioneApplStratPredef, using the
        ''' same per-kind casts and exclusion flags as StrategiaCoinvolgeSceltaManInEsec. The first
        ''' match returns True at once, so later rules are never examined; False means no reference
        ''' was found or the scan failed.
        ''' </summary>
        Public Function StrategiaRichiedeStartDaSelezione() As Boolean

            Try

                ' An empty regole, or rules with no conditions and no actions, yields False.
                For Each regola In regole

                    'loop tra le condizioni
                    For Each condizione In regola.GetListaCondizioniRegola
                        Select Case condizione.tipo

                            Case STRTG_tipoCondizione.QuotaPrimoLivBook,
                                 STRTG_tipoCondizione.SpreadPuntaBancaSelezione,
                                 STRTG_tipoCondizione.PosizioneTradingSelezione,
                                 STRTG_tipoCondizione.PosizioneMieScommesse,
                                 STRTG_tipoCondizione.ErisultatoImpossibile,
                                 STRTG_tipoCondizione.VolumePercentuale,
                                 STRTG_tipoCondizione.ValoreScambiatoSelezione,
                                 STRTG_tipoCondizione.ScommessaInPiazzamento

                                Dim parcond = CType(condizione.ParametriCond, clPC_RiferimentoValore)
                                ' Returning here skips the remaining conditions and actions of
                                ' this rule and of every later rule.
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef Then Return True

                            Case STRTG_tipoCondizione.VolumeScambiato,
                                STRTG_tipoCondizione.LiquiditaDisponibile

                                Dim parcond = CType(condizione.ParametriCond, clPC_VolumeLiquidita)
                                ' VB And does not short-circuit, so tuttoilmercato is read even
                                ' when the choice does not match; the result is the same, and a
                                ' set flag excludes the condition.
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parcond.tuttoilmercato Then Return True

                            Case STRTG_tipoCondizione.ConfrontaQuoteSelezioni,
                                 STRTG_tipoCondizione.ConfrontaVolumeSelezioni

                                Dim parcond = CType(condizione.ParametriCond, clPC_ConfrontaSelezioni)
                                ' Either side is enough: with sceltaSelezione1 manual and
                                ' sceltaSelezione2 set to SelezioneApplStratPredef, the result is
                                ' True.
                                If parcond.sceltaSelezione1 = STRTG_tipoSelezione.SelezioneApplStratPredef Or
                                                            parcond.sceltaSelezione2 = STRTG_tipoSelezione.SelezioneApplStratPredef Then Return True

                            Case STRTG_tipoCondizione.ConfrontoQuoteStorico

                                Dim parcond = CType(condizione.ParametriCond, clPC_ConfrontoQuoteStorico)
                                If parcond.sceltaSelezione1 = STRTG_tipoSelezione.SelezioneApplStratPredef Or
                                                            parcond.sceltaSelezione2 = STRTG_tipoSelezione.SelezioneApplStratPredef Then Return True

                            Case STRTG_tipoCondizione.ProfittoPerdita,
                                 STRTG_tipoCondizione.CashoutDisponibile

                                Dim parcond = CType(condizione.ParametriCond, clPC_RiferimentoValore)
                                ' Market-wide profit or cashout conditions do not count, matching
                                ' the manual-selection scan.
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parcond.tuttoilmercato Then Return True

                            Case STRTG_tipoCondizione.ContaScommesse

                                Dim parcond = CType(condizione.ParametriCond, clPC_ContaScommesse)
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parcond.tuttoilmercato Then Return True

                            Case STRTG_tipoCondizione.TempoUltimoAbbin

                                Dim parcond = CType(condizione.ParametriCond, clPC_DeltaTScommesse)
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parcond.tuttoilmercato Then Return True

                            Case STRTG_tipoCondizione.ValoreMemorizzato

                                Dim parcond = CType(condizione.ParametriCond, clPC_StoredVaue)
                                ' A value stored at market level (valoredelmercato) does not
                                ' count.
                                If parcond.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parcond.valoredelmercato Then Return True

                            Case STRTG_tipoCondizione.StatoSelezione

                                Dim parcond = CType(condizione.ParametriCond, clPC_StatoSelezione)
                                If parcond.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef Then Return True

                        End Select
                    Next

                    'loop tra le azioni
                    For Each azione In regola.azioni

                        ' Action checks mirror the manual-selection scan; only the compared enum
                        ' value differs.
                        Select Case azione.tipo

                            Case STRTG_tipoAzione.PiazzaScommessa
                                Dim parAz = CType(azione.ParametriAz, clPA_PiazzaScommessa)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.TutteLeSelezioni Then Return True

                            Case STRTG_tipoAzione.SpostaScommesse
                                Dim parAz = CType(azione.ParametriAz, clPA_SpostaScommessa)
                                If parAz.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.ParametriSel.TutteLeSelezioni Then Return True

                            Case STRTG_tipoAzione.PiazzaScCondizionata
                                Dim parAz = CType(azione.ParametriAz, clPA_PiazzaScCondizionata)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef Then Return True

                            Case STRTG_tipoAzione.CancellaScommessa
                                Dim parAz = CType(azione.ParametriAz, clPA_CancellaScommessa)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.TutteLeSelezioni Then Return True

                            Case STRTG_tipoAzione.Cashout
                                Dim parAz = CType(azione.ParametriAz, clPA_Cashout)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.cashouttotale Then Return True

                            Case STRTG_tipoAzione.VoidSelezione
                                Dim parAz = CType(azione.ParametriAz, clPA_Cashout)
                                ' VoidSelezione again reads clPA_Cashout without consulting
                                ' cashouttotale.
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef Then Return True

                            Case STRTG_tipoAzione.MemorizzaValore
                                Dim parAz = CType(azione.ParametriAz, clPA_StoredValues)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.ValoreDelMercato Then Return True

                            ' Actions that name no selection can never make the result True.
                            Case STRTG_tipoAzione.MostraMessaggio

                            Case STRTG_tipoAzione.ResettaEsecRegola

                            Case STRTG_tipoAzione.RiproduciSuono

                            Case STRTG_tipoAzione.InviaEmail

                        End Select

                    Next

                    'loop tra le azioni false
                    For Each azione In regola.azioniCondFalse

                        ' False-branch actions count too, so a rule that refers to that selection
                        ' only when its conditions fail still makes the result True.
                        Select Case azione.tipo

                            Case STRTG_tipoAzione.PiazzaScommessa
                                Dim parAz = CType(azione.ParametriAz, clPA_PiazzaScommessa)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.TutteLeSelezioni Then Return True

                            Case STRTG_tipoAzione.SpostaScommesse
                                Dim parAz = CType(azione.ParametriAz, clPA_SpostaScommessa)
                                If parAz.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.ParametriSel.TutteLeSelezioni Then Return True

                            Case STRTG_tipoAzione.PiazzaScCondizionata
                                Dim parAz = CType(azione.ParametriAz, clPA_PiazzaScCondizionata)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef Then Return True

                            Case STRTG_tipoAzione.CancellaScommessa
                                Dim parAz = CType(azione.ParametriAz, clPA_CancellaScommessa)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.TutteLeSelezioni Then Return True

                            Case STRTG_tipoAzione.Cashout
                                Dim parAz = CType(azione.ParametriAz, clPA_Cashout)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.cashouttotale Then Return True

                            Case STRTG_tipoAzione.VoidSelezione
                                Dim parAz = CType(azione.ParametriAz, clPA_Cashout)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef Then Return True

                            Case STRTG_tipoAzione.MemorizzaValore
                                Dim parAz = CType(azione.ParametriAz, clPA_StoredValues)
                                If parAz.sceltaSelezione = STRTG_tipoSelezione.SelezioneApplStratPredef And Not parAz.ValoreDelMercato Then Return True

                            Case STRTG_tipoAzione.MostraMessaggio

                            Case STRTG_tipoAzione.ResettaEsecRegola

                            Case STRTG_tipoAzione.RiproduciSuono

                            Case STRTG_tipoAzione.InviaEmail

                        End Select

                    Next

                Next

                ' Reached only after every condition and action of every rule was checked without
                ' a match.
                Return False

            Catch ex As Exception

                Dim metodo = System.Reflection.MethodBase.GetCurrentMethod()
                Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                ' A failed scan, such as a parameter object of an unexpected class, is reported as
                ' False, the same as finding no reference.
                Return False

            End Try

        End Function

#End Region


    End Class

End Module
