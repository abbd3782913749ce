''' <summary>
''' A user control for choosing a quote condition: any quote, a single bound, or a from–to range,
''' where each bound can come from several sources. The constructor fills every combo while
''' fasecaricamento is True, so the selection handlers skip their work during setup. Afterwards, the
''' two bound selectors (cmbTipoQuota_DA and cmbTipoQuota_A) show or hide the controls that belong
''' to the chosen source. SetVP loads the predefined-value combos, and ValidaSelezioni checks the
''' current choices before the caller uses them.
''' </summary>
Public Class ctlRangeQuote
    ''' <summary>
    ''' Stays True only while the constructor runs; the SelectedIndexChanged handlers for the bound
    ''' type and delta type exit at once while it is set, so the SelectedIndex = 0 assignments below
    ''' do not recompute visibility.
    ''' </summary>
    Public fasecaricamento As Boolean

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        fasecaricamento = True

        ' The start bound defaults to 1.01 and the end bound to 1000; the value is given as text,
        ' and 1.01 is formatted with BTNUMBERFORMAT and "#.##". Each default is followed by
        ' Validate().
        Call fillUPDownQuote(DUD_Quota1, True)
        DUD_Quota1.SelectedItem = 1.01.ToString("#.##", BTNUMBERFORMAT)
        DUD_Quota1.Validate()
        Call fillUPDownQuote(DUD_Quota2, True)
        DUD_Quota2.SelectedItem = "1000"
        DUD_Quota2.Validate()


        'aggiungo i tipoQuota nelle combo
        For Each cmb As ComboBox In {cmbTipoQuota_DA, cmbTipoQuota_A}
            ' Both bound combos get the same items in the same order, and later code tests the
            ' positions by number. Index 0 is the placeholder, which ValidaSelezioni treats as
            ' missing. Index 1 is the 1QF item, 8 is SCPREC, 11 is VALOREPREDEF, 12 and 13 are the
            ' two formula items, and 14 is VALOREMEM.
            cmb.Items.Add("<" & My.Resources.RisorseBT.SEL_TIPO_QUOTA & ">")
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_1QF)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_4UQS)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_5QMAXS)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_6QMINS)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_7QPIUS)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_8SCPREC)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_9QMEDIASCPUNTA)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_10QMEDIASCBANCA)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_11VALOREPREDEF)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_12FORMULA)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_13FORMULA_QM)
            cmb.Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_14VALOREMEM)
            cmb.SelectedIndex = 0
        Next

        'cmb rifscprec
        For Each cmb As ComboBox In {cmbScommPrec1, cmbScommPrec2}
            ' These items are only listed here; the code tests no particular index of these
            ' combos.
            cmb.Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_PrimaPiaz)
            cmb.Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_PiurecPiaz)
            cmb.Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_QuotaMin)
            cmb.Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_QuotaMax)
            cmb.Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_PiurecAbb)
            cmb.SelectedIndex = 0
        Next

        'cmb lato di riferimento per scommesse precedenti
        For Each cmb As ComboBox In {cmbScommPrecPB1, cmbScommPrecPB2}
            cmb.Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA)
            cmb.Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_BANCA)
            cmb.Items.Add(My.Resources.RisorseBT.Entrambi)
            cmb.SelectedIndex = 0
        Next

        'cmb più meno
        For Each cmb As ComboBox In {CmbPiuMeno1, CmbPiuMeno2}
            cmb.Items.Add(My.Resources.RisorseBT.più)
            cmb.Items.Add(My.Resources.RisorseBT.meno)
            cmb.SelectedIndex = 0
        Next

        'cmb tipo delta
        For Each cmb As ComboBox In {CmbDeltaTipo1, CmbDeltaTipo2}
            ' Index 0 (ticks) selects the NUP_Ticks spinner; indexes 1 to 3 all use the NUP_Dec
            ' spinner.
            cmb.Items.Add(My.Resources.RisorseBT.DeltaQuota1_Ticks)
            cmb.Items.Add(My.Resources.RisorseBT.DeltaQuota2_VariazQuota)
            cmb.Items.Add(My.Resources.RisorseBT.DeltaQuota3_PercQuota)
            cmb.Items.Add(My.Resources.RisorseBT.DeltaQuota4_PercQuotaMeno1)
            cmb.SelectedIndex = 0
        Next


        For Each cmb As ComboBox In {CmbSVDove1, CmbSVDove2}
            cmb.Items.Add(My.Resources.RisorseBT.Selezione)
            cmb.Items.Add(My.Resources.RisorseBT.Mercato)
            cmb.Items.Add(My.Resources.RisorseBT.Strategia)
            cmb.Items.Add(My.Resources.RisorseBT.Applicazione)
            cmb.SelectedIndex = 0
        Next


        ' Runs last so the colour scheme is applied to controls whose items are already loaded,
        ' while the loading flag is still set.
        If GLOB_ISTEMASCURO Then ApplicaSchemaColori(Me, Me.Controls)

        fasecaricamento = False
    End Sub


    ''' <summary>
    ''' Switches between the tick spinner and the decimal spinner for the start bound. For example,
    ''' choosing DeltaQuota3_PercQuota (index 2) hides NUP_Ticks_1 and shows NUP_Dec_1.
    ''' </summary>
    Private Sub CmbDeltaTipo1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDeltaTipo1.SelectedIndexChanged
        If fasecaricamento Then Exit Sub
        NUP_Ticks_1.Visible = (CmbDeltaTipo1.SelectedIndex = 0)
        NUP_Dec_1.Visible = (CmbDeltaTipo1.SelectedIndex > 0)
    End Sub
    Private Sub CmbDeltaTipo2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDeltaTipo2.SelectedIndexChanged
        If fasecaricamento Then Exit Sub
        NUP_Ticks_2.Visible = (CmbDeltaTipo2.SelectedIndex = 0)
        NUP_Dec_2.Visible = (CmbDeltaTipo2.SelectedIndex > 0)
    End Sub


    ''' <summary>
    ''' Shared by the three radio buttons and not guarded by fasecaricamento. "Any quote" hides both
    ''' panels, "single" shows only PanelQuota1, and "range" shows both panels plus the from/to
    ''' labels.
    ''' </summary>
    Private Sub rbQuote_CheckedChanged(sender As Object, e As EventArgs) Handles rbQuoteQualsiasi.CheckedChanged, rbQuoteRange.CheckedChanged, rbQuoteSingola.CheckedChanged
        PanelQuota1.Visible = Not (rbQuoteQualsiasi.Checked)
        PanelQuota2.Visible = Not (rbQuoteQualsiasi.Checked Or rbQuoteSingola.Checked)
        lblA.Visible = rbQuoteRange.Checked
        lblDa.Visible = rbQuoteRange.Checked

    End Sub
    ''' <summary>
    ''' Clears and rebuilds both predefined-value combos from listaVP, keeping only entries whose
    ''' tipo is Quota. Each entry appears as "nome | valoredec" after a placeholder at index 0, and
    ''' the placeholder is then selected. Any earlier selection is therefore lost on every call.
    ''' </summary>
    Public Sub SetVP(ByRef listaVP As List(Of clValorePredefinito))
        Try
            For Each cmb As ComboBox In {cmbQuotaVP1, cmbQuotaVP2}
                cmb.Items.Clear()
                cmb.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
                For Each VP As clValorePredefinito In listaVP.FindAll(Function(v As clValorePredefinito) v.tipo = STRTG_tipoValorePredef.Quota)
                    cmb.Items.Add(VP.nome & " | " & VP.valoredec)
                Next
                cmb.SelectedIndex = 0
            Next
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod
            Dim methodName = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub


    ''' <summary>
    ''' Recomputes the visibility of every start-bound control from the selected source. Index 1
    ''' shows the quote spinner, 11 the predefined-value combo, 12 or 13 the formula box, 8 the
    ''' previous-bet options, and 14 the stored-value controls; 2 and 3 show the exclude-my-bets
    ''' box. Any index above 1 adds the plus/minus and delta controls.
    ''' </summary>
    Private Sub cmbTipoQuota_DA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoQuota_DA.SelectedIndexChanged
        Try
            If fasecaricamento Then Exit Sub
            DUD_Quota1.Visible = cmbTipoQuota_DA.SelectedIndex = 1
            lblquota_1.Visible = cmbTipoQuota_DA.SelectedIndex = 1
            txtFormulaQ1.Visible = cmbTipoQuota_DA.SelectedIndex = 12 Or cmbTipoQuota_DA.SelectedIndex = 13
            cmbQuotaVP1.Visible = cmbTipoQuota_DA.SelectedIndex = 11

            CmbPiuMeno1.Visible = cmbTipoQuota_DA.SelectedIndex > 1
            ' Combines the source with the delta type, so exactly one spinner shows when the
            ' source is above index 1, and neither shows otherwise. For example, source 8 with
            ' delta index 0 shows NUP_Ticks_1 and hides NUP_Dec_1.
            NUP_Ticks_1.Visible = cmbTipoQuota_DA.SelectedIndex > 1 And CmbDeltaTipo1.SelectedIndex = 0
            CmbDeltaTipo1.Visible = cmbTipoQuota_DA.SelectedIndex > 1
            cmbScommPrec1.Visible = cmbTipoQuota_DA.SelectedIndex = 8
            cmbScommPrecPB1.Visible = cmbTipoQuota_DA.SelectedIndex = 8
            chkEscludiMieSc1.Visible = (cmbTipoQuota_DA.SelectedIndex = 2 Or cmbTipoQuota_DA.SelectedIndex = 3)

            NUP_Dec_1.Visible = cmbTipoQuota_DA.SelectedIndex > 1 And CmbDeltaTipo1.SelectedIndex > 0
            chkScPr_NonAbb1.Visible = cmbTipoQuota_DA.SelectedIndex = 8
            chkScPr_Tot1.Visible = cmbTipoQuota_DA.SelectedIndex = 8
            chkScPr_Parz1.Visible = cmbTipoQuota_DA.SelectedIndex = 8
            CmbSVDove1.Visible = cmbTipoQuota_DA.SelectedIndex = 14
            txtNomeSV1.Visible = cmbTipoQuota_DA.SelectedIndex = 14

        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod
            Dim methodName = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub

    ''' <summary>
    ''' Does the same for the end bound, using the controls numbered 2. It must stay index-for-index
    ''' in step with the start-bound handler, because both combos hold the same list.
    ''' </summary>
    Private Sub cmbVolTipoQuota_A_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoQuota_A.SelectedIndexChanged
        Try
            If fasecaricamento Then Exit Sub
            DUD_Quota2.Visible = cmbTipoQuota_A.SelectedIndex = 1
            lblquota_2.Visible = cmbTipoQuota_A.SelectedIndex = 1
            txtFormulaQ2.Visible = cmbTipoQuota_A.SelectedIndex = 12 Or cmbTipoQuota_A.SelectedIndex = 13
            cmbQuotaVP2.Visible = cmbTipoQuota_A.SelectedIndex = 11

            CmbPiuMeno2.Visible = cmbTipoQuota_A.SelectedIndex > 1
            NUP_Ticks_2.Visible = cmbTipoQuota_A.SelectedIndex > 1 And CmbDeltaTipo2.SelectedIndex = 0
            CmbDeltaTipo2.Visible = cmbTipoQuota_A.SelectedIndex > 1
            cmbScommPrec2.Visible = cmbTipoQuota_A.SelectedIndex = 8
            cmbScommPrecPB2.Visible = cmbTipoQuota_A.SelectedIndex = 8
            chkEscludiMieSc2.Visible = (cmbTipoQuota_A.SelectedIndex = 2 Or cmbTipoQuota_A.SelectedIndex = 3)

            NUP_Dec_2.Visible = cmbTipoQuota_A.SelectedIndex > 1 And CmbDeltaTipo2.SelectedIndex > 0
            chkScPr_NonAbb2.Visible = cmbTipoQuota_A.SelectedIndex = 8
            chkScPr_Tot2.Visible = cmbTipoQuota_A.SelectedIndex = 8
            chkScPr_Parz2.Visible = cmbTipoQuota_A.SelectedIndex = 8
            CmbSVDove2.Visible = cmbTipoQuota_A.SelectedIndex = 14
            txtNomeSV2.Visible = cmbTipoQuota_A.SelectedIndex = 14
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod
            Dim methodName = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
        End Try
    End Sub


    ''' <summary>
    ''' One drawing handler serves all fourteen combos and hands each item to BT_COMBO_DrawItem.
    ''' </summary>
    Private Sub CmbDeltaTipo1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CmbDeltaTipo1.DrawItem, CmbDeltaTipo2.DrawItem, cmbTipoQuota_DA.DrawItem, cmbTipoQuota_A.DrawItem, cmbQuotaVP1.DrawItem, cmbScommPrecPB1.DrawItem, cmbScommPrecPB2.DrawItem, cmbScommPrec1.DrawItem, cmbScommPrec2.DrawItem, cmbQuotaVP2.DrawItem, CmbPiuMeno1.DrawItem, CmbPiuMeno2.DrawItem, CmbSVDove2.DrawItem, CmbSVDove1.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub


    ''' <summary>
    ''' Returns True only if every check passes. At the first failure it shows a message box to the
    ''' parent form and returns False, and an exception also yields False. With "any quote"
    ''' selected, nothing is checked.
    ''' </summary>
    Public Function ValidaSelezioni() As Boolean
        Try

            ' The start bound is needed for both the single and range modes. The placeholder
            ' (index 0) is rejected.
            If rbQuoteSingola.Checked Or rbQuoteRange.Checked Then
                If cmbTipoQuota_DA.SelectedIndex = 0 Then
                    ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_Range_Quote, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                ElseIf cmbTipoQuota_DA.SelectedIndex = 1 Then
                    ' Only direct quotes on both sides are compared with each other. For example,
                    ' from 2.5 to 1.8 is rejected, but from 2.5 to a formula is not compared.
                    If cmbTipoQuota_A.SelectedIndex = 1 Then
                        If ValoreDecDaTXT(DUD_Quota1.SelectedItem) > ValoreDecDaTXT(DUD_Quota2.SelectedItem) Then
                            ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_QuotaDA_QuotaA, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                            Return False
                        End If
                    End If
                ElseIf cmbTipoQuota_DA.SelectedIndex = 11 Then
                    ' Index 0 is the placeholder added by SetVP, so it means no predefined value
                    ' was picked.
                    If cmbQuotaVP1.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_Range_Quote, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Return False
                    End If
                ElseIf cmbTipoQuota_DA.SelectedIndex = 12 Or cmbTipoQuota_DA.SelectedIndex = 13 Then
                    ' An empty or blank formula gives the missing-data warning. A non-blank
                    ' formula must also pass ValidaformulaNumero, or an error message is shown
                    ' instead.
                    If txtFormulaQ1.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_FormulaQuota, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Return False
                    ElseIf ValidaformulaNumero(txtFormulaQ1.Text.Trim) = False Then
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_FormulaQuota_Errata, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                        Return False
                    End If
                ElseIf cmbTipoQuota_DA.SelectedIndex = 8 Then
                    ' At least one of the three match-state boxes must be ticked when the source
                    ' is previous bets (index 8).
                    If chkScPr_Parz1.Checked = False And chkScPr_Tot1.Checked = False And chkScPr_NonAbb1.Checked = False Then
                        'almeno uno scelto
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_StatoAbbinamento, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Return False
                    End If
                End If
            End If

            ' The end bound is checked only in range mode, using the same rules as the start bound
            ' except for the direct-quote comparison, which was already done above.
            If rbQuoteRange.Checked Then
                If cmbTipoQuota_A.SelectedIndex = 0 Then
                    ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_Range_Quote, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                ElseIf cmbTipoQuota_A.SelectedIndex = 11 Then
                    If cmbQuotaVP2.SelectedIndex = 0 Then
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_Range_Quote, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Return False
                    End If
                ElseIf cmbTipoQuota_A.SelectedIndex = 12 Or cmbTipoQuota_A.SelectedIndex = 13 Then
                    If txtFormulaQ2.Text.Trim.Length = 0 Then
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_FormulaQuota, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Return False
                    ElseIf ValidaformulaNumero(txtFormulaQ2.Text.Trim) = False Then
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_FormulaQuota_Errata, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                        Return False
                    End If
                ElseIf cmbTipoQuota_A.SelectedIndex = 8 Then
                    If chkScPr_Parz2.Checked = False And chkScPr_Tot2.Checked = False And chkScPr_NonAbb2.Checked = False Then
                        'almeno uno scelto
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_StatoAbbinamento, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodInfo.GetCurrentMethod
            Dim methodName = $"{currentMethod.ReflectedType.FullName}.{currentMethod.Name}({String.Join(",", currentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            Return False
        End Try
    End Function



    ''' <summary>
    ''' Both quote spinners share this handler; the sender is cast to DomainUpDown and passed to
    ''' ValidaUDQuota whenever either one loses focus.
    ''' </summary>
    Private Sub DUD_Quota1_LostFocus(sender As Object, e As EventArgs) Handles DUD_Quota1.LostFocus, DUD_Quota2.LostFocus
        ValidaUDQuota(CType(sender, DomainUpDown), True)
    End Sub
End Class
