' Keeps the market monitor list view in step with the global market list and reacts to events
' raised by the monitored markets. MonitorAggiornaLista adds one row for each monitored market
' that has no row yet, fills its fixed columns, subscribes the form's handlers to that market and
' then runs the book handler once. After that the handlers update single rows, finding each one
' either by the stored indiceMonitor or by searching on the row tag when indices may be stale.
' m_aggiornandolista stops the refresh from running twice at once, and m_prenotati_totali is
' raised both by each refresh and by the bets-changed event.
Imports SyriRen.modApiBetfairNG
Imports SyriRen.modApiBetfairESAAuth
Imports SyriRen.modPDB
Imports SyriRen.modStrategie
Imports BetfairESA
Imports Betfair.ESA
Imports System.Math
Imports Newtonsoft.Json.Linq
Imports SyriRen.modApiBetfairRace
Imports Flee.PublicTypes

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

#Region "CONSTANTS"

#End Region

#Region "GLOBAL VARS"
#End Region

#Region "DESIGNER GENERATED"
#End Region

#Region "PRIVATE VARS"

    ''' <summary>
    ''' True while MonitorAggiornaLista is filling rows; a call made in that window returns False at
    ''' once and touches nothing. It is cleared on both the normal and the exception path.
    ''' </summary>
    Private m_aggiornandolista As Boolean

    ''' <summary>
    ''' Set to True after every list refresh and on every bets-changed event from a market; nothing
    ''' in this file sets it back to False.
    ''' </summary>
    Private m_prenotati_totali As Boolean

    'STANDARD
#End Region

#Region "EVENTI"

    ''' <summary>
    ''' Plays the fully-matched sound for a monitored market. Every condition must hold: more than 5
    ''' seconds since dataCAMBIOSIMULAZIONE, the option enabled with the form visible, sounds not
    ''' disabled globally, the resolved wav file present, and no "ABBTOT" sound already registered
    ''' within the 1000 window checked by GiaSuonatoEvento.
    ''' </summary>
    Private Sub EventoOrdineComplAbb(ByRef sender As Object, idscommessa As String, quantitaeseguita As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean)
        Try
            If Not CType(sender, clsBTMercato).monitor OrElse lvmonitor.Items.Count = 0 Then
                Return
            End If
            ' The "[APPLICATION]\" and "[PROGRAMDATA]\" tokens are replaced by the startup and
            ' common folders; the same expression is built again for playback, so both must stay
            ' identical.
            If (Now - dataCAMBIOSIMULAZIONE).TotalSeconds > 5 AndAlso (BTOptions.Suoni.Suono1_matched_MON And Visible) AndAlso Not GLOB_DisabilitaSuoni AndAlso IO.File.Exists(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) AndAlso Not GiaSuonatoEvento("0", "ABBTOT", 1000) Then
                ' Registering before playing means a burst of fills on several markets produces
                ' one sound, because the next event finds this entry inside the window.
                addRegistroSuoni("0", "ABBTOT")
                PlayWavAsync(BTOptions.Suoni.FileWav1.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Same gating as the full-match handler, but with option Suono8 and file 8, under its own
    ''' "ABBPARZ" key, so a partial and a full match can each sound inside the same window.
    ''' </summary>
    Private Sub EventoOrdineParzlAbb(ByRef sender As Object, idscommessa As String, quantitaeseguita As Decimal, quantitarimanente As Decimal, quota As Decimal, idrunner As Integer, latoback As Boolean)
        Try
            If Not CType(sender, clsBTMercato).monitor OrElse lvmonitor.Items.Count = 0 Then
                Return
            End If
            If (Now - dataCAMBIOSIMULAZIONE).TotalSeconds > 5 AndAlso Not GLOB_DisabilitaSuoni AndAlso (BTOptions.Suoni.Suono8_partmatched_MON And Visible) AndAlso IO.File.Exists(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) AndAlso Not GiaSuonatoEvento("0", "ABBPARZ", 1000) Then
                addRegistroSuoni("0", "ABBPARZ")
                PlayWavAsync(BTOptions.Suoni.FileWav8.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the market's race status into its column, doing nothing when that column is not shown
    ''' (COLONNARACESTATUS is -1).
    ''' </summary>
    Private Sub EventoRaceStatusChanged(ByRef sender As Object)
        Try
            If COLONNARACESTATUS > -1 Then
                Dim mercato As clsBTMercato = CType(sender, clsBTMercato)
                If Not mercato.monitor OrElse lvmonitor.Items.Count = 0 Then
                    Return
                End If
                Dim lvi As ListViewItem
                ' indiceMonitor is only reliable while no deletion is running and the indices have
                ' been refreshed; otherwise the row is found by a tag search, which is slower but
                ' not affected by shifted positions.
                If m_eliminazioneincorso Or Not m_indiciaggiornati Then
                    lvi = GetLVItembyTag(lvmonitor, mercato.idMercato)
                Else
                    lvi = lvmonitor.Items(mercato.indiceMonitor)
                End If
                If lvi IsNot Nothing Then
                    ' OFF is highlighted with a light green background and black text; every other
                    ' status uses the theme's list colours, so an earlier highlight is cleared
                    ' when the status changes.
                    SetLVSubItem(lvi.SubItems(COLONNARACESTATUS), mercato.MKT_RaceStatus.ToString(),
                                 CType(IIf(mercato.MKT_RaceStatus = RaceStatus.OFF, Color.LightGreen, temaSelezionato.listvwSfondo), Color),
                                 CType(IIf(mercato.MKT_RaceStatus = RaceStatus.OFF, Color.Black, temaSelezionato.listviewTesto), Color), False)
                End If
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the market's wl flag as a "W" marker inside the string kept in the date sub-item's
    ''' Tag. Other letters in that tag are left in place.
    ''' </summary>
    Private Sub EventoCambiatoStatoWL(ByRef sender As Object)
        Try
            Dim mercato As clsBTMercato = CType(sender, clsBTMercato)
            If Not mercato.monitor OrElse lvmonitor.Items.Count = 0 Then
                Return
            End If
            Dim lvi As ListViewItem
            If m_eliminazioneincorso Or Not m_indiciaggiornati Then
                lvi = GetLVItembyTag(lvmonitor, mercato.idMercato)
            Else
                lvi = lvmonitor.Items(mercato.indiceMonitor)
            End If
            If mercato.wl Then
                ' The Contains check keeps the marker to one "W", so repeated true events do not
                ' build "WW".
                If Not lvi.SubItems(1).Tag.Contains("W") Then
                    lvi.SubItems(1).Tag &= "W"
                End If
            ElseIf lvi.SubItems(1).Tag.Contains("W") Then
                ' Replace removes every "W" in the tag, not only the one added here.
                lvi.SubItems(1).Tag = lvi.SubItems(1).Tag.Replace("W", "")
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Only raises the flag; no work is done here on the event itself.
    ''' </summary>
    Private Sub EventoCambiateScommesseMercato()
        m_prenotati_totali = True
    End Sub

#End Region

#Region "PROPIETA"
#End Region

#Region "METODI"


#Region "DOWNLOAD"

    ''' <summary>
    ''' Last NG monitor update frequency shown in the status bar. The label is rewritten only when
    ''' UPDATEBOOKFREQUENCYNGMONITOR differs from it, for example a change from 0.5 to 0.25 shows
    ''' "250 ms".
    ''' </summary>
    Private m_lastupdatefreq As Decimal

#End Region

#Region "LISTA MERCATI"

    ''' <summary>
    ''' Returns False only when a refresh is already running, and True otherwise, including after an
    ''' exception. Rows that already exist are left untouched, so a market added between two calls
    ''' gets a row while the others keep their current contents.
    ''' </summary>
    Public Function MonitorAggiornaLista() As Boolean
        Try
            If m_aggiornandolista Then
                Return False
            End If
            m_aggiornandolista = True
            If cmbSelezioni.Visible Then
                cmbSelezioni.Hide()
            End If

            ' Only markets whose monitor flag is set are considered; a market with that flag
            ' cleared is skipped here but its existing row is not removed.
            For Each mercato As clsBTMercato In BTListaMercati.FindAll(Function(m) m.monitor)
                With mercato
                    Dim lvi As ListViewItem = GetLVItembyTag(lvmonitor, .idMercato)
                    If lvi Is Nothing Then
                        lvi = lvmonitor.Items.Add("")
                        ' The index is saved for the fast lookup in the event handlers. It stays
                        ' correct only until rows are removed, which is why those handlers switch
                        ' to a tag search during deletion.
                        .indiceMonitor = lvi.Index
                        lvi.Tag = .btMarketcatalogue.marketId
                        lvi.UseItemStyleForSubItems = False
                        ' A new ListViewItem already has sub-item 0, so this adds Columns.Count -
                        ' 1 more; with 10 columns it adds 9, making indexes 0 to 9 valid for the
                        ' fixed and optional columns below.
                        For i As Integer = 1 To lvmonitor.Columns.Count - 1
                            lvi.SubItems.Add("")
                        Next
                        lvi.SubItems(0).Text = .btMarketcatalogue.[event].name
                        lvi.SubItems(3).Text = .btMarketcatalogue.marketName
                        lvi.SubItems(1).Text = .btMarketcatalogue.marketStartTime.ToLocalTime().ToString("g", BTDATEFORMAT)
                        ' Starting with an empty string lets the "W" marker code append to it and
                        ' call Contains on it.
                        lvi.SubItems(1).Tag = ""
                        lvi.SubItems(2).Tag = .idSport
                        lvi.SubItems(0).Tag = .btMarketcatalogue.[event].id
                        lvi.SubItems(3).Tag = .btMarketcatalogue.marketId

                        ' For sports with country support, a competition-derived image is used
                        ' only when the event has an empty country code and a competition exists;
                        ' otherwise the country code is the key. Other sports get the sport's own
                        ' image.
                        If getNazioniSupportateBySportID(.idSport) Then
                            If .btMarketcatalogue.competition IsNot Nothing AndAlso .btMarketcatalogue.[event].countryCode = "" Then
                                lvi.ImageKey = GetImageKeyFromCompetition(.btMarketcatalogue.competition.name)
                            Else
                                lvi.ImageKey = .btMarketcatalogue.[event].countryCode
                            End If
                        Else
                            lvi.ImageKey = getImageKeyBySportID(.idSport)
                        End If

                        ' Closed markets with a recorded closing date get their final columns. An
                        ' "x" in a column's Tag marks that value as final so that later passes do
                        ' not rewrite it.
                        If .btMarketbook IsNot Nothing AndAlso .btMarketbook.status = MarketStatus.CLOSED AndAlso .MKT_datachiusura <> Date.MinValue Then
                            If COLONNADATACH > -1 Then
                                SetLVSubItem(lvi.SubItems(COLONNADATACH), .MKT_datachiusura.ToString("G", BTDATEFORMAT), Nothing, Nothing, False)
                            End If
                            If COLONNAWINNER > -1 AndAlso lvi.SubItems(COLONNAWINNER).Tag <> "x" AndAlso .GetNomiVincitori().Length > 0 Then
                                SetLVSubItem(lvi.SubItems(COLONNAWINNER), .GetNomiVincitori(), Nothing, Nothing, False)
                                lvi.SubItems(COLONNAWINNER).Tag = "x"
                            End If
                            If COLONNAPL > -1 AndAlso lvi.SubItems(COLONNAPL).Tag <> "x" Then
                                ' When final P/L has been read and bets were matched, a positive
                                ' gross value is shown net only if the PLNETTO option is set. For
                                ' example, a gross of 10 with a multiplier of 0.95 shows 9.50,
                                ' while a loss is always shown gross. The colour always comes from
                                ' the gross figure.
                                If .LettiPLFinali Then
                                    If .MKT_TotMyBetsMatched > 0 Then
                                        If .MKT_Chiuso_PL_Lordo > 0 And BTOptions.Generale.PLNETTO Then
                                            SetLVSubItem(lvi.SubItems(COLONNAPL), (.MKT_Chiuso_PL_Lordo * .MoltiplicatoreCommissioni).ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, getColorFromDecimal(.MKT_Chiuso_PL_Lordo, False), True)
                                        Else
                                            SetLVSubItem(lvi.SubItems(COLONNAPL), .MKT_Chiuso_PL_Lordo.ToString("C2", BTNUMBERFORMAT), temaSelezionato.listvwSfondo, getColorFromDecimal(.MKT_Chiuso_PL_Lordo, False), True)
                                        End If
                                    End If
                                    ' The column is marked final even with no matched bets, so it
                                    ' stays blank.
                                    lvi.SubItems(COLONNAPL).Tag = "x"
                                ElseIf .MKT_TotMyBetsMatched > 0 Then
                                    ' A failed read shows "?" and is marked final. Otherwise "..."
                                    ' is shown without the mark, so a later pass can replace it
                                    ' with the figure.
                                    If .FallitaLetturaPLFinali Then
                                        SetLVSubItem(lvi.SubItems(COLONNAPL), "?", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                                        lvi.SubItems(COLONNAPL).Tag = "x"
                                    Else
                                        SetLVSubItem(lvi.SubItems(COLONNAPL), "...", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                                    End If
                                End If
                            End If
                        End If

                        ' Same "W" marker logic as EventoCambiatoStatoWL, but with a Nothing check
                        ' on the tag.
                        If mercato.wl Then
                            If Not lvi.SubItems(1).Tag.Contains("W") Then
                                lvi.SubItems(1).Tag &= "W"
                            End If
                        ElseIf lvi.SubItems(1).Tag IsNot Nothing AndAlso lvi.SubItems(1).Tag.Contains("W") Then
                            lvi.SubItems(1).Tag = lvi.SubItems(1).Tag.Replace("W", "")
                        End If

                        ' Columns SEL1 to SEL5 show the manual selections of the strategy in the
                        ' current slot. The slot number is 1-based while EsecutoriStrategia is
                        ' indexed from 0, hence the -1. An index of 0 or less, or no executor in
                        ' that slot, leaves the column blank.
                        If .HaStrategiaApplicata(False) Then
                            If COLONNASEL1 > -1 Then
                                If .EsecutoriStrategia(m_currentStrategySlot - 1)(False) IsNot Nothing AndAlso .EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(1) > 0 Then
                                    SetLVSubItem(lvi.SubItems(COLONNASEL1), .getNomeSelezioneWHDaId(.EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(1), 0), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                Else
                                    SetLVSubItem(lvi.SubItems(COLONNASEL1), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                End If
                            End If
                            If COLONNASEL2 > -1 Then
                                If .EsecutoriStrategia(m_currentStrategySlot - 1)(False) IsNot Nothing AndAlso .EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(2) > 0 Then
                                    SetLVSubItem(lvi.SubItems(COLONNASEL2), .getNomeSelezioneWHDaId(.EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(2), 0), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                Else
                                    SetLVSubItem(lvi.SubItems(COLONNASEL2), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                End If
                            End If
                            If COLONNASEL3 > -1 Then
                                If .EsecutoriStrategia(m_currentStrategySlot - 1)(False) IsNot Nothing AndAlso .EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(3) > 0 Then
                                    SetLVSubItem(lvi.SubItems(COLONNASEL3), .getNomeSelezioneWHDaId(.EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(3), 0), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                Else
                                    SetLVSubItem(lvi.SubItems(COLONNASEL3), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                End If
                            End If
                            If COLONNASEL4 > -1 Then
                                If .EsecutoriStrategia(m_currentStrategySlot - 1)(False) IsNot Nothing AndAlso .EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(4) > 0 Then
                                    SetLVSubItem(lvi.SubItems(COLONNASEL4), .getNomeSelezioneWHDaId(.EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(4), 0), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                Else
                                    SetLVSubItem(lvi.SubItems(COLONNASEL4), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                End If
                            End If
                            If COLONNASEL5 > -1 Then
                                If .EsecutoriStrategia(m_currentStrategySlot - 1)(False) IsNot Nothing AndAlso .EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(5) > 0 Then
                                    SetLVSubItem(lvi.SubItems(COLONNASEL5), .getNomeSelezioneWHDaId(.EsecutoriStrategia(m_currentStrategySlot - 1)(False).indexSelezioniManualiL(5), 0), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                Else
                                    SetLVSubItem(lvi.SubItems(COLONNASEL5), "", temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                End If
                            End If
                        End If

                        ' These subscriptions are reached only on the branch that creates a row,
                        ' so this method does not subscribe a market that already has a row a
                        ' second time.
                        AddHandler .EV_AUTOM_VariataStrategia, AddressOf EventoVariataStrategiaMercato
                        AddHandler .ElaboratoBook, AddressOf EventoElaboratoBookMercato
                        AddHandler .EV_AUTOM_Log, AddressOf EventoLogStrategia
                        AddHandler .OrdineCompletamenteAbbinato, AddressOf EventoOrdineComplAbb
                        AddHandler .OrdineParzialmenteAbbinato, AddressOf EventoOrdineParzlAbb
                        AddHandler .DivieneSospeso, AddressOf EventoMercatoDivieneSospeso
                        AddHandler .DivieneAperto, AddressOf EventoMercatoDivieneAperto
                        AddHandler .DivieneChiuso, AddressOf EventoMercatoDivieneChiuso
                        AddHandler .MKTPassaInGioco, AddressOf EventoMercatoPassaInGioco
                        AddHandler .EV_AUTOM_CambiatoRunnersSpecificiStrategia, AddressOf EventoCambiatoRunnersSpecificiStrategia
                        AddHandler .EventoSuonoStaPerIniziare, AddressOf EventoSuonoStaPerIniziare
                        AddHandler .EventoSuonoGoalSegnatoCalcio, AddressOf EventoSuonoGoalSegnatoCalcio
                        AddHandler .EventoSuonoGoalAnnullatoCalcio, AddressOf EventoSuonoGoalAnnullatoCalcio
                        AddHandler .EventoCambiateScommesseMercato, AddressOf EventoCambiateScommesseMercato
                        AddHandler .RaceStatusChanged, AddressOf EventoRaceStatusChanged
                        AddHandler .cambiatoStatoWL, AddressOf EventoCambiatoStatoWL
                        AddHandler .RaceTimerTick, AddressOf EventoRaceTimerTick

                        ' Calls the book handler directly once, so the new row is processed with
                        ' the market's current state instead of waiting for the next ElaboratoBook
                        ' event.
                        EventoElaboratoBookMercato(mercato)
                    End If
                End With
            Next

            ' In polling (non-ESA) mode the monitored timers are recalculated and the frequency,
            ' held in seconds, is shown as milliseconds.
            If Not BTOptions.Betfair.modoESA Then
                RicalcolaTimersMonitoratiNG()
                If m_lastupdatefreq <> UPDATEBOOKFREQUENCYNGMONITOR Then
                    TSS_lblTimer.Text = My.Resources.RisorseBT.Monitor_freq & ": " & FormatNumber(UPDATEBOOKFREQUENCYNGMONITOR * 1000, 0) & " ms"
                    m_lastupdatefreq = UPDATEBOOKFREQUENCYNGMONITOR
                End If
            End If
            m_prenotati_totali = True
            ColoraMercatiSlave()
            ' Deleting closed markets is offered only when the list has at least one row.
            TSB_EliminaChiusi.Enabled = lvmonitor.Items.Count > 0
            VariazioneRisFRMMONITOR("")
            ' The guard is released before the index, favourites and race-status refreshes, so
            ' those three steps run outside it and a refresh started from them would not be
            ' rejected.
            m_aggiornandolista = False
            AggiornaIndiciMercati()
            AggiornatiPreferiti()
            AggiornaCompetitionERaceStatus()
            Return True
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Clearing the flag here keeps one failed refresh from blocking every later call.
            m_aggiornandolista = False
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Shows the row count in the status bar, or the "no markets" text when the list is empty.
    ''' </summary>
    Private Sub scriviNumeroMercatiMonitorati()
        Try
            If lvmonitor.Items.Count > 0 Then
                TSS_lblContaMercati.Text = String.Format(My.Resources.RisorseBT.Monitor_Nro_Mercati, lvmonitor.Items.Count.ToString())
            Else
                TSS_lblContaMercati.Text = My.Resources.RisorseBT.Monitor_Nessun_Mercato
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#End Region

#Region "TICKS TIMERS"

#End Region

#Region "STRATEGIA MERCATO"
#End Region


#End Region

End Class
