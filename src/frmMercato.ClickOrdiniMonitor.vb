' Handles mouse clicks on the market form's order list, a menu item that opens a market window
' from its tag, and a button that moves on to the next market. All of them work through the shared
' m_btmercato market object. Order clicks are dispatched by the clicked sub-item, to cancel a bet,
' edit it, or change its persistence. Whether the persistence change touches a local order object
' or calls the API depends on modMain.ModoSIMULAZIONE. Each handler catches every exception, logs
' it with the current method and shows it as a warning box.
#Region "Imports"

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports SyriRen.EsaEsentials

#End Region

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

#Region "Gestione LV Ordini"

    ''' <summary>
    ''' Picks the action from which sub-item of the hit row was clicked: sub-item 15 cancels,
    ''' ORDINICOLONNAEDIT edits, and sub-item 4 changes persistence. The bet id is always read from
    ''' the row's Tag.
    ''' </summary>
    Private Async Sub lvOrdini_MouseUp(sender As Object, e As MouseEventArgs) Handles lvOrdini.MouseUp
        Try
            ' Clicks do nothing unless the market is OPEN or SUSPENDED. The edit branch further
            ' requires OPEN, so a SUSPENDED market only allows cancelling and persistence changes.
            If m_btmercato.btMarketbook.status <> MarketStatus.OPEN And m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED Then Exit Sub
            Dim LvHitTest As ListViewHitTestInfo = Me.lvOrdini.HitTest(e.X, e.Y)
            If LvHitTest.Item Is Nothing Then Exit Sub
            If LvHitTest.Item.Index > -1 AndAlso LvHitTest.SubItem Is LvHitTest.Item.SubItems(15) Then
                ' An empty cell means that row offers no cancel action, so the click is ignored.
                If LvHitTest.SubItem.Text = "" Then Exit Sub
                Dim listBetId As New List(Of String)
                ' The single bet id is wrapped in a list because the cancel call takes a list of
                ' ids plus the trading bet tag.
                listBetId.Add(CType(LvHitTest.Item.Tag, String))
                m_btmercato.CancellaScommesseConID(BTOptions.Trading.BetTag, listBetId)
            ElseIf LvHitTest.Item.Index > -1 AndAlso LvHitTest.SubItem Is LvHitTest.Item.SubItems(ORDINICOLONNAEDIT) AndAlso m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                If LvHitTest.SubItem.Text = "" Then Exit Sub
                ' Rows whose status text matches In_Attesa_SP take the awaited SP edit path, and
                ' the list is rebuilt only when that call returns True.
                If LvHitTest.Item.SubItems(11).Text = My.Resources.RisorseBT.In_Attesa_SP Then
                    ' Topmost state is dropped before the edit and restored afterwards on both
                    ' outcomes of the SP call.
                    UnTopMostAll()
                    If Await m_btmercato.MKT_gestisciModificaScommessaSP(CType(LvHitTest.Item.Tag, String)) Then
                        CompilaLVOrdini(False)
                    End If
                    ReTopMostAll(Me)
                Else
                    UnTopMostAll()
                    ' GLOB_TOPMOSTFORM points at this form only for the duration of the
                    ' synchronous edit call and is cleared straight after.
                    GLOB_TOPMOSTFORM = Me
                    m_btmercato.MKT_gestisciModificaScommessa(CType(LvHitTest.Item.Tag, String), BTOptions.CashOut.TipoQuotaCashout)
                    GLOB_TOPMOSTFORM = Nothing
                    ReTopMostAll(Me)
                    Me.BringToFront()
                End If
            ElseIf LvHitTest.Item.Index > -1 AndAlso LvHitTest.SubItem Is LvHitTest.Item.SubItems(4) Then
                If LvHitTest.SubItem.Text = "" Then Exit Sub
                ' Orders whose status is ORDINEESEGUITO keep their persistence and ignore the
                ' click.
                If LvHitTest.Item.SubItems(11).Text = My.Resources.RisorseBT.ORDINEESEGUITO Then Exit Sub
                Dim idScommessa As String = CType(LvHitTest.Item.Tag, String)
                ' Scans every runner from 1 to m_numero_runners for an order with this bet id. The
                ' loop does not stop on a match.
                For i As Integer = 1 To m_numero_runners
                    Dim mBTRunner = m_btmercato.BTRunner(i)
                    Dim indexrunnerSM As Integer = mBTRunner.idB0SuMarketBook
                    Dim id_runner_BFSM As Long = mBTRunner.idB0SuMarketCat
                    Dim LstOrders As List(Of BookOrder)
                    ' In simulation the runner's own order list is searched; otherwise the market
                    ' book runner at index idB0SuMarketBook is used.
                    If modMain.ModoSIMULAZIONE Then LstOrders = mBTRunner.OrdiniSIMULAZIONE Else LstOrders = m_btmercato.btMarketbook.runners(indexrunnerSM).orders
                    If LstOrders IsNot Nothing Then
                        Dim corder As BookOrder = LstOrders.Find(Function(x) x.betId = idScommessa)
                        If corder IsNot Nothing Then
                            ' The choice dialog appears when the confirmation toolbar button is
                            ' checked or the order is MARKET_ON_CLOSE. Otherwise the persistence
                            ' is toggled directly below.
                            If GLOB_MAINFORM.TSBConfermaScomm.Checked Or corder.persistenceType = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE Then
                                Dim fnPersistenza As ModApiBetfair.PersistenceType
                                Dim frmP As New frmBTMsgBox
                                frmP.ComboBox1.Items.Add(My.Resources.RisorseBT.LAPSE)
                                frmP.ComboBox1.Items.Add(My.Resources.RisorseBT.PERSIST)
                                frmP.PictureBox1.Image = My.Resources.RisorseBT._48_question
                                ' MARKET_ON_CLOSE is offered on a BSP market that is not yet in play,
                                ' or when the order already has it, so index 2 exists whenever it is selected.
                                If (m_btmercato.btMarketcatalogue.description.bspMarket And m_btmercato.btMarketbook.inplay = False) Or corder.persistenceType = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE Then
                                    frmP.ComboBox1.Items.Add(My.Resources.RisorseBT.MARKET_ON_CLOSE)
                                End If
                                ' Places the combo box 20 pixels below the label and fixes the
                                ' dialog height.
                                frmP.ComboBox1.Top = frmP.Label1.Top + frmP.Label1.Height + 20
                                frmP.Height = 200
                                ' Combo indexes follow the order the items were added, 0 LAPSE, 1
                                ' PERSIST, 2 MARKET_ON_CLOSE, so the current value is preselected.
                                Select Case corder.persistenceType
                                    Case ModApiBetfair.PersistenceType.LAPSE : frmP.ComboBox1.SelectedIndex = 0
                                    Case ModApiBetfair.PersistenceType.PERSIST : frmP.ComboBox1.SelectedIndex = 1
                                    Case ModApiBetfair.PersistenceType.MARKET_ON_CLOSE : frmP.ComboBox1.SelectedIndex = 2
                                End Select
                                frmP.ComboBox1.Visible = True
                                frmP.Label1.Text = My.Resources.RisorseBT.QST_Modifica_Persistenza
                                frmP.Text = m_btmercato.BTRunner(i).selectionNameWH & " | " & My.Resources.RisorseBT.Modifica_Persistenza_Sc
                                frmP.ShowDialog(Me)
                                ' Only an OK answer applies the change. In simulation the order
                                ' object is changed in place; live, the cell is updated only when
                                ' the API call returns True.
                                If frmP.risposta = MsgBoxResult.Ok Then
                                    Select Case frmP.ComboBox1.SelectedIndex
                                        Case 0 : fnPersistenza = ModApiBetfair.PersistenceType.LAPSE
                                        Case 1 : fnPersistenza = ModApiBetfair.PersistenceType.PERSIST
                                        Case 2 : fnPersistenza = ModApiBetfair.PersistenceType.MARKET_ON_CLOSE
                                    End Select
                                    If modMain.ModoSIMULAZIONE Then
                                        corder.persistenceType = fnPersistenza
                                        modMain.SetLVSubItem(LvHitTest.Item.SubItems(4), getDescrPersistenza(fnPersistenza))
                                    Else
                                        If m_btmercato.API_ModificaPersistenza(idScommessa, fnPersistenza) Then
                                            modMain.SetLVSubItem(LvHitTest.Item.SubItems(4), getDescrPersistenza(fnPersistenza))
                                        End If
                                    End If
                                End If
                                ' The dialog is disposed explicitly after ShowDialog.
                                frmP.Dispose()
                            Else
                                Dim fnPersistenza As ModApiBetfair.PersistenceType
                                ' Two-way toggle: LAPSE becomes PERSIST and PERSIST becomes LAPSE.
                                ' MARKET_ON_CLOSE orders never reach this branch because they take
                                ' the dialog path.
                                If corder.persistenceType = ModApiBetfair.PersistenceType.LAPSE Then
                                    fnPersistenza = ModApiBetfair.PersistenceType.PERSIST
                                ElseIf corder.persistenceType = ModApiBetfair.PersistenceType.PERSIST Then
                                    fnPersistenza = ModApiBetfair.PersistenceType.LAPSE
                                End If
                                If modMain.ModoSIMULAZIONE Then
                                    corder.persistenceType = fnPersistenza
                                    modMain.SetLVSubItem(LvHitTest.Item.SubItems(4), getDescrPersistenza(fnPersistenza))
                                Else
                                    If m_btmercato.API_ModificaPersistenza(idScommessa, fnPersistenza) Then
                                        modMain.SetLVSubItem(LvHitTest.Item.SubItems(4), getDescrPersistenza(fnPersistenza))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Dim currentSub = System.Reflection.MethodInfo.GetCurrentMethod
            LogError(ex, currentSub)
            modMain.ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' sender is used late-bound through sender.tag, so this depends on the caller supplying an
    ''' object with a string Tag.
    ''' </summary>
    Private Async Sub mnumercatiMonitor_click(sender As Object, e As EventArgs)
        Try
            ' The Tag holds "eventType|event|market". With fewer than three parts the indexing
            ' throws, and the Catch below logs and shows it.
            Dim datiTag As String() = CType(sender.tag.Split("|"), String())
            ' A Tag of "a|b|c" opens the market window with eventType "a", event "b" and market
            ' "c".
            Await GLOB_MAINFORM.creaFinestraMercato(datiTag(0), datiTag(1), datiTag(2))
        Catch ex As Exception
            Dim currentSub = System.Reflection.MethodInfo.GetCurrentMethod
            LogError(ex, currentSub)
            modMain.ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning)
        End Try
    End Sub

    Private Async Sub TSB_Next_Click(sender As Object, e As EventArgs) Handles TSB_Next.Click
        Try
            ' Market types to search: the current type plus WIN. For example, PLACE gives {PLACE,
            ' WIN}, while WIN gives just {WIN}.
            Dim listmsec As New List(Of String)
            listmsec.Add(m_MarketType)
            If m_MarketType <> "WIN" Then
                listmsec.Add("WIN")
            End If

            ' Search window runs from one minute after the current market's start to eight hours
            ' after it; a start at T gives T+1 min to T+8 h.
            Dim fsDa As Date = m_btmercato.btMarketcatalogue.marketStartTime.AddMinutes(1)
            Dim fsA As Date = m_btmercato.btMarketcatalogue.marketStartTime.AddHours(8)
            ' Builds the marketStartTime filter as a raw JSON fragment with both bounds formatted
            ' by daDataAStringa.
            Dim marketStartTime As String = """marketStartTime"" : {""from"":""" & ModApiBetfair.daDataAStringa(fsDa) & """,""to"":""" & ModApiBetfair.daDataAStringa(fsA) & """}"

            ' Only the sport id, the market types and the time window restrict the catalogue
            ' request.
            Dim lstMercatiG = Await ModApiBetfair.ListMarketCatalogue("", New List(Of String) From {m_btmercato.idSport}, Nothing, Nothing, Nothing, Nothing, Nothing, listmsec, "", 0, "", marketStartTime, False, False, False, False)
            Dim trovato As Boolean = False
            If lstMercatiG IsNot Nothing Then
                ' Sorting by start time makes the Find below return the earliest later market.
                lstMercatiG = lstMercatiG.OrderBy(Function(x) x.marketStartTime).ToList
                ' If the current market id is in the results it is reopened; otherwise the first
                ' market starting later than the current one is chosen.
                Dim cMarket As MarketCatalogue = lstMercatiG.Find(Function(x) x.marketId = m_btmercato.btMarketcatalogue.marketId)
                If cMarket Is Nothing Then
                    cMarket = lstMercatiG.Find(Function(x) x.marketStartTime > m_btmercato.btMarketcatalogue.marketStartTime)
                End If
                If cMarket IsNot Nothing Then
                    trovato = True
                    ' The selected tab's name is passed along when opening the new market window.
                    Await GLOB_MAINFORM.creaFinestraMercato(cMarket.eventType.Id, cMarket.event.id, cMarket.marketId, Me.TabControl1.SelectedTab.Name)
                End If
            End If
            ' A null result or no matching market both end in the unavailable-market warning.
            If trovato = False Then modMain.ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Mercato_Non_Disponibile, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning)
        Catch ex As Exception
            Dim currentSub = System.Reflection.MethodInfo.GetCurrentMethod
            LogError(ex, currentSub)
            modMain.ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning)
        End Try
    End Sub

End Class
