' Evaluates strategy rule conditions against live or simulated market data and counts the user's
' orders on a market. verificaSingolaCondizione tests one condition on its own, and
' STRTG_ValutaNodoCondizioniRegola walks a tree of condition nodes recursively. Both choose a
' Condizione_* handler from the condition type and apply the condition's own negation. Each
' handler writes a text summary and may raise a stop flag. The tree walk passes the stop flag and
' the growing summary by reference through every level, raises ElaborataCondizione once per active
' condition, and combines the results of each node with its AND, OR or min/max link.
' Condizione_ContaScommesse_Conta counts or sums orders, filtered by runner, side, price band and
' match status.
Imports Betfair.ESAClient.Protocol
Imports ScottPlot.Palettes
Imports System.Web
Imports SyriRen.ModApiBetfair
Imports Betfair.ESAClient.Authentication
Imports System.Diagnostics.Eventing
Imports SyriRen.modDeclassamenti
Imports SyriRen.modFormazioni
Imports System.Management
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports SyriRen.modMain

Partial Public Class clsEsecutoreStrat


#Region "Valutazione Condizioni"

    ''' <summary>
    ''' Esegue la valutazione puntuale di una condizione, non dello stack completo che appartiene alla regola
    ''' ritorna True se la condizione è verificata, False se non è verificata
    ''' </summary>
    ''' <param name="co"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function verificaSingolaCondizione(ByRef co As modStrategie.clCondizione,
                                            ByRef sintesicondizione As String) As Boolean

        ' Starts as False, so a condition type with no matching Case yields False before negation
        ' is applied.
        Dim res As Boolean

        ' The handlers may set this flag, but this method discards it. A stop request raised while
        ' testing a single condition has no effect here, unlike in the node evaluator.
        Dim stopparegola As Boolean

        res = False

        ' Uses the same type-to-handler table as STRTG_ValutaNodoCondizioniRegola but passes the
        ' fixed rule name "Test". When a new condition type is added, both Select blocks must be
        ' extended to match.
        Select Case co.tipo


            ' The summary string is filled in by the handler through the ByRef parameter, so the
            ' caller gets back the text of whichever branch ran.
            Case modStrategie.STRTG_tipoCondizione.QuotaPrimoLivBook
                res = Condizione_ValQuotaSel(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.SpreadPuntaBancaSelezione
                res = Condizione_Spread(co, stopparegola, sintesicondizione, "Test")


            Case modStrategie.STRTG_tipoCondizione.TempoNonSospesoMKT
                res = Condizione_TempoNonSospeso(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.PercentualeBookMKT
                res = Condizione_PercentBook(co, stopparegola, sintesicondizione, "Test")


            Case modStrategie.STRTG_tipoCondizione.StatoMercato
                res = Condizione_StatoMercato(co, stopparegola, sintesicondizione, "Test")


            Case modStrategie.STRTG_tipoCondizione.StrategiaApplicata

                res = Condizione_StrategiaApplicata(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.StatoSelezione
                res = Condizione_StatoSel(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.MercatoInGioco

                res = Condizione_MercatoInGioco(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.TipoMercato

                res = Condizione_TipoMercato(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.NumeroSelezioniMercato

                res = Condizione_NSelMercato(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.VolumeScambiato
                res = Condizione_VolumeScambiato(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.LiquiditaDisponibile
                res = Condizione_LiquididaDisp(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.CashoutDisponibile

                res = Condizione_CashoutDisponibile(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.VolumePercentuale
                res = Condizione_VolumePercentuale(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ContaScommesse
                res = Condizione_ContaScommesse(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.NumeroEsecRegola
                res = Condizione_NEsecRegola(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ProfittoPerdita
                res = Condizione_ProfittoPerdita(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.PL_Conto
                res = Condizione_PLCONTO(co, stopparegola, sintesicondizione, "Test")


            Case modStrategie.STRTG_tipoCondizione.PosizioneMieScommesse
                res = Condizione_PosizioneMieSc(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.SaldoContoBetfair
                res = Condizione_StatoConto(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ConfrontaQuoteSelezioni
                res = Condizione_ConfrontoQuote(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ConfrontoQuoteStorico
                res = Condizione_ConfrontoQuotestorico(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ConfrontaVolumeSelezioni
                res = Condizione_ConfrontoVolumi(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.Formula
                res = Condizione_Formula(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.PosizioneTradingSelezione
                res = Condizione_PosTradingSel(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.TempoUltimoAbbin
                res = Condizione_TempoDaScomm(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ValoreScambiatoSelezione
                res = Condizione_ValoreScambiato(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ScommessaInPiazzamento
                res = Condizione_ScommessaInCorso(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.PosSelOrd
                res = Condizione_PosSelOrd(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.TempoPartita
                res = Condizione_CalcioTempoPartita(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.EventiSquadra
                res = Condizione_CalcioEventiSquadra(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.NumeroGoalsPartita
                res = Condizione_CalcioNGolPartita(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.RelazioneGoals
                res = Condizione_CalcioRelazGoals(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.RisultatoPartita
                res = Condizione_CalcioRisPartita(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ErisultatoImpossibile
                res = Condizione_RisultatoImp(co, stopparegola, sintesicondizione, "Test")
            Case modStrategie.STRTG_tipoCondizione.CalcioGoalSegnato
                res = Condizione_CalcioGoalSegnato(co, stopparegola, sintesicondizione, "Test")

            ' TENNIS
            Case modStrategie.STRTG_tipoCondizione.TennisPunteggio
                res = Condizione_TennisPT(co, stopparegola, sintesicondizione, "Test")
            Case modStrategie.STRTG_tipoCondizione.TennisServizio
                res = Condizione_TennisServizio(co, stopparegola, sintesicondizione, "Test")
            Case modStrategie.STRTG_tipoCondizione.TennisPuntoVinto
                res = Condizione_TennisPuntoVinto(co, stopparegola, sintesicondizione, "Test")
            Case modStrategie.STRTG_tipoCondizione.TennisPunteggioRel
                res = Condizione_TennisPTRel(co, stopparegola, sintesicondizione, "Test")

            ' Ippica
            Case modStrategie.STRTG_tipoCondizione.Racestatus
                res = Condizione_RaceStatus(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.RaceTimer
                res = Condizione_RaceTimer(co, stopparegola, sintesicondizione, "Test")

            Case modStrategie.STRTG_tipoCondizione.ValoreMemorizzato
                res = Condizione_ValoreMemorizzato(co, stopparegola, sintesicondizione, "Test")

        End Select

        ' Negation is applied after dispatch, so an unhandled type with nega set returns True.
        ' co.attiva is not checked here, so an inactive condition is still evaluated when tested
        ' this way.
        If co.nega Then res = Not res
        verificaSingolaCondizione = res

    End Function

    ''' <summary>
    ''' Recursively evaluates one node: first its direct conditions, then its child nodes. Each true
    ''' condition and each true child node counts as one hit, and the node's link type turns that
    ''' count into the node's result. stopparegola and SintesiCondizioniRegola are shared by
    ''' reference with every level of the recursion. A stop raised anywhere makes every enclosing
    ''' node return False, and all summaries end up in one string.
    ''' </summary>
    Private Function STRTG_ValutaNodoCondizioniRegola(nodocondizioni As modStrategie.clNodoCondizioni,
                                                     ByRef stopparegola As Boolean,
                                                     ByRef SintesiCondizioniRegola As String,
                                                    nomeregola As String) As Boolean

        ' Any exception from a handler or from a nested node makes this node return False. The
        ' summary may then be incomplete, and any flag already set stays set.
        Try
            Dim NCondVerificate As Integer
            Dim res As Boolean

            ' One counter covers both true conditions and true child nodes. For example, two true
            ' conditions plus one true child node give 3.
            NCondVerificate = 0
            For Each co In nodocondizioni.condizioni
                ' Reset for each condition, so one handler's text never carries over into the next
                ' condition's summary line.
                Dim sintesiCondizione As String = ""
                ' Inactive conditions are skipped completely: they get no summary line, raise no
                ' event and add nothing to the count.
                If co.attiva Then
                    ' Cleared before dispatch so that an unhandled type counts as not verified.
                    res = False

                    ' Must stay in step with the Select in verificaSingolaCondizione. The real
                    ' rule name is passed here so that handlers can tell which rule they are
                    ' serving.
                    Select Case co.tipo

                        Case modStrategie.STRTG_tipoCondizione.QuotaPrimoLivBook
                            res = Condizione_ValQuotaSel(co, stopparegola, sintesiCondizione, nomeregola)


                        Case modStrategie.STRTG_tipoCondizione.SpreadPuntaBancaSelezione
                            res = Condizione_Spread(co, stopparegola, sintesiCondizione, nomeregola)


                        Case modStrategie.STRTG_tipoCondizione.TempoNonSospesoMKT
                            res = Condizione_TempoNonSospeso(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.PercentualeBookMKT
                            res = Condizione_PercentBook(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.StatoMercato
                            res = Condizione_StatoMercato(co, stopparegola, sintesiCondizione, nomeregola)


                        Case modStrategie.STRTG_tipoCondizione.StrategiaApplicata
                            res = Condizione_StrategiaApplicata(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.StatoSelezione
                            res = Condizione_StatoSel(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.MercatoInGioco
                            res = Condizione_MercatoInGioco(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.TipoMercato
                            res = Condizione_TipoMercato(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.NumeroSelezioniMercato
                            res = Condizione_NSelMercato(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.VolumeScambiato
                            res = Condizione_VolumeScambiato(co, stopparegola, sintesiCondizione, nomeregola)


                        Case modStrategie.STRTG_tipoCondizione.LiquiditaDisponibile
                            res = Condizione_LiquididaDisp(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.CashoutDisponibile
                            res = Condizione_CashoutDisponibile(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.VolumePercentuale
                            res = Condizione_VolumePercentuale(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ContaScommesse
                            res = Condizione_ContaScommesse(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.NumeroEsecRegola
                            res = Condizione_NEsecRegola(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ProfittoPerdita
                            res = Condizione_ProfittoPerdita(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.PL_Conto
                            res = Condizione_PLCONTO(co, stopparegola, sintesiCondizione, nomeregola)


                        Case modStrategie.STRTG_tipoCondizione.PosizioneMieScommesse
                            res = Condizione_PosizioneMieSc(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.SaldoContoBetfair
                            res = Condizione_StatoConto(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ConfrontaQuoteSelezioni
                            res = Condizione_ConfrontoQuote(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ConfrontoQuoteStorico
                            res = Condizione_ConfrontoQuotestorico(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ConfrontaVolumeSelezioni
                            res = Condizione_ConfrontoVolumi(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.Formula
                            res = Condizione_Formula(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.PosizioneTradingSelezione
                            res = Condizione_PosTradingSel(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.TempoUltimoAbbin
                            res = Condizione_TempoDaScomm(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ValoreScambiatoSelezione
                            res = Condizione_ValoreScambiato(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ScommessaInPiazzamento
                            res = Condizione_ScommessaInCorso(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.PosSelOrd
                            res = Condizione_PosSelOrd(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.TempoPartita
                            res = Condizione_CalcioTempoPartita(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.EventiSquadra
                            res = Condizione_CalcioEventiSquadra(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.NumeroGoalsPartita
                            res = Condizione_CalcioNGolPartita(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.RelazioneGoals
                            res = Condizione_CalcioRelazGoals(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.RisultatoPartita
                            res = Condizione_CalcioRisPartita(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ErisultatoImpossibile
                            res = Condizione_RisultatoImp(co, stopparegola, sintesiCondizione, nomeregola)
                        Case modStrategie.STRTG_tipoCondizione.CalcioGoalSegnato
                            res = Condizione_CalcioGoalSegnato(co, stopparegola, sintesiCondizione, nomeregola)
                            ' tennis
                        Case modStrategie.STRTG_tipoCondizione.TennisPunteggio
                            res = Condizione_TennisPT(co, stopparegola, sintesiCondizione, nomeregola)
                        Case modStrategie.STRTG_tipoCondizione.TennisServizio
                            res = Condizione_TennisServizio(co, stopparegola, sintesiCondizione, nomeregola)
                        Case modStrategie.STRTG_tipoCondizione.TennisPuntoVinto
                            res = Condizione_TennisPuntoVinto(co, stopparegola, sintesiCondizione, nomeregola)
                        Case modStrategie.STRTG_tipoCondizione.TennisPunteggioRel
                            res = Condizione_TennisPTRel(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.Racestatus
                            res = Condizione_RaceStatus(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.RaceTimer
                            res = Condizione_RaceTimer(co, stopparegola, sintesiCondizione, nomeregola)

                        Case modStrategie.STRTG_tipoCondizione.ValoreMemorizzato
                            res = Condizione_ValoreMemorizzato(co, stopparegola, sintesiCondizione, nomeregola)

                    End Select

                    ' Negation happens before the summary, the event and the count, so all three
                    ' see the negated outcome.
                    If co.nega Then res = Not res

                    ' Each condition adds one line. Nested nodes append to the same string, so the
                    ' lines appear in evaluation order, depth first.
                    SintesiCondizioniRegola = SintesiCondizioniRegola & sintesiCondizione & vbCrLf

                    ' The event fires before the stop check, so listeners are also told about the
                    ' condition that raised the stop.
                    RaiseEvent ElaborataCondizione(Me, co.id, co.nome, res, sintesiCondizione)

                    ' A stop raised by the handler aborts the node at once: later conditions and
                    ' child nodes are not evaluated, and this condition is not counted. Because
                    ' the flag is ByRef, the parent node also returns False at its own check.
                    If stopparegola Then Return False
                    If res Then
                        NCondVerificate = NCondVerificate + 1
                    End If
                End If
            Next

            ' Child nodes are evaluated only after every direct condition of this node has been
            ' handled.
            For Each nc In nodocondizioni.nodi
                If nc.attivo Then
                    ' An inactive child adds nothing to the count. An active child counts as one
                    ' hit if its own combined and possibly negated result is True.
                    If STRTG_ValutaNodoCondizioniRegola(nc, stopparegola, SintesiCondizioniRegola, nomeregola) Then
                        NCondVerificate = NCondVerificate + 1
                    End If
                End If

                ' Checked after every child, including inactive ones, so a stop raised inside a
                ' nested node ends the remaining siblings too.
                If stopparegola Then Return False

            Next


            ' Defaults to False, so a link type not listed below gives a False node before the
            ' node-level negation.
            Dim NodoEsitoCondizioni As Boolean

            NodoEsitoCondizioni = False
            Select Case nodocondizioni.legameCondizioni
                ' se è in AND  il numero delle condizioni vere deve essere pari alle condizioni totali 
                Case modStrategie.STRTG_tipoLegameCond.legameAND
                    ' Every counted element must be verified. For example, if
                    ' contaCondizioniNodo(True, True) returns 3 and only 2 hits were counted, the
                    ' node is False.
                    NodoEsitoCondizioni = nodocondizioni.contaCondizioniNodo(True, True) = NCondVerificate
                    ' in Or una condizione deve essere rispettata 
                Case modStrategie.STRTG_tipoLegameCond.legameOR
                    ' At least one condition or child node must be verified. A node with no hits,
                    ' including an empty node, is False.
                    NodoEsitoCondizioni = NCondVerificate > 0
                Case modStrategie.STRTG_tipoLegameCond.legameMINMAX
                    ' Both limits are inclusive. With a minimum of 2 and a maximum of 3, a count
                    ' of 2 or 3 gives True, while a count of 1 or 4 gives False.
                    NodoEsitoCondizioni = NCondVerificate >= nodocondizioni.NumeroCondEsatteMin And
                        NCondVerificate <= nodocondizioni.NumeroCondEsatteMax
            End Select


            ' se occorre eseguire un NEGA sul nodo lo fa
            If nodocondizioni.negato Then NodoEsitoCondizioni = Not NodoEsitoCondizioni


            ' Returns the combined result after the optional node negation. The stop flag and
            ' summary reach the caller through the ByRef parameters.
            Return NodoEsitoCondizioni


        Catch ex As Exception
            ' The error is not reported. The node simply counts as not verified for its parent.
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Adds up the orders on one market, or on a single runner when iBTR is nonzero. An order is
    ''' included only if it passes the side filter, falls inside the inclusive price band, and has a
    ''' status enabled by one of the three flags. tipocalcolo selects what is added for each order:
    ''' 1 adds the matched stake, 2 adds the unmatched remainder, and any other value adds 1 to
    ''' produce a count.
    ''' </summary>
    Private Function Condizione_ContaScommesse_Conta(ByRef mercatoconteggio As clsBTMercato,
                                                     tipolato As modStrategie.STRTG_tipoLato,
                                                     iBTR As Integer,
                                                     contanonabb As Boolean,
                                                     contaparzabb As Boolean,
                                                     contatotabb As Boolean,
                                                     quotamin As Decimal,
                                                    quotamax As Decimal,
                                                      tipocalcolo As Integer) As Decimal


        ' An exception while reading the runners or orders also ends up as Nothing, which is 0 for
        ' a Decimal.
        Try
            ' With no market book there is nothing to read. Returning Nothing from a Decimal
            ' function gives 0, so the caller sees the same value as for a market with no matching
            ' orders.
            If mercatoconteggio.btMarketbook Is Nothing Then

                Return Nothing

            Else

                '' riconta in base ai filtri
                Dim Conta As Decimal = 0

                '' cicla ogni runner del mercato
                For j = 1 To mercatoconteggio.numero_runners
                    ' gestione della selezione
                    If iBTR = j Or iBTR = 0 Then

                        ' The source of the order list depends on the simulation flag, but the
                        ' filtering below treats both sources the same way.
                        Dim listaOrd As List(Of BookOrder)
                        '' prende la lista degli ordini del runner
                        If ModoSIMULAZIONE Then
                            ' In simulation mode, orders come from the runner's own simulated
                            ' list, not from the exchange book.
                            listaOrd = mercatoconteggio.BTRunner(j).OrdiniSIMULAZIONE
                        Else
                            ' Runners are looped by 1-based position here, but the market book is
                            ' indexed with the runner's stored idB0SuMarketBook value, not with j.
                            listaOrd = mercatoconteggio.btMarketbook.runners(mercatoconteggio.BTRunner(j).idB0SuMarketBook).orders
                        End If

                        ' A runner with no order list adds nothing and does not stop the loop.
                        If listaOrd IsNot Nothing Then
                            For Each ord In listaOrd

                                ' In Visual Basic, And binds tighter than Or, so the test reads:
                                ' BACK with Punta, or LAY with Banca, or any order with Entrambi.
                                If ord.side = ModApiBetfair.Side.BACK And tipolato = modStrategie.STRTG_tipoLato.Punta Or
                            ord.side = ModApiBetfair.Side.LAY And tipolato = modStrategie.STRTG_tipoLato.Banca Or
                            tipolato = modStrategie.STRTG_tipoLato.Entrambi Then

                                    ' deve essere nel filtro delle quote
                                    If ord.price >= Convert.ToSingle(quotamin) And ord.price <= Convert.ToSingle(quotamax) Then


                                        ' Only fully executed orders and still-executable orders
                                        ' are considered. Any other status adds nothing, whatever
                                        ' the flags say.
                                        Select Case ord.status
                                            Case ModApiBetfair.OrderStatus.EXECUTION_COMPLETE
                                                ' Fully matched orders are included only when
                                                ' contatotabb is set.
                                                If contatotabb Then
                                                    If tipocalcolo = 1 Then

                                                        ' The addition is done in Single and the result is
                                                        ' stored back into the Decimal total, so fractional
                                                        ' stakes go through Single precision. For example,
                                                        ' with tipocalcolo 1, completed orders matched for
                                                        ' 10 and 5.5 give 15.5.
                                                        Conta = Convert.ToSingle(Conta) + ord.sizeMatched

                                                    ElseIf tipocalcolo = 2 Then
                                                        ' For a completed order the unmatched remainder is
                                                        ' normally zero, so with tipocalcolo 2 such orders
                                                        ' tend to add little or nothing.
                                                        Conta = Convert.ToSingle(Conta) + ord.sizeRemaining
                                                    Else
                                                        Conta = Conta + 1
                                                    End If
                                                End If

                                            ' An executable order is either wholly unmatched or
                                            ' partly matched, and sizeMatched decides which of the
                                            ' two flags applies.
                                            Case ModApiBetfair.OrderStatus.EXECUTABLE

                                                ' può essere senza abbinamenti o parzialmente abbinata
                                                ' bisogna distinguere
                                                If ord.sizeMatched = 0 Then
                                                    ' Wholly unmatched orders are included only when
                                                    ' contanonabb is set.
                                                    If contanonabb Then
                                                        If tipocalcolo = 2 Then
                                                            Conta = Convert.ToSingle(Conta) + ord.sizeRemaining
                                                        ElseIf tipocalcolo = 1 Then
                                                            ' sizeMatched is 0 in this branch, so with
                                                            ' tipocalcolo 1 an unmatched order passes the
                                                            ' filters but adds nothing.
                                                            Conta = Convert.ToSingle(Conta) + ord.sizeMatched
                                                        Else
                                                            Conta = Conta + 1
                                                        End If
                                                    End If
                                                Else
                                                    ' scomessa abbinata, se il numero è diverso da 0
                                                    If contaparzabb Then
                                                        ' Partly matched orders are included only when
                                                        ' contaparzabb is set. For example, an order matched
                                                        ' for 4 with 6 remaining adds 4 with tipocalcolo 1,
                                                        ' 6 with tipocalcolo 2, and 1 otherwise.
                                                        If tipocalcolo = 1 Then
                                                            Conta = Convert.ToSingle(Conta) + ord.sizeMatched
                                                        ElseIf tipocalcolo = 2 Then
                                                            Conta = Convert.ToSingle(Conta) + ord.sizeRemaining

                                                        Else
                                                            Conta = Conta + 1

                                                        End If

                                                    End If

                                                End If
                                        End Select

                                    End If

                                End If

                            Next
                        End If
                    End If
                Next

                ' Example: with Punta, a price band of 1.5 to 2.5, contatotabb and contanonabb
                ' set, and tipocalcolo 0, a completed BACK order at 2.0 counts 1. An unmatched
                ' BACK order at 3.0 is outside the band, and a LAY order is excluded by the side
                ' filter, so the result is 1.
                Return Conta
            End If

        Catch ex As Exception
            ' Same value as the empty-book case: the caller receives 0.
            Return Nothing

        End Try


    End Function

#End Region

End Class
