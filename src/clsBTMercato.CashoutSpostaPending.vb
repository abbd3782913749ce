' Places cashout bets on one selection of a market, runs a whole-market cashout either silently or
' through a confirmation dialog, and moves stop-loss, conditional and pending orders from one
' ladder row to another. The single-selection cashout asks ValutaCashoutDisponibileSel for a
' clCashout holding side, price and stake. It may first cancel the selection's bets and
' stop-losses, then places the bet. A non-positive price instead turns the error code into a
' message for a popup or the strategy log. The move routines filter the shared mkt_stopLosses and
' mkt_pendingOrders lists by runner index, row and side, shift rows, turn rows back into prices
' with getQuotaRiga, rescale smart stakes, log each change and raise one event per call if
' anything moved.
Imports System.Reflection
Imports System.Threading
Imports BetfairClientService

Partial Public Class clsBTMercato

#Region "Proprieta"


#End Region

#Region "Routines Cashout"

    ''' <summary>
    ''' Returns the evaluated clCashout whether or not a bet was placed. It returns Nothing when
    ''' evaluation yields nothing or an exception is caught. percentage scales the evaluated stake:
    ''' a stake of 20 with percentage 0.5 places 10.
    ''' </summary>
    Public Function DoCashoutSelezSilent(ByVal idMercatoEsecStrategia As String, ByRef ese As clsEsecutoreStrat,
                                           ByVal nomestrategia As String, ByVal nomeregola As String, ByVal indicerunner As Integer, ByVal tipoquote As STRTG_tipoQuoteCashoutGlob,
                                           ByVal CancellaScommesseSelezione As Boolean, ByVal quotaimposta As Decimal, ByVal cashoutdistribuito As Boolean,
                                           ByVal customerOrderRef As String, ByVal customerStrategyRef As String,
                                           ByVal persistenza As ModApiBetfair.PersistenceType, ByVal tagautomazione As String, Optional percentage As Decimal = 1) As clCashout

        Dim c As clCashout

        ' The evaluation sits outside the Try, so an exception thrown here reaches the caller
        ' instead of being logged.
        c = ValutaCashoutDisponibileSel(tipoquote, indicerunner, quotaimposta, cashoutdistribuito, BTOptions.CashOut.ConsentiOrdiniAltraSel)

        Try

            If c Is Nothing Then Return Nothing
            ' A price of zero or less means no cashout is possible, and c.errore then selects the
            ' message.
            If c.quota > 0 Then


                If CancellaScommesseSelezione Then
                    ' Existing bets on both sides are cleared, with the bounds 1.01 and 1000,
                    ' before the cashout bet goes in. This keeps them from offsetting the
                    ' evaluated position.
                    Me.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "")
                    Me.DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, -1, 1.01D, 1000D, True)
                End If

                ' Without a strategy executor the executor index stays 0.
                Dim i1toMax5 As Integer = 0
                If ese IsNot Nothing Then
                    i1toMax5 = ese.indiceEsecutore1to5
                End If
                Dim s As Decimal = c.stake * percentage
                'Piazza puntate

                Me.API_PiazzaScommessaCaller(idMercatoEsecStrategia, i1toMax5, nomeregola, My.Resources.RisorseBT.CashOutSelezione, c.lato, c.quota, s, c.iBTR,
                                                 False, persistenza, False, 0, 0, False, False, 0, 0, False, False, False, False, False, 0, "", "",
                                                   customerOrderRef, customerStrategyRef, False, False, tagautomazione)


            Else
                ' An error code not listed below leaves the message empty, and it is still shown
                ' or logged.
                Dim s As String = ""
                If c.errore = BTErrorCode.IPR Then
                    s = My.Resources.RisorseBT.ERR_CO_SEL_AUTOMAZIONE_IPR
                ElseIf c.errore = BTErrorCode.StakeTroppoBasso Then
                    s = My.Resources.RisorseBT.ERR_CO_SEL_AUTOMAZIONE_STAKE
                ElseIf c.errore = BTErrorCode.EsitiGiaEqualizzati Then
                    s = My.Resources.RisorseBT.ERR_CO_SEL_GIAEQ
                ElseIf c.errore = BTErrorCode.NoQuotePerBancare Then
                    s = My.Resources.RisorseBT.ERR_NoQuotePerBancare
                ElseIf c.errore = BTErrorCode.NoQuotePerPuntare Then
                    s = My.Resources.RisorseBT.ERR_NoQuotePerPuntare
                End If

                ' An empty execution id means a manual cashout, so the message goes to a popup
                ' that closes after 10 seconds. Otherwise it goes to the executor's log under the
                ' rule name.
                If idMercatoEsecStrategia = "" Then
                    Dim f As New frmMSG
                    f.TIMEOUT = 10 * 1000
                    f.Height = 200
                    f.Width = 300
                    f.lblmsg.Text = s
                    f.Show()

                Else
                    'Cashout da esecuzione strategia
                    ese.addLogStrategia(s, nomeregola)

                End If
            End If

            Return c


        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            ScriviLogFile("Trading", NomeMetodo(metodo) & " " & ex.Message, idMercato)
            Return Nothing

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Builds "event | start time | market name", with the start converted to local time. condata
    ''' picks the general date-time format "G" instead of short time "t". After a caught exception
    ''' the function ends without a Return and yields Nothing.
    ''' </summary>
    Public Function getTitoloMercato(Optional condata As Boolean = False) As String
        Try
            If condata Then
                Return btMarketcatalogue.event.name & " | " & btMarketcatalogue.marketStartTime.ToLocalTime.ToString("G") & " | " &
                        btMarketcatalogue.marketName
            Else
                Return btMarketcatalogue.event.name & " | " & btMarketcatalogue.marketStartTime.ToLocalTime.ToString("t") & " | " &
           btMarketcatalogue.marketName
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function

    ''' <summary>
    ''' When confirmation is off, DoCashoutTotaleSilent runs at once and its result string is
    ''' logged. When it is on, frmCashOUTTot is shown modally and bets are placed only on OK.
    ''' </summary>
    Public Sub DoCashoutTotale(ByVal tipoquotalive As STRTG_tipoQuoteCashoutGlob, ByRef frmchiamante As Form)


        Try
            'Esegue cashout su mercato

            If Not BTOptions.CashOut.Conferma_Cash_Out Then
                Dim s As String = ""
                Dim eseStrat As clsEsecutoreStrat = Nothing
                Dim resp As String = DoCashoutTotaleSilent(s, eseStrat, "", "", tipoquotalive,
                                                            BTOptions.CashOut.Cancella_Sc_Cash_Out, "", "", 1)
                ScriviLogFile("Trading", resp, idMercato)
            Else


                ' Topmost windows are lowered for the modal dialog and restored in Finally, so
                ' they come back even if the dialog throws.
                UnTopMostAll()
                Dim f As frmCashOUTTot = Nothing
                Try
                    f = New frmCashOUTTot
                    f.SetDati(Me, tipoquotalive)
                    If f.ShowDialog() = DialogResult.OK Then
                        f.LanciaScommesse()
                    End If
                    f.Close()
                Finally
                    If f IsNot Nothing Then f.Dispose()
                    ReTopMostAll(frmchiamante)
                End Try
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            ScriviLogFile("Trading", NomeMetodo(metodo) & " " & ex.Message, idMercato)
        End Try

    End Sub

#Region "Gestione Eventi Ladder"

#End Region


#Region "POSTICIPATE"

    ''' <summary>
    ''' Moves stop-losses matched by their execution row, keeping the row offset diffrighe. Moving
    ''' from row 100 to 103 shifts them by +3. A move whose target row falls outside 0 to
    ''' RigaLadderMax is skipped silently.
    ''' </summary>
    Public Sub PendingOrders_SpostaSLShadow(ByVal iBTR As Integer, ByVal rigafrom As Integer, ByVal rigato As Integer, ByVal lato As ModApiBetfair.Side)
        'SPOSTA solo gli Stoploss già effettivi Shadow


        Try

            Dim cambiato As Boolean = False

            Dim diffrighe As Integer = rigato - rigafrom

            For Each s In mkt_stopLosses.FindAll(Function(x) x.iBTR = iBTR AndAlso x.rigaesecuzione = rigafrom AndAlso x.lato = lato)
                If s.rigaesecuzione + diffrighe >= 0 And s.rigaesecuzione + diffrighe <= Me.RigaLadderMax Then
                    ' Because the filter requires the execution row to equal rigafrom, the new row
                    ' equals rigato, so the logged target price matches the stored one.
                    Dim log As String = IIf(s.idOrdinePadre = "", My.Resources.RisorseBT.SPOSTA_ESEC_SC_COND, My.Resources.RisorseBT.SPOSTA_ESEC_STOP_LOSS).ToString & " Bet id Ref. " & s.idOrdinePadre & " " & BTRunner(iBTR).selectionNameWH & ": " &
                           s.prezzoesecuzione & " --> " & getQuotaRiga(rigato, RigaLadderMax = 349)
                    AddLogMercato("", log, temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                    ScriviLogFile("Trading", log & " | " & getTitoloMercato(), idMercato)
                    s.rigaesecuzione += diffrighe
                    s.prezzoesecuzione = getQuotaRiga(s.rigaesecuzione, RigaLadderMax = 349)

                    If Not s.ScommessaCondizionata = True AndAlso s.smart Then
                        ' Rescales so that stake times price stays the same. A remaining 10 at
                        ' original price 2.0 moved to 2.5 becomes 10 × 2.0 / 2.5 = 8.00.
                        ' Conditional bets keep their stakes here.
                        s.stakeInAttesa = Math.Round((s.stakeOrigPadre - s.stakeEseguitoPadre) * s.prezzooriginale / s.prezzoesecuzione, 2)
                        s.stakeCaricato = Math.Round(s.stakeEseguitoPadre * s.prezzooriginale / s.prezzoesecuzione, 2)
                    End If

                    cambiato = True
                End If
            Next

            ' The event and the list notification fire once per call, not once per moved entry.
            If cambiato Then
                RaiseEvent EventoCambiateScommesseMercato()
                If GLOB_frmeventi Is Nothing Then Exit Sub
                GLOB_frmeventi.SR_NOTIFICA_UpdateBetsOnMarketList(Me)

            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        Finally

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Moves entries matched by activation row. The activation row becomes rigato and the execution
    ''' row shifts by the same delta, so the gap between them holds: activation 50 and execution 48,
    ''' moved from 50 to 55, become 55 and 53. The filter already drops entries whose execution row
    ''' would leave 0 to RigaLadderMax.
    ''' </summary>
    Public Sub PendingOrders_SpostaSL(ByVal iBTR As Integer, ByVal rigafrom As Integer, ByVal rigato As Integer, ByVal lato As ModApiBetfair.Side)

        Try

            Dim cambiato As Boolean = False
            Dim diffrighe As Integer = rigato - rigafrom

            For Each s In mkt_stopLosses.FindAll(Function(x) x.iBTR = iBTR AndAlso x.rigaattivazione = rigafrom AndAlso x.lato = lato AndAlso x.rigaesecuzione + diffrighe >= 0 And x.rigaesecuzione + diffrighe <= Me.RigaLadderMax)
                Dim log As String = IIf(s.idOrdinePadre = "", My.Resources.RisorseBT.SPOSTA_SC_COND, My.Resources.RisorseBT.SPOSTA_STOP_LOSS & " Bet id Rif. " & s.idOrdinePadre).ToString & " " & BTRunner(iBTR).selectionNameWH & ": " &
                       s.prezzoattivazione & " --> " & getQuotaRiga(rigato, RigaLadderMax = 349)
                AddLogMercato("", log, temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                ScriviLogFile("Trading", log, idMercato)

                s.rigaattivazione = rigato
                s.prezzoattivazione = getQuotaRiga(s.rigaattivazione, RigaLadderMax = 349)

                ' Both prices are recomputed from the new rows, so the stored rows and prices
                ' never disagree.
                s.rigaesecuzione = s.rigaesecuzione + diffrighe
                s.prezzoesecuzione = getQuotaRiga(s.rigaesecuzione, RigaLadderMax = 349)

                'Aggiorna stake eseguito e closeTrade -->
                If s.smart Then
                    ' Unlike the shadow variant, any smart entry is rescaled here, conditional
                    ' ones included.
                    s.stakeInAttesa = Math.Round((s.stakeOrigPadre - s.stakeEseguitoPadre) * s.prezzooriginale / s.prezzoesecuzione, 2)
                    s.stakeCaricato = Math.Round(s.stakeEseguitoPadre * s.prezzooriginale / s.prezzoesecuzione, 2)
                End If

                cambiato = True
            Next

            If cambiato Then
                RaiseEvent EventoCambiateScommesseMercato()

                If GLOB_frmeventi Is Nothing Then Exit Sub
                GLOB_frmeventi.SR_NOTIFICA_UpdateBetsOnMarketList(Me)
            End If

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        Finally


        End Try


    End Sub

    ''' <summary>
    ''' Moves pending orders that sit on rigafrom by setting their row to rigato and recomputing the
    ''' price. A smart order's remaining quantity becomes (parent size − originally ordered) ×
    ''' parent price / new price. Parent 20, ordered 5, parent price 3.0 and new price 4.5 give 15 ×
    ''' 3.0 / 4.5 = 10.00.
    ''' </summary>
    Public Sub PendingOrders_Sposta(ByVal iBTR As Integer, ByVal rigafrom As Long, ByVal rigato As Long, ByVal lato As ModApiBetfair.Side)
        'SPOSTA RIGENERANDO SCOMMESSA NEL LADDER


        Try

            Dim cambiato As Boolean = False

            For Each o In mkt_pendingOrders.FindAll(Function(x) x.iBTR = iBTR AndAlso x.QuotaPendingRiga = rigafrom AndAlso x.lato = lato)
                ' The old quantity and price are captured before being overwritten so the log can
                ' show before and after.
                Dim qtaOld As Decimal = o.qtaAncoraDaOrdinare
                Dim quotaold As Decimal = o.QuotaPending

                o.QuotaPendingRiga = rigato
                o.QuotaPending = getQuotaRiga(o.QuotaPendingRiga, RigaLadderMax = 349)
                'aggiorna  stake
                If o.smart Then
                    o.qtaAncoraDaOrdinare = Math.Round((o.OrdinePadreSize - o.qtaoriginaleordinata) * o.OrdinePadreQuota / o.QuotaPending, 2)
                End If


                Dim log As String = My.Resources.RisorseBT.SPOSTA_PENDING_ORDER & " Bet id Rif:" & o.idOrdinePadre & " [" & BTRunner(iBTR).selectionNameWH & "] " &
                    qtaOld.ToString("C2", BTNUMBERFORMAT) & " @ " & quotaold.ToString & " --> " & o.qtaAncoraDaOrdinare.ToString("C2", BTNUMBERFORMAT) & " @ " & getQuotaRiga(rigato, RigaLadderMax = 349)
                AddLogMercato("", log, temaSelezionato.testoLVverde, False, BTOptions.Trading.BetTag, "")
                ScriviLogFile("Trading", log, idMercato)

                cambiato = True

            Next

            ' Pending orders raise EventoVariatiPendingSLMercato, not the bets-changed event, and
            ' do not notify GLOB_frmeventi.
            If cambiato Then RaiseEvent EventoVariatiPendingSLMercato(Me)

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))

        Finally

        End Try


    End Sub

End Class
