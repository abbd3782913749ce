' Builds the strategy drop-down menu from a folder tree of .bts files and runs the chosen strategy
' when an item is clicked. It also handles custom painting and hover highlighting of the odds
' list, the race status button and race timer bar, the winners label, the virtual-odds toggle and
' the matched-orders panel. Two kinds of shared state tie the methods together. Each menu item's
' Tag holds a file path that the click handler reads back. The row indices lvquoteeq_riga_evid_P
' and lvquoteeq_riga_evid_B are set by the mouse-move handler and read by the sub-item painter,
' with -1 meaning no highlight.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports SyriRen.modMain
Imports SyriRen.modStrategie

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recursive: each subfolder becomes a submenu filled by a call on that folder with the same
    ''' flag, before this folder's files are read, so folders always come above strategies at every
    ''' level. When anchestrategiepersel is False, strategies that need a start from selection are
    ''' left out.
    ''' </summary>
    Private Sub CreaMenuCartellaStrategieFMKT(cartella As String, ByRef dditems As ToolStripItemCollection,
                                              anchestrategiepersel As Boolean)
        Try
            ' Maps file path (plus an optional trailing comma marker) to display name; paths
            ' within one folder are distinct, so Add cannot collide.
            Dim strategieDaAggiungereOrd As New Dictionary(Of String, String)

            For Each dir As String In IO.Directory.GetDirectories(cartella)
                Dim tsdd As ToolStripMenuItem = dditems.Add(IO.Path.GetFileName(dir))
                tsdd.Image = My.Resources.RisorseBT._16_folder
                tsdd.ForeColor = temaSelezionato.menuItemFG
                tsdd.BackColor = temaSelezionato.menuItemBG
                tsdd.ImageScaling = ToolStripItemImageScaling.None

                CreaMenuCartellaStrategieFMKT(dir, tsdd.DropDownItems, anchestrategiepersel)
            Next

            'prima aggiungiamole alla lista ordinata, poi le aggiungiamo al menu in modo ordinato
            For Each filestrategia As String In (From s In IO.Directory.GetFiles(cartella, "*.bts") Order By s).ToList
                Dim nuovaStrategia As clStrategia = LeggiStrategiaDaFile(filestrategia)
                ' Skips files that could not be read (Nothing), strategies whose protection status
                ' is Locked, and those flagged to be hidden from the menu.
                If nuovaStrategia IsNot Nothing AndAlso
                    nuovaStrategia.PWprotected(False) <> STRTG_protectionStatus.Locked AndAlso
                    Not nuovaStrategia.NascondiDaMenuApplicazione Then
                    Dim richiedeStartDaSelezione As Boolean = nuovaStrategia.StrategiaRichiedeStartDaSelezione
                    If anchestrategiepersel Or Not richiedeStartDaSelezione Then
                        ' The trailing comma carries the "start from selection" flag through the
                        ' dictionary key, e.g. "a.bts" becomes "a.bts,"; it is stripped again when
                        ' the item is built.
                        If richiedeStartDaSelezione Then filestrategia += ","
                        strategieDaAggiungereOrd.Add(filestrategia, nuovaStrategia.nome)
                    End If
                End If
            Next

            ' Sorted by display name; LINQ OrderBy is stable, so two strategies with the same name
            ' keep their path order.
            For Each kvp In (From d In strategieDaAggiungereOrd Order By d.Value)
                Dim cm As ToolStripItem = dditems.Add(kvp.Value)

                Dim bRichiedeStartDaSelezione As Boolean = False
                Dim keyName As String = kvp.Key
                ' Removes the marker so the Tag holds a real path; since the path ends in ".bts",
                ' only the marker comma is trimmed.
                If keyName.EndsWith(",") Then
                    bRichiedeStartDaSelezione = True
                    keyName = keyName.TrimEnd(","c)
                End If

                ' TSDDB_Strategie_Clicked reads this path back from Tag to know which file to
                ' apply.
                cm.Tag = keyName

                Dim img As Image
                ' The lowercased path is compared with entries 1 to 5 of GLOB_strategieImmediate
                ' to choose a numbered icon; only this side is lowercased, so an entry stored with
                ' capitals would never match and would get the generic icon.
                If keyName.ToLower = GLOB_strategieImmediate(1) Then
                    img = My.Resources.RisorseBT._16_strat1
                ElseIf keyName.ToLower = GLOB_strategieImmediate(2) Then
                    img = My.Resources.RisorseBT._16_strat2
                ElseIf keyName.ToLower = GLOB_strategieImmediate(3) Then
                    img = My.Resources.RisorseBT._16_strat3
                ElseIf keyName.ToLower = GLOB_strategieImmediate(4) Then
                    img = My.Resources.RisorseBT._16_strat4
                ElseIf keyName.ToLower = GLOB_strategieImmediate(5) Then
                    img = My.Resources.RisorseBT._16_strat5
                Else
                    img = My.Resources.RisorseBT._16_automaz
                End If

                ' Stamps a light-coral square with a white "S" at offset (6,6), size 10, into the
                ' lower-right part of the 16-pixel icon, so strategies needing a start from
                ' selection are recognisable.
                If bRichiedeStartDaSelezione Then
                    Dim g As Graphics = Graphics.FromImage(img)
                    Dim rx As New Rectangle With {.X = 6, .Y = 6, .Width = 10, .Height = 10}
                    g.FillRectangle(Brushes.LightCoral, rx)
                    g.DrawRectangle(Pens.DarkRed, rx)
                    Using sf As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        g.DrawString("S", font8bold, Brushes.White, rx, sf)
                    End Using
                    g.Dispose()
                End If

                cm.Image = img
                cm.ImageScaling = ToolStripItemImageScaling.None
                cm.ForeColor = temaSelezionato.menuItemFG
                cm.BackColor = temaSelezionato.menuItemBG
                ' Every strategy item at every level shares one click handler and is told apart
                ' only by its Tag.
                AddHandler cm.Click, AddressOf TSDDB_Strategie_Clicked
            Next

        Catch ex As Exception
            With MethodInfo.GetCurrentMethod()
                Dim errorstring As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name,
                                                          String.Join(",", .GetParameters.Select(
                                                          Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Applies the clicked strategy file to the slot stored in m_slot_menuaperto. A failure is
    ''' logged and shown as a warning box.
    ''' </summary>
    Private Sub TSDDB_Strategie_Clicked(sender As Object, e As EventArgs)
        Try
            Dim filestrategia As String = CType(CType(sender, ToolStripItem).Tag, String)
            ' The file may have been removed after the menu was built; in that case the click does
            ' nothing. An item without a string Tag gives Nothing, and .Length then throws into
            ' the catch below.
            If filestrategia.Length > 0 AndAlso IO.File.Exists(filestrategia) Then
                m_btmercato.ApplicaImmStrategia(m_slot_menuaperto, filestrategia, m_AS_IBTRMouse, True)
            End If
        Catch ex As Exception
            With MethodInfo.GetCurrentMethod()
                Dim errorstring As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name,
                                                          String.Join(",", .GetParameters.Select(
                                                          Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End With
            LogError(ex, MethodBase.GetCurrentMethod())
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub TSB_Tipsters_Click(sender As Object, e As EventArgs) Handles TSB_Tipsters.Click
        showTipster(m_btmercato.idEvento, m_btmercato.btMarketcatalogue.[event].name, False)
    End Sub

    ''' <summary>
    ''' Every cell is drawn with the default background and text, plus a grid rectangle in the dark
    ''' theme. Non-empty cells in column 3 (back odds) or column 4 (lay) on the highlighted row also
    ''' get a rectangle drawn with the white pen while the middle mouse button is held, and with the
    ''' blue pen otherwise.
    ''' </summary>
    Private Sub lvQuoteEq_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvQuoteEq.DrawSubItem
        Try

            If e.ColumnIndex = 3 Then 'solo per quote Punta
                If e.SubItem.Text.Length > 0 Then
                    e.DrawBackground()
                    e.DrawText()
                    If GLOB_ISTEMASCURO Then e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                    ' -1 means no highlighted row, so the extra check keeps the frame off when
                    ' nothing is hovered.
                    If lvquoteeq_riga_evid_P = e.Item.Index And lvquoteeq_riga_evid_P > -1 Then
                        Dim sp As Rectangle = e.SubItem.Bounds
                        If MouseButtons.HasFlag(MouseButtons.Middle) Then
                            e.Graphics.DrawRectangle(m_pennabiancasp2, sp)
                        Else
                            e.Graphics.DrawRectangle(m_pennablusp2, sp)
                        End If
                    End If
                Else
                    e.DrawBackground()
                    e.DrawText()
                    If GLOB_ISTEMASCURO Then e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If
            ElseIf e.ColumnIndex = 4 Then 'COLONNA BANCA
                If e.SubItem.Text.Length > 0 Then
                    e.DrawBackground()
                    e.DrawText()
                    If GLOB_ISTEMASCURO Then e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                    If lvquoteeq_riga_evid_B = e.Item.Index And lvquoteeq_riga_evid_B > -1 Then
                        Dim sp As Rectangle = e.SubItem.Bounds
                        If MouseButtons.HasFlag(MouseButtons.Middle) Then
                            e.Graphics.DrawRectangle(m_pennabiancasp2, sp)
                        Else
                            e.Graphics.DrawRectangle(m_pennablusp2, sp)
                        End If
                    End If

                Else
                    e.DrawBackground()
                    e.DrawText()
                    If GLOB_ISTEMASCURO Then e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If
            Else
                e.DrawBackground()
                e.DrawText()
                If GLOB_ISTEMASCURO Then e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
            End If

            ' Draws a separator along the bottom edge of rows 2, 4, … 16. For example, row 2 gets
            ' a line between rows 2 and 3. Each cell draws its own segment, so the line spans the
            ' whole row; rows after 16 get none.
            Select Case e.ItemIndex
                Case 2, 4, 6, 8, 10, 12, 14, 16
                    e.Graphics.DrawLine(Pens.DarkGray, e.Bounds.X, e.Bounds.Y + e.Bounds.Height,
                                        e.Bounds.X + e.Bounds.Width, e.Bounds.Y + e.Bounds.Height)
            End Select


        Catch ex As Exception
            With MethodInfo.GetCurrentMethod()
                Dim errorstring As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name,
                                                          String.Join(",", .GetParameters.Select(
                                                          Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Six list views share this handler, which asks for default item drawing.
    ''' </summary>
    Private Sub lvQuoteEq_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles LVCasi.DrawItem,
        lvQuoteEq.DrawItem, lvOrdini.DrawItem, lvLog.DrawItem, lvPending.DrawItem, lvStoredValues.DrawItem
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Tracks which back or lay cell is under the pointer. Setting one index always resets the
    ''' other, so at most one cell is highlighted. The list is invalidated only when an index
    ''' changes, so plain mouse movement over the same cell causes no repaint.
    ''' </summary>
    Private Sub lvQuoteEq_MouseMove(sender As Object, e As MouseEventArgs) Handles lvQuoteEq.MouseMove
        Dim modificato As Boolean
        Try

            ' Clears indices left over from a list that has since shrunk, e.g. B = 7 with only 5
            ' rows becomes -1.
            If lvquoteeq_riga_evid_B >= lvQuoteEq.Items.Count Then
                lvquoteeq_riga_evid_B = -1
                modificato = True
            End If

            If lvquoteeq_riga_evid_P >= lvQuoteEq.Items.Count Then
                lvquoteeq_riga_evid_P = -1
                modificato = True
            End If

            Dim lvh As ListViewHitTestInfo = lvQuoteEq.HitTest(e.X, e.Y)

            ' Over a row but on no sub-item (SubItem is Nothing), the current highlight is kept;
            ' off any row, both are cleared.
            If lvh.Item IsNot Nothing Then
                If lvh.Item.Index > -1 Then
                    If lvh.SubItem IsNot Nothing Then
                        ' Only a non-empty back or lay cell can be highlighted; any other cell on
                        ' a row clears both indices.
                        If lvh.SubItem Is lvh.Item.SubItems(3) _
                            AndAlso lvh.SubItem.Text <> "" Then 'subitem 3 corrisponde alla quota Punta

                            If lvquoteeq_riga_evid_P <> lvh.Item.Index Then
                                lvquoteeq_riga_evid_P = lvh.Item.Index
                                lvquoteeq_riga_evid_B = -1
                                modificato = True
                            End If
                        ElseIf lvh.SubItem Is lvh.Item.SubItems(4) _
                            AndAlso lvh.SubItem.Text <> "" Then 'subitem 4 corrisponde al Banco

                            If lvquoteeq_riga_evid_B <> lvh.Item.Index Then
                                lvquoteeq_riga_evid_B = lvh.Item.Index
                                lvquoteeq_riga_evid_P = -1
                                modificato = True
                            End If
                        Else
                            If lvquoteeq_riga_evid_P > -1 Then
                                lvquoteeq_riga_evid_P = -1
                                modificato = True
                            End If
                            If lvquoteeq_riga_evid_B > -1 Then
                                lvquoteeq_riga_evid_B = -1
                                modificato = True
                            End If
                        End If
                    End If
                End If
            Else
                If lvquoteeq_riga_evid_P > -1 Then
                    lvquoteeq_riga_evid_P = -1
                    modificato = True
                End If
                If lvquoteeq_riga_evid_B > -1 Then
                    lvquoteeq_riga_evid_B = -1
                    modificato = True
                End If

            End If

            If modificato Then lvQuoteEq.Invalidate()

        Catch ex As Exception
            With MethodInfo.GetCurrentMethod()
                Dim errorstring As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name,
                                                          String.Join(",", .GetParameters.Select(
                                                          Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End With
        End Try
    End Sub

    Private Sub lvQuoteEq_MouseDown(sender As Object, e As MouseEventArgs) Handles lvQuoteEq.MouseDown
        ' Repaints on any button press, so DrawSubItem runs again and can switch to the
        ' middle-button pen at once. The call is late-bound on sender.
        sender.refresh() 'aggiorna l'area che è stata premuta con il tasto sinistro
    End Sub

    Private Sub m_btmercato_RaceStatusChanged(ByRef sender As Object) Handles m_btmercato.RaceStatusChanged
        ScriviRaceStatus()
    End Sub

    ''' <summary>
    ''' Runs only when modo_FinMercato is 0. DATA_UNAVAILABLE shows "Status N.A." on grey; every
    ''' other status shows its enum name: OFF on green, any other status on grey. FINALRESULT
    ''' instead hides the race timer panel, lays the form out again and leaves the button colours as
    ''' they were. IdealTextColor picks a text colour readable on the chosen background.
    ''' </summary>
    Private Sub ScriviRaceStatus()
        Try
            If modo_FinMercato <> 0 Then Exit Sub

            If m_btmercato.MKT_RaceStatus = modApiBetfairRace.RaceStatus.DATA_UNAVAILABLE Then
                btnCompetizione.Text = "Status N.A."
                btnCompetizione.BackColor = Color.LightGray
                btnCompetizione.ForeColor = IdealTextColor(btnCompetizione.BackColor)
            Else
                Select Case m_btmercato.MKT_RaceStatus
                    Case modApiBetfairRace.RaceStatus.OFF
                        btnCompetizione.BackColor = Color.LightGreen
                        btnCompetizione.ForeColor = IdealTextColor(btnCompetizione.BackColor)
                    Case modApiBetfairRace.RaceStatus.FINALRESULT
                        PanelRaceTime.Visible = False
                        RiposizionaControlliForm()
                    Case Else
                        btnCompetizione.BackColor = Color.LightGray
                        btnCompetizione.ForeColor = IdealTextColor(btnCompetizione.BackColor)
                End Select
                btnCompetizione.Text = m_btmercato.MKT_RaceStatus.ToString
            End If
        Catch ex As Exception
            With MethodInfo.GetCurrentMethod()
                Dim errorstring As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name,
                                                          String.Join(",", .GetParameters.Select(
                                                          Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End With
        End Try
    End Sub

    ''' <summary>
    ''' A count of 1 uses the singular text, above 1 the formatted plural, and 0 or below leaves the
    ''' label empty before any suffixes are added.
    ''' </summary>
    Private Sub m_btmercato_GotWinnersNumber(ByRef sender As Object) Handles m_btmercato.GotWinnersNumber
        Try
            If m_btmercato.NumeroVincitori = 1 Then
                lblNomeEventoOrario.Text = My.Resources.RisorseBT.Vincitore_1
            ElseIf m_btmercato.NumeroVincitori > 1 Then
                lblNomeEventoOrario.Text = String.Format(My.Resources.RisorseBT.Vincitori_N,
                                                         m_btmercato.NumeroVincitori.ToString)
            Else
                lblNomeEventoOrario.Text = ""
            End If

            ' For each-way markets appends the divisor, e.g. a divisor of 4 gives " E/W 1/4".
            If m_MarketType = "EACH_WAY" Then _
                lblNomeEventoOrario.Text &= " E/W 1/" & m_btmercato.btMarketcatalogue.description.eachWayDivisor.ToString

            ' For sport id "7" with a known duration, appends seconds and mm:ss, e.g. 95 gives
            ' "(01:35)"; the format shows only the minutes component, so 3700 seconds prints
            ' "01:40".
            If m_btmercato.idSport = "7" Then
                If m_btmercato.RACE_TotSecs > 0 Then _
                    lblNomeEventoOrario.Text &= ", " & String.Format(My.Resources.RisorseBT.Race_Durata_Stimata,
                                                                     m_btmercato.RACE_TotSecs.ToString) & " (" &
                                                                     TimeSpan.FromSeconds(m_btmercato.RACE_TotSecs) _
                                                                     .ToString("mm\:ss") &
                                                                     ")"
            End If

            ' Uses the width after the text change: the label shows only in normal mode and only
            ' if it ends left of lblInGioco.
            lblNomeEventoOrario.Visible = lblInGioco.Left > lblNomeEventoOrario.Left + lblNomeEventoOrario.Width _
                        And modo_FinMercato = modoFinMercato.normale
            riposiziona_lblNomeEventoOrario()

        Catch ex As Exception
            With MethodInfo.GetCurrentMethod()
                Dim errorstring As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name,
                                                          String.Join(",", .GetParameters.Select(
                                                          Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Fills the clip area white, then draws a gradient bar 2 px in from the left and right and 1
    ''' px in from the top and bottom. Its width is scaled by RACE_percent as a fraction: a 104 px
    ''' clip at 0.5 gives (104-4)*0.5 = 50 px.
    ''' </summary>
    Private Sub PanelRaceTime_Paint(sender As Object, e As PaintEventArgs) Handles PanelRaceTime.Paint
        Try
            e.Graphics.FillRectangle(Brushes.White, e.ClipRectangle)
            If m_btmercato.RACE_percent > 0 Then
                Dim xRect As Rectangle = e.ClipRectangle
                xRect.Width -= 4
                xRect.Width = CInt(CDec(xRect.Width) * m_btmercato.RACE_percent)
                xRect.X += 2
                xRect.Y += 1
                xRect.Height -= 2
                ' A tiny fraction can round to 0 px, e.g. 100 px * 0.004; the early exit then also
                ' skips the time text below.
                If xRect.Width = 0 Then Exit Sub

                Using lgb As New LinearGradientBrush(xRect, Color.YellowGreen, Color.LightGreen,
                                                   LinearGradientMode.ForwardDiagonal)
                    e.Graphics.FillRectangle(lgb, xRect)
                End Using
            End If
            ' Time left is drawn centred in the clip rectangle only while it is positive.
            If m_btmercato.RACE_timeleft.TotalSeconds > 0 Then _
                e.Graphics.DrawString(m_btmercato.RACE_timeleft.ToString("mm\:ss"), font8bold, Brushes.Black,
                                  e.ClipRectangle, GLOB_sf_centrato)
        Catch ex As Exception
            With MethodInfo.GetCurrentMethod()
                Dim errorstring As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name,
                                                          String.Join(",", .GetParameters.Select(
                                                          Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End With
        End Try
    End Sub

    ''' <summary>
    ''' The option is global, so every open market form, this one included, refreshes its
    ''' virtual-odds selector.
    ''' </summary>
    Private Sub TSMI_QuoteVirtuali_SI_Click(sender As Object, e As EventArgs) Handles TSMI_QuoteVirtuali_SI.Click
        BTOptions.Betfair.QUOTEVIRTUALIBOOK = True
        For Each frm In Application.OpenForms.OfType(Of frmMercato)
            frm.AggiornaSelettoreQV()
        Next
    End Sub
    Private Sub TSMI_QuoteVirtuali_NO_Click(sender As Object, e As EventArgs) Handles TSMI_QuoteVirtuali_NO.Click
        BTOptions.Betfair.QUOTEVIRTUALIBOOK = False
        For Each frm In Application.OpenForms.OfType(Of frmMercato)
            frm.AggiornaSelettoreQV()
        Next
    End Sub

    ''' <summary>
    ''' When the orders list is detached into its own window and the button is unchecked, that
    ''' window is closed first. Panel2 then collapses whenever the button is unchecked, and the
    ''' orders list is forced to redraw in the dark theme.
    ''' </summary>
    Private Sub TSB_Abbinate_Click(sender As Object, e As EventArgs) Handles TSB_Abbinate.Click
        Try
            If lvordinistaccata Then
                If Not TSB_Abbinate.Checked Then
                    If m_frmLVOrdiniStaccata IsNot Nothing Then
                        m_frmLVOrdiniStaccata.Close()
                    End If
                End If
            End If

            SplitTrading.Panel2Collapsed = Not TSB_Abbinate.Checked

            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(lvOrdini)

        Catch ex As Exception
            With MethodInfo.GetCurrentMethod()
                Dim errorstring As String = String.Format("{0}.{1}({2})", .ReflectedType.FullName, .Name,
                                                          String.Join(",", .GetParameters.Select(
                                                          Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            End With
        End Try
    End Sub

End Class
