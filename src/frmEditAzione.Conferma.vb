' Validates the action-editing dialog when OK is pressed, and closes it with an OK result only
' when every check passes. The handler runs three gates in a fixed order: the market choice, a
' selection-completeness check for action types that target a selection, and a per-type Select
' Case keyed on the string id of the chosen action type. Each failed check either shows a warning
' through ShowBT_MSGBOX or relies on a helper returning False, then leaves with Exit Sub, so the
' dialog stays open with the user's input intact. Only after all gates pass does it optionally
' rename the action, set DialogResult and hide the form.
Partial Public Class frmEditAzione
    Inherits System.Windows.Forms.Form

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        ' The market combo is only checked when the other-market option is chosen and its group is
        ' visible; a hidden group is ignored even if its combo still sits at index 0, which is
        ' treated as no market picked.
        If rbAltroMercato.Checked AndAlso GroupMercato.Visible Then
            If CmbMercatoAzione.SelectedIndex = 0 Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_MercatoAzione, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If
        End If

        ' For the seven action types listed below, the selection control must be complete before
        ' the per-type checks run, so these types go through both this gate and their own case.
        ' The second argument tells ValidaCompletezza whether the current market is in use; a
        ' False result abandons the click.
        If PanelSelezione.Enabled Then
            Select Case CmbTipoAzione.SelectedItem.idSelezione

                Case STRTG_tipoAzione.PiazzaScommessa.ToString, STRTG_tipoAzione.PiazzaScCondizionata.ToString, STRTG_tipoAzione.CancellaScommessa.ToString, STRTG_tipoAzione.SpostaScommesse.ToString, STRTG_tipoAzione.VoidSelezione.ToString, STRTG_tipoAzione.Cashout.ToString, STRTG_tipoAzione.EvidenziaSelezione.ToString
                    If Not Selezione1.ValidaCompletezza(True, rbQuestoMercato.Checked) Then Exit Sub

            End Select
        End If

        ' Item ids are compared with enum names turned into strings, so each item's idSelezione
        ' must hold exactly such a name. The combo is expected to have a selected item here.
        ' Action types with no case below, such as EvidenziaSelezione or VoidSelezione, pass
        ' straight to the final step.
        Select Case CmbTipoAzione.SelectedItem.idSelezione
            Case STRTG_tipoAzione.Indefinita.ToString
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.AZIONE_Selezionare, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub

            Case STRTG_tipoAzione.PiazzaSuSegnali.ToString

                ' At least one of back or lay signals must be ticked; each ticked side then has
                ' its stake validated before its odds, back side first.
                If Not chkSegnaliBanca.Checked And Not chkSegnaliPunta.Checked Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_PiazzaSegnali_almeno_una_punta_banca, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
                If chkSegnaliPunta.Checked AndAlso Not StakePuntaSegnali.ValidaSelezioni() Then Exit Sub
                If chkSegnaliPunta.Checked Then If Not VerificaDefinizioneSingolaQuota(Quota_Segnale_Punta) Then Exit Sub
                If chkSegnaliBanca.Checked AndAlso Not StakeBancaSegnali.ValidaSelezioni() Then Exit Sub
                If chkSegnaliBanca.Checked Then If Not VerificaDefinizioneSingolaQuota(Quota_Segnale_Banca) Then Exit Sub

            Case STRTG_tipoAzione.PiazzaScommessa.ToString
                ' The odds field is passed to ValidaUDQuota before any test; no result is tested
                ' here, so this call never stops the click.
                ValidaUDQuota(Quota_Scommessa.DUD_Quota, True)
                ' A specific runner picked in the selection combo (index above 0) conflicts with
                ' the all-selections option, so the pair is rejected.
                If Selezione1.CmbSelezione.SelectedIndex > 0 And rbTutteLeSelezioni.Checked Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Criterio_Selezione_Tutte, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
                If Not VerificaDefinizioneSingolaQuota(Quota_Scommessa) Then Exit Sub

                ' The trading offset must be non-zero in whichever unit the delta combo picks:
                ' ticks at index 0, the decimal field otherwise. For example, delta index 1 with
                ' NUD_DecTrading at 0 is rejected even if the tick field holds 5.
                If chkTrading.Checked Then
                    If CmbDeltaTipoTrading.SelectedIndex = 0 Then
                        If NUP_TicksTrading.Value = 0 Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Offset, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    Else
                        If NUD_DecTrading.Value = 0 Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Offset, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    End If
                End If
                ' Stop loss needs two non-zero offsets, the activation one and the placement one,
                ' each read in the unit picked by its own delta-type combo.
                If chkStopLoss.Checked Then
                    If CmbDeltaTipoAttivaA.SelectedIndex = 0 Then
                        If NUP_SL_ATTIVA.Value = 0 Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Offset, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    Else
                        If NUD_Dec_Attiva_A.Value = 0 Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Offset, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    End If

                    If CmbDeltaTipoPiazzaA.SelectedIndex = 0 Then
                        If NUP_SL_PIAZZA.Value = 0 Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Offset, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    Else
                        If NUD_Dec_Piazza_A.Value = 0 Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Offset, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    End If
                End If
                ' Fill-or-kill time must lie in 1..10000 inclusive when enabled; 0 or 10001 is
                ' rejected, 1 and 10000 pass.
                If chkpiazzafok.Checked AndAlso (NUP_Piazza_FokTime.Value < 1 Or NUP_Piazza_FokTime.Value > 10000) Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Fok_TIme, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If

                ' The stake is validated last, only after every odds and offset check has passed.
                If Not Stake_Piazza.ValidaSelezioni Then Exit Sub

            Case STRTG_tipoAzione.Dutching.ToString
                ' Dutching needs at least one ticked position and a sort criterion other than
                ' index 0.
                If chkListPosizioniDutching.CheckedItems.Count = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Dutching_Sel, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
                If cmbCriterioSelezioniDutching.SelectedIndex = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Criterio_Ordinamento_Sel, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
                ' The amount check depends on the amount-type index: 3 needs a choice other than
                ' index 0 in CmbImportoDutVP, 6 needs a stored-value name, 4 needs a non-empty
                ' formula that ValidaformulaNumero accepts, and any other index needs a non-zero
                ' fixed stake. For example, index 2 with UDStakeDutching at 0 is rejected.
                If CmbTipoImportoDutching.SelectedIndex = 3 Then
                    If CmbImportoDutVP.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Stake, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoImportoDutching.SelectedIndex = 6 Then
                    If txtNomeSVImportoDut.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SVNome, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                ElseIf CmbTipoImportoDutching.SelectedIndex = 4 Then
                    If txtFormulaImportoDut.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_FormulaStake, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    Else
                        If Not ValidaformulaNumero(txtFormulaImportoDut.Text.Trim) Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_FormulaStake_Errata, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    End If
                Else
                    If UDStakeDutching.Value = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Stake, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If

            Case STRTG_tipoAzione.PiazzaScCondizionata.ToString

                ' Both odds fields are passed to ValidaUDQuota before being verified; activation
                ' odds are checked before placement odds, so a fault in both reports the
                ' activation one.
                ValidaUDQuota(Quota_Attivazione.DUD_Quota, True)
                ValidaUDQuota(Quota_Piazzamento.DUD_Quota, True)

                If Not VerificaDefinizioneSingolaQuota(Quota_Attivazione) Then Exit Sub
                If Not VerificaDefinizioneSingolaQuota(Quota_Piazzamento) Then Exit Sub

                If Not Stake_Piazza_Sc_Cond.ValidaSelezioni Then Exit Sub

            Case STRTG_tipoAzione.RiproduciSuono.ToString
                ' Only an empty path label is rejected; the text is not trimmed and the file is
                ' not checked here.
                If lblPercorsoSuono.Text.Length = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_File_WAV, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If

            Case STRTG_tipoAzione.ResettaEsecRegola.ToString, STRTG_tipoAzione.AttivaDisattivaRegola.ToString, STRTG_tipoAzione.SospendiRegola.ToString
                ' Rule-related actions need a referenced rule other than the index 0 entry.
                If CmbRegola.SelectedIndex = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Regola_Rif, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If

            Case STRTG_tipoAzione.Cashout.ToString

                ValidaUDQuota(Quota_Cashout.DUD_Quota, True)

                ' Without total cashout, odds-type index 4 requires the nested odds control to
                ' have a type other than index 0, and its type index 8 also needs at least one of
                ' the three matching-state boxes ticked. With total cashout, index 4 is refused
                ' outright.
                If Not chkCashoutTot.Checked Then
                    If CmbTipoQuotaCashout.SelectedIndex = 4 And Quota_Cashout.cmbTipoQuota.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Quota, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                    If CmbTipoQuotaCashout.SelectedIndex = 4 And Quota_Cashout.cmbTipoQuota.SelectedIndex = 8 Then

                        If Not Quota_Cashout.chkScPr_Parz.Checked AndAlso Not Quota_Cashout.chkScPr_Tot.Checked AndAlso Not Quota_Cashout.chkScPr_NonAbb.Checked Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_StatoAbbinamento, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    End If
                Else
                    If CmbTipoQuotaCashout.SelectedIndex = 4 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Tipo_Quota_Cashout_No_Custom, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If

            Case STRTG_tipoAzione.MemorizzaValore.ToString
                ' The stored-value name must be non-blank after trimming, and the untrimmed text
                ' may not contain either square bracket.
                If txtSVNome.Text.Trim.Length = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SVNome, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
                If txtSVNome.Text.Contains("[") Or txtSVNome.Text.Contains("]") Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SV_Invalid_Name, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
                ' Whichever scope is chosen, market or selection, its value type must not be
                ' NonDefinito.
                If (rbSV_Mercato.Checked And cmbTipoSVMercato.SelectedItem.idselezione = STRTG_tipoSV_Mercato.NonDefinito) Or (rbSV_Selezione.Checked And CmbTipoSVSelezione.SelectedItem.idselezione = STRTG_tipoSV_Selezione.NonDefinito) Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_TipoValoreMemorizzato, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
                ' For a fixed odds value, the selected odds must equal the nearest valid odds
                ' computed from the typed text; a typed value that falls between valid steps
                ' therefore fails.
                If (rbSV_Mercato.Checked And cmbTipoSVMercato.SelectedItem.idselezione = STRTG_tipoSV_Mercato.Fisso) Or (rbSV_Selezione.Checked And CmbTipoSVSelezione.SelectedItem.idselezione = STRTG_tipoSV_Selezione.Fisso) Then
                    If rbSVTipoOdd.Checked And DUD_SVOdd.SelectedItem <> QuotaValidaPiuVicina(ValoreDecDaTXT(DUD_SVOdd.Text), True) Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_QuotaRif, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If
                ' Formula syntax is checked only for market-scope values.
                If rbSV_Mercato.Checked And cmbTipoSVMercato.SelectedItem.idselezione = STRTG_tipoSV_Mercato.Formula Then
                    If Not ValidaformulaNumero(txtFormulaSV.Text.Trim) Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Formula_Errata, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If

            Case STRTG_tipoAzione.SpostaScommesse.ToString
                ' The source odds are verified only when moving from odds; moving from a tag
                ' instead needs a non-blank tag.
                If rbSpostaDaQuota.Checked Then If Not VerificaDefinizioneSingolaQuota(Quota_Sposta_Da) Then Exit Sub

                If rbSpostaDaTag.Checked Then
                    If txtSpostaTag.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Errore_Azione_Sposta_Tag_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If
                ' When moving to odds, the target must be valid, and if both source and target use
                ' type index 1 with the same decimal value, the move would change nothing and is
                ' rejected. Otherwise the tick offset must be non-zero. The source control is read
                ' here even when the source is a tag.
                If rbSpostaQuota.Checked Then
                    If Not VerificaDefinizioneSingolaQuota(Quota_Sposta_A) Then Exit Sub
                    If Quota_Sposta_Da.cmbTipoQuota.SelectedIndex = 1 And Quota_Sposta_A.cmbTipoQuota.SelectedIndex = 1 And Quota_Sposta_Da.NUP_Dec.Value = Quota_Sposta_A.NUP_Dec.Value Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Errore_Azione_Sposta, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                Else
                    If NUD_SpostaTicks.Value = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Errore_Azione_Sposta, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If

            Case STRTG_tipoAzione.CancellaScommessa.ToString

                ' Both ends of the cancel range are passed to ValidaUDQuota first; at least one of
                ' the four bet categories must be ticked before the range itself is validated.
                ' This warning passes 300 and 200 where the others pass zeros.
                ValidaUDQuota(RangeQuoteCancella.DUD_Quota1, True)
                ValidaUDQuota(RangeQuoteCancella.DUD_Quota2, True)

                If Not chkCancChiusureTrade.Checked And Not chkCancNonAbb.Checked And Not chkCancSL.Checked And Not chkCancScCond.Checked Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Tipo_Cancella_Sc, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 300, 200, True, "")
                    Exit Sub
                End If
                If Not RangeQuoteCancella.ValidaSelezioni Then Exit Sub
                ' When cancelling across all selections, the range's start odds type (and, for a
                ' range, its end type) must be index 1, 11, 12 or 13; for example, start type 5 is
                ' rejected for both single and range modes.
                If chkCancTutteSel.Checked Then
                    If RangeQuoteCancella.rbQuoteSingola.Checked Or RangeQuoteCancella.rbQuoteRange.Checked Then
                        If Not RangeQuoteCancella.cmbTipoQuota_DA.SelectedIndex = 1 And Not RangeQuoteCancella.cmbTipoQuota_DA.SelectedIndex = 11 And Not RangeQuoteCancella.cmbTipoQuota_DA.SelectedIndex = 12 And Not RangeQuoteCancella.cmbTipoQuota_DA.SelectedIndex = 13 Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_RangeQuoteCancTutteSel, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    End If
                    If RangeQuoteCancella.rbQuoteRange.Checked Then
                        If Not RangeQuoteCancella.cmbTipoQuota_A.SelectedIndex = 1 And Not RangeQuoteCancella.cmbTipoQuota_A.SelectedIndex = 11 And Not RangeQuoteCancella.cmbTipoQuota_A.SelectedIndex = 12 And Not RangeQuoteCancella.cmbTipoQuota_A.SelectedIndex = 13 Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_RangeQuoteCancTutteSel, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Exit Sub
                        End If
                    End If
                End If

            Case STRTG_tipoAzione.MostraMessaggio.ToString

                ' A file target needs a non-blank file name, and the message text is required
                ' either way.
                If rbMsgFile.Checked Then
                    If txtMsgNomeFile.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_NomeFile, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Exit Sub
                    End If
                End If
                If txtMessaggio.Text.Trim.Length = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Testo_Messaggio, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If

            Case STRTG_tipoAzione.MessaggioTelegram.ToString
                ' A Telegram action needs non-blank message text.
                If txtMSGTelegram.Text.Trim.Length = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Testo_Messaggio, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If

        End Select

        ' Renaming happens only after every check has passed, so a rejected click leaves the name
        ' untouched.
        If chkAutoRename.Checked Then RinominaAzione()

        ' Hiding rather than closing leaves the form and its controls alive, so the code that
        ' showed it can still read the entered values after seeing the OK result.
        DialogResult = DialogResult.OK
        Me.Hide()

    End Sub


End Class
