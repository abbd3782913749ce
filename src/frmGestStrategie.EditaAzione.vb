' Opens a modal action editor from the strategy tree and copies the action's settings between an
' action object and a frmEditAzione dialog. EditaAzione first fills the dialog's shared lists,
' which are the rule combo, the predefined-value combos and the quote and stake selectors. For an
' existing action it then loads the saved parameters. For a new one it sets a default name. If the
' user confirms with OK, it reads the controls back into a freshly built parameter object for the
' chosen action type. A new action is appended to the true or false action list of the parent rule
' and the tree is rebuilt; an edited action is changed in place. The strategy being edited,
' GESTSTRTG_strategia, is shared state that every step reads and that the confirm step changes.
Imports SyriRen.modMain
Partial Public Class frmGestStrategie
    Inherits Form
#Region "EditAzione"

    ''' <summary>
    ''' Edits one action. nodo is the tree node the user acted on. When nuova is False its Tag holds
    ''' the action id; when nuova is True its Parent's Tag holds the id of the owning rule.
    ''' IFCondTRUE chooses between the rule's azioni list (True) and azioniCondFalse (False), and it
    ''' also chooses the icon and the numbering used for the default name. Errors of any kind are
    ''' logged and swallowed, so the caller gets no result and sees no exception.
    ''' </summary>
    Private Sub EditaAzione(ByRef nodo As TreeNode, nuova As Boolean, IFCondTRUE As Boolean)
        ' The action being edited. For an existing action it is the object already stored in the
        ' strategy, so the confirm step changes that object directly. For a new action it is
        ' created only after OK.
        Dim az As modStrategie.clAzione
        ' Also serves as the loop variable while the rule combo is filled. Only the new-action
        ' path assigns it the parent rule and later uses it.
        Dim rg As modStrategie.clRegola
        ' Starts as Nothing so the Finally block can tell whether a dialog was ever created. When
        ' the locked-strategy branch exits early there is nothing to dispose.
        Dim EditForm As frmEditAzione = Nothing
        Try
            ' A locked strategy cannot be edited. The user gets a warning, and Exit Try jumps
            ' straight to Finally before any dialog exists.
            If m_strategiabloccata Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.PW_Strategia_Disabled, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Try
            End If
            ' A new dialog is built on every call. Every list and control below is filled fresh,
            ' so nothing carries over from an earlier edit.
            EditForm = New frmEditAzione
            ' Entries for the rule combo used by the reset, suspend and enable/disable rule
            ' actions. Each entry pairs a display text with a string value.
            Dim lstSelComboBox As New List(Of ElementoComboConTag)
            lstSelComboBox.Add(New ElementoComboConTag(My.Resources.RisorseBT.Selezionare_la_regola, "0"))
            For Each rg In GESTSTRTG_strategia.regole
                ' Rule ids are stored as strings. The load step selects a rule with
                ' idregola.ToString, so both sides must use the same text form.
                lstSelComboBox.Add(New ElementoComboConTag(rg.nome, rg.id.ToString))
            Next


            ' The dialog icon shows which branch the action belongs to: "AZ" for the
            ' true-condition list, "AZFALSE" for the false-condition list.
            If IFCondTRUE Then
                EditForm.PictureBox1.Image = GLOB_MAINFORM.imlStrategia.Images("AZ")
            Else
                EditForm.PictureBox1.Image = GLOB_MAINFORM.imlStrategia.Images("AZFALSE")
            End If
            ' The DataSource is bound before DisplayMember and ValueMember are set. "Description"
            ' and "idSelezione" must name properties of ElementoComboConTag, or SelectedValue
            ' would not match the id strings.
            EditForm.CmbRegola.DataSource = lstSelComboBox
            EditForm.CmbRegola.DisplayMember = "Description"
            EditForm.CmbRegola.ValueMember = "idSelezione"
            If GESTSTRTG_strategia.ValoriPredefiniti Is Nothing Then
                GESTSTRTG_strategia.ValoriPredefiniti = New List(Of modStrategie.clValorePredefinito)
            End If

            ' The dialog keeps a reference to the strategy itself, not a copy.
            EditForm.rifstrategiachiamante = GESTSTRTG_strategia
            EditForm.CmbImportoDutVP.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            ' Only predefined values of type Stake go into the dutching stake combo. Their order
            ' is their order in ValoriPredefiniti.
            Dim LVP As List(Of modStrategie.clValorePredefinito) = GESTSTRTG_strategia.ValoriPredefiniti.FindAll(Function(valore) valore.tipo = modStrategie.STRTG_tipoValorePredef.Stake)
            For Each VP As modStrategie.clValorePredefinito In LVP
                ' Each entry reads "name | amount". The amount is formatted with the "C2" currency
                ' pattern of BTNUMBERFORMAT, so a value of 2.5 shows two decimals, as 2.50 with
                ' that format's currency symbol and separator.
                EditForm.CmbImportoDutVP.Items.Add(VP.nome & " | " & VP.valoredec.ToString("C2", BTNUMBERFORMAT))
            Next
            EditForm.CmbImportoDutVP.SelectedIndex = 0
            ' The same predefined-values list is handed to every stake and quote selector. This
            ' happens before the edit branch loads saved data into those selectors.
            EditForm.Stake_Piazza.SetVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.Stake_Piazza_Sc_Cond.SetVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.StakeBancaSegnali.SetVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.StakePuntaSegnali.SetVP(GESTSTRTG_strategia.ValoriPredefiniti)
            ' The quote selectors use setVP with a lower-case s, while the stake selectors use
            ' SetVP. Both receive the same list.
            EditForm.Quota_Scommessa.setVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.Quota_Cashout.setVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.Quota_Attivazione.setVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.Quota_Piazzamento.setVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.Quota_Sposta_Da.setVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.Quota_Sposta_A.setVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.Quota_Segnale_Punta.setVP(GESTSTRTG_strategia.ValoriPredefiniti)
            EditForm.Quota_Segnale_Banca.setVP(GESTSTRTG_strategia.ValoriPredefiniti)

            EditForm.RangeQuoteCancella.SetVP(GESTSTRTG_strategia.ValoriPredefiniti)
            ' Existing action: every control is loaded from the stored object. A new action skips
            ' to the Else branch, which sets only the title, the name and two flags.
            If Not nuova Then
                ' The node's Tag holds the action id. It stays typed as Object here and is passed
                ' unchanged to getAzioneById.
                Dim xid = nodo.Tag
                az = GESTSTRTG_strategia.getAzioneById(xid)
                EditForm.Text = My.Resources.RisorseBT.Modifica_Azione & " | " & az.nome
                EditForm.txtNomeAzione.Text = az.nome
                EditForm.CmbTipoAzione.SelectedValue = az.tipo.ToString

                EditForm.CmbPriorita.SelectedIndex = az.priorita
                ' The market scope is one of three radio buttons. "This market" is checked
                ' whenever AltroMercato is False. TuttiMercatiMonitor is applied after the other
                ' two, so it sets its own radio.
                EditForm.rbQuestoMercato.Checked = Not az.AltroMercato
                EditForm.rbAltroMercato.Checked = az.AltroMercato
                EditForm.rbTuttiMercatiMonitor.Checked = az.TuttiMercatiMonitor
                If az.AltroMercato Then
                    EditForm.CmbMercatoAzione.SelectedValue = modStrategie.GetEnumDescription(az.AltroMercatoTipo)
                End If
                EditForm.chkAutoRename.Checked = az.autorename
                EditForm.chkNoLog.Checked = az.nolog
                ' One branch per action type copies that type's parameter object into its
                ' controls. Each branch assigns ParametriAz to a variable of the type it expects.
                ' A parameter object of another type throws an InvalidCastException, which reaches
                ' the outer Catch, so the dialog is never shown.
                Select Case az.tipo
                    Case modStrategie.STRTG_tipoAzione.PiazzaScommessa
                        Dim azPS As modStrategie.clPA_PiazzaScommessa = az.ParametriAz
                        EditForm.txtPiazzaTag.Text = azPS.idPiazza
                        EditForm.rbTutteLeSelezioni.Checked = azPS.TutteLeSelezioni
                        EditForm.rbTutteTranneSel.Checked = azPS.TutteTranneSel
                        ' The "indicated selection" radio is checked only when neither the
                        ' all-selections flag nor the all-but-one flag is set.
                        EditForm.rbSelezioneIndicata.Checked = (Not azPS.TutteLeSelezioni And Not azPS.TutteTranneSel)
                        EditForm.cmbPuntaBanca.SelectedIndex = azPS.lato
                        ' The selection, stake and quote sub-controls each read their own fields
                        ' from the same parameter object through their SET methods.
                        EditForm.Selezione1.DatiSelezioneSET(azPS)
                        EditForm.Stake_Piazza.DatiStakeSelectorSET(azPS)
                        EditForm.Quota_Scommessa.DatiSingolaQuotaSET(azPS)
                        EditForm.CmbPersistenza.SelectedIndex = azPS.persistenza
                        EditForm.chkpiazzafok.Checked = azPS.fillorkill
                        If azPS.fokseconds > 0 And azPS.fokseconds <= 10000 Then
                            EditForm.NUP_Piazza_FokTime.Value = azPS.fokseconds
                        Else
                            EditForm.NUP_Piazza_FokTime.Value = 10
                        End If
                        EditForm.chkFOKIstPiazza.Checked = azPS.fok_istantaneo
                        EditForm.chkTrading.Checked = azPS.trading
                        EditForm.chkSmart.Checked = azPS.tradingSmart
                        ' The trading sub-settings load only when trading is on. Otherwise the
                        ' controls keep the dialog's defaults.
                        If azPS.trading Then
                            EditForm.chkRipetiSuccesso.Checked = azPS.ripetisuccesso
                            EditForm.NUD_NR_RIP.Value = azPS.NRO_Rip
                            If azPS.NRO_Rip = 0 Then EditForm.chkRipetiSuccesso.Checked = False
                            EditForm.CmbDeltaTipoTrading.SelectedIndex = azPS.tradingdeltaTipo
                            ' The delta type decides which spinner is visible. The ticks spinner
                            ' is shown for ticks and the decimal spinner for any other type. Only
                            ' the visible one is filled.
                            If azPS.tradingdeltaTipo = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                EditForm.NUP_TicksTrading.Value = Math.Max(1, azPS.tradingNTicks)
                                EditForm.NUP_TicksTrading.Visible = True
                                EditForm.NUD_DecTrading.Visible = False
                            Else
                                EditForm.NUD_DecTrading.Value = Math.Abs(azPS.tradingdeltadec)
                                EditForm.NUD_DecTrading.Visible = True
                                EditForm.NUP_TicksTrading.Visible = False
                            End If
                        End If


                        ' The stop-loss checkbox always reflects SL_attivo. The activation and
                        ' placement deltas below load only when it is on.
                        EditForm.chkStopLoss.Checked = azPS.SL_attivo
                        If azPS.SL_attivo Then
                            ' The activation delta follows the same ticks-or-decimal display rule
                            ' as the trading delta: ticks at least 1, decimals unsigned.
                            EditForm.CmbDeltaTipoAttivaA.SelectedIndex = azPS.Attiva_A_deltaTipo
                            If azPS.Attiva_A_deltaTipo = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                EditForm.NUP_SL_ATTIVA.Value = Math.Max(1, azPS.SL_Attiva_A)
                                EditForm.NUP_SL_ATTIVA.Visible = True
                                EditForm.NUD_Dec_Attiva_A.Visible = False
                            Else
                                EditForm.NUD_Dec_Attiva_A.Value = Math.Abs(azPS.Attiva_A_deltadec)
                                EditForm.NUD_Dec_Attiva_A.Visible = True
                                EditForm.NUP_SL_ATTIVA.Visible = False
                            End If

                            ' The placement delta uses the same rule with its own combo and
                            ' spinners.
                            EditForm.CmbDeltaTipoPiazzaA.SelectedIndex = azPS.Piazza_A_deltaTipo
                            If azPS.Piazza_A_deltaTipo = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                EditForm.NUP_SL_PIAZZA.Value = Math.Max(1, azPS.SL_Piazza_A)
                                EditForm.NUP_SL_PIAZZA.Visible = True
                                EditForm.NUD_Dec_Piazza_A.Visible = False
                            Else
                                EditForm.NUD_Dec_Piazza_A.Value = Math.Abs(azPS.Piazza_A_deltadec)
                                EditForm.NUD_Dec_Piazza_A.Visible = True
                                EditForm.NUP_SL_PIAZZA.Visible = False
                            End If
                        End If
                        EditForm.chkInseguiSL.Checked = azPS.SL_Insegui
                        EditForm.chkSmartSL.Checked = azPS.SL_Smart

                    Case modStrategie.STRTG_tipoAzione.CancellaScommessa
                        ' Cancel-bet parameters: the tag, the side, the selection, which kinds of
                        ' bet to cancel, and an optional quote or quote range.
                        Dim azCA As modStrategie.clPA_CancellaScommessa = az.ParametriAz
                        EditForm.txtTagCanc.Text = azCA.idPiazza
                        EditForm.CmbPuntaBancaCanc.SelectedIndex = azCA.lato
                        EditForm.Selezione1.DatiSelezioneSET(azCA)
                        EditForm.chkCancScCond.Checked = azCA.tipoScCond
                        EditForm.chkCancNonAbb.Checked = azCA.tipoNonAbb
                        EditForm.chkCancSL.Checked = azCA.tipoStopLoss
                        EditForm.chkCancChiusureTrade.Checked = azCA.tipoPending
                        ' SottoTipoNonAbb is a small code mapped to three radio buttons: 0, 1 and
                        ' 2. Any other value leaves all three unchecked.
                        EditForm.rbNonAbbTutte.Checked = azCA.SottoTipoNonAbb = 0
                        EditForm.rbNonAbbIntegre.Checked = azCA.SottoTipoNonAbb = 1
                        EditForm.rbNonAbbinateParz.Checked = azCA.SottoTipoNonAbb = 2

                        EditForm.chkCancTutteSel.Checked = azCA.TutteLeSelezioni
                        EditForm.CmbPuntaBancaCanc.SelectedIndex = azCA.lato
                        ' The quote filter mode is one of Qualsiasi (any quote), SingolaQuota or
                        ' RangeQuote. Each radio is checked only for its own mode.
                        EditForm.RangeQuoteCancella.rbQuoteQualsiasi.Checked = (azCA.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi)
                        EditForm.RangeQuoteCancella.rbQuoteSingola.Checked = (azCA.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota)
                        EditForm.RangeQuoteCancella.rbQuoteRange.Checked = (azCA.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote)
                        If azCA.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or azCA.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            ' The quote kind is stored as the combo index, so the enum order and
                            ' the combo item order must agree.
                            EditForm.RangeQuoteCancella.cmbTipoQuota_DA.SelectedIndex = azCA.tipoquota_1
                            ' Fixed quotes are selected by text. For example, 1.5 formats with
                            ' "#.##" as "1.5" in BTNUMBERFORMAT and is matched against the domain
                            ' spinner's items. A whole 2 becomes "2".
                            If azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                                EditForm.RangeQuoteCancella.DUD_Quota1.SelectedItem = azCA.quota_1.ToString("#.##", BTNUMBERFORMAT)
                            ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.UQS Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Or
                            azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                ' After the shared list of dynamic quote kinds, only some kinds
                                ' have their own extra fields: predefined id, formula text, the
                                ' exclude-my-bets flag, previous-bet reference options, or
                                ' stored-value name and scope. All dynamic kinds then share the
                                ' delta settings below.
                                If azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    ' getIndexB1VPFromID turns the saved predefined-value id,
                                    ' filtered to Quota values, into an index in cmbQuotaVP1.
                                    EditForm.RangeQuoteCancella.cmbQuotaVP1.SelectedIndex = GESTSTRTG_strategia.getIndexB1VPFromID(azCA.idQuotaPredef_1, modStrategie.STRTG_tipoValorePredef.Quota)
                                ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                    azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Then
                                    EditForm.RangeQuoteCancella.txtFormulaQ1.Text = azCA.formulaquota_1
                                ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                    azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    EditForm.RangeQuoteCancella.chkEscludiMieSc1.Checked = azCA.escludimiescommesse_1
                                ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    EditForm.RangeQuoteCancella.cmbScommPrecPB1.SelectedIndex = azCA.tiporifprecPB_1
                                    EditForm.RangeQuoteCancella.cmbScommPrec1.SelectedIndex = azCA.tiporifprec_1
                                    EditForm.RangeQuoteCancella.chkScPr_Parz1.Checked = azCA.RifPrecParzAbb_1
                                    EditForm.RangeQuoteCancella.chkScPr_Tot1.Checked = azCA.RifPrecTotAbb_1
                                    EditForm.RangeQuoteCancella.chkScPr_NonAbb1.Checked = azCA.RifPrecNonAbb_1
                                ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    EditForm.RangeQuoteCancella.txtNomeSV1.Text = azCA.svNome_1
                                    EditForm.RangeQuoteCancella.CmbSVDove1.SelectedIndex = azCA.svDove_1
                                End If
                                ' The delta magnitude and sign are split between two controls. The
                                ' spinner gets the absolute value and CmbPiuMeno1 gets the sign,
                                ' with index 1 for minus and 0 for plus.
                                EditForm.RangeQuoteCancella.CmbDeltaTipo1.SelectedIndex = azCA.deltaTipo_1
                                If azCA.deltaTipo_1 = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                    EditForm.RangeQuoteCancella.NUP_Ticks_1.Value = Math.Abs(azCA.deltaticks_1)
                                    EditForm.RangeQuoteCancella.NUP_Ticks_1.Visible = True
                                    EditForm.RangeQuoteCancella.NUP_Dec_1.Visible = False
                                    If azCA.deltaticks_1 < 0 Then
                                        EditForm.RangeQuoteCancella.CmbPiuMeno1.SelectedIndex = 1
                                    Else
                                        EditForm.RangeQuoteCancella.CmbPiuMeno1.SelectedIndex = 0
                                    End If
                                Else
                                    EditForm.RangeQuoteCancella.NUP_Dec_1.Value = Math.Abs(azCA.deltaDec_1)
                                    EditForm.RangeQuoteCancella.NUP_Dec_1.Visible = True
                                    EditForm.RangeQuoteCancella.NUP_Ticks_1.Visible = False
                                    If azCA.deltaDec_1 < 0 Then
                                        EditForm.RangeQuoteCancella.CmbPiuMeno1.SelectedIndex = 1
                                    Else
                                        EditForm.RangeQuoteCancella.CmbPiuMeno1.SelectedIndex = 0
                                    End If
                                End If
                            End If
                        End If
                        ' The upper bound loads only in range mode. It mirrors the first-quote
                        ' logic using the "_2" fields and the "A" controls.
                        If azCA.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            EditForm.RangeQuoteCancella.cmbTipoQuota_A.SelectedIndex = azCA.tipoquota_2
                            If azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                                EditForm.RangeQuoteCancella.DUD_Quota2.SelectedItem = azCA.quota_2.ToString("#.##", BTNUMBERFORMAT)
                            ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.UQS Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Or
                                azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                ' The upper bound's predefined quote also maps its id to a combo
                                ' index through the Quota-filtered list.
                                If azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    EditForm.RangeQuoteCancella.cmbQuotaVP2.SelectedIndex = GESTSTRTG_strategia.getIndexB1VPFromID(azCA.idQuotaPredef_2, modStrategie.STRTG_tipoValorePredef.Quota)
                                ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                    azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Then
                                    EditForm.RangeQuoteCancella.txtFormulaQ2.Text = azCA.formulaquota_2
                                ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                    azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    EditForm.RangeQuoteCancella.chkEscludiMieSc2.Checked = azCA.escludimiescommesse_2
                                ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    EditForm.RangeQuoteCancella.cmbScommPrecPB2.SelectedIndex = azCA.tiporifprecPB_2
                                    EditForm.RangeQuoteCancella.cmbScommPrec2.SelectedIndex = azCA.tiporifprec_2
                                    EditForm.RangeQuoteCancella.chkScPr_Parz2.Checked = azCA.RifPrecParzAbb_2
                                    EditForm.RangeQuoteCancella.chkScPr_Tot2.Checked = azCA.RifPrecTotAbb_2
                                    EditForm.RangeQuoteCancella.chkScPr_NonAbb2.Checked = azCA.RifPrecNonAbb_2
                                ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    EditForm.RangeQuoteCancella.txtNomeSV2.Text = azCA.svNome_2
                                    EditForm.RangeQuoteCancella.CmbSVDove2.SelectedIndex = azCA.svDove_2
                                End If
                                EditForm.RangeQuoteCancella.CmbDeltaTipo2.SelectedIndex = azCA.deltaTipo_2
                                ' Same sign split as the first bound: the absolute value goes in
                                ' NUP_Ticks_2 or NUP_Dec_2, and a negative value selects index 1
                                ' of CmbPiuMeno2.
                                If azCA.deltaTipo_2 = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                    EditForm.RangeQuoteCancella.NUP_Ticks_2.Value = Math.Abs(azCA.deltaticks_2)
                                    EditForm.RangeQuoteCancella.NUP_Ticks_2.Visible = True
                                    EditForm.RangeQuoteCancella.NUP_Dec_2.Visible = False
                                    If azCA.deltaticks_2 < 0 Then
                                        EditForm.RangeQuoteCancella.CmbPiuMeno2.SelectedIndex = 1
                                    Else
                                        EditForm.RangeQuoteCancella.CmbPiuMeno2.SelectedIndex = 0
                                    End If
                                Else
                                    EditForm.RangeQuoteCancella.NUP_Dec_2.Value = Math.Abs(azCA.deltaDec_2)
                                    EditForm.RangeQuoteCancella.NUP_Dec_2.Visible = True
                                    EditForm.RangeQuoteCancella.NUP_Ticks_2.Visible = False
                                    If azCA.deltaDec_2 < 0 Then
                                        EditForm.RangeQuoteCancella.CmbPiuMeno2.SelectedIndex = 1
                                    Else
                                        EditForm.RangeQuoteCancella.CmbPiuMeno2.SelectedIndex = 0
                                    End If
                                End If
                            End If
                        End If

                    Case modStrategie.STRTG_tipoAzione.MostraMessaggio
                        ' Message action. dove is the output target: 0 window, 1 automation log, 2
                        ' file, 3 output window, 4 notes. Any other value leaves every target
                        ' radio unchecked.
                        Dim azMM As modStrategie.clPA_Messaggio = az.ParametriAz
                        EditForm.txtMessaggio.Text = azMM.testo
                        EditForm.rbMsgFinestra.Checked = (azMM.dove = 0)
                        EditForm.rbMsgLogAutomazione.Checked = (azMM.dove = 1)
                        EditForm.rbMsgFile.Checked = (azMM.dove = 2)
                        EditForm.rbMsgFinOutput.Checked = (azMM.dove = 3)
                        EditForm.rbMsgNote.Checked = (azMM.dove = 4)
                        EditForm.txtMsgNomeFile.Text = azMM.File_NomeFile
                        EditForm.chkMsgConData.Checked = azMM.File_ConOrario
                        EditForm.chkSintesi.Checked = azMM.sintesiregola

                    Case modStrategie.STRTG_tipoAzione.ResettaEsecRegola
                        Dim azRR As modStrategie.clPA_ResettaEsecRegola = az.ParametriAz
                        EditForm.CmbRegola.SelectedValue = azRR.idregola.ToString

                    Case modStrategie.STRTG_tipoAzione.Cashout
                        Dim azCo As modStrategie.clPA_Cashout = az.ParametriAz

                        EditForm.CmbTipoQuotaCashout.SelectedIndex = azCo.tipocashout
                        EditForm.cmbPersistenzaCashOut.SelectedIndex = azCo.persistenza
                        EditForm.txtCashoutTag.Text = azCo.idPiazza
                        EditForm.chkCashoutTot.Checked = azCo.cashouttotale
                        ' A stored fraction of 0 is treated as 1, which is 100 percent. The
                        ' default is written into the action's own parameter object before
                        ' display.
                        If azCo.percentualeCO = 0 Then azCo.percentualeCO = 1
                        EditForm.NUD_percCO.Value = azCo.percentualeCO * 100
                        ' With a total cash-out the selection controls are not loaded; only the
                        ' selection-type radio is. For a partial cash-out the selection is loaded
                        ' instead.
                        If Not azCo.cashouttotale Then
                            EditForm.Selezione1.DatiSelezioneSET(azCo)
                        Else
                            EditForm.rbCO_Selez.Checked = azCo.TipoCO_Sel
                        End If
                        EditForm.chkcancscomm.Checked = azCo.cancellascommesse
                        If azCo.tipocashout = modStrategie.STRTG_tipoQuoteCashoutGlob.quotapersonalizzata Then
                            EditForm.Quota_Cashout.DatiSingolaQuotaSET(azCo)
                        End If

                    Case modStrategie.STRTG_tipoAzione.RiproduciSuono
                        Dim azS As modStrategie.clPA_Suono = az.ParametriAz
                        EditForm.lblPercorsoSuono.Text = azS.percorso

                    Case modStrategie.STRTG_tipoAzione.InviaEmail
                        Dim azEm As modStrategie.clPA_Email = az.ParametriAz
                        EditForm.txtEmailSmtp.Text = azEm.SMTP_Server
                        EditForm.NUPEmail_Port.Value = azEm.SMTP_Port
                        EditForm.txtEmailUsername.Text = azEm.username
                        EditForm.txtEmailPassword.Text = azEm.password
                        EditForm.txtEmailFromName.Text = azEm.fromName
                        EditForm.txtEmailFromAddress.Text = azEm.fromAddress
                        EditForm.chkEmailSSLTLS.Checked = azEm.useSSLTLS
                        EditForm.txtEmailToAddress.Text = azEm.toAddress
                        EditForm.txtEmailSubject.Text = azEm.subject
                        EditForm.txtEmailMessage.Text = azEm.message
                        EditForm.chkEmailSintesi.Checked = azEm.allegasintesiregola
                    Case modStrategie.STRTG_tipoAzione.VoidSelezione
                        ' The void-selection action reuses the cash-out parameter class and the
                        ' same percentage, cancel, persistence and tag controls.
                        Dim azVS As modStrategie.clPA_Cashout = az.ParametriAz
                        EditForm.Selezione1.DatiSelezioneSET(azVS)
                        ' The same zero-means-100-percent default as the cash-out case, written
                        ' back into the parameter object.
                        If azVS.percentualeCO = 0 Then azVS.percentualeCO = 1
                        EditForm.NUD_percCO.Value = azVS.percentualeCO * 100
                        EditForm.chkcancscomm.Checked = azVS.cancellascommesse
                        EditForm.cmbPersistenzaCashOut.SelectedIndex = azVS.persistenza
                        EditForm.txtCashoutTag.Text = azVS.idPiazza

                    Case modStrategie.STRTG_tipoAzione.PiazzaScCondizionata
                        ' A conditional bet has two independent quotes: the activation quote
                        ' ("_A", Quota_Attivazione) and the placement quote ("_P",
                        ' Quota_Piazzamento). Each is loaded with the same fixed-or-dynamic rules.
                        Dim AzPC As modStrategie.clPA_PiazzaScCondizionata = az.ParametriAz

                        EditForm.CmbPuntaBancaScCond.SelectedIndex = AzPC.lato
                        EditForm.txtTagScCond.Text = AzPC.idPiazza
                        EditForm.Selezione1.DatiSelezioneSET(AzPC)
                        EditForm.chkMantieniScCond.Checked = AzPC.mantienisesospeso
                        EditForm.chkInseguiScCond.Checked = AzPC.insegui
                        EditForm.Stake_Piazza_Sc_Cond.DatiStakeSelectorSET(AzPC)
                        ' The combo index is set before the branch fields so the quote selector
                        ' shows the right kind. The fixed case then picks the spinner item by
                        ' "#.##" text.
                        EditForm.Quota_Attivazione.cmbTipoQuota.SelectedIndex = AzPC.tipoquota_A
                        If AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                            EditForm.Quota_Attivazione.DUD_Quota.SelectedItem = AzPC.quotaattivazione.ToString("#.##", BTNUMBERFORMAT)
                        ElseIf AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.UQS Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Or
                                AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            If AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                EditForm.Quota_Attivazione.cmbQuotaVP.SelectedIndex = GESTSTRTG_strategia.getIndexB1VPFromID(AzPC.idQuotaPredef_A, modStrategie.STRTG_tipoValorePredef.Quota)
                            ElseIf AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                    AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Then
                                EditForm.Quota_Attivazione.txtFormulaQuota.Text = AzPC.formulaquota_A
                            ElseIf AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                    AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Then
                                EditForm.Quota_Attivazione.chkPiazzaEscludiMieSc.Checked = AzPC.escludimiescommesse_A
                            ElseIf AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                EditForm.Quota_Attivazione.cmbScommPrecPB.SelectedIndex = AzPC.tiporifprecPB_A
                                EditForm.Quota_Attivazione.cmbScommPrec.SelectedIndex = AzPC.tiporifprec_A
                                EditForm.Quota_Attivazione.chkScPr_Parz.Checked = AzPC.RifPrecParzAbb_A
                                EditForm.Quota_Attivazione.chkScPr_Tot.Checked = AzPC.RifPrecTotAbb_A
                                EditForm.Quota_Attivazione.chkScPr_NonAbb.Checked = AzPC.RifPrecNonAbb_A
                            ElseIf AzPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                EditForm.Quota_Attivazione.txtNomeSV.Text = AzPC.svNome_A
                                EditForm.Quota_Attivazione.CmbSVDove.SelectedIndex = AzPC.svDove_A
                            End If
                            ' Delta for the activation quote: the absolute value goes in the
                            ' visible spinner and the sign in CmbPiuMeno. For example, deltaDec_A
                            ' = -0.02 shows 0.02 with the minus entry.
                            EditForm.Quota_Attivazione.CmbDeltaTipo.SelectedIndex = AzPC.deltaTipo_A
                            If AzPC.deltaTipo_A = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                EditForm.Quota_Attivazione.NUP_Ticks.Value = Math.Abs(AzPC.deltaticks_A)
                                EditForm.Quota_Attivazione.NUP_Ticks.Visible = True
                                EditForm.Quota_Attivazione.NUP_Dec.Visible = False
                                If AzPC.deltaticks_A < 0 Then
                                    EditForm.Quota_Attivazione.CmbPiuMeno.SelectedIndex = 1
                                Else
                                    EditForm.Quota_Attivazione.CmbPiuMeno.SelectedIndex = 0
                                End If
                            Else
                                EditForm.Quota_Attivazione.NUP_Dec.Value = Math.Abs(AzPC.deltaDec_A)
                                EditForm.Quota_Attivazione.NUP_Dec.Visible = True
                                EditForm.Quota_Attivazione.NUP_Ticks.Visible = False
                                If AzPC.deltaDec_A < 0 Then
                                    EditForm.Quota_Attivazione.CmbPiuMeno.SelectedIndex = 1
                                Else
                                    EditForm.Quota_Attivazione.CmbPiuMeno.SelectedIndex = 0
                                End If
                            End If

                        End If

                        ' The placement quote repeats the activation-quote logic on the
                        ' Quota_Piazzamento controls and the "_P" fields.
                        EditForm.Quota_Piazzamento.cmbTipoQuota.SelectedIndex = AzPC.tipoquota_P
                        If AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                            EditForm.Quota_Piazzamento.DUD_Quota.SelectedItem = AzPC.quotapiazzamento.ToString("#.##", BTNUMBERFORMAT)
                        ElseIf AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.UQS Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Or
                                        AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            ' A predefined placement quote is positioned through the same
                            ' Quota-filtered id-to-index lookup.
                            If AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                EditForm.Quota_Piazzamento.cmbQuotaVP.SelectedIndex = GESTSTRTG_strategia.getIndexB1VPFromID(AzPC.idQuotaPredef_P, modStrategie.STRTG_tipoValorePredef.Quota)
                            ElseIf AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                    AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Then
                                EditForm.Quota_Piazzamento.txtFormulaQuota.Text = AzPC.formulaquota_P
                            ElseIf AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                    AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Then
                                EditForm.Quota_Piazzamento.chkPiazzaEscludiMieSc.Checked = AzPC.escludimiescommesse_P
                            ElseIf AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                EditForm.Quota_Piazzamento.cmbScommPrecPB.SelectedIndex = AzPC.tiporifprecPB_P
                                EditForm.Quota_Piazzamento.cmbScommPrec.SelectedIndex = AzPC.tiporifprec_P
                                EditForm.Quota_Piazzamento.chkScPr_Parz.Checked = AzPC.RifPrecParzAbb_P
                                EditForm.Quota_Piazzamento.chkScPr_Tot.Checked = AzPC.RifPrecTotAbb_P
                                EditForm.Quota_Piazzamento.chkScPr_NonAbb.Checked = AzPC.RifPrecNonAbb_P
                            ElseIf AzPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                EditForm.Quota_Piazzamento.txtNomeSV.Text = AzPC.svNome_P
                                EditForm.Quota_Piazzamento.CmbSVDove.SelectedIndex = AzPC.svDove_P
                            End If

                            EditForm.Quota_Piazzamento.CmbDeltaTipo.SelectedIndex = AzPC.deltaTipo_P
                            If AzPC.deltaTipo_P = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                EditForm.Quota_Piazzamento.NUP_Ticks.Value = Math.Abs(AzPC.deltaticks_P)
                                EditForm.Quota_Piazzamento.NUP_Ticks.Visible = True
                                EditForm.Quota_Piazzamento.NUP_Dec.Visible = False
                                If AzPC.deltaticks_P < 0 Then
                                    EditForm.Quota_Piazzamento.CmbPiuMeno.SelectedIndex = 1
                                Else
                                    EditForm.Quota_Piazzamento.CmbPiuMeno.SelectedIndex = 0
                                End If
                            Else
                                EditForm.Quota_Piazzamento.NUP_Dec.Value = Math.Abs(AzPC.deltaDec_P)
                                EditForm.Quota_Piazzamento.NUP_Dec.Visible = True
                                EditForm.Quota_Piazzamento.NUP_Ticks.Visible = False
                                If AzPC.deltaDec_P < 0 Then
                                    EditForm.Quota_Piazzamento.CmbPiuMeno.SelectedIndex = 1
                                Else
                                    EditForm.Quota_Piazzamento.CmbPiuMeno.SelectedIndex = 0
                                End If
                            End If
                        End If
                    Case modStrategie.STRTG_tipoAzione.ArrestaStrategia
                        Dim azA As modStrategie.clPA_ArrestaStrategia = az.ParametriAz
                        ' The stop-strategy scope is a code from 0 to 3, each with its own radio
                        ' button. Any other value checks none.
                        EditForm.rbStratArresta0.Checked = (azA.qualemercato = 0)
                        EditForm.rbStratArresta1.Checked = (azA.qualemercato = 1)
                        EditForm.rbStratArresta2.Checked = (azA.qualemercato = 2)
                        EditForm.rbStratArresta3.Checked = (azA.qualemercato = 3)

                    Case modStrategie.STRTG_tipoAzione.MessaggioTelegram
                        ' The Telegram action reuses the message parameter class but only its
                        ' text.
                        Dim azMsg As modStrategie.clPA_Messaggio = az.ParametriAz
                        EditForm.txtMSGTelegram.Text = azMsg.testo

                    Case modStrategie.STRTG_tipoAzione.Dutching
                        Dim azDUT As modStrategie.clPA_Dutching = az.ParametriAz
                        EditForm.txtDutchingTag.Text = azDUT.idPiazza

                        ' Positions are numbered from 1 while checklist items are numbered from 0,
                        ' so item i stands for position i + 1.
                        Dim i As Integer
                        For i = 0 To EditForm.chkListPosizioniDutching.Items.Count - 1
                            EditForm.chkListPosizioniDutching.SetItemChecked(i, azDUT.listaposizioni.Contains(1 + i))
                        Next
                        EditForm.chkCancScommDutching.Checked = azDUT.cancellascommesse
                        EditForm.CmbTipoDutching.SelectedIndex = azDUT.tipoDutching
                        EditForm.CmbPuntaBancaDutching.SelectedIndex = azDUT.lato
                        EditForm.cmbDutchingTipoQuote.SelectedIndex = azDUT.modoquote

                        ' rbListaSelDaCond is checked from selDaListaId; the list name text is
                        ' loaded either way.
                        EditForm.rbListaSelDaCond.Checked = azDUT.selDaListaId
                        EditForm.txtDutchingNomeListaId.Text = azDUT.nomeListaIdSel

                        ' Dutching delta, with the same magnitude-and-sign split over NUP_Ticks or
                        ' NUP_Dec and CmbPiuMeno.
                        EditForm.CmbDeltaTipo.SelectedIndex = azDUT.deltaTipo
                        If azDUT.deltaTipo = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                            EditForm.NUP_Ticks.Value = Math.Abs(azDUT.deltaticks)
                            EditForm.NUP_Ticks.Visible = True
                            EditForm.NUP_Dec.Visible = False
                            If azDUT.deltaticks < 0 Then
                                EditForm.CmbPiuMeno.SelectedIndex = 1
                            Else
                                EditForm.CmbPiuMeno.SelectedIndex = 0
                            End If
                        Else
                            EditForm.NUP_Dec.Value = Math.Abs(azDUT.deltaDec)
                            EditForm.NUP_Dec.Visible = True
                            EditForm.NUP_Ticks.Visible = False
                            If azDUT.deltaDec < 0 Then
                                EditForm.CmbPiuMeno.SelectedIndex = 1
                            Else
                                EditForm.CmbPiuMeno.SelectedIndex = 0
                            End If
                        End If
                        EditForm.chkInvertiDutching.Checked = azDUT.invertipos
                        EditForm.cmbPersistenzaDutching.SelectedIndex = azDUT.persistenza
                        If azDUT.criterioOrdSelezioni < 6 Then
                            EditForm.cmbCriterioSelezioniDutching.SelectedIndex = azDUT.criterioOrdSelezioni
                        Else
                            EditForm.cmbCriterioSelezioniDutching.SelectedIndex = azDUT.criterioOrdSelezioni - 1
                        End If
                        EditForm.UDStakeDutching.Value = azDUT.valorestake
                        EditForm.CmbTipoImportoDutching.SelectedIndex = azDUT.tipostake
                        ' Only the active stake type loads its extra field: the predefined id goes
                        ' into CmbImportoDutVP, the formula into its text box, and the
                        ' stored-value name and scope into theirs.
                        If azDUT.tipostake = modStrategie.STRTG_tipoStake.valorepredefinito Then
                            EditForm.CmbImportoDutVP.SelectedIndex = GESTSTRTG_strategia.getIndexB1VPFromID(azDUT.idStakePredef, modStrategie.STRTG_tipoValorePredef.Stake)
                        ElseIf azDUT.tipostake = modStrategie.STRTG_tipoStake.formula Or
                            azDUT.tipostake = modStrategie.STRTG_tipoStake.formulaQM Then
                            EditForm.txtFormulaImportoDut.Text = azDUT.formulaStake
                        ElseIf azDUT.tipostake = modStrategie.STRTG_tipoStake.valoreMem Then
                            EditForm.txtNomeSVImportoDut.Text = azDUT.svStakeNome
                            EditForm.CmbSVDoveImportoDut.SelectedIndex = azDUT.svStakeDove
                        End If
                        EditForm.UDStakeDutching.Value = azDUT.valorestake
                        EditForm.chkDutchingFOKIst.Checked = azDUT.fok_istantaneo

                    Case modStrategie.STRTG_tipoAzione.AggiungiMercatoAPreferiti
                        Dim azFV As modStrategie.clPA_AggPreferiti
                        ' This type tolerates a missing parameter object. A new default instance
                        ' supplies the note, so an action saved without parameters still opens.
                        If az.ParametriAz IsNot Nothing Then
                            azFV = az.ParametriAz
                        Else
                            azFV = New modStrategie.clPA_AggPreferiti
                        End If
                        EditForm.txtNotaPref.Text = azFV.nota

                    Case modStrategie.STRTG_tipoAzione.AttivaDisattivaRegola
                        ' Enabling or disabling a rule reuses the reset-rule parameter class.
                        ' stato True checks "active" and False checks "inactive".
                        Dim azSR As modStrategie.clPA_ResettaEsecRegola = az.ParametriAz
                        EditForm.CmbRegola.SelectedValue = azSR.idregola.ToString
                        EditForm.rbRegolaAttiva.Checked = azSR.stato
                        EditForm.rbRegolaDisattiva.Checked = Not azSR.stato
                    Case modStrategie.STRTG_tipoAzione.MemorizzaValore
                        ' Stored-value action: the value belongs to the market or to a selection,
                        ' and it is fixed, a formula, or another kind chosen in the type combos.
                        Dim azSV As modStrategie.clPA_StoredValues = az.ParametriAz
                        EditForm.Selezione1.DatiSelezioneSET(azSV)
                        ' The two scope radios are always opposite. rbSV_Selezione is checked
                        ' whenever ValoreDelMercato is False.
                        EditForm.rbSV_Mercato.Checked = azSV.ValoreDelMercato
                        EditForm.rbSV_Selezione.Checked = Not azSV.ValoreDelMercato
                        EditForm.chkSVTutteSel.Checked = azSV.CreaSuTutteLeSel
                        EditForm.chkVMSomma.Checked = azSV.add_not_overwrite

                        If azSV.ValoreDelMercato Then
                            EditForm.cmbTipoSVMercato.SelectedValue = azSV.tipoValoreMercato
                            ' Only the fixed type loads the value-kind radios and the matching
                            ' value control. The formula type loads only the formula text.
                            If azSV.tipoValoreMercato = modStrategie.STRTG_tipoSV_Mercato.Fisso Then
                                ' Each value-kind radio is checked only when tipovalore equals its
                                ' kind, so exactly one is checked when tipovalore is one of these
                                ' five.
                                EditForm.rbSVTipoDec.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_decimal
                                EditForm.rbSVTipoInt.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_integer
                                EditForm.rbSVTipoSTR.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_string
                                EditForm.rbSVTipoOdd.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_odd
                                EditForm.rbSVTipoDateTime.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_datetime
                                If azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_decimal Then
                                    EditForm.NUD_SV_Dec.Value = azSV.valorefissoDec
                                ElseIf azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_integer Then
                                    EditForm.NUD_SV_Int.Value = azSV.valorefissoInt
                                ElseIf azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_string Then
                                    EditForm.txtSVValore.Text = azSV.valorefissoStr
                                ElseIf azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_odd Then
                                    ' A fixed odd is matched in the odd spinner by its "#.##"
                                    ' text, as with the bet quotes.
                                    EditForm.DUD_SVOdd.SelectedItem = azSV.valorefissoOdd.ToString("#.##", BTNUMBERFORMAT)
                                ElseIf azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_datetime Then
                                    EditForm.SVDateTimePicker.Value = azSV.valorefissoDateTime
                                End If
                            ElseIf azSV.tipoValoreMercato = modStrategie.STRTG_tipoSV_Mercato.Formula Then
                                EditForm.txtFormulaSV.Text = azSV.formula
                            End If
                        Else
                            ' The selection branch mirrors the market branch with
                            ' CmbTipoSVSelezione, and it offers four value kinds, with no
                            ' date-time.
                            EditForm.CmbTipoSVSelezione.SelectedValue = azSV.tipoValoreSelezione
                            If azSV.tipoValoreSelezione = modStrategie.STRTG_tipoSV_Selezione.Fisso Then
                                EditForm.rbSVTipoDec.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_decimal
                                EditForm.rbSVTipoInt.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_integer
                                EditForm.rbSVTipoSTR.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_string
                                EditForm.rbSVTipoOdd.Checked = azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_odd
                                If azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_decimal Then
                                    EditForm.NUD_SV_Dec.Value = azSV.valorefissoDec
                                ElseIf azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_integer Then
                                    EditForm.NUD_SV_Int.Value = azSV.valorefissoInt
                                ElseIf azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_string Then
                                    EditForm.txtSVValore.Text = azSV.valorefissoStr
                                ElseIf azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_odd Then
                                    EditForm.DUD_SVOdd.SelectedItem = azSV.valorefissoOdd.ToString("#.##", BTNUMBERFORMAT)
                                End If
                            End If
                        End If
                        ' The storage scope is three radios. Selection/market is checked when
                        ' neither the strategy flag nor the application flag is set.
                        EditForm.rbSVDove_SelMkt.Checked = (Not azSV.MemSuStrategia And Not azSV.MemSuApplicazione)
                        EditForm.rbSVDove_Strat.Checked = (azSV.MemSuStrategia)
                        EditForm.rbSVDove_Appl.Checked = (azSV.MemSuApplicazione)
                        EditForm.txtSVNome.Text = azSV.nomeValore
                        EditForm.txtNotaSV.Text = azSV.nota
                    Case modStrategie.STRTG_tipoAzione.ApriFinestraMercato
                        Dim azAF As modStrategie.clPA_ApriFinestraMkt = az.ParametriAz
                        ' The market-window page is a code from 0 to 5, one radio each. Any other
                        ' value checks none.
                        EditForm.rbApriGriglia.Checked = (azAF.pagina = 0)
                        EditForm.rbApriLadder.Checked = (azAF.pagina = 1)
                        EditForm.rbApriTS.Checked = (azAF.pagina = 2)
                        EditForm.rbApriSoloLadder.Checked = (azAF.pagina = 3)
                        EditForm.rbApriSoloGriglia.Checked = (azAF.pagina = 4)
                        EditForm.rbApriSoloTS.Checked = (azAF.pagina = 5)

                    Case modStrategie.STRTG_tipoAzione.EvidenziaSelezione
                        Dim azEV As modStrategie.clPA_EvidenziaSelezione = az.ParametriAz
                        EditForm.Selezione1.DatiSelezioneSET(azEV)
                        EditForm.btnEvidColore.BackColor = azEV.Colore
                        EditForm.btnEvidColore.ForeColor = IdealTextColor(azEV.Colore)
                        ' Only 1 to 30000 seconds is shown as stored; anything else shows 1. For
                        ' example, 0 shows 1 and 45 shows 45.
                        If azEV.DurataSec >= 1 And azEV.DurataSec <= 30000 Then
                            EditForm.NUD_EvidenziaSel.Value = azEV.DurataSec
                        Else
                            EditForm.NUD_EvidenziaSel.Value = 1
                        End If
                    Case modStrategie.STRTG_tipoAzione.SpostaScommesse
                        Dim azSP As modStrategie.clPA_SpostaScommessa = az.ParametriAz
                        ' Move-bet parameters keep the selection in the nested ParametriSel
                        ' object, not in the action's own fields, so the selection control gets
                        ' that inner object.
                        EditForm.Selezione1.DatiSelezioneSET(azSP.ParametriSel)
                        EditForm.Quota_Sposta_Da.DatiSingolaQuotaSET(azSP.QuotaDa)
                        EditForm.cmbPuntaBancaSposta.SelectedIndex = azSP.lato
                        EditForm.rbTutteLeSelSposta.Checked = azSP.ParametriSel.TutteLeSelezioni
                        EditForm.rbTutteTranneSposta.Checked = azSP.ParametriSel.TutteTranneSel
                        EditForm.rbSelIndicataSposta.Checked = (Not azSP.ParametriSel.TutteLeSelezioni And Not azSP.ParametriSel.TutteTranneSel)
                        EditForm.txtSpostaTag.Text = azSP.idPiazza
                        ' modoIndScommessa is 0 to find bets by quote and 1 to find them by tag.
                        EditForm.rbSpostaDaQuota.Checked = (azSP.modoIndScommessa = 0)
                        EditForm.rbSpostaDaTag.Checked = (azSP.modoIndScommessa = 1)
                        ' A move by ticks fills only the tick count. A move to a quote fills the
                        ' target-quote selector instead.
                        If azSP.spostaticks Then
                            EditForm.NUD_SpostaTicks.Value = azSP.deltaticks
                            EditForm.rbSpostaTicks.Checked = True

                        Else
                            EditForm.rbSpostaQuota.Checked = True
                            EditForm.Quota_Sposta_A.DatiSingolaQuotaSET(azSP.QuotaA)
                        End If
                    Case modStrategie.STRTG_tipoAzione.PiazzaSuSegnali
                        Dim azPS As modStrategie.clPA_PiazzaSuSegnali = az.ParametriAz
                        ' Signal betting keeps separate stake and quote sub-objects for the back
                        ' (punta) and lay (banca) sides. Each goes to its own selector.
                        EditForm.StakePuntaSegnali.DatiStakeSelectorSET(azPS.stakepunta)
                        EditForm.StakeBancaSegnali.DatiStakeSelectorSET(azPS.stakebanca)
                        EditForm.Quota_Segnale_Punta.DatiSingolaQuotaSET(azPS.quotapunta)
                        EditForm.Quota_Segnale_Banca.DatiSingolaQuotaSET(azPS.quotabanca)
                        EditForm.chkSegnaliPunta.Checked = azPS.piazza_punta
                        EditForm.chkSegnaliBanca.Checked = azPS.piazza_banca
                        EditForm.chkIgnoraLimitiQuotePunta.Checked = azPS.ignorarangequotepunta
                        EditForm.chkIgnoraLimitiQuoteBanca.Checked = azPS.ignorarangequotebanca
                        EditForm.chkQuotaSegnale.Checked = azPS.usaquotasegnale
                        EditForm.chkSegnaliModula.Checked = azPS.modulastakepoints
                        EditForm.txtPiazzaSuSegnaliTag.Text = azPS.idPiazza
                        EditForm.CmbPersistenzaSegnali.SelectedIndex = azPS.persistenza
                        EditForm.chkSegnaliSoloMaiPiazz.Checked = azPS.solosegnalimaipiazzati
                        ' A missing provider name is replaced by "" in the parameter object
                        ' itself, so the text box never receives Nothing.
                        If azPS.nomeprovider Is Nothing Then azPS.nomeprovider = ""
                        EditForm.txtProvider.Text = azPS.nomeprovider
                    Case modStrategie.STRTG_tipoAzione.SospendiRegola
                        Dim azMR As modStrategie.clPA_SospendiRegola = az.ParametriAz
                        EditForm.CmbRegola.SelectedValue = azMR.idregola.ToString
                        EditForm.NUD_Pausa.Value = azMR.pausa_ms / 1000
                    ' Other action types load nothing beyond the common fields, so their controls
                    ' keep the dialog's defaults.
                    Case Else
                End Select
            Else
                rg = GESTSTRTG_strategia.getRegolaById(nodo.Parent.Tag)
                EditForm.Text = My.Resources.RisorseBT.Nuova_Azione
                ' The default name numbers the new action after those already counted. If
                ' ContaAzioni(False, IFCondTRUE) returns 4, the name ends with " #5".
                EditForm.txtNomeAzione.Text = My.Resources.RisorseBT.Nuova_Azione & " #" & (GESTSTRTG_strategia.ContaAzioni(False, IFCondTRUE) + 1).ToString
                ' New actions start with auto-rename on and logging enabled.
                EditForm.chkAutoRename.Checked = True
                EditForm.chkNoLog.Checked = False
            End If

            ' Nothing is written back unless the dialog returns OK. On cancel the stored action
            ' stays as it was and only the dialog is disposed.
            If EditForm.ShowDialog() = DialogResult.OK Then
                If nuova Then
                    ' Only a new action gets a new object. An edited action is the instance held
                    ' by the strategy, so the assignments below change it immediately.
                    az = New modStrategie.clAzione
                End If
                ' The common fields are copied for every action type before the type-specific
                ' parameters.
                With az
                    .nome = EditForm.txtNomeAzione.Text
                    .priorita = EditForm.CmbPriorita.SelectedIndex
                    .autorename = EditForm.chkAutoRename.Checked
                    .nolog = EditForm.chkNoLog.Checked
                    .AltroMercato = EditForm.rbAltroMercato.Checked
                    .TuttiMercatiMonitor = EditForm.rbTuttiMercatiMonitor.Checked
                    ' The other-market type is written only when that radio is checked. Otherwise
                    ' AltroMercatoTipo keeps its previous value.
                    If EditForm.rbAltroMercato.Checked Then
                        .AltroMercatoTipo = modMain.GetEnumFromDescriptionAttribute(Of modStrategie.STRTG_tipoMercato)(EditForm.CmbMercatoAzione.SelectedValue)
                    End If
                End With

                ' The selected item's idSelezione is read late-bound. It is the enum member name,
                ' compared below with each STRTG_tipoAzione value's ToString.
                Dim sel = EditForm.CmbTipoAzione.SelectedItem.idSelezione
                ' Each case builds a new parameter object, fills it from the controls, replaces
                ' az.ParametriAz and sets az.tipo. Fields the case does not touch keep the new
                ' object's defaults, and nothing from the old parameters carries over.
                Select Case sel
                    Case modStrategie.STRTG_tipoAzione.EvidenziaSelezione.ToString
                        Dim azP As New modStrategie.clPA_EvidenziaSelezione
                        ' The selection control writes its fields into the new object. The colour
                        ' and duration follow.
                        EditForm.Selezione1.DatiSelezioneGET(azP)
                        azP.Colore = EditForm.btnEvidColore.BackColor
                        azP.DurataSec = CInt(EditForm.NUD_EvidenziaSel.Value)
                        az.ParametriAz = azP
                        az.tipo = modStrategie.STRTG_tipoAzione.EvidenziaSelezione

                    Case modStrategie.STRTG_tipoAzione.PiazzaSuSegnali.ToString
                        Dim azP As New modStrategie.clPA_PiazzaSuSegnali
                        ' The four stake and quote sub-objects are filled in place through the GET
                        ' methods. The new clPA_PiazzaSuSegnali is used as it comes from its
                        ' constructor.
                        EditForm.StakePuntaSegnali.DatiStakeSelectorGET(azP.stakepunta)
                        EditForm.StakeBancaSegnali.DatiStakeSelectorGET(azP.stakebanca)
                        EditForm.Quota_Segnale_Punta.DatiSingolaQuotaGET(azP.quotapunta)
                        EditForm.Quota_Segnale_Banca.DatiSingolaQuotaGET(azP.quotabanca)
                        azP.piazza_punta = EditForm.chkSegnaliPunta.Checked
                        azP.piazza_banca = EditForm.chkSegnaliBanca.Checked
                        azP.ignorarangequotepunta = EditForm.chkIgnoraLimitiQuotePunta.Checked
                        azP.ignorarangequotebanca = EditForm.chkIgnoraLimitiQuoteBanca.Checked
                        azP.usaquotasegnale = EditForm.chkQuotaSegnale.Checked
                        azP.modulastakepoints = EditForm.chkSegnaliModula.Checked
                        azP.idPiazza = EditForm.txtPiazzaSuSegnaliTag.Text
                        azP.persistenza = EditForm.CmbPersistenzaSegnali.SelectedIndex
                        azP.solosegnalimaipiazzati = EditForm.chkSegnaliSoloMaiPiazz.Checked
                        ' The provider name is trimmed before storing. The other text fields in
                        ' this case are stored as typed.
                        azP.nomeprovider = EditForm.txtProvider.Text.Trim
                        az.ParametriAz = azP
                        az.tipo = modStrategie.STRTG_tipoAzione.PiazzaSuSegnali

                    Case modStrategie.STRTG_tipoAzione.SpostaScommesse.ToString
                        Dim azSP As New modStrategie.clPA_SpostaScommessa
                        EditForm.Selezione1.DatiSelezioneGET(azSP.ParametriSel)
                        EditForm.Quota_Sposta_Da.DatiSingolaQuotaGET(azSP.QuotaDa)
                        azSP.lato = EditForm.cmbPuntaBancaSposta.SelectedIndex
                        azSP.ParametriSel.TutteLeSelezioni = EditForm.rbTutteLeSelSposta.Checked
                        azSP.ParametriSel.TutteTranneSel = EditForm.rbTutteTranneSposta.Checked
                        azSP.idPiazza = EditForm.txtSpostaTag.Text
                        ' Any choice other than the quote radio saves mode 1, the tag mode.
                        If EditForm.rbSpostaDaQuota.Checked Then
                            azSP.modoIndScommessa = 0
                        Else
                            azSP.modoIndScommessa = 1
                        End If
                        ' A tick move stores the tick count. A quote move stores 0 ticks and reads
                        ' the target quote, so only one of the two is meaningful.
                        If EditForm.rbSpostaTicks.Checked Then
                            azSP.deltaticks = CInt(EditForm.NUD_SpostaTicks.Value)
                            azSP.spostaticks = True
                        Else
                            azSP.deltaticks = 0
                            azSP.spostaticks = False
                            EditForm.Quota_Sposta_A.DatiSingolaQuotaGET(azSP.QuotaA)
                        End If

                        az.ParametriAz = azSP
                        az.tipo = modStrategie.STRTG_tipoAzione.SpostaScommesse

                    Case modStrategie.STRTG_tipoAzione.PiazzaScommessa.ToString
                        ' Place-bet parameters. The tag, side and selection flags are set before
                        ' the selection, quote and stake controls fill the rest of the same
                        ' object.
                        Dim azPS As New modStrategie.clPA_PiazzaScommessa
                        azPS.idPiazza = EditForm.txtPiazzaTag.Text
                        azPS.lato = EditForm.cmbPuntaBanca.SelectedIndex
                        azPS.TutteLeSelezioni = EditForm.rbTutteLeSelezioni.Checked
                        azPS.TutteTranneSel = EditForm.rbTutteTranneSel.Checked
                        EditForm.Selezione1.DatiSelezioneGET(azPS)
                        EditForm.Quota_Scommessa.DatiSingolaQuotaGET(azPS)
                        EditForm.Stake_Piazza.DatiStakeSelectorGET(azPS)
                        azPS.persistenza = EditForm.CmbPersistenza.SelectedIndex
                        azPS.fillorkill = EditForm.chkpiazzafok.Checked
                        ' The fill-or-kill seconds are always saved from the spinner, even when
                        ' fill-or-kill is off.
                        azPS.fokseconds = CInt(EditForm.NUP_Piazza_FokTime.Value)
                        azPS.fok_istantaneo = EditForm.chkFOKIstPiazza.Checked
                        azPS.trading = EditForm.chkTrading.Checked
                        azPS.tradingSmart = EditForm.chkSmart.Checked
                        ' Trading off clears the repeat settings. The trading delta fields then
                        ' keep the new object's defaults.
                        If EditForm.chkTrading.Checked Then
                            azPS.ripetisuccesso = EditForm.chkRipetiSuccesso.Checked
                            ' The decimal spinner value is converted implicitly to the repeat
                            ' count's type.
                            azPS.NRO_Rip = EditForm.NUD_NR_RIP.Value
                            If azPS.NRO_Rip = 0 Then azPS.ripetisuccesso = False
                            azPS.tradingdeltaTipo = EditForm.CmbDeltaTipoTrading.SelectedIndex
                            If azPS.tradingdeltaTipo = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                azPS.tradingNTicks = CInt(EditForm.NUP_TicksTrading.Value)

                                azPS.tradingdeltadec = 0
                            Else
                                azPS.tradingNTicks = 0
                                azPS.tradingdeltadec = EditForm.NUD_DecTrading.Value

                            End If
                        Else
                            azPS.ripetisuccesso = False
                            azPS.NRO_Rip = 0
                        End If
                        ' Stop-loss deltas are written only when stop loss is checked, each
                        ' zeroing its unused unit. With stop loss off they keep the new object's
                        ' defaults.
                        If EditForm.chkStopLoss.Checked Then
                            azPS.Attiva_A_deltaTipo = EditForm.CmbDeltaTipoAttivaA.SelectedIndex
                            If azPS.Attiva_A_deltaTipo = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                azPS.SL_Attiva_A = CInt(EditForm.NUP_SL_ATTIVA.Value)
                                azPS.Attiva_A_deltadec = 0
                            Else
                                azPS.SL_Attiva_A = 0
                                azPS.Attiva_A_deltadec = EditForm.NUD_Dec_Attiva_A.Value
                            End If

                            azPS.Piazza_A_deltaTipo = EditForm.CmbDeltaTipoPiazzaA.SelectedIndex
                            If azPS.Piazza_A_deltaTipo = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                azPS.SL_Piazza_A = CInt(EditForm.NUP_SL_PIAZZA.Value)
                                azPS.Piazza_A_deltadec = 0
                            Else
                                azPS.SL_Piazza_A = 0
                                azPS.Piazza_A_deltadec = EditForm.NUD_Dec_Piazza_A.Value
                            End If
                        End If
                        ' The stop-loss, follow and smart flags are saved regardless of the branch
                        ' above.
                        azPS.SL_attivo = EditForm.chkStopLoss.Checked
                        azPS.SL_Insegui = EditForm.chkInseguiSL.Checked
                        azPS.SL_Smart = EditForm.chkSmartSL.Checked
                        az.ParametriAz = azPS
                        az.tipo = modStrategie.STRTG_tipoAzione.PiazzaScommessa

                    Case modStrategie.STRTG_tipoAzione.PiazzaScCondizionata.ToString
                        ' Conditional bet: the activation quote and the placement quote are read
                        ' with the same fixed-or-dynamic rules used when loading.
                        Dim azPC As New modStrategie.clPA_PiazzaScCondizionata
                        azPC.lato = EditForm.CmbPuntaBancaScCond.SelectedIndex
                        EditForm.Selezione1.DatiSelezioneGET(azPC)
                        azPC.idPiazza = EditForm.txtTagScCond.Text
                        azPC.mantienisesospeso = EditForm.chkMantieniScCond.Checked
                        azPC.insegui = EditForm.chkInseguiScCond.Checked
                        EditForm.Stake_Piazza_Sc_Cond.DatiStakeSelectorGET(azPC)
                        azPC.tipoquota_A = EditForm.Quota_Attivazione.cmbTipoQuota.SelectedIndex
                        If azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                            ' The fixed activation quote is parsed from the spinner's selected
                            ' text by ValoreDecDaTXT. Its tick delta and exclude flag are reset.
                            azPC.quotaattivazione = ValoreDecDaTXT(CStr(EditForm.Quota_Attivazione.DUD_Quota.SelectedItem))
                            azPC.deltaticks_A = 0
                            azPC.escludimiescommesse_A = False
                        ElseIf azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.UQS Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Or
                              azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            If azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                azPC.idQuotaPredef_A = GESTSTRTG_strategia.getVPIDFromIndexB1(EditForm.Quota_Attivazione.cmbQuotaVP.SelectedIndex, modStrategie.STRTG_tipoValorePredef.Quota)
                            ElseIf azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Then
                                azPC.formulaquota_A = EditForm.Quota_Attivazione.txtFormulaQuota.Text.Trim
                            ElseIf azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Then
                                azPC.escludimiescommesse_A = EditForm.Quota_Attivazione.chkPiazzaEscludiMieSc.Checked
                            ElseIf azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                azPC.tiporifprecPB_A = EditForm.Quota_Attivazione.cmbScommPrecPB.SelectedIndex
                                azPC.tiporifprec_A = EditForm.Quota_Attivazione.cmbScommPrec.SelectedIndex
                                azPC.RifPrecParzAbb_A = EditForm.Quota_Attivazione.chkScPr_Parz.Checked
                                azPC.RifPrecTotAbb_A = EditForm.Quota_Attivazione.chkScPr_Tot.Checked
                                azPC.RifPrecNonAbb_A = EditForm.Quota_Attivazione.chkScPr_NonAbb.Checked
                            ElseIf azPC.tipoquota_A = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                azPC.svNome_A = EditForm.Quota_Attivazione.txtNomeSV.Text.Trim
                                azPC.svDove_A = EditForm.Quota_Attivazione.CmbSVDove.SelectedIndex
                            End If
                            azPC.deltaTipo_A = EditForm.Quota_Attivazione.CmbDeltaTipo.SelectedIndex
                            ' Delta index 0 takes the ticks path; any other index takes the
                            ' decimal path. The opposite unit is set to 0.
                            If azPC.deltaTipo_A = 0 Then
                                azPC.deltaticks_A = EditForm.Quota_Attivazione.NUP_Ticks.Value
                                azPC.deltaDec_A = 0
                                ' A minus sign selected in CmbPiuMeno negates the magnitude. For
                                ' example, 3 ticks with index 1 saves -3.
                                If EditForm.Quota_Attivazione.CmbPiuMeno.SelectedIndex = 1 Then azPC.deltaticks_A *= -1
                            Else
                                azPC.deltaticks_A = 0
                                azPC.deltaDec_A = EditForm.Quota_Attivazione.NUP_Dec.Value
                                If EditForm.Quota_Attivazione.CmbPiuMeno.SelectedIndex = 1 Then azPC.deltaDec_A = -azPC.deltaDec_A
                            End If
                            ' A dynamic quote stores 0 as its fixed activation quote, so only the
                            ' dynamic fields describe it.
                            azPC.quotaattivazione = 0
                        End If

                        ' The placement quote follows the activation-quote steps on the "_P"
                        ' fields.
                        azPC.tipoquota_P = EditForm.Quota_Piazzamento.cmbTipoQuota.SelectedIndex
                        If azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                            azPC.quotapiazzamento = ValoreDecDaTXT(CStr(EditForm.Quota_Piazzamento.DUD_Quota.SelectedItem))
                            azPC.deltaticks_P = 0
                            azPC.escludimiescommesse_P = False
                        ElseIf azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.UQS Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Or
                               azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                            If azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                azPC.idQuotaPredef_P = GESTSTRTG_strategia.getVPIDFromIndexB1(EditForm.Quota_Piazzamento.cmbQuotaVP.SelectedIndex, modStrategie.STRTG_tipoValorePredef.Quota)
                            ElseIf azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Then
                                azPC.formulaquota_P = EditForm.Quota_Piazzamento.txtFormulaQuota.Text.Trim
                            ElseIf azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                    azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Then
                                azPC.escludimiescommesse_P = EditForm.Quota_Piazzamento.chkPiazzaEscludiMieSc.Checked
                            ElseIf azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                azPC.tiporifprecPB_P = EditForm.Quota_Piazzamento.cmbScommPrecPB.SelectedIndex
                                azPC.tiporifprec_P = EditForm.Quota_Piazzamento.cmbScommPrec.SelectedIndex
                                azPC.RifPrecParzAbb_P = EditForm.Quota_Piazzamento.chkScPr_Parz.Checked
                                azPC.RifPrecTotAbb_P = EditForm.Quota_Piazzamento.chkScPr_Tot.Checked
                                azPC.RifPrecNonAbb_P = EditForm.Quota_Piazzamento.chkScPr_NonAbb.Checked
                            ElseIf azPC.tipoquota_P = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                azPC.svNome_P = EditForm.Quota_Piazzamento.txtNomeSV.Text.Trim
                                azPC.svDove_P = EditForm.Quota_Piazzamento.CmbSVDove.SelectedIndex
                            End If
                            azPC.deltaTipo_P = EditForm.Quota_Piazzamento.CmbDeltaTipo.SelectedIndex
                            ' The placement delta chooses its unit by comparing with the ticks
                            ' enum value, then applies the same sign rule.
                            If azPC.deltaTipo_P = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                azPC.deltaticks_P = EditForm.Quota_Piazzamento.NUP_Ticks.Value
                                azPC.deltaDec_P = 0
                                If EditForm.Quota_Piazzamento.CmbPiuMeno.SelectedIndex = 1 Then azPC.deltaticks_P *= -1
                            Else
                                azPC.deltaticks_P = 0
                                azPC.deltaDec_P = EditForm.Quota_Piazzamento.NUP_Dec.Value
                                If EditForm.Quota_Piazzamento.CmbPiuMeno.SelectedIndex = 1 Then azPC.deltaDec_P = -azPC.deltaDec_P
                            End If
                            ' As with the activation quote, a dynamic placement quote saves 0 as
                            ' its fixed value.
                            azPC.quotapiazzamento = 0
                        End If
                        az.ParametriAz = azPC
                        az.tipo = modStrategie.STRTG_tipoAzione.PiazzaScCondizionata

                    Case modStrategie.STRTG_tipoAzione.Dutching.ToString
                        Dim azDUT As New modStrategie.clPA_Dutching
                        azDUT.idPiazza = EditForm.txtDutchingTag.Text
                        Dim i As Integer
                        ' The position list is rebuilt from the checklist each time, so unchecked
                        ' positions disappear and the order follows the item order.
                        azDUT.listaposizioni = New List(Of Integer)
                        For i = 0 To EditForm.chkListPosizioniDutching.Items.Count - 1
                            If EditForm.chkListPosizioniDutching.GetItemChecked(i) Then
                                azDUT.listaposizioni.Add(1 + i)
                            End If
                        Next
                        azDUT.cancellascommesse = EditForm.chkCancScommDutching.Checked
                        azDUT.tipoDutching = EditForm.CmbTipoDutching.SelectedIndex
                        azDUT.lato = EditForm.CmbPuntaBancaDutching.SelectedIndex

                        azDUT.selDaListaId = EditForm.rbListaSelDaCond.Checked
                        azDUT.nomeListaIdSel = EditForm.txtDutchingNomeListaId.Text
                        azDUT.modoquote = EditForm.cmbDutchingTipoQuote.SelectedIndex

                        azDUT.deltaTipo = EditForm.CmbDeltaTipo.SelectedIndex
                        If azDUT.deltaTipo = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                            azDUT.deltaticks = CInt(EditForm.NUP_Ticks.Value)
                            azDUT.deltaDec = 0
                            If EditForm.CmbPiuMeno.SelectedIndex = 1 Then azDUT.deltaticks *= -1
                        Else
                            azDUT.deltaticks = 0
                            azDUT.deltaDec = EditForm.NUP_Dec.Value
                            If EditForm.CmbPiuMeno.SelectedIndex = 1 Then azDUT.deltaDec = -azDUT.deltaDec
                        End If

                        azDUT.invertipos = EditForm.chkInvertiDutching.Checked
                        azDUT.persistenza = EditForm.cmbPersistenzaDutching.SelectedIndex
                        If EditForm.cmbCriterioSelezioniDutching.SelectedIndex < 6 Then
                            azDUT.criterioOrdSelezioni = EditForm.cmbCriterioSelezioniDutching.SelectedIndex
                        Else
                            azDUT.criterioOrdSelezioni = modStrategie.STRTG_tipoSelezione.PLSeVince
                        End If

                        ' The stake type is saved as the combo index. Only the matching extra
                        ' field is filled.
                        azDUT.tipostake = EditForm.CmbTipoImportoDutching.SelectedIndex
                        If azDUT.tipostake = modStrategie.STRTG_tipoStake.valorepredefinito Then
                            ' The predefined stake index counts the placeholder at index 0 of
                            ' CmbImportoDutVP. getVPIDFromIndexB1 turns it back into an id.
                            azDUT.idStakePredef = GESTSTRTG_strategia.getVPIDFromIndexB1(EditForm.CmbImportoDutVP.SelectedIndex, modStrategie.STRTG_tipoValorePredef.Stake)
                        ElseIf azDUT.tipostake = modStrategie.STRTG_tipoStake.formula Or
                            azDUT.tipostake = modStrategie.STRTG_tipoStake.formulaQM Then
                            azDUT.formulaStake = EditForm.txtFormulaImportoDut.Text
                        ElseIf azDUT.tipostake = modStrategie.STRTG_tipoStake.valoreMem Then
                            azDUT.svStakeNome = EditForm.txtNomeSVImportoDut.Text.Trim
                            azDUT.svStakeDove = EditForm.CmbSVDoveImportoDut.SelectedIndex
                        End If
                        ' The plain stake amount is saved for every stake type.
                        azDUT.valorestake = EditForm.UDStakeDutching.Value
                        azDUT.fok_istantaneo = EditForm.chkDutchingFOKIst.Checked

                        az.ParametriAz = azDUT
                        az.tipo = modStrategie.STRTG_tipoAzione.Dutching

                    Case modStrategie.STRTG_tipoAzione.CancellaScommessa.ToString
                        Dim azCA As New modStrategie.clPA_CancellaScommessa
                        azCA.idPiazza = EditForm.txtTagCanc.Text
                        azCA.lato = EditForm.CmbPuntaBancaCanc.SelectedIndex
                        EditForm.Selezione1.DatiSelezioneGET(azCA)
                        ' The all-selections flag comes from its checkbox after the selection
                        ' control has filled the object, so the checkbox value wins.
                        azCA.TutteLeSelezioni = EditForm.chkCancTutteSel.Checked
                        azCA.tipoScCond = EditForm.chkCancScCond.Checked
                        azCA.tipoNonAbb = EditForm.chkCancNonAbb.Checked
                        azCA.tipoStopLoss = EditForm.chkCancSL.Checked
                        azCA.tipoPending = EditForm.chkCancChiusureTrade.Checked
                        ' The radio chain maps the unmatched-bet subtype to 0, 1 or 2. If none is
                        ' checked the new object's default stays.
                        If EditForm.rbNonAbbTutte.Checked Then
                            azCA.SottoTipoNonAbb = 0
                        ElseIf EditForm.rbNonAbbIntegre.Checked Then
                            azCA.SottoTipoNonAbb = 1
                        ElseIf EditForm.rbNonAbbinateParz.Checked Then
                            azCA.SottoTipoNonAbb = 2
                        End If
                        ' The quote filter mode comes from the range control's three radios. The
                        ' quote fields below are filled only for single or range mode.
                        If EditForm.RangeQuoteCancella.rbQuoteQualsiasi.Checked = True Then
                            azCA.tipoRangeQuote = STRTG_tipoRangeQuote.Qualsiasi
                        ElseIf EditForm.RangeQuoteCancella.rbQuoteSingola.Checked = True Then
                            azCA.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota
                        ElseIf EditForm.RangeQuoteCancella.rbQuoteRange.Checked = True Then
                            azCA.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote
                        End If
                        If azCA.tipoRangeQuote = STRTG_tipoRangeQuote.SingolaQuota Or azCA.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            azCA.tipoquota_1 = EditForm.RangeQuoteCancella.cmbTipoQuota_DA.SelectedIndex
                            If azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                                ' A fixed lower quote is parsed from the spinner's selected text,
                                ' and its delta and exclude flag are reset.
                                azCA.quota_1 = ValoreDecDaTXT(CStr(EditForm.RangeQuoteCancella.DUD_Quota1.SelectedItem))
                                azCA.deltaticks_1 = 0
                                azCA.escludimiescommesse_1 = False
                            ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.UQS Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Or
                                  azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    azCA.idQuotaPredef_1 = GESTSTRTG_strategia.getVPIDFromIndexB1(EditForm.RangeQuoteCancella.cmbQuotaVP1.SelectedIndex, modStrategie.STRTG_tipoValorePredef.Quota)
                                ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                    azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Then
                                    azCA.formulaquota_1 = EditForm.RangeQuoteCancella.txtFormulaQ1.Text.Trim
                                ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                    azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    azCA.escludimiescommesse_1 = EditForm.RangeQuoteCancella.chkEscludiMieSc1.Checked
                                ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    azCA.tiporifprecPB_1 = EditForm.RangeQuoteCancella.cmbScommPrecPB1.SelectedIndex
                                    azCA.tiporifprec_1 = EditForm.RangeQuoteCancella.cmbScommPrec1.SelectedIndex
                                    azCA.RifPrecParzAbb_1 = EditForm.RangeQuoteCancella.chkScPr_Parz1.Checked
                                    azCA.RifPrecTotAbb_1 = EditForm.RangeQuoteCancella.chkScPr_Tot1.Checked
                                    azCA.RifPrecNonAbb_1 = EditForm.RangeQuoteCancella.chkScPr_NonAbb1.Checked
                                ElseIf azCA.tipoquota_1 = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    azCA.svNome_1 = EditForm.RangeQuoteCancella.txtNomeSV1.Text.Trim
                                    azCA.svDove_1 = EditForm.RangeQuoteCancella.CmbSVDove1.SelectedIndex
                                End If
                                ' The lower-bound delta is saved signed in its own unit, and the
                                ' other unit is zeroed.
                                azCA.deltaTipo_1 = EditForm.RangeQuoteCancella.CmbDeltaTipo1.SelectedIndex
                                If azCA.deltaTipo_1 = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                    azCA.deltaticks_1 = EditForm.RangeQuoteCancella.NUP_Ticks_1.Value
                                    azCA.deltaDec_1 = 0
                                    If EditForm.RangeQuoteCancella.CmbPiuMeno1.SelectedIndex = 1 Then azCA.deltaticks_1 *= -1
                                Else
                                    azCA.deltaticks_1 = 0
                                    azCA.deltaDec_1 = EditForm.RangeQuoteCancella.NUP_Dec_1.Value
                                    If EditForm.RangeQuoteCancella.CmbPiuMeno1.SelectedIndex = 1 Then azCA.deltaDec_1 = -azCA.deltaDec_1
                                End If
                                ' A dynamic lower bound stores 0 as its fixed quote.
                                azCA.quota_1 = 0
                            End If
                        End If
                        ' The upper bound is read only in range mode, repeating the lower-bound
                        ' rules with the "_2" controls.
                        If azCA.tipoRangeQuote = STRTG_tipoRangeQuote.RangeQuote Then
                            azCA.tipoquota_2 = EditForm.RangeQuoteCancella.cmbTipoQuota_A.SelectedIndex
                            If azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaFissa Then
                                azCA.quota_2 = ValoreDecDaTXT(CStr(EditForm.RangeQuoteCancella.DUD_Quota2.SelectedItem))
                                azCA.deltaticks_2 = 0
                                azCA.escludimiescommesse_2 = False
                            ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.UQS Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMinScambiata Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Or
                                  azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                If azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.ValorePredefinito Then
                                    azCA.idQuotaPredef_2 = GESTSTRTG_strategia.getVPIDFromIndexB1(EditForm.RangeQuoteCancella.cmbQuotaVP2.SelectedIndex, modStrategie.STRTG_tipoValorePredef.Quota)
                                ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.Formula Or
                                    azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.FormulaQM Then
                                    azCA.formulaquota_2 = EditForm.RangeQuoteCancella.txtFormulaQ2.Text.Trim
                                ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.MiglioreBanca Or
                                    azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.MigliorePunta Then
                                    azCA.escludimiescommesse_2 = EditForm.RangeQuoteCancella.chkEscludiMieSc2.Checked
                                ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                                    azCA.tiporifprecPB_2 = EditForm.RangeQuoteCancella.cmbScommPrecPB2.SelectedIndex
                                    azCA.tiporifprec_2 = EditForm.RangeQuoteCancella.cmbScommPrec2.SelectedIndex
                                    azCA.RifPrecParzAbb_2 = EditForm.RangeQuoteCancella.chkScPr_Parz2.Checked
                                    azCA.RifPrecTotAbb_2 = EditForm.RangeQuoteCancella.chkScPr_Tot2.Checked
                                    azCA.RifPrecNonAbb_2 = EditForm.RangeQuoteCancella.chkScPr_NonAbb2.Checked
                                ElseIf azCA.tipoquota_2 = modStrategie.STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                                    azCA.svNome_2 = EditForm.RangeQuoteCancella.txtNomeSV2.Text.Trim
                                    azCA.svDove_2 = EditForm.RangeQuoteCancella.CmbSVDove2.SelectedIndex
                                End If

                                azCA.deltaTipo_2 = EditForm.RangeQuoteCancella.CmbDeltaTipo2.SelectedIndex
                                If azCA.deltaTipo_2 = modStrategie.STRTG_tipoDeltaQuota.ticks Then
                                    azCA.deltaticks_2 = EditForm.RangeQuoteCancella.NUP_Ticks_2.Value
                                    azCA.deltaDec_2 = 0
                                    If EditForm.RangeQuoteCancella.CmbPiuMeno2.SelectedIndex = 1 Then azCA.deltaticks_2 *= -1
                                Else
                                    azCA.deltaticks_2 = 0
                                    azCA.deltaDec_2 = EditForm.RangeQuoteCancella.NUP_Dec_2.Value
                                    If EditForm.RangeQuoteCancella.CmbPiuMeno2.SelectedIndex = 1 Then azCA.deltaDec_2 = -azCA.deltaDec_2
                                End If
                                ' A dynamic upper bound stores 0 as its fixed quote.
                                azCA.quota_2 = 0
                            End If
                        End If
                        az.ParametriAz = azCA
                        az.tipo = modStrategie.STRTG_tipoAzione.CancellaScommessa

                    Case modStrategie.STRTG_tipoAzione.MostraMessaggio.ToString
                        ' Message targets: the file name is kept only for the file target (2). The
                        ' timestamp flag is kept for targets 2, 3 and 4 and cleared for 0 and 1.
                        Dim azMM As New modStrategie.clPA_Messaggio
                        azMM.testo = EditForm.txtMessaggio.Text
                        If EditForm.rbMsgFinestra.Checked Then
                            azMM.dove = 0
                            azMM.File_NomeFile = ""
                            azMM.File_ConOrario = False
                        ElseIf EditForm.rbMsgLogAutomazione.Checked Then
                            azMM.dove = 1
                            azMM.File_NomeFile = ""
                            azMM.File_ConOrario = False
                        ElseIf EditForm.rbMsgFile.Checked Then
                            azMM.dove = 2
                            azMM.File_NomeFile = EditForm.txtMsgNomeFile.Text
                            azMM.File_ConOrario = EditForm.chkMsgConData.Checked
                        ElseIf EditForm.rbMsgFinOutput.Checked Then
                            azMM.dove = 3
                            azMM.File_NomeFile = ""
                            azMM.File_ConOrario = EditForm.chkMsgConData.Checked
                        ElseIf EditForm.rbMsgNote.Checked Then
                            azMM.dove = 4
                            azMM.File_NomeFile = ""
                            azMM.File_ConOrario = EditForm.chkMsgConData.Checked
                        End If
                        azMM.sintesiregola = EditForm.chkSintesi.Checked
                        az.ParametriAz = azMM
                        az.tipo = modStrategie.STRTG_tipoAzione.MostraMessaggio

                    Case modStrategie.STRTG_tipoAzione.ResettaEsecRegola.ToString
                        Dim azRR As New modStrategie.clPA_ResettaEsecRegola
                        ' The selected rule id comes from the combo value as a string and is
                        ' converted implicitly. The placeholder gives "0".
                        azRR.idregola = EditForm.CmbRegola.SelectedValue
                        az.ParametriAz = azRR
                        az.tipo = modStrategie.STRTG_tipoAzione.ResettaEsecRegola

                    Case modStrategie.STRTG_tipoAzione.SospendiRegola.ToString
                        Dim azSR As New modStrategie.clPA_SospendiRegola
                        azSR.idregola = EditForm.CmbRegola.SelectedValue
                        ' Seconds are converted to milliseconds and rounded to a whole number by
                        ' CLng, so 2.5 saves 2500.
                        azSR.pausa_ms = CLng(EditForm.NUD_Pausa.Value * 1000)
                        az.ParametriAz = azSR
                        az.tipo = modStrategie.STRTG_tipoAzione.SospendiRegola

                    Case modStrategie.STRTG_tipoAzione.AttivaDisattivaRegola.ToString
                        Dim azAR As New modStrategie.clPA_ResettaEsecRegola
                        azAR.idregola = EditForm.CmbRegola.SelectedValue
                        ' The rule state is True when "active" is checked. Any other choice saves
                        ' False.
                        azAR.stato = EditForm.rbRegolaAttiva.Checked
                        az.ParametriAz = azAR
                        az.tipo = modStrategie.STRTG_tipoAzione.AttivaDisattivaRegola

                    Case modStrategie.STRTG_tipoAzione.Cashout.ToString
                        Dim azCo As New modStrategie.clPA_Cashout
                        azCo.tipocashout = EditForm.CmbTipoQuotaCashout.SelectedIndex
                        azCo.cancellascommesse = EditForm.chkcancscomm.Checked
                        ' The percentage spinner is saved as a fraction, so 25 becomes 0.25.
                        azCo.percentualeCO = EditForm.NUD_percCO.Value / 100
                        azCo.persistenza = EditForm.cmbPersistenzaCashOut.SelectedIndex
                        azCo.idPiazza = EditForm.txtCashoutTag.Text

                        ' A total cash-out saves no selection. A partial one saves the selection
                        ' type and lets the selection control fill the object.
                        If EditForm.chkCashoutTot.Checked Then
                            azCo.cashouttotale = True
                        Else
                            azCo.cashouttotale = False
                            azCo.TipoCO_Sel = EditForm.rbCO_Selez.Checked
                            EditForm.Selezione1.DatiSelezioneGET(azCo)
                        End If

                        ' The custom quote is read only for the custom cash-out quote kind.
                        If azCo.tipocashout = modStrategie.STRTG_tipoQuoteCashoutGlob.quotapersonalizzata Then
                            EditForm.Quota_Cashout.DatiSingolaQuotaGET(azCo)
                        End If
                        az.ParametriAz = azCo
                        az.tipo = modStrategie.STRTG_tipoAzione.Cashout

                    Case modStrategie.STRTG_tipoAzione.VoidSelezione.ToString
                        ' The void-selection action saves the shared cash-out fields and the
                        ' selection into a clPA_Cashout.
                        Dim azVS As New modStrategie.clPA_Cashout
                        azVS.persistenza = EditForm.cmbPersistenzaCashOut.SelectedIndex
                        azVS.idPiazza = EditForm.txtCashoutTag.Text
                        azVS.cancellascommesse = EditForm.chkcancscomm.Checked
                        azVS.percentualeCO = EditForm.NUD_percCO.Value / 100
                        EditForm.Selezione1.DatiSelezioneGET(azVS)

                        az.ParametriAz = azVS
                        az.tipo = modStrategie.STRTG_tipoAzione.VoidSelezione

                    Case modStrategie.STRTG_tipoAzione.RiproduciSuono.ToString
                        Dim azS As New modStrategie.clPA_Suono
                        azS.percorso = EditForm.lblPercorsoSuono.Text
                        az.ParametriAz = azS
                        az.tipo = modStrategie.STRTG_tipoAzione.RiproduciSuono

                    Case modStrategie.STRTG_tipoAzione.InviaEmail.ToString
                        Dim azEm As New modStrategie.clPA_Email
                        azEm.SMTP_Server = EditForm.txtEmailSmtp.Text
                        azEm.SMTP_Port = EditForm.NUPEmail_Port.Value
                        azEm.username = EditForm.txtEmailUsername.Text
                        azEm.password = EditForm.txtEmailPassword.Text
                        azEm.fromName = EditForm.txtEmailFromName.Text
                        azEm.fromAddress = EditForm.txtEmailFromAddress.Text
                        azEm.useSSLTLS = EditForm.chkEmailSSLTLS.Checked
                        azEm.toAddress = EditForm.txtEmailToAddress.Text
                        azEm.subject = EditForm.txtEmailSubject.Text
                        azEm.message = EditForm.txtEmailMessage.Text
                        azEm.allegasintesiregola = EditForm.chkEmailSintesi.Checked
                        az.ParametriAz = azEm
                        az.tipo = modStrategie.STRTG_tipoAzione.InviaEmail

                    Case modStrategie.STRTG_tipoAzione.ArrestaStrategia.ToString
                        Dim azA As New modStrategie.clPA_ArrestaStrategia
                        ' The stop scope takes the code of the first checked radio. With none
                        ' checked it keeps the default.
                        If EditForm.rbStratArresta0.Checked Then
                            azA.qualemercato = 0
                        ElseIf EditForm.rbStratArresta1.Checked Then
                            azA.qualemercato = 1
                        ElseIf EditForm.rbStratArresta2.Checked Then
                            azA.qualemercato = 2
                        ElseIf EditForm.rbStratArresta3.Checked Then
                            azA.qualemercato = 3
                        End If
                        az.ParametriAz = azA
                        az.tipo = modStrategie.STRTG_tipoAzione.ArrestaStrategia

                    Case modStrategie.STRTG_tipoAzione.MessaggioTelegram.ToString
                        Dim azMsg As New modStrategie.clPA_Messaggio
                        azMsg.testo = EditForm.txtMSGTelegram.Text
                        az.ParametriAz = azMsg
                        az.tipo = modStrategie.STRTG_tipoAzione.MessaggioTelegram

                    Case modStrategie.STRTG_tipoAzione.AggiungiMercatoAPreferiti.ToString
                        Dim azP As New modStrategie.clPA_AggPreferiti
                        azP.nota = EditForm.txtNotaPref.Text
                        az.ParametriAz = azP
                        az.tipo = modStrategie.STRTG_tipoAzione.AggiungiMercatoAPreferiti

                    Case modStrategie.STRTG_tipoAzione.ApriFinestraMercato.ToString
                        Dim azAF As New modStrategie.clPA_ApriFinestraMkt
                        If EditForm.rbApriGriglia.Checked Then
                            azAF.pagina = 0
                        ElseIf EditForm.rbApriLadder.Checked Then
                            azAF.pagina = 1
                        ElseIf EditForm.rbApriTS.Checked Then
                            azAF.pagina = 2
                        ElseIf EditForm.rbApriSoloLadder.Checked Then
                            azAF.pagina = 3
                        ElseIf EditForm.rbApriSoloGriglia.Checked Then
                            azAF.pagina = 4
                        ElseIf EditForm.rbApriSoloTS.Checked Then
                            azAF.pagina = 5
                        End If
                        az.ParametriAz = azAF
                        az.tipo = modStrategie.STRTG_tipoAzione.ApriFinestraMercato

                    Case modStrategie.STRTG_tipoAzione.MemorizzaValore.ToString
                        Dim azSV As New modStrategie.clPA_StoredValues
                        ' The selection is read first. The market-or-selection choice then decides
                        ' which type combo applies.
                        EditForm.Selezione1.DatiSelezioneGET(azSV)
                        azSV.ValoreDelMercato = EditForm.rbSV_Mercato.Checked
                        If azSV.ValoreDelMercato Then
                            azSV.tipoValoreMercato = EditForm.cmbTipoSVMercato.SelectedItem.idselezione
                            If azSV.tipoValoreMercato = modStrategie.STRTG_tipoSV_Mercato.Fisso Then
                                If EditForm.rbSVTipoDec.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_decimal
                                    azSV.valorefissoDec = EditForm.NUD_SV_Dec.Value
                                ElseIf EditForm.rbSVTipoInt.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_integer
                                    azSV.valorefissoInt = CInt(EditForm.NUD_SV_Int.Value)
                                ElseIf EditForm.rbSVTipoSTR.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_string
                                    azSV.valorefissoStr = EditForm.txtSVValore.Text
                                ElseIf EditForm.rbSVTipoOdd.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_odd
                                    ' A fixed odd is parsed from the spinner's text by
                                    ' ValoreDecDaTXT.
                                    azSV.valorefissoOdd = ValoreDecDaTXT(EditForm.DUD_SVOdd.Text)
                                ElseIf EditForm.rbSVTipoDateTime.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_datetime
                                    azSV.valorefissoDateTime = EditForm.SVDateTimePicker.Value
                                End If
                            ElseIf azSV.tipoValoreMercato = modStrategie.STRTG_tipoSV_Mercato.Formula Then
                                azSV.formula = EditForm.txtFormulaSV.Text
                            End If
                            azSV.tipoValoreSelezione = modStrategie.STRTG_tipoSV_Selezione.NonDefinito
                        Else
                            ' For a selection value the market type is reset to NonDefinito, so
                            ' exactly one of the two types is defined.
                            azSV.tipoValoreMercato = modStrategie.STRTG_tipoSV_Mercato.NonDefinito
                            azSV.tipoValoreSelezione = EditForm.CmbTipoSVSelezione.SelectedItem.idselezione
                            If azSV.tipoValoreSelezione = modStrategie.STRTG_tipoSV_Selezione.Fisso Then
                                If EditForm.rbSVTipoDec.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_decimal
                                    azSV.valorefissoDec = EditForm.NUD_SV_Dec.Value
                                ElseIf EditForm.rbSVTipoInt.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_integer
                                    azSV.valorefissoInt = CInt(EditForm.NUD_SV_Int.Value)
                                ElseIf EditForm.rbSVTipoSTR.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_string
                                    azSV.valorefissoStr = EditForm.txtSVValore.Text
                                ElseIf EditForm.rbSVTipoOdd.Checked Then
                                    azSV.tipovalore = modStrategie.STRTG_TipoStoredValue.tipo_odd
                                    azSV.valorefissoOdd = ValoreDecDaTXT(EditForm.DUD_SVOdd.Text)
                                End If
                            End If
                        End If
                        azSV.CreaSuTutteLeSel = EditForm.chkSVTutteSel.Checked
                        azSV.add_not_overwrite = EditForm.chkVMSomma.Checked
                        azSV.nomeValore = EditForm.txtSVNome.Text
                        azSV.nota = EditForm.txtNotaSV.Text
                        azSV.MemSuStrategia = EditForm.rbSVDove_Strat.Checked
                        azSV.MemSuApplicazione = EditForm.rbSVDove_Appl.Checked
                        az.ParametriAz = azSV
                        az.tipo = modStrategie.STRTG_tipoAzione.MemorizzaValore

                    ' Other action types change nothing here, so az keeps its previous type and
                    ' parameters.
                    Case Else
                End Select

                ' A new action is appended to the rule's true or false list according to
                ' IFCondTRUE, and the whole tree is redrawn. An edited action only refreshes the
                ' node text.
                If nuova Then
                    If IFCondTRUE Then
                        rg.azioni.Add(az)
                    Else
                        rg.azioniCondFalse.Add(az)
                    End If
                    modStrategiaTree.showStrategyTree(tree, GESTSTRTG_strategia, "", Nothing, Nothing)
                Else
                    nodo.Text = az.nome
                End If
                afterElementEdit(True)
                ' The action description is rendered into txtDescrizione for both new and edited
                ' actions.
                modStrategie.ShowAzione(GESTSTRTG_strategia, az, txtDescrizione, IFCondTRUE)
                tree.SelectedNode = nodo
                ' The node is selected again by the action id text. This places the selection on
                ' the saved action after the tree is rebuilt for a new action.
                modStrategiaTree.TreeSelectNodeByTag(tree, Nothing, az.id.ToString)
                ' Collapses Panel1 of the description split container and returns focus to the
                ' tree.
                SplitContainerDescr.Panel1Collapsed = True
                tree.Focus()
            End If
        Catch ex As Exception
            ' Every exception from loading, the dialog or saving is logged with the current stack
            ' frame and not rethrown.
            Log(New StackFrame(), ex)
        Finally
            ' Disposes the dialog on every path that created it: cancel, OK or an exception.
            If EditForm IsNot Nothing Then EditForm.Dispose()
        End Try
    End Sub
#End Region
End Class
