Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens frmEditCondizione for one condition and, on OK, writes the chosen type and parameters
    ''' back into GESTSTRTG_strategia. When nuova is True, nodo.Tag holds the id of the condition
    ''' node that will receive the new condition. When nuova is False, nodo.Tag holds the id of the
    ''' condition being edited.
    ''' </summary>
    Private Sub EditaCondizione(ByRef nodo As TreeNode, nuova As Boolean)

        'Creo la nuova condizione o ne acquisisco il riferimento
        Dim nc As clCondizione
        ' Declared outside the Try and set to Nothing so that the Finally block can tell whether
        ' the editor was ever created. On the locked-strategy exit it is still Nothing, so nothing
        ' is disposed there.
        Dim frmecc As frmEditCondizione = Nothing

        ' Any exception during loading or saving jumps to the Catch below. Nothing after the
        ' failing line runs.
        Try

            'Preparo la maschera
            Dim listaIDvalpred As New List(Of Long)
            ' Holds the ids of the Stake-type predefined values, in the same order as their items
            ' in the three Stake combos filled below. Both id lists are local to this call. The
            ' save reads them before the method returns, so they always match the combos the user
            ' saw.
            Dim listaIDvalpred2 As New List(Of Long)

            ' A locked strategy stops here, before the editor form is created or anything in the
            ' strategy is touched.
            If m_strategiabloccata Then
                ' The warning uses the resource text for a disabled strategy, with this form as
                ' owner. The Exit Sub that follows runs only after the message box returns.
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                ' Exit Sub inside a Try still runs the Finally block. Finally finds frmecc still
                ' Nothing and skips Dispose.
                Exit Sub
            End If

            ' The editor is created only after the lock check. From here on, every path, normal or
            ' failing, reaches the Finally block that disposes it.
            frmecc = New frmEditCondizione
            ' For a new condition this is the node that receives it at the end of the method. For
            ' an edited one it serves only to find the owning rule for the rule combo.
            Dim nodoCond As clNodoCondizioni
            ' The same nodo.Tag value is read in two ways. A caller must pass the id of the
            ' condition node for a new condition and the id of the condition for an edit. Swapping
            ' them makes the lookup search for the wrong kind of object.
            If nuova Then
                ' A new condition attaches to the node whose id is in the tag. An existing one is
                ' located by its own condition id, and the tag is read in both cases.
                nodoCond = GESTSTRTG_strategia.getNodoCondById(nodo.Tag)
            Else
                ' If no condition carries this id and Nothing comes back, reading nodoCond.id on
                ' the next statement raises an exception. The Catch below handles it and the
                ' editor never opens.
                nodoCond = GESTSTRTG_strategia.getNodoCondByIdCond(nodo.Tag)
            End If

            ' regop is the rule that owns this condition node. Its id marks the matching entry in
            ' the rule list with the "this rule" suffix.
            Dim regop As clRegola = GESTSTRTG_strategia.getRegolaDaNodoCondizioni(nodoCond.id)

            ' Item 0 is the placeholder, followed by one entry per rule in the order of
            ' GESTSTRTG_strategia.regole. A rule at list position k therefore ends up at combo
            ' index k + 1.
            Dim listaregole As New List(Of ElementoComboConTag)

            ' The placeholder carries the value "0". If it is left selected for NumeroEsecRegola,
            ' CLng gives idrif = 0 on save.
            listaregole.Add(New ElementoComboConTag(My.Resources.RisorseBT.Selezionare_la_regola, "0"))

            ' Every rule of the strategy is listed, including the one that owns this condition. A
            ' condition can therefore refer to the execution count of its own rule.
            For Each rr As clRegola In GESTSTRTG_strategia.regole
                ' IIf evaluates both branches before it chooses, so the suffix string is built for
                ' every rule but appended only where the ids match. Example: rules A (id 3) and B
                ' (id 7) with regop.id = 7 show A, then B followed by the bracketed Questa_Regola
                ' text. Their values are the strings 3 and 7.
                listaregole.Add(New ElementoComboConTag(rr.nome & IIf(rr.id = regop.id, " [" & My.Resources.RisorseBT.Questa_Regola & "]", ""), rr.id.ToString))
            Next
            ' Binding the list sets the combo's content from listaregole. DisplayMember and
            ' ValueMember are set right after it. Both must be in place before the
            ' NumeroEsecRegola load sets SelectedValue further down.
            frmecc.CmbRegola.DataSource = listaregole

            ' Each ElementoComboConTag shows its Description, here the rule name with the optional
            ' suffix, or the placeholder text.
            frmecc.CmbRegola.DisplayMember = "Description"
            ' ValueMember exposes the rule id as a string. That is why the load compares
            ' SelectedValue with rv.idrif.ToString and the save parses it back with CLng.
            frmecc.CmbRegola.ValueMember = "idSelezione"

            ' Created on demand so that the two FindAll calls below always have a list to search,
            ' even in a strategy without predefined values.
            If GESTSTRTG_strategia.ValoriPredefiniti Is Nothing Then
                ' This write goes to the strategy object itself. Opening the editor on a strategy
                ' without predefined values therefore leaves an empty list in it, even when the
                ' user then cancels.
                GESTSTRTG_strategia.ValoriPredefiniti = New List(Of clValorePredefinito)
            End If

            ' Every predefined-value combo gets the placeholder as item 0. From here on, combo
            ' index = list position + 1 for all of them.
            frmecc.CtlbtRefValue1.cmbValorePredef.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            ' The range controls for volume, liquidity and bet counting each have two
            ' predefined-odds combos, one per end of the range. All six share listaIDvalpred with
            ' CtlbtRefValue1.
            frmecc.RangeQuoteVol.cmbQuotaVP1.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            frmecc.RangeQuoteVol.cmbQuotaVP2.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            frmecc.RangeQuoteLiq.cmbQuotaVP1.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            frmecc.RangeQuoteLiq.cmbQuotaVP2.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            frmecc.RangeQuoteConta.cmbQuotaVP1.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            frmecc.RangeQuoteConta.cmbQuotaVP2.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            ' Only Quota-type predefined values go into these seven combos. Their ids are kept
            ' in listaIDvalpred, in the same order as the combo items.
            For Each vpred As clValorePredefinito In GESTSTRTG_strategia.ValoriPredefiniti.FindAll(Function(x) x.tipo = STRTG_tipoValorePredef.Quota)

                ' The item text joins the name and the decimal value with the & operator, so the
                ' value is formatted with the current culture. Example: a value named Q1 with
                ' valoredec 2.5 shows as Q1 | 2.5 where the decimal separator is a dot. This text
                ' is never parsed back, because the save works only with indexes.
                frmecc.CtlbtRefValue1.cmbValorePredef.Items.Add(vpred.nome & " | " & vpred.valoredec)
                ' The same text goes into all six range combos. One combo index therefore means
                ' the same predefined value in all seven Quota controls.
                frmecc.RangeQuoteVol.cmbQuotaVP1.Items.Add(vpred.nome & " | " & vpred.valoredec)
                frmecc.RangeQuoteVol.cmbQuotaVP2.Items.Add(vpred.nome & " | " & vpred.valoredec)
                frmecc.RangeQuoteLiq.cmbQuotaVP1.Items.Add(vpred.nome & " | " & vpred.valoredec)
                frmecc.RangeQuoteLiq.cmbQuotaVP2.Items.Add(vpred.nome & " | " & vpred.valoredec)
                frmecc.RangeQuoteConta.cmbQuotaVP1.Items.Add(vpred.nome & " | " & vpred.valoredec)
                frmecc.RangeQuoteConta.cmbQuotaVP2.Items.Add(vpred.nome & " | " & vpred.valoredec)
                ' listaIDvalpred runs parallel to the items added in this loop. Any filter or sort
                ' change here must be applied to both, or selected indexes will point at the wrong
                ' ids.
                listaIDvalpred.Add(vpred.id)
            Next
            ' Every combo starts on the placeholder. The editing branch below moves it only when a
            ' stored id is found.
            frmecc.CtlbtRefValue1.cmbValorePredef.SelectedIndex = 0
            ' Index 0 is valid even when the strategy has no Quota-type values, because the
            ' placeholder is always present as item 0.
            frmecc.RangeQuoteVol.cmbQuotaVP1.SelectedIndex = 0
            frmecc.RangeQuoteVol.cmbQuotaVP2.SelectedIndex = 0
            frmecc.RangeQuoteLiq.cmbQuotaVP1.SelectedIndex = 0
            frmecc.RangeQuoteLiq.cmbQuotaVP2.SelectedIndex = 0
            frmecc.RangeQuoteConta.cmbQuotaVP1.SelectedIndex = 0
            frmecc.RangeQuoteConta.cmbQuotaVP2.SelectedIndex = 0

            ' These three combos get their own placeholder as item 0. Their index is therefore
            ' also list position + 1, but counted against listaIDvalpred2, not listaIDvalpred.
            frmecc.CtlbtRefValueCO.cmbValorePredef.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            frmecc.CtlbtRefValuePL_Pot.cmbValorePredef.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            frmecc.CtlbtRefValueValSc.cmbValorePredef.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")

            ' Stake-type predefined values feed the cashout, profit/loss and traded-value reference
            ' controls. Their ids go into the separate listaIDvalpred2, which those three cases
            ' index instead of listaIDvalpred.
            For Each vpred As clValorePredefinito In GESTSTRTG_strategia.ValoriPredefiniti.FindAll(Function(x) x.tipo = STRTG_tipoValorePredef.Stake)
                ' The same name | value text as the Quota combos, built only from Stake-type
                ' values.
                frmecc.CtlbtRefValueCO.cmbValorePredef.Items.Add(vpred.nome & " | " & vpred.valoredec)
                frmecc.CtlbtRefValuePL_Pot.cmbValorePredef.Items.Add(vpred.nome & " | " & vpred.valoredec)
                frmecc.CtlbtRefValueValSc.cmbValorePredef.Items.Add(vpred.nome & " | " & vpred.valoredec)
                ' Added in the same iteration as the three combo items, so listaIDvalpred2(i)
                ' belongs to combo index i + 1. Example: the first Stake value sits at combo index
                ' 1 and is read back as listaIDvalpred2(0).
                listaIDvalpred2.Add(vpred.id)
            Next
            ' With no Stake-type values the placeholder is the only item, and index 0 still
            ' exists.
            frmecc.CtlbtRefValueCO.cmbValorePredef.SelectedIndex = 0
            frmecc.CtlbtRefValuePL_Pot.cmbValorePredef.SelectedIndex = 0
            frmecc.CtlbtRefValueValSc.cmbValorePredef.SelectedIndex = 0

            ' Only the edit path fills the controls from stored data. A new condition opens with
            ' the designer state of every control, apart from the title, the default name and the
            ' autorename box set in the Else branch.
            If Not nuova Then

                'Editing di una condizione esistente

                Dim idcond As String = nodo.Tag

                ' The tag is used as the condition id. getCondizioneById returns the object the
                ' strategy holds, so later changes to nc act on the strategy itself.
                nc = GESTSTRTG_strategia.getCondizioneById(idcond)

                ' The title joins the resource text and the stored name with a vertical bar. It
                ' reflects the name as it was when the dialog opened.
                frmecc.Text = My.Resources.RisorseBT.Modifica_Condizione & " | " & nc.nome
                ' Whatever text this box holds on OK is written back as the name without Trim.
                ' This method applies no check of its own to it.
                frmecc.txtNomeCondizione.Text = nc.nome
                ' The type combo is matched by the enum member name, the same string the save
                ' Select compares against.
                frmecc.CmbTipoCondizione.SelectedValue = nc.tipo.ToString
                ' The general fields are loaded before the type-specific block. An exception in
                ' the Select below therefore happens after these controls are set, but the dialog
                ' is then never shown.
                frmecc.chkNega.Checked = nc.nega
                frmecc.chkAutoRename.Checked = nc.autorename
                ' Both radios are driven from the same flag with opposite values, so exactly one
                ' of the pair starts checked.
                frmecc.rbQuestoMercato.Checked = Not nc.AltroMercato
                frmecc.rbAltroMercato.Checked = nc.AltroMercato
                ' The market combo works by Description text. GetEnumFromDescriptionAttribute
                ' turns it back into the enum on save, so the descriptions must be unique within
                ' STRTG_tipoMercato.
                If nc.AltroMercato Then frmecc.CmbSceltaMercato.SelectedValue = GetEnumDescription(nc.AltroMercatoTipo)
                ' Only rbRISND_Arresta is set from the flag. When RISArrestaSeND is False this
                ' line just clears it, and no other control is set from the flag here.
                frmecc.rbRISND_Arresta.Checked = nc.RISArrestaSeND

                ' Each case assigns ParametriCond to the class that the matching save case writes
                ' below. If the stored object is of another class, the implicit conversion throws
                ' InvalidCastException and the dialog is never shown.
                Select Case nc.tipo

                    ' The Case labels here are enum members, while the save below compares strings
                    ' taken from the combo. A type loads and saves its parameters only if it
                    ' appears in both Select blocks.
                    Case STRTG_tipoCondizione.QuotaPrimoLivBook
                        ' ParametriCond is narrowed to clPC_RiferimentoValore without an explicit
                        ' cast. This compiles because Option Strict is off in this code, and it
                        ' fails at run time if the stored class differs.
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        ' Many combos here take the stored integer directly as SelectedIndex.
                        ' Their item order must follow the numeric values, and a stored value
                        ' outside the item range throws ArgumentOutOfRangeException.
                        frmecc.CmbOperatore.SelectedIndex = rv.operatore
                        ' RiferimentoInt selects the reference source: 0 fixed odds, 1 predefined
                        ' value, 2 formula. Exactly one of the three radios ends up checked.
                        frmecc.CtlbtRefValue1.rbValoreFisso.Checked = (rv.RiferimentoInt = 0)
                        ' If RiferimentoInt holds any value other than 0, 1 or 2, all three radios
                        ' end up unchecked and none of the three value branches below runs.
                        frmecc.CtlbtRefValue1.rbValorePredefinito.Checked = (rv.RiferimentoInt = 1)
                        frmecc.CtlbtRefValue1.rbFormula.Checked = (rv.RiferimentoInt = 2)

                        ' Only the field of the chosen source is loaded. The controls of the other
                        ' two sources keep their designer values, or the placeholder for the
                        ' predefined combo.
                        If rv.RiferimentoInt = 0 Then
                            ' DUD_Quota is matched by item text, so the stored odds are written
                            ' with "#.##" and BTNUMBERFORMAT. Example: 2.50 gives "2.5" and 3.00
                            ' gives "3".
                            frmecc.CtlbtRefValue1.DUD_Quota.SelectedItem = rv.RiferimentoDec.ToString("#.##", BTNUMBERFORMAT)
                        ElseIf rv.RiferimentoInt = 1 Then
                            ' trovato starts False because it has no initializer and is declared
                            ' fresh in this block.
                            Dim trovato As Boolean
                            ' A linear search that stops at the first position whose id matches.
                            ' With an empty listaIDvalpred the body never runs and trovato stays
                            ' False.
                            For iik As Integer = 0 To listaIDvalpred.Count - 1
                                ' For this type the predefined id is kept in RiferimentoLng. The
                                ' cashout, profit/loss and traded-value cases keep it in idrif
                                ' instead.
                                If listaIDvalpred(iik) = rv.RiferimentoLng Then
                                    ' The + 1 skips the placeholder. Example: a stored id found at
                                    ' list position 2 selects combo index 3, which is the third
                                    ' real entry.
                                    frmecc.CtlbtRefValue1.cmbValorePredef.SelectedIndex = iik + 1
                                    trovato = True
                                    Exit For
                                End If
                            Next
                            ' If the stored id is no longer among the Quota-type predefined
                            ' values, the placeholder stays selected. Saving without choosing an
                            ' entry then fails at the index lookup.
                            If Not trovato Then frmecc.CtlbtRefValue1.cmbValorePredef.SelectedIndex = 0
                        ElseIf rv.RiferimentoInt = 2 Then
                            ' The formula text goes back unchanged. On save this control is read
                            ' without Trim, unlike the cashout, profit/loss and traded-value
                            ' formulas.
                            frmecc.CtlbtRefValue1.txtFormula.Text = rv.RiferimentoFormula
                        End If

                        ' TipoQuota is used as the index of cmbTipoQuotaValQuota, so the items of
                        ' that combo must follow the numeric values of the field.
                        frmecc.cmbTipoQuotaValQuota.SelectedIndex = rv.TipoQuota
                        ' The exclusion flag is loaded whatever reference source is chosen, and
                        ' the save writes it back in the same way.
                        frmecc.chkEscludiMieScPrimoLiv.Checked = rv.escludimiescommesse

                        ' Selezione1 is one shared control used by many types. It is filled only
                        ' for the type being loaded, and the save reads it back only for the
                        ' chosen type.
                        frmecc.Selezione1.DatiSelezioneSET(rv)

                    ' The spread is kept as a whole number of ticks in RiferimentoInt, with its
                    ' own operator combo, CmbOperatore2.
                    Case STRTG_tipoCondizione.SpreadPuntaBancaSelezione
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbOperatore2.SelectedIndex = rv.operatore
                        ' NumericUpDown.Value throws ArgumentOutOfRangeException when the value
                        ' lies outside Minimum and Maximum. A stored value beyond the designer
                        ' range therefore ends the load in the Catch.
                        frmecc.NUP_TicksSpread.Value = rv.RiferimentoInt
                        frmecc.chkEscludiMieScSpread.Checked = rv.escludimiescommesse

                        ' The selection fields are filled after the spread values. On save,
                        ' DatiSelezioneGET reads them into a fresh object.
                        frmecc.Selezione1.DatiSelezioneSET(rv)

                    ' TempoNonSospesoMKT uses clPC_DeltaT, which keeps the duration as a TimeSpan
                    ' together with the unit it was entered in.
                    Case STRTG_tipoCondizione.TempoNonSospesoMKT
                        Dim rv As clPC_DeltaT = nc.ParametriCond
                        frmecc.CmbOperatore3.SelectedIndex = rv.operatore
                        ' unitamisura serves both as enum value and as CmbUnita index. The save
                        ' maps items 0, 1 and 2 to secondi, minuti and ore, so the combo must keep
                        ' that order.
                        frmecc.CmbUnita.SelectedIndex = rv.unitamisura

                        ' The amount is shown in the stored unit, truncated to a whole number.
                        ' Example: 150 seconds stored with minuti shows 2. The save always builds
                        ' deltat from a whole number of units, so values written here round-trip
                        ' exactly.
                        Select Case rv.unitamisura
                            ' A unitamisura outside these three members leaves NUP_TNS at its
                            ' designer value.
                            Case STRTG_tipoUnitaTempo.secondi
                                frmecc.NUP_TNS.Value = Math.Truncate(rv.deltat.TotalSeconds)
                            Case STRTG_tipoUnitaTempo.minuti
                                frmecc.NUP_TNS.Value = Math.Truncate(rv.deltat.TotalMinutes)
                            Case STRTG_tipoUnitaTempo.ore
                                frmecc.NUP_TNS.Value = Math.Truncate(rv.deltat.TotalHours)
                        End Select
                        ' The inhibit flag is loaded independently of the time amount and the
                        ' unit.
                        frmecc.chkInibisciMKTNT_TempoNonSosp.Checked = rv.inibiscireg
                    ' PercentualeBookMKT uses the decimal RiferimentoDec directly as the box
                    ' value, and lato as the index of cmbPuntaBanca2.
                    Case STRTG_tipoCondizione.PercentualeBookMKT
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbOperatore4.SelectedIndex = rv.operatore
                        frmecc.NUP_PercBook.Value = rv.RiferimentoDec
                        frmecc.cmbPuntaBanca2.SelectedIndex = rv.lato

                    Case STRTG_tipoCondizione.RisultatoPartita
                        Dim rv As clPC_RisPartita = nc.ParametriCond
                        ' The goal combos are shifted by one: index 0 stands for the stored value
                        ' -1, and index n for n - 1 goals. Example: golcasa = 2 selects index 3.
                        frmecc.CmbGol1.SelectedIndex = rv.golcasa + 1
                        frmecc.CmbGol2.SelectedIndex = rv.golfuori + 1

                        frmecc.rbRisPartitaPrimoTempo.Checked = rv.fineprimotempo
                        ' fineprimotempo chooses between the two radios, so exactly one of them is
                        ' set.
                        frmecc.rbRisPartitaAttuale.Checked = Not rv.fineprimotempo

                    ' StatoMercato holds two independent indexes, the market state and the
                    ' suspension reason, plus the inhibit flag. All three are written back as they
                    ' are read.
                    Case STRTG_tipoCondizione.StatoMercato
                        Dim rv As clPC_StatoMercato = nc.ParametriCond
                        ' SelectedIndex is the numeric enum value, so the combo items must follow
                        ' the order of the statomercato and motivososp enums.
                        frmecc.CmbStatoMercato.SelectedIndex = CInt(rv.statomercato)
                        frmecc.cmbMotivoSosp.SelectedIndex = CInt(rv.motivososp)
                        frmecc.chkStatoMKTnonesiste.Checked = rv.inibisciregola

                    Case STRTG_tipoCondizione.MercatoInGioco
                        ' MercatoInGioco may be stored either as clPC_ValoreBooleano (yes or no)
                        ' or as clPC_ValoreInteger (0 no, 1 yes, 2 "will not be"). The save always
                        ' writes clPC_ValoreInteger, so the boolean form becomes the integer form
                        ' on the next OK.
                        If TypeOf nc.ParametriCond Is clPC_ValoreBooleano Then 'Compatibilità formato prec
                            ' The older boolean form can express only yes and no, so
                            ' rbMercatoInGiocoNONSARA is never set on this path. If ParametriCond
                            ' is of neither class, no radio is set at all.
                            Dim rv As clPC_ValoreBooleano = nc.ParametriCond
                            frmecc.rbMercatoInGiocoSI.Checked = rv.valore
                            frmecc.rbMercatoInGiocoNO.Checked = Not rv.valore
                        ElseIf TypeOf nc.ParametriCond Is clPC_ValoreInteger Then
                            ' Each radio compares with its own number. A valore outside 0 to 2
                            ' therefore leaves all three unchecked.
                            Dim rv As clPC_ValoreInteger = nc.ParametriCond
                            frmecc.rbMercatoInGiocoSI.Checked = (rv.valore = 1)
                            frmecc.rbMercatoInGiocoNO.Checked = (rv.valore = 0)
                            frmecc.rbMercatoInGiocoNONSARA.Checked = (rv.valore = 2)
                        End If

                    Case STRTG_tipoCondizione.TipoMercato
                        Dim rv As clPC_TipoMercato = nc.ParametriCond
                        ' The market type goes through its Description text, in the same way as
                        ' CmbSceltaMercato above.
                        frmecc.CmbTipoMercato.SelectedValue = GetEnumDescription(rv.tipomercato)

                    ' The number of selections is a whole number in RiferimentoInt, shown in
                    ' NupNsel with CmbOperatore6 as operator.
                    Case STRTG_tipoCondizione.NumeroSelezioniMercato
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbOperatore6.SelectedIndex = rv.operatore
                        frmecc.NupNsel.Value = rv.RiferimentoInt
                        ' tuttoilmercato is reused here to hold the "only active" checkbox for
                        ' this type.
                        frmecc.chkNS_SoloAttive.Checked = rv.tuttoilmercato

                    ' VolumeScambiato can arrive as clPC_RiferimentoValore. It is turned into
                    ' clPC_VolumeLiquidita so that the code below and the save both work on one
                    ' class.
                    Case STRTG_tipoCondizione.VolumeScambiato 'Compatibilita con formato prec
                        ' Only the older parameter class is converted. A condition already stored
                        ' as clPC_VolumeLiquidita skips this block and is used directly below.
                        If TypeOf nc.ParametriCond Is clPC_RiferimentoValore Then 'formato prec
                            Dim rv2 As clPC_RiferimentoValore = nc.ParametriCond 'formato prec
                            ' The object initializer assigns the listed fields from rv2 when the
                            ' new object is created. Later edits to rv2 would not reach it.
                            Dim rv As New clPC_VolumeLiquidita With {
                                .invertipos = rv2.invertipos,
                                .RiferimentoDec = rv2.RiferimentoDec,
                                .operatore = rv2.operatore,
                                .tuttoilmercato = rv2.tuttoilmercato,
                                .nomecontiene = rv2.nomecontiene,
                                .sceltaSelezione = rv2.sceltaSelezione,
                                .valorepos = rv2.valorepos
                                } 'formato prec
                            ' This replaces ParametriCond on the stored condition while the dialog
                            ' is still loading. The conversion stays in place even if the user
                            ' then presses Cancel. Only invertipos, RiferimentoDec, operatore,
                            ' tuttoilmercato, nomecontiene, sceltaSelezione and valorepos are
                            ' carried over; every other field keeps the clPC_VolumeLiquidita
                            ' default.
                            nc.ParametriCond = rv
                        End If
                        ' From here on, rv3 is the object held by nc, either the one just
                        ' converted or the one already stored. The rest of the case only reads
                        ' from it.
                        Dim rv3 As clPC_VolumeLiquidita = nc.ParametriCond
                        ' With the whole market chosen, Selezione1 is not filled, and the save
                        ' also skips reading it.
                        If rv3.tuttoilmercato Then
                            ' The box is set explicitly in both directions here, unlike
                            ' ContaScommesse, which only ever sets it to True.
                            frmecc.chkVolComplMercato.Checked = True
                        Else
                            frmecc.chkVolComplMercato.Checked = False
                            frmecc.Selezione1.DatiSelezioneSET(rv3)
                        End If
                        ' Each radio gets its own comparison, so exactly one is checked as long as
                        ' tipoRangeQuote holds one of the three members.
                        frmecc.RangeQuoteVol.rbQuoteQualsiasi.Checked = rv3.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi
                        frmecc.RangeQuoteVol.rbQuoteSingola.Checked = rv3.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota
                        frmecc.RangeQuoteVol.rbQuoteRange.Checked = rv3.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote

                        ' The first end of the odds range is used both for a single odds value and
                        ' for a range. The second end is loaded only for RangeQuote.
                        If rv3.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or rv3.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' tipoquota_1 is used as the index of cmbTipoQuota_DA, so the combo
                            ' items must follow the numeric order of STRTG_tipoQuotaScommessa.
                            frmecc.RangeQuoteVol.cmbTipoQuota_DA.SelectedIndex = rv3.tipoquota_1
                            If rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' The fixed odds for the first end are matched by text, formatted
                                ' as in the single reference control. Example: 1.80 becomes 1.8.
                                frmecc.RangeQuoteVol.DUD_Quota1.SelectedItem = rv3.quota_1.ToString("#.##", BTNUMBERFORMAT)
                            ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.UQS Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                ' Of the listed kinds, only ValorePredefinito, the two formula
                                ' kinds, MiglioreBanca and MigliorePunta, RifScommessaPrec and
                                ' ValoreMemorizzato load extra fields. The remaining listed kinds
                                ' go straight to the delta.
                                If rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    Dim trovato As Boolean
                                    ' cmbQuotaVP1 of RangeQuoteVol was filled from the Quota loop,
                                    ' so the search uses listaIDvalpred as CtlbtRefValue1 does.
                                    For iik As Integer = 0 To listaIDvalpred.Count - 1
                                        If listaIDvalpred(iik) = rv3.idQuotaPredef_1 Then
                                            ' Example: an id at list position 0 selects combo
                                            ' index 1, the first real entry after the placeholder.
                                            frmecc.RangeQuoteVol.cmbQuotaVP1.SelectedIndex = iik + 1
                                            trovato = True
                                            Exit For
                                        End If
                                    Next
                                    ' A missing predefined id falls back to the placeholder, as in
                                    ' the fixed reference control above.
                                    If Not trovato Then frmecc.RangeQuoteVol.cmbQuotaVP1.SelectedIndex = 0
                                ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Both formula kinds share txtFormulaQ1. The save trims this
                                    ' text before it stores it.
                                    frmecc.RangeQuoteVol.txtFormulaQ1.Text = rv3.formulaquota_1
                                ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    ' The exclusion flag is loaded only for the two best-price
                                    ' kinds. On save, QuotaFissa forces escludimiescommesse_1 to
                                    ' False, and other kinds leave it at the class default.
                                    frmecc.RangeQuoteVol.chkEscludiMieSc1.Checked = rv3.escludimiescommesse_1
                                ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' The previous-bet reference consists of two combo indexes and
                                    ' three flags, which are loaded and saved together.
                                    frmecc.RangeQuoteVol.cmbScommPrecPB1.SelectedIndex = rv3.tiporifprecPB_1
                                    frmecc.RangeQuoteVol.cmbScommPrec1.SelectedIndex = rv3.tiporifprec_1
                                    frmecc.RangeQuoteVol.chkScPr_Parz1.Checked = rv3.RifPrecParzAbb_1
                                    frmecc.RangeQuoteVol.chkScPr_Tot1.Checked = rv3.RifPrecTotAbb_1
                                    frmecc.RangeQuoteVol.chkScPr_NonAbb1.Checked = rv3.RifPrecNonAbb_1
                                ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' The stored-value kind keeps a name and a location index. The
                                    ' save trims the name.
                                    frmecc.RangeQuoteVol.txtNomeSV1.Text = rv3.svNome_1
                                    frmecc.RangeQuoteVol.CmbSVDove1.SelectedIndex = rv3.svDove_1
                                End If
                                ' The delta is shown as a magnitude plus a sign combo: index 0
                                ' plus, index 1 minus. Only the box that matches deltaTipo_1 is
                                ' made visible.
                                frmecc.RangeQuoteVol.CmbDeltaTipo1.SelectedIndex = rv3.deltaTipo_1
                                ' Any deltaTipo_1 other than ticks is treated as a decimal delta,
                                ' both here and in the save.
                                If rv3.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Example: deltaticks_1 = -3 shows 3 in NUP_Ticks_1 with
                                    ' CmbPiuMeno1 on index 1. Zero shows as plus.
                                    frmecc.RangeQuoteVol.NUP_Ticks_1.Value = Math.Abs(rv3.deltaticks_1)
                                    frmecc.RangeQuoteVol.NUP_Ticks_1.Visible = True
                                    frmecc.RangeQuoteVol.NUP_Dec_1.Visible = False
                                    If rv3.deltaticks_1 < 0 Then
                                        frmecc.RangeQuoteVol.CmbPiuMeno1.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteVol.CmbPiuMeno1.SelectedIndex = 0
                                    End If
                                Else
                                    ' Example: deltaDec_1 = -0.5 shows 0.5 in NUP_Dec_1 with
                                    ' CmbPiuMeno1 on index 1.
                                    frmecc.RangeQuoteVol.NUP_Dec_1.Value = Math.Abs(rv3.deltaDec_1)
                                    frmecc.RangeQuoteVol.NUP_Dec_1.Visible = True
                                    frmecc.RangeQuoteVol.NUP_Ticks_1.Visible = False
                                    If rv3.deltaDec_1 < 0 Then
                                        frmecc.RangeQuoteVol.CmbPiuMeno1.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteVol.CmbPiuMeno1.SelectedIndex = 0
                                    End If
                                End If
                            End If
                        End If
                        ' The second end of the range is only meaningful for RangeQuote. For
                        ' SingolaQuota its controls keep their designer state.
                        If rv3.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' cmbTipoQuota_A pairs with the _2 fields, as cmbTipoQuota_DA pairs
                            ' with the _1 fields. The same index rule applies.
                            frmecc.RangeQuoteVol.cmbTipoQuota_A.SelectedIndex = rv3.tipoquota_2
                            If rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' The fixed odds of the second end use the same text format.
                                ' Example: 4.00 shows as 4.
                                frmecc.RangeQuoteVol.DUD_Quota2.SelectedItem = rv3.quota_2.ToString("#.##", BTNUMBERFORMAT)
                            ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.UQS Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    Dim trovato As Boolean
                                    ' cmbQuotaVP2 was filled from the same Quota loop, so the
                                    ' second end also searches listaIDvalpred.
                                    For iik As Integer = 0 To listaIDvalpred.Count - 1
                                        If listaIDvalpred(iik) = rv3.idQuotaPredef_2 Then
                                            frmecc.RangeQuoteVol.cmbQuotaVP2.SelectedIndex = iik + 1
                                            trovato = True
                                            Exit For
                                        End If
                                    Next
                                    ' A stored id that is gone returns this end to the
                                    ' placeholder.
                                    If Not trovato Then frmecc.RangeQuoteVol.cmbQuotaVP2.SelectedIndex = 0
                                ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' The formula for the second end uses txtFormulaQ2.
                                    frmecc.RangeQuoteVol.txtFormulaQ2.Text = rv3.formulaquota_2
                                ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    ' Exclusion flag of the second end, loaded only for the two
                                    ' best-price kinds.
                                    frmecc.RangeQuoteVol.chkEscludiMieSc2.Checked = rv3.escludimiescommesse_2
                                ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' The previous-bet reference of the second end uses the _2
                                    ' combos and checkboxes.
                                    frmecc.RangeQuoteVol.cmbScommPrecPB2.SelectedIndex = rv3.tiporifprecPB_2
                                    frmecc.RangeQuoteVol.cmbScommPrec2.SelectedIndex = rv3.tiporifprec_2
                                    frmecc.RangeQuoteVol.chkScPr_Parz2.Checked = rv3.RifPrecParzAbb_2
                                    frmecc.RangeQuoteVol.chkScPr_Tot2.Checked = rv3.RifPrecTotAbb_2
                                    frmecc.RangeQuoteVol.chkScPr_NonAbb2.Checked = rv3.RifPrecNonAbb_2
                                ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Stored-value name and location for the second end.
                                    frmecc.RangeQuoteVol.txtNomeSV2.Text = rv3.svNome_2
                                    frmecc.RangeQuoteVol.CmbSVDove2.SelectedIndex = rv3.svDove_2
                                End If
                                ' deltaTipo_2 is the CmbDeltaTipo2 index, with the same
                                ' ticks-or-decimal split as the first end.
                                frmecc.RangeQuoteVol.CmbDeltaTipo2.SelectedIndex = rv3.deltaTipo_2
                                If rv3.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Example: deltaticks_2 = 4 shows 4 with CmbPiuMeno2 on index
                                    ' 0.
                                    frmecc.RangeQuoteVol.NUP_Ticks_2.Value = Math.Abs(rv3.deltaticks_2)
                                    frmecc.RangeQuoteVol.NUP_Ticks_2.Visible = True
                                    frmecc.RangeQuoteVol.NUP_Dec_2.Visible = False
                                    If rv3.deltaticks_2 < 0 Then
                                        frmecc.RangeQuoteVol.CmbPiuMeno2.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteVol.CmbPiuMeno2.SelectedIndex = 0
                                    End If
                                Else
                                    ' The decimal delta of the second end is split into magnitude
                                    ' and sign in the same way. Example: -0.2 shows 0.2 with index
                                    ' 1.
                                    frmecc.RangeQuoteVol.NUP_Dec_2.Value = Math.Abs(rv3.deltaDec_2)
                                    frmecc.RangeQuoteVol.NUP_Dec_2.Visible = True
                                    frmecc.RangeQuoteVol.NUP_Ticks_2.Visible = False
                                    If rv3.deltaDec_2 < 0 Then
                                        frmecc.RangeQuoteVol.CmbPiuMeno2.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteVol.CmbPiuMeno2.SelectedIndex = 0
                                    End If
                                End If
                            End If
                        End If
                        ' Operator and reference amount are loaded whatever odds filter is chosen.
                        frmecc.CmbOperatore7.SelectedIndex = rv3.operatore
                        ' NUP_VolMercato takes RiferimentoDec directly, so the stored volume must
                        ' lie within the range of that box.
                        frmecc.NUP_VolMercato.Value = rv3.RiferimentoDec


                    ' Cashout keeps three independent choices in one clPC_RiferimentoValore: how
                    ' the amount is read (RiferimentoInt), where the reference comes from
                    ' (RiferimentoInt2), and the whole-market and global flags.
                    Case STRTG_tipoCondizione.CashoutDisponibile
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        ' The selection is loaded here even when the whole-market box ends up
                        ' checked. The save reads it back only when that box is clear.
                        frmecc.Selezione1.DatiSelezioneSET(rv)
                        ' For cashout, tuttoilmercato is the whole-market checkbox and
                        ' RiferimentoLng = 1 the global checkbox.
                        frmecc.chkCashoutTotaleMKT.Checked = rv.tuttoilmercato
                        ' Any RiferimentoLng other than 1 leaves the global box clear. The save
                        ' only ever writes 1 or 0.
                        frmecc.chkCashoutGlob.Checked = rv.RiferimentoLng = 1
                        ' RiferimentoInt sets how the amount is read: 0 fixed value, 1 percentage
                        ' of the cash, 2 percentage of exposure. This is separate from the
                        ' reference source held in RiferimentoInt2.
                        frmecc.rbCOValoreFisso.Checked = (rv.RiferimentoInt = 0)
                        frmecc.rbCOPercCassa.Checked = (rv.RiferimentoInt = 1)
                        frmecc.rbCOPercEsp.Checked = (rv.RiferimentoInt = 2)

                        ' CmbOperatore5 is the cashout operator and is loaded whatever source is
                        ' chosen.
                        frmecc.CmbOperatore5.SelectedIndex = rv.operatore

                        ' RiferimentoInt2 selects the reference source: 0 fixed, 1 predefined, 2
                        ' formula.
                        frmecc.CtlbtRefValueCO.rbValoreFisso.Checked = (rv.RiferimentoInt2 = 0)
                        frmecc.CtlbtRefValueCO.rbValorePredefinito.Checked = (rv.RiferimentoInt2 = 1)
                        frmecc.CtlbtRefValueCO.rbFormula.Checked = (rv.RiferimentoInt2 = 2)

                        If rv.RiferimentoInt2 = 0 Then
                            ' The fixed amount goes into the reference control's own box. The save
                            ' reads RiferimentoDec from this box for every source.
                            frmecc.CtlbtRefValueCO.NUD_ValoreRiferimento.Value = rv.RiferimentoDec
                        ElseIf rv.RiferimentoInt2 = 1 Then
                            Dim trovato As Boolean
                            ' CtlbtRefValueCO.cmbValorePredef was filled from the Stake loop, so
                            ' this search runs over listaIDvalpred2.
                            For iik As Integer = 0 To listaIDvalpred2.Count - 1
                                ' Predefined references for cashout are Stake-type values, so the id
                                ' is looked up in listaIDvalpred2 and read from idrif.
                                If listaIDvalpred2(iik) = rv.idrif Then
                                    ' Example: an idrif found at position 1 of the Stake list
                                    ' selects combo index 2.
                                    frmecc.CtlbtRefValueCO.cmbValorePredef.SelectedIndex = iik + 1
                                    trovato = True
                                    Exit For
                                End If
                            Next
                            ' A Stake id that no longer exists falls back to the placeholder.
                            If Not trovato Then frmecc.CtlbtRefValueCO.cmbValorePredef.SelectedIndex = 0
                        ElseIf rv.RiferimentoInt2 = 2 Then
                            ' The formula text goes back unchanged, and the save trims it.
                            frmecc.CtlbtRefValueCO.txtFormula.Text = rv.RiferimentoFormula
                        End If


                    ' ContaScommesse has its own parameter class. It holds a counting mode, the
                    ' tipoAbb, tipoParzAbb and tipoNonAbb flags, three further bet flags and the
                    ' same odds range fields as volume.
                    Case STRTG_tipoCondizione.ContaScommesse
                        Dim rv As clPC_ContaScommesse = nc.ParametriCond
                        ' In whole-market mode the selection is not loaded. The save likewise
                        ' reads Selezione1 only when this box is clear.
                        If rv.tuttoilmercato Then
                            ' Only the True case touches the box. Otherwise it keeps its designer
                            ' state and the selection is loaded instead.
                            frmecc.chkContaScommTuttoMercato.Checked = True
                        Else
                            frmecc.Selezione1.DatiSelezioneSET(rv)
                        End If
                        ' lato and operatore are plain indexes of CmbLato and CmbOperatore8.
                        frmecc.CmbLato.SelectedIndex = rv.lato
                        frmecc.CmbOperatore8.SelectedIndex = rv.operatore

                        ' tipocalcolo 0 counts bets, 1 sums their value, 2 sums the unmatched
                        ' value.
                        frmecc.rbContaNumero.Checked = rv.tipocalcolo = 0
                        frmecc.rbContaValore.Checked = rv.tipocalcolo = 1
                        ' A tipocalcolo outside 0 to 2 leaves all three radios unchecked.
                        frmecc.rbContaValoreNonAbb.Checked = rv.tipocalcolo = 2

                        ' A count is kept in RiferimentoInt, and both value modes keep the amount
                        ' in RiferimentoDec. The same NUP_NScomm box shows whichever one applies.
                        If rv.tipocalcolo > 0 Then
                            ' Example: tipocalcolo 1 with RiferimentoDec 25.5 shows 25.5, and
                            ' tipocalcolo 0 with RiferimentoInt 3 shows 3.
                            frmecc.NUP_NScomm.Value = rv.RiferimentoDec
                        Else
                            frmecc.NUP_NScomm.Value = rv.RiferimentoInt
                        End If

                        ' The three flags are independent checkboxes and are saved back exactly as
                        ' they stand.
                        frmecc.chkAbbTot.Checked = rv.tipoAbb
                        frmecc.chkAbbParz.Checked = rv.tipoParzAbb
                        frmecc.chkNonAbb.Checked = rv.tipoNonAbb

                        ' The remaining three bet flags are also independent, each saved to its
                        ' own field.
                        frmecc.chkContaChiusureTrading.Checked = rv.chiusuretrading
                        frmecc.chkContaScCond.Checked = rv.scommcond
                        frmecc.chkContaSL.Checked = rv.stoplosses

                        ' The odds range block is the same as for VolumeScambiato, but works on
                        ' RangeQuoteConta and the ContaScommesse fields.
                        frmecc.RangeQuoteConta.rbQuoteQualsiasi.Checked = rv.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi
                        frmecc.RangeQuoteConta.rbQuoteSingola.Checked = rv.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota
                        frmecc.RangeQuoteConta.rbQuoteRange.Checked = rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote
                        ' As for volume, the first end is loaded for a single odds value and for a
                        ' range alike.
                        If rv.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' The cmbTipoQuota_DA of RangeQuoteConta takes tipoquota_1 as index.
                            frmecc.RangeQuoteConta.cmbTipoQuota_DA.SelectedIndex = rv.tipoquota_1
                            If rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' Fixed odds are matched by the same formatted text as in the
                                ' other range blocks.
                                frmecc.RangeQuoteConta.DUD_Quota1.SelectedItem = rv.quota_1.ToString("#.##", BTNUMBERFORMAT)
                            ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.UQS Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    Dim trovato As Boolean
                                    ' RangeQuoteConta's predefined combos were filled from the
                                    ' Quota loop, so a Stake-type id is never found here.
                                    For iik As Integer = 0 To listaIDvalpred.Count - 1
                                        If listaIDvalpred(iik) = rv.idQuotaPredef_1 Then
                                            ' Example: a match at position 3 selects combo index
                                            ' 4.
                                            frmecc.RangeQuoteConta.cmbQuotaVP1.SelectedIndex = iik + 1
                                            trovato = True
                                            Exit For
                                        End If
                                    Next
                                    ' If the id is missing, the placeholder stays selected for the
                                    ' first end of the count range.
                                    If Not trovato Then frmecc.RangeQuoteConta.cmbQuotaVP1.SelectedIndex = 0
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Formula text for the first end of the count range.
                                    frmecc.RangeQuoteConta.txtFormulaQ1.Text = rv.formulaquota_1
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    ' Exclusion flag for the best-price kinds of the count range.
                                    frmecc.RangeQuoteConta.chkEscludiMieSc1.Checked = rv.escludimiescommesse_1
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' Previous-bet reference fields of the count range, first end.
                                    frmecc.RangeQuoteConta.cmbScommPrecPB1.SelectedIndex = rv.tiporifprecPB_1
                                    frmecc.RangeQuoteConta.cmbScommPrec1.SelectedIndex = rv.tiporifprec_1
                                    frmecc.RangeQuoteConta.chkScPr_Parz1.Checked = rv.RifPrecParzAbb_1
                                    frmecc.RangeQuoteConta.chkScPr_Tot1.Checked = rv.RifPrecTotAbb_1
                                    frmecc.RangeQuoteConta.chkScPr_NonAbb1.Checked = rv.RifPrecNonAbb_1
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Stored-value name and location for the first end of the
                                    ' count range.
                                    frmecc.RangeQuoteConta.txtNomeSV1.Text = rv.svNome_1
                                    frmecc.RangeQuoteConta.CmbSVDove1.SelectedIndex = rv.svDove_1
                                End If
                                ' Delta kind of the first end as the CmbDeltaTipo1 index.
                                frmecc.RangeQuoteConta.CmbDeltaTipo1.SelectedIndex = rv.deltaTipo_1
                                If rv.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Example: deltaticks_1 = -1 shows 1 with CmbPiuMeno1 on index
                                    ' 1.
                                    frmecc.RangeQuoteConta.NUP_Ticks_1.Value = Math.Abs(rv.deltaticks_1)
                                    frmecc.RangeQuoteConta.NUP_Ticks_1.Visible = True
                                    frmecc.RangeQuoteConta.NUP_Dec_1.Visible = False
                                    If rv.deltaticks_1 < 0 Then
                                        frmecc.RangeQuoteConta.CmbPiuMeno1.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteConta.CmbPiuMeno1.SelectedIndex = 0
                                    End If
                                Else
                                    ' The decimal delta is shown as its magnitude. Its sign goes
                                    ' to CmbPiuMeno1.
                                    frmecc.RangeQuoteConta.NUP_Dec_1.Value = Math.Abs(rv.deltaDec_1)
                                    frmecc.RangeQuoteConta.NUP_Dec_1.Visible = True
                                    frmecc.RangeQuoteConta.NUP_Ticks_1.Visible = False
                                    If rv.deltaDec_1 < 0 Then
                                        frmecc.RangeQuoteConta.CmbPiuMeno1.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteConta.CmbPiuMeno1.SelectedIndex = 0
                                    End If
                                End If
                            End If
                        End If

                        ' The second end of the count range is loaded only for RangeQuote.
                        If rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' cmbTipoQuota_A takes tipoquota_2 as index.
                            frmecc.RangeQuoteConta.cmbTipoQuota_A.SelectedIndex = rv.tipoquota_2
                            If rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' Fixed odds of the second end are matched by text.
                                frmecc.RangeQuoteConta.DUD_Quota2.SelectedItem = rv.quota_2.ToString("#.##", BTNUMBERFORMAT)
                            ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.UQS Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    Dim trovato As Boolean
                                    ' Quota-type list, for the same reason as the first end.
                                    For iik As Integer = 0 To listaIDvalpred.Count - 1
                                        If listaIDvalpred(iik) = rv.idQuotaPredef_2 Then
                                            ' The + 1 skips the placeholder.
                                            frmecc.RangeQuoteConta.cmbQuotaVP2.SelectedIndex = iik + 1
                                            trovato = True
                                            Exit For
                                        End If
                                    Next
                                    If Not trovato Then frmecc.RangeQuoteConta.cmbQuotaVP2.SelectedIndex = 0
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Formula text for the second end of the count range.
                                    frmecc.RangeQuoteConta.txtFormulaQ2.Text = rv.formulaquota_2
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    ' Exclusion flag for the second end.
                                    frmecc.RangeQuoteConta.chkEscludiMieSc2.Checked = rv.escludimiescommesse_2
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' Previous-bet reference fields of the second end.
                                    frmecc.RangeQuoteConta.cmbScommPrecPB2.SelectedIndex = rv.tiporifprecPB_2
                                    frmecc.RangeQuoteConta.cmbScommPrec2.SelectedIndex = rv.tiporifprec_2
                                    frmecc.RangeQuoteConta.chkScPr_Parz2.Checked = rv.RifPrecParzAbb_2
                                    frmecc.RangeQuoteConta.chkScPr_Tot2.Checked = rv.RifPrecTotAbb_2
                                    frmecc.RangeQuoteConta.chkScPr_NonAbb2.Checked = rv.RifPrecNonAbb_2
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Stored-value name and location for the second end.
                                    frmecc.RangeQuoteConta.txtNomeSV2.Text = rv.svNome_2
                                    frmecc.RangeQuoteConta.CmbSVDove2.SelectedIndex = rv.svDove_2
                                End If
                                ' Delta kind of the second end.
                                frmecc.RangeQuoteConta.CmbDeltaTipo2.SelectedIndex = rv.deltaTipo_2
                                If rv.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Example: deltaticks_2 = 2 shows 2 with the plus sign on
                                    ' index 0.
                                    frmecc.RangeQuoteConta.NUP_Ticks_2.Value = Math.Abs(rv.deltaticks_2)
                                    frmecc.RangeQuoteConta.NUP_Ticks_2.Visible = True
                                    frmecc.RangeQuoteConta.NUP_Dec_2.Visible = False
                                    If rv.deltaticks_2 < 0 Then
                                        frmecc.RangeQuoteConta.CmbPiuMeno2.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteConta.CmbPiuMeno2.SelectedIndex = 0
                                    End If
                                Else
                                    ' The decimal delta of the second end, shown as magnitude plus
                                    ' sign.
                                    frmecc.RangeQuoteConta.NUP_Dec_2.Value = Math.Abs(rv.deltaDec_2)
                                    frmecc.RangeQuoteConta.NUP_Dec_2.Visible = True
                                    frmecc.RangeQuoteConta.NUP_Ticks_2.Visible = False
                                    If rv.deltaDec_2 < 0 Then
                                        frmecc.RangeQuoteConta.CmbPiuMeno2.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteConta.CmbPiuMeno2.SelectedIndex = 0
                                    End If
                                End If
                            End If
                        End If

                    ' NumeroEsecRegola refers to another rule by id. SelectedValue can be used on
                    ' CmbRegola only because the binding lines at the top ran first.
                    Case STRTG_tipoCondizione.NumeroEsecRegola
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        ' The rule combo is matched by the id as a string, to fit its string
                        ' ValueMember. An id that is no longer in the list leaves the previous
                        ' selection.
                        frmecc.CmbRegola.SelectedValue = rv.idrif.ToString
                        frmecc.CmbOperatore9.SelectedIndex = rv.operatore
                        ' NUP_EsecRegola shows the Long RiferimentoLng directly, and the save
                        ' reads it back with CLng.
                        frmecc.NUP_EsecRegola.Value = rv.RiferimentoLng
                        ' The execution filter is stored as 2 for true-or-false, 0 for true and 1
                        ' for false. The radio order does not follow the numbers.
                        frmecc.rbEsecRegolaVF.Checked = (rv.RiferimentoInt = 2)
                        frmecc.rbEsecRegolaV.Checked = (rv.RiferimentoInt = 0)
                        frmecc.rbEsecRegolaF.Checked = (rv.RiferimentoInt = 1)

                    ' The goal count is a whole number in RiferimentoInt.
                    Case STRTG_tipoCondizione.NumeroGoalsPartita
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbOperatore10.SelectedIndex = rv.operatore
                        frmecc.NUP_NGoalsPartita.Value = rv.RiferimentoInt
                        ' RiferimentoLng chooses the period: 0 any, 1 first half, 2 second half.
                        ' TempoPartita uses a different numbering for its own radios, so the two
                        ' must not be mixed.
                        Select Case rv.RiferimentoLng
                            ' A RiferimentoLng outside 0 to 2 leaves the three period radios at
                            ' their designer state.
                            Case 0
                                frmecc.rbGoalTQualsiasi.Checked = True
                            Case 1
                                frmecc.rbGoal1T.Checked = True
                            Case 2
                                frmecc.rbGoal2T.Checked = True
                        End Select

                    Case STRTG_tipoCondizione.RelazioneGoals
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        ' Operator, amount and sign index follow the same pattern as
                        ' TennisPunteggioRel, with fields of the same names.
                        frmecc.CmbOperatore11.SelectedIndex = rv.operatore
                        frmecc.NUP_RelazGoals.Value = rv.RiferimentoInt
                        ' RiferimentoLng holds the plus-or-minus combo index for this type.
                        frmecc.CmbPiuOMeno.SelectedIndex = rv.RiferimentoLng
                        ' tuttoilmercato is reused as the first-half flag: True selects
                        ' rbRelGoals1T, False the current score.
                        frmecc.rbRelGoals1T.Checked = rv.tuttoilmercato
                        frmecc.rbRelGoalsAttuale.Checked = Not rv.tuttoilmercato

                    ' ProfittoPerdita follows the three-source pattern of cashout with
                    ' CtlbtRefValuePL_Pot. Unlike cashout, its save reads the amount only for the
                    ' fixed source.
                    Case STRTG_tipoCondizione.ProfittoPerdita
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbOperatore12.SelectedIndex = rv.operatore
                        frmecc.CtlbtRefValuePL_Pot.rbValoreFisso.Checked = (rv.RiferimentoInt2 = 0)
                        frmecc.CtlbtRefValuePL_Pot.rbValorePredefinito.Checked = (rv.RiferimentoInt2 = 1)
                        frmecc.CtlbtRefValuePL_Pot.rbFormula.Checked = (rv.RiferimentoInt2 = 2)
                        ' Only the field that matches RiferimentoInt2 is loaded. For fixed values
                        ' the amount comes from RiferimentoDec, and for predefined ones the
                        ' Stake-type id comes from idrif.
                        If rv.RiferimentoInt2 = 0 Then
                            frmecc.CtlbtRefValuePL_Pot.NUD_ValoreRiferimento.Value = rv.RiferimentoDec
                        ElseIf rv.RiferimentoInt2 = 1 Then
                            Dim trovato As Boolean
                            ' CtlbtRefValuePL_Pot was filled from the Stake loop, so
                            ' listaIDvalpred2 is searched.
                            For iik As Integer = 0 To listaIDvalpred2.Count - 1
                                If listaIDvalpred2(iik) = rv.idrif Then
                                    frmecc.CtlbtRefValuePL_Pot.cmbValorePredef.SelectedIndex = iik + 1
                                    trovato = True
                                    Exit For
                                End If
                            Next
                            If Not trovato Then frmecc.CtlbtRefValuePL_Pot.cmbValorePredef.SelectedIndex = 0
                        ElseIf rv.RiferimentoInt2 = 2 Then
                            ' The formula goes back unchanged, and the save trims it.
                            frmecc.CtlbtRefValuePL_Pot.txtFormula.Text = rv.RiferimentoFormula
                        End If

                        ' RiferimentoLng 0 means minimum and 1 means maximum. The save writes 0
                        ' only when rbPLMin is checked.
                        frmecc.rbPLMin.Checked = rv.RiferimentoLng = 0
                        ' A RiferimentoLng other than 0 or 1 leaves both radios clear. The save
                        ' then stores 1, since only a checked rbPLMin yields 0.
                        frmecc.rbPLMax.Checked = rv.RiferimentoLng = 1
                        ' The whole-market box is set from tuttoilmercato in both directions.
                        frmecc.chkprofittoperditamkt.Checked = rv.tuttoilmercato

                        ' As with the other whole-market flags, Selezione1 is filled only when a
                        ' single selection is targeted.
                        If Not rv.tuttoilmercato Then


                            frmecc.Selezione1.DatiSelezioneSET(rv)

                        End If

                    Case STRTG_tipoCondizione.PosizioneTradingSelezione
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        ' Three independent checkboxes are kept as 1 or 0 in three different
                        ' fields: RiferimentoInt for punta, RiferimentoLng for equalised and idrif
                        ' for banca.
                        frmecc.chkPosTradPunta.Checked = (rv.RiferimentoInt = 1)
                        frmecc.chkPosTradEqualizzata.Checked = (rv.RiferimentoLng = 1)
                        frmecc.chkPosTradBanca.Checked = (rv.idrif = 1)
                        ' The threshold is the decimal RiferimentoDec.
                        frmecc.NUP_PosTradSoglia.Value = rv.RiferimentoDec

                        ' This type always loads the selection, since it has no whole-market
                        ' option.
                        frmecc.Selezione1.DatiSelezioneSET(rv)

                    Case STRTG_tipoCondizione.EventiSquadra
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbOperatore13.SelectedIndex = rv.operatore
                        ' Event type index 8 keeps its reference as a decimal in RiferimentoDec.
                        ' Every other event type keeps a whole number in RiferimentoInt.
                        If rv.idrif = 8 Then
                            ' Example: for event index 8 a stored 1.5 shows as 1.5. For any other
                            ' index, RiferimentoInt 2 shows as 2.
                            frmecc.NUP_EventiSquadra.Value = rv.RiferimentoDec
                        Else
                            frmecc.NUP_EventiSquadra.Value = rv.RiferimentoInt
                        End If

                        ' idrif is the event type index and RiferimentoLng the home or away index.
                        frmecc.CmbTipoEvento.SelectedIndex = rv.idrif
                        ' RiferimentoLng is the CmbCasaOspite index.
                        frmecc.CmbCasaOspite.SelectedIndex = rv.RiferimentoLng

                    ' PosizioneMieScommesse keeps a lato index, an operator, a whole-number
                    ' position and the selection.
                    Case STRTG_tipoCondizione.PosizioneMieScommesse
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbLatoMieSc.SelectedIndex = rv.lato
                        frmecc.CmbOperatore14.SelectedIndex = rv.operatore
                        ' The position is a whole number in RiferimentoInt.
                        frmecc.NUP_PosMieSc.Value = rv.RiferimentoInt

                        frmecc.Selezione1.DatiSelezioneSET(rv)

                    ' ErisultatoImpossibile has no parameters beyond the selection itself.
                    Case STRTG_tipoCondizione.ErisultatoImpossibile
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond

                        frmecc.Selezione1.DatiSelezioneSET(rv)

                    Case STRTG_tipoCondizione.SaldoContoBetfair
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        ' tuttoilmercato is reused for this type: True means the balance radio,
                        ' False the exposure radio.
                        If rv.tuttoilmercato Then
                            frmecc.rbSaldo.Checked = True
                        Else
                            frmecc.rbEsposizione.Checked = True
                        End If

                        frmecc.CmbOperatore15.SelectedIndex = rv.operatore
                        ' The amount is the decimal RiferimentoDec for both the balance and the
                        ' exposure mode.
                        frmecc.NUP_Saldo.Value = rv.RiferimentoDec

                    Case STRTG_tipoCondizione.ConfrontaQuoteSelezioni

                        Dim rv As clPC_ConfrontaSelezioni = nc.ParametriCond
                        ' The comparison types store two selections directly in their own fields
                        ' instead of going through DatiSelezioneSET. The first goes into
                        ' Selezione1, the second into SelezioneB, SelezioneV or SelezioneS.
                        frmecc.Selezione1.CmbSelezione.SelectedIndex = rv.sceltaSelezione1
                        frmecc.Selezione1.chkSelOrdInv.Checked = rv.invertipos1
                        ' Name-based selections use the text, manual choice uses the combo index,
                        ' and every other kind uses the position.
                        If rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                            frmecc.Selezione1.txtNomeSelezione.Text = rv.nomecontiene1
                        ElseIf rv.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                            ' SelezioneManuale1 is used directly as the index of the manual-choice
                            ' combo.
                            frmecc.Selezione1.cmbSceltaSelManuale.SelectedIndex = rv.SelezioneManuale1
                        Else
                            ' The position is raised to at least 1, so a stored 0 shows as 1 and
                            ' is written back as 1 on OK.
                            frmecc.Selezione1.NUP_Selezione.Value = Math.Max(1, rv.valorepos1)
                        End If

                        ' The second selection follows the same three-way split on SelezioneB.
                        frmecc.SelezioneB.CmbSelezione.SelectedIndex = rv.sceltaSelezione2
                        frmecc.SelezioneB.chkSelOrdInv.Checked = rv.invertipos2
                        If rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                            frmecc.SelezioneB.txtNomeSelezione.Text = rv.nomecontiene2
                        ElseIf rv.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                            frmecc.SelezioneB.cmbSceltaSelManuale.SelectedIndex = rv.SelezioneManuale2
                        Else
                            frmecc.SelezioneB.NUP_Selezione.Value = Math.Max(1, rv.valorepos2)
                        End If

                        ' piuomeno is the plus-or-minus combo index for the delta between the two
                        ' selections.
                        frmecc.CmbPiuOMeno2.SelectedIndex = rv.piuomeno

                        ' Two odds kinds are compared, each chosen by index in CmbParametroA and
                        ' CmbParametroB.
                        frmecc.CmbOperatore16.SelectedIndex = rv.operatore
                        frmecc.CmbParametroA.SelectedIndex = rv.tipoquota1
                        frmecc.CmbParametroB.SelectedIndex = rv.tipoquota2
                        ' tipodelta picks the delta kind by index of CmbDeltaTipo.
                        frmecc.CmbDeltaTipo.SelectedIndex = rv.tipodelta
                        ' Both delta boxes are filled, but only the one for the active delta type
                        ' is used again on save.
                        frmecc.NUD_ConfrontoSelTicks.Value = rv.deltaticks
                        frmecc.NUD_ConfrontoSelDec.Value = rv.deltavol
                        frmecc.NUD_ConfrontoSelTicks.Visible = rv.tipodelta = STRTG_tipoDeltaQuota.ticks
                        ' The decimal box is shown for any tipodelta above 0, and the ticks box
                        ' only for the ticks member.
                        frmecc.NUD_ConfrontoSelDec.Visible = rv.tipodelta > 0
                        frmecc.chkescludimiescConfrSel.Checked = rv.EscludiMieScommesse

                    ' The volume comparison uses SelezioneV for the second selection and only the
                    ' decimal delta deltavol.
                    Case STRTG_tipoCondizione.ConfrontaVolumeSelezioni

                        Dim rv As clPC_ConfrontaSelezioni = nc.ParametriCond
                        frmecc.Selezione1.CmbSelezione.SelectedIndex = rv.sceltaSelezione1
                        frmecc.Selezione1.chkSelOrdInv.Checked = rv.invertipos1
                        If rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                            frmecc.Selezione1.txtNomeSelezione.Text = rv.nomecontiene1
                        ElseIf rv.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                            frmecc.Selezione1.cmbSceltaSelManuale.SelectedIndex = rv.SelezioneManuale1
                        Else
                            ' The position floor applies here too, so a stored 0 reloads as 1.
                            frmecc.Selezione1.NUP_Selezione.Value = Math.Max(1, rv.valorepos1)
                        End If

                        frmecc.SelezioneV.CmbSelezione.SelectedIndex = rv.sceltaSelezione2
                        frmecc.SelezioneV.chkSelOrdInv.Checked = rv.invertipos2
                        If rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                            frmecc.SelezioneV.txtNomeSelezione.Text = rv.nomecontiene2
                        ElseIf rv.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                            frmecc.SelezioneV.cmbSceltaSelManuale.SelectedIndex = rv.SelezioneManuale2
                        Else
                            ' The second selection of the volume comparison also shows at least
                            ' position 1.
                            frmecc.SelezioneV.NUP_Selezione.Value = Math.Max(1, rv.valorepos2)
                        End If

                        frmecc.CmbPiuOMeno3.SelectedIndex = rv.piuomeno
                        frmecc.CmbOperatore17.SelectedIndex = rv.operatore
                        ' deltavol is shown directly. This type has no ticks delta.
                        frmecc.NUP_ConfrontoSelVol.Value = rv.deltavol

                    ' A formula condition stores only the formula text.
                    Case STRTG_tipoCondizione.Formula
                        Dim rv As clPC_Formula = nc.ParametriCond
                        ' The text is saved back without Trim.
                        frmecc.txtFormula.Text = rv.formula

                    Case STRTG_tipoCondizione.TempoPartita
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbOperatore18.SelectedIndex = rv.operatore
                        ' The minute is a whole number in RiferimentoInt.
                        frmecc.NUP_MinutoPartita.Value = rv.RiferimentoInt
                        ' RiferimentoLng chooses the period: 0 first half, 1 second half, 2 any, 3
                        ' interval.
                        Select Case rv.RiferimentoLng
                            ' A RiferimentoLng outside 0 to 3 leaves the four period radios
                            ' untouched.
                            Case 0
                                frmecc.rbPrimoTempo.Checked = True
                            Case 1
                                frmecc.rbSecondoTempo.Checked = True
                            Case 2
                                frmecc.rbTempoQualsiasi.Checked = True
                            Case 3
                                frmecc.rbTempoIntervallo.Checked = True
                        End Select

                    ' TempoUltimoAbbin keeps the same time fields as TempoNonSospesoMKT and adds a
                    ' whole-market option, the selection and SoloCompletAbb.
                    Case STRTG_tipoCondizione.TempoUltimoAbbin
                        Dim rv As clPC_DeltaTScommesse = nc.ParametriCond
                        ' As in ContaScommesse, only True sets the box.
                        If rv.tuttoilmercato Then
                            frmecc.chkTuttoMKTTempoSc.Checked = True
                        Else
                            frmecc.Selezione1.DatiSelezioneSET(rv)
                        End If
                        ' The same unit and truncation rules as TempoNonSospesoMKT apply here,
                        ' using CmbUnita2 and NUP_TDaScomm.
                        frmecc.CmbUnita2.SelectedIndex = rv.unitamisura
                        frmecc.CmbOperatore19.SelectedIndex = rv.operatore

                        Select Case rv.unitamisura
                            Case STRTG_tipoUnitaTempo.secondi
                                ' Example: a deltat of 2 h 10 min stored with ore shows 2.
                                frmecc.NUP_TDaScomm.Value = Math.Truncate(rv.deltat.TotalSeconds)
                            Case STRTG_tipoUnitaTempo.minuti
                                frmecc.NUP_TDaScomm.Value = Math.Truncate(rv.deltat.TotalMinutes)
                            Case STRTG_tipoUnitaTempo.ore
                                frmecc.NUP_TDaScomm.Value = Math.Truncate(rv.deltat.TotalHours)
                        End Select
                        frmecc.chkSoloCompletamente.Checked = rv.SoloCompletAbb

                    ' The tennis score uses three two-element arrays, one each for sets, games and
                    ' points.
                    Case STRTG_tipoCondizione.TennisPunteggio
                        Dim rv As clPC_TennisPunteggio = nc.ParametriCond
                        ' Index 0 of each array is the first player and index 1 the second. The
                        ' values are used directly as combo indexes for sets, games and points.
                        frmecc.CmbSetVinti1.SelectedIndex = rv.Nset(0)
                        ' A stored count beyond the last item of its combo throws and ends the
                        ' load in the Catch.
                        frmecc.CmbSetVinti2.SelectedIndex = rv.Nset(1)

                        ' Games use the same player order as sets.
                        frmecc.CmbGiochiVinti1.SelectedIndex = rv.Ngames(0)
                        frmecc.CmbGiochiVinti2.SelectedIndex = rv.Ngames(1)

                        ' Points are kept as combo indexes, not converted to any other score form.
                        frmecc.CmbPuntiVinti1.SelectedIndex = rv.Nscore(0)
                        frmecc.CmbPuntiVinti2.SelectedIndex = rv.Nscore(1)

                    Case STRTG_tipoCondizione.TennisServizio
                        Dim rv As clPC_ValoreBooleano = nc.ParametriCond
                        ' A single boolean drives both radios: True means player A, False player
                        ' B.
                        frmecc.rbServizioA.Checked = rv.valore
                        frmecc.rbServizioB.Checked = Not rv.valore

                    ' TennisPuntoVinto uses the single-boolean scheme of TennisServizio with its
                    ' own pair of radios.
                    Case STRTG_tipoCondizione.TennisPuntoVinto
                        Dim rv As clPC_ValoreBooleano = nc.ParametriCond
                        frmecc.rbTennisPuntoA.Checked = rv.valore
                        frmecc.rbTennisPuntoB.Checked = Not rv.valore

                    ' TennisPunteggioRel keeps the unit index in idrif, the operator, a whole
                    ' amount in RiferimentoInt and the sign index in RiferimentoLng.
                    Case STRTG_tipoCondizione.TennisPunteggioRel
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.cmbUnitaTennisRisRel.SelectedIndex = rv.idrif
                        frmecc.CmbOperatore20.SelectedIndex = rv.operatore
                        frmecc.NUP_Tennis_PTRel.Value = rv.RiferimentoInt
                        frmecc.CmbPiuOMeno4.SelectedIndex = rv.RiferimentoLng

                    Case STRTG_tipoCondizione.CalcioGoalSegnato
                        Dim rv As clPC_ValoreInteger = nc.ParametriCond
                        ' valore 0 means the home team, 1 the away team, 2 either team. Any other
                        ' value leaves all three radios at their designer state.
                        Select Case rv.valore
                            Case 0
                                frmecc.rbGoalSquadraCasa.Checked = True
                                frmecc.rbGoalSquadraOspite.Checked = False
                                frmecc.rbSquadraQualsiasiSegnaGoal.Checked = False
                            Case 1
                                frmecc.rbGoalSquadraCasa.Checked = False
                                frmecc.rbGoalSquadraOspite.Checked = True
                                frmecc.rbSquadraQualsiasiSegnaGoal.Checked = False
                            Case 2
                                frmecc.rbGoalSquadraCasa.Checked = False
                                frmecc.rbGoalSquadraOspite.Checked = False
                                frmecc.rbSquadraQualsiasiSegnaGoal.Checked = True
                        End Select
                        ' valore2 holds the number of seconds shown in NUD_SecondiGoal.
                        frmecc.NUD_SecondiGoal.Value = rv.valore2

                    ' PL_Conto has its own parameter class: two mode flags, an hours count, lists
                    ' of sport ids and market types, an operator and an amount.
                    Case STRTG_tipoCondizione.PL_Conto
                        Dim rv As clPC_PLConto = nc.ParametriCond
                        frmecc.rbOggiPLconto.Checked = rv.oggi
                        ' Three modes come from two flags: oggi for today, minuti for the last
                        ' minutes, and neither for the last hours.
                        frmecc.rbPLContoUltimeOre.Checked = Not rv.oggi And Not rv.minuti
                        frmecc.rbPLContoUltMin.Checked = rv.minuti
                        ' NroUltimeOre is loaded for both the hours and the minutes mode. It is
                        ' ignored only for today.
                        If Not rv.oggi Then
                            ' Example: NroUltimeOre 6 in minutes mode shows 6 in NUD_PLConto_Ore.
                            frmecc.NUD_PLConto_Ore.Value = rv.NroUltimeOre
                        End If
                        With frmecc.chkListTipiSport
                            ' The sport list is read as exactly 39 entries, indexes 0 to 38, each
                            ' mapped to a sport id by getOrderedSportID. chkListTipiSport must
                            ' hold at least 39 items, or SetItemChecked throws.
                            For i As Integer = 0 To 38
                                ' Contains compares strings, so a stored sport id ticks the item
                                ' only if it equals getOrderedSportID(i) exactly.
                                .SetItemChecked(i, rv.listaidSportStr.Contains(getOrderedSportID(i)))
                            Next
                        End With
                        ' The operator and the amount are loaded after the sport list and do not
                        ' depend on it.
                        frmecc.CmbOperatore21.SelectedIndex = rv.operatore
                        frmecc.NUD_PLConto_ValoreRif.Value = rv.RiferimentoDec
                        ' Market types are stored by item text. Changing the wording of an item
                        ' breaks the match with strategies saved before.
                        For i As Integer = 1 To frmecc.chkListTipiMKTPLConto.Items.Count
                            ' Each item is turned into text with CStr and looked up with Contains.
                            ' The 1-based counter is shifted back to the 0-based item position.
                            frmecc.chkListTipiMKTPLConto.SetItemChecked(i - 1, rv.listatipimercato.Contains(CStr(frmecc.chkListTipiMKTPLConto.Items(i - 1))))
                        Next

                    ' LiquiditaDisponibile gets the same conversion to clPC_VolumeLiquidita as
                    ' VolumeScambiato.
                    Case STRTG_tipoCondizione.LiquiditaDisponibile 'Compatibilita con formato prec
                        If TypeOf nc.ParametriCond Is clPC_RiferimentoValore Then 'formato prec
                            Dim rv2 As clPC_RiferimentoValore = nc.ParametriCond 'formato prec
                            Dim rv As New clPC_VolumeLiquidita With {
                                .invertipos = rv2.invertipos,
                                .RiferimentoDec = rv2.RiferimentoDec,
                                .operatore = rv2.operatore,
                                .tuttoilmercato = rv2.tuttoilmercato,
                                .nomecontiene = rv2.nomecontiene,
                                .sceltaSelezione = rv2.sceltaSelezione,
                                .valorepos = rv2.valorepos
                                } 'formato prec
                            ' As for VolumeScambiato, ParametriCond is replaced here before
                            ' ShowDialog, so the change survives a Cancel. lato is not among the
                            ' copied fields, so a converted condition shows the default lato of
                            ' clPC_VolumeLiquidita in CmbLato2.
                            nc.ParametriCond = rv
                        End If
                        ' rv3 is the converted or stored clPC_VolumeLiquidita from here on.
                        Dim rv3 As clPC_VolumeLiquidita = nc.ParametriCond
                        If rv3.tuttoilmercato Then
                            ' The box is set explicitly in both directions, as for volume.
                            frmecc.chkLiqComplMercato.Checked = True
                        Else
                            frmecc.chkLiqComplMercato.Checked = False
                            ' The selection is loaded only for a single selection.
                            frmecc.Selezione1.DatiSelezioneSET(rv3)
                        End If
                        ' lato is loaded for liquidity only. VolumeScambiato does not use it.
                        frmecc.CmbLato2.SelectedIndex = rv3.lato
                        ' Each radio compares with one member of STRTG_tipoRangeQuote.
                        frmecc.RangeQuoteLiq.rbQuoteQualsiasi.Checked = rv3.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi
                        frmecc.RangeQuoteLiq.rbQuoteSingola.Checked = rv3.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota
                        frmecc.RangeQuoteLiq.rbQuoteRange.Checked = rv3.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote

                        ' This block is the same as the VolumeScambiato range block, applied to
                        ' RangeQuoteLiq.
                        If rv3.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or rv3.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' First end of the liquidity range, as the cmbTipoQuota_DA index.
                            frmecc.RangeQuoteLiq.cmbTipoQuota_DA.SelectedIndex = rv3.tipoquota_1
                            If rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' Fixed odds matched by formatted text. Example: 1.50 shows as
                                ' 1.5.
                                frmecc.RangeQuoteLiq.DUD_Quota1.SelectedItem = rv3.quota_1.ToString("#.##", BTNUMBERFORMAT)
                            ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.UQS Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    Dim trovato As Boolean
                                    ' RangeQuoteLiq's combos were filled from the Quota loop, so
                                    ' listaIDvalpred is searched.
                                    For iik As Integer = 0 To listaIDvalpred.Count - 1
                                        If listaIDvalpred(iik) = rv3.idQuotaPredef_1 Then
                                            ' The + 1 skips the placeholder.
                                            frmecc.RangeQuoteLiq.cmbQuotaVP1.SelectedIndex = iik + 1
                                            trovato = True
                                            Exit For
                                        End If
                                    Next
                                    ' A missing id leaves the placeholder selected for the first
                                    ' end.
                                    If Not trovato Then frmecc.RangeQuoteLiq.cmbQuotaVP1.SelectedIndex = 0
                                ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Formula text of the first end of the liquidity range.
                                    frmecc.RangeQuoteLiq.txtFormulaQ1.Text = rv3.formulaquota_1
                                ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    ' Exclusion flag for the best-price kinds.
                                    frmecc.RangeQuoteLiq.chkEscludiMieSc1.Checked = rv3.escludimiescommesse_1
                                ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' Previous-bet reference fields of the first end.
                                    frmecc.RangeQuoteLiq.cmbScommPrecPB1.SelectedIndex = rv3.tiporifprecPB_1
                                    frmecc.RangeQuoteLiq.cmbScommPrec1.SelectedIndex = rv3.tiporifprec_1
                                    frmecc.RangeQuoteLiq.chkScPr_Parz1.Checked = rv3.RifPrecParzAbb_1
                                    frmecc.RangeQuoteLiq.chkScPr_Tot1.Checked = rv3.RifPrecTotAbb_1
                                    frmecc.RangeQuoteLiq.chkScPr_NonAbb1.Checked = rv3.RifPrecNonAbb_1
                                ElseIf rv3.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Stored-value name and location for the first end.
                                    frmecc.RangeQuoteLiq.txtNomeSV1.Text = rv3.svNome_1
                                    frmecc.RangeQuoteLiq.CmbSVDove1.SelectedIndex = rv3.svDove_1
                                End If
                                ' Delta kind of the first end.
                                frmecc.RangeQuoteLiq.CmbDeltaTipo1.SelectedIndex = rv3.deltaTipo_1
                                If rv3.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Example: deltaticks_1 = 0 shows 0 with the sign combo on
                                    ' index 0, plus.
                                    frmecc.RangeQuoteLiq.NUP_Ticks_1.Value = Math.Abs(rv3.deltaticks_1)
                                    frmecc.RangeQuoteLiq.NUP_Ticks_1.Visible = True
                                    frmecc.RangeQuoteLiq.NUP_Dec_1.Visible = False
                                    If rv3.deltaticks_1 < 0 Then
                                        frmecc.RangeQuoteLiq.CmbPiuMeno1.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteLiq.CmbPiuMeno1.SelectedIndex = 0
                                    End If
                                Else
                                    ' The decimal delta is shown as magnitude plus sign.
                                    frmecc.RangeQuoteLiq.NUP_Dec_1.Value = Math.Abs(rv3.deltaDec_1)
                                    frmecc.RangeQuoteLiq.NUP_Dec_1.Visible = True
                                    frmecc.RangeQuoteLiq.NUP_Ticks_1.Visible = False
                                    If rv3.deltaDec_1 < 0 Then
                                        frmecc.RangeQuoteLiq.CmbPiuMeno1.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteLiq.CmbPiuMeno1.SelectedIndex = 0
                                    End If
                                End If
                            End If
                        End If
                        ' The second end of the liquidity range, loaded only for RangeQuote.
                        If rv3.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            frmecc.RangeQuoteLiq.cmbTipoQuota_A.SelectedIndex = rv3.tipoquota_2
                            If rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' Fixed odds of the second end matched by text.
                                frmecc.RangeQuoteLiq.DUD_Quota2.SelectedItem = rv3.quota_2.ToString("#.##", BTNUMBERFORMAT)
                            ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.UQS Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    Dim trovato As Boolean
                                    ' Quota-type list for the second end as well.
                                    For iik As Integer = 0 To listaIDvalpred.Count - 1
                                        If listaIDvalpred(iik) = rv3.idQuotaPredef_2 Then
                                            frmecc.RangeQuoteLiq.cmbQuotaVP2.SelectedIndex = iik + 1
                                            trovato = True
                                            Exit For
                                        End If
                                    Next
                                    ' A missing id falls back to the placeholder.
                                    If Not trovato Then frmecc.RangeQuoteLiq.cmbQuotaVP2.SelectedIndex = 0
                                ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Formula text of the second end.
                                    frmecc.RangeQuoteLiq.txtFormulaQ2.Text = rv3.formulaquota_2
                                ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    ' Exclusion flag of the second end.
                                    frmecc.RangeQuoteLiq.chkEscludiMieSc2.Checked = rv3.escludimiescommesse_2
                                ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' Previous-bet reference fields of the second end.
                                    frmecc.RangeQuoteLiq.cmbScommPrecPB2.SelectedIndex = rv3.tiporifprecPB_2
                                    frmecc.RangeQuoteLiq.cmbScommPrec2.SelectedIndex = rv3.tiporifprec_2
                                    frmecc.RangeQuoteLiq.chkScPr_Parz2.Checked = rv3.RifPrecParzAbb_2
                                    frmecc.RangeQuoteLiq.chkScPr_Tot2.Checked = rv3.RifPrecTotAbb_2
                                    frmecc.RangeQuoteLiq.chkScPr_NonAbb2.Checked = rv3.RifPrecNonAbb_2
                                ElseIf rv3.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Stored-value name and location for the second end.
                                    frmecc.RangeQuoteLiq.txtNomeSV2.Text = rv3.svNome_2
                                    frmecc.RangeQuoteLiq.CmbSVDove2.SelectedIndex = rv3.svDove_2
                                End If
                                ' Delta kind of the second end.
                                frmecc.RangeQuoteLiq.CmbDeltaTipo2.SelectedIndex = rv3.deltaTipo_2
                                If rv3.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Example: deltaticks_2 = -5 shows 5 with CmbPiuMeno2 on index
                                    ' 1.
                                    frmecc.RangeQuoteLiq.NUP_Ticks_2.Value = Math.Abs(rv3.deltaticks_2)
                                    frmecc.RangeQuoteLiq.NUP_Ticks_2.Visible = True
                                    frmecc.RangeQuoteLiq.NUP_Dec_2.Visible = False
                                    If rv3.deltaticks_2 < 0 Then
                                        frmecc.RangeQuoteLiq.CmbPiuMeno2.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteLiq.CmbPiuMeno2.SelectedIndex = 0
                                    End If
                                Else
                                    ' Decimal delta of the second end.
                                    frmecc.RangeQuoteLiq.NUP_Dec_2.Value = Math.Abs(rv3.deltaDec_2)
                                    frmecc.RangeQuoteLiq.NUP_Dec_2.Visible = True
                                    frmecc.RangeQuoteLiq.NUP_Ticks_2.Visible = False
                                    If rv3.deltaDec_2 < 0 Then
                                        frmecc.RangeQuoteLiq.CmbPiuMeno2.SelectedIndex = 1
                                    Else
                                        frmecc.RangeQuoteLiq.CmbPiuMeno2.SelectedIndex = 0
                                    End If
                                End If
                            End If
                        End If
                        ' The liquidity operator and amount go to CmbOperatore22 and
                        ' NUP_Liquidita, whatever odds filter is chosen.
                        frmecc.CmbOperatore22.SelectedIndex = rv3.operatore
                        frmecc.NUP_Liquidita.Value = rv3.RiferimentoDec

                    ' VolumePercentuale keeps a selection, an operator and a decimal percentage.
                    Case STRTG_tipoCondizione.VolumePercentuale
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        ' This type always loads the selection, since it has no whole-market
                        ' option.
                        frmecc.Selezione1.DatiSelezioneSET(rv)
                        frmecc.CmbOperatore23.SelectedIndex = rv.operatore
                        frmecc.NUD_VolPercent.Value = rv.RiferimentoDec

                    ' ConfrontoQuoteStorico compares odds of two selections, and each side can be
                    ' taken now or at a delay.
                    Case STRTG_tipoCondizione.ConfrontoQuoteStorico

                        Dim rv As clPC_ConfrontoQuoteStorico = nc.ParametriCond
                        ' The first selection goes into Selezione1, the second into SelezioneS.
                        frmecc.Selezione1.CmbSelezione.SelectedIndex = rv.sceltaSelezione1
                        frmecc.Selezione1.chkSelOrdInv.Checked = rv.invertipos1
                        If rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                            frmecc.Selezione1.txtNomeSelezione.Text = rv.nomecontiene1
                        ElseIf rv.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                            frmecc.Selezione1.cmbSceltaSelManuale.SelectedIndex = rv.SelezioneManuale1
                        Else
                            frmecc.Selezione1.NUP_Selezione.Value = Math.Max(1, rv.valorepos1)
                        End If

                        ' The second selection uses SelezioneS.
                        frmecc.SelezioneS.CmbSelezione.SelectedIndex = rv.sceltaSelezione2

                        frmecc.SelezioneS.chkSelOrdInv.Checked = rv.invertipos2
                        If rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                            frmecc.SelezioneS.txtNomeSelezione.Text = rv.nomecontiene2
                        ElseIf rv.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                            frmecc.SelezioneS.cmbSceltaSelManuale.SelectedIndex = rv.SelezioneManuale2
                        Else
                            frmecc.SelezioneS.NUP_Selezione.Value = Math.Max(1, rv.valorepos2)
                        End If

                        ' piuomeno is the sign index of CmbPiuOMeno5.
                        frmecc.CmbPiuOMeno5.SelectedIndex = rv.piuomeno

                        frmecc.CmbOperatore24.SelectedIndex = rv.operatore
                        ' The two odds kinds are combo indexes.
                        frmecc.cmbTipoQuotaACS.SelectedIndex = rv.tipoquota1
                        frmecc.cmbTipoQuotaBCS.SelectedIndex = rv.tipoquota2
                        ' The ticks value is written here and again at the end of this case from
                        ' the same field.
                        frmecc.NUP_ConfrontoSelTicksCS.Value = rv.deltaticks
                        ' Each side has its own flag, and the paired time-ago radio gets the
                        ' opposite value, so one radio of each pair is checked.
                        frmecc.rbAdesso1.Checked = rv.adesso1
                        frmecc.rbAdesso2.Checked = rv.adesso2
                        frmecc.rbTempoFa1.Checked = Not rv.adesso1
                        frmecc.rbTempoFa2.Checked = Not rv.adesso2
                        ' The units are combo indexes and are mapped to enum members on save.
                        frmecc.CmbUnitaTempoFa1.SelectedIndex = rv.unitamisura1
                        frmecc.CmbUnitaTempoFa2.SelectedIndex = rv.unitamisura2

                        ' The delay is shown in the chosen unit without truncation. Example: 90
                        ' seconds with minuti gives 1.5, and NudTempoFa1 keeps or rounds that
                        ' according to its DecimalPlaces.
                        Select Case rv.unitamisura1
                            Case STRTG_tipoUnitaTempo.secondi
                                ' TotalSeconds is a Double and is converted to Decimal for the
                                ' box.
                                frmecc.NudTempoFa1.Value = rv.deltat1.TotalSeconds
                            Case STRTG_tipoUnitaTempo.minuti
                                frmecc.NudTempoFa1.Value = rv.deltat1.TotalMinutes
                            Case STRTG_tipoUnitaTempo.ore
                                frmecc.NudTempoFa1.Value = rv.deltat1.TotalHours
                        End Select
                        ' The second delay follows the same rules with unitamisura2 and
                        ' NudTempoFa2.
                        Select Case rv.unitamisura2
                            Case STRTG_tipoUnitaTempo.secondi
                                frmecc.NudTempoFa2.Value = rv.deltat2.TotalSeconds
                            Case STRTG_tipoUnitaTempo.minuti
                                frmecc.NudTempoFa2.Value = rv.deltat2.TotalMinutes
                            Case STRTG_tipoUnitaTempo.ore
                                frmecc.NudTempoFa2.Value = rv.deltat2.TotalHours
                        End Select
                        ' tipodelta selects the ticks or the decimal delta by index.
                        frmecc.CmbDeltaTipoStorico.SelectedIndex = rv.tipodelta
                        frmecc.NUD_ConfrontoSelTicksCS.Value = rv.deltaticks
                        frmecc.NUD_ConfrontoSelDecCS.Value = rv.deltavol
                        ' The same visibility rule as the live odds comparison: the ticks box for
                        ' the ticks member, the decimal box for any tipodelta above 0.
                        frmecc.NUD_ConfrontoSelTicksCS.Visible = rv.tipodelta = STRTG_tipoDeltaQuota.ticks
                        frmecc.NUD_ConfrontoSelDecCS.Visible = rv.tipodelta > 0


                    ' The traded-value condition packs several choices: the value kind in
                    ' RiferimentoInt, the reference source in RiferimentoInt2, and three side
                    ' flags as decimal digits in RiferimentoLng.
                    Case STRTG_tipoCondizione.ValoreScambiatoSelezione

                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.CmbTipoValoreScambiato.SelectedIndex = rv.RiferimentoInt
                        frmecc.CmbOperatore25.SelectedIndex = rv.operatore

                        ' Same three-source pattern as cashout, on CtlbtRefValueValSc.
                        frmecc.CtlbtRefValueValSc.rbValoreFisso.Checked = (rv.RiferimentoInt2 = 0)
                        frmecc.CtlbtRefValueValSc.rbValorePredefinito.Checked = (rv.RiferimentoInt2 = 1)
                        frmecc.CtlbtRefValueValSc.rbFormula.Checked = (rv.RiferimentoInt2 = 2)

                        If rv.RiferimentoInt2 = 0 Then
                            frmecc.CtlbtRefValueValSc.NUD_ValoreRiferimento.Value = rv.RiferimentoDec
                        ElseIf rv.RiferimentoInt2 = 1 Then
                            Dim trovato As Boolean
                            ' CtlbtRefValueValSc was filled from the Stake loop, so
                            ' listaIDvalpred2 is searched.
                            For iik As Integer = 0 To listaIDvalpred2.Count - 1
                                If listaIDvalpred2(iik) = rv.idrif Then
                                    frmecc.CtlbtRefValueValSc.cmbValorePredef.SelectedIndex = iik + 1
                                    trovato = True
                                    Exit For
                                End If
                            Next
                            ' A missing Stake id leaves the placeholder selected.
                            If Not trovato Then frmecc.CtlbtRefValueValSc.cmbValorePredef.SelectedIndex = 0
                        ElseIf rv.RiferimentoInt2 = 2 Then
                            ' The formula goes back unchanged, and the save trims it.
                            frmecc.CtlbtRefValueValSc.txtFormula.Text = rv.RiferimentoFormula
                        End If

                        ' This type always loads the selection.
                        frmecc.Selezione1.DatiSelezioneSET(rv)


                        ' RiferimentoLng packs three flags as decimal digits: 1 for punta, 10 for
                        ' banca, 100 for indeterminate. Example: punta plus indeterminate is 101,
                        ' so Mod 10 = 1 sets chkVSPUNTA and > 99 sets chkVSINDET.
                        frmecc.chkVSPUNTA.Checked = rv.RiferimentoLng Mod 10 = 1
                        ' The banca digit is tested by listing every sum that contains 10: 10, 11,
                        ' 110 and 111. Any new flag added to the packing must be added to this
                        ' list as well.
                        frmecc.chkVSBANCA.Checked = rv.RiferimentoLng = 110 Or rv.RiferimentoLng = 111 Or rv.RiferimentoLng = 10 Or rv.RiferimentoLng = 11
                        ' Any value from 100 up sets the indeterminate box. Example: 110 sets
                        ' banca and indeterminate but not punta, because 110 Mod 10 = 0.
                        frmecc.chkVSINDET.Checked = rv.RiferimentoLng > 99


                    ' Stored-value conditions use clPC_StoredVaue, which holds a scope, a value
                    ' type and a reference of that type.
                    Case STRTG_tipoCondizione.ValoreMemorizzato
                        Dim rv As clPC_StoredVaue = nc.ParametriCond
                        ' A market-level value has no selection to load.
                        If rv.valoredelmercato = False Then
                            'Condizione specifica della selezione
                            frmecc.Selezione1.DatiSelezioneSET(rv)
                        Else
                            'Nella selezione vuota i parametri comuni vengono memorizzati come variabili del mercato
                        End If
                        ' The name identifies which stored value the condition reads.
                        frmecc.txtNomeSV.Text = rv.nome
                        ' Scope radios: market when valoredelmercato is set and MemSuStrategia is
                        ' not, selection when neither is set, strategy whenever MemSuStrategia is
                        ' set.
                        frmecc.rbSVMercato.Checked = (rv.valoredelmercato And Not rv.MemSuStrategia)
                        frmecc.rbSVSelezione.Checked = (Not rv.valoredelmercato And Not rv.MemSuStrategia)
                        ' If valoredelmercato and MemSuStrategia are both True, only the strategy
                        ' radio is checked by these three lines.
                        frmecc.rbSVStrategia.Checked = rv.MemSuStrategia
                        ' MemSuApplicazione drives its own radio, apart from the three comparisons
                        ' above.
                        frmecc.rbSVSApplicazione.Checked = rv.MemSuApplicazione

                        ' Each type radio compares with one member, so one radio is checked for
                        ' any of the five value types.
                        frmecc.rbSVTipoDec.Checked = rv.tipovalore = STRTG_TipoStoredValue.tipo_decimal
                        frmecc.rbSVTipoInt.Checked = rv.tipovalore = STRTG_TipoStoredValue.tipo_integer
                        frmecc.rbSVTipoSTR.Checked = rv.tipovalore = STRTG_TipoStoredValue.tipo_string
                        frmecc.rbSVTipoOdd.Checked = rv.tipovalore = STRTG_TipoStoredValue.tipo_odd
                        frmecc.rbSVTipoDateTime.Checked = rv.tipovalore = STRTG_TipoStoredValue.tipo_datetime

                        ' Numeric, odds and date types share CmbOperatore26. Text uses
                        ' CmbOpTestoSV and operatoretesto instead.
                        Select Case rv.tipovalore
                            ' The shared operator combo is loaded for the integer, decimal, odds
                            ' and date types. Text uses its own combo.
                            Case STRTG_TipoStoredValue.tipo_integer
                                frmecc.NUD_SV_Int.Value = rv.valorerifint
                                frmecc.CmbOperatore26.SelectedIndex = rv.operatore
                            Case STRTG_TipoStoredValue.tipo_decimal
                                frmecc.NUD_SV_Dec.Value = rv.valorerifdec
                                frmecc.CmbOperatore26.SelectedIndex = rv.operatore
                            Case STRTG_TipoStoredValue.tipo_string
                                frmecc.txtSVValore.Text = rv.valoreriftxt
                                frmecc.CmbOpTestoSV.SelectedIndex = rv.operatoretesto
                            Case STRTG_TipoStoredValue.tipo_odd
                                ' Odds are matched by formatted text, as elsewhere. Example: 1.25
                                ' shows as 1.25.
                                frmecc.DUD_SVOdd.SelectedItem = rv.valorerifodd.ToString("#.##", BTNUMBERFORMAT)
                                frmecc.CmbOperatore26.SelectedIndex = rv.operatore
                            Case STRTG_TipoStoredValue.tipo_datetime
                                ' DateTimePicker.Value throws when the date lies outside the
                                ' picker's MinDate and MaxDate, which also ends the load in the
                                ' Catch.
                                frmecc.SVDateTimePicker.Value = rv.valorerifdatetime
                                frmecc.CmbOperatore26.SelectedIndex = rv.operatore
                                ' tiporifdata 0 compares with the fixed date, 1 with the current
                                ' time plus or minus deltat.
                                frmecc.rbDateTimeFisso.Checked = (rv.tiporifdata = 0)
                                frmecc.rbDateTimeAttuale.Checked = (rv.tiporifdata = 1)
                                ' Sign index of the relative date delta.
                                frmecc.CmbPiuOMenoDateSV.SelectedIndex = rv.piuomenodata
                                ' Only the hours, minutes and seconds of deltat are shown, as a
                                ' time of day on today's date. Example: 1 day 2 h 5 min shows
                                ' 02:05:00, and the save rebuilds 2 h 5 min.
                                frmecc.DTPickerDeltaTSV.Value = DateTime.Today.AddHours(rv.deltat.Hours).AddMinutes(rv.deltat.Minutes).AddSeconds(rv.deltat.Seconds)
                        End Select


                    ' The selection is loaded whatever the whole-market box says, while the save
                    ' reads it only when the box is clear.
                    Case STRTG_tipoCondizione.ScommessaInPiazzamento
                        Dim rv As clPC_RiferimentoValore = nc.ParametriCond
                        frmecc.chkScInCorsoTuttoMercato.Checked = rv.tuttoilmercato
                        frmecc.Selezione1.DatiSelezioneSET(rv)

                    Case STRTG_tipoCondizione.Racestatus
                        Dim rv As clPC_RaceStatus = nc.ParametriCond
                        ' The race status is kept as the combo index.
                        frmecc.CmbRaceStatus.SelectedIndex = rv.marketracestatus

                    ' RaceTimer keeps a type index, a whole reference value and an operator.
                    Case STRTG_tipoCondizione.RaceTimer
                        Dim rv As clPC_RaceTimer = nc.ParametriCond
                        frmecc.CmbTipoRaceTimer.SelectedIndex = rv.tipo
                        frmecc.NUD_RaceTimer.Value = rv.ValoreRif
                        frmecc.CmbOperatore27.SelectedIndex = rv.operatore


                    Case STRTG_tipoCondizione.StatoSelezione
                        Dim rv As clPC_StatoSelezione = nc.ParametriCond
                        frmecc.CmbSelectionStatus.SelectedIndex = rv.statoselezione
                        ' StatoSelezione and PosSelOrd keep their selection in the nested
                        ' ParametriSel object, not on rv itself.
                        frmecc.Selezione1.DatiSelezioneSET(rv.ParametriSel)


                    ' StrategiaApplicata keeps the text of txtNomeStrat and the chk_StratInEsec
                    ' flag.
                    Case STRTG_tipoCondizione.StrategiaApplicata
                        Dim rv As clPC_StrategiaApplicata = nc.ParametriCond
                        frmecc.txtNomeStrat.Text = rv.inizionome
                        frmecc.chk_StratInEsec.Checked = rv.inesecuzione

                    Case STRTG_tipoCondizione.PosSelOrd
                        Dim rv As clPC_PosSelOrd = nc.ParametriCond
                        frmecc.Selezione1.DatiSelezioneSET(rv.ParametriSel)
                        ' Six ordering kinds map to combo indexes 1 to 6. Any other tipoOrd leaves
                        ' CmbSelOrd at its designer index.
                        Select Case rv.tipoOrd
                            Case STRTG_tipoSelezione.PosBetfair
                                frmecc.CmbSelOrd.SelectedIndex = 1
                            Case STRTG_tipoSelezione.PosQuoteP
                                frmecc.CmbSelOrd.SelectedIndex = 2
                            Case STRTG_tipoSelezione.PosQuoteB
                                frmecc.CmbSelOrd.SelectedIndex = 3
                            Case STRTG_tipoSelezione.PosVolume
                                frmecc.CmbSelOrd.SelectedIndex = 4
                            Case STRTG_tipoSelezione.PosUQS
                                frmecc.CmbSelOrd.SelectedIndex = 5
                            Case STRTG_tipoSelezione.PLSeVince
                                frmecc.CmbSelOrd.SelectedIndex = 6
                        End Select
                        ' The inverti flag is loaded and saved independently of the ordering kind.
                        frmecc.chkOrdInvPosSel.Checked = rv.inverti
                        frmecc.CmbOperatore28.SelectedIndex = rv.operatore
                        ' ValoreRif is shown in NUD_PosSelOrd and saved back with CInt.
                        frmecc.NUD_PosSelOrd.Value = rv.ValoreRif

                End Select

            Else

                ' The title of a new condition carries no name.
                frmecc.Text = My.Resources.RisorseBT.Nuova_Condizione
                ' The default name numbers the new condition one past the current count. Example:
                ' with 4 conditions the name ends in " #5".
                frmecc.txtNomeCondizione.Text = My.Resources.RisorseBT.Nuova_Condizione & " #" & (GESTSTRTG_strategia.ContaCondizioni(False) + 1).ToString
                ' New conditions start with autorename on. All other controls keep their designer
                ' state.
                frmecc.chkAutoRename.Checked = True

            End If

            ' Nothing is written back unless the user confirms. For a new condition, Cancel leaves
            ' the strategy unchanged.
            If frmecc.ShowDialog() = DialogResult.OK Then

                ' The new condition object exists only from here on. Until then nc has no value on
                ' the nuova path.
                If nuova Then nc = New clCondizione

                ' For an existing condition nc is the object already stored in the strategy, so
                ' these assignments change it in place straight away. If a later step throws, the
                ' name, nega, AltroMercato and autorename set here stay applied, but the
                ' parameters below do not.
                With nc
                    ' The name is stored exactly as typed, without Trim.
                    .nome = frmecc.txtNomeCondizione.Text
                    .nega = frmecc.chkNega.Checked
                    .AltroMercato = frmecc.rbAltroMercato.Checked
                    .autorename = frmecc.chkAutoRename.Checked
                    ' AltroMercatoTipo is written only when another market is chosen. Otherwise
                    ' the previous value stays on the object.
                    If frmecc.rbAltroMercato.Checked Then .AltroMercatoTipo = GetEnumFromDescriptionAttribute(Of STRTG_tipoMercato)(CStr(frmecc.CmbSceltaMercato.SelectedValue))
                End With

                ' The branch is picked by the string idSelezione of the selected item, compared
                ' with the enum member name. Combo values and enum member names must stay
                ' identical. If no case matches, an existing condition keeps its previous tipo and
                ' ParametriCond, and a new one keeps what the clCondizione constructor gives it.
                Select Case frmecc.CmbTipoCondizione.SelectedItem.idSelezione

                    Case STRTG_tipoCondizione.QuotaPrimoLivBook.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' Operator and odds kind are stored as combo indexes, the inverse of the
                        ' load.
                        rv.operatore = frmecc.CmbOperatore.SelectedIndex
                        rv.TipoQuota = frmecc.cmbTipoQuotaValQuota.SelectedIndex
                        If frmecc.CtlbtRefValue1.rbValoreFisso.Checked Then
                            rv.RiferimentoInt = 0
                            ' The fixed odds are parsed from the item text with ValoreDecDaTXT,
                            ' the counterpart of the formatted text used at load.
                            rv.RiferimentoDec = ValoreDecDaTXT(CStr(frmecc.CtlbtRefValue1.DUD_Quota.SelectedItem))
                        ElseIf frmecc.CtlbtRefValue1.rbValorePredefinito.Checked Then
                            rv.RiferimentoInt = 1
                            ' Combo index 0 is the placeholder, so the entry at combo index i is
                            ' listaIDvalpred(i - 1). Example: the third real entry sits at combo
                            ' index 3 and reads listaIDvalpred(2). If the placeholder is still
                            ' selected, the index is -1 and List indexing throws, which sends
                            ' control to the Catch and skips the rest of the save.
                            rv.RiferimentoLng = listaIDvalpred(frmecc.CtlbtRefValue1.cmbValorePredef.SelectedIndex - 1)
                        ElseIf frmecc.CtlbtRefValue1.rbFormula.Checked Then
                            ' The formula of this type is stored as typed, without Trim.
                            rv.RiferimentoInt = 2
                            rv.RiferimentoFormula = frmecc.CtlbtRefValue1.txtFormula.Text
                        End If
                        ' Every type builds a new parameter object, so fields that the chosen type
                        ' does not set take the class defaults.
                        rv.escludimiescommesse = frmecc.chkEscludiMieScPrimoLiv.Checked
                        ' DatiSelezioneGET writes the selection fields into rv before rv is
                        ' attached to the condition.
                        frmecc.Selezione1.DatiSelezioneGET(rv)
                        ' ParametriCond and tipo are assigned only after every read from the form
                        ' for this type has succeeded.
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.QuotaPrimoLivBook

                    ' Spread ticks are read with CInt, which rounds half to even if the box allows
                    ' decimals. Example: 2.5 gives 2 and 3.5 gives 4.
                    Case STRTG_tipoCondizione.SpreadPuntaBancaSelezione.ToString
                        Dim rv As New clPC_RiferimentoValore
                        rv.operatore = frmecc.CmbOperatore2.SelectedIndex
                        rv.RiferimentoInt = CInt(frmecc.NUP_TicksSpread.Value)
                        rv.escludimiescommesse = frmecc.chkEscludiMieScSpread.Checked
                        frmecc.Selezione1.DatiSelezioneGET(rv)
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.SpreadPuntaBancaSelezione

                    Case STRTG_tipoCondizione.TempoNonSospesoMKT.ToString
                        Dim rv As New clPC_DeltaT
                        rv.operatore = frmecc.CmbOperatore3.SelectedIndex
                        ' The raw index is written first and then replaced by the enum member in
                        ' the cases below. An index outside 0 to 2 keeps the raw value and leaves
                        ' deltat at its default.
                        rv.unitamisura = frmecc.CmbUnita.SelectedIndex
                        ' Example: NUP_TNS 90 with index 0 stores 90 seconds, and with index 2 it
                        ' stores 90 hours.
                        Select Case frmecc.CmbUnita.SelectedIndex
                            Case 0
                                ' Example: 3 with index 1 stores TimeSpan.FromMinutes(3), which is
                                ' 180 seconds, and reloads as 3 minutes.
                                rv.deltat = TimeSpan.FromSeconds(CDbl(frmecc.NUP_TNS.Value))
                                rv.unitamisura = STRTG_tipoUnitaTempo.secondi
                            Case 1
                                rv.deltat = TimeSpan.FromMinutes(CDbl(frmecc.NUP_TNS.Value))
                                rv.unitamisura = STRTG_tipoUnitaTempo.minuti
                            Case 2
                                rv.deltat = TimeSpan.FromHours(CDbl(frmecc.NUP_TNS.Value))
                                rv.unitamisura = STRTG_tipoUnitaTempo.ore
                        End Select
                        ' The inhibit flag is saved whatever unit is chosen.
                        rv.inibiscireg = frmecc.chkInibisciMKTNT_TempoNonSosp.Checked
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.TempoNonSospesoMKT

                    Case STRTG_tipoCondizione.PL_Conto.ToString
                        Dim rv As New clPC_PLConto
                        ' oggi and minuti come from two of the three radios. When neither is
                        ' checked, the hours mode is stored.
                        rv.oggi = frmecc.rbOggiPLconto.Checked
                        rv.minuti = frmecc.rbPLContoUltMin.Checked
                        If Not rv.oggi Then
                            ' For today the hours count is not read and keeps the class default.
                            rv.NroUltimeOre = CInt(frmecc.NUD_PLConto_Ore.Value)
                        End If
                        ' The sport and market lists are rebuilt from scratch, so unchecked items
                        ' disappear from the stored lists.
                        rv.listaidSportStr = New List(Of String)
                        ' Indexes 0 to 38 are read, the same range the load writes.
                        For i As Integer = 0 To 38
                            If frmecc.chkListTipiSport.GetItemChecked(i) Then
                                ' The stored value is the string getOrderedSportID gives for that
                                ' position, so the load can find it again with Contains.
                                rv.listaidSportStr.Add(getOrderedSportID(i))
                            End If
                        Next
                        rv.operatore = frmecc.CmbOperatore21.SelectedIndex
                        ' The amount is stored as the Decimal from the box.
                        rv.RiferimentoDec = frmecc.NUD_PLConto_ValoreRif.Value
                        rv.listatipimercato = New List(Of String)
                        ' Items are read with a 1-based counter shifted back by one, which covers
                        ' every item of chkListTipiMKTPLConto.
                        For i As Integer = 1 To frmecc.chkListTipiMKTPLConto.Items.Count
                            If frmecc.chkListTipiMKTPLConto.GetItemChecked(i - 1) Then
                                ' Market types are stored by item text, as the load expects.
                                rv.listatipimercato.Add(CStr(frmecc.chkListTipiMKTPLConto.Items(i - 1)))
                            End If
                        Next
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.PL_Conto

                    Case STRTG_tipoCondizione.PercentualeBookMKT.ToString
                        Dim rv As New clPC_RiferimentoValore
                        rv.operatore = frmecc.CmbOperatore4.SelectedIndex
                        ' The percentage is stored as the Decimal from NUP_PercBook.
                        rv.RiferimentoDec = frmecc.NUP_PercBook.Value
                        rv.lato = frmecc.cmbPuntaBanca2.SelectedIndex
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.PercentualeBookMKT

                    Case STRTG_tipoCondizione.RisultatoPartita.ToString
                        Dim rv As New clPC_RisPartita
                        ' The inverse of the +1 at load. Example: index 3 stores 2 goals, and
                        ' index 0 stores -1.
                        rv.golcasa = frmecc.CmbGol1.SelectedIndex - 1
                        rv.golfuori = frmecc.CmbGol2.SelectedIndex - 1
                        ' fineprimotempo is taken from the first-half radio only.
                        rv.fineprimotempo = frmecc.rbRisPartitaPrimoTempo.Checked
                        nc.tipo = STRTG_tipoCondizione.RisultatoPartita
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.StatoMercato.ToString
                        Dim rv As New clPC_StatoMercato
                        ' The combo indexes go straight into the enum fields, so the combos must
                        ' keep the order the load uses.
                        rv.statomercato = frmecc.CmbStatoMercato.SelectedIndex
                        rv.inibisciregola = frmecc.chkStatoMKTnonesiste.Checked
                        rv.motivososp = frmecc.cmbMotivoSosp.SelectedIndex
                        nc.tipo = STRTG_tipoCondizione.StatoMercato
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.MercatoInGioco.ToString
                        Dim rv As New clPC_ValoreInteger
                        ' If none of the three radios is checked, valore keeps the
                        ' clPC_ValoreInteger default.
                        If frmecc.rbMercatoInGiocoSI.Checked Then
                            rv.valore = 1
                        ElseIf frmecc.rbMercatoInGiocoNO.Checked Then
                            rv.valore = 0
                        ElseIf frmecc.rbMercatoInGiocoNONSARA.Checked Then
                            rv.valore = 2
                        End If
                        nc.tipo = STRTG_tipoCondizione.MercatoInGioco
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.TipoMercato.ToString
                        Dim rv As New clPC_TipoMercato
                        ' The shown description is turned back into the enum member, the inverse
                        ' of GetEnumDescription at load.
                        rv.tipomercato = GetEnumFromDescriptionAttribute(Of STRTG_tipoMercato)(CStr(frmecc.CmbTipoMercato.SelectedValue))
                        nc.tipo = STRTG_tipoCondizione.TipoMercato
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.NumeroSelezioniMercato.ToString
                        ' tuttoilmercato carries the "only active" checkbox for this type,
                        ' matching the load.
                        Dim rv As New clPC_RiferimentoValore With {
                            .operatore = frmecc.CmbOperatore6.SelectedIndex,
                            .tuttoilmercato = frmecc.chkNS_SoloAttive.Checked,
                            .RiferimentoInt = CInt(frmecc.NupNsel.Value)
                            }
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.NumeroSelezioniMercato

                    ' This type always reads the selection, before the operator and the
                    ' percentage.
                    Case STRTG_tipoCondizione.VolumePercentuale.ToString
                        Dim rv As New clPC_RiferimentoValore
                        frmecc.Selezione1.DatiSelezioneGET(rv)
                        rv.operatore = frmecc.CmbOperatore23.SelectedIndex
                        rv.RiferimentoDec = frmecc.NUD_VolPercent.Value
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.VolumePercentuale

                    ' The save always writes clPC_VolumeLiquidita, so a condition converted at
                    ' load is stored in this class from now on.
                    Case STRTG_tipoCondizione.VolumeScambiato.ToString
                        Dim rv As New clPC_VolumeLiquidita
                        ' Operator and volume amount are read for every odds filter.
                        rv.operatore = frmecc.CmbOperatore7.SelectedIndex
                        rv.RiferimentoDec = frmecc.NUP_VolMercato.Value
                        rv.tuttoilmercato = frmecc.chkVolComplMercato.Checked
                        ' The selection is read only when not working on the whole market, so
                        ' those fields keep the class defaults otherwise.
                        If Not rv.tuttoilmercato Then
                            frmecc.Selezione1.DatiSelezioneGET(rv)
                        End If
                        ' If no radio is checked, tipoRangeQuote keeps the class default. The two
                        ' blocks below then run only if that default is one of the range members.
                        If frmecc.RangeQuoteVol.rbQuoteQualsiasi.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi
                        ElseIf frmecc.RangeQuoteVol.rbQuoteSingola.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota
                        ElseIf frmecc.RangeQuoteVol.rbQuoteRange.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote
                        End If
                        ' The first end is read for a single odds value and for a range. The
                        ' second end only for RangeQuote.
                        If rv.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' The combo index is stored as the odds kind.
                            rv.tipoquota_1 = frmecc.RangeQuoteVol.cmbTipoQuota_DA.SelectedIndex
                            ' A fixed odds value is taken from the text, and the ticks and the
                            ' exclusion flag are reset to 0 and False.
                            If rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' ValoreDecDaTXT turns the item text back into a decimal.
                                rv.quota_1 = ValoreDecDaTXT(CStr(frmecc.RangeQuoteVol.DUD_Quota1.SelectedItem))
                                ' A fixed end has its ticks cleared here. deltaDec_1 is not
                                ' touched and keeps the class default.
                                rv.deltaticks_1 = 0
                                rv.escludimiescommesse_1 = False
                            ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.UQS Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' The placeholder must not be selected here. Index 0 would
                                    ' give -1, and the lookup would throw into the Catch.
                                    rv.idQuotaPredef_1 = listaIDvalpred(frmecc.RangeQuoteVol.cmbQuotaVP1.SelectedIndex - 1)
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' The formula text is trimmed before it is stored.
                                    rv.formulaquota_1 = frmecc.RangeQuoteVol.txtFormulaQ1.Text.Trim
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    rv.escludimiescommesse_1 = frmecc.RangeQuoteVol.chkEscludiMieSc1.Checked
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' The five previous-bet fields are read together, mirroring
                                    ' the load.
                                    rv.tiporifprecPB_1 = frmecc.RangeQuoteVol.cmbScommPrecPB1.SelectedIndex
                                    rv.tiporifprec_1 = frmecc.RangeQuoteVol.cmbScommPrec1.SelectedIndex
                                    rv.RifPrecParzAbb_1 = frmecc.RangeQuoteVol.chkScPr_Parz1.Checked
                                    rv.RifPrecTotAbb_1 = frmecc.RangeQuoteVol.chkScPr_Tot1.Checked
                                    rv.RifPrecNonAbb_1 = frmecc.RangeQuoteVol.chkScPr_NonAbb1.Checked
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' The stored-value name is trimmed.
                                    rv.svNome_1 = frmecc.RangeQuoteVol.txtNomeSV1.Text.Trim
                                    rv.svDove_1 = frmecc.RangeQuoteVol.CmbSVDove1.SelectedIndex
                                End If
                                ' Only the delta of the chosen kind is kept, and the other one is
                                ' set to 0.
                                rv.deltaTipo_1 = frmecc.RangeQuoteVol.CmbDeltaTipo1.SelectedIndex
                                ' Any delta kind other than ticks stores a decimal delta.
                                If rv.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                                    ' CInt rounds half to even if the box shows decimals.
                                    rv.deltaticks_1 = CInt(frmecc.RangeQuoteVol.NUP_Ticks_1.Value)
                                    rv.deltaDec_1 = 0
                                    ' The box holds a magnitude, and index 1 of the sign combo
                                    ' makes it negative. Example: 3 with minus stores -3 ticks.
                                    If frmecc.RangeQuoteVol.CmbPiuMeno1.SelectedIndex = 1 Then
                                        rv.deltaticks_1 = -rv.deltaticks_1
                                    End If
                                Else
                                    rv.deltaticks_1 = 0
                                    ' Example: 0.3 with minus stores -0.3 in deltaDec_1.
                                    rv.deltaDec_1 = frmecc.RangeQuoteVol.NUP_Dec_1.Value
                                    If frmecc.RangeQuoteVol.CmbPiuMeno1.SelectedIndex = 1 Then
                                        rv.deltaDec_1 = -rv.deltaDec_1
                                    End If
                                End If
                                ' quota_1 is zeroed so that only the fixed type carries a stored
                                ' odds value.
                                rv.quota_1 = 0
                            End If
                        End If
                        ' The second end follows the same rules as the first, using the _2 fields
                        ' and controls.
                        If rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' The second end is read into the _2 fields.
                            rv.tipoquota_2 = frmecc.RangeQuoteVol.cmbTipoQuota_A.SelectedIndex
                            If rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' The fixed second end is parsed from the item text.
                                rv.quota_2 = ValoreDecDaTXT(CStr(frmecc.RangeQuoteVol.DUD_Quota2.SelectedItem))
                                rv.deltaticks_2 = 0
                                rv.escludimiescommesse_2 = False
                            ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.UQS Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' Here too the placeholder gives index -1 and the lookup
                                    ' throws into the Catch.
                                    rv.idQuotaPredef_2 = listaIDvalpred(frmecc.RangeQuoteVol.cmbQuotaVP2.SelectedIndex - 1)
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' The formula of the second end is trimmed.
                                    rv.formulaquota_2 = frmecc.RangeQuoteVol.txtFormulaQ2.Text.Trim
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    rv.escludimiescommesse_2 = frmecc.RangeQuoteVol.chkEscludiMieSc2.Checked
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    rv.tiporifprecPB_2 = frmecc.RangeQuoteVol.cmbScommPrecPB2.SelectedIndex
                                    rv.tiporifprec_2 = frmecc.RangeQuoteVol.cmbScommPrec2.SelectedIndex
                                    rv.RifPrecParzAbb_2 = frmecc.RangeQuoteVol.chkScPr_Parz2.Checked
                                    rv.RifPrecTotAbb_2 = frmecc.RangeQuoteVol.chkScPr_Tot2.Checked
                                    rv.RifPrecNonAbb_2 = frmecc.RangeQuoteVol.chkScPr_NonAbb2.Checked
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' The stored-value name of the second end is trimmed.
                                    rv.svNome_2 = frmecc.RangeQuoteVol.txtNomeSV2.Text.Trim
                                    rv.svDove_2 = frmecc.RangeQuoteVol.CmbSVDove2.SelectedIndex
                                End If
                                ' Delta kind of the second end.
                                rv.deltaTipo_2 = frmecc.RangeQuoteVol.CmbDeltaTipo2.SelectedIndex
                                If rv.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Example: 2 with plus stores deltaticks_2 = 2 and deltaDec_2
                                    ' = 0.
                                    rv.deltaticks_2 = CInt(frmecc.RangeQuoteVol.NUP_Ticks_2.Value)
                                    rv.deltaDec_2 = 0
                                    If frmecc.RangeQuoteVol.CmbPiuMeno2.SelectedIndex = 1 Then
                                        rv.deltaticks_2 = -rv.deltaticks_2
                                    End If
                                Else
                                    rv.deltaticks_2 = 0
                                    ' The decimal delta of the second end, negated when the minus
                                    ' index is chosen.
                                    rv.deltaDec_2 = frmecc.RangeQuoteVol.NUP_Dec_2.Value
                                    If frmecc.RangeQuoteVol.CmbPiuMeno2.SelectedIndex = 1 Then
                                        rv.deltaDec_2 = -rv.deltaDec_2
                                    End If
                                End If
                                ' quota_2 is zeroed for every non-fixed kind of the second end.
                                rv.quota_2 = 0
                            End If
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.VolumeScambiato

                    ' The same structure as VolumeScambiato, with RangeQuoteLiq and the extra lato
                    ' field.
                    Case STRTG_tipoCondizione.LiquiditaDisponibile.ToString
                        Dim rv As New clPC_VolumeLiquidita
                        ' The liquidity operator and amount come from CmbOperatore22 and
                        ' NUP_Liquidita.
                        rv.operatore = frmecc.CmbOperatore22.SelectedIndex
                        rv.RiferimentoDec = frmecc.NUP_Liquidita.Value
                        rv.tuttoilmercato = frmecc.chkLiqComplMercato.Checked
                        ' lato is read for liquidity only, as the CmbLato2 index.
                        rv.lato = frmecc.CmbLato2.SelectedIndex
                        ' The selection is read only when not working on the whole market.
                        If Not rv.tuttoilmercato Then
                            frmecc.Selezione1.DatiSelezioneGET(rv)
                        End If
                        ' If no radio is checked, tipoRangeQuote keeps the class default.
                        If frmecc.RangeQuoteLiq.rbQuoteQualsiasi.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi
                        ElseIf frmecc.RangeQuoteLiq.rbQuoteSingola.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota
                        ElseIf frmecc.RangeQuoteLiq.rbQuoteRange.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote
                        End If
                        If rv.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' First end of the liquidity range.
                            rv.tipoquota_1 = frmecc.RangeQuoteLiq.cmbTipoQuota_DA.SelectedIndex
                            If rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' Fixed odds of the first end parsed from text.
                                rv.quota_1 = ValoreDecDaTXT(CStr(frmecc.RangeQuoteLiq.DUD_Quota1.SelectedItem))
                                rv.deltaticks_1 = 0
                                rv.escludimiescommesse_1 = False
                            ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.UQS Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' With the placeholder selected the index is -1 and the lookup
                                    ' throws into the Catch.
                                    rv.idQuotaPredef_1 = listaIDvalpred(frmecc.RangeQuoteLiq.cmbQuotaVP1.SelectedIndex - 1)
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Trimmed formula of the first end.
                                    rv.formulaquota_1 = frmecc.RangeQuoteLiq.txtFormulaQ1.Text.Trim
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    rv.escludimiescommesse_1 = frmecc.RangeQuoteLiq.chkEscludiMieSc1.Checked
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' Previous-bet fields of the first end.
                                    rv.tiporifprecPB_1 = frmecc.RangeQuoteLiq.cmbScommPrecPB1.SelectedIndex
                                    rv.tiporifprec_1 = frmecc.RangeQuoteLiq.cmbScommPrec1.SelectedIndex
                                    rv.RifPrecParzAbb_1 = frmecc.RangeQuoteLiq.chkScPr_Parz1.Checked
                                    rv.RifPrecTotAbb_1 = frmecc.RangeQuoteLiq.chkScPr_Tot1.Checked
                                    rv.RifPrecNonAbb_1 = frmecc.RangeQuoteLiq.chkScPr_NonAbb1.Checked
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Trimmed stored-value name of the first end.
                                    rv.svNome_1 = frmecc.RangeQuoteLiq.txtNomeSV1.Text.Trim
                                    rv.svDove_1 = frmecc.RangeQuoteLiq.CmbSVDove1.SelectedIndex
                                End If
                                ' Delta kind of the first end.
                                rv.deltaTipo_1 = frmecc.RangeQuoteLiq.CmbDeltaTipo1.SelectedIndex
                                If rv.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                                    ' The ticks magnitude, negated below when the minus index is
                                    ' chosen.
                                    rv.deltaticks_1 = CInt(frmecc.RangeQuoteLiq.NUP_Ticks_1.Value)
                                    rv.deltaDec_1 = 0
                                    If frmecc.RangeQuoteLiq.CmbPiuMeno1.SelectedIndex = 1 Then
                                        rv.deltaticks_1 = -rv.deltaticks_1
                                    End If
                                Else
                                    rv.deltaticks_1 = 0
                                    ' The decimal magnitude of the first end, negated below when
                                    ' minus is chosen.
                                    rv.deltaDec_1 = frmecc.RangeQuoteLiq.NUP_Dec_1.Value
                                    If frmecc.RangeQuoteLiq.CmbPiuMeno1.SelectedIndex = 1 Then
                                        rv.deltaDec_1 = -rv.deltaDec_1
                                    End If
                                End If
                                ' quota_1 is zeroed for every non-fixed kind.
                                rv.quota_1 = 0
                            End If
                        End If
                        If rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' Second end of the liquidity range, read only for RangeQuote.
                            rv.tipoquota_2 = frmecc.RangeQuoteLiq.cmbTipoQuota_A.SelectedIndex
                            If rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' Fixed odds of the second end parsed from text.
                                rv.quota_2 = ValoreDecDaTXT(CStr(frmecc.RangeQuoteLiq.DUD_Quota2.SelectedItem))
                                rv.deltaticks_2 = 0
                                rv.escludimiescommesse_2 = False
                            ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.UQS Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' The placeholder gives -1 here as well.
                                    rv.idQuotaPredef_2 = listaIDvalpred(frmecc.RangeQuoteLiq.cmbQuotaVP2.SelectedIndex - 1)
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Trimmed formula of the second end.
                                    rv.formulaquota_2 = frmecc.RangeQuoteLiq.txtFormulaQ2.Text.Trim
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    rv.escludimiescommesse_2 = frmecc.RangeQuoteLiq.chkEscludiMieSc2.Checked
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' Previous-bet fields of the second end.
                                    rv.tiporifprecPB_2 = frmecc.RangeQuoteLiq.cmbScommPrecPB2.SelectedIndex
                                    rv.tiporifprec_2 = frmecc.RangeQuoteLiq.cmbScommPrec2.SelectedIndex
                                    rv.RifPrecParzAbb_2 = frmecc.RangeQuoteLiq.chkScPr_Parz2.Checked
                                    rv.RifPrecTotAbb_2 = frmecc.RangeQuoteLiq.chkScPr_Tot2.Checked
                                    rv.RifPrecNonAbb_2 = frmecc.RangeQuoteLiq.chkScPr_NonAbb2.Checked
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Trimmed stored-value name of the second end.
                                    rv.svNome_2 = frmecc.RangeQuoteLiq.txtNomeSV2.Text.Trim
                                    rv.svDove_2 = frmecc.RangeQuoteLiq.CmbSVDove2.SelectedIndex
                                End If
                                ' Delta kind of the second end.
                                rv.deltaTipo_2 = frmecc.RangeQuoteLiq.CmbDeltaTipo2.SelectedIndex
                                If rv.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                                    ' Example: 3 with minus stores -3 ticks.
                                    rv.deltaticks_2 = CInt(frmecc.RangeQuoteLiq.NUP_Ticks_2.Value)
                                    rv.deltaDec_2 = 0
                                    If frmecc.RangeQuoteLiq.CmbPiuMeno2.SelectedIndex = 1 Then
                                        rv.deltaticks_2 = -rv.deltaticks_2
                                    End If
                                Else
                                    rv.deltaticks_2 = 0
                                    ' The decimal magnitude of the second end.
                                    rv.deltaDec_2 = frmecc.RangeQuoteLiq.NUP_Dec_2.Value
                                    If frmecc.RangeQuoteLiq.CmbPiuMeno2.SelectedIndex = 1 Then
                                        rv.deltaDec_2 = -rv.deltaDec_2
                                    End If
                                End If
                                ' quota_2 is zeroed for every non-fixed kind.
                                rv.quota_2 = 0
                            End If
                        End If
                        ' The liquidity parameters are always stored as clPC_VolumeLiquidita.
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.LiquiditaDisponibile

                    Case STRTG_tipoCondizione.CashoutDisponibile.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' Operator index of the cashout condition.
                        rv.operatore = frmecc.CmbOperatore5.SelectedIndex
                        ' RiferimentoDec is read from the amount box even when a predefined value
                        ' or a formula is chosen. In those cases the box value stays stored next
                        ' to idrif or the formula.
                        rv.RiferimentoDec = frmecc.CtlbtRefValueCO.NUD_ValoreRiferimento.Value
                        ' If none of the three amount radios is checked, RiferimentoInt keeps the
                        ' class default.
                        If frmecc.rbCOValoreFisso.Checked Then
                            rv.RiferimentoInt = 0
                        ElseIf frmecc.rbCOPercCassa.Checked Then
                            rv.RiferimentoInt = 1
                        ElseIf frmecc.rbCOPercEsp.Checked Then
                            rv.RiferimentoInt = 2
                        End If
                        ' Whole-market flag of cashout, read from its own checkbox.
                        rv.tuttoilmercato = frmecc.chkCashoutTotaleMKT.Checked
                        ' The global checkbox is stored as 1 or 0 in RiferimentoLng.
                        If frmecc.chkCashoutGlob.Checked Then
                            rv.RiferimentoLng = 1
                        Else
                            rv.RiferimentoLng = 0
                        End If
                        ' For the fixed source RiferimentoDec is written again from the same box,
                        ' so it ends with the same amount as above.
                        If frmecc.CtlbtRefValueCO.rbValoreFisso.Checked Then
                            rv.RiferimentoInt2 = 0
                            rv.RiferimentoDec = frmecc.CtlbtRefValueCO.NUD_ValoreRiferimento.Value
                        ElseIf frmecc.CtlbtRefValueCO.rbValorePredefinito.Checked Then
                            rv.RiferimentoInt2 = 1
                            ' The cashout predefined reference comes from the Stake-type list, so
                            ' listaIDvalpred2 is indexed and the id goes into idrif.
                            rv.idrif = listaIDvalpred2(frmecc.CtlbtRefValueCO.cmbValorePredef.SelectedIndex - 1)
                        ElseIf frmecc.CtlbtRefValueCO.rbFormula.Checked Then
                            rv.RiferimentoInt2 = 2
                            ' The formula is trimmed before it is stored.
                            rv.RiferimentoFormula = frmecc.CtlbtRefValueCO.txtFormula.Text.Trim
                        End If
                        ' The selection is read only when the whole-market box is clear.
                        If Not rv.tuttoilmercato Then
                            frmecc.Selezione1.DatiSelezioneGET(rv)
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.CashoutDisponibile

                    Case STRTG_tipoCondizione.ScommessaInPiazzamento.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' Only the whole-market flag and, when it is clear, the selection are
                        ' stored for this type.
                        rv.tuttoilmercato = frmecc.chkScInCorsoTuttoMercato.Checked
                        If Not rv.tuttoilmercato Then
                            frmecc.Selezione1.DatiSelezioneGET(rv)
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.ScommessaInPiazzamento

                    Case STRTG_tipoCondizione.ContaScommesse.ToString
                        Dim rv As New clPC_ContaScommesse
                        rv.operatore = frmecc.CmbOperatore8.SelectedIndex
                        ' The radios are tested value first, then unmatched value, then count. If
                        ' none is checked, tipocalcolo keeps the class default.
                        If frmecc.rbContaValore.Checked Then
                            rv.tipocalcolo = 1
                        ElseIf frmecc.rbContaValoreNonAbb.Checked Then
                            rv.tipocalcolo = 2
                        ElseIf frmecc.rbContaNumero.Checked Then
                            rv.tipocalcolo = 0
                        End If
                        ' Both value modes put the amount in RiferimentoDec and clear
                        ' RiferimentoInt. Counting stores a whole number and clears
                        ' RiferimentoDec.
                        If frmecc.rbContaValore.Checked Or frmecc.rbContaValoreNonAbb.Checked Then
                            rv.RiferimentoInt = 0
                            rv.RiferimentoDec = frmecc.NUP_NScomm.Value
                        Else
                            ' Example: NUP_NScomm 4 in count mode stores RiferimentoInt 4 and
                            ' RiferimentoDec 0.
                            rv.RiferimentoInt = CInt(frmecc.NUP_NScomm.Value)
                            rv.RiferimentoDec = 0
                        End If
                        ' Whole-market flag, read before the selection it controls.
                        rv.tuttoilmercato = frmecc.chkContaScommTuttoMercato.Checked
                        If Not rv.tuttoilmercato Then
                            frmecc.Selezione1.DatiSelezioneGET(rv)
                        End If
                        ' lato is the CmbLato index.
                        rv.lato = frmecc.CmbLato.SelectedIndex
                        rv.tipoAbb = frmecc.chkAbbTot.Checked
                        rv.tipoParzAbb = frmecc.chkAbbParz.Checked
                        rv.tipoNonAbb = frmecc.chkNonAbb.Checked
                        rv.scommcond = frmecc.chkContaScCond.Checked
                        rv.stoplosses = frmecc.chkContaSL.Checked
                        rv.chiusuretrading = frmecc.chkContaChiusureTrading.Checked
                        ' If no odds radio is checked, tipoRangeQuote keeps the class default.
                        If frmecc.RangeQuoteConta.rbQuoteQualsiasi.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi
                        ElseIf frmecc.RangeQuoteConta.rbQuoteSingola.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota
                        ElseIf frmecc.RangeQuoteConta.rbQuoteRange.Checked Then
                            rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote
                        End If
                        ' This is the odds range block again, on RangeQuoteConta, with the same
                        ' rules as for VolumeScambiato.
                        If rv.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' First end of the count range.
                            rv.tipoquota_1 = frmecc.RangeQuoteConta.cmbTipoQuota_DA.SelectedIndex
                            If rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' Fixed odds parsed from text.
                                rv.quota_1 = ValoreDecDaTXT(CStr(frmecc.RangeQuoteConta.DUD_Quota1.SelectedItem))
                                rv.deltaticks_1 = 0
                                rv.escludimiescommesse_1 = False
                            ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.UQS Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' With the placeholder selected the lookup throws into the
                                    ' Catch.
                                    rv.idQuotaPredef_1 = listaIDvalpred(frmecc.RangeQuoteConta.cmbQuotaVP1.SelectedIndex - 1)
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Trimmed formula of the first end.
                                    rv.formulaquota_1 = frmecc.RangeQuoteConta.txtFormulaQ1.Text.Trim
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_1 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    rv.escludimiescommesse_1 = frmecc.RangeQuoteConta.chkEscludiMieSc1.Checked
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' Previous-bet fields of the first end.
                                    rv.tiporifprecPB_1 = frmecc.RangeQuoteConta.cmbScommPrecPB1.SelectedIndex
                                    rv.tiporifprec_1 = frmecc.RangeQuoteConta.cmbScommPrec1.SelectedIndex
                                    rv.RifPrecParzAbb_1 = frmecc.RangeQuoteConta.chkScPr_Parz1.Checked
                                    rv.RifPrecTotAbb_1 = frmecc.RangeQuoteConta.chkScPr_Tot1.Checked
                                    rv.RifPrecNonAbb_1 = frmecc.RangeQuoteConta.chkScPr_NonAbb1.Checked
                                ElseIf rv.tipoquota_1 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Trimmed stored-value name.
                                    rv.svNome_1 = frmecc.RangeQuoteConta.txtNomeSV1.Text.Trim
                                    rv.svDove_1 = frmecc.RangeQuoteConta.CmbSVDove1.SelectedIndex
                                End If
                                ' Delta kind of the first end.
                                rv.deltaTipo_1 = frmecc.RangeQuoteConta.CmbDeltaTipo1.SelectedIndex
                                If rv.deltaTipo_1 = STRTG_tipoDeltaQuota.ticks Then
                                    ' The ticks magnitude, negated when minus is chosen.
                                    rv.deltaticks_1 = CInt(frmecc.RangeQuoteConta.NUP_Ticks_1.Value)
                                    rv.deltaDec_1 = 0
                                    If frmecc.RangeQuoteConta.CmbPiuMeno1.SelectedIndex = 1 Then
                                        rv.deltaticks_1 = -rv.deltaticks_1
                                    End If
                                Else
                                    rv.deltaticks_1 = 0
                                    ' The decimal magnitude of the first end.
                                    rv.deltaDec_1 = frmecc.RangeQuoteConta.NUP_Dec_1.Value
                                    If frmecc.RangeQuoteConta.CmbPiuMeno1.SelectedIndex = 1 Then
                                        rv.deltaDec_1 = -rv.deltaDec_1
                                    End If
                                End If
                                ' quota_1 is zeroed for non-fixed kinds.
                                rv.quota_1 = 0
                            End If
                        End If
                        If rv.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' Second end of the count range, read only for RangeQuote.
                            rv.tipoquota_2 = frmecc.RangeQuoteConta.cmbTipoQuota_A.SelectedIndex
                            If rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' Fixed odds of the second end parsed from text.
                                rv.quota_2 = ValoreDecDaTXT(CStr(frmecc.RangeQuoteConta.DUD_Quota2.SelectedItem))
                                rv.deltaticks_2 = 0
                                rv.escludimiescommesse_2 = False
                            ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.UQS Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' The placeholder gives -1 here as well.
                                    rv.idQuotaPredef_2 = listaIDvalpred(frmecc.RangeQuoteConta.cmbQuotaVP2.SelectedIndex - 1)
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.Formula Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.FormulaQM Then
                                    ' Trimmed formula of the second end.
                                    rv.formulaquota_2 = frmecc.RangeQuoteConta.txtFormulaQ2.Text.Trim
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MiglioreBanca Or rv.tipoquota_2 = STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    rv.escludimiescommesse_2 = frmecc.RangeQuoteConta.chkEscludiMieSc2.Checked
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    ' Previous-bet fields of the second end.
                                    rv.tiporifprecPB_2 = frmecc.RangeQuoteConta.cmbScommPrecPB2.SelectedIndex
                                    rv.tiporifprec_2 = frmecc.RangeQuoteConta.cmbScommPrec2.SelectedIndex
                                    rv.RifPrecParzAbb_2 = frmecc.RangeQuoteConta.chkScPr_Parz2.Checked
                                    rv.RifPrecTotAbb_2 = frmecc.RangeQuoteConta.chkScPr_Tot2.Checked
                                    rv.RifPrecNonAbb_2 = frmecc.RangeQuoteConta.chkScPr_NonAbb2.Checked
                                ElseIf rv.tipoquota_2 = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    ' Trimmed stored-value name of the second end.
                                    rv.svNome_2 = frmecc.RangeQuoteConta.txtNomeSV2.Text.Trim
                                    rv.svDove_2 = frmecc.RangeQuoteConta.CmbSVDove2.SelectedIndex
                                End If
                                ' Delta kind of the second end.
                                rv.deltaTipo_2 = frmecc.RangeQuoteConta.CmbDeltaTipo2.SelectedIndex
                                If rv.deltaTipo_2 = STRTG_tipoDeltaQuota.ticks Then
                                    ' The ticks magnitude of the second end.
                                    rv.deltaticks_2 = CInt(frmecc.RangeQuoteConta.NUP_Ticks_2.Value)
                                    rv.deltaDec_2 = 0
                                    If frmecc.RangeQuoteConta.CmbPiuMeno2.SelectedIndex = 1 Then
                                        rv.deltaticks_2 = -rv.deltaticks_2
                                    End If
                                Else
                                    rv.deltaticks_2 = 0
                                    ' The decimal magnitude of the second end.
                                    rv.deltaDec_2 = frmecc.RangeQuoteConta.NUP_Dec_2.Value
                                    If frmecc.RangeQuoteConta.CmbPiuMeno2.SelectedIndex = 1 Then
                                        rv.deltaDec_2 = -rv.deltaDec_2
                                    End If
                                End If
                                ' quota_2 is zeroed for non-fixed kinds.
                                rv.quota_2 = 0
                            End If
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.ContaScommesse

                    Case STRTG_tipoCondizione.NumeroEsecRegola.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' The value is the string id of the chosen rule. The placeholder gives 0.
                        rv.idrif = CLng(frmecc.CmbRegola.SelectedValue)
                        ' CLng of Nothing also gives 0, so a combo with no selection stores the
                        ' same id as the placeholder.
                        rv.operatore = frmecc.CmbOperatore9.SelectedIndex
                        ' The Decimal from NUP_EsecRegola is converted with CLng, which rounds
                        ' half to even.
                        rv.RiferimentoLng = CLng(frmecc.NUP_EsecRegola.Value)
                        ' The order of the stored values is 2, 0, 1 for both, true and false, the
                        ' same mapping the load uses.
                        If frmecc.rbEsecRegolaVF.Checked Then
                            rv.RiferimentoInt = 2
                        ElseIf frmecc.rbEsecRegolaV.Checked Then
                            rv.RiferimentoInt = 0
                        ElseIf frmecc.rbEsecRegolaF.Checked Then
                            rv.RiferimentoInt = 1
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.NumeroEsecRegola

                    Case STRTG_tipoCondizione.NumeroGoalsPartita.ToString
                        Dim rv As New clPC_RiferimentoValore
                        rv.operatore = frmecc.CmbOperatore10.SelectedIndex
                        ' The goal count is read as a whole number with CInt.
                        rv.RiferimentoInt = CInt(frmecc.NUP_NGoalsPartita.Value)
                        ' If no radio is checked, RiferimentoLng keeps the class default.
                        If frmecc.rbGoalTQualsiasi.Checked Then
                            rv.RiferimentoLng = 0
                        ElseIf frmecc.rbGoal1T.Checked Then
                            rv.RiferimentoLng = 1
                        ElseIf frmecc.rbGoal2T.Checked Then
                            rv.RiferimentoLng = 2
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.NumeroGoalsPartita

                    Case STRTG_tipoCondizione.RelazioneGoals.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' Operator, amount and sign index mirror the load of RelazioneGoals.
                        rv.operatore = frmecc.CmbOperatore11.SelectedIndex
                        rv.RiferimentoInt = CInt(frmecc.NUP_RelazGoals.Value)
                        rv.RiferimentoLng = frmecc.CmbPiuOMeno.SelectedIndex
                        rv.tuttoilmercato = frmecc.chkprofittoperditamkt.Checked
                        rv.tuttoilmercato = frmecc.rbRelGoals1T.Checked
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.RelazioneGoals

                    Case STRTG_tipoCondizione.ProfittoPerdita.ToString
                        Dim rv As New clPC_RiferimentoValore
                        rv.operatore = frmecc.CmbOperatore12.SelectedIndex
                        If frmecc.CtlbtRefValuePL_Pot.rbValoreFisso.Checked Then
                            rv.RiferimentoInt2 = 0
                            ' Only the fixed source reads the amount box. The other sources leave
                            ' RiferimentoDec at the class default.
                            rv.RiferimentoDec = frmecc.CtlbtRefValuePL_Pot.NUD_ValoreRiferimento.Value
                        ElseIf frmecc.CtlbtRefValuePL_Pot.rbValorePredefinito.Checked Then
                            rv.RiferimentoInt2 = 1
                            ' The predefined reference is taken from listaIDvalpred2 and kept in
                            ' idrif, as for cashout.
                            rv.idrif = listaIDvalpred2(frmecc.CtlbtRefValuePL_Pot.cmbValorePredef.SelectedIndex - 1)
                        ElseIf frmecc.CtlbtRefValuePL_Pot.rbFormula.Checked Then
                            rv.RiferimentoInt2 = 2
                            rv.RiferimentoFormula = frmecc.CtlbtRefValuePL_Pot.txtFormula.Text.Trim
                        End If
                        ' rbPLMin gives 0, and anything else gives 1.
                        rv.RiferimentoLng = IIf(frmecc.rbPLMin.Checked, 0, 1)
                        ' Whole-market flag of profit/loss. The selection is read only when it is
                        ' clear.
                        rv.tuttoilmercato = frmecc.chkprofittoperditamkt.Checked
                        If Not rv.tuttoilmercato Then
                            frmecc.Selezione1.DatiSelezioneGET(rv)
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.ProfittoPerdita

                    Case STRTG_tipoCondizione.PosizioneTradingSelezione.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' Each checkbox becomes 1 or 0 in its own field, the reverse of the load.
                        rv.RiferimentoInt = IIf(frmecc.chkPosTradPunta.Checked, 1, 0)
                        rv.RiferimentoLng = IIf(frmecc.chkPosTradEqualizzata.Checked, 1, 0)
                        rv.idrif = IIf(frmecc.chkPosTradBanca.Checked, 1, 0)
                        ' The threshold is stored as the Decimal from NUP_PosTradSoglia.
                        rv.RiferimentoDec = frmecc.NUP_PosTradSoglia.Value
                        ' The selection is always read for this type.
                        frmecc.Selezione1.DatiSelezioneGET(rv)
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.PosizioneTradingSelezione

                    Case STRTG_tipoCondizione.EventiSquadra.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' Operator index of the team-events condition.
                        rv.operatore = frmecc.CmbOperatore13.SelectedIndex
                        ' Index 8 keeps the value as a decimal in RiferimentoDec, matching the
                        ' split used at load.
                        If frmecc.CmbTipoEvento.SelectedIndex = 8 Then
                            rv.RiferimentoDec = frmecc.NUP_EventiSquadra.Value
                        Else
                            rv.RiferimentoInt = CInt(frmecc.NUP_EventiSquadra.Value)
                        End If
                        rv.RiferimentoInt = CInt(frmecc.NUP_EventiSquadra.Value)
                        ' idrif is the event type index, as the load expects.
                        rv.idrif = frmecc.CmbTipoEvento.SelectedIndex
                        ' RiferimentoLng is the home or away index of CmbCasaOspite.
                        rv.RiferimentoLng = frmecc.CmbCasaOspite.SelectedIndex
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.EventiSquadra

                    Case STRTG_tipoCondizione.ValoreScambiatoSelezione.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' The traded-value kind is stored as the combo index in RiferimentoInt.
                        rv.RiferimentoInt = frmecc.CmbTipoValoreScambiato.SelectedIndex
                        ' Operator index of the traded-value condition.
                        rv.operatore = frmecc.CmbOperatore25.SelectedIndex
                        ' Same three-source pattern as cashout, on CtlbtRefValueValSc. The amount
                        ' is read only for the fixed source.
                        If frmecc.CtlbtRefValueValSc.rbValoreFisso.Checked Then
                            rv.RiferimentoInt2 = 0
                            rv.RiferimentoDec = frmecc.CtlbtRefValueValSc.NUD_ValoreRiferimento.Value
                        ElseIf frmecc.CtlbtRefValueValSc.rbValorePredefinito.Checked Then
                            rv.RiferimentoInt2 = 1
                            ' The index is shifted into the Stake list. With the placeholder
                            ' selected it becomes -1 and throws into the Catch.
                            rv.idrif = listaIDvalpred2(frmecc.CtlbtRefValueValSc.cmbValorePredef.SelectedIndex - 1)
                        ElseIf frmecc.CtlbtRefValueValSc.rbFormula.Checked Then
                            rv.RiferimentoInt2 = 2
                            ' The formula is trimmed.
                            rv.RiferimentoFormula = frmecc.CtlbtRefValueValSc.txtFormula.Text.Trim
                        End If
                        ' The selection is always read for this type.
                        frmecc.Selezione1.DatiSelezioneGET(rv)
                        ' The value is rebuilt from zero before the flags are added, so no earlier
                        ' packing survives. Example: all three boxes checked gives 1 + 10 + 100 =
                        ' 111.
                        rv.RiferimentoLng = 0
                        ' Example: punta and banca checked without indeterminate gives 1 + 10 =
                        ' 11.
                        If frmecc.chkVSPUNTA.Checked Then rv.RiferimentoLng += 1
                        If frmecc.chkVSBANCA.Checked Then rv.RiferimentoLng += 10
                        If frmecc.chkVSINDET.Checked Then rv.RiferimentoLng += 100
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.ValoreScambiatoSelezione

                    Case STRTG_tipoCondizione.PosizioneMieScommesse.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' lato is the CmbLatoMieSc index.
                        rv.lato = frmecc.CmbLatoMieSc.SelectedIndex
                        rv.RiferimentoInt = CInt(frmecc.NUP_PosMieSc.Value)
                        ' The selection is read before the operator and does not depend on it.
                        frmecc.Selezione1.DatiSelezioneGET(rv)
                        rv.operatore = frmecc.CmbOperatore14.SelectedIndex
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.PosizioneMieScommesse

                    Case STRTG_tipoCondizione.ErisultatoImpossibile.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' Only the selection is stored for this type.
                        frmecc.Selezione1.DatiSelezioneGET(rv)
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.ErisultatoImpossibile

                    Case STRTG_tipoCondizione.SaldoContoBetfair.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' The balance radio stores True. The exposure radio, or no checked radio,
                        ' stores False.
                        rv.tuttoilmercato = frmecc.rbSaldo.Checked
                        rv.operatore = frmecc.CmbOperatore15.SelectedIndex
                        rv.RiferimentoDec = frmecc.NUP_Saldo.Value
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.SaldoContoBetfair

                    Case STRTG_tipoCondizione.ConfrontaQuoteSelezioni.ToString
                        ' For this type tipo is assigned before any value is read from the form.
                        nc.tipo = STRTG_tipoCondizione.ConfrontaQuoteSelezioni
                        Dim rv As New clPC_ConfrontaSelezioni
                        ' The first selection is read from the inner controls of Selezione1
                        ' instead of through DatiSelezioneGET.
                        rv.sceltaSelezione1 = frmecc.Selezione1.CmbSelezione.SelectedIndex
                        rv.invertipos1 = frmecc.Selezione1.chkSelOrdInv.Checked
                        ' The name is cleared first, so text from an earlier name-based choice
                        ' does not survive a switch to position or manual choice.
                        rv.nomecontiene1 = ""
                        If rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                            rv.nomecontiene1 = frmecc.Selezione1.txtNomeSelezione.Text
                        ElseIf rv.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                            ' Manual choice stores the combo index of cmbSceltaSelManuale.
                            rv.SelezioneManuale1 = frmecc.Selezione1.cmbSceltaSelManuale.SelectedIndex
                        Else
                            ' The position is read as a whole number from NUP_Selezione.
                            rv.valorepos1 = CInt(frmecc.Selezione1.NUP_Selezione.Value)
                        End If
                        ' The second selection is read from SelezioneB.
                        rv.sceltaSelezione2 = frmecc.SelezioneB.CmbSelezione.SelectedIndex
                        rv.invertipos2 = frmecc.SelezioneB.chkSelOrdInv.Checked
                        rv.nomecontiene2 = ""
                        If rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                            rv.nomecontiene2 = frmecc.SelezioneB.txtNomeSelezione.Text
                        ElseIf rv.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                            rv.SelezioneManuale2 = frmecc.SelezioneB.cmbSceltaSelManuale.SelectedIndex
                        Else
                            ' Position of the second selection, read as a whole number.
                            rv.valorepos2 = CInt(frmecc.SelezioneB.NUP_Selezione.Value)
                        End If
                        ' Sign index of the delta between the two selections.
                        rv.piuomeno = frmecc.CmbPiuOMeno2.SelectedIndex
                        rv.operatore = frmecc.CmbOperatore16.SelectedIndex
                        ' The two odds kinds are stored as combo indexes.
                        rv.tipoquota1 = frmecc.CmbParametroA.SelectedIndex
                        rv.tipoquota2 = frmecc.CmbParametroB.SelectedIndex
                        ' The delta kind decides which box is read below.
                        rv.tipodelta = frmecc.CmbDeltaTipo.SelectedIndex
                        ' Only the delta of the chosen kind is kept, and the other one is stored
                        ' as 0.
                        If rv.tipodelta = STRTG_tipoDeltaQuota.ticks Then
                            ' Example: ticks 3 stores deltaticks 3 and deltavol 0.
                            rv.deltaticks = CInt(frmecc.NUD_ConfrontoSelTicks.Value)
                            rv.deltavol = 0
                        Else
                            ' A decimal delta clears the ticks.
                            rv.deltavol = frmecc.NUD_ConfrontoSelDec.Value
                            rv.deltaticks = 0
                        End If
                        ' The exclusion flag is stored whatever delta kind is chosen.
                        rv.EscludiMieScommesse = frmecc.chkescludimiescConfrSel.Checked
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.ConfrontoQuoteStorico.ToString
                        ' As for the live comparison, tipo is assigned before the values are read.
                        nc.tipo = STRTG_tipoCondizione.ConfrontoQuoteStorico
                        Dim rv As New clPC_ConfrontoQuoteStorico
                        ' First selection from the inner controls of Selezione1.
                        rv.sceltaSelezione1 = frmecc.Selezione1.CmbSelezione.SelectedIndex
                        rv.invertipos1 = frmecc.Selezione1.chkSelOrdInv.Checked
                        rv.nomecontiene1 = ""
                        If rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                            rv.nomecontiene1 = frmecc.Selezione1.txtNomeSelezione.Text
                        ElseIf rv.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                            rv.SelezioneManuale1 = frmecc.Selezione1.cmbSceltaSelManuale.SelectedIndex
                        Else
                            rv.valorepos1 = CInt(frmecc.Selezione1.NUP_Selezione.Value)
                        End If
                        ' The second selection of the historic comparison comes from SelezioneS.
                        rv.sceltaSelezione2 = frmecc.SelezioneS.CmbSelezione.SelectedIndex
                        rv.invertipos2 = frmecc.SelezioneS.chkSelOrdInv.Checked
                        rv.nomecontiene2 = ""
                        If rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                            rv.nomecontiene2 = frmecc.SelezioneS.txtNomeSelezione.Text
                        ElseIf rv.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                            rv.SelezioneManuale2 = frmecc.SelezioneS.cmbSceltaSelManuale.SelectedIndex
                        Else
                            rv.valorepos2 = CInt(frmecc.SelezioneS.NUP_Selezione.Value)
                        End If
                        ' Sign index of the delta.
                        rv.piuomeno = frmecc.CmbPiuOMeno5.SelectedIndex
                        rv.operatore = frmecc.CmbOperatore24.SelectedIndex
                        ' The two odds kinds are combo indexes.
                        rv.tipoquota1 = frmecc.cmbTipoQuotaACS.SelectedIndex
                        rv.tipoquota2 = frmecc.cmbTipoQuotaBCS.SelectedIndex
                        ' This first read of the ticks is replaced by the tipodelta blocks that
                        ' follow.
                        rv.deltaticks = CInt(frmecc.NUP_ConfrontoSelTicksCS.Value)
                        rv.tipodelta = frmecc.CmbDeltaTipoStorico.SelectedIndex
                        If rv.tipodelta = STRTG_tipoDeltaQuota.ticks Then
                            rv.deltaticks = CInt(frmecc.NUP_ConfrontoSelTicksCS.Value)
                            rv.deltavol = 0
                        Else
                            rv.deltavol = frmecc.NUD_ConfrontoSelDecCS.Value
                            rv.deltaticks = 0
                        End If
                        ' Both now flags come from their own radio. The time-ago radios are not
                        ' read.
                        rv.adesso1 = frmecc.rbAdesso1.Checked
                        rv.adesso2 = frmecc.rbAdesso2.Checked
                        rv.unitamisura1 = frmecc.CmbUnitaTempoFa1.SelectedIndex
                        rv.unitamisura2 = frmecc.CmbUnitaTempoFa2.SelectedIndex
                        ' The amount goes into the matching TimeSpan slot and is normalised.
                        ' Example: 90 with minuti gives 1 h 30 min, which reloads as 90 minutes.
                        Select Case frmecc.CmbUnitaTempoFa1.SelectedIndex
                            Case 0
                                ' Example: 90 seconds gives a TimeSpan of 1 min 30 s, whose
                                ' TotalSeconds of 90 reloads unchanged.
                                rv.deltat1 = New TimeSpan(0, 0, CInt(frmecc.NudTempoFa1.Value))
                                rv.unitamisura1 = STRTG_tipoUnitaTempo.secondi
                            Case 1
                                ' Example: 150 minutes gives 2 h 30 min, which reloads as
                                ' TotalMinutes 150.
                                rv.deltat1 = New TimeSpan(0, CInt(frmecc.NudTempoFa1.Value), 0)
                                rv.unitamisura1 = STRTG_tipoUnitaTempo.minuti
                            Case 2
                                rv.deltat1 = New TimeSpan(CInt(frmecc.NudTempoFa1.Value), 0, 0)
                                rv.unitamisura1 = STRTG_tipoUnitaTempo.ore
                        End Select
                        ' The second delay uses the same unit mapping with CmbUnitaTempoFa2 and
                        ' NudTempoFa2.
                        Select Case frmecc.CmbUnitaTempoFa2.SelectedIndex
                            Case 0
                                rv.deltat2 = New TimeSpan(0, 0, CInt(frmecc.NudTempoFa2.Value))
                                rv.unitamisura2 = STRTG_tipoUnitaTempo.secondi
                            Case 1
                                rv.deltat2 = New TimeSpan(0, CInt(frmecc.NudTempoFa2.Value), 0)
                                rv.unitamisura2 = STRTG_tipoUnitaTempo.minuti
                            Case 2
                                rv.deltat2 = New TimeSpan(CInt(frmecc.NudTempoFa2.Value), 0, 0)
                                rv.unitamisura2 = STRTG_tipoUnitaTempo.ore
                        End Select
                        ' This pass runs last, so it decides the stored delta. Ticks are taken
                        ' from NUD_ConfrontoSelTicksCS, not from the NUP_ConfrontoSelTicksCS read
                        ' above.
                        rv.tipodelta = frmecc.CmbDeltaTipoStorico.SelectedIndex
                        If rv.tipodelta = STRTG_tipoDeltaQuota.ticks Then
                            rv.deltaticks = CInt(frmecc.NUD_ConfrontoSelTicksCS.Value)
                            rv.deltavol = 0
                        Else
                            rv.deltavol = frmecc.NUD_ConfrontoSelDecCS.Value
                            rv.deltaticks = 0
                        End If
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.ConfrontaVolumeSelezioni.ToString
                        ' tipo is set first, as in the other comparison types.
                        nc.tipo = STRTG_tipoCondizione.ConfrontaVolumeSelezioni
                        Dim rv As New clPC_ConfrontaSelezioni
                        ' First selection from Selezione1's inner controls.
                        rv.sceltaSelezione1 = frmecc.Selezione1.CmbSelezione.SelectedIndex
                        rv.invertipos1 = frmecc.Selezione1.chkSelOrdInv.Checked
                        rv.nomecontiene1 = ""
                        If rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione1 = STRTG_tipoSelezione.NomeEsatto Then
                            rv.nomecontiene1 = frmecc.Selezione1.txtNomeSelezione.Text
                        ElseIf rv.sceltaSelezione1 = STRTG_tipoSelezione.SceltaManuale Then
                            rv.SelezioneManuale1 = frmecc.Selezione1.cmbSceltaSelManuale.SelectedIndex
                        Else
                            rv.valorepos1 = CInt(frmecc.Selezione1.NUP_Selezione.Value)
                        End If
                        ' The second selection of the volume comparison comes from SelezioneV.
                        rv.sceltaSelezione2 = frmecc.SelezioneV.CmbSelezione.SelectedIndex
                        rv.invertipos2 = frmecc.SelezioneV.chkSelOrdInv.Checked
                        rv.nomecontiene2 = ""
                        If rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeContiene Or rv.sceltaSelezione2 = STRTG_tipoSelezione.NomeEsatto Then
                            rv.nomecontiene2 = frmecc.SelezioneV.txtNomeSelezione.Text
                        ElseIf rv.sceltaSelezione2 = STRTG_tipoSelezione.SceltaManuale Then
                            rv.SelezioneManuale2 = frmecc.SelezioneV.cmbSceltaSelManuale.SelectedIndex
                        Else
                            rv.valorepos2 = CInt(frmecc.SelezioneV.NUP_Selezione.Value)
                        End If
                        ' Sign index and operator of the volume comparison.
                        rv.piuomeno = frmecc.CmbPiuOMeno3.SelectedIndex
                        rv.operatore = frmecc.CmbOperatore17.SelectedIndex
                        ' Only the decimal delta is stored for volume.
                        rv.deltavol = frmecc.NUP_ConfrontoSelVol.Value
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.PosSelOrd.ToString
                        nc.tipo = STRTG_tipoCondizione.PosSelOrd
                        Dim rv As New clPC_PosSelOrd
                        ' The selection goes into the nested ParametriSel, matching the load.
                        frmecc.Selezione1.DatiSelezioneGET(rv.ParametriSel)
                        ' Combo indexes 1 to 6 map back to the ordering kinds used at load. Any
                        ' other index leaves tipoOrd at the class default.
                        Select Case frmecc.CmbSelOrd.SelectedIndex
                            Case 1
                                rv.tipoOrd = STRTG_tipoSelezione.PosBetfair
                            Case 2
                                rv.tipoOrd = STRTG_tipoSelezione.PosQuoteP
                            Case 3
                                rv.tipoOrd = STRTG_tipoSelezione.PosQuoteB
                            Case 4
                                rv.tipoOrd = STRTG_tipoSelezione.PosVolume
                            Case 5
                                rv.tipoOrd = STRTG_tipoSelezione.PosUQS
                            Case 6
                                rv.tipoOrd = STRTG_tipoSelezione.PLSeVince
                        End Select
                        ' The inverti flag is read independently of the ordering kind.
                        rv.inverti = frmecc.chkOrdInvPosSel.Checked
                        rv.operatore = frmecc.CmbOperatore28.SelectedIndex
                        ' ValoreRif is stored as a whole number.
                        rv.ValoreRif = CInt(frmecc.NUD_PosSelOrd.Value)
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.Formula.ToString
                        Dim rv As New clPC_Formula With {.formula = frmecc.txtFormula.Text}
                        ' The formula is stored as typed.
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.Formula

                    Case STRTG_tipoCondizione.TempoPartita.ToString
                        Dim rv As New clPC_RiferimentoValore
                        rv.operatore = frmecc.CmbOperatore18.SelectedIndex
                        ' The minute is read as a whole number.
                        rv.RiferimentoInt = CInt(frmecc.NUP_MinutoPartita.Value)
                        ' If no period radio is checked, RiferimentoLng keeps the class default.
                        If frmecc.rbPrimoTempo.Checked Then
                            rv.RiferimentoLng = 0
                        ElseIf frmecc.rbSecondoTempo.Checked Then
                            rv.RiferimentoLng = 1
                        ElseIf frmecc.rbTempoQualsiasi.Checked Then
                            rv.RiferimentoLng = 2
                        ElseIf frmecc.rbTempoIntervallo.Checked Then
                            rv.RiferimentoLng = 3
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.TempoPartita

                    Case STRTG_tipoCondizione.TempoUltimoAbbin.ToString
                        Dim rv As New clPC_DeltaTScommesse
                        ' Whole-market flag, read before the selection it controls.
                        rv.tuttoilmercato = frmecc.chkTuttoMKTTempoSc.Checked
                        If Not rv.tuttoilmercato Then
                            frmecc.Selezione1.DatiSelezioneGET(rv)
                        End If
                        rv.operatore = frmecc.CmbOperatore19.SelectedIndex
                        ' The SoloCompletAbb flag is stored whatever unit is chosen.
                        rv.SoloCompletAbb = frmecc.chkSoloCompletamente.Checked
                        ' The raw index is written first and then replaced by the enum member in
                        ' the cases below.
                        rv.unitamisura = frmecc.CmbUnita2.SelectedIndex
                        ' The same unit conversion as TempoNonSospesoMKT, using CmbUnita2 and
                        ' NUP_TDaScomm.
                        Select Case frmecc.CmbUnita2.SelectedIndex
                            Case 0
                                ' Example: 45 with index 0 stores 45 seconds.
                                rv.deltat = TimeSpan.FromSeconds(CDbl(frmecc.NUP_TDaScomm.Value))
                                rv.unitamisura = STRTG_tipoUnitaTempo.secondi
                            Case 1
                                rv.deltat = TimeSpan.FromMinutes(CDbl(frmecc.NUP_TDaScomm.Value))
                                rv.unitamisura = STRTG_tipoUnitaTempo.minuti
                            Case 2
                                rv.deltat = TimeSpan.FromHours(CDbl(frmecc.NUP_TDaScomm.Value))
                                rv.unitamisura = STRTG_tipoUnitaTempo.ore
                        End Select
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.TempoUltimoAbbin

                    Case STRTG_tipoCondizione.TennisPunteggio.ToString
                        Dim rv As New clPC_TennisPunteggio
                        ' The combo indexes are stored directly as counts for each player: index 0
                        ' is the first player, index 1 the second.
                        rv.Nset(0) = frmecc.CmbSetVinti1.SelectedIndex
                        rv.Nset(1) = frmecc.CmbSetVinti2.SelectedIndex
                        rv.Ngames(0) = frmecc.CmbGiochiVinti1.SelectedIndex
                        rv.Ngames(1) = frmecc.CmbGiochiVinti2.SelectedIndex
                        ' Points use the same player order as sets and games.
                        rv.Nscore(0) = frmecc.CmbPuntiVinti1.SelectedIndex
                        rv.Nscore(1) = frmecc.CmbPuntiVinti2.SelectedIndex
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.TennisPunteggio

                    Case STRTG_tipoCondizione.TennisServizio.ToString
                        ' Checking rbServizioA stores True. Any other state stores False.
                        Dim rv As New clPC_ValoreBooleano With {.valore = frmecc.rbServizioA.Checked}
                        nc.tipo = STRTG_tipoCondizione.TennisServizio
                        nc.ParametriCond = rv

                    Case STRTG_tipoCondizione.TennisPuntoVinto.ToString
                        ' Checking rbTennisPuntoA stores True. Any other state stores False.
                        Dim rv As New clPC_ValoreBooleano With {.valore = frmecc.rbTennisPuntoA.Checked}
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.TennisPuntoVinto

                    Case STRTG_tipoCondizione.CalcioGoalSegnato.ToString
                        Dim rv As New clPC_ValoreInteger
                        ' If none of the three radios is checked, valore keeps the class default.
                        If frmecc.rbGoalSquadraCasa.Checked Then
                            rv.valore = 0
                        ElseIf frmecc.rbGoalSquadraOspite.Checked Then
                            rv.valore = 1
                        ElseIf frmecc.rbSquadraQualsiasiSegnaGoal.Checked Then
                            rv.valore = 2
                        End If
                        ' The seconds value is read as a whole number with CInt.
                        rv.valore2 = CInt(frmecc.NUD_SecondiGoal.Value)
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.CalcioGoalSegnato

                    Case STRTG_tipoCondizione.TennisPunteggioRel.ToString
                        Dim rv As New clPC_RiferimentoValore
                        ' The unit index is stored in idrif, as the load expects.
                        rv.idrif = frmecc.cmbUnitaTennisRisRel.SelectedIndex
                        rv.operatore = frmecc.CmbOperatore20.SelectedIndex
                        rv.RiferimentoInt = CInt(frmecc.NUP_Tennis_PTRel.Value)
                        rv.RiferimentoLng = frmecc.CmbPiuOMeno4.SelectedIndex
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.TennisPunteggioRel

                    Case STRTG_tipoCondizione.StrategiaApplicata.ToString
                        Dim rv As New clPC_StrategiaApplicata
                        ' The text is stored as typed, without Trim.
                        rv.inizionome = frmecc.txtNomeStrat.Text
                        rv.inesecuzione = frmecc.chk_StratInEsec.Checked
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.StrategiaApplicata

                    Case STRTG_tipoCondizione.ValoreMemorizzato.ToString
                        Dim rv As New clPC_StoredVaue
                        ' The stored-value name is kept as typed.
                        rv.nome = frmecc.txtNomeSV.Text
                        ' The scope is stored as three flags from the radios. The selection is
                        ' read only when the value is not market-wide.
                        rv.valoredelmercato = frmecc.rbSVMercato.Checked
                        rv.MemSuStrategia = frmecc.rbSVStrategia.Checked
                        rv.MemSuApplicazione = frmecc.rbSVSApplicazione.Checked
                        ' The selection is read only for values that are not market-wide.
                        If Not rv.valoredelmercato Then
                            frmecc.Selezione1.DatiSelezioneGET(rv)
                        End If
                        ' The type radios are tested in order, and only the fields of the first
                        ' checked type are written.
                        If frmecc.rbSVTipoDec.Checked Then
                            rv.tipovalore = STRTG_TipoStoredValue.tipo_decimal
                            rv.valorerifdec = frmecc.NUD_SV_Dec.Value
                            rv.operatore = frmecc.CmbOperatore26.SelectedIndex
                        ElseIf frmecc.rbSVTipoInt.Checked Then
                            rv.tipovalore = STRTG_TipoStoredValue.tipo_integer
                            rv.valorerifint = CInt(frmecc.NUD_SV_Int.Value)
                            rv.operatore = frmecc.CmbOperatore26.SelectedIndex
                        ElseIf frmecc.rbSVTipoSTR.Checked Then
                            rv.tipovalore = STRTG_TipoStoredValue.tipo_string
                            ' The text value and the text operator use their own controls.
                            rv.valoreriftxt = frmecc.txtSVValore.Text
                            rv.operatoretesto = frmecc.CmbOpTestoSV.SelectedIndex
                        ElseIf frmecc.rbSVTipoOdd.Checked Then
                            rv.tipovalore = STRTG_TipoStoredValue.tipo_odd
                            ' CDec converts the selected item with the current culture, unlike the
                            ' ValoreDecDaTXT parsing used for the other odds boxes.
                            rv.valorerifodd = CDec(frmecc.DUD_SVOdd.SelectedItem)
                            rv.operatore = frmecc.CmbOperatore26.SelectedIndex
                        ElseIf frmecc.rbSVTipoDateTime.Checked Then
                            rv.tipovalore = STRTG_TipoStoredValue.tipo_datetime
                            ' The fixed reference date is taken from SVDateTimePicker.
                            rv.valorerifdatetime = frmecc.SVDateTimePicker.Value
                            rv.operatore = frmecc.CmbOperatore26.SelectedIndex
                            If frmecc.rbDateTimeFisso.Checked Then
                                rv.tiporifdata = 0
                            ElseIf frmecc.rbDateTimeAttuale.Checked Then
                                rv.tiporifdata = 1
                            End If
                            ' Sign index of the relative date.
                            rv.piuomenodata = frmecc.CmbPiuOMenoDateSV.SelectedIndex
                            ' Only the hours, minutes and seconds of the picker are kept, so the
                            ' stored delta is always below 24 hours.
                            rv.deltat = New TimeSpan(frmecc.DTPickerDeltaTSV.Value.Hour, frmecc.DTPickerDeltaTSV.Value.Minute, frmecc.DTPickerDeltaTSV.Value.Second)
                        End If
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.ValoreMemorizzato

                    Case STRTG_tipoCondizione.Racestatus.ToString
                        Dim rv As New clPC_RaceStatus
                        ' The race status is stored as the combo index.
                        rv.marketracestatus = frmecc.CmbRaceStatus.SelectedIndex
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.Racestatus

                    Case STRTG_tipoCondizione.RaceTimer.ToString
                        Dim rv As New clPC_RaceTimer
                        rv.tipo = frmecc.CmbTipoRaceTimer.SelectedIndex
                        ' The reference value is read as a whole number.
                        rv.ValoreRif = CInt(frmecc.NUD_RaceTimer.Value)
                        rv.operatore = frmecc.CmbOperatore27.SelectedIndex
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.RaceTimer

                    Case STRTG_tipoCondizione.StatoSelezione.ToString
                        Dim rv As New clPC_StatoSelezione
                        ' The selection status is stored as the combo index, and the selection
                        ' goes into the nested ParametriSel.
                        rv.statoselezione = frmecc.CmbSelectionStatus.SelectedIndex
                        frmecc.Selezione1.DatiSelezioneGET(rv.ParametriSel)
                        nc.ParametriCond = rv
                        nc.tipo = STRTG_tipoCondizione.StatoSelezione

                End Select

                ' This flag is written after the type block for every type, including a type that
                ' matched no case.
                nc.RISArrestaSeND = frmecc.rbRISND_Arresta.Checked

                ' A new condition is added to the node found at the start, and the tree is rebuilt
                ' with the new id. An existing one only has its node text and icon updated.
                If nuova Then
                    ' The new condition is appended to the condition list of the node found at the
                    ' start.
                    nodoCond.condizioni.Add(nc)
                    ' The tree is rebuilt from the strategy and given the id of the new condition.
                    showStrategyTree(tree, GESTSTRTG_strategia, nc.id.ToString, Nothing, Nothing)
                Else

                    ' Only the edited node's own text and icons change, so no rebuild is needed.
                    nodo.Text = nc.nome
                    If nc.nega Then
                        ' The icon key shows negation: "CN" for a negated condition, "C"
                        ' otherwise.
                        nodo.ImageKey = "CN"
                    Else
                        nodo.ImageKey = "C"
                    End If
                    ' The selected icon is set to the same key, so the icon does not change when
                    ' the node is selected.
                    nodo.SelectedImageKey = nodo.ImageKey
                End If
                ' Called for both new and edited conditions, after the tree or the node has been
                ' updated.
                afterElementEdit(True)
                ' For a new condition nodo is still the node that was passed in, which is the
                ' parent node.
                tree.SelectedNode = nodo
                ' The final selection is made by the condition id, which finds the node after a
                ' rebuild as well.
                TreeSelectNodeByTag(tree, Nothing, nc.id.ToString)
                ' The description panel is redrawn from nc, so it shows the values just saved.
                ShowCondizione(GESTSTRTG_strategia, nc, txtDescrizione)
                ' Panel1 of SplitContainerDescr is collapsed after every confirmed edit.
                SplitContainerDescr.Panel1Collapsed = True
                ' Focus goes back to the tree so the user can continue from the selected node.
                tree.Focus()

            End If

        Catch ex As Exception

            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) p.ParameterType.Name).ToArray()))
            ' Only the exception message is shown. The method then returns normally, so the caller
            ' cannot tell that the load or save failed.
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")

        Finally
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' on every path, including failures.
            If frmecc IsNot Nothing Then frmecc.Dispose()
        End Try

    End Sub



End Class
