' Opens a market window for a given sport, event and market, or brings forward one already open
' for the same market and event. For a new window, creaFinestraMercato takes the market object
' from the shared market list or creates it, loads its book if missing, and builds a hidden
' frmMercato child inside the main form. It then registers the market in the open-markets menu,
' the twenty-entry recent-markets menu and listaIDFinestreMercato, before starting the ESA or
' polling updates. Entries in the recent menu carry "sport,event,market" tags, which
' mnumercatorecente_click splits to reopen the window through the same function.
Imports System.Net.NetworkInformation
Imports System.Web
Imports SyriRen.clsBTMarketbook
Imports SyriRen.clsBTMarketcatalogue
Imports SyriRen.clsBTRunner
Imports SyriRen.clsBTRunneritem
Imports Betfair.ESASwagger.Model
Imports Windows
Imports MimeKit
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Net.WebRequestMethods
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.Json
Imports Microsoft.Web.WebView2.WinForms
Imports System.Drawing.Drawing2D
Imports Betfair.ESASwagger.Api
Imports System.Drawing.Text
Imports File = System.IO.File
Imports ScottPlot.Styles
Imports ScottPlot
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Async Function creaFinestraMercato(
        ByVal idsport As String,
        ByVal idevento As String,
        ByVal idmercato As String,
        Optional nomeTabPresel As String = "",
        Optional ByVal ideventoRIS As String = "",
        Optional ByVal modotrading As modMain.modoFinMercato = modMain.modoFinMercato.indefinito) As Task(Of Boolean)

        ' An empty ideventoRIS falls back to the event id, so the window always gets an event id
        ' for that value.
        If ideventoRIS = "" Then ideventoRIS = idevento

        Try

            ' The wait cursor is reset to Default on every return path, including the Catch.
            Me.Cursor = Cursors.WaitCursor

            ' ToList takes a snapshot of the open market windows. A window is reused only when
            ' both its market id and its event id match.
            For Each openForm As frmMercato In Application.OpenForms.OfType(Of frmMercato).ToList()
                If openForm.FRMMKT_idMercato = idmercato AndAlso openForm.FRMMKT_idevento = idevento Then

                    If openForm.WindowState = FormWindowState.Minimized Then
                        openForm.WindowState = FormWindowState.Normal
                    End If

                    openForm.Show()
                    openForm.Activate()
                    openForm.BringToFront()

                    ' The trading mode changes only when a defined mode is requested and the
                    ' window is not already in it.
                    If modotrading <> modMain.modoFinMercato.indefinito Then
                        If openForm.modo_FinMercato <> modotrading Then
                            openForm.CambiaModoTrading(modotrading)
                        End If
                    End If

                    ' Tabs are matched by Name. If none matches, the window keeps its current tab.
                    If nomeTabPresel.Length > 0 Then
                        For Each tbpagina As TabPage In openForm.TabControl1.TabPages
                            If tbpagina.Name = nomeTabPresel Then
                                openForm.TabControl1.SelectedTab = tbpagina
                                Exit For
                            End If
                        Next
                    End If
                    Me.Cursor = Cursors.Default
                    Return True
                End If
            Next

            Dim ok As Boolean = False

            ' This applies only to polling (non-ESA) mode. Each window costs 1 /
            ' UPDATEBOOKFREQUENCYNG requests, counted over the windows already open. For example,
            ' a frequency of 0.5 gives 2 per window, and five windows make 10. With a
            ' MaxRichiesteSecNG of 20, that reaches the half-limit of 10, so the new window is
            ' refused.
            If BTOptions.Betfair.modoESA = False AndAlso (1 / BTOptions.Betfair.UPDATEBOOKFREQUENCYNG) * listaIDFinestreMercato.Count >= (BTOptions.Betfair.MaxRichiesteSecNG / 2) Then
                MessaggioErroreTemporizzato(My.Resources.RisorseBT.Err_MaxFRMMKT_NG.Replace("%1", vbCrLf), 300, 220)
                Me.Cursor = Cursors.Default
                Return False
            End If

            ' A market already in the shared list is reused. A new one is added to the list only
            ' after CreaMercato succeeds.
            Dim btmkt As clsBTMercato = getBTMercatobyID(idmercato)
            If btmkt Is Nothing Then
                btmkt = New clsBTMercato
                ok = Await btmkt.CreaMercato(idsport, idmercato, idevento)
                If Not ok Then
                    btmkt = Nothing
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Mercato_Non_Disponibile, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "")
                    Me.Cursor = Cursors.Default
                    Return False
                End If

                BTListaMercati.Add(btmkt)
                If idsport = "" Then idsport = btmkt.btMarketcatalogue.eventType.Id
            End If

            ' Without a market book the window has no prices to show, so a failed first book load
            ' aborts with the same "market not available" message.
            If btmkt.btMarketbook Is Nothing Then
                ok = Await btmkt.M_AggiornaDATIbookAsync(True)
                If Not ok Then
                    btmkt = Nothing
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Mercato_Non_Disponibile, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "")
                    Me.Cursor = Cursors.Default
                    Return False
                End If
            End If

            Dim NewMDI As New frmMercato(MainRicevitoreRIS)
            Dim newmdiinst As frmMercato = NewMDI

            With newmdiinst
                ' The window stays hidden while the market, MDI parent, mode and menus are set up.
                ' It is shown only at the end.
                .Visible = False
                .ShowInTaskbar = True

                .ProbBar1.btmkt = btmkt

                ' Mono refuses to add a form with an MDI parent to a panel's controls: there the
                ' window is only made a child control, as the MDI parent would make it.
                If Type.GetType("Mono.Runtime") Is Nothing Then .MdiParent = Me Else .TopLevel = False
                .FRMMKT_ideventoRIS = ideventoRIS

                .SetMarketItem(btmkt, nomeTabPresel)

                If modotrading <> modMain.modoFinMercato.indefinito AndAlso .modo_FinMercato <> modotrading Then
                    .CambiaModoTrading(modotrading)
                End If

                ' The Tag holds only the market id, which is what mnumercato_click receives from
                ' this entry.
                Dim newSubmenu As ToolStripItem = MercatiToolStripMenuItem.DropDownItems.Add(btmkt.getTitoloMercato)
                newSubmenu.Tag = btmkt.idMercato
                newSubmenu.Image = modMain.getImageMarket(btmkt.btMarketcatalogue.description.marketType)

                Dim objapplicacolore As Object = newSubmenu
                ApplicaSchemaColoriAControllo(objapplicacolore)
                newSubmenu = objapplicacolore
                AddHandler newSubmenu.Click, AddressOf mnumercato_click
                MercatiToolStripMenuItem.Visible = True
                ToolStripMenuItem10.Visible = True

                ' Any existing recent entry for the same sport, event and market is removed, so
                ' the market moves to the top instead of appearing twice. The loop exits at once
                ' because the collection has just been changed.
                For Each submrecente As ToolStripItem In MercatiRecentiTSMI.DropDownItems
                    If submrecente.Tag = (btmkt.idSport & "," & btmkt.idEvento & "," & btmkt.idMercato) Then
                        RemoveHandler submrecente.Click, AddressOf mnumercatorecente_click
                        MercatiRecentiTSMI.DropDownItems.Remove(submrecente)
                        Exit For
                    End If
                Next
                ' New entries are inserted at index 0, so the last item is the oldest. Dropping it
                ' keeps the recent list at twenty entries.
                If MercatiRecentiTSMI.DropDownItems.Count = 20 Then
                    Dim submrecente As ToolStripItem = MercatiRecentiTSMI.DropDownItems(MercatiRecentiTSMI.DropDownItems.Count - 1)
                    RemoveHandler submrecente.Click, AddressOf mnumercatorecente_click

                    MercatiRecentiTSMI.DropDownItems.Remove(submrecente)
                End If

                Dim mklog2 As New ToolStripMenuItem(btmkt.getTitoloMercato)
                mklog2.Enabled = True
                mklog2.Visible = True
                ' The tag format "sport,event,market" is the one mnumercatorecente_click splits
                ' back into three arguments.
                mklog2.Tag = btmkt.idSport & "," & btmkt.idEvento & "," & btmkt.idMercato
                mklog2.Image = modMain.getImageMarket(btmkt.btMarketcatalogue.description.marketType)

                Dim objapplicacolore2 = mklog2
                ApplicaSchemaColoriAControllo(objapplicacolore2)
                mklog2 = objapplicacolore2

                AddHandler mklog2.Click, AddressOf mnumercatorecente_click
                MercatiRecentiTSMI.DropDownItems.Insert(0, mklog2)

                ' Each market id is listed only once, even if another window for the same market
                ' is open under a different event.
                If Not listaIDFinestreMercato.Contains(idmercato) Then
                    listaIDFinestreMercato.Add(idmercato)
                End If


                '*** attivo subscrizione mercato nel caso NO Esa------------------------
                If BTOptions.Betfair.modoESA = True Then
                    If btmkt.monitor = False Then
                        modBetFairESA.ResubscribeMarkets()
                    End If
                Else
                    RicalcolaTimersMonitoratiNG()
                End If


                Me.SplitContainerMain.Panel2.Controls.Add(newmdiinst)
                ' A window in ladder-only mode keeps the state it already has. Other windows open
                ' maximized or normal according to the option.
                If .modo_FinMercato <> modMain.modoFinMercato.sololadder Then
                    If BTOptions.FinestraMercato.ApriFinestraIngrandita Then
                        .WindowState = FormWindowState.Maximized
                    Else
                        .WindowState = FormWindowState.Normal
                    End If
                End If

                .Show()
                .BringToFront()
                Me.Cursor = Cursors.Default
                ' The ladders are centred after Show, once the window is laid out at its final
                ' size.
                newmdiinst.centraLadders()


            End With
            '****************chiudo finestre se unafinestramktallavolta
            If BTOptions.FinestraMercato.UnaFinestraMKTAllaVolta Then
                ' With the one-window option set, every market window whose market id differs is
                ' closed. Windows for the same market stay open whatever their event.
                For Each openForm As frmMercato In Application.OpenForms.OfType(Of frmMercato).ToList()
                    If Not openForm.FRMMKT_idMercato = idmercato Then
                        openForm.Close()
                    End If
                Next
            End If

            Me.Cursor = Cursors.Default
            Return True

        Catch ex As Exception
            ' The exception is logged and the function ends with its default result, False.
            Me.Cursor = Cursors.Default
            ' The log line is prefixed with the method's type, name and parameter list, built by
            ' reflection.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ScriviLogFile("Error", firmaMetodo & ": " & ex.Message)
        End Try
    End Function

    Private Async Sub mnumercatorecente_click(sender As Object, e As System.EventArgs)
        Try

            ' The tag is expected as "sport,event,market". A tag with fewer than three parts
            ' raises an index error, which ends in the Catch.
            Dim submrecente As String = sender.tag
            Dim tmprecente() As String = Split(submrecente, ",")

            ' The window is reopened with no tab preselected and an undefined trading mode. That
            ' either reuses an open window unchanged or opens one with its default settings.
            Await Me.creaFinestraMercato(tmprecente(0), tmprecente(1), tmprecente(2))

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
End Class
