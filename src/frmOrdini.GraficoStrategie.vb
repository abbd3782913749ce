' Fills the strategy drop-down from a folder tree of .bts strategy files and, when a strategy is
' picked, reloads the open or closed bet list to match. The pick is stored as the strategy name
' and id on TSDD_Strat, and the reload routines read it from there. The chart button turns the
' closed-bet data in listachiusegrafico into a cumulative profit-and-loss line in a frmChart
' window. That window is tagged with the current closed-bets search id, so pressing the button
' again brings the same window back instead of opening a new one.
Imports SyriRen.modMain
Imports SyriRen.modMatchedBets
Imports SyriRen.modOrders
Imports Betfair.ESAClient.Enums
Imports SyriRen.modStrategie
Imports ScottPlot
Partial Public Class frmOrdini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the menu recursively: each subfolder becomes a submenu filled by the same method, and
    ''' the .bts files in the folder itself follow as leaf items.
    ''' </summary>
    Private Sub CreaMenuCartellaStrategieFOrd(cartella As String, ByRef dditems As ToolStripItemCollection)


        Try
            ' The key is "file path~strategy id" and the value is the display name, so the items
            ' can be sorted by name while the path and id still travel with them.
            Dim newdditems As New Dictionary(Of String, String)


            For Each subfolder In IO.Directory.GetDirectories(cartella)
                Dim tsb As ToolStripMenuItem = dditems.Add(IO.Path.GetFileName(subfolder))
                tsb.Image = My.Resources.RisorseBT._16_folder
                tsb.ForeColor = temaSelezionato.menuItemFG
                tsb.BackColor = temaSelezionato.menuItemBG
                tsb.ImageScaling = ToolStripItemImageScaling.None
                CreaMenuCartellaStrategieFOrd(subfolder, tsb.DropDownItems)
            Next


            For Each file As String In IO.Directory.GetFiles(cartella, "*.bts").OrderBy(Function(s) s).ToList
                Dim str As clStrategia = LeggiStrategiaDaFile(file)
                ' Strategies that cannot be read (Nothing) and those whose protection status is
                ' Locked get no menu entry.
                If str IsNot Nothing AndAlso str.PWprotected(False) <> STRTG_protectionStatus.Locked Then
                    newdditems.Add(file & "~" & str.id, str.nome)
                End If
            Next
            For Each ditem In newdditems.OrderBy(Function(d) d.Value)
                Dim addeddd As ToolStripItem = dditems.Add(ditem.Value)
                ' The part before the last "~" is the file path; its lowercase form is compared
                ' with GLOB_strategieImmediate(1) to (5) to pick an icon, and any other path gets
                ' the automation icon.
                Dim tiporis As String = ditem.Key.Substring(0, ditem.Key.LastIndexOf("~"))
                ' Cutting at the last "~" keeps any "~" inside the path in the path part:
                ' "C:\s\a~b.bts~42" gives path "C:\s\a~b.bts" and id "42".
                Dim idstr As String = ditem.Key.Substring(ditem.Key.LastIndexOf("~") + 1)
                ' The id kept in Tag is copied to TSDD_Strat.Tag when the item is clicked.
                addeddd.Tag = idstr

                Select Case tiporis.ToLower()
                    Case GLOB_strategieImmediate(1)
                        addeddd.Image = My.Resources.RisorseBT._16_strat1
                    Case GLOB_strategieImmediate(2)
                        addeddd.Image = My.Resources.RisorseBT._16_strat2
                    Case GLOB_strategieImmediate(3)
                        addeddd.Image = My.Resources.RisorseBT._16_strat3
                    Case GLOB_strategieImmediate(4)
                        addeddd.Image = My.Resources.RisorseBT._16_strat4
                    Case GLOB_strategieImmediate(5)
                        addeddd.Image = My.Resources.RisorseBT._16_strat5
                    Case Else
                        addeddd.Image = My.Resources.RisorseBT._16_automaz
                End Select

                addeddd.ImageScaling = ToolStripItemImageScaling.None
                addeddd.ForeColor = temaSelezionato.menuItemFG
                addeddd.BackColor = temaSelezionato.menuItemBG


                AddHandler addeddd.Click, AddressOf TSDDB_Strategie_Clicked
            Next


        Catch ex As Exception
            With System.Reflection.MethodBase.GetCurrentMethod()
                String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name, String.Join(",", (From p In .GetParameters Select $"{p.ParameterType} {p.Name}").ToArray))
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Late-bound access to sender.text and sender.tag relies on sender being the clicked
    ''' ToolStripItem. The list that gets reloaded depends on which tab is selected: TabPage2 shows
    ''' closed bets and any other tab shows open bets.
    ''' </summary>
    Private Sub TSDDB_Strategie_Clicked(sender As Object, e As EventArgs)
        Try
            TSDD_Strat.Text = sender.text
            TSDD_Strat.Tag = sender.tag
            If TabControl1.SelectedTab Is TabPage2 Then
                LeggiScommesseChiuse()
            Else
                LeggiScommesseAperte()
            End If


        Catch ex As Exception
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub BtnGrafico_Click(sender As Object, e As EventArgs) Handles BtnGrafico.Click
        Try


            'controlla che non ci sia già
            For Each frmGrafico As frmChart In Application.OpenForms.OfType(Of frmChart)
                ' A chart is matched by the closed-bets search id, so one window exists per
                ' search.
                If frmGrafico.Tag = idRicercaChiuse Then
                    frmGrafico.Show()
                    frmGrafico.BringToFront()
                    Exit Sub
                End If
            Next

            'verifica che ci siano dati delle selezioni in memoria
            If listachiusegrafico Is Nothing OrElse listachiusegrafico.Count = 0 Then
                ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Ordini_Grafico_No_Dati, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning)
                Exit Sub
            End If

            Dim Grafico1X() As Double = Nothing
            Dim Grafico1Y() As Double = Nothing

            Me.Cursor = Cursors.WaitCursor

            ' Starting at -1 makes the first pass write index 0, and each pass grows both arrays
            ' by one slot with ReDim Preserve.
            Dim totind As Long = -1

            Dim somma As Double = 0
            ' Bets are taken in date order and Y holds the running total: pl values 5, -2 and 3
            ' give Y = 5, 3, 6. X holds the matching dates as OLE Automation doubles.
            For Each st In listachiusegrafico.OrderBy(Function(d) d.data)
                totind += 1

                ReDim Preserve Grafico1X(totind)
                ReDim Preserve Grafico1Y(totind)


                Grafico1X(totind) = st.data.ToOADate()
                somma += st.pl
                Grafico1Y(totind) = somma


            Next
            Me.Cursor = Cursors.Default

            Dim nfrm As New frmChart With {.Tag = idRicercaChiuse}
            nfrm.DatoDaRappresentareToolStripMenuItem1.Visible = False
            nfrm.FrequenzaDiAggiornamentoToolStripMenuItem.Visible = False
            ' When no strategy id is selected, the chart title is the general-performance text;
            ' otherwise it is the chosen strategy name.
            nfrm.DisegnaOrdini(Grafico1X, Grafico1Y, IIf(TSDD_Strat.Tag = "", My.Resources.RisorseBT.Ordini_Performance_Generale, TSDD_Strat.Text))
            ' Only the vertical margin is passed, so the Y axis gets padding and the X axis keeps
            ' the default.
            nfrm.FormsPlot1.Plot.AxisAuto(, 0.5)
            nfrm.FormsPlot1.Refresh()
            nfrm.Text = lblNumTotScommesse.Text & " | " & lblRendValore.Text
            nfrm.WindowState = FormWindowState.Normal
            nfrm.Show()
            nfrm.BringToFront()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            LogError(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, modMain.BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Toggling market grouping reloads the closed bets so the list reflects the new setting.
    ''' </summary>
    Private Sub chkGroupByMarket_CheckedChanged(sender As Object, e As EventArgs) Handles chkGroupByMarket.CheckedChanged
        LeggiScommesseChiuse()
    End Sub

    Private Class clDatiOrdine
        Public Property indiceListView As Integer
        Public Property idMercato As String
        Public Property idSelezione As Long
        Public Property handicap As Double
        Public Property nomeSelezione As String
        Public Property nomeEvento As String
        Public Property nomeMercato As String
        Public Property betId As String
        Public Property idevento As String
        Public Property incorso As Boolean
        Public Property idsport As String
    End Class

    ''' <summary>
    ''' Holds one closed-bet point, its date and its profit or loss; the chart loop sorts by data
    ''' and sums pl.
    ''' </summary>
    Private Class cldatipergraficochiuse
        Public data As Date
        Public pl As Decimal
    End Class
End Class
