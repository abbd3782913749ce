' Fills and maintains this form's list view of signals, taken from the global signal manager's
' list and filtered by sport, validity, provider, market name, market id and the checked sources
' in lvFonti. AggiornaListaSegnali clears and rebuilds every row and then updates the counters and
' toolbar buttons. AggiornaBetSuSegnali refreshes only the bet columns of rows already listed.
' Each row stores its signal id in Tag, and the update, delete-all and add-to-monitor paths use
' that id to find the signal again. Closing hides the form instead of disposing it, and in the
' dark theme several form events force both list views to redraw below their headers.
Imports SyriRen.modMain

Partial Public Class frmSegnaliLista
    Inherits System.Windows.Forms.Form

#Region "Variabili Private"

#End Region

#Region "Gestione Eventi"

    ''' <summary>
    ''' Handles header drawing for both list views and passes the column's DisplayIndex, which is
    ''' its current on-screen position, to the shared drawing helper.
    ''' </summary>
    Private Sub lvSegnali_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lvSegnali.DrawColumnHeader, lvFonti.DrawColumnHeader
        Call BT_LV_DrawColumnHeader(sender, e, CType(sender.Columns(e.ColumnIndex).DisplayIndex, Integer))
        Exit Sub

    End Sub

    ''' <summary>
    ''' Updates only the bet id, last bet time and strategy cells of rows already present, with no
    ''' filtering and no adding or removing of rows. Call AggiornaListaSegnali when the set of
    ''' signals or the filters change.
    ''' </summary>
    Public Sub AggiornaBetSuSegnali()
        Try
            For Each it_item As ListViewItem In lvSegnali.Items
                ' Find returns Nothing when the row's id no longer matches any signal, so a row
                ' whose signal was removed keeps its old text.
                Dim sgn As cl_Segnale = GLOB_GestoreSegnali.getListaSegnali.Find(Function(s) s.id = it_item.Tag)
                If sgn IsNot Nothing Then
                    it_item.SubItems(COL_BETID).Text = sgn.betID
                    ' Date.MinValue means no bet has been placed, so the time cell is blanked. A
                    ' Nothing strategy name below leaves the cell's previous text in place.
                    If sgn.lastBetDateTime > Date.MinValue Then
                        it_item.SubItems(COL_BETDATE).Text = sgn.lastBetDateTime.ToString("G", BTDATEFORMAT)
                    Else
                        it_item.SubItems(COL_BETDATE).Text = ""
                    End If

                    If sgn.strategyname IsNot Nothing Then
                        it_item.SubItems(COL_STRATEGYNAME).Text = sgn.strategyname
                    End If
                End If
            Next

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub

    ''' <summary>
    ''' Clears and rebuilds every row from the manager's list and does nothing while
    ''' m_sospendi_agglista is set. A signal is listed only when it passes all of the nested filters
    ''' in order, and n counts how many of the listed rows are valid.
    ''' </summary>
    Public Sub AggiornaListaSegnali()
        Try
            If m_sospendi_agglista Then Exit Sub

            ' The provider and market-name filters compare lowercase text, while the market-id
            ' filter is case-sensitive. Empty filter text matches everything, because Contains("")
            ' is True.
            Dim filter_provider As String = TSTB_FiltroProvider.Text.Trim.ToLower
            Dim filter_mstr As String = TSTB_FitroNomeMercato.Text.Trim.ToLower
            Dim filter_mkt As String = TSTB_FitroMarketId.Text.Trim

            ' Wrapping the clear and refill in BeginUpdate stops the list repainting row by row.
            ' EndUpdate sits in the Finally so the view is resumed even after a row fails.
            Me.lvSegnali.BeginUpdate()
            Dim n As Integer = 0
            Try
            Me.lvSegnali.Items.Clear()


            ' An empty m_idsportfiltro keeps every sport. Otherwise only signals whose eventTypeId
            ' equals it are kept.
            For Each s As modSegnali.cl_Segnale In GLOB_GestoreSegnali.getListaSegnali.FindAll(Function(x As modSegnali.cl_Segnale) x.eventTypeId = m_idsportfiltro Or m_idsportfiltro = "")

                ' When "only valid" is unchecked every signal passes this test, and when it is
                ' checked only valid ones do.
                If Me.TSB_SoloValidi.Checked = False Or s.valido Then
                    ' A signal with no provider passes the provider filter whatever text is typed.
                    If s.provider Is Nothing OrElse s.provider.ToLower.Contains(filter_provider) Then
                        If s.marketName.ToLower.Contains(filter_mstr) Then
                            ' A signal with no market id skips the market-id filter instead of
                            ' being dropped.
                            If Not s.marketID Is Nothing Then
                                If s.marketID.Contains(filter_mkt) = False Then
                                    Continue For
                                End If

                            End If

                            ' If the signal's source has no row in lvFonti the signal is shown. If
                            ' the source does have a row, the signal is shown only while that row
                            ' is checked.
                            Dim ob As ListViewItem = GetLVItembyTag(Me.lvFonti, s.sourceid)
                            If ob Is Nothing OrElse ob.Checked Then
                                Dim grItem1 As ListViewItem = Me.lvSegnali.Items.Add(s.sourcename)
                                grItem1.UseItemStyleForSubItems = False
                                ' The signal id kept here is the key the other methods use to find
                                ' this row's signal.
                                grItem1.Tag = s.id
                                grItem1.UseItemStyleForSubItems = False

                                ' Subitems are positional: index 0 is the source name, then
                                ' provider (1), creation time (2), a blank cell (3), handicap (4)
                                ' and so on up to strategy name (20). The COL_ constants index
                                ' these cells, so inserting or reordering an Add shifts every
                                ' later column.
                                With grItem1.SubItems
                                    .Add(s.provider)
                                    .Add(s.creationDateTime.ToString("G"))
                                    .Add("")
                                    ' The blank cell at index 3 keeps the signal's sport id in its
                                    ' Tag.
                                    .Item(3).Tag = s.eventTypeId
                                    .Add(s.handicap.ToString)
                                    .Add(s.eventId)
                                    .Add(s.marketID)
                                    .Add(s.selectionID.ToString)
                                    .Add(s.eventName)
                                    ' Index 8 is the event name cell just added, and the signal's
                                    ' flagkey goes in its Tag.
                                    grItem1.SubItems(8).Tag = s.flagkey
                                    .Add(s.marketName)
                                    .Add(s.selectionName)
                                    .Add(s.marketType)
                                    ' The start time is converted to local time before formatting,
                                    ' and Date.MinValue is shown as a blank cell.
                                    If s.starttime <> Date.MinValue Then
                                        .Add(s.starttime.ToLocalTime.ToString("g", BTDATEFORMAT))
                                    Else
                                        .Add("")
                                    End If
                                    ' Only BACK and LAY get a label and a coloured background. Any
                                    ' other value adds a blank cell with the default colours.
                                    Select Case s.betType
                                        Case "BACK"
                                            .Add(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA)
                                            grItem1.SubItems(COL_BETTYPE).BackColor = BTOptions.Colori.COLORESFONDOPUNTA
                                        Case "LAY"
                                            .Add(My.Resources.RisorseBT.STRTG_tipoLato_BANCA)
                                            grItem1.SubItems(COL_BETTYPE).BackColor = BTOptions.Colori.COLORESFONDOBANCA
                                        Case Else
                                            .Add("")
                                    End Select

                                    ' For a valid signal the bet-type text colour is derived from
                                    ' that cell's background so it stays readable. Invalid signals
                                    ' get gray text.
                                    If s.valido Then
                                        grItem1.SubItems(COL_BETTYPE).ForeColor = IdealTextColor(grItem1.SubItems(COL_BETTYPE).BackColor)
                                    Else
                                        grItem1.SubItems(COL_BETTYPE).ForeColor = Color.Gray
                                    End If

                                    ' Prices are shown only within 1.01 to 1000. For example, 2.5
                                    ' is shown, while 0 or 1.0 gives a blank cell.
                                    If Convert.ToDouble(s.Price) >= 1.01 And s.Price <= 1000 Then .Add(s.Price.ToString) Else .Add("")
                                    If Convert.ToDouble(s.minPrice) >= 1.01 And s.minPrice <= 1000 Then .Add(s.minPrice.ToString) Else .Add("")
                                    If Convert.ToDouble(s.maxPrice) >= 1.01 And s.maxPrice <= 1000 Then .Add(s.maxPrice.ToString) Else .Add("")
                                    ' Zero or negative points leave the cell blank.
                                    If s.points > 0 Then .Add(s.points.ToString) Else .Add("")

                                    ' Image 0 marks a valid signal and image 1 an invalid one.
                                    ' Only valid rows add to n, which feeds the "listed/valid"
                                    ' counter.
                                    If s.valido Then
                                        grItem1.ImageIndex = 0
                                        n += 1
                                    Else
                                        grItem1.ImageIndex = 1
                                    End If
                                    .Add(s.betID)
                                    If s.lastBetDateTime > Date.MinValue Then
                                        .Add(s.lastBetDateTime.ToString("G", BTDATEFORMAT))
                                    Else
                                        .Add("")
                                    End If

                                    .Add(s.strategyname)

                                    ' grigetto se non valido
                                    If s.valido = False Then
                                        ' Subitems are indexed by the view's column count, so each
                                        ' column needs a matching subitem (21 are added above).
                                        ' The bet-type cell keeps its own back/lay colours.
                                        For j As Integer = 0 To Me.lvSegnali.Columns.Count - 1
                                            If j <> COL_BETTYPE Then
                                                grItem1.SubItems(j).ForeColor = temaSelezionato.listviewTestoGrayed

                                            End If
                                        Next
                                    End If

                                    'verde se è già stata piazzata una scommessa
                                    If s.betID.Length > 0 Then
                                        ' A signal that already has a bet id gets a green
                                        ' background on every cell except bet type. The green is
                                        ' darker in the dark theme so light text stays readable.
                                        For j As Integer = 0 To Me.lvSegnali.Columns.Count - 1
                                            If j <> COL_BETTYPE Then
                                                If GLOB_ISTEMASCURO Then
                                                    grItem1.SubItems(j).BackColor = Color.FromArgb(0, 130, 60)
                                                Else
                                                    grItem1.SubItems(j).BackColor = Color.LightGreen

                                                End If
                                            End If
                                        Next
                                    End If

                                End With

                            End If


                        End If
                    End If

                End If
            Next

            Catch exRiga As Exception
                ' The rows built so far stay listed, and the counters below still run.
                LogError(exRiga, System.Reflection.MethodBase.GetCurrentMethod)
            Finally
                Me.lvSegnali.EndUpdate()
            End Try

            ' Delete-all and CSV export are enabled only when at least one row is listed after
            ' filtering.
            TSB_DeleteAll.Enabled = Me.lvSegnali.Items.Count > 0

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(Me.lvSegnali)
            End If

            ' This counter reflects only the filtered rows, and n is the number of valid rows
            ' among them.
            If lvSegnali.Items.Count() = 0 Then
                Me.TSL_Contatore.Text = My.Resources.RisorseBT.Segnali_Nessun_Segnale
            Else
                Me.TSL_Contatore.Text = String.Format(My.Resources.RisorseBT.Segnali_Contatore, lvSegnali.Items.Count().ToString, n.ToString)
            End If


            ' The main window's status label instead counts the manager's whole list and its valid
            ' signals, ignoring every filter on this form.
            If GLOB_GestoreSegnali.getListaSegnali.Count = 0 Then
                frmMain.TSSL_Segnali.Text = My.Resources.RisorseBT.Segnali_Nessun_Segnale
            Else
                frmMain.TSSL_Segnali.Text = String.Format(My.Resources.RisorseBT.Segnali_Contatore_Totali, GLOB_GestoreSegnali.getListaSegnali.Count.ToString, GLOB_GestoreSegnali.getListaSegnali.FindAll(Function(q) q.valido).Count.ToString)
            End If

            TSB_Salva_CSV.Enabled = Me.lvSegnali.Items.Count() > 0
            ' Update depends on selected source rows, not checked ones.
            TSB_Update.Enabled = Me.lvFonti.SelectedItems.Count >= 1


            Exit Sub

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))

        End Try

    End Sub


    ''' <summary>
    ''' Saves whether the sources panel is shown, then cancels the close and hides the form, so the
    ''' instance and its lists stay available for reopening.
    ''' </summary>
    Private Sub frmSegnaliLista_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call scriviChiaveINIBool("Signals", "ShowSources", TSB_Fonti.Checked)
        e.Cancel = True
        Me.Hide()

    End Sub

    ''' <summary>
    ''' The sources list is rebuilt first because AggiornaListaSegnali's source filter looks up rows
    ''' in lvFonti. The stored "ShowSources" value defaults to "1", which CBool turns into True.
    ''' </summary>
    Private Sub frmSegnaliLista_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ricreaTabFonti()
            AggiornaListaSegnali()

            TSB_Fonti.Checked = CBool(leggiChiaveINI("Signals", "ShowSources", "1"))

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

    ''' <summary>
    ''' Removes from the manager only the signals currently listed, after all filters, not every
    ''' signal. It proceeds only when the dialog returns Ok.
    ''' </summary>
    Private Sub TSB_DeleteAll_Click(sender As Object, e As EventArgs) Handles TSB_DeleteAll.Click
        Try

            If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Segnali_Elimina_Tutti, lvSegnali.Items.Count.ToString), My.Resources.RisorseBT.Segnali_Elimina_Conferma, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 300, 230, False, "") = MsgBoxResult.Ok Then
                ' The rows are only read here while signals are removed from the manager. The list
                ' view is left unchanged until AggiornaListaSegnali rebuilds it afterwards, so the
                ' loop is not disturbed.
                For Each lsi As ListViewItem In Me.lvSegnali.Items
                    Dim sg As cl_Segnale = GLOB_GestoreSegnali.getListaSegnali.Find(Function(w) w.id = lsi.Tag)
                    GLOB_GestoreSegnali.removeSegnale(sg)
                Next
                AggiornaListaSegnali()
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub




    ''' <summary>
    ''' In the dark theme, resizing forces both list views to redraw the area below their headers.
    ''' </summary>
    Private Sub frmSegnaliLista_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If GLOB_ISTEMASCURO Then
            forzaRidisegnoOltreHeader(Me.lvSegnali)
            forzaRidisegnoOltreHeader(Me.lvFonti)
        End If
    End Sub


    ''' <summary>
    ''' Focus, visibility and paint events repeat the same dark-theme redraw so that area does not
    ''' show stale content.
    ''' </summary>
    Private Sub frmSegnaliLista_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        Try

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(Me.lvFonti)
                forzaRidisegnoOltreHeader(Me.lvSegnali)
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))

        End Try
    End Sub

    Private Sub frmSegnaliLista_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try
            If Me.Visible And GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(Me.lvSegnali)
                forzaRidisegnoOltreHeader(Me.lvFonti)
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))

        End Try

    End Sub

    ''' <summary>
    ''' Builds one market entry for each listed row whose signal still exists. There is no merging
    ''' here, so two signals on the same market give two entries.
    ''' </summary>
    Private Sub TSB_AggiungiAMonitor_Click(sender As Object, e As EventArgs) Handles TSB_AggiungiAMonitor.Click
        Try
            Dim lista As New List(Of clSimpleMarketIDS)

            For Each lvs As ListViewItem In Me.lvSegnali.Items
                Dim se As modSegnali.cl_Segnale = GLOB_GestoreSegnali.getListaSegnali.Find(Function(a) a.id = lvs.Tag)
                If se IsNot Nothing Then
                    lista.Add(New clSimpleMarketIDS() With {.idmercato = se.marketID, .idevento = se.eventId, .descr_evento = se.eventName, .descr_mercato = se.marketName, .idSport = se.eventTypeId})

                End If
            Next


            ' The monitor is called only when at least one market was collected.
            If lista.Count > 0 Then
                AddMarketsToMonitor(Me, lista, False, False)
            End If

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))

        End Try
    End Sub

    Private Sub frmSegnaliLista_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            If Me.Visible = True Then
                If GLOB_ISTEMASCURO Then
                    forzaRidisegnoOltreHeader(Me.lvSegnali)
                    forzaRidisegnoOltreHeader(Me.lvFonti)
                End If
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))

        End Try
    End Sub

    Private Sub TSB_TopMost_Click(sender As Object, e As EventArgs) Handles TSB_Topmost.Click
        ' The window's always-on-top state follows the button's Checked state.
        Me.TopMost = Me.TSB_Topmost.Checked
    End Sub

    ''' <summary>
    ''' Checks every source row while m_bloccaagglista_check is True, then sets it back to False.
    ''' The signal list is not rebuilt here.
    ''' </summary>
    Public Sub SelezionaTutteLeFonti()
        Try
            m_bloccaagglista_check = True
            For Each lvs As ListViewItem In Me.lvFonti.Items
                lvs.Checked = True
            Next

            m_bloccaagglista_check = False

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))

        End Try
    End Sub

#End Region

End Class
