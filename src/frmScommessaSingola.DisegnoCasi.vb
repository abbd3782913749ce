' Drives the look and stake handling of the single-bet form. When the market is reported suspended
' or closed, it shows a status banner and hides the six price buttons with their labels. It
' owner-draws the outcomes list with a colour swatch, impossible/current-result badges, best-price
' chips and a cashout button column, and it lays out the price buttons when the form is resized.
' Stake edits go through UDStakeS_ValueChanged, which uses the shared caricamento flag so its own
' writes to the other stake control skip the balancing and refresh logic. Drawing uses each list
' item's Tag as the key into mybtmkt.BTRunner and into the BTOptions.Colori.ColoriSel palette.
Imports SyriRen.modBetfairMarket
Imports Betfair.ESAClientNET.Base
Imports SyriRen.modBetfairAccount
Imports Betfair.ESAClientNET.Scores
Imports BetfairAPING
Imports System.Math
Partial Public Class frmScommessaSingola
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Puts the form in the suspended state: all six price buttons and their labels are hidden and
    ''' sending is disabled, so no order can be placed. Nothing in this method shows them again.
    ''' </summary>
    Private Sub SetSospeso()
        Try

            lblStatus.Visible = True
            lblStatus.Text = My.Resources.RisorseBT.MERCATO_SOSPESO
            lblStatus.BackColor = BTOptions.Colori.COLOREMERCATOSOSPESO
            BtnBack1.Visible = False
            lblBack1.Visible = False
            BtnBack2.Visible = False
            lblBack2.Visible = False
            BtnBack3.Visible = False
            lblBack3.Visible = False
            BtnLay1.Visible = False
            lblLay1.Visible = False
            BtnLay2.Visible = False
            lblLay2.Visible = False
            BtnLay3.Visible = False
            lblLay3.Visible = False
            BtnInvia.Enabled = False

        Catch ex As Exception
            Dim MB As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", MB.ReflectedType.FullName, MB.Name, String.Join(",", MB.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub
    ''' <summary>
    ''' Both event arguments are ignored; a closed market always gets the same layout from
    ''' SetChiuso.
    ''' </summary>
    Private Sub mybtmkt_DivieneChiuso(ByRef mercato As clsBTMercato, dastatoprec As Boolean) Handles mybtmkt.DivieneChiuso
        SetChiuso()
    End Sub
    ''' <summary>
    ''' Same hiding as SetSospeso, but the banner text is the market's time label and the closed
    ''' colour is used instead of the suspended one.
    ''' </summary>
    Private Sub SetChiuso()
        Try

            lblStatus.Visible = True
            lblStatus.Text = mybtmkt.TIMELABEL_testo
            lblStatus.BackColor = BTOptions.Colori.COLOREMERCATOCHIUSO
            BtnBack1.Visible = False
            lblBack1.Visible = False
            BtnBack2.Visible = False
            lblBack2.Visible = False
            BtnBack3.Visible = False
            lblBack3.Visible = False
            BtnLay1.Visible = False
            lblLay1.Visible = False
            BtnLay2.Visible = False
            lblLay2.Visible = False
            BtnLay3.Visible = False
            lblLay3.Visible = False
            BtnInvia.Enabled = False

        Catch ex As Exception
            Dim MB As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", MB.ReflectedType.FullName, MB.Name, String.Join(",", MB.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Leaves row-level drawing to the control's default renderer.
    ''' </summary>
    Private Sub LVCasi_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles LVCasi.DrawItem
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Three paths: column 0 is drawn entirely here, column 6 becomes a cashout button unless the
    ''' form is in cashout mode, and every other cell (including column 6 in cashout mode) goes to
    ''' lv_DrawSubItemCustom.
    ''' </summary>
    Private Sub LVCasi_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles LVCasi.DrawSubItem
        Try
            'qui faccio tutto io e non uso il DrawSubItemCustom perchè è complicato far riconoscere alla funzione che lui 
            'per ogni scommessa possa essere puntata o bancata e disegnare lo sfondo colorato dell'intera colonna e non 
            'solo della prima colonna. Inoltre qui devo disegnare anche il pulsante di CashOut che viene sempre e solo 
            'disegnato in cima e col rettangolo di sfondo selezionato se passa il mouse sopra
            If e.ColumnIndex = 0 Then

                ' The background is painted first so the swatch, badges, text and chips drawn
                ' below sit on top of it.
                e.DrawBackground()

                'disegno qui il rettangolino colore maglia che grafica le scommesse in corso. L'ho fatto qui perchè sporge e quindi
                'non mi divertiva usare la funzione lv_DrawSubItemCustom che genera la grafica per le altre colonne
                Dim rctsfondo As Rectangle = e.Bounds

                ' The swatch is 10 px wide and inset 1 px from the top, left and bottom. For
                ' example, cell bounds (0,20,200,18) give a swatch at (1,21,10,16).
                rctsfondo.Width = 10
                rctsfondo.X += 1
                rctsfondo.Y += 1
                rctsfondo.Height -= 2
                ' For sport "7" the runner's own SCN_Sfondo fill and SCN_Bordo outline are used
                ' when the runner has them; otherwise, and for every other sport, the palette
                ' colour at the item's Tag is used, and no swatch is drawn when Tag is above 45.
                If mybtmkt.idSport = "7" Then
                    If mybtmkt.BTRunner(e.Item.Tag).SCN_Sfondo IsNot Nothing Then
                        e.Graphics.FillRectangle(mybtmkt.BTRunner(e.Item.Tag).SCN_Sfondo, rctsfondo)
                        e.Graphics.DrawRectangle(mybtmkt.BTRunner(e.Item.Tag).SCN_Bordo, rctsfondo)
                    ElseIf e.Item.Tag <= 45 Then
                        e.Graphics.FillRectangle(New SolidBrush(BTOptions.Colori.ColoriSel(e.Item.Tag)), rctsfondo)
                    End If
                Else
                    If e.Item.Tag <= 45 Then
                        e.Graphics.FillRectangle(New SolidBrush(BTOptions.Colori.ColoriSel(e.Item.Tag)), rctsfondo)
                    End If
                End If

                Dim rct As Rectangle = e.Bounds


                rct.X += 1
                rct.Width -= 2
                rct.Y += 1
                rct.Height -= 2
                Dim rctrs As Rectangle
                Dim rctras As Rectangle
                'Disegno le cosine di risultati impossibili (I)
                If e.SubItem.Tag = "I" Then
                    rctrs = e.Bounds
                    rctrs.Height -= 8
                    rctrs.X += rctrs.Width - 45
                    rctrs.Width = 40
                    rctrs.Y += 4
                    e.Graphics.FillRectangle(BRUSHRISULTATOIMPOSSIBILE, rctrs)
                    e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_impossibile_Abbr, font7bold, Brushes.Black, rctrs, GLOB_sf_centrato)

                ElseIf e.SubItem.Tag = "A" Then
                    'disegnola cella col risultato attuale (A)
                    rctras = e.Bounds
                    rctras.Height -= 8
                    rctras.X += rctras.Width - 45
                    rctras.Width = 40
                    rctras.Y += 4
                    e.Graphics.FillRectangle(BRUSHRISULTATOATTUALE, rctras)
                    e.Graphics.DrawString(My.Resources.RisorseBT.Risultato_attuale_Abbr, font7bold, Brushes.Blue, rctras, GLOB_sf_centrato)

                End If

                ' Header alignment is copied to the text flags; left alignment keeps the value 0,
                ' which is TextFormatFlags.Left.
                Dim fmt As TextFormatFlags = 0
                Select Case e.Header.TextAlign
                    Case HorizontalAlignment.Right
                        fmt = TextFormatFlags.Right
                    Case HorizontalAlignment.Center
                        fmt = TextFormatFlags.HorizontalCenter
                End Select
                ' Single line with an end ellipsis, so long runner names are cut off instead of
                ' wrapping.
                fmt = fmt Or TextFormatFlags.EndEllipsis Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPadding
                ' The text starts 20 px in so it clears the 10 px swatch.
                Dim rctT As Rectangle = e.Bounds
                rctT.X += 20
                rctT.Width -= 20
                'qui c'è un codice che fa in modo che anche se il font è grande e viene fuori dal rettangolo (lo riempie tutto perchè non fa word wrap)
                Dim colt As Color
                ' Highlight text colour is used only while the row is selected and the list has
                ' focus; otherwise the subitem's own colour is used.
                If e.Item.Selected And sender.Focused Then
                    colt = SystemColors.HighlightText
                Else
                    colt = e.SubItem.ForeColor
                End If
                TextRenderer.DrawText(e.Graphics, e.SubItem.Text, e.SubItem.Font, rctT, colt, fmt)

                ' With the dark theme a grid line is drawn round the cell, using the theme's pen.
                If GLOB_ISTEMASCURO Then
                    e.Graphics.DrawRectangle(temaSelezionato.pennaGriglia, e.Bounds)
                End If

                'disegno lo sfondo che indica la miglior puntata e bancata
                If e.Bounds.Width > 170 Then
                    Dim rctmigliore As Rectangle = e.Bounds
                    rctmigliore.X = rctT.X + rctT.Width - 32
                    rctmigliore.Y += 4
                    rctmigliore.Height -= 8
                    rctmigliore.Width = 30
                    ' A price of 0 or less means no price is available, so the chip is skipped.
                    ' "#.##" shows up to two decimals, for example 2.5 rather than 2.50.
                    If mybtmkt.BTRunner(e.Item.Tag).BestAvToLay > 0 Then
                        e.Graphics.FillRectangle(BRUSHCELLAMIGLIOREPUNTA, rctmigliore)
                        e.Graphics.DrawString(mybtmkt.BTRunner(e.Item.Tag).BestAvToLay.ToString("#.##"), font7bold, IdealTextBrush(BRUSHCELLAMIGLIOREPUNTA), rctmigliore, GLOB_sf_centrato)

                    End If
                    rctmigliore.X -= 32

                    If mybtmkt.BTRunner(e.Item.Tag).BestAvToBack > 0 Then
                        e.Graphics.FillRectangle(BRUSHCELLAMIGLIOREBANCA, rctmigliore)
                        e.Graphics.DrawString(mybtmkt.BTRunner(e.Item.Tag).BestAvToBack.ToString("#.##"), font7bold, IdealTextBrush(BRUSHCELLAMIGLIOREBANCA), rctmigliore, GLOB_sf_centrato)

                    End If
                End If



            ElseIf e.ColumnIndex = 6 And Not m_modocashout Then 'pulsante cashout solo se sto salvando scommesse non in modocashout

                ' The button is drawn hot only on the row whose Tag equals m_rigapulsante, and
                ' drawn pressed if the left mouse button is down at paint time; all other rows get
                ' the default look.
                If m_rigapulsante = e.Item.Tag Then
                    If Control.MouseButtons.HasFlag(System.Windows.Forms.MouseButtons.Left) Then
                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Pressed)
                    Else

                        ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Hot)
                    End If

                Else
                    ButtonRenderer.DrawButton(e.Graphics, e.Bounds, VisualStyles.PushButtonState.Default)
                End If
                e.Graphics.DrawString("<", LVCasi.Font, Brushes.Black, e.Bounds, GLOB_sf_centrato)
            Else
                lv_DrawSubItemCustom(sender, e, False, False, 0, False, False, False)
            End If
        Catch ex As Exception
            Dim MB As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", MB.ReflectedType.FullName, MB.Name, String.Join(",", MB.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Fills and outlines the header 2 px smaller than its bounds, then centres the caption in bold
    ''' in the theme's text colour.
    ''' </summary>
    Private Sub LVCasi_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles LVCasi.DrawColumnHeader
        Try
            Dim rct As Rectangle = e.Bounds
            rct.Width -= 2
            rct.Height -= 2
            Dim rctoh As Rectangle = e.Bounds
            ' Zero-width (hidden) columns fall back to default drawing.
            If rctoh.Width > 0 Then

                e.Graphics.FillRectangle(temaSelezionato.brush_listviewSfondoIntestazione, rct)
                e.Graphics.DrawRectangle(Pens.LightGray, rct)
                e.Graphics.DrawString(e.Header.Text, New Font(e.Font, FontStyle.Bold), temaSelezionato.listviewTestoBrush, e.Bounds, GLOB_sf_centrato)

                ' After the last column is drawn, DisegnaOltreHeader is given its bounds.
                If e.ColumnIndex = sender.Columns.Count - 1 Then
                    DisegnaOltreHeader(sender, e.Bounds)
                End If

            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception
            Dim MB As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", MB.ReflectedType.FullName, MB.Name, String.Join(",", MB.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Handles both stake controls. Each sets its label text and puts the numeric stake in the
    ''' label's Tag. With stake type index 0 the value is used as is; otherwise it is divided by
    ''' (odds − 1) and rounded to 2 decimals. For example, 10 at odds 3.00 gives 10/2 = 5.00. Odds
    ''' of exactly 1 make this divide by zero; the exception is caught and the labels keep their
    ''' previous values.
    ''' </summary>
    Private Sub UDStakeS_ValueChanged(sender As Object) Handles UDStake1.ValueChanged, UDStake2.ValueChanged
        Try
            If sender Is UDStake1 Then
                If RBPuntaBanca.Checked Or RBPunta.Checked Or RBPBSubito.Checked Then 'sul al punto
                    If CmbStakeTipo1.SelectedIndex = 0 Then
                        lblStake1.Text = UDStake1.Value.ToString("C2", BTNUMBERFORMAT)
                        lblStake1.Tag = UDStake1.Value
                    Else
                        Dim stk As Decimal = Round(UDStake1.Value / (ValoreDecDaTXT(UDQuota1.Text) - 1), 2)
                        lblStake1.Text = stk.ToString("C2", BTNUMBERFORMAT)
                        lblStake1.Tag = stk
                    End If
                Else
                    If CmbStakeTipo1.SelectedIndex = 0 Then
                        lblStake1.Text = UDStake1.Value.ToString("C2", BTNUMBERFORMAT)
                        lblStake1.Tag = UDStake1.Value
                    Else
                        Dim stk As Decimal = Round(UDStake1.Value / (ValoreDecDaTXT(UDQuota1.Text) - 1), 2)
                        lblStake1.Text = stk.ToString("C2", BTNUMBERFORMAT)
                        lblStake1.Tag = stk
                    End If
                End If

            ElseIf sender Is UDStake2 Then
                If RBBancaPunta.Checked Or RbBPSubito.Checked Then
                    If CmbStakeTipo2.SelectedIndex = 0 Then
                        lblStake2.Text = UDStake2.Value.ToString("C2", BTNUMBERFORMAT)
                        lblStake2.Tag = UDStake2.Value
                    Else
                        Dim stk As Decimal = Round(UDStake2.Value / (ValoreDecDaTXT(UDQuota2.Text) - 1), 2)
                        lblStake2.Text = stk.ToString("C2", BTNUMBERFORMAT)
                        lblStake2.Tag = stk
                    End If
                Else
                    If CmbStakeTipo2.SelectedIndex = 0 Then
                        lblStake2.Text = UDStake2.Value.ToString("C2", BTNUMBERFORMAT)
                        lblStake2.Tag = UDStake2.Value
                    Else
                        Dim stk As Decimal = Round(UDStake2.Value / (ValoreDecDaTXT(UDQuota2.Text) - 1), 2)
                        lblStake2.Text = stk.ToString("C2", BTNUMBERFORMAT)
                        lblStake2.Tag = stk
                    End If
                End If
            End If

            ' While caricamento is True, both the stake balancing and the window/forecast refresh
            ' are skipped.
            If Not caricamento Then
                If chkSmartTrading.Checked Then

                    'stake bilanciate- faccio che quando modifichi lo stake ti adatta automaticamente l'altro stake se sei sul bp
                    If sender Is UDStake1 Then
                        If RBPuntaBanca.Checked Or RBBancaPunta.Checked Or RBPBSubito.Checked Then
                            If ValoreDecDaTXT(UDQuota2.Text) > 0 Then
                                ' caricamento is raised before UDStake2 is changed, so that
                                ' control's ValueChanged does not rebalance UDStake1 in turn. The
                                ' stake type is forced to index 0 so the computed value is read as
                                ' a plain amount.
                                caricamento = True
                                CmbStakeTipo2.SelectedIndex = 0
                                ' Balanced stake is stake1 × odds1 ÷ odds2. For example, 10 at 3.0
                                ' against odds 2.5 gives 12. Odds2 must be above zero, checked
                                ' just above.
                                UDStake2.Value = (UDStake1.Value * ValoreDecDaTXT(UDQuota1.Text)) / ValoreDecDaTXT(UDQuota2.Text)
                                caricamento = False
                            End If
                        End If

                    ElseIf sender Is UDStake2 Then
                        ' Mirror of the UDStake1 case: stake1 = stake2 × odds2 ÷ odds1, guarded by
                        ' odds1 > 0 and by caricamento.
                        If (RBPuntaBanca.Checked Or RBBancaPunta.Checked Or RBPBSubito.Checked) AndAlso ValoreDecDaTXT(UDQuota1.Text) > 0 Then
                            caricamento = True
                            CmbStakeTipo1.SelectedIndex = 0


                            UDStake1.Value = (UDStake2.Value * ValoreDecDaTXT(UDQuota2.Text)) / (ValoreDecDaTXT(UDQuota1.Text))

                            caricamento = False
                        End If
                    End If
                End If


                ' After any stake change the window is refreshed, then either the cashout forecast
                ' or the bet forecast is recalculated, depending on m_modocashout.
                aggiornaFinestra()

                If m_modocashout Then
                    AggiornaPrevisioneCashout()
                Else
                    AggiornaPrevisioneScommessa()
                End If
            End If
        Catch ex As Exception
            Dim MB As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", MB.ReflectedType.FullName, MB.Name, String.Join(",", MB.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' These four handlers each store one cashout odds mode in m_tipoquotaco; they ignore whether
    ''' the option was checked or unchecked.
    ''' </summary>
    Private Sub rb_tq_disponibile_CheckedChanged(sender As Object, e As EventArgs)
        m_tipoquotaco = STRTG_tipoQuoteCashoutGlob.quotadisponibile
    End Sub
    Private Sub rb_tq_disponibilepm1_CheckedChanged(sender As Object, e As EventArgs)
        m_tipoquotaco = STRTG_tipoQuoteCashoutGlob.quotadisponibilepiumeno1
    End Sub

    Private Sub rb_tq_davantialbook_CheckedChanged(sender As Object, e As EventArgs)
        m_tipoquotaco = STRTG_tipoQuoteCashoutGlob.davantialbook
    End Sub

    Private Sub rb_tq_redditizia_CheckedChanged(sender As Object, e As EventArgs)
        m_tipoquotaco = STRTG_tipoQuoteCashoutGlob.piuredditizia
    End Sub

    ''' <summary>
    ''' The second argument to ValidaUDQuota is True only when the market's RigaLadderMax is 349.
    ''' </summary>
    Private Sub UDQuota2_LostFocus(sender As Object, e As EventArgs) Handles UDQuota1.LostFocus, UDQuota2.LostFocus
        'qui faccio si che quando ci si sposta dal valore della quota al massimo 1000x in caso di runner sottoposti ad handicap
        'In entrambi i casi però quando esce dalla finestra (mentre scrive anche i numeri)devo controllare che la quota non esca dal massimo
        ValidaUDQuota(sender, mybtmkt.RigaLadderMax = 349)

    End Sub


    ''' <summary>
    ''' Splits the status label's width, minus a 20 px gap, into six equal columns. The three back
    ''' buttons are placed left to right as Back3, Back2, Back1, then the 20 px gap, then Lay1,
    ''' Lay2, Lay3. For example, a status label at Left 10 that is 800 px wide gives width 130, with
    ''' buttons at 10, 140, 270, 420, 550 and 680, ending at 810.
    ''' </summary>
    Private Sub frmScommessaSingola_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try

            'Boh in questo modo i pulsanti verranno sempre distribuiti in modo da essere sempre tutti e sei qualunque sia la larghezza
            'massima a cui arriva la finestra (a meno di non fare finestre più piccole di 800 pixel - in cui secondo me non c'è storia)
            Dim larghezza As Integer = (lblStatus.Width - 20) / 6
            BtnBack3.Left = lblStatus.Left
            BtnBack3.Width = larghezza
            BtnBack2.Width = larghezza
            BtnBack1.Width = larghezza
            lblBack1.Width = larghezza
            lblBack2.Width = larghezza
            lblBack3.Width = larghezza
            BtnLay3.Width = larghezza
            BtnLay2.Width = larghezza
            BtnLay1.Width = larghezza
            lblLay1.Width = larghezza
            lblLay2.Width = larghezza
            lblLay3.Width = larghezza

            BtnBack2.Left = BtnBack3.Left + BtnBack3.Width
            BtnBack1.Left = BtnBack2.Left + BtnBack2.Width

            lblBack2.Left = BtnBack2.Left
            lblBack1.Left = BtnBack1.Left

            ' Because all widths are equal, adding BtnLay1.Width here is the same as skipping past
            ' BtnBack1, so Lay1 starts 20 px after Back1 ends.
            BtnLay1.Left = BtnBack1.Left + BtnLay1.Width + 20
            BtnLay2.Left = BtnLay1.Left + BtnLay1.Width
            BtnLay3.Left = BtnLay2.Left + BtnLay2.Width

            lblLay1.Left = BtnLay1.Left
            lblLay2.Left = BtnLay2.Left
            lblLay3.Left = BtnLay3.Left
        Catch ex As Exception
            Dim MB As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", MB.ReflectedType.FullName, MB.Name, String.Join(",", MB.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Any click clears the selection, so rows do not stay highlighted.
    ''' </summary>
    Private Sub LVCasi_Click(sender As Object, e As EventArgs) Handles LVCasi.Click
        LVCasi.SelectedItems.Clear()
    End Sub
    ''' <summary>
    ''' Resets TrackBar1 to its value of 50.
    ''' </summary>
    Private Sub Btn50_Click(sender As Object, e As EventArgs) Handles Btn50.Click
        TrackBar1.Value = 50
    End Sub
    ''' <summary>
    ''' Brings the main form back to the front as this form closes.
    ''' </summary>
    Private Sub frmScommessaSingola_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        frmMain.Activate()
    End Sub
End Class
