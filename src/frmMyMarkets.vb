' Shows the markets where the user has bets, one row per market, with counts of unmatched,
' partially matched and fully matched bets and the minimum and maximum P&L. CompilaMieiMercati
' rebuilds the list and is called from three places: the favourites-updated event, the timer, and
' the cancel-all button. In simulation mode the rows come from the in-memory BTListaMercati;
' otherwise Betfair is asked for events with orders, then for their market catalogue, and each
' market is matched to an existing clsBTMercato or a temporary one is created. Each row's Tag
' holds "M"/"P" flags that the sub-item drawing reads, and its sub-item tags hold sport, event and
' market IDs that the double-click handler reads.
Imports Newtonsoft.Json

Public Class frmMyMarkets


    ''' <summary>
    ''' Re-entrancy guard for CompilaMieiMercati, which is an Async Sub whose callers cannot await
    ''' it. A call that arrives while a rebuild is suspended on an Await returns at once, so that
    ''' refresh is dropped, not queued. The flag is cleared at the end of the normal path and in the
    ''' catch block.
    ''' </summary>
    Private compilando As Boolean

    ''' <summary>
    ''' Column order of lvMyMarkets: sport icon, event, market, three bet counts, minimum P&amp;L
    ''' and maximum P&amp;L. The literal indexes 6 and 7 used in CompilaMieiMercati match
    ''' COLONNAMINPL and COLONNAMAXPL.
    ''' </summary>
    Private Const COLONNASPORT As Integer = 0
    Private Const COLONNAEVENTO As Integer = 1
    Private Const COLONNAMERCATO As Integer = 2
    Private Const COLONNA_A As Integer = 3
    Private Const COLONNA_P As Integer = 4
    Private Const COLONNA_E As Integer = 5
    Private Const COLONNAMINPL As Integer = 6
    Private Const COLONNAMAXPL As Integer = 7

    ''' <summary>
    ''' Time of the last timer-driven rebuild. Date.MinValue makes the first tick while the form is
    ''' visible rebuild at once.
    ''' </summary>
    Dim m_lastagg As Date = Date.MinValue

    Public eratopmost As Boolean

    ''' <summary>
    ''' When True, the next timer tick rebuilds the list even if 30 seconds have not passed since
    ''' the last rebuild.
    ''' </summary>
    Public prenotato As Boolean

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione nell'area sottostante la chiamata a InitializeComponent().


        ' Per rendere visibile il trucco, impostiamo questa proprietà del ListView a TRUE
        lvMyMarkets.GetType().GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(lvMyMarkets, True, Nothing)

        ' Uses the main form's image list, so the keys returned by getImageKeyBySportID resolve to
        ' the sport flags.
        Me.lvMyMarkets.SmallImageList = GLOB_MAINFORM.ImlFlags


        Me.TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost

        ' DARK MODE 
        If GLOB_ISTEMASCURO Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            ' The top-most icon is inverted so it stays visible on the dark background.
            Me.TSB_OnTop.Image = InvertImageColors(Me.TSB_OnTop.Image)
            Me.lvMyMarkets.GridLines = False
        End If

        ' Starts checked to match TopMost = True below, so the button state and the window state
        ' agree from the start.
        Me.TSB_OnTop.Checked = True

        Me.TSB_CancellaTutte.Image = My.Resources.RisorseBT._16_cancel

        Me.TopMost = True


        ' Unlike the timer path, this refresh does not check Visible, so it runs even while the
        ' form is hidden.
        AddHandler modPreferiti.AggiornatiPreferiti, AddressOf AggiornatiPreferiti

    End Sub

    Private Sub AggiornatiPreferiti()
        CompilaMieiMercati()
    End Sub

    ''' <summary>
    ''' Closing is cancelled and the form is only hidden, so the same instance, its list and its
    ''' event subscription survive and the form can be shown again.
    ''' </summary>
    Private Sub frmMyMarkets_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Example: last rebuild at 10:00:00 with prenotato False; a tick at 10:00:25 does nothing,
        ' and a tick at 10:00:31 rebuilds. prenotato is reset before the call, so a new request
        ' raised during the rebuild is kept for a later tick.
        If Me.Visible And (prenotato Or (Now - m_lastagg).TotalSeconds >= 30) Then
            prenotato = False
            CompilaMieiMercati()
            m_lastagg = Now
        End If
    End Sub

    Private Sub lvMyMarkets_DrawColumnHeader(sender As Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lvMyMarkets.DrawColumnHeader

        ' Passes the column's DisplayIndex, so header drawing follows the on-screen order if
        ' columns are reordered.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)


    End Sub

    Private Sub lvMyMarkets_DrawItem(sender As Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lvMyMarkets.DrawItem

        e.DrawDefault = True

    End Sub

    Private Sub lvMyMarkets_DrawSubItem(sender As Object, e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lvMyMarkets.DrawSubItem

        Try
            ' The event column gets the monitor and favourite icons at X+1 and X+17 (16 pixels
            ' each). It is the only column that passes 34 instead of 0 to lv_DrawSubItemCustom.
            If e.ColumnIndex = 1 Then
                lv_DrawSubItemCustom(sender, e, True, False, 34, False, False, False)

                ' Tag is the string built in CompilaMieiMercati: "M" when the market is monitored,
                ' plus "P" when it is a favourite. For example, "MP" draws both icons.
                If (Not e.Item.Tag Is Nothing AndAlso e.Item.Tag.Contains("M")) Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_monitor, e.Bounds.X + 1, e.Bounds.Y, 16, 16)
                End If

                If (Not e.Item.Tag Is Nothing AndAlso e.Item.Tag.Contains("P")) Then
                    e.Graphics.DrawImage(My.Resources.RisorseBT._16_pref, e.Bounds.X + 17, e.Bounds.Y, 16, 16)
                End If

            Else
                lv_DrawSubItemCustom(sender, e, True, False, 0, False, False, False)

            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub lvMyMarkets_Invalidated(sender As Object, e As System.Windows.Forms.InvalidateEventArgs) Handles lvMyMarkets.Invalidated

    End Sub

    Private Sub frmMyMarkets_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize

        Try

            ' In dark mode the list needs a forced redraw after a resize, so the area beyond the
            ' headers is repainted.
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvMyMarkets)
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' ASSEGNAZIONE CUSTOM RENDER !!!!!!!!!!!!!!!!!
        Me.ToolStrip1.Renderer = New clBTRender()

    End Sub

    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        ' Toggles the check and mirrors it onto TopMost, keeping the button and the window state
        ' in step.
        Me.TSB_OnTop.Checked = Not Me.TSB_OnTop.Checked
        Me.TopMost = Me.TSB_OnTop.Checked
    End Sub

    Private Sub lvMyMarkets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMyMarkets.SelectedIndexChanged

    End Sub

    Public Async Sub CompilaMieiMercati()

        Dim aggiornando As Boolean

        Try

            If compilando Then Exit Sub
            compilando = True

            ' aggiornando records that BeginUpdate is pending, so the catch block calls EndUpdate
            ' only when it is needed.
            Me.lvMyMarkets.BeginUpdate()
            aggiornando = True

            Me.lvMyMarkets.Items.Clear()

            ' POSSO SOLO CANCELLARLE
            Dim nroscommesse As Integer

            ' nroscommesse adds only unmatched and partially matched bets, the ones that can still
            ' be cancelled. It later decides whether the cancel-all button is enabled.
            If ModoSIMULAZIONE Then


                Dim listasimbolimercati As New List(Of clSimpleMarketIDS)

                ' Simulation mode: only markets not CLOSED are considered, and a row is added only
                ' if runner 0 has at least one bet of any kind. All counts are read from
                ' BTRunner(0).
                For Each btmercato As clsBTMercato In (BTListaMercati.FindAll(Function(m) m.btMarketbook.status <> MarketStatus.CLOSED))

                    If btmercato.BTRunner(0).NroScNonAbbinate + btmercato.BTRunner(0).NroScAbbinateParzialmente + btmercato.BTRunner(0).NroScAbbinateTotalmente > 0 Then

                        Dim lvitemMercato As System.Windows.Forms.ListViewItem = Me.lvMyMarkets.Items.Add("")
                        lvitemMercato.UseItemStyleForSubItems = False


                        lvitemMercato.ImageKey = getImageKeyBySportID(btmercato.idSport)

                        lvitemMercato.SubItems.Add(btmercato.btMarketcatalogue.event.name)
                        lvitemMercato.SubItems.Add(btmercato.btMarketcatalogue.marketName)


                        ' Scommesse Attente.
                        lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScNonAbbinate.ToString)

                        ' Scommesse Abbinate Parzialmente.
                        lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScAbbinateParzialmente.ToString)

                        ' Scommesse Pagate.
                        lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScAbbinateTotalmente.ToString)

                        ' Numero Scommesse
                        nroscommesse += btmercato.BTRunner(0).NroScNonAbbinate + btmercato.BTRunner(0).NroScAbbinateParzialmente

                        Dim USE_MinPL As Decimal = btmercato.MKT_MinPL
                        Dim USE_MaxPL As Decimal = btmercato.MKT_MaxPL

                        ' With net P&L enabled, only positive values are scaled by the commission
                        ' multiplier, and losses stay as they are. Example with a multiplier of
                        ' 0.95: a max P&L of 10.00 shows 9.50, while a min P&L of -5.00 stays
                        ' -5.00.
                        If BTOptions.Generale.PLNETTO Then

                            If USE_MinPL > 0 Then
                                USE_MinPL = USE_MinPL * btmercato.MoltiplicatoreCommissioni
                            End If

                            If USE_MaxPL > 0 Then
                                USE_MaxPL = USE_MaxPL * btmercato.MoltiplicatoreCommissioni
                            End If

                        End If


                        'P&L Minimo 
                        lvitemMercato.SubItems.Add(USE_MinPL.ToString("C2", BTNUMBERFORMAT))

                        ' P&L Massimo
                        lvitemMercato.SubItems.Add(USE_MaxPL.ToString("C2", BTNUMBERFORMAT))

                        ' SubItems(0) is the item text itself, so indexes 6 and 7 are the min and
                        ' max P&L columns. Their colour comes from the sign of the value through
                        ' getColorFromDecimal.
                        lvitemMercato.SubItems(6).ForeColor = getColorFromDecimal(USE_MinPL, False)
                        lvitemMercato.SubItems(7).ForeColor = getColorFromDecimal(USE_MaxPL, False)

                        lvitemMercato.SubItems(6).Font = New Font(lvitemMercato.Font, FontStyle.Bold)
                        lvitemMercato.SubItems(7).Font = New Font(lvitemMercato.Font, FontStyle.Bold)

                        ' SALVO NEL TAG GLI IDENTIFICATIVI DEL MERCATO / AVVENIMENTO.
                        lvitemMercato.SubItems(0).Tag = btmercato.idSport
                        ' These tags are read back by lvMyMarkets_DoubleClick to open the market
                        ' window: sport in SubItems(0), event in SubItems(1), market in
                        ' SubItems(2).
                        lvitemMercato.SubItems(1).Tag = btmercato.btMarketcatalogue.event.id
                        lvitemMercato.SubItems(2).Tag = btmercato.btMarketcatalogue.marketId

                        If btmercato.monitor Then
                            lvitemMercato.Tag = "M"
                        Else
                            lvitemMercato.Tag = ""
                        End If

                        ' The favourite flag is appended, so the Tag becomes "", "M", "P" or "MP".
                        If PREF_GiaPreferito(btmercato.idSport, btmercato.idEvento, btmercato.idMercato) Then
                            lvitemMercato.Tag &= "P"
                        End If

                    End If

                Next


            Else

                Dim listeevent As List(Of listEvents_results) = Nothing

                ' JSON-RPC listEvents call, filtered to events with orders that are EXECUTABLE or
                ' EXECUTION_COMPLETE, using the configured language as locale.
                Dim result As String = Await ModApiBetfair _
                    .PostHttpClientRequest("[{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listEvents"", ""params"": { ""filter"": { ""withOrders"" : [ ""EXECUTABLE"",""EXECUTION_COMPLETE""] } , ""locale"" : """ & BTOptions.Generale.language & """  }, ""id"": 1 }]")

                ' A missing response or an INVALID_APP_KEY error skips to the footer. The list
                ' stays cleared, and the counter shows the no-bets text.
                If result Is Nothing OrElse result.Contains("INVALID_APP_KEY") Then GoTo mercatotrovato

                listeevent = JsonConvert.DeserializeObject(Of List(Of listEvents_results))(result)

                If listeevent Is Nothing Then GoTo mercatotrovato

                ' The request holds a single JSON-RPC call, so only the first element of the
                ' response array is read.
                Dim evr = listeevent(0)

                If evr.result Is Nothing Then GoTo mercatotrovato

                Dim listaeventids As New List(Of String)

                For Each er As EventResult In evr.result
                    listaeventids.Add(er.event.id)
                Next

                Dim lista_mercati = Await ModApiBetfair.ListMarketCatalogue("", Nothing, listaeventids, Nothing, Nothing, Nothing, Nothing, Nothing, "", 0, "", "", True, False, False, False, "", 1000, Nothing, Nothing, False, False)

                For Each mt As MarketCatalogue In lista_mercati

                    Dim lvitemMercato As System.Windows.Forms.ListViewItem = Me.lvMyMarkets.Items.Add("")
                    lvitemMercato.UseItemStyleForSubItems = False


                    lvitemMercato.ImageKey = getImageKeyBySportID(mt.eventType.Id)

                    lvitemMercato.SubItems.Add(mt.event.name)
                    lvitemMercato.SubItems.Add(mt.marketName)

                    ' Trova l'oggetto BTMercato associato, SE ESISTENTE.

                    Dim btmercato As clsBTMercato = getBTMercatobyID(mt.marketId)

                    If Not btmercato Is Nothing Then

                        ' Scommesse Attente.
                        lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScNonAbbinate.ToString)

                        ' Scommesse Abbinate Parzialmente.
                        lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScAbbinateParzialmente.ToString)

                        ' Scommesse Pagate.
                        lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScAbbinateTotalmente.ToString)

                        ' Numero Scommesse
                        nroscommesse += btmercato.BTRunner(0).NroScNonAbbinate + btmercato.BTRunner(0).NroScAbbinateParzialmente

                        'P&L Minimo 
                        lvitemMercato.SubItems.Add(btmercato.MKT_MinPL.ToString("C2", BTNUMBERFORMAT))

                        ' P&L Massimo
                        lvitemMercato.SubItems.Add(btmercato.MKT_MaxPL.ToString("C2", BTNUMBERFORMAT))

                        lvitemMercato.SubItems(6).ForeColor = getColorFromDecimal(btmercato.MKT_MinPL, False)
                        lvitemMercato.SubItems(7).ForeColor = getColorFromDecimal(btmercato.MKT_MaxPL, False)

                    Else

                        ' CREA EFFIMERO E PRENDI I DATI...
                        btmercato = New clsBTMercato

                        Dim create As Boolean = Await btmercato.CreaMercato(mt.eventType.Id, mt.marketId, mt.event.id)

                        ' On failure, five empty sub-items still fill columns 3 to 7. This keeps
                        ' SubItems(6) and SubItems(7) present for the font assignment below.
                        If Not create Then
                            lvitemMercato.SubItems.Add("")
                            lvitemMercato.SubItems.Add("")
                            lvitemMercato.SubItems.Add("")
                            lvitemMercato.SubItems.Add("")
                            lvitemMercato.SubItems.Add("")
                        Else

                            ' AggBook is called without Await, and the 200 ms pause comes before
                            ' the counters and P&L are read from the new object.
                            btmercato.AggBook()

                            Await Task.Delay(200)

                            ' Scommesse Attente.
                            lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScNonAbbinate.ToString)

                            ' Scommesse Abbinate Parzialmente.
                            lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScAbbinateParzialmente.ToString)

                            ' Scommesse Pagate.
                            lvitemMercato.SubItems.Add(btmercato.BTRunner(0).NroScAbbinateTotalmente.ToString)

                            ' Numero Scommesse
                            nroscommesse += btmercato.BTRunner(0).NroScNonAbbinate + btmercato.BTRunner(0).NroScAbbinateParzialmente

                            'P&L Minimo 
                            lvitemMercato.SubItems.Add(btmercato.MKT_MinPL.ToString("C2", BTNUMBERFORMAT))

                            ' P&L Massimo
                            lvitemMercato.SubItems.Add(btmercato.MKT_MaxPL.ToString("C2", BTNUMBERFORMAT))

                            lvitemMercato.SubItems(6).ForeColor = getColorFromDecimal(btmercato.MKT_MinPL, False)
                            lvitemMercato.SubItems(7).ForeColor = getColorFromDecimal(btmercato.MKT_MaxPL, False)

                        End If

                    End If

                    lvitemMercato.SubItems(6).Font = New Font(lvitemMercato.Font, FontStyle.Bold)
                    lvitemMercato.SubItems(7).Font = New Font(lvitemMercato.Font, FontStyle.Bold)

                    ' SALVO NEL TAG GLI IDENTIFICATIVI DEL MERCATO / AVVENIMENTO.
                    lvitemMercato.SubItems(0).Tag = mt.eventType.Id
                    lvitemMercato.SubItems(1).Tag = mt.event.id
                    lvitemMercato.SubItems(2).Tag = mt.marketId

                    ' When CreaMercato failed, btmercato is still the new temporary object, so the
                    ' monitor and favourite checks read that object.
                    If btmercato.monitor Then
                        lvitemMercato.Tag = "M"
                    Else
                        lvitemMercato.Tag = ""
                    End If

                    If PREF_GiaPreferito(btmercato.idSport, btmercato.idEvento, btmercato.idMercato) Then
                        lvitemMercato.Tag &= "P"
                    End If

                Next

            End If

' Reached both by normal flow and by the early GoTo jumps on API failures. Everything below runs
' in both cases, including EndUpdate and clearing compilando.
mercatotrovato:


            Me.TSB_CancellaTutte.Enabled = (nroscommesse > 0)

            Me.lvMyMarkets.EndUpdate()
            aggiornando = False

            ' VISUALIZZAZIONE CONTATORE MERCATI TROVATI.
            If Me.lvMyMarkets.Items.Count > 1 Then
                ' More than one row uses the plural label, exactly one uses the singular label,
                ' and zero shows the no-bets message.
                Me.TSL_Contatore.Text = Me.lvMyMarkets.Items.Count.ToString & " " & My.Resources.RisorseBT.Mercati.ToString
            ElseIf Me.lvMyMarkets.Items.Count = 1 Then
                Me.TSL_Contatore.Text = Me.lvMyMarkets.Items.Count.ToString & " " & My.Resources.RisorseBT.Mercato.ToString
            Else
                Me.TSL_Contatore.Text = My.Resources.RisorseBT.Nessuna_mia_scommessa
            End If

            ' ENNESIMO METODO PER OVVIARE A QUESTO BUG DEGLI HEADER... COMUNQUE A CAUSA SOPRATTUTTO DI WINFORMS BEFFARDO....

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvMyMarkets)
            End If

            compilando = False

        Catch ex As Exception
            ' Closes the pending BeginUpdate so the list is not left frozen. The error text
            ' replaces the counter, and the guard is released so later refreshes can run.
            If aggiornando Then
                Me.lvMyMarkets.EndUpdate()
            End If
            Me.TSL_Contatore.Text = ex.Message
            LogError(ex, Reflection.MethodBase.GetCurrentMethod())
            compilando = False
        End Try

    End Sub

    Private Async Sub TSB_CancellaTutte_Click(sender As Object, e As EventArgs) Handles TSB_CancellaTutte.Click

        Try

            ' CancellaTutte returns the number of cancelled bets, and that number decides which
            ' timed message is shown.
            Dim num_canc As Integer = Await ModApiBetfair.CancellaTutte

            If num_canc > 0 Then
                MessaggioErroreTemporizzato(String.Format(My.Resources.RisorseBT.Cancellate_N_Scommesse, num_canc.ToString), 300, 220, 10000, -1, -1, False)
            Else
                MessaggioErroreTemporizzato(My.Resources.RisorseBT.Nessuna_Scommessa_Cancellata, 300, 220, 10000, -1, -1, False)
            End If

            ' A 300 ms pause comes before the rebuild, so the list is refreshed after the
            ' cancellation request has completed.
            Await Task.Delay(300)

            Me.CompilaMieiMercati()

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
            ' The list is rebuilt even after an error, so it shows the bets that remain.
            Me.CompilaMieiMercati()
        End Try


    End Sub

    Private Async Sub lvMyMarkets_DoubleClick(sender As Object, e As EventArgs) Handles lvMyMarkets.DoubleClick

        Try

            ' Acts only on a single selection. It passes the sport, event and market IDs that
            ' CompilaMieiMercati stored in the sub-item tags, then brings this form back to the
            ' front once the market window is created.
            If lvMyMarkets.SelectedItems.Count = 1 Then
                Await GLOB_MAINFORM.creaFinestraMercato(lvMyMarkets.SelectedItems(0).SubItems(0).Tag, lvMyMarkets.SelectedItems(0).SubItems(1).Tag, lvMyMarkets.SelectedItems(0).SubItems(2).Tag, "", "", modoFinMercato.indefinito)
                Me.BringToFront()
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.info, "", "", Nothing, 300, 200, True, "")
        End Try

    End Sub


End Class
