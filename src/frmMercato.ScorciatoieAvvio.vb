' Turns configured keyboard shortcuts into actions on the market form, restores saved market
' settings when the form loads, and handles several small control events. Most shortcuts call
' PerformClick on an existing toolbar, menu or button item, so a shortcut runs the same Click
' handler as the control. On load, INI values set checkbox states, sort options, override odds and
' traderscope toggles. The immediate-strategy buttons are then configured and the monitor list is
' built. The odds edit boxes filter keystrokes and correct invalid text to the nearest valid odds.
' Order confirmations raised by m_btmercato update the log list and refresh the pending orders.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports Betfair.ESAClient.Authentication

Partial Public Class frmMercato
    Inherits Form

    ''' <summary>
    ''' gestione di shortcut per funzionalita globali
    ''' </summary>
    Private Sub frmMercato_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Each branch compares the full KeyData, which is the key plus its modifiers, with the
        ' shortcut configured for one tag. The first matching branch wins, so if two tags share a
        ' combination only the earlier one fires. Handled is set only when a branch matches, so
        ' other keys pass through unchanged.
        Try
            If e.KeyData = BTOptions.getShortcutByTag("Mkt_AddMarketToMonitor").getKeys Then
                TSB_AddMonitorMercati.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_AddMarketToFav").getKeys Then
                BtnPreferiti.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_LadderCenter").getKeys Then
                TSB_Centra.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_Detach").getKeys Then
                BtnWindowDetach.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_SaveLog").getKeys Then
                TSB_SalvaLog.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_BackDutching").getKeys Then
                DutchingPuntaToolStripMenuItem.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_LayDutching").getKeys Then
                DutchingBancaToolStripMenuItem.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_Chart").getKeys Then
                GraficiMercatoToolStripMenuItem.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_CandleStickChart").getKeys Then
                CandlestickSelezioniToolStripMenuItem.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_MultiBack").getKeys Then
                PuntaMultiplaToolStripMenuItem.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_MultiLay").getKeys Then
                BancaMultiplaToolStripMenuItem.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_MyBets").getKeys Then
                TSB_Abbinate.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_CancelAllBets").getKeys Then
                ' Both sides are cancelled over 1.01 to 1000, the lowest and highest Betfair odds.
                m_btmercato.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000, 0, "")
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_CancelAllTradeBets").getKeys Then
                ' Pending trade orders on both sides are removed across the same 1.01 to 1000 odds
                ' span.
                m_btmercato.DeletePendingOrder("", True, STRTG_tipoLato.Entrambi, -1, 1.01D, 1000, False)
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_GoToEvent").getKeys Then
                ' The null-conditional call does nothing if the events form is not open, but the
                ' key is still marked as handled.
                GLOB_frmeventi?.SR_SelezionaEventoInLista(m_btmercato.idEvento)
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_CashoutTot").getKeys Then
                ' Cashout runs only while its toolbar button is enabled, so the shortcut follows
                ' the button's state. The key is consumed either way.
                If TS_BTN_Cashout.Enabled Then m_btmercato.DoCashoutTotale(BTOptions.CashOut.TipoQuotaCashout, Me)
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_Ladders_Footer_ON").getKeys Then
                MostraBarraInferiorePerTutteLeLadderToolStripMenuItem.PerformClick()
                e.Handled = True

            ElseIf e.KeyData = BTOptions.getShortcutByTag("Mkt_Ladders_Footer_OFF").getKeys Then
                NascondiBarraInferiorePerTutteLeLadderToolStripMenuItem.PerformClick()
                e.Handled = True
            End If

        Catch ex As Exception
            ' Any failure is logged and shown as a warning, so it does not escape the key event.
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            LogError(ex, mb)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
        End Try

    End Sub

    Private Sub VaiAlleventoNelSelettoreRapidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TSMI_VaiEvento.Click
        Try
            GLOB_frmeventi?.SR_SelezionaEventoInLista(m_btmercato.idEvento)

        Catch ex As Exception
            ' Exceptions are caught and stop here, so a failed selection does not propagate out of
            ' the menu click.
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            Dim methodName As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
        End Try

    End Sub

    Private Sub btnCompetizione_MouseDown(sender As Object, e As MouseEventArgs) Handles btnCompetizione.MouseDown
        Try
            ' This runs on MouseDown, not Click. The middle button always jumps to the event in
            ' the selector. For sport id "1", the other buttons open the tipster view with the
            ' event name. For any other sport they also jump to the event.
            If e.Button = MouseButtons.Middle Then
                GLOB_frmeventi?.SR_SelezionaEventoInLista(m_btmercato.idEvento)
            ElseIf m_btmercato.idSport = "1" Then
                'tipster
                showTipster(m_btmercato.idEvento, m_btmercato.btMarketcatalogue.event.name, True)
            Else
                GLOB_frmeventi?.SR_SelezionaEventoInLista(m_btmercato.idEvento)
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            Dim methodName As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
        End Try

    End Sub


    Private Sub chkNascondiRisImposs_CheckedChanged(sender As Object, e As EventArgs) Handles chkNascondiRisImposs.CheckedChanged
        ' The cases list is refreshed with the new filter. In the dark theme, the area below the
        ' header is then repainted explicitly.
        AggiornaCasiSVSP(True)

        If GLOB_ISTEMASCURO Then
            Call forzaRidisegnoOltreHeader(LVCasi)
        End If
    End Sub

    Private Sub frmMercato_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' INI values come back as strings and are converted implicitly, with "1" meaning
            ' enabled. A non-numeric or out-of-range stored value throws. The Catch then skips
            ' every later step, including the strategy buttons and the monitor list.
            Dim v As Integer = leggiChiaveINI(MKTCONFIGSECTION, "NascondiImpossibili", "0")
            If v = 1 Then
                ' Setting Checked raises the checkbox handlers. For example, a saved "1" for
                ' SovrascriviQuotaPunta enables DUDPunta and colours the box gold.
                chkNascondiRisImposs.Checked = True
            End If

            v = leggiChiaveINI(MKTCONFIGSECTION, "NascondiPerdenti", "0")
            If v = 1 Then
                chkHideLosers.Checked = True
            End If

            v = leggiChiaveINI(MKTCONFIGSECTION, "SovrascriviQuotaPunta", "0")
            If v = 1 Then
                chkSovrascriviP.Checked = True
            End If

            v = leggiChiaveINI(MKTCONFIGSECTION, "SovrascriviQuotaBanca", "0")
            If v = 1 Then
                chkSovrascriviB.Checked = True
            End If

            'Auto sort
            v = leggiChiaveINI(MKTCONFIGSECTION, "AutoSortGrid", "0")
            If v = 1 Then
                Me.chkOrdinaGridAuto.Checked = True
            End If

            v = leggiChiaveINI(MKTCONFIGSECTION, "AutoSortGridParameter", "0")
            ' The stored sort index is applied only when it is below the item count.
            If v < cmbOrdinaGrid.Items.Count Then
                cmbOrdinaGrid.SelectedIndex = v
            End If

            CmbCrescDecresc.SelectedIndex = leggiChiaveINI(MKTCONFIGSECTION, "AutoSortGridAscDesc", "0")

            'sp
            If m_btmercato.btMarketcatalogue.description.bspMarket Then
                ' The SP option is restored only for markets that support BSP. Otherwise the box
                ' keeps its designer state.
                Me.chkSP.Checked = leggiChiaveINI(MKTCONFIGSECTION, "SPEnabled", "0") = "1"
            End If

            'UDQuotaPunta
            If eQuotaValida(leggiChiaveINI(MKTCONFIGSECTION, "QuotaPuntaSovr", "1000"), m_btmercato.RigaLadderMax = 349) Then
                ' Saved override odds are applied only if eQuotaValida accepts them. It receives
                ' the same RigaLadderMax = 349 flag used by every odds check in this file. The
                ' back default is 1000.
                Me.DUDPunta.SelectedItem = leggiChiaveINI(MKTCONFIGSECTION, "QuotaPuntaSovr", "1000")
            End If
            'UDQuotaBanca
            If eQuotaValida(leggiChiaveINI(MKTCONFIGSECTION, "QuotaBancaSovr", 1.01.ToString("#.##", BTNUMBERFORMAT)), m_btmercato.RigaLadderMax = 349) Then
                ' The lay default 1.01 is formatted with BTNUMBERFORMAT, so it reads "1.01" or
                ' "1,01" to match the separator the edit boxes expect.
                DUDBanca.SelectedItem = leggiChiaveINI(MKTCONFIGSECTION, "QuotaBancaSovr", 1.01.ToString("#.##", BTNUMBERFORMAT))
            End If

            'traderscope
            With CtlTraderscopio1
                ' Each traderscope toggle is on only when its stored value converts to 1.
                .TSB_MQP.Checked = CInt(leggiChiaveINI(MKTCONFIGSECTION, "TraderscopeBBP", "0")) = 1
                .TSB_MQB.Checked = CInt(leggiChiaveINI(MKTCONFIGSECTION, "TraderscopeBLP", "0")) = 1
                .TSB_Percent.Checked = CInt(leggiChiaveINI(MKTCONFIGSECTION, "TraderscopePerc", "0")) = 1
                .TSB_Invert.Checked = CInt(leggiChiaveINI(MKTCONFIGSECTION, "TraderscopeInvert", "0")) = 1
            End With

            ' This needs m_btmercato's strategy executors, so it runs after the settings are read.
            ' It is public so it can be called again to refresh the buttons.
            setButtonsStrategieImmediate()

            'inizio gesione linee tendenza
            myfrmsCandleStick = New List(Of frmCandleStickChart)

            CreaListaMercatiMonitor()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            LogError(ex, mb)
        End Try

    End Sub

    Public Sub setButtonsStrategieImmediate()
        Try
            Dim i As Integer
            Dim strtoolstripitem As ToolStripButton
            ' Slots 1 to 5 of the immediate-strategy arrays map one-to-one onto TSB_SI1 to
            ' TSB_SI5.
            For i = 1 To 5
                strtoolstripitem = Nothing
                Select Case i
                    Case 1 : strtoolstripitem = TSB_SI1
                    Case 2 : strtoolstripitem = TSB_SI2
                    Case 3 : strtoolstripitem = TSB_SI3
                    Case 4 : strtoolstripitem = TSB_SI4
                    Case 5 : strtoolstripitem = TSB_SI5
                End Select

                ' Each button starts hidden. It becomes visible only if its slot has a non-empty
                ' path, the file exists and the StartSel flag for the slot is False.
                strtoolstripitem.Visible = False

                If GLOB_strategieImmediate(i) IsNot Nothing Then
                    If GLOB_strategieImmediate(i).Length > 0 Then
                        If IO.File.Exists(GLOB_strategieImmediate(i)) Then
                            If GLOB_strategieImmediateStartSel(i) = False Then
                                strtoolstripitem.Visible = True

                                Dim started As Boolean = False

                                For Each es As clsEsecutoreStrat In m_btmercato.EsecutoriStrategia
                                    If es IsNot Nothing Then
                                        If es.Strategia(False) IsNot Nothing Then
                                            ' File names are compared case-insensitively. A slot
                                            ' whose file differs from a running executor's file
                                            ' only in case still counts as started.
                                            If es.Strategia(False).FileName.ToLower = GLOB_strategieImmediate(i).ToLower Then
                                                started = True
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next

                                ' The button is enabled only when at least one strategy slot is
                                ' free and the same file is not already running. With zero free
                                ' slots, or a matching executor, it stays visible but disabled.
                                strtoolstripitem.Enabled = m_btmercato.ContaSlotStrategieVuoti > 0 And started = False
                                strtoolstripitem.ToolTipText = GLOB_strategieImmediateNome(i)
                                ' Tag keeps the strategy path for the button's click handling, and
                                ' the tooltip shows the configured name.
                                strtoolstripitem.Tag = GLOB_strategieImmediate(i)
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            Dim methodName As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
        End Try
    End Sub

    Private Sub chkSovrascriviP_CheckedChanged(sender As Object, e As EventArgs) Handles chkSovrascriviP.CheckedChanged
        ' The odds box can be edited only while its override is checked. Gold marks an active
        ' override.
        DUDPunta.Enabled = chkSovrascriviP.Checked
        If chkSovrascriviP.Checked Then
            chkSovrascriviP.BackColor = Color.Gold
        Else
            chkSovrascriviP.BackColor = Color.Transparent
        End If
    End Sub

    Private Sub chkSovrascriviB_CheckedChanged(sender As Object, e As EventArgs) Handles chkSovrascriviB.CheckedChanged
        DUDBanca.Enabled = chkSovrascriviB.Checked
        If chkSovrascriviB.Checked Then
            chkSovrascriviB.BackColor = Color.Gold
        Else
            chkSovrascriviB.BackColor = Color.Transparent
        End If
    End Sub

    Private Sub DUD_Enter(sender As Object, e As EventArgs) Handles DUDPunta.Enter, DUDBanca.Enter
        ' Controls(1) of a DomainUpDown is its text editor. Selecting all of it on entry lets
        ' typing replace the whole value.
        CType(sender.Controls(1), TextBox).SelectionStart = 0
        CType(sender.Controls(1), TextBox).SelectionLength = CType(sender.Controls(1), TextBox).Text.Length
    End Sub

    Private Sub DUD_Validating(sender As Object, e As CancelEventArgs) Handles DUDPunta.Validating, DUDBanca.Validating
        Try
            ' Invalid text is replaced by the nearest valid odds. e.Cancel keeps focus in the box
            ' so the user sees the correction.
            If Not eQuotaValida(sender.text, m_btmercato.RigaLadderMax = 349) Then
                sender.Text = QuotaValidaPiuVicina(ValoreDecDaTXT(sender.text), m_btmercato.RigaLadderMax = 349)
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            Dim methodName As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
        End Try
    End Sub

    Private Sub DUDBanca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DUDBanca.KeyPress, DUDPunta.KeyPress
        Try
            ' In VB, And binds tighter than Or. The warning therefore fires for "." when the
            ' separator is ",", or for "," when it is ".".
            If CStr(e.KeyChar) = "." And BTNUMBERFORMAT.NumberDecimalSeparator = "," Or
            CStr(e.KeyChar) = "," And BTNUMBERFORMAT.NumberDecimalSeparator = "." Then
                ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
            End If

            If CStr(e.KeyChar) = vbCr Then
                ' Enter validates the current text through ValidaUDQuota with the same ladder
                ' flag.
                ValidaUDQuota(sender, m_btmercato.RigaLadderMax = 349)
            ElseIf Not (IsNumeric(e.KeyChar) Or CStr(e.KeyChar) = BTNUMBERFORMAT.NumberDecimalSeparator Or CStr(e.KeyChar) = ControlChars.Back) Then
                e.Handled = True
            End If

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            Dim methodName As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
        End Try
    End Sub

    Private Sub AscendenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AscendenteToolStripMenuItem.Click
        ' The two menu items work as a mutually exclusive pair for the sort direction.
        AscendenteToolStripMenuItem.Checked = True
        DiscendenteToolStripMenuItem.Checked = False
    End Sub

    Private Sub DiscendenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiscendenteToolStripMenuItem.Click
        AscendenteToolStripMenuItem.Checked = False
        DiscendenteToolStripMenuItem.Checked = True
    End Sub

    Private Sub BtnCloseStakes_Click(sender As Object, e As EventArgs) Handles BtnCloseStakes.Click
        Try
            ' The menu check and the saved option are cleared together with hiding the panel, so
            ' all three stay in step. The controls are then laid out again without the panel.
            PulsantiStakeGrigliaToolStripMenuItem.Checked = False
            BTOptions.TradingGrid.PulsStake = False
            PanelStakeGriglia.Visible = False
            RiposizionaControlliForm()
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            Dim methodName As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
        End Try
    End Sub

    Private Sub m_btmercato_EventoOrdineConfermato(ByRef sender As Object, id As String, buonfine As Boolean, idbf As String) Handles m_btmercato.EventoOrdineConfermato
        Try
            Dim lvi As ListViewItem = Nothing
            ' The log row is found by its Tag, which equals the order id. If no row matches, only
            ' the pending list is refreshed.
            lvi = GetLVItembyTag(lvLog, id)

            If lvi IsNot Nothing Then
                If buonfine Then
                    ' On success, column 4 gets the confirmation time and column 5 gets the
                    ' Betfair id, both in green. On failure, only column 4 changes, to the failed
                    ' text in red.
                    SetLVSubItem(lvi.SubItems(4), Now.ToString("G", BTDATEFORMAT), temaSelezionato.testoLVverde, Nothing, False)
                    SetLVSubItem(lvi.SubItems(5), idbf, temaSelezionato.testoLVverde, Nothing, False)
                Else
                    SetLVSubItem(lvi.SubItems(4), My.Resources.RisorseBT.Fallito, temaSelezionato.testoLVrosso, Nothing, False)
                End If
            End If

            ' Pending orders are rebuilt after every confirmation, whether it succeeded or failed.
            CompilaLVPending()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod
            Dim methodName As String = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray()))
        End Try
    End Sub

    Private Sub lvLog_MouseDown(sender As Object, e As MouseEventArgs) Handles lvLog.MouseDown
        ' Clicking the log brings this market window forward and gives it focus.
        Me.BringToFront() : Me.Focus()
    End Sub

End Class
