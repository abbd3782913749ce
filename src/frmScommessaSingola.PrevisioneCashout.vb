' Recomputes a cash-out preview for the monitored runner m_iBTR from the probability slider
' TrackBar1 and the price typed in UDQuota1, then fills the LVCasi grid with the outcomes.
' AggiornaPrevisioneCashout reads the exit flows held on mybtmkt.BTRunner and solves for a stake
' from the slider ratio. The sign of that stake picks lay (RBBanca) or back (RBPunta), and the
' stake is written to UDStake1. It then walks every grid row to show current and projected profit,
' with and without commission. The caricamento flag is True only while the option buttons are
' being set from code.
Imports System.Reflection

Partial Public Class frmScommessaSingola
    Inherits System.Windows.Forms.Form

#Region "Variabili e proprietà private della form"


#End Region

#Region "Metodi privati"

    ''' <summary>
    ''' Single-winner markets get plain values in columns 3 to 7. Multi-winner markets get "max /
    ''' min" pairs instead, and their column 3 is left as it was. Any exception ends the update
    ''' midway and is only logged.
    ''' </summary>
    Public Sub AggiornaPrevisioneCashout()
        Try
            Dim sngCashoutPerSoglia, sngCashoutSeInvertito, sngCashoutUS, sngQuotaUS As Decimal
            Dim sngCashoutScelto As Decimal
            Dim sngEsitoControparte As Decimal
            Dim isBetCorrectValue, bCorrectFinestra As Boolean

            Dim linestr As ListViewItem
            Dim idSelez As Integer
            Dim entrato As Boolean
            Dim esitoLMax As Decimal, esitoLMin As Decimal

            ' Shows the slider split on both sides, e.g. 70 gives "70 % - 30 %".
            lblperc.Text = String.Concat(TrackBar1.Value.ToString(), " % - ", (100 - TrackBar1.Value).ToString(), " %")

            ' Index 1 of the flows feeds sngCashoutUS and index 2 feeds sngQuotaUS. The two are
            ' compared below to choose between lay and back.
            sngCashoutUS = mybtmkt.BTRunner(m_iBTR).FLUSSICASHOUT(1)   'uscita sicura da questo run
            sngQuotaUS = mybtmkt.BTRunner(m_iBTR).FLUSSICASHOUT(2)

            Dim idrunnerOpposto As Integer
            ' With exactly two runners the other runner's flows are added crosswise: its index 2
            ' goes into sngCashoutUS and its index 1 into sngQuotaUS, each rounded to cents. 3 -
            ' m_iBTR maps runner 1 to 2 and 2 to 1.
            If m_nrunners = 2 Then
                'sommo i cashout dell'altro 
                idrunnerOpposto = 3 - m_iBTR
                sngCashoutUS += Math.Round(mybtmkt.BTRunner(idrunnerOpposto).FLUSSICASHOUT(2), 2)
                sngQuotaUS += Math.Round(mybtmkt.BTRunner(idrunnerOpposto).FLUSSICASHOUT(1), 2)
            End If

            ' A zero price leaves the method here, with only lblperc updated and no stake or grid
            ' change.
            sngCashoutPerSoglia = Math.Round(ValoreDecDaTXT(UDQuota1.Text), 2)
            If sngCashoutPerSoglia = 0 Then
                'nn e' stato ancora inserito il valore di cashout previsto
                Exit Sub
            End If

            Dim rapportoProbabilità As Decimal
            ' At 100 the ratio would divide by zero, so 10^18 is used to make the ratio dominate
            ' the stake formula.
            If TrackBar1.Value = 100 Then
                'non può dividere per zero, metto un valore molto grande
                rapportoProbabilità = 1000000000000000000D
            Else
                ' The ratio of slider to remainder, e.g. 75 gives 75 / 25 = 3 and 50 gives 1.
                rapportoProbabilità = TrackBar1.Value / (100 - TrackBar1.Value)
            End If


            'vediamo se avere come altre chances quella del banco(lay) o del punto
            If sngCashoutUS > sngQuotaUS Then

                'la funzione tecnica è da 0 a sinistra, e chance
                bCorrectFinestra = False
                caricamento = True
                RBBanca.Checked = True
                RBPunta.Enabled = False
                caricamento = False
                ' Lay stake is (r*Q - C) / (1 - S - r). With C = 10, Q = 4, S = 3 and r = 1 this
                ' is (4 - 10) / (1 - 3 - 1) = 2, which stays a lay. If S + r equals 1, the Decimal
                ' division throws and the Catch logs it.
                sngCashoutScelto = Math.Round((rapportoProbabilità * sngQuotaUS - sngCashoutUS) / (1 - sngCashoutPerSoglia - rapportoProbabilità), 2)

                ' A negative result means the lay solution has the wrong sign. Back is chosen
                ' instead, and its formula is the exact negation, giving the same size. With r = 3
                ' in the example above, lay gives 2 / -5 = -0.4 and back gives 0.4.
                If sngCashoutScelto < 0 Then
                    'posso solo vincere se vince solo una chance (lay)
                    'la funzione tecnica è da 0 a SX , e chanche
                    bCorrectFinestra = True
                    caricamento = True
                    RBBanca.Enabled = False
                    RBPunta.Checked = True
                    caricamento = False

                    sngCashoutScelto = Math.Round((-rapportoProbabilità * sngQuotaUS + sngCashoutUS) / (1 - sngCashoutPerSoglia - rapportoProbabilità), 2)
                    isBetCorrectValue = True
                End If

            ElseIf sngCashoutUS < sngQuotaUS Then
                'posso solo vincere se vince solo una chance(lay)- pagamento usc minore - bilancio negativo

                bCorrectFinestra = True
                ' This mirrors the branch above: back is tried first and lay replaces it when the
                ' result is negative. When C equals Q, neither branch runs, the stake stays 0 and
                ' the method exits before touching the stake.
                sngCashoutScelto = Math.Round((-rapportoProbabilità * sngQuotaUS + sngCashoutUS) / (1 - sngCashoutPerSoglia - rapportoProbabilità), 2)
                caricamento = True
                RBBanca.Enabled = False
                RBPunta.Checked = True
                caricamento = False
                If sngCashoutScelto < 0 Then
                    'la funzione tecnica è da 0 a sinistra, e chance
                    bCorrectFinestra = False
                    caricamento = True
                    RBBanca.Checked = True
                    RBPunta.Enabled = False
                    caricamento = False
                    sngCashoutScelto = Math.Round((rapportoProbabilità * sngQuotaUS - sngCashoutUS) / (1 - sngCashoutPerSoglia - rapportoProbabilità), 2)
                    isBetCorrectValue = True
                End If
            End If

            ' aggiornaFinestra runs only when the first choice was flipped by a negative stake.
            If isBetCorrectValue Then aggiornaFinestra()


            'se ottengo stake accettabile
            If sngCashoutScelto < 0.01 Then Exit Sub 'stake ridicolo

            ' Reached only for stakes of at least 0.01; smaller or zero stakes exit just above.
            UDStake1.Value = Math.Round(sngCashoutScelto, 2)

            'inseriamo dei dati fino a qui : stake/rapporto e azione scelta
            'occorre calcolare l'esito Sovrapposto
            If bCorrectFinestra Then
                'guadagno aumenta in caso di vincita avversario , back in solo margine di due altri elementi 
                sngCashoutSeInvertito = sngCashoutScelto * (sngCashoutPerSoglia - 1)
                ' Back wins stake*(S - 1) if the runner wins and loses the stake otherwise. Lay is
                ' the mirror. A back of 0.4 at S = 3 gives 0.8 and -0.4.
                sngEsitoControparte = -sngCashoutScelto
            Else
                'guadagno aumenta tipo lay in caso di vince avversario , guadagno diminuisce in caso di vittoria nostra di fondi passanti
                sngCashoutSeInvertito = -sngCashoutScelto * (sngCashoutPerSoglia - 1)
                sngEsitoControparte = sngCashoutScelto
            End If

            'variabili di work
            Dim myB As System.Drawing.Color = getColorFromDecimal(1D, False)

            'Prima parte di Aggiornamento row dei valori esito
            'devo estrarre gli items del listview
            For Each linestr In LVCasi.Items
                ' Each row's Tag holds the BTRunner index of its runner.
                idSelez = CInt(linestr.Tag)

                ' Both indexes take the same value, idB0SuMarketBook, so the book status check and
                ' the catalogue lookups below address the same runner.
                Dim idRunnerBTMercato As Integer = mybtmkt.BTRunner(idSelez).idB0SuMarketBook
                Dim idRunnerScalato As Integer = mybtmkt.BTRunner(idSelez).idB0SuMarketBook
                'salto se rimosso
                If mybtmkt.btMarketbook.runners(idRunnerScalato).status = ESAClient.Enums.RunnerStatus.REMOVED Then Continue For

                'GESTIONE IMPOSSIBILITÁ RISULTATI
                entrato = False
                ' The impossible-result test runs only for market types listed in
                ' mercati_ris_impossibili and only when the option is on. The runner position is
                ' passed 1-based.
                If mercati_ris_impossibili.Contains(mybtmkt.btMarketcatalogue.description.marketType) AndAlso BTOptions.Risultati.RisultatiImpossibili Then
                    entrato = mod_RisultatiBT.ERisultatoImpossibile(mybtmkt.idEvento, mybtmkt.btMarketcatalogue.runners(idRunnerBTMercato).runnerName, mybtmkt.btMarketcatalogue.description.marketType, idRunnerBTMercato + 1)
                End If

                Dim RisultatoAttuale As Boolean = mod_RisultatiBT.ERisultatoAttuale(mybtmkt.idEvento, mybtmkt.btMarketcatalogue.runners(idRunnerBTMercato).runnerName, mybtmkt.btMarketcatalogue.description.marketType, idRunnerBTMercato + 1)
                If entrato Then
                    linestr.SubItems(0).Tag = "I"
                End If

                ' "A" is written after "I", so a current result overrides the impossible mark on
                ' the same row.
                If RisultatoAttuale Then
                    linestr.SubItems(0).Tag = "A"
                End If

                ' With more than one winner, columns 1 and 2 show PLSeVince and PLSeVinceMin as a
                ' single value when equal, or as "max / min" when they differ.
                If mybtmkt.btMarketbook.numberOfWinners > 1 Then

                    esitoLMax = mybtmkt.BTRunner(idSelez).PLSeVince
                    esitoLMin = mybtmkt.BTRunner(idSelez).PLSeVinceMin
                    If esitoLMax <> esitoLMin Then SetLVSubItem(linestr.SubItems(1), String.Concat(esitoLMax.ToString("C2", BTNUMBERFORMAT), " / ", esitoLMin.ToString("C2", BTNUMBERFORMAT)), Nothing, getColorFromDecimal(0D, False), idSelez = m_iBTR) Else SetLVSubItem(linestr.SubItems(1), esitoLMax.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(0D, False), idSelez = m_iBTR)
                    If esitoLMax > 0 Then
                        ' The commission multiplier applies only to positive parts, so losses are
                        ' shown unchanged in column 2.
                        esitoLMax *= mybtmkt.MoltiplicatoreCommissioni
                    End If
                    If esitoLMin > 0 Then
                        esitoLMin *= mybtmkt.MoltiplicatoreCommissioni
                    End If
                    If esitoLMax <> esitoLMin Then SetLVSubItem(linestr.SubItems(2), String.Concat(esitoLMax.ToString("C2", BTNUMBERFORMAT), " / ", esitoLMin.ToString("C2", BTNUMBERFORMAT)), Nothing, getColorFromDecimal(0D, False), idSelez = m_iBTR) Else SetLVSubItem(linestr.SubItems(2), esitoLMax.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(0D, False), idSelez = m_iBTR)
                Else
                    'esito se il runner perde
                    SetLVSubItem(linestr.SubItems(1), mybtmkt.BTRunner(idSelez).PLSeVince.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwPrecCOBG, getColorFromDecimal(mybtmkt.BTRunner(idSelez).PLSeVince, False), idSelez = m_iBTR)
                    ' Single winner: column 2 applies the commission only when the profit is not
                    ' negative; a zero stays zero either way.
                    If mybtmkt.BTRunner(idSelez).PLSeVince < 0 Then
                        SetLVSubItem(linestr.SubItems(2), mybtmkt.BTRunner(idSelez).PLSeVince.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwPrecCOBG, getColorFromDecimal(mybtmkt.BTRunner(idSelez).PLSeVince, False), idSelez = m_iBTR)
                    Else
                        SetLVSubItem(linestr.SubItems(2), (mybtmkt.BTRunner(idSelez).PLSeVince * mybtmkt.MoltiplicatoreCommissioni).ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwPrecCOBG, getColorFromDecimal(mybtmkt.BTRunner(idSelez).PLSeVince, False), idSelez = m_iBTR)
                    End If
                End If

                'RIGA ESITO SOTTOPOSTA
                mybtmkt.calcoloRangeEsitoL(m_iBTR, sngCashoutSeInvertito, sngEsitoControparte)

                ' The PREV_ values read here are those set by calcoloRangeEsitoL just above. That
                ' call repeats on each row with the same arguments, so every row reads ranges
                ' computed from the same stake.
                If mybtmkt.btMarketbook.numberOfWinners > 1 Then

                    'assegnamo esito nel caso monitorato vince
                    esitoLMax = mybtmkt.BTRunner(idSelez).PREV_esitoLMaxThisBet
                    esitoLMin = mybtmkt.BTRunner(idSelez).PREV_esitoLMinThisBet
                    If esitoLMax <> esitoLMin Then SetLVSubItem(linestr.SubItems(4), String.Concat(esitoLMax.ToString("C2", BTNUMBERFORMAT), " / ", esitoLMin.ToString("C2", BTNUMBERFORMAT)), temaSelezionato.listvwdarkerBG, getColorFromDecimal(0D, False), idSelez = m_iBTR) Else SetLVSubItem(linestr.SubItems(4), esitoLMax.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwdarkerBG, getColorFromDecimal(esitoLMax, False), idSelez = m_iBTR)

                    esitoLMax = mybtmkt.BTRunner(idSelez).PREV_esitoLMaxCompleto
                    esitoLMin = mybtmkt.BTRunner(idSelez).PREV_esitoLMinCompleto
                    If esitoLMax <> esitoLMin Then SetLVSubItem(linestr.SubItems(6), String.Concat(esitoLMax.ToString("C2", BTNUMBERFORMAT), " / ", esitoLMin.ToString("C2", BTNUMBERFORMAT)), Nothing, getColorFromDecimal(0D, False), idSelez = m_iBTR) Else SetLVSubItem(linestr.SubItems(6), esitoLMax.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(esitoLMax, False), idSelez = m_iBTR)
                    If esitoLMax > 0 Then
                        esitoLMax *= mybtmkt.MoltiplicatoreCommissioni
                    End If
                    If esitoLMin > 0 Then
                        esitoLMin *= mybtmkt.MoltiplicatoreCommissioni
                    End If
                    If esitoLMax <> esitoLMin Then SetLVSubItem(linestr.SubItems(7), String.Concat(esitoLMax.ToString("C2", BTNUMBERFORMAT), " / ", esitoLMin.ToString("C2", BTNUMBERFORMAT)), Nothing, getColorFromDecimal(0D, False), idSelez = m_iBTR) Else SetLVSubItem(linestr.SubItems(7), esitoLMax.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(esitoLMax, False), idSelez = m_iBTR)

                    'esitoLC - NESSUN CALCOLO
                    If idSelez = m_iBTR Then
                        ' Column 5 adds the new bet to the exit: C = 10 and a back result of 0.8
                        ' show 10.80 on the monitored row, while other rows add
                        ' sngEsitoControparte to sngQuotaUS.
                        SetLVSubItem(linestr.SubItems(5), (sngCashoutSeInvertito + sngCashoutUS).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(sngCashoutSeInvertito + sngCashoutUS, False), idSelez = m_iBTR)
                    Else
                        SetLVSubItem(linestr.SubItems(5), (sngEsitoControparte + sngQuotaUS).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(sngEsitoControparte + sngQuotaUS, False), idSelez = m_iBTR)
                    End If

                Else

                    ' Single winner, monitored row: column 3 shows the exit, column 4 the new bet
                    ' if this runner wins, and column 5 their sum. Columns 6 and 7 show current
                    ' profit plus the bet, without and with commission.
                    If idSelez = m_iBTR Then
                        SetLVSubItem(linestr.SubItems(3), sngCashoutUS.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(sngCashoutUS, False), idSelez = m_iBTR)
                        SetLVSubItem(linestr.SubItems(4), sngCashoutSeInvertito.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(sngCashoutSeInvertito, False), idSelez = m_iBTR)
                        SetLVSubItem(linestr.SubItems(5), (sngCashoutSeInvertito + sngCashoutUS).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(sngCashoutSeInvertito + sngCashoutUS, False), idSelez = m_iBTR)
                        SetLVSubItem(linestr.SubItems(6), (mybtmkt.BTRunner(idSelez).PLSeVince + sngCashoutSeInvertito).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(mybtmkt.BTRunner(idSelez).PLSeVince + sngCashoutSeInvertito, False), idSelez = m_iBTR)
                        'gestione esito con commissioni
                        If Math.Round(mybtmkt.BTRunner(idSelez).PLSeVince + sngCashoutSeInvertito, 2) > 0 Then
                            ' myB is the colour getColorFromDecimal gives for 1, reused for every
                            ' positive after-commission cell.
                            SetLVSubItem(linestr.SubItems(7), ((mybtmkt.BTRunner(idSelez).PLSeVince + sngCashoutSeInvertito) * mybtmkt.MoltiplicatoreCommissioni).ToString("C2", BTNUMBERFORMAT), Nothing, myB, idSelez = m_iBTR)
                        Else
                            SetLVSubItem(linestr.SubItems(7), (mybtmkt.BTRunner(idSelez).PLSeVince + sngCashoutSeInvertito).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(mybtmkt.BTRunner(idSelez).PLSeVince + sngCashoutSeInvertito, False), idSelez = m_iBTR)
                        End If
                        ' The combined outcome is stored back on the runner, replacing any value
                        ' left by calcoloRangeEsitoL.
                        mybtmkt.BTRunner(idSelez).PREV_esitoLMaxCompleto = mybtmkt.BTRunner(idSelez).PLSeVince + sngCashoutSeInvertito
                    Else
                        ' The other runners' rows use sngQuotaUS and sngEsitoControparte in the
                        ' same column layout as the monitored row.
                        SetLVSubItem(linestr.SubItems(3), sngQuotaUS.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(sngQuotaUS, False), idSelez = m_iBTR)
                        SetLVSubItem(linestr.SubItems(4), sngEsitoControparte.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(sngEsitoControparte, False), idSelez = m_iBTR)
                        SetLVSubItem(linestr.SubItems(5), (sngEsitoControparte + sngQuotaUS).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(sngEsitoControparte + sngQuotaUS, False), idSelez = m_iBTR)
                        SetLVSubItem(linestr.SubItems(6), (mybtmkt.BTRunner(idSelez).PLSeVince + sngEsitoControparte).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(mybtmkt.BTRunner(idSelez).PLSeVince + sngEsitoControparte, False), idSelez = m_iBTR)
                        'gestione esito con commissioni
                        If Math.Round(mybtmkt.BTRunner(idSelez).PLSeVince + sngEsitoControparte, 2) > 0 Then
                            SetLVSubItem(linestr.SubItems(7), ((mybtmkt.BTRunner(idSelez).PLSeVince + sngEsitoControparte) * mybtmkt.MoltiplicatoreCommissioni).ToString("C2", BTNUMBERFORMAT), Nothing, myB, idSelez = m_iBTR)
                        Else
                            SetLVSubItem(linestr.SubItems(7), (mybtmkt.BTRunner(idSelez).PLSeVince + sngEsitoControparte).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(mybtmkt.BTRunner(idSelez).PLSeVince + sngEsitoControparte, False), idSelez = m_iBTR)
                        End If
                        mybtmkt.BTRunner(idSelez).PREV_esitoLMaxCompleto = mybtmkt.BTRunner(idSelez).PLSeVince + sngEsitoControparte
                    End If
                End If

            Next


        Catch ex As Exception

            ' Logs the exception together with this method's metadata; the error is not rethrown.
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, mb)

        End Try

    End Sub

#End Region

End Class
