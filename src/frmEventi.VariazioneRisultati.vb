' Handles the favourites buttons for markets and events, and refreshes the live score and status
' columns of the form's list views. Adding takes the selected lvMercati rows, builds one market-ID
' record per row and passes the list to PREF_AddMarketsToFavorites. Removing asks for
' confirmation, then passes the selected lvPreferiti rows to PREF_EliminaListaId.
' VariazioneTipsters writes tipster percentages into the event rows. SR_VariazioneRisultati writes
' results per sport into lvEventi, or into lvMercati when the search mode is the filter. Every
' event handler stamps the shared LASTACTIVITYTIME first; the two refresh methods do not.
Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form


#Region "SERVIZIO PREFERITI Eventi / Mercati"
    ''' <summary>
    ''' Builds one clSimpleMarketIDS per selected market row and adds them all to favourites in a
    ''' single call. The row Tag gives the market ID, subitem 2 text the market description and
    ''' subitem 1 Tag the event description. Any exception, such as a Tag without a comma, goes to
    ''' the Catch block, and neither the favourites call nor the button toggling runs.
    ''' </summary>
    Private Sub BtnAddPref_Click(sender As Object, e As EventArgs) Handles BtnAddPref.Click
        Try
            LASTACTIVITYTIME = Now
            Dim l As New List(Of clSimpleMarketIDS)
            Dim idevento As String
            For Each itemMercato As ListViewItem In lvMercati.SelectedItems
                ' The first subitem's Tag holds comma-separated values and the event ID is the
                ' second one; for a Tag of "a,12345" the ID is "12345". A Tag with no comma makes
                ' index 1 throw.
                idevento = itemMercato.SubItems(0).Tag.Split(",")(1)
                l.Add(New clSimpleMarketIDS With {.idevento = idevento, .idmercato = itemMercato.Tag, .idSport = m_idsport, .descr_mercato = itemMercato.SubItems(2).Text, .descr_evento = itemMercato.SubItems(1).Tag})
                ' In modotodays mode the event description comes from the row's ListView group
                ' header instead of the subitem Tag, so the rows must belong to a group in that
                ' mode.
                If modotodays Then
                    l.Last.descr_evento = itemMercato.Group.Header
                End If
            Next

            ' With no rows selected the favourites call is skipped.
            If l.Count > 0 Then
                PREF_AddMarketsToFavorites(m_idsport, Me, l)
            End If

            ' The buttons are flipped even when nothing was selected and nothing was added.
            BtnAddPref.Enabled = False
            BtnRemovePref.Enabled = True

            ' Forces lvMercati to repaint, so its rows are redrawn after the favourites change.
            lvMercati.Invalidate()
        Catch ex As Exception
            ' Builds a text form of the current method's signature; for this handler it ends in
            ' "frmEventi.BtnAddPref_Click(System.Object sender,System.EventArgs e)", with the
            ' parameters joined by commas.
            Const separator As String = ","
            Dim methodBase As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim descrMetodo As String = $"{methodBase.ReflectedType.FullName}.{methodBase.Name}({String.Join(separator, methodBase.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"

        End Try
    End Sub


    ''' <summary>
    ''' The clear button is enabled only while there is a session token and the filter box holds
    ''' text. Len returns 0 for a Nothing token, so a missing token counts as empty.
    ''' </summary>
    Private Sub txtFiltro_TextChanged(sender As Object, e As EventArgs) Handles txtFiltro.TextChanged
        LASTACTIVITYTIME = Now
        If (Len(sessToken) > 0) And (txtFiltro.Text.Length > 0) Then
            BtnCancella.Enabled = True
        Else
            BtnCancella.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Deletes the selected favourites only after the user confirms. Each selected row gives a pair
    ''' made of its subitem 2 Tag and subitem 3 Tag, and all the pairs go to PREF_EliminaListaId in
    ''' one call. With nothing selected, no dialog is shown.
    ''' </summary>
    Private Sub BtnElimina_Click(sender As Object, e As EventArgs) Handles BtnElimina.Click
        Try
            LASTACTIVITYTIME = Now
            If lvPreferiti.SelectedItems.Count > 0 Then
                Dim listaid As New List(Of Tuple(Of String, String))
                ' The selection count fills the placeholder of QST_Preferiti_Elim; with 3 rows
                ' selected the question shows "3". Deletion goes ahead only when ShowBT_MSGBOX
                ' returns MsgBoxResult.Ok; any other result leaves the list unchanged.
                If ShowBT_MSGBOX(Me, String.Format(My.Resources.RisorseBT.QST_Preferiti_Elim, lvPreferiti.SelectedItems.Count.ToString), My.Resources.RisorseBT.Preferiti_Elim_Conferma_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 200, False, "") = MsgBoxResult.Ok Then
                    For Each itemPref As ListViewItem In lvPreferiti.SelectedItems
                        ' The Tags are Objects and are turned into strings when the tuple is
                        ' built, so both subitems must carry a Tag that converts to a string.
                        listaid.Add(New Tuple(Of String, String)(itemPref.SubItems(2).Tag, itemPref.SubItems(3).Tag))
                    Next

                    PREF_EliminaListaId(listaid)
                End If
            End If
        Catch ex As Exception
            Const separator As String = ","
            Dim methodBase As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim descrMetodo As String = $"{methodBase.ReflectedType.FullName}.{methodBase.Name}({String.Join(separator, methodBase.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            ' Errors are passed to LogError together with the method, so a failed deletion is
            ' recorded.
            LogError(ex, methodBase)

        End Try
    End Sub


    ''' <summary>
    ''' Keeps the favourites buttons in step with the selection. Delete needs at least one selected
    ''' row, select-all needs a non-empty list, and the note button needs exactly one selected row.
    ''' With two rows selected, delete is enabled and note is disabled.
    ''' </summary>
    Private Sub lvPreferiti_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvPreferiti.ItemSelectionChanged
        LASTACTIVITYTIME = Now
        BtnElimina.Enabled = (lvPreferiti.SelectedItems.Count > 0)
        BtnSelPrefTutti.Enabled = (lvPreferiti.Items.Count > 0)
        BtnNotaPref.Enabled = (lvPreferiti.SelectedItems.Count = 1)
    End Sub

#End Region


    ''' <summary>
    ''' Fills the tipster column of lvEventi only when live results are switched on and the
    ''' CHTipster column is present. The column is checked through CHTipster but written at the
    ''' fixed subitem index 5, so that column must sit at position 5.
    ''' </summary>
    Public Sub VariazioneTipsters()
        Try
            If BTOptions.Risultati.RisultatiLiveAttivi Then
                If lvEventi.Columns.Contains(CHTipster) Then
                    For Each itemListview As ListViewItem In lvEventi.Items
                        ' The row Tag holds the event ID used for the lookup, and rows with an
                        ' empty Tag are skipped.
                        If itemListview.Tag <> "" Then
                            Dim tipsterRic As clTipsters
                            tipsterRic = getTipsterByEventID(itemListview.Tag)
                            If tipsterRic IsNot Nothing Then
                                ' On a match, the subitem Tag takes the event ID and the text
                                ' joins the three percentages with "|" after removing the "%"
                                ' signs; "45%", "30%" and "25%" become "45|30|25".
                                itemListview.SubItems(5).Tag = itemListview.Tag
                                itemListview.SubItems(5).Text = tipsterRic.perc1.Replace("%", "") & "|" & tipsterRic.percx.Replace("%", "") & "|" & tipsterRic.perc2.Replace("%", "")
                            Else
                                ' With no tipster data for the event, both the text and the Tag
                                ' are cleared, so old percentages do not remain.
                                itemListview.SubItems(5).Tag = ""
                                itemListview.SubItems(5).Text = ""
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Const separator As String = ","
            Dim methodBase As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim descrMetodo As String = $"{methodBase.ReflectedType.FullName}.{methodBase.Name}({String.Join(separator, methodBase.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"

        End Try
    End Sub


    ''' <summary>
    ''' Refreshes scores and match states, but only when DevonoEsserciColonneRis says the result
    ''' columns are needed. Outside filter mode it walks lvEventi, with the score at subitem 3, the
    ''' status at subitem 4 and the event ID in the row Tag. In filter mode it walks lvMercati,
    ''' where the score and status columns are COLONNAMKTRISULTATO and COLONNAMKTTEMPOPARTITA (-1
    ''' when absent) and the event ID comes from the subitem 0 Tag. A changed score stamps the score
    ''' subitem's Tag with the current time.
    ''' </summary>
    Public Sub SR_VariazioneRisultati()
        Try
            If DevonoEsserciColonneRis() Then
                ' The result columns are switched on only when they are not already active, so
                ' repeated refreshes do not call SR_SetColonneRisAttive again.
                If Not m_colonneRisultatiAttive Then SR_SetColonneRisAttive(True)
                If m_modoricerca <> modoRicerca.filtro Then
                    For Each itemListview As ListViewItem In lvEventi.Items
                        If itemListview.Tag <> "" Then
                            If m_idsport = "1" Then ' SOCCER
                                ' verifico se le partita è terminata, in tal caso non cerco nulla
                                If (itemListview.SubItems(4).Text <> My.Resources.RisorseBT.RIS_Match_Status_Terminata) _
                                                    AndAlso (itemListview.SubItems(4).Text <> My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR) Then
                                    ' Rows already showing a finished state are never updated
                                    ' again, so a final score stays fixed in the list.
                                    Dim r As cls_BTRis
                                    r = getRisBTEvento(itemListview.Tag)
                                    If r IsNot Nothing Then
                                        Dim rislv As String
                                        rislv = itemListview.SubItems(3).Text
                                        Dim Ris As String
                                        Ris = r.GetRisultato
                                        ' A score change is detected against the text shown now.
                                        ' With "1-0" shown and "2-0" arriving, the Tag takes Now.
                                        ' Filling an empty cell for the first time does not stamp
                                        ' a time.
                                        If (rislv <> Ris) And (rislv <> "") Then
                                            itemListview.SubItems(3).Tag = Now
                                        End If
                                        ' The font stays regular while the match is in progress. A
                                        ' finished match gets bold text, and its Tag is cleared so
                                        ' it loses any change timestamp.
                                        If (r.StatoPartita <> My.Resources.RisorseBT.RIS_Match_Status_Terminata) And
                                            (r.StatoPartita <> My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR) Then
                                            itemListview.SubItems(3).Font = New Font(itemListview.Font, FontStyle.Regular)
                                        Else
                                            itemListview.SubItems(3).Font = New Font(itemListview.Font, FontStyle.Bold)
                                            itemListview.SubItems(3).Tag = Nothing
                                        End If

                                        ' The score is written with the theme's normal background
                                        ' and text colours.
                                        SetLVSubItem(itemListview.SubItems(3), Ris, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                        ' The status is written only while the row does not yet
                                        ' show a finished state. It turns bold once the new state
                                        ' is finished, and from then on the outer check skips the
                                        ' row.
                                        If (itemListview.SubItems(4).Text <> My.Resources.RisorseBT.RIS_Match_Status_Terminata) And (itemListview.SubItems(4).Text <> My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR) Then
                                            SetLVSubItem(itemListview.SubItems(4), r.StatoPartita, Nothing, Nothing, False)
                                            If (r.StatoPartita <> My.Resources.RisorseBT.RIS_Match_Status_Terminata) And
                                                (r.StatoPartita <> My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR) Then
                                                itemListview.SubItems(4).Font = New Font(itemListview.Font, FontStyle.Regular)
                                            Else
                                                itemListview.SubItems(4).Font = New Font(itemListview.Font, FontStyle.Bold)
                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf m_idsport = "2" Then '"TENNIS"
                                ' The tennis score is built without team names, and the state text
                                ' comes from m_ricevitoreris. A result without a score counts as
                                ' no result.
                                Dim R As BFTennisResult
                                R = getTBResultsByEventID(itemListview.Tag)
                                If R IsNot Nothing AndAlso R.score IsNot Nothing Then
                                    Dim Ris As String
                                    Ris = getTennisBasketRis(R, "", "")

                                    Dim Stato As String = m_ricevitoreris.getTBStatus(R)
                                    Dim rislv = itemListview.SubItems(3).Text
                                    ' The same change test as for soccer, with the same rule that
                                    ' an empty cell gets no timestamp.
                                    If (rislv <> Ris) And (rislv <> "") Then
                                        itemListview.SubItems(3).Tag = Now
                                    End If
                                    ' The last SetLVSubItem argument is True only when the result
                                    ' carries a matchStatus, and it is the same for the score and
                                    ' the status cells.
                                    If R.matchStatus IsNot Nothing Then
                                        SetLVSubItem(itemListview.SubItems(3), Ris, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                                        SetLVSubItem(itemListview.SubItems(4), Stato, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                                    Else
                                        SetLVSubItem(itemListview.SubItems(3), Ris, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                        SetLVSubItem(itemListview.SubItems(4), Stato, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                    End If
                                Else

                                    ' With no usable result, the current texts are written back in
                                    ' the theme's grayed colour, so the last known values stay
                                    ' visible but dimmed.
                                    SetLVSubItem(itemListview.SubItems(3), itemListview.SubItems(3).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTestoGrayed, False)
                                    SetLVSubItem(itemListview.SubItems(4), itemListview.SubItems(4).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTestoGrayed, False)

                                End If
                            ElseIf m_idsport = "7522" Then
                                ' Basketball scores need the two team names, parsed from the event
                                ' column text. If getNomiSqByEvento returns Nothing or a count
                                ' other than 2, the row is left as it is, not even grayed.
                                Dim R As BFTennisResult
                                R = getTBResultsByEventID(itemListview.Tag)
                                If R IsNot Nothing AndAlso R.score IsNot Nothing Then
                                    Dim SQ() As String
                                    SQ = getNomiSqByEvento(itemListview.SubItems(CHEvento.Index).Text)
                                    If SQ IsNot Nothing Then
                                        If SQ.Length = 2 Then
                                            Dim Ris As String
                                            Ris = getTennisBasketRis(R, SQ(0), SQ(1))
                                            Dim Stato As String = m_ricevitoreris.getTBStatus(R)
                                            Dim rislv = itemListview.SubItems(3).Text
                                            If (rislv <> Ris) And (rislv <> "") Then
                                                itemListview.SubItems(3).Tag = Now
                                            End If
                                            SetLVSubItem(itemListview.SubItems(3), Ris, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                            SetLVSubItem(itemListview.SubItems(4), Stato, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                        End If
                                    End If
                                Else

                                    SetLVSubItem(itemListview.SubItems(3), itemListview.SubItems(3).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTestoGrayed, False)
                                    SetLVSubItem(itemListview.SubItems(4), itemListview.SubItems(4).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTestoGrayed, False)

                                End If

                            End If
                        End If
                    Next
                    ' A single repaint after the loop covers every row that changed.
                    lvEventi.Invalidate()

                Else
                    ' Filter mode: one row per market, keyed by the event ID taken from the second
                    ' comma-separated field of the first subitem's Tag.
                    For Each itemListview As ListViewItem In lvMercati.Items
                        If itemListview.SubItems(0).Tag <> "" Then
                            Dim idevt As String
                            idevt = itemListview.SubItems(0).Tag.Split(",")(1)

                            If m_idsport = "1" Then 'SOCCER
                                ' When there is no status column (-1), there is no finished-state
                                ' check and the result is always looked up.
                                If (COLONNAMKTTEMPOPARTITA = -1) OrElse ((itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Text <> My.Resources.RisorseBT.RIS_Match_Status_Terminata) _
                                    AndAlso (itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Text <> My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR)) Then
                                    Dim r As cls_BTRis
                                    r = getRisBTEvento(idevt)
                                    If r IsNot Nothing Then
                                        ' The score is written only when the market list has a
                                        ' result column. The change-stamp and bold rules are the
                                        ' same as in the event list.
                                        If COLONNAMKTRISULTATO > -1 Then
                                            Dim Ris As String
                                            Ris = r.GetRisultato
                                            Dim rislv As String
                                            rislv = itemListview.SubItems(COLONNAMKTRISULTATO).Text
                                            If (rislv <> Ris) And (rislv <> "") Then
                                                itemListview.SubItems(COLONNAMKTRISULTATO).Tag = Now
                                                lvEventi.Invalidate()
                                            End If
                                            If (r.StatoPartita <> My.Resources.RisorseBT.RIS_Match_Status_Terminata) And
                                                    (r.StatoPartita <> My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR) Then
                                                itemListview.SubItems(COLONNAMKTRISULTATO).Font = New Font(itemListview.Font, FontStyle.Regular)
                                            Else
                                                itemListview.SubItems(COLONNAMKTRISULTATO).Font = New Font(itemListview.Font, FontStyle.Bold)
                                                itemListview.SubItems(COLONNAMKTRISULTATO).Tag = Nothing
                                            End If

                                            SetLVSubItem(itemListview.SubItems(COLONNAMKTRISULTATO), Ris, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)


                                        End If
                                        ' The status column is updated only while the row does not
                                        ' yet show a finished state, and it turns bold once the
                                        ' new state is finished.
                                        If COLONNAMKTTEMPOPARTITA > -1 Then
                                            If (itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Text <> My.Resources.RisorseBT.RIS_Match_Status_Terminata) And
                                                    (itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Text <> My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR) Then

                                                SetLVSubItem(itemListview.SubItems(COLONNAMKTTEMPOPARTITA), r.StatoPartita, Nothing, Nothing, False)
                                                If (r.StatoPartita <> My.Resources.RisorseBT.RIS_Match_Status_Terminata) And
                                                        (r.StatoPartita <> My.Resources.RisorseBT.RIS_Match_Status_Terminata_Dopo_CDR) Then
                                                    itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Font = New Font(itemListview.Font, FontStyle.Regular)
                                                Else
                                                    itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Font = New Font(itemListview.Font, FontStyle.Bold)
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf m_idsport = "2" Then 'TENNIS
                                ' In the market list a tennis change is detected by games, not by
                                ' the score text. The status column's Tag keeps the last
                                ' "home-away" games string. When a new string such as "3-3"
                                ' differs from a stored, non-empty "3-2", the result column's Tag
                                ' takes Now.
                                Dim R As BFTennisResult
                                R = getTBResultsByEventID(idevt)

                                If R IsNot Nothing AndAlso R.score IsNot Nothing Then
                                    Dim Ris As String
                                    Ris = getTennisBasketRis(R, "", "")

                                    Dim Stato As String = m_ricevitoreris.getTBStatus(R)

                                    If COLONNAMKTTEMPOPARTITA > -1 Then
                                        ' Every part of the games score must be present before the
                                        ' string is built. The timestamp also needs a result
                                        ' column, because it is written there.
                                        If (Not R.score.home Is Nothing) AndAlso (Not R.score.away Is Nothing) _
                                            AndAlso (Not R.score.home.games Is Nothing) AndAlso (Not R.score.away.games Is Nothing) _
                                            AndAlso ((itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Tag <> R.score.home.games.ToString & "-" & R.score.away.games.ToString) _
                                                    And (itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Tag <> "")) _
                                                    AndAlso (COLONNAMKTRISULTATO > -1) Then
                                            itemListview.SubItems(COLONNAMKTRISULTATO).Tag = Now
                                        End If
                                        ' Stores the current games string for the next refresh's
                                        ' comparison. This needs only the status column, not the
                                        ' result column.
                                        If Not R.score.home Is Nothing Then
                                            If (Not R.score.home.games Is Nothing) AndAlso (Not R.score.away Is Nothing) AndAlso (Not R.score.away.games Is Nothing) Then
                                                itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Tag = R.score.home.games.ToString & "-" & R.score.away.games.ToString
                                            End If
                                        End If
                                    End If

                                    ' As in the event list, the last SetLVSubItem argument is True
                                    ' only when the result carries a matchStatus.
                                    If R.matchStatus IsNot Nothing Then
                                        If COLONNAMKTRISULTATO > -1 Then
                                            SetLVSubItem(itemListview.SubItems(COLONNAMKTRISULTATO), Ris, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                                        End If
                                        If COLONNAMKTTEMPOPARTITA > -1 Then
                                            SetLVSubItem(itemListview.SubItems(COLONNAMKTTEMPOPARTITA), Stato, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, True)
                                        End If
                                    Else
                                        If COLONNAMKTRISULTATO > -1 Then
                                            SetLVSubItem(itemListview.SubItems(COLONNAMKTRISULTATO), Ris, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                        End If
                                        If COLONNAMKTTEMPOPARTITA > -1 Then
                                            SetLVSubItem(itemListview.SubItems(COLONNAMKTTEMPOPARTITA), Stato, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                        End If
                                    End If

                                Else
                                    ' Without a usable result, the present texts of whichever
                                    ' columns exist are redrawn in the grayed colour.
                                    If COLONNAMKTRISULTATO > -1 Then
                                        SetLVSubItem(itemListview.SubItems(COLONNAMKTRISULTATO), itemListview.SubItems(COLONNAMKTRISULTATO).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTestoGrayed, False)
                                    End If
                                    If COLONNAMKTTEMPOPARTITA > -1 Then
                                        SetLVSubItem(itemListview.SubItems(COLONNAMKTTEMPOPARTITA), itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTestoGrayed, False)
                                    End If

                                End If

                            ElseIf m_idsport = "7522" Then 'basket
                                ' For basketball markets the status column's Tag keeps the whole
                                ' score string, not the games. A changed, non-empty stored score
                                ' stamps the result column's Tag with Now.
                                Dim R As BFTennisResult
                                R = getTBResultsByEventID(idevt)
                                If R IsNot Nothing AndAlso R.score IsNot Nothing Then
                                    Dim SQ() As String
                                    ' The team names come from the subitem at CHEvento.Index, and
                                    ' a count other than 2 leaves the row untouched.
                                    SQ = getNomiSqByEvento(itemListview.SubItems(CHEvento.Index).Text)
                                    If SQ IsNot Nothing Then
                                        If SQ.Length = 2 Then
                                            Dim Ris As String
                                            Ris = getTennisBasketRis(R, SQ(0), SQ(1))
                                            Dim Stato As String = m_ricevitoreris.getTBStatus(R)

                                            If COLONNAMKTTEMPOPARTITA > -1 Then
                                                If ((itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Tag <> Ris) _
                                                    And (itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Tag <> "")) _
                                                    AndAlso (COLONNAMKTRISULTATO > -1) Then
                                                    itemListview.SubItems(COLONNAMKTRISULTATO).Tag = Now
                                                End If
                                                ' The new score is stored for the next comparison
                                                ' whenever the status column exists, whether or not
                                                ' a result column does.
                                                itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Tag = Ris
                                            End If

                                            If COLONNAMKTRISULTATO > -1 Then
                                                SetLVSubItem(itemListview.SubItems(COLONNAMKTRISULTATO), Ris, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                            End If
                                            If COLONNAMKTTEMPOPARTITA > -1 Then
                                                SetLVSubItem(itemListview.SubItems(COLONNAMKTTEMPOPARTITA), Stato, temaSelezionato.listvwSfondo, temaSelezionato.listviewTesto, False)
                                            End If
                                        End If
                                    End If
                                Else
                                    ' Without a usable result, the columns present keep their
                                    ' texts but are grayed.
                                    If COLONNAMKTRISULTATO > -1 Then
                                        SetLVSubItem(itemListview.SubItems(COLONNAMKTRISULTATO), itemListview.SubItems(COLONNAMKTRISULTATO).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTestoGrayed, False)
                                    End If
                                    If COLONNAMKTTEMPOPARTITA > -1 Then
                                        SetLVSubItem(itemListview.SubItems(COLONNAMKTTEMPOPARTITA), itemListview.SubItems(COLONNAMKTTEMPOPARTITA).Text, temaSelezionato.listvwSfondo, temaSelezionato.listviewTestoGrayed, False)
                                    End If

                                End If

                            End If
                        End If
                    Next

                End If
            End If
        Catch ex As Exception
            Const separator As String = ","
            Dim methodBase As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim descrMetodo As String = $"{methodBase.ReflectedType.FullName}.{methodBase.Name}({String.Join(separator, methodBase.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray())})"
            ' Failures in the refresh are passed to LogError, and that refresh pass stops at the
            ' row that failed.
            LogError(ex, methodBase)

        End Try
    End Sub


End Class
