' Drives the per-market trading panel from market events and toolbar input. Each processed book
' raises m_btmercato_ElaboratoBook, which refills the display order in m_runnersinordine,
' refreshes the total cashout button, computes the leader price m_TS_QuotaLeader, writes the book
' and race-status labels, and then invalidates PicTraderscopio so the next paint uses that state.
' Mouse leave clears the hover indexes, and toolbar buttons delegate moving and removing this
' market to the hosting frmWatchList by market id. Disposal closes the frmDetached windows tied to
' this control and drops the market reference. Many handlers catch exceptions so a failure stays
' inside the handler and does not reach the event raiser.
Imports System.IO
Imports System.Reflection

Partial Public Class ctlTraderscopio
    Inherits System.Windows.Forms.UserControl

#Region "Traderscopio"

    '25/11/2020
    Private Sub m_btmercato_DivieneAperto(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_btmercato.DivieneAperto
        ' Runs when the market opens. The in-play label needs both a status other than CLOSED and
        ' board mode (m_modotabellone). Because And does not short-circuit, both operands are
        ' always evaluated.
        Try
            ToolStrip_Traderscopio.Enabled = True
            TSL_InPlay.Visible = m_btmercato.btMarketbook.status <> MarketStatus.CLOSED And m_modotabellone
            TSB_Dutching.Enabled = True
            TSB_ScommMulti.Enabled = True

        Catch ex As Exception
            ' Builds a "Type.Method(paramType paramName,...)" description of the current method by
            ' reflection. The same pattern appears in the other catch blocks.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSCB_ScalaTraderscopio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSCB_ScalaTraderscopio.SelectedIndexChanged
        ' A new scale only needs a repaint; no field changes here.
        PicTraderscopio.Invalidate()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)

        MyBase.OnLoad(e)


        ' Both tool strips get a clBTRender after the base load has run, replacing the default
        ' strip renderer.
        ToolStrip_Traderscopio.Renderer = New clBTRender
        ToolStrip1.Renderer = New clBTRender

    End Sub

    ''' <summary>
    ''' Amounts under 1000 are shown whole in BTNUMBERFORMAT currency. Larger amounts are shown in
    ''' thousands with one decimal and a K, so 850 gives the symbol plus 850 and 12345 gives the
    ''' symbol plus 12.3K. FormatNumber follows the current regional settings rather than
    ''' BTNUMBERFORMAT. Any exception yields an empty string.
    ''' </summary>
    Private Function formattaVolumeK(volume As Decimal) As String

        Try


            If volume < 1000D Then
                Return volume.ToString("C0", BTNUMBERFORMAT)
            Else
                Return BTNUMBERFORMAT.CurrencySymbol & FormatNumber(volume / 1000D, 1) & "K"
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try

    End Function

    Private Sub PicTraderscopio_MouseLeave(sender As Object, e As EventArgs) Handles PicTraderscopio.MouseLeave

        ' -1 means nothing is under the mouse for the occupied slot, runner, empty slot and row.
        ' The repaint then clears any hover highlight.
        m_TS_SlotOccupatoMouse = -1
        m_TS_IBTRMouse = -1
        m_TS_SlotVuotoMouse = -1
        m_rigamouse_traderscopio = -1
        PicTraderscopio.Invalidate()

    End Sub

    Private Sub TSB_Up_Click(sender As Object, e As EventArgs) Handles TSB_Up.Click

        ' True asks the watch list to move this market's entry up and False asks it to move the
        ' entry down. The cast requires the hosting form to be a frmWatchList.
        DirectCast(Me.ParentForm, frmWatchList).moveTS(idMercato, True)

    End Sub

    Private Sub TSB_Down_Click(sender As Object, e As EventArgs) Handles TSB_Down.Click

        DirectCast(Me.ParentForm, frmWatchList).moveTS(idMercato, False)

    End Sub

    Private Sub TSB_Elimina_Click(sender As Object, e As EventArgs) Handles TSB_Elimina.Click

        Try

            ' The type check guards the cast. wl is cleared before the entry is removed, so the
            ' market object no longer carries the watch-list flag.
            If TypeOf ParentForm Is frmWatchList Then
                m_btmercato.wl = False
                DirectCast(Me.ParentForm, frmWatchList).RemoveTS(m_btmercato.idMercato)
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

    Private Sub TS_BTN_Cashout_MouseDown(sender As Object, e As MouseEventArgs) Handles TS_BTN_Cashout.MouseDown

        Try
            ' A left click runs a full cashout using the configured price type. A right click
            ' toggles automatic full cashout and recolours the button to show the new state.
            If e.Button = MouseButtons.Left Then
                m_btmercato.DoCashoutTotale(BTOptions.CashOut.TipoQuotaCashout, ParentForm)
            ElseIf e.Button = MouseButtons.Right Then

                m_btmercato.SetCashOutAutomaticoTot()

                ' On, the button is dark blue in the dark theme and light yellow otherwise; off,
                ' it takes the theme's button colour. ElaboratoBook repeats these colours when it
                ' reveals the button.
                If m_btmercato.cashoutAutoTOT_ON Then
                    If GLOB_ISTEMASCURO Then
                        TS_BTN_Cashout.BackColor = Color.DarkBlue
                    Else
                        TS_BTN_Cashout.BackColor = Color.LightYellow
                    End If
                Else
                    TS_BTN_Cashout.BackColor = temaSelezionato.buttonBG
                End If

            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub m_btmercato_ElaboratoBook(ByRef sender As Object) Handles m_btmercato.ElaboratoBook

        Try

            ' The timer label is updated only in board mode. Everything from ordering through the
            ' leader price runs only while the book status is OPEN.
            If m_modotabellone Then
                TSLTimer.Text = m_btmercato.TIMELABEL_testo
                TSLTimer.ForeColor = m_btmercato.TIMELABEL_colore
            End If

            If m_btmercato.btMarketbook.status = MarketStatus.OPEN Then

                OrdinaRunners()

                ' The limits apply only when ControllaPercBook is set. Option values are
                ' percentages, so they are divided by 100 to compare with the fractional book
                ' values. For example, MinPercBookB 95 becomes 0.95, and a lay book of 0.94 hides
                ' the button.
                Dim maxperc As Boolean = BTOptions.CashOut.ControllaPercBook AndAlso (m_btmercato.MKT_PercentualeBanca <= BTOptions.CashOut.MinPercBookB / 100D Or m_btmercato.MKT_PercentualePunta >= BTOptions.CashOut.MaxPercBookP / 100D)

                Dim scommsucorso As Boolean = m_btmercato.ListaIBTRScommesseInCorso.Count > 0

                ' The button is hidden if total cashout is unavailable, either book limit is
                ' crossed, or any bet is still in progress.
                If Not m_btmercato.MKT_cashoutTOT_disponibile Or maxperc Or scommsucorso Then
                    If TS_BTN_Cashout.Visible Then
                        TS_BTN_Cashout.Visible = False
                    End If
                Else

                    ' m_lastBtnCashOutAmount caches the amount last shown, so the text and colour
                    ' are recomputed only when the amount changes.
                    If m_lastBtnCashOutAmount <> m_btmercato.MKT_cashoutTOT Then

                        If m_btmercato.MKT_cashoutTOT > 0D Then
                            ' With PLNETTO on, only positive amounts are scaled by
                            ' MoltiplicatoreCommissioni; zero and negative amounts are always
                            ' shown raw. With a multiplier of 0.95, an amount of 10 would show as
                            ' 9.50.
                            If BTOptions.Generale.PLNETTO Then
                                TS_BTN_Cashout.Text = (m_btmercato.MKT_cashoutTOT * m_btmercato.MoltiplicatoreCommissioni).ToString("C2", BTNUMBERFORMAT)
                            Else
                                TS_BTN_Cashout.Text = m_btmercato.MKT_cashoutTOT.ToString("C2", BTNUMBERFORMAT)
                            End If
                        ElseIf m_btmercato.MKT_cashoutTOT <= 0D Then
                            TS_BTN_Cashout.Text = m_btmercato.MKT_cashoutTOT.ToString("C2", BTNUMBERFORMAT)
                        End If

                        ' The colour is taken from the raw amount even when the text shows the net
                        ' value.
                        TS_BTN_Cashout.ForeColor = getColorFromDecimal(m_btmercato.MKT_cashoutTOT, True)

                        m_lastBtnCashOutAmount = m_btmercato.MKT_cashoutTOT

                    End If

                    ' Visibility and background colour are set only on the hidden-to-visible
                    ' transition. A button that is already visible keeps its colour until the
                    ' right-click handler changes it.
                    If m_btmercato.MKT_cashoutTOT_disponibile And m_btmercato.ListaIBTRScommesseInCorso.Count = 0 Then
                        If Not TS_BTN_Cashout.Visible Then
                            TS_BTN_Cashout.Visible = True


                            If m_btmercato.cashoutAutoTOT_ON Then
                                If GLOB_ISTEMASCURO Then
                                    TS_BTN_Cashout.BackColor = Color.DarkBlue
                                Else
                                    TS_BTN_Cashout.BackColor = Color.LightYellow
                                End If
                            Else
                                TS_BTN_Cashout.BackColor = temaSelezionato.buttonBG
                            End If
                        End If
                    End If
                End If


                If TSB_Leader.Checked Then

                    ' 1001 is a sentinel above the accepted range. Each of the m_numero_runners
                    ' runners is mapped through idB0SuMarketBook to its book entry. The lowest
                    ' last traded price above 1 among ACTIVE runners wins, so prices 3.5, 2.1 and
                    ' 4.0 give a leader of 2.1.
                    Dim quotaLeader As Decimal = 1001D

                    For rr1 As Integer = 1 To m_numero_runners
                        Dim idBAR As Integer = m_btmercato.BTRunner(rr1).idB0SuMarketBook
                        If m_btmercato.btMarketbook.runners(idBAR).status = RunnerStatus.ACTIVE And m_btmercato.btMarketbook.runners(idBAR).lastPriceTraded < quotaLeader And m_btmercato.btMarketbook.runners(idBAR).lastPriceTraded > 1 Then

                            quotaLeader = CDec(m_btmercato.btMarketbook.runners(idBAR).lastPriceTraded)

                        End If

                    Next

                    ' If no runner qualifies, 1001 is still out of range and the leader falls back
                    ' to 1.01. 1.01 is also used when the Leader button is unchecked.
                    If quotaLeader >= 1.01 And quotaLeader <= 1000 Then
                        m_TS_QuotaLeader = quotaLeader
                    Else
                        m_TS_QuotaLeader = 1.01D
                    End If

                Else
                    m_TS_QuotaLeader = 1.01D
                End If

            End If

            ' Fractions are multiplied by 100 and shown with one decimal, so 1.023 becomes
            ' "102.3%". A value of -1 or a NonCalcolabile flag shows Non_Disp_Abbr instead.
            With TSL_Book

                If m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                    .Text = My.Resources.RisorseBT.Pos_Trading_P & ": "
                    If Not m_btmercato.PercPuntaNonCalcolabile And m_btmercato.MKT_PercentualePunta <> -1 Then
                        .Text &= (m_btmercato.MKT_PercentualePunta * 100D).ToString("#0.0", BTNUMBERFORMAT) & "%"
                    Else
                        .Text &= My.Resources.RisorseBT.Non_Disp_Abbr
                    End If

                    .Text &= " | " & My.Resources.RisorseBT.Pos_Trading_B & ": "

                    If Not m_btmercato.PercBancaNonCalcolabile And m_btmercato.MKT_PercentualeBanca <> -1 Then
                        .Text &= (m_btmercato.MKT_PercentualeBanca * 100D).ToString("#0.0", BTNUMBERFORMAT) & "%"
                    Else
                        .Text &= My.Resources.RisorseBT.Non_Disp_Abbr
                    End If

                Else
                    ' The label is cleared whenever the book is not OPEN.
                    TSL_Book.Text = ""
                End If

            End With

            If m_btmercato.btMarketbook.status <> MarketStatus.OPEN Then
                TSB_CancellaSc.Enabled = False
            Else
                ' These counts are read from BTRunner index 0, while the runner loops in this file
                ' start at 1. Delete is enabled while any unmatched or partly matched bet, or any
                ' stop loss, exists.
                TSB_CancellaSc.Enabled = m_btmercato.BTRunner(0).NroScNonAbbinate > 0 Or m_btmercato.BTRunner(0).NroScAbbinateParzialmente > 0 Or m_btmercato.mkt_stopLosses.Count > 0
            End If

            If m_btmercato.btMarketbook.status <> MarketStatus.CLOSED Then

                ' The race status is written only for sport ids "7" and "4339"; for other sports
                ' the label is left as it was.
                If m_btmercato.idSport = "7" Or m_btmercato.idSport = "4339" Then
                    If m_btmercato.MKT_RaceStatus = RaceStatus.DATA_UNAVAILABLE Then
                        TSL_RaceStatus.Text = "Status N.A."
                    Else
                        TSL_RaceStatus.Text = m_btmercato.MKT_RaceStatus.ToString
                    End If

                End If

            End If

            ' Invalidating last makes the repaint see the new order and leader price.
            PicTraderscopio.Invalidate()

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            ' Unlike the other handlers, this one passes the exception to ErrorMsg.
            ErrorMsg(ex, metodo)
        End Try

    End Sub

    Private Sub TSB_CancellaSc_Click(sender As Object, e As EventArgs) Handles TSB_CancellaSc.Click

        Try
            ' Works in order: live bets, then conditional bets, then trading stop losses. Each
            ' call covers both sides across the 1.01 to 1000 price range, the same bounds used for
            ' the leader price.
            m_btmercato.GestisciCancellaScommesse(0, modStrategie.STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "")
            m_btmercato.DeleteScommessaCond("", False, modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False, "")
            m_btmercato.DeleteStopLossTrading("", modStrategie.STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, False)

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub

    Private Sub TSB_ScommMulti_Click(sender As Object, e As EventArgs) Handles TSB_ScommMulti.Click
        m_btmercato.ScommessaMultipla(ParentForm, True)
    End Sub

    Private Sub OrdinaRunners()

        Try

            ' m_runnersinordine(rr) receives the runner index shown at display position rr, for rr
            ' from 1 to the book's runner count. This loop's bound differs from the
            ' m_numero_runners bound used by the leader loop.
            For rr As Integer = 1 To m_btmercato.btMarketbook.numberOfRunners

                Dim iBTR As Integer

                Select Case CmbOrdinaTS.SelectedIndex
                    Case 0
                        ' The descending flag is SelectedIndex = 1 for every criterion except
                        ' volume.
                        iBTR = m_btmercato.getiBTRByPosition(rr, STRTG_tipoSelezione.PosBetfair, CmbCrescDecrescTS.SelectedIndex = 1)
                    Case 1
                        iBTR = m_btmercato.getiBTRByPosition(rr, STRTG_tipoSelezione.PosUQS, CmbCrescDecrescTS.SelectedIndex = 1)
                    Case 2

                        ' For volume the flag is passed as SelectedIndex = 0, the opposite choice
                        ' from the other criteria.
                        iBTR = m_btmercato.getiBTRByPosition(rr, STRTG_tipoSelezione.PosVolume, CmbCrescDecrescTS.SelectedIndex = 0)

                    Case 3
                        iBTR = m_btmercato.getiBTRByPosition(rr, STRTG_tipoSelezione.PosQuoteB, CmbCrescDecrescTS.SelectedIndex = 1)
                    Case 4
                        iBTR = m_btmercato.getiBTRByPosition(rr, STRTG_tipoSelezione.PosQuoteP, CmbCrescDecrescTS.SelectedIndex = 1)

                    Case Else

                        ' Entries after index 4 are matched by their text against the resource
                        ' strings for saddle cloth and stall number.
                        If CmbOrdinaTS.SelectedItem = My.Resources.RisorseBT.Saddle_Cloth_Number Then
                            iBTR = m_btmercato.getiBTRByPosition(rr, STRTG_tipoSelezione.SaddleClothNumber, CmbCrescDecrescTS.SelectedIndex = 1)
                        ElseIf CmbOrdinaTS.SelectedItem = My.Resources.RisorseBT.Stall_Number Then
                            iBTR = m_btmercato.getiBTRByPosition(rr, STRTG_tipoSelezione.StallNumber, CmbCrescDecrescTS.SelectedIndex = 1)
                        End If

                End Select


                ' A zero lookup falls back to the identity position, so each slot still gets a
                ' runner index.
                If iBTR = 0 Then iBTR = rr

                m_runnersinordine(rr) = iBTR

            Next


        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try


    End Sub

    Private Sub ctlTraderscopio_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        Try

            'Elimina eventuali detached relativi
            Dim TROVATO As Boolean
            ' Closing a form changes Application.OpenForms, which would break the For Each
            ' enumeration. The scan therefore exits after each close and restarts, until a full
            ' pass finds no window whose rifCTLTS is this control.
            Do

                TROVATO = False

                For Each frmdet As frmDetached In Application.OpenForms.OfType(Of frmDetached)

                    If frmdet.rifCTLTS Is Me Then

                        frmdet.Close()
                        frmdet.Dispose()

                        TROVATO = True

                        Exit For

                    End If

                Next

            Loop While TROVATO

            ' Setting this handled field to Nothing detaches its event handlers from the market
            ' object.
            m_btmercato = Nothing


        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub m_btmercato_VariazioneActiveRunners(ByRef sender As Object) Handles m_btmercato.VariazioneActiveRunners
        ' The ?. operator gives Nothing if the market reference was already cleared by disposal,
        ' and assigning Nothing stores the field type's default.
        m_numero_runners_AWLP = m_btmercato?.numero_runners_AWLP
    End Sub

    Private Sub m_btmercato_OrdineCompletamenteAbbinato(ByRef sender As Object, idScommessa As String, quantitaeseguita As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean) Handles m_btmercato.OrdineCompletamenteAbbinato

        Try

            ' The sound plays only when all of these hold: board mode, more than 5 seconds since
            ' dataCAMBIOSIMULAZIONE, the matched-sound option on, the control visible, and sounds
            ' not globally disabled.
            If m_modotabellone Then

                'suono scommessa abbinata dopo 5 secondi dal cambio simulazione
                Dim reference_m_btmercato As clsBTMercato = sender


                If (Now - dataCAMBIOSIMULAZIONE).TotalSeconds > 5 Then

                    If BTOptions.Suoni.Suono1_matched_MON And Me.Visible Then

                        If Not GLOB_DisabilitaSuoni Then

                            ' The [APPLICATION]\ and [PROGRAMDATA]\ placeholders are expanded to
                            ' the startup and common folders before the existence check. The play
                            ' call repeats the same expansion.
                            If File.Exists(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then

                                ' The event is recorded under key "0"/"ABBTOT" before playback,
                                ' pairing with the GiaSuonatoEvento check on that key with 1000
                                ' passed as its window argument.
                                If Not GiaSuonatoEvento("0", "ABBTOT", 1000) Then
                                    addRegistroSuoni("0", "ABBTOT")
                                    PlayWavAsync(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                                End If

                            End If

                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

#End Region

End Class
