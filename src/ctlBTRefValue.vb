' Lets the user choose a reference value in one of three ways: a fixed value, a formula, or an
' entry from a predefined list. The tipoStake switch decides whether the fixed value is a stake,
' entered in a numeric box with a currency label, or a quota, picked in a domain up-down. The
' radio buttons enable only the input that belongs to the chosen mode. VerificaCompletezza checks
' the chosen mode before use, and GetDescrizione turns the choice into display text.
Imports System.ComponentModel

Public Class ctlBTRefValue
    Private m_tipostake As Boolean

    ''' <summary>
    ''' Shown in the designer property grid; setting it swaps which fixed-value input is visible and
    ''' shows the currency label only for stakes.
    ''' </summary>
    <Browsable(True), Description("Il valore fisso è di tipo stake")>
    Public Property tipoStake As Boolean
        Get
            Return m_tipostake
        End Get
        Set(value As Boolean)
            m_tipostake = value
            NUD_ValoreRiferimento.Visible = m_tipostake
            DUD_Quota.Visible = Not m_tipostake
            lblCurrency.Visible = m_tipostake
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        fillUPDownQuote(DUD_Quota, True)

        ' The quota box starts on "3" and is validated at once, so the selection is settled before
        ' any edit.
        DUD_Quota.SelectedItem = "3"
        DUD_Quota.Validate()
        lblCurrency.Text = BTNUMBERFORMAT.CurrencySymbol

        If GLOB_ISTEMASCURO Then ApplicaSchemaColori(Me, Me.Controls)
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons: each mode's input is enabled only while its
    ''' button is checked, and visibility is reapplied from tipoStake.
    ''' </summary>
    Private Sub rbValoreFisso_CheckedChanged(sender As Object, e As EventArgs) Handles rbValorePredefinito.CheckedChanged, rbValoreFisso.CheckedChanged, rbFormula.CheckedChanged
        NUD_ValoreRiferimento.Enabled = rbValoreFisso.Checked
        DUD_Quota.Enabled = rbValoreFisso.Checked
        DUD_Quota.Visible = Not m_tipostake
        NUD_ValoreRiferimento.Visible = m_tipostake


        txtFormula.Enabled = rbFormula.Checked
        cmbValorePredef.Enabled = rbValorePredefinito.Checked


    End Sub

    Private Sub cmbValorePredef_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbValorePredef.DrawItem
        BT_COMBO_DrawItem(sender, e)
    End Sub


    Private Sub DUD_QuotaKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DUD_Quota.KeyPress
        'Impedire l'inserimento di un separatore decimale diverso
        If e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = "," Or e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = "." Then
            ShowBT_MSGBOX(Me.ParentForm, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End If


        ' Enter validates the quota and returns early, so the key filter below never discards it.
        If e.KeyChar = vbCr Then
            ValidaUDQuota(CType(sender, DomainUpDown), True)
            Exit Sub
        End If

        If Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = vbBack) Then
            e.Handled = True
        End If
    End Sub

    Private Sub DUD_Quota_LostFocus(sender As Object, e As EventArgs) Handles DUD_Quota.LostFocus
        ValidaUDQuota(CType(sender, DomainUpDown), True)
    End Sub

    Public Function VerificaCompletezza() As Boolean
        ' Index 0 of the predefined list counts as no choice made.
        If rbValorePredefinito.Checked And cmbValorePredef.SelectedIndex = 0 Then
            ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_VP, My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 350, 200, True, "")
            Return False
        End If
        ' A formula must be non-blank and pass ValidaformulaNumero; the fixed-value mode always
        ' passes.
        If rbFormula.Checked Then
            If txtFormula.Text.Trim.Length = 0 Then
                ShowBT_MSGBOX(Me.ParentForm, IIf(m_tipostake, My.Resources.RisorseBT.DM_FormulaStake, My.Resources.RisorseBT.DM_FormulaQuota), My.Resources.RisorseBT.DM_Dato_Mancante, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Return False
            Else
                If Not ValidaformulaNumero(txtFormula.Text.Trim) Then
                    ShowBT_MSGBOX(Me.ParentForm, My.Resources.RisorseBT.DM_Formula_Errata, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    Return False
                End If
            End If
        End If
        Return True
    End Function


    Public Function GetDescrizione()
        Try
            Dim testo As String = ""
            If rbValoreFisso.Checked Then
                'Valore stake
                If m_tipostake Then
                    ' Stakes use "F2", so 12.5 gives "12.50" or "12,50" according to
                    ' BTNUMBERFORMAT.
                    testo &= NUD_ValoreRiferimento.Value.ToString("F2", BTNUMBERFORMAT)
                Else
                    DUD_Quota.Validate()
                    testo &= DUD_Quota.SelectedItem
                End If
            ElseIf rbFormula.Checked Then
                testo &= My.Resources.RisorseBT.CONDIZIONE_Formula & " [" & txtFormula.Text & "]"
            ElseIf cmbValorePredef.SelectedIndex > 0 Then
                testo &= "[" & cmbValorePredef.SelectedItem & "]"
            End If
            ' The currency label is appended in stake mode whatever the chosen mode, even after a
            ' formula or a list entry.
            If m_tipostake Then
                testo &= " " & lblCurrency.Text
            End If

            Return testo
        Catch ex As Exception
            ' Any failure while building the text yields an empty description.
            Return ""
        End Try

    End Function
End Class
