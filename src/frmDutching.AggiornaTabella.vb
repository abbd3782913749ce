' Recomputes a betting-split grid for one market: it refreshes row colours and live prices,
' settles a price for each selected active runner, derives stakes, then each runner's profit or
' loss, a warning line, liquidity coverage and whether OK is enabled. Data moves in one pass:
' prices in the grid become the quota array, their inverses sum to the book ratio numerosel, that
' ratio and the chosen mode give the stake array, and stakes plus prices give the P/L columns.
' Runner arrays are 1-based and map to grid rows through RigaGridDiRunner_BTR, while m_btmkt
' supplies market status, ladders and earlier P/L. Several flags gathered along the way each block
' OK at the end, and any exception disables OK.
Imports BetfairClientFramework
Imports BetfairClientFramework.BetfairESAClientLib.DataClasses
Imports BetfairClientFramework.BetfairESAClientLib.SwaggerClient

Partial Public Class frmDutching
    Inherits Form

    ''' <summary>
    ''' daelaboratobook set with live unchecked keeps each selected runner's price already in the
    ''' price column instead of rebuilding it. forzaaggstakesmultipla rewrites stakes in multiple
    ''' mode even when auto stake is unchecked.
    ''' </summary>
    Private Sub AggiornaTabella(Optional daelaboratobook As Boolean = False, Optional forzaaggstakesmultipla As Boolean = False)
        Try
            ' Sentinels far outside any realistic result, so the first computed runner P/L
            ' replaces both of them.
            Dim PLMIN As Decimal = 10000000000D
            Dim PLMAX As Decimal = -10000000000D

            ' Labels are reset to a neutral zero before the early exits below, so a stale min/max
            ' never stays on screen when the method leaves early.
            lblMinPL.Text = "0"
            lblMaxPL.Text = "0"

            lblMinPL.ForeColor = getColorFromDecimal(0)
            lblMaxPL.ForeColor = getColorFromDecimal(0)

            Dim IPR As Boolean = False
            Dim Moneymanagementerror As Boolean = False
            Dim numerosel As Decimal
            Dim stakedutching As Decimal
            Dim minimoprofitto As Decimal
            Dim numerorunnersattivi As Integer
            Dim stakemultipla As Decimal

            ' With an empty grid or a market that is not open, OK is disabled and nothing else in
            ' the grid is touched.
            If DataGridView1.Rows.Count = 0 Then
                btnOk.Enabled = False
                Exit Sub
            End If

            If m_btmkt.btMarketbook.status <> MarketStatus.OPEN Then
                btnOk.Enabled = False
                Exit Sub
            End If


            ' The proportion column exists only in dutching mode with type index 3. It is added or
            ' removed on each pass, so later loops must check Columns.Contains before writing to
            ' COLONNAPROPORZIONE.
            If m_mododutching = True AndAlso cmbTipoDutching.SelectedIndex = 3 Then
                If Not DataGridView1.Columns.Contains(Col_12_TB_PROPORZ) Then
                    DataGridView1.Columns.Add(Col_12_TB_PROPORZ)
                End If
            Else
                If DataGridView1.Columns.Contains(Col_12_TB_PROPORZ) Then
                    DataGridView1.Columns.Remove(Col_12_TB_PROPORZ)
                End If
            End If

            Dim esitoluck As Boolean = False
            Dim nessunaquota As Boolean = False
            Dim stakeerror As Boolean = False

            ' VB arrays take an upper bound, so these hold m_numerorunners + 1 items. Index 0 is
            ' never used because every runner loop counts from 1.
            Dim stake(m_numerorunners) As Decimal
            Dim quota(m_numerorunners) As Decimal
            Dim errore(m_numerorunners) As Boolean
            Dim proporz(m_numerorunners) As Decimal
            Dim colorbg(m_numerorunners) As Color

            For r = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) = True Then

                    ' Selected rows take the back or lay background chosen by rbBanca. Unselected
                    ' active rows take the theme background, and colorbg is reused later for every
                    ' cell written on that row.
                    If selezionedaprocessare_BTR(r) = True Then
                        If rbBanca.Checked Then
                            colorbg(r) = BTOptions.Colori.COLORESFONDOBANCA
                        Else
                            colorbg(r) = BTOptions.Colori.COLORESFONDOPUNTA
                        End If
                    Else
                        colorbg(r) = temaSelezionato.genericBG
                    End If

                    For c = 0 To COLONNAPROPORZIONE
                        ' Columns 1, 2 and 3 keep their own styling. The proportion column is
                        ' coloured only while it is present in the grid.
                        If c <> 1 AndAlso c <> 2 AndAlso c <> 3 Then
                            If c < COLONNAPROPORZIONE Or (DataGridView1.Columns.Contains(Col_12_TB_PROPORZ)) Then
                                DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(c).Style.BackColor = colorbg(r)
                                DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(c).Style.ForeColor = IdealTextColor(DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(c).Style.BackColor)
                            End If
                        End If
                    Next c

                    ' In live mode the best available back price goes to column 2 and the best lay
                    ' price to column 3, both looked up with the catalogue index plus one.
                    If chklive.Checked Then
                        Dim bestpx As Decimal

                        Dim idrunnercatalog As Integer = m_btmkt.BTRunner(r).idB0SuMarketCat

                        bestpx = m_btmkt.getBestAvToBack(idrunnercatalog + 1, False)
                        aggCella(DataGridView1, RigaGridDiRunner_BTR(r), 2, bestpx.ToString("#0.##", BTNUMBERFORMAT))
                        bestpx = m_btmkt.getBestAvToLay(idrunnercatalog + 1, False)
                        aggCella(DataGridView1, RigaGridDiRunner_BTR(r), 3, bestpx.ToString("#0.##", BTNUMBERFORMAT))
                    End If
                End If
            Next r


            ' Auto price applies only outside dutching mode, and it gives every selected active
            ' runner the single price typed in UDQuota1.
            If chkAutoQuota.Checked And m_mododutching = False Then

                For runnercounter = 1 To m_numerorunners

                    Dim idrunnerbook As Integer = m_btmkt.BTRunner(runnercounter).idB0SuMarketBook
                    Dim idrunnercatalog As Integer = m_btmkt.BTRunner(runnercounter).idB0SuMarketCat

                    If RunnerIsActive_BTR(runnercounter) = True Then
                        If selezionedaprocessare_BTR(runnercounter) = True Then
                            Dim QuotaDaImpostare As Decimal = ValoreDecDaTXT(UDQuota1.Text)

                            aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNAQUOTA, QuotaDaImpostare.ToString("#.##", BTNUMBERFORMAT), IdealTextColor(colorbg(runnercounter)), colorbg(runnercounter))
                            quota(runnercounter) = QuotaDaImpostare
                        End If
                    End If
                Next runnercounter
            Else
                For runnercounter = 1 To m_numerorunners

                    Dim idrunnerbook As Integer = m_btmkt.BTRunner(runnercounter).idB0SuMarketBook
                    Dim idrunnercatalog As Integer = m_btmkt.BTRunner(runnercounter).idB0SuMarketCat

                    If RunnerIsActive_BTR(runnercounter) = True Then

                        If selezionedaprocessare_BTR(runnercounter) = True Then

                            ' Prices are rebuilt from columns 2 and 3 when live is on or when the
                            ' call is not flagged as following book processing. Otherwise the
                            ' value already in the price column is reused.
                            If chklive.Checked Or daelaboratobook = False Then
                                ' bestlay takes column 2 and bestback takes column 3, the two
                                ' columns filled during the live refresh above.
                                Dim bestlay As Decimal = ValoreDecDaTXT(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(2).Value))
                                Dim bestback As Decimal = ValoreDecDaTXT(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(3).Value))

                                If rbPunta.Checked Then
                                    ' The Tag of column 4 chooses the price source. Cases 0 and 3
                                    ' copy a grid price directly, while 1 and 2 step one ladder
                                    ' row away from it. A tag matching no case leaves the price at
                                    ' 0, which later raises nessunaquota.
                                    Select Case DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(4).Tag
                                        Case 0 'Lay                    
                                            If IsDBNull(DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(2).Value) Then
                                                quota(runnercounter) = 0
                                            Else
                                                quota(runnercounter) = bestlay
                                            End If
                                        Case 1 'Passivo1
                                            ' A zero price, or one at or above 1000, has no row to
                                            ' step from, so the price becomes 0. The flag passed
                                            ' is whether RigaLadderMax equals 349.
                                            If bestlay < 1000 And bestlay > 0 Then
                                                quota(runnercounter) = getQuotaRiga(getRigaQuota(bestlay, m_btmkt.RigaLadderMax = 349) - 1, m_btmkt.RigaLadderMax = 349)
                                            Else
                                                quota(runnercounter) = 0
                                            End If
                                        Case 2 'Passivo2
                                            ' Stepping one row up is attempted only for a price
                                            ' above 1.01. Anything lower leaves the price at 0.
                                            If Convert.ToDouble(bestback) > 1.01 Then
                                                quota(runnercounter) = getQuotaRiga(getRigaQuota(bestback, m_btmkt.RigaLadderMax = 349) + 1, m_btmkt.RigaLadderMax = 349)
                                            Else
                                                quota(runnercounter) = 0
                                            End If
                                        Case 3 'Back
                                            quota(runnercounter) = bestback
                                    End Select
                                ElseIf rbBanca.Checked Then

                                    ' For lay the cases mirror the back ones: 0 copies column 3
                                    ' and 3 copies column 2, while 1 steps up from column 3 and 2
                                    ' steps down from column 2.
                                    Select Case DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(4).Tag
                                        Case 0 'Back                   
                                            If IsDBNull(DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(3).Value) Then
                                                quota(runnercounter) = 0
                                            Else
                                                quota(runnercounter) = bestback
                                            End If
                                        Case 1 'Passivo1
                                            If Convert.ToDouble(bestback) > 1.01 Then
                                                quota(runnercounter) = getQuotaRiga(getRigaQuota(bestback, m_btmkt.RigaLadderMax = 349) + 1, m_btmkt.RigaLadderMax = 349)
                                            Else
                                                quota(runnercounter) = 0
                                            End If
                                        Case 2 'Passivo2
                                            If bestlay < 1000 And bestlay > 0 Then
                                                quota(runnercounter) = getQuotaRiga(getRigaQuota(bestlay, m_btmkt.RigaLadderMax = 349) - 1, m_btmkt.RigaLadderMax = 349)
                                            Else
                                                quota(runnercounter) = 0
                                            End If
                                        Case 3 'Lay
                                            quota(runnercounter) = bestlay
                                    End Select
                                End If
                                ' The integer in column 5 is an offset applied through
                                ' getQuotaConOffset. A non-numeric cell still passes through it
                                ' with offset 0, but a zero price skips the offset entirely.
                                If quota(runnercounter) > 0 Then
                                    If IsNumeric(DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(5).Value) Then
                                        Dim lCInt As Integer = BTCint(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(5).Value))
                                        quota(runnercounter) = getQuotaConOffset(quota(runnercounter), lCInt, m_btmkt.RigaLadderMax)
                                    Else
                                        quota(runnercounter) = getQuotaConOffset(quota(runnercounter), 0, m_btmkt.RigaLadderMax)
                                    End If
                                End If
                                ' The "#.##" format prints a zero price as an empty string, so a
                                ' runner without a price shows a blank price cell.
                                aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNAQUOTA, quota(runnercounter).ToString("#.##", BTNUMBERFORMAT), IdealTextColor(colorbg(runnercounter)), colorbg(runnercounter))
                            Else
                                quota(runnercounter) = ValoreDecDaTXT(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(COLONNAQUOTA).Value))
                            End If


                        End If
                    End If
                Next runnercounter
            End If

            ' numerosel is the book ratio, the sum of 1/price over the selected priced runners.
            ' For example, prices 2.0 and 4.0 give 0.5 + 0.25 = 0.75, and the header shows 75.0 %.
            ' Any price of 0 or less adds nothing and sets nessunaquota.
            For r = 1 To m_numerorunners
                If RunnerIsActive_BTR(r) = True Then
                    If selezionedaprocessare_BTR(r) = True Then
                        If quota(r) > 0 Then
                            numerosel += 1 / quota(r)
                        Else
                            nessunaquota = True
                        End If
                    End If
                End If
            Next r

            DataGridView1.Columns(0).HeaderText = My.Resources.RisorseBT.Percentuale_book & vbCr & FormatNumber(numerosel * 100, 1) & " %"

            ' Dutching types: 0 takes a fixed total stake, 1 takes a minimum profit, 2 takes
            ' per-runner profit targets solved as a linear system, and 3 splits a total stake by
            ' proportions using the same system.
            If m_mododutching Then
                If cmbTipoDutching.SelectedIndex = 0 Then
                    ' The text is read from the second child of the up-down control. If parsing
                    ' fails, TryParse leaves the total at 0.
                    Decimal.TryParse(UDStake1.Controls.Item(1).Text, Globalization.NumberStyles.Any, BTNUMBERFORMAT, stakedutching)
                ElseIf cmbTipoDutching.SelectedIndex = 1 Then
                    Decimal.TryParse(UDStake2.Controls.Item(1).Text, Globalization.NumberStyles.Any, BTNUMBERFORMAT, minimoprofitto)

                    ' For a back bet with net profit chosen, the target is divided by the
                    ' commission multiplier so the profit still meets it after commission. For
                    ' example, a target of 10 with a multiplier of 0.95 becomes about 10.53.
                    If chkProfNetto.Checked And rbPunta.Checked Then minimoprofitto /= m_btmkt.MoltiplicatoreCommissioni

                    If numerosel > 0 Then
                        ' The total stake S makes each return S / numerosel, so profit =
                        ' S·(1/numerosel − 1). Example: book 0.75 and minimum profit 10 give S =
                        ' 10 / (1.3333 − 1) = 30. A book of exactly 1 divides by zero and ends in
                        ' the Catch. For back a book above 1 gives a negative total. A lay
                        ' returns S·(1 − 1/numerosel) instead.
                        If rbBanca.Checked Then
                            stakedutching = minimoprofitto / (1 - (1 / numerosel))
                        Else
                            stakedutching = minimoprofitto / (((1 / numerosel)) - 1)
                        End If
                    Else
                        ' With no priced selection there is nothing to split, so the total stays 0
                        ' and the stakes below become 0.
                        stakedutching = 0
                    End If

                ElseIf cmbTipoDutching.SelectedIndex = 2 Then

                    For r = 1 To m_numerorunners
                        If RunnerIsActive_BTR(r) = True Then
                            If selezionedaprocessare_BTR(r) = True Then
                                numerorunnersattivi += 1
                                proporz(r) = ValoreDecDaTXT(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(9).Value))
                            End If
                        End If
                    Next r

                    ' These form an (n+1)×(n+1) system with unknowns s1..sn and T. For back, row i
                    ' is q_i·s_i − T = target_i; for lay it is −q_i·s_i + T = target_i. The last
                    ' row is Σs − T = 0, so T is the total stake and each row fixes that runner's
                    ' winning P/L. For example, back prices 2 and 4 with both targets 10 give T =
                    ' 30, s1 = 20 and s2 = 10.
                    Dim matriceesitidutching(numerorunnersattivi, numerorunnersattivi) As Double
                    Dim matricerisultatidutching(numerorunnersattivi) As Double

                    numerorunnersattivi = 0
                    For runnercounter = 1 To m_numerorunners
                        If RunnerIsActive_BTR(runnercounter) = True Then
                            If selezionedaprocessare_BTR(runnercounter) = True Then
                                numerorunnersattivi += 1

                                If rbPunta.Checked Then
                                    matriceesitidutching(numerorunnersattivi - 1, numerorunnersattivi - 1) = Convert.ToDouble(quota(runnercounter))
                                Else
                                    matriceesitidutching(numerorunnersattivi - 1, numerorunnersattivi - 1) = Convert.ToDouble(-quota(runnercounter))
                                End If

                                matricerisultatidutching(numerorunnersattivi - 1) = Convert.ToDouble(proporz(runnercounter))
                            End If
                        End If
                    Next runnercounter

                    ' The last column holds −1 in every row for back. For lay it holds +1 except
                    ' in the total row, which keeps −1 so that row stays Σs − T = 0.
                    For c = 1 To numerorunnersattivi + 1
                        If rbPunta.Checked = True Or c = numerorunnersattivi + 1 Then
                            matriceesitidutching(c - 1, numerorunnersattivi) = -1
                        Else
                            matriceesitidutching(c - 1, numerorunnersattivi) = 1
                        End If
                    Next c

                    For r = 1 To numerorunnersattivi
                        matriceesitidutching(numerorunnersattivi, r - 1) = 1
                    Next r

                    ' Each stake is its row of the inverse times the targets. The sum skips the
                    ' last column because the total row's right-hand side is 0 anyway.
                    Dim matriceesitidutchinginversa As Double(,) = MatrixHelper.Inverse(matriceesitidutching)
                    Dim numerorunnersconvalore As Integer = 0

                    For runnercounter = 1 To m_numerorunners
                        If RunnerIsActive_BTR(runnercounter) = True Then
                            If selezionedaprocessare_BTR(runnercounter) = True Then

                                numerorunnersconvalore += 1

                                stake(runnercounter) = 0

                                For cnt = 1 To numerorunnersattivi
                                    stake(runnercounter) += matriceesitidutchinginversa(numerorunnersconvalore - 1, cnt - 1) * matricerisultatidutching(cnt - 1)
                                Next cnt

                                ' A solved stake of 0 or less cannot be placed, so it is zeroed
                                ' and stakeerror blocks OK.
                                If stake(runnercounter) <= 0 Then
                                    stake(runnercounter) = 0
                                    stakeerror = True
                                End If

                            End If
                        End If
                    Next runnercounter

                ElseIf cmbTipoDutching.SelectedIndex = 3 Then
                    ' Type 3 proportions are as follows. Auto back uses 1/price, and auto lay uses
                    ' −1 + 1/price. Manual values come from the proportion column and are negated
                    ' for lay. A runner with no price keeps a proportion of 0.
                    Decimal.TryParse(UDStakePDP.Controls.Item(1).Text, Globalization.NumberStyles.Any, BTNUMBERFORMAT, stakedutching)

                    For r = 1 To m_numerorunners
                        If RunnerIsActive_BTR(r) = True Then
                            If selezionedaprocessare_BTR(r) = True Then
                                numerorunnersattivi += 1
                                Dim QuotaTX As Decimal = ValoreDecDaTXT(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(COLONNAQUOTA).Value))
                                If QuotaTX > 0 Then
                                    If rbPunta.Checked Then
                                        If chkPropAuto.Checked Then
                                            proporz(r) = 1 / QuotaTX
                                        Else
                                            proporz(r) = ValoreDecDaTXT(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(COLONNAPROPORZIONE).Value))
                                        End If
                                    Else
                                        If chkPropAuto.Checked Then
                                            proporz(r) = -1 + 1 / QuotaTX
                                        Else
                                            proporz(r) = -ValoreDecDaTXT(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(r)).Cells(COLONNAPROPORZIONE).Value))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next r

                    ' This is the same system as type 2, with the proportions taking the place of
                    ' the profit targets.
                    Dim matriceesitidutching(numerorunnersattivi, numerorunnersattivi) As Double
                    Dim matricerisultatidutching(numerorunnersattivi) As Double

                    numerorunnersattivi = 0
                    For runnercounter = 1 To m_numerorunners
                        If RunnerIsActive_BTR(runnercounter) = True Then
                            If selezionedaprocessare_BTR(runnercounter) = True Then
                                numerorunnersattivi += 1

                                If rbPunta.Checked Then
                                    matriceesitidutching(numerorunnersattivi - 1, numerorunnersattivi - 1) = Convert.ToDouble(quota(runnercounter))
                                Else
                                    matriceesitidutching(numerorunnersattivi - 1, numerorunnersattivi - 1) = Convert.ToDouble(-quota(runnercounter))
                                End If

                                matricerisultatidutching(numerorunnersattivi - 1) = Convert.ToDouble(proporz(runnercounter))
                            End If
                        End If
                    Next runnercounter

                    For c = 1 To numerorunnersattivi + 1
                        If rbPunta.Checked = True Or c = numerorunnersattivi + 1 Then
                            matriceesitidutching(c - 1, numerorunnersattivi) = -1
                        Else
                            matriceesitidutching(c - 1, numerorunnersattivi) = 1
                        End If
                    Next c

                    For r = 1 To numerorunnersattivi
                        matriceesitidutching(numerorunnersattivi, r - 1) = 1
                    Next r

                    Dim matriceesitidutchinginversa As Double(,) = MatrixHelper.Inverse(matriceesitidutching)
                    Dim numerorunnersconvalore As Integer = 0
                    Dim stakecomplessivo As Decimal = 0

                    For runnercounter = 1 To m_numerorunners
                        If RunnerIsActive_BTR(runnercounter) = True Then
                            If selezionedaprocessare_BTR(runnercounter) = True Then

                                numerorunnersconvalore += 1

                                stake(runnercounter) = 0

                                For cnt = 1 To numerorunnersattivi
                                    stake(runnercounter) += matriceesitidutchinginversa(numerorunnersconvalore - 1, cnt - 1) * matricerisultatidutching(cnt - 1)
                                Next cnt

                                If stake(runnercounter) <= 0 Then
                                    stake(runnercounter) = 0
                                    stakeerror = True
                                End If

                                stakecomplessivo += stake(runnercounter)
                            End If
                        End If
                    Next runnercounter

                    ' Because the system is linear, scaling every stake by one factor keeps the
                    ' profits in proportion while making them sum to the requested total. For
                    ' example, solved stakes 20 and 10 (sum 30) with a total of 60 become 40 and
                    ' 20. If the solved sum is not positive, the stakes are left as they are.
                    If stakecomplessivo > 0 Then
                        For runnercounter = 1 To m_numerorunners
                            If RunnerIsActive_BTR(runnercounter) = True Then
                                If selezionedaprocessare_BTR(runnercounter) = True Then
                                    stake(runnercounter) = stake(runnercounter) * stakedutching / stakecomplessivo
                                End If
                            End If
                        Next runnercounter
                    End If

                End If


                ' The count is rebuilt here so it includes only selected runners that end up with
                ' a positive price.
                numerorunnersattivi = 0

                For runnercounter = 1 To m_numerorunners
                    If RunnerIsActive_BTR(runnercounter) = True Then
                        If selezionedaprocessare_BTR(runnercounter) Then
                            numerorunnersattivi += 1

                            If cmbTipoDutching.SelectedIndex = 0 Or cmbTipoDutching.SelectedIndex = 1 Then

                                If quota(runnercounter) > 0 Then

                                    ' For types 0 and 1, each stake is total / numerosel / price,
                                    ' so every winner returns the same amount. For example, a
                                    ' total of 30 at prices 2 and 4 with book 0.75 gives stakes 20
                                    ' and 10, and either winner returns 40.
                                    stake(runnercounter) = Math.Round(((stakedutching * 1 / numerosel) * 1) / quota(runnercounter), 2)

                                    aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNASTAKE, stake(runnercounter).ToString("#0.00", BTNUMBERFORMAT), IdealTextColor(colorbg(runnercounter)), colorbg(runnercounter))
                                Else
                                    ' An unpriced runner is removed from the valid count, shown
                                    ' with a zero stake, and blocks OK.
                                    numerorunnersattivi -= 1
                                    stake(runnercounter) = 0
                                    stakeerror = True
                                    aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNASTAKE, 0.ToString("#0.00", BTNUMBERFORMAT), IdealTextColor(colorbg(runnercounter)), colorbg(runnercounter))
                                End If
                            Else
                                If cmbTipoDutching.SelectedIndex = 3 And chkPropAuto.Checked Then
                                    ' With automatic proportions, each runner's stake is shown as
                                    ' a percentage of the total. A total of 0 makes this a Decimal
                                    ' division by zero, which the Catch turns into a disabled OK.
                                    aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNAPROPORZIONE, FormatNumber((stake(runnercounter) / stakedutching) * 100, 2), IdealTextColor(colorbg(runnercounter)), colorbg(runnercounter))
                                End If

                                If quota(runnercounter) > 0 Then
                                    aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNASTAKE, stake(runnercounter).ToString("#0.00", BTNUMBERFORMAT), IdealTextColor(colorbg(runnercounter)), colorbg(runnercounter))
                                Else
                                    numerorunnersattivi -= 1
                                    stake(runnercounter) = 0
                                    stakeerror = True
                                    aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNASTAKE, 0.ToString("#0.00", BTNUMBERFORMAT), IdealTextColor(colorbg(runnercounter)), colorbg(runnercounter))
                                End If
                            End If
                        Else
                            ' An active runner that is not selected has its proportion cleared and
                            ' gets a zero stake, so it adds nothing to the P/L sums below.
                            If cmbTipoDutching.SelectedIndex = 3 Then
                                aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNAPROPORZIONE, "", Nothing, colorbg(runnercounter))
                            End If
                            aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNASTAKE, 0.ToString("#0.00", BTNUMBERFORMAT))

                            stake(runnercounter) = 0
                        End If

                        ' This check runs for every active runner, selected or not. A False result
                        ' marks the runner, which then shows IPR in its P/L cells and sets IPR to
                        ' block OK.
                        If rbBanca.Checked Then
                            errore(runnercounter) = Not VerificaProfitRatioLay(quota(runnercounter), stake(runnercounter))
                        Else ' Punta
                            errore(runnercounter) = Not VerificaProfitRatioBack(quota(runnercounter), stake(runnercounter))
                        End If

                        If errore(runnercounter) = True Then
                            IPR = True
                        End If

                        ' stakemultipla is the running total stake, shown in the summary warning
                        ' line.
                        stakemultipla += stake(runnercounter)
                    End If
                Next runnercounter

            Else
                ' In multiple mode UDStake3 gives the base value. Repeat gives each selection that
                ' value, and divide splits it by the selection count; a count of 0 throws and ends
                ' in the Catch. Inverse price gives value/price/book, so 30 at prices 2 and 4 with
                ' book 0.75 gives 20 and 10.
                Dim valorestake As Decimal = 0
                Decimal.TryParse(UDStake3.Controls.Item(1).Text, Globalization.NumberStyles.Any, BTNUMBERFORMAT, valorestake)
                numerorunnersattivi = ContaSelezioniSelezionate()

                For runnercounter = 1 To m_numerorunners
                    If RunnerIsActive_BTR(runnercounter) = True Then
                        If selezionedaprocessare_BTR(runnercounter) = True Then
                            If (chkAutoStake.Checked Or forzaaggstakesmultipla) And m_mododutching = False Then
                                If rbStakeRipeti.Checked Then
                                    stake(runnercounter) = valorestake
                                ElseIf rbStakeDividi.Checked Then
                                    stake(runnercounter) = Math.Round(valorestake / numerorunnersattivi, 2)
                                ElseIf rbStakeInvQuota.Checked Then
                                    If quota(runnercounter) > 0 Then
                                        stake(runnercounter) = Math.Round((valorestake / quota(runnercounter)) / numerosel, 2)
                                    Else
                                        stake(runnercounter) = 0
                                    End If
                                End If

                                DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(COLONNASTAKE).Value = stake(runnercounter).ToString("#0.00", BTNUMBERFORMAT)
                            Else
                                ' Unless stakes are being auto-filled, the stake is read back from
                                ' the grid so values the user typed are kept.
                                stake(runnercounter) = ValoreDecDaTXT(CStr(DataGridView1.Rows(RigaGridDiRunner_BTR(runnercounter)).Cells(COLONNASTAKE).Value))
                            End If

                            ' A zero stake on a selected runner blocks OK. In this branch errore
                            ' is never set, so no runner shows IPR.
                            If stake(runnercounter) = 0 Then stakeerror = True
                        Else
                            stake(runnercounter) = 0
                        End If
                        stakemultipla += stake(runnercounter)

                    End If
                Next runnercounter
            End If

            ' The P/L if a runner wins sums over all runners. Unselected and inactive runners
            ' contribute nothing because their stakes are 0.
            For runnercounter = 1 To m_numerorunners
                If RunnerIsActive_BTR(runnercounter) = True Then
                    If errore(runnercounter) = False Then

                        Dim Plrisultato As Decimal
                        If rbPunta.Checked Then
                            ' For back, the winner earns stake·(price − 1) and every other stake
                            ' is lost. With 20 at 2 and 10 at 4, runner 1 gives 20 − 10 = 10 and
                            ' runner 2 gives 30 − 20 = 10.
                            Plrisultato = Math.Round(stake(runnercounter) * (quota(runnercounter) - 1), 2)

                            For cnt = 1 To m_numerorunners
                                If cnt <> runnercounter Then
                                    Plrisultato -= stake(cnt)
                                End If
                            Next cnt

                        ElseIf rbBanca.Checked Then
                            ' For lay, the winner costs stake·(price − 1) and every other laid
                            ' stake is kept.
                            Plrisultato = Math.Round(((-stake(runnercounter)) * (quota(runnercounter) - 1)), 2)

                            For cnt = 1 To m_numerorunners
                                If cnt <> runnercounter Then
                                    Plrisultato += stake(cnt)
                                End If
                            Next cnt
                        End If

                        If Plrisultato > PLMAX Then PLMAX = Plrisultato
                        If Plrisultato < PLMIN Then PLMIN = Plrisultato

                        ' PREV_esitoLMaxCompleto stores this bet's result plus the runner's
                        ' existing PLSeVince. It is set to 0 for runners marked IPR.
                        m_btmkt.BTRunner(runnercounter).PREV_esitoLMaxCompleto = Plrisultato + m_btmkt.BTRunner(runnercounter).PLSeVince

                        ' In dutching type 2, column 9 holds the user's profit targets, so it is
                        ' not overwritten with the computed P/L.
                        If Not (m_mododutching = True And cmbTipoDutching.SelectedIndex = 2) Then
                            aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), 9, Plrisultato.ToString("C2", BTNUMBERFORMAT), getColorFromDecimal(Plrisultato, True), temaSelezionato.genericBG)
                        End If

                        aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNAPLPREC, m_btmkt.BTRunner(runnercounter).PLSeVince.ToString("C2", BTNUMBERFORMAT), getColorFromDecimal(m_btmkt.BTRunner(runnercounter).PLSeVince, True), temaSelezionato.genericBG)
                        Dim PLTOTALE As Decimal

                        PLTOTALE = Plrisultato + m_btmkt.BTRunner(runnercounter).PLSeVince

                        ' With net P/L chosen, only a positive total is reduced by the commission
                        ' multiplier. Losses are shown unchanged.
                        If chkPLNetto.Checked And (PLTOTALE > 0) Then PLTOTALE *= m_btmkt.MoltiplicatoreCommissioni

                        aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNAPLTOT, PLTOTALE.ToString("C2", BTNUMBERFORMAT), getColorFromDecimal(PLTOTALE, True), temaSelezionato.genericBG)
                    Else
                        m_btmkt.BTRunner(runnercounter).PREV_esitoLMaxCompleto = 0

                        aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), 9, "IPR", temaSelezionato.testoLVrosso, temaSelezionato.genericBG)
                        aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNAPLPREC, "IPR", temaSelezionato.testoLVrosso, temaSelezionato.genericBG)
                        aggCella(DataGridView1, RigaGridDiRunner_BTR(runnercounter), COLONNAPLTOT, "IPR", temaSelezionato.testoLVrosso, temaSelezionato.genericBG)
                    End If
                End If
            Next runnercounter


            Dim PLmaggioreNumVinc As Boolean = False

            ' Warnings are checked in priority order: IPR, then a book ratio beyond the number of
            ' winners, then no valid selection, then a missing price, and otherwise the summary.
            ' Only the IPR and book-ratio warnings block OK by themselves.
            If IPR Then
                lblavvertenza.Text = My.Resources.RisorseBT.Dutching_IPR
                lblavvertenza.ForeColor = temaSelezionato.testoLVrosso
            Else
                ' For back, the warning fires when the book ratio exceeds the number of winners,
                ' for example a ratio of 1.05 in a single-winner market. That case sets
                ' PLmaggioreNumVinc and blocks OK.
                If m_mododutching = True AndAlso m_btmkt.btMarketbook.numberOfWinners > 0 AndAlso numerosel > m_btmkt.btMarketbook.numberOfWinners AndAlso rbPunta.Checked Then
                    lblavvertenza.Text = String.Format(My.Resources.RisorseBT.Dutching_Warning_Punta, (m_btmkt.btMarketbook.numberOfWinners * 100).ToString & "%")
                    lblavvertenza.ForeColor = temaSelezionato.testoLVrosso
                    PLmaggioreNumVinc = True
                ElseIf m_mododutching = True AndAlso m_btmkt.btMarketbook.numberOfWinners > 0 AndAlso rbBanca.Checked AndAlso m_btmkt.btMarketbook.numberOfActiveRunners = numerorunnersattivi AndAlso numerosel < m_btmkt.btMarketbook.numberOfWinners Then
                    lblavvertenza.Text = String.Format(My.Resources.RisorseBT.Dutching_Warning_Banca, (m_btmkt.btMarketbook.numberOfWinners * 100).ToString & "%")
                    lblavvertenza.ForeColor = temaSelezionato.testoLVrosso
                    PLmaggioreNumVinc = True
                ElseIf numerorunnersattivi = 0 Then
                    lblavvertenza.Text = My.Resources.RisorseBT.Selezionare_Esiti
                    lblavvertenza.ForeColor = temaSelezionato.testoLVrosso
                ElseIf nessunaquota Then
                    lblavvertenza.Text = My.Resources.RisorseBT.Dutching_Quote_Nulle
                    lblavvertenza.ForeColor = temaSelezionato.testoLVrosso
                Else

                    lblavvertenza.Text = String.Format(My.Resources.RisorseBT.Dutching_Selezioni_Valide, numerorunnersattivi.ToString) & " | " & My.Resources.RisorseBT.Stake_Totale & ": " & stakemultipla.ToString("C2", BTNUMBERFORMAT)
                    lblavvertenza.ForeColor = temaSelezionato.genericFG
                End If
            End If

            ' Liquidity is checked for each selected runner with a positive stake. It sums ladder
            ' sizes, reading levels in order, until the first level whose price is worse than the
            ' runner's price: above it for lay, below it for back.
            Dim disponibilemax As Decimal
            Dim ddrunner As Integer

            For runner = 1 To m_numerorunners
                If RunnerIsActive_BTR(runner) = True Then
                    If selezionedaprocessare_BTR(runner) = True Then
                        disponibilemax = 0
                        Dim stakeaprocessare As Decimal = stake(runner)

                        If stakeaprocessare > 0 Then
                            ddrunner = m_btmkt.BTRunner(runner).idB0SuMarketBook

                            If rbBanca.Checked Then
                                For d = 1 To m_btmkt.btMarketbook.runners(ddrunner).ex.availableToLay.Count

                                    If m_btmkt.btMarketbook.runners(ddrunner).ex.availableToLay(d - 1).price > quota(runner) Then Exit For
                                    disponibilemax += m_btmkt.btMarketbook.runners(ddrunner).ex.availableToLay(d - 1).size
                                Next d
                            Else
                                For d = 1 To m_btmkt.btMarketbook.runners(ddrunner).ex.availableToBack.Count
                                    If m_btmkt.btMarketbook.runners(ddrunner).ex.availableToBack(d - 1).price < quota(runner) Then Exit For
                                    disponibilemax += m_btmkt.btMarketbook.runners(ddrunner).ex.availableToBack(d - 1).size
                                Next d
                            End If

                            ' Column 8 shows "100%" when the available amount exceeds the stake
                            ' and "not available" when it is 0. Otherwise it shows a percentage,
                            ' so 15 available against a stake of 20 shows 75%. An amount exactly
                            ' equal to the stake also lands in the orange branch and shows 100%.
                            If disponibilemax > stakeaprocessare Then
                                DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Style.BackColor = Color.LightGreen
                                DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Value = "100%"
                            ElseIf disponibilemax = 0 Then
                                DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Style.BackColor = Color.FromArgb(250, 200, 200)
                                DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Value = My.Resources.RisorseBT.Non_Disp_Abbr
                            Else
                                DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Style.BackColor = Color.Orange
                                DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Value = FormatNumber((disponibilemax / stakeaprocessare) * 100, 0) & "%"
                            End If
                        Else
                            DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Style.BackColor = temaSelezionato.listvwlighterBG
                        End If


                    Else
                        DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Style.BackColor = temaSelezionato.listvwlighterBG
                        DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Value = ""
                    End If

                    ' The text colour is chosen to contrast with whichever background was just
                    ' set.
                    DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Style.ForeColor = IdealTextColor(DataGridView1.Rows(RigaGridDiRunner_BTR(runner)).Cells(8).Style.BackColor)

                End If
            Next runner

            ' The header shows the valid selection count against the market's active runner count.
            DataGridView1.Columns(1).HeaderText = My.Resources.RisorseBT.Selezione & " [ " & numerorunnersattivi.ToString & " / " & m_btmkt.btMarketbook.numberOfActiveRunners.ToString & " ]"

            ' OK needs at least one valid selection and no raised flag. The market's forecast
            ' state mirrors OK, and the min/max P/L group is shown only when OK is enabled.
            btnOk.Enabled = numerorunnersattivi > 0 And Not stakeerror And Not nessunaquota And Not IPR And Not PLmaggioreNumVinc
            m_btmkt.StatoPrevisioneVincita = btnOk.Enabled

            gbMAXMINPL.Visible = btnOk.Enabled

            lblMinPL.Text = PLMIN.ToString("C2", BTNUMBERFORMAT)
            lblMaxPL.Text = PLMAX.ToString("C2", BTNUMBERFORMAT)

            lblMinPL.ForeColor = getColorFromDecimal(PLMIN)
            lblMaxPL.ForeColor = getColorFromDecimal(PLMAX)

        Catch ex As Exception
            ' Any exception, such as the divisions by zero noted above, only disables OK. Grid
            ' cells already written in this pass stay as they are.
            btnOk.Enabled = False
        End Try
    End Sub

End Class
