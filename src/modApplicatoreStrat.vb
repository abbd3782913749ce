' Paints one runner's strategy panel into a grid cell, but only while the market is OPEN or
' SUSPENDED. The first row has one 22-pixel slot per strategy executor of the market, coloured by
' running state and marked with an icon. The second row shows five buttons for the predefined
' strategies held in the global arrays GLOB_strategieImmediate, GLOB_strategieImmediateStartSel
' and GLOB_strategieImmediateNome, indexed 1 to 5. While drawing the first row, the method
' collects the file names of applied strategies, and these lists decide which second-row buttons
' appear. Hover text is painted last, over a row already drawn.
Imports System.Windows.Forms.VisualStyles
Imports SyriRen.Esecutore
Imports SyriRen.clsBTMarketcatalogue

Public Module modApplicatoreStrat

    Private Const AS_BORDO As Integer = 1
    Private Const AS_SPAZIOY As Integer = 3
    Private Const AS_SPAZIOX As Integer = 4
    ''' <summary>
    ''' Side in pixels of each slot or button square: a 16-pixel icon plus a 1-pixel margin on each
    ''' side.
    ''' </summary>
    Private Const AS_LATOPULS As Integer = 18

    ''' <summary>
    ''' iBTR_dadisegnare and iBTR_mouse are 1-based runner numbers (runners are read at index minus
    ''' one). slotSottoMouse is a 1-based executor slot and idPredefSottoMouse a predefined button
    ''' from 1 to 5, with 0 meaning nothing is hovered. soloprimarigapuls draws only the first row,
    ''' centred vertically.
    ''' </summary>
    Public Sub DisegnaApplicatoreStrategie(ByRef mercato As clsBTMercato, ByRef g As Graphics, slotSottoMouse As Integer, idPredefSottoMouse As Integer, rettCella As Rectangle, iBTR_dadisegnare As Integer, disegnadescrizione As Boolean, iBTR_mouse As Integer, soloprimarigapuls As Boolean)

        Dim mediofont As Font = Nothing
        Dim smallfont As Font = Nothing

        Try

            ' The fonts are created on every call and released in the Finally block, so they are
            ' freed on both the normal and the error path.
            mediofont = New Font("Small", 7, FontStyle.Regular, GraphicsUnit.Point)
            smallfont = New Font("Small", 8, FontStyle.Bold, GraphicsUnit.Point)

            Dim r As Rectangle = rettCella
            ' Shrinking by one pixel leaves the cell's last pixel column and row unpainted by the
            ' background fill.
            r.Width = r.Width - 1
            r.Height = r.Height - 1

            g.FillRectangle(temaSelezionato.brush_genericBG, r)

            If (mercato.btMarketbook.status = MarketStatus.OPEN OrElse mercato.btMarketbook.status = MarketStatus.SUSPENDED) Then

                Dim rOnOff As Rectangle = rettCella
                rOnOff.Width = AS_LATOPULS
                rOnOff.Height = AS_LATOPULS
                If soloprimarigapuls Then
                    ' This centres the 18-pixel row inside the cell. For example, a 40-pixel cell
                    ' gives 1 + (40 - 2 - 18) / 2 = 11, so the row starts 11 pixels below the top.
                    rOnOff.Y = rOnOff.Y + (1 + ((rettCella.Height - 2 - AS_LATOPULS) / 2))
                Else
                    rOnOff.Y = rOnOff.Y + 1
                End If
                rOnOff.X = rOnOff.X + 1

                ' enabledStrategies holds the lower-cased file name of every assigned executor.
                ' enabledStrategiesMatchSelection holds only those bound to this runner's
                ' selection id and handicap. The second row uses both lists to hide buttons whose
                ' strategy is already applied.
                Dim enabledStrategies As New List(Of String)
                Dim enabledStrategiesMatchSelection As New List(Of String)

                For Each es As clsEsecutoreStrat In mercato.EsecutoriStrategia
                    ' A Nothing result marks an empty slot, which is drawn in the Else branch as a
                    ' light grey outline.
                    If es(False) IsNot Nothing Then

                        enabledStrategies.Add(es(False).FileName.ToLower)

                        Dim drawstep2 As Boolean = False
                        ' An executor with a start selection id is drawn only on the row whose
                        ' runner has that selection id and handicap. On other rows its slot is
                        ' left as background, but X still advances, so every slot keeps a fixed
                        ' position.
                        If es(False).ESEC_StartSelectionId > 0 Then
                            If es(False).ESEC_StartSelectionId = mercato.btMarketcatalogue.runners(iBTR_dadisegnare - 1).selectionId Then
                                If Convert.ToDouble(es(False).ESEC_StartSelectionHandicap) = mercato.btMarketcatalogue.runners(iBTR_dadisegnare - 1).handicap Then
                                    enabledStrategiesMatchSelection.Add(es(False).FileName.ToLower)
                                    drawstep2 = True
                                End If
                            End If
                        Else
                            drawstep2 = True
                        End If

                        If drawstep2 Then
                            ' The slot background shows whether the strategy is playing
                            ' (COLORESTRATPLAY) or stopped (COLORESTRATSTOP).
                            If es.StatoStrategia Then
                                Using brushStato As New SolidBrush(COLORESTRATPLAY)
                                    g.FillRectangle(brushStato, rOnOff)
                                End Using
                            Else
                                Using brushStato As New SolidBrush(COLORESTRATSTOP)
                                    g.FillRectangle(brushStato, rOnOff)
                                End Using
                            End If

                            'icona strategia
                            Dim bmpIcon As Bitmap = My.Resources.RisorseBT._16_strategia

                            ' If the executor's file matches predefined strategy 1 to 5 (compared
                            ' case-insensitively), the numbered icon replaces the generic one. The
                            ' generic bitmap is disposed before it is swapped out.
                            For iicona As Integer = 1 To 5
                                If GLOB_strategieImmediate(iicona) IsNot Nothing AndAlso GLOB_strategieImmediate(iicona).ToLower = es(False).FileName.ToLower Then
                                    bmpIcon.Dispose()
                                    Select Case iicona
                                        Case 1
                                            bmpIcon = My.Resources.RisorseBT._16_strat1
                                        Case 2
                                            bmpIcon = My.Resources.RisorseBT._16_strat2
                                        Case 3
                                            bmpIcon = My.Resources.RisorseBT._16_strat3
                                        Case 4
                                            bmpIcon = My.Resources.RisorseBT._16_strat4
                                        Case 5
                                            bmpIcon = My.Resources.RisorseBT._16_strat5
                                    End Select
                                    Exit For
                                End If
                            Next

                            Dim rItem As Rectangle = rOnOff
                            rItem.X = rItem.X + 1
                            rItem.Y = rItem.Y + 1
                            rItem.Width = 16
                            rItem.Height = 16

                            g.DrawImage(bmpIcon, rItem)
                            bmpIcon.Dispose()

                            If es(False).ESEC_StartSelectionId > 0 Then
                                ' The red "S" badge marks a selection-bound executor. It sits 8
                                ' pixels down and 10 pixels right of the icon, so it spills about
                                ' 3 pixels past the 18-pixel square into the gap before the next
                                ' slot.
                                Dim rpallino As Rectangle = rItem
                                rpallino.Y = rpallino.Y + 8
                                rpallino.X = rpallino.X + 10
                                rpallino.Width = 10
                                rpallino.Height = 10

                                g.FillRectangle(Brushes.LightCoral, rpallino)
                                g.DrawRectangle(Pens.DarkRed, rpallino)
                                g.DrawString("S", mediofont, Brushes.White, rpallino, New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center})
                            End If

                            ' The blue hover frame is drawn only on the row under the mouse, and
                            ' only around the slot whose 1-based index matches slotSottoMouse.
                            If slotSottoMouse = es.indiceEsecutore1to5 And iBTR_dadisegnare = iBTR_mouse Then
                                Dim myPen As System.Drawing.Pen = New Pen(Brushes.Blue, 2)
                                g.DrawRectangle(myPen, rOnOff)
                                myPen.Dispose()
                            End If

                        End If

                    Else

                        Dim rAttiva As Rectangle = rOnOff
                        rAttiva.X = rAttiva.X + 1
                        rAttiva.Y = rAttiva.Y + 1
                        rAttiva.Width = 16
                        rAttiva.Height = 16
                        g.DrawRectangle(Pens.LightGray, rAttiva)

                    End If

                    ' 22 = 18-pixel square plus a 4-pixel gap, for both empty and filled slots.
                    rOnOff.X = rOnOff.X + 22

                Next

                If disegnadescrizione Then
                    ' The caption is placed at the fixed x of 130, independent of rettCella.X.
                    rOnOff.X = 130
                    rOnOff.Width = 300
                    g.DrawString(My.Resources.RisorseBT.Strategie_Applicete_Al_Mercato, smallfont, temaSelezionato.brush_genericFG, rOnOff, GLOB_sf_centrosx)
                End If

                If Not soloprimarigapuls Then

                    Dim selID As Long = mercato.btMarketcatalogue.runners(iBTR_dadisegnare - 1).selectionId
                    Dim selH As Double = mercato.btMarketcatalogue.runners(iBTR_dadisegnare - 1).handicap

                    Dim rp As Rectangle = rettCella
                    rp.X = rp.X + 1
                    ' The second row starts 22 pixels down. The first row occupies pixels 1 to 18
                    ' (when it is not centred), which leaves a gap between the rows.
                    rp.Y = rp.Y + 22
                    rp.Width = AS_LATOPULS
                    rp.Height = AS_LATOPULS

                    For ip As Integer = 1 To 5
                        ' Button ip appears when its strategy has a name and either of two cases
                        ' holds. In the first, the strategy needs a start selection and no
                        ' executor bound to this runner's selection runs it. In the second, no
                        ' executor at all runs it. So a selection-bound strategy stays offered on
                        ' other runners, while a plain one disappears from every row once applied.
                        ' A Nothing name makes ?.Length yield Nothing, which AndAlso treats as
                        ' False.
                        If (GLOB_strategieImmediateStartSel(ip) AndAlso GLOB_strategieImmediate(ip)?.Length > 0 AndAlso Not enabledStrategiesMatchSelection.Contains(GLOB_strategieImmediate(ip)?.ToLower)) Or (GLOB_strategieImmediate(ip) IsNot Nothing AndAlso GLOB_strategieImmediate(ip).Length > 0 AndAlso Not enabledStrategies.Contains(GLOB_strategieImmediate(ip).ToLower)) Then

                            Dim bmpPulsante As Bitmap = Nothing

                            Select Case ip
                                Case 1
                                    bmpPulsante = My.Resources.RisorseBT._16_strat1
                                Case 2
                                    bmpPulsante = My.Resources.RisorseBT._16_strat2
                                Case 3
                                    bmpPulsante = My.Resources.RisorseBT._16_strat3
                                Case 4
                                    bmpPulsante = My.Resources.RisorseBT._16_strat4
                                Case 5
                                    bmpPulsante = My.Resources.RisorseBT._16_strat5
                            End Select

                            Dim rItem As Rectangle = rp
                            ' (18 - 16) / 2 = 1 centres the 16-pixel icon inside the 18-pixel
                            ' button.
                            rItem.X = rItem.X + ((rp.Width - 16) / 2)
                            rItem.Y = rItem.Y + ((rp.Height - 16) / 2)
                            rItem.Width = 16
                            rItem.Height = 16

                            ' A suspended market shows every button as disabled, whatever the
                            ' mouse is doing.
                            If mercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                                ButtonRenderer.DrawButton(g, rp, bmpPulsante, rItem, False, PushButtonState.Disabled)
                            Else

                                If idPredefSottoMouse = ip AndAlso iBTR_dadisegnare = iBTR_mouse Then
                                    ' The pressed look polls the live left mouse button state at
                                    ' paint time, so a repaint is needed to reflect press and
                                    ' release.
                                    If Control.MouseButtons.HasFlag(MouseButtons.Left) Then
                                        ButtonRenderer.DrawButton(g, rp, bmpPulsante, rItem, False, PushButtonState.Pressed)
                                    Else
                                        ButtonRenderer.DrawButton(g, rp, bmpPulsante, rItem, False, PushButtonState.Hot)
                                    End If
                                Else
                                    ButtonRenderer.DrawButton(g, rp, bmpPulsante, rItem, False, PushButtonState.Normal)
                                End If

                                ' The "S" badge is drawn only in the non-suspended branch, so
                                ' disabled buttons never carry it.
                                If GLOB_strategieImmediateStartSel(ip) Then

                                    Dim rpallino As Rectangle = rp
                                    rpallino.Y = rpallino.Y + 8
                                    rpallino.X = rpallino.X + 10
                                    rpallino.Width = 10
                                    rpallino.Height = 10

                                    g.FillRectangle(Brushes.LightCoral, rpallino)
                                    g.DrawRectangle(Pens.DarkRed, rpallino)
                                    g.DrawString("S", mediofont, Brushes.White, rpallino, New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center})

                                End If

                            End If

                            ' The bitmap stays Nothing only if ip falls outside 1 to 5, which the
                            ' loop range prevents, so the null-conditional only guards that case.
                            bmpPulsante?.Dispose()

                        Else

                            ' Strategies hidden by the condition above leave a grey outline of the
                            ' same size, keeping the button positions stable.
                            Dim rptto As Rectangle = rp
                            rptto.X = rptto.X + ((rp.Width - 16) / 2)
                            rptto.Y = rptto.Y + ((rp.Height - 16) / 2)
                            rptto.Width = 16
                            rptto.Height = 16

                            g.DrawRectangle(Pens.LightGray, rptto)

                        End If

                        rp.X = rp.X + 22
                    Next

                    If disegnadescrizione Then
                        rp.X = 130
                        rp.Width = 300
                        g.DrawString(My.Resources.RisorseBT.Strategie_Predefinite, smallfont, temaSelezionato.brush_genericFG, rp, GLOB_sf_centrosx)
                    End If

                    'strategia ID x sotto mouse
                    If idPredefSottoMouse > 0 AndAlso GLOB_strategieImmediateNome(idPredefSottoMouse).Length > 0 AndAlso iBTR_dadisegnare = iBTR_mouse Then
                        Dim rPreMouse As Rectangle = rettCella
                        rPreMouse.Y = rPreMouse.Y + 1
                        rPreMouse.Height = 20

                        g.FillRectangle(temaSelezionato.brush_genericBG, rPreMouse)
                        g.DrawString(GLOB_strategieImmediateNome(idPredefSottoMouse), mediofont, IdealTextBrush(temaSelezionato.brush_genericBG), rPreMouse, GLOB_sf_centrosx)
                    End If
                    ' Hovering an executor slot covers the second row with the executor's name.
                    ' For strategies that need a start selection, the selection name is appended
                    ' when this runner matches. When it does not match, nomeCorretoStartSel
                    ' suppresses the text entirely.
                    If slotSottoMouse > 0 AndAlso mercato.EsecutoriStrategia(slotSottoMouse - 1)(False) IsNot Nothing AndAlso iBTR_dadisegnare = iBTR_mouse Then

                        Dim infoTooltip As String = ""
                        Dim nomeCorretoStartSel As Boolean = False

                        With mercato.EsecutoriStrategia(slotSottoMouse - 1)(False)
                            If .StrategiaRichiedeStartDaSelezione Then
                                ' BTRunner is indexed with the 1-based runner number directly,
                                ' unlike runners, which takes the number minus one.
                                If mercato.BTRunner(iBTR_dadisegnare).selectionId = .ESEC_StartSelectionId AndAlso mercato.BTRunner(iBTR_dadisegnare).handicap = Convert.ToDouble(.ESEC_StartSelectionHandicap) Then
                                    infoTooltip = $" ({mercato.getNomeSelezioneWHDaId(.ESEC_StartSelectionId, Convert.ToDouble(.ESEC_StartSelectionHandicap))})"
                                Else
                                    nomeCorretoStartSel = True
                                End If
                            End If
                        End With

                        If Not nomeCorretoStartSel Then

                            Dim rAppTooltip As Rectangle = rettCella
                            rAppTooltip.Y = rAppTooltip.Y + 22
                            rAppTooltip.Height = 20

                            g.FillRectangle(temaSelezionato.brush_genericBG, rAppTooltip)
                            g.DrawString($"{mercato.EsecutoriStrategia(slotSottoMouse - 1)(False)?.nome}{infoTooltip}", mediofont, IdealTextBrush(temaSelezionato.brush_genericBG), rAppTooltip, GLOB_sf_centrosx)

                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            Dim msg As String = String.Format("{0}.{1}({2})", System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, String.Join(",", System.Reflection.MethodBase.GetCurrentMethod().GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        Finally
            ' The null-conditional handles the case where font creation failed before either font
            ' was assigned.
            mediofont?.Dispose()
            smallfont?.Dispose()
        End Try

    End Sub
End Module
