Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Module modStrategie

    ''' <summary>
    ''' Clears the box and writes a full description of the rule in a fixed order: heading and name,
    ''' status, optional description, start timing, stop timing, execution limits, the condition
    ''' summary and the action count. Everything runs inside one Try, so an exception partway
    ''' through leaves the lines already written and adds the error message after them.
    ''' </summary>
    Public Sub ShowRegola(ByRef regola As clRegola, ByRef txtbox As RichTextBox)
        Dim descrTempo As String
        Try
            ' Clearing happens inside the Try, so even a failure on the first write still ends
            ' with the error message in an emptied box.
            txtbox.Text = ""
            ' The heading and the rule name are the only lines written at size 12, which sets them
            ' apart from the size-10 body below.
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Regola, True, True, temaSelezionato.genericFG, 12)
            ScriviTXTDescr(txtbox, regola.nome, True, True, temaSelezionato.testoLVblu, 12)
            ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)

            ' The status line is green when the rule is active and red when it is not, the same
            ' convention ShowNodoCondizioni uses for nodes.
            If regola.attiva Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_ATTIVA, True, True, temaSelezionato.testoLVverde, 10)
            Else
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NON_ATTIVA, True, True, temaSelezionato.testoLVrosso, 10)
            End If

            ' The Nothing test comes first, and AndAlso skips the Length check when descrizione is
            ' Nothing, so a missing description and an empty one both leave out the whole section,
            ' heading included.
            If Not regola.descrizione Is Nothing AndAlso regola.descrizione.Length > 0 Then
                ' The leading vbCrLf adds an extra blank line above this heading, because no
                ' separate empty line is written before it.
                ScriviTXTDescr(txtbox, vbCrLf & My.Resources.RisorseBT.Descrizione.ToUpper, True, True, temaSelezionato.testoLVblu, 10)
                ScriviTXTDescr(txtbox, regola.descrizione, True, False, temaSelezionato.genericFG, 10)
            End If

            ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
            ' When no start is set, the Else branch writes the "no start condition" heading
            ' followed by the text for immediate activation.
            If regola.inizioimpostato Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Cond_Avvio_Si, True, True, temaSelezionato.genericFG, 10)

                ' Each timing type chooses its reference point. A fixed time prints a date. The
                ' other types print the size of deltatATT in the chosen unit, followed by a phrase
                ' naming the reference. A type not listed here reaches Case Else and adds nothing
                ' below the heading.
                Select Case regola.tipoAttivazione
                    Case STRTG_tipoTempoRegola.orario
                        ' "G" is the general date pattern with long time, and BTDATEFORMAT
                        ' supplies the culture-specific layout.
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.STRTG_Orario_Fisso & " " & regola.dataorafissaATT.ToString("G", BTDATEFORMAT), True, False, temaSelezionato.genericFG, 10)
                    Case STRTG_tipoTempoRegola.inizioEvento
                        ' This label line ends with ": " and is written as its own line, so the
                        ' offset text follows on the next line.
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.STRTG_Relativoinizioevento & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraATT
                            Case STRTG_tipoUnitaTempo.secondi
                                ' Math.Abs drops the sign because the dopo or prima_di word below
                                ' carries the direction. The Total properties return fractions, so
                                ' 90 seconds with the unit set to minuti prints "1.5 minuti". The
                                ' number uses the current culture's default Double format.
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select
                        ' Only a strictly positive offset counts as "after". For example,
                        ' deltatATT of -00:05:00 in minutes gives TotalMinutes -5, printed as 5,
                        ' and then TotalSeconds -300 selects prima_di. A zero offset also selects
                        ' prima_di. descrTempo already ends in a space, so this step adds a second
                        ' one.
                        If regola.deltatATT.TotalSeconds > 0 Then
                            descrTempo = descrTempo & " " & My.Resources.RisorseBT.STRTG_dopo & " "
                        Else
                            descrTempo = descrTempo & " " & My.Resources.RisorseBT.STRTG_prima_di & " "
                        End If
                        ' The sentence is completed with the reference point, giving text such as
                        ' "5 minuti  prima di" followed by the event-start word.
                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_inizio_evento

                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    ' For in-play timing no sign test is made. Only the magnitude is printed, and
                    ' it is always followed by the "after returning in play" phrase.
                    Case STRTG_tipoTempoRegola.inGioco
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.ENUM_STRTG_tipoTempoRegola_ingioco & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select
                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_dopo_ritorna_gioco
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    ' The reopen case follows the same pattern as in-play: the magnitude in the
                    ' chosen unit, then a fixed "after" phrase for the market reopening.
                    Case STRTG_tipoTempoRegola.tornaAperto
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.ENUM_STRTG_tipoTempoRegola_TornaAperto & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select

                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_Dopo_Ritorna_Aperto
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    ' The offset here counts from the rule's first execution and is again shown as
                    ' an unsigned amount followed by a fixed suffix.
                    Case STRTG_tipoTempoRegola.primaEsecuzioneRegola
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.ENUM_STRTG_tipoTempoRegola_primaEsecRegola & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select

                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_Dopo_Esec_Regola
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    ' The offset counts from strategy start, with the same unsigned magnitude and
                    ' the dopo_avvioStrategia suffix.
                    Case STRTG_tipoTempoRegola.avvioStrategia
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.ENUM_STRTG_tipoTempoRegola_avvioStrategia & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select

                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_dopo_avvioStrategia
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    ' Any other activation type writes only the "start condition set" heading and
                    ' nothing beneath it.
                    Case Else

                End Select


            Else
                ' With no start condition, these two lines say the rule applies immediately.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Cond_Avvio_No, True, True, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_regola_immediatamente, True, False, temaSelezionato.genericFG, 10)
            End If

            'DESCRIZIONE FINE
            ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
            ' The stop section mirrors the start section but reads tipoDisattivazione,
            ' dataorafissaDISATT, unitamisuraDISATT and deltatDISATT, so a change to one section's
            ' text usually needs the same change in the other.
            If regola.fineimpostata Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Reg_Cond_Stop_Si, True, True, temaSelezionato.genericFG, 10)

                Select Case regola.tipoDisattivazione
                    Case STRTG_tipoTempoRegola.orario
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.STRTG_Orario_Fisso & " " & regola.dataorafissaDISATT.ToString("G", BTDATEFORMAT), True, False, temaSelezionato.genericFG, 10)
                    Case STRTG_tipoTempoRegola.inizioEvento
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.STRTG_Relativoinizioevento & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraDISATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select

                        ' This uses the same sign rule as the start section: only a positive
                        ' deltatDISATT reads as "after", and zero or negative reads as "before".
                        If regola.deltatDISATT.TotalSeconds > 0 Then
                            descrTempo = descrTempo & " " & My.Resources.RisorseBT.STRTG_dopo & " "
                        Else
                            descrTempo = descrTempo & " " & My.Resources.RisorseBT.STRTG_prima_di & " "
                        End If

                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_inizio_evento
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    Case STRTG_tipoTempoRegola.inGioco
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.ENUM_STRTG_tipoTempoRegola_ingioco & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraDISATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select

                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_dopo_ritorna_gioco
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    Case STRTG_tipoTempoRegola.tornaAperto
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.ENUM_STRTG_tipoTempoRegola_TornaAperto & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraDISATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select

                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_Dopo_Ritorna_Aperto
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    Case STRTG_tipoTempoRegola.primaEsecuzioneRegola
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.ENUM_STRTG_tipoTempoRegola_primaEsecRegola & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraDISATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select

                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_Dopo_Esec_Regola
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    Case STRTG_tipoTempoRegola.avvioStrategia
                        ScriviTXTDescr(txtbox, vbTab & My.Resources.RisorseBT.ENUM_STRTG_tipoTempoRegola_avvioStrategia & ": ", True, False, temaSelezionato.genericFG, 10)
                        Select Case regola.unitamisuraDISATT
                            Case STRTG_tipoUnitaTempo.secondi
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalSeconds).ToString & " " & My.Resources.RisorseBT.TIME_Secondi.ToLower & " "
                            Case STRTG_tipoUnitaTempo.minuti
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalMinutes).ToString & " " & My.Resources.RisorseBT.TIME_Minuti.ToLower & " "
                            Case STRTG_tipoUnitaTempo.ore
                                descrTempo = vbTab & Math.Abs(regola.deltatDISATT.TotalHours).ToString & " " & My.Resources.RisorseBT.TIME_Ore.ToLower & " "
                        End Select

                        descrTempo = descrTempo & My.Resources.RisorseBT.STRTG_dopo_avvioStrategia
                        ScriviTXTDescr(txtbox, descrTempo, True, False, temaSelezionato.genericFG, 10)
                    ' Stop types not listed here leave only the heading from the line above.
                    Case Else

                End Select

            Else
                ' Without a stop condition, a disclaimer line follows the "no stop" heading.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Reg_Cond_Stop_No, True, True, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Reg_Disclaimer_Stop, True, False, temaSelezionato.genericFG, 10)

            End If

            ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)

            ' The unlimited flag takes priority over everything else. When it is set, neither
            ' NumeroEsecuzioni nor the ConteggiaRegoleCondFalse line is shown, whatever their
            ' values.
            If regola.NumeroIllimitatoEsecuzioni Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_N_Esec_Illimitato, True, False, temaSelezionato.genericFG, 10)
            Else
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_N_Esec_Rich & " " & regola.NumeroEsecuzioni.ToString, True, False, temaSelezionato.genericFG, 10)

                ' The "conditions not met: ON" line appears only for a limited count. It is
                ' written with a literal "ON", and no line is written when the setting is off.
                If regola.ConteggiaRegoleCondFalse Then
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Condizioni_Non_Verificate & ": ON", True, False, temaSelezionato.genericFG, 10)

                End If
            End If
            ' The wait line appears when more than one run is possible. For example, a limited
            ' count of 1 hides it, while a count of 3, or the unlimited flag with any count, shows
            ' it. Or evaluates both sides, which is harmless here because both are plain reads.
            If regola.NumeroEsecuzioni > 1 Or regola.NumeroIllimitatoEsecuzioni Then
                ' AttesaDopoEsecuzione is converted with its own default ToString and placed into
                ' {0} of the resource format.
                ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.STRG_AttesaEsec, regola.AttesaDopoEsecuzione.ToString), True, False, temaSelezionato.genericFG, 10)

            End If

            ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)

            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.Condizioni.ToUpper, True, True, temaSelezionato.testoLVblu, 10)
            ' contaCondizioniNodo(True, False) is the same count ShowNodoCondizioni uses. At zero,
            ' the rule view shows a shorter two-line message than the node view.
            If regola.nodoCondizioniRegola.contaCondizioniNodo(True, False) = 0 Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRG_NoCond, True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NuovaCond, True, False, temaSelezionato.genericFG, 10)

            Else
                'can't use a string formatter as variable so...
                'https://stackoverflow.com/questions/27072061/insert-a-variable-into-a-formatted-string
                ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.STRTG_RegContieneCondizioni, regola.nodoCondizioniRegola.contaCondizioniNodo(True, False)), True, False, temaSelezionato.genericFG, 10)

            End If


            ' The link type is described with GetEnumDescription, as in ShowNodoCondizioni, and
            ' not with the localized GetEnumDescriptionLoc used for value types.
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_LegameCond & " " & GetEnumDescription(regola.nodoCondizioniRegola.legameCondizioni), True, False, temaSelezionato.genericFG, 10)

            ' Only MINMAX adds numeric limits. AND and OR add one explanatory line each, and any
            ' other link type adds nothing.
            If regola.nodoCondizioniRegola.legameCondizioni = modStrategie.STRTG_tipoLegameCond.legameMINMAX Then
                ' Unlike ShowNodoCondizioni, no space is placed between the label and the number
                ' here, so any separation has to come from the resource text.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Condiz_MIN & regola.nodoCondizioniRegola.NumeroCondEsatteMin.ToString, True, False, temaSelezionato.genericFG, 10)
                ' The minimum is compared with the full size of the condizioni list, not with the
                ' count printed above. The red warning appears only when the minimum is larger
                ' than that size.
                If regola.nodoCondizioniRegola.NumeroCondEsatteMin > regola.nodoCondizioniRegola.condizioni.Count Then
                    ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRG_Cond_Errore_MinMax, True, False, temaSelezionato.testoLVrosso, 10)

                End If
                ' The maximum is printed as it stands, with no check against the minimum or the
                ' list size.
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Condiz_MAX & regola.nodoCondizioniRegola.NumeroCondEsatteMax.ToString, True, False, temaSelezionato.genericFG, 10)

            ElseIf regola.nodoCondizioniRegola.legameCondizioni = STRTG_tipoLegameCond.legameAND Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Condiz_AND, True, False, temaSelezionato.genericFG, 10)

            ElseIf regola.nodoCondizioniRegola.legameCondizioni = STRTG_tipoLegameCond.legameOR Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Condiz_OR, True, False, temaSelezionato.genericFG, 10)

            End If

            ScriviTXTDescr(txtbox, "", True, False, temaSelezionato.genericFG, 10)
            ' The action section closes the description, after a blank separator line.
            ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_Azioni.ToUpper, True, True, temaSelezionato.testoLVblu, 10)


            ' azioni.Count counts every action in the list together. ShowNodoAzioni instead splits
            ' the actions by outcome through ContaAzioni.
            If regola.azioni.Count = 0 Then
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NoAzioni, True, False, temaSelezionato.genericFG, 10)
                ScriviTXTDescr(txtbox, My.Resources.RisorseBT.STRTG_NuovaAz, True, False, temaSelezionato.genericFG, 10)

            Else
                ' The total fills {0} of the resource format. String.Format turns the integer into
                ' text, so no ToString call is needed.
                ScriviTXTDescr(txtbox, String.Format(My.Resources.RisorseBT.STRTG_RegContieneAzioni, regola.azioni.Count), True, False, temaSelezionato.genericFG, 10)

            End If


        Catch ex As Exception
            ' The message is written in red below whatever part of the description was already
            ' produced, and then the exception is logged together with this method's identity.
            ScriviTXTDescr(txtbox, ex.Message, True, False, temaSelezionato.testoLVrosso, 10)
            LogError(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole strategy object graph to nomefile with BinaryFormatter and returns True on
    ''' success. Any exception makes it return False.
    ''' </summary>
    Public Function SalvaStrategiaSuFile(nomefile As String, strategia As clStrategia) As Boolean
        Try
            Dim binWrt As BinaryFormatter
            binWrt = New BinaryFormatter
            ' FileMode.Create overwrites an existing file of the same name. The Using block closes
            ' the stream whether or not Serialize succeeds.
            Using fileid As New FileStream(nomefile, FileMode.Create, FileAccess.Write)
                ' FileName and dataLastSave are set before Serialize, so the saved file records
                ' its own path and save time. These changes remain on the in-memory object even if
                ' the write fails afterwards.
                strategia.FileName = nomefile
                strategia.dataLastSave = Now
                ' The update button is enabled on every open frmAutomazioneExec window, not only
                ' on the one that made the call.
                For Each Frm As frmAutomazioneExec In Application.OpenForms.OfType(Of frmAutomazioneExec)()
                    Frm.TSB_Strat_Aggiorna.Enabled = True
                Next

                ' Serialize needs every object reachable from strategia to be serializable.
                ' Otherwise it throws, and the Catch returns False.
                binWrt.Serialize(fileid, strategia)
            End Using
            Return True
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' A failed save reports only False to the caller, so the caller has to handle the
            ' message to the user.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds a strategy's name by scanning saved strategy files and comparing the id stored inside
    ''' each one. It returns an empty string when there is no match or when any error occurs, so the
    ''' caller cannot tell a missing id from a failure.
    ''' </summary>
    Public Function getStrategyNameByID(id As String) As String
        Try
            Dim ll As String()
            ' The two folder values are joined without a separator being added, so one of them has
            ' to provide it. SearchOption.AllDirectories also includes files in subfolders.
            ll = Directory.GetFiles(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, "*.bts", SearchOption.AllDirectories)

            ' Sorting by full path makes the result repeatable. If two files share an id, the
            ' first path in the default string order wins.
            For Each fileX In ll.OrderBy(Function(s) s).ToList

                ' Every file is fully read until a match is found, so the cost grows with the
                ' number and size of strategy files.
                Dim regtmp As clStrategia = LeggiStrategiaDaFile(fileX)
                ' A file that LeggiStrategiaDaFile cannot read comes back as Nothing and is
                ' skipped, so the scan goes on to the next file.
                If regtmp Is Nothing Then
                Else
                    ' The comparison uses the String = operator, which is case-sensitive under the
                    ' default Option Compare Binary.
                    If regtmp.id = id Then
                        Return regtmp.nome

                    End If
                End If

            Next

            ' An empty string means no file held this id. The folder existing but containing no
            ' .bts files gives the same result.
            Return ""

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any exception, such as a missing folder or an access error, also returns an empty
            ' string, and the scan stops at that point.
            Return ""
        End Try

    End Function
End Module
