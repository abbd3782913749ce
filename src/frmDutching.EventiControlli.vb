' Event handlers for the dutching form: stake, price and offset inputs, the back/lay radio
' buttons, check boxes and grid edits all end in a call to AggiornaTabella so the table is
' recomputed. Most handlers first check fasecaricamento, so nothing is recomputed while the form
' is still being filled. Per-runner writes find their grid row through RigaGridDiRunner_BTR, which
' rimappaRunners builds from each row's Tag. The m_mododutching flag changes what the radio
' buttons and check boxes do. Events from m_btmkt update the title and time labels and disable
' btnOk. Stake settings are read from the INI file on load and written back on close.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form

    ''' <summary> crea un array associato ai runner per memorizzare le righe nella griglia associate ai runner
    ''' </summary>
    Private Sub rimappaRunners()
        For k = 1 To m_numerorunners
            Dim idMarketCatalogue As String = m_btmkt.BTRunner(k).idB0SuMarketCat
            Dim idMarketBook As String = m_btmkt.BTRunner(k).idB0SuMarketBook

            If RunnerIsActive_BTR(k) Then
                For j = 1 To DataGridView1.Rows.Count
                    If DataGridView1.Rows(j - 1).Tag = k Then
                        RigaGridDiRunner_BTR(k) = j - 1
                        Exit For
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Each stake box falls back to 10 when its key is missing from the Dutching section.
    ''' frmDutching_Closing writes the same three keys back.
    ''' </summary>
    Private Sub frmDutching_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            UDStake1.Value = leggiChiaveINIDec("Dutching", "StakeDisp", "10")
            UDStake2.Value = leggiChiaveINIDec("Dutching", "StakeProf", "10")
            UDStakePDP.Value = leggiChiaveINIDec("Dutching", "StakePDP", "10")

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Typing in the available-stake box recomputes the table on each change, except while the form
    ''' is loading.
    ''' </summary>
    Private Sub UDStake1_TextChanged(sender As Object, e As EventArgs) Handles UDStake1.TextChanged
        If fasecaricamento Then Exit Sub
        AggiornaTabella()
    End Sub

    ''' <summary>
    ''' Switches the price column to lay prices. For each active runner, the first entry of
    ''' availableToLay is shown as its best price. The combo texts at positions 1 to 3 are then
    ''' relabelled in liability terms, so the combo must already hold at least four items.
    ''' </summary>
    Private Sub rbBanca_Click(sender As Object, e As EventArgs) Handles rbBanca.Click
        Try

            'cambia scritta sul bottone e aggiorna interfaccia
            Dim quotaMigliore As Decimal

            For j = 1 To m_numerorunners
                If RunnerIsActive_BTR(j) Then
                    ' idB0SuMarketBook gives the runner's position in btMarketbook.runners, which
                    ' may differ from the loop index j.
                    Dim ir As Integer = m_btmkt.BTRunner(j).idB0SuMarketBook

                    If m_btmkt.btMarketbook.runners(ir).ex.availableToLay.Count > 0 Then
                        quotaMigliore = m_btmkt.btMarketbook.runners(ir).ex.availableToLay(0).price
                    Else
                        ' Nothing for a Decimal is zero, which the #.## pattern writes as an empty
                        ' cell. A price of 2.5 would show as 2.5.
                        quotaMigliore = Nothing
                    End If
                    AggCella(DataGridView1, RigaGridDiRunner_BTR(j), COLONNAQUOTA, quotaMigliore.ToString("#.##", BTNUMBERFORMAT))
                End If
            Next
            lblstakedisp.Text = My.Resources.RisorseBT.Dutching_Stake_Disp
            cmbTipoDutching.Items(1) = My.Resources.RisorseBT.Responsabilità

            chkProfNetto.Visible = False
            cmbTipoDutching.Items(2) = My.Resources.RisorseBT.Dutching_Resp_Diff
            cmbTipoDutching.Items(3) = My.Resources.RisorseBT.Dutching_Resp_Diff_Prop


            ' The labels are switched even during loading; only the recalculation is skipped.
            If fasecaricamento Then Exit Sub
            AggiornaTabella()
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of rbBanca_Click for back bets. It reads availableToBack instead, uses profit wording
    ''' for the combo items and shows chkProfNetto again.
    ''' </summary>
    Private Sub rbPunta_Click(sender As Object, e As EventArgs) Handles rbPunta.Click
        Try
            Dim quotaMigliore As Decimal

            For j = 1 To m_numerorunners

                If RunnerIsActive_BTR(j) Then
                    Dim ir As Integer = m_btmkt.BTRunner(j).idB0SuMarketBook

                    If m_btmkt.btMarketbook.runners(ir).ex.availableToBack.Count > 0 Then
                        quotaMigliore = m_btmkt.btMarketbook.runners(ir).ex.availableToBack(0).price
                    Else
                        quotaMigliore = Nothing
                    End If
                    AggCella(DataGridView1, RigaGridDiRunner_BTR(j), COLONNAQUOTA, quotaMigliore.ToString("#.##", BTNUMBERFORMAT))
                End If
            Next
            lblstakedisp.Text = My.Resources.RisorseBT.Dutching_Stake_Disp2
            cmbTipoDutching.Items(1) = My.Resources.RisorseBT.Dutching_profitto_rich
            chkProfNetto.Visible = True
            cmbTipoDutching.Items(2) = My.Resources.RisorseBT.Dutching_profitto_Diff
            cmbTipoDutching.Items(3) = My.Resources.RisorseBT.Dutching_profitto_Diff_Prop

            If fasecaricamento Then Exit Sub
            AggiornaTabella()
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The offset is validated before the table is recomputed, so AggiornaTabella sees a corrected
    ''' value.
    ''' </summary>
    Private Sub NUP_OffSet_ValueChanged(sender As Object, e As EventArgs) Handles NUP_OffSet.ValueChanged
        If fasecaricamento Then Exit Sub
        ValidavaloreOffset()
        AggiornaTabella()
    End Sub

    ''' <summary>
    ''' Digits and Backspace reach the control unchanged. Enter hides the control. The + and - keys
    ''' step the value up or down, and every other key is swallowed.
    ''' </summary>
    Private Sub NUP_OffSet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NUP_OffSet.KeyPress
        Select Case e.KeyChar
            Case "0"c To "9"c ' numeri
            Case ControlChars.Back ' non capita di limitare i codici tasto?
            Case ControlChars.Cr

                sender.Visible = False 'questo fa scatenare il change!!!
            Case Else

                If e.KeyChar = "+" Then
                    NUP_OffSet.UpButton()
                ElseIf e.KeyChar = "-" Then
                    NUP_OffSet.DownButton()

                End If

                e.KeyChar = ""
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Unlike ValueChanged, this validates on every text change, even during loading, and does not
    ''' recompute the table.
    ''' </summary>
    Private Sub NUP_OffSet_TextChanged(sender As Object, e As EventArgs) Handles NUP_OffSet.TextChanged
        ValidavaloreOffset()
    End Sub

    Private Sub NUP_OffsetGlob_ValueChanged(sender As Object, e As EventArgs) Handles NUP_OffsetGlob.ValueChanged
        'imposta tutte le condizioni in modo relativo agli offset

        If fasecaricamento Then Exit Sub
        ' For every active runner, the global offset is copied into column 5 of its row. The base
        ' price is taken from column 3 in lay mode or column 2 in back mode, and the offset price
        ' is written into COLONNAQUOTA. The table is recomputed once, after the loop.
        For i = 1 To m_numerorunners
            If RunnerIsActive_BTR(i) Then
                Dim prcQuotaBase As Decimal

                ' The NumericUpDown value is converted to Integer before it is written to the cell
                ' and passed to getQuotaConOffset.
                Dim offsetGlobale As Integer = NUP_OffsetGlob.Value
                DataGridView1.Rows(RigaGridDiRunner_BTR(i)).Cells(5).Value = offsetGlobale.ToString

                If rbBanca.Checked = True Then
                    If DataGridView1.Rows(RigaGridDiRunner_BTR(i)).Cells(3).Value.ToString <> "" Then
                        prcQuotaBase = (ValoreDecDaTXT(DataGridView1.Rows(RigaGridDiRunner_BTR(i)).Cells(3).Value))
                    Else
                        prcQuotaBase = 0
                    End If

                Else
                    If DataGridView1.Rows(RigaGridDiRunner_BTR(i)).Cells(2).Value.ToString <> "" Then
                        prcQuotaBase = (ValoreDecDaTXT(DataGridView1.Rows(RigaGridDiRunner_BTR(i)).Cells(2).Value))
                    Else
                        prcQuotaBase = 0
                    End If
                End If

                ' A blank or zero base price stays 0, so runners without a price get an empty
                ' price cell rather than an offset price.
                If prcQuotaBase > 0 Then
                    prcQuotaBase = getQuotaConOffset(prcQuotaBase, offsetGlobale, m_btmkt.RigaLadderMax)
                End If


                AggCella(DataGridView1, RigaGridDiRunner_BTR(i), COLONNAQUOTA, prcQuotaBase.ToString("#.##", BTNUMBERFORMAT))

            End If
        Next
        AggiornaTabella()

    End Sub
    ''' <summary>
    ''' Read-only columns and selection flags are re-evaluated before recomputing, because live mode
    ''' changes which cells can be edited.
    ''' </summary>
    Private Sub chklive_Click(sender As Object, e As EventArgs) Handles chklive.Click
        ValutaSelDaProcessEReadOnlyColumns()
        AggiornaTabella()
    End Sub
    ''' <summary>
    ''' Runs after each market book is processed. The table is recomputed only while the market is
    ''' OPEN, with True as the argument.
    ''' </summary>
    Private Sub m_btmkt_ElaboratoBook(ByRef sender As Object) Handles m_btmkt.ElaboratoBook

        If m_btmkt.btMarketbook.status = MarketStatus.OPEN Then
            AggiornaTabella(True)
        End If

        'qui scrivi il tempo
        If m_btmkt.idSport = "7" Then 'se è la corsa dei cavalli
            ' Example: 65 seconds elapsed at RACE_percent 0.45 shows as 01:05 (45 %). With no
            ' progress reported, the market's own time label text and colour are used.
            If m_btmkt.RACE_percent > 0 Then
                lbltime.Text = m_btmkt.RACE_timeelapsed.ToString("mm\:ss") & " (" & (m_btmkt.RACE_percent * 100).ToString("#") + " %)"
                lbltime.ForeColor = temaSelezionato.testoLVverde
            Else
                lbltime.Text = m_btmkt.TIMELABEL_testo
                lbltime.ForeColor = m_btmkt.TIMELABEL_colore
            End If
        Else
            lbltime.Text = m_btmkt.TIMELABEL_testo
            lbltime.ForeColor = m_btmkt.TIMELABEL_colore

        End If

    End Sub

    Private Sub m_btmkt_DivieneSospeso(ByRef sender As Object, suona As Boolean) Handles m_btmkt.DivieneSospeso
        SetSospeso()
    End Sub
    ''' <summary>
    ''' Disables confirmation and tags the title as suspended. The foreground colour comes from
    ''' IdealTextColor so the text stays readable on the suspended background.
    ''' </summary>
    Private Sub SetSospeso()
        btnOk.Enabled = False

        lblNomeEvento.Text = m_btmkt.getTitoloMercato + " [" & My.Resources.RisorseBT.STATO_MERCATO_SOSPESO & "]"
        lblNomeEvento.BackColor = BTOptions.Colori.COLOREMERCATOSOSPESO
        lblNomeEvento.ForeColor = IdealTextColor(lblNomeEvento.BackColor)
    End Sub

    Private Sub m_btmkt_DivieneChiuso(ByRef mercato As clsBTMercato, dastatoprecedente As Boolean) Handles m_btmkt.DivieneChiuso
        SetChiuso()
    End Sub
    ''' <summary>
    ''' Like SetSospeso, but for a closed market. The time label is also replaced with fixed
    ''' closed-market text in navy.
    ''' </summary>
    Private Sub SetChiuso()
        btnOk.Enabled = False

        lblNomeEvento.Text = m_btmkt.getTitoloMercato + " [" & My.Resources.RisorseBT.STATO_MERCATO_CHIUSO & "]"
        lblNomeEvento.BackColor = BTOptions.Colori.COLOREMERCATOCHIUSO
        lblNomeEvento.ForeColor = IdealTextColor(lblNomeEvento.BackColor)
        lbltime.Text = My.Resources.RisorseBT.MERCATO_CHIUSO
        lbltime.ForeColor = Color.Navy

    End Sub
    ''' <summary>
    ''' Restores the plain market title and the theme's label colours. btnOk is not touched here.
    ''' </summary>
    Private Sub m_btmkt_DivieneAperto(ByRef sender As Object, apertodasospeso As Boolean) Handles m_btmkt.DivieneAperto

        lblNomeEvento.Text = m_btmkt.getTitoloMercato
        lblNomeEvento.BackColor = temaSelezionato.labelBG
        lblNomeEvento.ForeColor = temaSelezionato.labelFG
    End Sub

    Private Sub UDStake2_TextChanged(sender As Object, e As EventArgs) Handles UDStake2.TextChanged
        If fasecaricamento Then Exit Sub
        AggiornaTabella()
    End Sub

    ''' <summary>
    ''' The text on entry is kept so Validating can restore it when the new price is rejected.
    ''' </summary>
    Private Sub UDQuota1_Enter(sender As Object, e As EventArgs) Handles UDQuota1.Enter
        quota1prima = UDQuota1.Text
    End Sub

    Private Sub UDQuota1_Validating(sender As Object, e As CancelEventArgs) Handles UDQuota1.Validating
        ' The second argument is True only when RigaLadderMax equals 349. Cancelling keeps focus
        ' in UDQuota1 after the old text is put back.
        If eQuotaValida(sender.text, m_btmkt.RigaLadderMax = 349) = False Then
            UDQuota1.Text = quota1prima
            e.Cancel = True
        End If
    End Sub

    Private Sub UDQuota1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles UDQuota1.KeyPress
        ' Warns when the user types the other decimal separator, for example "." while
        ' BTNUMBERFORMAT uses ",". The filter further down then swallows that key.
        If (e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = ",") Or (e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = ".") Then
            Call ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
        End If
        ' Enter is checked before the key filter, so it is not swallowed; it validates the price
        ' and recomputes.
        If e.KeyChar = vbCr Then
            ValidaUDQuota(sender, m_btmkt.RigaLadderMax = 349)
            AggiornaTabella()
        Else
            If Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = ControlChars.Back) Then

                ' If the user doesn't specify a backspace, make sure the key is numeric. 

                e.Handled = True

            End If

        End If


    End Sub

    ''' <summary>
    ''' Outside dutching mode, picking back sets the price box to 1000 and lay sets it to 1.01, with
    ''' the stake taken from the matching toolbar box on frmMain. rbBanca_CheckedChanged has the
    ''' same body and both fire on a switch, so this runs twice with the same result.
    ''' </summary>
    Private Sub rbPunta_CheckedChanged(sender As Object, e As EventArgs) Handles rbPunta.CheckedChanged

        If m_mododutching = False Then
            If rbPunta.Checked Then
                UDQuota1.Text = "1000"
                UDStake3.Value = ValoreDecDaTXT(frmMain.TSPUNTAText.Text)
            Else
                Dim quota1 As Double = 1.01

                UDQuota1.Text = quota1.ToString("#.##", BTNUMBERFORMAT)
                UDStake3.Value = ValoreDecDaTXT(frmMain.TSBANCAText.Text)
            End If
        Else

            ' In dutching mode, lblmeno is shown only for lay, and the help text is rebuilt for
            ' the new side.
            lblmeno.Visible = rbBanca.Checked
            AggiornaGuida()
        End If
    End Sub

    Private Sub rbBanca_CheckedChanged(sender As Object, e As EventArgs) Handles rbBanca.CheckedChanged
        If m_mododutching = False Then
            If rbPunta.Checked Then
                UDQuota1.Text = "1000"
                UDStake3.Value = ValoreDecDaTXT(frmMain.TSPUNTAText.Text)
            Else
                Dim quota1 As Double = 1.01

                UDQuota1.Text = quota1.ToString("#.##", BTNUMBERFORMAT)

                UDStake3.Value = ValoreDecDaTXT(frmMain.TSBANCAText.Text)

            End If
        Else

            lblmeno.Visible = rbBanca.Checked
            AggiornaGuida()
        End If
    End Sub

    ''' <summary>
    ''' Outside dutching mode, live prices lock the manual price controls.
    ''' </summary>
    Private Sub chklive_CheckedChanged(sender As Object, e As EventArgs) Handles chklive.CheckedChanged
        If m_mododutching = False Then
            BtnImpostaQuote.Enabled = Not chklive.Checked
            UDQuota1.Enabled = Not chklive.Checked
            chkAutoQuota.Enabled = Not chklive.Checked
        End If
    End Sub
    ''' <summary>
    ''' The price box is validated first, so the copied value is the corrected one. For example, 1.5
    ''' is written as 1.5 and 0.5 as 0.5, because the #0.## pattern keeps the leading zero.
    ''' </summary>
    Private Sub BtnImpostaQuote_Click(sender As Object, e As EventArgs) Handles BtnImpostaQuote.Click
        ValidaUDQuota(UDQuota1, m_btmkt.RigaLadderMax = 349)
        If ContaSelezioniSelezionate() > 0 Then
            For i = 1 To m_numerorunners
                If RunnerIsActive_BTR(i) Then
                    If selezionedaprocessare_BTR(i) Then
                        DataGridView1.Rows(RigaGridDiRunner_BTR(i)).Cells(COLONNAQUOTA).Value = ValoreDecDaTXT(UDQuota1.Text).ToString("#0.##", BTNUMBERFORMAT)
                    End If
                End If

            Next
            AggiornaTabella()

        Else

            Call ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Attivare_Selezione, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
        End If
    End Sub
    ''' <summary>
    ''' Counts runners that are both active and flagged for processing. Both price and stake buttons
    ''' use it to refuse to act on an empty selection.
    ''' </summary>
    Private Function ContaSelezioniSelezionate() As Integer
        Dim conta As Integer = 0
        For i = 1 To m_numerorunners
            If RunnerIsActive_BTR(i) AndAlso selezionedaprocessare_BTR(i) Then
                conta += 1
            End If
        Next
        ContaSelezioniSelezionate = conta
    End Function
    ''' <summary>
    ''' Recomputes with True as the second argument, which no other handler here passes.
    ''' </summary>
    Private Sub BtnImpostaStakes_Click(sender As Object, e As EventArgs) Handles BtnImpostaStakes.Click
        If ContaSelezioniSelezionate() > 0 Then
            AggiornaTabella(False, True)

        Else

            Call ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Selezionare_Esiti, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning)
        End If

    End Sub

    ''' <summary>
    ''' Clears the selection after each click, so no row stays highlighted.
    ''' </summary>
    Private Sub DataGridView1_MouseUp(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseUp
        DataGridView1.ClearSelection()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' Header clicks have RowIndex -1 and are ignored.
        If e.RowIndex >= 0 Then


            If e.ColumnIndex = 0 Then
                ' Column 0 holds the process flag. It is inverted, and the read-only state is
                ' re-evaluated before the table is recomputed.
                DataGridView1.Rows(e.RowIndex).Cells.Item(0).Value = Not DataGridView1.Rows(e.RowIndex).Cells.Item(0).Value 'qui inverti se processarlo o meno

                ValutaSelDaProcessEReadOnlyColumns()
            End If
            AggiornaTabella()
        End If
    End Sub
    ''' <summary>
    ''' Picks the help text from the dutching type index. Indexes 2 and 3 depend on back or lay; any
    ''' other index leaves testoguida empty.
    ''' </summary>
    Private Sub AggiornaGuida()
        'aggiorna testo guida
        testoguida = ""
        If cmbTipoDutching.SelectedIndex = 2 Then
            If rbPunta.Checked Then
                testoguida = My.Resources.RisorseBT.Dutching_Guida_ProfVar_Punta

            Else
                testoguida = My.Resources.RisorseBT.Dutching_Guida_ProfVar_Banca
            End If

        ElseIf cmbTipoDutching.SelectedIndex = 3 Then
            If rbPunta.Checked Then
                testoguida = My.Resources.RisorseBT.Dutching_Guida_ProfVarProp_Punta
            Else
                testoguida = My.Resources.RisorseBT.Dutching_Guida_ProfVarProp_Banca
            End If

        ElseIf cmbTipoDutching.SelectedIndex = 0 Then
            testoguida = My.Resources.RisorseBT.Dutching_Guida_StakeDisp


        ElseIf cmbTipoDutching.SelectedIndex = 1 Then
            testoguida = My.Resources.RisorseBT.Dutching_Guida_Profitto

        End If
    End Sub

    ''' <summary>
    ''' Shared by both stake controls. It lets through the decimal separator, minus, digits and
    ''' Backspace. Enter hides only NUP_Stake, and all other keys are swallowed.
    ''' </summary>
    Private Sub NUP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles UDStake3.KeyPress, NUP_Stake.KeyPress
        Select Case e.KeyChar
            Case BTNUMBERFORMAT.NumberDecimalSeparator, "-" ' separatore decimale e meno
            Case "0"c To "9"c ' numeri

            Case ControlChars.Back ' non capita di limitare i codici tasto?
            Case ControlChars.Cr
                If sender Is NUP_Stake Then
                    sender.Visible = False 'questo fa scatenare il change!!!
                End If

            Case Else
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The new stake is written into the grid's current cell with two decimals, for example 5
    ''' becomes 5.00. The table is then recomputed.
    ''' </summary>
    Private Sub NUP_Stake_ValueChanged(sender As Object) Handles NUP_Stake.ValueChanged
        If fasecaricamento Then Exit Sub
        DataGridView1.CurrentCell.Value = CType(sender, ctlUpDownStake).Value.ToString("#0.00", BTNUMBERFORMAT)
        AggiornaTabella()
    End Sub

    Private Sub DUP_Quota_TextChanged(sender As Object, e As EventArgs) Handles DUP_Quota.TextChanged
        ' This checks for a current cell before writing the edited price into it, then recomputes.
        If Not DataGridView1.CurrentCell Is Nothing Then
            If fasecaricamento Then Exit Sub
            DataGridView1.CurrentCell.Value = sender.text
            AggiornaTabella()
        End If
    End Sub
    ''' <summary>
    ''' Saves the dutching type index and the three stakes, then drops the references to the market
    ''' and result receiver.
    ''' </summary>
    Private Sub frmDutching_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        scriviChiaveINI("Dutching", "DutchingType", cmbTipoDutching.SelectedIndex.ToString)
        scriviChiaveINIDec("Dutching", "StakeDisp", UDStake1.Value)
        scriviChiaveINIDec("Dutching", "StakeProf", UDStake2.Value)
        scriviChiaveINIDec("Dutching", "StakePDP", UDStakePDP.Value)
        m_btmkt = Nothing
        m_ricevitoreris = Nothing
    End Sub

    Private Sub chkAutoQuota_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoQuota.CheckedChanged
        If m_mododutching = False Then
            ' Not binds tighter than And, so the button is enabled only when live mode and
            ' automatic prices are both off.
            BtnImpostaQuote.Enabled = Not chklive.Checked And Not chkAutoQuota.Checked
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella()

        End If
    End Sub

    ''' <summary>
    ''' Automatic stakes disable the manual stake button and change which grid cells are editable.
    ''' </summary>
    Private Sub chkAutoStake_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoStake.CheckedChanged
        If m_mododutching = False Then
            BtnImpostaStakes.Enabled = Not chkAutoStake.Checked
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella()
        End If
    End Sub

    ''' <summary>
    ''' A click in the price box recomputes the table even if the text has not changed.
    ''' </summary>
    Private Sub UDQuota1_Click(sender As Object, e As EventArgs) Handles UDQuota1.Click
        AggiornaTabella()
    End Sub

    'COMBO
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As  _
         DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        ' The grid reuses one editing control across cells. The key filter is removed first so it
        ' is never stacked, then attached only for column 9, the stake column.
        Dim tbEdit As TextBox = TryCast(e.Control, TextBox)
        If tbEdit IsNot Nothing Then RemoveHandler tbEdit.KeyPress, AddressOf TextBox_keyPress1
        If Me.DataGridView1.CurrentCell.ColumnIndex = 9 Then 'stake
            AddHandler CType(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress1

        ElseIf Me.DataGridView1.CurrentCell.ColumnIndex = 4 Then
            ' Removing before adding keeps exactly one SelectionChangeCommitted handler on the
            ' reused combo.
            Dim cmb As ComboBox = CType(e.Control, ComboBox)
            If cmb IsNot Nothing Then
                RemoveHandler cmb.SelectionChangeCommitted, AddressOf ComboBox_SelectionChangeCommitted
                AddHandler cmb.SelectionChangeCommitted, AddressOf ComboBox_SelectionChangeCommitted
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stake cell filter: it lets through digits, the currency decimal separator, minus and
    ''' Backspace, and swallows any other key.
    ''' </summary>
    Private Sub TextBox_keyPress1(sender As Object, e As KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.CurrencyDecimalSeparator Or e.KeyChar = "-" Or e.KeyChar = ControlChars.Back) Then

            ' If the user doesn't specify a backspace, make sure the key is numeric. 

            e.Handled = True

        End If

    End Sub
End Class
