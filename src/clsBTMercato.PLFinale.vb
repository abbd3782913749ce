' Fetches the final gross profit and loss of a closed market from the exchange and spreads it over
' the market total and each runner. It is meant to be called repeatedly. It acts only when the
' market is closed, matched bets exist and m_leggiPLchiuso is set, and it retries at most every
' ten seconds. Success, or a 400-second timeout, clears that flag, sets a result flag and raises
' OttenutiPLFinali or FallitoPLFinali.
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Cache
Imports System.Threading.Thread
Imports ExchangeFetcher

Partial Public Class clsBTMercato
    Private Async Sub tryGetPLFinale()
        'leggi PL finali marketBook
        Try
            If Me.btMarketbook.status = MarketStatus.CLOSED AndAlso Me.MKT_TotMyBetsMatched > 0 AndAlso Me.m_leggiPLchiuso Then
                ' An attempt is made only when more than 10 seconds have passed since the previous
                ' one.
                Dim tempDiff As TimeSpan = Now.Subtract(Me.m_leggiPLchiuso_DataLast)
                If tempDiff.TotalSeconds > 10 Then
                    Me.m_leggiPLchiuso_DataLast = Now
                    ' The time of the first attempt is kept so the 400-second timeout counts from
                    ' it, not from the latest retry.
                    If Me.m_leggiPLchiuso_DataFirst = Nothing Then Me.m_leggiPLchiuso_DataFirst = Now

                    Dim PL_Finali = Await ModApiBetfair.getPLLordoByMarketID(Me.idMercato)
                    If PL_Finali IsNot Nothing Then
                        ' Totals are zeroed first so the sums below hold only this response;
                        ' runners are indexed from 1 to numero_runners.
                        Me.MKT_Chiuso_PL_Lordo = 0
                        For i As Integer = 1 To Me.numero_runners
                            Me.BTRunner(i).MKT_Chiuso_PL_Lordo = 0
                        Next
                        For Each elemento As ModApiBetfair.ClearedOrderSummary In PL_Finali
                            Me.MKT_Chiuso_PL_Lordo += elemento.profit
                            For i As Integer = 1 To Me.numero_runners
                                ' A runner is credited only when both selectionId and handicap
                                ' match. For example, entries of 5 and -2 for one runner give that
                                ' runner 3 and the market total 3.
                                If Me.BTRunner(i).handicap = elemento.handicap AndAlso Me.BTRunner(i).selectionId = elemento.selectionId Then
                                    Me.BTRunner(i).MKT_Chiuso_PL_Lordo += elemento.profit
                                End If
                            Next
                        Next
                        Me.LettiPLFinali = True
                        Me.AddLogMercato("", My.Resources.RisorseBT.Risultato_Lordo_Finale & ": " & Me.MKT_Chiuso_PL_Lordo.ToString("C2", modMain.BTNUMBERFORMAT), modOpzioni.temaSelezionato.testoLVblu, False, "", "")
                        ' Clearing the flag stops any further reads for this market.
                        Me.m_leggiPLchiuso = False
                        RaiseEvent OttenutiPLFinali(Me)
                    Else
                        ' A missing response is retried until 400 seconds after the first attempt,
                        ' and then the read is abandoned.
                        If Now.Subtract(Me.m_leggiPLchiuso_DataFirst).TotalSeconds > 400 Then
                            Me.m_leggiPLchiuso = False
                            Me.AddLogMercato("", My.Resources.RisorseBT.Fallita_Lettura_PL_Finale, modOpzioni.temaSelezionato.testoLVblu, True, "", "")
                            Me.FallitaLetturaPLFinali = True
                            RaiseEvent FallitoPLFinali(Me)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim method As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Me.AddLogMercato("", NomeMetodo(method) & ": " & ex.Message, modOpzioni.temaSelezionato.testoLVblu, True, "", "")
        End Try
    End Sub

End Class
