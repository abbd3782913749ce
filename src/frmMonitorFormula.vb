''' <summary>
''' Collects a formula, a column from 1 to 3 and a market type from STRTG_tipoMercato, where the
''' first market entry stands for "any". OK keeps the dialog open with an error message if the
''' formula is blank or fails ValidaformulaNumero. Otherwise OK sets DialogResult to OK and hides
''' the form. Both combos are owner-drawn through separate shared drawing routines.
''' </summary>
Public Class frmMonitorFormula

    Public Sub New()

        ' Chiamata richiesta da progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        With Me.cmbColonnaFormula
            Dim i As Integer
            For i = 1 To 3
                .Items.Add(CStr(i))
            Next
            .SelectedIndex = 0
        End With

        Dim elemDaSelezionare As New List(Of ElementoComboConTag)
        ' The first entry carries the description of NONSELEZIONATO as its value, so selecting
        ' index 0 means no market filter.
        elemDaSelezionare.Add(New ElementoComboConTag(My.Resources.RisorseBT.Qualsiasi,
                                                          GetEnumDescription(STRTG_tipoMercato.NONSELEZIONATO)))

        ' Enum names are sorted alphabetically and NONSELEZIONATO is skipped because the first
        ' entry already covers it. Each entry shows the name followed by its translation in
        ' brackets, and its value is the bare name.
        For Each tipo As String In System.Enum.GetNames(GetType(STRTG_tipoMercato)).OrderBy(Function(x) x.ToString())
            If tipo <> "NONSELEZIONATO" Then
                elemDaSelezionare.Add(New ElementoComboConTag(tipo & " (" & TraduciMarketType(tipo) & ")",
                                                              tipo))
            End If
        Next

        With Me.cmbTipoMercato
            ' Description and idSelezione must match property names of ElementoComboConTag, or the
            ' combo cannot show text or return values.
            .DataSource = elemDaSelezionare
            .DisplayMember = "Description"
            .ValueMember = "idSelezione"
            .SelectedIndex = 0
        End With

        If GLOB_ISTEMASCURO Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            modOpzioni.ApplicaSchemaColori(Me, Me.Controls)
        End If


    End Sub

    Private Sub frmMonitorFormula_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        ' A blank or whitespace-only formula is rejected before validation and gets the same
        ' message as an invalid one.
        If txtFormula.Text.Trim.Length = 0 Then
            MsgBox(My.Resources.RisorseBT.Editor_Cond_ERR_Formula, MsgBoxStyle.Critical,
                      My.Resources.RisorseBT.Errore)
            Exit Sub
        End If

        If Not ValidaformulaNumero(txtFormula.Text.Trim()) Then
            MsgBox(My.Resources.RisorseBT.Editor_Cond_ERR_Formula, MsgBoxStyle.Critical,
                       My.Resources.RisorseBT.Errore)
            Exit Sub
        End If


        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub cmbColonnaFormula_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbColonnaFormula.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub

    Private Sub cmbTipoMercato_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbTipoMercato.DrawItem
        BT_COMBO_DrawItem2(sender, e)
    End Sub
End Class
