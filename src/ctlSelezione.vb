''' <summary>
''' A user control for picking a selection criterion, with extra inputs that appear according to the
''' chosen criterion. The main combo's item order gives each criterion its index, and that index is
''' what the other methods test and store. The criterion can be a position number, a name text, one
''' of five manual slots, or an identifier text. DatiSelezioneSET loads these values from a
''' late-bound parameter object, DatiSelezioneGET writes them back, and ValidaCompletezza checks
''' them before they are used. Setting PerAzione rebuilds the list and resets the selection, so it
''' must be set before DatiSelezioneSET.
''' </summary>
Public Class ctlSelezione
    Private m_azione As Boolean
    <System.ComponentModel.Description("Il valore fisso è di tipo stake"), System.ComponentModel.Browsable(True)>
    Public Property PerAzione As Boolean
        Get
            PerAzione = m_azione
        End Get
        Set(value As Boolean)
            m_azione = value
            ' Rebuilding the list resets the selection to the placeholder, so any criterion chosen
            ' before this is lost.
            Call listatipi()
        End Set
    End Property
    ''' <summary>
    ''' Index 0 is the placeholder and indices 1 to 13 are fixed entries. The entry at index 14
    ''' depends on m_azione, so both variants share index 14 and the same extra input.
    ''' </summary>
    Private Sub listatipi()
        With CmbSelezione
            .Items.Clear()
            .Items.Add("<" & My.Resources.RisorseBT.DM_Criterio_Selezione & ">")
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_1)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_2)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_3)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_4)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_5)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_6)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_7)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_8)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_9)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_10)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_11)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_12)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_13)
            'Da Condizione dipendente
            If m_azione Then
                .Items.Add(My.Resources.RisorseBT.Lista_Sel_Da_Condizione)
            Else
                .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoSelezione_14)
            End If
            ' Choosing the placeholder raises SelectedIndexChanged, which hides every extra input
            ' and disables the number box.
            .SelectedIndex = 0
        End With
    End Sub

    Public Sub New()
        Call InitializeComponent()
        ' m_azione is still False here, so index 14 starts as the non-action entry until PerAzione
        ' is set.
        Call listatipi()

        With cmbSceltaSelManuale
            ' This adds five entries at indices 0 to 4. The chosen index is stored as
            ' SelezioneManuale, not the text.
            For k As Integer = 1 To 5
                .Items.Add(My.Resources.RisorseBT.Selezione_In_Esecuzione & " " & k.ToString)
            Next
            .SelectedIndex = 0
        End With
        'Applica lo schema colore se il tema scelto è quello scuro.
        If GLOB_ISTEMASCURO Then
            Call modOpzioni.ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub
    ''' <summary>
    ''' Visibility depends on the raw index. The number box is visible for indices 1 to 5, 7, 9 and
    ''' 10. The position label and the reverse-order checkbox are visible only for 1 to 5 and 7. The
    ''' name box is visible for 6 and 8, the manual combo for 11, and the identifier box for 14.
    ''' </summary>
    Private Sub CmbSelezione_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSelezione.SelectedIndexChanged
        lblnomeVM.Visible = CmbSelezione.SelectedIndex = 14
        txtNomeVMIdSel.Visible = CmbSelezione.SelectedIndex = 14
        NUP_Selezione.Enabled = CmbSelezione.SelectedIndex > 0
        NUP_Selezione.Visible = Not CmbSelezione.SelectedIndex = 6 And Not CmbSelezione.SelectedIndex = 8 And Not CmbSelezione.SelectedIndex = 12 And Not CmbSelezione.SelectedIndex = 11 And Not CmbSelezione.SelectedIndex = 13 And Not CmbSelezione.SelectedIndex = 14 And CmbSelezione.SelectedIndex > 0
        lblPosizione.Visible = Not CmbSelezione.SelectedIndex = 6 And Not CmbSelezione.SelectedIndex = 8 And Not CmbSelezione.SelectedIndex = 12 And Not CmbSelezione.SelectedIndex = 11 And Not CmbSelezione.SelectedIndex = 9 And Not CmbSelezione.SelectedIndex = 10 And Not CmbSelezione.SelectedIndex = 13 And Not CmbSelezione.SelectedIndex = 14 And CmbSelezione.SelectedIndex > 0
        txtNomeSelezione.Visible = CmbSelezione.SelectedIndex = 6 Or CmbSelezione.SelectedIndex = 8
        chkSelOrdInv.Visible = Not CmbSelezione.SelectedIndex = 6 And Not CmbSelezione.SelectedIndex = 8 And Not CmbSelezione.SelectedIndex = 11 And Not CmbSelezione.SelectedIndex = 12 And Not CmbSelezione.SelectedIndex = 9 And Not CmbSelezione.SelectedIndex = 10 And Not CmbSelezione.SelectedIndex = 13 And Not CmbSelezione.SelectedIndex = 14 And CmbSelezione.SelectedIndex > 0
        cmbSceltaSelManuale.Visible = CmbSelezione.SelectedIndex = 11
    End Sub
    ''' <summary>
    ''' Both combos are owner-drawn through the same shared routine.
    ''' </summary>
    Private Sub CmbSelezione_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbSceltaSelManuale.DrawItem, CmbSelezione.DrawItem
        Call BT_COMBO_DrawItem(sender, e)
    End Sub
    Public Sub DatiSelezioneGET(ByRef parametri As Object)
        Try
            With parametri
                ' The raw index is stored, so reordering listatipi changes the meaning of saved
                ' values and breaks the checks against STRTG_tipoSelezione.
                .sceltaSelezione = CmbSelezione.SelectedIndex
                .invertipos = chkSelOrdInv.Checked
                ' The name is cleared first so it stays empty for any criterion that doesn't use
                ' it. SelezioneManuale, NomeVMIdSel and valorepos are written only in their own
                ' branch, so the others keep whatever values the object already had.
                .nomecontiene = ""
                If .sceltaSelezione = STRTG_tipoSelezione.NomeContiene Or .sceltaSelezione = STRTG_tipoSelezione.NomeEsatto Then
                    .nomecontiene = txtNomeSelezione.Text.Trim
                ElseIf .sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                    .SelezioneManuale = cmbSceltaSelManuale.SelectedIndex
                ElseIf .sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    .NomeVMIdSel = txtNomeVMIdSel.Text.Trim
                Else
                    .valorepos = NUP_Selezione.Value
                End If

            End With
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    Public Sub DatiSelezioneSET(ByRef parametri As Object)
        Try
            With parametri
                ' Setting the index first raises the visibility handler, so the controls filled
                ' below are already the ones shown for this criterion.
                CmbSelezione.SelectedIndex = .sceltaSelezione
                chkSelOrdInv.Checked = .invertipos
                If .sceltaSelezione = STRTG_tipoSelezione.NomeContiene Or .sceltaSelezione = STRTG_tipoSelezione.NomeEsatto Then
                    txtNomeSelezione.Text = .nomecontiene
                ElseIf .sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                    cmbSceltaSelManuale.SelectedIndex = .SelezioneManuale
                ElseIf .sceltaSelezione = STRTG_tipoSelezione.Qualsiasi_VM Then
                    txtNomeVMIdSel.Text = .NomeVMIdSel
                Else
                    ' The number box is never set below 1. For example, a stored valorepos of 0,
                    ' including one from the placeholder criterion, loads as 1.
                    NUP_Selezione.Value = Math.Max(1, .valorepos)
                End If
            End With
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' The checks run in order and stop at the first failure, showing a warning over the parent
    ''' form. An empty name is rejected for indices 6 and 8, an empty identifier for 14, and the
    ''' placeholder at 0. Index 11 is rejected unless questomercato is True. An exception returns
    ''' False without showing a message.
    ''' </summary>
    Public Function ValidaCompletezza(daeditazione As Boolean, questomercato As Boolean) As Boolean
        Try
            With Me
                If CmbSelezione.SelectedIndex = 6 Or CmbSelezione.SelectedIndex = 8 Then
                    If txtNomeSelezione.Text.Trim.Length = 0 Then
                        Call ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_Nome_Selezione, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                        Return False
                    End If
                ElseIf CmbSelezione.SelectedIndex = 14 And txtNomeVMIdSel.Text.Trim.Length = 0 Then
                    If daeditazione Then
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_ID_Lista_Sel_Azioni, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                    Else
                        ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_ID_Lista_Sel, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                    End If
                    Return False
                ElseIf CmbSelezione.SelectedIndex = 0 Then
                    Call ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_Criterio_Selezione, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning)
                    Return False
                End If
                ' This check is separate from the chain above, so index 11 passes the earlier
                ' checks and is rejected only here when questomercato is False.
                If CmbSelezione.SelectedIndex = 11 And Not questomercato Then
                    Call ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_SelezioneManuale_SoloQuestoMercato, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
                    Return False
                End If
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
