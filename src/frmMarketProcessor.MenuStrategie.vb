' Edits and controls the market processors from this form. Changes made in text boxes, combo
' boxes, a numeric box and a strategy menu are written to the selected processor
' (ProcessoreSelezionato), and its row in lvProcessori is kept in step. The strategy menu is built
' recursively from the strategies folder on disk, and each item's Tag carries the file path that
' the click handler stores on the processor. Stopping sets status False on every entry of
' GLOB_listaProcessori, then relists them and reselects by IDProcessoreAttuale. When the dark
' theme is on, layout events force the list views to repaint below their headers.
Partial Public Class frmMarketProcessor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The name goes to the processor before the list row, so if no row is selected the processor
    ''' keeps the new name while SelectedItems(0) throws and the row text stays old.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Try
            ProcessoreSelezionato.name = TextBox1.Text
            lvProcessori.SelectedItems(0).Text = ProcessoreSelezionato.name
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Timer1 is stopped first so no tick runs while processors are being switched off, and every
    ''' status is False before SalvaListaProcessori runs; unlike most handlers here, a failure is
    ''' passed to LogError.
    ''' </summary>
    Public Sub ChiudiESalvaProcessori()
        Try
            Timer1.Stop()
            For Each processore As clMKTProcessor In GLOB_listaProcessori
                processore.status = False
            Next
            SalvaListaProcessori()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex, metodo)
        End Try
    End Sub

    Private Sub CmbFiltriPredefiniti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbFiltriPredefiniti.SelectedIndexChanged
        Try
            ' While bloccaagg is True, the selection change is not written back to the processor;
            ' the label is only reset when the filter id is actually stored.
            If bloccaagg = False Then
                ProcessoreSelezionato.idFiltro = CmbFiltriPredefiniti.SelectedItem.idSelezione
                lbltest.Text = "..."
            End If


        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' The menu is cleared and rebuilt from disk on every click, so files added or removed since
    ''' the last click show up; it opens under the button by using the button's height as the y
    ''' offset.
    ''' </summary>
    Private Sub BtnSelStrat_Click(sender As Object, e As EventArgs) Handles BtnSelStrat.Click
        Try
            ContextMenuStrip1.Items.Clear()
            If System.IO.Directory.Exists(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME) Then
                CreaMenuCartellaStrategie(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, ContextMenuStrip1.Items)
                ContextMenuStrip1.Show(sender, New Drawing.Point(0, sender.Height))
            Else
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Warning_Monitor_Cartella_Strategie_Mancante, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Recurses depth-first: each subfolder becomes a submenu filled by a nested call, then this
    ''' folder's strategies follow, so folders always come before strategies at each level.
    ''' </summary>
    Private Sub CreaMenuCartellaStrategie(cartella As String, ByRef dditems As ToolStripItemCollection)
        Try
            Dim strategieblocco As New Dictionary(Of String, String)
            Dim subfolders = System.IO.Directory.GetDirectories(cartella)

            For Each subfolder In subfolders
                Dim itemdir As ToolStripMenuItem = dditems.Add(IO.Path.GetFileName(subfolder))
                itemdir.Image = My.Resources.RisorseBT._16_folder
                itemdir.ForeColor = temaSelezionato.menuItemFG
                itemdir.BackColor = temaSelezionato.menuItemBG
                itemdir.ImageScaling = ToolStripItemImageScaling.None
                CreaMenuCartellaStrategie(subfolder, itemdir.DropDownItems)
            Next

            ' Files are read in path order, and any file that LeggiStrategiaDaFile cannot turn
            ' into a strategy (Nothing) is skipped.
            For Each File In IO.Directory.GetFiles(cartella, "*.bts").OrderBy(Function(s) s).ToList
                Dim StrategiaDaControllare = LeggiStrategiaDaFile(File)
                If StrategiaDaControllare IsNot Nothing Then
                    ' A strategy is listed only if it is not Locked, not hidden from the
                    ' application menu, and does not need to be started from a selection; the
                    ' inner And evaluates both of its parts.
                    If Not StrategiaDaControllare.PWprotected(False) = STRTG_protectionStatus.Locked AndAlso
                        (Not StrategiaDaControllare.NascondiDaMenuApplicazione And
                    Not StrategiaDaControllare.StrategiaRichiedeStartDaSelezione()) Then
                        ' Keyed by full path, which GetFiles returns once each, so two files with
                        ' the same strategy name both get their own item.
                        strategieblocco.Add(File, StrategiaDaControllare.nome)
                    End If
                End If
            Next

            ' Items are ordered by strategy name, not file name; for example, files a.bts named
            ' "Zeta" and b.bts named "Alfa" appear as Alfa, then Zeta.
            For Each strat In strategieblocco.OrderBy(Function(d) d.Value)
                Dim Item As System.Windows.Forms.ToolStripItem
                Item = dditems.Add(strat.Value)
                ' ClickMenuStrategie reads the strategy's path back from this Tag.
                Item.Tag = strat.Key
                ' The lowercased path is compared with GLOB_strategieImmediate entries 1 to 5 in
                ' order; for example, a path equal to entry 3 gets _16_strat3, and a path matching
                ' none gets the _16_automaz icon.
                If strat.Key.ToLower = GLOB_strategieImmediate(1) Then
                    Item.Image = My.Resources.RisorseBT._16_strat1
                ElseIf strat.Key.ToLower = GLOB_strategieImmediate(2) Then
                    Item.Image = My.Resources.RisorseBT._16_strat2
                ElseIf strat.Key.ToLower = GLOB_strategieImmediate(3) Then
                    Item.Image = My.Resources.RisorseBT._16_strat3
                ElseIf strat.Key.ToLower = GLOB_strategieImmediate(4) Then
                    Item.Image = My.Resources.RisorseBT._16_strat4
                ElseIf strat.Key.ToLower = GLOB_strategieImmediate(5) Then
                    Item.Image = My.Resources.RisorseBT._16_strat5
                Else
                    Item.Image = My.Resources.RisorseBT._16_automaz
                End If
                Item.ImageScaling = ToolStripItemImageScaling.None
                Item.ForeColor = temaSelezionato.menuItemFG
                Item.BackColor = temaSelezionato.menuItemBG
                ' Only strategy items get the click handler; folder items just open their
                ' submenus.
                AddHandler Item.Click, AddressOf ClickMenuStrategie
            Next
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' The file is checked again at click time because the menu may list a file that has since been
    ''' deleted; on success the label, the list column at index 2 and the processor's name and path
    ''' are all set to the same strategy.
    ''' </summary>
    Private Sub ClickMenuStrategie(sender As Object, e As EventArgs)
        Try
            Dim fileStrategia As String = CType(sender, ToolStripItem).Tag
            If fileStrategia.Length > 0 AndAlso IO.File.Exists(fileStrategia) Then
                lblStrategia.Tag = fileStrategia
                lblStrategia.Text = CType(sender, ToolStripItem).Text
                lvProcessori.SelectedItems(0).SubItems(2).Text = CType(sender, ToolStripItem).Text
                ProcessoreSelezionato.nomestrategia = CType(sender, ToolStripItem).Text
                ProcessoreSelezionato.percorsostrategia = fileStrategia
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' A running processor (status True) cannot be deleted and a warning is shown instead.
    ''' </summary>
    Private Sub TSB_Elimina_Click(sender As Object, e As EventArgs) Handles TSB_Elimina.Click
        Try
            If ProcessoreSelezionato IsNot Nothing Then
                If ProcessoreSelezionato.status = True Then
                    ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Processor_elimina_in_esec, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                Else
                    ' The row index is taken before removal because elencaProcessori rebuilds the
                    ' list; afterwards the row above is selected, e.g. deleting row 3 selects row
                    ' 2, while deleting row 0 leaves nothing selected.
                    Dim idx As Integer = getIndexListViewProcessoreAttuale()
                    GLOB_listaProcessori.Remove(ProcessoreSelezionato)
                    elencaProcessori()
                    If idx > 0 Then
                        lvProcessori.Items(idx - 1).Selected = True
                    End If

                    ' With no processors left, the details tab is hidden, the selection is cleared
                    ' and the start/stop buttons are disabled so they cannot act on Nothing.
                    If GLOB_listaProcessori.Count = 0 Then
                        TabControl1.Visible = False
                        ProcessoreSelezionato = Nothing
                        TSB_Arresta.Enabled = False
                        TSB_Avvia.Enabled = False
                        TSB_ArrestaTutti.Enabled = False
                    End If
                End If
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' A linear search for the row whose Tag equals IDProcessoreAttuale; it returns -1 when no row
    ''' matches or on any exception.
    ''' </summary>
    Private Function getIndexListViewProcessoreAttuale() As Integer
        Try
            For A As Integer = 0 To lvProcessori.Items.Count - 1
                If lvProcessori.Items(A).Tag = IDProcessoreAttuale Then
                    Return A
                End If
            Next
            Return -1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Maps the combo index to a reference span in seconds: 0→0, 1→900 (15 min), 2→1800, 3→3600,
    ''' 4→7200, 5→14400; any other index, such as -1 when nothing is selected, leaves the value
    ''' unchanged.
    ''' </summary>
    Private Sub cmbDurataInrRif_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDurataInrRif.SelectedIndexChanged
        Try
            If bloccaagg = False AndAlso ProcessoreSelezionato IsNot Nothing Then
                Select Case cmbDurataInrRif.SelectedIndex
                    Case 0
                        ProcessoreSelezionato.refTimeSeconds = 0
                    Case 1
                        ProcessoreSelezionato.refTimeSeconds = 900
                    Case 2
                        ProcessoreSelezionato.refTimeSeconds = 1800
                    Case 3
                        ProcessoreSelezionato.refTimeSeconds = 3600
                    Case 4
                        ProcessoreSelezionato.refTimeSeconds = 7200
                    Case 5
                        ProcessoreSelezionato.refTimeSeconds = 14400
                End Select
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the combo handlers, this has no bloccaagg check, so values set from code are also
    ''' written to the processor; the Decimal is converted to Int32.
    ''' </summary>
    Private Sub NUD_MaxNMKT_ValueChanged(sender As Object, e As EventArgs) Handles NUD_MaxNMKT.ValueChanged
        Try
            ProcessoreSelezionato.maxmarketsinreftime = Convert.ToInt32(NUD_MaxNMKT.Value)
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' In the dark theme, resizing repaints both list views below their headers.
    ''' </summary>
    Private Sub frmMarketProcessor_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If GLOB_ISTEMASCURO = True Then
            forzaRidisegnoOltreHeader(lvLog)
            forzaRidisegnoOltreHeader(lvProcessori)
        End If
    End Sub

    Private Sub TabControl1_TabIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.TabIndexChanged
        If GLOB_ISTEMASCURO = True Then
            forzaRidisegnoOltreHeader(lvLog)
        End If
    End Sub

    Private Sub TSB_ArrestaTutti_Click(sender As Object, e As EventArgs) Handles TSB_ArrestaTutti.Click
        ArrestaTutti()
    End Sub
    ''' <summary>
    ''' Every processor is switched off, the list is rebuilt to show the new state, and the
    ''' previously selected processor is found again by its ID, since rebuilding loses the
    ''' selection.
    ''' </summary>
    Public Sub ArrestaTutti()
        Try
            For Each processore As clMKTProcessor In GLOB_listaProcessori
                processore.status = False
            Next
            elencaProcessori()
            selezionaProcessoreDiID(IDProcessoreAttuale)

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' The toolbar button works as a toggle, and its checked state decides whether the form stays
    ''' above other windows.
    ''' </summary>
    Private Sub TS_Ontop_Click(sender As Object, e As EventArgs) Handles TS_Ontop.Click
        TS_Ontop.Checked = Not TS_Ontop.Checked
        Me.TopMost = TS_Ontop.Checked
    End Sub

    Private Sub frmMarketProcessor_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If GLOB_ISTEMASCURO = True Then
            forzaRidisegnoOltreHeader(lvProcessori)
        End If
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If GLOB_ISTEMASCURO = True Then
            forzaRidisegnoOltreHeader(lvProcessori)
            forzaRidisegnoOltreHeader(lvLog)
        End If
    End Sub

    ''' <summary>
    ''' Applies a clone of the strategy read from nomefile to the market, not the object as read. It
    ''' returns the count reported by ApplicaEdEseguiStrat, or 0 if the file cannot be read or an
    ''' exception occurs. Any positive count sets GLOB_PrenotaMonitorAggLista.
    ''' </summary>
    Private Function ApplicaStratABTMKT(ByRef btmkt As clsBTMercato, nomefile As String, sostitusciferme As Boolean) As Integer
        Try
            Dim straddaapplicare = LeggiStrategiaDaFile(nomefile)
            If straddaapplicare IsNot Nothing Then
                Dim strTemp As clStrategia = straddaapplicare.Clone
                Dim n = btmkt.ApplicaEdEseguiStrat(0, strTemp, True, sostitusciferme, True, True)
                If n > 0 Then GLOB_PrenotaMonitorAggLista = True
                Return n
            End If
            Return 0
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Switching tabs can leave lvLog painted wrongly in the dark theme, so it is redrawn.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If GLOB_ISTEMASCURO = True Then
            forzaRidisegnoOltreHeader(lvLog)
        End If
    End Sub

    ''' <summary>
    ''' Passes True to frmMain.CreaFrmMonitor to open the monitor window.
    ''' </summary>
    Private Sub TSB_Monitor_Click(sender As Object, e As EventArgs) Handles TSB_Monitor.Click
        frmMain.CreaFrmMonitor(True)
    End Sub

    Private Sub TSB_FiltroMercati_Click(sender As Object, e As EventArgs) Handles TSB_FiltroMercati.Click
        ' One shared frmSelettore is created on first use and reused afterwards; it is restored
        ' from minimized and brought to the front on each click.
        If GLOB_frmselettore Is Nothing Then GLOB_frmselettore = New frmSelettore
        GLOB_frmselettore.WindowState = FormWindowState.Normal
        GLOB_frmselettore.Show()
        GLOB_frmselettore.BringToFront()
    End Sub

End Class
