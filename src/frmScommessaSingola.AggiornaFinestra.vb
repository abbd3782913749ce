' Refreshes the single-trade form whenever its order mode or inputs change: it shows or hides the
' second-leg controls, estimates how much of each leg's stake the current market book could fill,
' computes the win and lose outcome of each leg and of both together, and shows the tick offset
' between the two quotes. aggiornaFinestra also resets and then sets four form-level flags (IPR,
' zero stake, zero odds, insufficient win) for other code of the form to read. The radio-button
' handler rebuilds the side labels and stake-type combos for the newly checked mode and, unless
' the form is loading, proposes a second quote a configured number of ticks away from the first.
' It then calls aggiornaFinestra and one of the two forecast refreshes. Both methods log any
' exception through LogError and do not rethrow it.
Imports SyriRen.modMain
Partial Public Class frmScommessaSingola
    Inherits System.Windows.Forms.Form


#Region "Gestione avvertimenti e limiti"

#End Region

    ''' <summary>
    ''' Stakes are read from lblStake1.Tag and lblStake2.Tag, not from label text, and quotes are
    ''' parsed from UDQuota1 and UDQuota2 text, so those Tags must already hold the current stakes
    ''' when this runs. Only the branch of the checked radio button sets outcome labels; labels of
    ''' other modes keep whatever they last showed.
    ''' </summary>
    Public Sub aggiornaFinestra()
        Try
            ' il metodo aggiorna le informazioni sulla finestra di trading singolo
            ' in particolare:
            ' 1) grafica
            ' 2) informazioni sul P/L delle due quote
            ' 3) segnalazione situazioni non ammesse da parte del trader

            situazioneIPR = False
            ' All four flags are cleared first so a fault found by an earlier refresh does not
            ' persist. Later in the same call, IPR and insufficient win are only ever set to True,
            ' never cleared again.
            situazionestakezero = False
            situazionequotazero = False
            situazionevincitainsuff = False

            ' The four two-leg modes show the whole second-leg set; RBPunta and RBBanca hide it.
            If RBBancaPunta.Checked Or RBPuntaBanca.Checked Or RBPBSubito.Checked Or RbBPSubito.Checked Then
                lblSelezione2.Visible = True
                lblSePerde2.Visible = True
                lblSeVince2.Visible = True
                UDQuota2.Visible = True
                UDStake2.Visible = True
                lblfill2.Visible = True
                ChkQuoteLive2.Visible = True
                lblOffset.Visible = True
                lbltotTitolo.Visible = True
                lblSePerdeTot.Visible = True
                lblSeVinceTot.Visible = True
                chkBloccaOffset.Visible = True
                lblStake2.Visible = True
                CmbStakeTipo2.Visible = True
            Else
                lblSelezione2.Visible = False
                lblSePerde2.Visible = False
                lblSeVince2.Visible = False
                UDQuota2.Visible = False
                UDStake2.Visible = False
                lblfill2.Visible = False
                ChkQuoteLive2.Visible = False
                lblOffset.Visible = False
                lbltotTitolo.Visible = False
                lblSePerdeTot.Visible = False
                lblSeVinceTot.Visible = False
                chkBloccaOffset.Visible = False
                lblStake2.Visible = False
                CmbStakeTipo2.Visible = False
            End If

            ' Only the two non-"Subito" two-leg modes get the chkSmartTrading option.
            chkSmartTrading.Visible = RBPuntaBanca.Checked Or RBBancaPunta.Checked


            Dim myStake As Decimal
            Dim myStakeTot As Decimal
            ' A Tag of Nothing converts to 0, which skips the fill estimate below.
            myStake = CType(lblStake1.Tag, Decimal)

            ' Fill estimate: the levels of runner m_idmktb are walked in list order, summing sizes
            ' while each price passes the test and stopping at the first level that fails.
            ' Example: stake 50, quote 2.00, lay levels (1.98, 20), (2.00, 15), (2.02, 40) give 20
            ' + 15 = 35, then the walk stops at 2.02, so the label shows orange "70%" (35 / 50 ×
            ' 100).
            If myStake > 0 Then
                Dim quotaTrovata As Decimal
                quotaTrovata = 0
                Dim myquota As Decimal = ValoreDecDaTXT(UDQuota1.Text)

                ' On leg 1, RBBanca, RBBancaPunta and RbBPSubito scan availableToLay for prices at
                ' or below the quote. RBPunta, RBPuntaBanca and RBPBSubito scan availableToBack
                ' for prices at or above it.
                If RBBanca.Checked Or RBBancaPunta.Checked Or RbBPSubito.Checked Then
                    For i = 1 To mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToLay.Count
                        ' Prices are compared after conversion to Single, so a Decimal quote is
                        ' matched in single precision.
                        If mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToLay(i - 1).price <= CSng(myquota) Then
                            quotaTrovata = CSng(quotaTrovata) + mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToLay(i - 1).size
                        Else
                            Exit For
                        End If
                    Next i
                ElseIf RBPunta.Checked Or RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                    For i = 1 To mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToBack.Count
                        If mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToBack(i - 1).price >= CSng(myquota) Then
                            quotaTrovata = CSng(quotaTrovata) + mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToBack(i - 1).size
                        Else
                            Exit For
                        End If
                    Next i
                End If

                ' The test is strictly greater. When the available size equals the stake exactly,
                ' the else branch runs and shows "100%" on orange instead of green.
                If quotaTrovata > myStake Then
                    lblfill1.BackColor = Color.LightGreen
                    lblfill1.Text = "100%"
                ElseIf quotaTrovata = 0 Then
                    lblfill1.BackColor = Color.FromArgb(250, 200, 200)
                    lblfill1.Text = My.Resources.RisorseBT.Non_Disp_Abbr
                Else
                    lblfill1.BackColor = Color.Orange
                    lblfill1.Text = FormatNumber(CDec((quotaTrovata / myStake) * 100D), 0) & "%"
                End If
            Else
                ' With a stake of zero or less only the background is reset, so the label text
                ' keeps its previous value.
                lblfill1.BackColor = temaSelezionato.listvwlighterBG
            End If

            ' Text colour follows the background chosen above through IdealTextColor, so it must
            ' run after every branch has set BackColor.
            lblfill1.ForeColor = IdealTextColor(lblfill1.BackColor)

            ' Leg 2 scans the opposite lists from leg 1 on the same runner. It is still computed
            ' in RBPunta and RBBanca mode whenever lblStake2.Tag is positive, even though the
            ' label is hidden there.
            myStakeTot = CType(lblStake2.Tag, Decimal)

            If myStakeTot > 0 Then

                Dim quotaTrovataTot As Decimal
                quotaTrovataTot = 0

                Dim myquotaTot As Decimal = ValoreDecDaTXT(UDQuota2.Text)

                If RBPunta.Checked Or RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                    For i = 1 To mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToLay.Count
                        If mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToLay(i - 1).price <= CSng(myquotaTot) Then
                            quotaTrovataTot = CSng(quotaTrovataTot) + mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToLay(i - 1).size
                        Else
                            Exit For
                        End If
                    Next i
                ElseIf RBBanca.Checked Or RBBancaPunta.Checked Or RbBPSubito.Checked Then
                    For i = 1 To mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToBack.Count
                        If mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToBack(i - 1).price >= CSng(myquotaTot) Then
                            quotaTrovataTot = CSng(quotaTrovataTot) + mybtmkt.btMarketbook.runners(m_idmktb).ex.availableToBack(i - 1).size
                        Else
                            Exit For
                        End If
                    Next i
                End If

                If quotaTrovataTot > myStakeTot Then
                    lblfill2.BackColor = Color.LightGreen
                    lblfill2.Text = "100%"
                ElseIf quotaTrovataTot = 0 Then
                    lblfill2.BackColor = Color.FromArgb(250, 200, 200)
                    lblfill2.Text = My.Resources.RisorseBT.Non_Disp_Abbr
                Else
                    lblfill2.BackColor = Color.Orange
                    lblfill2.Text = FormatNumber(CDec((quotaTrovataTot / myStakeTot) * 100D), 0) & "%"
                End If
            Else
                lblfill2.BackColor = temaSelezionato.listvwlighterBG
            End If

            lblfill2.ForeColor = IdealTextColor(lblfill2.BackColor)

            ' calcolo i profitti

            If RBPunta.Checked Then
                ' Single back-style leg: win = (odds − 1) × stake, loss = −stake. Example: odds
                ' 3.00, stake 10 gives 20.00 and −10.00.
                Dim myOddBK As Decimal
                Dim myStakeBK As Decimal
                Dim vince1 As Decimal
                Dim perde1 As Decimal

                myOddBK = ValoreDecDaTXT(UDQuota1.Text)
                ' Quote text that parses to 0 raises the zero-odds flag; the calculation below
                ' still runs with it.
                If myOddBK = 0 Then
                    situazionequotazero = True
                Else
                    situazionequotazero = False
                End If

                myStakeBK = lblStake1.Tag
                ' Any stake under one cent counts as zero.
                If myStakeBK < 0.01 Then
                    situazionestakezero = True
                Else
                    situazionestakezero = False
                End If


                ' When VerificaProfitRatioBack rejects the pair, both labels read "IPR" in red and
                ' no profit is computed, so the insufficient-win flag stays False for this leg.
                If Not VerificaProfitRatioBack(myOddBK, myStakeBK) Then
                    lblSeVince1.Text = "IPR"
                    lblSeVince1.ForeColor = temaSelezionato.testoLVrosso
                    lblSePerde1.Text = "IPR"
                    lblSePerde1.ForeColor = temaSelezionato.testoLVrosso
                    situazioneIPR = True
                Else
                    vince1 = (myOddBK - 1) * myStakeBK
                    ' A win under one cent raises the flag, e.g. odds 1.01 with stake 0.50 gives
                    ' 0.005.
                    If vince1 < 0.01 Then situazionevincitainsuff = True
                    lblSeVince1.Text = vince1.ToString("C2", BTNUMBERFORMAT)
                    lblSeVince1.ForeColor = temaSelezionato.genericFG

                    perde1 = myStakeBK * -1D
                    lblSePerde1.Text = perde1.ToString("C2", BTNUMBERFORMAT)
                    lblSePerde1.ForeColor = temaSelezionato.testoLVrosso
                End If

            ElseIf RBBanca.Checked Then
                ' Single lay-style leg: the win column shows −(odds − 1) × stake and the lose
                ' column +stake. Example: odds 4.00, stake 10 gives −30.00 and 10.00.
                Dim myOddLA As Decimal
                Dim myStakeLA As Decimal
                Dim vince1 As Decimal
                Dim perde1 As Decimal

                myOddLA = ValoreDecDaTXT(UDQuota1.Text)
                If myOddLA = 0 Then
                    situazionequotazero = True
                Else
                    situazionequotazero = False
                End If

                myStakeLA = lblStake1.Tag
                If myStakeLA < 0.01 Then
                    situazionestakezero = True
                Else
                    situazionestakezero = False
                End If

                ' Zero odds are special-cased because the formula would otherwise give +stake as
                ' the win value.
                If myOddLA = 0 Then
                    vince1 = 0
                Else
                    vince1 = -1D * (myOddLA - 1D) * myStakeLA
                End If


                If Not VerificaProfitRatioLay(myOddLA, myStakeLA) Then
                    lblSeVince1.Text = "IPR"
                    lblSeVince1.ForeColor = temaSelezionato.testoLVrosso
                    lblSePerde1.Text = "IPR"
                    lblSePerde1.ForeColor = temaSelezionato.testoLVrosso
                    situazioneIPR = True
                Else
                    lblSeVince1.Text = vince1.ToString("C2", BTNUMBERFORMAT)
                    ' Negative results are shown red and zero results in the default colour.
                    If vince1 < 0 Then
                        lblSeVince1.ForeColor = temaSelezionato.testoLVrosso
                    ElseIf vince1 = 0 Then
                        lblSeVince1.ForeColor = temaSelezionato.genericFG
                    End If

                    perde1 = myStakeLA
                    lblSePerde1.Text = perde1.ToString("C2", BTNUMBERFORMAT)
                    lblSePerde1.ForeColor = temaSelezionato.genericFG
                End If

            ElseIf RBPuntaBanca.Checked Or RBPBSubito.Checked Then

                ' Back then lay: leg 1 is back-style from UDQuota1 and lblStake1, and leg 2 is
                ' lay-style from UDQuota2 and lblStake2. The totals add the two legs outcome by
                ' outcome.
                Dim myOddBK As Decimal
                Dim myStakeBK As Decimal
                Dim vince1 As Decimal
                Dim perde1 As Decimal

                myOddBK = ValoreDecDaTXT(UDQuota1.Text)
                If myOddBK = 0 Then
                    situazionequotazero = True
                Else
                    situazionequotazero = False
                End If

                myStakeBK = lblStake1.Tag
                If myStakeBK < 0.01 Then
                    situazionestakezero = True
                Else
                    situazionestakezero = False
                End If

                If Not VerificaProfitRatioBack(myOddBK, myStakeBK) Then
                    lblSeVince1.Text = "IPR"
                    lblSeVince1.ForeColor = temaSelezionato.testoLVrosso
                    lblSePerde1.Text = "IPR"
                    lblSePerde1.ForeColor = temaSelezionato.testoLVrosso
                    situazioneIPR = True
                Else
                    vince1 = (myOddBK - 1) * myStakeBK
                    lblSeVince1.Text = vince1.ToString("C2", BTNUMBERFORMAT)
                    If vince1 < 0.01 Then situazionevincitainsuff = True
                    lblSeVince1.ForeColor = temaSelezionato.genericFG

                    perde1 = myStakeBK * -1D
                    lblSePerde1.Text = perde1.ToString("C2", BTNUMBERFORMAT)
                    lblSePerde1.ForeColor = temaSelezionato.testoLVrosso
                End If

                Dim myOddLA As Decimal
                Dim myStakeLA As Decimal
                Dim vinceLA As Decimal
                Dim perdeLA As Decimal

                myOddLA = ValoreDecDaTXT(UDQuota2.Text)
                ' The second leg only ever raises flags and never clears them, so a fault already
                ' found on leg 1 is kept.
                If myOddLA = 0 Then
                    situazionequotazero = True
                End If

                myStakeLA = lblStake2.Tag
                If myStakeLA < 0.01 Then
                    situazionestakezero = True
                End If

                If Not VerificaProfitRatioLay(myOddLA, myStakeLA) Then
                    lblSeVince2.Text = "IPR"
                    lblSeVince2.ForeColor = temaSelezionato.testoLVrosso
                    lblSePerde2.Text = "IPR"
                    lblSePerde2.ForeColor = temaSelezionato.testoLVrosso
                    situazioneIPR = True
                Else
                    ' The lay leg's win column is always negative for odds above 1, so it is
                    ' always painted red.
                    vinceLA = -1D * (myOddLA - 1D) * myStakeLA
                    lblSeVince2.Text = vinceLA.ToString("C2", BTNUMBERFORMAT)
                    lblSeVince2.ForeColor = temaSelezionato.testoLVrosso

                    perdeLA = myStakeLA
                    lblSePerde2.Text = perdeLA.ToString("C2", BTNUMBERFORMAT)
                    lblSePerde2.ForeColor = temaSelezionato.genericFG
                End If

                ' A blank total means IPR was raised by either leg. Example: back 10 at 3.00 (20,
                ' −10) plus lay 12 at 2.50 (−18, +12) gives 2.00 in both totals.
                If situazioneIPR Then
                    lblSeVinceTot.Text = ""
                    lblSePerdeTot.Text = ""
                Else
                    lblSeVinceTot.Text = (vince1 + vinceLA).ToString("C2", BTNUMBERFORMAT)
                    lblSePerdeTot.Text = (perde1 + perdeLA).ToString("C2", BTNUMBERFORMAT)

                    lblSeVinceTot.ForeColor = getColorFromDecimal(vince1 + vinceLA, False)
                    lblSePerdeTot.ForeColor = getColorFromDecimal(perde1 + perdeLA, False)
                End If


            ElseIf RBBancaPunta.Checked Or RbBPSubito.Checked Then
                ' Lay then back, the mirror of the previous branch: leg 1 is lay-style from
                ' UDQuota1, and leg 2 is back-style from UDQuota2 held in vince1 and perde1.
                Dim myOddLA As Decimal
                Dim myStakeLA As Decimal
                Dim vinceLA As Decimal
                Dim perdeLA As Decimal

                myOddLA = ValoreDecDaTXT(UDQuota1.Text)
                If myOddLA = 0 Then
                    situazionequotazero = True
                Else
                    situazionequotazero = False
                End If

                myStakeLA = lblStake1.Tag
                If myStakeLA < 0.01 Then
                    situazionestakezero = True
                Else
                    situazionestakezero = False
                End If


                If Not VerificaProfitRatioLay(myOddLA, myStakeLA) Then
                    lblSeVince1.Text = "IPR"
                    lblSeVince1.ForeColor = temaSelezionato.testoLVrosso
                    lblSePerde1.Text = "IPR"
                    lblSePerde1.ForeColor = temaSelezionato.testoLVrosso
                    situazioneIPR = True
                Else
                    vinceLA = -1D * (myOddLA - 1D) * myStakeLA
                    lblSeVince1.Text = vinceLA.ToString("C2", BTNUMBERFORMAT)
                    lblSeVince1.ForeColor = temaSelezionato.testoLVrosso

                    perdeLA = myStakeLA
                    lblSePerde1.Text = perdeLA.ToString("C2", BTNUMBERFORMAT)
                    lblSePerde1.ForeColor = temaSelezionato.genericFG
                End If

                Dim myOddBK As Decimal
                Dim myStakeBK As Decimal
                Dim vince1 As Decimal
                Dim perde1 As Decimal

                myOddBK = ValoreDecDaTXT(UDQuota2.Text)
                If myOddBK = 0 Then
                    situazionequotazero = True
                End If

                myStakeBK = lblStake2.Tag
                If myStakeBK < 0.01 Then
                    situazionestakezero = True
                End If

                ' If this check fails, vince1 and perde1 stay 0, but the totals below are then
                ' blanked anyway because IPR is set.
                If Not VerificaProfitRatioBack(myOddBK, myStakeBK) Then
                    lblSeVince2.Text = "IPR"
                    lblSeVince2.ForeColor = temaSelezionato.testoLVrosso
                    lblSePerde2.Text = "IPR"
                    lblSePerde2.ForeColor = temaSelezionato.testoLVrosso
                    situazioneIPR = True
                Else
                    vince1 = (myOddBK - 1) * myStakeBK
                    lblSeVince2.Text = vince1.ToString("C2", BTNUMBERFORMAT)
                    lblSeVince2.ForeColor = temaSelezionato.genericFG
                    If vince1 < 0.01 Then situazionevincitainsuff = True

                    perde1 = myStakeBK * -1D
                    lblSePerde2.Text = perde1.ToString("C2", BTNUMBERFORMAT)
                    lblSePerde2.ForeColor = temaSelezionato.testoLVrosso
                End If


                ' Example: lay 10 at 3.00 (−20, +10) plus back 12 at 2.50 (+18, −12) gives −2.00
                ' in both totals, coloured by getColorFromDecimal.
                If situazioneIPR Then
                    lblSeVinceTot.Text = ""
                    lblSePerdeTot.Text = ""
                Else
                    lblSeVinceTot.Text = (vinceLA + vince1).ToString("C2", BTNUMBERFORMAT)
                    lblSePerdeTot.Text = (perdeLA + perde1).ToString("C2", BTNUMBERFORMAT)

                    lblSeVinceTot.ForeColor = getColorFromDecimal(vinceLA + vince1, False)
                    lblSePerdeTot.ForeColor = getColorFromDecimal(perdeLA + perde1, False)
                End If

            End If

            ' The offset is the difference of the ladder rows that getRigaQuota returns for the
            ' two quotes. The subtraction is reversed for lay-first modes, so the quote the
            ' handler proposes gives +TRADING_TICKS in both directions. Example: quote 1 on row
            ' 100 and TRADING_TICKS 3 give quote 2 on row 103 and offset 3.
            If RBPuntaBanca.Checked Or RBPBSubito.Checked Then

                Dim riga2 As Integer
                Dim riga1 As Integer

                ' The second argument passes whether RigaLadderMax equals 349 as a Boolean.
                riga1 = getRigaQuota(ValoreDecDaTXT(UDQuota1.Text), mybtmkt.RigaLadderMax = 349)
                riga2 = getRigaQuota(ValoreDecDaTXT(UDQuota2.Text), mybtmkt.RigaLadderMax = 349)

                DeltaTicks = riga2 - riga1

            ElseIf RBBancaPunta.Checked Or RbBPSubito.Checked Then

                Dim riga2 As Integer
                Dim riga1 As Integer

                riga2 = getRigaQuota(ValoreDecDaTXT(UDQuota1.Text), mybtmkt.RigaLadderMax = 349)
                riga1 = getRigaQuota(ValoreDecDaTXT(UDQuota2.Text), mybtmkt.RigaLadderMax = 349)

                DeltaTicks = riga2 - riga1

            Else
                ' Single-leg modes always show an offset of 0.
                DeltaTicks = 0
            End If

            lblOffset.Text = "Offset: " & DeltaTicks.ToString & " ticks"
            ' A negative offset, where the second quote sits on the other side of the first, is
            ' shown red.
            If DeltaTicks < 0 Then
                lblOffset.ForeColor = temaSelezionato.testoLVrosso
            Else
                lblOffset.ForeColor = temaSelezionato.genericFG
            End If

        Catch ex As Exception
            ' The error is logged with this method's identity, and the remaining labels keep their
            ' previous state.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all six mode buttons. Every decision reads the current Checked states,
    ''' except the quote proposal below, which branches on the sender.
    ''' </summary>
    Private Sub RBBanca_CheckedChanged(sender As Object, e As EventArgs) Handles RBBancaPunta.CheckedChanged, RBPBSubito.CheckedChanged,
            RBPunta.CheckedChanged, RBPuntaBanca.CheckedChanged, RBBanca.CheckedChanged, RbBPSubito.CheckedChanged
        Try
            ' With m_iBTR at 0 the handler changes nothing, because the labels below index
            ' BTRunner with it.
            If m_iBTR = 0 Then Exit Sub

            ' Combo 1 is rebuilt as "Stake" plus one side-specific entry, Profitto for back-first
            ' modes and Responsabilità for lay-first modes. Resetting SelectedIndex to 0 makes
            ' each mode switch fall back to plain stake.
            CmbStakeTipo1.Items.Clear()
            CmbStakeTipo1.Items.Add("Stake")

            If RBPunta.Checked Or RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                lblSelezione1.Text = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " " & mybtmkt.BTRunner(m_iBTR).selectionNameWH
                lblSelezione1.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
                CmbStakeTipo1.Items.Add(My.Resources.RisorseBT.Profitto)
            ElseIf RBBanca.Checked Or RBBancaPunta.Checked Or RbBPSubito.Checked Then
                lblSelezione1.Text = My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " " & mybtmkt.BTRunner(m_iBTR).selectionNameWH
                lblSelezione1.BackColor = BTOptions.Colori.COLORESFONDOBANCA
                CmbStakeTipo1.Items.Add(My.Resources.RisorseBT.Responsabilità)
            End If

            CmbStakeTipo1.SelectedIndex = 0
            lblSelezione1.ForeColor = IdealTextColor(lblSelezione1.BackColor)

            ' Combo 2 gets the opposite entry to combo 1 in the two-leg modes. In RBPunta and
            ' RBBanca it holds only "Stake".
            CmbStakeTipo2.Items.Clear()
            CmbStakeTipo2.Items.Add("Stake")

            If RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                CmbStakeTipo2.Items.Add(My.Resources.RisorseBT.Responsabilità)
            ElseIf RbBPSubito.Checked Or RBBancaPunta.Checked Then
                CmbStakeTipo2.Items.Add(My.Resources.RisorseBT.Profitto)
            End If

            CmbStakeTipo2.SelectedIndex = 0


            ' The two non-"Subito" modes use the Quando_Abbinata resources as the leg-2 prefix,
            ' while the "Subito" modes use the plain side strings. In single-leg modes
            ' lblSelezione2 keeps its old text but is hidden by aggiornaFinestra.
            If RBPuntaBanca.Checked Then
                lblSelezione2.Text = My.Resources.RisorseBT.Quando_Abbinata_Banca & " " & mybtmkt.BTRunner(m_iBTR).selectionNameWH
                lblSelezione2.BackColor = BTOptions.Colori.COLORESFONDOBANCA
            ElseIf RBPBSubito.Checked Then
                lblSelezione2.Text = My.Resources.RisorseBT.STRTG_tipoLato_BANCA & " " & mybtmkt.BTRunner(m_iBTR).selectionNameWH
                lblSelezione2.BackColor = BTOptions.Colori.COLORESFONDOBANCA
            ElseIf RbBPSubito.Checked Then
                lblSelezione2.Text = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA & " " & mybtmkt.BTRunner(m_iBTR).selectionNameWH
                lblSelezione2.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
            ElseIf RBBancaPunta.Checked Then
                lblSelezione2.Text = My.Resources.RisorseBT.Quando_Abbinata_Punta & " " & mybtmkt.BTRunner(m_iBTR).selectionNameWH
                lblSelezione2.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
            End If

            lblSelezione2.ForeColor = IdealTextColor(lblSelezione2.BackColor)

            ' chkFOKIst appears only in single-leg modes and only when neither cashout mode nor
            ' simulation is active.
            chkFOKIst.Visible = (RBPunta.Checked Or RBBanca.Checked) And Not m_modocashout And Not ModoSIMULAZIONE

            ' While caricamento is True, the quote proposal and both refreshes are skipped,
            ' leaving only the label and combo rebuild above.
            If caricamento = False Then
                Dim riga2 As Long
                If sender Is RBPuntaBanca Or sender Is RBPBSubito Then
                    ' Back-first proposal: the row of quote 1 plus TRADING_TICKS. A result above
                    ' row 349 falls back to the string for 1.01.
                    riga2 = getRigaQuota(ValoreDecDaTXT(UDQuota1.Text), mybtmkt.RigaLadderMax = 349) + BTOptions.Trading.TRADING_TICKS
                    If riga2 <= 349 Then
                        ' "#.##" drops trailing zeros, e.g. 2.50 becomes "2.5".
                        UDQuota2.SelectedItem = getQuotaRiga(riga2, mybtmkt.RigaLadderMax = 349).ToString("#.##", BTNUMBERFORMAT)
                    Else
                        UDQuota2.SelectedItem = (1.01).ToString("#.##", BTNUMBERFORMAT)
                    End If
                ElseIf sender Is RBBancaPunta Or sender Is RbBPSubito Then

                    ' Lay-first proposal: the row of quote 1 minus TRADING_TICKS. A result below
                    ' row 0 falls back to "1000".
                    riga2 = getRigaQuota(ValoreDecDaTXT(UDQuota1.Text), mybtmkt.RigaLadderMax = 349) - BTOptions.Trading.TRADING_TICKS
                    If riga2 >= 0 Then
                        UDQuota2.SelectedItem = getQuotaRiga(riga2, mybtmkt.RigaLadderMax = 349).ToString("#.##", BTNUMBERFORMAT)
                    Else
                        UDQuota2.SelectedItem = "1000"
                    End If

                End If

                ' The refresh runs after the proposed quote is set, so the fill, outcome and
                ' offset labels reflect it before either forecast is recomputed.
                aggiornaFinestra()

                ' Cashout mode refreshes the cashout forecast; otherwise the bet forecast is
                ' refreshed.
                If m_modocashout Then
                    AggiornaPrevisioneCashout()
                Else
                    AggiornaPrevisioneScommessa()
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub

End Class
