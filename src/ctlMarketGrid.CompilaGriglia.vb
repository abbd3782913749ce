' Refreshes a market grid control and its status strips from the market book held in
' m_mercato_book. It first writes the back and lay percentages, the matched volume, the race
' status and the in-play label, then branches on market status. Suspended and closed markets
' repaint their rows once per change of state, which grid.Tag ("S", "C", "O") records, while an
' open market rewrites every runner row on each call. Rows are found with getRowFromIBTR from
' 1-based runner positions, and BTRunner(i).idB0SuMarketBook maps each position to its zero-based
' entry in the book's runners list. The method then recomputes altezzaControllo and invalidates
' the grid; any exception is logged and not rethrown.
Imports SyriRen.ModApiBetfair

Partial Public Class ctlMarketGrid
    Inherits System.Windows.Forms.UserControl

#Region "PROPRIETA DELLA BASE DOWNLOADABLE"

#End Region

#Region "PROPRIETA CUSTOM"
#End Region

#Region "METODI PROPRI DELLA BASE DOWNLOADABLE"
    ''' <summary>
    ''' Reads only what m_mercato_book already holds, so it must run after the book has been updated
    ''' to show fresh prices, cashout values and orders.
    ''' </summary>
    Public Sub CompilaGridBook()
        Try

            ' Without a book, or without its raw market book, there is nothing to show, so the
            ' strips and grid keep their previous content.
            If m_mercato_book Is Nothing Then
                Return
            End If

            If m_mercato_book.btMarketbook Is Nothing Then
                Return
            End If

            With TSL_Book

                If m_mercato_book.btMarketbook.status = MarketStatus.OPEN Then
                    .Text = My.Resources.RisorseBT.Pos_Trading_P & ": "
                    ' Either the non-calculable flag or the value -1 means the figure is
                    ' unavailable; the stored value is a fraction, so 0.953 is shown as "95.3%"
                    ' through the "#0.0" format.
                    If (m_mercato_book.PercPuntaNonCalcolabile = False And m_mercato_book.MKT_PercentualePunta <> -1) Then

                        .Text &= (m_mercato_book.MKT_PercentualePunta * 100).ToString("#0.0", BTNUMBERFORMAT) & "%"

                    Else
                        .Text &= My.Resources.RisorseBT.Non_Disp_Abbr
                    End If

                    .Text &= " | " & My.Resources.RisorseBT.Pos_Trading_B & ": "
                    If (m_mercato_book.PercBancaNonCalcolabile = False And m_mercato_book.MKT_PercentualeBanca <> -1) Then

                        .Text &= (m_mercato_book.MKT_PercentualeBanca * 100).ToString("#0.0", BTNUMBERFORMAT) & "%"

                    Else
                        .Text &= My.Resources.RisorseBT.Non_Disp_Abbr
                    End If
                Else
                    ' For any status other than open, the percentage label is emptied.
                    TSL_Book.Text = ""
                End If

            End With

            ' il .totalMatched in tempo reale è controllato dall'aggiornamento degli order.matched; utilizzo questo
            ' invece che sommare le singole abbinate (MKT_TotMyBetsMatched) per essere sicuro di presentare il 
            ' completo valore delle abbinate (su richiesta degli utenti)
            TSL_Volume.Text = My.Resources.RisorseBT.Abbinate & ": " & m_mercato_book.btMarketbook.totalMatched.ToString("C0", BTNUMBERFORMAT)

            ' Race status is written only for sport ids "7" and "4339" while the market is not
            ' closed; otherwise TSL_RaceStatus keeps whatever it last showed.
            If m_mercato_book.btMarketbook.status <> MarketStatus.CLOSED AndAlso (m_mercato_book.idSport = "7" Or m_mercato_book.idSport = "4339") Then

                If m_mercato_book.MKT_RaceStatus = RaceStatus.DATA_UNAVAILABLE Then
                    TSL_RaceStatus.Text = "Status N.A."
                Else
                    TSL_RaceStatus.Text = m_mercato_book.MKT_RaceStatus.ToString
                End If

            End If

            With TSL_StatusInPlay
                .Text = m_mercato_book.TIMELABEL_testo
                .ForeColor = m_mercato_book.TIMELABEL_colore
            End With

            ' In board mode (modoTabellone) the two action labels are left as they are; otherwise
            ' they are shown only while the market is open.
            If modoTabellone = False Then
                TSL_Abbina.Visible = (m_mercato_book.btMarketbook.status = MarketStatus.OPEN)
                TSL_Proponi.Visible = (m_mercato_book.btMarketbook.status = MarketStatus.OPEN)
            End If

            ' grid.Tag remembers the last painted state, so the suspension painting runs once per
            ' switch into suspension rather than on every refresh; the open branch resets Tag to
            ' "O", so a later suspension repaints again.
            If m_mercato_book.btMarketbook.status = MarketStatus.SUSPENDED And Me.grid.Tag <> "S" Then

                Dim runnerCount As Integer = m_mercato_book.btMarketcatalogue.runners.Count

                ' Runner positions run from 1 to the catalogue count, and a negative row index
                ' means the runner has no row in the grid, so it is skipped.
                For i As Integer = 1 To runnerCount

                    Dim rigaGriglia As Integer = getRowFromIBTR(i)

                    If rigaGriglia < 0 Then Continue For

                    Dim c As Color = BTOptions.Colori.COLOREMERCATOSOSPESO
                    ' Column 1 gets the suspended text, then every data column from 2 to
                    ' COLONNA_CASHOUT, plus six more when orders are shown (five order cells and
                    ' the overflow marker), is blanked.
                    aggCella(grid, rigaGriglia, 1, My.Resources.RisorseBT.STATO_MERCATO_SOSPESO, IdealTextColor(c), c)

                    'svuoto le celle dati

                    For col As Integer = 2 To COLONNA_CASHOUT + IIf(m_mostraordini = True, 6, 0)
                        aggCella(grid, rigaGriglia, col, "", Nothing, temaSelezionato.listvwdarkerBG)
                    Next

                Next

                Me.grid.Tag = "S"

            ElseIf m_mercato_book.btMarketbook.status = MarketStatus.CLOSED And Me.grid.Tag <> "C" Then
                ' Tag is set before the row loop, so an exception partway through does not cause
                ' the closed painting to be attempted again on the next refresh.
                Me.grid.Tag = "C"
                TSL_StatusInPlay.Text = ""

                Dim runnerCount As Integer = m_mercato_book.btMarketcatalogue.runners.Count

                For i As Integer = 1 To runnerCount

                    Dim rigaGriglia As Integer = getRowFromIBTR(i)

                    If rigaGriglia < 0 Then Continue For

                    ' idB0 indexes the book's runners list, which need not follow the same order
                    ' as the 1-based catalogue position i.
                    Dim idB0 As Integer = m_mercato_book.BTRunner(i).idB0SuMarketBook
                    Dim stato As RunnerStatus = m_mercato_book.btMarketbook.runners(idB0).status

                    aggCella(grid, rigaGriglia, 1, "", temaSelezionato.listviewTesto, temaSelezionato.listvwlighterBG)

                    grid.Rows(rigaGriglia).Cells(COLONNA_CASHOUT).ToolTipText = My.Resources.RisorseBT.OPZIONI_Descr_Colonne_PL
                    grid.Rows(rigaGriglia).Cells(1).ToolTipText = My.Resources.RisorseBT.Stato

                    'svuoto le celle dati

                    For col As Integer = 2 To COLONNA_CASHOUT + IIf(m_mostraordini = True, 6, 0)
                        aggCella(grid, rigaGriglia, col, "", Nothing, temaSelezionato.listvwdarkerBG)
                    Next

                    ' Winning and placed rows show the final P/L only when the user had matched
                    ' bets; MKT_Chiuso_PL_Lordo is a market-wide figure, so every such row shows
                    ' the same amount.
                    If stato = RunnerStatus.WINNER Or stato = RunnerStatus.PLACED Then

                        If m_mercato_book.MKT_TotMyBetsMatched > 0 Then

                            Dim pl As Decimal = m_mercato_book.MKT_Chiuso_PL_Lordo

                            If pl <> 0 Then
                                ' With PLNETTO set, only a positive P/L is scaled by
                                ' MoltiplicatoreCommissioni: if the multiplier were 0.95, 100
                                ' would show as 95.00, while -50 stays -50.00.
                                If BTOptions.Generale.PLNETTO = True Then
                                    If pl > 0 Then
                                        pl = pl * m_mercato_book.MoltiplicatoreCommissioni
                                    End If
                                End If
                            End If

                            aggCella(grid, rigaGriglia, COLONNA_CASHOUT, pl.ToString("C2", BTNUMBERFORMAT), getColorFromDecimal(pl), temaSelezionato.DatagridCellBG)

                        End If

                    ElseIf stato = RunnerStatus.LOSER Then

                        ' Losers get a fixed text and colours; any other status is shown by its
                        ' enum name in the theme's disabled colours.
                        aggCella(grid, rigaGriglia, COLONNA_CASHOUT, My.Resources.RisorseBT.PERDENTE, BTOptions.Colori.COLORETESTOSELPERDENTE, BTOptions.Colori.COLORESELPERDENTE)
                    Else
                        aggCella(grid, rigaGriglia, COLONNA_CASHOUT, stato.ToString, temaSelezionato.genericDisabledFG, temaSelezionato.listvwdisabledBG)
                    End If

                Next

            ElseIf m_mercato_book.btMarketbook.status = MarketStatus.OPEN Then

                Me.grid.Tag = "O"

                Dim runnerCount As Integer = m_mercato_book.btMarketcatalogue.runners.Count

                For i As Integer = 1 To runnerCount

                    Dim rigaGriglia As Integer = getRowFromIBTR(i)

                    If rigaGriglia < 0 Then Continue For

                    ' Each runner's own status selects the branch: active runners get a full
                    ' ladder refresh, while winner, placed and loser rows are blanked.
                    If m_mercato_book.btMarketbook.runners(m_mercato_book.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then

                        aggCella(grid, rigaGriglia, 1, "", temaSelezionato.genericFG, temaSelezionato.genericBG)

                        Dim idB0 As Integer = m_mercato_book.BTRunner(i).idB0SuMarketBook
                        ' Back levels fill leftwards and lay levels rightwards around the middle
                        ' column 2+N; with N = 3, best back goes to column 4, then 3 and 2, and
                        ' best lay to 6, then 7 and 8.
                        Dim startCell As Integer = 2 + m_NRO_Col_PuntaBanca


                        For col As Integer = 1 To m_NRO_Col_PuntaBanca
                            startCell -= 1
                            If col <= m_mercato_book.btMarketbook.runners(idB0).ex.availableToBack.Count Then
                                ' The price is kept as text in the cell Tag and the available size
                                ' in Value; levels missing from the ladder get an empty Tag and
                                ' Value, so old prices do not linger.
                                grid.Rows(rigaGriglia).Cells(startCell).Tag = m_mercato_book.btMarketbook.runners(idB0).ex.availableToBack(col - 1).price.ToString
                                ' Sizes under 10 keep cents while larger ones are rounded to whole
                                ' units: 7.5 shows two decimals, while 250.4 shows none.
                                If m_mercato_book.btMarketbook.runners(idB0).ex.availableToBack(col - 1).size < 10F Then
                                    grid.Rows(rigaGriglia).Cells(startCell).Value = m_mercato_book.btMarketbook.runners(idB0).ex.availableToBack(col - 1).size.ToString("C2", BTNUMBERFORMAT)
                                Else
                                    grid.Rows(rigaGriglia).Cells(startCell).Value = m_mercato_book.btMarketbook.runners(idB0).ex.availableToBack(col - 1).size.ToString("C0", BTNUMBERFORMAT)
                                End If
                            Else
                                grid.Rows(rigaGriglia).Cells(startCell).Tag = ""
                                grid.Rows(rigaGriglia).Cells(startCell).Value = ""
                            End If
                        Next

                        startCell = 2 + m_NRO_Col_PuntaBanca

                        For col As Integer = 1 To m_NRO_Col_PuntaBanca
                            startCell += 1
                            If col <= m_mercato_book.btMarketbook.runners(idB0).ex.availableToLay.Count Then
                                grid.Rows(rigaGriglia).Cells(startCell).Tag = m_mercato_book.btMarketbook.runners(idB0).ex.availableToLay(col - 1).price.ToString
                                ' The lay side follows the same rule as the back side: under 10
                                ' with cents, otherwise whole units.
                                If m_mercato_book.btMarketbook.runners(idB0).ex.availableToLay(col - 1).size < 10F Then
                                    grid.Rows(rigaGriglia).Cells(startCell).Value = m_mercato_book.btMarketbook.runners(idB0).ex.availableToLay(col - 1).size.ToString("C2", BTNUMBERFORMAT)
                                Else
                                    grid.Rows(rigaGriglia).Cells(startCell).Value = m_mercato_book.btMarketbook.runners(idB0).ex.availableToLay(col - 1).size.ToString("C0", BTNUMBERFORMAT)
                                End If
                            Else
                                grid.Rows(rigaGriglia).Cells(startCell).Tag = ""
                                grid.Rows(rigaGriglia).Cells(startCell).Value = ""
                            End If
                        Next

                        'gestione cashout

                        If m_mercato_book.BTRunner(i).CASHOUTDISPONIBILE Is Nothing Then
                            ' No cashout object, or one with quota 0, leaves the cashout cell
                            ' empty.
                            aggCella(grid, rigaGriglia, COLONNA_CASHOUT, "")
                        ElseIf m_mercato_book.BTRunner(i).CASHOUTDISPONIBILE.quota = 0 Then
                            aggCella(grid, rigaGriglia, COLONNA_CASHOUT, "")
                        Else
                            Dim valCASHOUT As Decimal = m_mercato_book.BTRunner(i).CASHOUTDISPONIBILE.valoreCashOut
                            'configurazione utente in ottica di massimizzazione (secondo lui)
                            'della scommessa.
                            'Ovvero, si usa il PL al NETTO della commissione se mercato non chiuso.
                            'Per farlo bisogna moltiplicare il delta di pl positivo SOLO per il moltiplicatore di commissioni.

                            If BTOptions.Generale.PLNETTO = True Then
                                If valCASHOUT > 0 Then
                                    ' Only a positive cashout is reduced by the commission
                                    ' multiplier, in line with the closed-market P/L above.
                                    valCASHOUT = valCASHOUT * m_mercato_book.MoltiplicatoreCommissioni
                                End If
                            End If

                            aggCella(grid, rigaGriglia, COLONNA_CASHOUT, valCASHOUT.ToString("C2", BTNUMBERFORMAT), getColorFromDecimal(valCASHOUT, True))
                            ' The Tag holds the decimal value, net when PLNETTO applies, next to
                            ' the formatted text.
                            grid.Rows(rigaGriglia).Cells(COLONNA_CASHOUT).Tag = valCASHOUT
                        End If

                        'gestione ordini

                        If m_mostraordini = True Then

                            Dim ordini As List(Of BookOrder)
                            ' In simulation mode the orders come from the runner's simulated list
                            ' instead of from the market book.
                            If modMain.ModoSIMULAZIONE = True Then
                                ordini = m_mercato_book.BTRunner(i).OrdiniSIMULAZIONE
                            Else
                                ordini = m_mercato_book.btMarketbook.runners(idB0).orders
                            End If


                            Dim ordiniCorrenti As Integer = 0
                            Dim aggiuntoMeno As Boolean = False

                            If ordini IsNot Nothing AndAlso ordini.Count > 0 Then

                                ' Only EXECUTABLE orders are listed: the first five go to columns
                                ' COLONNA_CASHOUT+1 to +5, with side, remaining size and price in
                                ' Tag and betId in Value, and a sixth sets aggiuntoMeno and stops
                                ' the loop.
                                For Each o As BookOrder In ordini.FindAll(Function(b) b.status = OrderStatus.EXECUTABLE)
                                    ordiniCorrenti += 1
                                    If ordiniCorrenti <= 5 Then
                                        grid.Rows(rigaGriglia).Cells(COLONNA_CASHOUT + ordiniCorrenti).Tag = IIf(o.side = Side.BACK, My.Resources.RisorseBT.Pos_Trading_P, My.Resources.RisorseBT.Pos_Trading_B) & " " &
                                                            o.sizeRemaining.ToString("C2", BTNUMBERFORMAT) & vbCrLf & "@ " & o.price.ToString
                                        grid.Rows(rigaGriglia).Cells(COLONNA_CASHOUT + ordiniCorrenti).Value = o.betId
                                    Else
                                        aggiuntoMeno = True
                                        Exit For
                                    End If

                                Next
                            End If

                            ' Order cells left unused are emptied; with two live orders, columns
                            ' +3 to +5 are cleared.
                            For col As Integer = ordiniCorrenti + 1 To 5
                                grid.Rows(rigaGriglia).Cells(COLONNA_CASHOUT + col).Tag = ""
                                grid.Rows(rigaGriglia).Cells(COLONNA_CASHOUT + col).Value = ""
                            Next

                            ' The background of column +6 marks that more than five executable
                            ' orders exist.
                            If aggiuntoMeno = True Then
                                aggCella(grid, rigaGriglia, COLONNA_CASHOUT + 5 + 1, "", Nothing, BTOptions.Colori.COLORESFONDOSCOMMESSE)
                            Else
                                aggCella(grid, rigaGriglia, COLONNA_CASHOUT + 5 + 1, "", Nothing, temaSelezionato.genericBG)


                            End If


                        End If

                        'gestione timers su selezioni in bet

                        If m_mercato_book.ListaIBTRScommesseInCorso.Count > 0 Then

                            Dim lato As Side
                            Dim prezzo As Decimal
                            Dim totaleUS As Long
                            Dim numOrdini As Integer

                            ' Of the values this call is given, only numOrdini and totaleUS are
                            ' read afterwards.
                            m_mercato_book.TIMERS_GetDatiGriglia(i, lato, prezzo, totaleUS, numOrdini)

                            If numOrdini > 0 Then
                                ' The middle column's Tag gets totaleUS divided by 1000 and then
                                ' by the order count: totaleUS 6000 over 3 orders gives 2.
                                grid.Rows(rigaGriglia).Cells(2 + m_NRO_Col_PuntaBanca).Tag = CDec((totaleUS / 1000) / numOrdini)
                            Else
                                grid.Rows(rigaGriglia).Cells(2 + m_NRO_Col_PuntaBanca).Tag = ""
                            End If

                        Else
                            ' With no bets in progress on the market, the middle column's Tag is
                            ' emptied so no timer value is left behind.
                            grid.Rows(rigaGriglia).Cells(2 + m_NRO_Col_PuntaBanca).Tag = ""
                        End If


                    ElseIf m_mercato_book.btMarketbook.runners(m_mercato_book.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.WINNER Then

                        ' A settled runner in a still-open market loses its cashout text and timer
                        ' Tag, and all its data cells get the darker background.
                        aggCella(grid, rigaGriglia, COLONNA_CASHOUT, "")
                        grid.Rows(rigaGriglia).Cells(2 + m_NRO_Col_PuntaBanca).Tag = ""

                        For col As Integer = 2 To COLONNA_CASHOUT + IIf(m_mostraordini = True, 6, 0)
                            aggCella(grid, rigaGriglia, col, "", Nothing, temaSelezionato.listvwdarkerBG)
                        Next


                    ElseIf m_mercato_book.btMarketbook.runners(m_mercato_book.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.PLACED Then
                        aggCella(grid, rigaGriglia, COLONNA_CASHOUT, "")
                        grid.Rows(rigaGriglia).Cells(2 + m_NRO_Col_PuntaBanca).Tag = ""

                        For col As Integer = 2 To COLONNA_CASHOUT + IIf(m_mostraordini = True, 6, 0)
                            aggCella(grid, rigaGriglia, col, "", Nothing, temaSelezionato.listvwdarkerBG)
                        Next

                    ElseIf m_mercato_book.btMarketbook.runners(m_mercato_book.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.LOSER Then
                        aggCella(grid, rigaGriglia, COLONNA_CASHOUT, "")
                        grid.Rows(rigaGriglia).Cells(2 + m_NRO_Col_PuntaBanca).Tag = ""

                        For col As Integer = 2 To COLONNA_CASHOUT + IIf(m_mostraordini = True, 6, 0)
                            aggCella(grid, rigaGriglia, col, "", Nothing, temaSelezionato.listvwdarkerBG)
                        Next

                    End If

                Next

            End If

            ' The total height is recomputed on every refresh as both toolstrips plus every grid
            ' row, so it follows rows that were added or resized.
            altezzaControllo = Me.ToolStrip1.Height + Me.ToolStrip2.Height

            For Each r As DataGridViewRow In grid.Rows
                altezzaControllo += r.Height
            Next

            grid.Invalidate()

        Catch ex As Exception
            ' A failure is logged with the current method and ends the refresh early, so the grid
            ' can be left partly updated until the next call.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub
#End Region

#Region "METODI CUSTOM"
#End Region


End Class
