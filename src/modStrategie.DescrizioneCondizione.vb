Imports System.Web.HttpUtility
Imports System.Windows.Forms


Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Cache
Imports System.Reflection

Imports Newtonsoft.Json
Imports System.Text.Json

Partial Public Module modStrategie

    ''' <summary>
    ''' This writes a formatted, localised description of one strategy condition into txtbox. The
    ''' sections are: header, active state, name, negation, type, type-specific parameters, and
    ''' then, for most types, the market it is evaluated on. strategia is used only to resolve
    ''' stored-value and rule names.
    ''' </summary>
    Public Sub ShowCondizione(ByRef strategia As clStrategia, ByRef condizione As clCondizione, ByRef txtbox As RichTextBox)
        ' Any exception ends the description where it happened. This includes a cast of
        ' ParametriCond to the wrong parameter class, or a Nothing parameter object in a branch
        ' that does not test for it. The text already written stays in the box, and nothing is
        ' rethrown to the caller.
        Try
            ' strOperazione is declared for the whole method, but only the TempoUltimoAbbin branch
            ' assigns it. There, a unitamisura outside seconds, minutes and hours leaves it empty,
            ' so that branch prints its label followed by a single space and nothing more.
            Dim strOperazione As String = ""
            ' abbinamentoRiportato stays False unless a branch sets it. Eleven branches set it:
            ' RisultatoPartita, NumeroGoalsPartita, RelazioneGoals, EventiSquadra,
            ' ErisultatoImpossibile, TennisServizio, TennisPuntoVinto, CalcioGoalSegnato,
            ' TempoPartita, TennisPunteggio and TennisPunteggioRel. It is read once, after the
            ' Select, to decide whether the extra RISArrestaSeND line is added.
            Dim abbinamentoRiportato As Boolean = False

            ' The box is cleared first so it only ever shows one condition. A Nothing condition
            ' leaves it empty.
            txtbox.Text = ""

            If condizione Is Nothing Then
                Exit Sub
            End If


            ' Every line of the description goes through ScriviTXTDescr with the same six-argument
            ' shape, and colours come from the shared temaSelezionato object. The header calls
            ' here pass 12 as the last argument, while every call from the blank separator onward
            ' passes 10. This label passes False as its third argument and ends with a space, and
            ' the active-state text comes right after it.
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Condizione + " ", False, True, temaSelezionato.genericFG, 12)

            ' attiva alone picks between the two state texts and their theme members, testoLVverde
            ' for active and testoLVrosso for not active. Nothing else in the method reads attiva,
            ' so an inactive condition is still described in full below.
            If condizione.attiva Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_ATTIVA, True, True, temaSelezionato.testoLVverde, 12)
            Else
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NON_ATTIVA, True, True, temaSelezionato.testoLVrosso, 12)
            End If

            ' The condition's own name is written exactly as stored, with no lookup or
            ' translation. testoLVblu is the same member used later for the negation heading, the
            ' type name and the other-market lines.
            ScriviTXTDescr(txtbox, condizione.nome, True, True, temaSelezionato.testoLVblu, 12)
            ' An empty string is written to act as a blank separator line before the details.
            ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)

            ' For a negated condition the note comes before the type, so the reader knows its
            ' result is inverted before reading the parameters.
            If condizione.nega = True Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_CONDIZIONE_NEGATA, True, True, temaSelezionato.testoLVblu, 10)
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Condizione_Negata_Descr, True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, "", True, True, temaSelezionato.genericFG, 10)
            End If

            ' The type label and its value are two calls. The label passes False as the third
            ' argument, as the header label does, and the value follows in testoLVblu.
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Tipo_condizione + ": ", False, True, temaSelezionato.genericFG, 10)
            ' The type name comes from GetEnumDescriptionLoc on condizione.tipo and is upper-cased
            ' with ToUpper, which follows the current culture. The Select below dispatches on the
            ' same tipo value.
            ScriviTXTDescr(txtbox, GetEnumDescriptionLoc(condizione.tipo).ToUpper(), True, True, temaSelezionato.testoLVblu, 10)
            ScriviTXTDescr(txtbox, "", True, True, temaSelezionato.genericFG, 10)
            ' Everything the Select writes appears under this parameters heading. A tipo with no
            ' Case here writes nothing under it, and the method moves straight on to the
            ' result-not-available line and the market footer.
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Parametri, True, True, temaSelezionato.genericFG, 10)

            ' Each Case assigns ParametriCond to a local of the parameter class it expects. That
            ' assignment is a runtime conversion: Nothing passes through as Nothing, which is why
            ' several branches test pc Is Nothing. An object of another class raises
            ' InvalidCastException, which the Catch at the end absorbs.
            Select Case condizione.tipo
                Case STRTG_tipoCondizione.QuotaPrimoLivBook
                    ' QuotaPrimoLivBook describes the first-level book odds check. It prints the
                    ' selection, the side's best-odds label, the operator, a reference that can be
                    ' a literal, a formula or a stored value, and the exclude-my-bets flag.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    Dim strDescr As String = ""
                    If pc Is Nothing = False Then
                        ' For Qualsiasi_VM the enum name is left out and only the text from
                        ' getDescrizioneTipoSelezione is shown. Every other choice is prefixed by
                        ' its localised enum description. The same pattern repeats wherever a
                        ' selection is described below.
                        If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            ' The text from getDescrizioneTipoSelezione is joined with no
                            ' separator after ": " or after the enum description. Any spacing or
                            ' line break between the selection and the "Quota" label that follows
                            ' has to come from that function's own text.
                            strDescr = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                        Else
                            strDescr = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                        End If
                        Dim strRif As String = ""
                        ' RiferimentoInt selects the kind of reference value. 0 shows the literal
                        ' RiferimentoDec, and 2 shows the formula text in brackets. Any other
                        ' value is treated as a stored-value id and resolved through the strategy
                        ' using RiferimentoLng.
                        If pc.RiferimentoInt = 0 Then
                            ' A literal reference is printed with the numeric type's parameterless
                            ' ToString, so it follows the current culture. For example, 1.85
                            ' prints as "1,85" under a culture that uses a comma as the decimal
                            ' separator.
                            strRif = pc.RiferimentoDec.ToString
                        ElseIf pc.RiferimentoInt = 2 Then
                            strRif = My.Resources.RisorseBT.CONDIZIONE_Formula & " [" & pc.RiferimentoFormula & "]"
                        Else
                            strRif = "[" & strategia.getVPNameAndValueFromId(pc.RiferimentoLng) & "]"
                        End If
                        ' The side is shown with the same resource texts used for best back and
                        ' best lay odds elsewhere. Punta maps to the MQP text and Banca to the MQB
                        ' text. Any other lato leaves just "Quota: " before the operator.
                        strDescr = strDescr & My.Resources.RisorseBT.Quota & ": "
                        If pc.lato = STRTG_tipoLato.Punta Then
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP
                        ElseIf pc.lato = STRTG_tipoLato.Banca Then
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB
                        End If
                        ' Operators are always rendered with GetEnumDescription, not the Loc
                        ' variant used for selections and quote types. The line then ends with the
                        ' reference built above and vbCrLf, so the exclusion flag starts on its
                        ' own line.
                        strDescr = strDescr & " " & GetEnumDescription(pc.operatore) & " " & strRif & vbCrLf
                        ' IIf evaluates both resource strings before choosing one and returns an
                        ' Object, which & converts back to text. The same yes/no pattern recurs
                        ' wherever a boolean flag is printed in this method.
                        strDescr = strDescr & My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(pc.escludimiescommesse, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO) & vbCrLf
                    End If
                    ' The whole block is written in one call. When pc is Nothing, strDescr is
                    ' still the empty string, so a single blank line is written under the
                    ' parameters heading.
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)
                ' The spread branch shares the parameter class and the selection logic with
                ' QuotaPrimoLivBook, but it has a single, simpler reference value.
                Case STRTG_tipoCondizione.SpreadPuntaBancaSelezione
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    Dim strDescr As String = ""
                    If pc Is Nothing = False Then
                        If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            strDescr = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                        Else
                            strDescr = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                        End If
                        ' The spread reference is printed from the integer RiferimentoInt, and
                        ' RiferimentoDec is not read here. For example, operator ">=" with
                        ' RiferimentoInt 3 prints the spread label, ">=" and "3".
                        strDescr = strDescr & My.Resources.RisorseBT.CONDIZIONE_SpreadPuntaBancaSelezione & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString & vbCrLf
                        ' This branch uses the spread-specific wording of the exclusion flag
                        ' (STRTG_Escludi_Mie_Scomm_Spread), not the general text used by
                        ' QuotaPrimoLivBook.
                        strDescr = strDescr & My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm_Spread & " " & IIf(pc.escludimiescommesse, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO) & vbCrLf
                    End If
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)
                Case STRTG_tipoCondizione.StrategiaApplicata
                    ' StrategiaApplicata shows whether the condition requires the named strategy
                    ' to be running or stopped, and the name prefix it matches.
                    Dim pc As clPC_StrategiaApplicata = condizione.ParametriCond
                    If pc Is Nothing = False Then
                        Dim strDescr As String = ""
                        ' inesecuzione chooses between the running and the stopped texts. No other
                        ' field affects the first line.
                        strDescr = strDescr & My.Resources.RisorseBT.CONDIZIONE_StrategiaApplicata & " " & IIf(pc.inesecuzione, My.Resources.RisorseBT.Strategia_In_Esecuzione, My.Resources.RisorseBT.Strategia_arrestata) & vbCrLf
                        ' The prefix label reuses the "starts with" text of the text-comparison
                        ' operators, followed by inizionome exactly as stored.
                        strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoOpConfTesto_IniziaPer & " " & pc.inizionome & vbCrLf
                        ' This call sits inside the Nothing check, so a missing parameter object
                        ' writes nothing at all for this type. Most other guarded branches write
                        ' an empty line instead.
                        ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)
                    End If

                Case STRTG_tipoCondizione.PL_Conto
                    ' PL_Conto lists the account profit-and-loss threshold, the time window, the
                    ' market types and the sports it covers, in that order.
                    Dim pc As clPC_PLConto = condizione.ParametriCond
                    Dim strDescr As String = ""
                    If pc Is Nothing = False Then
                        ' The threshold is printed with plain ToString, not with the "C2" currency
                        ' format used by ContaScommesse and SaldoContoBetfair.
                        strDescr = strDescr & My.Resources.RisorseBT.CONDIZIONE_PL_Conto & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString & vbCrLf
                        strDescr = strDescr & vbCrLf & My.Resources.RisorseBT.Intervallo_temporale & ": "
                        If pc.oggi Then
                            strDescr = strDescr & MaiuscolaIniziale(My.Resources.RisorseBT.oggi) & vbCrLf
                        Else
                            If pc.minuti Then
                                ' NroUltimeOre holds the count for either unit, and the minuti
                                ' flag decides which unit applies. For example, 3 with minuti set
                                ' reads as the last 3 minutes, and the same 3 without it reads as
                                ' the last 3 hours. The today flag takes precedence over both.
                                strDescr = strDescr & String.Format(My.Resources.RisorseBT.Ultimi_X_minuti, pc.NroUltimeOre.ToString) & vbCrLf
                            Else
                                strDescr = strDescr & String.Format(My.Resources.RisorseBT.Ultime_X_ore, pc.NroUltimeOre.ToString) & vbCrLf
                            End If
                        End If
                        ' Market types are printed one per line exactly as stored in
                        ' listatipimercato. They are not passed through TraduciMarketType, unlike
                        ' the TipoMercato branch and the market footer.
                        strDescr = strDescr & vbCrLf & My.Resources.RisorseBT.Tipi_Mercato & ":" & vbCrLf
                        ' Empty market-type or sport lists still print their headings, with
                        ' nothing beneath them.
                        For Each TM As String In pc.listatipimercato
                            strDescr = strDescr & TM & vbCrLf
                        Next
                        strDescr = strDescr & vbCrLf & My.Resources.RisorseBT.Considera_sport & vbCrLf
                        ' Sport ids are stored as strings, and each one is turned into a display
                        ' name by getSportNameById, one line per id, in list order.
                        For Each sportId As String In pc.listaidSportStr
                            strDescr = strDescr & getSportNameById(sportId) & vbCrLf
                        Next
                    End If
                    ' This call is outside the Nothing check, so a missing parameter object still
                    ' produces one empty line.
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.TempoNonSospesoMKT
                    ' TempoNonSospesoMKT describes how long the market has been unsuspended,
                    ' printing the operator and the span in the unit chosen by unitamisura.
                    Dim pc As clPC_DeltaT = condizione.ParametriCond
                    Dim strDescr As String = ""
                    If pc Is Nothing = False Then
                        strDescr = My.Resources.RisorseBT.CONDIZIONE_TempoNonSospesoMKT & " "
                        ' unitamisura picks both the Total* property and the unit word. Any other
                        ' value leaves strDescr as the label followed by a space, with no operator
                        ' or amount.
                        Select Case pc.unitamisura
                            Case STRTG_tipoUnitaTempo.secondi
                                ' Total* is used so the whole span is expressed in the chosen
                                ' unit. For example, 90 seconds shown in minutes prints 1.5.
                                ' Math.Abs shows the magnitude whatever the sign stored in deltat.
                                strDescr = strDescr & GetEnumDescription(pc.operatore) & " " & Math.Abs(pc.deltat.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & vbCrLf
                            Case STRTG_tipoUnitaTempo.minuti
                                ' For example, a deltat of 2 hours shown in minutes prints 120. A
                                ' deltat of -45 minutes prints 45, because of Math.Abs.
                                strDescr = strDescr & GetEnumDescription(pc.operatore) & " " & Math.Abs(pc.deltat.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & vbCrLf
                            Case STRTG_tipoUnitaTempo.ore
                                strDescr = strDescr & GetEnumDescription(pc.operatore) & " " & Math.Abs(pc.deltat.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & vbCrLf
                        End Select
                    End If
                    ' The line is written even when pc is Nothing, in which case it is empty.
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.PercentualeBookMKT
                    ' PercentualeBookMKT describes the book percentage on one side of the market,
                    ' compared against RiferimentoDec.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond

                    Dim strDescr As String = ""
                    ' Only Punta selects the back-book text. Banca and any other lato value fall
                    ' to the Else branch and print the lay-book text.
                    If pc.lato = STRTG_tipoLato.Punta Then
                        strDescr = My.Resources.RisorseBT.Percentuale_book_punta & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString & vbCrLf
                    Else
                        strDescr = My.Resources.RisorseBT.Percentuale_book_banca & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString & vbCrLf
                    End If
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.RisultatoPartita
                    Dim pc As clPC_RisPartita = condizione.ParametriCond
                    ' The score line starts with the label and, for a first-half condition, the
                    ' Fine_Primo_Tempo text followed by two spaces. For example, fineprimotempo
                    ' True with golcasa 1 and golfuori 0 prints the label, the first-half text, "1
                    ' - 0".
                    Dim strDescr As String = My.Resources.RisorseBT.CONDIZIONE_RisultatoPartita & " "
                    If pc.fineprimotempo Then strDescr = strDescr & My.Resources.RisorseBT.Fine_Primo_Tempo & "  "
                    ' A negative goal count means any score for that team. For example, golcasa =
                    ' -1 and golfuori = 2 prints "Qualsiasi - 2".
                    If pc.golcasa < 0 Then
                        strDescr = strDescr & My.Resources.RisorseBT.Qualsiasi & " - "
                    Else
                        strDescr = strDescr & pc.golcasa.ToString() & " - "
                    End If

                    If pc.golfuori < 0 Then
                        strDescr = strDescr & My.Resources.RisorseBT.Qualsiasi & vbCrLf
                    Else
                        strDescr = strDescr & pc.golfuori.ToString() & vbCrLf
                    End If
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)
                    ' Setting the flag here adds the RISArrestaSeND line after the Select. The
                    ' score types are also in the footer's exclusion list, so no market section
                    ' follows.
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.StatoSelezione
                    Dim pc As clPC_StatoSelezione = condizione.ParametriCond
                    ' The required selection state is printed with ToString, not through
                    ' GetEnumDescriptionLoc as most enum values in this method are.
                    Dim strDescr As String = My.Resources.RisorseBT.CONDIZIONE_StatoSelezione & ": " & pc.statoselezione.ToString

                    Dim strSel As String = ""
                    ' "All selections" takes precedence. When it is set, the except-flag and the
                    ' specific selection are not shown.
                    If pc.ParametriSel.TutteLeSelezioni Then
                        strSel = strSel & My.Resources.RisorseBT.Tutte_Le_Selezioni & vbCrLf
                    Else
                        ' The except-flag line comes before the selection line, so the reader sees
                        ' "all except" and then the selection being excluded.
                        If pc.ParametriSel.TutteTranneSel Then
                            strSel = strSel & My.Resources.RisorseBT.Tutte_Le_Selezioni_Tranne_Indicate & vbCrLf
                        End If
                        If pc.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            strSel = strSel & My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc.ParametriSel) & vbCrLf
                        Else
                            strSel = strSel & My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.ParametriSel.sceltaSelezione) & getDescrizioneTipoSelezione(pc.ParametriSel) & vbCrLf
                        End If
                    End If

                    ' The state line and the selection part are joined with one vbCrLf and written
                    ' in a single call. When all selections are chosen, strSel is just that one
                    ' line.
                    strDescr = strDescr & vbCrLf & strSel

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.StatoMercato
                    Dim pc As clPC_StatoMercato = condizione.ParametriCond
                    ' StatoMercato prints the required market state through GetEnumDescriptionLoc.
                    Dim strDescr As String = My.Resources.RisorseBT.CONDIZIONE_StatoMercato & ": " & GetEnumDescriptionLoc(pc.statomercato)
                    ' A reason for suspension is added only when the required state is Sospeso.
                    If pc.statomercato = STRTG_statomercato.Sospeso Then strDescr = strDescr & " (" & GetEnumDescriptionLoc(pc.motivososp) & ")"
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.MercatoInGioco
                    ' In-play accepts two parameter classes. A boolean shows yes or no. An integer
                    ' uses 0 for no, 1 for yes and 2 for "will not be in play", and any other
                    ' integer shows the label alone. Other classes write nothing.
                    If TypeOf condizione.ParametriCond Is clPC_ValoreBooleano Then
                        Dim pc As clPC_ValoreBooleano = condizione.ParametriCond
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_MercatoInGioco & ": " & IIf(pc.valore, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO), True, False, temaSelezionato.genericFG, 10)
                    ElseIf TypeOf condizione.ParametriCond Is clPC_ValoreInteger Then
                        ' For example, valore 2 prints the in-play label followed by the
                        ' Non_Sarà_in_gioco text, and valore 5 prints the label and ": " only.
                        Dim pc As clPC_ValoreInteger = condizione.ParametriCond
                        Dim strRis As String = My.Resources.RisorseBT.CONDIZIONE_MercatoInGioco & ": "
                        If pc.valore = 0 Then
                            strRis = strRis & My.Resources.RisorseBT.NO
                        ElseIf pc.valore = 1 Then
                            strRis = strRis & My.Resources.RisorseBT.SI
                        ElseIf pc.valore = 2 Then
                            strRis = strRis & My.Resources.RisorseBT.Non_Sarà_in_gioco
                        End If
                        ' Both the boolean and the integer forms write one line each, with nothing
                        ' more for this type.
                        ScriviTXTDescr(txtbox, strRis, True, False, temaSelezionato.genericFG, 10)
                    End If

                Case STRTG_tipoCondizione.TipoMercato
                    ' TipoMercato names the single market type required by the condition.
                    Dim pc As clPC_TipoMercato = condizione.ParametriCond
                    ' The market type appears twice: first as its raw description, then in
                    ' brackets as the translated form of that same description.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_TipoMercato & " " & GetEnumDescription(pc.tipomercato) & " (" & TraduciMarketType(GetEnumDescription(pc.tipomercato)) & ")", True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.NumeroSelezioniMercato
                    ' NumeroSelezioniMercato compares the number of selections in the market.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    ' The count is taken from the integer RiferimentoInt. For example, operator
                    ' "<" and RiferimentoInt 4 prints the label, "<" and "4".
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_NumeroSelezioniMercato & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                    ' When tuttoilmercato is set, the selection count gets an extra line stating
                    ' that only active selections are counted.
                    If pc.tuttoilmercato Then ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Solo_selezioni_attive, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.VolumePercentuale
                    ' VolumePercentuale prints the selection and then a percentage threshold on
                    ' the same text block.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    Dim strDescr As String = ""
                    ' Qualsiasi_VM omits the enum description and goes straight to
                    ' getDescrizioneTipoSelezione's text, as in the other selection descriptions.
                    If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                        strDescr = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                    Else
                        strDescr = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                    End If
                    ' Nothing separates the selection text from the volume label, and the value is
                    ' followed by " %". For example, 12.5 ends the text with "12.5 %" under a
                    ' culture with a dot separator.
                    strDescr = strDescr & My.Resources.RisorseBT.CONDIZIONE_VolumePercentuale & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString & " %"
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.VolumeScambiato, STRTG_tipoCondizione.LiquiditaDisponibile
                    If TypeOf condizione.ParametriCond Is clPC_RiferimentoValore Then
                        Dim newcond As New clPC_VolumeLiquidita
                        ' Each field is read through its own CType of the same object. The seven
                        ' conversions all target the same instance, so the values copied are the
                        ' ones currently stored.
                        newcond.invertipos = CType(condizione.ParametriCond, clPC_RiferimentoValore).invertipos
                        newcond.RiferimentoDec = CType(condizione.ParametriCond, clPC_RiferimentoValore).RiferimentoDec
                        newcond.operatore = CType(condizione.ParametriCond, clPC_RiferimentoValore).operatore
                        newcond.tuttoilmercato = CType(condizione.ParametriCond, clPC_RiferimentoValore).tuttoilmercato
                        newcond.nomecontiene = CType(condizione.ParametriCond, clPC_RiferimentoValore).nomecontiene
                        newcond.sceltaSelezione = CType(condizione.ParametriCond, clPC_RiferimentoValore).sceltaSelezione
                        newcond.valorepos = CType(condizione.ParametriCond, clPC_RiferimentoValore).valorepos
                        ' This replaces the condition's parameter object in place, not only a
                        ' local copy. After this call the caller's condizione holds the
                        ' clPC_VolumeLiquidita instance. Only the seven fields copied above carry
                        ' over. Every other field (lato, tipoRangeQuote, the quota, delta and
                        ' formula settings) keeps whatever a new clPC_VolumeLiquidita starts with.
                        ' The range and side output below therefore reflects those starting values
                        ' for a converted condition.
                        condizione.ParametriCond = newcond
                    End If
                    ' After the conversion above, this cast always meets a clPC_VolumeLiquidita
                    ' for parameters that started as clPC_RiferimentoValore. Later calls for the
                    ' same condition find the converted object and skip the conversion.
                    Dim pc As clPC_VolumeLiquidita = condizione.ParametriCond

                    ' The side line is written only for available liquidity. Traded volume has no
                    ' side.
                    If condizione.tipo = STRTG_tipoCondizione.LiquiditaDisponibile Then
                        ' The side line comes before the main description, so for available
                        ' liquidity the reader sees the side first.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(pc.lato), True, False, temaSelezionato.genericFG, 10)
                    End If

                    ' strTitolo is built once and reused for both the whole-market text and the
                    ' single-selection text below.
                    Dim strTitolo As String
                    If condizione.tipo = STRTG_tipoCondizione.LiquiditaDisponibile Then
                        strTitolo = My.Resources.RisorseBT.CONDIZIONE_LiquiditaDisponibile
                    Else
                        strTitolo = My.Resources.RisorseBT.CONDIZIONE_VolumeScambiato
                    End If

                    Dim strDescr As String = ""
                    ' In whole-market mode no selection line is printed. The title is tagged with
                    ' the Mercato text in round brackets, then the operator and RiferimentoDec.
                    If pc.tuttoilmercato = True Then
                        'Intero mercato
                        strDescr = strTitolo & " (" & My.Resources.RisorseBT.Mercato & ") " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString
                    Else
                        'Singola selezione (@ quota)
                        If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            strDescr = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                        Else
                            strDescr = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                        End If
                        ' In single-selection mode the title moves to its own line after the
                        ' selection text, tagged with the Selezione text instead of Mercato.
                        strDescr = strDescr & vbCrLf & strTitolo & " (" & My.Resources.RisorseBT.Selezione & ") " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString
                    End If

                    ' This writes only the main description. The odds part follows after a blank
                    ' line, further down.
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                    Dim strRif1 As String = ""
                    Dim strRif2 As String = ""

                    ' strRif1 is built for both single-odds and range modes. strRif2 is built only
                    ' for a range. Neither is written here; both are emitted together after the
                    ' range heading further down. Any other tipoRangeQuote leaves both empty and
                    ' shows only the heading.
                    If pc.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or pc.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                        ' For example, a fixed quota_1 of 2.5 gives "Quota: 2.5 [" followed by the
                        ' localised QuotaFissa description and "]". A fixed quota has no delta and
                        ' no exclusion line.
                        If pc.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                            strRif1 = strRif1 & My.Resources.RisorseBT.Quota & ": " & pc.quota_1.ToString & " [" & GetEnumDescriptionLoc(pc.tipoquota_1) & "]" & vbCrLf
                        Else
                            ' A tipoquota_1 that is neither QuotaFissa nor in this list adds no
                            ' quota line and no delta. The exclusion and previous-bet block that
                            ' follows still runs for it.
                            If pc.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.UQS _
                                Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata _
                                Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca _
                                Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM _
                                Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                ' The listed types first get a line naming the quote type.
                                ' Formula, stored-value and memorised-value types then add their
                                ' own detail, and every listed type can add a delta.
                                strRif1 = strRif1 & My.Resources.RisorseBT.Quota & ": " & GetEnumDescriptionLoc(pc.tipoquota_1) & vbCrLf
                                If pc.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Formula and FormulaQM both print the formula text
                                    ' formulaquota_1 in square brackets on its own line.
                                    strRif1 = strRif1 & "[" & pc.formulaquota_1 & "]" & vbCrLf
                                ElseIf pc.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' The stored-value and memorised-value lines end without
                                    ' vbCrLf. Any delta text that follows continues on the same
                                    ' line, whereas after a formula it starts on a new one.
                                    strRif1 = strRif1 & strategia.getVPNameAndValueFromId(pc.idQuotaPredef_1) + " [" & GetEnumDescriptionLoc(pc.tipoquota_1) & "]"
                                ElseIf pc.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' A memorised value prints its name svNome_1 and its location
                                    ' svDove_1, localised, in square brackets.
                                    strRif1 = strRif1 & "[" & pc.svNome_1 & ", " & GetEnumDescriptionLoc(pc.svDove_1) & "]"
                                End If
                                If pc.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Tick deltas use >= 0, so a zero tick delta prints as "più 0
                                    ' ticks". The decimal deltas below use > 0, so a zero decimal
                                    ' delta prints as "meno 0". Math.Abs removes the sign, because
                                    ' the word già carries it.
                                    If pc.deltaticks_1 >= 0 Then
                                        strRif1 = strRif1 & " " & My.Resources.RisorseBT.più & " "
                                    Else
                                        strRif1 = strRif1 & " " & My.Resources.RisorseBT.meno & " "
                                    End If
                                    ' For example, deltaticks_1 = -3 appends " meno 3 ticks", and
                                    ' 2 appends " più 2 ticks". The word "ticks" is literal text,
                                    ' not a resource.
                                    strRif1 = strRif1 & Math.Abs(pc.deltaticks_1).ToString & " ticks" & vbCrLf
                                ElseIf pc.deltaTipo_1 = STRTG_tipoDeltaQuota.quota Then
                                    If pc.deltaDec_1 > 0 Then
                                        strRif1 = strRif1 & " " & My.Resources.RisorseBT.più & " "
                                    Else
                                        strRif1 = strRif1 & " " & My.Resources.RisorseBT.meno & " "
                                    End If
                                    ' For example, deltaDec_1 = 0.05 with the quota delta appends
                                    ' " più 0.05", and -0.05 appends " meno 0.05".
                                    strRif1 = strRif1 & Math.Abs(pc.deltaDec_1).ToString & vbCrLf
                                ElseIf pc.deltaTipo_1 = STRTG_tipoDeltaQuota.perc_quota Then
                                    If pc.deltaDec_1 > 0 Then
                                        strRif1 = strRif1 & " " & My.Resources.RisorseBT.più & " "
                                    Else
                                        strRif1 = strRif1 & " " & My.Resources.RisorseBT.meno & " "
                                    End If
                                    ' The suffix "%  su quota" is literal Italian text with two
                                    ' spaces, not a resource, so it is not translated with the
                                    ' rest of the description.
                                    strRif1 = strRif1 & Math.Abs(pc.deltaDec_1).ToString & "%  su quota" & vbCrLf
                                ElseIf pc.deltaTipo_1 = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                                    If pc.deltaDec_1 > 0 Then
                                        strRif1 = strRif1 & " " & My.Resources.RisorseBT.più & " "
                                    Else
                                        strRif1 = strRif1 & " " & My.Resources.RisorseBT.meno & " "
                                    End If
                                    ' For example, deltaDec_1 = 10 in this mode appends " più 10%
                                    ' su (quota-1)". The suffix is again literal text.
                                    strRif1 = strRif1 & Math.Abs(pc.deltaDec_1).ToString & "%  su (quota-1)" & vbCrLf
                                End If
                            End If

                            ' The exclude-my-bets flag is shown only for the best back and best
                            ' lay odds. It is appended without a line break because strRif1 is
                            ' passed as a whole to ScriviTXTDescr.
                            If pc.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or pc.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Then
                                strRif1 = strRif1 & My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(pc.escludimiescommesse_1, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO)
                            ElseIf pc.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                ' The previous-bet block is indented by leading spaces: one space
                                ' for the reference kind and the match-state heading, and two for
                                ' the side and each ticked match state.
                                strRif1 = strRif1 & My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf
                                ' For a previous-bet reference, each ticked match state (fully
                                ' matched, partly matched, unmatched) gets its own indented line.
                                ' If none is ticked, only the heading appears.
                                strRif1 = strRif1 & " " & GetEnumDescriptionLoc(pc.tiporifprec_1) & vbCrLf
                                ' tiporifprecPB_1 is the side of the previous bet, shown through
                                ' GetEnumDescriptionLoc.
                                strRif1 = strRif1 & "  " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(pc.tiporifprecPB_1) & vbCrLf
                                strRif1 = strRif1 & " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf
                                If pc.RifPrecTotAbb_1 Then
                                    strRif1 = strRif1 & "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                                End If
                                If pc.RifPrecParzAbb_1 Then
                                    strRif1 = strRif1 & "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                                End If
                                If pc.RifPrecNonAbb_1 Then
                                    strRif1 = strRif1 & "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                                End If
                            End If
                        End If

                    End If

                    ' This block mirrors the strRif1 logic field for field, using the _2 members.
                    ' A change to how one end of the range is described has to be made in both
                    ' places.
                    If pc.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then

                        ' For a range, the "to" end is formatted exactly like the "from" end,
                        ' using quota_2 and the other _2 members.
                        If pc.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                            strRif2 = strRif2 & My.Resources.RisorseBT.Quota & ": " & pc.quota_2.ToString & " [" & GetEnumDescriptionLoc(pc.tipoquota_2) & "]" & vbCrLf
                        Else
                            If pc.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.UQS _
                                Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata _
                                Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca _
                                Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM _
                                Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                strRif2 = strRif2 & My.Resources.RisorseBT.Quota & ": " & GetEnumDescriptionLoc(pc.tipoquota_2) & vbCrLf
                                If pc.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    strRif2 = strRif2 & "[" & pc.formulaquota_2 & "]" & vbCrLf
                                ElseIf pc.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' As for the first end, a stored-value line here ends without
                                    ' vbCrLf, so any delta continues on the same line.
                                    strRif2 = strRif2 & strategia.getVPNameAndValueFromId(pc.idQuotaPredef_2) + " [" & GetEnumDescriptionLoc(pc.tipoquota_2) & "]"
                                ElseIf pc.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    strRif2 = strRif2 & "[" & pc.svNome_2 & ", " & GetEnumDescriptionLoc(pc.svDove_2) & "]"
                                End If
                                If pc.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                                    If pc.deltaticks_2 >= 0 Then
                                        strRif2 = strRif2 & " " & My.Resources.RisorseBT.più & " "
                                    Else
                                        strRif2 = strRif2 & " " & My.Resources.RisorseBT.meno & " "
                                    End If
                                    ' For example, deltaticks_2 = 0 appends " più 0 ticks",
                                    ' matching the first end's rule for zero tick deltas.
                                    strRif2 = strRif2 & Math.Abs(pc.deltaticks_2).ToString & " ticks" & vbCrLf
                                ElseIf pc.deltaTipo_2 = STRTG_tipoDeltaQuota.quota Then
                                    If pc.deltaDec_2 > 0 Then
                                        strRif2 = strRif2 & " " & My.Resources.RisorseBT.più & " "
                                    Else
                                        strRif2 = strRif2 & " " & My.Resources.RisorseBT.meno & " "
                                    End If
                                    strRif2 = strRif2 & Math.Abs(pc.deltaDec_2).ToString & vbCrLf
                                ElseIf pc.deltaTipo_2 = STRTG_tipoDeltaQuota.perc_quota Then
                                    If pc.deltaDec_2 > 0 Then
                                        strRif2 = strRif2 & " " & My.Resources.RisorseBT.più & " "
                                    Else
                                        strRif2 = strRif2 & " " & My.Resources.RisorseBT.meno & " "
                                    End If
                                    strRif2 = strRif2 & Math.Abs(pc.deltaDec_2).ToString & "%  su quota" & vbCrLf
                                ElseIf pc.deltaTipo_2 = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                                    If pc.deltaDec_2 > 0 Then
                                        strRif2 = strRif2 & " " & My.Resources.RisorseBT.più & " "
                                    Else
                                        strRif2 = strRif2 & " " & My.Resources.RisorseBT.meno & " "
                                    End If
                                    strRif2 = strRif2 & Math.Abs(pc.deltaDec_2).ToString & "%  su (quota-1)" & vbCrLf
                                End If
                            End If

                            If pc.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or pc.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Then
                                ' The exclude-my-bets flag for the "to" end reads
                                ' escludimiescommesse_2, independent of the flag for the first
                                ' end.
                                strRif2 = strRif2 & My.Resources.RisorseBT.STRTG_Escludi_Mie_Scomm & " " & IIf(pc.escludimiescommesse_2, My.Resources.RisorseBT.SI, My.Resources.RisorseBT.NO)
                            ElseIf pc.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                strRif2 = strRif2 & My.Resources.RisorseBT.STRTG_AZ_PIAZZA_Prec & vbCrLf
                                strRif2 = strRif2 & " " & GetEnumDescriptionLoc(pc.tiporifprec_2) & vbCrLf
                                strRif2 = strRif2 & "  " & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(pc.tiporifprecPB_2) & vbCrLf
                                strRif2 = strRif2 & " " & My.Resources.RisorseBT.Stato_Abbinamento & vbCrLf
                                If pc.RifPrecTotAbb_2 Then
                                    strRif2 = strRif2 & "  " & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                                End If
                                If pc.RifPrecParzAbb_2 Then
                                    strRif2 = strRif2 & "  " & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                                End If
                                If pc.RifPrecNonAbb_2 Then
                                    strRif2 = strRif2 & "  " & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                                End If
                            End If

                        End If

                    End If

                    ' An empty call separates the main description from the odds section. It is
                    ' written even when tipoRangeQuote matches neither mode.
                    ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
                    ' The heading shows the localised tipoRangeQuote for any value. For values
                    ' other than SingolaQuota and RangeQuote, nothing follows it.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Quote_Da_Considerare & ": " & GetEnumDescriptionLoc(pc.tipoRangeQuote), True, False, temaSelezionato.genericFG, 10)
                    ' In single mode only strRif1 is written. A range writes strRif1 under the
                    ' "from" heading and strRif2 under the "to" heading.
                    If pc.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Then
                        ScriviTXTDescr(txtbox, strRif1, True, False, temaSelezionato.genericFG, 10)
                    ElseIf pc.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                        ' The "from" and "to" headings are upper-cased with ToUpper to set them
                        ' apart from the detail lines beneath them.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Dalla_quota.ToUpper, True, False, temaSelezionato.genericFG, 10)
                        ScriviTXTDescr(txtbox, strRif1, True, False, temaSelezionato.genericFG, 10)
                        ' The leading vbCrLf adds a blank line between the "from" block and the
                        ' "to" heading.
                        ScriviTXTDescr(txtbox, vbCrLf & My.Resources.RisorseBT.Alla_quota.ToUpper, True, False, temaSelezionato.genericFG, 10)
                        ScriviTXTDescr(txtbox, strRif2, True, False, temaSelezionato.genericFG, 10)
                    End If

                Case STRTG_tipoCondizione.CashoutDisponibile
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond

                    Dim strRif As String
                    Dim strDescr As String = ""
                    ' For cashout, the two integers play different roles. RiferimentoInt2 picks
                    ' the source: 0 literal, 1 stored value looked up by idrif, 2 formula.
                    ' RiferimentoInt picks the unit: 0 currency, anything else percent. With a
                    ' source outside 0 to 2, strRif is never assigned; & treats that Nothing as
                    ' empty, so the line ends at the operator.
                    If pc.RiferimentoInt2 = 0 Then
                        If pc.RiferimentoInt = 0 Then
                            ' "C2" with BTNUMBERFORMAT gives two decimals and that format's
                            ' currency symbol. For example, 12.5 prints as 12.50 with the symbol.
                            ' The percent branch uses FormatNumber, which follows the current
                            ' culture, not BTNUMBERFORMAT.
                            strRif = pc.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                        Else
                            ' For example, 12.5 in percent mode prints "12.50 %" with the current
                            ' culture's separator.
                            strRif = FormatNumber(pc.RiferimentoDec, 2) & " %"
                        End If
                    ElseIf pc.RiferimentoInt2 = 1 Then
                        ' A stored-value source prints the name and value from
                        ' getVPNameAndValueFromId in square brackets, followed by the currency
                        ' symbol or " %". For example, currency mode adds " " and
                        ' BTNUMBERFORMAT.CurrencySymbol.
                        strRif = "[" & strategia.getVPNameAndValueFromId(pc.idrif) & "]"
                        If pc.RiferimentoInt = 0 Then
                            strRif = strRif & " " & BTNUMBERFORMAT.CurrencySymbol
                        Else
                            strRif = strRif & " %"
                        End If
                    ElseIf pc.RiferimentoInt2 = 2 Then
                        ' A formula source prints the Formula label and RiferimentoFormula in
                        ' brackets, with the same unit suffix rule as the stored-value source.
                        strRif = My.Resources.RisorseBT.CONDIZIONE_Formula & " [" & pc.RiferimentoFormula & "]"
                        If pc.RiferimentoInt = 0 Then
                            strRif = strRif & " " & BTNUMBERFORMAT.CurrencySymbol
                        Else
                            strRif = strRif & " %"
                        End If
                    End If

                    If pc.tuttoilmercato = True Then
                        'Intero mercato
                        strDescr = My.Resources.RisorseBT.CONDIZIONE_CashoutDisponibile & " (" & My.Resources.RisorseBT.Mercato & ") " & GetEnumDescription(pc.operatore) & " "
                    Else
                        'Singola selezione (@ quota)
                        If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            strDescr = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                        Else
                            strDescr = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                        End If
                        ' In single-selection mode the label follows the selection text without a
                        ' separator, tagged with the Selezione text.
                        strDescr = strDescr & My.Resources.RisorseBT.CONDIZIONE_CashoutDisponibile & " (" & My.Resources.RisorseBT.Selezione & ") " & GetEnumDescription(pc.operatore) & " "
                    End If
                    ' The reference from above completes the comparison line and vbCrLf closes it,
                    ' so any explanatory line below starts on a new line.
                    strDescr = strDescr & strRif & vbCrLf
                    ' These explanatory lines follow RiferimentoInt, so they describe what the
                    ' percentage refers to. 1 is relative to the cash balance and 2 is relative to
                    ' the exposure. Currency mode (0) adds no line.
                    If pc.RiferimentoInt = 1 Then
                        strDescr = strDescr & My.Resources.RisorseBT.Condizione_Cashout_riferimento_perc_cassa & vbCrLf
                    ElseIf pc.RiferimentoInt = 2 Then
                        strDescr = strDescr & My.Resources.RisorseBT.Condizione_Cashout_riferimento_perc_esposizione & vbCrLf
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)


                Case STRTG_tipoCondizione.ContaScommesse
                    ' ContaScommesse prints what is counted, the scope, the side, and then one
                    ' line per ticked bet category.
                    Dim pc As clPC_ContaScommesse = condizione.ParametriCond
                    Dim strDescr As String = My.Resources.RisorseBT.CONDIZIONE_ContaScommesse & vbCrLf
                    ' tipocalcolo 1 compares the matched stake and 2 the unmatched stake, both as
                    ' currency. Any other value compares the number of bets, using RiferimentoInt
                    ' instead of RiferimentoDec.
                    If pc.tipocalcolo = 1 Then
                        ' For example, RiferimentoDec 20 prints "20.00" with BTNUMBERFORMAT's
                        ' currency symbol, after the matched-stake label and the operator.
                        strDescr = strDescr & My.Resources.RisorseBT.Importo_Scommesse & ", " & My.Resources.RisorseBT.Abbinate & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString("C2", BTNUMBERFORMAT) & vbCrLf
                    ElseIf pc.tipocalcolo = 2 Then
                        strDescr = strDescr & My.Resources.RisorseBT.Importo_Scommesse & ", " & My.Resources.RisorseBT.SC_Non_Abbinate & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString("C2", BTNUMBERFORMAT) & vbCrLf
                    Else
                        strDescr = strDescr & My.Resources.RisorseBT.Numero_Scommesse & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString & vbCrLf
                    End If
                    ' A whole-market count prints the Tutto_Il_Mercato line, and a
                    ' selection-scoped count prints the selection instead.
                    If pc.tuttoilmercato Then
                        strDescr = strDescr & My.Resources.RisorseBT.Tutto_Il_Mercato & vbCrLf
                    Else
                        If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            strDescr = strDescr & My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                        Else
                            strDescr = strDescr & My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                        End If
                    End If
                    ' In whole-market mode the side starts a new line after Tutto_Il_Mercato. In
                    ' selection mode no break is added here, so the side label follows
                    ' getDescrizioneTipoSelezione's text directly.
                    strDescr = strDescr & My.Resources.RisorseBT.Lato & ": " & GetEnumDescriptionLoc(pc.lato) & vbCrLf
                    ' Each ticked category is added as its own line under this heading. If none is
                    ' ticked, the heading ends the block.
                    strDescr = strDescr & My.Resources.RisorseBT.SC_tipo & ":" & vbCrLf
                    If pc.tipoNonAbb Then strDescr = strDescr & My.Resources.RisorseBT.SC_Non_Abbinate & vbCrLf
                    If pc.tipoAbb Then strDescr = strDescr & My.Resources.RisorseBT.SC_Abbinate_totalmente & vbCrLf
                    If pc.tipoParzAbb Then strDescr = strDescr & My.Resources.RisorseBT.SC_Abbinate_Parzialmente & vbCrLf
                    ' The last three flags reuse texts from the cancel-action resources: trading
                    ' closures, stop losses and conditional bets.
                    If pc.chiusuretrading Then strDescr = strDescr & My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_ChiusureTrade & vbCrLf
                    If pc.stoplosses Then strDescr = strDescr & My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_SL_Trade & vbCrLf
                    If pc.scommcond Then strDescr = strDescr & My.Resources.RisorseBT.STRTG_AZ_Canc_Tipo_SC_Cond & vbCrLf

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)


                Case STRTG_tipoCondizione.NumeroEsecRegola
                    ' NumeroEsecRegola compares how many times a rule of the strategy has run.
                    ' RiferimentoLng is the count printed after the operator.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    ' The rule is looked up by idrif converted to text. If no rule matches,
                    ' nothing is written for this condition.
                    Dim reg As clRegola = strategia.getRegolaById(CStr(pc.idrif))
                    If reg Is Nothing = False Then
                        ' The rule is shown by its current name from clRegola, not by its id, so
                        ' renaming a rule changes this text.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_NumeroEsecRegola & " " & reg.nome & ":" & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoLng.ToString, True, False, temaSelezionato.genericFG, 10)
                    End If
                Case STRTG_tipoCondizione.NumeroGoalsPartita
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    ' The goal count is the integer RiferimentoInt. For example, operator ">" and
                    ' 2 prints the label, ">" and "2".
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_NumeroGoalsPartita & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.RelazioneGoals
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    If pc Is Nothing = False Then
                        ' In this branch tuttoilmercato marks the first-half variant, not the
                        ' whole market. Its label is written with False in the third argument,
                        ' unlike the relation line.
                        If pc.tuttoilmercato = True Then
                            ' The first-half label is written as a separate call that ends with
                            ' two spaces, ahead of the goal relation.
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Fine_Primo_Tempo & "  ", False, False, temaSelezionato.genericFG, 10)
                        End If
                        ' RiferimentoLng 0 reads as plus and any other value as minus.
                        ' RiferimentoInt is the goal difference shown after it.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Goal_Casa & " " & GetEnumDescription(pc.operatore) & " " & My.Resources.RisorseBT.STRTG_Goal_Ospite & " " & IIf(pc.RiferimentoLng = 0, My.Resources.RisorseBT.più, My.Resources.RisorseBT.meno) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                    End If
                    ' The flag is set even when pc is Nothing, so the RISArrestaSeND line still
                    ' follows with no relation shown above it.
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.ProfittoPerdita
                    ' ProfittoPerdita prints the profit or loss threshold, either for the whole
                    ' market or for one selection.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    Dim strDescr As String
                    If pc Is Nothing = False Then
                        If pc.tuttoilmercato = True Then
                            ' Only the whole-market form reads RiferimentoLng: 0 prints the
                            ' literal "(min)" and anything else "(max)". For example,
                            ' RiferimentoLng 1 with operator "<" and -10 prints the label,
                            ' "(Mercato)", "(max)", "<" and "-10".
                            strDescr = My.Resources.RisorseBT.CONDIZIONE_ProfittoPerdita & " (" & My.Resources.RisorseBT.Mercato & ") " & IIf(pc.RiferimentoLng = 0, "(min)", "(max)") & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString & vbCrLf
                        Else
                            If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                                strDescr = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                            Else
                                strDescr = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                            End If
                            ' The selection form omits the min/max tag and tags the label with the
                            ' Selezione text.
                            strDescr = strDescr & My.Resources.RisorseBT.CONDIZIONE_ProfittoPerdita & " (" & My.Resources.RisorseBT.Selezione & ") " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString & vbCrLf
                        End If
                    End If
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.PosizioneTradingSelezione
                    ' PosizioneTradingSelezione writes the selection on one line, then the allowed
                    ' trading positions and the threshold on the next.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    If pc Is Nothing = False Then
                        Dim strDescrScelta As String
                        If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                            strDescrScelta = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                        Else
                            strDescrScelta = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                        End If
                        ScriviTXTDescr(txtbox, strDescrScelta, True, False, temaSelezionato.genericFG, 10)

                        ' Three separate fields act as flags for the allowed positions.
                        ' RiferimentoInt = 1 adds back, RiferimentoLng = 1 adds equalised, and
                        ' idrif = 1 adds lay. Several can appear together. With none set, only the
                        ' threshold in brackets follows the label.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.POS_TRADING_Ammesse & ": " & IIf(pc.RiferimentoInt = 1, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " ", "") & IIf(pc.RiferimentoLng = 1, My.Resources.RisorseBT.POS_TRADING_EQUALIZZATA & " ", "") & IIf(pc.idrif = 1, My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " ", "") & " ( " & My.Resources.RisorseBT.valore_soglia & ": " & pc.RiferimentoDec.ToString & ")", True, False, temaSelezionato.genericFG, 10)
                    End If

                Case STRTG_tipoCondizione.EventiSquadra
                    ' EventiSquadra compares one match statistic for one team against a threshold.
                    ' The team word is built before pc is checked for Nothing.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    Dim strS As String = ""

                    ' RiferimentoLng picks the team: 0 home, 1 away, and any other value leaves
                    ' the team word empty. idrif then picks the statistic, from 1 to 8. Values
                    ' outside 1 to 8 write nothing.
                    Select Case pc.RiferimentoLng
                        Case 0
                            ' The team words are lower-cased with ToLower so they read
                            ' mid-sentence after the statistic name.
                            strS = My.Resources.RisorseBT.STRTG_EVENTI_SQ_CASA.ToLower()
                        Case 1
                            strS = My.Resources.RisorseBT.STRTG_EVENTI_SQ_OSPITE.ToLower()
                    End Select

                    If pc Is Nothing = False Then
                        Select Case pc.idrif
                            Case 1
                                ' Every statistic line has the same shape: the statistic name, the
                                ' team word, the operator and the value. For example, idrif 1,
                                ' RiferimentoLng 0 and RiferimentoInt 2 prints the yellow-cards
                                ' text, the home word, the operator and "2".
                                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_COND_EVENTI_GIALLI & " " & strS & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                            Case 2
                                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_COND_EVENTI_ROSSI & " " & strS & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                            Case 3
                                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Statistiche_calci_d_angolo & " " & strS & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                            Case 4
                                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Statistiche_Tiri_In_Porta & " " & strS & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                            Case 5
                                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Statistiche_Tiri_Fuori & " " & strS & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                            Case 6
                                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Statistiche_Tiri_Totali & " " & strS & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                            Case 7
                                ' Ball possession is the only statistic that adds " % " after its
                                ' name, before the team word.
                                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Possesso_palla & " % " & strS & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                            Case 8
                                ' Expected goals is the only statistic printed from
                                ' RiferimentoDec. The other seven use the integer RiferimentoInt.
                                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Statistiche_Goals_Previsti & " " & strS & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString, True, False, temaSelezionato.genericFG, 10)
                        End Select
                    End If
                    ' The flag is set after the Nothing check, so it applies whether or not a
                    ' statistic line was written.
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.PosizioneMieScommesse
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    If pc Is Nothing = False Then
                        ' This branch always puts the localised sceltaSelezione before
                        ' getDescrizioneTipoSelezione's text. It has no Qualsiasi_VM special case.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc), True, False, temaSelezionato.genericFG, 10)
                        ' The side is printed with pc.lato.ToString, the raw enum member name, not
                        ' with the localised description used elsewhere for lato.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Posizione_mie_scommesse & " " & My.Resources.RisorseBT.Lato & " " & pc.lato.ToString & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                    End If

                Case STRTG_tipoCondizione.ErisultatoImpossibile
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    ' ErisultatoImpossibile shows only the selection. It has no operator or value
                    ' to print.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc), True, False, temaSelezionato.genericFG, 10)
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.SaldoContoBetfair
                    ' SaldoContoBetfair prints one comparison line, either for the account balance
                    ' or for the exposure.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    ' tuttoilmercato switches this type between the account balance and the
                    ' exposure. Both are compared against RiferimentoDec as currency.
                    If pc.tuttoilmercato Then
                        ' For example, RiferimentoDec 500 prints "500.00" with BTNUMBERFORMAT's
                        ' currency symbol after the balance label and the operator.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_SaldoContoBetfair & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString("C2", BTNUMBERFORMAT), True, False, temaSelezionato.genericFG, 10)
                    Else
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Esposizione & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoDec.ToString("C2", BTNUMBERFORMAT), True, False, temaSelezionato.genericFG, 10)
                    End If

                Case STRTG_tipoCondizione.ValoreScambiatoSelezione
                    ' ValoreScambiatoSelezione prints three lines: the selection, the sides packed
                    ' in RiferimentoLng, and the traded-value comparison.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    Dim strDescrLato As String = ""

                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc), True, False, temaSelezionato.genericFG, 10)


                    ' RiferimentoLng packs the sides as decimal digits. A units digit of 1 adds
                    ' Punta, a tens digit of 1 adds Banca, and any value above 99 adds the
                    ' undefined-outcome text. For example, 11 gives "Punta Banca", 101 gives Punta
                    ' plus the undefined text, and 111 gives all three. The Banca test lists 10,
                    ' 11, 110 and 111 explicitly, so other tens-digit values such as 12 add no
                    ' Banca.
                    If pc.RiferimentoLng Mod 10 = 1 Then
                        strDescrLato = strDescrLato & GetEnumDescriptionLoc(STRTG_tipoLato.Punta) & " "
                    End If

                    If pc.RiferimentoLng = 10 Or pc.RiferimentoLng = 11 Or pc.RiferimentoLng = 110 Or pc.RiferimentoLng = 111 Then
                        strDescrLato = strDescrLato & GetEnumDescriptionLoc(STRTG_tipoLato.Banca) & " "
                    End If

                    ' Any value from 100 up adds the undefined-outcome text, whatever its lower
                    ' digits are.
                    If pc.RiferimentoLng > 99 Then
                        strDescrLato = strDescrLato & My.Resources.RisorseBT.MM_Esito_Indefinito
                    End If

                    ' Each side name is appended with a trailing space. Trim drops that space when
                    ' no undefined-outcome text follows.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Lato & ": " & strDescrLato.Trim, True, False, temaSelezionato.genericFG, 10)

                    Dim strDescr As String
                    ' RiferimentoInt picks which traded value is compared: 0 is UVS and anything
                    ' else is VSA. The literal reference (RiferimentoInt2 = 0) is always formatted
                    ' as currency. Only the stored-value reference appends a currency or percent
                    ' sign, based on RiferimentoInt.
                    If pc.RiferimentoInt = 0 Then
                        strDescr = My.Resources.RisorseBT.TipoValore_UVS
                    Else
                        strDescr = My.Resources.RisorseBT.TipoValore_VSA
                    End If
                    ' strRif starts with the value kind and the operator. A RiferimentoInt2
                    ' outside 0 to 2 leaves it at that, ending with the operator and a space.
                    Dim strRif As String = strDescr & " " & GetEnumDescription(pc.operatore) & " "
                    If pc.RiferimentoInt2 = 0 Then
                        strRif = strRif & pc.RiferimentoDec.ToString("C2", BTNUMBERFORMAT)
                    ElseIf pc.RiferimentoInt2 = 2 Then
                        strRif = strRif & My.Resources.RisorseBT.CONDIZIONE_Formula & " [" & pc.RiferimentoFormula & "]"
                    ElseIf pc.RiferimentoInt2 = 1 Then
                        ' For example, a stored value with RiferimentoInt 0 prints its name and
                        ' value in brackets, followed by a space and BTNUMBERFORMAT's currency
                        ' symbol.
                        strRif = strRif & "[" & strategia.getVPNameAndValueFromId(pc.idrif) & "]"
                        If pc.RiferimentoInt = 0 Then
                            strRif = strRif & " " & BTNUMBERFORMAT.CurrencySymbol
                        Else
                            strRif = strRif & " %"
                        End If
                    End If

                    ScriviTXTDescr(txtbox, strRif, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.ConfrontaQuoteSelezioni
                    ' ConfrontaQuoteSelezioni compares an odds value of selection A against one of
                    ' selection B, shifted by a delta. It writes each selection on its own line
                    ' and then the comparison.
                    Dim pc As clPC_ConfrontaSelezioni = condizione.ParametriCond

                    Dim strDescr As String
                    strDescr = My.Resources.RisorseBT.Selezione & " A: " & GetEnumDescriptionLoc(pc.sceltaSelezione1) & " "
                    ' A name-based choice shows the stored text in double quotes. For example,
                    ' NomeContiene with nomecontiene1 "Over" prints the localised choice and
                    ' "Over" in quotes.
                    If pc.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or pc.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                        strDescr = strDescr & """" & pc.nomecontiene1 & """"
                    ElseIf pc.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                        ' SelezioneManuale is zero-based and shown one-based, so a stored 0 prints
                        ' "sel. 1". The position value valorepos is printed as stored.
                        strDescr = strDescr & "(sel. " & (pc.SelezioneManuale1 + 1).ToString & ")"
                    Else
                        ' For example, valorepos1 = 2 with invertipos1 set prints "(pos. 2 - ",
                        ' the Ordine_Invertito text and ")". Without inversion it prints "(pos.
                        ' 2)".
                        strDescr = strDescr & "(pos. " & pc.valorepos1.ToString & IIf(pc.invertipos1, " - " & My.Resources.RisorseBT.Ordine_Invertito & ")", ")")
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)
                    ' Selection B is formatted by the same rules as selection A, using the members
                    ' ending in 2.
                    strDescr = My.Resources.RisorseBT.Selezione & " B: " & GetEnumDescriptionLoc(pc.sceltaSelezione2) & " "
                    If pc.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or pc.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                        strDescr = strDescr & """" & pc.nomecontiene2 & """"
                    ElseIf pc.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                        strDescr = strDescr & "(sel. " & (pc.SelezioneManuale2 + 1).ToString & ")"
                    Else
                        strDescr = strDescr & "(pos. " & pc.valorepos2.ToString & IIf(pc.invertipos2, " - " & My.Resources.RisorseBT.Ordine_Invertito & ")", ")")
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                    strDescr = ""
                    ' tipoquota1 maps eight comparison types to the resource texts of the matching
                    ' bet-odds types. Any other value leaves strDescr empty, so the line starts
                    ' with the space added below.
                    Select Case pc.tipoquota1
                        Case STRTG_tipoQuotaConfronto.Migl_Quota_Punta
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP
                        Case STRTG_tipoQuotaConfronto.Migl_Quota_Banca
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB
                        Case STRTG_tipoQuotaConfronto.UQS
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_4UQS
                        Case STRTG_tipoQuotaConfronto.QMAXS
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_5QMAXS
                        Case STRTG_tipoQuotaConfronto.QMINS
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_6QMINS
                        Case STRTG_tipoQuotaConfronto.QPIUS
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_7QPIUS
                        Case STRTG_tipoQuotaConfronto.QMEDIASCPUNTA
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_9QMEDIASCPUNTA
                        Case STRTG_tipoQuotaConfronto.QMEDIASCBANCA
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_10QMEDIASCBANCA
                    End Select
                    ' After the A-side odds name come the Selezione text, "A" and the operator.
                    ' The B-side odds name follows directly.
                    strDescr = strDescr & " " & My.Resources.RisorseBT.Selezione & " A " & GetEnumDescription(pc.operatore) & " "
                    ' tipoquota2 is mapped with the same eight cases. An unmatched value leaves
                    ' nothing between the operator and the plus/minus part.
                    Select Case pc.tipoquota2
                        Case STRTG_tipoQuotaConfronto.Migl_Quota_Punta
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP
                        Case STRTG_tipoQuotaConfronto.Migl_Quota_Banca
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB
                        Case STRTG_tipoQuotaConfronto.UQS
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_4UQS
                        Case STRTG_tipoQuotaConfronto.QMAXS
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_5QMAXS
                        Case STRTG_tipoQuotaConfronto.QMINS
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_6QMINS
                        Case STRTG_tipoQuotaConfronto.QPIUS
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_7QPIUS
                        Case STRTG_tipoQuotaConfronto.QMEDIASCPUNTA
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_9QMEDIASCPUNTA
                        Case STRTG_tipoQuotaConfronto.QMEDIASCBANCA
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_10QMEDIASCBANCA
                    End Select

                    ' piuomeno 0 means plus and 1 means minus. Any other value omits the
                    ' "Selezione B" label as well, because that label is written only inside these
                    ' two cases.
                    Select Case pc.piuomeno
                        Case 0
                            strDescr = strDescr & " " & My.Resources.RisorseBT.Selezione & " B " & My.Resources.RisorseBT.più & " "
                        Case 1
                            strDescr = strDescr & " " & My.Resources.RisorseBT.Selezione & " B " & My.Resources.RisorseBT.meno & " "
                    End Select

                    ' Tick deltas read deltaticks. The three decimal modes read deltavol, and the
                    ' two percentage modes add a "%" after it.
                    If pc.tipodelta = STRTG_tipoDeltaQuota.ticks Then
                        ' The delta values are printed as stored, with no Math.Abs, because the
                        ' plus or minus word above already carries the direction.
                        strDescr = strDescr & pc.deltaticks.ToString & " " & My.Resources.RisorseBT.DeltaQuota1_Ticks
                    ElseIf pc.tipodelta = STRTG_tipoDeltaQuota.quota Then
                        strDescr = strDescr & pc.deltavol.ToString & " " & My.Resources.RisorseBT.DeltaQuota2_VariazQuota
                    ElseIf pc.tipodelta = STRTG_tipoDeltaQuota.perc_quota Then
                        ' For example, deltavol 5 in perc_quota mode appends "5% " and the
                        ' DeltaQuota3_PercQuota text.
                        strDescr = strDescr & pc.deltavol.ToString & "% " & My.Resources.RisorseBT.DeltaQuota3_PercQuota
                    ElseIf pc.tipodelta = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        strDescr = strDescr & pc.deltavol.ToString & "% " & My.Resources.RisorseBT.DeltaQuota4_PercQuotaMeno1
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.ConfrontoQuoteStorico
                    ' ConfrontoQuoteStorico compares selection A's odds at one time against
                    ' selection B's odds at another. Each side can be taken now or a set time ago.
                    Dim pc As clPC_ConfrontoQuoteStorico = condizione.ParametriCond

                    Dim strDescr As String
                    ' The selection lines use the same formatting as ConfrontaQuoteSelezioni: a
                    ' quoted name, a one-based manual index, or a position with the optional
                    ' inversion note.
                    strDescr = My.Resources.RisorseBT.Selezione & " A: " & GetEnumDescriptionLoc(pc.sceltaSelezione1) & " "
                    If pc.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or pc.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                        strDescr = strDescr & """" & pc.nomecontiene1 & """"
                    ElseIf pc.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                        strDescr = strDescr & "(sel. " & (pc.SelezioneManuale1 + 1).ToString & ")"
                    Else
                        strDescr = strDescr & "(pos. " & pc.valorepos1.ToString & IIf(pc.invertipos1, " - " & My.Resources.RisorseBT.Ordine_Invertito & ")", ")")
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)
                    strDescr = My.Resources.RisorseBT.Selezione & " B: " & GetEnumDescriptionLoc(pc.sceltaSelezione2) & " "

                    If pc.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or pc.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                        strDescr = strDescr & """" & pc.nomecontiene2 & """"
                    ElseIf pc.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                        strDescr = strDescr & "(sel. " & (pc.SelezioneManuale2 + 1).ToString & ")"
                    Else
                        strDescr = strDescr & "(pos. " & pc.valorepos2.ToString & IIf(pc.invertipos2, " - " & My.Resources.RisorseBT.Ordine_Invertito & ")", ")")
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                    strDescr = ""
                    ' The historical comparison recognises only best back, best lay and UQS. Any
                    ' other tipoquota1 or tipoquota2 leaves the quote name empty.
                    Select Case pc.tipoquota1
                        Case STRTG_tipoQuotaConfronto.Migl_Quota_Punta
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP
                        Case STRTG_tipoQuotaConfronto.Migl_Quota_Banca
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB
                        Case STRTG_tipoQuotaConfronto.UQS
                            strDescr = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_4UQS
                    End Select

                    strDescr = strDescr & " " & My.Resources.RisorseBT.Selezione & " A "
                    ' adesso1 set prints the Adesso text on its own line. Otherwise the elapsed
                    ' span is put into the format resource matching unitamisura1.
                    If pc.adesso1 = True Then
                        strDescr = strDescr & vbCrLf & My.Resources.RisorseBT.Valutata & " " & My.Resources.RisorseBT.Adesso & vbCrLf
                    Else
                        strDescr = strDescr & vbCrLf & My.Resources.RisorseBT.Valutata & " "
                        Select Case pc.unitamisura1
                            Case STRTG_tipoUnitaTempo.secondi
                                ' For example, a deltat1 of -30 seconds in the secondi unit passes
                                ' "30" into trascorso_secondi_fa. Any other unit leaves only the
                                ' Valutata label and a line break.
                                strDescr = strDescr & String.Format(My.Resources.RisorseBT.trascorso_secondi_fa, Math.Abs(pc.deltat1.TotalSeconds).ToString())
                            Case STRTG_tipoUnitaTempo.minuti
                                strDescr = strDescr & String.Format(My.Resources.RisorseBT.trascorso_minuti_fa, Math.Abs(pc.deltat1.TotalMinutes).ToString())
                            Case STRTG_tipoUnitaTempo.ore
                                strDescr = strDescr & String.Format(My.Resources.RisorseBT.trascorso_ore_fa, Math.Abs(pc.deltat1.TotalHours).ToString())
                        End Select
                        strDescr = strDescr & vbCrLf
                    End If

                    ' The operator gets a line of its own, between the A block and the B block.
                    strDescr = strDescr & GetEnumDescription(pc.operatore) & vbCrLf
                    Select Case pc.tipoquota2
                        Case STRTG_tipoQuotaConfronto.Migl_Quota_Punta
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP
                        Case STRTG_tipoQuotaConfronto.Migl_Quota_Banca
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB
                        Case STRTG_tipoQuotaConfronto.UQS
                            strDescr = strDescr & My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_4UQS
                    End Select

                    strDescr = strDescr & " " & My.Resources.RisorseBT.Selezione & " B "
                    ' The B side follows the same now-or-elapsed rule, reading adesso2,
                    ' unitamisura2 and deltat2.
                    If pc.adesso2 = True Then
                        strDescr = strDescr & vbCrLf & My.Resources.RisorseBT.Valutata & " " & My.Resources.RisorseBT.Adesso & vbCrLf
                    Else
                        strDescr = strDescr & vbCrLf & My.Resources.RisorseBT.Valutata
                        Select Case pc.unitamisura2
                            Case STRTG_tipoUnitaTempo.secondi
                                strDescr = strDescr & String.Format(My.Resources.RisorseBT.trascorso_secondi_fa, Math.Abs(pc.deltat2.TotalSeconds).ToString())
                            Case STRTG_tipoUnitaTempo.minuti
                                strDescr = strDescr & String.Format(My.Resources.RisorseBT.trascorso_minuti_fa, Math.Abs(pc.deltat2.TotalMinutes).ToString())
                            Case STRTG_tipoUnitaTempo.ore
                                strDescr = strDescr & String.Format(My.Resources.RisorseBT.trascorso_ore_fa, Math.Abs(pc.deltat2.TotalHours).ToString())
                        End Select
                        strDescr = strDescr & vbCrLf
                    End If

                    ' Here only the plus or minus word is written, with no "Selezione B" label.
                    ' Any other piuomeno value leaves both out, and the delta follows directly.
                    Select Case pc.piuomeno
                        Case 0
                            strDescr = strDescr & My.Resources.RisorseBT.più & " "
                        Case 1
                            strDescr = strDescr & My.Resources.RisorseBT.meno & " "
                    End Select

                    ' The delta is formatted as in ConfrontaQuoteSelezioni: deltaticks for ticks,
                    ' and deltavol with an optional "%" for the three decimal modes.
                    If pc.tipodelta = STRTG_tipoDeltaQuota.ticks Then
                        strDescr = strDescr & pc.deltaticks.ToString & " " & My.Resources.RisorseBT.DeltaQuota1_Ticks
                    ElseIf pc.tipodelta = STRTG_tipoDeltaQuota.quota Then
                        strDescr = strDescr & pc.deltavol.ToString & " " & My.Resources.RisorseBT.DeltaQuota2_VariazQuota
                    ElseIf pc.tipodelta = STRTG_tipoDeltaQuota.perc_quota Then
                        strDescr = strDescr & pc.deltavol.ToString & "% " & My.Resources.RisorseBT.DeltaQuota3_PercQuota
                    ElseIf pc.tipodelta = STRTG_tipoDeltaQuota.perc_quota_meno_uno Then
                        strDescr = strDescr & pc.deltavol.ToString & "% " & My.Resources.RisorseBT.DeltaQuota4_PercQuotaMeno1
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.ConfrontaVolumeSelezioni
                    ' ConfrontaVolumeSelezioni reuses clPC_ConfrontaSelezioni and the same
                    ' selection lines, then compares traded volumes with a currency delta.
                    Dim pc As clPC_ConfrontaSelezioni = condizione.ParametriCond

                    Dim strDescr As String
                    strDescr = My.Resources.RisorseBT.Selezione & " A: " & GetEnumDescriptionLoc(pc.sceltaSelezione1) & " "
                    If pc.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or pc.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                        strDescr = strDescr & """" & pc.nomecontiene1 & """"
                    ElseIf pc.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                        strDescr = strDescr & "(sel. " & (pc.SelezioneManuale1 + 1).ToString & ")"
                    Else
                        strDescr = strDescr & "(pos. " & pc.valorepos1.ToString & IIf(pc.invertipos1, " - " & My.Resources.RisorseBT.Ordine_Invertito & ")", ")")
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)
                    strDescr = My.Resources.RisorseBT.Selezione & " B: " & GetEnumDescriptionLoc(pc.sceltaSelezione2) & " "
                    If pc.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or pc.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                        strDescr = strDescr & """" & pc.nomecontiene2 & """"
                    ElseIf pc.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                        strDescr = strDescr & "(sel. " & (pc.SelezioneManuale2 + 1).ToString & ")"
                    Else
                        strDescr = strDescr & "(pos. " & pc.valorepos2.ToString & IIf(pc.invertipos2, " - " & My.Resources.RisorseBT.Ordine_Invertito & ")", ")")
                    End If

                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)
                    strDescr = ""
                    ' For volume comparisons deltavol is an amount, so it is printed as currency
                    ' with BTNUMBERFORMAT.
                    strDescr = strDescr & My.Resources.RisorseBT.Volume_selezione & " A " & GetEnumDescription(pc.operatore) & My.Resources.RisorseBT.Volume_selezione & " B "
                    Select Case pc.piuomeno
                        Case 0
                            strDescr = strDescr & My.Resources.RisorseBT.più
                        Case 1
                            strDescr = strDescr & My.Resources.RisorseBT.meno
                    End Select

                    ' For example, deltavol 250 prints "250.00" with BTNUMBERFORMAT's currency
                    ' symbol. A piuomeno other than 0 or 1 leaves only the space before it.
                    strDescr = strDescr & " " & pc.deltavol.ToString("C2", BTNUMBERFORMAT)
                    ScriviTXTDescr(txtbox, strDescr, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.Formula
                    Dim pc As clPC_Formula = condizione.ParametriCond
                    ' A Formula condition prints the formula text exactly as stored after the
                    ' label.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_Formula & ": " & pc.formula, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.TennisServizio
                    ' True means player A serves and False means player B. The same mapping
                    ' applies to the point-won type below.
                    If CType(condizione.ParametriCond, clPC_ValoreBooleano).valore = True Then
                        ' The player letter is inserted into the Tennis_Giocatore_Serve format
                        ' string with String.Format.
                        ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.Tennis_Giocatore_Serve, "A"), True, False, temaSelezionato.genericFG, 10)
                    Else
                        ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.Tennis_Giocatore_Serve, "B"), True, False, temaSelezionato.genericFG, 10)
                    End If
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.TennisPuntoVinto
                    If CType(condizione.ParametriCond, clPC_ValoreBooleano).valore = True Then
                        ' The point-won type uses two separate resource texts, one for each
                        ' player, not a format string.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Cond_Tennis_Punto_A, True, False, temaSelezionato.genericFG, 10)
                    Else
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Cond_Tennis_Punto_B, True, False, temaSelezionato.genericFG, 10)
                    End If
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.CalcioGoalSegnato
                    Dim pc As clPC_ValoreInteger = condizione.ParametriCond

                    ' valore2 is the number of seconds, inserted into the
                    ' Sono_trascorsi_X_secondi_da format string. This line is written before the
                    ' scoring side.
                    ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.Sono_trascorsi_X_secondi_da, pc.valore2.ToString), True, False, temaSelezionato.genericFG, 10)
                    ' valore 0, 1 and 2 select the home, away and both-team goal texts. Any other
                    ' value shows only the elapsed-seconds line above.
                    Select Case pc.valore
                        Case 0
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Cond_Calcio_Goal_H, True, False, temaSelezionato.genericFG, 10)
                        Case 1
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Cond_Calcio_Goal_A, True, False, temaSelezionato.genericFG, 10)
                        Case 2
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Cond_Calcio_Goal_HA, True, False, temaSelezionato.genericFG, 10)
                    End Select
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.TempoPartita
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    ' RiferimentoLng picks the match period: 0 first half, 1 second half, 2 the
                    ' range between them, 3 the interval. Any other value writes no period line.
                    Select Case pc.RiferimentoLng
                        Case 0
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.TempoPartita1T, True, False, temaSelezionato.genericFG, 10)
                        Case 1
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.TempoPartita2T, True, False, temaSelezionato.genericFG, 10)
                        Case 2
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.TempoPartita1To2T, True, False, temaSelezionato.genericFG, 10)
                        Case 3
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.TempoPartitaIntervallo, True, False, temaSelezionato.genericFG, 10)
                    End Select
                    If pc.RiferimentoLng = 0 Or pc.RiferimentoLng = 1 Or pc.RiferimentoLng = 2 Then
                        ' The minute comparison is shown for the first half, the second half and
                        ' the range between them. It is not shown for the interval (3) or any
                        ' other value.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.TempoPartitaMinuto & " " & GetEnumDescription(pc.operatore) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                    End If
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.TempoUltimoAbbin
                    ' TempoUltimoAbbin prints the time since the last match of bets, then either
                    ' the whole-market marker or the selection.
                    Dim pc As clPC_DeltaTScommesse = condizione.ParametriCond
                    If pc Is Nothing = False Then
                        Select Case pc.unitamisura
                            Case STRTG_tipoUnitaTempo.secondi
                                strOperazione = GetEnumDescription(pc.operatore) & " " & Math.Abs(pc.deltat.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                strOperazione = GetEnumDescription(pc.operatore) & " " & Math.Abs(pc.deltat.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                strOperazione = GetEnumDescription(pc.operatore) & " " & Math.Abs(pc.deltat.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select
                        ' strOperazione already holds the operator, the span and the unit, so it
                        ' is appended after the label as one piece.
                        ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_TempoDaUltimoAbbinamento & " " & strOperazione, True, False, temaSelezionato.genericFG, 10)

                        If pc.tuttoilmercato Then
                            ' Whole-market mode prints only the Mercato text in round brackets, on
                            ' its own line.
                            ScriviTXTDescr(txtbox, "(" & My.Resources.RisorseBT.Mercato & ")", True, False, temaSelezionato.genericFG, 10)
                        Else
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc), True, False, temaSelezionato.genericFG, 10)
                        End If
                    End If

                Case STRTG_tipoCondizione.TennisPunteggio
                    Dim pc As clPC_TennisPunteggio = condizione.ParametriCond
                    ' The player A heading uses the Giocatore text and A_da_a. It is built before
                    ' the Nothing check, so it is written even when pc is Nothing.
                    Dim strdescr As String = My.Resources.RisorseBT.Giocatore & " " & My.Resources.RisorseBT.A_da_a & ":" & vbCrLf
                    If pc Is Nothing = False Then
                        strdescr = strdescr & "  " & My.Resources.RisorseBT.Tennis_Set_Vinti & ": "
                        ' Nset and Ngames are stored shifted by one, so 0 means any count. A
                        ' stored value of n shows n - 1. For example, Nset(0) = 3 prints 2 sets
                        ' won. Index 0 is player A and index 1 is player B.
                        Select Case pc.Nset(0)
                            Case 0
                                strdescr = strdescr & My.Resources.RisorseBT.Qualsiasi & vbCrLf
                            Case Else
                                strdescr = strdescr & (pc.Nset(0) - 1).ToString & vbCrLf
                        End Select
                        strdescr = strdescr & "  " & My.Resources.RisorseBT.Tennis_Giochi_Vinti & ": "
                        ' Games use the same shift as sets. For example, Ngames(0) = 1 prints 0
                        ' games won, and 0 prints the any-count text.
                        Select Case pc.Ngames(0)
                            Case 0
                                strdescr = strdescr & My.Resources.RisorseBT.Qualsiasi & vbCrLf
                            Case Else
                                strdescr = strdescr & (pc.Ngames(0) - 1).ToString & vbCrLf
                        End Select
                        strdescr = strdescr & "  " & My.Resources.RisorseBT.Tennis_Punti & ": "
                        ' Nscore is a code, not a point count. 0 is any, 1 to 4 map to 0, 15, 30
                        ' and 40, and 5 is advantage. Any other value appends nothing, not even
                        ' the line break, so the next label runs on after "Tennis_Punti: ".
                        Select Case pc.Nscore(0)
                            Case 0
                                strdescr = strdescr & My.Resources.RisorseBT.Qualsiasi & vbCrLf
                            Case 1
                                strdescr = strdescr & "0" & vbCrLf
                            Case 2
                                strdescr = strdescr & "15" & vbCrLf
                            Case 3
                                strdescr = strdescr & "30" & vbCrLf
                            Case 4
                                strdescr = strdescr & "40" & vbCrLf
                            Case 5
                                strdescr = strdescr & My.Resources.RisorseBT.Tennis_Vantaggio & vbCrLf
                        End Select

                        ' Player B's heading is the Giocatore text followed by the literal " B:",
                        ' and its three lines read index 1 of each array.
                        strdescr = strdescr & My.Resources.RisorseBT.Giocatore & " B:" & vbCrLf
                        strdescr = strdescr & "  " & My.Resources.RisorseBT.Tennis_Set_Vinti & ": "
                        Select Case pc.Nset(1)
                            Case 0
                                strdescr = strdescr & My.Resources.RisorseBT.Qualsiasi & vbCrLf
                            Case Else
                                strdescr = strdescr & (pc.Nset(1) - 1).ToString & vbCrLf
                        End Select
                        strdescr = strdescr & "  " & My.Resources.RisorseBT.Tennis_Giochi_Vinti & ": "
                        Select Case pc.Ngames(1)
                            Case 0
                                strdescr = strdescr & My.Resources.RisorseBT.Qualsiasi & vbCrLf
                            Case Else
                                strdescr = strdescr & (pc.Ngames(1) - 1).ToString & vbCrLf
                        End Select
                        strdescr = strdescr & "  " & My.Resources.RisorseBT.Tennis_Punti & ": "
                        ' Player B's points use the same code table as player A. For example,
                        ' Nscore(1) = 3 prints "30".
                        Select Case pc.Nscore(1)
                            Case 0
                                strdescr = strdescr & My.Resources.RisorseBT.Qualsiasi & vbCrLf
                            Case 1
                                strdescr = strdescr & "0" & vbCrLf
                            Case 2
                                strdescr = strdescr & "15" & vbCrLf
                            Case 3
                                strdescr = strdescr & "30" & vbCrLf
                            Case 4
                                strdescr = strdescr & "40" & vbCrLf
                            Case 5
                                strdescr = strdescr & My.Resources.RisorseBT.Tennis_Vantaggio & vbCrLf
                        End Select

                    End If
                    ' Everything for both players goes out in one call, after the Nothing check
                    ' has closed.
                    ScriviTXTDescr(txtbox, strdescr, True, False, temaSelezionato.genericFG, 10)
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.TennisPunteggioRel
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    If pc Is Nothing = False Then
                        Dim strS As String = ""
                        ' idrif picks what is compared: 0 sets, 1 games, 2 points. Any other value
                        ' leaves the unit word empty on both sides.
                        Select Case pc.idrif
                            ' The sets word is the literal "Sets", while games and points come
                            ' from resources.
                            Case 0
                                strS = "Sets"
                            Case 1
                                strS = My.Resources.RisorseBT.Giochi
                            Case 2
                                strS = My.Resources.RisorseBT.Tennis_Punti
                        End Select
                        ' For example, idrif 1, RiferimentoLng 1 and RiferimentoInt 2 prints the
                        ' games word, the player A text, the operator, the games word, the player
                        ' B text, two spaces, the minus word and "2".
                        ScriviTXTDescr(txtbox, strS & " " & My.Resources.RisorseBT.Giocatore & " A " & GetEnumDescription(pc.operatore) & " " & strS & " " & My.Resources.RisorseBT.Giocatore & " B  " & IIf(pc.RiferimentoLng = 0, My.Resources.RisorseBT.più, My.Resources.RisorseBT.meno) & " " & pc.RiferimentoInt.ToString, True, False, temaSelezionato.genericFG, 10)
                    End If
                    abbinamentoRiportato = True

                Case STRTG_tipoCondizione.Racestatus
                    Dim pc As clPC_RaceStatus = condizione.ParametriCond
                    ' The required race status is printed with ToString on marketracestatus, not
                    ' through a localised description.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.CONDIZIONE_RaceStatus & ": " & pc.marketracestatus.ToString, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.RaceTimer
                    Dim pc As clPC_RaceTimer = condizione.ParametriCond
                    Dim strscrivi As String = ""
                    ' tipo picks one of four race timer names, 0 to 3. The operator and ValoreRif
                    ' follow, then the unit chosen by the second Select on the same tipo.
                    Select Case pc.tipo
                        Case 0
                            strscrivi = My.Resources.RisorseBT.STRTG_ENUM_TipoRaceTimer1
                        Case 1
                            strscrivi = My.Resources.RisorseBT.STRTG_ENUM_TipoRaceTimer2
                        Case 2
                            strscrivi = My.Resources.RisorseBT.STRTG_ENUM_TipoRaceTimer3
                        Case 3
                            strscrivi = My.Resources.RisorseBT.STRTG_ENUM_TipoRaceTimer4
                    End Select
                    strscrivi = strscrivi & " " & GetEnumDescription(pc.operatore) & " " & pc.ValoreRif.ToString & " "
                    Select Case pc.tipo
                        ' Race timer types 0 and 1 are measured in seconds, and types 2 and 3 in
                        ' percent. Any other tipo leaves both the name and the unit empty, and
                        ' only the operator and value remain.
                        Case 0, 1
                            strscrivi = strscrivi & My.Resources.RisorseBT.TIME_Secondi
                        Case 2, 3
                            strscrivi = strscrivi & "%"
                    End Select

                    ScriviTXTDescr(txtbox, strscrivi, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.PosSelOrd

                    ' PosSelOrd compares a selection's position in an ordering, named by tipoOrd,
                    ' against ValoreRif.
                    Dim pc As clPC_PosSelOrd = condizione.ParametriCond
                    Dim strScrivi As String = ""
                    ' Only these six ordering types have a label. Any other tipoOrd starts the
                    ' line with just the inversion note or the operator.
                    Select Case pc.tipoOrd
                        Case STRTG_tipoSelezione.PosBetfair
                            strScrivi = My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_1
                        Case STRTG_tipoSelezione.PosQuoteP
                            strScrivi = My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_2
                        Case STRTG_tipoSelezione.PosQuoteB
                            strScrivi = My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_3
                        Case STRTG_tipoSelezione.PosVolume
                            strScrivi = My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_4
                        Case STRTG_tipoSelezione.PosUQS
                            strScrivi = My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_5
                        Case STRTG_tipoSelezione.PLSeVince
                            strScrivi = My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_7
                    End Select

                    ' When inverti is set, the Ordine_Invertito text is added in round brackets
                    ' straight after the ordering name.
                    If pc.inverti Then
                        strScrivi = strScrivi & " (" & My.Resources.RisorseBT.Ordine_Invertito & ")"
                    End If
                    ' The line ends with the operator, ValoreRif and a trailing space. For
                    ' example, PosQuoteP with operator "=" and 1 prints that ordering's name, "="
                    ' and "1".
                    strScrivi = strScrivi & " " & GetEnumDescription(pc.operatore) & " " & pc.ValoreRif.ToString & " "

                    ScriviTXTDescr(txtbox, strScrivi, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.ValoreMemorizzato
                    ' ValoreMemorizzato first picks the scope: the strategy flag is tested before
                    ' the application flag, and only when both are off does valoredelmercato
                    ' choose market or selection.
                    Dim pc As clPC_StoredVaue = condizione.ParametriCond
                    Dim strScrivi As String = My.Resources.RisorseBT.CONDIZIONE_ValoreMemorizzato & " "
                    If pc.MemSuStrategia = True Then
                        strScrivi = My.Resources.RisorseBT.STRTG_Valori_mem_della_strategia & vbCrLf
                    ElseIf pc.MemSuApplicazione = True Then
                        strScrivi = My.Resources.RisorseBT.STRTG_Valori_mem_dell_applicazione & vbCrLf
                    Else
                        If pc.valoredelmercato Then
                            strScrivi = strScrivi & My.Resources.RisorseBT.del_mercato & vbCrLf
                        Else
                            strScrivi = strScrivi & My.Resources.RisorseBT.della_selezione & vbCrLf
                            ' A selection-scoped value also lists the selection, always with the
                            ' localised sceltaSelezione before getDescrizioneTipoSelezione's text.
                            strScrivi = strScrivi & My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc) & vbCrLf
                        End If
                    End If
                    ' The stored value's name follows the scope line, and then a comparison whose
                    ' operator and reference depend on tipovalore.
                    strScrivi = strScrivi & pc.nome & " "
                    If pc.tipovalore = STRTG_TipoStoredValue.tipo_integer Then
                        strScrivi = strScrivi & GetEnumDescription(pc.operatore) & " " & pc.valorerifint.ToString & vbCrLf
                    ElseIf pc.tipovalore = STRTG_TipoStoredValue.tipo_decimal Then
                        strScrivi = strScrivi & GetEnumDescription(pc.operatore) & " " & pc.valorerifdec.ToString & vbCrLf
                    ElseIf pc.tipovalore = STRTG_TipoStoredValue.tipo_string Then
                        ' String values use operatoretesto through GetEnumDescriptionLoc, not the
                        ' numeric operatore, and print valoreriftxt as stored.
                        strScrivi = strScrivi & GetEnumDescriptionLoc(pc.operatoretesto) & " " & pc.valoreriftxt & vbCrLf
                    ElseIf pc.tipovalore = STRTG_TipoStoredValue.tipo_odd Then
                        ' Odds values are converted with CStr, which follows the current culture,
                        ' as the parameterless ToString calls do.
                        strScrivi = strScrivi & GetEnumDescription(pc.operatore) & " " & CStr(pc.valorerifodd) & vbCrLf
                    ElseIf pc.tipovalore = STRTG_TipoStoredValue.tipo_datetime Then
                        ' tiporifdata 0 compares against a fixed date, printed with the general
                        ' "G" pattern of the current culture. 1 compares against now. In both
                        ' cases the line ends with vbCrLf, so the plus/minus and deltat.ToString
                        ' follow on the next line. deltat is always appended, even when it is
                        ' zero.
                        If pc.tiporifdata = 0 Then
                            strScrivi = strScrivi & GetEnumDescription(pc.operatore) & " " & pc.valorerifdatetime.ToString("G") & vbCrLf
                        ElseIf pc.tiporifdata = 1 Then
                            strScrivi = strScrivi & GetEnumDescription(pc.operatore) & " " & My.Resources.RisorseBT.Adesso & vbCrLf
                        End If
                        ' piuomenodata 0 adds the plus word, and any other value adds the minus
                        ' word.
                        If pc.piuomenodata = 0 Then
                            strScrivi = strScrivi & " " & My.Resources.RisorseBT.più & " "
                        Else
                            strScrivi = strScrivi & " " & My.Resources.RisorseBT.meno & " "
                        End If
                        strScrivi = strScrivi & pc.deltat.ToString
                    End If
                    ' A tipovalore outside the five handled kinds leaves only the scope and the
                    ' name in strScrivi.
                    ScriviTXTDescr(txtbox, strScrivi, True, False, temaSelezionato.genericFG, 10)

                Case STRTG_tipoCondizione.ScommessaInPiazzamento

                    ' ScommessaInPiazzamento shows only the scope: the whole-market text, or the
                    ' selection.
                    Dim pc As clPC_RiferimentoValore = condizione.ParametriCond
                    If pc Is Nothing = False Then
                        If pc.tuttoilmercato = True Then
                            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Tutto_Il_Mercato, True, False, temaSelezionato.genericFG, 10)
                        Else
                            Dim strDescrScelta As String
                            If pc.sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                                strDescrScelta = My.Resources.RisorseBT.Selezione & ": " & getDescrizioneTipoSelezione(pc)
                            Else
                                strDescrScelta = My.Resources.RisorseBT.Selezione & ": " & GetEnumDescriptionLoc(pc.sceltaSelezione) & getDescrizioneTipoSelezione(pc)
                            End If
                            ScriviTXTDescr(txtbox, strDescrScelta, True, False, temaSelezionato.genericFG, 10)
                        End If
                    End If

            End Select

            ' Only the types that set abbinamentoRiportato get this extra line. Which of the two
            ' texts appears depends solely on condizione.RISArrestaSeND. Adding a new score-based
            ' type needs both the flag set in its branch and, usually, an entry in the footer
            ' exclusion list below.
            If abbinamentoRiportato Then
                ' The two texts differ only in what happens when the score or match data is not
                ' available. RISArrestaSeND set prints STRTG_RIS_ND_Arresta, otherwise
                ' STRTG_RIS_ND_Cond_False.
                If condizione.RISArrestaSeND Then
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_RIS_ND_Arresta, True, False, temaSelezionato.genericFG, 10)
                Else
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_RIS_ND_Cond_False, True, False, temaSelezionato.genericFG, 10)
                End If
            End If


            ' The market footer is skipped for score, match-time, tennis, account and rule-count
            ' types. It is also skipped for CashoutDisponibile when RiferimentoLng is 1. The plain
            ' And operators evaluate every comparison, but the cashout test uses AndAlso so the
            ' cast to clPC_RiferimentoValore runs only for CashoutDisponibile. With And there,
            ' every other type would be cast too. Types whose parameters are another class would
            ' then throw into the Catch, and the footer would be lost.
            If condizione.tipo <> STRTG_tipoCondizione.NumeroGoalsPartita _
                And condizione.tipo <> STRTG_tipoCondizione.RisultatoPartita _
                And condizione.tipo <> STRTG_tipoCondizione.RelazioneGoals _
                And condizione.tipo <> STRTG_tipoCondizione.EventiSquadra _
                And condizione.tipo <> STRTG_tipoCondizione.ProfittoPerdita _
                And condizione.tipo <> STRTG_tipoCondizione.SaldoContoBetfair _
                And condizione.tipo <> STRTG_tipoCondizione.TempoPartita _
                And condizione.tipo <> STRTG_tipoCondizione.CalcioGoalSegnato _
                And condizione.tipo <> STRTG_tipoCondizione.TennisPunteggio _
                And condizione.tipo <> STRTG_tipoCondizione.TennisPunteggioRel _
                And condizione.tipo <> STRTG_tipoCondizione.TennisPuntoVinto _
                And condizione.tipo <> STRTG_tipoCondizione.TennisServizio _
                And condizione.tipo <> STRTG_tipoCondizione.NumeroEsecRegola _
                And Not (condizione.tipo = STRTG_tipoCondizione.CashoutDisponibile AndAlso CType(condizione.ParametriCond, clPC_RiferimentoValore).RiferimentoLng = 1) Then
                ' The footer starts with a blank line and the Mercato heading. Condition types
                ' with no Case in the Select still get it unless they are in the list above.
                ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Mercato, True, True, temaSelezionato.genericFG, 10)

                ' AltroMercato decides whether the condition is evaluated on another market of the
                ' event or on the market it belongs to.
                If condizione.AltroMercato = True Then
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Valuta_condizione_su_mkt, True, False, temaSelezionato.genericFG, 10)
                    ' AltroMercatoTipo.ToString gives the enum member name. That name is shown
                    ' raw, followed by its translation from TraduciMarketType.
                    ScriviTXTDescr(txtbox, condizione.AltroMercatoTipo.ToString & " (" & TraduciMarketType(condizione.AltroMercatoTipo.ToString) & ")", True, True, temaSelezionato.testoLVblu, 10)
                    ' The market id is shown only when one has been stored. An empty id leaves
                    ' only the market type.
                    If condizione.EXEC_AltroMercatoId <> "" Then
                        ' The id is written with the literal "id: " prefix in testoLVblu, the same
                        ' member as the market type line above.
                        ScriviTXTDescr(txtbox, "id: " & condizione.EXEC_AltroMercatoId, True, True, temaSelezionato.testoLVblu, 10)
                    End If
                Else
                    ' When AltroMercato is off, only the same-market text is shown.
                    ' AltroMercatoTipo and EXEC_AltroMercatoId are not read.
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Valuta_condizione_su_stesso_mkt, True, False, temaSelezionato.genericFG, 10)
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim strMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

End Module
