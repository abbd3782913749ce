' Runs one filter-driven pass for a market processor. It looks up the processor's market filter
' and turns its settings into JSON fragments for a catalogue query. If the filter has selection
' filters, it narrows the markets using market books fetched in batches. It then walks the markets
' in start-time order, puts each one into the monitor and applies the processor's strategy,
' stopping at the per-processor and global caps. State is shared through ListaFiltriMercati,
' BTListaMercati, GLOB_PrenotaNotificaVarMercMonitor and the processor's counters, and in ESA mode
' the stream subscription is renewed when markets were added.
Imports System.Net.NetworkInformation
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Auth
Imports SyriRen.BFErrorHelper
Imports System.Text.Json
Imports System.Threading
Imports Betfair.ESASwagger.Model

Partial Public Class frmMarketProcessor
    Inherits Form

    ''' <summary>
    ''' Returns False when the filter id is not found (also setting processore.status to False) or
    ''' when any exception is caught; otherwise it returns True, even when no market was added.
    ''' </summary>
    Private Async Function ExecDaFiltro(ByVal processore As clMKTProcessor) As Task(Of Boolean)

        ' Holds the awaited catalogue result; if it is Nothing, both the selection step and the
        ' strategy step are skipped.
        Dim MktCat As List(Of MarketCatalogue)
        Try

            'cerco il filtro
            Dim filtromercato As clFiltroMercati = ListaFiltriMercati.Find(Function(r) r.id = processore.idFiltro)
            ' A processor whose idFiltro matches no entry in ListaFiltriMercati falls to the Else
            ' branch at the end and is disabled.
            If filtromercato IsNot Nothing Then
                processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Nome_Filtro, filtromercato.nomeFiltro))

                'Exec ListMarketCatalogue
                Dim param As String = ""

                ' An empty fragment means the constraint is left out of the query; an operativita
                ' or ingioco value outside 0–2 also leaves it empty.
                Dim ipparam As String = ""


                ' operativita 0 asks for markets that turn in-play, 1 for markets that do not, and
                ' 2 puts no constraint.
                Select Case filtromercato.operativita
                    Case 0
                        ipparam = """turnInPlayEnabled"" : true"
                    Case 1
                        ipparam = """turnInPlayEnabled"" : false"
                    Case 2
                        ipparam = ""
                End Select

                ' ingioco 0 excludes in-play markets, 1 asks only for in-play markets, and 2 puts
                ' no constraint.
                Select Case filtromercato.ingioco
                    Case 0
                        param = """inPlayOnly"" : false"
                    Case 1
                        param = """inPlayOnly"" : true"
                    Case 2
                        param = ""
                End Select


                ' The start window runs in UTC from iniziodaore hours back to iniziotraore hours
                ' ahead; for example, at 10:00 UTC with 2 and 24 it covers 08:00 today to 10:00
                ' tomorrow.
                Dim datefrom As Date = Now.ToUniversalTime.AddHours(-(processore.iniziodaore))
                Dim dateto As Date = Now.ToUniversalTime.AddHours(processore.iniziotraore)

                ' Builds the marketStartTime JSON fragment, with both bounds formatted by
                ' daDataAStringa.
                Dim mktstart As String = """marketStartTime"" : {""from"":""" & daDataAStringa(datefrom) & """,""to"":""" & daDataAStringa(dateto) & """}"


                ' The sport is passed as a one-item list and the filter's lists are passed as they
                ' stand; the call starts here and is awaited below.
                Dim p2 = ListMarketCatalogue("", New List(Of String)({processore.idSport}), Nothing, Nothing, filtromercato.listanazioni, filtromercato.listacompetizioni _
                                                         , filtromercato.listacompetizioni, filtromercato.listamarkettypes, ipparam, filtromercato.BSP, param, mktstart _
                                                         , filtromercato.miescommesse, True, False, False, "", 1000, filtromercato.listabetdelaymodels, filtromercato.listaRaceTypes, filtromercato.segnali, False)



                ' Awaiting lets the form's thread continue while the catalogue request is pending.
                MktCat = Await p2

                'applico lo stesso filtro alle selezioni se richiesto
                Dim ListaMktSelezioni As New List(Of String)
                ' Counts the markets that this pass newly turned on in the monitor; only this
                ' counter triggers the resubscribe at the end.
                Dim contatoremktaggiunti As Integer
                If MktCat IsNot Nothing Then
                    If MktCat.Count > 0 Then


                        ' Selection filters need live book data, which the catalogue does not
                        ' hold, so ids are sent to ListMarketBookSemplificato in groups.
                        If filtromercato.listaFiltriSelezioni.Count > 0 Then
                            Dim listamktid As New List(Of String)
                            ' cc is the size of the current batch, and cctot counts every
                            ' catalogue entry visited.
                            Dim cc As Integer = 0
                            Dim cctot As Integer = 0
                            For Each mktcata As MarketCatalogue In MktCat
                                cctot += 1
                                cc += 1

                                listamktid.Add(mktcata.marketId)
                                ' Flushes a batch at 30 ids or at the last catalogue entry; for
                                ' example, 65 markets give requests of 30, 30 and 5 ids.
                                If cc = 30 Or mktcata Is MktCat.Last Then

                                    Dim p4 = ListMarketBookSemplificato(listamktid)
                                    Dim l1 As ListMarketBookRoot = Await p4

                                    If l1 IsNot Nothing Then

                                        If l1.result IsNot Nothing Then
                                            For Each mktb As MarketBook In l1.result
                                                ' Pairs each book with its catalogue entry by
                                                ' marketId; if no entry matches, Nothing is passed
                                                ' on to the filter check.
                                                Dim mktcatalog As MarketCatalogue = MktCat.Find(Function(r) r.marketId = mktb.marketId)

                                                'se applica bolla sel
                                                If ApplicaFiltroSelezioniAMkt(mktb, mktcatalog, filtromercato) Then
                                                    ListaMktSelezioni.Add(mktb.marketId)
                                                End If

                                            Next

                                        End If
                                    End If
                                    ' Starts a fresh batch, so the same list instance is never
                                    ' sent twice.
                                    cc = 0
                                    listamktid = New List(Of String)
                                    ' Waits half a second before the next batch request;
                                    ' Thread.Sleep holds the current thread for that time instead
                                    ' of yielding.
                                    Thread.Sleep(500)
                                End If
                            Next
                        Else
                            ' Without selection filters, every catalogue market counts as passing
                            ' the selection step.
                            For Each mktcata As MarketCatalogue In MktCat
                                ListaMktSelezioni.Add(mktcata.marketId)
                            Next
                        End If
                    End If

                    ' Logs the catalogue count, taken before the already-applied, matched-volume
                    ' and selection checks below.
                    processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Mercati_Trovati, MktCat.Count.ToString))
                    If filtromercato.listaFiltriSelezioni.Count > 0 Then
                        If MktCat.Count > 0 Then
                            processore.creaElementoLog(Now, "Mercati dopo Filtro Selezioni: " & ListaMktSelezioni.Count.ToString)
                        End If
                    End If

                    'applico la strategia ai mercati trovati

                    Dim nuovomercato As Boolean

                    ' Earliest start time first, so when a cap cuts the loop short, the markets
                    ' that start soonest have already been handled.
                    Dim mktOrd As List(Of MarketCatalogue) = MktCat.OrderBy(Function(mkt) mkt.marketStartTime).ToList

                    For Each MktCatalogo As MarketCatalogue In mktOrd

                        ' Markets this processor has already applied its strategy to are skipped
                        ' on later passes.
                        If processore.listaidmktapplicati.Contains(MktCatalogo.marketId) Then
                            Continue For
                        End If
                        ' Markets whose matched volume is below the filter's minimoabb, converted
                        ' to Single, are skipped.
                        If MktCatalogo.totalMatched < Convert.ToSingle(filtromercato.minimoabb) Then
                            Continue For
                        End If
                        If filtromercato.listaFiltriSelezioni.Count > 0 Then
                            If Not ListaMktSelezioni.Contains(MktCatalogo.marketId) Then
                                Continue For
                            End If
                        End If
                        ' Checks the global monitor cap before each candidate; once it is reached,
                        ' the rest of the list is dropped.
                        If BTMercatiMonitorConta() >= modOpzioni.BTOptions.Generale.NMAXmktMonitor Then
                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Monitor_Massimo_Numero, modOpzioni.BTOptions.Generale.NMAXmktMonitor.ToString))
                            Exit For
                        End If


                        ' Decides whether the market goes on to the add/apply step.
                        Dim modosubmkt As Boolean = False

                        'se modo simulazione e richiesto solo mkt con scommesse - se nessun altro filtro
                        If ModoSIMULAZIONE And filtromercato.miescommesse Then

                            ' In simulation with miescommesse, only a market already in
                            ' BTListaMercati whose first runner has bets goes on; a market not yet
                            ' in that list is skipped.
                            Dim mktexec As clsBTMercato = BTListaMercati.Find(Function(r) r.idMercato = MktCatalogo.marketId)
                            If mktexec IsNot Nothing Then
                                If mktexec.BTRunner(0).NroScAbbinateParzialmente + mktexec.BTRunner(0).NroScAbbinateTotalmente + mktexec.BTRunner(0).NroScNonAbbinate > 0 Then
                                    modosubmkt = True
                                End If
                            End If
                        Else
                            ' Outside that case, every market that passed the checks above goes
                            ' on.
                            modosubmkt = True

                        End If
                        If modosubmkt Then

                            ' Per-processor cap: ESEC_MarketAddedInRefTime goes up on each
                            ' application attempt, whether the strategy is applied or fails.
                            If processore.ESEC_MarketAddedInRefTime < processore.maxmarketsinreftime Then
                                'controllo che non sia già stato aggiunto o sia in monitor
                                Dim presentenelmonitor As clsBTMercato = getBTMercatobyID(MktCatalogo.marketId)
                                ' A market that is already loaded is reused instead of being
                                ' created again.
                                If presentenelmonitor IsNot Nothing Then

                                    ' Loaded but not monitored: monitoring is turned on and the
                                    ' flag asks for a monitor-change notification.
                                    If Not presentenelmonitor.monitor Then
                                        presentenelmonitor.monitor = True
                                        GLOB_PrenotaNotificaVarMercMonitor = True

                                        processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Mercato_Aggiunto, presentenelmonitor.getTitoloMercato(False)))
                                        ' A positive return is the slot the strategy went into;
                                        ' zero or less counts as a failure.
                                        Dim codiceInserimentoStrategia As Integer = Me.ApplicaStratABTMKT(presentenelmonitor, processore.percorsostrategia, processore.sostituisciStratFerme)
                                        If codiceInserimentoStrategia > 0 Then
                                            processore.creaElementoLog(Now, My.Resources.RisorseBT.LOG_Applicazione_Strategia & ": " & processore.nomestrategia & " | Slot: " & codiceInserimentoStrategia.ToString)
                                            If Not processore.listaidmktapplicati.Contains(presentenelmonitor.idMercato) Then
                                                processore.listaidmktapplicati.Add(presentenelmonitor.idMercato)
                                            End If
                                        Else
                                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Applicazione_Fallita, processore.nomestrategia))
                                        End If
                                        ' Only this branch and the new-market branch increase
                                        ' contatoremktaggiunti, so only they can trigger a
                                        ' resubscribe.
                                        contatoremktaggiunti += 1
                                        processore.ESEC_MarketAddedInRefTime += 1
                                        If BTMercatiMonitorConta() >= modOpzioni.BTOptions.Generale.NMAXmktMonitor Then
                                            Exit For
                                        End If
                                    Else

                                        ' The market is already monitored, so the strategy is
                                        ' applied again only in the Else branch below.
                                        processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Monitor_Gia_Presente, presentenelmonitor.getTitoloMercato(False)))
                                        ' The choice depends on how many strategy executors the
                                        ' market already has.
                                        If presentenelmonitor.EsecutoriStrategia.Count < 5 Then

                                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_gia_strategia, presentenelmonitor.getTitoloMercato(False)))

                                        Else
                                            Dim codiceInserimentoStrategia As Integer = Me.ApplicaStratABTMKT(presentenelmonitor, processore.percorsostrategia, processore.sostituisciStratFerme)
                                            If codiceInserimentoStrategia > 0 Then
                                                processore.creaElementoLog(Now, My.Resources.RisorseBT.LOG_Applicazione_Strategia & ": " & processore.nomestrategia & " | Slot: " & codiceInserimentoStrategia.ToString)
                                                If Not processore.listaidmktapplicati.Contains(presentenelmonitor.idMercato) Then
                                                    processore.listaidmktapplicati.Add(presentenelmonitor.idMercato)
                                                End If
                                            Else
                                                processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Applicazione_Fallita, processore.nomestrategia))
                                            End If
                                            ' This counts toward the per-processor cap but not
                                            ' toward contatoremktaggiunti.
                                            processore.ESEC_MarketAddedInRefTime += 1
                                        End If

                                    End If
                                Else

                                    ' The market is not loaded yet, so it is built from the
                                    ' catalogue's event type, market and event ids.
                                    presentenelmonitor = New clsBTMercato
                                    nuovomercato = True
                                    ' If creation fails, the object is dropped and the market is
                                    ' neither monitored nor added to the list.
                                    Dim resultcreamercato As Boolean = Await presentenelmonitor.CreaMercato(MktCatalogo.eventType.Id, MktCatalogo.marketId, MktCatalogo.[event].id)
                                    If resultcreamercato Then
                                        presentenelmonitor.monitor = True
                                        GLOB_PrenotaNotificaVarMercMonitor = True
                                        contatoremktaggiunti += 1

                                        processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Mercato_Aggiunto, presentenelmonitor.getTitoloMercato(False)))
                                        ' The market joins BTListaMercati before the strategy is
                                        ' applied, so it stays in the list even if the application
                                        ' fails.
                                        BTListaMercati.Add(presentenelmonitor)
                                        Dim codiceInserimentoStrategia As Integer = Me.ApplicaStratABTMKT(presentenelmonitor, processore.percorsostrategia, processore.sostituisciStratFerme)
                                        If codiceInserimentoStrategia > 0 Then
                                            processore.creaElementoLog(Now, My.Resources.RisorseBT.LOG_Applicazione_Strategia & ": " & processore.nomestrategia & " | Slot: " & codiceInserimentoStrategia.ToString)
                                            If Not processore.listaidmktapplicati.Contains(presentenelmonitor.idMercato) Then
                                                processore.listaidmktapplicati.Add(presentenelmonitor.idMercato)
                                            End If
                                        Else
                                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Applicazione_Fallita, processore.nomestrategia))
                                        End If
                                        processore.ESEC_MarketAddedInRefTime += 1
                                        If BTMercatiMonitorConta() >= modOpzioni.BTOptions.Generale.NMAXmktMonitor Then
                                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Monitor_Massimo_Numero, modOpzioni.BTOptions.Generale.NMAXmktMonitor.ToString))
                                            Exit For
                                        End If
                                    Else
                                        ' Dropped so that the half-built market is not referenced
                                        ' later.
                                        presentenelmonitor = Nothing
                                    End If

                                End If

                            Else
                                ' Reaching the per-processor cap ends the whole loop, not just
                                ' this market.
                                processore.creaElementoLog(Now, My.Resources.RisorseBT.Processor_Limite_Mkt)
                                Exit For

                            End If ' fine quante strategie ho eseguito

                        End If


                        ' nuovomercato is never reset, so after the first market is created, every
                        ' later iteration pauses 200 ms.
                        If nuovomercato Then
                            Thread.Sleep(200)
                        End If


                    Next


                End If

                ' Resubscribes only in ESA mode and only when at least one market was newly
                ' monitored.
                If contatoremktaggiunti > 0 Then
                    If modOpzioni.BTOptions.Betfair.modoESA Then
                        ResubscribeMarkets()


                    End If

                End If
            Else
                ' The missing-filter path logs the problem and turns the processor off.
                processore.creaElementoLog(Now, My.Resources.RisorseBT.Processor_filtro_non_disp)
                processore.status = False
                Return False

            End If

            ' Reached after a normal pass, including one where the catalogue returned Nothing.
            processore.creaElementoLog(Now, My.Resources.RisorseBT.Processor_In_Attesa)
            Return True

        Catch ex As Exception

            ' Builds the method's reflected type, name and parameter list so that the log entry
            ' names where the exception came from.
            Dim MCB As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim ret As String = String.Format("{0}.{1}({2})", MCB.ReflectedType.FullName, MCB.Name, String.Join(",", MCB.GetParameters.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray))
            ' The null-conditional call avoids a second exception when processore is Nothing.
            processore?.creaElementoLog(Now, ret & ": " & ex.Message)

            Return False


        End Try

    End Function


End Class
