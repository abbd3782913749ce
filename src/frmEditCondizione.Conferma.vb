' Validates the condition editor when OK is pressed and accepts the dialog only if every check
' passes. The handler first runs ValidaUDQuota on each quota up-down control, then requires a
' condition type. It then branches on the idSelezione string of the selected CmbTipoCondizione
' item, compared against STRTG_tipoCondizione member names. A failed check either shows a warning
' through ShowBT_MSGBOX or relies on a child control's own verification method, then leaves with
' Exit Sub, so DialogResult stays unset and the form stays open for correction. Checks run in a
' fixed order, so only the first failure is reported. On success the condition name may be
' regenerated and the form is hidden with DialogResult.OK; an exception is reported with the
' handler's reflected signature.
Partial Public Class frmEditCondizione
    Inherits Form

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        ' Everything below is inside one Try, so an exception from any check, including late-bound
        ' access to SelectedItem.idSelezione, ends in the Catch message box rather than leaving
        ' the handler.
        Try
            'controlloo i valori inseriti nei control UD sia in fase di INPUT che CHANGE (in modo da gestire sia il cut/paste che la digitazione manuale)

            ValidaUDQuota(RangeQuoteVol.DUD_Quota1, True)
            ValidaUDQuota(RangeQuoteVol.DUD_Quota2, True)

            ' The same ValidaUDQuota call, always with True, is made for both ends of the volume,
            ' liquidity and count ranges, plus the two single quota controls. It runs before any
            ' condition-type test, so these controls are validated even when their panel does not
            ' apply.
            ValidaUDQuota(RangeQuoteLiq.DUD_Quota1, True)
            ValidaUDQuota(RangeQuoteLiq.DUD_Quota2, True)

            ValidaUDQuota(RangeQuoteConta.DUD_Quota1, True)
            ValidaUDQuota(RangeQuoteConta.DUD_Quota2, True)

            ' CtlbtRefValue1.DUD_Quota and DUD_SVOdd have no second bound, so each is validated
            ' alone.
            ValidaUDQuota(CtlbtRefValue1.DUD_Quota, True)
            ValidaUDQuota(DUD_SVOdd, True)

            ' Index 0 of CmbTipoCondizione is treated as "no type chosen"; only this branch shows
            ' an Errore title instead of DM_Dato_Mancante.
            If CmbTipoCondizione.SelectedIndex = 0 Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.CONDIZIONE_Selezionare, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.Warning, "", "", Nothing, 0, 0, True, "")
            Else
                'verifica se sono stati indicati i dati per costruire il "CHIAVE"
                If GroupMercato.Visible = True Then
                    ' The market choice is only checked while GroupMercato is visible. AndAlso
                    ' skips reading CmbSceltaMercato unless rbAltroMercato is checked, and index 0
                    ' counts as no market chosen.
                    If rbAltroMercato.Checked = True AndAlso CmbSceltaMercato.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_MercatoCondizione, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If

                'controllo valorizzazione del riferimento valori DINAMICI (se non compilato torno con l'errore "campi mancanti")
                If CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.QuotaPrimoLivBook.ToString Then
                    ' For QuotaPrimoLivBook the reference-value control must pass its own
                    ' VerificaCompletezza. This handler shows no message of its own when it fails,
                    ' then requires a quota type other than index 0.
                    If CtlbtRefValue1.VerificaCompletezza() = False Then Exit Sub
                    If cmbTipoQuotaValQuota.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.SEL_TIPO_QUOTA, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ValoreScambiatoSelezione.ToString Then
                    ' And is not short-circuiting, so all three side checkboxes are read; the
                    ' warning appears only when none of them is checked.
                    If chkVSBANCA.Checked = False And chkVSPUNTA.Checked = False And chkVSINDET.Checked = False Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_LatoValoriScambiati, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If

                ' Chooses which condition types need the primary selection Selezione1 to be
                ' complete. The first eight types always need it. Each parenthesised type needs it
                ' only while its paired checkbox is unchecked. For example, VolumeScambiato with
                ' chkVolComplMercato checked skips the check. CashoutDisponibile needs both of its
                ' checkboxes unchecked, and ValoreMemorizzato needs neither rbSVMercato nor
                ' rbSVStrategia selected. With Or and And, every comparison is evaluated.
                If (CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.QuotaPrimoLivBook.ToString Or
                    CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.StatoSelezione.ToString Or
                    CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.SpreadPuntaBancaSelezione.ToString Or
                    CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.PosizioneTradingSelezione.ToString Or
                    CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.VolumePercentuale.ToString Or
                    CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ErisultatoImpossibile.ToString Or
                    CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ValoreScambiatoSelezione.ToString Or
                    CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.PosSelOrd.ToString Or
                    (CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.VolumeScambiato.ToString And chkVolComplMercato.Checked = False) Or
                    (CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.LiquiditaDisponibile.ToString And chkLiqComplMercato.Checked = False) Or
                    (CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ScommessaInPiazzamento.ToString And chkScInCorsoTuttoMercato.Checked = False) Or
                    (CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.CashoutDisponibile.ToString And chkCashoutTotaleMKT.Checked = False And chkCashoutGlob.Checked = False) Or
                    (CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ContaScommesse.ToString And chkContaScommTuttoMercato.Checked = False) Or
                    (CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ProfittoPerdita.ToString And chkprofittoperditamkt.Checked = False) Or
                    (CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.TempoUltimoAbbin.ToString And chkTuttoMKTTempoSc.Checked = False) Or
                    (CmbTipoCondizione.SelectedItem.idselezione = STRTG_tipoCondizione.ValoreMemorizzato.ToString And rbSVMercato.Checked = False And rbSVStrategia.Checked = False)) Then

                    ' Passes False and the rbQuestoMercato state to ValidaCompletezza. The empty
                    ' Then branch means only a False result matters, and it leaves without a
                    ' message here.
                    If Selezione1.ValidaCompletezza(False, rbQuestoMercato.Checked) Then
                    Else
                        Exit Sub
                    End If
                End If

                ' Cashout, profit/loss and exchanged-value types each have their own
                ' reference-value control. Only the one matching the current type is checked
                ' through VerificaCompletezza.
                If CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.CashoutDisponibile.ToString Then
                    If CtlbtRefValueCO.VerificaCompletezza() Then
                    Else
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ProfittoPerdita.ToString Then
                    If CtlbtRefValuePL_Pot.VerificaCompletezza() Then
                    Else
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idselezione = STRTG_tipoCondizione.ValoreScambiatoSelezione.ToString Then
                    If CtlbtRefValueValSc.VerificaCompletezza() Then
                    Else
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.TennisPunteggio.ToString Then
                    ' The tennis score is missing only when all six point, game and set combos are
                    ' still at index 0. Setting any one of them, for example only CmbSetVinti1,
                    ' lets validation continue.
                    If CmbPuntiVinti1.SelectedIndex = 0 And CmbPuntiVinti2.SelectedIndex = 0 And
                       CmbGiochiVinti1.SelectedIndex = 0 And CmbGiochiVinti2.SelectedIndex = 0 And
                       CmbSetVinti1.SelectedIndex = 0 And CmbSetVinti2.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Tennis_Punteggio, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If

                ' The three comparison types each pair Selezione1 with a second selection control.
                ' scb is always assigned in one of the three branches below, because the outer
                ' condition admits only these types.
                If CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ConfrontaQuoteSelezioni.ToString Or CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ConfrontoQuoteStorico.ToString Or CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ConfrontaVolumeSelezioni.ToString Then
                    Dim scb As ComboBox = Nothing
                    If CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ConfrontaQuoteSelezioni.ToString Then
                        scb = SelezioneB.CmbSelezione
                    ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ConfrontoQuoteStorico.ToString Then
                        scb = SelezioneS.CmbSelezione
                    ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ConfrontaVolumeSelezioni.ToString Then
                        scb = SelezioneV.CmbSelezione
                    End If

                    ' Order matters: index 14 on either combo is rejected first with its own
                    ' message, then index 0 as missing, then index 11 unless rbQuestoMercato is
                    ' checked. If Selezione1 is 14 and scb is 0, only the first message appears.
                    If Selezione1.CmbSelezione.SelectedIndex = 14 Or scb.SelectedIndex = 14 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Criterio_Qualsiasi_Selezione_Non_Ammesso, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                    If Selezione1.CmbSelezione.SelectedIndex = 0 Or scb.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Criterio_Selezione, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                    If (Selezione1.CmbSelezione.SelectedIndex = 11 Or scb.SelectedIndex = 11) And rbQuestoMercato.Checked = False Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SelezioneManuale_SoloQuestoMercato, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If

                ' For ConfrontaVolumeSelezioni, the index 0 and index 11 tests are applied
                ' directly to Selezione1 and SelezioneV. The second message box here uses size
                ' arguments 300, 250 instead of 300, 200.
                If CmbTipoCondizione.SelectedItem.idselezione = STRTG_tipoCondizione.ConfrontaVolumeSelezioni.ToString Then
                    If Selezione1.CmbSelezione.SelectedIndex = 0 Or SelezioneV.CmbSelezione.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Criterio_Selezione, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                    If (Selezione1.CmbSelezione.SelectedIndex = 11 Or SelezioneV.CmbSelezione.SelectedIndex = 11) And rbQuestoMercato.Checked = False Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SelezioneManuale_SoloQuestoMercato, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 250, True, "")
                        Exit Sub
                    End If
                End If

                ' Trading position needs at least one of the back, equalised or lay checkboxes;
                ' all three are read because And does not short-circuit.
                If CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.PosizioneTradingSelezione.ToString Then
                    If chkPosTradBanca.Checked = False And chkPosTradEqualizzata.Checked = False And chkPosTradPunta.Checked = False Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Stato_Pos_Trading, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.TipoMercato.ToString Then
                    ' TipoMercato, NumeroEsecRegola and EventiSquadra each need a choice other
                    ' than index 0 in their own combo.
                    If CmbTipoMercato.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.SEL_TIPO_MKT, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.ContaScommesse.ToString Then
                    ' ContaScommesse is rejected only when all six bet-category checkboxes are
                    ' unchecked; one checked box is enough.
                    If chkAbbTot.Checked = False And chkNonAbb.Checked = False And chkAbbParz.Checked = False And chkContaChiusureTrading.Checked = False And chkContaSL.Checked = False And chkContaScCond.Checked = False Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Tipologia_Scommesse, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.NumeroEsecRegola.ToString Then
                    If CmbRegola.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Regola_Rif_Condizioni, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.EventiSquadra.ToString Then
                    If CmbTipoEvento.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Tipo_Evento_Live, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.Formula.ToString Then
                    ' An empty or whitespace-only formula is reported as missing before
                    ' ValidaformulaBool runs. Both steps work on the trimmed text, so leading
                    ' spaces never reach the formula check.
                    If txtFormula.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Editor_Cond_ERR_FormulaNonIndicata, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                    If ValidaformulaBool(txtFormula.Text.Trim) = False Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Editor_Cond_ERR_Formula, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idselezione = STRTG_tipoCondizione.PL_Conto.ToString Then
                    ' PL_Conto needs at least one checked sport and at least one checked market
                    ' type. The sport list is tested first, so with both empty only the sport
                    ' message appears.
                    If chkListTipiSport.CheckedItems.Count = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Tipi_Sport, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                    If chkListTipiMKTPLConto.CheckedItems.Count = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Tipi_Mercato, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoCondizione.SelectedItem.idselezione = STRTG_tipoCondizione.ValoreMemorizzato.ToString Then
                    ' A stored value always needs a name. A text reference value is required only
                    ' when rbSVTipoSTR is selected, and AndAlso skips reading txtSVValore
                    ' otherwise.
                    If txtNomeSV.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SVNome, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                    If rbSVTipoSTR.Checked = True AndAlso txtSVValore.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_ValoreRifTxt, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                End If

                ' Range controls are checked last, and only the one for the active type. This
                ' covers RangeQuoteConta, RangeQuoteVol and RangeQuoteLiq, whose up-down controls
                ' were already run through ValidaUDQuota at the start.
                If CmbTipoCondizione.SelectedItem.idselezione = STRTG_tipoCondizione.ContaScommesse.ToString Then
                    If RangeQuoteConta.ValidaSelezioni = False Then Exit Sub
                ElseIf CmbTipoCondizione.SelectedItem.idselezione = STRTG_tipoCondizione.VolumeScambiato.ToString Then
                    If RangeQuoteVol.ValidaSelezioni = False Then Exit Sub
                ElseIf CmbTipoCondizione.SelectedItem.idselezione = STRTG_tipoCondizione.LiquiditaDisponibile.ToString Then
                    If RangeQuoteLiq.ValidaSelezioni = False Then Exit Sub
                ElseIf CmbTipoCondizione.SelectedItem.idSelezione = STRTG_tipoCondizione.StrategiaApplicata.ToString Then
                    'verifico se è stata correttamente popolata la TextBox del nome della strategia/regola da verificare
                    If txtNomeStrat.Text.Trim.Length = 0 Then
                        ' StrategiaApplicata reuses the DM_ValoreRifTxt message when the
                        ' strategy/rule name is blank after trimming.
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_ValoreRifTxt, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.Warning, "", "", Nothing, 300, 200, True, "")
                        Exit Sub
                    End If
                End If

                'qui inserisco i vari controlli INPUT se ci sono dei campi indicati che richiedono
                'l'inserimento di altri dati

                If chkAutoRename.Checked Then txtNomeCondizione.Text = getDescrizioneCondizione() 'tutto OK,  aggiorno il testo della descrizione della condizione

                ' Reached only after every applicable check has passed. The form is hidden rather
                ' than closed, so its control values remain in place for the code that opened it.
                DialogResult = DialogResult.OK
                Me.Hide()
            End If
        Catch ex As Exception
            ' Builds the reported signature by reflection, for example
            ' "…frmEditCondizione.BtnOk_Click(System.Object sender,System.EventArgs e)". It uses
            ' the reflected type's full name and each parameter as "type name", joined with
            ' commas.
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' The exception text follows the signature on a new line. The form is not hidden and
            ' DialogResult is not set, so the dialog stays open.
            ShowBT_MSGBOX(Me, firmaMetodo & vbCrLf & ex.Message, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.Warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

End Class
