' Code-behind for the market form: it owner-draws several list views, opens the formations window
' and turns clicks on the pending list and cashout button into actions on the market object
' m_btmercato. Drawing and mouse handling share state: lvPending's cells in columns 10 and 11 are
' painted as push buttons, and their look depends on the highlighted-row fields
' lvpending_riga_cancella_evid and lvpending_riga_edit_evid and on the live mouse button state.
' Mouse-down handlers invalidate the lists so this is read again, and mouse-up performs the delete
' or edit and then rebuilds the pending list. Each handler wraps its work in Try/Catch so an
' exception ends only that call.
#Region "Imports"

Imports System.Reflection
Imports SyriRen.modStrategie
Imports BFESA = Betfair.ESAClient.Protocol
Imports ModApiBetfair = Betfair.ESASwagger.Model

#End Region

Partial Public Class frmMercato
    Inherits Form

#Region "Variabili"

#End Region


#Region "Events"

    ''' <summary>
    ''' Paints LVCasi's first column as a runner cell: colour bar, optional border, a right-hand
    ''' status badge, the text, an optional LEAD badge and a dark-theme grid line, in that order.
    ''' All other columns go to the shared custom drawer.
    ''' </summary>
    Private Sub LVCasi_DrawSubItem(ByVal sender As Object,
                             ByVal e As DrawListViewSubItemEventArgs) Handles LVCasi.DrawSubItem


        Try

            If e.ColumnIndex = 0 Then

                ' BTRunner is read one-based here: list row 0 reads runner 1, row 1 reads runner
                ' 2.
                Dim rowIndex As Integer = e.Item.Index + 1

                e.DrawBackground()


                'disegno il colore della barra selezione
                Dim r_2dx As Rectangle = e.Bounds
                'ridimensiono il rettangolo per evidenziare solo una linea a dx
                r_2dx.Width = 10
                ' Height shrinks by 6 and Y moves down 3, leaving a 3 px margin top and bottom;
                ' bounds at Y 20, height 24 become Y 23, height 18, in a bar 10 px wide.
                r_2dx.Height -= 6
                r_2dx.Y += 3

                Dim brushsfondo_tra_le_varie As Brush = Nothing
                'fdo brutto per le scn cond

                If m_btmercato.idSport = "7" Then
                    ' Only for sport id "7" can the runner's SCN_Sfondo brush be picked up; when
                    ' it is not Nothing, the colour bar below is skipped. That brush is not
                    ' painted in this method.
                    brushsfondo_tra_le_varie = m_btmercato.BTRunner(rowIndex).SCN_Sfondo
                End If


                If brushsfondo_tra_le_varie Is Nothing Then

                    ' The bar brush is brushesSelezioni at idB0SuMarketCat + 1, drawn only when
                    ' that index is at most 45: a value of 44 uses brush 45, and 45 or more draws
                    ' no bar.
                    If m_btmercato.BTRunner(rowIndex).idB0SuMarketCat + 1 <= 45 Then

                        e.Graphics.FillRectangle(brushesSelezioni(m_btmercato.BTRunner(rowIndex).idB0SuMarketCat + 1), r_2dx)
                    End If
                End If


                If m_btmercato.BTRunner(rowIndex).SCN_Bordo IsNot Nothing Then
                    ' Shrinking by one pixel per side keeps the pen's outline inside the bar: a 10
                    ' px wide bar at X 5 becomes 8 px wide at X 6.
                    r_2dx.Inflate(-1, -1)
                    e.Graphics.DrawRectangle(m_btmercato.BTRunner(rowIndex).SCN_Bordo, r_2dx)
                End If


                ' The first subitem's Tag chooses at most one badge: I, R, P, A, W, PL or L, each
                ' with its own fill brush and a short label. A Nothing tag or any other value
                ' draws no badge.
                If e.Item.SubItems(0).Tag?.ToString = "I" Then

                    Dim r As Rectangle
                    r = e.Bounds

                    ' X is derived from the cell's left edge and its width, so the box sits 3 px
                    ' inside the right edge. A width of 120 at X 0 gives a box from 87 to 117.
                    r.X = r.X + r.Width - 33
                    r.Width = 30

                    r.Y += 3
                    r.Height -= 6

                    e.Graphics.FillRectangle(BRUSHRISULTATOIMPOSSIBILE, r)
                    e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_impossibile_Abbr, font7bold, Brushes.Black, r, GLOB_sf_centrato)


                ElseIf e.Item.SubItems(0).Tag?.ToString = "R" Then
                    Dim r As Rectangle
                    r = e.Bounds

                    r.X = r.X + r.Width - 33
                    r.Width = 30

                    r.Y += 3
                    r.Height -= 6

                    e.Graphics.FillRectangle(BRUSHRISULTATOIMPOSSIBILE, r)

                    e.Graphics.DrawString("REM", font7bold, Brushes.Black, r, GLOB_sf_centrato)


                ElseIf e.Item.SubItems(0).Tag?.ToString = "P" Then

                    Dim r As Rectangle
                    r = e.Bounds

                    r.X = r.X + r.Width - 33
                    r.Width = 30

                    r.Y += 3
                    r.Height -= 6

                    e.Graphics.FillRectangle(BRUSHRISULTATOPROSSIMO, r)
                    e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_Prossimo_Abbr, font7bold, Brushes.Black, r, GLOB_sf_centrato)


                ElseIf e.Item.SubItems(0).Tag?.ToString = "A" Then

                    Dim r As Rectangle
                    r = e.Bounds

                    r.X = r.X + r.Width - 33
                    r.Width = 30

                    r.Y += 3
                    r.Height -= 6

                    e.Graphics.FillRectangle(BRUSHRISULTATOATTUALE, r)
                    e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_attuale_Abbr, font7bold, Brushes.Black, r, GLOB_sf_centrato)


                ElseIf e.Item.SubItems(0).Tag?.ToString = "W" Then

                    Dim r As Rectangle
                    r = e.Bounds

                    r.X = r.X + r.Width - 33
                    r.Width = 30

                    r.Y += 3
                    r.Height -= 6

                    e.Graphics.FillRectangle(BRUSHSELVINCENTE, r)
                    ' The label is the first three characters of the resource text. A resource
                    ' shorter than three characters makes Substring throw, and the handler below
                    ' ends the draw.
                    e.Graphics.DrawString(My.Resources.RisorseBT.VINCENTE.Substring(0, 3), font7bold, BRUSHTESTOSELVINCENTE, r, GLOB_sf_centrato)

                ElseIf e.Item.SubItems(0).Tag?.ToString = "PL" Then

                    Dim r As Rectangle
                    r = e.Bounds


                    r.X = r.X + r.Width - 33
                    r.Width = 30

                    r.Y += 3
                    r.Height -= 6

                    e.Graphics.FillRectangle(BRUSHSELPIAZZATO, r)
                    e.Graphics.DrawString(My.Resources.RisorseBT.PIAZZATO.ToString.Substring(0, 3), font7bold, BRUSHTESTOSELPIAZZATO, r, GLOB_sf_centrato)

                ElseIf e.Item.SubItems(0).Tag?.ToString = "L" Then

                    Dim r As Rectangle
                    r = e.Bounds


                    r.X = r.X + r.Width - 33
                    r.Width = 30

                    r.Y += 3
                    r.Height -= 6

                    e.Graphics.FillRectangle(BRUSHSELPERDENTE, r)
                    e.Graphics.DrawString(My.Resources.RisorseBT.PERDENTE.Substring(0, 3), font7bold, BRUSHTESTOSELPERDENTE, r, GLOB_sf_centrato)

                End If


                ' The text is drawn after the background, bar and badge, so it lands on top of
                ' them.
                e.DrawText()

                ' LEAD is only considered while the market book status is OPEN.
                If m_btmercato.btMarketbook.status = ModApiBetfair.MarketStatus.OPEN Then

                    ' The conditions are joined with And, which is not short-circuit, so all three
                    ' comparisons are evaluated. When they hold, the LEAD box takes the same
                    ' right-hand rectangle as the tag badges and is drawn last, covering any of
                    ' them.
                    If m_btmercato.BTRunner(rowIndex).PosSelezioneQP <= m_btmercato.btMarketbook.numberOfWinners And m_btmercato.BTRunner(rowIndex).BestAvToLay < m_numero_runners And
                    m_btmercato.BTRunner(rowIndex).BestAvToLay > 0 Then

                        r_2dx = e.Bounds
                        r_2dx.X = r_2dx.X + r_2dx.Width - 33
                        r_2dx.Width = 30
                        r_2dx.Y += 3
                        r_2dx.Height -= 6

                        e.Graphics.FillRectangle(m_brushfavorita, r_2dx)
                        ' The text brush comes from IdealTextBrush applied to the fill brush, so
                        ' the label colour follows m_brushfavorita.
                        e.Graphics.DrawString("LEAD", font7bold, IdealTextBrush(m_brushfavorita), r_2dx, GLOB_sf_centrato)

                    End If

                End If


                ' With the dark theme on, each drawn cell also gets an outline in the theme's grid
                ' pen.
                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If

            Else
                ' LVCasi's other columns use the shared drawer with the first flag False; the log
                ' and stored-values lists pass True.
                lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)

            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try



    End Sub

    ''' <summary>
    ''' One routine draws the headers of seven list views. It is given the column's DisplayIndex,
    ''' its on-screen position after any reordering, not its ColumnIndex.
    ''' </summary>
    Private Sub TUTTE_LE_LV_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lvLog.DrawColumnHeader, LVCasi.DrawColumnHeader, lvPending.DrawColumnHeader, lvOrdini.DrawColumnHeader, lvQuoteEq.DrawColumnHeader, lvH2H.DrawColumnHeader,
        lvStoredValues.DrawColumnHeader
        Try
            ' sender is typed Object, so .Columns is resolved by late binding at run time.
            BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub lvLog_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lvStoredValues.DrawSubItem, lvLog.DrawSubItem
        Try
            ' Log and stored-values rows go entirely to the shared drawer, with the first flag
            ' True.
            lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    Private Sub TSBFormazioni_Click(sender As Object, e As EventArgs) Handles TSBFormazioni.Click
        Try
            ' The formations window is created once and kept in myfrmformazioni. Later clicks only
            ' refresh its table, restart its timer, show it and restore a minimized window.
            If myfrmformazioni Is Nothing Then

                myfrmformazioni = New frmStatistiche
                With myfrmformazioni
                    ' The market is handed over before SetupTabelleFormaz and TabellaFormazioni
                    ' run, since both work from the same market data.
                    .SetRifMkt(m_btmercato)
                    .rifFRMMercato = Me
                    ' The title is the event name, with " | " and the competition name added when
                    ' a competition is present.
                    If m_btmercato.btMarketcatalogue.competition Is Nothing Then
                        .Text = m_btmercato.btMarketcatalogue.event.name
                    Else
                        .Text = m_btmercato.btMarketcatalogue.event.name & " | " & m_btmercato.btMarketcatalogue.competition.name
                    End If
                    .modoFormazioni = True
                    .SetupTabelleFormaz(m_btmercato)

                    .TabellaFormazioni()
                    .Timer1.Start()
                    .Show()
                    .WindowState = FormWindowState.Normal
                End With

            Else

                myfrmformazioni.TabellaFormazioni()
                myfrmformazioni.Timer1.Start()
                myfrmformazioni.Show()
                myfrmformazioni.WindowState = FormWindowState.Normal

            End If


        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    ''' <summary>
    ''' Draws lvPending: column 10 is a delete push button, column 11 an edit push button when it
    ''' has text, column 0 the default look, and the rest flat cells with selection or alternating
    ''' backgrounds.
    ''' </summary>
    Private Sub lvPending_DrawSubItem(ByVal sender As Object, ByVal e As DrawListViewSubItemEventArgs) Handles lvPending.DrawSubItem

        Try

            ' A negative item index gets default drawing.
            If e.ItemIndex < 0 Then
                e.DrawDefault = True

            ElseIf e.ColumnIndex = 10 Then


                ' Only the row stored in lvpending_riga_cancella_evid is drawn hot, or pressed
                ' while the left mouse button is held, with blue text. Other rows show a normal
                ' button with black text.
                If lvpending_riga_cancella_evid = e.ItemIndex Then
                    If MouseButtons.HasFlag(MouseButtons.Left) Then
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Pressed)
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Hot)
                    End If

                    e.Graphics.DrawString(e.Item.SubItems(10).Text, lvPending.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                Else
                    ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Normal)
                    e.Graphics.DrawString(e.Item.SubItems(10).Text, lvPending.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                End If

            ElseIf e.ColumnIndex = 11 Then


                'se la riga pending che sto tracciando è editabile (per ora solo le strategiche) allora la disegno
                If e.Item.SubItems(11).Text.Length > 0 Then

                    'disegno i bottoni delle operazioni
                    If lvpending_riga_edit_evid = e.ItemIndex Then
                        ' Same pressed or hot rule as column 10, keyed on
                        ' lvpending_riga_edit_evid.
                        If MouseButtons.HasFlag(MouseButtons.Left) Then
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Pressed)
                        Else
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Hot)
                        End If

                        e.Graphics.DrawString(e.Item.SubItems(11).Text, lvPending.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Normal)
                        e.Graphics.DrawString(e.Item.SubItems(11).Text, lvPending.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                    End If
                Else
                    ' An empty edit cell is drawn as an ordinary cell rather than as a button.
                    lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
                End If


            ElseIf e.ColumnIndex = 0 Then
                e.DrawDefault = True

            Else

                ' A selected row gets a dark-blue fill. Otherwise odd indexes take the darker
                ' theme brush and even ones the normal background, giving row banding: row 3 is
                ' darker, row 4 is plain.
                If e.Item.Selected = True Then
                    e.Graphics.FillRectangle(Brushes.DarkBlue, e.Bounds)
                    e.DrawText()
                Else
                    If e.ItemIndex Mod 2 = 1 Then
                        e.Graphics.FillRectangle(temaSelezionato.brush_listvwdarkerBG, e.Bounds)
                    Else
                        e.Graphics.FillRectangle(temaSelezionato.brush_listvwSfondo, e.Bounds)
                    End If

                    e.DrawText()
                End If


            End If


            ' The dark-theme outline also applies to the button and default-drawn cells painted
            ' above.
            If GLOB_ISTEMASCURO Then
                e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)

            End If




        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    Private Sub lvOrdini_MouseDown(sender As Object, e As MouseEventArgs) Handles lvOrdini.MouseDown
        Try
            ' Invalidating on mouse-down repaints the list so the drawing code reads the changed
            ' mouse button state.
            lvOrdini.Invalidate()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub lvPending_MouseUp(sender As Object, e As MouseEventArgs) Handles lvPending.MouseUp
        Try

            ' Clicks that miss every item end here; a hit item is then checked for which button
            ' cell it touched.
            Dim hi As ListViewHitTestInfo = lvPending.HitTest(e.X, e.Y)
            If hi.Item Is Nothing Then Exit Sub


            If hi.Item.Index > -1 Then


                'SE E' SUL PULSANTE DELLE OPERAZIONI
                If hi.SubItem Is hi.Item.SubItems(10) Then

                    ' An empty delete cell does nothing. Otherwise the row's type text in column 1
                    ' is matched against resource strings, and the row Tag is passed as the
                    ' order's id. Types matching none of the three cases do nothing.
                    If hi.SubItem.Text <> "" Then

                        Select Case hi.Item.SubItems(1).Text

                            Case My.Resources.RisorseBT.SCOMMESSA_CONDIZIONATA
                                m_btmercato.DeleteScommessaCond(hi.Item.Tag, False, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False, "")

                            Case My.Resources.RisorseBT.STOP_LOSS_TRADE
                                m_btmercato.DeleteStopLossTrading(hi.Item.Tag, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)

                            Case My.Resources.RisorseBT.CHIUSURA_TRADE
                                m_btmercato.DeletePendingOrder(hi.Item.Tag, True, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)

                        End Select

                    End If


                ElseIf hi.SubItem Is hi.Item.SubItems(11) Then
                    ' An empty edit cell does nothing. After any non-empty edit click the pending
                    ' list is rebuilt below, whichever branch ran.
                    If hi.SubItem.Text <> "" Then
                        'devo rimodificare


                        Select Case hi.Item.SubItems(1).Text

                            Case My.Resources.RisorseBT.SCOMMESSA_CONDIZIONATA, My.Resources.RisorseBT.STOP_LOSS_TRADE
                                Dim mioSL As clStopLoss
                                ' Conditional bets and stop losses are both looked up in
                                ' mkt_stopLosses by an id equal to the row Tag. With no match,
                                ' nothing is reopened.
                                mioSL = m_btmercato.mkt_stopLosses.Find(Function(sl) sl.id = hi.Item.Tag)

                                If mioSL IsNot Nothing Then
                                    ' The stored side becomes a Boolean that is True for BACK, and
                                    ' the stored runner index iBTR is passed along with the
                                    ' trading options for following and keeping orders suspended.
                                    m_btmercato.GestisciPiazzaScCondizionata(Me, hi.Item.Tag, 0, mioSL.lato = ModApiBetfair.Side.BACK, 0, mioSL.iBTR, False, 0, BTOptions.Trading.SL_INSEGUI,
                                                     BTOptions.Trading.SL_MANTIENISESOSPESO, "", "", "")

                                End If


                            Case My.Resources.RisorseBT.CHIUSURA_TRADE


                        End Select

                        CompilaLVPending()


                    End If


                End If




            End If


        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub lvPending_MouseDown(sender As Object, e As MouseEventArgs) Handles lvPending.MouseDown
        Try

            ' Same reason as lvOrdini: the button cells depend on the mouse state, so the list is
            ' repainted on press.
            lvPending.Invalidate()


        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub


    Private Sub TS_BTN_Cashout_MouseDown(sender As Object, e As MouseEventArgs) Handles TS_BTN_Cashout.MouseDown

        Try

            ' The left button triggers the left-click cashout and the right button the right-click
            ' one; other buttons are ignored.
            If e.Button = MouseButtons.Left Then
                ClickCashOutSX()

            ElseIf e.Button = MouseButtons.Right Then
                ClickCashOutDX()

            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Performs a total cashout using the configured cashout price type, passing this form to the
    ''' market object.
    ''' </summary>
    Public Sub ClickCashOutSX()

        m_btmercato.DoCashoutTotale(BTOptions.CashOut.TipoQuotaCashout, Me)

    End Sub

End Class
