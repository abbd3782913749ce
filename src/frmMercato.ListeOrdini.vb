' Keeps the market form's two order list views in step with the market model held in m_btmercato.
' CompilaLVPending mirrors stop losses and pending orders into lvPending. CompilaLVOrdini mirrors
' each runner's book orders into lvOrdini, or its simulated orders when ModoSIMULAZIONE is set.
' Both work incrementally: rows are matched to model objects through their Tag, stale rows are
' removed first, missing rows are created with a fixed column layout, and only the changing cells
' are rewritten afterwards through SetLVSubItem. Each refresh ends by writing the row count into
' its tab caption. The picaway load handler shows or hides that picture depending on whether its
' asynchronous load failed, then repositions the form's controls.
#Region "Imports"

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports MailKit.Net.Smtp
Imports MimeKit
Imports Newtonsoft.Json
Imports Timer = System.Timers.Timer
Imports ScottPlot
Imports ScottPlot.WinForms

#End Region ' Imports

Partial Class frmMercato
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region 'Declarations

#Region "Methods"
    ''' <summary>
    ''' The list is never cleared, so existing rows keep their position and only their changing
    ''' cells are rewritten on each call. Stop losses and pending orders share one list and are
    ''' matched by Tag alone, so an id present in both collections maps to a single row.
    ''' </summary>
    Public Sub CompilaLVPending()

        Try
            ' ToList takes a snapshot so rows can be removed from Items inside the loop. A row
            ' survives only if its Tag matches the id of some stop loss or some pending order.
            For Each rigaEsistente As ListViewItem In Me.lvPending.Items.Cast(Of ListViewItem).ToList()
                Dim keepthisrow As Boolean = m_btmercato.mkt_stopLosses.Find(Function(y As clStopLoss) y.id = rigaEsistente.Tag) IsNot Nothing
                If Not keepthisrow Then keepthisrow = m_btmercato.mkt_pendingOrders.Find(Function(y As pendingOrder) y.id = rigaEsistente.Tag) IsNot Nothing
                If Not keepthisrow Then Me.lvPending.Items.Remove(rigaEsistente)
            Next

            For Each srow As clStopLoss In m_btmercato.mkt_stopLosses

                Dim riga As ListViewItem = GetLVItembyTag(Me.lvPending, srow.id)
                ' A new row gets twelve cells, the empty item text plus eleven subitems: type,
                ' runner, creation date, parent order, stake, activation price, execution price,
                ' smart, insegui, cancel and edit. The updates below address cells 5 to 9 by these
                ' positions.
                If riga Is Nothing Then
                    riga = Me.lvPending.Items.Add("")
                    With riga
                        ' Turning off UseItemStyleForSubItems makes per-cell colours and fonts
                        ' take effect instead of the row style. The row back colour separates
                        ' conditional bets from stop-loss trades.
                        .UseItemStyleForSubItems = False
                        If srow.ScommessaCondizionata Then
                            .SubItems.Add(My.Resources.RisorseBT.SCOMMESSA_CONDIZIONATA)
                            riga.BackColor = BTOptions.Colori.COLORESFONDOSCOMMCOND
                        Else
                            .SubItems.Add(My.Resources.RisorseBT.STOP_LOSS_TRADE)
                            riga.BackColor = BTOptions.Colori.COLORESFONDOSTOP
                        End If
                        .SubItems.Add(m_btmercato.BTRunner(srow.iBTR).selectionNameWH)
                        .SubItems.Add(srow.DataCreazione.ToString("G", BTDATEFORMAT))
                        ' Conditional bets show a dash here instead of idOrdinePadre.
                        .SubItems.Add(If(srow.ScommessaCondizionata, "-", srow.idOrdinePadre))
                        .SubItems.Add("")
                        .SubItems.Add(srow.prezzoattivazione.ToString)
                        .SubItems.Add(srow.prezzoesecuzione.ToString)
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add(My.Resources.RisorseBT.Cancella)
                        .SubItems.Add(My.Resources.RisorseBT.Edita)
                        .Tag = srow.id
                    End With
                End If
                ' Conditional bets show only the loaded stake. Stop losses show the waiting stake
                ' and the loaded stake joined by a slash, e.g. 5 and 20 render as the two C2
                ' amounts of BTNUMBERFORMAT with "/" between them.
                If srow.ScommessaCondizionata Then
                    SetLVSubItem(riga.SubItems(5), srow.stakeCaricato.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                Else
                    SetLVSubItem(riga.SubItems(5), srow.stakeInAttesa.ToString("C2", BTNUMBERFORMAT) & "/" & srow.stakeCaricato.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                End If

                ' Prices and the smart and insegui columns are rewritten on every call, so changes
                ' to an existing stop loss appear without recreating its row.
                SetLVSubItem(riga.SubItems(6), srow.prezzoattivazione.ToString, Nothing, Nothing, False)
                SetLVSubItem(riga.SubItems(7), srow.prezzoesecuzione.ToString, Nothing, Nothing, False)
                If srow.smart Then
                    SetLVSubItem(riga.SubItems(8), My.Resources.RisorseBT.SI, Nothing, Nothing, False)
                Else
                    SetLVSubItem(riga.SubItems(8), My.Resources.RisorseBT.NO, Nothing, Nothing, False)
                End If
                If srow.insegui Then
                    SetLVSubItem(riga.SubItems(9), My.Resources.RisorseBT.SI, Nothing, Nothing, False)
                Else
                    SetLVSubItem(riga.SubItems(9), My.Resources.RisorseBT.NO, Nothing, Nothing, False)
                End If
            Next

            ' Pending close orders use the same twelve-column layout, with "-" or an empty string
            ' in cells that do not apply. Afterwards only the remaining quantity (cell 5),
            ' QuotaPending (cell 7) and the smart flag (cell 8) are refreshed.
            For Each srow As pendingOrder In m_btmercato.mkt_pendingOrders

                Dim riga As ListViewItem = GetLVItembyTag(Me.lvPending, srow.id)
                If riga Is Nothing Then
                    riga = Me.lvPending.Items.Add("")
                    riga.UseItemStyleForSubItems = False
                    With riga
                        .SubItems.Add(My.Resources.RisorseBT.CHIUSURA_TRADE)
                        riga.BackColor = BTOptions.Colori.COLORESFONDOPENDING
                        .SubItems.Add(m_btmercato.BTRunner(srow.iBTR).selectionNameWH)
                        .SubItems.Add(srow.DataCreazione.ToString("G", BTDATEFORMAT))
                        .SubItems.Add(srow.idOrdinePadre)
                        .SubItems.Add(srow.qtaAncoraDaOrdinare.ToString("C2", BTNUMBERFORMAT))
                        .SubItems.Add("-")
                        .SubItems.Add(srow.QuotaPending.ToString)
                        .SubItems.Add("")
                        .SubItems.Add("-")
                        .SubItems.Add(My.Resources.RisorseBT.Cancella)
                        .SubItems.Add("")
                        .Tag = srow.id
                    End With
                End If
                SetLVSubItem(riga.SubItems(5), srow.qtaAncoraDaOrdinare.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                SetLVSubItem(riga.SubItems(7), srow.QuotaPending.ToString, Nothing, Nothing, False)
                If srow.smart Then
                    SetLVSubItem(riga.SubItems(8), My.Resources.RisorseBT.SI, Nothing, Nothing, False)
                Else
                    SetLVSubItem(riga.SubItems(8), My.Resources.RisorseBT.NO, Nothing, Nothing, False)
                End If
            Next
            ' The caption has the form "[n] label", e.g. three rows give "[3] " followed by the
            ' resource text. It is assigned only when it differs, so an unchanged caption is not
            ' set again.
            Dim sNewtext As String = "[" & lvPending.Items.Count & "] " & My.Resources.RisorseBT.Tab_Mercato_In_Attesa
            If Me.TP_InAttesa.Text <> sNewtext Then Me.TP_InAttesa.Text = sNewtext
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' The error is logged with the reflected method and not rethrown. A failure therefore
            ' ends this refresh early, possibly with the list only partly updated, without
            ' reaching the caller.
            LogError(ex, metodo)
        End Try
    End Sub

    ''' <summary>
    ''' When updateall is True the list is cleared and rebuilt from scratch. Otherwise, rows whose
    ''' betId no longer appears in any runner's orders are dropped and the remaining rows are
    ''' updated in place. Runner indices run from 1 to m_numero_runners inclusive.
    ''' </summary>
    Public Sub CompilaLVOrdini(updateall As Boolean)
        Try
            If updateall Then
                Me.lvOrdini.Items.Clear()
            Else
                For Each rigaEsistente As ListViewItem In Me.lvOrdini.Items.Cast(Of ListViewItem).ToList()
                    Dim trovato As Boolean = False
                    For idr = 1 To m_numero_runners
                        Dim marketRunnerIdx As Integer = m_btmercato.BTRunner(idr).idB0SuMarketBook
                        Dim catRunnerIdx As Integer = m_btmercato.BTRunner(idr).idB0SuMarketCat
                        Dim orders As List(Of BookOrder)
                        ' The order source depends on the mode: either the runner's own simulated
                        ' list, or the market book runner located through idB0SuMarketBook. A
                        ' Nothing list counts as no match.
                        If ModoSIMULAZIONE Then
                            orders = m_btmercato.BTRunner(idr).OrdiniSIMULAZIONE
                        Else
                            orders = m_btmercato.btMarketbook.runners(marketRunnerIdx).orders
                        End If
                        If Not orders Is Nothing Then
                            trovato = orders.Find(Function(BO As BookOrder) BO.betId = rigaEsistente.Tag) IsNot Nothing
                        End If
                        ' Scanning stops at the first runner whose orders contain the bet.
                        If trovato Then Exit For
                    Next
                    If Not rigaEsistente Is Nothing AndAlso Not trovato Then Me.lvOrdini.Items.Remove(rigaEsistente)
                Next
            End If

            For idr = 1 To m_numero_runners
                Dim marketRunnerIdx As Integer = m_btmercato.BTRunner(idr).idB0SuMarketBook
                Dim catRunnerIdx As Integer = m_btmercato.BTRunner(idr).idB0SuMarketCat
                Dim orders As List(Of BookOrder)
                If ModoSIMULAZIONE Then
                    orders = m_btmercato.BTRunner(idr).OrdiniSIMULAZIONE
                Else
                    orders = m_btmercato.btMarketbook.runners(marketRunnerIdx).orders
                End If

                If Not orders Is Nothing Then
                    ' ToList iterates over a copy, so the source list can change during the loop
                    ' without breaking the enumeration.
                    For Each or_row As BookOrder In orders.ToList

                        ' Toolbar toggles decide which orders get rows. TSB_Tot covers fully
                        ' executed orders, TSB_NonAbb covers executable orders with nothing
                        ' matched, and TSB_Parz covers executable orders with a partial match;
                        ' other statuses are never added. The filter only governs adding, so a
                        ' listed row that stops passing it remains until a call with updateall
                        ' True.
                        If ((or_row.status = OrderStatus.EXECUTION_COMPLETE) And TSB_Tot.Checked) Or
                           ((or_row.status = OrderStatus.EXECUTABLE) And (or_row.sizeMatched = 0) And TSB_NonAbb.Checked) Or
                           ((or_row.status = OrderStatus.EXECUTABLE) And (or_row.sizeMatched > 0) And TSB_Parz.Checked) Then
                            Dim riga As ListViewItem = GetLVItembyTag(Me.lvOrdini, or_row.betId)
                            If riga Is Nothing Then
                                ' A new row carries the betId as both its item text and its Tag.
                                ' Cells 8 to 16 start empty and are filled by the status update
                                ' below, and cell 17 holds the customer order reference.
                                riga = Me.lvOrdini.Items.Add(or_row.betId)

                                ' Simulated orders are drawn in orange unless NoSimulationDetails
                                ' is set.
                                If ModoSIMULAZIONE And Not NoSimulationDetails Then riga.ForeColor = Drawing.Color.Orange
                                With riga
                                    .UseItemStyleForSubItems = False
                                    .SubItems.Add(m_btmercato.BTRunner(idr).selectionNameWH)
                                    .SubItems(1).ForeColor = temaSelezionato.listviewTesto
                                    ' The runner index is stored on the runner cell's Tag, linking
                                    ' the row back to BTRunner(idr).
                                    riga.SubItems(1).Tag = idr
                                    .SubItems.Add(getDescrBreveTipoScommessa(or_row.orderType))
                                    ' IIf returns Object, hence the ToString on the chosen
                                    ' resource text.
                                    .SubItems.Add(IIf(or_row.side = Side.BACK, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA).ToString)
                                    .SubItems.Add("")
                                    .SubItems.Add(or_row.placedDate.ToLocalTime.ToString("G", BTDATEFORMAT))
                                    .SubItems.Add(or_row.price.ToString("#0.00", BTNUMBERFORMAT))
                                    .SubItems(6).Font = Me.font9bold
                                    .SubItems.Add(or_row.size.ToString("C2", BTNUMBERFORMAT))
                                    .SubItems(7).Font = Me.font9bold

                                    .SubItems.Add("")
                                    .SubItems.Add("")
                                    .SubItems.Add("")
                                    .SubItems.Add("")
                                    .SubItems.Add("")
                                    .SubItems.Add("")
                                    .SubItems.Add("")
                                    .SubItems.Add("")
                                    .SubItems.Add("")
                                    .SubItems.Add(or_row.CustomerOrderRef)

                                    .Tag = or_row.betId
                                    ' Cell 11 is tagged "sct" when the betId appears in
                                    ' ScommesseTemporizzate; all other rows get an empty tag.
                                    If ScommesseTemporizzate.Find(Function(y As ScommessaTemporizzata) y.idscommessa = or_row.betId) IsNot Nothing Then
                                        .SubItems(11).Tag = "sct"
                                    Else
                                        .SubItems(11).Tag = ""
                                    End If
                                End With
                            End If
                            ' A row already marked executed with a known execution date is skipped
                            ' from then on. A new row has empty status text, so it always passes
                            ' this check. Complete non-LIMIT orders show In_Attesa_SP instead of
                            ' the executed text, so they keep being refreshed.
                            If (riga.SubItems(11).Text <> My.Resources.RisorseBT.ORDINEESEGUITO) Or (riga.SubItems(12).Text = My.Resources.RisorseBT.Non_Disp_Abbr) Then
                                Select Case or_row.status
                                    Case OrderStatus.EXECUTION_COMPLETE
                                        ' Only complete LIMIT orders are shown as executed. Other
                                        ' complete order types show the SP waiting text in pink,
                                        ' and they stay editable only when they are LIMIT_ON_CLOSE
                                        ' and the market is not yet in play.
                                        If or_row.orderType = OrderType.LIMIT Then
                                            SetLVSubItem(riga.SubItems(11), My.Resources.RisorseBT.ORDINEESEGUITO,
                                                         BTOptions.Colori.COLORESFONDOTOTESEG, IdealTextColor(BTOptions.Colori.COLORESFONDOTOTESEG), False)
                                            SetLVSubItem(riga.SubItems(ORDINICOLONNAEDIT), "", Nothing, Nothing, False)
                                        Else
                                            SetLVSubItem(riga.SubItems(11), My.Resources.RisorseBT.In_Attesa_SP, Drawing.Color.LightPink, IdealTextColor(Drawing.Color.LightPink), False)
                                            If (or_row.orderType = OrderType.LIMIT_ON_CLOSE And Not m_btmercato.btMarketbook.inplay) Then
                                                SetLVSubItem(riga.SubItems(ORDINICOLONNAEDIT), My.Resources.RisorseBT.Edita, Nothing, Nothing, False)
                                            Else
                                                SetLVSubItem(riga.SubItems(ORDINICOLONNAEDIT), "", Nothing, Nothing, False)
                                            End If
                                        End If
                                        SetLVSubItem(riga.SubItems(15), "", Nothing, Nothing, False) 'знак отмены
                                        Dim dataesecuzione As Date = m_btmercato.getExecDate(or_row.betId, False)
                                        ' A Nothing result equals the Date default value and is
                                        ' shown as the not-available abbreviation. Because of the
                                        ' check above, such a row keeps being refreshed until a
                                        ' real date arrives.
                                        If dataesecuzione = Nothing Then
                                            SetLVSubItem(riga.SubItems(12), My.Resources.RisorseBT.Non_Disp_Abbr, Nothing, Nothing, False) 'data esecuzione
                                        Else
                                            SetLVSubItem(riga.SubItems(12), dataesecuzione.ToString("G", BTDATEFORMAT), Nothing, Nothing, False) 'data esecuzione
                                        End If

                                    Case OrderStatus.EXECUTABLE
                                        If or_row.sizeMatched > 0 Then
                                            SetLVSubItem(riga.SubItems(11), My.Resources.RisorseBT.ORDINEESEGUITOPARZIALE,
                                                         BTOptions.Colori.COLORESFONDOPARZESEG, IdealTextColor(BTOptions.Colori.COLORESFONDOPARZESEG), False)

                                        Else
                                            SetLVSubItem(riga.SubItems(11), My.Resources.RisorseBT.ORDINESULMERCATO,
                                                         BTOptions.Colori.COLORESFONDOSCOMMESSE, IdealTextColor(BTOptions.Colori.COLORESFONDOSCOMMESSE), False)
                                        End If

                                        ' Cancel and edit are offered only while the market is
                                        ' OPEN or SUSPENDED. Edit additionally needs an unmatched
                                        ' remainder greater than zero.
                                        If (m_btmercato.btMarketbook.status <> MarketStatus.OPEN) And (m_btmercato.btMarketbook.status <> MarketStatus.SUSPENDED) Then
                                            SetLVSubItem(riga.SubItems(15), "", Nothing, Nothing, False) 'знак отмены
                                            SetLVSubItem(riga.SubItems(ORDINICOLONNAEDIT), "", Nothing, Nothing, False)
                                        Else
                                            If or_row.sizeRemaining > 0 Then
                                                SetLVSubItem(riga.SubItems(ORDINICOLONNAEDIT), My.Resources.RisorseBT.Edita, Nothing, Nothing, False)
                                            Else
                                                SetLVSubItem(riga.SubItems(ORDINICOLONNAEDIT), "", Nothing, Nothing, False)
                                            End If
                                            SetLVSubItem(riga.SubItems(15), My.Resources.RisorseBT.Cancella, Nothing, Nothing, False) 'знак отмены
                                        End If
                                        ' Executable orders pass True to getExecDate, while
                                        ' completed ones pass False. The date cell follows the
                                        ' same not-available rule.
                                        Dim dataesecuzione As Date = m_btmercato.getExecDate(or_row.betId, True)
                                        If dataesecuzione = Nothing Then
                                            SetLVSubItem(riga.SubItems(12), My.Resources.RisorseBT.Non_Disp_Abbr, Nothing, Nothing, False) 'data esecuzione
                                        Else
                                            SetLVSubItem(riga.SubItems(12), dataesecuzione.ToString("G", BTDATEFORMAT), Nothing, Nothing, False) 'data esecuzione
                                        End If

                                    ' Any other status is shown by its enum name, with no
                                    ' colouring.
                                    Case Else
                                        SetLVSubItem(riga.SubItems(11), or_row.status.ToString, Nothing, Nothing, False)
                                End Select
                                ' Persistence is written only for LIMIT orders, so the cell stays
                                ' empty for other types.
                                If or_row.orderType = OrderType.LIMIT Then
                                    SetLVSubItem(riga.SubItems(4), getDescrPersistenza(or_row.persistenceType), Nothing, Nothing, False)
                                End If
                                SetLVSubItem(riga.SubItems(8), or_row.sizeMatched.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                                SetLVSubItem(riga.SubItems(10), or_row.avgPriceMatched.ToString("#0.00", BTNUMBERFORMAT), Nothing, Nothing, False)
                                SetLVSubItem(riga.SubItems(9), or_row.sizeRemaining.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)

                                ' For a back bet at an average of 3.0 with 10 matched, the if-wins
                                ' column shows (3.0-1)*10 = 20.00 and cell 14 shows -10.00. A lay
                                ' bet with the same figures shows -20.00 and +10.00. An average of
                                ' 1 or less, as when nothing is matched, shows zeros in both
                                ' cells.
                                If or_row.side = Side.BACK Then
                                    If or_row.avgPriceMatched > 1 Then
                                        SetLVSubItem(riga.SubItems(ORDINICOLONNASEVINCE), ((or_row.avgPriceMatched - 1) * or_row.sizeMatched).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(1, False), True)

                                        SetLVSubItem(riga.SubItems(14), (or_row.sizeMatched * -1).ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(-1, False), True)
                                    Else
                                        SetLVSubItem(riga.SubItems(ORDINICOLONNASEVINCE), 0.ToString("C2", BTNUMBERFORMAT), Nothing, temaSelezionato.listviewTesto, True)

                                        SetLVSubItem(riga.SubItems(14), 0.ToString("C2", BTNUMBERFORMAT), Nothing, temaSelezionato.listviewTesto, True)
                                    End If
                                ElseIf or_row.side = Side.LAY Then
                                    If or_row.avgPriceMatched > 1 Then
                                        SetLVSubItem(riga.SubItems(ORDINICOLONNASEVINCE), ((or_row.avgPriceMatched - 1) * or_row.sizeMatched * -1).ToString("C2", BTNUMBERFORMAT), Nothing, temaSelezionato.testoLVrosso, True)

                                        SetLVSubItem(riga.SubItems(14), or_row.sizeMatched.ToString("C2", BTNUMBERFORMAT), Nothing, temaSelezionato.testoLVverde, True)
                                    Else
                                        SetLVSubItem(riga.SubItems(ORDINICOLONNASEVINCE), 0.ToString("C2", BTNUMBERFORMAT), Nothing, temaSelezionato.listviewTesto, True)

                                        SetLVSubItem(riga.SubItems(14), 0.ToString("C2", BTNUMBERFORMAT), Nothing, temaSelezionato.listviewTesto, True)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' Unlike the pending tab, this caption is assigned on every call, and
            ' valutaPulsantiAttivi then runs against the refreshed list.
            TP_Scommesse.Text = "[" & lvOrdini.Items.Count & "] " & My.Resources.RisorseBT.Riepilogo
            valutaPulsantiAttivi()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex, metodo)
        End Try
    End Sub


    Private Sub pichome_LoadCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles pichome.LoadCompleted
    End Sub

    Private Sub picaway_LoadCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles picaway.LoadCompleted
        Try
            ' A failed asynchronous load hides the picture box, and a successful one shows it.
            If Not e.Error Is Nothing Then
                picaway.Visible = False
            Else
                picaway.Visible = True
            End If
            ' The layout is recomputed after every load because the picture's visibility may have
            ' changed.
            RiposizionaControlliForm()
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o As ParameterInfo) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#End Region ' Methods

End Class
