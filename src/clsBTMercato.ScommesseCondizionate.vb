' Creates or edits conditional orders, held as clStopLoss entries in mkt_stopLosses, for one
' runner of this market. If confirmation is enabled or an existing id is passed, and silent mode
' is not forced, it prefills a frmOrdineCondizionato dialog from the stored entry or from the
' caller's values, shows it modally and, on OK, copies the fields back. Otherwise it builds a new
' entry straight from the arguments. New entries get an id from staccaID and are appended, then
' performMonitorOnBet runs and EventoVariatiPendingSLMercato is raised before the action is
' logged. Edited entries are changed in place, and only the log is written.
Imports System.Diagnostics.CodeAnalysis
Imports System.Windows.Forms
Imports SyriRen.ModApiBetfair
Imports SyriRen.modOpzioni

Partial Public Class clsBTMercato



    'SL

    ''' <summary>
    ''' Criterio di ricerca di uno stop loss per id (idCercato) da passare a mkt_stopLosses.Find.
    ''' </summary>
    Private Class CercaStopLossPerId
        ''' <summary>
        ''' Id to look for; it is compared by plain string equality.
        ''' </summary>
        Public idCercato As String
        ''' <summary>
        ''' Predicate for mkt_stopLosses.Find, so the first entry whose id equals idCercato is
        ''' returned.
        ''' </summary>
        Public Function Corrisponde(sl As clStopLoss) As Boolean
            Return sl.id = idCercato
        End Function
    End Class

    ''' <summary>
    ''' An idOrdineDaModificare of "0" means create; any other value means edit that entry. Returns
    ''' the StakeBasso text when the stake is too low, "" when the id is not found, and the log text
    ''' on the silent path. The dialog path reaches End Function without a Return, so it yields
    ''' Nothing.
    ''' </summary>
    Public Function GestisciPiazzaScCondizionata(ByRef FRMchiamante As Form, idOrdineDaModificare As String, quota As Decimal, ordinecondizionatopunta As Boolean, verostake As Decimal, iBTR As Integer, forzasilente As Boolean, quotapiazzamento As Decimal, Optional inseguisil As Boolean = False, Optional mantienisil As Boolean = False, Optional customerOrderRef As String = "", Optional tagAutomazione As String = "", Optional customerStrategyRef As String = "") As String
        Dim SLtemp As New CercaStopLossPerId
        SLtemp.idCercato = idOrdineDaModificare
        Dim slDaModificare As clStopLoss = Nothing

        ' The stake check applies only when quota is positive. For example, stake 0.005 at quota 2
        ' is rejected, while a zero quota skips the check.
        If verostake < 0.01 And quota > 0 Then
            MessaggioErroreTemporizzato(My.Resources.RisorseBT.StakeBasso, 300, 220)
            Return My.Resources.RisorseBT.StakeBasso
        End If

        ' A zero placement price means execute at the activation price. For example, quota 3.5
        ' with quotapiazzamento 0 gives 3.5 for both.
        If quotapiazzamento = 0 Then quotapiazzamento = quota

        ' With forzasilente True, the else branch runs even when an id other than "0" is passed,
        ' so a new entry is created rather than an edit.
        If (BTOptions.Trading.CONFERMA_SCOMMESSA = True Or SLtemp.idCercato <> "0") And forzasilente = False Then

            Dim frmNuovoST As New frmOrdineCondizionato

            frmNuovoST.SetDati(Me)


            If SLtemp.idCercato <> "0" Then
                ' If the id is not in the list, the form is released and "" is returned, with
                ' nothing changed.
                Dim SLtrovato As clStopLoss = mkt_stopLosses.Find(AddressOf SLtemp.Corrisponde)
                If SLtrovato Is Nothing Then
                    frmNuovoST.Close()
                    frmNuovoST.Dispose()
                    Return ""
                End If
                slDaModificare = SLtrovato

                ' Conditional bets keep the stake editable and hide chkSmart. Stop losses lock the
                ' stake and smart flag and pass the original price and parent stake to the form.
                If slDaModificare.ScommessaCondizionata Then
                    frmNuovoST.Text = My.Resources.RisorseBT.Edita_Scommessa_Condizionata
                    frmNuovoST.chkSmart.Visible = False
                Else
                    frmNuovoST.UDStake1.Enabled = False
                    frmNuovoST.Text = My.Resources.RisorseBT.Edita_Stop_Loss
                    frmNuovoST.chkSmart.Enabled = False
                    frmNuovoST.chkSmart.Checked = slDaModificare.smart

                    frmNuovoST.isTradingSL = True
                    frmNuovoST.SMARTprezzooriginale = slDaModificare.prezzooriginale
                    frmNuovoST.SMARTqtapadre = slDaModificare.stakeOrigPadre


                    frmNuovoST.chkMantieniSeMKTSosp.Visible = False

                End If
                ' A persistence value outside these three cases leaves every radio button
                ' untouched here.
                Select Case slDaModificare.Persistenza
                    Case PersistenceType.LAPSE
                        frmNuovoST.RBPersistNessuna.Checked = True
                    Case PersistenceType.PERSIST
                        frmNuovoST.RBPersistTieni.Checked = True
                    Case PersistenceType.MARKET_ON_CLOSE
                        frmNuovoST.rbPersistSP.Checked = True
                End Select

                frmNuovoST.RBPunta.Checked = (slDaModificare.lato = Side.BACK)
                frmNuovoST.RBBanca.Checked = (slDaModificare.lato = Side.LAY)

                frmNuovoST.UDQuota1.Text = slDaModificare.prezzoattivazione.ToString
                frmNuovoST.UDQuota1.Validate()
                frmNuovoST.UDQuota2.Text = slDaModificare.prezzoesecuzione.ToString
                frmNuovoST.UDQuota2.Validate()
                ' The edit prefill shows stakeInAttesa, not stakeCaricato.
                frmNuovoST.UDStake1.Value = slDaModificare.stakeInAttesa

                ' The bet-type group is locked, so the side shown here cannot be changed while
                ' editing.
                frmNuovoST.GBTipoScommessa.Enabled = False

                frmNuovoST.chkInsegui.Checked = slDaModificare.insegui
                frmNuovoST.chkMantieniSeMKTSosp.Checked = slDaModificare.SCCond_MantieniSeSospeso
                ' The chase label names the opposite side: a LAY entry shows the PUNTA label. When
                ' chasing is already on, the saved reference price is appended.
                If slDaModificare.insegui Then
                    frmNuovoST.chkInsegui.Text = My.Resources.RisorseBT.Insegui_miglior_quota & " " & IIf(slDaModificare.lato = Side.LAY, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString() & ": " & slDaModificare.QuotaAvailableRif.ToString
                Else
                    frmNuovoST.chkInsegui.Text = My.Resources.RisorseBT.Insegui_miglior_quota & " " & IIf(slDaModificare.lato = Side.LAY, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString()
                End If


            Else
                frmNuovoST.Text = My.Resources.RisorseBT.Nuova_Scommessa_Condizionata

                frmNuovoST.RBPunta.Checked = ordinecondizionatopunta
                frmNuovoST.RBBanca.Checked = Not ordinecondizionatopunta
                Select Case GLOB_MAINFORM.getTipoPersistenzaSel
                    Case PersistenceType.LAPSE
                        frmNuovoST.RBPersistNessuna.Checked = True
                    Case PersistenceType.PERSIST
                        frmNuovoST.RBPersistTieni.Checked = True
                    Case PersistenceType.MARKET_ON_CLOSE
                        frmNuovoST.rbPersistSP.Checked = True
                End Select


                ' Prices are formatted with "#.##" and BTNUMBERFORMAT, so 1.234 appears as 1.23,
                ' and that rounded text is what gets read back on OK.
                frmNuovoST.UDQuota1.Text = quota.ToString("#.##", BTNUMBERFORMAT)
                frmNuovoST.UDQuota1.Validate()
                frmNuovoST.UDQuota2.Text = quotapiazzamento.ToString("#.##", BTNUMBERFORMAT)
                frmNuovoST.UDQuota2.Validate()
                frmNuovoST.UDStake1.Value = verostake

                frmNuovoST.chkSmart.Visible = False
                frmNuovoST.chkInsegui.Checked = BTOptions.Trading.SL_INSEGUI
                frmNuovoST.chkMantieniSeMKTSosp.Checked = BTOptions.Trading.SL_MANTIENISESOSPESO

                ' The label is built once from the initial side and shows the side opposite to the
                ' one checked.
                frmNuovoST.chkInsegui.Text = My.Resources.RisorseBT.Insegui_miglior_quota & " " & IIf(frmNuovoST.RBPunta.Checked, My.Resources.RisorseBT.STRTG_tipoLato_BANCA, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA).ToString()

            End If

            frmNuovoST.lblNomeEvento.Text = btMarketcatalogue.event.name & " | " & btMarketcatalogue.marketName
            frmNuovoST.lblSelezione1.Text = BTRunner(iBTR).selectionNameWH


            ' For idSport "7", the runner's bib image is shown when one exists. Otherwise the name
            ' is drawn in 14-point bold.
            If idSport = "7" AndAlso Not pettorine Is Nothing AndAlso Not pettorine(iBTR) Is Nothing Then
                frmNuovoST.lblSelezione1.Image = pettorine(iBTR)
                frmNuovoST.lblSelezione1.ImageAlign = ContentAlignment.TopCenter
                frmNuovoST.lblSelezione1.TextAlign = ContentAlignment.BottomCenter
            Else
                frmNuovoST.lblSelezione1.Font = New Drawing.Font(frmNuovoST.lblSelezione1.Font.FontFamily, 14, FontStyle.Bold)
            End If

            ' Sport "7" prefers the runner's own SCN_Sfondo background. The palette ColoriSel is
            ' indexed by iBTR only up to 45, so higher indexes keep the label's current colour.
            If idSport = "7" Then

                If Not BTRunner(iBTR).SCN_Sfondo Is Nothing Then
                    frmNuovoST.lblSelezione1.BackColor = ColoreDaBrush(BTRunner(iBTR).SCN_Sfondo)
                Else
                    If iBTR <= 45 Then
                        frmNuovoST.lblSelezione1.BackColor = BTOptions.Colori.ColoriSel(iBTR)
                    End If
                End If
            Else
                If iBTR <= 45 Then
                    frmNuovoST.lblSelezione1.BackColor = BTOptions.Colori.ColoriSel(iBTR)
                End If
            End If

            ' The text colour is derived from whatever background was chosen above.
            frmNuovoST.lblSelezione1.ForeColor = IdealTextColor(frmNuovoST.lblSelezione1.BackColor)

            frmNuovoST.aggiornaSVSP()


            ' The call is modal, so DialogResult is read only after the user closes the form.
            frmNuovoST.ShowDialog(FRMchiamante)

            If frmNuovoST.DialogResult = DialogResult.OK Then

                Dim SL As clStopLoss
                ' Edits work on the object already in mkt_stopLosses, so the list is updated
                ' without being added to again.
                If SLtemp.idCercato <> "0" Then
                    SL = slDaModificare
                Else
                    SL = New clStopLoss
                End If

                ' Only new entries take iBTR, so edits stay bound to their original runner.
                If SLtemp.idCercato = "0" Then SL.iBTR = iBTR

                With SL
                    If frmNuovoST.RBPersistNessuna.Checked Then
                        .Persistenza = PersistenceType.LAPSE
                    ElseIf frmNuovoST.RBPersistTieni.Checked Then
                        .Persistenza = PersistenceType.PERSIST
                    ElseIf frmNuovoST.rbPersistSP.Checked Then
                        .Persistenza = PersistenceType.MARKET_ON_CLOSE
                    End If


                    ' Row and price both come from the form text. The second argument is True only
                    ' when RigaLadderMax equals 349.
                    .rigaattivazione = modLadder.getRigaQuota(ValoreDecDaTXT(frmNuovoST.UDQuota1.Text), RigaLadderMax = 349)
                    .prezzoattivazione = ValoreDecDaTXT(frmNuovoST.UDQuota1.Text)
                    .rigaesecuzione = modLadder.getRigaQuota(ValoreDecDaTXT(frmNuovoST.UDQuota2.Text), RigaLadderMax = 349)
                    .prezzoesecuzione = ValoreDecDaTXT(frmNuovoST.UDQuota2.Text)

                    .stakeCaricato = frmNuovoST.UDStake1.Value
                    ' The pending stake is reset to 0 on both create and edit, and the new amount
                    ' goes into stakeCaricato.
                    .stakeInAttesa = 0

                    ' On edit, the references are overwritten with the arguments, which default to
                    ' "".
                    .customerOrderRef = customerOrderRef
                    .customerStrategyRef = customerStrategyRef

                    ' The side is read only for new entries or conditional bets. Stop losses keep
                    ' their side and update only the smart flag.
                    If SLtemp.idCercato = "0" Or .ScommessaCondizionata Then
                        .lato = IIf(frmNuovoST.RBBanca.Checked = False, Side.BACK, Side.LAY)
                    Else
                        .smart = frmNuovoST.chkSmart.Checked
                    End If
                    ' A reference price is captured only when chasing switches from off to on. A
                    ' BACK entry records the best price available to lay, and a LAY entry the best
                    ' available to back. Chasing that stays on keeps the old reference.
                    If Not .insegui And frmNuovoST.chkInsegui.Checked Then
                        If .lato = Side.BACK Then
                            .QuotaAvailableRif = BTRunner(iBTR).BestAvToLay
                        Else
                            .QuotaAvailableRif = BTRunner(iBTR).BestAvToBack
                        End If
                    End If
                    .insegui = frmNuovoST.chkInsegui.Checked
                    .SCCond_MantieniSeSospeso = frmNuovoST.chkMantieniSeMKTSosp.Checked

                    .tagAutomazione = tagAutomazione
                End With
                ' Steps for new entries run in this order: flag, timestamp, id, append, monitor,
                ' then the event.
                If SLtemp.idCercato = "0" Then
                    SL.ScommessaCondizionata = True
                    SL.DataCreazione = Now
                    SL.id = staccaID()
                    mkt_stopLosses.Add(SL)

                    performMonitorOnBet()

                    RaiseEvent EventoVariatiPendingSLMercato(Me)

                    ' The log line reads: label, runner, side @ execution price, then activation @
                    ' activation price.
                    Dim sTMP As String = My.Resources.RisorseBT.SCOMMESSA_CONDIZIONATA & " " & BTRunner(iBTR).selectionNameWH & " " & IIf(SL.lato = ModApiBetfair.Side.LAY, My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " @ ", My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " @ ").ToString() & SL.prezzoesecuzione.ToString & " " & My.Resources.RisorseBT.ATTIVAZIONE & " @ " & SL.prezzoattivazione.ToString

                    AddLogMercato("", sTMP, temaSelezionato.testoLVverde)

                    ScriviLogFile("Trading", sTMP, idMercato)


                Else
                    ' Edits are only logged; there is no monitor call or event.
                    Dim sTMP As String = My.Resources.RisorseBT.LOG_edit_scommessa_condizionata & " " & BTRunner(iBTR).selectionNameWH & " " & IIf(SL.lato = ModApiBetfair.Side.LAY, My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " @ ", My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " @ ").ToString() & SL.prezzoesecuzione.ToString & " " & My.Resources.RisorseBT.ATTIVAZIONE & " @ " & SL.prezzoattivazione.ToString
                    AddLogMercato("", sTMP, temaSelezionato.testoLVverde)

                    ScriviLogFile("Trading", sTMP, idMercato)
                End If

            End If

            ' The form is closed and disposed whether the user confirmed or cancelled.
            frmNuovoST.Close()
            frmNuovoST.Dispose()

        Else

            ' On the silent path, persistence comes from the main form's selection and the side
            ' from ordinecondizionatopunta. The reference price is always captured, whatever
            ' inseguisil is.
            Dim SL As New clStopLoss
            With SL
                .id = staccaID()
                .DataCreazione = Now
                .Persistenza = GLOB_MAINFORM.getTipoPersistenzaSel
                .lato = IIf(ordinecondizionatopunta, Side.BACK, Side.LAY)
                .customerOrderRef = customerOrderRef
                .customerStrategyRef = customerStrategyRef

                .stakeCaricato = verostake
                .stakeInAttesa = 0
                .iBTR = iBTR

                .rigaattivazione = modLadder.getRigaQuota(quota, RigaLadderMax = 349)
                .prezzoattivazione = quota
                .rigaesecuzione = modLadder.getRigaQuota(quotapiazzamento, RigaLadderMax = 349)
                .prezzoesecuzione = quotapiazzamento

                .ScommessaCondizionata = True
                .smart = False
                If .lato = Side.BACK Then
                    .QuotaAvailableRif = BTRunner(iBTR).BestAvToLay
                Else
                    .QuotaAvailableRif = BTRunner(iBTR).BestAvToBack
                End If
                .insegui = inseguisil
                .SCCond_MantieniSeSospeso = mantienisil
                .tagAutomazione = tagAutomazione
            End With
            mkt_stopLosses.Add(SL)

            performMonitorOnBet()

            RaiseEvent EventoVariatiPendingSLMercato(Me)


            Dim sTMP As String = My.Resources.RisorseBT.SCOMMESSA_CONDIZIONATA & " " & BTRunner(iBTR).selectionNameWH & " " & IIf(SL.lato = ModApiBetfair.Side.LAY, My.Resources.RisorseBT.STRTG_tipoLato_BANCA, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA).ToString() & " @ " & SL.prezzoesecuzione.ToString & " " & My.Resources.RisorseBT.ATTIVAZIONE & " @ " & SL.prezzoattivazione.ToString
            AddLogMercato("", sTMP, temaSelezionato.testoLVverde)

            ScriviLogFile("Trading", sTMP, idMercato)

            ' Only this path returns the log text to the caller.
            Return sTMP

        End If

    End Function

End Class
