''' <summary>
''' Dialog for picking one of four odds types, listed in a combo by description and preselected on
''' the first, then confirming or cancelling. Construction fills the list, applies the dark theme
''' when enabled and shows the simulation label only in simulation mode. The buttons only set
''' DialogResult and hide, so the instance and its selection stay readable afterwards.
''' </summary>
Public Class frmCashoutAutomatico
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnOk.Image = My.Resources.RisorseBT._16_ok
        With Me.cmbTipoQuote
            .Items.Add(GetEnumDescriptionLoc(STRTG_tipoQuoteCashoutGlob.quotadisponibile))
            .Items.Add(GetEnumDescriptionLoc(STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1))
            .Items.Add(GetEnumDescriptionLoc(STRTG_tipoQuoteCashoutGlob.davantialbook))
            .Items.Add(GetEnumDescriptionLoc(STRTG_tipoQuoteCashoutGlob.piuredditizia))
            ' Index 0 makes the first added value the default, and positions follow the order of
            ' the Add calls.
            .SelectedIndex = 0
        End With

        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)

            ApplicaSchemaColori(Me, Me.Controls)
            ' This runs after the scheme is applied, so this color stays on the label.
            Me.lblNomeSelezione.BackColor = temaSelezionato.listvwlighterBG
        End If
        Me.lblSimulazione.BackColor = Color.DarkOrange
        Me.lblSimulazione.ForeColor = Color.Black
        ' The text is copied once here, so later changes to the main form's label are not
        ' reflected.
        Me.lblSimulazione.Text = frmMain.TSL_Simulazione.Text
        Me.lblSimulazione.Visible = ModoSIMULAZIONE

    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.lblValuta.Text = BTNUMBERFORMAT.CurrencySymbol

    End Sub
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        Me.DialogResult = DialogResult.OK
        ' Hiding instead of closing keeps the form alive for the caller.
        Me.Hide()

    End Sub
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Hide()

    End Sub

    Private Sub cmbTipoQuote_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbTipoQuote.DrawItem

        'qui personalizziamo le combo. 
        'Funziona ma devo disegnare io il testo
        BT_COMBO_DrawItem(sender, e)

    End Sub

End Class
