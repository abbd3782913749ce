' Lists the selections of one market as rows of a ListView and keeps them refreshed from the
' market object it is given. SetdatiMercato must be called once after the constructor. It builds
' the columns (three extra for sport "7"), creates one row per non-hidden runner with the 1-based
' BTRunner index in the row Tag, and restores the saved column order from the INI file. The
' market's book and runner events and the results receiver's RisultatiVariati all lead to
' AggiornaDatiTabella, which rewrites every cell's text and colours. The owner-draw handlers then
' paint bars, badges and button-like price cells from those values and from the mouse-hover
' fields. Clicking a best-back or best-lay price while the market is OPEN places a bet through the
' market object, and closing only hides the form after saving its layout.
Imports Betfair.ESAClient.Protocol
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles

Public Partial Class frmGenericList
    ''' <summary>
    ''' When True the form runs in a reduced mode: column order and topmost state are neither read
    ''' nor saved, and sorting, hover tracking and price clicks are ignored. Every cell is then
    ''' drawn by the generic lv_DrawSubItemCustom. SetdatiMercato and the Load handler both read
    ''' this flag, so it has to be set before either of them runs.
    ''' </summary>
    Public modoHorseProperties As Boolean
    Public eratopmost As Boolean


    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever market object
    ''' SetdatiMercato assigns; replacing the reference moves every handler to the new object.
    ''' </summary>
    Private WithEvents m_BTMercato As clsBTMercato
    ''' <summary>
    ''' Assigned by the constructor; its RisultatiVariati event reloads the cached results for this
    ''' form's event and redraws the whole table.
    ''' </summary>
    Private WithEvents m_RicevitoreRis As cl_ricevitoreRIS

    Private risCalcio As mod_RisultatiBT.cls_BTRis
    ''' <summary>
    ''' Tennis results snapshot that is passed to the impossible-result check for sport "2"; it is
    ''' reloaded whenever the results receiver reports a change.
    ''' </summary>
    Private risTB As BFTennisResult  'tennis-beach tennis

    ''' <summary>
    ''' Event id used only for the live-results lookups; the football impossible/current checks in
    ''' AggiornaDatiTabella use the market's own idEvento instead.
    ''' </summary>
    Private ideventoris As String

    ''' <summary>
    ''' Holds one sort direction per column index, sized for the largest layout (19 columns
    ''' including the horse-racing extras). All entries start at None, so the first click on any
    ''' header sorts ascending.
    ''' </summary>
    Private ordinamento_LV As SortOrder() = Enumerable.Repeat(SortOrder.None, 19).ToArray()


    'COSTANTI
    Private Const COLONNA_ID As Integer = 0
    ''' <summary>
    ''' These indexes follow the order of the .Add calls in SetdatiMercato, so inserting a column
    ''' there means renumbering here. Indexes 16 to 18 exist only when the sport is "7", and the
    ''' code that touches them is guarded by the same sport test.
    ''' </summary>
    Private Const COLONNA_NOME As Integer = 1
    Private Const COLONNA_STATO As Integer = 2

    Private Const COLONNA_POSTRADING As Integer = 3
    Private Const COLONNA_UQS As Integer = 4
    Private Const COLONNA_DATAORA As Integer = 5

    Private Const COLONNA_QMIN As Integer = 6
    Private Const COLONNA_DATAORAQMIN As Integer = 7

    Private Const COLONNA_DISPP As Integer = 8
    Private Const COLONNA_MQP As Integer = 9
    Private Const COLONNA_MQB As Integer = 10
    Private Const COLONNA_DISPB As Integer = 11

    Private Const COLONNA_QMAX As Integer = 12
    Private Const COLONNA_DATAORAQMAX As Integer = 13
    Private Const COLONNA_VOLUME As Integer = 14

    Private Const COLONNA_ESITO As Integer = 15

    Private Const COLONNA_SADDLE As Integer = 16
    Private Const COLONNA_STALL As Integer = 17
    Private Const COLONNA_RF As Integer = 18

    ''' <summary>
    ''' INI section for the saved column display order; the horse layout and the generic layout are
    ''' stored under separate keys because their column counts differ.
    ''' </summary>
    Private Const MKTCONFIGSECTION As String = "MKTFORM"

    ''' <summary>
    ''' Row and column under the mouse, set by MouseMove and read by DrawSubItem to paint the hot
    ''' state of the two price buttons; -1 means no hot cell.
    ''' </summary>
    Private m_rigamouse As Integer = -1
    Private m_colonnamouse As Integer = -1

    ''' <summary>
    ''' Market form reference received in SetdatiMercato and exposed publicly.
    ''' </summary>
    Public rif_fmercato As frmMercato


    ''' <summary>
    ''' Binds the form to one market and builds the table. It must run after the constructor and
    ''' before any market event arrives, because the handlers dereference m_BTMercato and rely on
    ''' the row Tags set here. Columns and rows are appended rather than replaced, so a second call
    ''' on the same instance would duplicate them.
    ''' </summary>
    Public Sub SetdatiMercato(ByRef btmercato As clsBTMercato, ByRef rif_frm_mkt As frmMercato, idevento_ris As String)
        Try
            m_BTMercato = btmercato

            rif_fmercato = rif_frm_mkt

            Me.ideventoris = idevento_ris

            ' Results are cached per sport: football uses the BT results lookup, while tennis and
            ' sport "7522" share the tennis lookup. For any other sport both cache fields stay
            ' empty.
            If m_BTMercato.idSport = "1" Then
                'su calcio recupero l'evento dei risultati
                Me.risCalcio = getRisBTEvento(Me.ideventoris)
            ElseIf m_BTMercato.idSport = "2" Or m_BTMercato.idSport = "7522" Then
                'su tennis recupero l'evento dei risultati
                Me.risTB = getTBResultsByEventID(Me.ideventoris)
            End If

            With Me.ListView1.Columns
                .Add("Id", 55, HorizontalAlignment.Right)
                ' The header appends the catalogue runner count, e.g. 12 runners give a header
                ' ending in " (12)"; that count includes runners that are hidden and therefore get
                ' no row.
                .Add(MaiuscolaIniziale(My.Resources.RisorseBT.SELEZIONI.ToLower) & " (" & btmercato.btMarketcatalogue.runners.Count.ToString & ")", 210)
                .Add(My.Resources.RisorseBT.Stato, 80, HorizontalAlignment.Center)
                .Add(My.Resources.RisorseBT.Posizione_Trading_Abbr, 50, HorizontalAlignment.Center)
                .Add(My.Resources.RisorseBT.Ultima_Quota_Scambiata_Abbr, 55, HorizontalAlignment.Center)
                .Add(My.Resources.RisorseBT.Data_Ora, 90, HorizontalAlignment.Center)
                .Add(My.Resources.RisorseBT.Quota_Min, 80, HorizontalAlignment.Center)
                .Add(My.Resources.RisorseBT.Data_Ora & " Min", 105, HorizontalAlignment.Center)

                .Add(My.Resources.RisorseBT.Disp_Puntare_Abbr, 75, HorizontalAlignment.Right)
                .Add(My.Resources.RisorseBT.Miglior_Quota_Punta_Abbr, 55, HorizontalAlignment.Center)
                .Add(My.Resources.RisorseBT.Miglior_Quota_Banca_Abbr, 55, HorizontalAlignment.Center)
                .Add(My.Resources.RisorseBT.Disp_Bancare_Abbr, 75, HorizontalAlignment.Right)

                .Add(My.Resources.RisorseBT.Quota_Max, 80, HorizontalAlignment.Center)
                .Add(My.Resources.RisorseBT.Data_Ora & " Max", 105, HorizontalAlignment.Center)
                .Add(MaiuscolaIniziale(My.Resources.RisorseBT.VOLUME.ToLower), 95, HorizontalAlignment.Center)

                .Add(My.Resources.RisorseBT.Esito_Se_Vince, 120, HorizontalAlignment.Center)

                ' Horse-racing markets get three extra columns (saddle cloth, stall and reduction
                ' factor), giving 19 columns instead of 16.
                If btmercato.idSport = "7" Then
                    .Add(My.Resources.RisorseBT.Saddle_Cloth_Number, 150, HorizontalAlignment.Center)
                    .Add(My.Resources.RisorseBT.Stall_Number, 120, HorizontalAlignment.Center)
                    .Add("Red.Factor", 110, HorizontalAlignment.Center)
                End If
            End With

            ' The race status label is used only for sports "7" and "4339", and its separator is
            ' shown together with it.
            If btmercato.idSport = "7" Or btmercato.idSport = "4339" Then
                TSL_RaceStatus.Visible = True
                ToolStripSeparator8.Visible = True
                ' The race status label is hidden while the status is DATA_UNAVAILABLE, and
                ' RaceStatusChanged later updates its text and shows it once a status is available.
                If btmercato.MKT_RaceStatus.ToString = "DATA_UNAVAILABLE" Then
                    'latenza su mercati pre-at-the-Off
                    TSL_RaceStatus.Visible = False
                Else
                    TSL_RaceStatus.Text = btmercato.MKT_RaceStatus.ToString
                End If
            End If

            Me.TSL_Mercato.Text = Me.m_BTMercato.getTitoloMercato(False)

            Me.TSL_Sport.Text = ""
            ' The sport is shown by icon alone; the label text is cleared.
            Me.TSL_Sport.Image = modSports.getImageBySportId(Me.m_BTMercato.idSport)

            ' The two order-type toggles are usable only while the book is OPEN. The
            ' DivieneAperto, DivieneSospeso and DivieneChiuso handlers keep them in step after
            ' this point.
            TSB_Abbina.Enabled = (Me.m_BTMercato.btMarketbook.status = MarketStatus.OPEN)
            TSB_Proponi.Enabled = (Me.m_BTMercato.btMarketbook.status = MarketStatus.OPEN)

            ' BTRunner is indexed from 1. idB0SuMarketCat and idB0SuMarketBook are the 0-based
            ' positions of the same runner in the catalogue list and the book list, which need not
            ' share an order.
            For i = 1 To Me.m_BTMercato.btMarketcatalogue.runners.Count
                'imposto i nomi delle selezioni solo se visibili
                Dim idmera_mkb As Integer
                Dim idmerb0_mkb As Integer
                idmera_mkb = Me.m_BTMercato.BTRunner(i).idB0SuMarketCat
                idmerb0_mkb = Me.m_BTMercato.BTRunner(i).idB0SuMarketBook

                ' A runner that is HIDDEN at build time gets no row at all. AggiornaDatiTabella
                ' only walks existing rows, so that runner does not appear later even if its
                ' status changes.
                If Me.m_BTMercato.btMarketbook.runners(idmerb0_mkb).status = RunnerStatus.HIDDEN Then
                    'selezione nascosta, non la aggiungo
                Else
                    Dim myItem As ListViewItem
                    ' The Id text is the 1-based catalogue position, so catalogue index 0 displays
                    ' "1". The row Tag holds the BTRunner index i instead, and every handler uses
                    ' the Tag to find the runner.
                    myItem = Me.ListView1.Items.Add((idmera_mkb + 1).ToString)
                    With myItem
                        ' Turning off the item-wide style lets each cell keep its own font and
                        ' colours, which the bold name and the per-cell colouring in
                        ' AggiornaDatiTabella depend on.
                        .UseItemStyleForSubItems = False
                        .SubItems.Add(AccorciaNomeRunner(Me.m_BTMercato.BTRunner(i).selectionNameWH))
                        .SubItems(1).Font = New Font(.Font, FontStyle.Bold)

                        ' DEFINISCO L'INDEX
                        .Tag = i

                        'definisco le altre colonne
                        For cc = 2 To (Me.ListView1.Columns.Count - 1)
                            ' Pads the row with empty cells up to the column count, so later code
                            ' can address any column by index (e.g. SubItems(18) on the horse
                            ' layout) without going out of range.
                            .SubItems.Add("")
                        Next

                        If btmercato.idSport = "7" Then
                            'pettorali
                            If Me.m_BTMercato.btMarketcatalogue.runners(idmera_mkb).metadata IsNot Nothing Then
                                ' Saddle cloth and stall come from the catalogue metadata and stay
                                ' blank when a runner has none; the reduction factor from the book
                                ' is always written, with " %" appended.
                                SetLVSubItem(myItem.SubItems(COLONNA_SADDLE), Me.m_BTMercato.btMarketcatalogue.runners(idmera_mkb).metadata.CLOTH_NUMBER, Nothing, Nothing, False)
                                SetLVSubItem(myItem.SubItems(COLONNA_STALL), Me.m_BTMercato.btMarketcatalogue.runners(idmera_mkb).metadata.STALL_DRAW, Nothing, Nothing, False)
                            End If
                            SetLVSubItem(myItem.SubItems(COLONNA_RF), Me.m_BTMercato.btMarketbook.runners(idmerb0_mkb).AdjustmentFactor.ToString & " %", Nothing, Nothing, False)
                        End If
                    End With
                End If
            Next

            ' The simulation label and its separator follow the global ModoSIMULAZIONE flag;
            ' EventoResetModoSimulazione applies the flag again when it changes.
            Me.TSL_Simulation.Visible = ModoSIMULAZIONE
            ToolStripSeparator5.Visible = ModoSIMULAZIONE

            ' The saved column order is a comma-separated list of DisplayIndex values, one per
            ' column in creation order, as written by the Closing handler.
            If Me.modoHorseProperties = False Then
                'leggo colonne
                Dim configlabel As String

                If btmercato.idSport = "7" Then
                    configlabel = "DetailsColumnsHorse"
                Else
                    configlabel = "DetailsColumns"
                End If

                Dim coldis() As String = leggiChiaveINI(MKTCONFIGSECTION, configlabel, "").Split(",")
                ' The saved list is applied only when its length equals the current column count.
                ' A missing key yields "", which splits into one element, so 1 does not equal 16
                ' and the default order stays.
                If coldis.GetUpperBound(0) + 1 = Me.ListView1.Columns.Count Then
                    For cc = 0 To coldis.GetUpperBound(0)
                        ' Each column's DisplayIndex is set straight from the list, so column 0
                        ' takes the first value, column 1 the second, and so on.
                        Me.ListView1.Columns(cc).DisplayIndex = BTCint(coldis(cc))
                    Next
                End If
            End If

        Catch ex As Exception
            ' An exception stops setup at the failing step and is not rethrown, so the columns and
            ' rows built before it remain.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' Both market events lead to the same full rewrite of the table; rows are never updated one at
    ''' a time.
    ''' </summary>
    Private Sub m_BTMercato_VariazioneActiveRunners(ByRef sender As Object) Handles m_BTMercato.VariazioneActiveRunners
        AggiornaDatiTabella()
    End Sub
    Private Sub m_BTMercato_ElaboratoBook(ByRef sender As Object) Handles m_BTMercato.ElaboratoBook
        AggiornaDatiTabella()
    End Sub

    ''' <summary>
    ''' Rewrites every row from the current book and BTRunner data: status colours,
    ''' impossible/current result tags, trading position, prices, times, volumes and the profit if
    ''' the runner wins. It covers only the rows created by SetdatiMercato and runs again on each
    ''' book update, change of active runners and change of results.
    ''' </summary>
    Private Sub AggiornaDatiTabella()
        Try

            'GESTISCO I DATI GENERALI
            Me.TSL_VolumeMercato.Text = Me.m_BTMercato.btMarketbook.totalMatched.ToString("C2", BTNUMBERFORMAT)

            If Me.m_BTMercato.MKT_EvidenziaTotalMatched Then
                Me.TSL_VolumeMercato.ForeColor = temaselezionato.testoLVblu
            Else
                Me.TSL_VolumeMercato.ForeColor = temaSelezionato.labelFG
            End If

            ' The countdown text and colour are computed by the market object and only copied
            ' here.
            Me.lbltimer.Text = Me.m_BTMercato.TIMELABEL_testo
            Me.lbltimer.ForeColor = Me.m_BTMercato.TIMELABEL_colore

            ' Items enumerate as Object, so the row members below are reached through late
            ' binding. The Tag gives the 1-based BTRunner index, and from it the runner's book and
            ' catalogue positions.
            For Each item In Me.ListView1.Items
                Dim idclass_rb As Integer
                Dim idb0_rb As Integer
                Dim idb0_mca As Integer
                idclass_rb = CType(item, Object).Tag
                idb0_rb = Me.m_BTMercato.BTRunner(idclass_rb).idB0SuMarketBook
                idb0_mca = Me.m_BTMercato.BTRunner(idclass_rb).idB0SuMarketCat

                'gestione esito se cavallo perdente
                If Me.m_BTMercato.btMarketbook.runners(idb0_rb).status = RunnerStatus.LOSER Then
                    'PERDENTE
                    CType(item, Object).SubItems(2).BackColor = BTOptions.Colori.COLORESELPERDENTE
                    CType(item, Object).SubItems(2).ForeColor = IdealTextColor(BTOptions.Colori.COLORESELPERDENTE)
                    SetLVSubItem(CType(item, Object).SubItems(1), Me.m_BTMercato.BTRunner(idclass_rb).selectionNameWH, Nothing, Nothing, True)
                    SetLVSubItem(CType(item, Object).SubItems(2), My.Resources.RisorseBT.PERDENTE, Nothing, Nothing, False)

                ElseIf Me.m_BTMercato.btMarketbook.runners(idb0_rb).status = RunnerStatus.HIDDEN Then
                    'selezione NASCOSTA
                    For ii = 2 To CType(item, Object).SubItems.Count
                        CType(item, Object).SubItems(ii - 1).BackColor = Color.AntiqueWhite
                        CType(item, Object).SubItems(ii - 1).ForeColor = Color.Black
                    Next
                    SetLVSubItem(CType(item, Object).SubItems(1), Me.m_BTMercato.BTRunner(idclass_rb).selectionNameWH, Nothing, Nothing, False)
                    SetLVSubItem(CType(item, Object).SubItems(2), My.Resources.RisorseBT.NASCOSTA, Nothing, Nothing, False)

                ElseIf Me.m_BTMercato.btMarketbook.runners(idb0_rb).status = RunnerStatus.WINNER Then
                    'VINCENTE
                    CType(item, Object).SubItems(2).BackColor = BTOptions.Colori.COLORESELVINCENTE
                    CType(item, Object).SubItems(2).ForeColor = BTOptions.Colori.COLORETESTOSELVINCENTE

                    SetLVSubItem(CType(item, Object).SubItems(1), Me.m_BTMercato.BTRunner(idclass_rb).selectionNameWH, Nothing, Nothing, True)
                    SetLVSubItem(CType(item, Object).SubItems(2), My.Resources.RisorseBT.VINCENTE, Nothing, Nothing, False)

                ElseIf Me.m_BTMercato.btMarketbook.runners(idb0_rb).status = RunnerStatus.PLACED Then
                    'se piazzato in un mercato non di piazzamento
                    CType(item, Object).SubItems(2).BackColor = BTOptions.Colori.COLORESELPIAZZATO
                    CType(item, Object).SubItems(2).ForeColor = BTOptions.Colori.COLORETESTOSELPIAZZATO

                    SetLVSubItem(CType(item, Object).SubItems(1), Me.m_BTMercato.BTRunner(idclass_rb).selectionNameWH, Nothing, Nothing, True)
                    SetLVSubItem(CType(item, Object).SubItems(2), My.Resources.RisorseBT.PIAZZATO, Nothing, Nothing, False)

                ElseIf Me.m_BTMercato.btMarketbook.runners(idb0_rb).status = RunnerStatus.REMOVED Then
                    ' Removed runners get a grey row whose shade depends on whether the standard
                    ' theme is active.
                    For ii = 1 To CType(item, Object).SubItems.Count
                        If temaSelezionato Is temaStandard Then
                            CType(item, Object).SubItems(ii - 1).BackColor = Color.WhiteSmoke
                            CType(item, Object).SubItems(ii - 1).ForeColor = Color.Black
                        Else
                            CType(item, Object).SubItems(ii - 1).BackColor = Color.DarkGray
                            CType(item, Object).SubItems(ii - 1).ForeColor = Color.Black
                        End If
                    Next
                    SetLVSubItem(CType(item, Object).SubItems(1), Me.m_BTMercato.BTRunner(idclass_rb).selectionNameWH, Nothing, Nothing, False)
                    SetLVSubItem(CType(item, Object).SubItems(2), My.Resources.RisorseBT.RIMOSSA, Nothing, Nothing, False)
                    If Me.m_BTMercato.btMarketbook.runners(idb0_rb).RemovalDate.HasValue Then
                        SetLVSubItem(CType(item, Object).SubItems(COLONNA_DATAORA), Format(Me.m_BTMercato.btMarketbook.runners(idb0_rb).RemovalDate, "dd/MM HH:mm:ss"), Nothing, Nothing, False)
                    End If
                    ' For horse races the reduction factor of a removed runner is written again
                    ' from the book.
                    If Me.m_BTMercato.idSport = "7" Then
                        SetLVSubItem(CType(item, Object).SubItems(COLONNA_RF), Me.m_BTMercato.btMarketbook.runners(idb0_rb).AdjustmentFactor.ToString & " %", Nothing, Nothing, False)
                    End If
                ElseIf Me.m_BTMercato.btMarketbook.runners(idb0_rb).status = RunnerStatus.UNKNOWN Then
                    'RISULTATO DA DEFINIRE
                Else
                    'NON INIZIATO\RISULTATO PENDENTE
                    'sfondo solo per non inizializzato-PENDENTE
                    For ii = 1 To CType(item, Object).SubItems.Count
                        CType(item, Object).SubItems(ii - 1).BackColor = Color.LightPink
                        CType(item, Object).SubItems(ii - 1).ForeColor = Color.Black
                    Next

                    SetLVSubItem(CType(item, Object).SubItems(1), Me.m_BTMercato.BTRunner(idclass_rb).selectionNameWH, Nothing, Nothing, False)
                    SetLVSubItem(CType(item, Object).SubItems(2), Me.m_BTMercato.btMarketbook.runners(idb0_rb).status.ToString, Nothing, Nothing, False)
                End If

                Dim risultatoimpossibile As Boolean
                Dim risultatoattuale As Boolean

                ' The impossible/current flags are computed only when the option is on. For
                ' football the check receives the market event id, the runner name, the market
                ' type and the 1-based catalogue position. For tennis (sport "2" only) it receives
                ' the cached tennis results and the runner count.
                If BTOptions.Risultati.RisultatiImpossibili Then
                    'verifico se il risultato è impossibile
                    If Me.m_BTMercato.idSport = "1" Then
                        risultatoimpossibile = ERisultatoImpossibile(Me.m_BTMercato.idEvento, Me.m_BTMercato.btMarketcatalogue.runners(idb0_mca).runnerName, Me.m_BTMercato.btMarketcatalogue.description.marketType, CInt(idb0_mca + 1))
                        risultatoattuale = ERisultatoAttuale(Me.m_BTMercato.idEvento, Me.m_BTMercato.btMarketcatalogue.runners(idb0_mca).runnerName, Me.m_BTMercato.btMarketcatalogue.description.marketType, CInt(idb0_mca + 1))

                    ElseIf Me.m_BTMercato.idSport = "2" Then
                        risultatoimpossibile = modBFTennisScores.ErisultatoTennisImpossibile(Me.risTB, Me.m_BTMercato.btMarketcatalogue.description.marketType, CInt(idb0_mca + 1), Me.m_BTMercato.btMarketcatalogue.runners.Count)
                    End If

                    ' The name cell's Tag passes the outcome to DrawSubItem: "I" draws the
                    ' impossible badge, "A" draws the current-result badge, and "" draws none.
                    ' When both flags are true, impossible wins.
                    If risultatoimpossibile Then
                        CType(item, Object).SubItems(1).Tag = "I"
                    ElseIf risultatoattuale Then
                        CType(item, Object).SubItems(1).Tag = "A"
                    Else
                        CType(item, Object).SubItems(1).Tag = ""
                    End If
                End If

                Dim scfondo_campi As Color
                Dim scolore_testo As Color

                ' An impossible result switches the shared background of the data cells to the
                ' options colour, and IdealTextColor then picks a readable text colour for
                ' whichever background was chosen.
                If risultatoimpossibile Then
                    scfondo_campi = BTOptions.Colori.COLORERISULTATOIMPOSSIBILE
                Else
                    scfondo_campi = temaselezionato.listvwSfondo
                End If

                scolore_testo = IdealTextColor(scfondo_campi)

                ' After the status branch, the name cell is written again with the shared
                ' background and text colours.
                SetLVSubItem(CType(item, Object).SubItems(1), Me.m_BTMercato.BTRunner(idclass_rb).selectionNameWH, scfondo_campi, scolore_testo, True)


                'GESTISCO LE POSIZIONI
                Dim selPosTrad As String = ""
                Dim colselPostrad As Color

                With Me.m_BTMercato.BTRunner(idclass_rb)
                    ' The trading position comes from the two cash-out flows. Both zero shows "0";
                    ' otherwise their difference decides, with a band of ±0.02 counted as even.
                    ' E.g. 5.00 and 4.99 differ by 0.01, giving the even label in green; 5.00 and
                    ' 3.00 give 2.00, the _P label; 3.00 and 5.00 give -2.00, the _B label.
                    If .FLUSSICASHOUT(1) = 0 And .FLUSSICASHOUT(2) = 0 Then
                        selPosTrad = "0"
                        colselPostrad = temaSelezionato.genericBG
                    Else
                        Dim margineintorno As Decimal = 0.02
                        Dim TV_BP As Decimal = .FLUSSICASHOUT(1) - .FLUSSICASHOUT(2)
                        ' The three branches cover every possible difference, so the colour is
                        ' always assigned before it is used below.
                        If Math.Abs(TV_BP) <= margineintorno Then
                            'EVENTUALE
                            selPosTrad = My.Resources.RisorseBT.Pos_Trading_E
                            colselPostrad = Color.MediumSpringGreen
                        ElseIf TV_BP > margineintorno Then
                            selPosTrad = My.Resources.RisorseBT.Pos_Trading_P
                            colselPostrad = New Pen(BTOptions.Colori.COLORECELLAMIGLIOREPUNTA).Color 'CELLAMIGLIOREPUNTA
                        ElseIf TV_BP < (margineintorno * -1) Then
                            selPosTrad = My.Resources.RisorseBT.Pos_Trading_B
                            colselPostrad = New Pen(BTOptions.Colori.COLORECELLAMIGLIOREBANCA).Color 'CELLAMIGLIOREBANCA
                        End If
                    End If
                End With
                SetLVSubItem(CType(item, Object).SubItems(COLONNA_POSTRADING), selPosTrad, colselPostrad, IdealTextColor(colselPostrad), False)


                ' The Id cell is rewritten on every refresh with the same 1-based catalogue
                ' position used at build time.
                SetLVSubItem(CType(item, Object).SubItems(COLONNA_ID), (idb0_mca + 1).ToString, Nothing, Nothing, False)

                'STATO SELEZIONE
                SetLVSubItem(CType(item, Object).SubItems(COLONNA_STATO), My.Resources.RisorseBT.STRTG_ATTIVA, scfondo_campi, scolore_testo, risultatoattuale)


                'gestisco i tempi

                'definizione colori cmapi e testo
                If Me.m_BTMercato.BTRunner(idclass_rb).LastPricePrec > 0 Then
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_UQS), Me.m_BTMercato.BTRunner(idclass_rb).LastPricePrec.ToString("#.##", BTNUMBERFORMAT), scfondo_campi, scolore_testo, risultatoattuale)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_UQS), "", scfondo_campi, scolore_testo, risultatoattuale)
                End If

                ' A default (Nothing) trade time leaves the time cell blank; index 5 is the
                ' COLONNA_DATAORA column.
                If Me.m_BTMercato.BTRunner(idclass_rb).LastTradeTime = Nothing Then
                    SetLVSubItem(CType(item, Object).SubItems(5), "", scfondo_campi, scolore_testo, risultatoattuale)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(5), Format(Me.m_BTMercato.BTRunner(idclass_rb).LastTradeTime, "dd/MM HH:mm:ss"), scfondo_campi, scolore_testo, risultatoattuale)
                End If

                ' A minimum price equal to 10000 is shown as a blank cell rather than as a price.
                If Me.m_BTMercato.BTRunner(idclass_rb).minTradedPrice = 10000 Then
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_QMIN), "", scfondo_campi, Nothing, risultatoattuale)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_QMIN), Me.m_BTMercato.BTRunner(idclass_rb).minTradedPrice.ToString("#.##", BTNUMBERFORMAT), scfondo_campi, scolore_testo, risultatoattuale)
                End If

                ' The time of the minimum follows the same blank-on-default rule as the last trade
                ' time.
                If Me.m_BTMercato.BTRunner(idclass_rb).minTradedPriceTime = Nothing Then
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_DATAORAQMIN), "", scfondo_campi, Nothing, False)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_DATAORAQMIN), Format(Me.m_BTMercato.BTRunner(idclass_rb).minTradedPriceTime, "dd/MM HH:mm:ss"), scfondo_campi, scolore_testo, risultatoattuale)
                End If

                Dim pt_flussiEsp As Decimal = 0
                Dim flussoSide As Side
                Dim flussoImporto As Decimal
                Dim flussoId As Long
                Dim flussoIndice As Integer
                Dim colore_campi As Color

                SetLVSubItem(CType(item, Object).SubItems(COLONNA_DISPP), Me.m_BTMercato.BTRunner(idclass_rb).TOTVAvtoBack.ToString("C2", BTNUMBERFORMAT), scfondo_campi, scolore_testo, risultatoattuale)

                pt_flussiEsp = 0
                ' The pending-bet lookup runs only when the market has bets in progress. A
                ' positive return together with flussoSide decides which of the two price cells is
                ' highlighted in blue.
                If Me.m_BTMercato.ListaIBTRScommesseInCorso.Count > 0 Then
                    pt_flussiEsp = Me.m_BTMercato.TIMERS_GetDatiGriglia(idb0_mca + 1, flussoSide, flussoImporto, flussoId, flussoIndice)
                End If

                colore_campi = scfondo_campi
                ' Best-back background: blue for a pending back flow, otherwise the options back
                ' colour. A runner with an impossible result keeps the impossible background.
                If pt_flussiEsp > 0 And flussoSide = Side.BACK Then
                    colore_campi = Color.Blue
                ElseIf risultatoimpossibile = False Then
                    colore_campi = BTOptions.Colori.COLORESFONDOPUNTA
                End If

                'definizioni colore_testo
                Dim colore_testo As Boolean
                ' For football the final SetLVSubItem flag on the price and outcome cells follows
                ' the current-result state; other sports always pass True.
                If Me.m_BTMercato.idSport = "1" Then
                    colore_testo = risultatoattuale
                Else
                    colore_testo = True
                End If


                ' The best price is the first level of the book's available-to-back list. An empty
                ' list leaves the cell blank, and DrawSubItem then draws no button for it.
                If Me.m_BTMercato.btMarketbook.runners(idb0_rb).ex.availableToBack.Count > 0 Then
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_MQP), Me.m_BTMercato.btMarketbook.runners(idb0_rb).ex.availableToBack.Item(0).price.ToString("#.##", BTNUMBERFORMAT), colore_campi, IdealTextColor(colore_campi), colore_testo)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_MQP), "", scfondo_campi, Nothing, colore_testo)
                End If

                ' The best-lay cell uses the same colour rule, with a pending lay flow shown in
                ' blue.
                colore_campi = scfondo_campi
                If pt_flussiEsp > 0 And flussoSide = Side.LAY Then
                    colore_campi = Color.Blue
                ElseIf risultatoimpossibile = False Then
                    colore_campi = BTOptions.Colori.COLORESFONDOBANCA
                End If

                If Me.m_BTMercato.btMarketbook.runners(idb0_rb).ex.availableToLay.Count > 0 Then
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_MQB), Me.m_BTMercato.btMarketbook.runners(idb0_rb).ex.availableToLay.Item(0).price.ToString("#.##", BTNUMBERFORMAT), colore_campi, IdealTextColor(colore_campi), colore_testo)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_MQB), "", scfondo_campi, Nothing, colore_testo)
                End If
                SetLVSubItem(CType(item, Object).SubItems(COLONNA_DISPB), Me.m_BTMercato.BTRunner(idclass_rb).TOTVAvtoLay.ToString("C2", BTNUMBERFORMAT), scfondo_campi, scolore_testo, risultatoattuale)

                ' A zero (Nothing) maximum price shows blank. The time of the maximum is blank
                ' both at its default value and at Date.MaxValue.
                If Me.m_BTMercato.BTRunner(idclass_rb).maxTradedPrice = Nothing Then
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_QMAX), "", scfondo_campi, scolore_testo, risultatoattuale)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_QMAX), Me.m_BTMercato.BTRunner(idclass_rb).maxTradedPrice.ToString("#.##", BTNUMBERFORMAT), scfondo_campi, scolore_testo, risultatoattuale)
                End If

                If Me.m_BTMercato.BTRunner(idclass_rb).maxTradedPriceTime = Date.MaxValue Or Me.m_BTMercato.BTRunner(idclass_rb).maxTradedPriceTime = Nothing Then
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_DATAORAQMAX), "", scfondo_campi, scolore_testo, risultatoattuale)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_DATAORAQMAX), Format(Me.m_BTMercato.BTRunner(idclass_rb).maxTradedPriceTime, "dd/MM HH:mm:ss"), scfondo_campi, scolore_testo, risultatoattuale)
                End If

                ' The runner's volume stays blank while nothing is matched. DrawSubItem draws the
                ' proportional bar from the same book figures.
                If Me.m_BTMercato.btMarketbook.runners(idb0_rb).totalMatched > 0 Then
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_VOLUME), Me.m_BTMercato.btMarketbook.runners(idb0_rb).totalMatched.ToString("C2", BTNUMBERFORMAT), scfondo_campi, scolore_testo, risultatoattuale)
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_VOLUME), "", scfondo_campi, scolore_testo, risultatoattuale)
                End If

                'esito
                Dim pl1 As Decimal = Me.m_BTMercato.BTRunner(idclass_rb).PLSeVince
                Dim pl2 As Decimal = Me.m_BTMercato.BTRunner(idclass_rb).PLSeVinceMin

                ' Net mode applies the commission multiplier only to positive outcomes, so losses
                ' stay gross. E.g. with a multiplier of 0.95, +10.00 shows as 9.50 while -10.00
                ' stays -10.00.
                If BTOptions.Generale.PLNETTO Then
                    If pl1 > 0 Then
                        pl1 = pl1 * Me.m_BTMercato.MoltiplicatoreCommissioni
                    End If
                    If pl2 > 0 Then
                        pl2 = pl2 * Me.m_BTMercato.MoltiplicatoreCommissioni
                    End If
                End If

                'RISULTATI
                If Me.m_BTMercato.btMarketbook.numberOfWinners > 1 Then
                    If pl1 = pl2 Then
                        SetLVSubItem(CType(item, Object).SubItems(COLONNA_ESITO), pl1.ToString("C2", BTNUMBERFORMAT), scfondo_campi, getColorFromDecimal(pl1, False), colore_testo)
                    Else
                        SetLVSubItem(CType(item, Object).SubItems(COLONNA_ESITO), pl1.ToString("C2", BTNUMBERFORMAT) & " / " & pl2.ToString("C2", BTNUMBERFORMAT), scfondo_campi, getColorFromDecimal(0, False), colore_testo)
                    End If
                Else
                    SetLVSubItem(CType(item, Object).SubItems(COLONNA_ESITO), pl1.ToString("C2", BTNUMBERFORMAT), scfondo_campi, getColorFromDecimal(pl1, False), colore_testo)
                End If

            Next

        Catch ex As Exception
            ' A failure part way through the loop leaves the later rows with the values from the
            ' previous refresh.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Closing never lets the form actually close. It saves the column order and topmost state
    ''' (outside horse-properties mode), then hides the form and cancels, so the same instance and
    ''' its event subscriptions remain for the next time it is shown.
    ''' </summary>
    Private Sub frmGenericList_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Me.modoHorseProperties = False Then
                'scrive colonne
                Dim coldis As New List(Of String)
                ' Collects one DisplayIndex per column in creation order, e.g. "0,2,1,3,..." after
                ' dragging column 2 ahead of column 1. SetdatiMercato reads this back under the
                ' same sport-dependent key.
                For c = 0 To Me.ListView1.Columns.Count - 1
                    coldis.Add(Me.ListView1.Columns(c).DisplayIndex.ToString)
                Next
                Dim configlabel As String
                If Me.m_BTMercato.idSport = "7" Then
                    configlabel = "DetailsColumnsHorse"
                Else
                    configlabel = "DetailsColumns"
                End If
                scriviChiaveINI(MKTCONFIGSECTION, configlabel, String.Join(",", coldis))
                scriviChiaveINI("TopMostForms", "MarketDetail", CStr(IIf(Me.TSB_OnTop.Checked, "1", "0")))
            End If
        Catch ex As Exception

        End Try

        ' The form is hidden and the close cancelled even when saving the settings failed.
        Me.Hide()
        e.Cancel = True
    End Sub

    Private Sub ListView1_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles ListView1.DrawItem
        ' Whole rows use default drawing; all cell-level painting happens in DrawSubItem.
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Paints the cells: the volume column with a bar, the name column with a colour marker, badges
    ''' and bib image, the Id column with an implied-probability bar, and the best back and lay
    ''' prices as buttons while the market is open. Every other column is handed to
    ''' lv_DrawSubItemCustom.
    ''' </summary>
    Private Sub ListView1_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        Try
            If Me.modoHorseProperties Then
                lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)
            Else
                Dim idclass_rb As Integer = CInt(e.Item.Tag)
                Dim idb0_rb As Integer = Me.m_BTMercato.BTRunner(idclass_rb).idB0SuMarketBook
                Dim idb0_mca As Integer = Me.m_BTMercato.BTRunner(idclass_rb).idB0SuMarketCat


                If e.ColumnIndex = COLONNA_VOLUME Then
                    'se totmatch 0 allora tutte larghe 0

                    e.DrawBackground()

                    ' The volume bar is 3 px high at the cell's bottom, with its width set by the
                    ' runner's share of the market total. E.g. a 95 px column with 250 of 1000
                    ' matched gives 23.75, which CInt rounds to 24 px. A zero total skips the bar,
                    ' so there is no division by zero.
                    If Me.m_BTMercato.btMarketbook IsNot Nothing AndAlso Me.m_BTMercato.btMarketbook.totalMatched > 0 AndAlso CInt(e.Item.Tag) > 0 Then
                        Dim posrect As Rectangle = e.Bounds
                        posrect.Y += (posrect.Height - 3)
                        posrect.Height = 3
                        posrect.Width = CInt(posrect.Width * (Me.m_BTMercato.btMarketbook.runners(idb0_rb).totalMatched / Me.m_BTMercato.btMarketbook.totalMatched))

                        ' Horse runners use their own SCN_Sfondo brush when one is set; every
                        ' other runner uses the shared histogram brush.
                        If Me.m_BTMercato.idSport = "7" Then
                            'cavalli
                            If Not Me.m_BTMercato.BTRunner(idclass_rb).SCN_Sfondo Is Nothing Then
                                e.Graphics.FillRectangle(Me.m_BTMercato.BTRunner(idclass_rb).SCN_Sfondo, posrect)
                            Else
                                e.Graphics.FillRectangle(BRUSHISTOGRAMMAVOLUMI, posrect)
                            End If
                        Else
                            e.Graphics.FillRectangle(BRUSHISTOGRAMMAVOLUMI, posrect)
                        End If

                    End If

                    e.DrawText()

                    If GLOB_ISTEMASCURO Then
                        e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                    End If

                ElseIf e.ColumnIndex = COLONNA_NOME Then
                    Dim ptTagresult As Rectangle = Nothing
                    ptTagresult = e.SubItem.Bounds
                    e.DrawBackground()
                    e.DrawText()

                    ' The colour marker is a 6x6 square, 3 px from the left edge and centred
                    ' vertically; e.g. an 18 px row gives a Y offset of (18-6)/2 = 6.
                    ptTagresult.X += 3
                    ptTagresult.Width = 6
                    ptTagresult.Y += BTCint((ptTagresult.Height - 6) / 2)
                    ptTagresult.Height = 6

                    If Me.m_BTMercato.idSport = "7" Then
                        If Not Me.m_BTMercato.BTRunner(idclass_rb).SCN_Sfondo Is Nothing Then
                            e.Graphics.FillRectangle(Me.m_BTMercato.BTRunner(idclass_rb).SCN_Sfondo, ptTagresult)
                        Else
                            e.Graphics.FillRectangle(brushesSelezioni(idb0_mca + 1), ptTagresult)
                        End If
                    Else
                        ' Outside horse racing, markers exist only for the first 45 catalogue
                        ' positions, and later runners are drawn without one.
                        If (idb0_mca + 1) <= 45 Then
                            e.Graphics.FillRectangle(brushesSelezioni(idb0_mca + 1), ptTagresult)
                        End If
                    End If

                    ' The badge area is 30 px wide, ends 4 px from the right edge and is inset 4
                    ' px at top and bottom. It is filled and then labelled in a 7 pt font that is
                    ' disposed once the text is drawn.
                    If Not e.Item.SubItems(1).Tag Is Nothing AndAlso e.Item.SubItems(1).Tag = "I" Then
                        'disegno l'immagine
                        ptTagresult = e.SubItem.Bounds
                        ptTagresult.X += (ptTagresult.Width - 34)
                        ptTagresult.Width = 30
                        ptTagresult.Y += 4
                        ptTagresult.Height -= 8

                        e.Graphics.FillRectangle(BRUSHRISULTATOIMPOSSIBILE, ptTagresult)
                        Using fontBadge As New Font(Me.ListView1.Font.FontFamily.Name, 7, FontStyle.Regular)
                            e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_impossibile_Abbr, fontBadge, IdealTextBrush(BRUSHRISULTATOIMPOSSIBILE), ptTagresult, GLOB_sf_centrato)
                        End Using

                    ElseIf Not e.Item.SubItems(1).Tag Is Nothing AndAlso e.Item.SubItems(1).Tag = "A" Then
                        ptTagresult = e.SubItem.Bounds
                        ptTagresult.X += (ptTagresult.Width - 34)
                        ptTagresult.Width = 30
                        ptTagresult.Y += 4
                        ptTagresult.Height -= 8

                        e.Graphics.FillRectangle(BRUSHRISULTATOATTUALE, ptTagresult)
                        Using fontBadge As New Font(Me.ListView1.Font.FontFamily.Name, 7, FontStyle.Regular)
                            e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_attuale_Abbr, fontBadge, Brushes.Black, ptTagresult, GLOB_sf_centrato)
                        End Using
                    End If


                    ' A horse runner that has a bib image gets it drawn as a square as tall as the
                    ' cell, 4 px from the right edge.
                    If Me.m_BTMercato.idSport = "7" Then
                        If Me.m_BTMercato.pettorine IsNot Nothing Then
                            If Not Me.m_BTMercato.pettorine(idclass_rb) Is Nothing Then
                                ptTagresult = e.SubItem.Bounds
                                ptTagresult.X += (ptTagresult.Width - (ptTagresult.Height) - 4)
                                ptTagresult.Width = ptTagresult.Height
                                e.Graphics.DrawImage(Me.m_BTMercato.pettorine(idclass_rb), ptTagresult)
                            End If
                        End If
                    End If

                    If GLOB_ISTEMASCURO Then
                        e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                    End If

                ElseIf e.ColumnIndex = COLONNA_ID Then
                    e.DrawBackground()
                    ' The Id text is drawn top-centred at 8 pt, leaving room for the probability
                    ' bar below it.
                    e.Graphics.DrawString(e.Item.Text, New Font(Me.ListView1.Font.FontFamily.Name, 8, FontStyle.Regular), temaselezionato.brush_genericFG, e.Bounds, GLOB_sf_altocentro)
                    Dim rettBarraProb As New Rectangle
                    rettBarraProb = e.Bounds
                    ' The implied-probability bar is the cell width times 1 / best back price, 3
                    ' px high and 5 px above the bottom. E.g. a 55 px column at price 2.0 gives
                    ' 27.5, which CInt rounds to 28 px. A price of zero or less draws no bar.
                    If Me.m_BTMercato.BTRunner(idclass_rb).BestAvToBack > 0 Then
                        rettBarraProb.Width = CInt(rettBarraProb.Width * (1 / Me.m_BTMercato.BTRunner(idclass_rb).BestAvToBack))
                        rettBarraProb.Y += (rettBarraProb.Height - 5)
                        rettBarraProb.Height = 3
                        Dim ColoreSfondo As Brush = Nothing

                        If Me.m_BTMercato.idSport = "7" Then
                            If Me.m_BTMercato.BTRunner(idclass_rb).SCN_Sfondo IsNot Nothing Then
                                ColoreSfondo = Me.m_BTMercato.BTRunner(idclass_rb).SCN_Sfondo
                            End If
                        End If

                        ' The fallback colour is a strongly lightened selection colour for the
                        ' first 45 positions and LightCyan beyond them.
                        If ColoreSfondo Is Nothing Then
                            If idb0_mca + 1 <= 45 Then
                                ColoreSfondo = New SolidBrush(ControlPaint.Light(GetColoreSelezione(idb0_mca + 1), 0.95))
                            Else
                                ColoreSfondo = Brushes.LightCyan
                            End If
                        End If

                        e.Graphics.FillRectangle(ColoreSfondo, rettBarraProb)
                    End If

                    If GLOB_ISTEMASCURO Then
                        e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                    End If

                ElseIf e.ColumnIndex = COLONNA_MQP Then
                    ' QUOTE_MIGLIORI
                    If e.SubItem.Text.Length > 0 Then
                        ' The best-back cell becomes a button only when it has text and the market
                        ' is OPEN. The button rectangle is moved 5 px right and narrowed by 10 px,
                        ' and it turns hot with blue text when the mouse is over column 9 of this
                        ' row.
                        Dim ptTagresult As Rectangle
                        ptTagresult = e.Bounds
                        ptTagresult.X += 5
                        ptTagresult.Width -= COLONNA_MQB

                        If Me.m_BTMercato.btMarketbook.status = MarketStatus.OPEN Then
                            e.DrawBackground()
                            'pulsante hotspot
                            If Me.m_colonnamouse = 9 And Me.m_rigamouse = e.Item.Index Then
                                ButtonRenderer.DrawButton(e.Graphics, ptTagresult, PushButtonState.Hot)
                                e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                            Else
                                ButtonRenderer.DrawButton(e.Graphics, ptTagresult, PushButtonState.Normal)
                                e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                            End If
                        Else
                            lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                        End If

                    Else
                        lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                    End If
                ElseIf e.ColumnIndex = COLONNA_MQB Then
                    ' QUOTE_MIGLIORI
                    If Me.m_BTMercato.btMarketbook.status = MarketStatus.OPEN Then
                        ' The best-lay cell is drawn the same way, but here the market status is
                        ' tested before the cell text.
                        If e.SubItem.Text.Length > 0 Then
                            Dim ptTagresult As Rectangle
                            ptTagresult = e.Bounds
                            ptTagresult.X += 5
                            ptTagresult.Width -= COLONNA_MQB

                            e.DrawBackground()
                            'pulsante hotspot
                            If Me.m_colonnamouse = COLONNA_MQB And Me.m_rigamouse = e.Item.Index Then
                                ButtonRenderer.DrawButton(e.Graphics, ptTagresult, PushButtonState.Hot)
                                e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                            Else
                                ButtonRenderer.DrawButton(e.Graphics, ptTagresult, PushButtonState.Normal)
                                e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                            End If
                        Else
                            lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                        End If
                    Else
                        lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                    End If
                Else
                    lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub ListView1_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        ' The header painter receives the column's DisplayIndex, i.e. its on-screen position after
        ' any drag reordering, rather than its creation index.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub

    Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        Try
            If Me.modoHorseProperties Then
            Else
                ' Each column keeps its own toggle: None or Descending becomes Ascending, and
                ' Ascending becomes Descending.
                If ordinamento_LV(e.Column) = SortOrder.Descending Or ordinamento_LV(e.Column) = SortOrder.None Then
                    ordinamento_LV(e.Column) = SortOrder.Ascending
                Else
                    ordinamento_LV(e.Column) = SortOrder.Descending
                End If

                ' Create a comparer.
                Dim lvComparer As New clsListViewItemComparer(e.Column)
                ' Comparison is numeric for the Id, last price, minimum, available to back (index
                ' 8), available to lay, maximum, best back, best lay, volume and outcome columns;
                ' every other column compares as text.
                lvComparer.isDecimal = e.Column = COLONNA_ID Or e.Column = COLONNA_UQS Or e.Column = COLONNA_QMIN Or e.Column = 8 Or e.Column = COLONNA_DISPB Or e.Column = COLONNA_QMAX Or e.Column = COLONNA_MQP Or e.Column = COLONNA_MQB Or e.Column = COLONNA_VOLUME Or e.Column = COLONNA_ESITO
                lvComparer.sortOrder = ordinamento_LV(e.Column)

                ' Set the ListViewItemSorter property to a new ListViewItemComparer 
                ' object.
                Me.ListView1.ListViewItemSorter = lvComparer

                ' Call the sort method to manually sort.
                Me.ListView1.Sort()

                ' The sorter is cleared right after sorting, so later row updates do not re-sort
                ' the list automatically; the order holds until the next header click.
                Me.ListView1.ListViewItemSorter = Nothing
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnOnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        ' The topmost toggle changes only the running form; the INI value is written by the
        ' Closing and Closed handlers.
        Me.TSB_OnTop.Checked = Not Me.TSB_OnTop.Checked
        Me.TopMost = Me.TSB_OnTop.Checked
    End Sub

    Private Sub frmGenericList_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If Me.modoHorseProperties = False Then
            scriviChiaveINI("TopMostForms", "MarketDetail", CStr(IIf(Me.TSB_OnTop.Checked, "1", "0")))
        End If
    End Sub

    Private Sub frmGenericList_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Me.modoHorseProperties = False Then
            ' Restores the topmost state from the INI file, with "0" as the default so the form is
            ' not topmost; CBool must be able to convert the stored text.
            Me.TSB_OnTop.Checked = CBool(leggiChiaveINI("TopMostForms", "MarketDetail", "0"))
            Me.TopMost = Me.TSB_OnTop.Checked
            'finito per default=FALSE
        End If
    End Sub

    Private Sub ListView1_MouseMove(sender As Object, e As MouseEventArgs) Handles ListView1.MouseMove
        Try
            If Me.modoHorseProperties Then
            Else
                ' HitTest is called late-bound on sender. Only the best-back cell (index 9) and
                ' the best-lay cell become hot; any other position resets both fields to -1.
                Dim targetLV As ListViewHitTestInfo = sender.HitTest(e.X, e.Y)

                If targetLV IsNot Nothing AndAlso targetLV.Item IsNot Nothing Then
                    Me.m_rigamouse = targetLV.Item.Index

                    If targetLV.SubItem Is targetLV.Item.SubItems(9) Then
                        Me.m_colonnamouse = 9
                    ElseIf targetLV.SubItem Is targetLV.Item.SubItems(COLONNA_MQB) Then
                        Me.m_colonnamouse = COLONNA_MQB
                    Else
                        Me.m_rigamouse = -1
                        Me.m_colonnamouse = -1
                    End If
                Else
                    Me.m_rigamouse = -1
                    Me.m_colonnamouse = -1
                End If
                ' The whole list is repainted on every mouse move so the button hot state follows
                ' the pointer.
                sender.invalidate()
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    Private Sub ListView1_MouseLeave(sender As Object, e As EventArgs) Handles ListView1.MouseLeave
        ' Leaving the list clears the hot cell without repainting, so the buttons return to normal
        ' on the next repaint.
        Me.m_rigamouse = -1
        Me.m_colonnamouse = -1
    End Sub

    ''' <summary>
    ''' A click on a best-back or best-lay price places a bet at that price through the market
    ''' object, but only while the book is OPEN. A right click is passed as a flag to the placement
    ''' call.
    ''' </summary>
    Private Sub ListView1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDown
        Try
            If Me.modoHorseProperties Then
            Else
                If Me.m_BTMercato.btMarketbook.status = MarketStatus.OPEN Then

                    Dim targetLV As ListViewHitTestInfo = sender.HitTest(e.X, e.Y)

                    If targetLV IsNot Nothing AndAlso targetLV.Item IsNot Nothing Then
                        If targetLV.SubItem Is targetLV.Item.SubItems(9) Then
                            'BACK=QUOTAMIGLIOREPUNTA
                            Dim quota As Decimal
                            Dim stake As Decimal

                            quota = ValoreDecDaTXT(targetLV.SubItem.Text)
                            ' Prices below 1.01 are not sent for placement.
                            If CDbl(quota) >= 1.01 Then
                                'if aggiunta 25/05/2022 per evitare "quota non valida"
                                Dim idselezione As Integer
                                Dim lato As Side
                                ' The stake starts from the main form's back stake box and then
                                ' passes through the toolbar adjustment for the chosen side and
                                ' the key-modifier adjustment. idselezione is the row Tag, i.e.
                                ' the 1-based BTRunner index.
                                stake = ValoreDecDaTXT(GLOB_MAINFORM.TSPUNTAText.Text)
                                idselezione = BTCint(targetLV.Item.Tag)
                                ' With Abbina checked, a click on the best-back price bets BACK;
                                ' with Proponi checked it bets LAY.
                                If Me.TSB_Abbina.Checked Then
                                    lato = Side.BACK
                                Else
                                    lato = Side.LAY
                                End If
                                stake = ModificaStakeDaToolBar(Me.m_BTMercato.RigaLadderMax, lato, quota, stake, False)
                                stake = Me.m_BTMercato.GetValoreStakeModTasti(stake, idselezione, -1, getRigaQuota(quota, Me.m_BTMercato.RigaLadderMax = 349))

                                Me.m_BTMercato.MKT_gestisciPiazzaScommessa("", Me, quota, CInt(IIf(Me.TSB_Abbina.Checked, Side.BACK, Side.LAY)), stake, idselezione, e.Button = MouseButtons.Right, GLOB_MAINFORM.getTipoPersistenzaSel, False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)
                            End If
                        ElseIf targetLV.SubItem Is targetLV.Item.SubItems(COLONNA_MQB) Then
                            'LAY=QUOTA MIGLIORE BANCARE
                            Dim quota As Decimal
                            Dim stake As Decimal
                            quota = ValoreDecDaTXT(targetLV.SubItem.Text)
                            If CDbl(quota) >= 1.01 Then
                                Dim idSelezione As Integer
                                Dim lato As Side
                                ' The stake comes from the lay box, and the side mapping is the
                                ' reverse of the best-back cell: Abbina checked bets LAY,
                                ' otherwise BACK.
                                stake = ValoreDecDaTXT(GLOB_MAINFORM.TSBANCAText.Text)
                                idSelezione = BTCint(targetLV.Item.Tag)
                                If Not Me.TSB_Abbina.Checked Then
                                    lato = Side.BACK
                                Else
                                    lato = Side.LAY
                                End If
                                stake = ModificaStakeDaToolBar(Me.m_BTMercato.RigaLadderMax, lato, quota, stake, False)
                                stake = Me.m_BTMercato.GetValoreStakeModTasti(stake, idSelezione, Side.BACK, getRigaQuota(quota, Me.m_BTMercato.RigaLadderMax = 349))
                                Me.m_BTMercato.MKT_gestisciPiazzaScommessa("", Me, quota, CInt(IIf(Me.TSB_Abbina.Checked = False, Side.BACK, Side.LAY)), stake, idSelezione, e.Button = MouseButtons.Right, GLOB_MAINFORM.getTipoPersistenzaSel, False, BTOptions.Trading.CANCELLA_NONABB_SELEZIONE, False, False, False)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub ToolStripSeparator2_Paint(sender As Object, e As PaintEventArgs) Handles ToolStripSeparator1.Paint, ToolStripSeparator2.Paint, ToolStripSeparator3.Paint, ToolStripSeparator4.Paint

        ' In the dark theme these separators paint their own background and a vertical line at
        ' mid-width, from y 4 down to 8 px above the bottom.
        If GLOB_ISTEMASCURO Then
            e.Graphics.FillRectangle(New SolidBrush(CType(sender, Object).BackColor), e.ClipRectangle)
            e.Graphics.DrawLine(temaselezionato.menuItemSeparator, CInt(e.ClipRectangle.Width / 2), 4, CInt(e.ClipRectangle.Width / 2), e.ClipRectangle.Height - 8)
        End If
    End Sub

    Private Sub TSB_Abbina_Click(sender As Object, e As EventArgs) Handles TSB_Abbina.Click, TSB_Proponi.Click
        ' Both buttons are cleared and the clicked one is checked, so exactly one of Abbina and
        ' Proponi stays checked after a click.
        Me.TSB_Abbina.Checked = False
        Me.TSB_Proponi.Checked = False
        CType(sender, Object).checked = True
    End Sub

    Private Sub frmGenericList_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' In the dark theme a resize forces the list to redraw beyond its header area.
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(Me.ListView1)
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' The custom toolbar renderer is installed after the base OnLoad, so the Load handler has
        ' already run by then.
        Me.ToolStrip1.Renderer = New clBTRender()
    End Sub

    Private Sub m_BTMercato_EventoResetModoSimulazione(ByRef sender As Object) Handles m_BTMercato.EventoResetModoSimulazione
        'GESTIONE STRINGA SIMULAZIONE
        Me.TSL_Simulation.Visible = ModoSIMULAZIONE
        ToolStripSeparator5.Visible = ModoSIMULAZIONE
    End Sub

    Private Sub TSBRipristina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBRipristina.Click
        ' Returns every column to its creation order; the new order is saved only when the form is
        ' next closed.
        For c = 0 To Me.ListView1.Columns.Count - 1
            Me.ListView1.Columns(c).DisplayIndex = c
        Next

    End Sub

    Private Sub m_BTMercato_RaceStatusChanged(ByRef sender As Object) Handles m_BTMercato.RaceStatusChanged
        ' The status text is always updated, but its visibility is managed only for sports "7" and
        ' "4339", where DATA_UNAVAILABLE hides the label.
        Me.TSL_RaceStatus.Text = Me.m_BTMercato.MKT_RaceStatus.ToString
        If Me.m_BTMercato.idSport = "7" Or Me.m_BTMercato.idSport = "4339" Then
            Me.TSL_RaceStatus.Visible = (Me.m_BTMercato.MKT_RaceStatus.ToString <> "DATA_UNAVAILABLE")
        End If
    End Sub
    Private Sub m_BTMercato_DivieneAperto(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_BTMercato.DivieneAperto
        Me.TSB_Abbina.Enabled = True
        Me.TSB_Proponi.Enabled = True
    End Sub
    Private Sub m_BTMercato_DivieneSospeso(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_BTMercato.DivieneSospeso
        Me.TSB_Abbina.Enabled = False
        Me.TSB_Proponi.Enabled = False
    End Sub
    Private Sub m_BTMercato_DivieneChiuso(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_BTMercato.DivieneChiuso
        Me.TSB_Abbina.Enabled = False
        Me.TSB_Proponi.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets up the results receiver, double buffering and theme; SetdatiMercato must follow before
    ''' the form receives market data.
    ''' </summary>
    Public Sub New(ByRef ricevitoreris As cl_ricevitoreRIS)

        ' This call is required by the designer.
        InitializeComponent()

        Me.m_RicevitoreRis = ricevitoreris
        ' DoubleBuffered is protected on Control, so it is set through reflection to reduce
        ' flicker from the frequent invalidations on mouse moves and data updates.
        Me.ListView1.[GetType]().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Me.ListView1, True, Nothing)
        '
        'add any initialization after the InitializeComponent() call.
        '
        If GLOB_ISTEMASCURO Then

            ' The dark theme gets a dark title bar, the application colour scheme and inverted
            ' toolbar icons.
            Call modDark.UseImmersiveDarkMode(Me.Handle, True)
            Call modOpzioni.ApplicaSchemaColori(Me, Me.Controls)

            Me.TSB_OnTop.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
            Me.TSBRipristina.Image = InvertImageColors(My.Resources.RisorseBT._16_restore_default)
        Else
            Me.TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost
            Me.TSBRipristina.Image = My.Resources.RisorseBT._16_restore_default

        End If

        Me.TSL_Simulation.Text = My.Resources.RisorseBT.Simul_Attivata
        ' The simulation label text and colour are fixed here; only its visibility changes later.
        Me.TSL_Simulation.BackColor = Color.DarkOrange

        If GLOB_ISTEMASCURO Then
            ' Grid lines are turned off in the dark theme because DrawSubItem draws cell borders
            ' with the theme's grid pen instead.
            Me.ListView1.GridLines = False
        End If
    End Sub

    ''' <summary>
    ''' The idsport argument is not consulted. The reload depends on this market's sport, and the
    ''' table is rewritten in every case, even for sports with no cached results.
    ''' </summary>
    Private Sub m_RicevitoreRis_RisultatiVariati(ByRef sender As Object, idsport As String) Handles m_RicevitoreRis.RisultatiVariati
        'ricezione nuovi risultati
        If Me.m_BTMercato.idSport = "1" Then
            'recupero info visualizzare
            Me.risCalcio = getRisBTEvento(Me.ideventoris)
        ElseIf Me.m_BTMercato.idSport = "2" Or Me.m_BTMercato.idSport = "7522" Then
            'recupera info visualizzare
            Me.risTB = getTBResultsByEventID(Me.ideventoris)
        End If
        AggiornaDatiTabella()

    End Sub
End Class
