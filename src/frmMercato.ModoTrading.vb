' Handles part of the market window: custom painting of two labels and of the monitored-markets
' dropdown items, clearing stored values, and switching between the full window and single-view
' trading modes. CambiaModoTrading does the mode switch, and the mode menu items and the window
' icon's context menu lead to it. It first returns any view sitting directly on the form to its
' home container, saves the full-window size, then moves the chosen view onto the form and sizes
' the window. The monitored-markets dropdown is rebuilt on every opening, and each item's Tag
' carries the ids that its paint handler splits to pick a sport icon.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Cache
Imports System.ComponentModel
Imports Betfair.ESAClient.Auth
Imports Newtonsoft.Json
Imports System.Drawing
Imports System.Data.Common
Imports System.Web.HttpUtility
Imports System.Threading
Imports Betfair.ESAClient
Imports ScottPlot.WinForms.FormsPlot
Imports Microsoft.Web.WebView2.Core
Imports ScottPlot
Imports ScottPlot.Plottable
Imports Betfair.ESASwagger.Model

Partial Public Class frmMercato
    Inherits Form


    Private Sub lblTempoTrascorso_Paint(sender As Object, e As PaintEventArgs) Handles lblTempoTrascorso.Paint
        Try
            ' Runs after the label's own painting, so everything here is drawn on top: a vertical
            ' gradient between the theme's darker and lighter list colours, the clock icon 4
            ' pixels in from the top-left corner, the text centred over the whole client area,
            ' then a dark grey border.
            Dim LGBrx As New LinearGradientBrush(lblTempoTrascorso.ClientRectangle, temaSelezionato.listvwdarkerBG, temaSelezionato.listvwlighterBG, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(LGBrx, sender.clientrectangle)
            e.Graphics.DrawImage(My.Resources.RisorseBT._16_clock, 4, 4)
            e.Graphics.DrawString(lblTempoTrascorso.Text, lblTempoTrascorso.Font, New SolidBrush(lblTempoTrascorso.ForeColor), sender.clientrectangle, GLOB_sf_centrato)
            System.Windows.Forms.ControlPaint.DrawBorder(e.Graphics, sender.DisplayRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub lblRisultato_Paint(sender As Object, e As PaintEventArgs) Handles lblRisultato.Paint
        Try
            ' Only a dark grey border is added here; the label's normal background and text
            ' painting are left as they are.
            System.Windows.Forms.ControlPaint.DrawBorder(e.Graphics, sender.DisplayRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub TSB_VM_DeleteAll_Click(sender As Object, e As EventArgs) Handles TSB_VM_DeleteAll.Click
        Try
            ' On Yes the market's stored values are cleared, the list is refilled, and the
            ' stored-values tab is taken away. Removing the tab raises ControlRemoved, which
            ' repositions the event label.
            If MsgBox(My.Resources.RisorseBT.VM_Eliminare_Tutti, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Resources.RisorseBT.Elim_Conferma_Titolo) = MsgBoxResult.Yes Then
                m_btmercato.ResetStoredValues()
                CompilaLVStoredValues()
                If TabControl1.TabPages.Contains(TP_ValoriMemorizzati) Then TabControl1.TabPages.Remove(tp_valorimemorizzati)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_VM_DeleteSelected_Click(sender As Object, e As EventArgs) Handles TSB_VM_DeleteSelected.Click
        cancellaSVSelezionati()
    End Sub

    Private Sub lvStoredValues_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lvStoredValues.ItemSelectionChanged
        ' The delete-selected button is enabled only while at least one row is selected.
        TSB_VM_DeleteSelected.Enabled = lvStoredValues.SelectedItems.Count > 0
    End Sub

    Private Sub CreaListaMercatiMonitor()
        Try
            For Each mkt As clsBTMercato In BTListaMercati
                Dim ritorno As ToolStripItem
                If mkt.monitor Then
                    ' The market shown in this window, matched on both market id and event id,
                    ' gets no entry; only other monitored markets are listed.
                    If mkt.idMercato = FRMMKT_idMercato And mkt.idEvento = FRMMKT_idevento Then
                    Else
                        ritorno = TSDD_MercatiMonitorati.DropDownItems.Add(mkt.getTitoloMercato(False))
                        ' The Tag has the form "sport|event|market"; mnumercatiMonitor_paint reads
                        ' field 0 to find the sport icon.
                        ritorno.Tag = mkt.idSport & "|" & mkt.idEvento & "|" & mkt.idMercato
                        ritorno.Image = getImageMarket(mkt.btMarketcatalogue.description.marketType)
                        If GLOB_ISTEMASCURO Then ApplicaSchemaColoriAControllo(ritorno)
                        ' The dropdown is cleared and rebuilt on every opening, so each new item
                        ' gets its own click and paint handlers here.
                        AddHandler ritorno.Click, AddressOf mnumercatiMonitor_click
                        AddHandler ritorno.Paint, AddressOf mnumercatiMonitor_paint
                    End If
                End If
            Next
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub mnumercatiMonitor_paint(sender As Object, e As PaintEventArgs)
        Try
            Dim ritorno As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' The item is drawn by hand over its content rectangle: the theme's lighter list
            ' colour when the item is highlighted, otherwise its own back colour.
            Dim rect As Rectangle = ritorno.ContentRectangle
            If ritorno.Selected Then
                e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, rect)
            Else
                e.Graphics.FillRectangle(New SolidBrush(ritorno.BackColor), rect)
            End If
            ' The icon is a square of ORDINICOLONNAEDIT pixels, 3 pixels in from the left and
            ' centred vertically. For example, a 22-pixel row with a 16-pixel icon gives a Y
            ' offset of (22 - 16) / 2 = 3.
            Dim iconrect As Rectangle = rect
            iconrect.X += 3
            iconrect.Width = ORDINICOLONNAEDIT
            iconrect.Height = ORDINICOLONNAEDIT
            iconrect.Y += CInt((rect.Height - ORDINICOLONNAEDIT) / 2)
            ' The sport id is the first Tag field. When no image is found for it, no icon is drawn
            ' and the text still starts after the icon column.
            Dim imgsport As System.Drawing.Image = getImageBySportId(CType(sender.tag.Split("|"), String())(0))
            If imgsport IsNot Nothing Then e.Graphics.DrawImage(imgsport, iconrect)
            ' The text area is shifted 26 pixels right and narrowed by the same amount, leaving
            ' room for the icon column.
            rect.X += 26
            rect.Width -= 26
            If ritorno.Selected Then
                ' The text colour comes from IdealTextColor applied to the background actually
                ' painted above, so highlighted and plain items each get a contrasting colour.
                e.Graphics.DrawString(ritorno.Text, ritorno.Font, New SolidBrush(IdealTextColor(temaSelezionato.listvwlighterBG)), rect, GLOB_sf_centrosx)
            Else
                e.Graphics.DrawString(ritorno.Text, ritorno.Font, New SolidBrush(IdealTextColor(ritorno.BackColor)), rect, GLOB_sf_centrosx)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub TSDD_MercatiMonitorati_DropDownOpening(sender As Object, e As EventArgs) Handles TSDD_MercatiMonitorati.DropDownOpening
        ' The items are cleared every time so the list matches the current monitor flags. When no
        ' market is monitored, an info box is shown and the dropdown stays empty.
        TSDD_MercatiMonitorati.DropDownItems.Clear()
        If BTMercatiMonitorConta() > 0 Then
            CreaListaMercatiMonitor()
        Else
            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Monitor_Nessun_Mercato, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 250, 180, True, "")
        End If
    End Sub

    Private Sub chkSovrascriviP_Click(sender As Object, e As EventArgs) Handles chkSovrascriviP.Click
        ' The disclaimer appears only when the box becomes checked, not when it is unchecked.
        If chkSovrascriviP.Checked Then MessaggioErroreTemporizzato(chkSovrascriviP.Text & vbCrLf & My.Resources.RisorseBT.Disclaimer_Sovrascrivi_Quote_Griglia, 300, 180, 10000, -1, -1, True)
    End Sub

    Private Sub chkSovrascriviB_Click(sender As Object, e As EventArgs) Handles chkSovrascriviB.Click
        If chkSovrascriviB.Checked Then MessaggioErroreTemporizzato(chkSovrascriviB.Text & vbCrLf & My.Resources.RisorseBT.Disclaimer_Sovrascrivi_Quote_Griglia, 300, 180, 10000, -1, -1, True)
    End Sub


    Private Sub TabControl1_ControlAdded(sender As Object, e As ControlEventArgs) Handles TabControl1.ControlAdded
        ' Only tab pages change the tab strip, so only they trigger repositioning of the event
        ' label.
        If TypeOf e.Control Is TabPage Then
            riposiziona_lblNomeEventoOrario()
        End If
    End Sub

    Private Sub TabControl1_ControlRemoved(sender As Object, e As ControlEventArgs) Handles TabControl1.ControlRemoved
        If TypeOf e.Control Is TabPage Then
            riposiziona_lblNomeEventoOrario()
        End If
    End Sub


    Public Sub CambiaModoTrading(nuovomodotrading As modoFinMercato)
        Try
            ' The three bars are visible only in normal mode. They are set before the ladder check
            ' below, so they change even when that check refuses the switch.
            BarraRisultatoTSMI.Visible = nuovomodotrading = modoFinMercato.normale
            BarraProbabilitàTSMI.Visible = nuovomodotrading = modoFinMercato.normale
            BarraTempoTSMI.Visible = nuovomodotrading = modoFinMercato.normale
            ' Ladder-only mode needs a CLASSIC price ladder. Otherwise a warning is shown and the
            ' method exits, leaving the mode and the menu check marks unchanged.
            If nuovomodotrading = modoFinMercato.sololadder And m_btmercato.btMarketcatalogue.description.priceLadderDescription.type <> PriceLadderType.CLASSIC Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Ladder_Non_Disponibile, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Exit Sub
            End If

            ' The check marks mirror the requested mode, so exactly one of the four is checked.
            FinestraCompletaTSMI.Checked = nuovomodotrading = modoFinMercato.normale
            GrigliaTSMI.Checked = nuovomodotrading = modoFinMercato.sologriglia
            LadderTSMI.Checked = nuovomodotrading = modoFinMercato.sololadder
            TraderscopioTSMI.Checked = nuovomodotrading = modoFinMercato.solotraderscopio

            ' Restore step: any view currently hosted directly on the form goes back to its home
            ' container, docked to fill. Adding it to the new parent takes it off the form, so
            ' each mode starts from the normal layout.
            If Controls.Contains(listaladders.First) Then
                TableLayoutPanel_Ladders.Controls.Add(listaladders.First, 0, 0)
                listaladders.First.Dock = DockStyle.Fill
            End If
            If Controls.Contains(PanelGriglia) Then
                TP_Griglia.Controls.Add(PanelGriglia)
                PanelGriglia.Dock = DockStyle.Fill
            End If
            If Controls.Contains(CtlTraderscopio1) Then
                TP_Traderscopio.Controls.Add(CtlTraderscopio1)
                CtlTraderscopio1.Dock = DockStyle.Fill
            End If

            ' The size is saved only when leaving normal or undefined mode. Switching between two
            ' single-view modes therefore never overwrites the full-window size with a small one.
            If modo_FinMercato = modoFinMercato.normale Or modo_FinMercato = modoFinMercato.indefinito Then
                m_originalsize = Size
                m_minoriginalsize = MinimumSize
            End If
            modo_FinMercato = nuovomodotrading ' cambia il modo

            If modo_FinMercato = modoFinMercato.sololadder Then ' cambio ordine delle operazioni
                BarraPulsantiTSMI.Checked = False
                BarraDiStatoTSMI.Checked = False
                lblWindowTitolo.Text = m_btmercato.getTitoloMercato(False)
                WindowState = FormWindowState.Normal
                MinimumSize = New Size(200, 400)
                ' The width is the ladder width plus 6. The height is the larger of ladder height
                ' + 10 + title height and 80% of the main form's client height. For example, a
                ' 500-pixel ladder, a 20-pixel title and a 1000-pixel main client area give
                ' max(530, 800) = 800.
                Size = New Size(listaladders.First.Width + 6, Math.Max(listaladders.First.Height + 10 + lblWindowTitolo.Height, GLOB_MAINFORM.ClientRectangle.Height * 0.8))
                Me.Controls.Add(listaladders.First)
                With listaladders.First
                    .Dock = DockStyle.None
                    .Left = 3
                    ' The ladder sits 5 pixels below the title and is anchored on all sides, so it
                    ' stretches with the window.
                    .Top = lblWindowTitolo.Top + lblWindowTitolo.Height + 5
                    .Height = Me.ClientRectangle.Height - lblWindowTitolo.Height - 20
                    .Width = Me.ClientRectangle.Width - 6
                    .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
                End With

            ElseIf modo_FinMercato = modoFinMercato.sologriglia Then
                BarraPulsantiTSMI.Checked = False
                BarraDiStatoTSMI.Checked = False
                lblWindowTitolo.Text = m_btmercato.getTitoloMercato(False)
                WindowState = FormWindowState.Normal
                MinimumSize = New Size(400, 250)
                ' The height is the title bottom + 5, plus the header, the grid top and 4, plus
                ' each row. For example, title top 0 and height 20, header 24 and grid top 0 give
                ' 53, and three 22-pixel rows bring it to 119.
                Dim altezza As Integer = lblWindowTitolo.Top + lblWindowTitolo.Height + 5 + griglia.ColumnHeadersHeight + griglia.Top + 4
                Dim larghezza As Integer
                For index = 0 To griglia.RowCount - 1
                    altezza += griglia.Rows(index).Height
                Next
                If BarraDiStatoTSMI.Checked Then altezza += StatusStrip1.Height + 2
                If PanelRaceTime.Visible Then altezza += PanelRaceTime.Height + 2
                If BTOptions.TradingGrid.PulsStake Then altezza += PanelStakeGriglia.Height + 8
                ' Extra panels add their heights, and the total is capped at the main form's
                ' client height minus 150.
                If altezza > GLOB_MAINFORM.ClientRectangle.Height - 150 Then altezza = GLOB_MAINFORM.ClientRectangle.Height - 150
                ' The width starts at 20 and adds every column's width.
                larghezza = 20
                For index = 0 To griglia.ColumnCount - 1
                    larghezza += griglia.Columns(index).Width
                Next
                ' The grid panel is moved onto the form before the window is resized to the
                ' computed size.
                Me.Controls.Add(PanelGriglia)
                Size = New Size(larghezza, altezza)

            ElseIf modo_FinMercato = modoFinMercato.solotraderscopio Then
                BarraPulsantiTSMI.Checked = False
                BarraDiStatoTSMI.Checked = False
                lblWindowTitolo.Text = m_btmercato.getTitoloMercato(False)
                WindowState = FormWindowState.Normal
                MinimumSize = New Size(400, 250)
                Me.Controls.Add(CtlTraderscopio1)
                CtlTraderscopio1.Dock = DockStyle.Fill
                ' The scope view has no computed size; the window is set to 1000 by 600.
                Size = New Size(1000, 600)

            ElseIf modo_FinMercato = modoFinMercato.normale Then

                ' Normal mode restores bar visibility from the options and the saved size. The
                ' minimum size is restored after the size.
                BarraPulsantiTSMI.Checked = BTOptions.FinestraMercato.mostraBarraPulsanti
                BarraDiStatoTSMI.Checked = BTOptions.FinestraMercato.mostraBarraDiStato
                lblWindowTitolo.Text = Me.Text
                RiposizionaControlliForm()
                WindowState = FormWindowState.Normal
                Size = m_originalsize
                MinimumSize = m_minoriginalsize
            End If
            ' In every mode the layout is recomputed after the switch, then signals are checked
            ' and the form is repainted.
            RiposizionaControlliForm()
            verificaPresenzaSegnali()
            Invalidate()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the four mode items; which object is the sender decides the mode.
    ''' </summary>
    Private Sub FinestraCompletaTSMI_Click(sender As Object, e As EventArgs) Handles FinestraCompletaTSMI.Click, GrigliaTSMI.Click, LadderTSMI.Click, TraderscopioTSMI.Click
        Try
            If sender Is FinestraCompletaTSMI Then
                CambiaModoTrading(modoFinMercato.normale)
            ElseIf sender Is GrigliaTSMI Then
                CambiaModoTrading(modoFinMercato.sologriglia)
            ElseIf sender Is LadderTSMI Then
                CambiaModoTrading(modoFinMercato.sololadder)
            ElseIf sender Is TraderscopioTSMI Then
                CambiaModoTrading(modoFinMercato.solotraderscopio)
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub PicWindowIcon_Click(sender As Object, e As EventArgs) Handles PicWindowIcon.Click
        ' The mode menu opens at the screen point 5 pixels below the bottom-left corner of the
        ' window icon.
        ContextMenuMode.Show(Me.PointToScreen(New Point(PicWindowIcon.Left, PicWindowIcon.Top + PicWindowIcon.Height + 5)))
    End Sub



End Class
