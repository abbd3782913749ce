' Fills the events form's two lists from the exchange's JSON-RPC API. SR_LeggiListaEventi builds a
' listEvents filter from the form's controls and deserializes the reply into EventResult items. It
' filters those locally by name text, cached results and simulated bets, then adds one ListView
' row per event and resets the markets pane, results columns and status label.
' SR_LeggiCatalogoMercati loads the market catalogue for one event and its linked sub-events, then
' hands it to SR_ScriviListaCatalogoMercati, or clears the market pane and correct-score tables
' when nothing comes back. Both return at once when modotodays is True or there is no connection,
' and both log exceptions and show an error in their title label instead of throwing.
Imports SyriRen.My.Resources
Imports Newtonsoft.Json

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    Public Async Function SR_LeggiListaEventi() As Task
        If modotodays = True Then Exit Function
        ' Records whether lvEventi.BeginUpdate has run, so the Catch block calls EndUpdate only
        ' when an update is actually open.
        Dim _listaInAggiornamento As Boolean = False
        Try
            If StatoConnessioneInternet = False Then
                ' The %1 placeholder in the resource text is replaced by a space, because this
                ' label has no value to insert there.
                Me.lblTitoloEventi.Text = RisorseBT.Connessione_Assente_Ripristinare.Replace("%1", " ")
                Me.lblTitoloEventi.ForeColor = temaSelezionato.testoLVrosso
                Exit Function
            End If
            If ValidSession() = False Then
                Me.lblTitoloEventi.Text = RisorseBT.Sessione_terminata
                Me.lblTitoloEventi.ForeColor = temaSelezionato.testoLVrosso
                Exit Function
            End If
            Me.lblTitoloEventi.Text = RisorseBT.Caricamento
            ' Marks the label for repaint so "loading" can show while the awaited request below is
            ' pending.
            Me.lblTitoloEventi.Invalidate()

            ' The sport id and filter text are read into locals so the whole method works on the
            ' values present when loading started.
            Dim _idsport As String = Me.m_idsport
            Dim filtro As String = Me.txtFiltro.Text

            ' The three ci_ flags collect facts across all rows and decide the width of the
            ' start-date column at the end; _videoDispo is reset for each row.
            Dim _videoDispo As Boolean
            Dim ci_TagVideoDispo As Boolean
            Dim ci_TagVideoDispoSegnali As Boolean
            Dim ci_TagSegnaliDispo As Boolean

            Dim listacompetizioni As List(Of EventResult) = New List(Of EventResult)

            Dim _turnInPlayEnabledvalue As String = ""

            ' Each filter fragment starts with a comma because it is appended after the
            ' eventTypeIds array inside the same JSON object. Index 2 adds nothing, so in-play
            ' status is not constrained.
            If Me.cmbOperativita.SelectedIndex = 0 Then
                _turnInPlayEnabledvalue = ", ""turnInPlayEnabled"" : true"
            ElseIf Me.cmbOperativita.SelectedIndex = 1 Then
                _turnInPlayEnabledvalue = ", ""turnInPlayEnabled"" : false"
            ElseIf Me.cmbOperativita.SelectedIndex = 2 Then
                _turnInPlayEnabledvalue = ""
            End If

            Dim _inplayonlyvalue As String = ""

            If Me.rbIngiocoSi.Checked = True Then
                _inplayonlyvalue = ", ""inPlayOnly"" : true"
            ElseIf Me.rbIngiocoNo.Checked = True Then
                _inplayonlyvalue = ", ""inPlayOnly"" : false"
            Else
                ' Nothing concatenates as an empty string with &, so no inPlayOnly field is sent
                ' when neither radio button is checked.
                _inplayonlyvalue = Nothing
            End If

            Dim _starttimefilter As String = ""
            Dim _starttimefrom As Date
            Dim _starttimeto As Date

            If DateTimePicker1.Checked = True Then
                ' With the picker checked, the window covers the chosen local day: local midnight
                ' converted to UTC, plus 23:59:59. A picker day in a UTC+2 zone therefore runs
                ' from 22:00 UTC on the previous day to 21:59:59 UTC on the chosen day.
                _starttimefrom = DateSerial(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day).ToUniversalTime
                _starttimeto = _starttimefrom.AddHours(23).AddMinutes(59).AddSeconds(59)
                _starttimefilter = ", ""marketStartTime"" : {""from"":""" & modApiBetfair.daDataAStringa(_starttimefrom) & """,""to"":""" & modApiBetfair.daDataAStringa(_starttimeto) & """}"
            Else
                ' Without a date, the window runs from three months before the current UTC time to
                ' midnight of today's UTC date one year ahead.
                _starttimefrom = Now.ToUniversalTime.AddMonths(-3)
                _starttimeto = DateSerial(Now.ToUniversalTime.Year, Now.ToUniversalTime.Month, Now.ToUniversalTime.Day).AddYears(1)
                _starttimefilter = ", ""marketStartTime"" : {""from"":""" & modApiBetfair.daDataAStringa(_starttimefrom) & """,""to"":""" & modApiBetfair.daDataAStringa(_starttimeto) & """}"
            End If

            ' The returned list is placed verbatim between the JSON brackets, so it must already
            ' be in JSON form. An empty string sends no country filter.
            Dim _marketCountriesFilter As String = Me.GetElencoNazioniSelezionate(True)
            'richiama getElencoNazioniSelezionate
            If _marketCountriesFilter.Length > 0 Then
                _marketCountriesFilter = ", ""marketCountries"": [ " & _marketCountriesFilter & " ]"
            End If

            Dim _competitionIDFilter As String = ""

            Dim _listacompetizioniselezionate As String = Me.GetElencoCompetizioniSelezionate(True, False)

            ' For sport ids "4339" and "7" the selected entries are sent as a venues filter
            ' instead of competitionIds.
            If Me.m_idsport = "4339" Or Me.m_idsport = "7" Then
                'simula trattamento uguale a Calcio con Tornei Internazionali (Nazione virtuale #Torneo#)
                If _listacompetizioniselezionate.Length > 0 Then
                    _competitionIDFilter = ", ""venues"": [ " & _listacompetizioniselezionate & " ]"
                End If
            Else
                If _listacompetizioniselezionate.Length > 0 Then
                    _competitionIDFilter = ", ""competitionIds"": [ " & _listacompetizioniselezionate & " ]"
                End If

            End If

            Dim _ordiniAperti As String = ""

            ' The server-side orders filter is used only outside simulation; in simulation the "my
            ' bets" check is done locally in the row loop below.
            If Me.chkMieScommesse.Checked = True And ModoSIMULAZIONE = False Then
                _ordiniAperti = ",""withOrders"" : [ ""EXECUTABLE"",""EXECUTION_COMPLETE""]"
            End If


            'NUOVA RICHIESTA
            Dim _customizations As String = ""

            'https://support.developer.betfair.com/hc/en-us/articles/360001530052-What-features-does-REST-API-support-
            'Turn in Play Enabled – Filters on events that have Turn in Play Enabled set to either True or False.
            'In Play Only – Filters on events that are currently being played now (when these are brought out to the market) or events that are about to being played now.
            'Events Start Time – Defined via a date time range.
            'Market Countries – Filter on the country code containing a list of country codes up to 10.
            'Event Type Ids – List of event type ids.
            'Competition Ids – List of competition ids.

            'NOTA: eliminato il filtro IDEvento che non funziona
            Dim result As String = Await ModApiBetfair.PostHttpClientRequest("{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listEvents"", ""params"": { ""filter"": { ""eventTypeIds"": [ """ & _idsport.ToString & """] " & _customizations & _turnInPlayEnabledvalue & _inplayonlyvalue & _starttimefilter & _ordiniAperti & _marketCountriesFilter & _competitionIDFilter & "  } , ""locale"" : """ & BTOptions.Generale.language & """  }, ""id"": 1 }")


            ' The request is one JSON string built from the fragments above in fixed order, with
            ' the locale from the options. A Nothing reply shows no message and leaves
            ' listacompetizioni empty, so the list is cleared and reports no events.
            If result IsNot Nothing Then
                Dim res_listcompetitions As listEvents_results = Nothing

                ' A reply mentioning INVALID_APP_KEY is not deserialized, which leaves
                ' res_listcompetitions as Nothing and leads to the error box below.
                If result.Contains("INVALID_APP_KEY") = False Then
                    res_listcompetitions = JsonConvert.DeserializeObject(Of listEvents_results)(result)
                End If

                If res_listcompetitions Is Nothing Then
                    ShowBT_MSGBOX(Me, RisorseBT.Eventi_Err_elenco_eventi, RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                Else

                    ' A reply that parses but carries no result array gets the same error box and
                    ' also leaves the list empty.
                    If res_listcompetitions.result Is Nothing Then
                        ShowBT_MSGBOX(Me, RisorseBT.Eventi_Err_elenco_eventi, RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                    Else
                        listacompetizioni = res_listcompetitions.result
                    End If
                End If

            End If

            Dim findeventi As Boolean

            ' Redrawing is suspended while rows and groups are rebuilt. The flag is set straight
            ' after, so a failure from here on still reaches EndUpdate.
            Me.lvEventi.BeginUpdate()
            _listaInAggiornamento = True
            Me.lvEventi.Items.Clear()
            Me.lvEventi.Groups.Clear()

            ' Sports without nation support get a blank first column header; their rows carry the
            ' sport icon instead of a country code.
            If getNazioniSupportateBySportID(_idsport) = False Then
                Me.lvEventi.Columns(0).Text = ""
            Else
                Me.lvEventi.Columns(0).Text = RisorseBT.Paese
            End If

            For Each info As EventResult In listacompetizioni

                ' The result filter applies only to sport "1" and only once ListaBTRis is loaded;
                ' every other event passes.
                If Me.m_idsport = "1" AndAlso mod_RisultatiBT.ListaBTRis IsNot Nothing Then

                    Dim _btrislocal As SyriRen.mod_RisultatiBT.cls_BTRis
                    _btrislocal = SyriRen.mod_RisultatiBT.ListaBTRis.Find(Function(x) x.idevento = info.event.id)

                    If _btrislocal IsNot Nothing Then

                        Dim msg_TS_RisultatoFiltro As String
                        ' Spaces are stripped from both the pattern and the cached score before
                        ' the VB Like match. For example, the filter "1-*" matches a score of "1 -
                        ' 0" because that becomes "1-0".
                        msg_TS_RisultatoFiltro = CType(TS_TextRis, ToolStripControlHost).Text.Trim.Replace(" ", "")

                        If _btrislocal.GetRisultato.Trim.Replace(" ", "") Like msg_TS_RisultatoFiltro Then
                            findeventi = True
                        Else
                            findeventi = False
                        End If
                    Else
                        ' Events with no cached result are shown only when the matching menu item
                        ' is checked.
                        findeventi = Me.EventiSenzaRisultatoTSMI.Checked
                    End If
                Else
                    findeventi = True
                End If

                ' The name match is a case-insensitive substring test; an empty filter equals
                ' Nothing in VB string comparison, so every name passes.
                If (info.event.name.ToLower.Contains(filtro.ToLower) Or filtro = Nothing) And findeventi = True Then

                    Dim _canadd As Boolean = False

                    ' In simulation with "my bets" on, an event is kept only when one of its
                    ' markets has at least one unmatched, partly matched or fully matched bet on
                    ' the runner at index 0.
                    If ModoSIMULAZIONE = True And Me.chkMieScommesse.Checked = True Then

                        For Each btmercato As clsBTMercato In BTListaMercati.FindAll(Function(x) x.idevento = info.event.id)
                            If (btmercato.BTRunner(0).NroScNonAbbinate + btmercato.BTRunner(0).NroScAbbinateParzialmente +
                                btmercato.BTRunner(0).NroScAbbinateTotalmente) > 0 Then
                                _canadd = True
                                Exit For
                            End If
                        Next
                    Else
                        _canadd = True
                    End If


                    If _canadd = True Then


                        'EXCLUDE "set 0" tennis events
                        If info.event.name.ToLower.StartsWith("set 0") = True Then Continue For


                        Dim _item As ListViewItem


                        ' The row's main text is the country code, or empty with a sport icon; a
                        ' country with no code leaves ImageKey empty.
                        If getNazioniSupportateBySportID(_idsport) = False Then
                            _item = Me.lvEventi.Items.Add("")
                            _item.ImageKey = getImageKeyBySportID(_idsport)
                        Else
                            _item = Me.lvEventi.Items.Add(info.event.countryCode)
                            If info.event.countryCode <> "" Then
                                _item.ImageKey = info.event.countryCode
                            End If
                        End If


                        ' For sport "1" a row still without an image tries the flag of the event's
                        ' competition, when m_pairEventCompetition knows it.
                        If Me.m_idsport = "1" And _item.ImageKey = "" Then
                            'provo a mettere la bandiera della competizione
                            If m_pairEventCompetition.ContainsKey(info.event.id) Then
                                _item.ImageKey = GetImageKeyFromCompetition(m_pairEventCompetition(info.event.id))
                            End If
                        End If


                        ' Turned off so subitems can later be coloured independently of the row.
                        _item.UseItemStyleForSubItems = False
                        ' The event id in the row Tag is how later code links a row back to its
                        ' event.
                        _item.Tag = info.event.id
                        _item.SubItems.Add(info.event.name)
                        _item.SubItems.Add(info.event.openDate.ToLocalTime.ToString("g", BTDATEFORMAT))
                        _item.SubItems(2).Tag = info.event.openDate.ToLocalTime.ToString() 'mi serve il tag per salvare nella colonna una data formattata come mi pare a me e non come vuole il sistema!

                        If Me.m_ricevitoreRIS IsNot Nothing Then
                            If _idsport = "1" Then
                                ' DateDiff gives minutes from the start time to now, which is
                                ' negative for future events. For sport "1", events starting later
                                ' and those that started less than 180 minutes ago go to the
                                ' results receiver; one that started 200 minutes ago does not.
                                If DateDiff(DateInterval.Minute, info.event.openDate.ToLocalTime, Now()) < 180 Then
                                    Me.m_ricevitoreRIS.tryCalcioAddEventID(info.event.id)
                                End If
                            ElseIf _idsport = "2" Or _idsport = "7522" Then
                                ' For sports "2" and "7522" only events that have already started
                                ' are handed to the receiver.
                                If info.event.openDate.ToLocalTime < Now() Then
                                    Me.m_ricevitoreRIS.tryTennisBasketAddEventID(info.event.id)
                                End If
                            End If
                        End If

                        ' Empty placeholders keep the column positions aligned when result columns
                        ' (and the tipster column, if present) are shown, so the market count
                        ' always lands in the last column.
                        If Me.m_colonneRisultatiAttive = True Then
                            _item.SubItems.Add("")
                            _item.SubItems.Add("")
                            If Me.lvEventi.Columns.Contains(Me.CHTipster) Then
                                _item.SubItems.Add("")
                            End If
                        End If
                        _item.SubItems.Add(info.marketCount.ToString)

                        ' SubItems(1).Tag holds a flag string: "V" for video, "T" for valid
                        ' signals, "VT" when both apply.
                        _item.SubItems(1).Tag = ""
                        _videoDispo = False

                        If isVideoAvailable(info.event.id) = True Then
                            _item.SubItems(1).Tag &= "V"
                            _videoDispo = True
                            ci_TagVideoDispo = True
                        End If

                        ' ci_TagVideoDispoSegnali is set only when video and signals exist on the
                        ' same event, which calls for the widest date column.
                        If modSegnali.GLOB_GestoreSegnali.ContaSegnaliValidiEvento(info.event.id) > 0 Then
                            _item.SubItems(1).Tag &= "T"
                            If _videoDispo = True Then
                                ci_TagVideoDispoSegnali = True
                            End If

                            ci_TagSegnaliDispo = True
                        End If


                        ' Grouping index 1 groups by country name and index 2 by formatted start
                        ' time, with the local start passed for group ordering; any other index
                        ' adds no group.
                        If Me.cmbRaggruppa.SelectedIndex = 1 Then
                            Me.AddListItemToGroup(Me.lvEventi, info.event.countryCode, getNationNameFromCode(info.event.countryCode, BTOptions.Generale.language), _item, DateTime.MinValue)
                        ElseIf Me.cmbRaggruppa.SelectedIndex = 2 Then
                            Me.AddListItemToGroup(Me.lvEventi, info.event.openDate.ToLocalTime.ToString("g", BTDATEFORMAT), info.event.openDate.ToLocalTime.ToString("g", BTDATEFORMAT), _item, info.event.openDate.ToLocalTime)
                        End If
                    End If
                End If
            Next


            ' EndUpdate comes before the flag is cleared, so an exception cannot end the update
            ' twice.
            Me.lvEventi.EndUpdate()
            _listaInAggiornamento = False


            If Me.lvEventi.Items.Count = 0 Then
                Me.lblTitoloEventi.Text = RisorseBT.Eventi_Nessun_Evento
                ' The "no events" message mentions the nation filter when countries are selected,
                ' since that filter may explain the empty result.
                If Me.listaNazioni.SelectedItems.Count > 0 Then
                    Me.lblTitoloEventi.Text &= " " & RisorseBT.frmEventi_Filtro_Nazioni_Attivo
                End If
                Me.lblTitoloEventi.ForeColor = temaSelezionato.testoLVrosso
            Else
                If Me.lvEventi.Items.Count = 1 Then
                    Me.lblTitoloEventi.Text = RisorseBT.frmEventi_Evento_Elencato
                Else
                    Me.lblTitoloEventi.Text = String.Format(RisorseBT.frmEventi_Eventi_Elencati, Me.lvEventi.Items.Count.ToString)
                End If
                Me.lblTitoloEventi.ForeColor = temaSelezionato.listviewTesto
            End If


            ' The market pane and its buttons are reset because the rebuilt event list has no
            ' selection.
            Me.lvMercati.Items.Clear()

            Me.BtnAddMonitor.Enabled = False
            Me.BtnAddPref.Enabled = False
            Me.BtnRemovePref.Enabled = False

            Me.OVERUNDER_Crea()

            Me.lbltitolomercati.Text = RisorseBT.Eventi_Selezionare
            Me.lblcompetizione.Text = ""
            Me.picEvento.Image = Nothing

            ' The results columns are added or removed to match DevonoEsserciColonneRis, and
            ' results and tipsters are refreshed only while the columns exist.
            If Me.DevonoEsserciColonneRis = True Then
                If Me.m_colonneRisultatiAttive = False Then Me.SR_SetColonneRisAttive(True)
                Call SR_VariazioneRisultati()
                Call VariazioneTipsters()
            Else
                If Me.m_colonneRisultatiAttive = True Then
                    Me.SR_SetColonneRisAttive(False)
                End If
            End If

            If _idsport = "1" Then
                Me.CercaIconeCompetizioniMancanti()
            End If

            ' The date column is widened to make room for the icons drawn with it: 121 when any
            ' event has both, 105 when any has one kind, otherwise 95.
            If ci_TagVideoDispoSegnali = True Then
                Me.CHopenDate.Width = 121
            ElseIf ci_TagVideoDispo = True Or ci_TagSegnaliDispo = True Then
                Me.CHopenDate.Width = 105
            Else
                Me.CHopenDate.Width = 95
            End If

            ' Rows are sorted on column 2, the start-date column, after all rows and groups are in
            ' place.
            OrdinaColonnaEventi(2, True)

            If GLOB_ISTEMASCURO = True Then
                Call forzaRidisegnoOltreHeader(Me.lvEventi)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ' On failure the list is emptied and the title shows the event-list error, so no
            ' partial list stays visible.
            Me.lvEventi.Items.Clear()
            If _listaInAggiornamento = True Then Me.lvEventi.EndUpdate()
            Me.lblTitoloEventi.Text = RisorseBT.Eventi_Err_elenco_eventi
            Me.lblTitoloEventi.ForeColor = temaSelezionato.testoLVrosso
        End Try
    End Function

    ''' <summary>
    ''' ideventodaleggere is the selected event id; aggiornamento is passed through unchanged to
    ''' SR_ScriviListaCatalogoMercati.
    ''' </summary>
    Public Async Function SR_LeggiCatalogoMercati(aggiornamento As Boolean, ideventodaleggere As String) As Task
        If modotodays = True Then Exit Function
        Try
            ' An empty id returns at once. A Nothing id throws on Length, and the Catch block
            ' handles that.
            If ideventodaleggere.Length = 0 Then Exit Function
            ' The timestamp is stored before the connection check, so a failed attempt also counts
            ' as the latest market refresh.
            Me.m_lastAggMercati = Now

            If StatoConnessioneInternet = False Then
                Me.lbltitolomercati.ForeColor = temaSelezionato.testoLVrosso
                Me.lbltitolomercati.Text = RisorseBT.Connessione_Assente_Ripristinare.Replace("%1", " ")

                Exit Function
            End If

            Dim _SoloMieScommesse As Boolean
            ' The "my bets" filter is server-side only, so simulation always turns it off.
            If ModoSIMULAZIONE = True Then
                _SoloMieScommesse = False
            Else
                _SoloMieScommesse = Me.chkMieScommesse.Checked
            End If

            'who bets who bets filter non esiste per simulazione e va disattivato

            Dim _turnInPlayEnabledvalue As String 'Inplay
            ' Unlike the listEvents fragments, these have no leading comma because
            ' ListMarketCatalogue takes the value as its own argument. Nothing means no in-play
            ' constraint.
            If Me.m_modoricerca = modoRicerca.normale Then
                If Me.cmbOperativita.SelectedIndex = 0 Then
                    _turnInPlayEnabledvalue = """turnInPlayEnabled"" : true"
                ElseIf Me.cmbOperativita.SelectedIndex = 1 Then
                    _turnInPlayEnabledvalue = """turnInPlayEnabled"" : false"
                ElseIf Me.cmbOperativita.SelectedIndex = 2 Then
                    _turnInPlayEnabledvalue = Nothing
                End If
            Else
                ' Any search mode other than normal ignores both the in-play selection and "my
                ' bets".
                _turnInPlayEnabledvalue = Nothing
                _SoloMieScommesse = False
            End If


            Dim listaeventi As New List(Of String)
            ' The requested event comes first, followed in normal mode by the sub-event ids stored
            ' for it in EventiInEventi, so one call covers them all.
            listaeventi.Add(ideventodaleggere)

            If Me.m_modoricerca = modoRicerca.normale Then
                'modifica 15/08/2019: cambiato da aggregata a multicompetizione
                If Me.EventiInEventi IsNot Nothing Then
                    If Me.EventiInEventi.ContainsKey(ideventodaleggere) = True Then
                        For Each idevento As String In Me.EventiInEventi(ideventodaleggere)
                            listaeventi.Add(idevento)
                        Next
                    End If
                End If
            End If

            Dim _listmarketcatalogue As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue("", New List(Of String)(New String() {Me.m_idsport}), listaeventi, Nothing, Nothing, Nothing, Nothing, Me.m_listaMarketTypesSel, _turnInPlayEnabledvalue, 0, "", "", _SoloMieScommesse, False, True, False, "", 1000, Nothing, Nothing, False, Nothing)

            ' A Nothing catalogue clears the market pane and forgets the current event id.
            If _listmarketcatalogue Is Nothing Then
                Me.lvMercati.Items.Clear()
                Me.lbltitolomercati.ForeColor = temaSelezionato.testoLVrosso
                Me.lbltitolomercati.Text = RisorseBT.Nessun_mercato_disp_evento
                Me.lblcompetizione.Text = ""
                Me.m_idevento_tab_mercati = ""

                ' Zeroes the 5x5 correct-score market table and the three extra entries, then
                ' repaints PicRadarRes so it stops showing the old event.
                For x As Integer = 0 To 4
                    For y As Integer = 0 To 4
                        'resetta tabella Correct SCore
                        Me.CORRECT_SCORE_idmktcatb1(x, y) = 0
                    Next
                Next
                For h As Integer = 0 To 2
                    Me.CORRECT_SCORE_altriHDA(h) = 0
                Next

                Me.PicRadarRes.Invalidate()
            Else
                ' A non-Nothing catalogue, even an empty one, is passed on for display together
                ' with the event id and the update flag.
                Me.SR_ScriviListaCatalogoMercati(aggiornamento, _listmarketcatalogue, ideventodaleggere)
            End If

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ' On failure the market list is cleared and the title shows that no markets are
            ' available.
            Me.lvMercati.Items.Clear()
            Me.lbltitolomercati.ForeColor = temaSelezionato.testoLVrosso
            Me.lbltitolomercati.Text = RisorseBT.Nessun_mercato_disp_evento
        End Try
    End Function


End Class
