''' <summary>
''' Shows the markets flagged as both monitored and in the watch list as a board of per-market
''' controls in TableLayoutPanel1, in one of three modes picked from TSCB_Tipo: trading grid (0),
''' traderscopio (1) or ladder (2). RicreaMercatiWL is the central rebuild: it empties the table,
''' walks BTListaMercati, creates one control per market, sizes rows and columns and records the
''' shown ids in listaIDLadderTabellone. Most toolbar actions change the wl flags or a display
''' option and then call it again. The move and Remove methods swap or delete a single control in
''' place, without a rebuild. Closing hides the form instead of closing it, and the column count and
''' topmost state go to INI keys that Load reads back. m_caricata keeps the type combo from
''' rebuilding while the constructor is still setting things up.
''' </summary>
Public Class frmWatchList
    ' indica che la form è stata caricata (dopo il caricamento viene creata la tabella e caricati i mercati)
    Dim m_caricata As Boolean
    Public eratopmost As Boolean    ' serve a stabilire se la form era in primo piano al momento della chiusura dell'invio ordini

    ''' <summary>
    ''' Kept so that each bookladder built in ladder mode can be given the same receiver in
    ''' RicreaMercatiWL.
    ''' </summary>
    Private WithEvents m_RicevitoreRis As cl_ricevitoreRIS

    Public Sub New(ByRef ricevitoreris As cl_ricevitoreRIS)
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Must be stored before anything can trigger a rebuild, because ladder controls are built
        ' with this receiver.
        m_RicevitoreRis = ricevitoreris
        Me.Icon = IconaDaImmagine(My.Resources.RisorseBT._16_tabellone_mercati)


        ' The order of these three items defines the SelectedIndex values 0 = grid, 1 =
        ' traderscopio, 2 = ladder. RicreaMercatiWL, TSCB_Tipo_SelectedIndexChanged and
        ' verificaPresenzaSegnali all test these values.
        TSCB_Tipo.Items.Add(My.Resources.RisorseBT.Pagina_griglia)
        TSCB_Tipo.Items.Add(My.Resources.RisorseBT.Pagina_traderscopio)
        TSCB_Tipo.Items.Add("Ladder")

        ' m_caricata is still False at this point, so if this raises SelectedIndexChanged the
        ' handler does nothing.
        TSCB_Tipo.SelectedIndex = 0

        ' TSC_Colonne_SelectedIndexChanged is not guarded by m_caricata. If this changes the
        ' index, the column count becomes 1 + 2 = 3 (two market columns plus the filler) and a
        ' rebuild runs at once, before the rest of the constructor.
        TSC_Colonne.SelectedIndex = 1

        TSB_RemoveAll.Image = My.Resources.RisorseBT._16_closeall
        BtnHideLosers.Image = My.Resources.RisorseBT._10_hide
        TSDD_Add.Image = My.Resources.RisorseBT._16_add
        TSB_Ordini.Text = My.Resources.RisorseBT.Scommesse
        TSB_Ordini.ToolTipText = My.Resources.RisorseBT.Scommesse

        TSB_CancellaTutte.Image = My.Resources.RisorseBT._16_deleteall

        ' imposta l'url per aprire la guida online
        If MODOXTRADER Then
            ' The help address depends first on MODOXTRADER and then on the exchange jurisdiction.
            HelpProvider1.HelpNamespace = AESD("+E7IQKAwTZ2Auu+NTU5hzG==rppBJNo3iDSpUAOiMFBvoNy4n+JKUB9gH3ToS3evNnydBM8+GAh1ghgctY7nGFenSrYWhpNeACQn5auFC2f6eEaWNKF478m0IOW9aMmov0kPzcKWAp79MjWWU4gqfuPHLtssDrn4HJ9Shlb7P9nTRL==", API_KEY)

        Else
            ' A jurisdiction other than IT, COM or ES leaves HelpNamespace as the designer set it.
            If ExchangeJurisdiction = "IT" Then
                HelpProvider1.HelpNamespace = AESD("", API_KEY)
            ElseIf ExchangeJurisdiction = "COM" Then
                HelpProvider1.HelpNamespace = AESD("0uyh6MzzUWzO1/CGIZR1My==1x+Sga3YeLBzynA5yz5ZfzYPyaxVzXETh/siDkCh2ML/KkeZsSgOW80HXhPlEQxa0eZAi6MFiDTOjfUI3hsZl7zSWsgItI0T/6dRoiyU8NAfopGTt7a29ZsSMe+zM71ESNuiqAwa5XNUFPmHZXnTxf==", API_KEY)

            ElseIf ExchangeJurisdiction = "ES" Then
                HelpProvider1.HelpNamespace = AESD("GLNi7fyoVCe2hBT8VXxV4C==P4AZ2xGa3dVlw6VUf3nWtTLfzPI5nP8BAX5IABEwUveRNTUUicgicbJGV+M874GMHgyQdOIG68eXyFChUSlfiXQgyuY8eVzsZ3oGR7psGuag9h9UPjC2w3lyftCXrlM6QCzdEmO5GWuyxEcM/tbYv4DRQGhwfMc4pDyQf+j6OD3=", API_KEY)
            End If

        End If

        ' With the dark theme, the window frame and control colours are switched first, and an
        ' inverted copy of the topmost icon is used. In the light theme the icon is used as is.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            TSB_OnTop.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
        Else
            TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost
        End If

        ' These colours are set after ApplicaSchemaColori, so they override whatever the colour
        ' scheme gave the label.
        lblSimulazione.BackColor = Color.DarkOrange
        lblSimulazione.ForeColor = Color.Black
        lblSimulazione.Tag = "simul"
        ' Shows or hides the simulation label according to the current ModoSIMULAZIONE.
        ResetSimulazione()

        ' Abbina and Proponi are kept mutually exclusive. Both start from the same option, one
        ' checked and the other its opposite.
        TSB_Abbina.Checked = BTOptions.TradingGrid.AbbinaInApertura
        TSB_Proponi.Checked = Not BTOptions.TradingGrid.AbbinaInApertura
        ' From here on, changes to the display type rebuild the board.
        m_caricata = True
    End Sub

    ''' <summary>
    ''' Public so it can be called again whenever the simulation mode changes. Any exception is
    ''' swallowed, so a failure only leaves the label as it was.
    ''' </summary>
    Public Sub ResetSimulazione()
        Try
            ' Repaints the toolstrip so the label's new visibility and text show up.
            ToolStrip1.Invalidate() 'Refresh

            If ModoSIMULAZIONE Then
                lblSimulazione.Text = My.Resources.RisorseBT.Simul_Attivata
                lblSimulazione.Visible = True
                TS_Sep_Simul.Visible = True
            Else
                ' nascondi la scritta attivita senza soldi vera
                lblSimulazione.Visible = False
                TS_Sep_Simul.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the display options first and then hides the form. Cancelling keeps the instance and
    ''' all its market controls alive, so the form can be shown again without a rebuild.
    ''' </summary>
    Private Sub frmWatchList_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' salva le opzioni di visualizzazione
            scriviChiaveINI("MarketsBoard", "BoardColumns", TSC_Colonne.SelectedIndex.ToString)
            ' Stored as "1" or "0" so that CBool in frmWatchList_Load can read it back.
            scriviChiaveINI("TopMostForms", "WatchList", CStr(IIf(TSB_OnTop.Checked, "1", "0")))
            Me.Hide()
            ' Because the close is cancelled here, frmWatchList_Closed only runs for a close that
            ' this handler did not cancel.
            e.Cancel = True
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the button's checked state by hand and mirrors it into TopMost. The state is
    ''' persisted on Closing and Closed.
    ''' </summary>
    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        ' imposta la form a primo piano rispetto alle altre
        TSB_OnTop.Checked = Not TSB_OnTop.Checked
        Me.TopMost = TSB_OnTop.Checked
    End Sub


    ''' <summary>
    ''' Setting TSC_Colonne.SelectedIndex raises its SelectedIndexChanged handler. That sets the
    ''' column count to the stored index + 2 and rebuilds the board, so loading the form already
    ''' fills the table. The default index 1 gives two market columns.
    ''' </summary>
    Private Sub frmWatchList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' impostazioni visualizzazione
        TSC_Colonne.SelectedIndex = BTCint(leggiChiaveINI("MarketsBoard", "BoardColumns", 1))


        ' A missing key reads as "0", so the form is not topmost by default. The value is written
        ' back in frmWatchList_Closing.
        TSB_OnTop.Checked = CBool(leggiChiaveINI("TopMostForms", "WatchList", "0"))
        ' Applied straight away so the loaded state matches the button.
        Me.TopMost = TSB_OnTop.Checked

    End Sub


    ''' <summary>
    ''' Rewrites only the topmost key, for closes that Closing did not cancel.
    ''' </summary>
    Private Sub frmWatchList_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' salva le impostazioni
        scriviChiaveINI("TopMostForms", "WatchList", CStr(IIf(TSB_OnTop.Checked, "1", "0")))
    End Sub

    ''' <summary>
    ''' MyBase.OnLoad raises the Load event, so the custom renderer is assigned after
    ''' frmWatchList_Load has run.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        Me.ToolStrip1.Renderer = New clBTRender()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole board from the wl flags in BTListaMercati. Every add, remove-all,
    ''' remove-closed, type change, column change or orders toggle goes through here. Each market
    ''' gets a fresh control of the type selected in TSCB_Tipo, placed left to right and top to
    ''' bottom. The last column of the table is always left empty.
    ''' </summary>
    Sub RicreaMercatiWL()
        ' crea un tabellone di mercati
        Try
            ' A new list in the same order as the cells. It is the list that TSB_CancellaTutte
            ' walks, and the Remove methods take ids out of it one by one.
            listaIDLadderTabellone = New List(Of String)
            With TableLayoutPanel1
                ' The table stays hidden while controls are added and styles grow. It is made
                ' visible again after sizing is done.
                .Visible = False
                .Controls.Clear()
                ' cancella tutti gli stili di colonna e riga
                .ColumnStyles.Clear()
                .RowStyles.Clear()
                .Dock = DockStyle.Fill
                ' cancella il numero di righe
                .RowCount = 0
                ' inizializza la larghezza delle colonne
                For i = 1 To .ColumnCount - 1
                    .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 20.0!))
                Next
                ' aggiungi l'ultima colonna vuota
                .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 0.0!))
                .CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            End With

            ' Counts the markets placed. It feeds the window title and enables the two remove
            ' buttons.
            Dim index As Integer = 0 ' indice totale dei mercati
            ' x and y start at 0 and are the column and row for the next control.
            Dim x As Integer     ' indici temporanei
            Dim y As Integer
            ' Only markets that are both monitored and in the watch list are shown, in the order
            ' they appear in BTListaMercati.
            For Each mkt As clsBTMercato In BTListaMercati.FindAll(Function(m) m.monitor And m.wl)
                ' A new row style is added only for the first control of each row. It starts at 20
                ' px and is then grown by the controls placed in that row.
                If x = 0 Then    ' aggiunge una riga per il primo mercato di una riga
                    TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Absolute, 20.0!))
                End If
                listaIDLadderTabellone.Add(mkt.idMercato)

                ' modalita griglia
                If TSCB_Tipo.SelectedIndex = 0 Then

                    Dim gr As New ctlMarketGrid
                    gr.setMarket(mkt)
                    gr.TSL_Abbina.Checked = TSB_Abbina.Checked
                    gr.TSL_Proponi.Checked = TSB_Proponi.Checked
                    gr.modoTabellone = True
                    gr.MostraOrdini = TSB_Ordini.Checked
                    TableLayoutPanel1.Controls.Add(gr, x, y)
                    gr.Dock = DockStyle.Fill
                    gr.Padding = New Padding(5, 5, 5, 5)
                    ' aumenta l'altezza del controllo se necessario
                    If TableLayoutPanel1.RowStyles(TableLayoutPanel1.RowStyles.Count - 1).Height < (gr.altezzaControllo + 20) Then
                        TableLayoutPanel1.RowStyles(TableLayoutPanel1.RowStyles.Count - 1).Height = gr.altezzaControllo + 20
                    End If
                    ' Column widths only grow, so each market column ends up as wide as its widest
                    ' grid + 20 across all rows.
                    TableLayoutPanel1.ColumnStyles(x).SizeType = SizeType.Absolute
                    ' aumenta la larghezza della colonna
                    If TableLayoutPanel1.ColumnStyles(x).Width < gr.larghezza + 20 Then
                        TableLayoutPanel1.ColumnStyles(x).Width = gr.larghezza + 20
                    End If

                ElseIf TSCB_Tipo.SelectedIndex = 1 Then
                    ' Traderscopio mode: only the row height is tracked here. Column widths are
                    ' replaced by percentages after the loop.
                    Dim ts As New ctlTraderscopio
                    ts.SetMarketItem(mkt, True)
                    TableLayoutPanel1.Controls.Add(ts, x, y)
                    ts.Width = 1300
                    ts.Dock = DockStyle.Fill
                    ts.Padding = New Padding(5, 5, 5, 5)
                    ' aumenta l'altezza del controllo se necessario
                    If TableLayoutPanel1.RowStyles(TableLayoutPanel1.RowStyles.Count - 1).Height < (ts.altezzacontrollo + 20) Then
                        TableLayoutPanel1.RowStyles(TableLayoutPanel1.RowStyles.Count - 1).Height = ts.altezzacontrollo + 20
                    End If


                ElseIf TSCB_Tipo.SelectedIndex = 2 Then
                    ' modalita LADDER
                    Dim l As bookladder
                    ' Ladder mode: each ladder gets the shared receiver and its market's event id.
                    l = New bookladder(m_RicevitoreRis)
                    l.SetMercato(mkt, Nothing, 1, True, mkt.idEvento)
                    TableLayoutPanel1.Controls.Add(l, x, y)
                    ' aumenta la dimensione della cella rispetto alla larghezza
                    l.Padding = New Padding(0, 0, 0, 0)
                    With TableLayoutPanel1
                        ' Ladder rows have a fixed 640 px height. The column width is assigned,
                        ' not maximised, so the last ladder placed in a column decides its width.
                        .RowStyles(.RowStyles.Count - 1).Height = 640.0
                        .ColumnStyles(x).Width = l.getLarghezzaTot() + 5
                    End With
                    l.Dock = DockStyle.Fill
                    ' Called after docking, so the ladder can lay itself out for the cell it now
                    ' fills.
                    l.ForzaResize()
                End If

                ' incrementa gli indici cella
                x += 1
                If x = TableLayoutPanel1.ColumnCount - 1 Then
                    x = 0
                    y += 1
                End If
                index += 1
            Next

            ' imposta l'ultima colonna in modo da riempire il rimanente spazio
            If TSCB_Tipo.SelectedIndex = 1 Then
                ' ColumnCount 2 means a single market column, which gets 100%.
                If TableLayoutPanel1.ColumnCount = 2 Then
                    ' se c'è una sola colonna assegnagli il 100%
                    TableLayoutPanel1.ColumnStyles.Clear()
                    TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
                    TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 0))
                Else
                    ' se ci sono più colonne assegna la divisione uniforme degli spazi
                    TableLayoutPanel1.ColumnStyles.Clear()
                    ' Each of the ColumnCount - 1 market columns gets 100 / ColumnCount percent.
                    ' Example: ColumnCount 4 gives three columns of 25% each.
                    For i = 1 To TableLayoutPanel1.ColumnCount - 1
                        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100 / TableLayoutPanel1.ColumnCount))
                    Next
                    TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 0))
                End If
            End If

            ' The table sizes itself to its content and is no longer docked. Panel1 holds it and
            ' provides the scrollbars when the board is larger than the window.
            TableLayoutPanel1.Dock = DockStyle.None
            TableLayoutPanel1.AutoScroll = False
            TableLayoutPanel1.AutoSize = True
            TableLayoutPanel1.AutoSizeMode = AutoSizeMode.GrowAndShrink

            Panel1.AutoScroll = True
            Panel1.AutoSize = False
            Panel1.Dock = DockStyle.Fill

            TableLayoutPanel1.Visible = True

            ' The title shows how many markets were placed. With none, both remove buttons are
            ' disabled.
            Me.Text = String.Format(My.Resources.RisorseBT.Tabellone_Mercati_Titolo, index.ToString)
            TSB_RemoveAll.Enabled = index > 0
            TSB_RemoveClosed.Enabled = index > 0

            ' Ladders are centred only after the table is visible again and laid out.
            If TSCB_Tipo.SelectedIndex = 2 Then
                For Each lbr As bookladder In TableLayoutPanel1.Controls.OfType(Of bookladder)
                    ' scroll  ladder
                    lbr.CentraLadder()
                Next
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The combo index maps to market columns as index + 1, plus the filler column. Example: index
    ''' 2 gives ColumnCount 4, so three markets per row. This is not guarded by m_caricata, so it
    ''' always rebuilds.
    ''' </summary>
    Private Sub TSC_Colonne_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSC_Colonne.SelectedIndexChanged
        ' cambia il numero di colonne
        TableLayoutPanel1.ColumnCount = TSC_Colonne.SelectedIndex + 2
        RicreaMercatiWL()
    End Sub

    ''' <summary>
    ''' Shared by both buttons. Both are unchecked and then the clicked one (sender) is checked, so
    ''' exactly one stays on. The choice is pushed to the grids already in the table; grids created
    ''' later get it in RicreaMercatiWL.
    ''' </summary>
    Private Sub TSB_Proponi_Click(sender As Object, e As EventArgs) Handles TSB_Abbina.Click, TSB_Proponi.Click
        ' imposta la visualizzazione rispetto alle quote
        Try
            TSB_Proponi.Checked = False
            TSB_Abbina.Checked = False
            sender.checked = True
            For Each child As ctlMarketGrid In TableLayoutPanel1.Controls
                child.TSL_Abbina.Checked = TSB_Abbina.Checked
                child.TSL_Proponi.Checked = TSB_Proponi.Checked
            Next
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The menu is rebuilt each time it opens, so it always lists the current candidates.
    ''' </summary>
    Private Sub TSDD_Add_DropDownOpening(sender As Object, e As EventArgs) Handles TSDD_Add.DropDownOpening
        ' aggiunge al menu idei mercati da aggiungere
        Try
            ' With no monitored markets at all, a warning is shown and the menu is not rebuilt.
            If BTMercatiMonitorConta() = 0 Then
                Call ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Monitor_Nessun_Mercato, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 300, 200, True, "")
                Exit Sub
            End If

            TSDD_Add.DropDownItems.Clear()
            ' aggiunge il comando per aggiungere tutti
            Dim tsm As New ToolStripMenuItem
            tsm.Text = My.Resources.RisorseBT.Tutti_I_Mercati_Monitorati
            ' The "All" tag is what TSM_Add_Click checks to add every candidate at once.
            tsm.Tag = "All"
            AddHandler tsm.Click, AddressOf TSM_Add_Click
            TSDD_Add.DropDownItems.Add(tsm)

            ' aggiunge un separatore
            Dim sp As New ToolStripSeparator
            ApplicaSchemaColoriAControllo(sp)
            TSDD_Add.DropDownItems.Add(sp)
            ' aggiunge i mercati
            Dim c As Integer = 0  ' conta il numero di mercati
            ' Candidates are markets that are monitored but not yet in the watch list. Each item's
            ' Tag carries the market id for TSM_Add_Click.
            For Each m As clsBTMercato In BTListaMercati.FindAll(Function(f) f.monitor And Not f.wl)
                tsm = New ToolStripMenuItem
                tsm.Text = m.getTitoloMercato(False)
                tsm.Tag = m.idMercato
                AddHandler tsm.Click, AddressOf TSM_Add_Click
                TSDD_Add.DropDownItems.Add(tsm)
                c += 1
            Next
            ' A count of 2 means only the "All" item and the separator were added, so there is
            ' nothing left to add. The menu is emptied and the user is told.
            If TSDD_Add.DropDownItems.Count = 2 Then
                TSDD_Add.DropDownItems.Clear()
                Call ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Tutti_Mercati_Gia_Tabellone, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 300, 200, True, "")
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Handler for every item built in TSDD_Add_DropDownOpening. It only sets wl flags, and
    ''' RicreaMercatiWL does the actual placing.
    ''' </summary>
    Private Sub TSM_Add_Click(sender As Object, e As EventArgs)
        ' aggiunge un mercato al tabellone
        Try
            ' Tag is read late-bound from sender. "All" is the fixed tag; any other value is a
            ' market id.
            If sender.tag = "All" Then
                ' aggiunge tutti i mercati monitorati
                Dim conta As Integer = 0
                For Each m As clsBTMercato In BTListaMercati.FindAll(Function(f) f.monitor And Not f.wl)
                    conta += 1
                    m.wl = True
                Next
                ' Rebuilds only if at least one market was newly flagged.
                If conta > 0 Then
                    RicreaMercatiWL()
                End If
            Else
                ' aggiunge un solo mercato
                Dim idm As String = CType(sender, ToolStripMenuItem).Tag
                ' The id comes from the item's Tag. If no market with that id is found any more,
                ' nothing changes.
                Dim m1 As clsBTMercato = BTListaMercati.Find(Function(m) m.idMercato = idm)
                If m1 IsNot Nothing Then
                    m1.wl = True
                    RicreaMercatiWL()
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Moves focus to the table whenever it is scrolled.
    ''' </summary>
    Private Sub TableLayoutPanel1_Scroll(sender As Object, e As ScrollEventArgs) Handles TableLayoutPanel1.Scroll
        TableLayoutPanel1.Focus()
    End Sub

    ''' <summary>
    ''' Swaps one traderscopio with its neighbour in reading order, earlier if up is True and later
    ''' otherwise. It works with market columns 0 to ColumnCount - 2, skipping the filler.
    ''' </summary>
    Sub moveTS(idMercato As String, up As Boolean)
        ' questa sub gestisce lo spostamento di un elemento nella tabella
        Try
            For Each ts As ctlTraderscopio In TableLayoutPanel1.Controls.OfType(Of ctlTraderscopio)
                If ts.idMercato = idMercato Then
                    ' individua la posizione iniziale del controllo
                    Dim p As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(ts)
                    ' The first cell cannot move up, so it returns.
                    If p.Row = 0 And p.Column = 0 And up Then Exit Sub
                    Dim ts1 As ctlTraderscopio
                    ' individua il controllo da scambiare
                    If up Then
                        ' Moving up from column 0 wraps to the last market column of the previous
                        ' row. Example with ColumnCount 3: up from (0,2) swaps with (1,1).
                        If p.Column > 0 Then
                            ts1 = TableLayoutPanel1.GetControlFromPosition(p.Column - 1, p.Row)
                        Else
                            ts1 = TableLayoutPanel1.GetControlFromPosition(TableLayoutPanel1.ColumnCount - 2, p.Row - 1)
                        End If
                    Else
                        ' Moving down from the last market column wraps to column 0 of the next
                        ' row. Example with ColumnCount 3: down from (1,1) swaps with (0,2).
                        If p.Column < TableLayoutPanel1.ColumnCount - 2 Then
                            ts1 = TableLayoutPanel1.GetControlFromPosition(p.Column + 1, p.Row)
                        Else
                            ts1 = TableLayoutPanel1.GetControlFromPosition(0, p.Row + 1)
                        End If
                    End If
                    ' se il traderscopio è vuoto esci
                    If ts1 Is Nothing Then Exit Sub
                    ' scambia gli elementi di posizione nella tabella
                    Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(ts1)
                    ' Both controls are moved to each other's cells. Nothing else in the table
                    ' changes and no rebuild runs.
                    TableLayoutPanel1.SetCellPosition(ts1, p)
                    TableLayoutPanel1.SetCellPosition(ts, p1)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Same reading-order swap as moveTS, for ladder controls: up from column 0 wraps to column
    ''' ColumnCount - 2 of the previous row, and down from that column wraps to column 0 of the next
    ''' row.
    ''' </summary>
    Sub moveLadder(idMercato As String, up As Boolean)
        ' questa sub gestisce lo spostamento di un elemento nella tabella
        Try
            For Each lbr As bookladder In TableLayoutPanel1.Controls.OfType(Of bookladder)
                If lbr.idMercato = idMercato Then
                    ' individua la posizione iniziale del controllo
                    Dim p As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(lbr)
                    If p.Row = 0 And p.Column = 0 And up Then Exit Sub
                    Dim l1 As bookladder
                    ' individua il controllo da scambiare
                    If up Then
                        If p.Column > 0 Then
                            l1 = TableLayoutPanel1.GetControlFromPosition(p.Column - 1, p.Row)
                        Else
                            l1 = TableLayoutPanel1.GetControlFromPosition(TableLayoutPanel1.ColumnCount - 2, p.Row - 1)
                        End If
                    Else
                        If p.Column < TableLayoutPanel1.ColumnCount - 2 Then
                            l1 = TableLayoutPanel1.GetControlFromPosition(p.Column + 1, p.Row)
                        Else
                            l1 = TableLayoutPanel1.GetControlFromPosition(0, p.Row + 1)
                        End If
                    End If
                    ' se il ladder è vuoto esci
                    If l1 Is Nothing Then Exit Sub
                    ' scambia gli elementi di posizione nella tabella
                    Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(l1)
                    TableLayoutPanel1.SetCellPosition(l1, p)
                    TableLayoutPanel1.SetCellPosition(lbr, p1)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Same reading-order swap as moveTS, for grid controls. The first cell cannot move up, and a
    ''' missing neighbour leaves the layout unchanged.
    ''' </summary>
    Sub moveGrid(idMercato As String, up As Boolean)
        ' questa sub gestisce lo spostamento di un elemento nella tabella
        Try
            For Each gr As ctlMarketGrid In TableLayoutPanel1.Controls.OfType(Of ctlMarketGrid)
                If gr.idMercato = idMercato Then
                    ' individua la posizione iniziale del controllo
                    Dim p As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(gr)
                    If p.Row = 0 And p.Column = 0 And up Then Exit Sub
                    Dim gr1 As ctlMarketGrid
                    ' individua il controllo da scambiare
                    If up Then
                        If p.Column > 0 Then
                            gr1 = TableLayoutPanel1.GetControlFromPosition(p.Column - 1, p.Row)
                        Else
                            gr1 = TableLayoutPanel1.GetControlFromPosition(TableLayoutPanel1.ColumnCount - 2, p.Row - 1)
                        End If
                    Else
                        If p.Column < TableLayoutPanel1.ColumnCount - 2 Then
                            gr1 = TableLayoutPanel1.GetControlFromPosition(p.Column + 1, p.Row)
                        Else
                            gr1 = TableLayoutPanel1.GetControlFromPosition(0, p.Row + 1)
                        End If
                    End If
                    ' se il griglia  è vuoto esci
                    If gr1 Is Nothing Then Exit Sub
                    ' scambia gli elementi di posizione nella tabella
                    Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(gr1)
                    TableLayoutPanel1.SetCellPosition(gr1, p)
                    TableLayoutPanel1.SetCellPosition(gr, p1)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when the confirmation dialog returns MsgBoxResult.Ok.
    ''' </summary>
    Private Sub TSB_RemoveAll_Click(sender As Object, e As EventArgs) Handles TSB_RemoveAll.Click
        ' rimuove tutti i mercati dalla tabella
        Try
            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Qst_Rimuovi_Tutti_Da_Tabellone, TSB_RemoveAll.ToolTipText, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 200, False, "") = MsgBoxResult.Ok Then
                ' Each typed list is copied with ToList before removing, because the loop changes
                ' TableLayoutPanel1.Controls. Traderscopio controls save their configuration
                ' before being disposed.
                For Each tskl As ctlTraderscopio In TableLayoutPanel1.Controls.OfType(Of ctlTraderscopio).ToList
                    TableLayoutPanel1.Controls.Remove(tskl)
                    tskl.SaveConfig()
                    tskl.Dispose()
                Next
                For Each ld As bookladder In TableLayoutPanel1.Controls.OfType(Of bookladder).ToList
                    TableLayoutPanel1.Controls.Remove(ld)
                    ld.Dispose()
                Next
                For Each gr As ctlMarketGrid In TableLayoutPanel1.Controls.OfType(Of ctlMarketGrid).ToList
                    TableLayoutPanel1.Controls.Remove(gr)
                    gr.Dispose()
                Next
                ' Clearing every wl flag makes the following rebuild produce an empty board. The
                ' title then shows 0, the remove buttons are disabled and listaIDLadderTabellone
                ' is empty. Markets stay monitored.
                For Each m As clsBTMercato In BTListaMercati.FindAll(Function(f) f.wl)
                    m.wl = False
                Next
                RicreaMercatiWL()
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub

    Private Sub BtnHideLosers_Click(sender As Object, e As EventArgs) Handles BtnHideLosers.Click
        ' imposta la visualizzazione, nascondi quote con prezzo inferiore e match inferiore alla somma del lato opposto
        Try
            ' Toggles the button and sets hideLosers on the grids currently in the table.
            BtnHideLosers.Checked = Not BtnHideLosers.Checked
            For Each gr As ctlMarketGrid In TableLayoutPanel1.Controls.OfType(Of ctlMarketGrid)
                gr.hideLosers = BtnHideLosers.Checked
            Next
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Takes markets out of the watch list only if their market book status is CLOSED, then
    ''' rebuilds. They stay monitored, so they appear again in the add menu.
    ''' </summary>
    Private Sub TSB_RemoveClosed_Click(sender As Object, e As EventArgs) Handles TSB_RemoveClosed.Click
        ' rimuove solo i mercati chiusi
        Try
            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.QST_Eliminare_Tutti_Chiusi, My.Resources.RisorseBT.QST_Elimina_Tutti_Chiusi_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 200, False, "") = MsgBoxResult.Ok Then
                For Each m As clsBTMercato In BTListaMercati.FindAll(Function(f) f.wl = True And f.btMarketbook.status = Betfair.ESASwagger.Enums.MarketStatus.CLOSED)
                    m.wl = False
                Next
                RicreaMercatiWL()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Removes one ladder and shifts every later ladder back by one cell in reading order, so the
    ''' board keeps no gap. It does this without a rebuild, and the market's wl flag is not changed
    ''' here.
    ''' </summary>
    Sub RemoveLadder(idmkt As String)
        ' rimuove un controllo di tipo bookladder dal tabellone
        Try
            Dim pos As TableLayoutPanelCellPosition
            For Each l As bookladder In TableLayoutPanel1.Controls.OfType(Of bookladder).ToList
                If l.idMercato = idmkt Then
                    ' salva la posizione
                    pos = TableLayoutPanel1.GetCellPosition(l)
                    TableLayoutPanel1.Controls.Remove(l)
                    l.Dispose()
                    Exit For
                End If
            Next

            ' aggiorna lo stack dei controlli
            Dim riga As Integer = 0
            ' riga becomes the number of rows that still hold a ladder, which limits the shifting
            ' loop.
            For Each l As bookladder In TableLayoutPanel1.Controls.OfType(Of bookladder).ToList
                Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(l)
                If p1.Row + 1 > riga Then riga = p1.Row + 1
            Next
            ' aggiorna la posizione degli elementi successivi

            For r = 0 To riga - 1
                If r >= pos.Row Then     ' se la riga è successiva a quella di inizio
                    For c = 0 To TableLayoutPanel1.ColumnCount - 1
                        ' Only cells after the removed one in reading order are shifted: later
                        ' columns of the same row, or any cell of later rows.
                        If c > pos.Column Or r > pos.Row Then  ' da correggere solo se la colonna è successiva

                            Dim l As bookladder = TableLayoutPanel1.GetControlFromPosition(c, r)
                            If l IsNot Nothing Then
                                Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(l)
                                ' A control in column 0 wraps back to the last market column
                                ' (ColumnCount - 2) of the previous row.
                                If p1.Column = 0 Then
                                    p1.Row -= 1
                                    p1.Column = TableLayoutPanel1.ColumnCount - 2
                                Else
                                    p1.Column -= 1
                                End If
                                TableLayoutPanel1.SetCellPosition(l, p1)
                            End If
                        End If
                    Next
                End If
            Next

            ' rimuove l'id dalla lista dei mercati presenti nel tabellone
            If listaIDLadderTabellone.Contains(idmkt) Then listaIDLadderTabellone.Remove(idmkt)

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Same removal and reading-order shift as RemoveLadder, for traderscopio controls. The removed
    ''' control saves its configuration before being disposed.
    ''' </summary>
    Sub RemoveTS(idmkt As String)
        ' rimuove un controllo di tipo ctlTraderscopio dal tabellone
        Try
            Dim pos As TableLayoutPanelCellPosition
            For Each ts As ctlTraderscopio In TableLayoutPanel1.Controls.OfType(Of ctlTraderscopio).ToList
                If ts.idMercato = idmkt Then
                    ' salva la posizione
                    pos = TableLayoutPanel1.GetCellPosition(ts)
                    TableLayoutPanel1.Controls.Remove(ts)
                    ts.SaveConfig()
                    ts.Dispose()
                    Exit For
                End If
            Next

            ' aggiorna lo stack dei controlli
            Dim riga As Integer = 0
            For Each ts As ctlTraderscopio In TableLayoutPanel1.Controls.OfType(Of ctlTraderscopio).ToList
                Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(ts)
                If p1.Row + 1 > riga Then riga = p1.Row + 1
            Next
            ' aggiorna la posizione degli elementi successivi

            For r = 0 To riga - 1
                If r >= pos.Row Then     ' se la riga è successiva a quella di inizio
                    For c = 0 To TableLayoutPanel1.ColumnCount - 1
                        If c > pos.Column Or r > pos.Row Then  ' da correggere solo se la colonna è successiva

                            Dim ts As ctlTraderscopio = TableLayoutPanel1.GetControlFromPosition(c, r)
                            If ts IsNot Nothing Then
                                Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(ts)
                                If p1.Column = 0 Then
                                    p1.Row -= 1
                                    p1.Column = TableLayoutPanel1.ColumnCount - 2
                                Else
                                    p1.Column -= 1
                                End If
                                TableLayoutPanel1.SetCellPosition(ts, p1)
                                ' ridimensiona se esco dalla cornice
                                If TableLayoutPanel1.RowStyles(p1.Row).Height < (ts.altezzacontrollo + 20) Then
                                    TableLayoutPanel1.RowStyles(p1.Row).Height = ts.altezzacontrollo + 20
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' rimuove l'id dalla lista dei mercati presenti nel tabellone
            If listaIDLadderTabellone.Contains(idmkt) Then listaIDLadderTabellone.Remove(idmkt)

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Same removal and reading-order shift as RemoveLadder, for grid controls. Row heights grow to
    ''' fit grids moved into them, as in RemoveTS.
    ''' </summary>
    Sub RemoveGrid(idmkt As String)
        ' rimuove un controllo di tipo ctlMarketGrid dal tabellone
        Try
            Dim pos As TableLayoutPanelCellPosition
            For Each gr As ctlMarketGrid In TableLayoutPanel1.Controls.OfType(Of ctlMarketGrid).ToList
                If gr.idMercato = idmkt Then
                    ' salva la posizione
                    pos = TableLayoutPanel1.GetCellPosition(gr)
                    TableLayoutPanel1.Controls.Remove(gr)
                    gr.Dispose()
                    Exit For
                End If
            Next

            ' aggiorna lo stack dei controlli
            Dim riga As Integer = 0
            For Each gr As ctlMarketGrid In TableLayoutPanel1.Controls.OfType(Of ctlMarketGrid).ToList
                Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(gr)
                If p1.Row + 1 > riga Then riga = p1.Row + 1
            Next
            ' aggiorna la posizione degli elementi successivi

            For r = 0 To riga - 1
                If r >= pos.Row Then     ' se la riga è successiva a quella di inizio
                    For c = 0 To TableLayoutPanel1.ColumnCount - 1
                        If c > pos.Column Or r > pos.Row Then  ' da correggere solo se la colonna è successiva

                            Dim gr As ctlMarketGrid = TableLayoutPanel1.GetControlFromPosition(c, r)
                            If gr IsNot Nothing Then
                                Dim p1 As TableLayoutPanelCellPosition = TableLayoutPanel1.GetCellPosition(gr)
                                If p1.Column = 0 Then
                                    p1.Row -= 1
                                    p1.Column = TableLayoutPanel1.ColumnCount - 2
                                Else
                                    p1.Column -= 1
                                End If
                                TableLayoutPanel1.SetCellPosition(gr, p1)
                                ' ridimensiona se esco dalla cornice
                                If TableLayoutPanel1.RowStyles(p1.Row).Height < (gr.altezzaControllo + 20) Then
                                    TableLayoutPanel1.RowStyles(p1.Row).Height = gr.altezzaControllo + 20
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' rimuove l'id dalla lista dei mercati presenti nel tabellone
            If listaIDLadderTabellone.Contains(idmkt) Then listaIDLadderTabellone.Remove(idmkt)

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Moves focus to the table on mouse wheel, as the Scroll handler does.
    ''' </summary>
    Private Sub TableLayoutPanel1_MouseWheel(sender As Object, e As MouseEventArgs) Handles TableLayoutPanel1.MouseWheel
        TableLayoutPanel1.Focus()
    End Sub

    ''' <summary>
    ''' MostraOrdini is only set when a grid is created, so the toggle takes effect through a full
    ''' rebuild.
    ''' </summary>
    Private Sub TSB_Ordini_Click(sender As Object, e As EventArgs) Handles TSB_Ordini.Click
        ' imposta la visualizzazione degli ordini nella tabella
        Try
            TSB_Ordini.Checked = Not TSB_Ordini.Checked
            RicreaMercatiWL()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' After construction, a type change rebuilds the board with the new control type. Then only
    ''' the matching toolbar buttons are shown: orders, hide-losers, Abbina and Proponi for grids
    ''' (0), and the two bottom-panel buttons for ladders (2).
    ''' </summary>
    Private Sub TSCB_Tipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSCB_Tipo.SelectedIndexChanged
        Try
            If m_caricata Then
                RicreaMercatiWL()
                TSB_Ordini.Visible = (TSCB_Tipo.SelectedIndex = 0)
                BtnHideLosers.Visible = (TSCB_Tipo.SelectedIndex = 0)
                TSB_Proponi.Visible = (TSCB_Tipo.SelectedIndex = 0)
                TSB_Abbina.Visible = (TSCB_Tipo.SelectedIndex = 0)
                TSB_BottomPanel.Visible = (TSCB_Tipo.SelectedIndex = 2)
                TSB_BottomPanel_Hide.Visible = (TSCB_Tipo.SelectedIndex = 2)
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point used only in traderscopio mode. It asks each traderscopio on the board to
    ''' check its own signals. In the other modes it does nothing.
    ''' </summary>
    Sub verificaPresenzaSegnali()
        ' apre i segnali se ce ne sono di aperti
        Try
            If TSCB_Tipo.SelectedIndex = 1 Then
                For Each ts As ctlTraderscopio In TableLayoutPanel1.Controls.OfType(Of ctlTraderscopio)
                    ts.verificaPresenzaSegnali()
                Next
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSCB_Tipo_Click(sender As Object, e As EventArgs) Handles TSCB_Tipo.Click

    End Sub

    ''' <summary>
    ''' Panel1 is hidden while every ladder's bottom-panel item is checked, then scrolled back to
    ''' the top and shown again.
    ''' </summary>
    Private Sub TSB_BottomPanel_Click(sender As Object, e As EventArgs) Handles TSB_BottomPanel.Click
        'visualizza il pannello inferiore della ladder

        Try
            Panel1.Visible = False
            For Each lbr As bookladder In TableLayoutPanel1.Controls.OfType(Of bookladder)
                lbr.PannelloInferioreTSMI.Checked = True
            Next
            Panel1.VerticalScroll.Value = 0
            Panel1.Visible = True
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as TSB_BottomPanel_Click, with every ladder's bottom-panel item unchecked.
    ''' </summary>
    Private Sub TSB_BottomPanel_Hide_Click(sender As Object, e As EventArgs) Handles TSB_BottomPanel_Hide.Click
        'nasconde il pannello inferiore della ladder
        Try
            Panel1.Visible = False
            For Each lbr As bookladder In TableLayoutPanel1.Controls.OfType(Of bookladder)
                lbr.PannelloInferioreTSMI.Checked = False
            Next
            Panel1.VerticalScroll.Value = 0
            Panel1.Visible = True
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Works on the ids collected at the last rebuild or left after a removal. It cancels orders,
    ''' conditional bets and stop-loss trading on both sides over the full 1.01–1000 price range,
    ''' with no confirmation. Each market has its own Try, so an exception on one market does not
    ''' skip the markets after it.
    ''' </summary>
    Private Sub TSB_CancellaTutte_Click(sender As Object, e As EventArgs) Handles TSB_CancellaTutte.Click
        ' cancella tutti gli ordini, gli stoploss trading e le scommesse condizionali
        Try
            For Each idmkt As String In listaIDLadderTabellone
                Try
                    Dim mkt As clsBTMercato = getBTMercatobyID(idmkt)
                    ' An id that no longer resolves to a market is skipped.
                    If mkt Is Nothing Then Continue For
                    ' Il primo parametro è il tipo di cancellazione che deve essere 0 (CANCELLA_TUTTI)
                    mkt.GestisciCancellaScommesse(GESTORE_CANCELLA_ORDINI.CANCELLA_TUTTI, STRTG_tipoLato.Entrambi, 1.01D, 1000, 0, "")
                    mkt.DeleteScommessaCond("", False, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000, False, "")
                    mkt.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, -1, 1.01D, 1000, False)
                Catch exMkt As Exception
                    LogError(exMkt, Reflection.MethodBase.GetCurrentMethod())
                    MessaggioErroreTemporizzato(exMkt.Message, 300, 220, 10000, -1, -1, False)
                End Try
            Next

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Used for both the form and the table. Any text payload is accepted as a copy; its content is
    ''' only checked on drop.
    ''' </summary>
    Private Sub TableLayoutPanel1_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter, TableLayoutPanel1.DragEnter
        ' inizio drag&drop
        Try
            If e.Data.GetDataPresent(DataFormats.Text) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Accepts text of the form "MKT~sport~event~market~event description~market description" and
    ''' adds that single market to the monitored list. Example: "MKT~1~100~1.5~A~B" gives sport 1,
    ''' event 100, market 1.5.
    ''' </summary>
    Private Sub TableLayoutPanel1_DragDrop(sender As Object, e As DragEventArgs) Handles TableLayoutPanel1.DragDrop, Me.DragDrop

        Try
            If e.Data.GetDataPresent(DataFormats.Text) Then
                Dim s As String = e.Data.GetData(DataFormats.StringFormat)
                ' Text that is empty or does not start with "MKT" is ignored.
                If s.Length > 0 AndAlso s.StartsWith("MKT") Then
                    Dim ls = s.Split("~")
                    ' Any field count other than six is ignored, so a description that contains
                    ' "~" is dropped.
                    If ls.Length = 6 Then
                        ' aggiunge il mercato ai montitorati come primo elememto 
                        Dim l As New List(Of clSimpleMarketIDS)
                        l.Add(New clSimpleMarketIDS With {.idevento = ls(2), .idmercato = ls(3), .idSport = ls(1), .descr_evento = ls(4), .descr_mercato = ls(5)})
                        ' Adding to the monitor does not set the wl flag here, so the board is not
                        ' rebuilt by this handler.
                        AddMarketsToMonitor(Me, l, True, True)
                    End If
                End If
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try

    End Sub
End Class
