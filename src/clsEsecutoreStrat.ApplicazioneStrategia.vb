' Attaches an automation strategy to one execution slot of a market, starts and stops it, and
' keeps its per-run log. Assigning the default Strategia property checks that the strategy's
' condition types suit the market's sport and that its market-type and country constraints are
' met. It then collects the other markets its rules refer to, loads them and waits until they are
' monitored, and only then stores the strategy. StatoStrategia can start a run only once a
' strategy is stored; starting clears the run counters through ResetEsecutore, and stopping can
' also remove the strategy through the same default property. Both properties, like the rest of
' the class, record text through addLogStrategia, the log file and the market log.
Partial Public Class clsEsecutoreStrat
    ''' <summary>
    ''' Per-selection counters for the current run; ResetEsecutore replaces the list with an empty
    ''' one every time a strategy is started.
    ''' </summary>
    Private m_NroScommStratSuSelezione As New List(Of cl_ContaScommSel) 'lista dello scommesso
    'eventi
    'variabili countdown strategia a tempo
    'sinonimo per l'host

    'addizione 5.0.20
    Public TennisAPunto As Boolean = False
    Public TennisBPunto As Boolean = False
    ''' <summary>
    ''' Public per-side string state, initialised empty; the shown code only declares these and
    ''' neither reads nor writes them.
    ''' </summary>
    Public TennisALastP As String = ""
    Public TennisBLastP As String = ""
    Public TennisALastG As String = ""
    Public TennisBLastG As String = ""
    Public TennisALastS As String = ""
    Public TennisBLastS As String = ""

    ''' <summary>
    ''' The flags start False, and the matching time fields start at Date.MaxValue, which is their
    ''' value while no time has been recorded.
    ''' </summary>
    Public ESE_CalcioHFattoGoal As Boolean = False
    Public ESE_OraCalcioHFattoGoal As Date = Date.MaxValue
    Public ESE_CalcioAFattoGoal As Boolean = False
    Public ESE_OraCalcioAFattoGoal As Date = Date.MaxValue

    ''' <summary>
    ''' Both start at -1, below any non-negative count, so the first real value read always differs
    ''' from the initial one.
    ''' </summary>
    Public ESE_CalcioHGoalPrec As Integer = -1
    Public ESE_CalcioAGoalPrec As Integer = -1


    ''' <summary>
    ''' The getter returns the stored strategy whatever the argument. The setter either removes the
    ''' current strategy (value Nothing) or validates and applies a new one. Any check that fails
    ''' exits before the assignment near the end, so the previous strategy stays in place.
    ''' </summary>
    Default Public Property Strategia(forzamsg As Boolean) As clStrategia
        Get
            Return m_strategiaMercato
        End Get
        Set(value As clStrategia)

            Try
                ' Removing raises the annullata event and writes logs only if a strategy was
                ' actually set, but the closed-orders request flag is cleared in both cases.
                If value Is Nothing Then

                    If Not m_strategiaMercato Is Nothing Then
                        Dim StrategiaNome As String = m_strategiaMercato.nome
                        m_strategiaMercato = Nothing
                        ' The running flag is cleared directly rather than through StatoStrategia,
                        ' so removing a running strategy raises only annullata and not arrestata.
                        m_strategiaAvviata = False

                        RaiseEvent VariataStrategia(Me, eventiVariazioneStrategia.annullata)

                        ' The log-file entry carries the market id so it can be tied to its
                        ' market; the name is captured first because the field is already Nothing
                        ' here.
                        ScriviLogFile("Automation", "Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.LOG_Strategia_Annullata & " | " & My.Resources.RisorseBT.Strategia & ": " & StrategiaNome & " | " & My.Resources.RisorseBT.Mercato & ": " & m_mercato.getTitoloMercato(False), m_mercato.idMercato)
                        m_mercato.AddLogMercato("", "Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.LOG_Strategia_Annullata & " | " & My.Resources.RisorseBT.Strategia & ": " & StrategiaNome, temaSelezionato.testoLVverde, False, "", "")

                    End If

                    RichiedoPLConto = False

                Else

                    'verifica se devo chiedere il profit and loss dell'ultima 24
                    Dim tipo_e_presente_tennis As Boolean = False
                    ' Flags that record which families of condition types the strategy uses; a
                    ' single strategy can set several of them.
                    Dim tipo_e_presente_evento_squadra As Boolean = False
                    Dim tipo_e_marketgen As Boolean = False
                    Dim tipo_e_risultato_impossibile As Boolean = False
                    Dim tipo_e_confronto_quote_storico As Boolean = False 'condizione che controlla le quote del grafico prices

                    ' Every condition of every rule is scanned. The ElseIf chain puts each
                    ' condition into at most one sport family, while the historical-odds check
                    ' that follows is a separate If, so it is tested for every condition
                    ' regardless of its family.
                    For Each r In value.regole
                        For Each Cond As clCondizione In r.GetListaCondizioniRegola
                            If Cond.tipo = STRTG_tipoCondizione.TennisPunteggio _
                            Or Cond.tipo = STRTG_tipoCondizione.TennisServizio _
                            Or Cond.tipo = STRTG_tipoCondizione.TennisPunteggioRel _
                            Or Cond.tipo = STRTG_tipoCondizione.TennisPuntoVinto Then
                                tipo_e_presente_tennis = True

                            ElseIf Cond.tipo = STRTG_tipoCondizione.TempoPartita _
                            Or Cond.tipo = STRTG_tipoCondizione.RelazioneGoals _
                            Or Cond.tipo = STRTG_tipoCondizione.NumeroGoalsPartita _
                            Or Cond.tipo = STRTG_tipoCondizione.EventiSquadra _
                            Or Cond.tipo = STRTG_tipoCondizione.RisultatoPartita _
                            Or Cond.tipo = STRTG_tipoCondizione.CalcioGoalSegnato Then
                                tipo_e_presente_evento_squadra = True

                            ElseIf Cond.tipo = STRTG_tipoCondizione.Racestatus _
                            Or Cond.tipo = STRTG_tipoCondizione.RaceTimer Then
                                tipo_e_marketgen = True

                            ElseIf Cond.tipo = STRTG_tipoCondizione.ErisultatoImpossibile Then
                                tipo_e_risultato_impossibile = True
                            End If

                            'addizione 7.0.7
                            If Cond.tipo = STRTG_tipoCondizione.ConfrontoQuoteStorico Then tipo_e_confronto_quote_storico = True

                        Next
                    Next
                    'verifica che il tipo di condizione sia compatibile con lo sport
                    If tipo_e_presente_tennis And m_mercato.idSport <> "2" _
                        Or tipo_e_presente_evento_squadra And m_mercato.idSport <> "1" _
                        Or tipo_e_risultato_impossibile And m_mercato.idSport <> "1" And m_mercato.idSport <> "2" _
                        Or tipo_e_marketgen And m_mercato.idSport <> "7" And m_mercato.idSport <> "4339" Then
                        ' Reached when any family is used on an unsuitable sport: tennis
                        ' conditions need sport id "2", team-event conditions need "1",
                        ' impossible-result needs "1" or "2", and the race conditions need "7" or
                        ' "4339". VB's And binds tighter than Or, so each family is tested on its
                        ' own, and a strategy with both tennis and team-event conditions always
                        ' fails.
                        MessaggioErroreTemporizzato(My.Resources.RisorseBT.Errore_Sport_Strategia, 400, 200, 5000, -1, -1, False)
                        Exit Property
                    End If

                    ' Only a warning: a strategy comparing against stored history is still applied
                    ' when history storage is off, so those conditions have no stored data to
                    ' compare against.
                    If tipo_e_confronto_quote_storico And Not BTOptions.Generale.MemorizzaDatiStorici Then
                        MessaggioErroreTemporizzato(My.Resources.RisorseBT.Memorizzazione_Non_Attiva, 400, 300, 10000, -1, -1, False)
                    End If

                    'verifiche superate: ed ora prepara la struttura dati che serve all'esecutore
                    '2.0.3
                    'verfica che la strategia sia compatibile con il tipo e nazione
                    If Not value.VincolaMercati Is Nothing AndAlso value.VincolaMercati.Count > 0 AndAlso Not value.VincolaMercati.Contains(m_mercato.btMarketcatalogue.description.marketType) Then
                        MessaggioErroreTemporizzato("Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.CONDIZIONE_TipoMercato & ": " & m_mercato.btMarketcatalogue.description.marketType & vbCrLf & My.Resources.RisorseBT.Errore_Strategia_Tipo_Mercato & vbCrLf & My.Resources.RisorseBT.Strategia_Tipo_Mercato & vbCrLf & String.Join(vbCrLf, value.VincolaMercati) & vbCrLf & My.Resources.RisorseBT.Applic_Strategia_Annullata, 400, 200, 5000, -1, -1, False)
                        Exit Property
                    End If
                    ' Same rule for countries: the constraint applies only when the list has
                    ' entries, and the event's country code must be in it.
                    If Not value.VincolaNazioni Is Nothing AndAlso value.VincolaNazioni.Count > 0 AndAlso Not value.VincolaNazioni.Contains(m_mercato.btMarketcatalogue.event.countryCode) Then
                        MessaggioErroreTemporizzato("Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.Errore_Strategia_Nazioni & vbCrLf & My.Resources.RisorseBT.Filtro_Nazioni & ": " & vbCrLf & String.Join(vbCrLf, value.VincolaNazioni) & vbCrLf & My.Resources.RisorseBT.Applic_Strategia_Annullata, 400, 200, 5000, -1, -1, False)
                        Exit Property
                    End If


                    'ricerca altri mercati

                    Dim nuoviMercatiDaMonitorare As Integer = 0
                    ' A fresh list on each application, so market ids gathered for an earlier
                    ' application of the same strategy object do not carry over.
                    value.ESEC_ListaMercati = New List(Of String)


                    For Each r In value.regole
                        'condizioni
                        Dim listaCond = r.GetListaCondizioniRegola
                        ' Only conditions flagged as using another market are resolved, by looking
                        ' up their market id among the catalogues of this market's event. A
                        ' missing market only raises an optional message; the strategy is still
                        ' applied without that id.
                        For Each cond In listaCond.FindAll(Function(o) o.AltroMercato)
                            Dim MrcSelez As MarketCatalogue = m_mercato.listaMarketCatalogueEvento.Find(Function(o) o.marketId = cond.EXEC_AltroMercatoId)
                            If Not MrcSelez Is Nothing Then
                                If Not value.ESEC_ListaMercati.Contains(MrcSelez.marketId) Then
                                    value.ESEC_ListaMercati.Add(MrcSelez.marketId)
                                    ' Contains removes duplicates, so a market shared by several
                                    ' rules is counted once, and it counts toward the monitor
                                    ' limit only when the existing-list check returns False.
                                    If Not CeMercatoInBTListaMercati(MrcSelez.marketId, True) Then nuoviMercatiDaMonitorare += 1
                                End If
                                cond.EXEC_AltroMercatoId = MrcSelez.marketId
                            Else
                                If BTOptions.Generale.AutomazioneMessaggiErrore Then MessaggioErroreTemporizzato(m_mercato.getTitoloMercato(False) & vbCrLf & vbCrLf & String.Format(My.Resources.RisorseBT.Errore_Mercato_Strategia, "Slot " & indiceEsecutore1to5.ToString & " | " & cond.nome, cond.AltroMercatoTipo.ToString), 300, 5000, 10000, -1, -1, False)
                            End If
                        Next
                        'azioni true
                        For Each azione In r.azioni.FindAll(Function(o) o.AltroMercato)
                            ' Same resolution for the actions run when a rule's conditions are
                            ' true.
                            Dim MrcSelez As MarketCatalogue = m_mercato.listaMarketCatalogueEvento.Find(Function(o) o.marketId = azione.EXEC_AltroMercatoId)
                            If Not MrcSelez Is Nothing Then
                                If Not value.ESEC_ListaMercati.Contains(MrcSelez.marketId) Then
                                    value.ESEC_ListaMercati.Add(MrcSelez.marketId)
                                    If Not CeMercatoInBTListaMercati(MrcSelez.marketId, True) Then nuoviMercatiDaMonitorare += 1
                                End If
                                azione.EXEC_AltroMercatoId = MrcSelez.marketId
                            Else
                                If BTOptions.Generale.AutomazioneMessaggiErrore Then MessaggioErroreTemporizzato(m_mercato.getTitoloMercato(False) & vbCrLf & vbCrLf & String.Format(My.Resources.RisorseBT.Errore_Mercato_Strategia, "Slot " & indiceEsecutore1to5.ToString & " | " & azione.nome, azione.AltroMercatoTipo.ToString), 300, 5000, 10000, -1, -1, False)
                            End If
                        Next
                        'azioni false
                        For Each azione In r.azioniCondFalse.FindAll(Function(o) o.AltroMercato)
                            ' Same resolution for the actions run when a rule's conditions are
                            ' false.
                            Dim MrcSelez As MarketCatalogue = m_mercato.listaMarketCatalogueEvento.Find(Function(o) o.marketId = azione.EXEC_AltroMercatoId)
                            If Not MrcSelez Is Nothing Then
                                If Not value.ESEC_ListaMercati.Contains(MrcSelez.marketId) Then
                                    value.ESEC_ListaMercati.Add(MrcSelez.marketId)
                                    If Not CeMercatoInBTListaMercati(MrcSelez.marketId, True) Then nuoviMercatiDaMonitorare += 1
                                End If
                                azione.EXEC_AltroMercatoId = MrcSelez.marketId
                            Else
                                If BTOptions.Generale.AutomazioneMessaggiErrore Then MessaggioErroreTemporizzato(m_mercato.getTitoloMercato(False) & vbCrLf & vbCrLf & String.Format(My.Resources.RisorseBT.Errore_Mercato_Strategia, "Slot " & indiceEsecutore1to5.ToString & " | " & azione.nome, azione.AltroMercatoTipo.ToString), 300, 5000, 10000, -1, -1, False)
                            End If
                        Next
                    Next
                    'continua solo in mercato 
                    If BTMercatiMonitorConta() + nuoviMercatiDaMonitorare > BTOptions.Generale.NMAXmktMonitor Then
                        ' Example: 8 markets already monitored plus 3 new ones makes 11, which is
                        ' above a limit of 10, so the strategy is rejected. A total exactly equal
                        ' to the limit is accepted.
                        If BTOptions.Generale.AutomazioneMessaggiErrore Then MessaggioErroreTemporizzato(String.Format(My.Resources.RisorseBT.Monitor_Numero_Warning_Strategia, nuoviMercatiDaMonitorare.ToString, BTOptions.Generale.NMAXmktMonitor.ToString) & vbCrLf & My.Resources.RisorseBT.Applic_Strategia_Annullata, 300, 5000, 10000, -1, -1, False)
                        Exit Property
                    End If

                    'verifica caricamento mercati
                    For Each mm In value.ESEC_ListaMercati
                        ' Each referenced market must exist in the global list. If it is missing,
                        ' its catalogue is loaded, and Task.Run(...).Result blocks this thread
                        ' until that load finishes.
                        Dim mBT = modMain.getBTMercatobyID(mm)
                        If mBT Is Nothing Then
                            mBT = New clsBTMercato
                            'carica marketcatoalogue
                            If Not Task.Run(Function() mBT.CaricaMarketCataloguebyID(mm, False)).Result Then
                                mBT = Nothing
                                If BTOptions.Generale.AutomazioneMessaggiErrore Then MessaggioErroreTemporizzato("Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.Mercato_Non_Disponibile_Strategia & vbCrLf & My.Resources.RisorseBT.Applic_Strategia_Annullata, 300, 5000, 10000, -1, -1, False)
                                Exit Property
                            End If
                            ' The new market is added to the global list only after its catalogue
                            ' loaded successfully.
                            modMain.BTListaMercati.Add(mBT)
                        End If

                        ' The timeout starts here for each market separately, so each one gets its
                        ' own 5 seconds.
                        Dim DataOraInizioAttesaCaricamento As Date = Now
                        If Not mBT.monitor Then

                            ' Turning monitoring on and setting the notification flag asks for the
                            ' market to be started. DoEvents keeps the UI pumping while this
                            ' thread polls isRunning, and if more than 5 seconds pass the whole
                            ' application is abandoned.
                            mBT.monitor = True
                            GLOB_PrenotaNotificaVarMercMonitor = True
                            Do
                                System.Windows.Forms.Application.DoEvents()
                                Dim tspAtt As TimeSpan = Now - DataOraInizioAttesaCaricamento
                                If tspAtt.TotalSeconds > 5 Then
                                    If BTOptions.Generale.AutomazioneMessaggiErrore Then MessaggioErroreTemporizzato("Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.Mercato_Non_Disponibile_Strategia & vbCrLf & My.Resources.RisorseBT.Applic_Strategia_Annullata, 300, 5000, 10000, -1, -1, False)
                                    Exit Property
                                End If
                            Loop Until mBT.isRunning
                        End If
                    Next


                    ' Reached only after every check and load has passed. The running flag is not
                    ' changed here, so a new strategy is started separately through
                    ' StatoStrategia.
                    m_strategiaMercato = value
                    ' The monitor-list refresh is requested only when the strategy involves other
                    ' markets.
                    If m_strategiaMercato.ESEC_ListaMercati.Count > 0 Then GLOB_PrenotaMonitorAggLista = True
                    RaiseEvent VariataStrategia(Me, eventiVariazioneStrategia.caricata)

                    addLogStrategia(My.Resources.RisorseBT.LOG_Strategia_Applicata & ": [" & m_strategiaMercato.nome & "]", "")
                    ScriviLogFile("Automation", "Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.LOG_Strategia_Applicata & " | " & My.Resources.RisorseBT.Strategia & ": " & m_strategiaMercato.nome & " | " & My.Resources.RisorseBT.Mercato & ": " & m_mercato.getTitoloMercato(False), m_mercato.idMercato)
                    m_mercato.AddLogMercato("", "Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.LOG_Strategia_Applicata & " | " & My.Resources.RisorseBT.Strategia & ": " & m_strategiaMercato.nome & " | " & m_mercato.getTitoloMercato(False), temaSelezionato.testoLVverde, False, "", "")
                End If

            Catch ex As Exception
                ' Any exception cancels the application. If it happens before the assignment
                ' above, the previous strategy stays in place. The error is both logged and shown.
                ScriviLogFile("Automation", "Slot " & indiceEsecutore1to5.ToString & " | " & NomeMetodo(System.Reflection.MethodInfo.GetCurrentMethod) & " | " & ex.Message, m_mercato.idMercato)
                MessaggioErroreTemporizzato("Slot " & indiceEsecutore1to5.ToString & " | " & ex.Message & vbCrLf & My.Resources.RisorseBT.Applic_Strategia_Annullata, 400, 200, 5000, -1, -1, False)
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Setting the property acts only on a change of state; setting the value it already has does
    ''' nothing beyond the icon refresh at the end. Without a stored strategy it is forced to False
    ''' with no events.
    ''' </summary>
    Public Property StatoStrategia() As Boolean
        Get
            Return m_strategiaAvviata
        End Get
        Set(ByVal value As Boolean)
            If m_strategiaMercato Is Nothing Then
                m_strategiaAvviata = False
                Exit Property
            End If

            ' The previous value is kept so that only a real transition, True to False or False to
            ' True, raises an event and writes logs.
            Dim vd As Boolean = m_strategiaAvviata
            m_strategiaAvviata = value
            If Not m_strategiaAvviata And vd Then
                'variata e memorizzata ma non avviata
                RaiseEvent VariataStrategia(Me, eventiVariazioneStrategia.arrestata)
                addLogStrategia(My.Resources.RisorseBT.Strategia_arrestata, "")

                m_mercato.AddLogMercato("", "Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.Strategia_arrestata, temaSelezionato.testoLVverde, False, "", "")
                ScriviLogFile("Automation", "Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.Strategia_arrestata & " | " & My.Resources.RisorseBT.Strategia & ": " & m_strategiaMercato.nome & " | " & My.Resources.RisorseBT.Mercato & ": " & m_mercato.getTitoloMercato(False), m_mercato.idMercato)
                ' When the strategy asks to be removed on stop, this goes through the default
                ' property with Nothing, which also raises annullata. Listeners therefore see
                ' arrestata followed by annullata.
                If m_strategiaMercato.DisapplicaAllArresto Then Strategia(False) = Nothing

                'resetta richiedo pl conto
                RichiedoPLConto = False


            ElseIf m_strategiaAvviata And Not vd Then
                ' The reset runs before the avviata event so listeners see zeroed counters. The
                ' start time is set after it, because ResetEsecutore clears DataAvvioStrategia.
                ResetEsecutore(m_mercato.numero_runners)

                'variata e memorizzata e avviata
                RaiseEvent VariataStrategia(Me, eventiVariazioneStrategia.avviata)
                addLogStrategia(My.Resources.RisorseBT.Strategia_avviata, "")
                DataAvvioStrategia = Now
                m_mercato.AddLogMercato("", "Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.Strategia_avviata, temaSelezionato.testoLVverde, False, "", "")
                ScriviLogFile("Automation", "Slot " & indiceEsecutore1to5.ToString & " | " & My.Resources.RisorseBT.Strategia_avviata & " | " & My.Resources.RisorseBT.Strategia & ": " & m_strategiaMercato.nome & " | " & My.Resources.RisorseBT.Mercato & ": " & m_mercato.getTitoloMercato(False), m_mercato.idMercato)

                'determina se lo pI dell'ultima 24 e' richiesto dalla strategia
                RichiedoPLConto = m_strategiaMercato?.StrategiaRichiedePLChiuse

                ' Closed orders are read again at most once every 60 seconds. Example: if the last
                ' read was 45 s ago it is skipped, and if it was 61 s ago it is done and the
                ' timestamp renewed.
                If RichiedoPLConto Then
                    If (Now - BTListaordinichiusi_last).TotalSeconds > 60 Then
                        RIleggiOrdiniChiusi24()
                        BTListaordinichiusi_last = Now
                    End If
                End If
            End If

            'aggiorna icona stato strategia su eventi.vb

            GLOB_frmeventi?.AggiornaIconeLVMercati(m_mercato)
        End Set
    End Property
    ''' <summary>
    ''' The slot number given here appears as "Slot n" in every log line. The lists are created now
    ''' so that addLogStrategia and the run logic find them non-null before any strategy is applied.
    ''' </summary>
    Public Sub New(ByRef mercato As clsBTMercato, ByVal indice1a5 As Integer)
        indiceEsecutore1to5 = indice1a5 'numero dello slot di esecuzione
        m_mercato = mercato
        listaPiazzaScCiclo = New List(Of ParametriPiazzaOrdine)
        listaIDSegnaliPiazzati = New List(Of String)
        logStrategia = New List(Of cl_ElementoLogStrat)
        ValoriMemorizzatiStrategia = New List(Of clBT_StoredValue)
    End Sub
    ''' <summary>
    ''' Clears the state of a run: the bet counters, first-execution and start times, each rule's
    ''' execution counts, last execution, inhibition and suspension, the stored values, and the
    ''' per-selection dictionary of the strategy.
    ''' </summary>
    Private Sub ResetEsecutore(numerorunners As Integer)
        Try
            'azzera parametri esecutori, log strategia e effettuate da regole
            NroScommStrategiaEX = 0
            ' A new list rather than Clear, so any reference to the old list held elsewhere keeps
            ' its contents.
            m_NroScommStratSuSelezione = New List(Of cl_ContaScommSel)
            DataPrimaEsecuzioneRegola = Nothing
            DataAvvioStrategia = Nothing

            If Not m_strategiaMercato Is Nothing Then
                For Each r In m_strategiaMercato.regole


                    'reset log azioni
                    r.ESEC_NumeroEsecEffettive = 0
                    r.ESEC_NumeroEsecEffettiveFalse = 0
                    r.ESEC_dataoraultimaesec = Nothing
                    r.ESEC_Inibita = False
                    r.ESEC_SospesaFinoA = Nothing

                Next
            End If


            'reset valori memorizzati
            ValoriMemorizzatiStrategia = New List(Of clBT_StoredValue)

            'ripristina istanza dizionari
            m_strategiaMercato.ESEC_dicSelIDS = New Dictionary(Of String, List(Of Integer))

        Catch ex As Exception
            String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try

    End Sub
    ''' <summary>
    ''' Blank or whitespace-only text is ignored. Multi-line text is split on CRLF and each line is
    ''' logged as its own entry under the same rule name. Example: "a" CRLF CRLF "b" gives two
    ''' entries, "a" and "b".
    ''' </summary>
    Public Sub addLogStrategia(ByVal testo As String, Optional ByVal nomeregola As String = "")
        Try
            If Not logStrategia Is Nothing Then

                If testo.Trim.Length = 0 Then Exit Sub
                If testo.Contains(vbCrLf) Then
                    Dim ss = testo.Split({vbCrLf}, StringSplitOptions.None)
                    For Each s In ss
                        ' The recursion runs the trim check again, so lines made only of spaces
                        ' are dropped as well as empty ones.
                        If s.Length > 0 Then addLogStrategia(s, nomeregola)
                    Next
                    Exit Sub
                End If

                ' Each entry is stamped with the current time, and LogAdded is raised after the
                ' entry is in the list, so handlers can read it from logStrategia.
                logStrategia.Add(New cl_ElementoLogStrat With {.decrizione = testo, .data = Now, .nomeregola = nomeregola})
                RaiseEvent LogAdded(Me, nomeregola, testo)
            End If
        Catch ex As Exception
            String.Format("{0}.{1}({2})", System.Reflection.MethodInfo.GetCurrentMethod.ReflectedType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
        End Try
    End Sub

End Class
