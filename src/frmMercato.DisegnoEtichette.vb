' Draws custom visuals on the market form and resets hover state when the mouse leaves its grids
' and lists. The away-team label gets card icons, the referee tooltip gets an icon and extra room,
' the tab strip is painted from the selected theme, and the label for the back percentage gets a
' threshold bar and coloured text. Clicks on the price list open dutching on the back or lay side.
' Most handlers catch exceptions locally; only the price-list click handler logs the error and
' shows a message.
Imports SyriRen.mod_RisultatiBT
Imports SyriRen.modFunzioni

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints card icons right to left across the away label, starting ORDINICOLONNASEVINCE pixels
    ''' in from the right edge. With a width of 200 the first icon goes at x=187 and each later icon
    ''' moves 12 pixels left. Yellow cards come first, then red cards, then any yellow-red event
    ''' whose home flag is False.
    ''' </summary>
    Private Sub lblAway_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles lblAway.Paint
        Try
            If BTOptions.Risultati.CartelliniInRisultato Then
                If risCalcio IsNot Nothing Then
                    Dim pos1 As Integer
                    ' pos1 is decremented after each icon, so the draw order decides which card
                    ' type sits rightmost.
                    pos1 = lblAway.Width - ORDINICOLONNASEVINCE

                    For i As Integer = 1 To risCalcio.CartelliniGialli_A
                        e.Graphics.DrawImage(My.Resources.RisorseBT._12_yellowcard, pos1, 2, 12, 12)
                        pos1 -= 12
                    Next
                    For i As Integer = 1 To risCalcio.CartelliniRossi_A
                        e.Graphics.DrawImage(My.Resources.RisorseBT._12_redcard, pos1, 2, 12, 12)
                        pos1 -= 12
                    Next

                    ' Yellow-red cards are counted from the event list, not from a counter, and
                    ' only away events are kept.
                    For Each kvp As EventoNelTempo In risCalcio.eventi
                        If kvp.tipo = tipoeventibarratempo.cartellinogiallorosso And kvp.home = False Then
                            e.Graphics.DrawImage(My.Resources.RisorseBT._12_yelllowredcard, pos1, 2, 12, 12)
                            pos1 -= 12
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' The text is drawn at x=25 to leave a gutter on the left for the 16-pixel referee icon at
    ''' (2,2). The icon is drawn only when a referee name is present.
    ''' </summary>
    Private Sub TT_Arbitro_Draw(sender As Object, e As System.Windows.Forms.DrawToolTipEventArgs) Handles TT_Arbitro.Draw
        Try
            e.DrawBackground()
            e.Graphics.DrawString(e.ToolTipText, e.Font, Brushes.Black, 25, 0.0F)
            If m_nomearbitro.Length > 0 Then e.Graphics.DrawImage(My.Resources.RisorseBT._16_refree, 2, 2)
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TT_Arbitro_Popup(sender As Object, e As System.Windows.Forms.PopupEventArgs) Handles TT_Arbitro.Popup
        ' The extra 30 pixels of width cover the 25-pixel text offset used in TT_Arbitro_Draw, and
        ' the extra 7 pixels add vertical padding. A 100x15 text gives a 130x22 tip.
        e.ToolTipSize = TextRenderer.MeasureText(TT_Arbitro.GetToolTip(e.AssociatedControl), e.AssociatedControl.Font) + New Size(30, 7)
    End Sub

    'leave dalla griglia dellle previsioni del cashout
    Private Sub griglia_CellMouseLeave(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles griglia.CellMouseLeave
        Try
            ' Setting every hover index to -1 means no slot, strategy or row stays highlighted.
            ' The invalidate then repaints the grid without the hover cues, and the win preview is
            ' switched off as well.
            m_MouseOnCashoutGrid1 = False
            m_MouseOnCashoutGrid2 = False
            m_AS_SlotOccupatoMouse = -1
            m_StrategiaPredefSottoMouse = -1
            m_AS_IndicePredefMouse = -1
            m_AS_SlotVuotoMouse = -1
            If m_btmercato IsNot Nothing Then m_btmercato.StatoPrevisioneVincita = False
            griglia.Invalidate()
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub lvQuoteEq_MouseUp(sender As Object, e As MouseEventArgs) Handles lvQuoteEq.MouseUp

        Try
            ' Clicks are ignored unless the market status is OPEN.
            If m_btmercato.btMarketbook.status <> MarketStatus.OPEN Then Exit Sub

            'fai l'hittest per capire se io clicco su un back o lay
            Dim relpos As ListViewHitTestInfo = lvQuoteEq.HitTest(e.X, e.Y)

            'capisco eventualmente se il click è al di fuori degli elementi
            If relpos.Item Is Nothing Then Exit Sub

            'clicco su un BACK
            If relpos.Item.Index > -1 AndAlso relpos.SubItem Is relpos.Item.SubItems(3) Then
                ' Column 3 is the back price. An empty cell means there is no price, so nothing
                ' happens. The item's Tag and the stake selected for the BACK side are passed on,
                ' with True marking a back.
                If relpos.SubItem.Text <> "" Then m_btmercato.Dutching(Me, True, relpos.Item.Tag, MKT_getGridStakeSelected(ModApiBetfair.Side.BACK))

                'clicco su un LAY
            ElseIf relpos.Item.Index > -1 AndAlso relpos.SubItem Is relpos.Item.SubItems(4) Then
                ' Column 4 is the lay price. It is handled like the back column, but with False
                ' and the stake for the LAY side.
                If relpos.SubItem.Text <> "" Then m_btmercato.Dutching(Me, False, relpos.Item.Tag, MKT_getGridStakeSelected(ModApiBetfair.Side.LAY))
            End If
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, mb)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try
    End Sub

    Private Sub lvPending_MouseLeave(sender As Object, e As EventArgs) Handles lvPending.MouseLeave
        ' -1 clears the edit and cancel highlights, and the invalidate removes them from the
        ' display.
        lvpending_riga_edit_evid = -1
        lvpending_riga_cancella_evid = -1
        sender.invalidate
    End Sub

    Private Sub lvOrdini_MouseLeave(sender As Object, e As EventArgs) Handles lvOrdini.MouseLeave
        ' The same reset as for the pending list, with the extra persist highlight.
        lvordini_riga_cancella_evid = -1
        lvordini_riga_edit_evid = -1
        lvordini_riga_persist_evid = -1
        sender.Invalidate
    End Sub


    ''' <summary>
    ''' Redraws the whole tab strip on every DrawItem call. It clears to the background colour, then
    ''' fills each tab rectangle with the selected or the normal theme brush. The text is inset 3
    ''' pixels from the left.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        Try
            e.Graphics.Clear(m_colore_tabcontrolBG)
            For i As Integer = 0 To sender.TabPages.Count - 1
                Dim R As Rectangle = sender.GetTabRect(i)
                If sender.SelectedIndex = i Then
                    e.Graphics.FillRectangle(temaSelezionato.TabControlBGSel, R)
                Else
                    e.Graphics.FillRectangle(temaSelezionato.brush_tabPagesBG, R)
                End If

                R.X += 3
                R.Width -= 3

                e.Graphics.DrawString(sender.TabPages(i).Text, e.Font, temaSelezionato.brush_genericFG, R, GLOB_sf_centrosx)
            Next
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem.Click
        ' Only each ladder's menu item is unchecked here; whatever handles that item's state
        ' change controls the panel itself.
        For Each L As bookladder In listaladders
            L.PannelloInferioreTSMI.Checked = False
        Next
    End Sub

    Private Sub MostraBarraInferiorePerTutteLeLadderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MostraBarraInferiorePerTutteLeLadderToolStripMenuItem.Click
        For Each L As bookladder In listaladders
            L.PannelloInferioreTSMI.Checked = True
        Next
    End Sub

    'per disegnare la percentuale di punta nel MM
    Private Sub lblPercPunta_Paint(sender As Object, e As PaintEventArgs) Handles lblPercPunta.Paint
        Try

            ' The thresholds scale with the number of winners, and the count is treated as at
            ' least 1. With 1 winner the "good" threshold is 50 and the "great" threshold is 150,
            ' both in percent.
            Dim sogliapuntabuona As Decimal = (Math.Max(m_btmercato.btMarketbook.numberOfWinners, 1) * 100) * 0.5
            Dim sogliapuntaottima As Decimal = (Math.Max(m_btmercato.btMarketbook.numberOfWinners, 1) * 100) * 1.5


            e.Graphics.Clear(Color.FromArgb(244, 244, 244))
            Dim R As Rectangle
            R.X = 0 : R.Y = 0 : R.Width = sender.Width - 1 : R.Height = sender.Height - 1
            e.Graphics.DrawRectangle(Pens.LightGray, R)

            ' The label shows "not available" when the market flags it as not computable or when
            ' the percentage is -1.
            If m_btmercato.PercPuntaNonCalcolabile Or m_btmercato.MKT_PercentualePunta = -1 Then
                e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_P & ": " & My.Resources.RisorseBT.Non_Disp_Abbr, lblPercPunta.Font, Brushes.DarkGray, sender.ClientRectangle, GLOB_sf_centrato)
            Else

                'disegna lo stato della punta dentro
                If m_btmercato.MKT_PercentualePunta * 100 >= sogliapuntabuona Then
                    Dim R2 As Rectangle
                    ' The bar grows from the good threshold up to the great one. With a label
                    ' width of 104 and a percentage of 1.0, the width is 100/100*(100-50)=50
                    ' pixels. A value at or above 1.5 fills all 100 pixels.
                    R2.X = 2 : R2.Y = 2 : R2.Height = lblPercPunta.Height - 4 : R2.Width = Convert.ToInt32((((lblPercPunta.Width - 4) / (sogliapuntaottima - sogliapuntabuona)) * (Math.Min(m_btmercato.MKT_PercentualePunta * 100, sogliapuntaottima) - sogliapuntabuona)))
                    e.Graphics.FillRectangle(BRUSHSFONDOPUNTA, R2)
                End If

                Dim br As Brush
                'vada come vada è visto come INT perchè somma la vincita che poi viene semplificata non come media su tutte le quote.
                If (m_btmercato.MKT_PercentualePunta) >= m_btmercato.btMarketbook.numberOfWinners Then
                    br = Brushes.Black
                Else
                    br = Brushes.Red
                End If

                e.Graphics.DrawString(My.Resources.RisorseBT.Pos_Trading_P & ": " & (m_btmercato.MKT_PercentualePunta * 100).ToString("#0.0", BTNUMBERFORMAT) & "%", lblPercPunta.Font, br, sender.ClientRectangle, GLOB_sf_centrato)
            End If
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' This is the right-edge offset in pixels where lblAway_Paint starts placing card icons.
    ''' </summary>
    Private Const ORDINICOLONNASEVINCE As Integer = 13

End Class
