' Reacts to the market object's events (suspended, closed, open, matched-amount increase, new log
' entry) and to the strategy toolbar buttons. The state events all lead into
' VariazioneStatoMercato. It sets the status text, enables the betting controls only while the
' market is OPEN, and then reloads the order, pending and case lists, the grid and the buttons.
' The suspended and closed handlers may first play a configured sound, recorded per event id and
' letter so GiaSuonatoEvento can hold back repeats. Strategy windows sit in myfrmAutomazione,
' indexed by the button's Tag minus one, and are created only on first use.
Imports SyriRen.modMain
Imports MailKit.Search
Imports System.Formats
Imports Betfair.ESAClient.Protocol
Imports Microsoft.Web.WebView2.DevToolsProtocol.EventModels
Imports SyriRen.modProxyBetfairNewton
Imports ScottPlot


Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

#Region "Notifiche button automazione da clsBtMercato"
    ''' <summary>
    ''' Tag holds a 1-based strategy number, so Tag 3 uses slot 2. setMercato runs only when the
    ''' window is first created, so later clicks just show and restore the same instance. Any
    ''' exception is swallowed silently.
    ''' </summary>
    Private Sub TSB_AutomazioneMKT_Click(sender As Object, e As EventArgs) Handles TSB_Strat1.Click, TSB_Strat2.Click, TSB_Strat3.Click, TSB_Strat4.Click, TSB_Strat5.Click
        Try
            If myfrmAutomazione(sender.tag - 1) Is Nothing Then
                myfrmAutomazione(sender.tag - 1) = New frmAutomazioneExec
                myfrmAutomazione(sender.tag - 1).setMercato(m_btmercato, sender.tag)
            End If
            myfrmAutomazione(sender.tag - 1).Show()
            myfrmAutomazione(sender.tag - 1).WindowState = FormWindowState.Normal
            myfrmAutomazione(sender.tag - 1).BringToFront()
            ' In the dark theme the strategy log list is forced to redraw beyond its header.
            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(myfrmAutomazione(sender.tag - 1).lvLogStrategia)
            End If

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Eventi dell'oggetto Mercato"

    ''' <summary>
    ''' Every state handler in this file ends here, so control states always follow the most recent
    ''' status passed in.
    ''' </summary>
    Private Sub VariazioneStatoMercato(nuovostatomercato As MarketStatus)

        Try

            ' SUSPENDED hides the cashout button and total. CLOSED and OPEN clear the orders list
            ' background image. Any other status shows its enum name.
            Select Case nuovostatomercato
                Case MarketStatus.SUSPENDED
                    TSS_StatoMercato.Text = My.Resources.RisorseBT.STATO_MERCATO_SOSPESO
                    TS_BTN_Cashout.Visible = False
                    TSL_CashoutTot.Visible = False
                Case MarketStatus.CLOSED
                    TSS_StatoMercato.Text = My.Resources.RisorseBT.STATO_MERCATO_CHIUSO
                    lvOrdini.BackgroundImage = Nothing
                    lvOrdini.Refresh()
                Case MarketStatus.OPEN
                    TSS_StatoMercato.Text = My.Resources.RisorseBT.STATO_MERCATO_APERTO
                    lvOrdini.BackgroundImage = Nothing
                    lvOrdini.Refresh()
                Case Else
                    TSS_StatoMercato.Text = nuovostatomercato.ToString
            End Select

            ' The in-play label is hidden only when the market is closed. Its separator also needs
            ' the catalogue's turnInPlayEnabled flag.
            TSLINPLAY.Visible = (nuovostatomercato <> MarketStatus.CLOSED)
            TSSEP_INGIOCO.Visible = (m_btmercato.btMarketcatalogue.description.turnInPlayEnabled And (nuovostatomercato <> MarketStatus.CLOSED))
            rbAbbina.Enabled = (nuovostatomercato = MarketStatus.OPEN)
            rbProponi.Enabled = (nuovostatomercato = MarketStatus.OPEN)
            chkSovrascriviB.Enabled = (nuovostatomercato = MarketStatus.OPEN)
            chkSovrascriviP.Enabled = (nuovostatomercato = MarketStatus.OPEN)
            ' Each odds spin editor is usable only when its override checkbox is ticked and the
            ' market is open.
            DUDBanca.Enabled = (chkSovrascriviB.Checked And (nuovostatomercato = MarketStatus.OPEN))
            DUDPunta.Enabled = (chkSovrascriviP.Checked And (nuovostatomercato = MarketStatus.OPEN))
            chkOrdinaGridAuto.Enabled = (nuovostatomercato = MarketStatus.OPEN)
            cmbOrdinaGrid.Enabled = (nuovostatomercato = MarketStatus.OPEN)
            CmbCrescDecresc.Enabled = (nuovostatomercato = MarketStatus.OPEN)
            chkSP.Enabled = (nuovostatomercato = MarketStatus.OPEN)

            ' Pins lblInGioco to the right edge with an 8-pixel margin. The event name is shown
            ' only if it ends left of that label. Example: client width 800 and label width 100
            ' give Left 692, so a name label at Left 10 with Width 700 ends at 710 and is hidden.
            lblInGioco.Left = Me.ClientSize.Width - lblInGioco.Width - 4 - 4
            lblNomeEventoOrario.Visible = (lblInGioco.Left > lblNomeEventoOrario.Left + lblNomeEventoOrario.Width) _
                And (modo_FinMercato = modoFinMercato.normale)
            lblScommesseA.Visible = (Not (nuovostatomercato = MarketStatus.CLOSED) _
                                     And (modo_FinMercato = modoFinMercato.normale Or modo_FinMercato = modoFinMercato.sologriglia))
            lblScommesseE.Visible = (Not (nuovostatomercato = MarketStatus.CLOSED) _
                                     And (modo_FinMercato = modoFinMercato.normale Or modo_FinMercato = modoFinMercato.sologriglia))
            lblScommesseP.Visible = (Not (nuovostatomercato = MarketStatus.CLOSED) _
                                     And (modo_FinMercato = modoFinMercato.normale Or modo_FinMercato = modoFinMercato.sologriglia))


            TSB_Dutching_Button.Enabled = (nuovostatomercato = MarketStatus.OPEN)
            TSB_ScommMulti.Enabled = (nuovostatomercato = MarketStatus.OPEN)

            ' The lists are rebuilt after the control states are set, so they are redrawn against
            ' the new status.
            CompilaLVOrdini(False)
            CompilaLVPending()
            AggiornaCasiSVSP(False)

            griglia.Invalidate()

            valutaPulsantiAttivi()

            HideCosaSuccedeSeLadders()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub

    ''' <summary>
    ''' A sound plays only if sounds are globally enabled, the caller passed suona, the suspension
    ''' sound option is on, and GiaSuonatoEvento with "S" and 3000 reports no earlier play. The play
    ''' is recorded before the file is started.
    ''' </summary>
    Private Sub EventoMercatoDivieneSospeso(ByRef sender As Object, suona As Boolean) Handles m_btmercato.DivieneSospeso
        Try
            If Not GLOB_DisabilitaSuoni Then
                If suona AndAlso modOpzioni.BTOptions.Suoni.Suono4_marketsuspended_MKT AndAlso Not GiaSuonatoEvento(m_btmercato.idEvento, "S", 3000) Then
                    addRegistroSuoni(m_btmercato.idEvento, "S")
                    ' The [APPLICATION]\ and [PROGRAMDATA]\ placeholders in the configured path
                    ' are replaced, and the file must exist before it is played.
                    If IO.File.Exists(modOpzioni.BTOptions.Suoni.FileWav4.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then PlayWavAsync(modOpzioni.BTOptions.Suoni.FileWav4.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                End If
            End If


            ' Any column-1 cell that is not a text cell is replaced with a plain text cell, and
            ' its tooltip is cleared.
            If Not griglia Is Nothing AndAlso griglia.Rows.Count > 0 Then
                For i = 0 To griglia.Rows.Count - 1
                    If Not TypeOf (griglia.Rows(i).Cells(1)) Is DataGridViewTextBoxCell Then
                        griglia.Rows(i).Cells(1) = New DataGridViewTextBoxCell
                        griglia.Rows(i).Cells(1).ToolTipText = ""
                    End If
                Next
            End If


            VariazioneStatoMercato(MarketStatus.SUSPENDED)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ' The failure path still applies the suspended state, so the controls are disabled
            ' even if the sound or grid step threw.
            VariazioneStatoMercato(MarketStatus.SUSPENDED)
        End Try

    End Sub

    ''' <summary>
    ''' The close sound plays only when dastatoprec is true; the rest of the UI teardown runs in
    ''' both cases.
    ''' </summary>
    Private Sub EventoMercatoDivieneChiuso(ByRef sender As Object, dastatoprec As Boolean) Handles m_btmercato.DivieneChiuso
        Try

            If dastatoprec Then
                If Not GLOB_DisabilitaSuoni Then
                    If modOpzioni.BTOptions.Suoni.Suono6_marketclosed_MKT AndAlso Not GiaSuonatoEvento(m_btmercato.idEvento, "C", 3000) Then
                        addRegistroSuoni(m_btmercato.idEvento, "C")
                        If IO.File.Exists(modOpzioni.BTOptions.Suoni.FileWav6.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then PlayWavAsync(modOpzioni.BTOptions.Suoni.FileWav6.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                    End If
                End If
            End If

            CreaSegnaleTSMI.Enabled = False
            lblTempoTrascorso.Text = ""
            ' The tab title uses the order count before lvOrdini is cleared a few lines below, so
            ' it shows how many orders the list held.
            TP_Scommesse.Text = "[" & CStr(lvOrdini.Items.Count) & "] " & My.Resources.RisorseBT.Riepilogo
            ' The video and cashout controls are hidden after the shared state update has run.
            VariazioneStatoMercato(MarketStatus.CLOSED)
            TSB_Video.Visible = False
            TS_BTN_Cashout.Visible = False
            TSL_CashoutTot.Visible = False

            ' svuota ordini in coda e nasconde l'elenco
            lvOrdini.Items.Clear()
            lvOrdini.Visible = False
            ' mostra /commuta pulsante per ordini fuori coda
            TSL_Chiusura.Visible = True

            ' The no-bet text is chosen from the first runner's executed back plus lay totals. A
            ' sum of exactly zero selects it; otherwise the label keeps its existing text.
            If m_btmercato.BTRunner(0).ImportoTotaleOrdiniBExec + m_btmercato.BTRunner(0).ImportoTotaleOrdiniLExec = 0 Then
                TSL_Chiusura.Text = My.Resources.RisorseBT.MERCATO_CHIUSO & " | " & My.Resources.RisorseBT.Nessuna_mia_scommessa
                TSL_Chiusura.Invalidate()
            End If

            AggiornaCasiSVSP(False)

            ' Column 8 becomes the final gross result and column 9 is blanked. Every row gets
            ' "..." and an empty value, batched between BeginUpdate and EndUpdate.
            Me.LVCasi.BeginUpdate()
            Me.LVCasi.Columns(8).Text = My.Resources.RisorseBT.Risultato_Lordo_Finale
            Me.LVCasi.Columns(9).Text = ""  'colonna saldo virtuale

            For Each lvi As ListViewItem In Me.LVCasi.Items
                SetLVSubItem(lvi.SubItems(8), "...", Nothing, modOpzioni.temaSelezionato.listviewTesto, True)
                SetLVSubItem(lvi.SubItems(9), "", Nothing, modOpzioni.temaSelezionato.listviewTesto, True)
            Next
            Me.LVCasi.EndUpdate()

            chkNascondiRisImposs.Enabled = False

            If GLOB_ISTEMASCURO Then
                forzaRidisegnoOltreHeader(lvOrdini)
            End If

            ' The closed orders list is filled here only in simulation mode.
            If ModoSIMULAZIONE Then
                CompilaLVOrdiniChiusi()
            End If
            griglia.Invalidate()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only as an event handler. The status text shows the book's total matched, the time of
    ''' the increase and the increase itself, formatted as currency with BTNUMBERFORMAT. The
    ''' detached ladder window's title is refreshed with the same total.
    ''' </summary>
    Private Sub EventoAvvenutoIncrementoAbbinate(oraincremento As Date, valoreincremento As Decimal) Handles m_btmercato.IncrementoAbbinate
        Try
            If modOpzioni.BTOptions.FinestraMercato.mostraAbbinate Then
                TSS_TotaleAbbinate.Text = String.Format(My.Resources.RisorseBT.Abbinate_Incremento, m_btmercato.btMarketbook.totalMatched.ToString("C2", BTNUMBERFORMAT), FormatDateTime(oraincremento, DateFormat.LongTime), valoreincremento.ToString("C2", BTNUMBERFORMAT))
            End If
            If tabLadder_staccata Then
                If Not m_rifFRMLadderstaccata Is Nothing Then
                    m_rifFRMLadderstaccata.Text = m_btmercato.getTitoloMercato(False) & " | " & m_btmercato.btMarketbook.totalMatched.ToString("C2", BTNUMBERFORMAT)
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the reference makes the title update in EventoAvvenutoIncrementoAbbinate skip the
    ''' detached window.
    ''' </summary>
    Public Sub richiudiFRMLadderstaccata()
        m_rifFRMLadderstaccata = Nothing
    End Sub

    ''' <summary>
    ''' Each log entry from the market is passed straight to addItemLogFMKT.
    ''' </summary>
    Private Sub EventoLogDaMercato(ByRef sender As Object, ele As cl_ElementoLogMercato) Handles m_btmercato.EventoNuovoLog
        addItemLogFMKT(ele)
    End Sub

    ''' <summary>
    ''' The previous-state flag is ignored; reopening only reapplies the OPEN control states.
    ''' </summary>
    Private Sub EventoMercatoDivieneAperto(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_btmercato.DivieneAperto
        VariazioneStatoMercato(MarketStatus.OPEN)
    End Sub
#End Region

End Class
