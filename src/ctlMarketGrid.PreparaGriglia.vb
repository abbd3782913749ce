' Builds the layout of the market grid from the loaded market book: it derives the column indexes
' from the number of back/lay price columns and from whether order columns are shown, then sets
' the grid's behaviour and the title text, creates the columns, and adds one row for each runner
' whose status passes the filter. The column index fields it assigns are shared with the rest of
' the class, so they must be set before any cell is addressed by them. Any exception is logged and
' not rethrown, which can leave the grid half built.
Imports Betfair.ESAClient.Protocol

Partial Public Class ctlMarketGrid
    Inherits System.Windows.Forms.UserControl

#Region "Costanti"
    ''' <summary>
    ''' Fixed pixel height applied to every runner row; row auto-sizing is turned off below, so this
    ''' value stays in effect.
    ''' </summary>
    Private Const ALTEZZARIGHE As Integer = 32
#End Region

#Region " BOOK "

    Private Sub PreparaGridBook()
        Try
            ' With no book or no market book the method returns silently and leaves the existing
            ' columns and rows untouched.
            If m_mercato_book Is Nothing Then Exit Sub
            If m_mercato_book.btMarketbook Is Nothing Then Exit Sub

            grid.Tag = "O"
            ' Worked example with m_NRO_Col_PuntaBanca = 3: TIMER = 5, PRIMABANCA = 6, CASHOUT =
            ' 9, PRIMAORDINI = 10, ETC = 15, and STRAT = 16 with orders shown or 10 without them.
            COLONNA_TIMER = 2 + m_NRO_Col_PuntaBanca
            COLONNA_PRIMABANCA = 2 + m_NRO_Col_PuntaBanca + 1
            COLONNA_CASHOUT = 3 + 2 * m_NRO_Col_PuntaBanca
            COLONNA_PRIMAORDINI = COLONNA_CASHOUT + 1
            COLONNA_ETC = COLONNA_CASHOUT + 5 + 1
            If m_mostraordini Then
                COLONNA_STRAT = COLONNA_ETC + 1
            Else
                COLONNA_STRAT = COLONNA_CASHOUT + 1
            End If

            TSL_RaceStatus.Text = ""

            'Sport
            TSL_Sport.Image = getImageBySportId(m_mercato_book.idSport)
            TSL_Sport.ImageAlign = ContentAlignment.MiddleCenter
            TSL_Sport.ToolTipText = getSportNameById(m_mercato_book.idSport)

            'EVENTO
            With TSL_TitoloMercato
                .Text = m_mercato_book.getTitoloMercato(False)
                If Not m_mercato_book.btMarketbook Is Nothing Then
                    .Text &= " | " & String.Format(My.Resources.RisorseBT.Vincitori_N, m_mercato_book.btMarketbook.numberOfWinners.ToString)
                End If
            End With

            'grid
            With grid
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .ShowCellToolTips = False
                .AllowUserToAddRows = False
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AllowUserToOrderColumns = False
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.Font = m_font9Bold
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.BackColor = temaSelezionato.DatagridCellBG
                .EnableHeadersVisualStyles = False
                .Columns.Clear()

                .Columns.Add("CHSEL", m_mercato_book.getTitoloMercato(False))
                .Columns(0).Width = 350
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(0).DefaultCellStyle.Font = m_font9Bold

                .Columns.Add("CHSV", My.Resources.RisorseBT.Esito_Se_Vince)
                .Columns(1).Width = 125
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).DefaultCellStyle.Font = m_font9Bold
                .Columns(1).Resizable = DataGridViewTriState.True

                ' Counts the columns after the first two: back and lay columns, timer and
                ' cash-out, plus five order columns when shown. With 3 and orders this is 13,
                ' covering indexes 2 to 14, so CHETC lands at 15 and CHSTRAT at 16, matching the
                ' indexes set above.
                Dim nroT As Integer = 2 * m_NRO_Col_PuntaBanca + 1 + 1 + IIf(m_mostraordini, 5, 0)

                For Z As Integer = 1 To nroT
                    .Columns.Add(Z.ToString, "")
                    .Columns(Z + 1).Width = 70
                    .Columns(Z + 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If Z + 1 >= COLONNA_PRIMAORDINI Then .Columns(Z + 1).DefaultCellStyle.BackColor = temaSelezionato.listvwdarkerBG
                Next
                .Columns(COLONNA_CASHOUT).DefaultCellStyle.Font = m_font9Bold
                ' Index 2 + m_NRO_Col_PuntaBanca is COLONNA_TIMER, so the column between the back
                ' and lay blocks is narrowed to 10.
                .Columns(2 + m_NRO_Col_PuntaBanca).Width = 10
                If m_mostraordini Then
                    .Columns.Add("CHETC", "")
                    .Columns(COLONNA_ETC).Width = 10
                    .Columns(COLONNA_ETC).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                .Columns.Add("CHSTRAT", "")
                .Columns(COLONNA_STRAT).Width = 150
                .Columns(COLONNA_STRAT).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Total width of all columns, recomputed each time the layout is rebuilt.
                larghezza = 0
                For Each c As DataGridViewColumn In .Columns
                    larghezza += c.Width
                Next
                .Rows.Clear()
                Dim nroRighe As Integer = m_mercato_book.btMarketcatalogue.runners.Count
                For Z As Integer = 1 To nroRighe
                    ' Runners are enumerated in catalogue order through the 1-based BTRunner, and
                    ' idB0SuMarketBook gives the matching index in the market book's runners.
                    Dim pos As Integer = m_mercato_book.BTRunner(Z).idB0SuMarketBook
                    ' And binds tighter than Or, so ACTIVE, WINNER and PLACED runners are always
                    ' shown, LOSER only when m_hidelosers is False, and any other status never.
                    If m_mercato_book.btMarketbook.runners(pos).status = RunnerStatus.ACTIVE _
                   Or m_mercato_book.btMarketbook.runners(pos).status = RunnerStatus.WINNER _
                   Or m_mercato_book.btMarketbook.runners(pos).status = RunnerStatus.PLACED _
                   Or m_mercato_book.btMarketbook.runners(pos).status = RunnerStatus.LOSER _
                   And Not m_hidelosers Then
                        .Rows.Add(m_mercato_book.BTRunner(Z).selectionNameWH)
                        With .Rows(.Rows.Count - 1)
                            ' The tag stores the 1-based catalogue index, because filtered runners
                            ' mean the row position need not match it.
                            .Tag = Z
                            .Height = ALTEZZARIGHE

                            ' A market with a single runner gets a simpler tooltip that omits the
                            ' number of winners.
                            If m_mercato_book.numero_runners = 1 Then
                                .Cells(1).ToolTipText = My.Resources.RisorseBT.Se_vince & " | " & My.Resources.RisorseBT.AZIONE_VoidSelezione
                            Else
                                .Cells(1).ToolTipText = String.Format(My.Resources.RisorseBT.Risultato_Economico_N_Vincitori, m_mercato_book.btMarketbook.numberOfWinners.ToString) & " | " & My.Resources.RisorseBT.AZIONE_VoidSelezione
                            End If
                            .Cells(COLONNA_CASHOUT).ToolTipText = My.Resources.RisorseBT.CashOutSelezione
                            .Cells(0).ToolTipText = ""
                            For j As Integer = 2 To COLONNA_CASHOUT - 1
                                .Cells(j).ToolTipText = ""
                            Next
                            ' With orders shown this covers the five order columns from CASHOUT+1
                            ' to CASHOUT+5. Without them the range ends at CASHOUT, so the loop
                            ' does not run.
                            For j As Integer = COLONNA_CASHOUT + 1 To COLONNA_CASHOUT + IIf(m_mostraordini, 5, 0)
                                .Cells(j).ToolTipText = My.Resources.RisorseBT.Scommesse
                            Next
                            If m_mostraordini = True Then
                                .Cells(COLONNA_ETC).ToolTipText = "More bets..."
                            End If
                            .Cells(COLONNA_STRAT).ToolTipText = My.Resources.RisorseBT.Strategie_Applicete_Al_Mercato
                        End With
                    End If
                Next
                ' Tooltips were disabled at the start of the rebuild and are enabled again only
                ' once every row and its tooltip text exist.
                .ShowCellToolTips = True
            End With
        Catch ex As Exception
            ' The current method is passed along so the log entry records where the failure
            ' occurred.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub

#End Region

End Class
