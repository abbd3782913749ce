' Refreshes the ladder panel of this user control and positions its visible window of price rows
' for the selected runner of BL_BTmercato. AggiornaLadder repaints the side labels for the
' runner's WOM value, post-trading position and traded volume, and caches each displayed value so
' that a label changes only when its data changes. CentraLadder picks a target row from the
' runner's best back and lay rows, or from its last price. SetPrimaRigaVisibile then clamps that
' row into the valid range and sets the first and last visible rows used when the grid is painted.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports Betfair.ESASwagger.Model

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl


    '---------------------------------------------------------------------------------
    ' Aggiorna i valori del QLadder
    '---------------------------------------------------------------------------------
    Public Sub AggiornaLadder()
        Try
            If BL_BTmercato Is Nothing Then Exit Sub

            If BL_BTmercato.btMarketbook Is Nothing Then Exit Sub

            Dim BTRunner As modMain.clBT_Runner

            'WOM
            BTRunner = BL_BTmercato.BTRunner(iBTR_selezionato)

            ' The WOM label is touched only while the market is open, and only when the value
            ' differs from the one already shown in WOMrappresentato.
            If BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then

                If Not (WOMrappresentato = BTRunner.WOM) Then
                    lblWOM.BackColor = getWOMColor(BTRunner.WOM)
                    lblWOM.ForeColor = IdealTextColor(lblWOM.BackColor)
                    lblWOM.Text = FormatNumber(BTRunner.WOM, 0) & "%"
                    lblWOM.Invalidate()
                    WOMrappresentato = BTRunner.WOM
                End If

            End If

            'POST TRADING
            'Se è già iniziato un trading non faccio vedere niente
            If Not BL_BTmercato.ListaIBTRScommesseInCorso.Contains(iBTR_selezionato) Then

                ' With no bet in progress for this runner, the gear image is removed and the label
                ' goes back to its 22x22 text size.
                If lblpostrading.Image IsNot Nothing Then
                    lblpostrading.Image = Nothing
                    lblpostrading.Width = 22
                    lblpostrading.Height = 22
                End If

                ' Flows are rounded to two decimals, so the cache comparison and the 0.02
                ' tolerance below both work on cent values.
                Dim f1 As Decimal = Math.Round(BTRunner.FLUSSICASHOUT(1), 2)
                Dim f2 As Decimal = Math.Round(BTRunner.FLUSSICASHOUT(2), 2)

                'se ci sono due runners devo sommarci i flussi cash out dell'altro
                If BL_BTmercato.btMarketbook.runners.Count = 2 Then
                    ' Runner indexes are assumed to be 1 and 2, so 3 minus the selection gives the
                    ' other runner; for example, selected 1 gives other 2. The other runner's
                    ' flows are added crosswise, its second flow to f1 and its first to f2.
                    Dim iBTR_altro As Integer = 3 - iBTR_selezionato
                    f1 += Math.Round(BL_BTmercato.BTRunner(iBTR_altro).FLUSSICASHOUT(2), 2)
                    f2 += Math.Round(BL_BTmercato.BTRunner(iBTR_altro).FLUSSICASHOUT(1), 2)
                End If


                'se il flusso di cassa è > 0 (es: f1=62 e f2=-1) coloro la cella Back più chiaro
                If f1 <> precf1postrading Or f2 <> precf2postrading Or Not primodisegnopostrading Then
                    primodisegnopostrading = True

                    If f1 = 0 And f2 = 0 Then
                        lblpostrading.Text = "0"
                        lblpostrading.BackColor = temaSelezionato.genericBG
                    Else

                        ' The sign of f1 minus f2 chooses the label. With f1=62 and f2=-1 the
                        ' difference is 63, above 0.02, so the text is P on the best-back colour.
                        ' A difference between -0.02 and 0.02 counts as even and shows white.
                        Dim differenza As Decimal = f1 - f2
                        Dim spreadcassiere As Decimal = 0.02D
                        If Math.Abs(differenza) <= spreadcassiere Then
                            lblpostrading.Text = My.Resources.RisorseBT.Pos_Trading_E
                            lblpostrading.BackColor = Color.White
                        ElseIf differenza > spreadcassiere Then
                            lblpostrading.Text = My.Resources.RisorseBT.Pos_Trading_P
                            lblpostrading.BackColor = BTOptions.Colori.COLORECELLAMIGLIOREPUNTA
                        ElseIf differenza < -spreadcassiere Then
                            lblpostrading.Text = My.Resources.RisorseBT.Pos_Trading_B
                            lblpostrading.BackColor = BTOptions.Colori.COLORECELLAMIGLIOREBANCA
                        End If

                    End If


                    ' The text colour is derived from whichever background was just chosen, so it
                    ' stays readable on every branch.
                    lblpostrading.ForeColor = IdealTextColor(lblpostrading.BackColor)
                    lblpostrading.Invalidate()

                    precf1postrading = f1
                    precf2postrading = f2
                End If

            Else

                lblpostrading.Text = ""
                lblpostrading.BackColor = temaSelezionato.labelBG

                ' The gear image is assigned only when none is set, so repeated updates during a
                ' trade do not reassign it. Its variant depends on whether the dark theme is
                ' active.
                If lblpostrading.Image Is Nothing Then
                    lblpostrading.Height = 26
                    lblpostrading.Width = 26
                    If GLOB_ISTEMASCURO Then lblpostrading.Image = My.Resources.RisorseBT._24_gear_ani_white Else lblpostrading.Image = My.Resources.RisorseBT._24_gear_ani_black
                End If

            End If

            BTRunner = Nothing

            'TOTAL MATCHED
            BTRunner = BL_BTmercato.BTRunner(iBTR_selezionato)

            ' Updates only on change. The Tag stores the runner's share of the market's total
            ' matched volume as a fraction, or 0 when the market total is not positive, which
            ' avoids dividing by zero.
            If Not (totalMatchedRappresentato = BTRunner.TotalMatched) Then

                totalMatchedRappresentato = BTRunner.TotalMatched
                lblMatched.Text = totalMatchedRappresentato.ToString("C0", BTNUMBERFORMAT)

                If BL_BTmercato.btMarketbook.totalMatched > 0 Then
                    lblMatched.Tag = CType(totalMatchedRappresentato, Single) / BL_BTmercato.btMarketbook.totalMatched
                Else
                    lblMatched.Tag = 0
                End If

                lblMatched.Invalidate()
            End If

            BTRunner = Nothing

            ' Refresh repaints the grid and header at once, while the split panel is only
            ' invalidated for a later paint.
            PicGrid.Refresh()
            picIntestazione.Refresh()
            SplitContainer1.Panel1.Invalidate()


        Catch ex As Exception
            ' Builds a type.method(parameters) signature string for diagnostics.
            Dim currentmethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmessage As String = String.Format("{0}.{1}({2})", currentmethod.ReflectedType.FullName, currentmethod.Name, String.Join(",", currentmethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub
    '---------------------------------------------------------------------------------
    ' Centro il ladder sulla quota dell'ultimo Tradet
    '---------------------------------------------------------------------------------
    Public Sub CentraLadder()
        Try
            ' A runner index of 0 or a market that is not open leaves the current position
            ' unchanged.
            If iBTR_selezionato = 0 Then Exit Sub
            If BL_BTmercato Is Nothing Then Exit Sub
            If Not BL_BTmercato.btMarketbook.status = MarketStatus.OPEN Then Exit Sub

            Dim BestRowToBack As Long = BL_BTmercato.BTRunner(iBTR_selezionato).BestRowToBack
            Dim BestRowToLay As Long = BL_BTmercato.BTRunner(iBTR_selezionato).BestRowToLay

            Dim nriga As Long

            ' A default cell height of 16 is used when none has been set yet.
            If ALTEZZACELLA = 0 Then ALTEZZACELLA = 16

            ' With neither side quoted, the ladder centres on the last traded price when there is
            ' one. Otherwise it targets the last page of rows at the bottom of the ladder.
            If BestRowToBack < 0 And BestRowToLay < 0 Then  'se non ci sono ne back nene lay

                If BL_BTmercato.BTRunner(iBTR_selezionato).LastPricePrec > 0 Then
                    nriga = Math.Max(CLng(getRigaQuota(BL_BTmercato.BTRunner(iBTR_selezionato).LastPricePrec, m_RigaLadderMax = 349) - m_numero_righe / 2), 0)
                    SetPrimaRigaVisibile(nriga)
                    Exit Sub
                Else
                    BestRowToBack = m_RigaLadderMax
                    BestRowToLay = m_RigaLadderMax - m_numero_righe + 1
                End If

            ElseIf BestRowToBack = -1 And BestRowToLay > 0 Then  'se non c'è la back ma c'è la lay
                ' When only one side is quoted, the missing side is placed 10 rows from the
                ' present one and clamped to the ladder bounds.
                BestRowToBack = Math.Min(m_RigaLadderMax, BestRowToLay + 10)
            ElseIf BestRowToLay = -1 And BestRowToBack > 0 Then   'se non c'è la lay ma c'è la back
                BestRowToLay = Math.Max(0, BestRowToBack - 10)
            End If

            ' When both sides fit on one page, the window is centred on their midpoint. For
            ' example, back 120, lay 110 and 30 rows give 115 - 15 = 100. Otherwise the back row
            ' is kept as the last visible row, so back 200 gives 200 - 30 + 1 = 171.
            If BestRowToBack - BestRowToLay <= m_numero_righe Then
                nriga = CLng(Math.Max(CLng(Math.Round((BestRowToBack + BestRowToLay) / 2, 1)) - m_numero_righe / 2, 0))
            Else
                nriga = Math.Max(BestRowToBack - m_numero_righe + 1, 0)
            End If

            'centro il ladder
            SetPrimaRigaVisibile(nriga)

        Catch ex As Exception
            Dim currentmethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmessage As String = String.Format("{0}.{1}({2})", currentmethod.ReflectedType.FullName, currentmethod.Name, String.Join(",", currentmethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Logs the method signature together with the full exception text.
            LogError(errmessage & ": " & ex.ToString())

        End Try

    End Sub
    '----------------------------------------------------
    ' Determinta riga visibile ladder
    '----------------------------------------------------
    Private Sub SetPrimaRigaVisibile(ByVal nriga As Long)
        Try
            ' Valid first rows run from 0 to m_RigaLadderMax - m_numero_righe. With a maximum of
            ' 349 and 30 rows, nriga 330 is clamped to first row 320 and last row 349, so the
            ' window always spans m_numero_righe rows.
            If nriga >= 0 And nriga <= m_RigaLadderMax - m_numero_righe Then
                m_primariga = nriga
                m_ultimariga = m_primariga + m_numero_righe - 1
            ElseIf nriga < 0 Then
                m_primariga = 0
                m_ultimariga = m_numero_righe - 1
            Else
                m_primariga = m_RigaLadderMax - m_numero_righe + 1
                m_ultimariga = m_RigaLadderMax
            End If

            ' Invalidate schedules a repaint of the grid using the new first and last rows.
            PicGrid.Invalidate()

        Catch ex As Exception
            Dim currentmethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim errmessage As String = String.Format("{0}.{1}({2})", currentmethod.ReflectedType.FullName, currentmethod.Name, String.Join(",", currentmethod.GetParameters().[Select](Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

End Class
