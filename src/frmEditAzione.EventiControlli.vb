' Handles the events of the action-editing form's controls. It owner-draws combo items, shows or
' enables editors from the current radio buttons, checkboxes and combo indexes, runs the file and
' colour pickers, and checks and describes a single-price control. Several handlers return at once
' while fasecaricamento is True, so controls filled during loading do not re-run their visibility
' logic. PanelSelezione and gbSVFisso are each written by more than one handler, so whichever
' event fires last decides their state. Graphics resources are released when the form raises
' Disposed.
Imports Betfair.ESAClient.Protocol

Partial Public Class frmEditAzione
    Inherits System.Windows.Forms.Form

    '
    ' ******** METODI ********
    '
    Private Sub CmbTipoAzione_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles CmbTipoAzione.DrawItem
        ' Any exception, including e.Index being -1 when the combo has no item to draw, is caught
        ' here and the item is simply left undrawn.
        Try
            ' By using Sender, one method could handle multiple ComboBoxes
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' Assigning sender straight to a ComboBox relies on late binding, as does reading
            ' idselezione and Description from the items below.
            Dim cmb As ComboBox = sender
            ' Draw the background of the ListBox control for each item.

            Select Case cmb.Items.Item(e.Index).idselezione
                Case STRTG_tipoAzione.PiazzaScommessa.ToString,
                             STRTG_tipoAzione.PiazzaSuSegnali.ToString,
                             STRTG_tipoAzione.PiazzaScCondizionata.ToString,
                             STRTG_tipoAzione.CancellaScommessa.ToString,
                             STRTG_tipoAzione.Dutching.ToString,
                             STRTG_tipoAzione.Cashout.ToString,
                             STRTG_tipoAzione.VoidSelezione.ToString,
                             STRTG_tipoAzione.SpostaScommesse.ToString
                    e.Graphics.FillRectangle(m_brush_azione_scommessa, e.Bounds)
                Case STRTG_tipoAzione.MostraMessaggio.ToString,
                     STRTG_tipoAzione.InviaEmail.ToString,
                     STRTG_tipoAzione.MessaggioTelegram.ToString,
                     STRTG_tipoAzione.RiproduciSuono.ToString
                    e.Graphics.FillRectangle(m_brush_azione_messaggio, e.Bounds)
                Case STRTG_tipoAzione.AggiungiMercatoAPreferiti.ToString,
                     STRTG_tipoAzione.ApriFinestraMercato.ToString,
                     STRTG_tipoAzione.EvidenziaSelezione.ToString
                    e.Graphics.FillRectangle(m_brush_azione_preferiti, e.Bounds)
                Case STRTG_tipoAzione.ArrestaStrategia.ToString,
                     STRTG_tipoAzione.ResettaEsecRegola.ToString,
                     STRTG_tipoAzione.AttivaDisattivaRegola.ToString,
                     STRTG_tipoAzione.SospendiRegola.ToString
                    e.Graphics.FillRectangle(m_brush_azione_strategia, e.Bounds)
                Case STRTG_tipoAzione.MemorizzaValore.ToString
                    ' MemorizzaValore uses a stock brush rather than one of the m_brush_ fields
                    ' used by the other groups.
                    e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
                Case Else
                    e.Graphics.FillRectangle(Brushes.White, e.Bounds)
            End Select


            ' Draw the text of the ListBox control for each item.
            Using boldFont As New Font(e.Font, FontStyle.Bold)
                ' The text is drawn in a bold copy of the item font, two pixels in from the left
                ' edge; Using disposes that font after each item is drawn.
                e.Graphics.DrawString(cmb.Items.Item(e.Index).Description, boldFont, Brushes.Black, e.Bounds.X + 2, e.Bounds.Y)
            End Using

            ' Bit value 1 of e.State is DrawItemState.Selected, so the blue frame appears only on
            ' the highlighted row while the list is open; every other case gets a thin dark-gray
            ' border.
            If CmbTipoAzione.DroppedDown = True And (e.State And 1) = 1 Then ' if focused
                Dim rC As Rectangle
                ' The rectangle is moved one pixel in, so the 2-pixel pen does not start on the
                ' item's outer edge; bounds (0,0,100,20) become (1,1,99,19).
                rC = e.Bounds
                rC.X = rC.X + 1
                rC.Y = rC.Y + 1
                rC.Width = rC.Width - 1
                rC.Height = rC.Height - 1
                Using myPen As New Pen(Brushes.Blue, 2)
                    e.Graphics.DrawRectangle(myPen, rC)
                End Using
            Else
                e.Graphics.DrawRectangle(Pens.DarkGray, e.Bounds)

            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim descrizioneMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Checks every item currently in chkListPosizioniDutching, one index at a time.
    ''' </summary>
    Private Sub BtnSelTutte_Click(sender As Object, e As System.EventArgs) Handles BtnSelTutte.Click
        ' Seleziona Tutte le posizioni visibili
        Dim i As Integer
        For i = 0 To chkListPosizioniDutching.Items.Count - 1
            chkListPosizioniDutching.SetItemChecked(i, True)
        Next
    End Sub
    ''' <summary>
    ''' Replaces the text of the second entry of CmbTipoDutching: index 0 of CmbPuntaBancaDutching
    ''' gives the required-profit label, and any other index gives the liability label.
    ''' </summary>
    Private Sub CmbPuntaBancaDutching_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbPuntaBancaDutching.SelectedIndexChanged
        If Not fasecaricamento Then
            If CmbPuntaBancaDutching.SelectedIndex = 0 Then
                CmbTipoDutching.Items(1) = My.Resources.RisorseBT.STRTG_tipoDutching_ProfittoRichiesto
            Else
                CmbTipoDutching.Items(1) = My.Resources.RisorseBT.Responsabilità
            End If
        End If

    End Sub

    ''' <summary>
    ''' One handler serves three controls and recomputes every enabled state from the current
    ''' checks. For example, with rbSV_Selezione and chkSVTutteSel both checked, CmbTipoSVSelezione
    ''' stays enabled but PanelSelezione is disabled.
    ''' </summary>
    Private Sub rbSV_Mercato_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbSV_Mercato.CheckedChanged, rbSV_Selezione.CheckedChanged, chkSVTutteSel.CheckedChanged
        ' tipo azione in termini di mercato o di selezione
        cmbTipoSVMercato.Enabled = rbSV_Mercato.Checked
        CmbTipoSVSelezione.Enabled = rbSV_Selezione.Checked
        PanelSelezione.Enabled = rbSV_Selezione.Checked And chkSVTutteSel.Checked = False
        chkSVTutteSel.Enabled = rbSV_Selezione.Checked
    End Sub

    Private Sub cmbTipoSVMercato_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbTipoSVMercato.SelectedIndexChanged
        Try
            ' A cleared selection leaves gbSVFisso, lblFormulaSV and txtFormulaSV as they were.
            If cmbTipoSVMercato.SelectedItem Is Nothing Then Exit Sub
            ' The fixed-value group shows only when the chosen item is Fisso and market mode is
            ' active, while the formula label and box follow the Formula choice alone.
            gbSVFisso.Visible = (cmbTipoSVMercato.SelectedItem.idselezione = STRTG_tipoSV_Mercato.Fisso) And rbSV_Mercato.Checked
            lblFormulaSV.Visible = (cmbTipoSVMercato.SelectedItem.idSelezione = STRTG_tipoSV_Mercato.Formula)
            txtFormulaSV.Visible = (cmbTipoSVMercato.SelectedItem.idselezione = STRTG_tipoSV_Mercato.Formula)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub CmbTipoSVSelezione_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbTipoSVSelezione.SelectedIndexChanged
        Try
            ' No null check is made here, so a missing selection throws and is swallowed, leaving
            ' gbSVFisso unchanged.
            gbSVFisso.Visible = (CmbTipoSVSelezione.SelectedItem.idselezione = STRTG_tipoSV_Selezione.Fisso) And rbSV_Selezione.Checked
        Catch ex As Exception

        End Try
    End Sub
    Private Sub rbSVTipoDec_CheckedChanged(sender As Object, e As EventArgs) Handles rbSVTipoDec.CheckedChanged,
                                                                                     rbSVTipoInt.CheckedChanged,
                                                                                     rbSVTipoSTR.CheckedChanged,
                                                                                     rbSVTipoOdd.CheckedChanged,
                                                                                     rbSVTipoDateTime.CheckedChanged
        ' tipo variabile (decimale, stringa, intera,quota, datatime)
        txtSVValore.Visible = rbSVTipoSTR.Checked
        ' Exactly one value editor is visible, the one matching the checked type radio; if none is
        ' checked, all five are hidden.
        NUD_SV_Int.Visible = rbSVTipoInt.Checked
        NUD_SV_Dec.Visible = rbSVTipoDec.Checked
        DUD_SVOdd.Visible = rbSVTipoOdd.Checked
        SVDateTimePicker.Visible = rbSVTipoDateTime.Checked
    End Sub

    Private Sub DUD_Quota2_LostFocus(sender As Object, e As EventArgs)
        ' Passes the control that lost focus to ValidaUDQuota with True as the second argument; no
        ' Handles clause is present, so this runs only where it has been attached with AddHandler.
        ValidaUDQuota(sender, True)
    End Sub
    Private Sub CmbDeltaTipoTrading_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbDeltaTipoTrading.SelectedIndexChanged
        If fasecaricamento Then Exit Sub
        ' Index 0 shows the ticks editor and any higher index shows the decimal one; a selection
        ' of -1 hides both.
        NUP_TicksTrading.Visible = CmbDeltaTipoTrading.SelectedIndex = 0
        NUD_DecTrading.Visible = CmbDeltaTipoTrading.SelectedIndex > 0
    End Sub
    Private Sub CmbDeltaTipoAttivaA_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbDeltaTipoAttivaA.SelectedIndexChanged
        If fasecaricamento Then Exit Sub
        ' Same rule as the trading delta: index 0 means ticks, a higher index means a decimal
        ' value.
        NUP_SL_ATTIVA.Visible = CmbDeltaTipoAttivaA.SelectedIndex = 0
        NUD_Dec_Attiva_A.Visible = CmbDeltaTipoAttivaA.SelectedIndex > 0
    End Sub
    Private Sub CmbDeltaTipoPiazzaA_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbDeltaTipoPiazzaA.SelectedIndexChanged
        If fasecaricamento Then Exit Sub
        ' Same rule again for the placement delta pair.
        NUP_SL_PIAZZA.Visible = CmbDeltaTipoPiazzaA.SelectedIndex = 0
        NUD_Dec_Piazza_A.Visible = CmbDeltaTipoPiazzaA.SelectedIndex > 0
    End Sub
    Private Sub CmbTipoQuotaCashout_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbTipoQuotaCashout.SelectedIndexChanged
        ' The cashout price control is visible only for the fifth entry, index 4.
        Quota_Cashout.Visible = CmbTipoQuotaCashout.SelectedIndex = 4
    End Sub
    Private Sub chkRipetiSuccesso_CheckedChanged(sender As Object, e As EventArgs) Handles chkRipetiSuccesso.CheckedChanged
        ' The repeat count is enabled only when both chkTrading and chkRipetiSuccesso are checked;
        ' this handler runs only when chkRipetiSuccesso changes.
        NUD_NR_RIP.Enabled = chkTrading.Checked And chkRipetiSuccesso.Checked
    End Sub
    ''' <summary>
    ''' Drawing for these four combos is handed to BT_COMBO_DrawItem2 with the same arguments.
    ''' </summary>
    Private Sub COMBO2_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles CmbMercatoAzione.DrawItem, CmbRegola.DrawItem, CmbTipoSVSelezione.DrawItem, cmbTipoSVMercato.DrawItem
        ' Disegna i Combo Con id non = 100000
        BT_COMBO_DrawItem2(sender, e)
    End Sub
    ''' <summary>
    ''' Drawing for all the combos listed here is handed to BT_COMBO_DrawItem.
    ''' </summary>
    Private Sub CmbPriorita_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) _
    Handles CmbPriorita.DrawItem, CmbPersistenza.DrawItem, CmbTipoQuotaCashout.DrawItem, cmbPuntaBanca.DrawItem, CmbPuntaBancaCanc.DrawItem, CmbPuntaBancaScCond.DrawItem,
    CmbTipoDutching.DrawItem, CmbPuntaBancaDutching.DrawItem, cmbCriterioSelezioniDutching.DrawItem, cmbDutchingTipoQuote.DrawItem,
    CmbDeltaTipoTrading.DrawItem, CmbDeltaTipoAttivaA.DrawItem, CmbDeltaTipoPiazzaA.DrawItem, cmbPersistenzaDutching.DrawItem, cmbPersistenzaCashOut.DrawItem,
    cmbPuntaBancaSposta.DrawItem, cmbNomiMercatiDutching.DrawItem, CmbTipoImportoDutching.DrawItem, CmbSVDoveImportoDut.DrawItem, CmbImportoDutVP.DrawItem,
    CmbPiuMeno.DrawItem, CmbDeltaTipo.DrawItem,
    CmbPersistenzaSegnali.DrawItem
        ' Disegna i Combo Con id  = 100000 (utilizzo il codice se voglio dimensionare
        ' più ampiamente la larghezza del combo facendolo sporgere
        BT_COMBO_DrawItem(sender, e)
    End Sub

    ''' <summary>
    ''' The exclusion works one way only: checking chkFOKIstPiazza clears chkpiazzafok, while
    ''' unchecking it leaves chkpiazzafok untouched.
    ''' </summary>
    Private Sub chkFOKIstPiazza_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkFOKIstPiazza.CheckedChanged
        ' verifica se la piazza è impostata in FOK non ha senso verificare la piazzafok senza
        ' piazzare :)
        If chkFOKIstPiazza.Checked Then chkpiazzafok.Checked = False
    End Sub

    Private Sub rbMsgFile_CheckedChanged(sender As Object, e As EventArgs) Handles rbMsgFile.CheckedChanged, rbMsgFinOutput.CheckedChanged, rbMsgNote.CheckedChanged, rbMsgLogAutomazione.CheckedChanged
        ' abilita o disabilita il txt nome file immagine
        txtMsgNomeFile.Enabled = rbMsgFile.Checked
        ' The date option is enabled for the file, final-output and notes targets but not for
        ' rbMsgLogAutomazione.
        chkMsgConData.Enabled = (rbMsgFile.Checked Or rbMsgFinOutput.Checked Or rbMsgNote.Checked)
    End Sub
    Private Sub cmbNomiMercatiDutching_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNomiMercatiDutching.SelectedIndexChanged
        ' Unlike the two handlers below, this one does not check fasecaricamento, so it also calls
        ' ScriviNomiSelDutching during loading.
        ScriviNomiSelDutching()
    End Sub
    Private Sub cmbCriterioSelezioniDutching_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCriterioSelezioniDutching.SelectedIndexChanged
        If fasecaricamento Then Exit Sub
        ' The label and the market-name combo are shown only for criterion index 1, and the names
        ' are then rewritten.
        lblDutchingNomiRif.Visible = cmbCriterioSelezioniDutching.SelectedIndex = 1
        cmbNomiMercatiDutching.Visible = cmbCriterioSelezioniDutching.SelectedIndex = 1
        ScriviNomiSelDutching()
    End Sub
    Private Sub chkInvertiDutching_CheckedChanged(sender As Object, e As EventArgs) Handles chkInvertiDutching.CheckedChanged
        If fasecaricamento Then Exit Sub
        ScriviNomiSelDutching()
    End Sub

    Private Sub BtnFileMsg_Click(sender As Object, e As EventArgs) Handles BtnFileMsg.Click
        Try
            With SaveFileDialog1
                ' The dialog starts in GLOBAL_cartellafilescomuni with msg.txt and a text-file
                ' filter.
                .InitialDirectory = GLOBAL_cartellafilescomuni
                .FileName = "msg.txt"
                .Filter = My.Resources.RisorseBT.File_Di_Testo & " | *.txt"
                .DefaultExt = "txt"
                .Title = My.Resources.RisorseBT.File_Di_Testo
            End With
            ' The chosen path is copied only on OK, so cancelling keeps the previous file name.
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                txtMsgNomeFile.Text = SaveFileDialog1.FileName
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim descrizioneMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    Private Sub CmbDeltaTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDeltaTipo.SelectedIndexChanged
        ' Tipo delta selezionato durante piazzamento
        If fasecaricamento Then Exit Sub
        ' Index 0 shows NUP_Ticks, any higher index shows NUP_Dec, and -1 hides both.
        NUP_Ticks.Visible = CmbDeltaTipo.SelectedIndex = 0
        NUP_Dec.Visible = CmbDeltaTipo.SelectedIndex > 0
    End Sub
    Private Sub btnEvidColore_Click(sender As Object, e As EventArgs) Handles btnEvidColore.Click
        ' The dialog is seeded with the button's current colour. On OK the back colour becomes the
        ' pick and the text colour comes from IdealTextColor of that pick; cancelling changes
        ' nothing.
        ColorDialog1.Color = btnEvidColore.BackColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            btnEvidColore.BackColor = ColorDialog1.Color
            btnEvidColore.ForeColor = IdealTextColor(ColorDialog1.Color)
        End If
    End Sub

    ''' <summary>
    ''' Checks the price control by its cmbTipoQuota index and stops at the first gap found: index 0
    ''' always fails, 11 needs a cmbQuotaVP choice, 12 and 13 need a non-blank formula that passes
    ''' ValidaformulaNumero, 14 needs a variable name, and 8 needs at least one of the three
    ''' match-state boxes. Any other index passes, and an exception returns False.
    ''' </summary>
    Private Function VerificaDefinizioneSingolaQuota(ByRef ctlQuota As ctlSingolaQuota) As Boolean
        ' verifica che la quota sia definita correttamente
        Try
            If ctlQuota.cmbTipoQuota.SelectedIndex = 0 Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Quota, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Return False
            ElseIf ctlQuota.cmbTipoQuota.SelectedIndex = 11 Then
                If ctlQuota.cmbQuotaVP.SelectedIndex = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_Selezionare_il_valore_predefinito, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 250, 200, True, "")
                    Return False
                End If
            ElseIf ctlQuota.cmbTipoQuota.SelectedIndex = 12 Or ctlQuota.cmbTipoQuota.SelectedIndex = 13 Then
                ' The text is trimmed first, so a formula of only spaces counts as missing rather
                ' than as a wrong formula.
                If ctlQuota.txtFormulaQuota.Text.Trim.Length = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_FormulaQuota, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                ElseIf Not ValidaformulaNumero(ctlQuota.txtFormulaQuota.Text.Trim) Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_FormulaQuota_Errata, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If
            ElseIf ctlQuota.cmbTipoQuota.SelectedIndex = 14 Then
                If ctlQuota.txtNomeSV.Text.Trim.Length = 0 Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_SVNome, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If
            ElseIf ctlQuota.cmbTipoQuota.SelectedIndex = 8 Then
                ' Fails only when none of the partial, total and unmatched boxes is checked; any
                ' one of them is enough.
                If Not ctlQuota.chkScPr_Parz.Checked AndAlso Not ctlQuota.chkScPr_Tot.Checked AndAlso Not ctlQuota.chkScPr_NonAbb.Checked Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.DM_StatoAbbinamento, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the price description in two parts: a " @ ..." part from the price type, then, for
    ''' indexes 1 through 10 and 12 or 13, the value or delta. An exception returns an empty string.
    ''' </summary>
    Private Function getDescrSingolaQuota(ByRef ctlQuota As ctlSingolaQuota) As String
        ' descrizione testuale della quota impostata
        Dim descr As String = ""
        Try
            If ctlQuota.cmbTipoQuota.SelectedIndex = 11 Then
                ' At index 11 with no cmbQuotaVP choice nothing is added here, and since 11 also
                ' gets no delta part, the result is "".
                If ctlQuota.cmbQuotaVP.SelectedIndex > 0 Then
                    descr = descr & " @ [" & ctlQuota.cmbQuotaVP.SelectedItem.ToString & "]"
                End If
            ElseIf ctlQuota.cmbTipoQuota.SelectedIndex = 12 Or ctlQuota.cmbTipoQuota.SelectedIndex = 13 Then
                descr = descr & " @ [" & ctlQuota.txtFormulaQuota.Text & "]"
            ElseIf ctlQuota.cmbTipoQuota.SelectedIndex = 14 Then
                descr = descr & " @ [" & ctlQuota.txtNomeSV.Text & "]"
            Else
                ' Every index not handled above uses the combo's own text, including index 0.
                descr = descr & " @ " & ctlQuota.cmbTipoQuota.Text
            End If

            If ctlQuota.cmbTipoQuota.SelectedIndex = 1 Then
                ' Index 1 adds the typed price. If cmbTipoQuota.Text is X and DUD_Quota.Text is
                ' 2.5, the result is " @ X 2.5".
                descr = descr & " " & ctlQuota.DUD_Quota.Text
            ElseIf ctlQuota.cmbTipoQuota.SelectedIndex = 2 Or ctlQuota.cmbTipoQuota.SelectedIndex = 3 Or ctlQuota.cmbTipoQuota.SelectedIndex = 4 Or
                   ctlQuota.cmbTipoQuota.SelectedIndex = 6 Or ctlQuota.cmbTipoQuota.SelectedIndex = 5 Or ctlQuota.cmbTipoQuota.SelectedIndex = 7 Or
                   ctlQuota.cmbTipoQuota.SelectedIndex = 8 Or ctlQuota.cmbTipoQuota.SelectedIndex = 9 Or ctlQuota.cmbTipoQuota.SelectedIndex = 10 Or
                   ctlQuota.cmbTipoQuota.SelectedIndex = 12 Or ctlQuota.cmbTipoQuota.SelectedIndex = 13 Then
                ' Delta type 0 gives ticks. With CmbPiuMeno "+" and NUP_Ticks 3, " + 3 ticks" is
                ' appended; types 2 and 3 also add CmbDeltaTipo.Text after the NUP_Dec value.
                If ctlQuota.CmbDeltaTipo.SelectedIndex = 0 Then
                    descr = descr & " " & ctlQuota.CmbPiuMeno.Text & " " & ctlQuota.NUP_Ticks.Value.ToString & " ticks"
                ElseIf ctlQuota.CmbDeltaTipo.SelectedIndex = 1 Then
                    descr = descr & " " & ctlQuota.CmbPiuMeno.Text & " " & ctlQuota.NUP_Dec.Value.ToString
                ElseIf ctlQuota.CmbDeltaTipo.SelectedIndex = 2 Then
                    descr = descr & " " & ctlQuota.CmbPiuMeno.Text & " " & ctlQuota.NUP_Dec.Value.ToString & " " & ctlQuota.CmbDeltaTipo.Text
                ElseIf ctlQuota.CmbDeltaTipo.SelectedIndex = 3 Then
                    descr = descr & " " & ctlQuota.CmbPiuMeno.Text & " " & ctlQuota.NUP_Dec.Value.ToString & " " & ctlQuota.CmbDeltaTipo.Text
                End If
            End If
            Return descr
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub chkSegnaliBanca_CheckedChanged(sender As Object, e As EventArgs) Handles chkSegnaliBanca.CheckedChanged
        ' The lay-signal price, its limit-ignore option and its stake are all enabled only while
        ' chkSegnaliBanca is checked.
        Quota_Segnale_Banca.Enabled = chkSegnaliBanca.Checked
        chkIgnoraLimitiQuoteBanca.Enabled = chkSegnaliBanca.Checked
        ' 03 05 2024
        StakeBancaSegnali.Enabled = chkSegnaliBanca.Checked
    End Sub

    Private Sub chkSegnaliPunta_CheckedChanged(sender As Object, e As EventArgs) Handles chkSegnaliPunta.CheckedChanged
        ' The back-signal price, its limit-ignore option and its stake follow chkSegnaliPunta the
        ' same way.
        Quota_Segnale_Punta.Enabled = chkSegnaliPunta.Checked
        chkIgnoraLimitiQuotePunta.Enabled = chkSegnaliPunta.Checked
        ' 03 05 2024
        StakePuntaSegnali.Enabled = chkSegnaliPunta.Checked
    End Sub

    Private Sub rbTutteLeSelezioni_CheckedChanged(sender As Object, e As EventArgs) Handles rbTutteLeSelezioni.CheckedChanged
        ' The selection panel is usable only when the all-selections option is not checked; the
        ' same panel is also driven by the handlers for rbSV_Mercato and rbTutteLeSelSposta.
        PanelSelezione.Enabled = rbTutteLeSelezioni.Checked = False
    End Sub

    Private Sub rbTutteLeSelSposta_CheckedChanged(sender As Object, e As EventArgs) Handles rbTutteLeSelSposta.CheckedChanged
        ' Same rule as above, applied for the move-bets option.
        PanelSelezione.Enabled = rbTutteLeSelSposta.Checked = False
    End Sub

    ''' <summary>
    ''' Runs disposeGraphicResources once the form raises Disposed.
    ''' </summary>
    Private Sub frmEditAzione_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Release from the graphic Disposables the GDI handles
        disposeGraphicResources()
    End Sub
End Class
