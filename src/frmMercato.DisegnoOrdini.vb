' Partial form code that draws and drives the orders list of the market window, and opens the
' market's video window. The shared market object m_btmercato is read by every handler: its book
' status decides which cells draw as buttons and which cancel actions are enabled, and its runners
' supply the colour swatches. The row-index fields lvordini_riga_cancella_evid,
' lvordini_riga_edit_evid and lvordini_riga_persist_evid pick the one row whose button cell draws
' as hot or pressed. Every method wraps its work in a Try with an empty Catch, so an exception
' silently ends that method.
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports Microsoft.Web.WebView2.WinForms
Imports ScottPlot.Colormaps

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Recentres each ladder in listaladders, but only when a market is loaded and its book is
    ''' OPEN; in any other state nothing moves.
    ''' </summary>
    Sub centraLadders()
        Try
            If m_btmercato Is Nothing Then Exit Sub
            If Not m_btmercato.btMarketbook.status = MarketStatus.OPEN Then Exit Sub
            For Each L As bookladder In listaladders
                L.CentraLadder()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the orders list (argument False), then the pending list, then the SV/SP cases
    ''' (argument True); if an earlier step throws, the later ones are skipped because the empty
    ''' Catch ends the method.
    ''' </summary>
    Sub RefreshLists()

        Try
            Me.CompilaLVOrdini(False)
            Me.CompilaLVPending()
            AggiornaCasiSVSP(True)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub TSB_Centra_Click(sender As Object, e As EventArgs) Handles TSB_Centra.Click
        centraLadders()
    End Sub

    ''' <summary>
    ''' A click on a row re-evaluates which cancel actions are enabled and then raises this form
    ''' above others.
    ''' </summary>
    Private Sub lvOrdini_Click(sender As Object, e As EventArgs) Handles lvOrdini.Click
        valutaPulsantiAttivi()
        BringToFront()
    End Sub

    Private Sub valutaPulsantiAttivi()
        Try
            ' Not binds tighter than And here, so "cancel all" is disabled unless the book is OPEN
            ' or SUSPENDED.
            If Not m_btmercato.btMarketbook.status = MarketStatus.OPEN And Not m_btmercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                TSB_Cancella_Tutte.Enabled = False
            Else
                ' Only the counters of BTRunner(0) are read, plus the market's stop-loss count;
                ' for example 0 unmatched, 0 partly matched and 1 stop loss still enables the
                ' button.
                TSB_Cancella_Tutte.Enabled = m_btmercato.BTRunner(0).NroScNonAbbinate > 0 Or m_btmercato.BTRunner(0).NroScAbbinateParzialmente > 0 Or m_btmercato.mkt_stopLosses.Count > 0
            End If

            ' A CLOSED market disables all three menu items; otherwise each is enabled only when
            ' its own count is above zero.
            If m_btmercato.btMarketbook.status = MarketStatus.CLOSED Then
                CancellaTutteCTToolStripMenuItem.Enabled = False
                CancellaTutteLeScommesseCondizionateToolStripMenuItem.Enabled = False
                CancellaTuttiGliStopLossToolStripMenuItem.Enabled = False
            Else
                CancellaTutteCTToolStripMenuItem.Enabled = m_btmercato.mkt_pendingOrders.Count > 0
                CancellaTutteLeScommesseCondizionateToolStripMenuItem.Enabled = m_btmercato.ContaScommesseCondizionate > 0
                CancellaTuttiGliStopLossToolStripMenuItem.Enabled = m_btmercato.ContaStopLossTrading > 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws one cell of lvOrdini: column 11 adds a clock icon, column 1 a runner colour
    ''' swatch, columns 15, ORDINICOLONNAEDIT and 4 draw as push buttons, column 3 takes back/lay
    ''' colours, and everything else falls through to the plain striped drawing at the end.
    ''' </summary>
    Private Sub lvOrdini_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvOrdini.DrawSubItem
        Try
            If e.ItemIndex < 0 Then Exit Sub
            Dim usalistviewbase As Boolean = False

            If e.ColumnIndex = 11 Then
                e.DrawBackground()
                e.DrawText()
                If e.SubItem.Tag = "sct" Then
                    ' The 16x16 icon sits 20 px in from the right edge and is centred vertically;
                    ' for a 24 px row it is drawn at Y+4.
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_clock, e.Bounds.X + e.Bounds.Width - 20, e.Bounds.Y + CInt((e.Bounds.Height - 16) / 2), 16, 16)
                End If
            ElseIf e.ColumnIndex = 1 Then
                Dim mybrush As Brush

                If e.Item.Selected Then
                    e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                    mybrush = SystemBrushes.HighlightText
                Else
                    e.DrawBackground()
                    mybrush = temaSelezionato.listviewTestoBrush
                End If

                'qua disegna il selectore di colore
                Dim R As Rectangle = e.SubItem.Bounds
                ' Builds a square swatch from the row height; for a 20 px cell it lands at X+3,
                ' Y+5 with a side of 10.
                R.X += 3
                R.Y += CInt(R.Height / 4)
                R.Width = R.Height / 2
                R.Height = R.Width

                ' The Tag holds the runner index used both for BTRunner and for brushesSelezioni;
                ' a runner's own SCN_Sfondo brush and SCN_Bordo pen take priority over the default
                ' palette.
                If e.SubItem.Tag IsNot Nothing Then
                    If m_btmercato.BTRunner(e.SubItem.Tag).SCN_Sfondo IsNot Nothing Then
                        e.Graphics.FillRectangle(m_btmercato.BTRunner(e.SubItem.Tag).SCN_Sfondo, R)
                        e.Graphics.DrawRectangle(m_btmercato.BTRunner(e.SubItem.Tag).SCN_Bordo, R)
                    Else
                        e.Graphics.FillRectangle(brushesSelezioni(e.SubItem.Tag), R)
                        e.Graphics.DrawRectangle(Pens.DarkGray, R)
                    End If

                End If
                ' The text is shifted 15 px right, which leaves room for the swatch.
                R = e.Bounds
                R.X += 15
                R.Width -= 15
                e.Graphics.DrawString(e.SubItem.Text, LVCasi.Font, mybrush, R)
            ElseIf e.ColumnIndex = 15 Then
                ' The cancel button shows only when the cell has text and the market is OPEN or
                ' SUSPENDED; otherwise the cell falls back to plain drawing.
                If e.SubItem.Text = "" Then
                    usalistviewbase = True
                ElseIf Not m_btmercato.btMarketbook.status = MarketStatus.OPEN And Not m_btmercato.btMarketbook.status = MarketStatus.SUSPENDED Then

                    usalistviewbase = True
                ElseIf lvordini_riga_cancella_evid = e.ItemIndex And lvordini_riga_cancella_evid > -1 Then
                    ' On the tracked row the state follows the live mouse buttons: Pressed while
                    ' the left button is held, Hot otherwise.
                    If MouseButtons.HasFlag(MouseButtons.Left) Then
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Pressed)
                        e.Graphics.DrawString(e.SubItem.Text, sender.Font, Brushes.White, e.Bounds, GLOB_sf_centrato)
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Hot)
                        e.Graphics.DrawString(e.SubItem.Text, sender.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                    End If
                Else
                    ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Normal)
                    e.Graphics.DrawString(e.SubItem.Text, sender.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                End If
            ElseIf e.ColumnIndex = ORDINICOLONNAEDIT Then
                If e.SubItem.Text = "" Then
                    usalistviewbase = True
                ElseIf Not m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                    usalistviewbase = True
                ElseIf lvordini_riga_edit_evid = e.ItemIndex Then
                    If MouseButtons.HasFlag(MouseButtons.Left) Then
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Pressed)
                        e.Graphics.DrawString(e.SubItem.Text, sender.Font, Brushes.White, e.Bounds, GLOB_sf_centrato)
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Hot)
                        e.Graphics.DrawString(e.SubItem.Text, sender.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                    End If
                Else
                    ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Normal)
                    e.Graphics.DrawString(e.SubItem.Text, sender.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                End If
            ElseIf e.ColumnIndex = 4 Then
                ' The persistence button needs text and a status in column 11 that is neither the
                ' executed text nor the waiting-for-SP text, so finished or SP orders show a plain
                ' cell.
                If e.SubItem.Text <> "" And e.Item.SubItems(11).Text <> My.Resources.RisorseBT.ORDINEESEGUITO And e.Item.SubItems(11).Text <> My.Resources.RisorseBT.In_Attesa_SP Then
                    If Not m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                        usalistviewbase = True
                    ElseIf lvordini_riga_persist_evid = e.ItemIndex Then
                        If MouseButtons.HasFlag(MouseButtons.Left) Then
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Pressed)
                        Else
                            ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Hot)
                        End If
                        e.Graphics.DrawString(e.SubItem.Text, lvOrdini.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
                    Else
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, Windows.Forms.VisualStyles.PushButtonState.Normal)
                        e.Graphics.DrawString(e.SubItem.Text, lvOrdini.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
                    End If
                Else
                    usalistviewbase = True
                End If

            ElseIf e.ColumnIndex = 3 Then
                Dim mybrush As Brush
                ' Only the exact PUNTA text gets the back colours; any other text, even an empty
                ' one, is painted with the lay colours.
                If e.SubItem.Text = My.Resources.RisorseBT.STRTG_tipoLato_PUNTA Then
                    e.Graphics.FillRectangle(BRUSHSFONDOPUNTA, e.Bounds)
                    mybrush = m_brushtestopunta

                Else
                    e.Graphics.FillRectangle(BRUSHSFONDOBANCA, e.Bounds)
                    mybrush = m_brushtestobanca
                End If
                e.Graphics.DrawString(e.SubItem.Text, lvOrdini.Font, mybrush, e.Bounds, GLOB_sf_centrato)
            Else
                usalistviewbase = True
            End If

            ' The fallback fills the cell with the highlight colour when the row is selected;
            ' otherwise odd rows get the darker theme brush, so row 3 is darker and row 4 is not.
            If usalistviewbase Then
                Dim mybrush As Brush
                If e.Item.Selected Then
                    e.Graphics.FillRectangle(BRUSHSYSTEMHIGHLIGHT, e.Bounds)
                    mybrush = SystemBrushes.HighlightText
                Else

                    If e.ItemIndex Mod 2 = 1 Then
                        e.Graphics.FillRectangle(temaSelezionato.brush_listvwdarkerBG, e.Bounds)

                    Else
                        e.Graphics.FillRectangle(temaSelezionato.brush_listvwSfondo, e.Bounds)
                    End If
                    mybrush = temaSelezionato.listviewTestoBrush

                End If
                ' Button columns that reach the fallback get only a background with no text, so
                ' their label is hidden while the button is unavailable.
                If Not e.ColumnIndex = ORDINICOLONNAEDIT And Not e.ColumnIndex = 15 And Not e.ColumnIndex = 4 Then e.Graphics.DrawString(e.SubItem.Text, lvOrdini.Font, mybrush, e.Bounds, GLOB_sf_centrato)
            End If

            ' With the dark theme every cell also gets a grid outline drawn over whatever was
            ' painted before.
            If GLOB_ISTEMASCURO Then e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reuses an already open video window for this event and market if there is one; otherwise
    ''' creates a new one.
    ''' </summary>
    Private Sub TSB_Video_Click(sender As Object, e As EventArgs) Handles TSB_Video.Click
        Try
            Dim trovato As Boolean

            For Each v As frmVideo In System.Windows.Forms.Application.OpenForms.OfType(Of frmVideo)
                If v.idevento = FRMMKT_ideventoRIS AndAlso v.idmercato = FRMMKT_idMercato Then
                    v.gonavigateVideo(2)
                    CType(v.MedioToolStripMenuItem, ToolStripMenuItem).Checked = True
                    CType(v.PiccoloToolStripMenuItem, ToolStripMenuItem).Checked = False
                    CType(v.GrandeToolStripMenuItem, ToolStripMenuItem).Checked = False
                    v.Show()
                    v.WindowState = FormWindowState.Normal
                    trovato = True
                    Exit For
                End If
            Next

            If Not trovato Then
                Dim appoggio As frmVideo = New frmVideo
                ' Pumps the message queue until the new form sets inizializzato, so its properties
                ' are only assigned after its own setup has run.
                Do
                    My.Application.DoEvents()
                Loop While Not appoggio.inizializzato
                appoggio.idevento = FRMMKT_ideventoRIS
                appoggio.idmercato = FRMMKT_idMercato
                ' The races flag is set only for sport ids "7" or "4339".
                appoggio.races = m_btmercato.idSport = "7" Or m_btmercato.idSport = "4339"
                Dim iconaVideo As Drawing.Icon = IconaDaImmagine(TSB_Video.Image)
                appoggio.Icon = iconaVideo
                ' The icon is built for this window alone and is disposed together with it.
                AddHandler appoggio.Disposed, Sub() iconaVideo.Dispose()
                appoggio.modoVideo = True
                appoggio.Text = m_btmercato.getTitoloMercato(False)
                With appoggio
                    .Show()
                    .WindowState = FormWindowState.Normal
                    ' Both paths navigate with 2 and check only the Medio menu item, so a change
                    ' to the default size must be made in both places.
                    .gonavigateVideo(2)
                    CType(.MedioToolStripMenuItem, ToolStripMenuItem).Checked = True
                    CType(.PiccoloToolStripMenuItem, ToolStripMenuItem).Checked = False
                    CType(.GrandeToolStripMenuItem, ToolStripMenuItem).Checked = False
                End With

            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
