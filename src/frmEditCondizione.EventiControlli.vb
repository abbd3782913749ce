' Event handlers for the condition-editing form that keep its inputs consistent with the user's
' current choices. Radio buttons and combo selections toggle the visibility or enabled state of
' related numeric, text and combo inputs, set unit labels and decimal places, and check or uncheck
' a whole checked list. Several handlers are wired to a group of radio buttons, so each recomputes
' state from all of them rather than from the sender. The odd-value box filters keystrokes and
' revalidates through ValidaUDQuota on Enter and on focus loss. The two delta handlers do nothing
' while fasecaricamento is True.
Partial Public Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles all four time options: the minute input, its label and its operator combo are shown
    ''' for first half, second half or any time, and hidden when none of those three is checked, as
    ''' when the interval option is selected.
    ''' </summary>
    Private Sub rbPrimoTempo_CheckedChanged(sender As Object, e As EventArgs) Handles rbTempoQualsiasi.CheckedChanged, rbSecondoTempo.CheckedChanged, rbPrimoTempo.CheckedChanged, rbTempoIntervallo.CheckedChanged
        NUP_MinutoPartita.Visible = rbPrimoTempo.Checked Or rbSecondoTempo.Checked Or rbTempoQualsiasi.Checked
        lblMinutoPartita.Visible = rbPrimoTempo.Checked Or rbSecondoTempo.Checked Or rbTempoQualsiasi.Checked
        CmbOperatore18.Visible = rbPrimoTempo.Checked Or rbSecondoTempo.Checked Or rbTempoQualsiasi.Checked
    End Sub

    Private Sub cmbUnitaTennisRisRel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnitaTennisRisRel.SelectedIndexChanged
        ' Copies the chosen unit text into the label next to the relative tennis result value.
        lblTennisUnitaRel.Text = cmbUnitaTennisRisRel.Text
    End Sub

    'SV
    Private Sub rbCOValoreFisso_CheckedChanged(sender As Object, e As EventArgs) Handles rbCOValoreFisso.CheckedChanged, rbCOPercEsp.CheckedChanged, rbCOPercCassa.CheckedChanged
        ' A fixed value puts the currency symbol from BTNUMBERFORMAT beside the reference value;
        ' either percentage option puts a percent sign there instead.
        If rbCOValoreFisso.Checked Then
            CtlbtRefValueCO.lblCurrency.Text = BTNUMBERFORMAT.CurrencySymbol
        Else
            CtlbtRefValueCO.lblCurrency.Text = "%"
        End If
    End Sub

    Private Sub rbPLContoUltimeOre_CheckedChanged(sender As Object, e As EventArgs) Handles rbPLContoUltimeOre.CheckedChanged, rbOggiPLconto.CheckedChanged, rbPLContoUltMin.CheckedChanged
        ' The amount input is enabled for both the last-hours and last-minutes options, and the
        ' unit label names minutes or hours to match; for the today option the input is disabled
        ' and the label cleared.
        NUD_PLConto_Ore.Enabled = rbPLContoUltimeOre.Checked Or rbPLContoUltMin.Checked

        If rbPLContoUltMin.Checked Then
            lblPLContoUnita.Text = My.Resources.RisorseBT.TIME_Minuti
        ElseIf rbPLContoUltimeOre.Checked Then
            lblPLContoUnita.Text = My.Resources.RisorseBT.TIME_Ore
        Else
            lblPLContoUnita.Text = ""
        End If
    End Sub

    Private Sub btnSelTuttiTipiMKT_Click(sender As Object, e As EventArgs) Handles btnSelTuttiTipiMKT.Click
        Try
            ' The loop runs i from 1 to Count and uses i - 1, so it covers indices 0 to Count - 1;
            ' an empty list makes it run zero times.
            For i As Integer = 1 To chkListTipiMKTPLConto.Items.Count
                chkListTipiMKTPLConto.SetItemChecked(i - 1, True)
            Next
        Catch ex As Exception
            Dim currentMethod As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", currentMethod.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub btnSelNessunoTipiMKT_Click(sender As Object, e As EventArgs) Handles btnSelNessunoTipiMKT.Click
        Try
            ' Same loop as the select-all button, unchecking each item instead.
            For i As Integer = 1 To chkListTipiMKTPLConto.Items.Count
                chkListTipiMKTPLConto.SetItemChecked(i - 1, False)
            Next
        Catch ex As Exception
            Dim currentMethod As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", currentMethod.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub DUD_QUOTE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DUD_SVOdd.KeyPress
        Try
            ' Warns when the typed separator is the opposite of the locale's decimal separator,
            ' for example typing '.' where BTNUMBERFORMAT uses ','. The warning does not set
            ' Handled itself; whether the key is kept is decided by the filter below.
            If (e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = ",") Or (e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = ".") Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
            ' Enter runs validation through ValidaUDQuota. Any other key is discarded unless it is
            ' numeric, the locale decimal separator or backspace, so backspace keeps the field
            ' editable.
            If e.KeyChar = Chr(13) Then 'ENTER
                ValidaUDQuota(sender, True)
            ElseIf Not (IsNumeric(e.KeyChar) Or (e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator) Or (e.KeyChar = vbBack)) Then
                e.Handled = True
            End If
        Catch ex As Exception
            Dim currentMethod As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            String.Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, String.Join(",", currentMethod.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub btnGuidaVariabili_Click(sender As Object, e As EventArgs) Handles btnGuidaVariabili.Click
        ' Updates LASTACTIVITYTIME so this click counts as user activity.
        LASTACTIVITYTIME = Now

        Try
            Dim Link As String = ""
            ' The link is chosen by ExchangeJurisdiction and, for IT, by MODOXTRADER, then decoded
            ' with AESD using API_KEY. COM and ES pass the same encoded value, and any other
            ' jurisdiction leaves Link empty.
            If ExchangeJurisdiction = "IT" Then
                If MODOXTRADER Then
                    Link = AESD("0LFm+TsG0gg5IXTlZ/ZEHy==Bkk49RW90Bad5pIZztfnreuZiiGw1asyrJbYgUMAE/Mw7uhfWMnNpQpmCqIvaZe2M8oNW7yOqvae0DYruOEcS+2nVxSojOI5u1Gm8LrwSuWwFpTFtXvUWyuyNZIWjE+o", API_KEY)
                Else
                    Link = AESD("6ozoZ4+UtHHxD8759TqVIy==GVsJhMpgJK5QJLLHqN2vH7yRWF3OmGVeRQQ7BAiHU3AmsE3/4xwEt1bd7vCDV0bBt6qQJLdYbQUbdZROxs6EGM1u+2EaCCtC3gc9C5zWrhzj49qmIuDcAw1Amf2H/WsOAAFIqIPBfdaRZNTodGWsMfJ4Xxy/1sC27Bz0drbo5b1=", API_KEY)
                End If
            ElseIf ExchangeJurisdiction = "COM" Then
                Link = AESD("5fAbwOpQy7QnF1RkdQ6W6E==UWgIOwUtHNePoB3QU1xfu/4tMjZY5PEks+nUo1Wo1KijjuOOUq8kZUux0x9DhJnTbzw/Eg+XJusTHCQsVSRWLazZhrXAmu4b2EhEfoYF0Rtg6Nqmm4Qq7u7J9OrJkZwAV+FGVvOo2F2KiXaoJusep5HvXsljC2d5daiHGmU69r8=", API_KEY)
            ElseIf ExchangeJurisdiction = "ES" Then
                Link = AESD("5fAbwOpQy7QnF1RkdQ6W6E==UWgIOwUtHNePoB3QU1xfu/4tMjZY5PEks+nUo1Wo1KijjuOOUq8kZUux0x9DhJnTbzw/Eg+XJusTHCQsVSRWLazZhrXAmu4b2EhEfoYF0Rtg6Nqmm4Qq7u7J9OrJkZwAV+FGVvOo2F2KiXaoJusep5HvXsljC2d5daiHGmU69r8=", API_KEY)
            End If

            ' The decoded text is handed to explorer.exe as its argument through the shell. A
            ' failure here or in decoding is shown to the user as a warning that carries the
            ' method name from NomeMetodo and the exception message.
            Process.Start(New ProcessStartInfo() With {.UseShellExecute = True, .FileName = "explorer.exe", .Arguments = Link})

        Catch ex As Exception
            Dim currentMethod As Reflection.MethodBase = Reflection.MethodInfo.GetCurrentMethod()
            ShowBT_MSGBOX(Me, NomeMetodo(currentMethod) & vbCrLf & ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub rbTempoFa2_CheckedChanged(sender As Object, e As EventArgs) Handles rbTempoFa2.CheckedChanged, rbAdesso2.CheckedChanged
        ' The interval input and its unit combo are usable only while the time-ago option is
        ' checked, and are disabled for the now option.
        NudTempoFa2.Enabled = rbTempoFa2.Checked
        CmbUnitaTempoFa2.Enabled = rbTempoFa2.Checked
    End Sub

    Private Sub rbTempoFa1_CheckedChanged(sender As Object, e As EventArgs) Handles rbAdesso1.CheckedChanged, rbTempoFa1.CheckedChanged
        ' Same rule for the first time reference.
        NudTempoFa1.Enabled = rbTempoFa1.Checked
        CmbUnitaTempoFa1.Enabled = rbTempoFa1.Checked
    End Sub

    'SV
    Private Sub rbSVTipoDec_CheckedChanged(sender As Object, e As EventArgs) Handles rbSVTipoDec.CheckedChanged, rbSVTipoInt.CheckedChanged, rbSVTipoSTR.CheckedChanged, rbSVTipoOdd.CheckedChanged, rbSVTipoDateTime.CheckedChanged
        ' Each value type shows only its own editor. Text uses the text box with the text operator
        ' combo, while decimal, integer, odd and date-time share the numeric operator combo, each
        ' with its own input.
        CmbOpTestoSV.Visible = rbSVTipoSTR.Checked
        NUD_SV_Dec.Visible = rbSVTipoDec.Checked
        NUD_SV_Int.Visible = rbSVTipoInt.Checked
        txtSVValore.Visible = rbSVTipoSTR.Checked
        CmbOperatore26.Visible = rbSVTipoDec.Checked Or rbSVTipoInt.Checked Or rbSVTipoOdd.Checked Or rbSVTipoDateTime.Checked
        DUD_SVOdd.Visible = rbSVTipoOdd.Checked
        gbSVDateTime.Visible = rbSVTipoDateTime.Checked
    End Sub

    'SV
    Private Sub rbSVMercato_CheckedChanged(sender As Object, e As EventArgs) Handles rbSVSelezione.CheckedChanged, rbSVMercato.CheckedChanged, rbSVStrategia.CheckedChanged
        ' The selection panel is enabled only when neither the market nor the strategy scope is
        ' checked, which is the case for the selection option.
        PanelSelezione.Enabled = Not (rbSVMercato.Checked) And Not (rbSVStrategia.Checked)
    End Sub

    Private Sub DUD_SVOdd_LostFocus(sender As Object, e As EventArgs) Handles DUD_SVOdd.LostFocus
        ' Revalidates the odd value when the box loses focus, matching the Enter path in the key
        ' handler.
        ValidaUDQuota(sender, True)
    End Sub

    Private Sub cmbTipoQuotaValQuota_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoQuotaValQuota.SelectedIndexChanged
        ' The exclusion checkbox is enabled only for odd-type indices 1 and 2.
        chkEscludiMieScPrimoLiv.Enabled = cmbTipoQuotaValQuota.SelectedIndex = 1 Or cmbTipoQuotaValQuota.SelectedIndex = 2
    End Sub

    Private Sub CmbCondizioni_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbTipoQuotaValQuota.DrawItem, CmbOperatore.DrawItem, CmbOperatore2.DrawItem, CmbOperatore3.DrawItem, CmbUnita.DrawItem, cmbPuntaBanca2.DrawItem, CmbGol2.DrawItem, CmbGol1.DrawItem, CmbOperatore5.DrawItem, CmbOperatore6.DrawItem, CmbOperatore7.DrawItem, CmbLato.DrawItem, CmbOperatore8.DrawItem, CmbOperatore9.DrawItem, CmbOperatore10.DrawItem, CmbStatoMercato.DrawItem, CmbPiuOMeno.DrawItem, CmbOperatore11.DrawItem, CmbOperatore12.DrawItem, CmbOperatore13.DrawItem, CmbTipoEvento.DrawItem, CmbCasaOspite.DrawItem, CmbLatoMieSc.DrawItem, CmbOperatore14.DrawItem, CmbOperatore4.DrawItem, CmbOperatore15.DrawItem, CmbPiuOMeno2.DrawItem, CmbOperatore16.DrawItem, CmbParametroB.DrawItem, CmbParametroA.DrawItem, CmbOperatore17.DrawItem, CmbPiuOMeno3.DrawItem, CmbOperatore18.DrawItem, CmbOperatore19.DrawItem, CmbUnita2.DrawItem, CmbSetVinti2.DrawItem, CmbGiochiVinti1.DrawItem, CmbSetVinti1.DrawItem, CmbPuntiVinti2.DrawItem, CmbGiochiVinti2.DrawItem, CmbPuntiVinti1.DrawItem, CmbOperatore20.DrawItem, CmbPiuOMeno4.DrawItem, cmbUnitaTennisRisRel.DrawItem, CmbOperatore21.DrawItem, CmbLato2.DrawItem, CmbOperatore22.DrawItem, CmbOperatore23.DrawItem, CmbOperatore24.DrawItem, cmbTipoQuotaBCS.DrawItem, cmbTipoQuotaACS.DrawItem, CmbPiuOMeno5.DrawItem, CmbUnitaTempoFa2.DrawItem, CmbUnitaTempoFa1.DrawItem, CmbOperatore25.DrawItem, CmbTipoValoreScambiato.DrawItem, CmbOperatore26.DrawItem, CmbOpTestoSV.DrawItem, CmbPiuOMenoDateSV.DrawItem, cmbMotivoSosp.DrawItem, CmbRaceStatus.DrawItem, CmbOperatore27.DrawItem, CmbTipoRaceTimer.DrawItem, CmbSelectionStatus.DrawItem, CmbOperatore28.DrawItem, CmbSelOrd.DrawItem, CmbDeltaTipo.DrawItem, CmbDeltaTipoStorico.DrawItem
        ' Delegates owner drawing for every listed combo to the shared BT_COMBO_DrawItem routine;
        ' a new combo is drawn this way only if it is added to this Handles list.
        BT_COMBO_DrawItem(sender, e)
    End Sub

    Private Sub COMBO2_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbTipoMercato.DrawItem, CmbRegola.DrawItem, CmbSceltaMercato.DrawItem
        ' These three combos use the second shared drawing routine, BT_COMBO_DrawItem2.
        BT_COMBO_DrawItem2(sender, e)
    End Sub

    Private Sub rbDateTimeFisso_CheckedChanged(sender As Object, e As EventArgs) Handles rbDateTimeAttuale.CheckedChanged, rbDateTimeFisso.CheckedChanged
        ' The date-time picker is editable only for the fixed-value option; the current-time
        ' option disables it.
        SVDateTimePicker.Enabled = rbDateTimeFisso.Checked
    End Sub

    Private Sub CmbTipoEvento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoEvento.SelectedIndexChanged
        ' Event-type index 8 takes a value with two decimal places, and every other index takes
        ' whole numbers.
        If CmbTipoEvento.SelectedIndex = 8 Then
            NUP_EventiSquadra.DecimalPlaces = 2
        Else
            NUP_EventiSquadra.DecimalPlaces = 0
        End If
    End Sub

    Private Sub CmbStatoMercato_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbStatoMercato.SelectedIndexChanged
        ' The suspension-reason label and combo appear only when the market-state index is 1.
        lblMotivoSosp.Visible = CmbStatoMercato.SelectedIndex = 1
        cmbMotivoSosp.Visible = CmbStatoMercato.SelectedIndex = 1
    End Sub

    Private Sub PanelPrimoLiv_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelPrimoLiv.Paint

    End Sub

    Private Sub CmbTipoRaceTimer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoRaceTimer.SelectedIndexChanged
        ' Indices 0 and 1 are measured in seconds and indices 2 and 3 in percent. Any other index,
        ' including -1 for no selection, leaves the label text unchanged.
        Select Case CmbTipoRaceTimer.SelectedIndex
            Case 0, 1 'corsa val assoluto ''corsa val relativo
                lblRaceTimerUnita.Text = My.Resources.RisorseBT.TIME_Secondi
            Case 2, 3 'race timer attuale ''race timer residuo
                lblRaceTimerUnita.Text = "%"
        End Select
    End Sub

    Private Sub rbContaNumero_CheckedChanged(sender As Object, e As EventArgs) Handles rbContaValore.CheckedChanged, rbContaNumero.CheckedChanged
        ' Counting by number uses whole values; counting by value uses two decimals.
        If rbContaNumero.Checked Then
            NUP_NScomm.DecimalPlaces = 0
        Else
            NUP_NScomm.DecimalPlaces = 2
        End If
    End Sub

    Private Sub CmbDeltaTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDeltaTipo.SelectedIndexChanged
        ' Returns without touching visibility while fasecaricamento is True.
        If fasecaricamento Then Exit Sub
        ' Index 0 shows the ticks input and any later index shows the decimal input; with no
        ' selection (-1) both are hidden.
        NUD_ConfrontoSelTicks.Visible = CmbDeltaTipo.SelectedIndex = 0
        NUD_ConfrontoSelDec.Visible = CmbDeltaTipo.SelectedIndex > 0
    End Sub

    Private Sub CmbDeltaTipoStorico_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDeltaTipoStorico.SelectedIndexChanged
        ' Same rule as CmbDeltaTipo, applied to the historical comparison inputs.
        If fasecaricamento Then Exit Sub
        NUD_ConfrontoSelTicksCS.Visible = CmbDeltaTipoStorico.SelectedIndex = 0
        NUD_ConfrontoSelDecCS.Visible = CmbDeltaTipoStorico.SelectedIndex > 0
    End Sub


End Class
