' Removes the user's selected markets from the monitor list view, and handles the market events
' that update that list while markets stay monitored. Removal runs in three passes over the
' selected keys. The first pass detaches markets with no strategy involvement. The second offers
' to strip applied strategies and detach those markets. The third re-checks whatever keys are
' still left. Detaching a market clears its monitor flag, unhooks every handler this form attached
' to it, closes its strategy log window and deletes its row; the event handlers below rely on that
' flag and on m_eliminazioneincorso to avoid touching stale rows.
Imports SyriRen.clsEsecutoreStrat
Imports Betfair.ESA.Swagger.Model
Imports System.Net.Mail
Imports SyriRen.modOpzioni

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected markets from the monitor after confirmation, holding back markets whose
    ''' removal would affect a strategy or whose pending orders the user chose to keep, and then
    ''' tells the user which markets stayed.
    ''' </summary>
    Private Sub EliminaSelezionati()

        Dim mychiave As String
        Dim mioSwitch As Boolean

        Try

            ' The selection combo is hidden before any dialog opens.
            If cmbSelezioni.Visible Then cmbSelezioni.Hide()

            ' With no selected rows nothing happens, and m_eliminazioneincorso is left untouched.
            If lvmonitor.SelectedItems.Count > 0 Then

                ' While this flag is True, the open and suspend handlers look rows up by tag
                ' instead of by indiceMonitor, because each deletion shifts the positions of the
                ' rows after it.
                m_eliminazioneincorso = True
                Dim mres As MsgBoxResult = ShowBT_MSGBOX(Me,
                                                          String.Format(My.Resources.RisorseBT.QST_Elimin_Mercati_Monitor, lvmonitor.SelectedItems.Count.ToString),
                                                          My.Resources.RisorseBT.Elim_Conferma_Titolo,
                                                          BTMSGBoxIcon.question,
                                                          My.Resources.RisorseBT.NO,
                                                          My.Resources.RisorseBT.SI,
                                                          Nothing,
                                                          0, 200, False, "")
                ' Everything below runs only when the confirmation dialog returns Ok.
                If mres = MsgBoxResult.Ok Then

                    Dim listadaeliminare As New List(Of String)
                    ' Keys of markets answered with Cancel at the pending-orders prompt; every
                    ' pass checks this list and keeps those markets attached.
                    Dim cancellazionependingordersautorizzata As New List(Of String)
                    Dim haEliminato As Boolean
                    Dim HaEliminatoMercatiAperti As Boolean = False

                    ' Titles feed the warning texts, and ids drive the later passes; the first
                    ' pair is for markets with their own strategy, the second for markets used by
                    ' another market's strategy.
                    Dim listamercatinonelimmstrategia As New List(Of String)
                    Dim listaidmercatinonelim As New List(Of String)
                    Dim mtstrategianonelimmkt As New List(Of String)
                    Dim listaidmtstrategianonelimmkt As New List(Of String)
                    Dim mystr As String
                    Dim mynewlistaidmercati As List(Of String)

                    ' Each row carries its market key in the Tag of subitem 3; the same Tag is
                    ' used later to find the row again.
                    For Each selItem As ListViewItem In lvmonitor.SelectedItems
                        listadaeliminare.Add(selItem.SubItems(3).Tag)
                    Next
                    ' A snapshot is iterated because detached keys are removed from
                    ' listadaeliminare inside the loop; the keys still in it afterwards are the
                    ' ones the third pass revisits.
                    For Each mychiave In listadaeliminare.ToList
                        Dim mkt As clsBTMercato = getBTMercatobyID(mychiave)
                        If mkt IsNot Nothing Then
                            mioSwitch = False
                            Dim cancellazioneautorizzata As Boolean = False
                            ' The prompt appears only for markets with pending orders or stop
                            ' losses whose id is not in listaIDFinestreMercato.
                            If (mkt.mkt_pendingOrders.Count > 0 Or mkt.mkt_stopLosses.Count > 0) And Not listaIDFinestreMercato.Contains(mychiave) Then
                                mres = ShowBT_MSGBOX(Me,
                                                              My.Resources.RisorseBT.EliminazioneMercatoMonitorOrdiniPending,
                                                               mkt.getTitoloMercato(False), BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI,
                                                               Nothing, 0, 300, False, "")
                                ' A Cancel answer sets cancellazioneautorizzata, which keeps this
                                ' market attached in this pass, and records the key so the later
                                ' passes skip it too.
                                If mres = MsgBoxResult.Cancel Then
                                    cancellazioneautorizzata = True
                                    cancellazionependingordersautorizzata.Add(mychiave)
                                End If
                            End If
                            ' Markets with an applied strategy are checked first; only markets
                            ' without one are asked whether they take part in another market's
                            ' strategy, so a key lands in at most one of the two id lists.
                            If mkt.HaStrategiaApplicata(False) Then
                                listamercatinonelimmstrategia.Add(mkt.getTitoloMercato(False))
                                listaidmercatinonelim.Add(mkt.idMercato)
                                mioSwitch = True
                            Else
                                mystr = ""
                                ' mystr and mynewlistaidmercati are reset before each call so
                                ' nothing from the previous market carries over.
                                mynewlistaidmercati = New List(Of String)
                                If mkt.STRTG_CoinvoltoInStratAltriMKT(mystr, mynewlistaidmercati) Then
                                    mtstrategianonelimmkt.Add(mkt.getTitoloMercato(False))
                                    listaidmtstrategianonelimmkt.Add(mkt.idMercato)
                                    mioSwitch = True
                                End If
                            End If


                            ' Detach only when neither a strategy nor the pending-orders answer
                            ' holds the market back.
                            If Not mioSwitch And Not cancellazioneautorizzata Then

                                ' Cleared first, so any event from this market that still reaches
                                ' the handlers below exits at their monitor check.
                                mkt.monitor = False

                                ' Unhooks every handler this form attached to the market, so a
                                ' detached market no longer calls into the form; the same block is
                                ' repeated in the two later passes and must be kept in step with
                                ' them.
                                RemoveHandler mkt.EV_AUTOM_VariataStrategia, AddressOf EventoVariataStrategiaMercato
                                RemoveHandler mkt.ElaboratoBook, AddressOf EventoElaboratoBookMercato

                                RemoveHandler mkt.EV_AUTOM_Log, AddressOf EventoLogStrategia
                                RemoveHandler mkt.OrdineCompletamenteAbbinato, AddressOf EventoOrdineComplAbb
                                RemoveHandler mkt.OrdineParzialmenteAbbinato, AddressOf EventoOrdineParzlAbb
                                RemoveHandler mkt.DivieneSospeso, AddressOf EventoMercatoDivieneSospeso
                                RemoveHandler mkt.DivieneAperto, AddressOf EventoMercatoDivieneAperto
                                RemoveHandler mkt.DivieneChiuso, AddressOf EventoMercatoDivieneChiuso
                                RemoveHandler mkt.MKTPassaInGioco, AddressOf EventoMercatoPassaInGioco
                                RemoveHandler mkt.EV_AUTOM_CambiatoRunnersSpecificiStrategia, AddressOf EventoCambiatoRunnersSpecificiStrategia
                                RemoveHandler mkt.EventoSuonoStaPerIniziare, AddressOf EventoSuonoStaPerIniziare
                                RemoveHandler mkt.EventoSuonoGoalSegnatoCalcio, AddressOf EventoSuonoGoalSegnatoCalcio
                                RemoveHandler mkt.EventoSuonoGoalAnnullatoCalcio, AddressOf EventoSuonoGoalAnnullatoCalcio
                                RemoveHandler mkt.EventoCambiateScommesseMercato, AddressOf EventoCambiateScommesseMercato
                                RemoveHandler mkt.RaceStatusChanged, AddressOf EventoRaceStatusChanged
                                RemoveHandler mkt.cambiatoStatoWL, AddressOf EventoCambiatoStatoWL
                                RemoveHandler mkt.RaceTimerTick, AddressOf EventoRaceTimerTick

                                listadaeliminare.Remove(mychiave)
                                ChiudiFrmLogStrategia(mkt.idMercato)
                                haEliminato = True

                                ' A detached market whose id is absent from listaIDFinestreMercato
                                ' makes ResubscribeMarkets run once after all passes.
                                If Not listaIDFinestreMercato.Contains(mkt.idMercato) Then HaEliminatoMercatiAperti = True

                                ' Only the first row whose Tag matches the key is removed, and the
                                ' loop stops right after that removal.
                                For Each mylvitem As ListViewItem In lvmonitor.Items
                                    If mylvitem.SubItems(3).Tag = mychiave Then
                                        mylvitem.Remove()
                                        Exit For
                                    End If
                                Next

                            End If

                        End If
                    Next
                    ' Second pass, only when some market has its own strategy: one dialog lists
                    ' all their titles and asks whether to remove the strategies as well.
                    If listaidmercatinonelim.Count > 0 Then
                        Dim rislampeggiaelimina As MsgBoxResult = ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.Monitor_Mercati_Non_elim, vbCrLf & vbCrLf & String.Join(vbCrLf, listamercatinonelimmstrategia) & vbCrLf & vbCrLf),
                                                                                 My.Resources.RisorseBT.Avvertenza,
                                                                                 BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI,
                                                                                 Nothing, 0, 0, False, "")
                        If rislampeggiaelimina = MsgBoxResult.Ok Then
                            For Each mychiave In listaidmercatinonelim
                                ' The market is fetched again by id, because listaidmercatinonelim
                                ' holds ids rather than market objects.
                                Dim mkt = modMain.getBTMercatobyID(mychiave)
                                If mkt IsNot Nothing Then
                                    ' Each executor whose strategy is set has it cleared, so the
                                    ' market no longer has a strategy applied.
                                    For Each mystrategia In mkt.EsecutoriStrategia
                                        If mystrategia.Strategia(False) IsNot Nothing Then mystrategia.Strategia(False) = Nothing
                                    Next
                                    For Each myitem As ListViewItem In lvmonitor.Items
                                        If myitem.SubItems(3).Tag = mychiave Then
                                            ' Each of the three strategy cells is blanked only
                                            ' when its column index is above -1.
                                            If COLONNASTRAT > -1 Then SetLVSubItem(myitem.SubItems(COLONNASTRAT), "", Nothing, Nothing, False)
                                            If COLONNASTATOSTRAT > -1 Then SetLVSubItem(myitem.SubItems(COLONNASTATOSTRAT), "", Nothing, Nothing, False)
                                            If COLONNALOGSTRAT > -1 Then SetLVSubItem(myitem.SubItems(COLONNALOGSTRAT), "", Nothing, Nothing, False)
                                            Exit For
                                        End If
                                    Next

                                    ' The strategy has already been removed above. Markets flagged
                                    ' at the pending-orders prompt still keep their row, only
                                    ' without strategy text.
                                    If Not cancellazionependingordersautorizzata.Contains(mychiave) And Not listaidmtstrategianonelimmkt.Contains(mychiave) Then


                                        mkt.monitor = False
                                        RemoveHandler mkt.EV_AUTOM_VariataStrategia, AddressOf EventoVariataStrategiaMercato
                                        RemoveHandler mkt.ElaboratoBook, AddressOf EventoElaboratoBookMercato

                                        RemoveHandler mkt.EV_AUTOM_Log, AddressOf EventoLogStrategia
                                        RemoveHandler mkt.OrdineCompletamenteAbbinato, AddressOf EventoOrdineComplAbb
                                        RemoveHandler mkt.OrdineParzialmenteAbbinato, AddressOf EventoOrdineParzlAbb
                                        RemoveHandler mkt.DivieneSospeso, AddressOf EventoMercatoDivieneSospeso
                                        RemoveHandler mkt.DivieneAperto, AddressOf EventoMercatoDivieneAperto
                                        RemoveHandler mkt.DivieneChiuso, AddressOf EventoMercatoDivieneChiuso
                                        RemoveHandler mkt.MKTPassaInGioco, AddressOf EventoMercatoPassaInGioco
                                        RemoveHandler mkt.EV_AUTOM_CambiatoRunnersSpecificiStrategia, AddressOf EventoCambiatoRunnersSpecificiStrategia
                                        RemoveHandler mkt.EventoSuonoStaPerIniziare, AddressOf EventoSuonoStaPerIniziare
                                        RemoveHandler mkt.EventoSuonoGoalSegnatoCalcio, AddressOf EventoSuonoGoalSegnatoCalcio
                                        RemoveHandler mkt.EventoSuonoGoalAnnullatoCalcio, AddressOf EventoSuonoGoalAnnullatoCalcio
                                        RemoveHandler mkt.EventoCambiateScommesseMercato, AddressOf EventoCambiateScommesseMercato
                                        RemoveHandler mkt.RaceStatusChanged, AddressOf EventoRaceStatusChanged
                                        RemoveHandler mkt.cambiatoStatoWL, AddressOf EventoCambiatoStatoWL
                                        RemoveHandler mkt.RaceTimerTick, AddressOf EventoRaceTimerTick

                                        ' Removing the key here keeps the third pass from visiting
                                        ' this market again.
                                        listadaeliminare.Remove(mychiave)
                                        ChiudiFrmLogStrategia(mychiave)
                                        haEliminato = True

                                        If Not listaIDFinestreMercato.Contains(mkt.idMercato) Then HaEliminatoMercatiAperti = True


                                        For Each mylvitem As ListViewItem In lvmonitor.Items
                                            If mylvitem.SubItems(3).Tag = mychiave Then
                                                mylvitem.Remove()
                                                Exit For
                                            End If
                                        Next

                                    End If
                                End If
                            Next
                        End If
                    End If

                    ' Third pass over every key still undetached, including markets the user chose
                    ' to keep in the second dialog. Keys whose market lookup fails stay in the
                    ' list and are ignored.
                    If listadaeliminare.Count > 0 Then
                        ' The other-market lists are rebuilt from this re-check, so the final
                        ' warning reflects the state after the second pass cleared strategies.
                        listaidmtstrategianonelimmkt = New List(Of String)
                        mtstrategianonelimmkt = New List(Of String)
                        For Each mychiave In listadaeliminare.ToList
                            ' Markets flagged at the pending-orders prompt are never re-examined.
                            If Not cancellazionependingordersautorizzata.Contains(mychiave) Then
                                Dim mkt As clsBTMercato = getBTMercatobyID(mychiave)
                                If mkt IsNot Nothing Then
                                    Dim traStrategia As Boolean = False
                                    ' A market whose strategy the user kept still reports one here
                                    ' and stays. Its title is appended again to
                                    ' listamercatinonelimmstrategia.
                                    If mkt.HaStrategiaApplicata(False) Then
                                        listamercatinonelimmstrategia.Add(mkt.getTitoloMercato(False))
                                        listaidmercatinonelim.Add(mkt.idMercato)
                                        traStrategia = True
                                    Else
                                        mystr = ""
                                        mynewlistaidmercati = New List(Of String)
                                        If mkt.STRTG_CoinvoltoInStratAltriMKT(mystr, mynewlistaidmercati) Then
                                            mtstrategianonelimmkt.Add(mkt.getTitoloMercato(False))
                                            listaidmtstrategianonelimmkt.Add(mkt.idMercato)
                                            traStrategia = True
                                        End If
                                    End If
                                    ' Same detach sequence as in the two earlier passes.
                                    If Not traStrategia Then
                                        mkt.monitor = False
                                        RemoveHandler mkt.EV_AUTOM_VariataStrategia, AddressOf EventoVariataStrategiaMercato
                                        RemoveHandler mkt.ElaboratoBook, AddressOf EventoElaboratoBookMercato

                                        RemoveHandler mkt.EV_AUTOM_Log, AddressOf EventoLogStrategia
                                        RemoveHandler mkt.OrdineCompletamenteAbbinato, AddressOf EventoOrdineComplAbb
                                        RemoveHandler mkt.OrdineParzialmenteAbbinato, AddressOf EventoOrdineParzlAbb
                                        RemoveHandler mkt.DivieneSospeso, AddressOf EventoMercatoDivieneSospeso
                                        RemoveHandler mkt.DivieneAperto, AddressOf EventoMercatoDivieneAperto
                                        RemoveHandler mkt.DivieneChiuso, AddressOf EventoMercatoDivieneChiuso
                                        RemoveHandler mkt.MKTPassaInGioco, AddressOf EventoMercatoPassaInGioco
                                        RemoveHandler mkt.EV_AUTOM_CambiatoRunnersSpecificiStrategia, AddressOf EventoCambiatoRunnersSpecificiStrategia
                                        RemoveHandler mkt.EventoSuonoStaPerIniziare, AddressOf EventoSuonoStaPerIniziare
                                        RemoveHandler mkt.EventoSuonoGoalSegnatoCalcio, AddressOf EventoSuonoGoalSegnatoCalcio
                                        RemoveHandler mkt.EventoSuonoGoalAnnullatoCalcio, AddressOf EventoSuonoGoalAnnullatoCalcio
                                        RemoveHandler mkt.EventoCambiateScommesseMercato, AddressOf EventoCambiateScommesseMercato
                                        RemoveHandler mkt.RaceStatusChanged, AddressOf EventoRaceStatusChanged
                                        RemoveHandler mkt.cambiatoStatoWL, AddressOf EventoCambiatoStatoWL
                                        RemoveHandler mkt.RaceTimerTick, AddressOf EventoRaceTimerTick

                                        listadaeliminare.Remove(mychiave)
                                        ChiudiFrmLogStrategia(mkt.idMercato)
                                        haEliminato = True

                                        If Not listaIDFinestreMercato.Contains(mkt.idMercato) Then HaEliminatoMercatiAperti = True


                                        For Each mylvitem As ListViewItem In lvmonitor.Items
                                            If mylvitem.SubItems(3).Tag = mychiave Then
                                                mylvitem.Remove()
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            End If

                        Next
                    End If
                    ' Bookkeeping runs once, after all three passes, and only if at least one
                    ' market was detached.
                    If haEliminato Then
                        ' Recomputes the stored row indexes. Example: deleting row 2 of 5 moves
                        ' the market stored at index 4 to row 3, so indexing by the old value
                        ' would hit the wrong row or fall out of range.
                        AggiornaIndiciMercati()

                        ' The global cashout button and label are hidden whenever any market was
                        ' removed.
                        TSB_Cashout_Globale.Visible = False
                        TSL_Cashout.Visible = False

                        ' Three global flags are set rather than acted on here; nothing in this
                        ' method clears them.
                        GLOB_PrenotaNotificaVarMercMonitor = True
                        m_prenotati_totali = True
                        GLOB_PrenotaVariazioneWL = True

                    End If
                    ' Runs once, no matter how many markets outside listaIDFinestreMercato were
                    ' detached.
                    If HaEliminatoMercatiAperti Then ResubscribeMarkets()
                    ' The delete-closed button stays enabled only while rows remain.
                    TSB_EliminaChiusi.Enabled = lvmonitor.Items.Count > 0

                    ' Warning-only dialog with no answer to check, listing markets still used by
                    ' another market's strategy.
                    If listaidmtstrategianonelimmkt.Count > 0 Then
                        ShowBT_MSGBOX(Me,
                                      String.Format(My.Resources.RisorseBT.Monitor_Non_Eliminabile_AltroMercatoStrat, vbCrLf & vbCrLf &
                                      String.Join(vbCrLf, mtstrategianonelimmkt) & vbCrLf & vbCrLf),
                                      My.Resources.RisorseBT.Avvertenza,
                                      BTMSGBoxIcon.warning, "", "", Nothing, 0, 0, True, "")
                    End If

                End If
                ' Reached after either answer to the first dialog, so event handlers go back to
                ' direct indexing.
                m_eliminazioneincorso = False

            End If

        Catch ex As Exception

            ' Errors are caught so they do not leave the UI handler. The reflected signature has
            ' the form Type.Method(paramType paramName,…), and ByRef types print with a trailing
            ' &.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim descrizioneMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' The toolbar delete button runs the same removal as any other caller of EliminaSelezionati.
    ''' </summary>
    Private Sub TSB_Delete_Click(sender As Object, e As EventArgs) Handles TSB_Delete.Click
        EliminaSelezionati()
    End Sub

#Region "EVENTI STRATEGIA"

    ''' <summary>
    ''' Plays the in-play sound for a monitored market when it goes in play, at most once per event
    ''' within the GiaSuonatoEvento window.
    ''' </summary>
    Private Sub EventoMercatoPassaInGioco(ByRef sender As Object, proprio_ora As Boolean)


        Try

            ' The sender is expected to be a clsBTMercato.
            Dim mkt As clsBTMercato = sender

            ' Exits for detached markets and for an empty list, so events still arriving after
            ' removal do nothing.
            If Not mkt.monitor OrElse
                lvmonitor.Items.Count = 0 Then Exit Sub

            If Not GLOB_DisabilitaSuoni Then

                ' proprio_ora must be True and the form visible; any other transition is silent.
                If proprio_ora And Me.Visible Then
                    If BTOptions.Suoni.Suono5_marketinplay_MON Then
                        ' The sound registry is keyed by event id and a letter ("G" here, "S" for
                        ' suspension), so several markets of the same event going in play within
                        ' the 3000 window produce one sound.
                        If Not GiaSuonatoEvento(mkt.idEvento, "G", 3000) Then
                            addRegistroSuoni(mkt.idEvento, "G")
                            ' The [APPLICATION]\ and [PROGRAMDATA]\ placeholders in the configured
                            ' path are replaced before the existence check. A missing file is
                            ' skipped silently, while the registry entry is still recorded.
                            If System.IO.File.Exists(BTOptions.Suoni.FileWav5.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                                PlayWavAsync(BTOptions.Suoni.FileWav5.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                            End If
                        End If
                    End If
                End If

            End If

        Catch ex As Exception

            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim descrizioneMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' When a monitored market reopens after a previous state, writes the reopening time into the
    ''' COLONNADATACH cell with the theme's normal colours.
    ''' </summary>
    Private Sub EventoMercatoDivieneAperto(ByRef sender As Object, dastatoprecedente As Boolean)
        Try
            ' Nothing at all happens when the view has no COLONNADATACH column; unlike the suspend
            ' handler, this one plays no sound.
            If Me.COLONNADATACH > -1 Then
                Dim mkt_aperto As clsBTMercato = sender

                If Not mkt_aperto.monitor OrElse
                    lvmonitor.Items.Count = 0 Then Exit Sub

                ' Updates only when dastatoprecedente is True and MKT_dataNuovamenteAperto differs
                ' from its default value.
                If dastatoprecedente AndAlso mkt_aperto.MKT_dataNuovamenteAperto <> Nothing Then
                    Dim inforesult As ListViewItem
                    ' indiceMonitor can be trusted only after AggiornaIndiciMercati, so during a
                    ' removal or before indexes are updated the row is searched by tag instead. A
                    ' search that finds no row leaves inforesult Nothing and skips the update.
                    If m_eliminazioneincorso Or Not m_indiciaggiornati Then
                        inforesult = GetLVItembyTag(lvmonitor, mkt_aperto.idMercato)
                    Else
                        inforesult = lvmonitor.Items.Item(mkt_aperto.indiceMonitor)
                    End If

                    If inforesult IsNot Nothing Then
                        ' The theme colours replace the suspended colour that the suspend handler
                        ' put on this same cell. The time is formatted with the "G" pattern under
                        ' BTDATEFORMAT.
                        SetLVSubItem(inforesult.SubItems(COLONNADATACH), mkt_aperto.MKT_dataNuovamenteAperto.ToString("G", BTDATEFORMAT), temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                    End If
                End If
            End If

        Catch ex As Exception

            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim descrizioneMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub

    ''' <summary>
    ''' When a monitored market becomes suspended, colours its COLONNADATACH cell and writes the
    ''' suspension time there, then may play the suspension sound.
    ''' </summary>
    Private Sub EventoMercatoDivieneSospeso(ByRef sender As Object, dastatoprecedente As Boolean)

        Try

            Dim mkt_sospeso As clsBTMercato = sender

            ' The monitor check comes before both the cell update and the sound, so detached
            ' markets are fully silent.
            If Not mkt_sospeso.monitor OrElse
                lvmonitor.Items.Count = 0 Then Exit Sub

            If Me.COLONNADATACH > -1 Then
                ' The cell changes only when dastatoprecedente is True and MKT_datasospeso differs
                ' from its default value; row lookup follows the same tag-or-index rule as the
                ' open handler.
                If dastatoprecedente AndAlso mkt_sospeso.MKT_datasospeso <> Nothing Then
                    Dim inforesult As ListViewItem
                    If m_eliminazioneincorso Or Not m_indiciaggiornati Then
                        inforesult = GetLVItembyTag(lvmonitor, mkt_sospeso.idMercato)
                    Else
                        inforesult = lvmonitor.Items.Item(mkt_sospeso.indiceMonitor)
                    End If
                    If inforesult IsNot Nothing Then
                        ' IdealTextColor derives the text colour from the configured suspended
                        ' background so the time stays readable.
                        SetLVSubItem(inforesult.SubItems(COLONNADATACH), mkt_sospeso.MKT_datasospeso.ToString("G", BTDATEFORMAT), BTOptions.Colori.COLOREMERCATOSOSPESO, IdealTextColor(BTOptions.Colori.COLOREMERCATOSOSPESO), False)
                    End If
                End If
            End If

            ' The sound needs sounds enabled, dastatoprecedente True, a visible form, the
            ' suspension option on, and no "S" entry for the same event within the 3000 window.
            ' The placeholder replacement and file existence check match the in-play handler.
            If Not GLOB_DisabilitaSuoni Then
                If dastatoprecedente And Me.Visible Then
                    If BTOptions.Suoni.Suono4_marketsuspended_MON Then
                        If Not GiaSuonatoEvento(mkt_sospeso.idEvento, "S", 3000) Then
                            addRegistroSuoni(mkt_sospeso.idEvento, "S")
                            If System.IO.File.Exists(BTOptions.Suoni.FileWav4.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni)) Then
                                PlayWavAsync(BTOptions.Suoni.FileWav4.Replace("[APPLICATION]\", Application.StartupPath).Replace("[PROGRAMDATA]\", GLOBAL_cartellafilescomuni))
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim descrizioneMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        End Try
    End Sub
#End Region

End Class
