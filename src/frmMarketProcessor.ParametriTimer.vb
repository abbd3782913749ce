Partial Public Class frmMarketProcessor
    Inherits System.Windows.Forms.Form

    Private Sub cmbInizioTraOre_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbInizioTraOre.SelectedIndexChanged
        Try
            ' While bloccaagg is True, control changes are not written back to the processor.
            If bloccaagg = False Then
                ' The stored value is the index plus one. Index 0 becomes 1 hour, whereas the
                ' "from" box below stores its index unchanged.
                Me.ProcessoreSelezionato.iniziotraore = cmbInizioTraOre.SelectedIndex + 1
                Me.lbltest.Text = "..."
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub cmbInizioDaOre_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbInizioDaOre.SelectedIndexChanged
        Try
            If bloccaagg = False Then
                Me.ProcessoreSelezionato.iniziodaore = cmbInizioDaOre.SelectedIndex
                Me.lbltest.Text = "..."
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub chkSostituisciStrat_CheckedChanged(sender As Object, e As EventArgs) Handles chkSostituisciStrat.CheckedChanged
        Try
            If bloccaagg = False Then
                If Me.ProcessoreSelezionato IsNot Nothing Then
                    Me.ProcessoreSelezionato.sostituisciStratFerme = Me.chkSostituisciStrat.Checked
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_Clone_Click(sender As Object, e As EventArgs) Handles TSB_Clone.Click
        Try
            If Me.ProcessoreSelezionato IsNot Nothing Then
                Dim np As New clMKTProcessor
                With np
                    ' The number is taken from the count before the add. With 3 processors the
                    ' clone is named "#4", and names can repeat after removals.
                    .name = "Market Processor #" & (modMain.GLOB_listaProcessori.Count + 1).ToString
                    ' Copying the window start puts the clone in the same reference window. Its
                    ' market counter is not copied.
                    .datestartreftime = Me.ProcessoreSelezionato.datestartreftime
                    .sostituisciStratFerme = Me.ProcessoreSelezionato.sostituisciStratFerme
                    ' The clone always starts stopped. Fields not copied here, such as usasegnali,
                    ' listamkttypes and provider, keep clMKTProcessor's defaults.
                    .status = False
                    .idSport = Me.ProcessoreSelezionato.idSport
                    .iniziotraore = Me.ProcessoreSelezionato.iniziotraore
                    .iniziodaore = Me.ProcessoreSelezionato.iniziodaore
                    .idFiltro = Me.ProcessoreSelezionato.idFiltro
                    .maxmarketsinreftime = Me.ProcessoreSelezionato.maxmarketsinreftime
                    .nomestrategia = Me.ProcessoreSelezionato.nomestrategia
                    .percorsostrategia = Me.ProcessoreSelezionato.percorsostrategia
                    .refreshrateSeconds = Me.ProcessoreSelezionato.refreshrateSeconds
                    .refTimeSeconds = Me.ProcessoreSelezionato.refTimeSeconds
                End With
                ' The log handler is attached before the processor enters the global list, so no
                ' log raised after it is listed is missed.
                AddHandler np.LogAggiunto, AddressOf EventoAggiuntoLog
                modMain.GLOB_listaProcessori.Add(np)
                Me.IDProcessoreAttuale = np.id
                ' The list is rebuilt before selecting by id, so the new processor's row already
                ' exists.
                Me.elencaProcessori()
                Me.selezionaProcessoreDiID(Me.IDProcessoreAttuale)
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_FermaTutte_Click(sender As Object, e As EventArgs) Handles TSB_FermaTutte.Click
        Try
            Dim numarrestate As Integer
            For Each bt As clsBTMercato In modMain.BTListaMercati
                For Each exec As clsEsecutoreStrat In bt.EsecutoriStrategia
                    ' Only executors that have a strategy and are currently running are stopped
                    ' and counted.
                    If exec.Strategia(False) IsNot Nothing Then
                        If exec.StatoStrategia = True Then
                            numarrestate += 1
                            exec.StatoStrategia = False
                        End If
                    End If
                Next
            Next
            ' The message is shown even when the count is 0.
            modMain.ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Strategie_Arrestate, numarrestate.ToString), My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.info, "", "", Nothing, 400, 250, True, "")
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub BtnTest_Click(sender As Object, e As EventArgs) Handles BtnTest.Click
        Try
            Me.lbltest.Text = "..."
            TEST_Filtro()
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        Try
            If bloccaagg = False Then
                If Me.ProcessoreSelezionato IsNot Nothing Then
                    ' The control is in minutes and the processor stores seconds. A value of 2 is
                    ' saved as 120.
                    Me.ProcessoreSelezionato.refreshrateSeconds = Me.NumericUpDown1.Value * 60
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so a switch raises it twice. The final visibility and
    ''' usasegnali follow whichever button is checked at the end.
    ''' </summary>
    Private Sub rbFiltro_CheckedChanged(sender As Object, e As EventArgs) Handles rbFiltro.CheckedChanged, rbSegnali.CheckedChanged
        Try
            Me.gbFiltroMkt.Visible = Me.rbFiltro.Checked
            Me.gbTipiMkt.Visible = Me.rbSegnali.Checked
            Me.lblProvider.Visible = Me.rbSegnali.Checked
            Me.txtProvider.Visible = Me.rbSegnali.Checked
            If Me.ProcessoreSelezionato IsNot Nothing Then
                Me.ProcessoreSelezionato.usasegnali = Me.rbSegnali.Checked
            End If

        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnTutti_Click(sender As Object, e As EventArgs) Handles BtnTutti.Click
        Try
            Me.ProcessoreSelezionato.listamkttypes = New List(Of String)
            ' Without this block, each SetItemChecked would also fire ItemCheck and try to add the
            ' same type a second time.
            Me.bloccachklist = True
            For i As Integer = 0 To chkListTipi.Items.Count - 1
                chkListTipi.SetItemChecked(i, True)
                Me.ProcessoreSelezionato.listamkttypes.Add(chkListTipi.Items.Item(i))
            Next
            Me.bloccachklist = False
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub BtnNessuno_Click(sender As Object, e As EventArgs) Handles BtnNessuno.Click
        Try
            Me.bloccachklist = True
            ' The list is cleared first, and unchecking does not remove anything because ItemCheck
            ' is blocked. This leaves the list empty.
            Me.ProcessoreSelezionato.listamkttypes = New List(Of String)
            For i As Integer = 0 To chkListTipi.Items.Count - 1
                chkListTipi.SetItemChecked(i, False)
            Next
            Me.bloccachklist = False
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub txtProvider_TextChanged(sender As Object, e As EventArgs) Handles txtProvider.TextChanged
        Try
            Me.ProcessoreSelezionato.provider = Me.txtProvider.Text
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub chkListTipi_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles chkListTipi.ItemCheck
        Try
            ' This is set by the All and None buttons, which rebuild listamkttypes themselves
            ' while they toggle every item.
            If bloccachklist = True Then Exit Sub
            If Me.ProcessoreSelezionato IsNot Nothing Then
                ' The type list is kept in step with the checkboxes only in signal mode. In filter
                ' mode, ticking items leaves it unchanged.
                If Me.ProcessoreSelezionato.usasegnali = True Then
                    ' ItemCheck fires before the item's state changes, so NewValue is read rather
                    ' than the control's current state. Unchecked converts to False. Checked and
                    ' Indeterminate convert to True.
                    If e.NewValue Then
                        If Me.ProcessoreSelezionato.listamkttypes.Contains(chkListTipi.Items.Item(e.Index)) = False Then
                            Me.ProcessoreSelezionato.listamkttypes.Add(chkListTipi.Items.Item(e.Index))
                        End If
                    Else
                        If Me.ProcessoreSelezionato.listamkttypes.Contains(chkListTipi.Items.Item(e.Index)) = True Then
                            Me.ProcessoreSelezionato.listamkttypes.Remove(chkListTipi.Items.Item(e.Index))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            Dim currentMethodName = [String].Format("{0}.{1}({2})", currentMethod.ReflectedType.FullName, currentMethod.Name, [String].Join(",", currentMethod.GetParameters().[Select](Function(o) [String].Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' While ExecProcessor is awaited the UI thread is free, so another tick can begin before this
    ''' one has finished.
    ''' </summary>
    Private Async Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            ' Only processors with status True at the start of the tick are visited. FindAll
            ' returns its own list, so the loop is not disturbed if processors are added while
            ' ExecProcessor is awaited.
            For Each MKTP As clMKTProcessor In modMain.GLOB_listaProcessori.FindAll(Function(pr) pr.status = True)
                ' Each processor has a rolling window of refTimeSeconds. Once it has elapsed, the
                ' window restarts and the market counter goes back to zero. With refTimeSeconds
                ' 3600 and a start of 10:00:00, the first tick at or after 11:00:00 resets it.
                If DateDiff(DateInterval.Second, MKTP.datestartreftime, Now) >= MKTP.refTimeSeconds Then
                    MKTP.datestartreftime = Now
                    MKTP.ESEC_MarketAddedInRefTime = 0
                End If
                ' The gap is measured from datelastrun, which this method never updates.
                Dim td As TimeSpan = Now - MKTP.datelastrun
                ' Both conditions are required, and the market test uses <=. With
                ' maxmarketsinreftime 5, a processor whose counter is at 5 still runs.
                If td.TotalSeconds >= MKTP.refreshrateSeconds And MKTP.ESEC_MarketAddedInRefTime <= MKTP.maxmarketsinreftime Then
                    ' A False result only relabels the processor's list row as OFF. Its status is
                    ' not changed here.
                    If Await ExecProcessor(MKTP) = False Then
                        For Each it As ListViewItem In Me.lvProcessori.Items
                            ' Rows are matched to processors by the id stored in Tag.
                            If it.Tag = MKTP.id Then
                                it.SubItems(1).Text = "OFF"
                            End If
                        Next
                    End If

                End If
            Next
        Catch ex As Exception
            Dim currentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, currentMethod)
        End Try
    End Sub

End Class
