' Builds the dutching and multiple-bet form. The constructor creates the thirteen grid columns,
' fills the option combos from saved settings and applies the theme. SetDati then binds a market
' object and switches the form between dutching mode and multiple-bet mode. SetDati ends by
' calling ResetDataGridView, which sizes the per-runner arrays, adds one grid row per active
' runner, and then runs the validation, refresh and market-status routines. Each row's Tag holds
' its runner's 1-based index, and RigaGridDiRunner_BTR maps that index back to the row, so the two
' must be kept in step.
Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form

    Private testoguida As String = ""

    ''' <summary>
    ''' Index of the bet-odds column, and on the next line the stake column. Both must match
    ''' positions in the AddRange array below: 6 is Col06_TB_CASH and 7 is Col07_TB_STAK.
    ''' </summary>
    Public COLONNAQUOTA As Integer = 6
    Public COLONNASTAKE As Integer = 7
    ''' <summary>
    ''' Fixed positions of the previous P/L, total P/L and proportion columns. COLONNAPROPORZIONE is
    ''' also the last column index, so it serves as the upper bound of the sort-mode loop.
    ''' </summary>
    Private Const COLONNAPLPREC As Integer = 10
    Private Const COLONNAPLTOT As Integer = 11
    Private Const COLONNAPROPORZIONE As Integer = 12

    Public Sub New()
        InitializeComponent()
        btnAnnulla.Image = My.Resources.RisorseBT._16_cancel
        btnOk.Image = My.Resources.RisorseBT._16_ok

        Dim Col01_CK_INCL As New DataGridViewCheckBoxColumn
        Dim Col02_TB_RUNR As New DataGridViewTextBoxColumn
        Dim Col03_TB_QUOT As New DataGridViewTextBoxColumn
        Dim Col04_TB_QUOT As New DataGridViewTextBoxColumn
        ' The combo column is stored in a field rather than a local because ResetDataGridView
        ' reads its Items to fill each new row's type cell.
        Col04_CB_TIPO = New DataGridViewComboBoxColumn
        Col04_CB_TIPO.FlatStyle = FlatStyle.Flat
        Dim Col05_TB_OFFS As New DataGridViewTextBoxColumn
        Dim Col06_TB_CASH As New DataGridViewTextBoxColumn
        Dim Col07_TB_STAK As New DataGridViewTextBoxColumn
        Dim COLONNAFILL As New DataGridViewTextBoxColumn
        Dim COLONNAPL As New DataGridViewTextBoxColumn
        Dim Col10_TB_PLPREC As New DataGridViewTextBoxColumn
        Dim Col11_TB_PLTOT As New DataGridViewTextBoxColumn
        Col_12_TB_PROPORZ = New DataGridViewTextBoxColumn



        With DataGridView1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AutoResizeColumns()
            ' Rows are made as tall as the DUP_Quota up-down control, which is hidden further
            ' down.
            .RowTemplate.Height = DUP_Quota.Height
            .RowHeadersVisible = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.Font = New Font(.DefaultCellStyle.Font, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = temaSelezionato.listviewSfondoIntestazione
            .ColumnHeadersDefaultCellStyle.ForeColor = temaSelezionato.listviewTesto

            .DefaultCellStyle.Alignment = .ColumnHeadersDefaultCellStyle.Alignment
            .EnableHeadersVisualStyles = False
            ' The order of this array fixes every column index used in this class. Inserting a
            ' column here would shift COLONNAQUOTA, COLONNASTAKE and the P/L constants.
            .Columns.AddRange(New DataGridViewColumn() {Col01_CK_INCL, Col02_TB_RUNR, Col03_TB_QUOT, Col04_TB_QUOT, Col04_CB_TIPO, Col05_TB_OFFS, Col06_TB_CASH, Col07_TB_STAK, COLONNAFILL, COLONNAPL, Col10_TB_PLPREC, Col11_TB_PLTOT, Col_12_TB_PROPORZ})

            .Columns.Item(0).Name = My.Resources.RisorseBT.Percentuale_book
            .Columns.Item(0).Width = 105
            .Columns.Item(1).Name = My.Resources.RisorseBT.Selezione
            .Columns.Item(1).Width = 180
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Item(1).ReadOnly = True
            .Columns.Item(2).Name = My.Resources.RisorseBT.Abbrev_Quota_Punta & " LIVE"
            .Columns.Item(2).Width = 50
            .Columns.Item(2).DefaultCellStyle.BackColor = BTOptions.Colori.COLORESFONDOPUNTA
            .Columns.Item(2).DefaultCellStyle.ForeColor = IdealTextColor(.Columns.Item(2).DefaultCellStyle.BackColor)
            .Columns.Item(2).ReadOnly = True
            .Columns.Item(3).Name = My.Resources.RisorseBT.Abbrev_Quota_Banca & " LIVE"
            .Columns.Item(3).Width = 50
            .Columns.Item(3).DefaultCellStyle.BackColor = BTOptions.Colori.COLORESFONDOBANCA
            .Columns.Item(3).DefaultCellStyle.ForeColor = IdealTextColor(.Columns.Item(3).DefaultCellStyle.BackColor)
            .Columns.Item(3).ReadOnly = True
            .Columns.Item(4).Name = My.Resources.RisorseBT.Tipo_Quota
            .Columns.Item(4).Width = 70
            .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            If GLOB_ISTEMASCURO Then
                .Columns.Item(4).DefaultCellStyle.BackColor = temaSelezionato.comboBG
            End If

            .Columns.Item(5).Name = "Offset"
            .Columns.Item(5).Width = 60
            .Columns.Item(COLONNAQUOTA).Name = My.Resources.RisorseBT.Quota_Scommessa
            .Columns.Item(COLONNAQUOTA).Width = 80
            .Columns.Item(COLONNASTAKE).Name = "Stake"
            .Columns.Item(COLONNASTAKE).HeaderText = "Stake"
            .Columns.Item(COLONNASTAKE).Width = 80
            .Columns.Item(8).Name = "Fill %"
            .Columns.Item(8).Width = 60
            .Columns.Item(8).ReadOnly = True
            .Columns.Item(9).Name = My.Resources.RisorseBT.P_L_Questa_Sc
            .Columns.Item(9).HeaderText = My.Resources.RisorseBT.P_L_Questa_Sc
            .Columns.Item(COLONNAPLPREC).Name = My.Resources.RisorseBT.P_L_Prec
            .Columns.Item(COLONNAPLPREC).HeaderText = My.Resources.RisorseBT.P_L_Prec
            .Columns.Item(COLONNAPLPREC).ReadOnly = True
            .Columns.Item(COLONNAPLTOT).Name = My.Resources.RisorseBT.P_L_Totale
            .Columns.Item(COLONNAPLTOT).HeaderText = My.Resources.RisorseBT.P_L_Totale
            .Columns.Item(COLONNAPLTOT).ReadOnly = True
            .Columns.Item(COLONNAPROPORZIONE).Name = My.Resources.RisorseBT.Proporzione
            ' Runs over every column from 0 to 12. Columns 4 (type combo) and 5 (offset) cannot be
            ' sorted; all the others sort automatically.
            For i = 0 To COLONNAPROPORZIONE
                If i = 5 Or i = 4 Then
                    .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable 'proibisco l'ordinamento nella colonna del tipo di quota live
                Else
                    .Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                End If
            Next

        End With
        ' The four abbreviations are added in the same order as the CmbTipoQuotaLive entries
        ' below. This lets ResetDataGridView use the live-type combo's SelectedIndex directly as
        ' an index into these items.
        With Col04_CB_TIPO
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp_Abbr)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1_Abbr)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_davantibook_Abbr)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_QPR_Abbr)
        End With
        With CmbTipoQuotaLive
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp_Abbr & " | " & My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_quotadisp)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1_Abbr & " | " & My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_Disp_pm1)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_davantibook_Abbr & " | " & My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_davantibook)
            .Items.Add(My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_QPR_Abbr & " | " & My.Resources.RisorseBT.ENUM_STRTG_tipoQuoteCashoutGlob_QPR)
            ' Restores the saved live-odds type. The saved value must fall in 0–3 to match the
            ' four entries.
            .SelectedIndex = BTOptions.CashOut.TipoQuotaCashout
        End With

        With cmbTipoDutching
            .Items.Add(My.Resources.RisorseBT.Dutching_Tipo1_Stake_Disponibile)
            .Items.Add(My.Resources.RisorseBT.Dutching_Tipo2_Profitto_Richiesto)
            .Items.Add(My.Resources.RisorseBT.Dutching_Tipo3_Profitto_Differenziato)
            .Items.Add(My.Resources.RisorseBT.Dutching_Tipo4_Profitto_Differenziato_Proporzionale)
            ' Reads the saved dutching type from the INI file and clamps it to the four entries.
            ' For example, "7" gives Min(3, Max(0, 7)) = 3, and "-2" gives Min(3, 0) = 0.
            .SelectedIndex = Math.Min(3, Math.Max(0, BTCint(leggiChiaveINI("Dutching", "DutchingType", "0"))))
        End With
        DUP_Quota.Visible = False
        NUP_OffSet.Visible = False
        ' Fills both odds up-downs with True as a default. SetDati fills them again using the
        ' bound market's ladder check.
        fillUPDownQuote(DUP_Quota, True)
        fillUPDownQuote(UDQuota1, True)
        chklive.Checked = BTOptions.CashOut.QuoteLiveCashout

        GridEnableDoubleBuffered(Me.DataGridView1)
        lblPersistenza.Text = My.Resources.RisorseBT.Persistenza & ":"
        cmbPersistenza.Items.Add(My.Resources.RisorseBT.LAPSE)
        cmbPersistenza.Items.Add(My.Resources.RisorseBT.PERSIST)
        ' Copies the main form's persistence choice. SetDati may append a third option for some
        ' markets.
        cmbPersistenza.SelectedIndex = frmMain.TSCmbPersistenza.SelectedIndex
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            NessunaToolStripMenuItem.Image = My.Resources.RisorseBT._16_sel_nothing
            TutteToolStripMenuItem.Image = My.Resources.RisorseBT._16_selectall

            lblNomeEvento.BackColor = temaSelezionato.listvwlighterBG
            lbltime.BackColor = temaSelezionato.listvwdarkerBG
            lblavvertenza.BackColor = temaSelezionato.listvwdarkerBG
            BtnDoOrdina.Image = InvertImageColors(My.Resources.RisorseBT._16_sort)
        Else
            TutteToolStripMenuItem.Image = My.Resources.RisorseBT._16_selectall
            NessunaToolStripMenuItem.Image = My.Resources.RisorseBT._16_sel_nothing
            BtnDoOrdina.Image = My.Resources.RisorseBT._16_sort
        End If

        ' Panels 2–4 take Panel1's position and size, so all four occupy the same area.
        Panel2.Location = Panel1.Location
        Panel3.Location = Panel1.Location
        Panel4.Location = Panel1.Location
        Panel2.Size = Panel1.Size
        Panel3.Size = Panel1.Size
        Panel4.Size = Panel1.Size
        lblCurrency.Text = BTNUMBERFORMAT.CurrencySymbol
        lblCurrency2.Text = BTNUMBERFORMAT.CurrencySymbol
        lblCurrency3.Text = BTNUMBERFORMAT.CurrencySymbol
        lblCurrency4.Text = BTNUMBERFORMAT.CurrencySymbol
        ' The form is capped at 755 pixels high only when the primary screen is at least that
        ' tall. Otherwise the designer height is kept.
        If Screen.PrimaryScreen.Bounds.Height >= 755 Then
            Me.Height = 755
        End If
        chkPLNetto.Checked = BTOptions.Generale.PLNETTO


    End Sub
    ''' <summary>
    ''' Binds the market and configures the form for dutching (mododutching True) or multiple bets
    ''' (False). It must run before the grid is usable, because it sets m_btmkt and m_numerorunners,
    ''' which ResetDataGridView needs.
    ''' </summary>
    Public Overloads Sub SetDati(ByRef btmkt As clsBTMercato, ByVal mododutching As Boolean)
        Try
            ' The loading flag is raised for the whole method and cleared on both the normal path
            ' and the exception path.
            Me.fasecaricamento = True
            ' The FOK checkbox is hidden in simulation mode.
            chkFOK_Istant.Visible = modoSimulazione = False
            m_mododutching = mododutching
            BtnInfo.Visible = mododutching

            ' True when getRisBTEvento returns a result for this event's id. It gates the two
            ' results menu items further down.
            m_RisultatiEventoDisponibili = getRisBTEvento(btmkt.btMarketcatalogue.[event].id) IsNot Nothing
            m_btmkt = btmkt
            ' Adds five sort options. When the sport id is "7", two more are added. The first
            ' option is then selected.
            With cmbOrdinaGrid
                .Items.Add(My.Resources.RisorseBT.Posizione_Betfair)
                .Items.Add(My.Resources.RisorseBT.Ultima_Quota_Scambiata)
                .Items.Add(My.Resources.RisorseBT.Volume_selezione)
                .Items.Add(My.Resources.RisorseBT.Opzioni_Colori_MiglioreQuotaLB)
                .Items.Add(My.Resources.RisorseBT.Opzioni_Colori_MiglioreQuotaLP)
                If btmkt.idSport = "7" Then
                    .Items.Add(My.Resources.RisorseBT.Saddle_Cloth_Number)
                    .Items.Add(My.Resources.RisorseBT.Stall_Number)
                End If
                .SelectedIndex = 0
            End With

            Me.lblNomeEvento.Image = getImageBySportId(btmkt.idSport)

            ' The extra persistence option is offered only for a BSP market whose book is not yet
            ' reconciled.
            If m_btmkt.btMarketcatalogue.description.bspMarket And Not m_btmkt.btMarketbook.bspReconciled Then
                'se il mercato incalcolo è BSP aggiungo il mercato on close
                cmbPersistenza.Items.Add(My.Resources.RisorseBT.MARKET_ON_CLOSE)
            End If
            ' Both odds up-downs are refilled according to whether the market's RigaLadderMax
            ' equals 349.
            fillUPDownQuote(DUP_Quota, m_btmkt.RigaLadderMax = 349)
            fillUPDownQuote(UDQuota1, m_btmkt.RigaLadderMax = 349)
            ' The runner count from the catalogue sets the array sizes and the loop range in
            ' ResetDataGridView.
            Me.m_numerorunners = m_btmkt.btMarketcatalogue.runners.Count
            Me.lblNomeEvento.Text = m_btmkt.getTitoloMercato(False)
            Me.GBDutching.Visible = mododutching
            ' The multiple-bet group box takes the dutching box's bounds, so the two swap in place
            ' and exactly one is visible.
            With Me.GBScommMultipla
                .Visible = Not mododutching
                .Top = Me.GBDutching.Top
                .Left = Me.GBDutching.Left
                .Height = Me.GBDutching.Height
                .Width = Me.GBDutching.Width
            End With

            If m_mododutching Then
                Me.Text = "Dutching"
                ' The lblmeno label is shown only when the lay option is checked.
                lblmeno.Visible = rbBanca.Checked
            Else
                Me.Text = My.Resources.RisorseBT.Scommessa_Multipla
                ' In multiple-bet mode, the stake up-down starts from the main form's stake text.
                Me.UDStake3.Value = ValoreDecDaTXT(frmMain.TSPUNTAText.Text)
            End If

            ' Both results menu items share the same condition: event results must be available
            ' and the market type must be listed in mercati_ris_impossibili.
            RisultatiPossibiliToolStripMenuItem.Enabled = (m_RisultatiEventoDisponibili And mercati_ris_impossibili.Contains(m_btmkt.btMarketcatalogue.description.marketType))
            RisultatiImpossibiliToolStripMenuItem.Enabled = (m_RisultatiEventoDisponibili And mercati_ris_impossibili.Contains(m_btmkt.btMarketcatalogue.description.marketType))
            ' This call is placed after m_btmkt, m_numerorunners and m_mododutching are set,
            ' because ResetDataGridView reads all three.
            ResetDataGridView()
            Me.chkCancellaSc.Checked = BTOptions.CashOut.Cancella_Sc_Cash_Out

            ' The help namespace is chosen by mode first, then by MODOXTRADER, then by exchange
            ' jurisdiction. A jurisdiction other than IT, ES or COM leaves it unchanged.
            If mododutching Then
                If MODOXTRADER Then
                    HelpProvider1.HelpNamespace = AESD("TyLmpMVOd/HhYasYdYoxvG==YY82e896Czuc4lpB/8HR0fYvl7VRgFG0aat/RLXgelaP6nEtEMx9w2oh6Qo6g5r+l6ZySmQYGHIn/NYZjXMpklAkKfhbctFDJe3jwEkKIO+JRNKIR7/7MMPizTmbEsVP3PXz2g3rkb8U/dQ3ICYfnR==", API_KEY)
                Else
                    If ExchangeJurisdiction = "IT" Then
                        HelpProvider1.HelpNamespace = AESD("3EHQfcxx0aJl0uwfolEitB==5HF1kAPjJRLSEG8lXjJ94hA7PnYc1EQrRvzaypWfAWH2f9L0PnTLGZzJktpwUsLQP3Yijsa0TuWe2BRGNRAvZgim/MwNMTP5rFz2iqpyg9KZI15Qo8tR800bO923pVxs/alM9oVJkGkACEKIA2LQpM==", API_KEY)
                    ElseIf ExchangeJurisdiction = "ES" Then
                        HelpProvider1.HelpNamespace = AESD("4OtXqLOg9mhfAZlkSNlhmA==CEjQfPB5OFuQxi7zBL2UKWK++4dlDMbVYcFxRL0RhejFY5/WSdbEF75PZUNEgyw+aAieOLpB+3cRB6TU+ALgAHlyBPmspwUer4yfhJHrP16KzgRQmdG81svONeua0NBq8PXvtcb3my5xBSUw47oaCX==", API_KEY)
                    ElseIf ExchangeJurisdiction = "COM" Then
                        HelpProvider1.HelpNamespace = AESD("zjzaJlADU2J18t5NZv7nCl==/5ST3bucPV+VDyRcODkl65btICrDYEvu1uDQjFH1fDOq+wT/kVwl7AdNm6/Mlb880ycy+BhfgmBMIvhCXarCQFxfRte2B0ah8aGpfEpCqGwZCYhdl3yukMoq9He/vLFCbqsnN7xwyY7JDueRApfKIR==", API_KEY)
                    End If
                End If
            Else
                If MODOXTRADER Then
                    HelpProvider1.HelpNamespace = AESD("mRhwo05J2X0ru+gxEw12+K==+K2eWaZEhNFCfOIfZQLmSsnpD5sbpL2Dbjpiq1reS3q6lh1BaHiZQHgB10j/K03780guINEkvgrX/zkteaJuelF2t/R8mxtuRd3lhvxzuZOt6LZOCrpEbBE+ihv4dSUBolFaUiTbDwXRUIxJkOP/jhNiQslJg90EAc4vpXps3pz=", API_KEY)
                Else
                    If ExchangeJurisdiction = "IT" Then
                        HelpProvider1.HelpNamespace = AESD("CwHCvZ5v9j4EBfNNvWLn/e==cbmki/sZ6UsEYqVSdKq1hilzTKBr5DTl/knjfcHgWx0IyoGgtuOVOqA6z/94ORckdiQv7vp0zuy/2811Yvtn3As+9oCfcKF7kzVEyZKQ35ZNJ4fTW618cXbEQWwrdzeawOxQesgXpoKOWSjCVIS8Qk==", API_KEY)
                    ElseIf ExchangeJurisdiction = "ES" Then
                        HelpProvider1.HelpNamespace = AESD("IIX6+p0/XAKXVEmeVUbfyw==MXC+QQxXoTFrVPpTwncyYaMqElE1GHTmGA4/9hRF13uvRdmlFqHSZfcerJ3vV/0RVFOyf1I/zgn4F4s/GhMQlctgjKthxXZnhRy2MVEBHj5UGBE5aACI6LfgUe6QV+Kvwt2uIyZ/tXgYVXOcZFbIg/c536BcAdFLSOP0znNor7U=", API_KEY)
                    ElseIf ExchangeJurisdiction = "COM" Then
                        HelpProvider1.HelpNamespace = AESD("yJAOK1UB6WbDejBP4hhLaB==hVts+SArI6vtXHhDpZKmK+kNg++iXKDfDeWVwQt9xFyzvxEjpBVZ9INsqfWkttnArQqzqjlMYpjg1OhKeQxA0NsvLjF2uZ+tl4OIPNWHJRQaAWGdLhkQ90NTh2ayMiTsoZWu9oRMoaJ/yFt2UI8nnIFidoCuUqMUQGgysqN6107=", API_KEY)
                    End If
                End If
            End If
            Me.fasecaricamento = False
        Catch ex As Exception
            ' On failure the exception is logged, and the loading flag is still cleared so the
            ' form does not remain in loading state.
            log(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Me.fasecaricamento = False
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the bound market. It rows only active runners, records the
    ''' runner-to-row mapping, then applies results, read-only rules, the table refresh and the
    ''' market status in that order.
    ''' </summary>
    Private Sub ResetDataGridView()
        Try
            ' The selection header starts at "0 / n", where n is the market book's count of active
            ' runners.
            DataGridView1.Columns.Item(1).HeaderText = My.Resources.RisorseBT.Selezione & " [ 0 / " & Me.m_btmkt.btMarketbook.numberOfActiveRunners.ToString & " ]"
            ' ReDim sets the upper bound to m_numerorunners, so each array has one slot per runner
            ' plus an unused slot 0, because runners are addressed from 1. For example, 5 runners
            ' give indexes 0..5.
            ReDim RigaGridDiRunner_BTR(Me.m_numerorunners)
            ReDim RunnerIsActive_BTR(Me.m_numerorunners)
            ReDim RisultatiImpossibili(Me.m_numerorunners)
            ReDim selezionedaprocessare_BTR(Me.m_numerorunners)

            Me.DataGridView1.Rows.Clear()
            DataGridView1.DefaultCellStyle.ForeColor = Color.Black
            ' The counter starts at -1, so the first added row is recorded as 0, matching the
            ' DataGridView row index.
            Dim contquanterighe As Integer = -1

            For i As Integer = 1 To m_numerorunners
                ' Only runners whose market-book status is ACTIVE get a row. Other runners keep
                ' the default RunnerIsActive_BTR and RigaGridDiRunner_BTR values.
                If Me.m_btmkt.btMarketbook.runners.Item(m_btmkt.BTRunner(i).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                    Dim IDrunnerMarketcat As Integer = Me.m_btmkt.BTRunner(i).idB0SuMarketCat + 1
                    Dim IDrunnerMarketbook As Integer = Me.m_btmkt.BTRunner(i).idB0SuMarketBook + 1

                    RunnerIsActive_BTR(i) = True
                    contquanterighe += 1

                    ' Nine values fill columns 0–8: the include flag (False), the shortened name,
                    ' live back and lay odds "0", the live type matching CmbTipoQuotaLive, offset
                    ' "0", empty bet odds, the stake, and empty fill. The stake is empty in
                    ' dutching mode; otherwise it is the main form's stake formatted to two
                    ' decimals.
                    DataGridView1.Rows.Add(False, AccorciaNomeRunner(Me.m_btmkt.BTRunner(i).selectionNameWH), "0", "0", Col04_CB_TIPO.Items(CmbTipoQuotaLive.SelectedIndex), "0", "", IIf(m_mododutching, "", ValoreDecDaTXT(frmMain.TSPUNTAText.Text).ToString("#0.00", BTNUMBERFORMAT)), "")
                    ' The new row's Tag stores the runner index i, and its type cell's Tag starts
                    ' at 0.
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Tag = i
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Tag = 0
                    RigaGridDiRunner_BTR(i) = contquanterighe

                End If
            Next

            ' Impossible-results processing runs only when that option is enabled.
            If BTOptions.Risultati.RisultatiImpossibili Then
                VariazioneRisFrmDUTCHING()

            End If
            ' Closed or suspended state is applied after the refresh, so it is the last change
            ' made to the rebuilt grid.
            ValutaSelDaProcessEReadOnlyColumns()
            AggiornaTabella(False, False)
            If m_btmkt.btMarketbook.status = MarketStatus.CLOSED Then
                SetChiuso()
            ElseIf m_btmkt.btMarketbook.status = MarketStatus.SUSPENDED Then
                SetSospeso()
            End If

        Catch ex As Exception
            log(ex, System.Reflection.MethodBase.GetCurrentMethod)


        End Try
    End Sub

End Class
