Imports Microsoft.Web.WebView2.Core

Imports Newtonsoft.Json
Imports MimeKit.Encodings

Imports System.Drawing
Imports System.Threading
Imports System.ComponentModel
Imports ScottPlot.WinForms

Imports Betfair.ESAClient
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Cache.Data
Imports Betfair.ESASwagger.Model
Imports SyriRen.ExtensionMethods
Imports Microsoft.Web.WebView2.WinForms


Partial Public Class clsBTMercato


    Public Async Function CreaMercato(ByVal idsport_in As String, ByVal idmercato_in As String, ByVal idevento_in As String) As Task(Of Boolean)

        Try

            idSport = idsport_in
            idMercato = idmercato_in
            idEvento = idevento_in

            EsecutoriStrategia = New List(Of clsEsecutoreStrat)

            ' Five strategy executors, numbered 1 to 5, each with its handlers subscribed.
            For i = 1 To 5
                EsecutoriStrategia.Add(New clsEsecutoreStrat(Me, i))
                Me.SubscribeEsecutoreHandlers(EsecutoriStrategia.Last)
            Next

            'carica preferenze visualizzazione 
            If BTOptions.CandleStickCharts.TimeframeSec > 0 Then
                ' A timeframe of zero or less falls back to 15 seconds.
                m_timeframegraficisec = BTOptions.CandleStickCharts.TimeframeSec
            Else
                m_timeframegraficisec = 15
            End If


            'recupera il marketcatalogue
            Dim listaidevento As New List(Of String)
            listaidevento.Add(Me.idEvento)

            listaMarketCatalogueEvento = Await ModApiBetfair.ListMarketCatalogue("", New List(Of String)({Me.idSport}), listaidevento, Nothing, Nothing, Nothing, Nothing, Nothing, "", 0, "", "", False, False, True, Me.idSport = "7", "", 1000, Nothing, Nothing, False, False)

            ' A null or empty catalogue list makes the creation fail; the caller gets False.
            If listaMarketCatalogueEvento Is Nothing Then Return False
            If listaMarketCatalogueEvento.Count = 0 Then Return False

            ' The catalogue holds every market of the event; this market's id picks
            ' one. The result is Nothing when that id is not in the list.
            btMarketcatalogue = listaMarketCatalogueEvento.Find(Function(z) z.marketId = idMercato)

            'se è calcio crea e carica evento in gagl 
            If Me.idSport = "1" AndAlso listaGaglEventiCalcio.Find(Function(ze) ze.eventId = Me.idEvento) Is Nothing Then
                ' Each football event is added only once. Its timer task is started without being
                ' awaited.
                listaGaglEventiCalcio.Add(New clGaglEventoCalcio(Me.idEvento, Me.idSport, btMarketcatalogue.marketStartTime))

                ' e carica timer per verificare se risultato imminente
                Task.Run(Sub() timer_calcio_imminente_elapsed(TimeSpan.FromSeconds(clGaglEventoCalcio.STD_TIMER_imminenza_sec)))

                'cancella tutti gli eventi inferiori al proprio id sport
                For Each ev As clGaglEventoCalcio In listaGaglEventiCalcio.FindAll(Function(zu) zu.sportid < Me.idSport).ToList
                    ' FindAll(...).ToList copies the matches, so removing them does not alter the
                    ' list being iterated. idSport is compared as text, not as a number.
                    listaGaglEventiCalcio.Remove(ev)
                Next

            End If

            ' An event with no matching market makes the creation fail.
            If btMarketcatalogue Is Nothing Then Return False

            ' When no sport id was passed, it is taken from the catalogue's event type.
            If Me.idSport = "" Then Me.idSport = btMarketcatalogue.eventType.id

            If Me.idSport <> "7" And Me.idSport <> "4339" And Me.idSport <> "3" _
                And Me.idSport <> "8" _
                And Me.idSport <> "10" _
                And Me.idSport <> "11" _
                And Me.idSport <> "2378961" Then

                'recupera il nome squadra 
                Dim nomisq() As String = getNomiSqByEvento(btMarketcatalogue.event.name)

                ' Names are set only when exactly two names come back; otherwise NomeHome and
                ' NomeAway are not assigned here.
                If nomisq IsNot Nothing AndAlso nomisq.Length = 2 Then
                    NomeHome = nomisq(0)
                    NomeAway = nomisq(1)
                End If

            End If


            '#######################################
            '###  DATI CONTENUTI PER CICLO BOT
            numero_runners = btMarketcatalogue.runners.Count
            ' The AWLP runner count starts equal to the catalogue count.
            numero_runners_AWLP = numero_runners

            ' The ladder type sets the highest ladder row index. FINEST gives 99899; CLASSIC and
            ' any other type give 349.
            Select Case btMarketcatalogue.description.priceLadderDescription.type
                Case PriceLadderType.CLASSIC
                    RigaLadderMax = 349
                Case PriceLadderType.FINEST
                    RigaLadderMax = 99899
                Case Else
                    RigaLadderMax = 349
            End Select

            'gestione runners
            ' mette sempre un indice 0 , per unificare numerazione tra app e broker intelligence
            ReDim BTRunner(numero_runners)
            ' BTRunner and BTR1_FROM_CAT1 get numero_runners + 1 slots: slot 0 stays a placeholder
            ' and runner n sits at slot n, so 3 runners give indexes 0..3.
            ReDim BTR1_FROM_CAT1(numero_runners)

            ' The loop includes slot 0 so that every slot holds a clBT_Runner object, not only the
            ' real runners.
            For indice_runner = 0 To numero_runners

                BTRunner(indice_runner) = New clBT_Runner

                With BTRunner(indice_runner)

                    '######## recupera array e variabili necessarie a runner corrente
                    If RigaLadderMax <> 349 Then

                        'available to back array
                        ReDim .availabletoback(CInt(RigaLadderMax))

                        'available to lay array
                        ReDim .availabletolay(CInt(RigaLadderMax))

                        ' These arrays are only resized when the ladder is not CLASSIC. Each one
                        ' has RigaLadderMax + 1 elements, 0..99899 for FINEST.
                        ReDim .VolumiPrec(CInt(RigaLadderMax))
                        ReDim .Volumi(CInt(RigaLadderMax))

                        ' SONO ARRAY EQUIVALENTI ALLE MATRICI LIST DELL'FX , FATTE PER TUTTE LE RIGHE AVAILABLE TO BACK E TO LAY
                        ' RECUPERARE TESTO ORDINI da ARRAY PENDING (,) E IMPOSTARE QTY EXP SE COTA CORRENTE UGUALE 
                        ReDim .Map_OrdiniB(CInt(RigaLadderMax))
                        ReDim .Map_OrdiniBQ(CInt(RigaLadderMax))
                        ReDim .Map_OrdiniL(CInt(RigaLadderMax))
                        ReDim .Map_OrdiniLQ(CInt(RigaLadderMax))
                        ReDim .Map_OrdiniB_Mant(CInt(RigaLadderMax))
                        ReDim .Map_OrdiniL_Mant(CInt(RigaLadderMax))
                        ReDim .MappaPendingB(CInt(RigaLadderMax))
                        ReDim .MappaPendingL(CInt(RigaLadderMax))
                        ReDim .MappaPendingBQ(CInt(RigaLadderMax))
                        ReDim .MappaPendingLQ(CInt(RigaLadderMax))
                        ReDim .MappaSL_B(CInt(RigaLadderMax))
                        ReDim .MappaSL_L(CInt(RigaLadderMax))
                        ReDim .MappaSL_BQ(CInt(RigaLadderMax))
                        ReDim .MappaSL_LQ(CInt(RigaLadderMax))
                        ReDim .MappaPEx_B(CInt(RigaLadderMax))
                        ReDim .MappaPEx_L(CInt(RigaLadderMax))
                        ReDim .MappaPEx_BQ(CInt(RigaLadderMax))
                        ReDim .MappaPEx_LQ(CInt(RigaLadderMax))
                        ReDim .MappaSC_BQ(CInt(RigaLadderMax))
                        ReDim .MappaSC_LQ(CInt(RigaLadderMax))

                    End If


                    ' Slot 0 gets no selectionId; runner n reads catalogue entry n - 1.
                    If indice_runner > 0 Then
                        .selectionId = btMarketcatalogue.runners(indice_runner - 1).selectionId
                        .handicap = btMarketcatalogue.runners(indice_runner - 1).handicap
                        ' These are zero-based positions in the market book and catalogue runner
                        ' lists. They assume both lists share the same runner order.
                        .idB0SuMarketBook = indice_runner - 1
                        .idB0SuMarketCat = indice_runner - 1

                        .selectionNameWH = getNomeSelezionWHdaMcatB1(indice_runner)

                        ' At creation each runner maps to itself, e.g. runner 2 to 2.
                        BTR1_FROM_CAT1(indice_runner) = indice_runner

                    End If

                End With

            Next

            'imposta da option autocashout come default per variabile globale cashout 
            cashoutAutoTOT_VAL = BTOptions.CashOut.ValoreDefaultCashOutGlobale

            HistoryRunnerData = New List(Of clHistoryRunnerData)
            HistoryMarketData = New clHistoryMarketData

            ' HistoryRunnerData has no placeholder, so runner n is at HistoryRunnerData(n - 1).
            For i = 1 To numero_runners
                HistoryRunnerData.Add(New clHistoryRunnerData)
            Next


            'imposta moltiplicatore commissioni 
            If btMarketcatalogue.description IsNot Nothing AndAlso
                btMarketcatalogue.description.marketBaseRate > 0 Then
                ' marketBaseRate is a percentage, so a rate of 5 gives 1 - 5/100 = 0.95 of
                ' winnings kept.
                MoltiplicatoreCommissioni = 1 - (CDec(btMarketcatalogue.description.marketBaseRate) / 100)
            Else 'metti default a 4,5%
                ' With no description or a zero rate, 4.5% commission is assumed: 1 - 0.045.
                MoltiplicatoreCommissioni = 0.955
            End If


            'carica tipo mercato da description 
            If Me.idSport = "1" AndAlso btMarketcatalogue.description IsNot Nothing Then

                m_DiTipoOver_Under = btMarketcatalogue.description.marketType.StartsWith("OVER_UNDER")
                m_DiTipoRisultatoEsatto = btMarketcatalogue.description.marketType.StartsWith("CORRECT_SCORE") Or btMarketcatalogue.description.marketType.StartsWith("CORRECT_SCORE_IT")

            End If

            'carica lambda da risultati 
            If Me.idSport = "1" AndAlso (BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili) AndAlso ListaBTRis IsNot Nothing Then

                Dim risbtlambda As cls_BTRis = ListaBTRis.Find(Function(za) za.idMercatoRisFinale = Me.idMercato)
                If risbtlambda IsNot Nothing Then
                    With risbtlambda
                        ' Lambdas are copied only when the stored result also belongs to this
                        ' event.
                        If .idEvento = idEvento Then
                            lambda1 = risbtlambda.lambda1
                            lambda2 = risbtlambda.lambda2
                        End If

                        'carica le quote iniziali del mercato entrato in play poichè era noto risultato finale, memorizzate in history risultati partita 
                        If .idMercatoRisFinale = Me.idMercato And idMercatiLambdaNotificati.Contains(.idMercatoRisFinale) = False Then

                            'carica quote iniziali 

                            BTRunner(1).StartingBATB = .quotastart1B
                            ' This assumes at least three runners: 1 home, 2 away, 3 draw (the X
                            ' odds).
                            BTRunner(2).StartingBATB = .quotastart2B
                            BTRunner(3).StartingBATB = .quotastartXB
                            BTRunner(1).StartingBATL = .quotastart1L
                            BTRunner(2).StartingBATL = .quotastart2L
                            BTRunner(3).StartingBATL = .quotastartXL

                            'aggiungi ID alla lista per non aprpesentare questo mercato come possibilità di tracking aggiornamenti 
                            idMercatiLambdaNotificati.Add(.idMercatoRisFinale)

                        End If

                    End With
                End If

            End If

            If Me.idSport = "7" Then

                'carica pettorine
                Me.m_Carica_Pettorine()

                'carica la lunghezza della gara dalla stringa  
                getRaceLenght(btMarketcatalogue.marketName.ToLower, RACE_LenghtMiles, RACE_LenghtMeters)
                'carica la durata della gara dalla marketcatalogue win precedente 

                'anche se rimappato prendi durata gara dal mercato win, nel caso di una UNDER/OVER race la durata segue quella del win 
                If btMarketcatalogue.description.marketType = "WIN" Then
                    'qesto è il WIN , recupera il tempo direttamente dal marketname 
                    RACE_TotSecs = getRaceDuration(btMarketcatalogue.marketName.ToLower)

                Else
                    'anche se rimappato prendi durata gara dal mercato win, nel caso di una UNDER/OVER race la durata segue quella del win 
                    For Each mc As MarketCatalogue In listaMarketCatalogueEvento
                        ' A non-WIN race takes its duration from the WIN market with the same
                        ' start time. If there is none, RACE_TotSecs is not assigned here.
                        If mc.marketStartTime = btMarketcatalogue.marketStartTime And
                                mc.description.marketType = "WIN" Then
                            RACE_TotSecs = getRaceDuration(mc.marketName.ToLower)
                            Exit For
                        End If
                    Next

                End If


            End If

            'carica variabile array lista log
            ListaLog = New List(Of cl_ElementoLogMercato)

            Return True
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ' Any exception during creation returns False.
            Return False
        End Try

    End Function

    Public Async Sub showInfoMKT()

        Try

            'apri dialog con info concise
            Dim frminfo As New frmInfoMercato

            Dim msg As String = My.Resources.RisorseBT.Operativita + ": "

            ' This reads btMarketbook as well as the catalogue, so both must be loaded before the
            ' dialog is opened.
            If btMarketcatalogue.description.turnInPlayEnabled Then
                msg = msg & My.Resources.RisorseBT.Operativita_1
            Else
                msg = msg & My.Resources.RisorseBT.Operativita_2
            End If

            msg = msg & " | " & My.Resources.RisorseBT.Rit_scommesse & ": " & btMarketbook.betDelay.ToString & " " & My.Resources.RisorseBT.TIME_Secondi & " | Bet Delay Models: "

            ' With no bet delay models, a dash is shown.
            If btMarketbook.betDelayModels.Count > 0 Then
                msg = msg & String.Join(",", btMarketbook.betDelayModels.ToArray())
            Else
                msg = msg & " - "
            End If

            'recupera regole 
            Dim comm As String = My.Resources.RisorseBT.Commissione_sulle_vincite & ": " & btMarketcatalogue.description.marketBaseRate & " %"
            Dim nr As String = My.Resources.RisorseBT.Numero_esiti_possibili + ": " + btMarketcatalogue.runners.Count.ToString
            Dim ente As String = My.Resources.RisorseBT.Ente_Regolatore + ": " + btMarketcatalogue.description.regulator
            Dim starttime As String = My.Resources.RisorseBT.Orario_inizio + ": " + btMarketcatalogue.marketStartTime.ToLocalTime.ToString("G", BTDATEFORMAT)

            frminfo.lblDescrizione.Text = My.Resources.RisorseBT.CONDIZIONE_TipoMercato + ": " & vbTab &
                                                btMarketcatalogue.marketName + " | " + btMarketcatalogue.description.marketType + vbCrLf +
                                    btMarketcatalogue.event.name & vbCrLf & starttime & vbCrLf & nr & vbCrLf & msg & vbCrLf & comm & vbCrLf & ente

            'serve per forzare il riconoscimento della classe microsoft edge che verrà usata solo su richiesta di questo particolare user control
            Try
                Await frminfo.WebView21.EnsureCoreWebView2Async(Nothing, Nothing)
            Catch ex As Exception
                ' Without the WebView2 runtime the dialog opens with the description only.
                ScriviLogFile("Error", ex.Message, "")
            End Try

            ' recupera dal bm.description.rules la descrizione in html
            If frminfo.WebView21.CoreWebView2 IsNot Nothing Then
                ' The rules text is placed as-is inside the body of the page. Navigation happens
                ' only if the WebView2 core was created.
                frminfo.WebView21.NavigateToString("<!DOCTYPE html><html><head><title>Info Mercato</title></head><body style=""background-color:white;"">" & Me.btMarketcatalogue.description.rules & "</body></html>")
            End If

            ' The dialog is shown modally, owned by the main form.
            frminfo.ShowDialog(modMain.GLOB_MAINFORM)
            frminfo.Dispose()

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
        End Try

    End Sub

    ''' <summary>
    ''' Passata l'attesa, carica i gagliardetti dell'evento di calcio di questo mercato dal suo
    ''' risultato live, che a partita imminente di solito li porta già. Al passaggio in gioco si
    ''' ricaricano comunque; quelli già caricati restano.
    ''' </summary>
    Private Async Sub timer_calcio_imminente_elapsed(attesa As TimeSpan)
        Try
            Await Task.Delay(attesa)
            Dim gl_evento As clGaglEventoCalcio = listaGaglEventiCalcio.Find(Function(g) g.eventId = idEvento)
            If gl_evento IsNot Nothing Then Await gl_evento.caricaIMGgagliardetti()
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
