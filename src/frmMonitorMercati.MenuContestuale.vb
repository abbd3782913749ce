' Drives the context menu and related actions of the market monitor list view `lvmonitor`. Each
' row carries market data in its sub-item tags, and sub-item 1's tag holds flag letters such as
' "P". The Opening handler hit-tests the pointer and sets which items are enabled or visible. The
' click handlers then select rows, copy the table, edit the visible columns and formulas, or reset
' and stop the strategy executors attached to each row's `clsBTMercato`. The column editor reads
' the on-screen column order into `listaTAGColonneVis` and derives `listaTAGColonneNascoste` from
' `MappaColonneMonitor` before opening `frmSelColonne`, then rebuilds both lists from the dialog
' on OK.
Imports System.ComponentModel
Imports Betfair.ESAClient.Protocol
Imports ScottPlot.Control
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.Logging
Imports Betfair.ESASwagger.Model
Imports Settings = SyriRen.My.MySettings
Imports System.Runtime.ConstrainedExecution
Imports ScottPlot.Renderable
Imports Betfair.ESASwagger.Client
Imports System.Windows.Forms.VisualStyles
Imports ScottPlot.Plottable
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports ProxySoap
Imports System.Security.Cryptography
Imports SyriRen.BetfairClient

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tags of monitor columns that are not displayed. The list is rebuilt from
    ''' `MappaColonneMonitor` each time the column dialog opens, and replaced with the dialog's
    ''' available list when the user confirms.
    ''' </summary>
    Private listaTAGColonneNascoste As List(Of String)

    ''' <summary>
    ''' Brings each row's "P" flag in line with `PREF_GiaPreferito`, using the tags of sub-items 2,
    ''' 0 and 3 as market id, event id and description.
    ''' </summary>
    Private Sub AggiornatiPreferiti()
        Try
            For Each item As ListViewItem In lvmonitor.Items
                Dim marketID As String = item.SubItems(2).Tag
                Dim idevento As String = item.SubItems(0).Tag
                Dim descr As String = item.SubItems(3).Tag
                If PREF_GiaPreferito(marketID, idevento, descr) Then
                    ' The `Contains` test keeps "P" from being appended twice. A Nothing tag
                    ' becomes "P" because VB concatenation treats Nothing as an empty string, and
                    ' a tag of "X" becomes "XP".
                    If item.SubItems(1).Tag Is Nothing OrElse Not item.SubItems(1).Tag.Contains("P") Then
                        item.SubItems(1).Tag &= "P"
                    End If
                ElseIf item.SubItems(1).Tag IsNot Nothing AndAlso item.SubItems(1).Tag.Contains("P") Then
                    ' `Replace` strips only the "P" letters, so other flag letters survive: "XP"
                    ' becomes "X".
                    item.SubItems(1).Tag = item.SubItems(1).Tag.Replace("P", "")
                End If
            Next
            ' Changing a Tag does not repaint the control, so the list is invalidated to make the
            ' new flags show.
            lvmonitor.Invalidate()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Marks each row selected one by one; on an empty list the loop does nothing.
    ''' </summary>
    Private Sub SelezionaTuttiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelezionaTuttiToolStripMenuItem.Click
        Try
            For Each l As ListViewItem In lvmonitor.Items
                l.Selected = True
            Next
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Decides per opening which menu entries apply. Actions that need one market require exactly
    ''' one selected row, while bulk actions accept any non-empty selection. Market-specific checks
    ''' then refine this using the row under the pointer.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            ' `MousePosition` is in screen coordinates; `HitTest` needs client coordinates, hence
            ' the conversion.
            Dim POINT_Pointer As Point = lvmonitor.PointToClient(Control.MousePosition)
            Dim hitInfo As ListViewHitTestInfo = lvmonitor.HitTest(POINT_Pointer)
            ' A `COLONNASTRAT` of -1 means the strategy column is absent. A right-click landing on
            ' that column's cell compares the sub-item by reference and suppresses the whole menu.
            If COLONNASTRAT > -1 AndAlso hitInfo.Item IsNot Nothing AndAlso hitInfo.SubItem Is hitInfo.Item.SubItems(COLONNASTRAT) Then
                e.Cancel = True
            Else
                SelezionaTuttiToolStripMenuItem.Enabled = lvmonitor.Items.Count > 0
                ApriMercatoTSMI.Enabled = lvmonitor.SelectedItems.Count = 1
                DutchingTSMI.Enabled = lvmonitor.SelectedItems.Count = 1
                ScommesaMultiplaTSMI.Enabled = lvmonitor.SelectedItems.Count = 1
                ApriMercatoLadderTSMI.Enabled = lvmonitor.SelectedItems.Count = 1
                ApriFinestraMercatoTraderscopioTSMI.Enabled = lvmonitor.SelectedItems.Count = 1
                ApriFinestraMercatoSoloLadderTSMI.Enabled = lvmonitor.SelectedItems.Count = 1
                ApriFinestraMercatoSoloGrigliaTSMI.Enabled = lvmonitor.SelectedItems.Count = 1
                EditaNotaMercatoToolStripMenuItem.Enabled = lvmonitor.SelectedItems.Count = 1
                AggiungiRimuoviMercatoDaPreferitiTSMI.Enabled = lvmonitor.SelectedItems.Count > 0
                ChiudiMercatoTSMI.Enabled = lvmonitor.SelectedItems.Count > 0
                EliminaMercatoToolStripMenuItem.Enabled = lvmonitor.SelectedItems.Count > 0
                EliminaChiusiToolStripMenuItem.Enabled = lvmonitor.Items.Count > 0
                CancellaLeMieScommesseNonAbbinateToolStripMenuItem.Enabled = lvmonitor.SelectedItems.Count > 0

                AvviaStrategiaToolStripMenuItem.Enabled = lvmonitor.SelectedItems.Count > 0
                ArrestaStrategiaToolStripMenuItem.Enabled = lvmonitor.SelectedItems.Count > 0
                AnnullaStrategiaToolStripMenuItem.Enabled = lvmonitor.SelectedItems.Count > 0

                InformazioniMercatoTSMI.Enabled = lvmonitor.SelectedItems.Count = 1

                TabMercatiTSMI.Enabled = lvmonitor.SelectedItems.Count >= 1

                ' Both entries start off here. They are turned back on below only when a single
                ' selected row maps to a market that qualifies.
                CreaSegnaleToolStripMenuItem.Enabled = False

                DettagliCoinvolgimentoInStrategiaTSMI.Visible = False

            End If
            ' These refinements read `hitInfo.Item`, the row under the pointer, and run only when
            ' the selection count is exactly one.
            If lvmonitor.SelectedItems.Count = 1 Then
                If hitInfo.Item IsNot Nothing Then

                    ' The row's own Tag is the lookup key for the market; if no market is found,
                    ' the defaults set above stand.
                    Dim mk As clsBTMercato = getBTMercatobyID(hitInfo.Item.Tag)
                    If mk IsNot Nothing Then
                        Dim rr As String = ""
                        ' `rr`, as left by the call, is stored in the menu item's Tag so its click
                        ' handler can show the details.
                        If mk.STRTG_CoinvoltoInStratAltriMKT(rr, m_mercati_coinvolgimento) Then
                            DettagliCoinvolgimentoInStrategiaTSMI.Tag = rr
                            DettagliCoinvolgimentoInStrategiaTSMI.Visible = True
                        End If
                        ' Creating a signal is allowed for any market status except CLOSED.
                        CreaSegnaleToolStripMenuItem.Enabled = (mk.btMarketbook.status <> MarketStatus.CLOSED)
                        ' The ladder windows override the single-selection value set earlier: they
                        ' stay enabled only for markets whose price ladder type is CLASSIC.
                        ApriFinestraMercatoSoloLadderTSMI.Enabled = mk.btMarketcatalogue.description.priceLadderDescription.type = PriceLadderType.CLASSIC
                        ApriMercatoLadderTSMI.Enabled = mk.btMarketcatalogue.description.priceLadderDescription.type = PriceLadderType.CLASSIC
                    End If
                End If
                ' Enabled only if the signal manager counts at least one valid signal for the
                ' market under the pointer.
                MostraSegnaliMercatoTSMI.Enabled = (hitInfo.Item IsNot Nothing AndAlso GLOB_GestoreSegnali.ContaSegnaliValidiMercato(hitInfo.Item.Tag) > 0)

                If hitInfo.Item IsNot Nothing Then

                    ' The Tag records which market to show signals for; it falls back to an empty
                    ' string when the pointer is over no row.
                    MostraSegnaliMercatoTSMI.Tag = hitInfo.Item.Tag
                Else
                    MostraSegnaliMercatoTSMI.Tag = ""
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    Private Sub EliminaMercatoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminaMercatoToolStripMenuItem.Click
        EliminaSelezionati()
    End Sub

    Private Sub EliminaChiusiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminaChiusiToolStripMenuItem.Click
        EliminaChiusi()

    End Sub

    Private Sub AvviaStrategiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvviaStrategiaToolStripMenuItem.Click
        StrategieAvvia()
    End Sub


    Private Sub ArrestaStrategiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArrestaStrategiaToolStripMenuItem.Click
        StrategieArresta()
    End Sub

    Private Sub AnnullaStrategiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnnullaStrategiaToolStripMenuItem.Click
        StrategieAnnulla()
    End Sub


    ''' <summary>
    ''' Builds tab-separated text with a header line of column captions followed by one line per
    ''' row. Columns follow collection order, not display order, and every line ends with a trailing
    ''' tab before CRLF. Two columns "A" and "B" give "A\tB\t\r\n" for the header.
    ''' </summary>
    Private Sub CopiaLaTabellaNegliAppuntiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopiaLaTabellaNegliAppuntiToolStripMenuItem.Click
        Try
            Dim myrighe As String = ""
            For Each col As ColumnHeader In lvmonitor.Columns
                myrighe &= col.Text & vbTab
            Next
            myrighe &= vbNewLine
            For Each l As ListViewItem In lvmonitor.Items
                For Each t As ListViewItem.ListViewSubItem In l.SubItems
                    myrighe &= t.Text & vbTab
                Next
                myrighe &= vbNewLine
            Next
            Clipboard.SetText(myrighe)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    Private Sub CancellaLeMieScommesseNonAbbinateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancellaLeMieScommesseNonAbbinateToolStripMenuItem.Click
        CancellaMieScommesse()
    End Sub

    ''' <summary>
    ''' Fills the visible-column tag and width lists in on-screen order, skipping display positions
    ''' 0 to 3. Each position from 4 up is matched to the column whose DisplayIndex equals it. With
    ''' 7 columns, positions 4, 5 and 6 yield three entries.
    ''' </summary>
    Private Sub creaListaTAGColonneVisOrdinate()
        Try
            Me.listaTAGColonneVis.Clear()
            Me.listaWIDTHColonneVis.Clear()
            For I As Integer = 4 To Me.lvmonitor.Columns.Count - 1
                For Each clmn As ColumnHeader In Me.lvmonitor.Columns
                    If clmn.DisplayIndex = I Then
                        listaTAGColonneVis.Add(clmn.Tag)
                        listaWIDTHColonneVis.Add(clmn.Width)
                        ' `Exit For` stops at the first column found for that display position, so
                        ' each position contributes at most one entry.
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Opens the column and formula editor seeded with the current visible order, the hidden
    ''' remainder, the three formula column titles and `m_formule`. On OK it rebuilds the column
    ''' lists and formulas, then forces the list to redraw.
    ''' </summary>
    Private Sub ColonneVisualizzateToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ColonneVisualizzateToolStripMenuItem1.Click
        Dim sganciati As Boolean = False
        Try
            Dim lCol As New frmSelColonne
            lCol.LeggiListaConfigMonitor()

            With lCol
                ' ottengo la lista delle colonne visualizzate e ordinate
                creaListaTAGColonneVisOrdinate()
                Me.listaTAGColonneNascoste.Clear()
                For Each kvp As KeyValuePair(Of String, String) In MappaColonneMonitor
                    ' A column is hidden when its key in `MappaColonneMonitor` is not in the
                    ' visible list just rebuilt.
                    If Not listaTAGColonneVis.Contains(kvp.Key) Then
                        listaTAGColonneNascoste.Add(kvp.Key)
                    End If
                Next

                lCol.SetConfig(listaTAGColonneVis, listaTAGColonneNascoste, Me.CHFormula1.Text, Me.CHFormula2.Text, Me.CHFormula3.Text, Me.m_formule)
                UnTopMostAll()
                sganciati = True
                If lCol.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' Modifica delle colonne visualizzate
                    ' Applica le modifiche
                    ' Aggiorna le liste 

                    ' lista colonne nascoste
                    listaTAGColonneNascoste = New List(Of String)
                    ' The hidden list is taken verbatim from the dialog, with duplicate tags
                    ' dropped.
                    For Each l As ListViewItem In .lvColonneDisponibili.Items
                        If Not listaTAGColonneNascoste.Contains(l.Tag) Then
                            listaTAGColonneNascoste.Add(l.Tag)
                        End If
                    Next

                    ' lista colonne viste
                    listaTAGColonneVis = New List(Of String)
                    listaWIDTHColonneVis = New List(Of Integer)
                    ' The visible order is taken from the dialog's list order, with duplicates
                    ' dropped.
                    For Each l As ListViewItem In .lvColonneVisualizzate.Items
                        If Not listaTAGColonneVis.Contains(l.Tag) Then
                            listaTAGColonneVis.Add(l.Tag)
                        End If
                    Next

                    ' le colonne sono definite


                    AggiornaColonneVisualizzate()

                    ' lista formule
                    m_formule = New List(Of cl_FormulaMonitor)
                    ' `m_formule` is replaced entirely. Each dialog row gives the column from its
                    ' text, the market type from sub-item 1 and the formula from sub-item 2.
                    For Each l As ListViewItem In .lvFormule.Items
                        Dim f As New cl_FormulaMonitor
                        f.colonna = l.Text
                        f.tipomercato = l.SubItems(1).Text
                        f.formula = l.SubItems(2).Text
                        Me.m_formule.Add(f)
                    Next

                    ' The titles of the three formula columns follow the values edited in the
                    ' dialog.
                    CHFormula1.Text = .txtTitolo1.Text
                    CHFormula2.Text = .txtTitolo2.Text
                    CHFormula3.Text = .txtTitolo3.Text
                    ' forzo il ridisegno delle colonne
                    VariazioneRisFRMMONITOR("")
                    AggiornaCompetitionERaceStatus()

                End If
                ' The dialog is closed whether the user confirmed or cancelled.
                .Close()
            End With
            ' Undoes the earlier `UnTopMostAll`. With the dark theme active, the list area beyond
            ' the header is repainted as well.
            ReTopMostAll(Me)
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvmonitor)
            End If
        Catch ex As Exception
            ' Windows are put back on top only if UnTopMostAll ran above.
            If sganciati Then ReTopMostAll(Me)
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub


    ''' <summary>
    ''' Enter acts like the toolbar "open market" button, but only while that button is enabled; its
    ''' click handler is called directly with Nothing as the event arguments.
    ''' </summary>
    Private Sub lvmonitor_KeyDown(sender As Object, e As KeyEventArgs) Handles lvmonitor.KeyDown
        Try
            If e.KeyValue = Keys.Enter AndAlso TSB_ApriMercato.Enabled Then
                TSB_ApriMercato_Click(Me, Nothing)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' For every row whose `SubItems(3)` tag resolves to a market, stops each of its strategy
    ''' executors and drops their strategy. It then blanks the strategy, state and log cells,
    ''' skipping any of those columns whose index is -1.
    ''' </summary>
    Private Sub AnnullaTutteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnnullaTutteTSMI.Click
        Try
            For Each riga As ListViewItem In lvmonitor.Items
                Dim mk As clsBTMercato = getBTMercatobyID(riga.SubItems(3).Tag)
                If mk IsNot Nothing Then
                    For Each al As clsEsecutoreStrat In mk.EsecutoriStrategia
                        al.StatoStrategia = False
                        ' `StatoStrategia` is cleared before the strategy reference is removed, so
                        ' no executor is left running without a strategy.
                        If al.Strategia(False) IsNot Nothing Then al.Strategia(False) = Nothing

                    Next
                    If COLONNASTRAT > -1 Then
                        SetLVSubItem(riga.SubItems(COLONNASTRAT), "",,, False)
                    End If
                    If COLONNASTATOSTRAT > -1 Then
                        SetLVSubItem(riga.SubItems(COLONNASTATOSTRAT), "",,, False)
                    End If
                    If COLONNALOGSTRAT > -1 Then
                        SetLVSubItem(riga.SubItems(COLONNALOGSTRAT), "",,, False)
                    End If

                End If
            Next
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the cancel-all handler, this touches only the executor of the current strategy slot
    ''' in each market and leaves strategies and cells in place.
    ''' </summary>
    Private Sub ArrestaTutteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArrestaTutteToolStripMenuItem.Click
        Try
            For Each riga As ListViewItem In lvmonitor.Items
                Dim mk As clsBTMercato = getBTMercatobyID(riga.SubItems(3).Tag)
                If mk IsNot Nothing Then
                    ' Slots are one-based, so slot 1 maps to element 0. An executor without a
                    ' strategy is left as it is.
                    If mk.EsecutoriStrategia(m_currentStrategySlot - 1).Strategia(False) IsNot Nothing Then mk.EsecutoriStrategia(m_currentStrategySlot - 1).StatoStrategia = False
                End If
            Next
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

End Class
