' Provides a user control for editing one quota setting. The constructor fills every combo from
' resources. The selected index of cmbTipoQuota decides which sub-controls are visible.
' DatiSingolaQuotaGET and DatiSingolaQuotaSET copy values between the controls and a late-bound
' parameter object. Combo indexes are stored in that object as they stand and compared with enum
' members, so the item order is part of the stored format. setVP must run before
' DatiSingolaQuotaSET, so that listaidVP, which is kept parallel to cmbQuotaVP, can map stored ids
' back to rows.
Imports SyriRen.modStrategie
Public Class ctlSingolaQuota

    ''' <summary>
    ''' Stays True until the end of the constructor. While it is True, both SelectedIndexChanged
    ''' handlers skip their visibility updates, so the designer layout holds until an index changes
    ''' later. Being public, other code can also set it to mute the handlers.
    ''' </summary>
    Public fasecaricamento As Boolean = True
    ''' <summary>
    ''' Holds ids in the same order as the cmbQuotaVP rows that follow the placeholder, so combo row
    ''' i maps to listaidVP(i - 1). Only setVP rebuilds it.
    ''' </summary>
    Private listaidVP As New List(Of Long) '"lista dei VP di tipo quota
    Public Sub New()
        InitializeComponent()
        '----------Riempimento liste
        With cmbTipoQuota
            ' Row 0 is a placeholder. DatiSingolaQuotaGET stores SelectedIndex straight into
            ' tipoquota and compares it with STRTG_tipoQuotaScommessa members, so inserting or
            ' reordering rows changes the stored meaning and breaks the index tests in
            ' cmbTipoQuotaAtt_SelectedIndexChanged.
            .Items.Add("<" & My.Resources.RisorseBT.SEL_TIPO_QUOTA & ">")
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_1QF)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_4UQS)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_5QMAXS)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_6QMINS)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_7QPIUS)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_8SCPREC)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_9QMEDIASCPUNTA)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_10QMEDIASCBANCA)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_11VALOREPREDEF)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_12FORMULA)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_13FORMULA_QM)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_14VALOREMEM)
            .SelectedIndex = 0
        End With

        With CmbDeltaTipo
            ' Index 0 selects NUP_Ticks and any other index selects NUP_Dec. The index is stored
            ' as deltaTipo and compared with STRTG_tipoDeltaQuota.ticks, so the order must stay
            ' fixed.
            .Items.Add(My.Resources.RisorseBT.DeltaQuota1_Ticks)
            .Items.Add(My.Resources.RisorseBT.DeltaQuota2_VariazQuota)
            .Items.Add(My.Resources.RisorseBT.DeltaQuota3_PercQuota)
            .Items.Add(My.Resources.RisorseBT.DeltaQuota4_PercQuotaMeno1)
            .SelectedIndex = 0
        End With

        With CmbPiuMeno
            ' Index 1 makes DatiSingolaQuotaGET negate the delta. DatiSingolaQuotaSET picks index
            ' 1 whenever the stored delta is negative.
            .Items.Add(My.Resources.RisorseBT.più)
            .Items.Add(My.Resources.RisorseBT.meno)
            .SelectedIndex = 0
        End With

        With cmbScommPrec
            ' The index of this combo is stored as tiporifprec, and the index of cmbScommPrecPB
            ' below as tiporifprecPB, both only for RifScommessaPrec.
            .Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_PrimaPiaz)
            .Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_PiurecPiaz)
            .Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_QuotaMin)
            .Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_QuotaMax)
            .Items.Add(My.Resources.RisorseBT.STRTG_RifScPrec_PiurecAbb)
            .SelectedIndex = 0
        End With

        With cmbScommPrecPB
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoLato_BANCA)
            .Items.Add(My.Resources.RisorseBT.Entrambi)
            .SelectedIndex = 0
        End With

        With CmbSVDove
            ' The selected index is stored as svDove for ValoreMemorizzato.
            .Items.Add(My.Resources.RisorseBT.Selezione)
            .Items.Add(My.Resources.RisorseBT.Mercato)
            .Items.Add(My.Resources.RisorseBT.Strategia)
            .Items.Add(My.Resources.RisorseBT.Applicazione)
            .SelectedIndex = 0
        End With

        ' DUD_Quota is filled and given "2" as its starting item before validation, so the
        ' fixed-quota editor has a value as soon as it is shown.
        fillUPDownQuote(DUD_Quota, True)
        DUD_Quota.SelectedItem = "2"
        DUD_Quota.Validate()
        ' Colours are applied to this control and its child controls only when GLOB_ISTEMASCURO is
        ' set.
        If GLOB_ISTEMASCURO Then
            ApplicaSchemaColori(Me, Me.Controls)
        End If

        ' From here on, index changes, including those made by DatiSingolaQuotaSET, update
        ' visibility.
        fasecaricamento = False
    End Sub

    Private Sub cmbTipoQuotaAtt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoQuota.SelectedIndexChanged
        Try
            If Not fasecaricamento Then
                ' Each optional control is tied to specific type indexes. For example, index 8
                ' shows the sign and delta combos plus the five previous-bet controls and hides
                ' DUD_Quota. The placeholder index 0 hides every optional control. The spinner
                ' choice also reads the current CmbDeltaTipo index.
                DUD_Quota.Visible = cmbTipoQuota.SelectedIndex = 1
                lblquota.Visible = cmbTipoQuota.SelectedIndex = 1
                CmbPiuMeno.Visible = cmbTipoQuota.SelectedIndex > 1
                CmbDeltaTipo.Visible = cmbTipoQuota.SelectedIndex > 1
                NUP_Ticks.Visible = (cmbTipoQuota.SelectedIndex > 1) And (CmbDeltaTipo.SelectedIndex = 0)
                NUP_Dec.Visible = (cmbTipoQuota.SelectedIndex > 1) And (CmbDeltaTipo.SelectedIndex > 0)
                chkPiazzaEscludiMieSc.Visible = (cmbTipoQuota.SelectedIndex = 2) Or cmbTipoQuota.SelectedIndex = 3
                cmbScommPrec.Visible = cmbTipoQuota.SelectedIndex = 8
                cmbScommPrecPB.Visible = cmbTipoQuota.SelectedIndex = 8
                chkScPr_NonAbb.Visible = cmbTipoQuota.SelectedIndex = 8
                chkScPr_Tot.Visible = cmbTipoQuota.SelectedIndex = 8
                chkScPr_Parz.Visible = cmbTipoQuota.SelectedIndex = 8
                CmbSVDove.Visible = cmbTipoQuota.SelectedIndex = 14
                cmbQuotaVP.Visible = cmbTipoQuota.SelectedIndex = 11
                txtFormulaQuota.Visible = (cmbTipoQuota.SelectedIndex = 12) Or (cmbTipoQuota.SelectedIndex = 13)
                txtNomeSV.Visible = (cmbTipoQuota.SelectedIndex = 14)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbDeltaTipo_Att_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDeltaTipo.SelectedIndexChanged
        If Not fasecaricamento Then
            ' Switches between the tick spinner and the decimal spinner without rechecking the
            ' type; CmbDeltaTipo is itself hidden for type indexes up to 1.
            NUP_Ticks.Visible = (CmbDeltaTipo.SelectedIndex = 0)
            NUP_Dec.Visible = (CmbDeltaTipo.SelectedIndex > 0)
        End If
    End Sub

    Public Sub setVP(ByRef listavp As List(Of clValorePredefinito))
        Try
            ' The id list and the combo rows are rebuilt together so they stay parallel. Only
            ' entries whose tipo is Quota are kept. For example, given three entries of which two
            ' are Quota, the combo gets rows 0 to 2 and listaidVP gets two ids.
            listaidVP = New List(Of Long)
            cmbQuotaVP.Items.Clear()
            cmbQuotaVP.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            For Each vp In listavp.FindAll(Function(v) v.tipo = STRTG_tipoValorePredef.Quota)
                cmbQuotaVP.Items.Add(vp.nome & " | " & vp.valoredec)
                listaidVP.Add(vp.id)
            Next
            ' Any previous selection is lost here, so DatiSingolaQuotaSET must run afterwards to
            ' restore a stored id.
            cmbQuotaVP.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves seven combos and passes each draw request to BT_COMBO_DrawItem.
    ''' </summary>
    Private Sub cmbTipoQuota_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbScommPrecPB.DrawItem, CmbSVDove.DrawItem, cmbQuotaVP.DrawItem, CmbPiuMeno.DrawItem, CmbDeltaTipo.DrawItem, cmbTipoQuota.DrawItem, cmbScommPrec.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub

    Private Sub DUD_Quota_LostFocus(sender As Object, e As EventArgs) Handles DUD_Quota.LostFocus
        ' Leaving the quota editor hands it to ValidaUDQuota with True as the second argument.
        ValidaUDQuota(sender, True)
    End Sub

    ''' <summary>
    ''' Members of the Object are resolved at run time by name. If a member is missing or an
    ''' assignment fails, the exception skips the remaining steps, and the empty Catch discards it
    ''' while keeping the fields already written. With the placeholder selected, only tipoquota is
    ''' written.
    ''' </summary>
    Public Sub DatiSingolaQuotaGET(ByRef parametriquota As Object)
        Try
            With parametriquota
                .tipoquota = cmbTipoQuota.SelectedIndex
                ' A fixed quota clears the delta ticks and the exclude flag but leaves deltaDec as
                ' it was.
                If .tipoquota = STRTG_tipoQuotaScommessa.QuotaFissa Then
                    .quota = ValoreDecDaTXT(DUD_Quota.SelectedItem)
                    .deltaticks = 0
                    .escludimiescommesse = False
                ' Every other listed type writes only the sub-fields of its own kind. Fields
                ' belonging to other types keep whatever the object already held.
                ElseIf .tipoquota = STRTG_tipoQuotaScommessa.MigliorePunta Or .tipoquota = STRTG_tipoQuotaScommessa.MiglioreBanca Or .tipoquota = STRTG_tipoQuotaScommessa.UQS Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or .tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or .tipoquota = STRTG_tipoQuotaScommessa.ValorePredefinito Or .tipoquota = STRTG_tipoQuotaScommessa.Formula Or .tipoquota = STRTG_tipoQuotaScommessa.FormulaQM Or .tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                    If .tipoquota = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                        If cmbQuotaVP.SelectedIndex > 0 Then
                            ' The placeholder offset is removed here. For example, combo row 2
                            ' gives listaidVP(1), the second Quota entry from setVP, while the
                            ' placeholder gives id 0.
                            .idQuotaPredef = listaidVP(cmbQuotaVP.SelectedIndex - 1)
                        Else
                            .idQuotaPredef = 0
                        End If
                    ElseIf .tipoquota = STRTG_tipoQuotaScommessa.Formula Or .tipoquota = STRTG_tipoQuotaScommessa.FormulaQM Then
                        .formulaquota = txtFormulaQuota.Text.Trim
                    ElseIf .tipoquota = STRTG_tipoQuotaScommessa.MiglioreBanca Or .tipoquota = STRTG_tipoQuotaScommessa.MigliorePunta Then
                        .escludimiescommesse = chkPiazzaEscludiMieSc.Checked
                    ElseIf .tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                        .tiporifprecPB = cmbScommPrecPB.SelectedIndex
                        .tiporifprec = cmbScommPrec.SelectedIndex
                        .RifPrecParzAbb = chkScPr_Parz.Checked
                        .RifPrecTotAbb = chkScPr_Tot.Checked
                        .RifPrecNonAbb = chkScPr_NonAbb.Checked
                    ElseIf .tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                        .svNome = txtNomeSV.Text.Trim
                        .svDove = CmbSVDove.SelectedIndex
                    End If

                    .deltaTipo = CmbDeltaTipo.SelectedIndex

                    ' Only one delta is kept and the other is zeroed. For example, NUP_Ticks at 3
                    ' with CmbPiuMeno at index 1 gives deltaticks -3 and deltaDec 0.
                    If .deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                        .deltaticks = NUP_Ticks.Value
                        .deltaDec = 0
                        If CmbPiuMeno.SelectedIndex = 1 Then
                            .deltaticks = -.deltaticks
                        End If
                    Else
                        .deltaticks = 0
                        .deltaDec = NUP_Dec.Value
                        If CmbPiuMeno.SelectedIndex = 1 Then
                            .deltaDec = -.deltaDec
                        End If
                    End If
                    ' Computed types carry no quota value of their own.
                    .quota = 0
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Setting the type index first fires the visibility handler unless fasecaricamento is True.
    ''' The VP list must already be loaded through setVP.
    ''' </summary>
    Public Sub DatiSingolaQuotaSET(ByRef parametriquota As Object)
        Try
            With parametriquota
                cmbTipoQuota.SelectedIndex = .tipoquota
                If .tipoquota = STRTG_tipoQuotaScommessa.QuotaFissa Then
                    ' The custom format "#.##" drops trailing zeros, so 2.50 becomes "2.5" and
                    ' 2.00 becomes "2". BTNUMBERFORMAT supplies the separators.
                    DUD_Quota.SelectedItem = CDec(.quota).ToString("#.##", BTNUMBERFORMAT)
                ElseIf .tipoquota = STRTG_tipoQuotaScommessa.MigliorePunta Or .tipoquota = STRTG_tipoQuotaScommessa.MiglioreBanca Or .tipoquota = STRTG_tipoQuotaScommessa.UQS Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaMaxScambiata Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaMinScambiata Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaPiuScambiata Or .tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScPunta Or .tipoquota = STRTG_tipoQuotaScommessa.QuotaMediaScBanca Or .tipoquota = STRTG_tipoQuotaScommessa.ValorePredefinito Or .tipoquota = STRTG_tipoQuotaScommessa.Formula Or .tipoquota = STRTG_tipoQuotaScommessa.FormulaQM Or .tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then

                    If .tipoquota = STRTG_tipoQuotaScommessa.ValorePredefinito Then
                        Dim i As Integer, tr As Boolean = False
                        'Seleziono elemento in comboquota
                        For i = 1 To listaidVP.Count
                            If listaidVP(i - 1) = .idquotapredef Then
                                cmbQuotaVP.SelectedIndex = i
                                tr = True
                                Exit For
                            End If
                        Next
                        ' When the stored id is not in the current list, the placeholder is
                        ' selected and idQuotaPredef is written back as 0, so this method can
                        ' change the object it was given.
                        If Not tr Then cmbQuotaVP.SelectedIndex = 0
                        If cmbQuotaVP.SelectedIndex > 0 Then
                            .idQuotaPredef = listaidVP(cmbQuotaVP.SelectedIndex - 1)
                        Else
                            .idQuotaPredef = 0
                        End If
                    ElseIf .tipoquota = STRTG_tipoQuotaScommessa.Formula Or .tipoquota = STRTG_tipoQuotaScommessa.FormulaQM Then
                        txtFormulaQuota.Text = .formulaquota
                    ElseIf .tipoquota = STRTG_tipoQuotaScommessa.MiglioreBanca Or .tipoquota = STRTG_tipoQuotaScommessa.MigliorePunta Then
                        chkPiazzaEscludiMieSc.Checked = .escludimiescommesse
                    ElseIf .tipoquota = STRTG_tipoQuotaScommessa.RifScommessaPrec Then
                        cmbScommPrecPB.SelectedIndex = .tiporifprecPB
                        cmbScommPrec.SelectedIndex = .tiporifprec
                        chkScPr_Parz.Checked = .RifPrecParzAbb
                        chkScPr_Tot.Checked = .RifPrecTotAbb
                        chkScPr_NonAbb.Checked = .RifPrecNonAbb
                    ElseIf .tipoquota = STRTG_tipoQuotaScommessa.ValoreMemorizzato Then
                        txtNomeSV.Text = .svNome
                        CmbSVDove.SelectedIndex = .svDove
                    End If

                    ' The cmbTipoQuota handler chose a spinner from the old CmbDeltaTipo index,
                    ' and CmbDeltaTipo's own handler fires only when its index actually changes.
                    ' The explicit Visible assignments below therefore make sure the correct
                    ' spinner is shown.
                    CmbDeltaTipo.SelectedIndex = .deltaTipo

                    If .deltaTipo = STRTG_tipoDeltaQuota.ticks Then
                        ' The spinner holds the magnitude and CmbPiuMeno holds the sign. For
                        ' example, -3 becomes 3 with index 1, and 0 becomes index 0.
                        NUP_Ticks.Value = Math.Abs(.deltaticks)
                        NUP_Ticks.Visible = True
                        NUP_Dec.Visible = False
                        If .deltaticks < 0 Then
                            CmbPiuMeno.SelectedIndex = 1
                        Else
                            CmbPiuMeno.SelectedIndex = 0
                        End If
                    Else
                        NUP_Dec.Value = Math.Abs(.deltaDec)
                        NUP_Dec.Visible = True
                        NUP_Ticks.Visible = False
                        If .deltaDec < 0 Then
                            CmbPiuMeno.SelectedIndex = 1
                        Else
                            CmbPiuMeno.SelectedIndex = 0
                        End If
                    End If

                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

End Class
