' Manages the edit-action dialog by showing, hiding and enabling its controls as radio buttons,
' check boxes and the action-type combo change, plus picking and previewing a sound file.
' CmbTipoAzione_SelectedIndexChanged moves the chosen type's panel into PanelParametri and resets
' the market group and selection panel. The check-box handlers then keep PanelSelezione in step
' with their boxes. The form and these handlers share PanelSelezione.Enabled, and whichever sets
' it last decides its state. Load runs three handlers by hand so that the enabled states match the
' values the caller already loaded.
Imports System.Net.Http.Headers
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json

Partial Public Class frmEditAzione
    Inherits Form

    ''' <summary>
    ''' Both radio buttons raise CheckedChanged on a switch, so this runs twice. Each visibility is
    ''' read from the final Checked values, so the second run leaves the right state. A hand-picked
    ''' list shows the checklist, the all/none buttons and the market-name combo, and a list built
    ''' from a condition shows only the list-name field.
    ''' </summary>
    Private Sub rbListaSelIndicate_CheckedChanged(sender As Object, e As EventArgs) Handles rbListaSelDaCond.CheckedChanged, rbListaSelIndicate.CheckedChanged
        Try
            chkListPosizioniDutching.Visible = rbListaSelIndicate.Checked
            BtnSelTutte.Visible = rbListaSelIndicate.Checked
            BtnSelNessuna.Visible = rbListaSelIndicate.Checked
            lblDutchingNomiRif.Visible = rbListaSelIndicate.Checked
            cmbNomiMercatiDutching.Visible = rbListaSelIndicate.Checked
            lblNotaDutching.Visible = rbListaSelIndicate.Checked
            lblNomeListaIdDutching.Visible = rbListaSelDaCond.Checked
            txtDutchingNomeListaId.Visible = rbListaSelDaCond.Checked
        Catch ex As Exception
            ' Reflection builds a signature text of the form
            ' "Namespace.frmEditAzione.Method(System.Object sender,System.EventArgs e)", with each
            ' parameter written as its type and name and joined by commas.
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim CurrentMethod As String = $"{method.ReflectedType.FullName}.{method.Name}({String.Join(",", method.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try

    End Sub

    ''' <summary>
    ''' Shows only the inputs for the chosen way of moving a bet: a target odds value, or a number
    ''' of ticks with its label.
    ''' </summary>
    Private Sub rbSpostaQuota_CheckedChanged(sender As Object, e As EventArgs) Handles rbSpostaTicks.CheckedChanged, rbSpostaQuota.CheckedChanged
        Quota_Sposta_A.Visible = rbSpostaQuota.Checked
        labelSpostaTicks.Visible = rbSpostaTicks.Checked
        NUD_SpostaTicks.Visible = rbSpostaTicks.Checked
    End Sub

    ''' <summary>
    ''' Only the source-odds input depends on these buttons; choosing rbSpostaDaTag just hides it
    ''' and its label.
    ''' </summary>
    Private Sub rbSpostaDaQuota_CheckedChanged(sender As Object, e As EventArgs) Handles rbSpostaDaQuota.CheckedChanged, rbSpostaDaTag.CheckedChanged
        Try
            Quota_Sposta_Da.Visible = rbSpostaDaQuota.Checked
            lbl_sposta_DA.Visible = rbSpostaDaQuota.Checked
        Catch ex As Exception
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim CurrentMethod As String = $"{method.ReflectedType.FullName}.{method.Name}({String.Join(",", method.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub

    Private Sub frmEditAzione_Load(sender As Object, e As EventArgs) Handles Me.Load
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        ' The caller fills the controls before showing the dialog; the dependent controls are
        ' brought in line with the boxes as they now stand.
        chkTrading_CheckedChanged(chkTrading, EventArgs.Empty)
        chkStopLoss_CheckedChanged(chkStopLoss, EventArgs.Empty)
        rbQuestoMercato_CheckedChanged(rbQuestoMercato, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Cancel leaves every control as it is and hides the dialog, as BtnOk does for OK.
    ''' </summary>
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        ' Hide, not Close, keeps the form instance and its control values available to the caller
        ' once the modal call returns.
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Puts the parameter panel of the chosen action type in PanelParametri and shows the market
    ''' group and the selection panel only for the types that use them.
    ''' </summary>
    Private Sub CmbTipoAzione_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoAzione.SelectedIndexChanged
        Try
            ' The control list is copied with ToList first, because removing items from
            ' PanelParametri.Controls while enumerating it directly would change the collection
            ' under the loop.
            For Each pn As Panel In PanelParametri.Controls.OfType(Of Panel).ToList
                PanelParametri.Controls.Remove(pn)
            Next
            ' These defaults are reset on every change, so each Case below sets only what differs
            ' from them, and a type that names neither group leaves both hidden.
            PanelParametri.Visible = True
            GroupMercato.Visible = False
            PanelSelezione.Visible = False
            PanelSelezione.Enabled = True

            Dim pannello As Panel = Nothing
            ' SelectedItem is read late-bound through idSelezione and compared with enum names as
            ' strings. An item whose idSelezione is "Cashout" matches the Cashout case, and an
            ' unmatched value leaves only the defaults above.
            Select Case CmbTipoAzione.SelectedItem.idSelezione
                Case STRTG_tipoAzione.Indefinita.ToString
                    PanelParametri.Visible = False

                Case STRTG_tipoAzione.PiazzaScommessa.ToString
                    pannello = PanelPiazza
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    ' The selection is disabled when every selection is targeted. The same
                    ' Not-checked rule appears for cancel, move and cash-out, so a later check-box
                    ' change gives the same result as reselecting the type.
                    PanelSelezione.Enabled = Not rbTutteLeSelezioni.Checked

                Case STRTG_tipoAzione.PiazzaSuSegnali.ToString
                    pannello = Panel_PiazzaSegnali
                    GroupMercato.Visible = True

                Case STRTG_tipoAzione.PiazzaScCondizionata.ToString
                    pannello = PanelPiazzaScCond
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True

                Case STRTG_tipoAzione.CancellaScommessa.ToString
                    pannello = PanelCancella
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = Not chkCancTutteSel.Checked

                Case STRTG_tipoAzione.SpostaScommesse.ToString
                    pannello = PanelSposta
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = Not rbTutteLeSelSposta.Checked

                Case STRTG_tipoAzione.Dutching.ToString
                    pannello = PanelDutching
                    GroupMercato.Visible = True

                Case STRTG_tipoAzione.Cashout.ToString
                    pannello = PanelCashout
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    PanelSelezione.Enabled = Not chkCashoutTot.Checked

                Case STRTG_tipoAzione.VoidSelezione.ToString
                    ' Voiding needs only the market and the selection.
                    PanelParametri.Visible = False
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True

                Case STRTG_tipoAzione.EvidenziaSelezione.ToString
                    pannello = PanelEvidenziaSel
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True

                Case STRTG_tipoAzione.MemorizzaValore.ToString
                    pannello = Panel_Stored_Values
                    GroupMercato.Visible = True
                    PanelSelezione.Visible = True
                    ' For example, rbSV_Selezione checked and chkSVTutteSel unchecked gives True,
                    ' while any other combination of the two gives False.
                    PanelSelezione.Enabled = rbSV_Selezione.Checked And Not chkSVTutteSel.Checked

                Case STRTG_tipoAzione.AggiungiMercatoAPreferiti.ToString
                    pannello = PanelAddPreferiti
                    GroupMercato.Visible = True

                Case STRTG_tipoAzione.ApriFinestraMercato.ToString
                    pannello = PanelApriFinestra
                    GroupMercato.Visible = True

                Case STRTG_tipoAzione.MostraMessaggio.ToString
                    pannello = PanelMessaggio

                Case STRTG_tipoAzione.RiproduciSuono.ToString
                    pannello = PanelSuono

                Case STRTG_tipoAzione.InviaEmail.ToString
                    pannello = PanelEmail

                Case STRTG_tipoAzione.MessaggioTelegram.ToString
                    pannello = Panel_Telegram

                Case STRTG_tipoAzione.ArrestaStrategia.ToString
                    pannello = PanelArrestaStrat

                Case STRTG_tipoAzione.ResettaEsecRegola.ToString, STRTG_tipoAzione.AttivaDisattivaRegola.ToString, STRTG_tipoAzione.SospendiRegola.ToString
                    ' The three rule actions share one panel: the state box is for switching a
                    ' rule on or off, the pause length for suspending it.
                    pannello = PanelResettaRegola
                    ' For the reset action both comparisons are False, so the state box and the
                    ' three pause controls are all hidden.
                    gbStatoRegola.Visible = CmbTipoAzione.SelectedItem.idSelezione = STRTG_tipoAzione.AttivaDisattivaRegola.ToString
                    Dim sospendi As Boolean = CmbTipoAzione.SelectedItem.idSelezione = STRTG_tipoAzione.SospendiRegola.ToString
                    NUD_Pausa.Visible = sospendi
                    lblPausaRegola.Visible = sospendi
                    lblsecondipausa.Visible = sospendi
            End Select

            ' Indefinita and VoidSelezione leave pannello as Nothing, so no panel is added and
            ' PanelParametri stays hidden.
            If pannello IsNot Nothing Then
                PanelParametri.Controls.Add(pannello)
                ' Setting Dock to Fill after adding makes the panel take the whole of
                ' PanelParametri. This works whatever size it was given in the designer.
                pannello.Dock = DockStyle.Fill
                pannello.Visible = True
            End If
        Catch ex As Exception
            Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim CurrentMethod As String = $"{method.ReflectedType.FullName}.{method.Name}({String.Join(",", method.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub

    Private Sub rbQuestoMercato_CheckedChanged(sender As Object, e As EventArgs) Handles rbQuestoMercato.CheckedChanged, rbAltroMercato.CheckedChanged
        ' The market type is asked only when the action works on another market.
        CmbMercatoAzione.Enabled = rbAltroMercato.Checked
    End Sub

    Private Sub cmbPuntaBanca_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPuntaBanca.SelectedIndexChanged
        ' Index 0 calls SetPunta. Any other index, including -1 when nothing is selected, calls
        ' setbanca.
        If cmbPuntaBanca.SelectedIndex = 0 Then
            Stake_Piazza.SetPunta()
        Else
            Stake_Piazza.setbanca()
        End If
    End Sub

    ''' <summary>
    ''' Load also calls this, so the five controls start out matching the saved trading box.
    ''' </summary>
    Private Sub chkTrading_CheckedChanged(sender As Object, e As EventArgs) Handles chkTrading.CheckedChanged
        ' The closing-trade settings apply only when trading is ticked.
        CmbDeltaTipoTrading.Enabled = chkTrading.Checked
        NUP_TicksTrading.Enabled = chkTrading.Checked
        NUD_DecTrading.Enabled = chkTrading.Checked
        chkSmart.Enabled = chkTrading.Checked
        chkRipetiSuccesso.Enabled = chkTrading.Checked
    End Sub

    ''' <summary>
    ''' Load also calls this, so the offsets, decimals and the two options start out matching the
    ''' saved stop-loss box.
    ''' </summary>
    Private Sub chkStopLoss_CheckedChanged(sender As Object, e As EventArgs) Handles chkStopLoss.CheckedChanged
        ' The stop-loss offsets and options apply only when stop loss is ticked.
        CmbDeltaTipoAttivaA.Enabled = chkStopLoss.Checked
        CmbDeltaTipoPiazzaA.Enabled = chkStopLoss.Checked
        NUP_SL_ATTIVA.Enabled = chkStopLoss.Checked
        NUP_SL_PIAZZA.Enabled = chkStopLoss.Checked
        NUD_Dec_Attiva_A.Enabled = chkStopLoss.Checked
        NUD_Dec_Piazza_A.Enabled = chkStopLoss.Checked
        chkInseguiSL.Enabled = chkStopLoss.Checked
        chkSmartSL.Enabled = chkStopLoss.Checked
    End Sub

    ''' <summary>
    ''' This overrides whatever the type combo last set. It uses the same condition as the
    ''' CancellaScommessa case, so the two always agree.
    ''' </summary>
    Private Sub chkCancTutteSel_CheckedChanged(sender As Object, e As EventArgs) Handles chkCancTutteSel.CheckedChanged
        ' Cancelling on every selection needs no selection.
        PanelSelezione.Enabled = Not chkCancTutteSel.Checked
    End Sub

    ''' <summary>
    ''' The type combo never resets gbTipoCO, so this handler alone decides its enabled state, which
    ''' persists across action-type changes.
    ''' </summary>
    Private Sub chkCashoutTot_CheckedChanged(sender As Object, e As EventArgs) Handles chkCashoutTot.CheckedChanged
        ' A total cash-out works on the whole market, so neither the selection nor the
        ' selection/distributed choice applies.
        PanelSelezione.Enabled = Not chkCashoutTot.Checked
        gbTipoCO.Enabled = Not chkCashoutTot.Checked
    End Sub

    ''' <summary>
    ''' Picks the sound file. Paths under the application or common data folder are stored as
    ''' placeholders, as the options dialog stores its sounds.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The dialog and the label are passed to ScegliFileSuono, and the chosen path ends up as
        ' the label text that Button2 later reads.
        ScegliFileSuono(OpenFileDialog1, lblPercorsoSuono)
    End Sub

    ''' <summary>
    ''' Plays the chosen sound file; a missing file plays nothing.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The placeholder prefixes are replaced with the startup folder and the common data folder
        ' to get a real path before the existence check.
        Dim percorso As String = lblPercorsoSuono.Text.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)
        ' The existence check means that a stale or edited path does nothing instead of reaching
        ' the player.
        If IO.File.Exists(percorso) Then PlayWavAsync(percorso)
    End Sub

End Class
