' Handles the menu and toolbar commands of the market monitor form. Each command reads the market
' id from the Tag of subitem 3 of a list row and turns it into a market object. It then passes the
' work to that market, to a shared signal or list form, or to the main form. Several handlers need
' exactly one selected row and do nothing otherwise. The strategy slot buttons set
' m_currentStrategySlot and re-run EventoElaboratoBookMercato on every monitored market, while the
' race-timer event changes a single cell's Tag and repaints only that cell.
Imports System.Reflection
Imports BetfairNG
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache.MarketData
Imports Betfair.ESAClient.Orders
Imports Betfair.ESAClient.Stream
Imports System.Threading
Imports MailKit.Security
Imports MarketMonitor
Imports BfLib

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

#Region "VARIABILI"


#End Region

    Private Sub CreaSegnaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreaSegnaleToolStripMenuItem.Click
        Try
            ' With zero or several rows selected the command does nothing, so a signal is only
            ' ever created for one market.
            If lvmonitor.SelectedItems.Count <> 1 Then
                Exit Sub
            End If
            ' getBTMercatobyID can return Nothing when the row's market is no longer in the list,
            ' hence the check before the signal manager is called.
            Dim bm As clsBTMercato = getBTMercatobyID(lvmonitor.SelectedItems(0).SubItems(3).Tag)
            If bm IsNot Nothing Then
                'gestore segnali
                GLOB_GestoreSegnali.CreaSegnale(bm.btMarketcatalogue, Me)

            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub AggiungeIMercatiConMieScommesseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AggiungeIMercatiConMieScommesseToolStripMenuItem.Click
        AddMonitorMiei()
    End Sub

    Private Sub AggiungiIMercatiConSegnaliValidiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AggiungiIMercatiConSegnaliValidiToolStripMenuItem.Click
        AddMonitorSegnali()
    End Sub


    ''' <summary>
    ''' The market id comes from the Tag of the clicked item itself, not from the list selection.
    ''' The shared list form is created the first time it is needed and reused after that.
    ''' </summary>
    Private Sub MostraSegnaliMercatoTSMI_Click(sender As Object, e As EventArgs) Handles MostraSegnaliMercatoTSMI.Click
        Try
            If GLOB_frmSegnaliLista Is Nothing Then GLOB_frmSegnaliLista = New frmSegnaliLista
            GLOB_frmSegnaliLista.Show()
            GLOB_frmSegnaliLista.BringToFront()
            GLOB_frmSegnaliLista.MostraSegnaliDiMercato(sender.tag)
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all five strategy buttons, and they act as a radio group: all are
    ''' unchecked, then only the sender is checked. The sender's Tag becomes the current slot
    ''' number, which also appears in the strategy column header.
    ''' </summary>
    Private Sub TSBStrat1_Click(sender As Object, e As EventArgs) Handles TSBStrat1.Click, _
        TSBStrat2.Click, TSBStrat3.Click, TSBStrat4.Click, TSBStrat5.Click
        Try
            TSBStrat1.Checked = False
            TSBStrat2.Checked = False
            TSBStrat3.Checked = False
            TSBStrat4.Checked = False
            TSBStrat5.Checked = False
            sender.checked = True
            m_currentStrategySlot = sender.tag
            CHStrategia.Text = My.Resources.RisorseBT.Strategia & " [" & m_currentStrategySlot.ToString & "]"
            ' Every market with monitor set is processed again, so its strategy columns are
            ' recomputed for the new slot. Markets that are not monitored are left as they are.
            For Each bm As clsBTMercato In BTListaMercati.FindAll(Function(m) m.monitor)
                EventoElaboratoBookMercato(bm)
            Next
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub IPulsantiStrategiaTSMI_Click(sender As Object, e As EventArgs) Handles IPulsantiStrategiaTSMI.Click
        ' Only the check state flips here; this handler starts no other work.
        IPulsantiStrategiaTSMI.Checked = Not IPulsantiStrategiaTSMI.Checked
    End Sub


    Private Sub WatchlistToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TabMercatiTSMI.Click
        Try
            ' The wl flag is toggled separately on each selected market, so a mixed selection
            ' flips each one its own way instead of setting all to one value. Rows whose market
            ' can't be found are skipped.
            For Each li As ListViewItem In lvmonitor.SelectedItems
                Dim bm As clsBTMercato = getBTMercatobyID(li.SubItems(3).Tag)
                If bm Is Nothing Then Continue For
                bm.wl = Not bm.wl
            Next
            ' GLOB_PrenotaVariazioneWL is raised only when something was selected, and the list is
            ' invalidated so the new flags are drawn.
            If lvmonitor.SelectedItems.Count > 0 Then
                GLOB_PrenotaVariazioneWL = True
                lvmonitor.Invalidate()
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    Private Sub DutchingTSMI_Click(sender As Object, e As EventArgs) Handles DutchingTSMI.Click
        Try
            If lvmonitor.SelectedItems.Count <> 1 Then Exit Sub
            Dim bm As clsBTMercato = getBTMercatobyID(lvmonitor.SelectedItems(0).SubItems(3).Tag)
            If bm Is Nothing Then Exit Sub
            ' Dutching runs only for a single resolved market, with the form as owner and the
            ' fixed arguments True, "" and 0D.
            bm.Dutching(Me, True, "", 0D)
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub ScommesaMultiplaTSMI_Click(sender As Object, e As EventArgs) Handles ScommesaMultiplaTSMI.Click
        Try
            If lvmonitor.SelectedItems.Count <> 1 Then Exit Sub
            Dim bm As clsBTMercato = getBTMercatobyID(lvmonitor.SelectedItems(0).SubItems(3).Tag)
            If bm Is Nothing Then Exit Sub
            ' Same single-selection rule as dutching, passing the form as owner and True.
            bm.ScommessaMultipla(Me, True)
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub TSB_Nota_Click(sender As Object, e As EventArgs) Handles TSB_Nota.Click
        ' PerformClick sends the toolbar button through the edit-note menu item, so both share one
        ' code path.
        EditaNotaMercatoToolStripMenuItem.PerformClick()
    End Sub

#Region "EVENTI"
    ''' <summary>
    ''' The market arrives as sender. On racestop the race-status cell's Tag is set to 0, otherwise
    ''' to the market's RACE_percent. Only that cell's bounds are invalidated, so the list is not
    ''' redrawn as a whole.
    ''' </summary>
    Private Sub EventoRaceTimerTick(ByRef sender As Object, racestop As Boolean, racestart As Boolean)
        Try
            ' A negative column index means the race-status column is not in the list, so there is
            ' nothing to update.
            If COLONNARACESTATUS <= -1 Then Exit Sub
            Dim bm As clsBTMercato = sender
            If bm.monitor = False Then Exit Sub
            If lvmonitor.Items.Count = 0 Then Exit Sub
            Dim li As ListViewItem
            'se lagrimento è in corso
            If m_eliminazioneincorso Or m_indiciaggiornati = False Then
                li = GetLVItembyTag(lvmonitor, bm.idMercato)
            Else
                li = lvmonitor.Items(bm.indiceMonitor)
            End If
            If li IsNot Nothing Then
                If racestop Then
                    li.SubItems(COLONNARACESTATUS).Tag = 0
                Else
                    li.SubItems(COLONNARACESTATUS).Tag = bm.RACE_percent
                End If
                lvmonitor.Invalidate(li.SubItems(COLONNARACESTATUS).Bounds)
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Walks every row, not just the selection. For each market whose book status is CLOSED, it
    ''' switches off all strategy executors, clears their strategy and blanks whichever strategy,
    ''' state and log columns are shown.
    ''' </summary>
    Private Sub AnnullaSuMercatiChiusiTSMI_Click(sender As Object, e As EventArgs) Handles AnnullaSuMercatiChiusiTSMI.Click
        Try
            For Each li As ListViewItem In lvmonitor.Items
                Dim bm As clsBTMercato = getBTMercatobyID(li.SubItems(3).Tag)
                If bm Is Nothing Then Continue For
                If bm.btMarketbook.status = MarketStatus.CLOSED Then
                    For Each es As clsEsecutoreStrat In bm.EsecutoriStrategia
                        es.StatoStrategia = False
                        ' Strategia is indexed with False, and only a value that is set gets reset
                        ' to Nothing.
                        If es.Strategia(False) IsNot Nothing Then
                            es.Strategia(False) = Nothing
                        End If
                    Next
                    ' Each column index is -1 when that column is absent, so it is checked before
                    ' the subitem is touched.
                    If COLONNASTRAT > -1 Then SetLVSubItem(li.SubItems(COLONNASTRAT), "")
                    If COLONNASTATOSTRAT > -1 Then SetLVSubItem(li.SubItems(COLONNASTATOSTRAT), "")
                    If COLONNALOGSTRAT > -1 Then SetLVSubItem(li.SubItems(COLONNALOGSTRAT), "")
                End If
            Next

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub frmMonitorMercati_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Graphics resources are released only when the form is disposed.
        DisposeGraphicsResources()
    End Sub

    ''' <summary>
    ''' Opens the selected market in its own window through the main form, passing the Tags of
    ''' subitems 2, 0 and 3, an empty string as the fourth argument and the undefined mode. After
    ''' the await the monitor comes back to the front. Errors are logged and shown in a message box.
    ''' </summary>
    Private Async Sub TSB_ApriMercato_Click(sender As Object, e As EventArgs) Handles TSB_ApriMercato.Click
        Try
            If lvmonitor.SelectedItems.Count = 1 Then
                Await GLOB_MAINFORM.creaFinestraMercato(lvmonitor.SelectedItems(0).SubItems(2).Tag, lvmonitor.SelectedItems(0).SubItems(0).Tag, lvmonitor.SelectedItems(0).SubItems(3).Tag, "", "", modMain.modoFinMercato.indefinito)
                BringToFront()
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, mb)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same as the toolbar button, except that it passes "TP_Griglia" as the fourth argument
    ''' instead of an empty string.
    ''' </summary>
    Private Async Sub ApriMercatoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApriMercatoTSMI.Click
        Try
            If lvmonitor.SelectedItems.Count = 1 Then
                Await GLOB_MAINFORM.creaFinestraMercato(lvmonitor.SelectedItems(0).SubItems(2).Tag, lvmonitor.SelectedItems(0).SubItems(0).Tag, lvmonitor.SelectedItems(0).SubItems(3).Tag, "TP_Griglia", "", modMain.modoFinMercato.indefinito)
                BringToFront()
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, mb)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
        End Try
    End Sub
End Class
