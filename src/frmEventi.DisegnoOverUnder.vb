' Handles user actions and custom drawing for the events form. It opens and annotates favourites,
' highlights and owner-draws the over/under grid, opens tipsters from the events list, maps
' keyboard shortcuts to buttons and paints the tab headers. The over/under grid relies on the
' shared field m_ColonnaEvidOverUnder: MouseMove and MouseLeave set it to the hovered column index
' or -1 and invalidate the list, and DrawSubItem then reads it during the repaint to decide which
' cell gets the highlighted style. When GLOB_ISTEMASCURO is set, several handlers call
' forzaRidisegnoOltreHeader after a list is shown, updated or resized.
Imports System.Windows.Forms.VisualStyles
Imports SyriRen.clExchangeG

Partial Public Class frmEventi
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Creates the shared favourites form only on the first click and reuses it afterwards, so
	''' later clicks just show it and bring it to the front.
	''' </summary>
	Private Sub btnPreferiti_Click(sender As Object, e As EventArgs) Handles btnPreferiti.Click
		Try
			LASTACTIVITYTIME = DateAndTime.Now
			If GLOB_frmpreferiti Is Nothing Then
				GLOB_frmpreferiti = New frmPreferiti
			End If
			GLOB_frmpreferiti.Show()
			GLOB_frmpreferiti.BringToFront()

			' In the dark theme, the favourites form's list is passed to forzaRidisegnoOltreHeader
			' once the form is visible.
			If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(GLOB_frmpreferiti.ListPreferiti)
		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			LogError(ex, metodo)
		End Try
	End Sub

	''' <summary>
	''' Acts only when exactly one row is selected. It passes the Tag of subitem 3, the texts of
	''' subitems 2 and 3, and the text of subitem 1 converted with CDate, so a date that cannot be
	''' parsed throws and lands in the Catch.
	''' </summary>
	Private Sub BtnNotaPref_Click(sender As Object, e As EventArgs) Handles BtnNotaPref.Click
		Try
			LASTACTIVITYTIME = DateAndTime.Now
			If lvPreferiti.SelectedItems.Count = 1 Then
				PREF_EditaNotaPreferito(Me, lvPreferiti.SelectedItems(0).SubItems(3).Tag, lvPreferiti.SelectedItems(0).SubItems(2).Text,
										lvPreferiti.SelectedItems(0).SubItems(3).Text, CDate(lvPreferiti.SelectedItems(0).SubItems(1).Text))
			End If
		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	''' <summary>
	''' Reloads the favourites for the current m_idsport and writes each note into column 5 of every
	''' row whose subitem 2 Tag equals the event id and whose subitem 3 Tag equals the market id; if
	''' several notes match one row, the last one read stays.
	''' </summary>
	Public Sub SR_PREFERITI_AggiornaNotePref()
		Try
			'AGGIORNO CON LE NOTE AGGIUNTE
			For Each nota In PREF_GetPreferiti(m_idsport)
				For Each el As ListViewItem In lvPreferiti.Items
					If el.SubItems(2).Tag = nota.idEvento And el.SubItems(3).Tag = nota.idMercato Then el.SubItems(5).Text = nota.nota
				Next
			Next

			If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(lvPreferiti)
		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	''' <summary>
	''' Only row index 2 is drawn as a row of buttons. Its column 0 uses default drawing, each
	''' tagged column becomes a button, and every other cell goes to lv_DrawSubItemCustom.
	''' </summary>
	Private Sub lvOverUnder_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lvOverUnder.DrawSubItem
		Try

			If e.ItemIndex = 2 Then
				If e.ColumnIndex = 0 Then
					e.DrawDefault = True
				ElseIf lvOverUnder.Columns(e.ColumnIndex).Tag IsNot Nothing AndAlso lvOverUnder.Columns(e.ColumnIndex).Tag <> "" Then
					' The hovered column gets the lighter background in the dark theme or the Hot
					' button state with blue text; the other columns get the darker background or
					' the Normal state with black text.
					If m_ColonnaEvidOverUnder = e.ColumnIndex Then
						If GLOB_ISTEMASCURO Then
							e.Graphics.FillRectangle(temaSelezionato.brush_listvwlighterBG, e.Bounds)
							e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, temaSelezionato.brush_buttonFG, e.Bounds, GLOB_sf_centrato)
						Else
							ButtonRenderer.DrawButton(e.Graphics, e.Bounds, PushButtonState.Hot) : e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, Brushes.Blue, e.Bounds, GLOB_sf_centrato)
						End If

					Else
						If GLOB_ISTEMASCURO Then
							e.Graphics.FillRectangle(temaSelezionato.brush_listvwdarkerBG, e.Bounds)
							e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, temaSelezionato.brush_buttonFG, e.Bounds, GLOB_sf_centrato)
						Else
							ButtonRenderer.DrawButton(e.Graphics, e.Bounds, PushButtonState.Normal) : e.Graphics.DrawString(e.SubItem.Text, e.SubItem.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
						End If
					End If
				Else
					lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
				End If
			Else
				lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
			End If

		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	''' <summary>
	''' The system draws the whole row, while the per-cell appearance is decided in
	''' lvOverUnder_DrawSubItem.
	''' </summary>
	Private Sub lvOverUnder_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lvOverUnder.DrawItem
		e.DrawDefault = True
	End Sub

	''' <summary>
	''' sender is typed Object, so HitTest and Invalidate are resolved at run time.
	''' </summary>
	Private Sub lvOverUnder_MouseMove(sender As Object, e As MouseEventArgs) Handles lvOverUnder.MouseMove
		Try
			' Empty space yields -1. On row 2 the hovered subitem is matched by identity against
			' subitems 0 to 9; for example, the fourth cell gives 3. Any other row, or a column
			' beyond 9, also yields -1.
			If sender.HitTest(e.X, e.Y).SubItem Is Nothing Then
				m_ColonnaEvidOverUnder = -1
			Else
				If sender.HitTest(e.X, e.Y).Item.Index = 2 Then
					If sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(0) Then : m_ColonnaEvidOverUnder = 0
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(1) Then : m_ColonnaEvidOverUnder = 1
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(2) Then : m_ColonnaEvidOverUnder = 2
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(3) Then : m_ColonnaEvidOverUnder = 3
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(4) Then : m_ColonnaEvidOverUnder = 4
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(5) Then : m_ColonnaEvidOverUnder = 5
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(6) Then : m_ColonnaEvidOverUnder = 6
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(7) Then : m_ColonnaEvidOverUnder = 7
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(8) Then : m_ColonnaEvidOverUnder = 8
					ElseIf sender.HitTest(e.X, e.Y).SubItem Is sender.HitTest(e.X, e.Y).Item.SubItems(9) Then : m_ColonnaEvidOverUnder = 9
					Else : m_ColonnaEvidOverUnder = -1
					End If
				Else : m_ColonnaEvidOverUnder = -1
				End If
			End If
			' Invalidating on every move is what makes DrawSubItem repaint the highlight under the
			' new pointer position.
			sender.invalidate()
		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	Private Sub lvOverUnder_MouseLeave(sender As Object, e As EventArgs) Handles lvOverUnder.MouseLeave
		' Resetting the index keeps any cell from staying highlighted after the pointer leaves the
		' grid.
		m_ColonnaEvidOverUnder = -1
		lvOverUnder.Invalidate()
	End Sub

	Private Sub lvOverUnder_Click(sender As Object, e As EventArgs) Handles lvOverUnder.Click
		' Clearing the selection on every click means the over/under grid never shows a selected
		' row.
		lvOverUnder.SelectedItems.Clear()
	End Sub

	Private Sub lvMercati_MouseLeave(sender As Object, e As EventArgs) Handles lvMercati.MouseLeave
		' Same reset as for the over/under grid, here for the hovered row of the markets list.
		m_RigaEvidMercati = -1
		lvMercati.Invalidate()
	End Sub

	Private Sub lvEventi_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lvEventi.MouseUp
		Try

			Dim hittest As ListViewHitTestInfo = lvEventi.HitTest(e.X, e.Y)
			If hittest.Item Is Nothing Then Exit Sub

			' A tipster opens only when the click lands on subitem 5, the row has more than five
			' subitems and the CHTipster column is present. An empty Tag is ignored, and the row's
			' subitem 1 text is passed along with the Tag.
			If hittest.Item.Index > -1 Then
				If hittest.SubItem Is Nothing Then Exit Sub

				If hittest.Item.SubItems.Count > 5 Then

					If lvEventi.Columns.Contains(CHTipster) Then
						If hittest.SubItem Is hittest.Item.SubItems(5) Then
							If hittest.SubItem.Tag <> "" Then showTipster(hittest.SubItem.Tag, hittest.Item.SubItems(1).Text, False)
						End If

					End If
				End If
			End If
		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	Public Function DevonoEsserciColonneRis() As Boolean
		Try
			' True only when live results are enabled and m_idsport equals one of three fixed ids.
			' If an exception occurs, Nothing is returned, which a Boolean reads as False.
			Return BTOptions.Risultati.RisultatiLiveAttivi AndAlso (m_idsport = "1" = True Or m_idsport = "2" = True Or m_idsport = "7522" = True)
		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
			Return Nothing
		End Try
	End Function

	Private Sub frmEventi_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
		LASTACTIVITYTIME = DateAndTime.Now
		' The full KeyData, meaning the key plus its modifiers, is compared against each
		' configured shortcut in turn and the first match wins. Clicking the button runs exactly
		' the same logic as a mouse click.
		If e.KeyData = BTOptions.getShortcutByTag("Mkt_AddMarketToMonitor").getKeys Then
			e.Handled = True
			BtnAddMonitor.PerformClick()
		ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_AddMarketToFav").getKeys Then
			e.Handled = True
			BtnAddPref.PerformClick()
		ElseIf e.KeyData = BTOptions.getShortcutByTag("QP_RemoveMarketFav").getKeys Then
			e.Handled = True
			BtnRemovePref.PerformClick()
		End If
	End Sub

	Private Sub COMBO_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbOperativita.DrawItem, cmbRaggruppa.DrawItem, CmbOverUnder.DrawItem
		' All three combo boxes share one drawing routine, so their look stays consistent.
		BT_COMBO_DrawItem(sender, e)
	End Sub

	Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
		Try
			' Every tab is repainted each time DrawItem fires: the strip is filled with the theme
			' background first, and the selected tab gets an overlay.
			e.DrawBackground()
			e.Graphics.FillRectangle(temaSelezionato.TabControlBG, sender.clientrectangle)
			Dim r As Rectangle
			For i As Integer = 0 To sender.TabPages.Count - 1
				r = sender.GetTabRect(i)
				If sender.SelectedIndex = i Then e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, r)

				If TypeOf sender.TabPages(i) Is TabPage Then
					Dim t As TabPage = sender.TabPages(i)

					If t Is Tab_Preferiti Then
						' The 16-pixel icon is centred vertically; for example, with a tab height
						' of 24 it is drawn at r.Y + 4. The text rectangle then shifts 20 pixels
						' right so the label starts after the icon.
						e.Graphics.DrawImage(My.Resources.RisorseBT._16_pref, r.X + 1, r.Y + CInt((r.Height - 16) / 2), 16, 16) : r.X += 20 : r.Width -= 20

					ElseIf t Is Tab_Nazioni Then
						' The extra fill appears only when some, but not all, nations are checked,
						' which marks a partial filter; checking none or checking all leaves the
						' tab plain.
						If listaNazioni.CheckedItems.Count > 0 And listaNazioni.CheckedItems.Count < listaNazioni.Items.Count Then
							If GLOB_ISTEMASCURO Then
								e.Graphics.FillRectangle(Brushes.DarkBlue, r)
							Else
								e.Graphics.FillRectangle(Brushes.LightGreen, r)
							End If
						End If
						e.Graphics.DrawImage(My.Resources.RisorseBT._16_flag_blue, r.X + 1, r.Y + CInt((r.Height - 16) / 2), 16, 16) : r.X += 20 : r.Width -= 20

					ElseIf t Is Tab_Competizioni Then
						' Uses the same partial-selection rule as the nations tab, applied here to
						' the competitions list.
						If ListaCompetizioni.CheckedItems.Count > 0 And ListaCompetizioni.CheckedItems.Count < ListaCompetizioni.Items.Count Then
							If GLOB_ISTEMASCURO Then
								e.Graphics.FillRectangle(Brushes.DarkBlue, r)
							Else
								e.Graphics.FillRectangle(Brushes.LightGreen, r)
							End If
						End If
						e.Graphics.DrawImage(My.Resources.RisorseBT._16_flag_yellow, r.X + 1, r.Y + CInt((r.Height - 16) / 2), 16, 16) : r.X += 20 : r.Width -= 20

					ElseIf t Is TabPage1 Then
						e.Graphics.DrawImage(My.Resources.RisorseBT._16_earth_find, r.X + 1, r.Y + CInt((r.Height - 16) / 2), 16, 16) : r.X += 20 : r.Width -= 20

					ElseIf t Is Tab_Palinsesto Then
						e.Graphics.DrawImage(My.Resources.RisorseBT._16_palinsesto, r.X + 1, r.Y + CInt((r.Height - 16) / 2), 16, 16) : r.X += 20 : r.Width -= 20

					End If
				End If
				' The label is drawn in whatever part of the rectangle is left after the icon
				' offset, left-aligned and vertically centred through GLOB_sf_centrosx.
				e.Graphics.DrawString(sender.TabPages(i).Text.trim, e.Font, temaSelezionato.brush_genericFG, r, GLOB_sf_centrosx)
			Next
		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub

	Private Sub QualsiasiLV_SizeChanged(sender As Object, e As EventArgs) _
		Handles lvEventi.SizeChanged, lvMercati.SizeChanged, lvPreferiti.SizeChanged
		Try
			' In the dark theme, each resize of the events, markets or favourites list triggers
			' forzaRidisegnoOltreHeader on that same list.
			If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(sender)
		Catch ex As Exception
			Dim metodo = Reflection.MethodInfo.GetCurrentMethod
			Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
		End Try
	End Sub
End Class
