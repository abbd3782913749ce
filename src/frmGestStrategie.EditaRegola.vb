' Opens the rule editor dialog to create a new rule or edit an existing one in the strategy being
' managed. It copies the rule's fields into the dialog's controls and, only when the user confirms
' with OK, copies them back. Each start and stop trigger is stored on the rule as a trigger type
' plus a TimeSpan offset and a unit. The dialog instead shows a whole, unsigned count of that
' unit, with a before/after choice only for the event-start type. After saving, the rule's tree
' node is added or restyled, afterElementEdit is called and the rule is reselected. A locked
' strategy blocks all editing, and any exception is reported in a message box rather than passed
' on.
Partial Public Class frmGestStrategie
    Inherits Form


    ''' <summary>
    ''' nodotree is read only when nuova is False, and its Tag must hold the id of the rule to edit.
    ''' When nuova is True a fresh clRegola is built after OK and appended instead. legame only
    ''' matters on the edit path, where it opens the dialog on its third tab.
    ''' </summary>
    Private Sub EditaRegola(ByVal nodotree As TreeNode, ByVal nuova As Boolean, Optional legame As Boolean = False)
        Try

            ' The lock is checked before the dialog is created, so a locked strategy shows the
            ' warning and returns without touching any rule or tree node.
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled,
                              My.Resources.RisorseBT.Avvertenza,
                              BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If

            ' The Using block disposes the dialog when it ends, so every control value the save
            ' path needs is read inside it.
            Using FRMRG As New frmEditRegola

            Dim ridx As String
            Dim rsel As clRegola
            ' Holds the offset as a whole count of the chosen unit. It is reused by both the start
            ' and stop blocks, in both the load and save directions.
            Dim unitatempo As Integer

            If nuova Then
                ' The suggested number is one past the count of rules in the selected strategy
                ' file entry, e.g. 4 existing rules give "#5". A new rule gets no other prefilled
                ' values, so the dialog's own defaults apply.
                FRMRG.Text = My.Resources.RisorseBT.Nuova_Regola & " #" & (ElencoFilesStrategie(m_IndiceSelezionato).strategia.regole.Count + 1).ToString

                FRMRG.txtNomeRegola.Text = My.Resources.RisorseBT.Nuova_Regola & " #" & (ElencoFilesStrategie(m_IndiceSelezionato).strategia.regole.Count + 1).ToString
            Else
                ' The Tag is passed as the id to getRegolaById. The returned object is then
                ' changed in place on OK, so the edit reaches the strategy without inserting the
                ' rule again.
                ridx = nodotree.Tag
                rsel = GESTSTRTG_strategia.getRegolaById(ridx)

                FRMRG.Text = My.Resources.RisorseBT.Modifica_Regola & " [" & rsel.nome & "]"
                FRMRG.txtNomeRegola.Text = rsel.nome
                FRMRG.chkAvvio.Checked = rsel.inizioimpostato
                FRMRG.txtDescrizione.Text = rsel.descrizione

                ' Start controls are filled only when the rule has a start set; otherwise they
                ' keep the dialog defaults and chkAvvio stays unchecked.
                If rsel.inizioimpostato Then
                    Select Case rsel.tipoAttivazione
                        Case STRTG_tipoTempoRegola.orario
                            FRMRG.rbOrarioFisso.Checked = True
                            FRMRG.DateTimePicker1.Value = rsel.dataorafissaATT

                        Case STRTG_tipoTempoRegola.inizioEvento
                            FRMRG.rbInizioEvento.Checked = True
                            ' Only the event-start type keeps a sign. A negative offset selects
                            ' "before" (index 0), and zero or positive selects "after" (index 1).
                            ' The numeric box below then gets only the magnitude.
                            If rsel.deltatATT.TotalSeconds < 0 Then
                                FRMRG.CmbPrimaDopo.SelectedIndex = 0
                            Else
                                FRMRG.CmbPrimaDopo.SelectedIndex = 1
                            End If
                            ' Combo indexes 0, 1 and 2 map to seconds, minutes and hours, and must
                            ' match the same mapping in the save path. Fix truncates toward zero:
                            ' a stored offset of -90 seconds with unit minutes gives TotalMinutes
                            ' -1.5, unitatempo -1, index 0 and a displayed 1.
                            If rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita.SelectedIndex = 0
                                ' CInt throws on offsets beyond the Integer range, and that
                                ' exception lands in the Catch at the end.
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalSeconds))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalMinutes))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStart.Value = Math.Abs(unitatempo)

                        ' The remaining relative types have no before/after choice. Only the
                        ' magnitude is shown, and the save path writes it back as a non-negative
                        ' offset.
                        Case STRTG_tipoTempoRegola.inGioco
                            FRMRG.rbInGioco.Checked = True
                            If rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalSeconds))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalMinutes))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStart.Value = Math.Abs(unitatempo)

                        Case STRTG_tipoTempoRegola.tornaAperto
                            FRMRG.rbTornaAperto.Checked = True
                            If rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalSeconds))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalMinutes))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStart.Value = Math.Abs(unitatempo)

                        Case STRTG_tipoTempoRegola.primaEsecuzioneRegola
                            FRMRG.rbPrimaEsecRegola.Checked = True
                            If rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalSeconds))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalMinutes))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStart.Value = Math.Abs(unitatempo)

                        Case STRTG_tipoTempoRegola.avvioStrategia
                            FRMRG.rbAvvioStrategia.Checked = True
                            If rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalSeconds))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalMinutes))
                            ElseIf rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStart.Value = Math.Abs(unitatempo)

                    End Select
                End If

                ' The stop section mirrors the start section, using the DISATT fields and the
                ' controls suffixed 2 or Stop.
                FRMRG.chkStop.Checked = rsel.fineimpostata
                If rsel.fineimpostata Then
                    Select Case rsel.tipoDisattivazione
                        Case STRTG_tipoTempoRegola.orario
                            FRMRG.rbOrarioFissoStop.Checked = True
                            FRMRG.DateTimePicker2.Value = rsel.dataorafissaDISATT

                        Case STRTG_tipoTempoRegola.inizioEvento
                            FRMRG.rbInizioEventoStop.Checked = True
                            ' Same sign rule as for the start: a negative stop offset selects
                            ' index 0 of CmbPrimaDopo2.
                            If rsel.deltatDISATT.TotalSeconds < 0 Then
                                FRMRG.CmbPrimaDopo2.SelectedIndex = 0
                            Else
                                FRMRG.CmbPrimaDopo2.SelectedIndex = 1
                            End If
                            If rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita2.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalSeconds))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita2.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalMinutes))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita2.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStop.Value = Math.Abs(unitatempo)

                        Case STRTG_tipoTempoRegola.inGioco
                            FRMRG.rbIngiocoStop.Checked = True
                            If rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita2.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalSeconds))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita2.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalMinutes))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita2.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStop.Value = Math.Abs(unitatempo)

                        Case STRTG_tipoTempoRegola.tornaAperto
                            FRMRG.rbTornaApertoStop.Checked = True
                            If rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita2.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalSeconds))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita2.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalMinutes))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita2.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStop.Value = Math.Abs(unitatempo)

                        Case STRTG_tipoTempoRegola.primaEsecuzioneRegola
                            FRMRG.rbPrimaEsecRegolaStop.Checked = True
                            If rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita2.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalSeconds))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita2.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalMinutes))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita2.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStop.Value = Math.Abs(unitatempo)

                        Case STRTG_tipoTempoRegola.avvioStrategia
                            FRMRG.rbAvvioStrategiaStop.Checked = True
                            If rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi Then
                                FRMRG.CmbUnita2.SelectedIndex = 0
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalSeconds))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti Then
                                FRMRG.CmbUnita2.SelectedIndex = 1
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalMinutes))
                            ElseIf rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore Then
                                FRMRG.CmbUnita2.SelectedIndex = 2
                                unitatempo = CInt(Fix(rsel.deltatDISATT.TotalHours))
                            End If
                            FRMRG.NUP_UnitaTStop.Value = Math.Abs(unitatempo)

                    End Select
                End If

                ' Both values are raised to at least 1 when shown. A stored 0 or negative value
                ' therefore appears as 1, and is saved as 1 if the user confirms.
                FRMRG.NUP_Attesa.Value = Math.Max(1, rsel.AttesaDopoEsecuzione)
                FRMRG.NUP_NEsec.Value = Math.Max(1L, rsel.NumeroEsecuzioni)
                FRMRG.chkNumeroIllimitatoEsec.Checked = rsel.NumeroIllimitatoEsecuzioni
                FRMRG.chkConsideraEsecCondFalse.Checked = rsel.ConteggiaRegoleCondFalse

                ' An unset colour compares equal to Nothing, the default Color. The checkbox
                ' records whether a custom background exists, and IdealTextColor picks the
                ' button's text colour for contrast.
                FRMRG.chkCOLORE.Checked = rsel.EDIT_ColoreSfondo <> Nothing
                If rsel.EDIT_ColoreSfondo <> Nothing Then
                    FRMRG.BtnColore.BackColor = rsel.EDIT_ColoreSfondo
                    FRMRG.BtnColore.ForeColor = IdealTextColor(FRMRG.BtnColore.BackColor)
                End If

                ' Tab index 2 is opened only when called with legame, and only when editing an
                ' existing rule.
                If legame Then
                    FRMRG.TabControl1.SelectedIndex = 2
                End If
            End If

            ' Everything below runs only on OK; Cancel leaves the rule and the tree untouched.
            If FRMRG.ShowDialog(Me) = DialogResult.OK Then

                ' A new rule starts active, so the inactive styling branch further down is never
                ' reached for it.
                If nuova Then
                    rsel = New clRegola
                    rsel.attiva = True
                End If

                ' The flag is saved first. When it is unchecked, the block below is skipped and
                ' the rule's earlier start type, offset and unit stay stored as they were.
                rsel.inizioimpostato = FRMRG.chkAvvio.Checked

                rsel.nome = FRMRG.txtNomeRegola.Text
                rsel.descrizione = FRMRG.txtDescrizione.Text

                ' The radio buttons are tested in a fixed order and the first checked one wins. If
                ' none is checked, tipoAttivazione keeps its previous value.
                If rsel.inizioimpostato Then
                    If FRMRG.rbOrarioFisso.Checked Then
                        rsel.tipoAttivazione = STRTG_tipoTempoRegola.orario
                        rsel.dataorafissaATT = FRMRG.DateTimePicker1.Value
                    ElseIf FRMRG.rbInizioEvento.Checked Then
                        rsel.tipoAttivazione = STRTG_tipoTempoRegola.inizioEvento
                        ' Index 0 ("before") negates the count. For example, 10 with minutes gives
                        ' TimeSpan.FromMinutes(-10), which the load path turns back into index 0
                        ' and 10.
                        If FRMRG.CmbPrimaDopo.SelectedIndex = 0 Then
                            unitatempo = -Convert.ToInt32(FRMRG.NUP_UnitaTStart.Value)
                        Else
                            unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStart.Value)
                        End If
                        ' If CmbUnita has no valid index, neither the unit nor the offset is
                        ' written, and the previous values remain.
                        If FRMRG.CmbUnita.SelectedIndex = 0 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi
                            rsel.deltatATT = TimeSpan.FromSeconds(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 1 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti
                            rsel.deltatATT = TimeSpan.FromMinutes(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 2 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore
                            rsel.deltatATT = TimeSpan.FromHours(unitatempo)
                        End If
                    ElseIf FRMRG.rbInGioco.Checked Then
                        rsel.tipoAttivazione = STRTG_tipoTempoRegola.inGioco
                        ' No sign is applied for this type, so the offset is always the box value
                        ' as entered.
                        unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStart.Value)
                        If FRMRG.CmbUnita.SelectedIndex = 0 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi
                            rsel.deltatATT = TimeSpan.FromSeconds(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 1 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti
                            rsel.deltatATT = TimeSpan.FromMinutes(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 2 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore
                            rsel.deltatATT = TimeSpan.FromHours(unitatempo)
                        End If
                    ElseIf FRMRG.rbTornaAperto.Checked Then
                        rsel.tipoAttivazione = STRTG_tipoTempoRegola.tornaAperto
                        unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStart.Value)
                        If FRMRG.CmbUnita.SelectedIndex = 0 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi
                            rsel.deltatATT = TimeSpan.FromSeconds(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 1 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti
                            rsel.deltatATT = TimeSpan.FromMinutes(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 2 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore
                            rsel.deltatATT = TimeSpan.FromHours(unitatempo)
                        End If
                    ElseIf FRMRG.rbPrimaEsecRegola.Checked Then
                        rsel.tipoAttivazione = STRTG_tipoTempoRegola.primaEsecuzioneRegola
                        unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStart.Value)
                        If FRMRG.CmbUnita.SelectedIndex = 0 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi
                            rsel.deltatATT = TimeSpan.FromSeconds(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 1 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti
                            rsel.deltatATT = TimeSpan.FromMinutes(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 2 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore
                            rsel.deltatATT = TimeSpan.FromHours(unitatempo)
                        End If
                    ElseIf FRMRG.rbAvvioStrategia.Checked Then
                        rsel.tipoAttivazione = STRTG_tipoTempoRegola.avvioStrategia
                        unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStart.Value)
                        If FRMRG.CmbUnita.SelectedIndex = 0 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.secondi
                            rsel.deltatATT = TimeSpan.FromSeconds(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 1 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.minuti
                            rsel.deltatATT = TimeSpan.FromMinutes(unitatempo)
                        ElseIf FRMRG.CmbUnita.SelectedIndex = 2 Then
                            rsel.unitamisuraATT = STRTG_tipoUnitaTempo.ore
                            rsel.deltatATT = TimeSpan.FromHours(unitatempo)
                        End If
                    End If
                End If

                ' Saved independently of the start flag. The stop timing below is written only
                ' when the flag is set; otherwise the old stop fields stay as they were.
                rsel.fineimpostata = FRMRG.chkStop.Checked

                If rsel.fineimpostata Then
                    If FRMRG.rbOrarioFissoStop.Checked Then
                        rsel.tipoDisattivazione = STRTG_tipoTempoRegola.orario
                        rsel.dataorafissaDISATT = FRMRG.DateTimePicker2.Value
                    ElseIf FRMRG.rbInizioEventoStop.Checked Then
                        rsel.tipoDisattivazione = STRTG_tipoTempoRegola.inizioEvento
                        ' Negating the Decimal before conversion gives the same result as the
                        ' start block's negation after conversion.
                        If FRMRG.CmbPrimaDopo2.SelectedIndex = 0 Then
                            unitatempo = Convert.ToInt32(-FRMRG.NUP_UnitaTStop.Value)
                        Else
                            unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStop.Value)
                        End If
                        ' Here the offset is assigned before the unit, the reverse of the start
                        ' block. They are separate fields, so the order has no effect.
                        If FRMRG.CmbUnita2.SelectedIndex = 0 Then
                            rsel.deltatDISATT = TimeSpan.FromSeconds(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 1 Then
                            rsel.deltatDISATT = TimeSpan.FromMinutes(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 2 Then
                            rsel.deltatDISATT = TimeSpan.FromHours(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore
                        End If
                    ElseIf FRMRG.rbIngiocoStop.Checked Then
                        rsel.tipoDisattivazione = STRTG_tipoTempoRegola.inGioco
                        unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStop.Value)
                        If FRMRG.CmbUnita2.SelectedIndex = 0 Then
                            rsel.deltatDISATT = TimeSpan.FromSeconds(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 1 Then
                            rsel.deltatDISATT = TimeSpan.FromMinutes(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 2 Then
                            rsel.deltatDISATT = TimeSpan.FromHours(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore
                        End If
                    ElseIf FRMRG.rbTornaApertoStop.Checked Then
                        rsel.tipoDisattivazione = STRTG_tipoTempoRegola.tornaAperto
                        unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStop.Value)
                        If FRMRG.CmbUnita2.SelectedIndex = 0 Then
                            rsel.deltatDISATT = TimeSpan.FromSeconds(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 1 Then
                            rsel.deltatDISATT = TimeSpan.FromMinutes(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 2 Then
                            rsel.deltatDISATT = TimeSpan.FromHours(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore
                        End If
                    ElseIf FRMRG.rbPrimaEsecRegolaStop.Checked Then
                        rsel.tipoDisattivazione = STRTG_tipoTempoRegola.primaEsecuzioneRegola
                        unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStop.Value)
                        If FRMRG.CmbUnita2.SelectedIndex = 0 Then
                            rsel.deltatDISATT = TimeSpan.FromSeconds(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 1 Then
                            rsel.deltatDISATT = TimeSpan.FromMinutes(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 2 Then
                            rsel.deltatDISATT = TimeSpan.FromHours(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore
                        End If
                    ElseIf FRMRG.rbAvvioStrategiaStop.Checked Then
                        rsel.tipoDisattivazione = STRTG_tipoTempoRegola.avvioStrategia
                        unitatempo = Convert.ToInt32(FRMRG.NUP_UnitaTStop.Value)
                        If FRMRG.CmbUnita2.SelectedIndex = 0 Then
                            rsel.deltatDISATT = TimeSpan.FromSeconds(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.secondi
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 1 Then
                            rsel.deltatDISATT = TimeSpan.FromMinutes(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.minuti
                        ElseIf FRMRG.CmbUnita2.SelectedIndex = 2 Then
                            rsel.deltatDISATT = TimeSpan.FromHours(unitatempo)
                            rsel.unitamisuraDISATT = STRTG_tipoUnitaTempo.ore
                        End If
                    End If
                End If

                ' The wait, the execution count (stored as Long), the unlimited flag and the
                ' count-false-conditions flag are saved independently, whatever the state of the
                ' other fields.
                rsel.AttesaDopoEsecuzione = Convert.ToInt32(FRMRG.NUP_Attesa.Value)

                rsel.NumeroIllimitatoEsecuzioni = FRMRG.chkNumeroIllimitatoEsec.Checked
                rsel.NumeroEsecuzioni = Convert.ToInt64(FRMRG.NUP_NEsec.Value)
                rsel.ConteggiaRegoleCondFalse = FRMRG.chkConsideraEsecCondFalse.Checked

                ' Unchecking resets the colour to Nothing, which the tree styling below treats as
                ' "use the theme colours".
                If FRMRG.chkCOLORE.Checked Then
                    rsel.EDIT_ColoreSfondo = FRMRG.BtnColore.BackColor
                Else
                    rsel.EDIT_ColoreSfondo = Nothing
                End If

                ' New rules are appended to GESTSTRTG_strategia and get a node from
                ' TreeAddNodoRegola. Existing rules keep their node, which is only relabelled and
                ' restyled.
                If nuova Then
                    GESTSTRTG_strategia.regole.Add(rsel)
                    TreeAddNodoRegola(tree, rsel, Nothing, Nothing, Nothing)
                Else
                    nodotree.Text = rsel.nome
                    ' Checked is assigned only when it differs from attiva, so an unchanged state
                    ' causes no check change on the node.
                    If nodotree.Checked <> rsel.attiva Then nodotree.Checked = rsel.attiva
                    ' Styling precedence: an inactive rule gets the theme background with light
                    ' gray text, whatever its colour. An active rule with no custom colour gets
                    ' the theme colours. Otherwise it gets its own colour with a contrasting
                    ' foreground.
                    If Not rsel.attiva Then
                        nodotree.BackColor = temaSelezionato.treeviewBG
                        nodotree.ForeColor = Color.LightGray
                    ElseIf rsel.EDIT_ColoreSfondo = Nothing Then
                        nodotree.BackColor = temaSelezionato.treeviewBG
                        nodotree.ForeColor = temaSelezionato.treeviewFG
                    Else
                        nodotree.BackColor = rsel.EDIT_ColoreSfondo
                        nodotree.ForeColor = IdealTextColor(nodotree.BackColor)
                    End If
                End If

                ' Called after both the rule and its node are updated, so it sees the new values.
                ' The description pane is then refreshed and the rule's node is reselected by its
                ' id string.
                afterElementEdit(True)
                ShowRegola(rsel, txtDescrizione)
                TreeSelectNodeByTag(tree, Nothing, rsel.id.ToString)

                ' Relies on TreeSelectNodeByTag having set SelectedNode to the new rule's node. If
                ' it is Nothing, the resulting exception is caught below.
                If nuova Then tree.SelectedNode.Expand()

            End If
            End Using

        Catch ex As Exception
            ' The current method's name is prefixed to the exception text in the warning box, and
            ' the exception is not rethrown.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            ShowBT_MSGBOX(Me, NomeMetodo(metodo) & ": " & ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
        End Try
    End Sub

End Class
