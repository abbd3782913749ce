' A user control for choosing how a stake is specified: a numeric amount, a predefined value
' picked from a list, a formula, or a named stored value with a scope, along with what the amount
' refers to. SetVP fills the predefined-value list and a parallel list of ids.
' DatiStakeSelectorSET and DatiStakeSelectorGET use those ids to move between list positions and
' stored ids, so SetVP must run before SET for a saved id to be found. SET copies a late-bound
' settings object into the controls, and GET writes the controls back into it. ValidaSelezioni
' checks the input of the current mode before saving, getDescr builds a short summary, and the
' SelectedIndexChanged handler shows only the fields of the chosen mode.
Imports System.Reflection

Public Class ctlStakeSelector

    ''' <summary>
    ''' Ids of the predefined values, in the same order as cmbStakeVP's items after its placeholder:
    ''' item i matches listaidVP(i - 1). It stays empty until SetVP runs.
    ''' </summary>
    Private listaidVP As List(Of Long)

    Public Sub New()
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        listaidVP = New List(Of Long)

        ' The position of each item matters, because indexes 0 to 4 are mapped to the four Boolean
        ' flags in DatiStakeSelectorSET and DatiStakeSelectorGET.
        With cmbStake 'NOTA: aggiornare le condizioni influenzate dalla modifica qui (es Dopo Persa)
            .Items.Add("Stake")
            .Items.Add(My.Resources.RisorseBT.Profitto)
            .Items.Add(My.Resources.RisorseBT.Profitto1tick)
            .Items.Add(My.Resources.RisorseBT.Payout_Stake)
            .Items.Add(My.Resources.RisorseBT.LiabilityPerc_Stake)
            .SelectedIndex = 0
        End With

        ' Positions 0 to 6 must line up with the STRTG_tipoStake values, since tipostake is
        ' assigned to and read from SelectedIndex directly, and the visibility and validation code
        ' tests indexes 3 to 6 as literals.
        With cmbTipoStake
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_0_Fisso)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_1_PercCassa)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_2_PercSaldo)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_3_VP)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_4_Formula)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_5_Formula_QM)
            .Items.Add(My.Resources.RisorseBT.STRTG_tipoStake_6_ValoreMem)
            .SelectedIndex = 0
        End With

        With CmbSVDoveStake
            .Items.Add(My.Resources.RisorseBT.Selezione)
            .Items.Add(My.Resources.RisorseBT.Mercato)
            .Items.Add(My.Resources.RisorseBT.Strategia)
            .Items.Add(My.Resources.RisorseBT.Applicazione)
            .SelectedIndex = 0
        End With

        'Tema
        If GLOB_ISTEMASCURO Then
            ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub

    ''' <summary>
    ''' Only the text of item 1 is replaced, so indexes and the current selection keep their meaning
    ''' for the flag mapping.
    ''' </summary>
    Public Sub SetPunta()
        cmbStake.Items(1) = My.Resources.RisorseBT.Profitto
    End Sub

    Public Sub setbanca()
        cmbStake.Items(1) = My.Resources.RisorseBT.Responsabilità
    End Sub

#Region "Formattazione comboBox"
    ''' <summary>
    ''' All four combo boxes share one owner-draw routine.
    ''' </summary>
    Private Sub cmbStake_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbStake.DrawItem, cmbTipoStake.DrawItem, cmbStakeVP.DrawItem, CmbSVDoveStake.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub
#End Region


    Private Sub cmbTipoStake_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoStake.SelectedIndexChanged
        Try
            ' Index 3 shows the predefined-value list, 4 or 5 show the formula box, and 6 shows
            ' the name box and the scope list. Any other index shows the numeric up-down. For
            ' example, index 5 leaves only txtFormulaStake visible among these fields.
            cmbStakeVP.Visible = (cmbTipoStake.SelectedIndex = 3)
            UDStake1.Visible = Not (cmbTipoStake.SelectedIndex = 3) And Not (cmbTipoStake.SelectedIndex = 4) And Not (cmbTipoStake.SelectedIndex = 5) And Not (cmbTipoStake.SelectedIndex = 6)
            txtFormulaStake.Visible = cmbTipoStake.SelectedIndex = 4 Or cmbTipoStake.SelectedIndex = 5
            txtNomeSVStake.Visible = cmbTipoStake.SelectedIndex = 6
            CmbSVDoveStake.Visible = cmbTipoStake.SelectedIndex = 6

        Catch ex As Exception
            ' Errors are only printed to the debug output with the method signature, and the
            ' exception is swallowed.
            Debug.Print($"{MethodInfo.GetCurrentMethod.ReflectedType.FullName}.{MethodInfo.GetCurrentMethod.Name}({String.Join(",", MethodInfo.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})")
        End Try
    End Sub

    ''' <summary>
    ''' par is typed Object, so its members are resolved at run time. A missing member throws and is
    ''' caught, which leaves the controls partly loaded.
    ''' </summary>
    Public Sub DatiStakeSelectorSET(ByRef par As Object)
        '*******************************
        'SCOPO: Carica i dati nel controllo
        '*******************************
        Try
            With par
                ' Setting the index raises the SelectedIndexChanged handler, so the fields of the
                ' chosen mode are made visible before they are filled.
                cmbTipoStake.SelectedIndex = .tipostake

                If .tipostake = STRTG_tipoStake.valorepredefinito Then
                    Dim i As Integer
                    Dim tr As Boolean = False
                    ' This is a linear search that is offset by one for the placeholder. With
                    ' listaidVP = {10, 25} and id 25, the match is at i = 2, so item 2 is
                    ' selected. If the id is not found, the placeholder is selected.
                    For i = 1 To listaidVP.Count
                        If listaidVP(i - 1) = .idStakePredef Then
                            cmbStakeVP.SelectedIndex = i
                            tr = True
                            Exit For
                        End If
                    Next
                    If Not tr Then
                        cmbStakeVP.SelectedIndex = 0
                    End If

                ElseIf .tipostake = STRTG_tipoStake.formula Or .tipostake = STRTG_tipoStake.formulaQM Then
                    txtFormulaStake.Text = .formulaStake

                ElseIf .tipostake = STRTG_tipoStake.valoreMem Then
                    txtNomeSVStake.Text = .svStakeNome
                    CmbSVDoveStake.SelectedIndex = .svStakeDove


                End If
                ' The amount is loaded in every mode, so the hidden up-down keeps the stored
                ' value. A value outside the up-down's range throws, and the cmbStake selection
                ' below is then skipped.
                UDStake1.Value = .stake

                ' The flags are checked in this order and the first True wins. If every flag is
                ' False, the plain stake item is selected.
                If .profittoresponsabilita Then
                    cmbStake.SelectedIndex = 1
                ElseIf .profitto1tick Then
                    cmbStake.SelectedIndex = 2
                ElseIf .payoutstake Then
                    cmbStake.SelectedIndex = 3
                ElseIf .percsaldo Then
                    cmbStake.SelectedIndex = 4
                Else
                    cmbStake.SelectedIndex = 0
                End If

            End With


        Catch ex As Exception
            Debug.Print($"{MethodInfo.GetCurrentMethod.ReflectedType.FullName}.{MethodInfo.GetCurrentMethod.Name}({String.Join(",", MethodInfo.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})")
        End Try

    End Sub

    Public Sub DatiStakeSelectorGET(ByRef par As Object)
        '*******************************
        'SCOPO: Pesca dati dal controllo
        '*******************************
        Try
            With par
                .tipostake = cmbTipoStake.SelectedIndex

                If .tipostake = STRTG_tipoStake.valorepredefinito Then
                    ' When the placeholder is selected, the id is stored as 0.
                    If cmbStakeVP.SelectedIndex > 0 Then
                        .idstakepredef = listaidVP(cmbStakeVP.SelectedIndex - 1)
                    Else
                        .idstakepredef = 0
                    End If

                ElseIf .tipostake = STRTG_tipoStake.formula Or .tipostake = STRTG_tipoStake.formulaQM Then
                    .formulaStake = txtFormulaStake.Text

                ElseIf .tipostake = STRTG_tipoStake.valoreMem Then
                    ' The stored-value name is trimmed before saving, while the formula is saved
                    ' as typed.
                    .svStakeNome = txtNomeSVStake.Text.Trim
                    .svStakeDove = CmbSVDoveStake.SelectedIndex
                End If
                ' The amount is written back in every mode, not only when the up-down is visible.
                .stake = UDStake1.Value

                ' Each index sets exactly one flag to True and clears the others. If nothing is
                ' selected (-1), no flag is changed.
                Select Case cmbStake.SelectedIndex
                    Case 0
                        .profittoresponsabilita = False
                        .profitto1tick = False
                        .payoutstake = False
                        .percsaldo = False
                    Case 1
                        .profittoresponsabilita = True
                        .profitto1tick = False
                        .payoutstake = False
                        .percsaldo = False
                    Case 2
                        .profittoresponsabilita = False
                        .profitto1tick = True
                        .payoutstake = False
                        .percsaldo = False
                    Case 3
                        .profittoresponsabilita = False
                        .profitto1tick = False
                        .payoutstake = True
                        .percsaldo = False
                    Case 4
                        .profittoresponsabilita = False
                        .profitto1tick = False
                        .payoutstake = False
                        .percsaldo = True
                End Select
            End With
        Catch ex As Exception
            Debug.Print($"{MethodInfo.GetCurrentMethod.ReflectedType.FullName}.{MethodInfo.GetCurrentMethod.Name}({String.Join(",", MethodInfo.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})")
        End Try

    End Sub

    ''' <summary>
    ''' Only the input of the current mode is checked. The first failing check shows a warning and
    ''' returns False, and an exception also returns False.
    ''' </summary>
    Public Function ValidaSelezioni() As Boolean
        Try
            If cmbTipoStake.SelectedIndex = 3 Then
                If cmbStakeVP.SelectedIndex = 0 Then
                    ShowBT_MSGBOX(Me.ParentForm,
                                 My.Resources.RisorseBT.DM_Stake, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If
            ElseIf cmbTipoStake.SelectedIndex = 6 Then
                If txtNomeSVStake.Text.Trim.Length = 0 Then
                    ShowBT_MSGBOX(Me.ParentForm,
                                 My.Resources.RisorseBT.DM_SVNome, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If
            ElseIf cmbTipoStake.SelectedIndex = 4 Or cmbTipoStake.SelectedIndex = 5 Then
                If txtFormulaStake.Text.Trim.Length = 0 Then
                    ShowBT_MSGBOX(Me.ParentForm,
                                 My.Resources.RisorseBT.DM_FormulaStake, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False

                ElseIf Not ValidaformulaNumero(txtFormulaStake.Text.Trim) Then
                    ShowBT_MSGBOX(Me.ParentForm,
                                 My.Resources.RisorseBT.DM_FormulaStake_Errata, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If
            Else
                ' Every mode not tested above requires a non-zero amount.
                If UDStake1.Value = 0 Then
                    ShowBT_MSGBOX(Me.ParentForm,
                                 My.Resources.RisorseBT.DM_Stake, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            Debug.Print($"{MethodInfo.GetCurrentMethod.ReflectedType.FullName}.{MethodInfo.GetCurrentMethod.Name}({String.Join(",", MethodInfo.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The summary depends on the mode: the selected predefined-value text, the formula, or the
    ''' name and scope, each in brackets. Other modes give the amount with two decimals followed by
    ''' the mode name, so 5 becomes 5.00 or 5,00 depending on BTNUMBERFORMAT. On an exception the
    ''' function returns Nothing.
    ''' </summary>
    Public Function getDescr() As String
        Try
            Dim tmp As String = ""

            'TIPO STAKE
            If cmbTipoStake.SelectedIndex = 3 Then 'VP
                ' The placeholder adds nothing, so the summary is an empty string.
                If cmbStakeVP.SelectedIndex > 0 Then
                    tmp &= "[" & cmbStakeVP.Text & "]"
                End If

            ElseIf cmbTipoStake.SelectedIndex = 4 Or cmbTipoStake.SelectedIndex = 5 Then
                tmp &= "[" & txtFormulaStake.Text & "]"

            ElseIf cmbTipoStake.SelectedIndex = 6 Then
                tmp &= "[" & txtNomeSVStake.Text & ", " & CmbSVDoveStake.Text & "]"

            Else
                tmp &= UDStake1.Value.ToString("F2", BTNUMBERFORMAT) & " [" & cmbTipoStake.Text & "]"

            End If

            Return tmp


        Catch ex As Exception
            Debug.Print($"{MethodInfo.GetCurrentMethod.ReflectedType.FullName}.{MethodInfo.GetCurrentMethod.Name}({String.Join(",", MethodInfo.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})")
        End Try

    End Function

    ''' <summary>
    ''' Both lists are rebuilt together so that positions and ids stay paired. The selection is
    ''' reset to the placeholder, which discards any earlier selection, so DatiStakeSelectorSET must
    ''' be called afterwards.
    ''' </summary>
    Public Sub SetVP(ByRef listaVP As List(Of clValorePredefinito))
        Try
            listaidVP = New List(Of Long)
            '************************************
            'SCOPO: imposta la select della lista dei VP
            '*************************************
            cmbStakeVP.Items.Clear()

            ' The placeholder at index 0 is why every predefined item sits one position after its
            ' id in listaidVP.
            cmbStakeVP.Items.Add("<" & My.Resources.RisorseBT.Selezionare & ">")
            ' Only entries whose tipo is Stake are listed. Other predefined values are skipped and
            ' get no id.
            For Each vp As clValorePredefinito In listaVP.FindAll(Function(v) v.tipo = STRTG_tipoValorePredef.Stake)
                ' Each item is shown as the name followed by the decimal value in currency format
                ' with two decimals.
                cmbStakeVP.Items.Add(vp.nome & " | " & vp.valoredec.ToString("C2", BTNUMBERFORMAT))
                listaidVP.Add(vp.id)

            Next
            cmbStakeVP.SelectedIndex = 0


        Catch ex As Exception
            Debug.Print($"{MethodInfo.GetCurrentMethod.ReflectedType.FullName}.{MethodInfo.GetCurrentMethod.Name}({String.Join(",", MethodInfo.GetCurrentMethod.GetParameters.Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})")
        End Try

    End Sub


End Class
