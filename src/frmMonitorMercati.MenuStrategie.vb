' Handles the market monitor form's strategy menu, its close behaviour, the simulation reset and
' the refresh of per-market columns in the list view lvmonitor. A strategy menu click reads a
' strategy file once, gives each selected market its own clone and applies it. It then refreshes
' the list and recolours the rows. m_applicazionemassivaincorso is set during the bulk apply so
' that ColoraMercatiSlave skips its work until the end. The other routines find each row's market,
' either by the tag on sub-item 3, by the row tag, or by the market's stored monitor index, and
' rewrite the cells of whichever optional columns exist.
Imports SyriRen.modApiBetfairRace
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while a strategy is being applied to several selected markets. ColoraMercatiSlave
    ''' returns at once while it is set.
    ''' </summary>
    Private m_applicazionemassivaincorso As Boolean
    ''' <summary>
    ''' When False, AggiornaCompetitionERaceStatus finds rows by tag instead of trusting each
    ''' market's indiceMonitor.
    ''' </summary>
    Private m_indiciaggiornati As Boolean
    ''' <summary>
    ''' While True, row positions may be shifting, so rows are found by tag rather than by index.
    ''' </summary>
    Private m_eliminazioneincorso As Boolean

    ''' <summary>
    ''' INI section that holds the saved form width and height.
    ''' </summary>
    Private Const MONITORSECT As String = "MarketMonitor"

    ''' <summary>
    ''' The clicked menu item's Tag carries the path of a strategy file. Nothing happens unless at
    ''' least one row is selected. A missing or empty path still refreshes the list.
    ''' </summary>
    Private Sub MenuStrategie_Clicked(sender As Object, e As EventArgs)
        Try
            If lvmonitor.SelectedItems.Count > 0 Then
                Me.m_applicazionemassivaincorso = True
                Dim tagvalue As String = CStr(DirectCast(sender, ToolStripItem).Tag)
                If tagvalue.Length > 0 AndAlso IO.File.Exists(tagvalue) Then
                    ' The file is read once. Each market then gets its own Clone, so strategy
                    ' state is not shared between markets.
                    Dim strtg As clStrategia = LeggiStrategiaDaFile(tagvalue)
                    If strtg IsNot Nothing Then
                        For Each itm As ListViewItem In lvmonitor.SelectedItems
                            ' The market id is taken from the Tag of sub-item 3, not from the
                            ' row's own Tag.
                            Dim btm As clsBTMercato = getBTMercatobyID(itm.SubItems(3).Tag)
                            If btm IsNot Nothing Then
                                Dim newstrtg As clStrategia = strtg.Clone
                                ' The strategy goes into m_currentStrategySlot when
                                ' IPulsantiStrategiaTSMI is checked, otherwise into slot 0. Only a
                                ' result above zero triggers the book-processed handling for that
                                ' market.
                                If btm.ApplicaEdEseguiStrat(IIf(Me.IPulsantiStrategiaTSMI.Checked, m_currentStrategySlot, 0), newstrtg, True, False, True, False) > 0 Then
                                    EventoElaboratoBookMercato(btm)
                                End If
                            End If
                        Next
                    End If
                End If
                ' ESA subscriptions are renewed only when ESA mode is on and a resubscription has
                ' been booked.
                If modOpzioni.BTOptions.Betfair.modoESA Then
                    If GLOB_PrenotaSottoscrizioneESA Then
                        ResubscribeMarkets()
                    End If
                End If
                MonitorAggiornaLista()
                ' The flag is cleared before ColoraMercatiSlave, because that method returns
                ' immediately while the flag is set.
                Me.m_applicazionemassivaincorso = False
                ColoraMercatiSlave()
            End If
        Catch exc As Exception
            ' The flag is reset on error too; otherwise slave colouring would stay disabled.
            Me.m_applicazionemassivaincorso = False
            Dim mtd As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(exc, mtd)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is cancelled, and the form is only hidden, so it keeps its state and can be shown
    ''' again.
    ''' </summary>
    Private Sub frmMonitorMercati_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            ' The form is restored from minimized first, so the saved width and height are the
            ' normal size. DoEvents lets the state change apply before the size is read.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
                Application.DoEvents()
            End If
            scriviChiaveINI(MONITORSECT, "FormWidth", Me.Width.ToString)
            scriviChiaveINI(MONITORSECT, "FormHeight", Me.Height.ToString)
            Me.Hide()
            e.Cancel = True
        Catch exc As Exception
            Dim mtd As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mtd.ReflectedType.FullName, mtd.Name, String.Join(",", mtd.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the simulation label and rewrites every row's counters. It also blanks the
    ''' P&amp;L and cash-out cells and sets the title and status bar colour for the current mode.
    ''' </summary>
    Public Sub resetSimulazione()
        Try

            TSL_Simulation.Visible = ModoSIMULAZIONE

            For Each lvi As ListViewItem In lvmonitor.Items
                Dim btm As clsBTMercato = getBTMercatobyID(lvi.SubItems(3).Tag)
                If btm IsNot Nothing Then
                    ' A column constant of -1 means that column is absent, so it is skipped. Order
                    ' counts come from the market's first runner, BTRunner(0). The last argument
                    ' is true only when the count is above zero.
                    If COLONNASCOMM_NA > -1 Then SetLVSubItem(lvi.SubItems(COLONNASCOMM_NA), btm.BTRunner(0).NroScNonAbbinate.ToString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, btm.BTRunner(0).NroScNonAbbinate > 0)
                    If COLONNASCOMM_AP > -1 Then SetLVSubItem(lvi.SubItems(COLONNASCOMM_AP), btm.BTRunner(0).NroScAbbinateParzialmente.ToString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, btm.BTRunner(0).NroScAbbinateParzialmente > 0)
                    If COLONNASCOMM_A > -1 Then SetLVSubItem(lvi.SubItems(COLONNASCOMM_A), btm.BTRunner(0).NroScAbbinateTotalmente.ToString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, btm.BTRunner(0).NroScAbbinateTotalmente > 0)
                    ' The pending-order and stop-loss columns show counts from the market's own
                    ' lists.
                    If COLONNASCOMM_TR > -1 Then SetLVSubItem(lvi.SubItems(COLONNASCOMM_TR), btm.mkt_pendingOrders.Count.ToString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, btm.mkt_pendingOrders.Count > 0)
                    If COLONNASCOMM_SL > -1 Then SetLVSubItem(lvi.SubItems(COLONNASCOMM_SL), btm.mkt_stopLosses.Count.ToString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, btm.mkt_stopLosses.Count > 0)
                    If modOpzioni.BTOptions.Betfair.modoESA Then
                        If COLONNALASTAGG > -1 Then
                            ' In ESA mode the last-update cell stays blank while ESA_MarketChanged
                            ' still holds the default date. Otherwise its time is shown.
                            If btm.ESA_MarketChanged = Nothing Then
                                SetLVSubItem(lvi.SubItems(COLONNALASTAGG), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)
                            Else
                                SetLVSubItem(lvi.SubItems(COLONNALASTAGG), btm.ESA_MarketChanged.ToLongTimeString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)
                            End If
                        End If
                    Else
                        ' Outside ESA mode the time of the last book update is shown instead.
                        If COLONNALASTAGG > -1 Then SetLVSubItem(lvi.SubItems(COLONNALASTAGG), btm.ultimoAggBook.ToLongTimeString, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)
                    End If
                    ' The min P&L, max P&L and cash-out cells are emptied.
                    If COLONNAMINPL > -1 Then SetLVSubItem(lvi.SubItems(COLONNAMINPL), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                    If COLONNAMAXPL > -1 Then SetLVSubItem(lvi.SubItems(COLONNAMAXPL), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                    If COLONNACASHOUT > -1 Then SetLVSubItem(lvi.SubItems(COLONNACASHOUT), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)


                End If
            Next
            'aggiungo dettaglio modalita' simulazione
            If ModoSIMULAZIONE And Not NoSimulationDetails Then
                ' The title gets a simulation suffix and the status strip turns orange only when
                ' simulation is on and details are not suppressed.
                Me.Text = My.Resources.RisorseBT.TITOLO_F_Monitor_Mercati & " | " & My.Resources.RisorseBT.Simul_Attivata
                Me.StatusStrip1.BackColor = Color.DarkOrange
            Else
                Me.Text = My.Resources.RisorseBT.TITOLO_F_Monitor_Mercati
                Me.StatusStrip1.BackColor = SystemColors.Control
            End If

        Catch exc As Exception
            Dim mtd As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mtd.ReflectedType.FullName, mtd.Name, String.Join(",", mtd.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Paints the market cell, sub-item 3, pink when STRTG_CoinvoltoInStratAltriMKT reports that
    ''' the market takes part in strategies of other markets. Otherwise it gets the theme colours,
    ''' and so does a row whose market is not found. Here the market is found through the row's own
    ''' Tag.
    ''' </summary>
    Private Sub ColoraMercatiSlave()
        Try
            If m_applicazionemassivaincorso Then Return
            For Each lvi As ListViewItem In lvmonitor.Items
                Dim lstIDsSlaves As New List(Of String)
                Dim btm As clsBTMercato = getBTMercatobyID(lvi.Tag)
                If btm IsNot Nothing Then
                    Dim x As String = ""
                    If btm.STRTG_CoinvoltoInStratAltriMKT(x, lstIDsSlaves) Then
                        SetLVSubItem(lvi.SubItems(3), lvi.SubItems(3).Text, Color.Pink, Color.Black)
                    Else
                        SetLVSubItem(lvi.SubItems(3), lvi.SubItems(3).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)
                    End If
                Else
                    SetLVSubItem(lvi.SubItems(3), lvi.SubItems(3).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)
                End If
            Next
        Catch exc As Exception
            Dim mtd As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mtd.ReflectedType.FullName, mtd.Name, String.Join(",", mtd.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Fills the competition and race-status columns for every market whose monitor flag is set.
    ''' </summary>
    Private Sub AggiornaCompetitionERaceStatus()
        Try
            For Each btm As clsBTMercato In modMain.BTListaMercati
                If btm.monitor Then
                    Dim lvi As ListViewItem
                    ' The stored indiceMonitor is used only when indices are current and no
                    ' deletion is running. In any other case the row is searched by market id.
                    If Me.m_eliminazioneincorso Or Not Me.m_indiciaggiornati Then
                        lvi = modMain.GetLVItembyTag(Me.lvmonitor, btm.idMercato)
                    Else
                        lvi = Me.lvmonitor.Items(btm.indiceMonitor)
                    End If
                    If lvi IsNot Nothing Then
                        With btm
                            If COLONNACOMPETITION > -1 Then
                                ' The competition name is used first and the event venue second.
                                ' If neither is available, the cell keeps its previous text.
                                If .btMarketcatalogue.competition IsNot Nothing Then
                                    SetLVSubItem(lvi.SubItems(COLONNACOMPETITION), .btMarketcatalogue.competition.name, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)
                                ElseIf .btMarketcatalogue.[event].venue <> "" Then
                                    SetLVSubItem(lvi.SubItems(COLONNACOMPETITION), .btMarketcatalogue.[event].venue, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto)
                                End If
                            End If
                            If COLONNARACESTATUS > -1 Then
                                ' Race status is shown only for sport ids "4339" and "7". For
                                ' example, a market with status OFF gets a light green background
                                ' and black text, and all other statuses use the theme colours.
                                ' Markets of other sports get an empty cell.
                                If .idSport = "4339" Or .idSport = "7" Then
                                    SetLVSubItem(lvi.SubItems(COLONNARACESTATUS), .MKT_RaceStatus.ToString, IIf(.MKT_RaceStatus = modApiBetfairRace.RaceStatus.OFF, Color.LightGreen, temaSelezionato.listvwSfondo), IIf(.MKT_RaceStatus = modApiBetfairRace.RaceStatus.OFF, Color.Black, temaSelezionato.listviewTesto))
                                Else
                                    SetLVSubItem(lvi.SubItems(COLONNARACESTATUS), "")
                                End If
                            End If
                        End With
                    End If
                End If
            Next
        Catch exc As Exception
            Dim mtd As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mtd.ReflectedType.FullName, mtd.Name, String.Join(",", mtd.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
