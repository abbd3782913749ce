' Derives "equivalent" prices for the 1X2 result and the under/over 0.5 to 3.5 goal lines from the
' runners of the current market, and shows them in lvQuoteEq beside the best prices of the linked
' match-odds and under/over markets. QUOTE_EQ_Elabora first adds up the implied probabilities
' (1/price) of the runners by total goals and by result. It then fills vntBuonaRef with the real
' back and lay prices of each linked market, or with sentinel values if a market is missing. Last,
' it turns each sum back into a price and colours a cell yellow when that price beats the real
' one.
Imports System.Reflection
Imports BetfairESAClientDotNET

Partial Public Class frmMercato
    Inherits Form

    Private Sub QUOTE_EQ_Elabora()
        Try

            ' Index k of each UNDER/OVER array holds the line k + 0.5 goals, so index 0 is 0.5 and
            ' index 3 is 3.5. Each cell is the sum of 1/price over every runner whose score falls
            ' on that side of the line.
            Dim vntQuoteUNDERBK(3) As Decimal
            Dim vntQuoteUNDERLY(3) As Decimal
            Dim vntQuoteOVERBK(3) As Decimal
            Dim vntQuoteOVERLY(3) As Decimal
            ' Running sums of 1/price for home win (1), draw (X) and away win (2), kept apart for
            ' the best back (BK) and best lay (LY) prices.
            Dim decQuota1BK As Decimal
            Dim decQuota2BK As Decimal
            Dim decQuotaXBK As Decimal
            Dim decQuota1LY As Decimal
            Dim decQuota2LY As Decimal
            Dim decQuotaXLY As Decimal

            ' Rows 0 to 2 are the home, draw and away rows of the list view. Rows 3 + 2k and 4 +
            ' 2k are the under and over rows for line k. Column 0 is the best back price and
            ' column 1 the best lay price of the real market. The highest row used is 10, so
            ' ORDINICOLONNABETREF must be at least 11.
            Dim vntBuonaRef(ORDINICOLONNABETREF - 1, 1) As Decimal

            ' Column offset inside vntBuonaRef. The back price goes at this index and the lay
            ' price at the next one.
            Const ORDINE_QUOTE_BETREF As Integer = 0


            ' Runners are numbered from 1 for getBestAvToBack/getBestAvToLay but from 0 in
            ' btMarketcatalogue.runners, hence the cont - 1 below.
            For cont As Integer = 1 To m_numero_runners

                ' A price of zero or less is treated as no price. Such a runner adds nothing to
                ' any sum, which leaves the derived price higher than if every runner were quoted.
                Dim dblQuoteBK As Decimal = m_btmercato.getBestAvToBack(cont, False)
                Dim dblQuoteLY As Decimal = m_btmercato.getBestAvToLay(cont, False)

                ' Groups runners by total goals. A score with g goals counts as over for every
                ' index below g and as under for every index from g up. For example, "1 - 1" has 2
                ' goals, so it is over 0.5 and 1.5 (idx 0-1) and under 2.5 and 3.5 (idx 2-3).
                Select Case m_btmercato.btMarketcatalogue.runners(cont - 1).runnerName
                    ' No goals is under on all four lines.
                    Case "0 - 0"
                        For idx As Integer = 0 To 3
                            If dblQuoteBK > 0 Then vntQuoteUNDERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteUNDERLY(idx) += 1D / dblQuoteLY
                        Next
                    ' One goal: over 0.5 only, under 1.5, 2.5 and 3.5.
                    Case "1 - 0", "0 - 1"
                        For idx As Integer = 0 To 0
                            If dblQuoteBK > 0 Then vntQuoteOVERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteOVERLY(idx) += 1D / dblQuoteLY
                        Next

                        For idx As Integer = 1 To 3
                            If dblQuoteBK > 0 Then vntQuoteUNDERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteUNDERLY(idx) += 1D / dblQuoteLY
                        Next
                    ' Worked example for under 1.5 (index 1): "0 - 0" at 10, "1 - 0" at 8 and "0 -
                    ' 1" at 12 give 0.1 + 0.125 + 0.0833 = 0.3083, so the derived price is 1 /
                    ' 0.3083 ≈ 3.24.
                    Case "2 - 0", "0 - 2", "1 - 1"
                        For idx As Integer = 0 To 1
                            If dblQuoteBK > 0 Then vntQuoteOVERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteOVERLY(idx) += 1D / dblQuoteLY
                        Next
                        For idx As Integer = 2 To 3
                            If dblQuoteBK > 0 Then vntQuoteUNDERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteUNDERLY(idx) += 1D / dblQuoteLY
                        Next
                    ' Three goals: over 0.5, 1.5 and 2.5, under 3.5 only.
                    Case "2 - 1", "1 - 2", "3 - 0", "0 - 3"
                        For idx As Integer = 0 To 2
                            If dblQuoteBK > 0 Then vntQuoteOVERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteOVERLY(idx) += 1D / dblQuoteLY
                        Next
                        For idx As Integer = 3 To 3
                            If dblQuoteBK > 0 Then vntQuoteUNDERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteUNDERLY(idx) += 1D / dblQuoteLY
                        Next
                    ' Four or more goals are over on all four lines. The branches from here to
                    ' Case Else all do the same thing.
                    Case "3 - 1", "1 - 3", "2 - 2"
                        For idx As Integer = 0 To 3
                            If dblQuoteBK > 0 Then vntQuoteOVERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteOVERLY(idx) += 1D / dblQuoteLY
                        Next
                    Case "3 - 2", "2 - 3"
                        For idx As Integer = 0 To 3
                            If dblQuoteBK > 0 Then vntQuoteOVERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteOVERLY(idx) += 1D / dblQuoteLY
                        Next
                    Case "3 - 3"
                        For idx As Integer = 0 To 3
                            If dblQuoteBK > 0 Then vntQuoteOVERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteOVERLY(idx) += 1D / dblQuoteLY
                        Next
                    ' Any runner name not listed above is counted as over on every line, with no
                    ' under contribution.
                    Case Else
                        For idx As Integer = 0 To 3
                            If dblQuoteBK > 0 Then vntQuoteOVERBK(idx) += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then vntQuoteOVERLY(idx) += 1D / dblQuoteLY
                        Next
                End Select

                ' Second grouping on the same runner, by result: first number greater is home (1),
                ' equal is draw (X), second greater is away (2). Scores up to 4 goals a side are
                ' listed; "4 - x" names reach the over sums only through Case Else above.
                Select Case m_btmercato.btMarketcatalogue.runners(cont - 1).runnerName
                    ' Example: "1 - 0" at 8, "2 - 0" at 11 and "2 - 1" at 9 give 0.125 + 0.0909 +
                    ' 0.1111 = 0.327, so the home price is about 3.06.
                    Case "1 - 0", "2 - 0", "3 - 0", "4 - 0",
                        "2 - 1", "3 - 1", "4 - 1",
                        "3 - 2", "4 - 2",
                        "4 - 3"
                        If dblQuoteBK > 0 Then decQuota1BK += 1D / dblQuoteBK
                        If dblQuoteLY > 0 Then decQuota1LY += 1D / dblQuoteLY

                    Case "0 - 0", "1 - 1", "2 - 2", "3 - 3", "4 - 4"
                        If dblQuoteBK > 0 Then decQuotaXBK += 1D / dblQuoteBK
                        If dblQuoteLY > 0 Then decQuotaXLY += 1D / dblQuoteLY

                    Case "0 - 1", "0 - 2", "0 - 3", "0 - 4",
                        "1 - 2", "1 - 3", "1 - 4",
                        "2 - 3", "2 - 4",
                        "3 - 4"
                        If dblQuoteBK > 0 Then decQuota2BK += 1D / dblQuoteBK
                        If dblQuoteLY > 0 Then decQuota2LY += 1D / dblQuoteLY

                    ' Other names are matched by localized resource text, compared in lower case.
                    ' The draw text is tested first, so a name holding both the draw text and a
                    ' team text counts only as a draw. A name matching none of the three adds to
                    ' no result sum.
                    Case Else
                        If m_btmercato.btMarketcatalogue.runners(cont - 1).runnerName.ToLower.Contains(My.Resources.RisorseBT.Pareggio.ToLower) Then
                            If dblQuoteBK > 0 Then decQuotaXBK += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then decQuotaXLY += 1D / dblQuoteLY
                        ElseIf m_btmercato.btMarketcatalogue.runners(cont - 1).runnerName.ToLower.Contains(My.Resources.RisorseBT.Casa.ToLower) Then
                            If dblQuoteBK > 0 Then decQuota1BK += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then decQuota1LY += 1D / dblQuoteLY
                        ElseIf m_btmercato.btMarketcatalogue.runners(cont - 1).runnerName.ToLower.Contains(My.Resources.RisorseBT.Trasferta.ToLower) Then
                            If dblQuoteBK > 0 Then decQuota2BK += 1D / dblQuoteBK
                            If dblQuoteLY > 0 Then decQuota2LY += 1D / dblQuoteLY
                        End If
                End Select

            Next


            ' An empty id means no match-odds market is linked. The reference prices then take the
            ' sentinels in the Else branch.
            If idMKTMATCH_ODDS <> "" Then
                Dim objMercato = getBTMercatobyID(idMKTMATCH_ODDS)
                If Not (objMercato Is Nothing) AndAlso objMercato.isRunning Then
                    ' The home row reads selection 1 of the match-odds market.
                    vntBuonaRef(0, ORDINE_QUOTE_BETREF) = objMercato.getBestAvToBack(1, False)
                    vntBuonaRef(0, ORDINE_QUOTE_BETREF + 1) = objMercato.getBestAvToLay(1, False)

                    ' The draw row (row 1) reads selection 3 and the away row (row 2) reads
                    ' selection 2. This pairs each row with the decQuotaX and decQuota2 cells
                    ' compared against it below.
                    vntBuonaRef(1, ORDINE_QUOTE_BETREF) = objMercato.getBestAvToBack(3, False)
                    vntBuonaRef(1, ORDINE_QUOTE_BETREF + 1) = objMercato.getBestAvToLay(3, False)

                    vntBuonaRef(2, ORDINE_QUOTE_BETREF) = objMercato.getBestAvToBack(2, False)
                    vntBuonaRef(2, ORDINE_QUOTE_BETREF + 1) = objMercato.getBestAvToLay(2, False)

                    ' SubItems(2) and SubItems(5) show the real best back and lay. SubItems(3) and
                    ' SubItems(4) are filled later with the derived back and lay.
                    SetLVSubItem(lvQuoteEq.Items(0).SubItems(2), vntBuonaRef(0, ORDINE_QUOTE_BETREF).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                    SetLVSubItem(lvQuoteEq.Items(0).SubItems(5), vntBuonaRef(0, ORDINE_QUOTE_BETREF + 1).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)

                    SetLVSubItem(lvQuoteEq.Items(1).SubItems(2), vntBuonaRef(1, ORDINE_QUOTE_BETREF).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                    SetLVSubItem(lvQuoteEq.Items(1).SubItems(5), vntBuonaRef(1, ORDINE_QUOTE_BETREF + 1).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)

                    SetLVSubItem(lvQuoteEq.Items(2).SubItems(2), vntBuonaRef(2, ORDINE_QUOTE_BETREF).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                    SetLVSubItem(lvQuoteEq.Items(2).SubItems(5), vntBuonaRef(2, ORDINE_QUOTE_BETREF + 1).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                Else
                    ' Sentinels: 10000 for back lies above the 1000 ceiling accepted for derived
                    ' prices, and -1 for lay lies below any positive price. So, for results within
                    ' that range, neither the "greater than back" nor the "less than lay" test can
                    ' turn a cell yellow when the reference is unavailable.
                    vntBuonaRef(0, ORDINE_QUOTE_BETREF) = 10000D
                    vntBuonaRef(0, ORDINE_QUOTE_BETREF + 1) = -1

                    vntBuonaRef(1, ORDINE_QUOTE_BETREF) = 10000D
                    vntBuonaRef(1, ORDINE_QUOTE_BETREF + 1) = -1

                    vntBuonaRef(2, ORDINE_QUOTE_BETREF) = 10000D
                    vntBuonaRef(2, ORDINE_QUOTE_BETREF + 1) = -1

                    SetLVSubItem(lvQuoteEq.Items(0).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                    SetLVSubItem(lvQuoteEq.Items(0).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)

                    SetLVSubItem(lvQuoteEq.Items(1).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                    SetLVSubItem(lvQuoteEq.Items(1).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)

                    SetLVSubItem(lvQuoteEq.Items(2).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                    SetLVSubItem(lvQuoteEq.Items(2).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                End If
            Else
                ' Same sentinels and "not available" cells as when the linked market is missing or
                ' not running.
                vntBuonaRef(0, ORDINE_QUOTE_BETREF) = 10000D
                vntBuonaRef(0, ORDINE_QUOTE_BETREF + 1) = -1

                vntBuonaRef(1, ORDINE_QUOTE_BETREF) = 10000D
                vntBuonaRef(1, ORDINE_QUOTE_BETREF + 1) = -1

                vntBuonaRef(2, ORDINE_QUOTE_BETREF) = 10000D
                vntBuonaRef(2, ORDINE_QUOTE_BETREF + 1) = -1

                SetLVSubItem(lvQuoteEq.Items(0).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                SetLVSubItem(lvQuoteEq.Items(0).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)

                SetLVSubItem(lvQuoteEq.Items(1).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                SetLVSubItem(lvQuoteEq.Items(1).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)

                SetLVSubItem(lvQuoteEq.Items(2).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                SetLVSubItem(lvQuoteEq.Items(2).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
            End If

            ' Normal backgrounds for derived back and lay cells. These are used only when a
            ' derived price does not beat the real one.
            Dim coloreSfondoPunta As Color = BTOptions.Colori.COLORESFONDOPUNTA
            Dim coloreSfondoBanca As Color = BTOptions.Colori.COLORESFONDOBANCA

            ' While the current market is suspended, both derived columns take the suspended
            ' colour in place of the normal one. Yellow highlighting still wins over it.
            If m_btmercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                coloreSfondoPunta = BTOptions.Colori.COLOREMERCATOSOSPESO
                coloreSfondoBanca = BTOptions.Colori.COLOREMERCATOSOSPESO
            End If

            '-******************************
            '-******QUOTE EQ 1X2
            '-******************************

            '-******QUOTA EQ PUNTA ***
            If decQuota1BK > 0 AndAlso 1 / decQuota1BK >= 1.01 AndAlso 1 / decQuota1BK <= 1000 Then
                ' A sum is turned back into a price only when 1/sum lies between 1.01 and 1000.
                ' That price is passed through QuotaValidaPiuVicina, and its result is both shown
                ' and compared. The second argument is whether RigaLadderMax equals 349.
                ' Out-of-range or zero sums blank the cell with the theme background.
                Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / decQuota1BK, (m_btmercato.RigaLadderMax = 349))
                ' A derived back price above the real best back is highlighted yellow.
                SetLVSubItem(lvQuoteEq.Items(0).SubItems(3), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                        IIf(tmpValue > vntBuonaRef(0, ORDINE_QUOTE_BETREF), Color.Yellow, coloreSfondoPunta), Nothing, False)
            Else
                SetLVSubItem(lvQuoteEq.Items(0).SubItems(3), "", temaSelezionato.listvwSfondo, Nothing, False)
            End If

            '-******QUOTA EQ PAREGGIO ***
            If decQuotaXBK > 0 AndAlso 1 / decQuotaXBK >= 1.01 AndAlso 1 / decQuotaXBK <= 1000 Then
                ' Draw row, back side: same range check and conversion applied to decQuotaXBK.
                Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / decQuotaXBK, (m_btmercato.RigaLadderMax = 349))
                SetLVSubItem(lvQuoteEq.Items(1).SubItems(3), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue > vntBuonaRef(1, ORDINE_QUOTE_BETREF), Color.Yellow, coloreSfondoPunta), Nothing, False)
            Else
                SetLVSubItem(lvQuoteEq.Items(1).SubItems(3), "", temaSelezionato.listvwSfondo, Nothing, False)
            End If

            '-******QUOTA EQ FADE ***
            If decQuota2BK > 0 AndAlso 1 / decQuota2BK >= 1.01 AndAlso 1 / decQuota2BK <= 1000 Then
                ' Away row, back side, compared with the reference in vntBuonaRef row 2.
                Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / decQuota2BK, (m_btmercato.RigaLadderMax = 349))
                SetLVSubItem(lvQuoteEq.Items(2).SubItems(3), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue > vntBuonaRef(2, ORDINE_QUOTE_BETREF), Color.Yellow, coloreSfondoPunta), Nothing, False)
            Else
                SetLVSubItem(lvQuoteEq.Items(2).SubItems(3), "", temaSelezionato.listvwSfondo, Nothing, False)
            End If

            '-******QUOTA EQ PUNTA LAY ***
            If decQuota1LY > 0 AndAlso 1 / decQuota1LY >= 1.01 AndAlso 1 / decQuota1LY <= 1000 Then
                ' The lay side uses the sums built from best lay prices.
                Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / decQuota1LY, (m_btmercato.RigaLadderMax = 349))
                ' On the lay side the test is reversed: a derived lay below the real best lay is
                ' highlighted yellow.
                SetLVSubItem(lvQuoteEq.Items(0).SubItems(4), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue < vntBuonaRef(0, ORDINE_QUOTE_BETREF + 1), Color.Yellow, coloreSfondoBanca), Nothing, False)
            Else
                SetLVSubItem(lvQuoteEq.Items(0).SubItems(4), "", temaSelezionato.listvwSfondo, Nothing, False)
            End If

            '-******QUOTA EQ PAREGGIO LAY ***
            If decQuotaXLY > 0 AndAlso 1 / decQuotaXLY >= 1.01 AndAlso 1 / decQuotaXLY <= 1000 Then
                ' Draw row, lay side, compared with the lay reference in vntBuonaRef row 1.
                Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / decQuotaXLY, (m_btmercato.RigaLadderMax = 349))
                SetLVSubItem(lvQuoteEq.Items(1).SubItems(4), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue < vntBuonaRef(1, ORDINE_QUOTE_BETREF + 1), Color.Yellow, coloreSfondoBanca), Nothing, False)
            Else
                SetLVSubItem(lvQuoteEq.Items(1).SubItems(4), "", temaSelezionato.listvwSfondo, Nothing, False)
            End If

            '-******QUOTA EQ FADE LAY ***
            If decQuota2LY > 0 AndAlso 1 / decQuota2LY >= 1.01 AndAlso 1 / decQuota2LY <= 1000 Then
                ' Away row, lay side, compared with the lay reference in vntBuonaRef row 2.
                Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / decQuota2LY, (m_btmercato.RigaLadderMax = 349))
                SetLVSubItem(lvQuoteEq.Items(2).SubItems(4), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue < vntBuonaRef(2, ORDINE_QUOTE_BETREF + 1), Color.Yellow, coloreSfondoBanca), Nothing, False)
            Else
                SetLVSubItem(lvQuoteEq.Items(2).SubItems(4), "", temaSelezionato.listvwSfondo, Nothing, False)
            End If


            '-******************************
            '-******QUOTE EQ UNDER/OVER
            '-******************************

            Const LINKRIDX_UNDER_OVER_05 As Integer = 0
            ' These constants give both the loop range and the index into the UNDER/OVER arrays,
            ' so index k stands for the k + 0.5 goal line.
            Const LINKRIDX_UNDER_OVER_15 As Integer = 1
            Const LINKRIDX_UNDER_OVER_25 As Integer = 2
            Const LINKRIDX_UNDER_OVER_35 As Integer = 3

            For statoUOverIndex = LINKRIDX_UNDER_OVER_05 To LINKRIDX_UNDER_OVER_35

                ' Despite the names, the first index is the under row (3 + 2k) and the second is
                ' the over row (4 + 2k) of the current line.
                Dim indiceRigaBettingCasaMarketMATCHODDS As Integer = 3 + statoUOverIndex * 2
                Dim indiceRigaBettingTrasfertaMarketMATCHODDS As Integer = 4 + statoUOverIndex * 2

                '-*** UOVER / UUNDER QUOTE BETFAIR
                Dim linkidxUNDER_OVER As String
                ' Picks the linked market id for this line. All four values are covered, so
                ' linkidxUNDER_OVER is always assigned before use.
                Select Case statoUOverIndex
                    Case LINKRIDX_UNDER_OVER_05
                        linkidxUNDER_OVER = idMKTUNDER_OVER_05
                    Case LINKRIDX_UNDER_OVER_15
                        linkidxUNDER_OVER = idMKTUNDER_OVER_15
                    Case LINKRIDX_UNDER_OVER_25
                        linkidxUNDER_OVER = idMKTUNDER_OVER_25
                    Case LINKRIDX_UNDER_OVER_35
                        linkidxUNDER_OVER = idMKTUNDER_OVER_35
                End Select


                If linkidxUNDER_OVER <> "" Then
                    Dim mercatoXUNDEROVER = getBTMercatobyID(linkidxUNDER_OVER)

                    ' Unlike the match-odds check, a linked under/over market that is running but
                    ' CLOSED is also treated as unavailable.
                    If Not (mercatoXUNDEROVER Is Nothing) AndAlso mercatoXUNDEROVER.isRunning AndAlso Not (mercatoXUNDEROVER.btMarketbook.status = MarketStatus.CLOSED) Then
                        ' Selection 1 of the linked market feeds the under row and selection 2 the
                        ' over row. The derived under and over prices below are compared against
                        ' these.
                        vntBuonaRef(indiceRigaBettingCasaMarketMATCHODDS, ORDINE_QUOTE_BETREF) = mercatoXUNDEROVER.getBestAvToBack(1, False)
                        vntBuonaRef(indiceRigaBettingCasaMarketMATCHODDS, ORDINE_QUOTE_BETREF + 1) = mercatoXUNDEROVER.getBestAvToLay(1, False)

                        vntBuonaRef(indiceRigaBettingTrasfertaMarketMATCHODDS, ORDINE_QUOTE_BETREF) = mercatoXUNDEROVER.getBestAvToBack(2, False)
                        vntBuonaRef(indiceRigaBettingTrasfertaMarketMATCHODDS, ORDINE_QUOTE_BETREF + 1) = mercatoXUNDEROVER.getBestAvToLay(2, False)

                        ' Shows the real under/over prices in columns 2 and 5, the same layout as
                        ' the 1X2 rows.
                        SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingCasaMarketMATCHODDS).SubItems(2), vntBuonaRef(indiceRigaBettingCasaMarketMATCHODDS, ORDINE_QUOTE_BETREF).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                        SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingCasaMarketMATCHODDS).SubItems(5), vntBuonaRef(indiceRigaBettingCasaMarketMATCHODDS, ORDINE_QUOTE_BETREF + 1).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                        SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingTrasfertaMarketMATCHODDS).SubItems(2), vntBuonaRef(indiceRigaBettingTrasfertaMarketMATCHODDS, ORDINE_QUOTE_BETREF).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                        SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingTrasfertaMarketMATCHODDS).SubItems(5), vntBuonaRef(indiceRigaBettingTrasfertaMarketMATCHODDS, ORDINE_QUOTE_BETREF + 1).ToString("#0.##", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, Nothing, False)
                    Else
                        ' Same sentinels as for match odds, so neither row of this line can be
                        ' highlighted.
                        vntBuonaRef(indiceRigaBettingCasaMarketMATCHODDS, ORDINE_QUOTE_BETREF) = 10000D
                        vntBuonaRef(indiceRigaBettingCasaMarketMATCHODDS, ORDINE_QUOTE_BETREF + 1) = -1

                        vntBuonaRef(indiceRigaBettingTrasfertaMarketMATCHODDS, ORDINE_QUOTE_BETREF) = 10000D
                        vntBuonaRef(indiceRigaBettingTrasfertaMarketMATCHODDS, ORDINE_QUOTE_BETREF + 1) = -1

                        SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingCasaMarketMATCHODDS).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                        SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingCasaMarketMATCHODDS).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)

                        SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingTrasfertaMarketMATCHODDS).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                        SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingTrasfertaMarketMATCHODDS).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)

                    End If
                Else
                    ' No market linked for this line: same sentinels and "not available" text.
                    vntBuonaRef(indiceRigaBettingCasaMarketMATCHODDS, ORDINE_QUOTE_BETREF) = 10000D
                    vntBuonaRef(indiceRigaBettingCasaMarketMATCHODDS, ORDINE_QUOTE_BETREF + 1) = -1

                    vntBuonaRef(indiceRigaBettingTrasfertaMarketMATCHODDS, ORDINE_QUOTE_BETREF) = 10000D
                    vntBuonaRef(indiceRigaBettingTrasfertaMarketMATCHODDS, ORDINE_QUOTE_BETREF + 1) = -1

                    SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingCasaMarketMATCHODDS).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                    SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingCasaMarketMATCHODDS).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)

                    SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingTrasfertaMarketMATCHODDS).SubItems(2), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)
                    SetLVSubItem(lvQuoteEq.Items(indiceRigaBettingTrasfertaMarketMATCHODDS).SubItems(5), My.Resources.RisorseBT.Non_Disp_Abbr, Color.LightGray, Nothing, False)

                End If

                '-******QUOTA EQ UNDER PUNTA ***
                If vntQuoteUNDERBK(statoUOverIndex) > 0 AndAlso 1 / vntQuoteUNDERBK(statoUOverIndex) >= 1.01 AndAlso 1 / vntQuoteUNDERBK(statoUOverIndex) <= 1000 Then
                    ' Derived under price for this line from the back sums. It is shown in column
                    ' 3 of the under row and highlighted when above the real best back.
                    Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / vntQuoteUNDERBK(statoUOverIndex), (m_btmercato.RigaLadderMax = 349))
                    SetLVSubItem(lvQuoteEq.Items(3 + statoUOverIndex * 2).SubItems(3), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue > vntBuonaRef(3 + statoUOverIndex * 2, 0), Color.Yellow, coloreSfondoPunta), Nothing, False)
                Else
                    SetLVSubItem(lvQuoteEq.Items(3 + statoUOverIndex * 2).SubItems(3), "", temaSelezionato.listvwSfondo, Nothing, False)
                End If

                '-******QUOTA EQ OVER PUNTA ***
                If vntQuoteOVERBK(statoUOverIndex) > 0 AndAlso 1 / vntQuoteOVERBK(statoUOverIndex) >= 1.01 AndAlso 1 / vntQuoteOVERBK(statoUOverIndex) <= 1000 Then
                    ' Derived over price for this line from the back sums, written to the over row
                    ' (4 + 2k).
                    Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / vntQuoteOVERBK(statoUOverIndex), (m_btmercato.RigaLadderMax = 349))
                    SetLVSubItem(lvQuoteEq.Items(4 + statoUOverIndex * 2).SubItems(3), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue > vntBuonaRef(4 + statoUOverIndex * 2, 0), Color.Yellow, coloreSfondoPunta), Nothing, False)
                Else
                    SetLVSubItem(lvQuoteEq.Items(4 + statoUOverIndex * 2).SubItems(3), "", temaSelezionato.listvwSfondo, Nothing, False)
                End If

                '-******QUOTA EQ UNDER BANCA ***
                If vntQuoteUNDERLY(statoUOverIndex) > 0 AndAlso 1 / vntQuoteUNDERLY(statoUOverIndex) >= 1.01 AndAlso 1 / vntQuoteUNDERLY(statoUOverIndex) <= 1000 Then
                    ' Lay side of the under row: highlighted when the derived price is below the
                    ' real best lay in column 1 of the reference row.
                    Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / vntQuoteUNDERLY(statoUOverIndex), (m_btmercato.RigaLadderMax = 349))
                    SetLVSubItem(lvQuoteEq.Items(3 + statoUOverIndex * 2).SubItems(4), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue < vntBuonaRef(3 + statoUOverIndex * 2, 1), Color.Yellow, coloreSfondoBanca), Nothing, False)
                Else
                    SetLVSubItem(lvQuoteEq.Items(3 + statoUOverIndex * 2).SubItems(4), "", temaSelezionato.listvwSfondo, Nothing, False)
                End If

                '-******QUOTA EQ OVER BANCA ***
                If vntQuoteOVERLY(statoUOverIndex) > 0 AndAlso 1 / vntQuoteOVERLY(statoUOverIndex) >= 1.01 AndAlso 1 / vntQuoteOVERLY(statoUOverIndex) <= 1000 Then
                    ' Lay side of the over row for the same line.
                    Dim tmpValue As Decimal = QuotaValidaPiuVicina(1 / vntQuoteOVERLY(statoUOverIndex), (m_btmercato.RigaLadderMax = 349))
                    SetLVSubItem(lvQuoteEq.Items(4 + statoUOverIndex * 2).SubItems(4), tmpValue.ToString("#.##", BTNUMBERFORMAT),
                            IIf(tmpValue < vntBuonaRef(4 + statoUOverIndex * 2, 1), Color.Yellow, coloreSfondoBanca), Nothing, False)
                Else
                    SetLVSubItem(lvQuoteEq.Items(4 + statoUOverIndex * 2).SubItems(4), "", temaSelezionato.listvwSfondo, Nothing, False)
                End If
            Next

            ' With the dark theme flag set, the list view is passed to forzaRidisegnoOltreHeader
            ' once all cells have been written.
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(lvQuoteEq)

        Catch ex As Exception
            ' An exception ends the refresh early. Cells already written keep their new values,
            ' and the rest keep their previous ones.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
