Imports System.Threading
Imports SyriRen.modBetFairESA
Imports SyriRen.modNotifiche
Imports Newtonsoft.Json
Imports ScottPlot.Plottable
Partial Public Class frmMarketProcessor
    Inherits Form

    ''' <summary>
    ''' Monitors the markets of this processor's signals and applies its strategy. Returns True when
    ''' the pass completes and False if an exception was caught.
    ''' </summary>
    Private Async Function ExecDaSegnali(processore As clMKTProcessor) As Task(Of Boolean)
        Try
            ' After this, provider is never Nothing.
            If processore.provider Is Nothing Then
                processore.provider = ""
            End If

            Dim mkt As Integer = 0
            Dim appstrat As Integer = 0
            Dim contaappmkt As Integer = 0
            Dim StratPartita As Boolean
            For Each sgn As cl_Segnale In GLOB_GestoreSegnali.getListaSegnali.FindAll(Function(x) x.provider = processore.provider)
                mkt += 1
                ' This limit counter lives on the processor, so it carries over between runs. It
                ' is raised whenever a market is handled, even if applying the strategy fails.
                If processore.ESEC_MarketAddedInRefTime >= processore.maxmarketsinreftime Then
                    processore.creaElementoLog(Now, My.Resources.RisorseBT.Processor_Limite_Mkt)
                    Exit For
                End If
                Dim bTMercato As clsBTMercato = modMain.getBTMercatobyID(sgn.marketID)

                If Not bTMercato Is Nothing Then
                    If bTMercato.monitor = False Then
                        bTMercato.monitor = True
                        GLOB_PrenotaNotificaVarMercMonitor = True
                        processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Mercato_Aggiunto, bTMercato.getTitoloMercato))
                        Dim numslot As Integer = ApplicaStratABTMKT(bTMercato, processore.percorsostrategia, processore.sostituisciStratFerme)
                        If numslot > 0 Then
                            processore.creaElementoLog(Now, My.Resources.RisorseBT.LOG_Applicazione_Strategia & ": " & processore.nomestrategia & " | Slot: " & numslot.ToString)
                            contaappmkt += 1
                            ' The guard keeps each market id in the applied list at most once
                            ' across runs.
                            If processore.listaidmktapplicati.Contains(bTMercato.idMercato) = False Then
                                processore.listaidmktapplicati.Add(bTMercato.idMercato)
                            End If
                        Else
                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Applicazione_Fallita, processore.nomestrategia))
                        End If
                        appstrat += 1
                        processore.ESEC_MarketAddedInRefTime += 1
                        ' The global monitor cap is checked only after a market has been newly
                        ' monitored. Reaching it stops the remaining signals.
                        If BTMercatiMonitorConta() >= BTOptions.Generale.NMAXmktMonitor Then
                            Exit For
                        End If
                    Else 'Se c'è già il mercato
                        processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Monitor_Gia_Presente, bTMercato.getTitoloMercato))
                        If bTMercato.EsecutoriStrategia.Count < 5 Then
                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_gia_strategia, bTMercato.getTitoloMercato))
                        Else
                            Dim numslot As Integer = ApplicaStratABTMKT(bTMercato, processore.percorsostrategia, processore.sostituisciStratFerme)
                            If numslot > 0 Then
                                If processore.listaidmktapplicati.Contains(bTMercato.idMercato) = False Then
                                    processore.listaidmktapplicati.Add(bTMercato.idMercato)
                                End If
                                processore.creaElementoLog(Now, My.Resources.RisorseBT.LOG_Applicazione_Strategia & ": " & processore.nomestrategia & " | Slot: " & numslot.ToString)
                                contaappmkt += 1
                            Else
                                processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Applicazione_Fallita, processore.nomestrategia))
                            End If

                            processore.ESEC_MarketAddedInRefTime += 1
                        End If
                    End If
                Else
                    bTMercato = New clsBTMercato
                    ' If creation fails, the market is dropped. It is not added to BTListaMercati,
                    ' no counter changes, and the loop moves on to the next signal.
                    Dim result As Boolean = Await bTMercato.CreaMercato(sgn.eventTypeId, sgn.marketID, sgn.eventId)
                    If result = False Then
                        bTMercato = Nothing
                    Else
                        ' StratPartita is never reset inside the loop. Once one market has been
                        ' created, every later signal in this run waits 200 ms.
                        StratPartita = True
                        bTMercato.monitor = True
                        GLOB_PrenotaNotificaVarMercMonitor = True
                        appstrat += 1
                        processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Mercato_Aggiunto, bTMercato.getTitoloMercato))
                        BTListaMercati.Add(bTMercato)
                        Dim numslot As Integer = ApplicaStratABTMKT(bTMercato, processore.percorsostrategia, processore.sostituisciStratFerme)
                        If numslot > 0 Then
                            processore.creaElementoLog(Now, My.Resources.RisorseBT.LOG_Applicazione_Strategia & ": " & processore.nomestrategia & " | Slot: " & numslot.ToString)
                            contaappmkt += 1
                            If processore.listaidmktapplicati.Contains(bTMercato.idMercato) = False Then
                                processore.listaidmktapplicati.Add(bTMercato.idMercato)
                            End If
                        Else
                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Processor_Applicazione_Fallita, processore.nomestrategia))
                        End If
                        processore.ESEC_MarketAddedInRefTime += 1

                        If BTMercatiMonitorConta() >= BTOptions.Generale.NMAXmktMonitor Then
                            processore.creaElementoLog(Now, String.Format(My.Resources.RisorseBT.Monitor_Massimo_Numero, BTOptions.Generale.NMAXmktMonitor.ToString))
                            Exit For
                        End If
                    End If
                End If

                If StratPartita Then
                    Thread.Sleep(200)
                End If
            Next
            ' Resubscribe once after the loop, and only if at least one market was newly put under
            ' monitoring. The already-monitored branch leaves appstrat unchanged because the
            ' monitored set did not change.
            If appstrat > 0 Then
                If modOpzioni.BTOptions.Betfair.modoESA Then
                    modBetFairESA.ResubscribeMarkets()
                End If
            End If
            processore.creaElementoLog(Now, contaappmkt.ToString & " " & My.Resources.RisorseBT.Strategie_Applicete_Al_Mercato)

            ' mkt counts every signal reached, including the one that hit the limit, so zero means
            ' the processor had no signals.
            If mkt = 0 Then
                processore.creaElementoLog(Now, My.Resources.RisorseBT.Processor_Nessun_Segnale)
            End If
            processore.creaElementoLog(Now, My.Resources.RisorseBT.Processor_In_Attesa)
            Return True

        Catch ex As Exception
            Dim methodName As System.Reflection.MethodBase
            methodName = System.Reflection.MethodBase.GetCurrentMethod
            Dim sErrore As String = String.Format("{0}.{1}({2})", methodName.ReflectedType.FullName, methodName.Name, String.Join(",", (From x In methodName.GetParameters() Let p1 = String.Format("{0} {1}", x.ParameterType, x.Name) Select p1).ToArray()))
            processore?.creaElementoLog(Now, sErrore & ": " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' datelastrun is stamped before dispatch, so it is updated even when the run fails. usasegnali
    ''' selects signals over the saved filter.
    ''' </summary>
    Public Async Function ExecProcessor(processore As clMKTProcessor) As Task(Of Boolean)
        Try
            processore.datelastrun = Now
            processore.creaElementoLog(Now, My.Resources.RisorseBT.Processor_esecuzione)
            If processore.usasegnali = True Then
                Return Await ExecDaSegnali(processore)
            Else
                Return Await ExecDaFiltro(processore)
            End If
        Catch ex As Exception
            Dim methodName As System.Reflection.MethodBase
            methodName = System.Reflection.MethodBase.GetCurrentMethod
            Dim sErrore As String = String.Format("{0}.{1}({2})", methodName.ReflectedType.FullName, methodName.Name, String.Join(",", (From x In methodName.GetParameters() Let p1 = String.Format("{0} {1}", x.ParameterType, x.Name) Select p1).ToArray()))
            processore?.creaElementoLog(Now, sErrore & ": " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Shows how many markets the selected filter finds right now. As an Async Sub, it catches its
    ''' own exceptions, and the label keeps its old text if anything throws or no filter matches by
    ''' id.
    ''' </summary>
    Private Async Sub TEST_Filtro()

        Try
            Dim listaFiltroSelezionato As clFiltroMercati
            listaFiltroSelezionato = ListaFiltriMercati.Find(Function(x) x.id = ProcessoreSelezionato.idFiltro)
            If Not listaFiltroSelezionato Is Nothing Then
                Dim gioco As String = ""
                Dim inplay As String = ""
                ' 0 and 1 set turnInPlayEnabled to true or false. 2, or any other value, leaves
                ' the field out so it does not constrain.
                Select Case listaFiltroSelezionato.operativita
                    Case 0
                        gioco = """turnInPlayEnabled"" : true"
                    Case 1
                        gioco = """turnInPlayEnabled"" : false"
                    Case 2
                        gioco = ""

                End Select
                ' 0 and 1 set inPlayOnly to false or true. 2, or any other value, omits the
                ' constraint.
                Select Case listaFiltroSelezionato.ingioco
                    Case 0
                        inplay = """inPlayOnly"" : false"
                    Case 1
                        inplay = """inPlayOnly"" : true"
                    Case 2
                        inplay = ""
                End Select

                Dim dafinestra As Date

                ' The window runs in UTC from now minus the first combo's index in hours to now
                ' plus the second combo's index plus one hour. For example, at 12:00 UTC with
                ' indices 2 and 0, it runs from 10:00 to 13:00.
                dafinestra = Now
                dafinestra = dafinestra.ToUniversalTime
                dafinestra = dafinestra.AddHours(-cmbInizioDaOre.SelectedIndex)


                Dim afinestra As Date
                afinestra = Now
                afinestra = afinestra.ToUniversalTime
                afinestra = afinestra.AddHours(cmbInizioTraOre.SelectedIndex + 1)

                Dim perioddatefallback As String = """marketStartTime"" : {""from"":""" & daDataAStringa(dafinestra) & """,""to"":""" & daDataAStringa(afinestra) & """}"

                ' At most 1000 catalogue entries are requested.
                Dim runnerevents As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue("", New List(Of String) From {CmbTipoEvento.SelectedItem.idSelezione}, Nothing, Nothing, listaFiltroSelezionato.listanazioni, listaFiltroSelezionato.listacompetizioni, listaFiltroSelezionato.listacompetizioni, listaFiltroSelezionato.listamarkettypes, gioco, listaFiltroSelezionato.BSP, inplay, perioddatefallback, listaFiltroSelezionato.miescommesse, True, False, False, "", 1000, listaFiltroSelezionato.listabetdelaymodels, listaFiltroSelezionato.listaRaceTypes, listaFiltroSelezionato.segnali, False)

                Dim listasegnaliFiltrati As New List(Of String)


                ' A null or empty catalogue leaves the list empty, so the label reports zero.
                If Not runnerevents Is Nothing AndAlso runnerevents.Count > 0 Then
                    If listaFiltroSelezionato.listaFiltriSelezioni.Count > 0 Then

                        Dim listaidmkt As New List(Of String)
                        Dim conta As Integer = 0
                        Dim com As Integer = 0
                        For Each Marketcat In runnerevents
                            com += 1
                            conta += 1
                            listaidmkt.Add(Marketcat.marketId)
                            ' Market ids are sent for book requests in batches of 30, and the
                            ' final partial batch is sent on the last catalogue entry. For
                            ' example, 65 markets give batches of 30, 30 and 5.
                            If conta = 30 Or Marketcat Is runnerevents.Last Then
                                Dim listmarketsbook As ListMarketBookRoot = Await ListMarketBookSemplificato(listaidmkt)
                                If Not listmarketsbook Is Nothing AndAlso Not listmarketsbook.result Is Nothing Then
                                    For Each marketbook In listmarketsbook.result
                                        Dim tmpmarketcat = runnerevents.Find(Function(x) x.marketId = marketbook.marketId)
                                        If ApplicaFiltroSelezioniAMkt(marketbook, tmpmarketcat, listaFiltroSelezionato) = True Then
                                            listasegnaliFiltrati.Add(marketbook.marketId)
                                        End If

                                    Next
                                End If
                                conta = 0
                                listaidmkt = New List(Of String)
                                ' Pause 500 ms between batch requests. Thread.Sleep blocks the
                                ' thread instead of awaiting.
                                Thread.Sleep(500)
                            End If
                        Next

                    Else
                        ' With no runner filters, every catalogue market counts as found.
                        For Each Marketcat In runnerevents
                            listasegnaliFiltrati.Add(Marketcat.marketId)
                        Next

                    End If
                End If
                lbltest.Text = String.Format(My.Resources.RisorseBT.Processor_Mercati_Trovati, listasegnaliFiltrati.Count.ToString)
            End If
        Catch ex As Exception
            Dim methodName As System.Reflection.MethodBase
            methodName = System.Reflection.MethodBase.GetCurrentMethod
            Dim sErrore As String = String.Format("{0}.{1}({2})", methodName.ReflectedType.FullName, methodName.Name, String.Join(",", (From x In methodName.GetParameters() Let p1 = String.Format("{0} {1}", x.ParameterType, x.Name) Select p1).ToArray()))
        End Try


    End Sub

End Class
