' Keeps the ladder control's order and trade displays in step with events from BL_BTmercato. A
' change in bets refreshes the lvMyBets order list through CompilaMYBets. Each trade on the
' selected runner updates lbllast, adds a row to lvMatched and starts a brief highlight of one
' grid row through the shared BLINKA_ fields; a delayed callback clears them, and a generation
' counter stops an older timer from clearing a newer highlight. The chart tab can be moved into
' its own frmDetached window, and two ladders can swap their selected runners by drag and drop
' through RIF_frmMercato.ladderBeingDragged. Handlers with a Try block swallow any exception and
' only print the method signature to the debug output.
Partial Class bookladder
    Inherits System.Windows.Forms.UserControl

    '*********************************************************
    '*Blink variables                                        *
    '********************************************************
    Private BLINKA_generazione As Integer

    Private Sub BL_BTmercato_EventoCambiateScommesseMercato() Handles BL_BTmercato.EventoCambiateScommesseMercato
        Try
            ' The refresh runs in this order so the order list and the two invalidated controls
            ' repaint with the state setRBNET has just computed.
            setRBNET() 'aggiorna anche la posizione del cavallo in classifica
            ' Passing True updates the existing rows in place instead of clearing lvMyBets, so
            ' rows keep their position and the list does not flicker on every change.
            CompilaMYBets(True)
            cmbTitolo.Invalidate()
            lblpostrading.Invalidate()
        Catch ex As Exception

            ' Only the declaring type, the method name and its parameter list are printed, not ex
            ' itself, and the handler then returns normally with whatever part of the refresh had
            ' already run.
            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    Private Sub BL_BTmercato_ScambioAvvenuto(ByRef sender As Object, ByVal isLast As Boolean,
                                             ByVal side As STRTG_tipoLato, ByVal quota As Decimal,
                                             ByVal riga As Integer,
                                             ByVal importo As Decimal, ByVal indicerunner As Integer,
                                             ByVal brushblink As Brush) Handles BL_BTmercato.ScambioAvvenuto
        Try
            ' Trades on any runner other than the one this ladder shows are ignored, so nothing
            ' below changes.
            If Me.iBTR_selezionato = indicerunner Then
                ' Entrambi leaves the side prefix empty, so lbllast then starts with a space
                ' before the amount.
                Dim side_s = ""
                Select Case side
                    Case STRTG_tipoLato.Punta
                        side_s = My.Resources.RisorseBT.Pos_Trading_P
                    Case STRTG_tipoLato.Banca
                        side_s = My.Resources.RisorseBT.Pos_Trading_B
                    Case STRTG_tipoLato.Entrambi
                        side_s = ""
                End Select

                With BL_BTmercato.BTRunner(indicerunner)
                    'Visualizza Last solo se è l'ultimo scambio
                    If isLast Then
                        ' quota is rounded with Decimal rounding to even, so 2.345 shows as 2.34
                        ' and 2.355 as 2.36, then printed with the current culture, while importo
                        ' uses BTNUMBERFORMAT; importo 10 at 2.345 with a "P" prefix gives "P" + "
                        ' " + the currency text + " @ 2.34".
                        Me.lbllast.Text = side_s + " " + importo.ToString("C2", BTNUMBERFORMAT) + " @ " + Math.Round(quota, 2).ToString()
                        ' DateTime.MinValue means no trade time has been recorded, so the tooltip
                        ' then omits the time in brackets.
                        If .LastTradeTime > DateTime.MinValue Then
                            ToolTip1.SetToolTip(Me.lbllast, My.Resources.RisorseBT.TipoValore_UVS + " (" + .LastTradeTime.ToString("T", BTNUMBERFORMAT) + ")")
                        Else
                            ToolTip1.SetToolTip(Me.lbllast, My.Resources.RisorseBT.TipoValore_UVS)
                        End If
                        ' These fields are read by the grid painting code; BLINKA_riga is reset to
                        ' -1 when the highlight expires.
                        Me.BLINKA_riga = riga
                        Me.BLINKA_brush = brushblink
                        Me.BLINKA_Lato_Scambio = side
                        Me.BLINKA_Importo = importo
                        Me.lbllast.BackColor = ColoreDaBrush(brushblink)
                        ' The text colour is derived from the new background so the label stays
                        ' readable whatever colour the trade brush carries.
                        Me.lbllast.ForeColor = IdealTextColor(Me.lbllast.BackColor)

                        ' The blink state set above lasts 800 ms, after which it is cleared and
                        ' the grid is repainted, unless a newer trade has set it again.
                        Me.BLINKA_generazione += 1
                        ' The current counter value is captured in a local so each delayed
                        ' callback compares against the value from its own trade; for example a
                        ' trade at 0 ms sets 1 and a second at 500 ms sets 2, so at 800 ms the
                        ' first callback sees 1 <> 2 and does nothing, and the second clears the
                        ' highlight at 1300 ms.
                        Dim generazione As Integer = Me.BLINKA_generazione
                        Call Threading.Tasks.Task.Run(
                        Sub()
                            ' The sleep runs on a thread-pool thread, so the UI thread is not
                            ' blocked during the 800 ms.
                            Threading.Thread.Sleep(800)
                            ' BeginInvoke moves the reset back onto the control's UI thread, where
                            ' the BLINKA_ fields and PicGrid are otherwise touched.
                            Me.BeginInvoke(New MethodInvoker(
                            Sub()
                                If generazione = Me.BLINKA_generazione Then
                                    Me.BLINKA_riga = -1
                                    Me.BLINKA_Importo = Nothing
                                    Me.BLINKA_hoblinkato = False
                                    PicGrid.Invalidate()
                                End If
                            End Sub))
                        End Sub)
                    End If

                    'Visualizza Matched se presente realmente uno scambio
                    If BL_BTmercato.BTRunner(indicerunner).LastTradeTime <> DateTime.MinValue Then
                        ' The row's first column is the local clock time when the event is
                        ' handled, not the trade's own LastTradeTime.
                        With lvMatched.Items.Add(Now.ToString("T"))
                            .UseItemStyleForSubItems = True

                            If side = 0 Then
                                ' Only the first character of the localised side name is shown in
                                ' this column.
                                .SubItems.Add(Mid(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, 1, 1))
                            ElseIf side = STRTG_tipoLato.Banca Then
                                .SubItems.Add(Mid(My.Resources.RisorseBT.STRTG_tipoLato_BANCA, 1, 1))
                            Else
                                .SubItems.Add("")
                            End If

                            ' The custom format drops trailing zeros, so 2.50 shows as "2.5",
                            ' 2.456 as "2.46", and a zero price as an empty cell.
                            .SubItems.Add(quota.ToString("#.##", BTNUMBERFORMAT))
                            .SubItems.Add(importo.ToString("C2", BTNUMBERFORMAT))

                            If side = 0 Then
                                .BackColor = BTOptions.Colori.COLORESFONDOPUNTA
                            ElseIf side = STRTG_tipoLato.Banca Then
                                .BackColor = BTOptions.Colori.COLORESFONDOBANCA
                            Else
                                .BackColor = Color.LightGray
                            End If
                            ' The whole row uses the item style, so this one foreground applies to
                            ' every sub-item.
                            .ForeColor = IdealTextColor(.BackColor)

                            ' Scrolls lvMatched so the newly added trade is visible.
                            .EnsureVisible()

                        End With

                        Me.lvMatched.Invalidate()
                    End If
                End With
            End If



        Catch ex As Exception

            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    Private Sub TabGrafico_DoubleClick(sender As Object, e As EventArgs) Handles TabGrafico.DoubleClick
        Try
            ' Without the owning market form there is nothing to give the detached window as
            ' rifFRMMercato, so the chart stays docked.
            If Me.RIF_frmMercato Is Nothing Then Exit Sub

            ' A chart already hosted in a detached window is not detached a second time.
            If TypeOf TabGrafico.Parent Is frmDetached Then Exit Sub

            Me.f_pannelloinf_detached = New frmDetached

            Me.f_pannelloinf_detached.rifFRMMercato = Me.RIF_frmMercato
            Me.f_pannelloinf_detached.tipo = tipoFinestraStaccata.graficoladder

            Me.f_pannelloinf_detached.StartPosition = FormStartPosition.Manual
            Me.f_pannelloinf_detached.Location = MousePosition

            ' The window title joins the selected runner's name and the market title with " | ".
            Me.f_pannelloinf_detached.Text = BL_BTmercato.BTRunner(iBTR_selezionato).selectionNameWH + " | " + BL_BTmercato.getTitoloMercato(False)

            ' Adding TabGrafico to the new form's Controls takes it out of its current parent,
            ' because a WinForms control has only one parent.
            Me.f_pannelloinf_detached.Controls.Add(Me.TabGrafico)
            ' The lower-panel menu item is disabled while the chart lives in the separate window.
            Me.PannelloInferioreTSMI.Enabled = False
            Me.pannelloInfStaccato = True

            Me.btnChartClose.Visible = False
            Me.btnChartOpen.Visible = False

            TabGrafico.Dock = DockStyle.Fill

            Me.f_pannelloinf_detached.rifBL = Me
            Me.f_pannelloinf_detached.MinimumSize = New Size(300, 250)
            Me.f_pannelloinf_detached.Show()

            ' The size is set after Show, with the width taken from m_TEMPOEVID and a fixed height
            ' of 350, and MinimumSize keeps it at least 300 by 250.
            Me.f_pannelloinf_detached.Size = New Size(m_TEMPOEVID, 350)
            Me.f_pannelloinf_detached.TopMost = True

            Me.Cursor = Cursors.Default
            ' With the chart gone, Panel2 is collapsed and the resize logic runs again so the
            ' remaining layout fills the control.
            Me.SplitContainer1.Panel2Collapsed = True
            bookladder_Resize(Me, EventArgs.Empty)

        Catch ex As Exception

            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    ''' <summary>
    ''' Public entry point so other code can rerun the control's layout without raising a Resize
    ''' event.
    ''' </summary>
    Public Sub ForzaResize()
        Me.bookladder_Resize(Me, EventArgs.Empty)
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Moving the splitter changes the space for each panel, so the same layout code as a
        ' resize is run.
        Call Me.bookladder_Resize(Me, EventArgs.Empty)
    End Sub

    Private Sub TabGrafico_MouseDown(sender As Object, e As MouseEventArgs) Handles TabGrafico.MouseDown
        ' Only the right button acts here; it just clears the menu item's Checked state.
        If e.Button = MouseButtons.Right Then
            Me.PannelloInferioreTSMI.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Starts a ladder drag only with the left button held and only when the market form is in
    ''' normal mode; the drag payload is the selected runner index as text.
    ''' </summary>
    Private Sub panel1_mousemove(sender As Object, e As MouseEventArgs)
        Try
            If Me.RIF_frmMercato Is Nothing Then
                Exit Sub
            End If

            If Me.RIF_frmMercato.modo_FinMercato <> modoFinMercato.normale Then
                Exit Sub
            End If

            If e.Button = MouseButtons.Left Then
                'inizio
                Me.RIF_frmMercato.ladderBeingDragged = Me
                ' DoDragDrop blocks until the drop or cancel finishes, so this handler returns
                ' only after the drag ends.
                Me.DoDragDrop(Me.iBTR_selezionato.ToString(), DragDropEffects.Copy)
            End If

        Catch ex As Exception

            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    ''' <summary>
    ''' Swaps the runners of the two ladders: if the dragged ladder shows runner 3 and this one
    ''' shows runner 5, the dragged one switches to 5 and this one to 3.
    ''' </summary>
    Private Sub panel1_dragdrop(sender As Object, e As DragEventArgs)
        Try
            If e.Data.GetDataPresent(DataFormats.Text) Then
                If Me.RIF_frmMercato Is Nothing Then
                    Exit Sub
                End If
                If Me.RIF_frmMercato.ladderBeingDragged Is Nothing Then
                    Exit Sub
                End If

                ' The source's index is read before either combo box changes, so the value is not
                ' altered by anything the first assignment sets off.
                Dim SELEZIONE_ditraspessare_s = Me.RIF_frmMercato.ladderBeingDragged.iBTR_selezionato.ToString()
                Me.RIF_frmMercato.ladderBeingDragged.cmbTitolo.SelectedValue = Me.iBTR_selezionato.ToString()
                Me.cmbTitolo.SelectedValue = SELEZIONE_ditraspessare_s

                ' Clearing the reference ends the drag, so dragenter will refuse text drops until
                ' a new drag begins.
                Me.RIF_frmMercato.ladderBeingDragged = Nothing

            End If

        Catch ex As Exception

            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    ''' <summary>
    ''' Accepts a drop only when text is offered and a ladder drag is recorded on the market form;
    ''' any other drag, such as plain text from elsewhere, shows no drop effect.
    ''' </summary>
    Private Sub panel1_dragenter(sender As Object, e As DragEventArgs)
        Try
            If e.Data.GetDataPresent(DataFormats.Text) Then
                If Me.RIF_frmMercato Is Nothing Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                If Me.RIF_frmMercato.ladderBeingDragged Is Nothing Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If

                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None

            End If
        Catch ex As Exception

            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    ''' <summary>
    ''' Draws one full-width horizontal line just below BtnSeVince, with a pen that depends on the
    ''' selected runner's state.
    ''' </summary>
    Private Sub panel1_paint(sender As Object, e As PaintEventArgs)
        Try

            'disegna linea di separazione
            'Pannello info
            Dim posy As Integer

            ' The line sits 1 pixel under the bottom edge of BtnSeVince.
            posy = Me.BtnSeVince.Top + Me.BtnSeVince.Height + 1

            'linee dlarghezza pannello
            If Me.BL_BTmercato.BTRunner(Me.iBTR_selezionato).PosSelezioneQP <= Me.BL_BTmercato.btMarketbook.numberOfWinners And Me.BL_BTmercato.BTRunner(Me.iBTR_selezionato).BestAvToLay < Me.m_BL_numerorunners And Me.BL_BTmercato.BTRunner(Me.iBTR_selezionato).BestAvToLay > 0 Then
                e.Graphics.DrawLine(Me.m_pennalineawinner, 0, posy, Me.Width, posy)
            Else

                e.Graphics.DrawLine(Me.m_pennalinealoser, 0, posy, Me.Width, posy)
            End If

        Catch ex As Exception

            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    ''' <summary>
    ''' Fills lvMyBets with one row per order, keyed by betId in each row's Tag; existing rows are
    ''' updated in place and rows whose order is no longer present are removed.
    ''' </summary>
    Private Sub CompilaMYBets(ByVal soloaggiorna As Boolean)
        Try
            'Prende gli ordini dal market book
            'Le cancellazioni sono attuate SOLO se veramente BETFAIR le ha cancellate


            Dim objORDERS As List(Of BookOrder)
            ' A full rebuild clears the list first, so every order then goes through the new-row
            ' path below.
            If Not soloaggiorna Then
                lvMyBets.Items.Clear()
            End If

            ' In simulation the orders come from the selected runner's own list; otherwise from
            ' the market book runner at m_mbook_runner_index_b0.
            If ModoSIMULAZIONE Then
                objORDERS = Me.BL_BTmercato.BTRunner(iBTR_selezionato).OrdiniSIMULAZIONE
            Else
                objORDERS = Me.BL_BTmercato.btMarketbook.runners(m_mbook_runner_index_b0).orders
            End If

            Dim THEITEM As ListViewItem

            ' When there is no order list at all, the existing rows are left untouched, including
            ' rows that would otherwise be removed.
            If Not objORDERS Is Nothing Then


                ' Orders are taken oldest first and each new row is inserted at the top, so the
                ' newest ends up first: an order from 10:00 is inserted, then one from 10:05 is
                ' inserted above it.
                For Each ord As BookOrder In objORDERS.ToList.OrderBy(Function(o) o.placedDate)
                    THEITEM = GetLVItembyTag(lvMyBets, ord.betId)
                    If THEITEM Is Nothing Then
                        THEITEM = New ListViewItem
                        THEITEM.Text = ord.placedDate.ToLocalTime.ToString("G", BTDATEFORMAT)
                        lvMyBets.Items.Insert(0, THEITEM)
                        THEITEM.Tag = ord.betId
                        THEITEM.UseItemStyleForSubItems = False

                        ' The first sub-item added is the side, so with the item text there are
                        ' seven sub-items, indexes 0 to 6, which the colour loop below covers.
                        THEITEM.SubItems.Add(IIf(ord.side = Side.BACK, My.Resources.RisorseBT.Pos_Trading_P, My.Resources.RisorseBT.Pos_Trading_B).ToString())
                        'LAY-BACK
                        THEITEM.SubItems.Add("")
                        'quote
                        THEITEM.SubItems.Add("")
                        'amount
                        THEITEM.SubItems.Add("")
                        'importo rimanente
                        THEITEM.SubItems.Add("")
                        'amount matched
                        THEITEM.SubItems.Add("")
                        'eseguito/non eseguito

                        Dim coloresfondo As Color
                        If ord.side = Side.BACK Then
                            coloresfondo = BTOptions.Colori.COLORESFONDOPUNTA
                        Else
                            coloresfondo = BTOptions.Colori.COLORESFONDOBANCA
                        End If
                        THEITEM.BackColor = coloresfondo

                        ' UseItemStyleForSubItems is False, so each sub-item needs its own
                        ' colours; later SetLVSubItem calls can then recolour the status cell on
                        ' its own.
                        For k As Integer = 0 To 6
                            THEITEM.SubItems(k).BackColor = coloresfondo
                            THEITEM.SubItems(k).ForeColor = IdealTextColor(coloresfondo)
                        Next

                    End If
                    ' An order still executable shows its requested price; any other status shows
                    ' the average matched price, and "#.##" turns a zero into an empty cell.
                    SetLVSubItem(THEITEM.SubItems(COLONNAMYBETSPRICE), If(ord.status = OrderStatus.EXECUTABLE, ord.price, ord.avgPriceMatched).ToString("#.##", BTNUMBERFORMAT), Nothing, Nothing, False)
                    SetLVSubItem(THEITEM.SubItems(COLONNAMYBETSREMAINING), ord.sizeRemaining.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                    SetLVSubItem(THEITEM.SubItems(COLONNAMYBETSMATCHED), ord.sizeMatched.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                    Select Case ord.status
                        Case OrderStatus.EXECUTABLE
                            '4 ordine in mercato Verde
                            If ord.sizeMatched > 0 Then
                                SetLVSubItem(THEITEM.SubItems(COLONNAMYBETSSTATUS), My.Resources.RisorseBT.Ordine_Parzialmente_Abb, BTOptions.Colori.COLORESFONDOPARZESEG, IdealTextColor(BTOptions.Colori.COLORESFONDOPARZESEG), False)
                            Else
                                SetLVSubItem(THEITEM.SubItems(COLONNAMYBETSSTATUS), My.Resources.RisorseBT.ORDINESULMERCATO, BTOptions.Colori.COLORESFONDOSCOMMESSE, IdealTextColor(BTOptions.Colori.COLORESFONDOSCOMMESSE), False)
                            End If
                            ' The "X" text is what makes lvMyBets_DrawSubItem draw the cancel
                            ' button in this row.
                            SetLVSubItem(THEITEM.SubItems(COLONNAMYBETSCANCELLA), "X", Nothing, Nothing, False)
                        Case OrderStatus.EXECUTION_COMPLETE
                            '9 ordine eseguito nero
                            SetLVSubItem(THEITEM.SubItems(COLONNAMYBETSSTATUS), My.Resources.RisorseBT.ORDINEESEGUITO, BTOptions.Colori.COLORESFONDOTOTESEG, IdealTextColor(BTOptions.Colori.COLORESFONDOTOTESEG), False)
                            ' A completed order has its cancel text cleared, so no button is drawn
                            ' for it.
                            SetLVSubItem(THEITEM.SubItems(COLONNAMYBETSCANCELLA), "", Nothing, Nothing, False)
                        Case OrderStatus.PENDING
                            'scompare voce
                    End Select

                Next
                ' The loop walks a copy of the items so removing rows does not disturb the
                ' enumeration.
                For Each ITEm As ListViewItem In lvMyBets.Items.Cast(Of ListViewItem).ToList()
                    'cerca nella collezione di BET 
                    If objORDERS.Find(Function(o) o.betId = ITEm.Tag) Is Nothing Then
                        'cancella
                        lvMyBets.Items.Remove(ITEm)
                    End If
                Next

            End If
            lvMyBets.Invalidate()


        Catch ex As Exception

            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    ''' <summary>
    ''' Owner drawing is on, so the whole item is left to the default renderer and only the sub-item
    ''' handler below paints differently.
    ''' </summary>
    Private Sub lvMyBets_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvMyBets.DrawItem
        e.DrawDefault = True
    End Sub

    '*****************************************************************************************
    '*Disegna il bottone di pushing con il testo (X) SE il subitem ha testo
    '******************************************************************************************
    Private Sub lvMyBets_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvMyBets.DrawSubItem
        Try

            ' Only the cancel column is custom-drawn, and only when its text is not empty, which
            ' CompilaMYBets sets for executable orders.
            If e.ColumnIndex = COLONNAMYBETSCANCELLA Then
                ' While the market is not open, a non-empty cancel cell gets only its background
                ' and no button or text, so no cancel button is shown.
                If BL_BTmercato.btMarketbook.status <> MarketStatus.OPEN Then
                    If e.SubItem.Text.Length > 0 Then
                        e.DrawBackground()
                    Else
                        e.DrawDefault = True
                    End If

                ElseIf e.SubItem.Text.Length > 0 Then
                    ' The row in m_lvmybets_evid_row gets the hot look, or the pressed look while
                    ' the left mouse button is down, and blue text; other rows get a normal button
                    ' with black text.
                    If m_lvmybets_evid_row = e.ItemIndex Then
                        'cursor mouse
                        If MouseButtons.HasFlag(MouseButtons.Left) Then
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Pressed)
                        Else
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Hot)
                        End If

                        e.Graphics.DrawString(e.SubItem.Text, Me.lvMyBets.Font, Brushes.Blue, e.Bounds,
                                GLOB_sf_centrato)
                    Else
                        'Disegna il pulsante con styling e testo
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Normal)

                        e.Graphics.DrawString(e.SubItem.Text, Me.lvMyBets.Font, Brushes.Black, e.Bounds,
                                GLOB_sf_centrato)

                    End If
                Else
                    e.DrawDefault = True
                End If
            Else
                'Disegna le altre colonne senza special effect
                e.DrawDefault = True
            End If

        Catch ex As Exception

            Dim objMethodBase As Reflection.MethodBase =
                                Reflection.MethodBase.GetCurrentMethod()
            Debug.Print(String.Format("{0}.{1}({2})",
                   objMethodBase.ReflectedType.FullName,
                   objMethodBase.Name,
                   String.Join(",", objMethodBase.GetParameters _
                   ().Select(Function(o) String.Format("{0} {1}", _
                   o.ParameterType, o.Name)).ToArray)))

        End Try
    End Sub

    Private Sub lvMyBets_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvMatched.DrawColumnHeader,
     lvMyBets.DrawColumnHeader
        ' The header is drawn with the column's display index, so a column the user has moved is
        ' drawn for its shown position; the one handler serves both lvMatched and lvMyBets.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)

    End Sub

End Class
