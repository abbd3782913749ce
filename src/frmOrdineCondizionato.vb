' A dialog for configuring a conditional order on one market. The caller passes the market through
' SetDati, and the user chooses the RBBanca or RBPunta side, two quotes and a stake, while labels
' show the projected win and loss. Market state events from m_btmkt switch the send button and the
' event banner between open, suspended and closed. OK and Cancel only hide the form, so the caller
' reads the controls afterwards. SetDati must run before any quote validation, because those
' handlers read m_btmkt.RigaLadderMax.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class frmOrdineCondizionato

    ''' <summary>
    ''' Declared WithEvents so the DivieneChiuso, DivieneAperto and DivieneSospeso handlers below
    ''' follow this market; assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents m_btmkt As clsBTMercato

    ''' <summary>
    ''' Text of each quote spinner captured on Enter and restored when Validating rejects the new
    ''' text.
    ''' </summary>
    Private quota1prima As String
    Private quota2prima As String

    '################ PER LO SMARTTRADING
    Public isTradingSL As Boolean = False
    ''' <summary>
    ''' Set by the caller for smart trading; AggiornaValoreStake uses the product of these two
    ''' values divided by the second quote, e.g. 10 × 3.00 / 2.50 = 12.00.
    ''' </summary>
    Public SMARTqtapadre As Decimal
    Public SMARTprezzooriginale As Decimal
    '#################################

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        fillUPDownQuote(UDQuota1, True)
        ' Filled with the flag True before any market is known; SetDati refills both spinners with
        ' the flag from the market.
        fillUPDownQuote(UDQuota2, True)

        Me.BtnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        Me.BtnInvia.Image = My.Resources.RisorseBT._16_ok

        ' Dark theme: title bar first, then the colour scheme applied recursively to the controls.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

    End Sub

    ''' <summary>
    ''' Must be called before the form is shown; it stores the market, rebuilds the quote lists and
    ''' sets the initial open/suspended/closed look.
    ''' </summary>
    Sub SetDati(ByRef btmkt As clsBTMercato)
        Try
            m_btmkt = btmkt
            ' The Boolean passed is whether the market's RigaLadderMax equals 349, the same flag
            ' used by every quote validation in this form.
            fillUPDownQuote(UDQuota1, m_btmkt.RigaLadderMax = 349)
            fillUPDownQuote(UDQuota2, m_btmkt.RigaLadderMax = 349)
            ' Only CLOSED and SUSPENDED change the form; any other status leaves BtnInvia as the
            ' designer set it.
            If m_btmkt.btMarketbook.status = MarketStatus.CLOSED Then
                SetChiuso()
            ElseIf m_btmkt.btMarketbook.status = MarketStatus.SUSPENDED Then
                SetSospeso()
            End If
            ' The rbPersistSP option is shown only when the catalogue marks the market as
            ' bspMarket and the book is not yet bspReconciled.
            Me.rbPersistSP.Visible = (btmkt.btMarketcatalogue.description.bspMarket And (Not btmkt.btMarketbook.bspReconciled))
        Catch ex As Exception
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Hide instead of Close keeps the form and its values alive for the caller after ShowDialog
    ''' returns.
    ''' </summary>
    Private Sub BtnInvia_Click(sender As Object, e As EventArgs) Handles BtnInvia.Click
        DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub BtnAnnulla_Click(sender As Object, e As EventArgs) Handles BtnAnnulla.Click
        DialogResult = DialogResult.Cancel
        ' Dropping the market also stops its state events from reaching this hidden form.
        m_btmkt = Nothing
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Rejected text is replaced by the value saved on Enter, and e.Cancel keeps focus in the
    ''' spinner.
    ''' </summary>
    Private Sub UDQuota2_Validating(sender As Object, e As CancelEventArgs) Handles UDQuota2.Validating
        Try
            If Not eQuotaValida(sender.text, m_btmkt.RigaLadderMax = 349) Then
                UDQuota2.Text = quota2prima
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as UDQuota2_Validating, but with no Try block, so an exception here propagates.
    ''' </summary>
    Private Sub UDQuota1_Validating(sender As Object, e As CancelEventArgs) Handles UDQuota1.Validating
        If Not eQuotaValida(sender.text, m_btmkt.RigaLadderMax = 349) Then
            UDQuota1.Text = quota1prima
            e.Cancel = True
        End If
    End Sub

    Private Sub UDQuota1_Enter(sender As Object, e As EventArgs) Handles UDQuota1.Enter
        quota1prima = UDQuota1.Text
    End Sub

    Private Sub UDQuota2_Enter(sender As Object, e As EventArgs) Handles UDQuota2.Enter
        quota2prima = UDQuota2.Text
    End Sub

    ''' <summary>
    ''' Shared by both quote spinners through the Handles clause.
    ''' </summary>
    Private Sub UDQuota1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles UDQuota1.KeyPress, UDQuota2.KeyPress
        Try
            ' A separator that differs from BTNUMBERFORMAT only raises a warning here; the test
            ' below then discards the key, because it is neither a digit nor the expected
            ' separator.
            If (e.KeyChar = "." And BTNUMBERFORMAT.NumberDecimalSeparator = ",") Or
               (e.KeyChar = "," And BTNUMBERFORMAT.NumberDecimalSeparator = ".") Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If

            ' Enter validates at once; any other key is kept only if it is a digit, the current
            ' decimal separator or Backspace.
            If e.KeyChar = ChrW(Keys.Enter) Then
                ValidaUDQuota(sender, m_btmkt.RigaLadderMax = 349)
            ElseIf Not (IsNumeric(e.KeyChar) Or e.KeyChar = BTNUMBERFORMAT.NumberDecimalSeparator Or e.KeyChar = ChrW(Keys.Back)) Then
                e.Handled = True
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub RBBanca_CheckedChanged(sender As Object, e As EventArgs) Handles RBBanca.CheckedChanged
        Try
            lblquotaattivazione.Text = My.Resources.RisorseBT.Condizione_Attivazione_Banca
            ' The suffix names the side opposite the checked option: PUNTA when RBBanca is
            ' checked, otherwise BANCA.
            Me.chkInsegui.Text = My.Resources.RisorseBT.Insegui_miglior_quota & " " & IIf(RBBanca.Checked, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString
            aggiornaSVSP()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub RBPunta_CheckedChanged(sender As Object, e As EventArgs) Handles RBPunta.CheckedChanged
        Try
            lblquotaattivazione.Text = My.Resources.RisorseBT.Condizione_Attivazione_Punta
            Me.chkInsegui.Text = My.Resources.RisorseBT.Insegui_miglior_quota & " " & IIf(RBBanca.Checked, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString
            aggiornaSVSP()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub chkSmart_CheckedChanged(sender As Object, e As EventArgs) Handles chkSmart.CheckedChanged
        Try
            ' When isTradingSL is True, the stake's Enabled state is left untouched; otherwise
            ' checking smart locks the stake.
            If Not Me.isTradingSL Then UDStake1.Enabled = Not chkSmart.Checked
            If chkSmart.Checked Then AggiornaValoreStake()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' A new second quote changes both the smart stake and the win/loss preview.
    ''' </summary>
    Private Sub UDQuota2_SelectedItemChanged(sender As Object, e As EventArgs) Handles UDQuota2.SelectedItemChanged
        AggiornaValoreStake()
        aggiornaSVSP()
    End Sub

    Private Sub AggiornaValoreStake()
        Try
            ' An empty quote leaves the stake as it is; non-numeric text makes CDec throw into the
            ' Catch.
            If UDQuota2.Text.Length = 0 Then Exit Sub
            Dim quota As Decimal = CDec(UDQuota2.Text)
            ' The stake is recomputed only for a positive quote in smart trading mode with
            ' chkSmart checked; this also avoids dividing by zero.
            If quota > 0 AndAlso Me.isTradingSL AndAlso chkSmart.Checked Then
                Me.UDStake1.Value = Math.Round(SMARTqtapadre * SMARTprezzooriginale / quota, 2)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Win amount is stake × (quote − 1) and loss is −stake; RBBanca flips both signs. Example:
    ''' stake 10 at 3.00 gives +20.00 and −10.00, or −20.00 and +10.00 with RBBanca.
    ''' </summary>
    Sub aggiornaSVSP()
        Try
            Dim quota = ValoreDecDaTXT(UDQuota2.text)
            Dim tmpSP As Decimal
            Dim tmpSV As Decimal
            tmpSV = CDec(Me.UDStake1.Value * (quota - 1))
            tmpSP = -CDec(Me.UDStake1.Value)
            If RBBanca.Checked Then
                tmpSV = -tmpSV
                tmpSP = -tmpSP
            End If
            ' Shown as currency using BTNUMBERFORMAT, each coloured by the sign of its value.
            Me.lblSeVince1.Text = tmpSV.ToString("C2", BTNUMBERFORMAT)
            Me.lblSePerde1.Text = tmpSP.ToString("C2", BTNUMBERFORMAT)
            Me.lblSeVince1.ForeColor = getColorFromDecimal(tmpSV, False)
            Me.lblSePerde1.ForeColor = getColorFromDecimal(tmpSP, False)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Stake edits refresh the preview; quote edits do so through UDQuota2_SelectedItemChanged.
    ''' </summary>
    Private Sub UDStake1_ValueChanged(sender As Object) Handles UDStake1.ValueChanged
        aggiornaSVSP()
    End Sub

    Private Sub m_btmkt_DivieneChiuso(ByRef mercato As SyriRen.clsBTMercato, dastatoprec As Boolean) Handles m_btmkt.DivieneChiuso
        SetChiuso()
    End Sub

    ''' <summary>
    ''' Reopening re-enables sending and restores the banner without a state tag.
    ''' </summary>
    Private Sub m_btmkt_DivieneAperto(ByRef sender As Object, apertodasospeso As Boolean) Handles m_btmkt.DivieneAperto
        Me.BtnInvia.Enabled = True
        lblNomeEvento.Text = m_btmkt.btMarketcatalogue.event.name & " | " & m_btmkt.btMarketcatalogue.marketName
        lblNomeEvento.BackColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Blocks sending and tags the banner with the closed state text and colour; SetSospeso does
    ''' the same for the suspended state.
    ''' </summary>
    Private Sub SetChiuso()
        Me.BtnInvia.Enabled = False
        lblNomeEvento.Text = m_btmkt.btMarketcatalogue.event.name & " | " & m_btmkt.btMarketcatalogue.marketName & " [" & My.Resources.RisorseBT.STATO_MERCATO_CHIUSO & "]"
        lblNomeEvento.BackColor = BTOptions.Colori.COLOREMERCATOCHIUSO
    End Sub

    Private Sub SetSospeso()
        Me.BtnInvia.Enabled = False
        lblNomeEvento.Text = m_btmkt.btMarketcatalogue.event.name & " | " & m_btmkt.btMarketcatalogue.marketName & " [" & My.Resources.RisorseBT.STATO_MERCATO_SOSPESO & "]"
        lblNomeEvento.BackColor = BTOptions.Colori.COLOREMERCATOSOSPESO
    End Sub

    Private Sub m_btmkt_DivieneSospeso(ByRef sender As Object, suona As Boolean) Handles m_btmkt.DivieneSospeso
        SetSospeso()
    End Sub

    ''' <summary>
    ''' Leaving either quote spinner runs the shared ValidaUDQuota with the same ladder flag as the
    ''' Validating handlers.
    ''' </summary>
    Private Sub UDQuota1_LostFocus(sender As Object, e As EventArgs) Handles UDQuota1.LostFocus, UDQuota2.LostFocus
        ValidaUDQuota(sender, m_btmkt.RigaLadderMax = 349)
    End Sub

End Class
