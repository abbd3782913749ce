' Two strategy actions of the executor live here: cancelling bets and orders, and moving bets to
' another price. Both take the action by reference and return True or False, and report back
' through two ByRef values: stopparegola, which says whether the rule should stop, and sintesi, a
' readable summary built from RisorseBT strings. Each action first picks the target market, which
' is either the executor's own market or one found by id. Cancellation can also run over every
' monitored market. It then checks the market state, works out which selections and which price
' band apply, and hands the real work to the market's Gestisci/Delete methods.
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Enums
Imports Betfair.Cryptography
Imports SyriRen.modLadder
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports Betfair.ESASwagger.Client
Imports Betfair.ESASwagger.Model
Imports SyriRen.modStrategie
Imports Betfair.ESAClient.API
Imports System.Web

Partial Public Class clsEsecutoreStrat


#Region "Azione_GestioneSC_"
    ''' <summary>
    ''' Returns True only when every market it handled got past the status and selection checks. Any
    ''' exception is caught at the end, sets stopparegola and puts the exception message in sintesi.
    ''' </summary>
    Private Function Azione_CancellaScommessa(ByRef az As clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String) As Boolean
        Try
            Dim listasel As New List(Of String)
            Dim par As clPA_CancellaScommessa = az.ParametriAz
            ' Default price band for the cancellation, from 1.01 to 1000.
            ' AzioneCancellaScommessaGetQuote may narrow it. The variables are declared once, so
            ' in the loops each market or selection starts from whatever band the one before left
            ' behind.
            Dim Qcanc As Decimal = 1.01D
            Dim QcancMAX As Decimal = 1000
            Dim idPiazza_param As String = ""
            ' A blank or whitespace-only idPiazza becomes "" for GestisciCancellaScommesse.
            ' DeleteScommessaCond is still given the raw par.idPiazza, which may be Nothing.
            If par.idPiazza IsNot Nothing AndAlso par.idPiazza.Trim.Length > 0 Then idPiazza_param = par.idPiazza.Trim

            'mercati monitorati
            If az.TuttiMercatiMonitor Then
                ' Goes False if any monitored market is suspended or closed, or if its selection
                ' lookup fails. The loop carries on with the other markets anyway.
                Dim mainesito As Boolean = True
                For Each mymkt In BTListaMercati
                    If mymkt.monitor Then
                        ' A suspended or closed market is skipped and nothing is cancelled on it.
                        ' sintesi is overwritten for each market, so when the loop ends it
                        ' describes only the last monitored market it handled.
                        If mymkt.btMarketbook.status = MarketStatus.SUSPENDED Then
                            sintesi = RisorseBT.STRTG_ERRORE_MKT_SOSPESO
                            mainesito = False
                        ElseIf mymkt.btMarketbook.status = MarketStatus.CLOSED Then
                            sintesi = RisorseBT.STRTG_ERRORE_MKT_CHIUSO
                            mainesito = False
                        Else

                            sintesi = RisorseBT.Cancella & " "

                            'in caso di tutte le selezioni
                            If par.TutteLeSelezioni Then
                                ' Selection id 0 asks for the band of the whole market. The swap
                                ' below makes sure Qcanc is the lower bound, so a band returned as
                                ' 50 and 2 becomes 2 and 50.
                                AzioneCancellaScommessaGetQuote(par, mymkt, 0, Qcanc, QcancMAX)
                                If QcancMAX < Qcanc Then
                                    Dim tempQ As Decimal = Qcanc
                                    Qcanc = QcancMAX
                                    QcancMAX = tempQ
                                End If

                                'cancella Scommesse NON ABB
                                If par.tipoNonAbb Or Not (par.tipoNonAbb Or par.tipoScCond Or par.tipoPending Or par.tipoStopLoss) Then
                                    ' Unmatched bets are cancelled when tipoNonAbb is set, and
                                    ' also when no cancellation type is chosen at all. So with all
                                    ' four flags False this branch still runs as the default.
                                    sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_NonAbb & " "
                                    ' Market-wide unmatched cancellation passes selection 0. The
                                    ' pending, conditional and stop-loss calls below pass -1 for
                                    ' "all selections" instead.
                                    mymkt.GestisciCancellaScommesse(0, par.lato, Qcanc, QcancMAX, CType(par.SottoTipoNonAbb, STRTG_SottoTipoScNonAbb), idPiazza_param)
                                End If

                                'cancella Ordini CHIUSURA PENDING
                                If par.tipoPending Then
                                    sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_ChiusureTrade & " "
                                    ' Pending closing orders are removed for the chosen side and
                                    ' price band. The first two arguments, "" and True, are the
                                    ' same as in the conditional-bet call below.
                                    mymkt.DeletePendingOrder("", True, par.lato, -1, QCanc, QcancMAX)
                                End If

                                'cancella SC CONDIZIONALI 
                                If par.tipoScCond Then
                                    sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_SC_Cond & " "
                                    mymkt.DeleteScommessaCond("", True, par.lato, -1, QCanc, QcancMAX, , par.idPiazza)
                                End If

                                'cancella ORDINI STOP LOSS 
                                If par.tipoStopLoss Then
                                    sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_SL_Trade & " "
                                    mymkt.DeleteStopLossTrading("", par.lato, -1, QCanc, QcancMAX)
                                End If

                                ' Adds the side to the summary. For a side outside these three
                                ' values, nothing is added.
                                Select Case par.lato
                                    Case STRTG_tipoLato.Punta
                                        sintesi = sintesi & RisorseBT.STRTG_tipoLato_PUNTA
                                    Case STRTG_tipoLato.Banca
                                        sintesi = sintesi & RisorseBT.STRTG_tipoLato_BANCA
                                    Case STRTG_tipoLato.Entrambi
                                        sintesi = sintesi & RisorseBT.STRTG_tipoLato_PUNTA_E_BANCA
                                End Select
                                sintesi = sintesi & " " & RisorseBT.del_mercato

                            Else

                                'altrimenti estrai runner
                                Dim listaSELidMkt As New List(Of Integer)
                                ' GetSelIDSbyPAR fills listaSELidMkt from the selection parameters
                                ' and returns False when it cannot resolve them.
                                If Not GetSelIDSbyPAR(listaSELidMkt, mymkt, par) Then
                                    ' A failed manual selection does not stop the rule, while any
                                    ' other failed selection does. The index is shown 1-based, so
                                    ' SelezioneManuale 2 is reported as "Sel. 3".
                                    If par.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                                        sintesi = RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.SelezioneManuale + 1).ToString & ")"
                                        stopparegola = False
                                    Else
                                        sintesi = RisorseBT.STRTG_ERRORE_SELEZIONE
                                        stopparegola = True
                                    End If
                                    mainesito = False
                                Else

                                    'loop su selezioni cancellazione SCOMMESSE
                                    Dim msgOK As Boolean = False
                                    ' The band is worked out again for each selection, so each
                                    ' selection can have its own price limits. The same type flags
                                    ' as the market-wide branch decide which cancellations run.
                                    For Each selId In listaSELidMkt

                                        AzioneCancellaScommessaGetQuote(par, mymkt, selId, Qcanc, QcancMAX)
                                        If QcancMAX < Qcanc Then
                                            Dim tempQ As Decimal = Qcanc
                                            Qcanc = QcancMAX
                                            QcancMAX = tempQ
                                        End If

                                        'cancella Scommesse 
                                        If par.tipoNonAbb Or Not (par.tipoNonAbb Or par.tipoScCond Or par.tipoPending Or par.tipoStopLoss) Then
                                            mymkt.GestisciCancellaScommesse(selId, par.lato, Qcanc, QcancMAX, CType(par.SottoTipoNonAbb, STRTG_SottoTipoScNonAbb), idPiazza_param)
                                            ' The type labels go into the summary only on the
                                            ' first selection. With three selections and
                                            ' tipoPending set, the label appears once, not three
                                            ' times.
                                            If Not msgOK Then sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_NonAbb & " "
                                        End If

                                        'cancella Ordini CHIUSURA PENDING
                                        If par.tipoPending Then
                                            mymkt.DeletePendingOrder("", True, par.lato, selId, QCanc, QcancMAX)
                                            If Not msgOK Then sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_ChiusureTrade & " "
                                        End If

                                        'cancella SC CONDIZIONALI 
                                        If par.tipoScCond Then
                                            mymkt.DeleteScommessaCond("", True, par.lato, selId, QCanc, QcancMAX, , par.idPiazza)
                                            If Not msgOK Then sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_SC_Cond & " "
                                        End If

                                        'cancella ORDINI STOP LOSS 
                                        If par.tipoStopLoss Then
                                            mymkt.DeleteStopLossTrading("", par.lato, selId, QCanc, QcancMAX)
                                            If Not msgOK Then sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_SL_Trade & " "
                                        End If

                                        ' Set after the first pass so the later selections no
                                        ' longer add type labels.
                                        msgOK = True
                                    Next

                                    Select Case par.lato
                                        Case STRTG_tipoLato.Punta
                                            sintesi = sintesi & RisorseBT.STRTG_tipoLato_PUNTA
                                        Case STRTG_tipoLato.Banca
                                            sintesi = sintesi & RisorseBT.STRTG_tipoLato_BANCA
                                        Case STRTG_tipoLato.Entrambi
                                            sintesi = sintesi & RisorseBT.STRTG_tipoLato_PUNTA_E_BANCA
                                    End Select
                                    ' The selection names are listed after the side label.
                                    sintesi = sintesi & " " & RisorseBT.della_selezione & ": "

                                    For Each selId In listaSELidMkt
                                        sintesi = sintesi & mymkt.BTRunner(selId).selectionNameWH & ", "
                                    Next

                                    ' Removes the trailing ", " left after the last name, so "A,
                                    ' B, " becomes "A, B". Trailing spaces or commas that belong
                                    ' to the last name itself would be trimmed as well.
                                    sintesi = sintesi.TrimEnd(" "c, ","c)
                                End If
                            End If
                        End If
                    End If


                Next
                'fine loop su mercati
                Azione_CancellaScommessa = mainesito
                ' The single-market path below runs only when TuttiMercatiMonitor is False.
                Exit Function
            End If
            'end tutti mercati monitor

            Dim mercato As clsBTMercato = Nothing
            If az.AltroMercato Then
                ' When the action targets another market whose id does not resolve, the rule is
                ' stopped.
                mercato = getBTMercatobyID(az.EXEC_AltroMercatoId)
                If mercato Is Nothing Then
                    stopparegola = True
                    sintesi = RisorseBT.STRTG_ERRORE_MERCATO
                    Return False
                End If
            Else
                ' Without AltroMercato the action works on the executor's own market.
                mercato = Me.m_mercato
            End If

            'se mercato sospeso o chiuso
            If mercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                ' A suspended or closed market returns False but leaves stopparegola unchanged, so
                ' the rule may try again later.
                sintesi = RisorseBT.STRTG_ERRORE_MKT_SOSPESO
                Return False
            ElseIf mercato.btMarketbook.status = MarketStatus.CLOSED Then
                sintesi = RisorseBT.STRTG_ERRORE_MKT_CHIUSO
                Return False
            End If

            'in caso di tutte le selezioni
            If par.TutteLeSelezioni Then
                ' Same band lookup and ordering as in the monitored-markets loop, for the whole
                ' market (selection 0).
                AzioneCancellaScommessaGetQuote(par, mercato, 0, Qcanc, QcancMAX)
                If QcancMAX < Qcanc Then
                    Dim tempQ As Decimal = Qcanc
                    Qcanc = QcancMAX
                    QcancMAX = tempQ
                End If

                ' sintesi is rebuilt from scratch here, so any earlier text is dropped.
                sintesi = RisorseBT.Cancella & " "

                'cancella Scommesse NON ABB
                If par.tipoNonAbb Or Not (par.tipoNonAbb Or par.tipoScCond Or par.tipoPending Or par.tipoStopLoss) Then
                    sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_NonAbb & " "
                    mercato.GestisciCancellaScommesse(0, par.lato, Qcanc, QcancMAX, CType(par.SottoTipoNonAbb, STRTG_SottoTipoScNonAbb), idPiazza_param)
                End If

                'cancella Ordini CHIUSURA PENDING
                If par.tipoPending Then
                    sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_ChiusureTrade & " "
                    mercato.DeletePendingOrder("", True, par.lato, -1, QCanc, QcancMAX)
                End If

                'cancella SC CONDIZIONALI 
                If par.tipoScCond Then
                    sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_SC_Cond & " "
                    mercato.DeleteScommessaCond("", True, par.lato, -1, QCanc, QcancMAX, , par.idPiazza)
                End If

                'cancella ORDINI STOP LOSS 
                If par.tipoStopLoss Then
                    sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_SL_Trade & " "
                    mercato.DeleteStopLossTrading("", par.lato, -1, QCanc, QcancMAX)
                End If

                Select Case par.lato
                    Case STRTG_tipoLato.Punta
                        sintesi = sintesi & RisorseBT.STRTG_tipoLato_PUNTA
                    Case STRTG_tipoLato.Banca
                        sintesi = sintesi & RisorseBT.STRTG_tipoLato_BANCA
                    Case STRTG_tipoLato.Entrambi
                        sintesi = sintesi & RisorseBT.STRTG_tipoLato_PUNTA_E_BANCA
                End Select
                sintesi = sintesi & " " & RisorseBT.del_mercato
                ' The all-selections case finishes here and skips the per-selection code below.
                Return True

            End If

            'altrimenti estrai runner
            Dim listaSELid As New List(Of Integer)
            ' Failures are handled as in the monitored loop, but here the function returns at
            ' once.
            If Not GetSelIDSbyPAR(listaSELid, mercato, par) Then
                If par.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                    sintesi = RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.SelezioneManuale + 1).ToString & ")"
                    stopparegola = False
                Else
                    sintesi = RisorseBT.STRTG_ERRORE_SELEZIONE
                    stopparegola = True
                End If
                Return False
            End If

            'loop su selezioni cancellazione SCOMMESSE
            sintesi = RisorseBT.Cancella & " "
            ' Works like msgOK above: each type label is added only once, on the first selection.
            Dim prevSelId As Boolean = False
            For Each selId In listaSELid

                ' Each selection gets its own band from AzioneCancellaScommessaGetQuote, reordered
                ' so the lower value comes first.
                AzioneCancellaScommessaGetQuote(par, mercato, selId, Qcanc, QcancMAX)
                If QcancMAX < Qcanc Then
                    Dim tempQ As Decimal = Qcanc
                    Qcanc = QcancMAX
                    QcancMAX = tempQ
                End If

                'cancella Scommesse NON ABB
                If par.tipoNonAbb Or Not (par.tipoNonAbb Or par.tipoScCond Or par.tipoPending Or par.tipoStopLoss) Then
                    ' The default for unmatched bets applies here too: it runs when tipoNonAbb is
                    ' set or no type flag is set.
                    mercato.GestisciCancellaScommesse(selId, par.lato, Qcanc, QcancMAX, CType(par.SottoTipoNonAbb, STRTG_SottoTipoScNonAbb), idPiazza_param)
                    If Not prevSelId Then sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_NonAbb & " "
                End If

                'cancella Ordini CHIUSURA PENDING
                If par.tipoPending Then
                    mercato.DeletePendingOrder("", True, par.lato, selId, QCanc, QcancMAX)
                    If Not prevSelId Then sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_ChiusureTrade & " "
                End If

                'cancella SC CONDIZIONALI 
                If par.tipoScCond Then
                    mercato.DeleteScommessaCond("", True, par.lato, selId, QCanc, QcancMAX, , par.idPiazza)
                    If Not prevSelId Then sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_SC_Cond & " "
                End If

                'cancella ORDINI STOP LOSS 
                If par.tipoStopLoss Then
                    mercato.DeleteStopLossTrading("", par.lato, selId, QCanc, QcancMAX)
                    If Not prevSelId Then sintesi = sintesi & RisorseBT.STRTG_AZ_Canc_Tipo_SL_Trade & " "
                End If
                ' Marks that the first selection is done, so later selections add no more labels.
                prevSelId = True
            Next

            Select Case par.lato
                Case STRTG_tipoLato.Punta
                    sintesi = sintesi & RisorseBT.STRTG_tipoLato_PUNTA
                Case STRTG_tipoLato.Banca
                    sintesi = sintesi & RisorseBT.STRTG_tipoLato_BANCA
                Case STRTG_tipoLato.Entrambi
                    sintesi = sintesi & RisorseBT.STRTG_tipoLato_PUNTA_E_BANCA
            End Select
            sintesi = sintesi & " " & RisorseBT.della_selezione & ": "

            ' Names come from BTRunner indexed by the same selection ids that were used for the
            ' cancellations.
            For Each selId In listaSELid
                sintesi = sintesi & mercato.BTRunner(selId).selectionNameWH & ", "
            Next

            ' Drops the trailing separator left after the last runner name.
            sintesi = sintesi.TrimEnd(" "c, ","c)
            Return True
        Catch ex As Exception
            ' Any exception stops the rule and its message becomes the summary.
            stopparegola = True
            sintesi = ex.Message
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Moves bets on the chosen selections, either from one price to another or found by their tag.
    ''' It returns True once every selected runner has been handled, even if nothing was actually
    ''' moved.
    ''' </summary>
    Private Function Azione_SpostaScommesse(ByRef az As clAzione, ByRef stopparegola As Boolean, ByRef sintesi As String) As Boolean
        Try
            Dim par As clPA_SpostaScommessa = az.ParametriAz

            Dim mercato As clsBTMercato = Nothing
            If az.AltroMercato Then
                mercato = getBTMercatobyID(az.EXEC_AltroMercatoId)
                If mercato Is Nothing Then
                    sintesi = RisorseBT.STRTG_ERRORE_MERCATO
                    stopparegola = True
                    Return False
                End If
            Else
                mercato = Me.m_mercato
            End If

            Dim listaselId As New List(Of Integer)
            ' Selections are resolved only when not every selection is targeted. With
            ' TutteLeSelezioni, listaselId stays empty and the filter below does not use it.
            If Not par.ParametriSel.TutteLeSelezioni Then
                If Not GetSelIDSbyPAR(listaselId, mercato, par.ParametriSel) Then
                    If par.ParametriSel.sceltaSelezione = STRTG_tipoSelezione.SceltaManuale Then
                        ' A failed manual selection lets the rule go on, other failures stop it.
                        ' The number shown is SelezioneManuale plus one.
                        sintesi = RisorseBT.STRTG_ERRORE_SELEZIONE_MANUALE & " (Sel. " & (par.ParametriSel.SelezioneManuale + 1).ToString & ")"
                        stopparegola = False
                    Else
                        stopparegola = True
                        sintesi = RisorseBT.STRTG_ERRORE_SELEZIONE
                    End If
                    Return False
                End If
            End If

            ' Runners are numbered from 1 to numero_runners, so the selection ids here are 1-based
            ' positions in the market.
            For selId As Integer = 1 To mercato.numero_runners
                ' A runner is included if it is in the list and TutteTranneSel is off, or if all
                ' selections are targeted, or if TutteTranneSel is on and the runner is not in the
                ' list. With 4 runners, list {2} and TutteTranneSel on, runners 1, 3 and 4 are
                ' moved.
                If (listaselId.Contains(selId) And Not par.ParametriSel.TutteTranneSel) Or par.ParametriSel.TutteLeSelezioni Or (par.ParametriSel.TutteTranneSel And Not listaselId.Contains(selId)) Then

                    ' Mode 0 moves bets found by their current price. Mode 1 finds them by
                    ' idPiazza. Any other value moves nothing.
                    If par.modoIndScommessa = 0 Then


                        'prima fa la quota di partenza
                        Dim quotaA As Decimal = GetQuotaFromParam(par.QuotaDa, selId, mercato, sintesi)

                        'calcola quota di destinazione
                        Dim quotaDEST As Decimal
                        If par.spostaticks Then
                            ' The destination is quotaA moved by deltaticks ladder steps, limited
                            ' by the market's RigaLadderMax. GetQuotaFromParam above may write
                            ' text into sintesi.
                            quotaDEST = getQuotaConOffset(quotaA, par.deltaticks, mercato.RigaLadderMax)
                        Else
                            quotaDEST = GetQuotaFromParam(par.QuotaA, selId, mercato, sintesi)
                        End If

                        'chiama sposta scommessa
                        If quotaA > 0 And quotaDEST > 0 Then
                            ' Both prices must be positive before anything moves, so a source or
                            ' destination that comes back as 0 skips this runner. A Nothing
                            ' idPiazza is stored back on the parameter object as "".
                            If par.idPiazza Is Nothing Then par.idPiazza = ""
                            ' Punta maps to BACK, and every other side, Entrambi included, maps to
                            ' LAY.
                            mercato.GestisciSpostaScommessa(quotaA, quotaDEST, If(par.lato = STRTG_tipoLato.Punta, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY), selId, par.idPiazza)
                        End If

                    ElseIf par.modoIndScommessa = 1 Then

                        Dim quotaDEST As Decimal
                        If par.spostaticks Then
                            ' When moving by ticks in tag mode, the destination price is 0 and
                            ' deltaticks is passed along. Otherwise an absolute target price is
                            ' used.
                            quotaDEST = 0
                        Else
                            quotaDEST = GetQuotaFromParam(par.QuotaA, selId, mercato, sintesi)
                        End If

                        'chiama sposta scommessa
                        If par.idPiazza Is Nothing Then par.idPiazza = ""
                        ' Tag mode has no check for a positive price and calls the market for
                        ' every included runner. It uses the same BACK/LAY mapping as mode 0.
                        mercato.GestisciSpostaScommessaDaTag(par.idPiazza, par.deltaticks, quotaDEST, If(par.lato = STRTG_tipoLato.Punta, ModApiBetfair.Side.BACK, ModApiBetfair.Side.LAY), selId)

                    End If

                End If
            Next
            Return True

        Catch ex As Exception
            ' Any exception stops the rule and puts its message in the summary.
            sintesi = ex.Message
            stopparegola = True
            Return False
        End Try
    End Function

#End Region


End Class
