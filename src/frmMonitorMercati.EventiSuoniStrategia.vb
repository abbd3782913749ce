' Plays configured WAV sounds for goal scored, goal cancelled and imminent start, and updates list
' view columns when the strategy in the currently selected slot changes state or logs text. Each
' handler casts the sender to clsBTMercato, leaves early for markets or slots it does not show,
' and finds the list row either by direct index or by tag lookup. Sounds are played at most once
' per event through the GiaSuonatoEvento check followed by addRegistroSuoni. inizializzaForm takes
' the receiver, fills the list and sets the toolbar, while Load restores the strategy menu and the
' saved size. Every method logs its exceptions through LogError with the current method instead of
' rethrowing.
#Region "Imports"

Imports System.Threading
Imports SyriRen.clsBetfair

#End Region

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

#Region "Variabili"

#End Region

#Region "Funzioni"

    ''' <summary>
    ''' Plays only when the market is flagged for monitoring, the list has rows, the goal option is
    ''' on and the form is visible. If the NotClosed option is set, the market book must also not be
    ''' CLOSED. And and Or evaluate both sides, so the late-bound status is read even when the
    ''' NotClosed option is off.
    ''' </summary>
    Private Sub EventoSuonoGoalSegnatoCalcio(ByRef sender As Object)
        Try
            Dim mercato As clsBTMercato
            mercato = CType(sender, clsBTMercato)
            If Not mercato.monitor OrElse lvmonitor.Items.Count = 0 Then Exit Sub

            If BTOptions.Suoni.Suono7_goal_MON And Me.Visible And _
                (Not BTOptions.Suoni.Suono7_goal_NotClosed Or sender.btMarketbook.status <> MarketStatus.CLOSED) Then
                ' The check and the record use the event id rather than the market id, so goal
                ' notifications from several markets of the same event give a single sound.
                If Not GiaSuonatoEvento(mercato.idEvento, "GOAL", 3000) Then
                    addRegistroSuoni(mercato.idEvento, "GOAL")
                    'in una regata numerata tutte le regate potrebbero dare Goal -> usa solo il suono della prima regata
                    If IO.File.Exists(BTOptions.Suoni.FileWav7.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                        PlayWavAsync(BTOptions.Suoni.FileWav7.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                    End If
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the goal handler with the Suono10 options, FileWav10 and the GOALANN tag, so its
    ''' dedup record is kept apart from the goal one.
    ''' </summary>
    Private Sub EventoSuonoGoalAnnullatoCalcio(ByRef sender As Object)
        Try
            Dim mercato As clsBTMercato
            mercato = CType(sender, clsBTMercato)
            If Not mercato.monitor OrElse lvmonitor.Items.Count = 0 Then Exit Sub

            If BTOptions.Suoni.Suono10_goalann_MON And Me.Visible And _
                (Not BTOptions.Suoni.Suono10_goalann_NotClosed Or sender.btMarketbook.status <> MarketStatus.CLOSED) Then
                If Not GiaSuonatoEvento(mercato.idEvento, "GOALANN", 3000) Then
                    addRegistroSuoni(mercato.idEvento, "GOALANN")
                    'in una regata numerata tutte le regate potrebbero dare Goal -> usa solo il suono della prima regata
                    If IO.File.Exists(BTOptions.Suoni.FileWav10.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                        PlayWavAsync(BTOptions.Suoni.FileWav10.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                    End If
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the goal handlers, this does not check visibility or the closed state. AndAlso tests
    ''' the file before the dedup check, so a missing file never records INI for the event. It
    ''' passes 3 where the goal handlers pass 3000.
    ''' </summary>
    Private Sub EventoSuonoStaPerIniziare(ByRef sender As Object)
        Try
            Dim mercato As clsBTMercato
            mercato = CType(sender, clsBTMercato)
            If Not mercato.monitor OrElse lvmonitor.Items.Count = 0 Then Exit Sub

            If BTOptions.Suoni.Suono9_prossimoinizio_MON AndAlso IO.File.Exists(BTOptions.Suoni.FileWav9.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) AndAlso Not GiaSuonatoEvento(mercato.idEvento, "INI", 3) Then
                addRegistroSuoni(mercato.idEvento, "INI")
                PlayWavAsync(BTOptions.Suoni.FileWav9.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)

        End Try

    End Sub

    ''' <summary>
    ''' Changes from any slot other than m_currentStrategySlot are ignored, so the columns always
    ''' reflect the selected slot.
    ''' </summary>
    Private Sub EventoVariataStrategiaMercato(ByRef sender As Object, ByVal indice1to5 As Integer, ByVal tipovariazione As eventiVariazioneStrategia)
        Try
            If indice1to5 <> m_currentStrategySlot Then Exit Sub

            Dim marketID As String = CType(sender, clsBTMercato).btMarketcatalogue.marketId
            Dim item As ListViewItem
            ' While a removal is running or indexes are not yet refreshed, indiceMonitor may not
            ' match the row position, so the row is found by its marketId tag. Otherwise the
            ' stored index is used directly.
            If m_eliminazioneincorso Or Not m_indiciaggiornati Then item = GetLVItembyTag(lvmonitor, marketID) Else item = lvmonitor.Items(CType(sender, clsBTMercato).indiceMonitor)
            If Not item Is Nothing Then
                Select Case tipovariazione
                    Case eventiVariazioneStrategia.avviata
                        'scrivi stato avviata
                        If COLONNASTATOSTRAT > -1 Then
                            SetLVSubItem(item.SubItems(COLONNASTATOSTRAT), "PLAY", Nothing, temaSelezionato.testoLVverde)
                        End If
                    Case eventiVariazioneStrategia.arrestata
                        If COLONNASTATOSTRAT > -1 Then
                            SetLVSubItem(item.SubItems(COLONNASTATOSTRAT), "STOP", Nothing, temaSelezionato.testoLVrosso)
                        End If
                    Case eventiVariazioneStrategia.caricata
                        ' EsecutoriStrategia is zero-based while slots count from 1, so slot 3
                        ' reads element 2.
                        If DirectCast(sender, clsBTMercato).EsecutoriStrategia(m_currentStrategySlot - 1)(False) IsNot Nothing Then
                            If COLONNASTRAT > -1 Then SetLVSubItem(item.SubItems(COLONNASTRAT), DirectCast(sender, clsBTMercato).EsecutoriStrategia(m_currentStrategySlot - 1)(False).nome)
                        End If
                        ' The slave colouring is refreshed after a load and after a cancellation,
                        ' since both change which markets carry a strategy.
                        Call ColoraMercatiSlave()
                    Case eventiVariazioneStrategia.annullata
                        If COLONNASTRAT > -1 Then SetLVSubItem(item.SubItems(COLONNASTRAT), "")
                        If COLONNASTATOSTRAT > -1 Then SetLVSubItem(item.SubItems(COLONNASTATOSTRAT), "")
                        Call ColoraMercatiSlave()
                End Select
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)

        End Try
    End Sub

    ''' <summary>
    ''' The slot is taken from the executor instead of a parameter, and lines whose executor is not
    ''' in the selected slot are dropped. Only the text is shown; nomeregola is not written.
    ''' </summary>
    Private Sub EventoLogStrategia(ByRef sender As Object, ByRef esecutore As Object, ByVal nomeregola As String, ByVal testo As String)
        Try
            If CType(esecutore, clsEsecutoreStrat).indiceEsecutore1to5 <> m_currentStrategySlot Then Exit Sub

            If COLONNALOGSTRAT > -1 Then
                Dim item As ListViewItem
                ' This uses the same row lookup as EventoVariataStrategiaMercato, but matches the
                ' tag against idMercato.
                If m_eliminazioneincorso Or Not m_indiciaggiornati Then item = GetLVItembyTag(lvmonitor, CType(sender, clsBTMercato).idMercato) Else item = lvmonitor.Items(CType(sender, clsBTMercato).indiceMonitor)
                If Not item Is Nothing Then
                    SetLVSubItem(item.SubItems(COLONNALOGSTRAT), testo)
                End If
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)

        End Try

    End Sub

    ''' <summary>
    ''' Must run before the form is used, since the strategy and sound handlers rely on the list it
    ''' fills. The label shows the refresh period in milliseconds with no decimals: 0.2 seconds
    ''' becomes "200 ms". It uses the stream frequency in ESA mode and the monitor frequency
    ''' otherwise.
    ''' </summary>
    Public Sub inizializzaForm(ByRef ricevitore As cl_ricevitoreRIS)
        Try
            m_ricevitoreRis = ricevitore
            If BTOptions.Betfair.modoESA Then
                TSS_lblTimer.Text = My.Resources.RisorseBT.Monitor_freq & ": " & FormatNumber(BTOptions.Betfair.UPDATEBOOKFREQUENCYSTREAM * 1000, 0) & " ms"
            Else
                TSS_lblTimer.Text = My.Resources.RisorseBT.Monitor_freq & ": " & FormatNumber(UPDATEBOOKFREQUENCYNGMONITOR * 1000, 0) & " ms"
            End If
            MonitorAggiornaLista()
            TSB_ApriMercato.Enabled = False
            ' The INI default "0" converts to False, so the form is not topmost unless the setting
            ' says otherwise.
            TSB_OnTop.Checked = CBool(leggiChiaveINI("TopMostForms", MONITORSECT, "0"))
            Me.TopMost = TSB_OnTop.Checked
            TSL_AutoRemove_Descr.Visible = BTOptions.Trading.AutoDelMonitorClosed
            If BTOptions.Trading.AutoDelMonitorClosed Then
                ' The auto-removal label appears only when auto-deletion of closed markets is on,
                ' and shows the configured minutes.
                TSL_AutoRemove_Descr.Text = String.Format(My.Resources.RisorseBT.Rimozione_Automatica_Mkt_Chiusi, BTOptions.Trading.AutoDelMonitorClosedMin.ToString)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)

        End Try
    End Sub

    ''' <summary>
    ''' Builds the strategy menu from the common strategies folder, then restores the saved size.
    ''' The current size is the INI default, and any value of zero or less leaves the designer size
    ''' unchanged.
    ''' </summary>
    Private Sub frmMonitorMercati_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CreaMenuCartellaStrategie(GLOBAL_cartellafilescomuni & GLOB_STRATEGIES_FOLDER_NAME, MenuStrategie.Items)
            Dim lwidth, lheight As Integer

            'dimensioni 
            lwidth = BTCint(leggiChiaveINI(MONITORSECT, "FormWidth", Me.Width.ToString))
            If lwidth > 0 Then Me.Width = lwidth
            lheight = BTCint(leggiChiaveINI(MONITORSECT, "FormHeight", Me.Height.ToString))
            If lheight > 0 Then Me.Height = lheight

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod
            LogError(ex, metodo)

        End Try
    End Sub

#End Region

End Class
