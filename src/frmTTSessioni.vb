' A modal dialog that keeps a numbered list of session amounts with notes, entered by hand or
' imported as settled orders for the day held in data, and shows their count and total in the
' status bar. Adding, editing, deleting and importing all change lvSessioni and then call
' AggStatus, which re-reads the displayed amount texts, so the list itself is the only store of
' amounts. The caller sets data before any import and reads the list after the dialog returns OK
' or Cancel.
Imports Newtonsoft.Json

Public Class frmTTSessioni
    ''' <summary>
    ''' Day whose settled orders ImportaOdierneBF requests; it must be set by the caller before the
    ''' import button is used.
    ''' </summary>
    Public data As Date

    Sub New()
        InitializeComponent()
        ' The import button reuses the image of a menu item on frmMain instead of a resource.
        TSB_ImportaBF.Image = frmMain.GuidaExchangeTSMI.Image
        TSB_EliminaElemento.Image = My.Resources.RisorseBT._16_trash
        TSB_Ok.Image = My.Resources.RisorseBT._16_ok
        TSB_Annulla.Image = My.Resources.RisorseBT._16_cancel
        lblValuta.Text = BTNUMBERFORMAT.CurrencySymbol
        TSB_Copy.Image = My.Resources.RisorseBT._16_copy
        ' In dark theme the title bar and every control are recoloured once, at construction.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If
    End Sub
    Private Sub TSB_Annulla_Click(sender As Object, e As EventArgs) Handles TSB_Annulla.Click
        Me.DialogResult = DialogResult.Cancel
        ' Hidden rather than disposed, so the caller can still read lvSessioni after ShowDialog
        ' returns.
        Me.Hide()
    End Sub

    Private Sub TSB_Ok_Click(sender As Object, e As EventArgs) Handles TSB_Ok.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub TSB_NuovoElemento_Click(sender As Object, e As EventArgs) Handles TSB_NuovoElemento.Click
        Try
            Dim frm As New frmTTImporto
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim li As ListViewItem
                ' Row text is its 1-based position, so a list of 3 rows gets "4".
                li = lvSessioni.Items.Add((lvSessioni.Items.Count + 1).ToString)
                ' Needed so the sub-item colour set by SetLVSubItem is used instead of the row's
                ' style.
                li.UseItemStyleForSubItems = False
                li.SubItems.Add("")
                SetLVSubItem(li.SubItems(1), frm.NUP_Importo.Value.ToString("C2", BTNUMBERFORMAT), Color.Empty, getColorFromDecimal(frm.NUP_Importo.Value, False), True)
                li.SubItems.Add(frm.txtNota.Text)
                ' Recomputes count and total from the list after the new row is added.
                AggStatus()
            End If

            frm.Close()
            frm.Dispose()


        Catch ex As Exception
            Dim errorMessage As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Totals column 1 by parsing each row's formatted currency text back to Decimal, then writes
    ''' the count and total into the status text template.
    ''' </summary>
    Sub AggStatus()
        Dim _sum As Decimal = 0
        For Each li As ListViewItem In lvSessioni.Items
            _sum += ValoreDecDaTXT(li.SubItems(1).Text)
        Next
        TSSL_Stato.Text = String.Format(My.Resources.RisorseBT.TT_Sessioni_Elencate, lvSessioni.Items.Count.ToString, _sum.ToString("C2", BTNUMBERFORMAT))
    End Sub

    Private Sub TSB_EliminaElemento_Click(sender As Object, e As EventArgs) Handles TSB_EliminaElemento.Click

        If lvSessioni.SelectedItems.Count > 0 Then
            For Each li As ListViewItem In lvSessioni.SelectedItems
                li.Remove()
            Next
            ' Renumbers the remaining rows so positions stay contiguous, e.g. rows 1,2,3 with 2
            ' deleted become 1,2.
            For i = 1 To lvSessioni.Items.Count
                lvSessioni.Items(i - 1).Text = i.ToString()

            Next
            AggStatus()
        End If

    End Sub

    Private Sub TSB_ModificaElemento_Click(sender As Object, e As EventArgs) Handles TSB_ModificaElemento.Click
        Try
            ' Editing happens only when exactly one row is selected; zero or several selections do
            ' nothing.
            If lvSessioni.SelectedItems.Count = 1 Then

                Dim frm As New frmTTImporto
                Dim li As ListViewItem
                li = lvSessioni.SelectedItems(0)

                ' The dialog is prefilled from the row's displayed text, so amount and note
                ' round-trip through their formatted strings.
                frm.NUP_Importo.Value = ValoreDecDaTXT(li.SubItems(1).Text)

                frm.txtNota.Text = li.SubItems(2).Text
                frm.ShowDialog()
                If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                    SetLVSubItem(li.SubItems(1), frm.NUP_Importo.Value.ToString("C2", BTNUMBERFORMAT), Color.Empty, Color.Empty, False)

                    SetLVSubItem(li.SubItems(2), frm.txtNota.Text, Color.Empty, Color.Empty, False)
                    AggStatus()
                End If
                frm.Close()
                frm.Dispose()


            End If

        Catch ex As Exception
            Dim errorMessage As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub lvSessioni_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvSessioni.MouseDoubleClick
        ' Double-click runs the same edit path as the toolbar button, including its
        ' single-selection rule.
        TSB_ModificaElemento.PerformClick()
    End Sub

    Private Sub lvSessioni_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lvSessioni.DrawColumnHeader
        ' The list is owner-drawn: headers use the shared custom drawing with each column's
        ' display position, while items and sub-items fall back to default drawing.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub

    Private Sub lvSessioni_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lvSessioni.DrawItem

        e.DrawDefault = True
    End Sub

    Private Sub lvSessioni_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lvSessioni.DrawSubItem
        e.DrawDefault = True
    End Sub

    Private Sub TSB_ImportaBF_Click(sender As Object, e As EventArgs) Handles TSB_ImportaBF.Click
        If lvSessioni.Items.Count > 0 Then

            ' With rows already present the user is asked first, and the import runs only on an Ok
            ' result; an empty list imports without asking.
            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.TT_Importare_Betfair, My.Resources.RisorseBT.importazione_pl_bf, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                ImportaOdierneBF()
            End If
        Else
            ImportaOdierneBF()
        End If

        frmMain.BringToFront()
    End Sub
    Private Sub NumericUpDown1_ValueChanged(sender As Object) Handles NUP_Dep_Prel.ValueChanged
        ' The deposit/withdrawal field is coloured by the sign of its value, using the same colour
        ' helper as the amount column.
        NUP_Dep_Prel.ForeColor = getColorFromDecimal(NUP_Dep_Prel.Value, False)
    End Sub
    Private Sub TSB_Copy_Click(sender As Object, e As EventArgs) Handles TSB_Copy.Click
        Try
            Dim ris As String = ""
            ' Builds tab-separated text: one header row of column titles, then one row per item,
            ' each cell followed by a tab and each row ending in CRLF.
            For Each col As ColumnHeader In lvSessioni.Columns
                ris &= col.Text & vbTab
            Next
            ris &= vbCrLf

            For Each li As ListViewItem In lvSessioni.Items
                For Each sb As ListViewItem.ListViewSubItem In li.SubItems
                    ris &= sb.Text & vbTab
                Next
                ris &= vbCrLf
            Next

            Clipboard.SetText(ris)
        Catch ex As Exception
            Dim errorMessage As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub




    Private Sub frmTTSessioni_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If GLOB_ISTEMASCURO Then
            ' In dark theme the list area beyond the header is forced to redraw after resizing.
            modListViewHeader.forzaRidisegnoOltreHeader(lvSessioni)
        End If
    End Sub


    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' The toolbar renderer is set after the base load so the custom look applies once the form
        ' exists.
        ToolStrip1.Renderer = New clBTRender
    End Sub
    ''' <summary>
    ''' Async Sub, so the caller is not awaited; a loading form stays open during the HTTP request
    ''' and is closed on both the success and the exception path.
    ''' </summary>
    Private Async Sub ImportaOdierneBF()
        Dim frm As New frmLoading
        Try

            frm.lblmessage.Text = My.Resources.RisorseBT.Loading_Dati_Scommesse
            frm.TopLevel = True
            frm.Refresh()
            frm.Show()


            Dim pl As listClearedOrders_Root

            ' With data at midnight the range runs from 00:00:00.000 to 23:59:59.999 local time,
            ' and both ends are then converted to UTC for the request.
            Dim s As Date = DateSerial(data.Year, data.Month, data.Day)
            Dim e As Date = data.AddHours(23).AddMinutes(59).AddSeconds(59).AddMilliseconds(999)
            s = s.ToUniversalTime
            e = e.ToUniversalTime
            Dim jfilter As String = ", ""settledDateRange"" : {""from"":""" & daDataAStringa(s) & """,""to"":""" & daDataAStringa(e) & """}"
            ' JSON-RPC request for settled orders grouped by market, with item descriptions,
            ' limited to the settled-date range built above.
            Dim jReq As String = "{ ""jsonrpc"": ""2.0"",""method"" : ""SportsAPING/v1.0/listClearedOrders"", " &
                            " ""params"": {""betStatus"": ""SETTLED"", ""includeItemDescription"":""true"", ""groupBy"": ""MARKET""" & jfilter & "} ,""id"": 1 " &
                            " }"


            Dim risp As String = Await PostHttpClientRequest(jReq)

            pl = JsonConvert.DeserializeObject(Of listClearedOrders_Root)(risp)
            ' The list is cleared only when at least one order comes back, so an empty result
            ' leaves existing rows in place and shows a warning instead.
            If pl.result.clearedOrders.Count > 0 Then

                lvSessioni.Items.Clear()

                For Each co As ClearedOrderSummary In pl.result.clearedOrders
                    Dim _importo As Decimal
                    ' Net amount is profit minus commission, e.g. profit 10.50 with commission
                    ' 0.53 gives 9.97.
                    _importo = co.profit - co.commission
                    Dim li As ListViewItem
                    li = lvSessioni.Items.Add((lvSessioni.Items.Count + 1).ToString)
                    li.UseItemStyleForSubItems = False
                    li.SubItems.Add("")
                    SetLVSubItem(li.SubItems(1), _importo.ToString("C2", BTNUMBERFORMAT), Color.Empty, getColorFromDecimal(_importo, False), True)


                    ' Note is "event | market", with " | Strat: ref" added only when the order
                    ' carries a customer reference.
                    li.SubItems.Add($"{co.itemDescription.eventDesc} | {co.itemDescription.marketDesc}" & IIf(co.customerOrderRef IsNot Nothing, $" | Strat: {co.customerOrderRef}", ""))


                Next

                AggStatus()
            End If


            frm.Hide()
            frm.Close()
            If pl.result.clearedOrders.Count = 0 Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Nessuna_Sessione, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If


        Catch ex As Exception
            ' Any failure, including an unparsable reply or a missing result, closes the loading
            ' form and leaves the list as it was before the clear.
            frm.Hide()
            frm.Close()
            Dim errorMessage As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


End Class
