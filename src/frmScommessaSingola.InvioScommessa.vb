' Code-behind for the single-bet dialog. The constructor sets up the stake-type lists, the two
' odds controls, the live-odds type list, theme colours, back and lay button colours and the
' simulation banner. The send button checks both odds against the selected bet mode before closing
' with OK. Send and cancel both clear the market's win-forecast flag, drop the form's market
' reference and hide the form rather than closing it.
#Disable Warning CA1416 ' Convalida la compatibilità della piattaforma
Partial Public Class frmScommessaSingola
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns m_iBTR as it stands. Hiding does not dispose the form, so this still works after
    ''' Send or Cancel.
    ''' </summary>
    Public Function GetIBTR() As Integer
        Return m_iBTR
    End Function

    Private m_rigapulsante As Integer = -1

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        InitializeGraphicResources()

        ' DoubleBuffered is a protected Control property, so it is set through reflection with
        ' NonPublic binding flags to cut flicker when the list view redraws.
        LVCasi.GetType().GetProperty("DoubleBuffered",
                 Reflection.BindingFlags.Instance Or
                 Reflection.BindingFlags.NonPublic).
                 SetValue(LVCasi, True, Nothing)

        ' Item 0 is always "Stake". The second item is profit on the first list and liability on
        ' the second.
        CmbStakeTipo1.Items.Clear()
        CmbStakeTipo1.Items.Add("Stake")
        CmbStakeTipo1.Items.Add(RisorseBT.Profitto)
        CmbStakeTipo1.SelectedIndex = 0

        CmbStakeTipo2.Items.Clear()
        CmbStakeTipo2.Items.Add("Stake")
        CmbStakeTipo2.Items.Add(RisorseBT.Responsabilità)
        CmbStakeTipo2.SelectedIndex = 0

        lblStake1.Tag = 0
        lblStake2.Tag = 0

        caricamento = True

        fillUPDownQuote(UDQuota1, True)
        fillUPDownQuote(UDQuota2, True)

        Me.BtnAnnulla.Image = RisorseBT._16_cancel
        Me.BtnInvia.Image = RisorseBT._16_ok

        CmbStakeTipo2.SelectedIndex = 0
        CmbStakeTipo1.SelectedIndex = 0
        ' Offers four cash-out odds types, with the first one selected.
        With CmbTipoQuotaLive
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_davantibook)
            .Items.Add(RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_QPR)
            .SelectedIndex = 0
        End With

        ' The dark theme is detected by comparing object references, not values.
        If temaSelezionato Is temaScuro Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            LVCasi.GridLines = False
        End If

        ' Back buttons take the back colour and lay buttons the lay colour. IdealTextColor picks a
        ' readable text colour for each background.
        BtnBack1.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
        BtnBack1.ForeColor = IdealTextColor(BtnBack1.BackColor)
        BtnBack2.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
        BtnBack2.ForeColor = IdealTextColor(BtnBack2.BackColor)
        BtnBack3.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
        BtnBack3.ForeColor = IdealTextColor(BtnBack3.BackColor)
        BtnLay1.BackColor = BTOptions.Colori.COLORESFONDOBANCA
        BtnLay1.ForeColor = IdealTextColor(BtnLay1.BackColor)
        BtnLay2.BackColor = BTOptions.Colori.COLORESFONDOBANCA
        BtnLay2.ForeColor = IdealTextColor(BtnLay2.BackColor)
        BtnLay3.BackColor = BTOptions.Colori.COLORESFONDOBANCA
        BtnLay3.ForeColor = IdealTextColor(BtnLay3.BackColor)

        lblSimulazione.BackColor = Color.DarkOrange
        lblSimulazione.ForeColor = Color.Black
        lblSimulazione.Text = frmMain.TSL_Simulazione.Text
        ' The banner copies the main form's simulation text and is shown only in simulation mode.
        lblSimulazione.Visible = ModoSIMULAZIONE

    End Sub

    Private Sub ReleaseGraphicsResources()

        If font7bold IsNot Nothing Then font7bold.Dispose()

    End Sub

    Private Sub BtnInvia_Click(sender As Object, e As EventArgs) Handles BtnInvia.Click
        Try
            Dim quota1, quota2 As Decimal
            ' The second argument is true only when the market's ladder maximum row is 349.
            ValidaUDQuota(UDQuota1, mybtmkt.RigaLadderMax = 349)
            ValidaUDQuota(UDQuota2, mybtmkt.RigaLadderMax = 349)
            quota1 = ValoreDecDaTXT(CStr(UDQuota1.SelectedItem))
            quota2 = ValoreDecDaTXT(CStr(UDQuota2.SelectedItem))

            ' Accepts odds from 1.01 to 1000 inclusive, so 1.00 fails.
            If quota1 < 1.01 Or quota1 > 1000 Then
                ShowBT_MSGBOX(Me, RisorseBT.Errore_quota, RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If

            ' Only the four two-leg modes check the second odds.
            If (RBBancaPunta.Checked Or RBPuntaBanca.Checked Or RBPBSubito.Checked Or RbBPSubito.Checked) AndAlso (quota2 < 1.01 Or quota2 > 1000) Then
                ShowBT_MSGBOX(Me, RisorseBT.Errore_quota, RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If

            ' Back-then-lay needs the back odds above the lay odds: 2.5 then 2.4 passes, 2.4 then
            ' 2.5 fails. Equal odds fail in both directions.
            If RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                If quota1 <= quota2 Then
                    ShowBT_MSGBOX(Me, RisorseBT.Quota_bancata, RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
            ElseIf RBBancaPunta.Checked Or RbBPSubito.Checked Then
                If quota2 <= quota1 Then
                    ShowBT_MSGBOX(Me, RisorseBT.Quota_puntata, RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                    Exit Sub
                End If
            End If

            ' An exception anywhere in this block ends the handler with no message. If it happens
            ' before Hide, the form stays visible.
            Me.DialogResult = DialogResult.OK
            mybtmkt.StatoPrevisioneVincita = False
            mybtmkt = Nothing
            Me.Hide()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cancel does the same teardown as Send but skips odds validation.
    ''' </summary>
    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        Try
            Me.DialogResult = DialogResult.Cancel
            mybtmkt.StatoPrevisioneVincita = False
            mybtmkt = Nothing
            Me.Hide()
        Catch ex As Exception
        End Try
    End Sub

End Class
#Enable Warning CA1416 ' Convalida la compatibilità della piattaforma
