Imports System.IO
Imports System.Net.WebRequestMethods
Imports System.Xml.Serialization
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports SyriRen.BetInfo
Imports SyriRen.ObjectModel
Imports Betfair.ESAClient.Facade
Imports ScottPlot
Imports System.Net.NetworkInformation
Imports MailKit
Imports System.Buffers
Imports System.Buffers.Text
Imports System.Threading.Thread
Imports MimeKit
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.DirectoryServices.ActiveDirectory
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Web
Imports System.Linq.Expressions
Imports System.Numerics
Imports System.Security.Cryptography
Imports Betfair.ESASwagger.Model
Imports Microsoft.Web.WebView2.Core
Imports Betfair.ESAClient.Enums


Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Boolean is True for the Punta item and False for the Banca item. The two handlers differ
    ''' only in that value.
    ''' </summary>
    Private Sub PuntaMultiplaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PuntaMultiplaToolStripMenuItem.Click
        m_btmercato.ScommessaMultipla(Me, True)
    End Sub
    Private Sub BancaMultiplaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BancaMultiplaToolStripMenuItem.Click
        m_btmercato.ScommessaMultipla(Me, False)
    End Sub
    Private Sub DutchingPuntaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DutchingPuntaToolStripMenuItem.Click
        m_btmercato.Dutching(Me, True, "", 0D)
    End Sub
    Private Sub DutchingBancaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DutchingBancaToolStripMenuItem.Click
        m_btmercato.Dutching(Me, False, "", 0D)
    End Sub
    Private Sub griglia_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles griglia.MouseMove

        Try

            Dim debbodisegnare As Boolean = False
            Dim r As DataGridView.HitTestInfo
            r = griglia.HitTest(e.X, e.Y)

            ' The cell is repainted only when the pointer enters a different row or column, not on
            ' every move.
            If m_grid_mouser <> r.RowIndex Then
                m_grid_mouser = r.RowIndex
                debbodisegnare = True
            End If
            If m_grid_mousec <> r.ColumnIndex Then
                m_grid_mousec = r.ColumnIndex
                debbodisegnare = True
            End If

            If r.RowIndex > -1 Then

                ' Both flags are measured from the top of the row. With a 24-pixel cell, parteinf
                ' is true below 16 pixels and parteinf2 below 12.
                m_grid_parteinf = (e.Y - r.RowY) > ((2 * griglia.Rows(r.RowIndex).Cells(r.ColumnIndex).Size.Height) / 3)
                m_grid_parteinf2 = (e.Y - r.RowY) > ((griglia.Rows(r.RowIndex).Cells(r.ColumnIndex).Size.Height) / 2)

                ' Offsets are relative to the cell origin. They are -1 when the pointer is not
                ' over a data row.
                m_mousex_cella = e.X - r.ColumnX
                m_mousey_cella = e.Y - r.RowY
            Else
                m_grid_parteinf = False
                m_grid_parteinf2 = False
                m_mousex_cella = -1
                m_mousey_cella = -1
            End If


            If debbodisegnare And r.RowIndex > -1 And r.ColumnIndex > -1 Then
                ' Only the newly entered cell is invalidated here.
                griglia.InvalidateCell(griglia.Rows(r.RowIndex).Cells(r.ColumnIndex))
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub
    Private Sub RadioButton1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton10.MouseDown, RadioButton9.MouseDown, RadioButton8.MouseDown, RadioButton7.MouseDown, RadioButton6.MouseDown, RadioButton5.MouseDown, RadioButton4.MouseDown, RadioButton3.MouseDown, RadioButton2.MouseDown, RadioButton1.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then


                Dim impo As String = InputBox(My.Resources.RisorseBT.Importo_pulsante_stake, My.Resources.RisorseBT.Impostazione_pulsante_stake, sender.text)
                ' InputBox returns an empty string when the user cancels, so cancel and a blank
                ' entry both leave the stake unchanged.
                If impo.Length > 0 Then
                    Dim impvaldec = ValoreDecDaTXT(impo)
                    ' Zero and negative amounts are rejected with a warning and nothing is saved.
                    If impvaldec > 0 Then
                        ' Only the button and menu text are rounded. Stakes and the INI file keep
                        ' the full value, so 12.345 shows as "12.35" but is stored as 12.345.
                        sender.text = CStr(impvaldec.ToString("#0.##", BTNUMBERFORMAT))
                        ' The tag is used as a 1-based index. For example, tag 3 updates
                        ' Stakes(3), menu item 2 and INI key "stake3".
                        Dim nleva As Integer = sender.tag
                        BTOptions.Trading.Stakes(nleva) = impvaldec
                        GLOB_MAINFORM.MenuStakes.Items(nleva - 1).Text = CStr(impvaldec.ToString("#0.##", BTNUMBERFORMAT))
                        ' Written to the Trading section so the stake survives a restart.
                        scriviChiaveINIDec("Trading", "stake" & CStr(nleva), impvaldec)
                    Else
                        ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Indicare_importo_valido, My.Resources.RisorseBT.Impostazione_pulsante_stake, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    Private Sub TSB_Cancella_Tutte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Cancella_Tutte.Click
        Try
            ' Cancels in this order: placed bets, then conditional bets, then stop-loss orders.
            ' Each covers both sides and prices 1.01 to 1000, the whole exchange price ladder. An
            ' exception in one call skips the calls after it.
            m_btmercato.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "")
            m_btmercato.DeleteScommessaCond("", False, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False, "")
            m_btmercato.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Tracks which row has its cancel button (column 10) or edit button (column 11) under the
    ''' mouse. The value -1 means none.
    ''' </summary>
    Private Sub lvPending_MouseMove(sender As Object, e As MouseEventArgs) Handles lvPending.MouseMove
        Dim debbodisegnare As Boolean
        Try
            If m_btmercato Is Nothing Then Exit Sub
            ' Indexes left over from a longer list are reset so the paint code never reads a row
            ' that no longer exists.
            If lvpending_riga_cancella_evid >= lvPending.Items.Count Then
                lvpending_riga_cancella_evid = -1
                debbodisegnare = True
            End If
            If lvpending_riga_edit_evid >= lvPending.Items.Count Then
                lvpending_riga_edit_evid = -1
                debbodisegnare = True
            End If
            Dim ret As ListViewHitTestInfo = lvPending.HitTest(e.X, e.Y)

            If Not ret.Item Is Nothing Then
                If ret.Item.Index > -1 Then
                    If Not ret.SubItem Is Nothing Then
                        ' Compares subitem object references, not text, to find which column is
                        ' hovered.
                        If ret.SubItem Is ret.Item.SubItems(10) Then
                            ' An empty cell has no button to show, so it clears the highlight
                            ' instead of setting it.
                            If ret.SubItem.Text <> "" Then
                                If lvpending_riga_cancella_evid <> ret.Item.Index Then
                                    lvpending_riga_cancella_evid = ret.Item.Index
                                    debbodisegnare = True
                                End If
                            Else
                                If lvpending_riga_cancella_evid > -1 Then
                                    lvpending_riga_cancella_evid = -1
                                    debbodisegnare = True
                                End If
                            End If
                        Else
                            If lvpending_riga_cancella_evid > -1 Then
                                lvpending_riga_cancella_evid = -1
                                debbodisegnare = True
                            End If
                        End If
                        If ret.SubItem Is ret.Item.SubItems(11) Then
                            If ret.SubItem.Text <> "" Then
                                If lvpending_riga_edit_evid <> ret.Item.Index Then
                                    lvpending_riga_edit_evid = ret.Item.Index
                                    debbodisegnare = True
                                End If
                            Else
                                If lvpending_riga_edit_evid > -1 Then
                                    lvpending_riga_edit_evid = -1
                                    debbodisegnare = True
                                End If
                            End If
                        Else
                            If lvpending_riga_edit_evid > -1 Then
                                lvpending_riga_edit_evid = -1
                                debbodisegnare = True
                            End If
                        End If
                    End If
                Else
                    If lvpending_riga_edit_evid > -1 Then
                        lvpending_riga_edit_evid = -1
                        debbodisegnare = True
                    End If
                    If lvpending_riga_cancella_evid > -1 Then
                        lvpending_riga_cancella_evid = -1
                        debbodisegnare = True
                    End If
                End If
            Else
                If lvpending_riga_edit_evid > -1 Then
                    lvpending_riga_edit_evid = -1
                    debbodisegnare = True
                End If
                If lvpending_riga_cancella_evid > -1 Then
                    lvpending_riga_cancella_evid = -1
                    debbodisegnare = True
                End If
            End If


            ' The whole list is invalidated, which repaints both the old and the new highlighted
            ' row.
            If debbodisegnare Then
                lvPending.Invalidate()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Keeps three highlighted row indexes: persist (column 4), edit (ORDINICOLONNAEDIT) and cancel
    ''' (column 15). Each uses -1 for none, and the list is repainted only when one of them changes.
    ''' </summary>
    Private Sub lvOrdini_MouseMove(sender As Object, e As MouseEventArgs) Handles lvOrdini.MouseMove
        Try
            If m_btmercato Is Nothing Then Exit Sub
            Dim debbodisegnare As Boolean
            ' Highlights exist only while the market is OPEN or SUSPENDED. In any other status all
            ' three are cleared.
            If m_btmercato.btMarketbook.status = MarketStatus.OPEN Or m_btmercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                ' Rows may have been removed since the last move, so an index past the end is
                ' reset before it is used.
                If lvordini_riga_cancella_evid >= lvOrdini.Items.Count Then
                    lvordini_riga_cancella_evid = -1
                    debbodisegnare = True
                End If
                If lvordini_riga_edit_evid >= lvOrdini.Items.Count Then
                    lvordini_riga_edit_evid = -1
                    debbodisegnare = True
                End If
                If lvordini_riga_persist_evid >= lvOrdini.Items.Count Then
                    lvordini_riga_persist_evid = -1
                    debbodisegnare = True
                End If

                Dim ret As ListViewHitTestInfo = lvOrdini.HitTest(e.X, e.Y)

                If Not ret.Item Is Nothing Then
                    If ret.Item.Index > -1 Then
                        If Not ret.SubItem Is Nothing Then
                            ' Rows whose column 11 shows ORDINEESEGUITO get no highlight at all,
                            ' and all three indexes are cleared.
                            If ret.Item.SubItems(11).Text <> My.Resources.RisorseBT.ORDINEESEGUITO Then
                                ' Unlike edit and cancel, the persist highlight does not require
                                ' the cell to have text.
                                If ret.SubItem Is ret.Item.SubItems(4) Then
                                    If lvordini_riga_persist_evid <> ret.Item.Index Then
                                        lvordini_riga_persist_evid = ret.Item.Index
                                        debbodisegnare = True
                                    End If
                                Else
                                    If lvordini_riga_persist_evid > -1 Then
                                        lvordini_riga_persist_evid = -1
                                        debbodisegnare = True
                                    End If
                                End If

                                ' The edit highlight is updated only while OPEN. While SUSPENDED
                                ' it keeps whatever value it already had.
                                If m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                                    If ret.SubItem Is ret.Item.SubItems(ORDINICOLONNAEDIT) And ret.SubItem.Text <> "" Then
                                        If lvordini_riga_edit_evid <> ret.Item.Index Then
                                            lvordini_riga_edit_evid = ret.Item.Index
                                            debbodisegnare = True
                                        End If
                                    Else
                                        If lvordini_riga_edit_evid > -1 Then
                                            lvordini_riga_edit_evid = -1
                                            debbodisegnare = True
                                        End If
                                    End If
                                End If

                                If ret.SubItem Is ret.Item.SubItems(15) And ret.SubItem.Text <> "" Then
                                    If lvordini_riga_cancella_evid <> ret.Item.Index Then
                                        lvordini_riga_cancella_evid = ret.Item.Index
                                        debbodisegnare = True
                                    End If
                                Else
                                    If lvordini_riga_cancella_evid > -1 Then
                                        lvordini_riga_cancella_evid = -1
                                        debbodisegnare = True
                                    End If
                                End If
                            Else
                                If lvordini_riga_persist_evid > -1 Then
                                    lvordini_riga_persist_evid = -1
                                    debbodisegnare = True
                                End If
                                If lvordini_riga_edit_evid > -1 Then
                                    lvordini_riga_edit_evid = -1
                                    debbodisegnare = True
                                End If
                                If lvordini_riga_cancella_evid > -1 Then
                                    lvordini_riga_cancella_evid = -1
                                    debbodisegnare = True
                                End If
                            End If
                        End If
                    End If
                Else
                    If lvordini_riga_persist_evid > -1 Then
                        lvordini_riga_persist_evid = -1
                        debbodisegnare = True
                    End If
                    If lvordini_riga_edit_evid > -1 Then
                        lvordini_riga_edit_evid = -1
                        debbodisegnare = True
                    End If
                    If lvordini_riga_cancella_evid > -1 Then
                        lvordini_riga_cancella_evid = -1
                        debbodisegnare = True
                    End If
                End If
            Else
                If lvordini_riga_persist_evid > -1 Then
                    lvordini_riga_persist_evid = -1
                    debbodisegnare = True
                End If
                If lvordini_riga_edit_evid > -1 Then
                    lvordini_riga_edit_evid = -1
                    debbodisegnare = True
                End If
                If lvordini_riga_cancella_evid > -1 Then
                    lvordini_riga_cancella_evid = -1
                    debbodisegnare = True
                End If
            End If


            If debbodisegnare Then
                lvOrdini.Invalidate()
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    Private Sub TSB_SalvaLog_Click(sender As Object, e As EventArgs) Handles TSB_SalvaLog.Click
        Dim outfile As StreamWriter
        Try

            With SaveFileDialog1
                .InitialDirectory = GLOBAL_cartellafilescomuni
                ' The default file name is the event name, so characters that are invalid in file
                ' names reach the dialog as they are.
                .FileName = m_btmercato.btMarketcatalogue.event.name & ".txt"
                .Filter = My.Resources.RisorseBT.File_Di_Testo & " | *.txt"
                .DefaultExt = "txt"
                .Title = My.Resources.RisorseBT.Salva_Log_mercato & " | " & m_btmercato.getTitoloMercato(False)


            End With

            If SaveFileDialog1.ShowDialog = DialogResult.OK Then

                ' CreateText replaces any existing file with the chosen name.
                outfile = System.IO.File.CreateText(SaveFileDialog1.FileName)

                outfile.WriteLine(m_btmercato.getTitoloMercato(False))
                outfile.WriteLine()
                outfile.WriteLine(String.Format(My.Resources.RisorseBT.File_Salvato_In_Data, Now.ToString("G", BTDATEFORMAT)))
                outfile.WriteLine()
                ' Columns are left-aligned in fixed widths of 7, 20, 130, 20 and 18 characters.
                ' Alignment pads but never truncates, so longer text shifts the columns that
                ' follow.
                outfile.WriteLine(String.Format("{0,-7}{1,-20}{2,-130}{3,-20}{4,-18}", {lvLog.Columns(0).Text, lvLog.Columns(1).Text, lvLog.Columns(2).Text, lvLog.Columns(3).Text, lvLog.Columns(4).Text}))
                For Each eventolog As ListViewItem In lvLog.Items
                    outfile.WriteLine(String.Format("{0,-7}{1,-20}{2,-130}{3,-20}{4,-18}", {eventolog.Text, eventolog.SubItems(1).Text, eventolog.SubItems(2).Text, eventolog.SubItems(3).Text, eventolog.SubItems(4).Text}))
                Next

                outfile.Close()


            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


    ''' <summary>
    ''' At most one of the three view flags is true after this handler runs.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            ' Tab 0 recentres the ladders every time it is selected.
            If TabControl1.SelectedIndex = 0 Then
                centraLadders()
            End If
            If TabControl1.SelectedTab Is TP_Griglia Then
                m_selezionato_griglia = True
                m_selezionato_ladders = False
                m_selezionato_traderscopio = False
            ElseIf TabControl1.SelectedTab Is TP_Ladder Then
                m_selezionato_griglia = False
                m_selezionato_ladders = True
                m_selezionato_traderscopio = False
                ' Requires listaladders to hold at least one ladder, because First throws on an
                ' empty sequence.
                TableLayoutPanel_Ladders.ScrollControlIntoView(listaladders.First)
            ElseIf TabControl1.SelectedTab Is TP_Traderscopio Then
                m_selezionato_traderscopio = True
                m_selezionato_griglia = False
                m_selezionato_ladders = False
            Else
                m_selezionato_griglia = False
                m_selezionato_ladders = False
                m_selezionato_traderscopio = False
            End If
            ' With the dark theme, the list views on the newly shown tab are forced to repaint
            ' their area beyond the header.
            If GLOB_ISTEMASCURO Then
                If TabControl1.SelectedTab Is TP_InAttesa Then
                    modListViewHeader.forzaRidisegnoOltreHeader(lvPending)
                ElseIf TabControl1.SelectedTab Is TP_Scommesse Then
                    modListViewHeader.forzaRidisegnoOltreHeader(lvOrdini)
                    modListViewHeader.forzaRidisegnoOltreHeader(LVCasi)
                ElseIf TabControl1.SelectedTab Is TP_LogEventi Then
                    modListViewHeader.forzaRidisegnoOltreHeader(lvLog)
                ElseIf TabControl1.SelectedTab Is TP_Stats And splitContStatistiche.Panel2Collapsed = False Then
                    modListViewHeader.forzaRidisegnoOltreHeader(lvH2H)
                ElseIf TabControl1.SelectedTab Is TP_EqPrices Then
                    modListViewHeader.forzaRidisegnoOltreHeader(lvQuoteEq)
                ElseIf TabControl1.SelectedTab Is TP_ValoriMemorizzati Then
                    modListViewHeader.forzaRidisegnoOltreHeader(lvStoredValues)
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub
    Private Sub m_btmercato_EventoINOUTMonitor(ByRef sender As Object, monitorstatusDopo As Boolean) Handles m_btmercato.EventoINOUTMonitor
        ' The add-to-monitor button is enabled only while the market is not in the monitor.
        TSB_AddMonitorMercati.Enabled = Not monitorstatusDopo
    End Sub

    ''' <summary>
    ''' The field is assigned before the wait loop, so a click that arrives while DoEvents is
    ''' pumping messages takes the Else branch and shows the half-built window.
    ''' </summary>
    Private Sub TSB_Animazione_Click(sender As Object, e As EventArgs) Handles TSB_Animazione.Click
        Try
            If myfrmanimazione Is Nothing Then
                myfrmanimazione = New frmVideo
                ' Spins with DoEvents until the new video form reports itself initialised.
                ' The loop has no time limit and ends only when that flag turns
                ' true.
                Do While myfrmanimazione.inizializzato = False
                    My.Application.DoEvents()
                Loop
                ' DoEvents lets other handlers run during the wait, so the field is checked again
                ' before use.
                If myfrmanimazione IsNot Nothing Then
                    With myfrmanimazione
                        .idevento = FRMMKT_ideventoRIS
                        .modoVideo = False
                        .Icon = IconaDaImmagine(TSB_Animazione.Image)
                        ' For idSport "7" and "4339" the title is not set here.
                        If m_btmercato.idSport <> "7" And m_btmercato.idSport <> "4339" Then
                            .Text = m_btmercato.btMarketcatalogue.event.name & " | " & m_btmercato.btMarketcatalogue.competition?.name
                        End If
                        .Show()
                        ' The window state is set after Show so a window restored from minimized
                        ' also takes the saved bounds.
                        .WindowState = FormWindowState.Normal
                        .DesktopBounds = UltimaPosEDimDAnimazione
                    End With
                    myfrmanimazione.gonavigateAnimazione(2)
                End If
            Else
                ' An existing animation window is reused and restored instead of being created
                ' again.
                myfrmanimazione.Show()
                myfrmanimazione.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            generaMessaggioVB(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' CheckedChanged fires for both the button being unchecked and the one being checked, so all
    ''' buttons are restyled on each event. The result is the same either way.
    ''' </summary>
    Private Sub RadioButtonStake_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.CheckedChanged, RadioButton9.CheckedChanged, RadioButton8.CheckedChanged, RadioButton7.CheckedChanged, RadioButton6.CheckedChanged, RadioButton5.CheckedChanged, RadioButton4.CheckedChanged, RadioButton3.CheckedChanged, RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        Try
            Dim col As Color
            For Each ctrl As RadioButton In PanelStakeGriglia.Controls.OfType(Of RadioButton)
                With ctrl
                    ' The checked stake is gold and the others use the theme background. The text
                    ' colour is chosen from the background for contrast.
                    col = IIf(.Checked, Color.Gold, temaSelezionato.genericBG)
                    .BackColor = col
                    ctrl.ForeColor = IdealTextColor(ctrl.BackColor)
                End With
            Next

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub


End Class
