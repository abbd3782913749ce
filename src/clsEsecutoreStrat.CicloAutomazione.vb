' Runs one automation cycle for the market's strategy. Each rule in m_strategiaMercato is checked
' against its manual-selection setup, suspension, activation and deactivation time windows,
' execution limit and post-execution wait. Its condition tree is then evaluated, and either its
' true-branch or its false-branch actions run in priority order. Entries in listaPiazzaScCiclo are
' sent as one batched order call at the end, unless an ArrestaStrategia action stops the strategy
' first. Each active rule's status is raised through ElaborataRegola for the grid. Deferred tennis
' and football flag resets, the stop-when-exhausted check and a throttled favourites refresh
' follow the rule loop.
Imports System.Numerics

Imports SyriRen.modStrategie

Imports Betfair.ESAClient.Enums
Imports Betfair.ESAClient.Protocol
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Betfair.ESASwagger.Model
Imports SyriRen.API_Funzioni
Imports SyriRen.clsMercato
Imports SyriRen.MODULO_STRATEGIE

Partial Public Class clsEsecutoreStrat


#Region "PROPERTIES"

#End Region

#Region "FUNCTIONS"

    Public Sub STRTG_EseguiAutomazione()

        Try

            ' With no strategy attached there are no rules to evaluate, so the cycle does nothing,
            ' not even the deferred flag resets further down.
            If m_strategiaMercato Is Nothing Then Exit Sub

            ' Both per-cycle lists start empty on every call, so the batched send at the end only
            ' carries entries added during this cycle.
            listaPiazzaScCiclo.Clear()
            listaIDSegnaliPiazzati.Clear()

            'loop fra tutte le regole

            For Each regola As clRegola In m_strategiaMercato.regole
                ' nomeRegola is built into the grid label, such as "ON: 14:50 OFF: 15:30". It
                ' stays empty when neither time bound is set.
                Dim nomeRegola As String = ""
                Dim soddisfatteCondTempoAttivazione As Boolean = False
                Dim soddisfatteCondTempoDisattivazione As Boolean = False
                ' Set only when the rule passed every gate but is still inside its post-execution
                ' wait; the grid then shows the seconds left.
                Dim soddisfatteCondTempoChiusura As Boolean = False
                ' A rule is evaluated only if its manual selections are valid, it is active, not
                ' inhibited and not suspended. A rule whose ESEC_SospesaFinoA is still in the
                ' future is skipped, but it still gets a grid update.
                Dim selezManuali As Boolean = SonoDefiniteSelManualiRegola(regola)
                ' qui valuto i tempi di attivazione/disattivazione
                If selezManuali = True AndAlso (regola.attiva And regola.ESEC_Inibita = False And Now > regola.ESEC_SospesaFinoA) Then
                    Dim segnaleAnnullato As Boolean = False
                    ' Activation is satisfied once Now passes a reference time plus deltatATT. For
                    ' example, inizioEvento with a local market start of 15:00 and deltatATT of
                    ' -10 minutes makes the rule eligible from 14:50.
                    If regola.inizioimpostato Then
                        Select Case regola.tipoAttivazione
                            Case modStrategie.STRTG_tipoTempoRegola.orario
                                soddisfatteCondTempoAttivazione = (Now > regola.dataorafissaATT)
                                nomeRegola = "ON: " & regola.dataorafissaATT.ToShortTimeString
                            Case modStrategie.STRTG_tipoTempoRegola.inizioEvento
                                soddisfatteCondTempoAttivazione = (Now > m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.Add(regola.deltatATT))
                                nomeRegola = "ON: " & m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.Add(regola.deltatATT).ToShortTimeString
                            Case modStrategie.STRTG_tipoTempoRegola.inGioco
                                ' MKT_dataingioco at Date.MinValue means no in-play time is
                                ' recorded. If the book already reports in-play, the scheduled
                                ' start time is used as the reference; otherwise the rule cannot
                                ' activate yet.
                                If m_mercato.MKT_dataingioco = Date.MinValue Then
                                    If m_mercato.btMarketbook.inplay Then
                                        soddisfatteCondTempoAttivazione = (Now > m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.Add(regola.deltatATT))
                                        nomeRegola = "ON: " & m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.Add(regola.deltatATT).ToShortTimeString
                                    Else
                                        soddisfatteCondTempoAttivazione = False
                                    End If
                                Else
                                    soddisfatteCondTempoAttivazione = (Now > m_mercato.MKT_dataingioco.Add(regola.deltatATT))
                                    nomeRegola = "ON: " & m_mercato.MKT_dataingioco.Add(regola.deltatATT).ToShortTimeString
                                End If
                            Case modStrategie.STRTG_tipoTempoRegola.tornaAperto
                                ' Without a recorded reopening time the rule cannot activate. The
                                ' label is still built from the unset date.
                                If m_mercato.MKT_dataNuovamenteAperto = Date.MinValue Then
                                    soddisfatteCondTempoAttivazione = False
                                Else
                                    soddisfatteCondTempoAttivazione = (Now > m_mercato.MKT_dataNuovamenteAperto.Add(regola.deltatATT))
                                End If
                                nomeRegola = "ON: " & m_mercato.MKT_dataNuovamenteAperto.Add(regola.deltatATT).ToShortTimeString
                            Case modStrategie.STRTG_tipoTempoRegola.primaEsecuzioneRegola
                                ' While DataPrimaEsecuzioneRegola is still Date.MinValue, a
                                ' positive delta puts the threshold far in the past, so the
                                ' condition is satisfied.
                                soddisfatteCondTempoAttivazione = (Now > DataPrimaEsecuzioneRegola.Add(regola.deltatATT))
                                nomeRegola = "ON: " & DataPrimaEsecuzioneRegola.Add(regola.deltatATT).ToShortTimeString
                            Case modStrategie.STRTG_tipoTempoRegola.avvioStrategia
                                soddisfatteCondTempoAttivazione = (Now > DataAvvioStrategia.Add(regola.deltatATT))
                                nomeRegola = "ON: " & DataAvvioStrategia.Add(regola.deltatATT).ToShortTimeString
                        End Select
                    Else
                        ' With no start bound the rule is eligible from the first cycle.
                        soddisfatteCondTempoAttivazione = True
                    End If
                    ' Deactivation works as a deadline: the rule stays eligible only while Now is
                    ' before the reference time plus deltatDISATT. For example, orario at 15:30
                    ' allows execution until 15:30.
                    If regola.fineimpostata Then
                        Select Case regola.tipoDisattivazione
                            Case modStrategie.STRTG_tipoTempoRegola.orario
                                soddisfatteCondTempoDisattivazione = (Now < regola.dataorafissaDISATT)
                                nomeRegola = nomeRegola & " OFF: " & regola.dataorafissaDISATT.ToShortTimeString
                            Case modStrategie.STRTG_tipoTempoRegola.inizioEvento
                                soddisfatteCondTempoDisattivazione = (Now < m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.Add(regola.deltatDISATT))
                                nomeRegola = nomeRegola & " OFF: " & m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.Add(regola.deltatDISATT).ToShortTimeString
                            Case modStrategie.STRTG_tipoTempoRegola.inGioco
                                If m_mercato.MKT_dataingioco = Date.MinValue Then
                                    ' Unlike activation, this fallback to the scheduled start does
                                    ' not check the in-play flag of the book.
                                    soddisfatteCondTempoDisattivazione = (Now < m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.Add(regola.deltatDISATT))
                                    nomeRegola = nomeRegola & " OFF: " & m_mercato.btMarketcatalogue.marketStartTime.ToLocalTime.Add(regola.deltatDISATT).ToShortTimeString
                                Else
                                    soddisfatteCondTempoDisattivazione = (Now < m_mercato.MKT_dataingioco.Add(regola.deltatDISATT))
                                    nomeRegola = nomeRegola & " OFF: " & m_mercato.MKT_dataingioco.Add(regola.deltatDISATT).ToShortTimeString
                                End If
                            Case modStrategie.STRTG_tipoTempoRegola.tornaAperto
                                If m_mercato.MKT_dataNuovamenteAperto = Date.MinValue Then
                                    ' Without a reopening time the deadline counts as already
                                    ' missed, so the rule is blocked.
                                    soddisfatteCondTempoDisattivazione = False
                                Else
                                    soddisfatteCondTempoDisattivazione = (Now < m_mercato.MKT_dataNuovamenteAperto.Add(regola.deltatDISATT))
                                End If
                                nomeRegola = nomeRegola & " OFF: " & m_mercato.MKT_dataNuovamenteAperto.Add(regola.deltatDISATT).ToShortTimeString
                            Case modStrategie.STRTG_tipoTempoRegola.primaEsecuzioneRegola
                                soddisfatteCondTempoDisattivazione = (Now < DataPrimaEsecuzioneRegola.Add(regola.deltatDISATT))
                                nomeRegola = nomeRegola & " OFF: " & DataPrimaEsecuzioneRegola.Add(regola.deltatDISATT).ToShortTimeString
                            Case modStrategie.STRTG_tipoTempoRegola.avvioStrategia
                                soddisfatteCondTempoDisattivazione = (Now < DataAvvioStrategia.Add(regola.deltatDISATT))
                                nomeRegola = nomeRegola & " OFF: " & DataAvvioStrategia.Add(regola.deltatDISATT).ToShortTimeString
                        End Select
                    Else
                        ' With no end bound the rule never times out.
                        soddisfatteCondTempoDisattivazione = True
                    End If

                    ' The execution limit counts true runs plus, when ConteggiaRegoleCondFalse is
                    ' set, false runs. For example, NumeroEsecuzioni 3 with 2 true runs and 1
                    ' counted false run gives 3 < 3, which is False, so the rule stops unless
                    ' NumeroIllimitatoEsecuzioni is set.
                    If soddisfatteCondTempoAttivazione = True And
                    soddisfatteCondTempoDisattivazione = True AndAlso
                    (regola.ESEC_NumeroEsecEffettive + IIf(regola.ConteggiaRegoleCondFalse, regola.ESEC_NumeroEsecEffettiveFalse, 0) < regola.NumeroEsecuzioni Or regola.NumeroIllimitatoEsecuzioni) Then
                        ' ok regola da eseguire
                        Dim motivazioneRegolaEsclusa As String = ""
                        ' When the condition node is not active, nothing runs and no waiting text
                        ' is shown.
                        If regola.nodoCondizioniRegola.attivo Then
                            ' A rule never run before passes at once. Otherwise more than
                            ' AttesaDopoEsecuzione seconds must have elapsed: last run 10:00:00
                            ' with a wait of 30 passes at 10:00:31 but not at 10:00:30.
                            If regola.ESEC_dataoraultimaesec = Date.MinValue Or
                                DateDiff(DateInterval.Second, regola.ESEC_dataoraultimaesec, Now) > regola.AttesaDopoEsecuzione Then
                                ' True runs the true-branch actions and False runs the
                                ' false-branch actions. In both cases segnaleAnnullato is checked
                                ' first, and if set the rule is inhibited instead.
                                If STRTG_ValutaNodoCondizioniRegola(regola.nodoCondizioniRegola, segnaleAnnullato, motivazioneRegolaEsclusa, regola.nome) = True Then
                                    'condizioni soddisfatte, valutate azioni
                                    If segnaleAnnullato Then
                                        ' ESEC_Inibita makes the gate before the time checks fail
                                        ' on every later cycle, and the grid shows the rule as
                                        ' DIS.
                                        regola.ESEC_Inibita = True
                                    Else
                                        ' The first-execution time is stored only once. It is the
                                        ' reference for rules timed by primaEsecuzioneRegola.
                                        If DataPrimaEsecuzioneRegola = Date.MinValue Then DataPrimaEsecuzioneRegola = Now
                                        ' The timestamp and counter are updated before any action
                                        ' runs, so a failing action still uses up an execution and
                                        ' restarts the post-execution wait.
                                        regola.ESEC_dataoraultimaesec = Now
                                        regola.ESEC_NumeroEsecEffettive += 1

                                        ' effettuo le azioni della regola non subordinate alle condizioni 
                                        For Each azione As clAzione In regola.azioni.FindAll(Function(a) a.attiva = True).OrderBy(Function(s) s.priorita).ToList
                                            ' Only active actions run, in ascending priorita.
                                            ' OrderBy is stable, so actions with equal priority
                                            ' keep their list order.
                                            Dim esitoAzione As Boolean
                                            Dim eMessage As String = ""
                                            Select Case azione.tipo
                                                Case modStrategie.STRTG_tipoAzione.PiazzaScommessa
                                                    ' Each handler receives segnaleAnnullato and
                                                    ' eMessage, both of which are read after the Select.
                                                    ' The rule name is passed to the handlers that
                                                    ' place, close or notify.
                                                    esitoAzione = Azione_PiazzaScommessa(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.PiazzaSuSegnali
                                                    esitoAzione = Azione_PiazzaSuSegnali(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.SpostaScommesse
                                                    esitoAzione = Azione_SpostaScommesse(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.PiazzaScCondizionata
                                                    esitoAzione = Azione_PIazzaScCond(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.CancellaScommessa
                                                    esitoAzione = Azione_CancellaScommessa(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.MostraMessaggio
                                                    esitoAzione = Azione_MostraMessaggio(azione, segnaleAnnullato, motivazioneRegolaEsclusa, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.ResettaEsecRegola
                                                    esitoAzione = Azione_ResettaRegola(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.AttivaDisattivaRegola
                                                    esitoAzione = Azione_AttivaDisattivaRegola(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.SospendiRegola
                                                    esitoAzione = Azione_SospendiRegola(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.EvidenziaSelezione
                                                    esitoAzione = Azione_EvidenziaSelezione(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.Cashout
                                                    esitoAzione = Azione_Cashout(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.Dutching
                                                    esitoAzione = Azione_Dutching(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.VoidSelezione
                                                    esitoAzione = Azione_VoidSel(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.RiproduciSuono
                                                    esitoAzione = Azione_RiproduciSuono(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.InviaEmail
                                                    esitoAzione = Azione_InviaEmail(azione, segnaleAnnullato, eMessage, motivazioneRegolaEsclusa)
                                                Case modStrategie.STRTG_tipoAzione.MessaggioTelegram
                                                    esitoAzione = Azione_MSGTelegram(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.AggiungiMercatoAPreferiti
                                                    esitoAzione = Azione_AddPreferiti(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.ApriFinestraMercato
                                                    esitoAzione = Azione_ApriFinestraMercato(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.ArrestaStrategia
                                                    Dim arrestareStrategia As Boolean
                                                    ' The strategy reference is captured before the stop
                                                    ' action runs, so the final batched send still has
                                                    ' its id and name.
                                                    Dim strategiaCiclo As clStrategia = m_strategiaMercato
                                                    esitoAzione = Azione_ArrestaStrategia(azione, segnaleAnnullato, arrestareStrategia, eMessage)
                                                    If arrestareStrategia = True Then
                                                        StatoStrategia = False
                                                        ' Bets already queued in this cycle are still sent, with
                                                        ' the strategy read before the stop could remove it.
                                                        ' Exit Sub then leaves at once, so later actions and
                                                        ' rules, the grid update, the pending resets and the
                                                        ' favourites refresh are all skipped for this cycle.
                                                        If listaPiazzaScCiclo.Count > 0 Then m_mercato.API_PiazzaScommessaMultiCaller(m_mercato.idMercato, indiceEsecutore1to5, strategiaCiclo.id, "", strategiaCiclo.nome, "", New List(Of ParametriPiazzaOrdine)(listaPiazzaScCiclo))
                                                        Exit Sub
                                                    End If
                                                Case modStrategie.STRTG_tipoAzione.MemorizzaValore
                                                    esitoAzione = Azione_MemorizzaValore(azione, regola, segnaleAnnullato, eMessage)
                                            End Select
                                            ' The last argument True marks this as a true-branch
                                            ' action; the false branch raises the same event with
                                            ' False.
                                            RaiseEvent EseguitaAzione(Me, azione.id, azione.nome, esitoAzione, eMessage, True)
                                            Dim nolog As Boolean = azione.nolog
                                            ' A message action shown with dove = 1 suppresses the
                                            ' generic action log line, but its eMessage is still
                                            ' logged.
                                            If azione.tipo = modStrategie.STRTG_tipoAzione.MostraMessaggio AndAlso CType(azione.ParametriAz, modStrategie.clPA_Messaggio).dove = 1 Then nolog = True
                                            If Not nolog Then addLogStrategia(My.Resources.RisorseBT.STRTG_Azione & ": " & azione.nome, regola.nome)
                                            If eMessage.Length > 0 Then
                                                ' A trailing newline is trimmed so the log entry
                                                ' does not end with a blank line.
                                                If eMessage.EndsWith(vbNewLine) Then eMessage = eMessage.Substring(0, eMessage.Length - vbNewLine.Length)
                                                addLogStrategia(eMessage, regola.nome)
                                            End If
                                            ' se remota devo uscire
                                            If segnaleAnnullato Then
                                                ' An annulled signal inhibits the rule and skips its
                                                ' remaining actions in this cycle.
                                                regola.ESEC_Inibita = True
                                                Exit For
                                            End If
                                            ' If ESEC_SospesaFinoA now lies in the future, for
                                            ' example because it was set during this loop, the
                                            ' remaining actions are skipped.
                                            If Now < regola.ESEC_SospesaFinoA Then Exit For

                                        Next

                                    End If
                                Else
                                    If segnaleAnnullato Then
                                        ' An annulled signal in the false branch also inhibits the
                                        ' rule permanently.
                                        regola.ESEC_Inibita = True
                                    Else
                                        ' preservo data prima esecuzione regola
                                        If DataPrimaEsecuzioneRegola = Date.MinValue Then DataPrimaEsecuzioneRegola = Now

                                        ' The post-execution wait restarts after a false run only
                                        ' when false runs count toward the limit. Otherwise false
                                        ' runs can repeat on every cycle.
                                        If regola.ConteggiaRegoleCondFalse Then regola.ESEC_dataoraultimaesec = Now
                                        ' The false-run counter always grows, but it only affects
                                        ' the execution limit and the grid count when
                                        ' ConteggiaRegoleCondFalse is set.
                                        regola.ESEC_NumeroEsecEffettiveFalse += 1

                                        ' effettuo le azioni su condizione false della regola 
                                        For Each azione As clAzione In regola.azioniCondFalse.FindAll(Function(a) a.attiva = True).OrderBy(Function(s) s.priorita).ToList
                                            ' Same dispatch as the true branch, but over
                                            ' azioniCondFalse.
                                            Dim esitoAzione As Boolean
                                            Dim eMessage As String = ""
                                            Select Case azione.tipo
                                                Case modStrategie.STRTG_tipoAzione.PiazzaScommessa
                                                    esitoAzione = Azione_PiazzaScommessa(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.PiazzaSuSegnali
                                                    esitoAzione = Azione_PiazzaSuSegnali(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.SpostaScommesse
                                                    esitoAzione = Azione_SpostaScommesse(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.PiazzaScCondizionata
                                                    esitoAzione = Azione_PIazzaScCond(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.CancellaScommessa
                                                    esitoAzione = Azione_CancellaScommessa(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.MostraMessaggio
                                                    esitoAzione = Azione_MostraMessaggio(azione, segnaleAnnullato, motivazioneRegolaEsclusa, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.ResettaEsecRegola
                                                    esitoAzione = Azione_ResettaRegola(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.AttivaDisattivaRegola
                                                    esitoAzione = Azione_AttivaDisattivaRegola(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.SospendiRegola
                                                    esitoAzione = Azione_SospendiRegola(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.EvidenziaSelezione
                                                    esitoAzione = Azione_EvidenziaSelezione(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.Cashout
                                                    esitoAzione = Azione_Cashout(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.Dutching
                                                    esitoAzione = Azione_Dutching(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.VoidSelezione
                                                    esitoAzione = Azione_VoidSel(azione, segnaleAnnullato, eMessage, regola.nome)
                                                Case modStrategie.STRTG_tipoAzione.RiproduciSuono
                                                    esitoAzione = Azione_RiproduciSuono(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.InviaEmail
                                                    esitoAzione = Azione_InviaEmail(azione, segnaleAnnullato, eMessage, motivazioneRegolaEsclusa)
                                                Case modStrategie.STRTG_tipoAzione.MessaggioTelegram
                                                    esitoAzione = Azione_MSGTelegram(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.AggiungiMercatoAPreferiti
                                                    esitoAzione = Azione_AddPreferiti(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.ApriFinestraMercato
                                                    esitoAzione = Azione_ApriFinestraMercato(azione, segnaleAnnullato, eMessage)
                                                Case modStrategie.STRTG_tipoAzione.ArrestaStrategia
                                                    Dim arrestareStrategia As Boolean
                                                    Dim strategiaCiclo As clStrategia = m_strategiaMercato
                                                    esitoAzione = Azione_ArrestaStrategia(azione, segnaleAnnullato, arrestareStrategia, eMessage)
                                                    If arrestareStrategia = True Then
                                                        StatoStrategia = False
                                                        ' Same stop handling as in the true branch: queued
                                                        ' orders are sent with the captured strategy, then
                                                        ' the cycle ends.
                                                        If listaPiazzaScCiclo.Count > 0 Then m_mercato.API_PiazzaScommessaMultiCaller(m_mercato.idMercato, indiceEsecutore1to5, strategiaCiclo.id, "", strategiaCiclo.nome, "", New List(Of ParametriPiazzaOrdine)(listaPiazzaScCiclo))
                                                        Exit Sub
                                                    End If
                                                Case modStrategie.STRTG_tipoAzione.MemorizzaValore
                                                    esitoAzione = Azione_MemorizzaValore(azione, regola, segnaleAnnullato, eMessage)
                                            End Select
                                            ' The False flag tells listeners that the action came
                                            ' from the false branch.
                                            RaiseEvent EseguitaAzione(Me, azione.id, azione.nome, esitoAzione, eMessage, False)

                                            ' Unlike the true branch, nolog is not checked here
                                            ' and no trailing newline is trimmed from eMessage.
                                            addLogStrategia(My.Resources.RisorseBT.STRTG_Azione & ": " & azione.nome, regola.nome)
                                            If eMessage.Length > 0 Then
                                                addLogStrategia(eMessage, regola.nome)
                                            End If
                                            ' se remota devo uscire
                                            If segnaleAnnullato Then
                                                ' The annulled-signal and suspension exits work as
                                                ' in the true branch.
                                                regola.ESEC_Inibita = True
                                                Exit For
                                            End If
                                            If Now < regola.ESEC_SospesaFinoA Then Exit For

                                        Next

                                    End If
                                End If
                            Else
                                ' The rule passed all gates but is still waiting after its last
                                ' run. This flag adds the remaining seconds to the grid text
                                ' below.
                                soddisfatteCondTempoChiusura = True
                            End If
                        End If
                    End If
                End If

                ' aggiorno la griglia
                If regola.attiva = True Then
                    ' Only active rules raise ElaborataRegola, so inactive rules keep whatever the
                    ' grid last showed. The remaining wait is the last run plus
                    ' AttesaDopoEsecuzione minus Now: last run 10:00:00, wait 30 and now 10:00:12
                    ' give "18".
                    If soddisfatteCondTempoChiusura = True Then
                        nomeRegola = nomeRegola & " " & My.Resources.RisorseBT.Tab_Mercato_In_Attesa & " " & DateDiff(DateInterval.Second, Now, regola.ESEC_dataoraultimaesec.AddSeconds(regola.AttesaDopoEsecuzione)).ToString & " " & My.Resources.RisorseBT.Abbrev_sec
                    End If
                    ' The status is chosen in order: invalid manual selections, then suspension,
                    ' then the limit reached exactly, then inhibited, then eligible, else off.
                    Dim testoLV As Color
                    Dim testoATT As String
                    Dim testoAttesa As String
                    If selezManuali = False Then
                        testoLV = modOpzioni.temaSelezionato.testoLVrosso
                        testoATT = "OFF"
                        ' The time-window label is replaced entirely by the manual-selection error
                        ' text.
                        nomeRegola = My.Resources.RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE_PIU
                    ElseIf regola.ESEC_SospesaFinoA > Now Then
                        testoLV = modOpzioni.temaSelezionato.testoLVblu

                        ' Seconds left are rounded by CInt, so 12.6 s shows as 13. The trailing "
                        ' | " separates this text from the rest of the line.
                        testoATT = "SUSP " & CInt((regola.ESEC_SospesaFinoA - Now).TotalSeconds).ToString & " " & My.Resources.RisorseBT.Abbrev_sec & " | "
                    Else
                        ' END needs the counted executions to equal NumeroEsecuzioni exactly; a
                        ' count above the limit falls through to the later branches.
                        If regola.NumeroEsecuzioni = regola.ESEC_NumeroEsecEffettive + IIf(regola.ConteggiaRegoleCondFalse, regola.ESEC_NumeroEsecEffettiveFalse, 0) And Not regola.NumeroIllimitatoEsecuzioni Then
                            testoLV = modOpzioni.temaSelezionato.genericFG
                            testoATT = "END"
                        ElseIf regola.ESEC_Inibita Then
                            testoLV = Color.DarkGray
                            testoATT = "DIS"
                        ElseIf soddisfatteCondTempoAttivazione And soddisfatteCondTempoDisattivazione And (regola.NumeroIllimitatoEsecuzioni Or regola.ESEC_NumeroEsecEffettive + IIf(regola.ConteggiaRegoleCondFalse, regola.ESEC_NumeroEsecEffettiveFalse, 0) < regola.NumeroEsecuzioni) Then
                            testoLV = modOpzioni.temaSelezionato.testoLVverde
                            testoATT = "ON"
                        Else
                            testoLV = modOpzioni.temaSelezionato.testoLVrosso
                            testoATT = "OFF"
                        End If
                    End If
                    ' Gives text such as " | ON 14:05:32 | Exec 2 / 5 | ON: 14:00 OFF: 15:00". The
                    ' count includes false runs only when they are counted.
                    testoAttesa = " | " & testoATT & " " & Now.ToString("T") & " | " & My.Resources.RisorseBT.Abbrev_Esecuzioni & " " & (regola.ESEC_NumeroEsecEffettive + IIf(regola.ConteggiaRegoleCondFalse, regola.ESEC_NumeroEsecEffettiveFalse, 0)).ToString
                    If regola.NumeroIllimitatoEsecuzioni = True Then
                        testoAttesa = testoAttesa & " / ∞ "
                    Else
                        testoAttesa = testoAttesa & " / " & regola.NumeroEsecuzioni.ToString
                    End If
                    testoAttesa = testoAttesa & " | " & nomeRegola
                    RaiseEvent ElaborataRegola(Me, regola, testoLV, testoAttesa)
                End If

            Next

            ' All orders queued during the cycle go out in one call.
            If listaPiazzaScCiclo.Count > 0 Then
                ' The entries are copied into a new list before sending, so the call gets a list
                ' separate from listaPiazzaScCiclo, which is cleared at the start of the next
                ' cycle.
                Dim listaPiazza As New List(Of ParametriPiazzaOrdine)
                For Each riga As ParametriPiazzaOrdine In listaPiazzaScCiclo
                    listaPiazza.Add(riga)
                Next
                m_mercato.API_PiazzaScommessaMultiCaller(m_mercato.idMercato, indiceEsecutore1to5, m_strategiaMercato.id, "", m_strategiaMercato.nome, "", listaPiazza)
            End If

            ' resetto eventuale reset punto vinto tennis
            If m_prenotareset_tennis_punto_vintoA Then
                ' Reset requests are applied only after the rule loop, so every rule in this cycle
                ' read the same tennis and goal flags before they are cleared.
                TennisAPunto = False
                m_prenotareset_tennis_punto_vintoA = False
            End If
            If m_prenotareset_tennis_punto_vintoB Then
                TennisBPunto = False
                m_prenotareset_tennis_punto_vintoB = False
            End If

            ' resetto eventuale reset fatto goal calcio
            If m_prenotareset_calcioFattoGoal Then
                ' The combined goal reset clears both team flags but leaves their goal times
                ' untouched.
                ESE_CalcioAFattoGoal = False
                ESE_CalcioHFattoGoal = False
                m_prenotareset_calcioFattoGoal = False
            End If

            If m_prenotareset_calcioFattoGoalH Then

                ESE_CalcioHFattoGoal = False
                ' Date.MaxValue is written as the goal time along with clearing the flag.
                ESE_OraCalcioHFattoGoal = Date.MaxValue
                m_prenotareset_calcioFattoGoalH = False
            End If

            If m_prenotareset_calcioFattoGoalA Then
                ESE_CalcioAFattoGoal = False
                ESE_OraCalcioAFattoGoal = Date.MaxValue
                m_prenotareset_calcioFattoGoalA = False
            End If
            ' The strategy keeps running while at least one rule, active or not, still has
            ' executions left or is unlimited.
            Dim attivaStrategia As Boolean = False

            ' With an empty rule list attivaStrategia stays False, so the strategy is switched off
            ' on the first cycle.
            For Each regola As clRegola In m_strategiaMercato.regole
                If regola.ESEC_NumeroEsecEffettive + IIf(regola.ConteggiaRegoleCondFalse, regola.ESEC_NumeroEsecEffettiveFalse, 0) < regola.NumeroEsecuzioni Or regola.NumeroIllimitatoEsecuzioni Then
                    attivaStrategia = True
                    Exit For
                End If
            Next
            If attivaStrategia = False Then

                addLogStrategia(My.Resources.RisorseBT.Numero_esecuzioni_raggiunto, "")
                ' Setting StatoStrategia to False is the same stop that ArrestaStrategia uses,
                ' after the limit-reached message is logged.
                StatoStrategia = False
            End If

            ' A favourites refresh runs at most once every 3 seconds. A request made sooner stays
            ' pending and is retried on a later cycle.
            If m_prenotaAggPreferiti AndAlso (Now - lastAggPreferiti) > TimeSpan.FromSeconds(3) Then
                Call modPreferiti.PREF_InvocaAggPref()
                m_prenotaAggPreferiti = False
                lastAggPreferiti = Now
            End If

        Catch ex As Exception
            ' Exceptions are logged with the method name and not rethrown. The rest of the cycle
            ' is abandoned, including the batched order send if the error came before it.
            Dim currentMethod = MethodBase.GetCurrentMethod
            addLogStrategia(NomeMetodo(currentMethod) & ": " & ex.Message, "")
        End Try

    End Sub

#End Region
End Class
