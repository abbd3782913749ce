Public Class frmLogin

    ''' <summary>
    ''' Inizializza una nuova istanza di <see cref="frmLogin" />
    ''' </summary>
    Public Sub New()

        ' Chiamata necessaria per la finestra di progettazione.
        InitializeComponent()
        BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        BtnLogin.Image = My.Resources.RisorseBT._16_ok

        ' This runs after InitializeComponent so that every control exists when the colours are
        ' applied. Reading Handle creates the window if needed.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If

        ' Items are added for every jurisdiction, but the selector is visible only for "COM". No
        ' item is preselected.
        lblEndpoint.Visible = ExchangeJurisdiction = "COM"
        cmbEndpoint.Visible = ExchangeJurisdiction = "COM"

        ' Add any initialization after the InitializeComponent() call.
        ' Carica nomi endpoint

        With cmbEndpoint
            .Items.Add("Betfair.com")
            .Items.Add("Betfair.ro")
            .Items.Add("Betfair.com.au")
        End With

    End Sub

    ''' <summary>
    ''' Clic del pulsante di accesso
    ''' </summary>
    ''' <param name="sender">Controllo chiamante o Nothing</param>
    ''' <param name="e">Argomenti evento passati al gestore</param>
    Private Sub BtnLogin_Click(sender As Object, e As EventArgs) Handles BtnLogin.Click

        ' A username or password made only of spaces counts as missing. The text itself is left
        ' untrimmed.
        If txtUser.Text.Trim().Length = 0 Or txtPassword.Text.Trim.Length = 0 Then

            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Dati_Login_Incompleti, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 320, 200, True, "")

        Else

            DialogResult = DialogResult.OK
            Hide()
        End If

    End Sub

    ''' <summary>
    ''' Clic del pulsante di annullamento
    ''' </summary>
    ''' <param name="sender">Controllo chiamante o Nothing</param>
    ''' <param name="e">Argomenti evento passati al gestore</param>
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click

        DialogResult = DialogResult.Cancel
        Hide()

    End Sub

    ''' <summary>
    ''' Premuto tasto su casella di testo per inserimento password
    ''' </summary>
    ''' <param name="sender">Controllo chiamante o Nothing</param>
    ''' <param name="e">Argomenti evento passati al gestore</param>
    Private Sub txtPassword_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPassword.KeyDown

        ' Enter goes through the button, so the same empty-field check applies.
        If e.KeyValue = Keys.Enter Then BtnLogin.PerformClick()

    End Sub

    ''' <summary>
    ''' Clic della casella da spuntare e che permette di salvare 
    ''' il nome utente
    ''' </summary>
    ''' <param name="sender">Controllo chiamante o Nothing</param>
    ''' <param name="e">Argomenti evento passati al gestore</param>
    Private Sub chkRicordaUsername_Click(sender As Object, e As EventArgs) Handles chkRicordaUsername.Click

        Try

            ' Click fires after the box has already toggled, so Checked here means the user just
            ' ticked it. Setting Checked from code does not raise Click, so unticking below does
            ' not re-enter this handler.
            If chkRicordaUsername.Checked Then

                ' %1 in the warning text becomes a line break and %2 becomes the application name.
                ' Answering No reverts the tick.
                If MsgBox(My.Resources.RisorseBT.Warning_Nome_Utente.Replace("%1", vbNewLine).Replace("%2", GLOB_APPNAME),
                    MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo,
                    My.Resources.RisorseBT.Avvertenza) = MsgBoxResult.No Then chkRicordaUsername.Checked = False

            End If

        Catch ex As Exception

            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Caricamento form
    ''' </summary>
    ''' <param name="sender">Controllo chiamante o Nothing</param>
    ''' <param name="e">Argomenti evento passati al gestore</param>
    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Image 0 is keyed "hide" and 1 is keyed "show". The unchecked start state must use 0 to
        ' match the Else branch below.
        chkShowPW.Image = ImageList1.Images.Item(0)

    End Sub

    ''' <summary>
    ''' Permette di nascondere e far vedere la password inserita
    ''' sulla casella di testo <c>txtPassword</c>
    ''' </summary>
    ''' <param name="sender">Controllo chiamante</param>
    ''' <param name="e">Argomenti evento passati al gestore</param>
    Private Sub chkShowPW_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowPW.CheckedChanged

        Try

            If chkShowPW.Checked Then

                chkShowPW.Image = ImageList1.Images.Item(1)
                ' The empty string converts to the null character, which turns masking off.
                txtPassword.PasswordChar = ""

            Else

                chkShowPW.Image = ImageList1.Images.Item(0)
                txtPassword.PasswordChar = "*"

            End If

        Catch ex As Exception

            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Personalizza l'aspetto degli item della combo box per la selezione
    ''' dell'endpoint
    ''' </summary>
    ''' <param name="sender">Controllo chiamante</param>
    ''' <param name="e">Argomenti evento passati al gestore</param>
    Private Sub cmbEndpoint_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbEndpoint.DrawItem

        ' The combo is OwnerDrawFixed, so its items are drawn only by this handler.
        BT_COMBO_DrawItem(sender, e)

    End Sub

    ''' <summary>
    ''' Personalizza l'aspetto del gruppo
    ''' </summary>
    ''' <param name="sender">Controllo chiamante</param>
    ''' <param name="e">Argomenti evento passati al gestore</param>
    Private Sub GroupBox1_Paint(sender As Object, e As PaintEventArgs) Handles GroupBox1.Paint, GroupBox2.Paint

        ' One handler paints both group boxes.
        Custom_GroupBox_Paint(sender, e)

    End Sub

End Class
