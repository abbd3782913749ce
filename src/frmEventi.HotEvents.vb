' Builds the "hot events" list for the current sport and switches the events form between its
' search modes. SR_LoadHotEvents downloads a comma-separated text and keeps the event ids whose
' first field matches m_idsport. It sends those ids in a listEvents JSON-RPC request through
' ModApiBetfair, fills lvEventi with one row per returned event, and then resets the markets
' panel. VariatoModoRicerca sets control visibility and tabs from m_modoricerca, then reloads
' through SR_LoadHotEvents or SR_cambiatiFiltri. The tab handler redraws list views under the dark
' theme and loads the schedule the first time its tab is opened.
Imports System.Net.Http
Imports System.Threading
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Cache
Imports Newtonsoft.Json

Partial Public Class frmEventi
    Inherits Form

#Region "Selezione Raggruppamento e Configurazioni"


    ''' <summary>
    ''' Returns a Task so VariatoModoRicerca can await the whole reload. Any exception is handled
    ''' inside, so callers never see a failure.
    ''' </summary>
    Private Async Function SR_LoadHotEvents() As Task
        ' True only between BeginUpdate and EndUpdate, so the Catch block closes the update only
        ' when one is open and lvEventi does not stay frozen after an error.
        Dim aggiornamentoAperto As Boolean = False
        Try
            Dim ris As String
            ' The request address is URLBASE followed by a path that mod_Cript.AESD decrypts with
            ' API_KEY.
            ris = URLBASE & mod_Cript.AESD("D38fF1Ly/KatoQMfWFPNCX==VZ+9Dan+zc3xKIIW8R5N2bqSBzzn8ww19YETsBAJSnS=", mod_Cript.API_KEY)

            Dim lista_eventid As New List(Of String)
            Using client As New HttpClient()
                ' When the 12 seconds run out, GetStringAsync throws into the Catch block before
                ' BeginUpdate, so the existing rows stay and only the title turns into the error
                ' message.
                client.Timeout = TimeSpan.FromSeconds(12) ' Set the timeout to 12 seconds

                Dim response As String = Await client.GetStringAsync(ris)

                If response.Length > 0 Then
                    Dim righe() As String = response.Split(New String() {Chr(10)}, StringSplitOptions.None)
                    For Each riga As String In righe
                        Dim cella() As String = riga.Split(New String() {Chr(44)}, StringSplitOptions.None)
                        ' The text is split on line feeds and each line on commas. With m_idsport
                        ' "1", the line "1,12345" adds "12345" and "2,999" is skipped.
                        If cella(0) = m_idsport Then lista_eventid.Add(cella(1))
                    Next
                End If
            End Using

            ' ora ho in lista la lista dei segnali validi,
            ' leggiamo le info degli eventi con le quote per costruire la lista
            lvEventi.BeginUpdate()
            aggiornamentoAperto = True
            ' The list is cleared even when no id matched, so an empty feed ends with zero rows
            ' and the "no hot events" title.
            lvEventi.Items.Clear()

            If lista_eventid.Count > 0 Then

                Dim ris_marketBettingType As String
                ris_marketBettingType = """marketBettingTypes"": [""ODDS""],"

                ris_marketBettingType = ""

                ' costruisco json
                Dim jsonfinale As String
                ' A one-element JSON-RPC batch that filters by sport type and by the collected ids
                ' (joined by GetStringaVirgoletteFromList) and asks for names in the configured
                ' language. ris_marketBettingType is spliced in just before the ids.
                jsonfinale = "[{""jsonrpc"": ""2.0"", ""method"": ""SportsAPING/v1.0/listEvents"", ""params"": { ""filter"": { ""eventTypeIds"": [ """ & m_idsport.ToString & """] , " & ris_marketBettingType & " ""eventIds"": [" & modMain.GetStringaVirgoletteFromList(lista_eventid) & "]   } , ""locale"" : """ + modOpzioni.BTOptions.Generale.language & """  }, ""id"": 1 }]"

                Dim result = Await ModApiBetfair.PostHttpClientRequest(jsonfinale)

                ' A null reply or one containing INVALID_APP_KEY skips the filling, and the title
                ' then reports no events.
                If result IsNot Nothing AndAlso result.Contains("INVALID_APP_KEY") = False Then
                    ' The reply is read as a list because the request was a batch array. Only its
                    ' first element is used below.
                    Dim elenco_eventi = JsonConvert.DeserializeObject(Of List(Of listEvents_results))(result)

                    ' preparo intestazione pagina
                    ' se nazioni non supportate, (combo gestito tramite programma= TRUE,==> blocco selezione eventi tramite nazione)
                    If getNazioniSupportateBySportID(m_idsport) = False Then
                        lvEventi.Columns(0).Text = ""
                    Else
                        lvEventi.Columns(0).Text = My.Resources.RisorseBT.Paese
                    End If

                    If elenco_eventi IsNot Nothing Then

                        Dim ris_eventi As listEvents_results
                        ris_eventi = elenco_eventi(0)
                        If ris_eventi Is Nothing Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Eventi_Err_elenco_eventi, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                        ElseIf ris_eventi.result Is Nothing Then
                            ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Eventi_Err_elenco_eventi, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")
                        Else

                            For Each elemento As EventResult In ris_eventi.result
                                Dim lvitem As ListViewItem

                                If getNazioniSupportateBySportID(m_idsport) = False Then
                                    lvitem = lvEventi.Items.Add("")
                                    ' quando non supportate, carico l'immagine dello sport
                                    lvitem.ImageKey = modSports.getImageKeyBySportID(m_idsport)
                                Else
                                    lvitem = lvEventi.Items.Add(elemento.event.countryCode)
                                    If elemento.event.countryCode <> "" Then lvitem.ImageKey = elemento.event.countryCode
                                End If
                                lvitem.UseItemStyleForSubItems = False
                                lvitem.Tag = elemento.event.id ' id senza doppia barra
                                lvitem.SubItems.Add(elemento.event.name)

                                ' se locale non italiano, converto data in americano
                                lvitem.SubItems.Add(elemento.event.openDate.ToLocalTime().ToString("g", BTDATEFORMAT))
                                ' The display text uses BTDATEFORMAT, while the Tag keeps the same
                                ' local time in the default format.
                                lvitem.SubItems(2).Tag = elemento.event.openDate.ToLocalTime().ToString

                                'aggiungo speciale per contare le partite tracciate
                                If m_idsport = "1" Then
                                    ' DateDiff is negative for future events, so every upcoming
                                    ' match plus any that started under 180 minutes ago is passed
                                    ' on. For example, a match that started 120 minutes ago is
                                    ' added, and one that started 240 minutes ago is not.
                                    If DateDiff(DateInterval.Minute, elemento.event.openDate.ToLocalTime(), Now) < 180 Then
                                        m_ricevitoreris.tryCalcioAddEventID(elemento.event.id)
                                    End If
                                ElseIf m_idsport = "2" Or m_idsport = "7522" Then 'solo tennis/basket
                                    ' For tennis and basketball, only events whose start time has
                                    ' already passed are registered.
                                    If elemento.event.openDate.ToLocalTime() < Now Then
                                        m_ricevitoreris.tryTennisBasketAddEventID(elemento.event.id)
                                    End If
                                End If

                                ' Blank placeholders fill the result columns, plus the tipster
                                ' column when present, so that marketCount lands under its own
                                ' header.
                                If m_colonneRisultatiAttive Then
                                    lvitem.SubItems.Add("")
                                    lvitem.SubItems.Add("")
                                    If lvEventi.Columns.Contains(CHTipster) Then
                                        lvitem.SubItems.Add("")
                                    End If
                                End If

                                lvitem.SubItems.Add(elemento.marketCount.ToString)

                                ' inizializzo subitem1, contenitore delle ICONE SPECIALI
                                lvitem.SubItems(1).Tag = ""

                                ' segnalo videochameck, 
                                If isVideoAvailable(elemento.event.id) Then
                                    lvitem.SubItems(1).Tag &= "V"
                                End If

                                ' segnalo segnali ricevuti, 
                                Dim numsegnVal As Integer = GLOB_GestoreSegnali.ContaSegnaliValidiEvento(elemento.event.id)
                                If numsegnVal > 0 Then
                                    lvitem.SubItems(1).Tag &= "T"
                                End If

                                ' Index 1 groups rows by country code, labelled with the country
                                ' name in the configured language. Index 2 groups them by
                                ' formatted start time and passes the raw openDate. Any other
                                ' index leaves the row ungrouped.
                                If cmbRaggruppa.SelectedIndex = 1 Then
                                    AddListItemToGroup(lvEventi, elemento.event.countryCode, getNationNameFromCode(elemento.event.countryCode, modOpzioni.BTOptions.Generale.language), lvitem, DateTime.MinValue)
                                ElseIf cmbRaggruppa.SelectedIndex = 2 Then
                                    Dim lvgroupS As String
                                    lvgroupS = elemento.event.openDate.ToLocalTime().ToString("g", BTDATEFORMAT)
                                    AddListItemToGroup(lvEventi, lvgroupS, lvgroupS, lvitem, elemento.event.openDate)
                                Else
                                    'aggiungo al lvitem per ordinarli meglio dopo raggruppav
                                End If

                            Next
                        End If

                    End If
                End If

                ' cerco ICONE COMP X CALCIO
                If m_idsport = "1" Then CercaIconeCompetizioniMancanti()
            End If


            lvEventi.EndUpdate()
            aggiornamentoAperto = False

            ' Zero rows give the red "no hot events" title, one row the singular text, and more
            ' rows a count such as "7" inserted into the plural format.
            If lvEventi.Items.Count = 0 Then
                lblTitoloEventi.Text = My.Resources.RisorseBT.Eventi_Nessun_Evento_Hot
                lblTitoloEventi.ForeColor = temaSelezionato.testoLVrosso
            Else
                If lvEventi.Items.Count = 1 Then
                    lblTitoloEventi.Text = My.Resources.RisorseBT.frmEventi_Evento_Elencato
                Else
                    lblTitoloEventi.Text = String.Format(My.Resources.RisorseBT.frmEventi_Eventi_Elencati, lvEventi.Items.Count.ToString)
                End If
                lblTitoloEventi.ForeColor = temaSelezionato.listviewTesto
            End If

            ' svuoto mercati
            lvMercati.Items.Clear()
            ' svuoto idevnto tab_mercati (non è + lo stesso)
            m_idevento_tab_mercati = ""
            ' svuoto tutto OVERUNDER ( simulando frmrunner unload)

            OVERUNDER_Crea()

            ' The markets panel is emptied because the previously selected event may no longer be
            ' listed.
            lbltitolomercati.Text = My.Resources.RisorseBT.Eventi_Selezionare
            lblcompetizione.Text = ""
            picEvento.Image = Nothing

            ' forzo aggiornamento numpartite solo se tema scuro 
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(lvEventi)

        Catch ex As Exception
            ' Closes the open update first so the list repaints, then logs through LogError with
            ' the current method and shows the error title in red.
            If aggiornamentoAperto Then lvEventi.EndUpdate()
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex, metodo)
            lblTitoloEventi.Text = My.Resources.RisorseBT.Eventi_Err_elenco_eventi
            lblTitoloEventi.ForeColor = temaSelezionato.testoLVrosso
        End Try

    End Function

#End Region


    ''' <summary>
    ''' Redraws the list views of the selected tab when the dark theme is active. The schedule tab
    ''' triggers a load instead of a redraw.
    ''' </summary>
    Private Async Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        'selezionato tab nazione?
        If sender.SelectedTab Is TabPage1 Then
            ' forzo aggiornamento numpartite solo se tema scuro 
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(lvEventi) : forzaRidisegnoOltreHeader(lvMercati)
        ElseIf sender.SelectedTab Is Tab_Nazioni Then
            ' forzo aggiornamento numpartite solo se tema scuro 
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(listaNazioni)
        ElseIf sender.SelectedTab Is Tab_Competizioni Then
            ' forzo aggiornamento numpartite solo se tema scuro 
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(ListaCompetizioni)
        ElseIf sender.SelectedTab Is Tab_Preferiti Then
            If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(lvPreferiti)
        ElseIf sender.selectedTab Is Tab_Palinsesto Then
            ' #12:00:00 AM# is a Date with no date part, equal to a Date's default value.
            ' lastPalinsesto is set only when compilaPalinsesto returns True, so a failed load is
            ' retried on the next visit to the tab.
            If lastPalinsesto = #12:00:00 AM# Then
                ' carica palinsesto se non fatto
                TS_TEXT.TextBox.BackColor = temaSelezionato.listvwlighterBG
                Dim is_done As Boolean = Await compilaPalinsesto()
                If is_done Then lastPalinsesto = Now
            Else
                ' palinsesto auto-aggiornato dentro modapibetfair
            End If

        End If
    End Sub

    ''' <summary>
    ''' Normal mode shows all search controls. Filter mode hides the event list and shows the
    ''' predefined-filter combo. Hot-events mode shows lblHotEvents and the event list, without the
    ''' search inputs.
    ''' </summary>
    Private Async Sub VariatoModoRicerca()
        Try

            lbloperativita.Visible = (m_modoricerca = modoRicerca.normale)
            cmbOperativita.Visible = (m_modoricerca = modoRicerca.normale)
            chkMieScommesse.Visible = (m_modoricerca = modoRicerca.normale)
            txtFiltro.Visible = (m_modoricerca = modoRicerca.normale)
            DateTimePicker1.Visible = (m_modoricerca = modoRicerca.normale)
            gbInGioco.Visible = (m_modoricerca = modoRicerca.normale)
            BtnCerca.Visible = (m_modoricerca = modoRicerca.normale)
            BtnCancella.Visible = (m_modoricerca = modoRicerca.normale)
            ' The refresh button is hidden only in hot-events mode.
            BtnRefreshEventi.Visible = (m_modoricerca = modoRicerca.normale) Or (m_modoricerca = modoRicerca.filtro)

            If m_modoricerca = modoRicerca.filtro Then
                ' The label reuses the tooltip text of the checkbox that selected the mode.
                lblHotEvents.Text = ToolTip1.GetToolTip(chkFiltro)
            ElseIf m_modoricerca = modoRicerca.hotEvents Then
                lblHotEvents.Text = ToolTip1.GetToolTip(chkHotEvents)
            End If
            lblHotEvents.Visible = (m_modoricerca = modoRicerca.hotEvents) Or (m_modoricerca = modoRicerca.filtro)

            lvEventi.Visible = (Not (m_modoricerca = modoRicerca.filtro))
            lblTitoloEventi.Visible = (Not (m_modoricerca = modoRicerca.filtro))
            lblRaggruppa.Visible = (Not (m_modoricerca = modoRicerca.filtro))
            cmbRaggruppa.Visible = (Not (m_modoricerca = modoRicerca.filtro))

            CmbFiltriPredefiniti.Visible = (m_modoricerca = modoRicerca.filtro)


            SR_AggiornamentoCFG(True, False, False, False, False)

            ' In hot-events and filter modes the country and competition tabs are removed. In
            ' normal mode each is added back at the end only if missing, so repeated switches
            ' never duplicate them.
            If m_modoricerca = modoRicerca.hotEvents Or m_modoricerca = modoRicerca.filtro Then
                ' nasconde tab nazione/competizione
                If TabControl1.TabPages.Contains(Tab_Nazioni) Then TabControl1.TabPages.Remove(Tab_Nazioni)
                If TabControl1.TabPages.Contains(Tab_Competizioni) Then TabControl1.TabPages.Remove(Tab_Competizioni)
            Else
                If TabControl1.TabPages.Contains(Tab_Nazioni) Then
                Else
                    TabControl1.TabPages.Add(Tab_Nazioni)
                End If
                If TabControl1.TabPages.Contains(Tab_Competizioni) Then
                Else
                    TabControl1.TabPages.Add(Tab_Competizioni)
                End If
            End If

            ' Hot-events mode awaits the full reload. Normal and filter modes call
            ' SR_cambiatiFiltri as if a filter had changed.
            If m_modoricerca = modoRicerca.hotEvents Then
                Await SR_LoadHotEvents()
            ElseIf m_modoricerca = modoRicerca.normale Or m_modoricerca = modoRicerca.filtro Then
                ' fake changed to refresh
                SR_cambiatiFiltri()
            Else
            End If

            ' BOTTONE TODAY'S CARD (solo se trotto/cane)
            BtnTodaysCard.Visible = (m_idsport = "7" Or m_idsport = "4339") And m_modoricerca = modoRicerca.normale

        Catch ex As Exception
            ' On failure nothing is shown or logged, and the controls keep whatever visibility was
            ' set before the exception.
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
