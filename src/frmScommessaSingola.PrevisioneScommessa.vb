' Refreshes a single-bet form whenever the market book is processed: the top three back and lay
' prices and their sizes, the bet's live prices, and a per-runner profit and loss preview.
' mybtmkt_ElaboratoBook is the entry point. When the market is open, it works out the back and lay
' prices from the best ones on offer using the cash-out price mode in m_tipoquotaco, fills the
' ladder buttons and labels, and may push those prices into UDQuota1 and UDQuota2. It then calls
' either AggiornaPrevisioneCashout or AggiornaPrevisioneScommessa, which rewrites columns 0–5 of
' every runner row in LVCasi. State shared across calls includes m_iBTR (the selected runner),
' m_prenotaaggquote (a one-shot request to load prices) and the quota1prima and quota2prima
' snapshots.
Imports Betfair.ESA.Swagger.Model
Imports System.Reflection

Partial Public Class frmScommessaSingola
    Inherits Form

#Region "variabili"

#End Region

    ''' <summary>
    ''' Works out the bet's result in two cases: esitoL if the selected runner wins and esitoB if it
    ''' loses. It then writes each runner's existing position, this bet's effect and the combined
    ''' total, both before and after MoltiplicatoreCommissioni, into the row's subitems. Prices are
    ''' rounded to 2 decimals. Stakes come from the Tag of lblStake1 and lblStake2, not from their
    ''' text. A Tag that cannot be converted throws into the Catch, and then no row is refreshed.
    ''' </summary>
    Public Sub AggiornaPrevisioneScommessa()
        Try
            Dim puntataB As Decimal = 0
            Dim puntataL As Decimal = 0
            Dim q1 As Decimal = Math.Round(modMain.ValoreDecDaTXT(UDQuota1.Text), 2)
            puntataB = CDec(lblStake1.Tag)
            Dim q2 As Decimal = Math.Round(modMain.ValoreDecDaTXT(UDQuota2.Text), 2)
            puntataL = CDec(lblStake2.Tag)

            Dim esitoL As Decimal = 0
            Dim esitoB As Decimal = 0
            ' If no bet-type radio button is checked, both outcomes stay 0. Example for RBPunta: a
            ' stake of 10 at 3.00 gives esitoL = 10 × 2 = 20 and esitoB = −10.
            If RBPunta.Checked Then
                esitoL = Math.Round(puntataB * (q1 - 1), 2)
                esitoB = -puntataB
            ElseIf RBBanca.Checked Then
                esitoL = Math.Round((-puntataB) * (q1 - 1), 2)
                esitoB = puntataB
            ElseIf RBPuntaBanca.Checked Or RBPBSubito.Checked Then
                ' Back then lay. Example: back 10 at 3.00 and lay 12 at 2.50 gives esitoL = 20 −
                ' 18 = 2 and esitoB = −10 + 12 = 2.
                esitoL = Math.Round(puntataB * (q1 - 1) - (puntataL * (q2 - 1)), 2)
                esitoB = (-puntataB) + puntataL
            ElseIf RBBancaPunta.Checked Or RbBPSubito.Checked Then
                ' Lay then back. Example: lay 10 at 2.00 and back 8 at 3.00 gives esitoL = −10 +
                ' 16 = 6 and esitoB = 10 − 8 = 2.
                esitoL = Math.Round(((-puntataB) * (q1 - 1)) + (puntataL * (q2 - 1)), 2)
                esitoB = puntataB - puntataL
            End If

            ' Every getColorFromDecimal call in this method gets this same False flag.
            Const ModoCommissioni As Boolean = False

            'Colori 
            Dim colore5 As Color = modMain.getColorFromDecimal(1, ModoCommissioni)
            ' Each row's Tag holds its index into mybtmkt.BTRunner. From that entry,
            ' idB0SuMarketBook and idB0SuMarketCat give the runner's position in the book's
            ' runners list and the catalogue's runners list.
            For Each item As ListViewItem In LVCasi.Items
                Dim iRunner As Integer = CInt(item.Tag)
                Dim iB0RunnerBook = mybtmkt.BTRunner(iRunner).idB0SuMarketBook
                Dim iB0RunnerCat = mybtmkt.BTRunner(iRunner).idB0SuMarketCat

                ' Removed runners are skipped, so their rows keep whatever they showed before.
                If mybtmkt.btMarketbook.runners(iB0RunnerBook).status <> RunnerStatus.REMOVED Then

                    Dim RisImpossibile As Boolean

                    ' The check only runs for market types listed in mercati_ris_impossibili, and
                    ' only when the option is on. The catalogue position is passed 1-based.
                    If mercati_ris_impossibili.Contains(mybtmkt.btMarketcatalogue.description.marketType) AndAlso BTOptions.Risultati.RisultatiImpossibili Then
                        RisImpossibile = mod_RisultatiBT.ERisultatoImpossibile(mybtmkt.idEvento, mybtmkt.btMarketcatalogue.runners(iB0RunnerCat).runnerName, mybtmkt.btMarketcatalogue.description.marketType, iB0RunnerCat + 1)

                    End If

                    'colora lista
                    Dim risAttuale As Boolean = mod_RisultatiBT.ERisultatoAttuale(mybtmkt.idEvento, mybtmkt.btMarketcatalogue.runners(iB0RunnerCat).runnerName, mybtmkt.btMarketcatalogue.description.marketType, iB0RunnerCat + 1)

                    Dim bgactivecolor As Color = modOpzioni.temaSelezionato.listvwdarkerBG

                    If RisImpossibile Then
                        ' When a row is both impossible and current, "A" overwrites "I". Neither
                        ' tag is cleared here, so a tag stays on the row once set.
                        item.SubItems(0).Tag = "I"
                        bgactivecolor = modOpzioni.temaSelezionato.listvwdarkerBG
                    End If
                    If risAttuale Then
                        item.SubItems(0).Tag = "A"
                    End If

                    ' The last argument of SetLVSubItem marks whether this row is the selected
                    ' runner m_iBTR.
                    modMain.SetLVSubItem(item.SubItems(0), mybtmkt.BTRunner(iRunner).selectionNameWH, Nothing, Nothing, iRunner = m_iBTR)
                    'Vincite sotto
                    If mybtmkt.btMarketbook.numberOfWinners > 1 Then
                        Dim PLSeVince = mybtmkt.BTRunner(iRunner).PLSeVince
                        Dim PLSeVinceMin = mybtmkt.BTRunner(iRunner).PLSeVinceMin


                        If PLSeVince <> PLSeVinceMin Then
                            modMain.SetLVSubItem(item.SubItems(1), PLSeVince.ToString("C2", modMain.BTNUMBERFORMAT) & " / " & PLSeVinceMin.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(0, ModoCommissioni), iRunner = m_iBTR)
                        Else
                            modMain.SetLVSubItem(item.SubItems(1), PLSeVince.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(PLSeVince, ModoCommissioni), iRunner = m_iBTR)
                        End If

                        ' Only positive amounts are scaled. Example with a multiplier of 0.95: 50
                        ' becomes 47.50, while −20 stays −20. Column 1 has already shown the
                        ' unscaled value.
                        If PLSeVince > 0 Then PLSeVince = PLSeVince * mybtmkt.MoltiplicatoreCommissioni
                        If PLSeVinceMin > 0 Then PLSeVinceMin = PLSeVinceMin * mybtmkt.MoltiplicatoreCommissioni

                        If PLSeVince <> PLSeVinceMin Then
                            modMain.SetLVSubItem(item.SubItems(2), PLSeVince.ToString("C2", modMain.BTNUMBERFORMAT) & " / " & PLSeVinceMin.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(0, ModoCommissioni), iRunner = m_iBTR)
                        Else
                            modMain.SetLVSubItem(item.SubItems(2), PLSeVince.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(PLSeVince, ModoCommissioni), iRunner = m_iBTR)
                        End If

                    Else

                        modMain.SetLVSubItem(item.SubItems(1), mybtmkt.BTRunner(iRunner).PLSeVince.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(mybtmkt.BTRunner(iRunner).PLSeVince, ModoCommissioni), iRunner = m_iBTR)
                        ' Single-winner case: column 2 shows a negative value as it is. A zero or
                        ' positive value is shown after the multiplier, in colore5.
                        If mybtmkt.BTRunner(iRunner).PLSeVince < 0 Then
                            modMain.SetLVSubItem(item.SubItems(2), mybtmkt.BTRunner(iRunner).PLSeVince.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(mybtmkt.BTRunner(iRunner).PLSeVince, ModoCommissioni), iRunner = m_iBTR)
                        Else
                            modMain.SetLVSubItem(item.SubItems(2), (mybtmkt.BTRunner(iRunner).PLSeVince * mybtmkt.MoltiplicatoreCommissioni).ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, colore5, iRunner = m_iBTR)
                        End If
                        'esito sotto - i due esiti sono joinati
                    End If
                    ' Called on every row with the selected runner and both outcomes, before
                    ' columns 3–5 are written.
                    mybtmkt.calcoloRangeEsitoL(m_iBTR, esitoL, esitoB)
                    If mybtmkt.btMarketbook.numberOfWinners = 1 Then
                        ' Single winner: the selected runner's row gets esitoL, because it pays
                        ' out when that runner wins. Every other row gets esitoB, because the bet
                        ' loses when another runner wins.
                        If iRunner = m_iBTR Then
                            modMain.SetLVSubItem(item.SubItems(3), esitoL.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(esitoL, ModoCommissioni), iRunner = m_iBTR)

                            ' Column 4 is the existing position plus this bet. Example: PLSeVince
                            ' 5 plus esitoL 20 gives 25, and column 5 then shows 25 × the
                            ' multiplier.
                            modMain.SetLVSubItem(item.SubItems(4), (mybtmkt.BTRunner(iRunner).PLSeVince + esitoL).ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(mybtmkt.BTRunner(iRunner).PLSeVince + esitoL, ModoCommissioni), iRunner = m_iBTR)

                            ' The total is rounded before the test, so a total of 0.004 counts as
                            ' not positive and is shown without the multiplier.
                            If Math.Round(mybtmkt.BTRunner(iRunner).PLSeVince + esitoL, 2) > 0 Then
                                modMain.SetLVSubItem(item.SubItems(5), ((mybtmkt.BTRunner(iRunner).PLSeVince + esitoL) * mybtmkt.MoltiplicatoreCommissioni).ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, colore5, iRunner = m_iBTR)
                            Else
                                modMain.SetLVSubItem(item.SubItems(5), (mybtmkt.BTRunner(iRunner).PLSeVince + esitoL).ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(mybtmkt.BTRunner(iRunner).PLSeVince + esitoL, ModoCommissioni), iRunner = m_iBTR)
                            End If
                            ' The combined total is stored on the runner as
                            ' PREV_esitoLMaxCompleto.
                            mybtmkt.BTRunner(iRunner).PREV_esitoLMaxCompleto = mybtmkt.BTRunner(iRunner).PLSeVince + esitoL

                        Else

                            modMain.SetLVSubItem(item.SubItems(3), esitoB.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, getColorFromDecimal(esitoB, ModoCommissioni), iRunner = m_iBTR)

                            modMain.SetLVSubItem(item.SubItems(4), (mybtmkt.BTRunner(iRunner).PLSeVince + esitoB).ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(mybtmkt.BTRunner(iRunner).PLSeVince + esitoB, ModoCommissioni), iRunner = m_iBTR)

                            ' Same rule for the losing case. Example: PLSeVince −3 plus esitoB −10
                            ' gives −13, which is not positive, so column 5 shows −13 unscaled.
                            If Math.Round(mybtmkt.BTRunner(iRunner).PLSeVince + esitoB, 2) > 0 Then
                                modMain.SetLVSubItem(item.SubItems(5), ((mybtmkt.BTRunner(iRunner).PLSeVince + esitoB) * mybtmkt.MoltiplicatoreCommissioni).ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, colore5, iRunner = m_iBTR)
                            Else
                                modMain.SetLVSubItem(item.SubItems(5), (mybtmkt.BTRunner(iRunner).PLSeVince + esitoB).ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(mybtmkt.BTRunner(iRunner).PLSeVince + esitoB, ModoCommissioni), iRunner = m_iBTR)
                            End If
                            mybtmkt.BTRunner(iRunner).PREV_esitoLMaxCompleto = mybtmkt.BTRunner(iRunner).PLSeVince + esitoB
                        End If

                    Else
                        ' Multi-winner case: columns 3–5 come from the PREV_ max/min values stored
                        ' on the runner, not from esitoL or esitoB directly. Column 3 always
                        ' passes True as the last argument, while columns 4 and 5 pass False.
                        Dim PLSevince As Decimal = 0
                        Dim PLSevinceMin As Decimal = 0

                        PLSevince = mybtmkt.BTRunner(iRunner).PREV_esitoLMaxThisBet
                        PLSevinceMin = mybtmkt.BTRunner(iRunner).PREV_esitoLMinThisBet
                        If PLSevince <> PLSevinceMin Then
                            modMain.SetLVSubItem(item.SubItems(3), PLSevince.ToString("C2", modMain.BTNUMBERFORMAT) & " / " & PLSevinceMin.ToString("C2", modMain.BTNUMBERFORMAT), modOpzioni.temaSelezionato.listvwdarkerBG, modMain.getColorFromDecimal(0, ModoCommissioni), True)
                        Else
                            modMain.SetLVSubItem(item.SubItems(3), PLSevince.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(PLSevince, ModoCommissioni), True)
                        End If
                        PLSevince = mybtmkt.BTRunner(iRunner).PREV_esitoLMaxCompleto
                        PLSevinceMin = mybtmkt.BTRunner(iRunner).PREV_esitoLMinCompleto
                        If PLSevince <> PLSevinceMin Then
                            modMain.SetLVSubItem(item.SubItems(4), PLSevince.ToString("C2", modMain.BTNUMBERFORMAT) & " / " & PLSevinceMin.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(0, ModoCommissioni), False)
                        Else
                            modMain.SetLVSubItem(item.SubItems(4), PLSevince.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(PLSevince, ModoCommissioni), False)
                        End If

                        ' Column 4 was written before this step, so column 4 is gross and column 5
                        ' is the same range with positive parts scaled.
                        If PLSevince > 0 Then PLSevince = PLSevince * mybtmkt.MoltiplicatoreCommissioni
                        If PLSevinceMin > 0 Then PLSevinceMin = PLSevinceMin * mybtmkt.MoltiplicatoreCommissioni

                        If PLSevince <> PLSevinceMin Then
                            modMain.SetLVSubItem(item.SubItems(5), PLSevince.ToString("C2", modMain.BTNUMBERFORMAT) & " / " & PLSevinceMin.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(0, ModoCommissioni), False)
                        Else
                            modMain.SetLVSubItem(item.SubItems(5), PLSevince.ToString("C2", modMain.BTNUMBERFORMAT), bgactivecolor, modMain.getColorFromDecimal(PLSevince, ModoCommissioni), False)
                        End If

                    End If


                End If
            Next
        Catch ex As Exception
            ' Any exception is logged with this method's reflection data, and the remaining rows
            ' are left untouched.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub


    ''' <summary>
    ''' While live prices are on, UDQuota1 cannot be edited by hand, because mybtmkt_ElaboratoBook
    ''' writes the book price into it on each update.
    ''' </summary>
    Private Sub ChkQuoteLive1_CheckedChanged(sender As Object, e As EventArgs) Handles ChkQuoteLive1.CheckedChanged
        UDQuota1.Enabled = Not ChkQuoteLive1.Checked
    End Sub

    ''' <summary>
    ''' Same rule for the second price, which is filled from the opposite side of the book.
    ''' </summary>
    Private Sub ChkQuoteLive2_CheckedChanged(sender As Object, e As EventArgs) Handles ChkQuoteLive2.CheckedChanged
        UDQuota2.Enabled = Not ChkQuoteLive2.Checked
    End Sub


    Private Sub UDQuota1_Enter(sender As Object, e As EventArgs) Handles UDQuota1.Enter
        Try
            ' Saves the price text as it was when the field gained focus, before any edit.
            quota1prima = UDQuota1.Text
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub UDQuota2_Enter(sender As Object, e As EventArgs) Handles UDQuota2.Enter
        Try
            ' Saves the second price text as it was when the field gained focus.
            quota2prima = UDQuota2.Text
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each processed market book. Everything in the ladder and the price fields depends on
    ''' the market being OPEN. The time label, the preview and the send-state mirror are refreshed
    ''' in every case.
    ''' </summary>
    Private Sub mybtmkt_ElaboratoBook(ByRef sender As Object) Handles mybtmkt.ElaboratoBook
        ' These totals add up the sizes shown on the three back levels and the three lay levels.
        Dim BackSize0 As Decimal
        Dim LaySize0 As Decimal

        Dim quotaMigliorePunta As Decimal
        Dim quotaMiglioreBanca As Decimal
        ' If m_tipoquotaco matches none of the cases below, both prices stay 0.
        Dim QuotaBanca As Decimal
        Dim QuotaPunta As Decimal
        Try
            If mybtmkt.btMarketbook.status = MarketStatus.OPEN Then


                If mercati_ris_impossibili.Contains(mybtmkt.btMarketcatalogue.description.marketType) AndAlso BTOptions.Risultati.RisultatiImpossibili Then

                    ' The label is only shown for market types and settings that enable the
                    ' impossible-result check. In every other case it is hidden.
                    If mod_RisultatiBT.ERisultatoImpossibile(mybtmkt.idEvento, lblSelezione.Text, mybtmkt.btMarketcatalogue.description.marketType, mybtmkt.BTRunner(m_iBTR).idB0SuMarketCat + 1) Then
                        lblRisImpossibile.Visible = True
                        lblRisImpossibile.Text = My.Resources.RisorseBT.Risultato_impossibile_Abbr
                        ' Places the marker 5 pixels right of the selection label's left edge.
                        lblRisImpossibile.Left = lblSelezione.Left + 5
                    Else
                        lblRisImpossibile.Visible = False
                    End If
                Else
                    lblRisImpossibile.Visible = False
                End If

                ' All ladder values come from the book runner at m_idmktb. Index 0 of each list is
                ' the best price, and 0 stands for an empty side.
                With mybtmkt.btMarketbook.runners(m_idmktb)
                    If .ex.availableToBack.Count > 0 Then
                        quotaMigliorePunta = .ex.availableToBack(0).price
                    Else
                        quotaMigliorePunta = 0
                    End If

                    If .ex.availableToLay.Count > 0 Then
                        quotaMiglioreBanca = .ex.availableToLay(0).price
                    Else
                        quotaMiglioreBanca = 0
                    End If
                    ' The lay price depends on the mode. quotadisponibile takes the best lay
                    ' price. quotadisponibilepiumeno1 takes the ladder row after the best lay.
                    ' davantialbook takes the row before the best back. piuredditizia takes the
                    ' best back price. The guards return 0 when the best lay is not above 1.01, or
                    ' when the best back is not between 0 and 1000.
                    Select Case m_tipoquotaco
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibile
                            QuotaBanca = quotaMiglioreBanca
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
                            ' The second argument of getRigaQuota and getQuotaRiga is the Boolean
                            ' RigaLadderMax = 349.
                            If quotaMiglioreBanca > 1.01 Then QuotaBanca = modLadder.getQuotaRiga(modLadder.getRigaQuota(quotaMiglioreBanca, mybtmkt.RigaLadderMax = 349) + 1, mybtmkt.RigaLadderMax = 349) Else QuotaBanca = 0
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.davantialbook
                            If quotaMigliorePunta > 0 AndAlso quotaMigliorePunta < 1000 Then QuotaBanca = modLadder.getQuotaRiga(modLadder.getRigaQuota(quotaMigliorePunta, mybtmkt.RigaLadderMax = 349) - 1, mybtmkt.RigaLadderMax = 349) Else QuotaBanca = 0 'l'altro tipo lo uso solo se clicco uno stars e indietreggio di uno 
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.piuredditizia
                            QuotaBanca = quotaMigliorePunta
                    End Select
                    ' This mirrors the lay logic with the sides swapped. For example,
                    ' quotadisponibilepiumeno1 takes the row before the best back, and
                    ' davantialbook takes the row after the best lay.
                    Select Case m_tipoquotaco
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibile
                            QuotaPunta = quotaMigliorePunta
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
                            If quotaMigliorePunta < 1000 Then QuotaPunta = modLadder.getQuotaRiga(modLadder.getRigaQuota(quotaMigliorePunta, mybtmkt.RigaLadderMax = 349) - 1, mybtmkt.RigaLadderMax = 349) Else QuotaPunta = 0
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.davantialbook
                            If quotaMiglioreBanca > 1.01 Then QuotaPunta = modLadder.getQuotaRiga(modLadder.getRigaQuota(quotaMiglioreBanca, mybtmkt.RigaLadderMax = 349) + 1, mybtmkt.RigaLadderMax = 349) Else QuotaPunta = 0 'l'altro tipo lo uso solo se clicco uno stars e indietreggio di uno 
                        Case modStrategie.STRTG_tipoQuoteCashoutGlob.piuredditizia
                            QuotaPunta = quotaMiglioreBanca
                    End Select
                    If .ex.availableToBack.Count >= 1 Then

                        BtnBack1.Text = .ex.availableToBack(0).price.ToString("#.##", modMain.BTNUMBERFORMAT)

                        ' For bets that open with a back, the first price follows QuotaPunta. This
                        ' happens only when live prices are on or a load is pending in
                        ' m_prenotaaggquote.
                        If (RBPunta.Checked Or RBPuntaBanca.Checked Or RBPBSubito.Checked) And (ChkQuoteLive1.Checked Or m_prenotaaggquote) Then
                            UDQuota1.SelectedItem = QuotaPunta.ToString("#.##", modMain.BTNUMBERFORMAT)

                            If ObiettivoVoid AndAlso QuotaPunta > 0 Then
                                ' Sizes the stake so its profit equals the runner's current
                                ' position. Example: PLSeVince −30 at 4.00 gives 30 / 3 = 10.
                                UDStake1.Value = Math.Round(Math.Abs(mybtmkt.BTRunner(m_iBTR).PLSeVince) / (QuotaPunta - 1), 2)
                            End If
                        End If

                        ' For bets that open with a lay, the closing second price is the back-side
                        ' QuotaPunta.
                        If (RBBanca.Checked Or RBBancaPunta.Checked Or RbBPSubito.Checked) And (ChkQuoteLive2.Checked Or m_prenotaaggquote) Then
                            UDQuota2.SelectedItem = QuotaPunta.ToString("#.##", modMain.BTNUMBERFORMAT)
                        End If
                        lblBack1.Text = .ex.availableToBack(0).size.ToString("C2", modMain.BTNUMBERFORMAT)
                        BackSize0 += .ex.availableToBack(0).size
                        BtnBack1.Visible = True
                        lblBack1.Visible = True
                    Else
                        BtnBack1.Visible = False
                        lblBack1.Visible = False
                    End If

                    ' Levels 2 and 3 only update the display and the size totals. They never set
                    ' the bet's prices.
                    If .ex.availableToBack.Count >= 2 Then
                        BtnBack2.Text = .ex.availableToBack(1).price.ToString("#.##", modMain.BTNUMBERFORMAT)
                        lblBack2.Text = .ex.availableToBack(1).size.ToString("C2", modMain.BTNUMBERFORMAT)
                        BackSize0 += .ex.availableToBack(1).size
                        BtnBack2.Visible = True
                        lblBack2.Visible = True
                    Else
                        BtnBack2.Visible = False
                        lblBack2.Visible = False
                    End If

                    If .ex.availableToBack.Count >= 3 Then
                        BtnBack3.Text = .ex.availableToBack(2).price.ToString("#.##", modMain.BTNUMBERFORMAT)
                        lblBack3.Text = .ex.availableToBack(2).size.ToString("C2", modMain.BTNUMBERFORMAT)
                        BackSize0 += .ex.availableToBack(2).size
                        BtnBack3.Visible = True
                        lblBack3.Visible = True
                    Else
                        BtnBack3.Visible = False
                        lblBack3.Visible = False
                    End If


                    If .ex.availableToLay.Count >= 1 Then
                        BtnLay1.Text = .ex.availableToLay(0).price.ToString("#.##", modMain.BTNUMBERFORMAT)
                        ' For bets that open with a lay, the first price follows QuotaBanca, under
                        ' the same live or pending condition.
                        If (RBBanca.Checked Or RBBancaPunta.Checked Or RbBPSubito.Checked) And (ChkQuoteLive1.Checked Or m_prenotaaggquote) Then
                            UDQuota1.SelectedItem = QuotaBanca.ToString("#.##", modMain.BTNUMBERFORMAT)

                            If ObiettivoVoid AndAlso QuotaBanca > 0 Then
                                ' Example: a position of 12 at 2.50 gives a stake of 12 / 1.5 = 8.
                                UDStake1.Value = Math.Round(Math.Abs(mybtmkt.BTRunner(m_iBTR).PLSeVince) / (QuotaBanca - 1), 2)
                            End If
                        End If

                        ' For bets that open with a back, the closing second price is the lay-side
                        ' QuotaBanca.
                        If (RBPunta.Checked Or RBPuntaBanca.Checked Or RBPBSubito.Checked) And (ChkQuoteLive2.Checked Or m_prenotaaggquote) Then
                            UDQuota2.SelectedItem = QuotaBanca.ToString("#.##", modMain.BTNUMBERFORMAT)
                        End If
                        lblLay1.Text = .ex.availableToLay(0).size.ToString("C2", modMain.BTNUMBERFORMAT)
                        LaySize0 += .ex.availableToLay(0).size
                        BtnLay1.Visible = True
                        lblLay1.Visible = True
                    Else
                        BtnLay1.Visible = False
                        lblLay1.Visible = False
                    End If

                    If .ex.availableToLay.Count >= 2 Then
                        BtnLay2.Text = .ex.availableToLay(1).price.ToString("#.##", modMain.BTNUMBERFORMAT)
                        lblLay2.Text = .ex.availableToLay(1).size.ToString("C2", modMain.BTNUMBERFORMAT)
                        LaySize0 += .ex.availableToLay(1).size
                        BtnLay2.Visible = True
                        lblLay2.Visible = True
                    Else
                        BtnLay2.Visible = False
                        lblLay2.Visible = False
                    End If

                    If .ex.availableToLay.Count >= 3 Then
                        BtnLay3.Text = .ex.availableToLay(2).price.ToString("#.##", modMain.BTNUMBERFORMAT)
                        lblLay3.Text = .ex.availableToLay(2).size.ToString("C2", modMain.BTNUMBERFORMAT)
                        LaySize0 += .ex.availableToLay(2).size
                        BtnLay3.Visible = True
                        lblLay3.Visible = True
                    Else
                        BtnLay3.Visible = False
                        lblLay3.Visible = False
                    End If

                    ' Sending is allowed only when none of the four situation flags is set. This
                    ' is only re-evaluated while the market is open.
                    BtnInvia.Enabled = Not situazioneIPR And Not situazionestakezero And Not situazionequotazero And Not situazionevincitainsuff

                    lblStatus.Visible = False
                End With

            End If


            lbltime.Text = mybtmkt.TIMELABEL_testo
            lbltime.ForeColor = mybtmkt.TIMELABEL_colore
            ' m_modocashout chooses which preview fills LVCasi. The ladder values set above are
            ' read by whichever preview runs.
            If m_modocashout Then
                AggiornaPrevisioneCashout()
            Else
                AggiornaPrevisioneScommessa()
            End If
            ' Mirrors whether sending is currently allowed onto the market object.
            mybtmkt.StatoPrevisioneVincita = BtnInvia.Enabled

            ' Forces LVCasi to repaint with the updated subitems.
            LVCasi.Invalidate()
            ' The pending price-load request is consumed by this pass, even when the market was
            ' not open and no prices were loaded.
            m_prenotaaggquote = False
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Suspension is handled entirely by SetSospeso.
    ''' </summary>
    Private Sub mybtmkt_DivieneSospeso(ByRef sender As Object, suona As Boolean) Handles mybtmkt.DivieneSospeso
        SetSospeso()
    End Sub

End Class
