' Holds the market monitor window's handlers for its look, its row context menu, drag and drop, a
' timer for the totals, results updates and the favourites window. Rows are matched to markets
' through Tag values: SubItems(3).Tag holds the market id and SubItems(0).Tag the event id.
' Whenever rows change position, AggiornaIndiciMercati must run so that each monitored market's
' indiceMonitor again matches its row. Every handler catches its own exceptions and passes them to
' LogError, so a failure stops only the current action and does not close the form.
Imports System.Net.Mail
Imports System.Web
Imports ScottPlot
Imports VB = Microsoft.VisualBasic
Imports Betfair.ESAClient.Protocol
Imports System.Threading
Imports System.Drawing.Drawing2D

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

#Region "Eventi che veicolano il cambiamento dell'aspetto della finestra"

    ''' <summary>
    ''' Acts only when the form becomes visible in the dark theme; hiding the form or using the
    ''' light theme skips the redraw.
    ''' </summary>
    Private Sub frmMonitorMercati_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles Me.VisibleChanged
        Try
            'rinfresco l'aspetto della listbox se c'è bisogno...lo faccio in quanto per qualche motivo se imposto a me il temasc
            'questo non si propaga al controllo listbox
            If Me.Visible Then
                If GLOB_ISTEMASCURO Then
                    forzaRidisegnoOltreHeader(Me.lvmonitor)
                End If
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    'all'avvio aggiorniamo la toolstrip
    Protected Overrides Sub OnLoad(e As EventArgs)
        ' The base Load runs first. Each strip and menu then gets its own new clBTRender instance
        ' before the graphic resources are set up.
        MyBase.OnLoad(e)
        Me.ToolStrip1.Renderer = New clBTRender()
        Me.StatusStrip1.Renderer = New clBTRender()
        Me.MenuStrategie.Renderer = New clBTRender()
        Me.ContextMenuStrip1.Renderer = New clBTRender()
        initializeGraphicResources()
    End Sub

#End Region

    Private Sub DettagliCoinvolgimentoInStrategiaTSMI_Click(sender As Object, e As EventArgs) Handles DettagliCoinvolgimentoInStrategiaTSMI.Click
        Try
            ' The message text comes from the clicked item's Tag, so that Tag must be filled
            ' before the menu opens. The involvement list is then replaced with an empty one.
            ShowBT_MSGBOX(Me, sender.tag, My.Resources.RisorseBT.Mercato_Dettagli_Coinvolgimento_In_Strategia_Titolo, BTMSGBoxIcon.info, "", "", Nothing, 0, 0, True, "")
            m_mercati_coinvolgimento = New List(Of String)
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub EditaNotaMercatoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditaNotaMercatoToolStripMenuItem.Click
        Try
            ' Works only on a single selected row; with no selection or several rows it does
            ' nothing, and a market id with no match is ignored.
            If lvmonitor.SelectedItems.Count = 1 Then
                'ricavo l'evento associato alla riga (l'indice in teoria dovrebbe funzionamre però confido di più sul tag piuttosto che su un indice che variae)
                Dim mercato As clsBTMercato = getBTMercatobyID(lvmonitor.SelectedItems(0).SubItems(3).Tag)
                If mercato IsNot Nothing Then
                    mercato.EditaNota(Me)
                End If
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Only markets with monitor = True are visited. For each one, getLVItembyTag finds the row
    ''' holding its id. A market without a row gets -1, so no stale index survives. Example: moving
    ''' the row at index 4 to index 1 shifts the markets that were at 1 to 3 down to 2 to 4.
    ''' </summary>
    Public Sub AggiornaIndiciMercati()
        Try
            Dim item As ListViewItem
            'aggiorno gli indici delle righe associate ai mercati
            For Each m As clsBTMercato In BTListaMercati.FindAll(Function(r) r.monitor = True)
                'cerco la riga associata al mercato
                item = getLVItembyTag(Me.lvmonitor, m.idMercato)
                If item IsNot Nothing Then
                    m.indiceMonitor = item.Index
                Else
                    m.indiceMonitor = -1
                End If
            Next
            ' The flag is set only after the loop ends; an exception skips it.
            m_indiciaggiornati = True
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub ChiudiMercatoTSMI_Click(sender As Object, e As EventArgs) Handles ChiudiMercatoTSMI.Click
        Try
            ' Records whether any window was closed, so the repaint and BringToFront run only in
            ' that case.
            Dim aggiornagr As Boolean = False
            For Each itm As ListViewItem In lvmonitor.SelectedItems
                'singolo mercato monitorato
                Dim idmercato As String = itm.SubItems(3).Tag
                'tento di chiudere i mercati eventualmente aperti
                'scorro tutti i form mercato attivi
                For Each _
                    frm As frmMercato _
                    In System.Windows.Forms.Application.OpenForms.OfType(Of frmMercato).ToList
                    ' A window closes only when both its market id and its event id match the row.
                    ' The loop walks a ToList snapshot because closing a form removes it from
                    ' OpenForms during the loop.
                    If (frm.FRMMKT_idMercato = idmercato) And (frm.FRMMKT_idevento = itm.SubItems(0).Tag) Then
                        frm.Close()
                        aggiornagr = True
                    End If
                Next
            Next
            If aggiornagr Then
                lvmonitor.Invalidate()
                Me.BringToFront()
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub tmr_totali_Tick(sender As Object, e As EventArgs) Handles tmr_totali.Tick
        Try
            ' Runs when an update has been booked or when more than 15 seconds have passed since
            ' the last run. Example: last run at 10:00:00 and a tick at 10:00:16 gives 16 > 15, so
            ' it runs. The flag is cleared before the work, but the timestamp is set only after
            ' it, so an exception makes the next tick try again.
            If m_prenotati_totali Or ((Now - m_last_aggtotali).TotalSeconds > 15) Then
                m_prenotati_totali = False
                CalcoloPLChiusiECashout()
                scriviNumeroMercatiMonitorati()
                m_last_aggtotali = Now
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub InformazioniMercatoTSMI_Click(sender As Object, e As EventArgs) Handles InformazioniMercatoTSMI.Click
        Try
            If Me.lvmonitor.SelectedItems.Count = 1 Then
                'ricavo l'evento associato alla riga (l'indice in teoria dovrebbe funzionamre però confido di più sul tag piuttosto che su un indice che variae)
                Dim mercato As clsBTMercato = getBTMercatobyID(Me.lvmonitor.SelectedItems(0).SubItems(3).Tag)
                If mercato IsNot Nothing Then mercato.showInfoMKT()
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#Region "Drag & Drop"

    Private Sub lvmonitor_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lvmonitor.ItemDrag
        Try
            'se c'è effettivamente una riga
            If sender.selecteditems.count = 1 Then
                ' A drag starts only for exactly one selected row. The row object itself travels
                ' under the custom ListViewItem format, and the drag is offered as a move.
                sender.DoDragDrop(New System.Windows.Forms.DataObject("System.Windows.Forms.ListViewItem", sender.selecteditems(0)), DragDropEffects.Move)
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub lvmonitor_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lvmonitor.DragEnter
        Try
            ' Accepts an internal row or plain text from outside. Any other data shows the no-drop
            ' cursor.
            If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem") Or e.Data.GetDataPresent(DataFormats.Text) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub lvmonitor_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lvmonitor.DragDrop
        Try
            'se è un drag di una riga siamo dentro il monitor
            If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem") Then
                Dim draggedItem As ListViewItem = DirectCast(e.Data.GetData("System.Windows.Forms.ListViewItem"), ListViewItem)
                ' Converts the screen cursor position to list coordinates. Dropping on empty space
                ' below the rows leaves the order unchanged.
                Dim point As Point = sender.PointToClient(Cursor.Position)
                Dim ht As ListViewHitTestInfo = sender.HitTest(point)
                If ht.Item Is Nothing Then Exit Sub
                'In base al punto/item trascinato determino se inserirlo prima o dopo l'elemento trovato nel monitor
                If ht.Item.Index < draggedItem.Index Then
                    sender.Items.Insert(ht.Item.Index, draggedItem.Clone)
                Else
                    sender.Items.Insert(ht.Item.Index + 1, draggedItem.Clone)
                End If
                sender.Items.Remove(draggedItem)
                'abbiamo spostato le righe
                AggiornaIndiciMercati()
            Else
                'SE LO SPOSTAMENTO è CON UN TESTO è UN DRAG COMING DAL RIS
                If e.Data.GetDataPresent(DataFormats.Text) Then
                    Dim strdrag As String = e.Data.GetData(DataFormats.Text)
                    If strdrag.Length > 0 Then
                        If strdrag.StartsWith("MKT") Then
                            'cosnenta le informazioni essenziali per monitorare un mercato: idevento event_namenomemercato idmercato marketname
                            'formattate in questo modo:
                            '<MKT>"~"<idsport>"~"<idevento>"~"<idmercato>"~"<descr_evento>"~"<marketname>
                            Dim operanda() As String = strdrag.Split({"~"}, StringSplitOptions.None)
                            If operanda.Length = 6 Then
                                Dim tempArr As New List(Of clSimpleMarketIDS)
                                ' Fields 1 to 5 map to sport, event, market and the two
                                ' descriptions; field 0 is the "MKT" marker already checked.
                                tempArr.Add(New clSimpleMarketIDS With {.idevento = operanda(2), .idmercato = operanda(3), .idSport = operanda(1), .descr_evento = operanda(4), .descr_mercato = operanda(5)})
                                'magonazzo il mercato che mi hanno proposto
                                AddMarketsToMonitor(Me, tempArr, False, False)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub lvmonitor_ColumnReordered(sender As Object, e As ColumnReorderedEventArgs) Handles lvmonitor.ColumnReordered
        Try
            ' Cancels any reorder whose old or new display position is 0 to 3, so columns can
            ' neither leave nor enter the first four slots. Example: moving from 5 to 2 is
            ' cancelled; moving from 6 to 4 is allowed.
            If (e.NewDisplayIndex <= 3) Or (e.OldDisplayIndex <= 3) Then
                e.Cancel = True
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region

    Private Sub BlinkColonnaVolumiTSMI_Click(sender As Object, e As EventArgs) Handles BlinkColonnaVolumiTSMI.Click
        ' The check is toggled by hand and copied into the field, so the two always agree after a
        ' click.
        Me.BlinkColonnaVolumiTSMI.Checked = Not Me.BlinkColonnaVolumiTSMI.Checked
        m_blinkcolonnavolumi = Me.BlinkColonnaVolumiTSMI.Checked
    End Sub

#Region "Aggiornamento ris"

    ''' <summary>
    ''' Passes only the sport id of the changed results on to the monitor update.
    ''' </summary>
    Private Sub m_ricevitoreRis_RisultatiVariati(ByRef sender As Object, idsport As String) Handles m_ricevitoreRis.RisultatiVariati
        VariazioneRisFRMMONITOR(idsport)
    End Sub

#End Region

    Private Sub frmMonitorMercati_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Handles requires the field to be declared WithEvents, so setting it to Nothing also
        ' detaches RisultatiVariati from this form.
        m_ricevitoreRis = Nothing
    End Sub

    Private Sub AggiungiRimuoviMercatoDaPreferitiTSMI_Click(sender As Object, e As EventArgs) Handles AggiungiRimuoviMercatoDaPreferitiTSMI.Click
        Try
            For Each row As ListViewItem In lvmonitor.SelectedItems
                ' This lookup uses the row's own Tag, not SubItems(3).Tag. The market's start time
                ' is passed converted to local time.
                Dim mercato As clsBTMercato = getBTMercatobyID(row.Tag)
                PREF_Toggle(mercato.idSport, mercato.idEvento, mercato.idMercato, mercato.btMarketcatalogue.marketName, mercato.btMarketcatalogue.marketStartTime.ToLocalTime, False)
            Next
            ' The favourites update is triggered once after all selected rows have been toggled,
            ' not once per row.
            PREF_InvocaAggPref()
            'in considerazione che ho appena cambiato le cose è sarà il caso di fare un bel refresh sul posto
            lvmonitor.Invalidate()
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub TSB_Preferiti_Click(sender As System.Object, e As System.EventArgs) Handles TSB_Preferiti.Click
        Try
            ' The shared favourites window is created only the first time and reused afterwards.
            ' BringToFront raises an already-open window, and the dark-theme redraw is applied to
            ' its list.
            If GLOB_frmpreferiti Is Nothing Then
                GLOB_frmpreferiti = New frmPreferiti
            End If
            GLOB_frmpreferiti.Show()
            GLOB_frmpreferiti.BringToFront()
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(GLOB_frmpreferiti.ListPreferiti)
            End If
        Catch ex As System.Exception
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

End Class
