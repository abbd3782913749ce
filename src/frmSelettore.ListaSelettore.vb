' Handles the events of the market selector form: loading, filter checkbox changes, column
' sorting, row selection, toolbar actions, owner drawing of the market list and closing. Filter
' changes and the refresh button all rebuild the list through AggiornaListaSelettore. Each list
' row carries its identifiers in sub-item tags: column 3's tag holds the event id and column 5's
' tag holds the market id. The favourites, monitor and drawing code read those tags. Filter
' settings are persisted as INI keys by saveSel, and closing the form only hides it.
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports ScottPlot
Imports System.Reflection

Partial Public Class frmSelettore
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The loaded flag is raised before CambiatoSport runs. The top-most menu state is then read
    ''' from the TopMostForms/MarketFilter key, which defaults to "0".
    ''' </summary>
    Private Sub frmSelettore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.TopMost = SempreInPrimoPianoToolStripMenuItem.Checked

            m_finestracaricata = True

            CambiatoSport()

            ' The INI string is converted implicitly to Boolean, so "1" becomes True and "0"
            ' becomes False. This matches the "1"/"0" that saveSel writes.
            SempreInPrimoPianoToolStripMenuItem.Checked = leggiChiaveINI("TopMostForms", "MarketFilter", "0")

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' One handler serves every filter checkbox, so each single toggle triggers a full list
    ''' rebuild. While m_selezione_filtro_predef is set, the toggles change no list content.
    ''' </summary>
    Private Sub chkMieScommesse_CheckedChanged(sender As Object, e As EventArgs) Handles chkMieScommesse.CheckedChanged, chkPiuAbbinate.CheckedChanged, chkLiveStream.CheckedChanged, chkDynamic.CheckedChanged,
        chkPassive.CheckedChanged, chkRTFlat.CheckedChanged, chkRTHarness.CheckedChanged, chkRTHurdle.CheckedChanged, chkRTChase.CheckedChanged, ChkRTSteeple.CheckedChanged, chkRTNHFlat.CheckedChanged,
        chkRTBumper.CheckedChanged, ChkRTNovalue.CheckedChanged, chkSegnali.CheckedChanged
        Try

            If m_selezione_filtro_predef Then Exit Sub

            AggiornaListaSelettore()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub




    Private Sub ListSelettore_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListSelettore.ColumnClick
        Try

            ' The sort order is toggled per column. None or Descending becomes Ascending and
            ' Ascending becomes Descending, so the first click on any column sorts it ascending.
            If sortOrderLVSelettore(e.Column) = SortOrder.Descending Or sortOrderLVSelettore(e.Column) = SortOrder.None Then
                sortOrderLVSelettore(e.Column) = SortOrder.Ascending
            Else : sortOrderLVSelettore(e.Column) = SortOrder.Descending
            End If


            Dim itemComparer As New clsListViewItemComparer(e.Column)

            ' Column 1 is compared as a date and column 6 as a decimal. Every other column uses
            ' the comparer's default comparison.
            itemComparer.isDate = e.Column = 1
            itemComparer.isDecimal = e.Column = 6

            itemComparer.sortOrder = sortOrderLVSelettore(e.Column)

            ListSelettore.ListViewItemSorter = itemComparer
            ListSelettore.Sort()
            ' Set the ListViewItemSorter property to Nothing
            ' to prevent the sort from being reset on every item insertion.
            ListSelettore.ListViewItemSorter = Nothing

            ' The active column and direction are kept in these fields so other code can tell
            ' which sort was last applied.
            lastcolsorted = e.Column
            lastsortorder = itemComparer.sortOrder

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Builds one clSimpleMarketIDS per selected row from the event and market tags and texts,
    ''' tagged with the current sport.
    ''' </summary>
    Private Sub TSBAddPreferiti_Click(sender As Object, e As EventArgs) Handles TSBAddPreferiti.Click
        Try
            LASTACTIVITYTIME = Now

            Dim list_prefer As New List(Of clSimpleMarketIDS)

            For Each row As ListViewItem In ListSelettore.SelectedItems
                list_prefer.Add(
            New clSimpleMarketIDS With {
            .idevento = row.SubItems(3).Tag,
            .idmercato = row.SubItems(5).Tag,
            .idSport = m_idsport,
            .descr_mercato = row.SubItems(5).Text,
            .descr_evento = row.SubItems(3).Text})
            Next

            ' The favourites call is made only when at least one row was selected. The button is
            ' also disabled when nothing is selected.
            If list_prefer.Count > 0 Then

                PREF_AddMarketsToFavorites(m_idsport, Me, list_prefer)

            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' The open-market button needs exactly one selected row. The monitor and favourites buttons
    ''' accept one or more.
    ''' </summary>
    Private Sub ListSelettore_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListSelettore.SelectedIndexChanged


        TSBApriMercato.Enabled = ListSelettore.SelectedIndices.Count = 1
        TSBAddMonitor.Enabled = ListSelettore.SelectedIndices.Count > 0

        TSBAddPreferiti.Enabled = ListSelettore.SelectedIndices.Count > 0

        ' The status text joins two resource formats with " | ": total rows, then selected rows.
        TSSLMercatiSel.Text = String.Format(My.Resources.RisorseBT.Selettore_Stato, ListSelettore.Items.Count.ToString()) + " | " + String.Format(My.Resources.RisorseBT.Selettore_Stato2, ListSelettore.SelectedItems.Count.ToString())

    End Sub

    ''' <summary>
    ''' Writes the current filter choices to INI keys. The in-play radio group is stored as "2" for
    ''' both, "0" for no and "1" for yes. If no radio button is checked, the InPlay key is left
    ''' unchanged.
    ''' </summary>
    Sub saveSel()
        Try

            scriviChiaveINI("TopMostForms", "MarketFilter", IIf(SempreInPrimoPianoToolStripMenuItem.Checked, "1", "0"))

            scriviChiaveINI(MKTSELCFGSEC, "MatchedMinimum", NUP_Abbinate.Value.ToString())

            If rbInGiocoEntrambi.Checked Then

                scriviChiaveINI(MKTSELCFGSEC, "InPlay", "2")

            ElseIf rbInGiocoNo.Checked Then

                scriviChiaveINI(MKTSELCFGSEC, "InPlay", "0")

            ElseIf rbInGiocoSi.Checked Then

                scriviChiaveINI(MKTSELCFGSEC, "InPlay", "1")

            End If

            scriviChiaveINIBool(MKTSELCFGSEC, "OnlyMyBets", chkMieScommesse.Checked)
            scriviChiaveINIBool(MKTSELCFGSEC, "Signals", chkSegnali.Checked)

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, mb)
        End Try

    End Sub

    ''' <summary>
    ''' A minimized form is first restored to Normal, and DoEvents lets that state change be
    ''' processed. The form is then hidden. Setting Cancel stops the close, so the form object stays
    ''' alive and can be shown again.
    ''' </summary>
    Private Sub frmSelettore_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            If Me.WindowState = FormWindowState.Minimized Then

                Me.WindowState = FormWindowState.Normal

                Application.DoEvents()


            End If

            Me.Hide()

            e.Cancel = True


        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Selections are saved on every close request, even though the Closing handler cancels the
    ''' close.
    ''' </summary>
    Private Sub frmSelettore_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SalvaSelezioni()
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the checked state changes, so CheckedItems.Count still reflects the
    ''' old state. Passing +1 or -1 makes the title show the count after the change. For example,
    ''' with 3 of 10 checked, checking one more shows "4 / 10".
    ''' </summary>
    Private Sub listCompetizioni_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles listCompetizioni.ItemCheck
        Try

            ' The pressed flag is raised only when m_blocca_listacomp_ItemChecked is false. The
            ' title is updated in either case.
            If Not m_blocca_listacomp_ItemChecked Then m_premutocheck_competizioni = True

            TitoloListaComp(IIf(e.NewValue = CheckState.Checked, 1, -1))

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' The market-type list rebuilds on mouse release only if m_premutocheck_tipimkt was set. The
    ''' flag is then cleared, so each release rebuilds at most once.
    ''' </summary>
    Private Sub listTipiMercato_MouseUp(sender As Object, e As MouseEventArgs) Handles listTipiMercato.MouseUp
        Try

            If m_premutocheck_tipimkt Then
                AggiornaListaSelettore()
                m_premutocheck_tipimkt = False
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub TSB_Aggiorna_Click(sender As Object, e As EventArgs) Handles TSB_Aggiorna.Click

        AggiornaListaSelettore()

    End Sub

    ''' <summary>
    ''' The adjustment lets callers account for a check change that CheckedItems does not yet
    ''' include, the same way as for the competition title.
    ''' </summary>
    Private Sub TitoloTipiMkt(aggiunta As Integer)
        gb_tipi_mercato.Text = String.Format(My.Resources.RisorseBT.Selezionate_Tipi_Mercato, (listTipiMercato.CheckedItems.Count + aggiunta).ToString + " / " + listTipiMercato.Items.Count.ToString)
    End Sub

    Private Sub TitoloListaComp(aggiunta As Integer)
        ' For sport ids "7" and "4339" the title uses the venues resource string; every other
        ' sport uses the competitions string.
        If m_idsport = "7" Or m_idsport = "4339" Then
            gb_competizioni.Text = String.Format(My.Resources.RisorseBT.Selezionate_Venues, (listCompetizioni.CheckedItems.Count + aggiunta).ToString + " / " + listCompetizioni.Items.Count.ToString)
        Else : gb_competizioni.Text = String.Format(My.Resources.RisorseBT.Selezionate_Competizioni, (listCompetizioni.CheckedItems.Count + aggiunta).ToString + " / " + listCompetizioni.Items.Count.ToString)
        End If
    End Sub

    ''' <summary>
    ''' No adjustment is applied here, so this title reflects CheckedItems exactly as it is when
    ''' called.
    ''' </summary>
    Private Sub TitoloListaNaz()
        gb_nazioni.Text = String.Format(My.Resources.RisorseBT.Selezionate_Nazioni, listaNazioni.CheckedItems.Count.ToString + " / " + listaNazioni.Items.Count.ToString)
    End Sub

    ''' <summary>
    ''' Draws each sub-item through lv_DrawSubItemCustom, then paints 16x16 icons at the right edge
    ''' of specific columns. Columns 1, 2 and 5 pass False in the sixth argument, and every other
    ''' column passes True.
    ''' </summary>
    Private Sub ListSelettore_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListSelettore.DrawSubItem
        Try

            If e.SubItem Is e.Item.SubItems(1) Then

                ' The icon is drawn after the base drawing, so it sits on top of the cell content.
                lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)

                If e.SubItem.Tag = "video" Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_tv, e.Bounds.X + e.Bounds.Width - 16, e.Bounds.Y, 16, 16)
                End If

            ElseIf e.SubItem Is e.Item.SubItems(5) Then

                lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)

                ' The monitor icon appears when this row's market id is in ListaMKTMonitorati.
                If ListaMKTMonitorati.Contains(e.SubItem.Tag) Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_monitor, e.Bounds.X + e.Bounds.Width - 16, e.Bounds.Y, 16, 16)
                End If

            ElseIf e.SubItem Is e.Item.SubItems(2) Then

                lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)

                ' Icons in column 2 stack leftward from the right edge, 16 pixels each. For
                ' example, with bounds X=100 and Width=200, a window icon alone is drawn at 284.
                ' If both icons are present, the window icon is at 284 and the favourite icon at
                ' 268.
                Dim offset As Integer = 0

                If listaIDFinestreMercato.Contains(e.Item.SubItems(5).Tag) Then
                    offset += 16
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_window, e.Bounds.X + e.Bounds.Width - offset, e.Bounds.Y, 16, 16)
                End If

                If PREF_GiaPreferito(m_idsport, e.Item.SubItems(3).Tag, e.Item.SubItems(5).Tag) Then
                    offset += 16
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_pref, e.Bounds.X + e.Bounds.Width - offset, e.Bounds.Y, 16, 16)
                End If

            Else : lv_DrawSubItemCustom(sender, e, True, False, 0, True, False, False)

            End If


        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub



    Private Sub ListSelettore_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles ListSelettore.DrawItem
        e.DrawDefault = True ' serve per far funzionare lo sfondo, ma devo disegnare a mano il testo e l'icona
    End Sub

    Private Sub ListSelettore_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles ListSelettore.DrawColumnHeader
        Try

            ' The column's display index is passed, so the header is drawn according to its visual
            ' position after columns are reordered.
            BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Collects the same identifiers as the favourites button and hands them to AddMarketsToMonitor
    ''' only when at least one row is selected.
    ''' </summary>
    Private Sub TSBAddMonitor_Click(sender As Object, e As EventArgs) Handles TSBAddMonitor.Click
        Try
            Dim list_monitor As New List(Of clSimpleMarketIDS)

            For Each row As ListViewItem In ListSelettore.SelectedItems

                Dim mmm = New clSimpleMarketIDS
                mmm.idevento = row.SubItems(3).Tag
                mmm.idmercato = row.SubItems(5).Tag
                mmm.descr_evento = row.SubItems(3).Text
                mmm.descr_mercato = row.SubItems(5).Text
                mmm.idSport = m_idsport

                list_monitor.Add(mmm)
            Next

            If list_monitor.Count > 0 Then

                AddMarketsToMonitor(Me, list_monitor, False, False)

            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Each row's selection change can raise SelectedIndexChanged, which refreshes the toolbar
    ''' buttons and the status text.
    ''' </summary>
    Private Sub TSB_SelezionaTutti_Click(sender As Object, e As EventArgs) Handles TSB_SelezionaTutti.Click
        Try
            For Each row As ListViewItem In ListSelettore.Items

                row.Selected = True

            Next
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub TSB_SelezionaNessuno_Click(sender As Object, e As EventArgs) Handles TSB_SelezionaNessuno.Click
        Try
            For Each row As ListViewItem In ListSelettore.Items

                row.Selected = False

            Next
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs)
        frmMain.CreaFrmMonitor(True)
    End Sub
End Class
