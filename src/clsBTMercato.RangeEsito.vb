' Extends clsBTMercato with four jobs: checking whether a runner has lost, working out the range
' of possible outcomes for each runner in markets with two to five winners, editing the market
' note through a modal dialog, and picking a reference price from a runner's orders.
' calcoloRangeEsitoL clears four PREV_ range fields on each runner. It then visits every set of
' winners that includes that runner and hands each set to calcoloRangeEsitoLScenario, which totals
' the cash flows for that set and widens the runner's minimum and maximum. getQuotaPrec reads
' either the simulated orders or the live market book orders, depending on ModoSIMULAZIONE. Each
' method catches its own exceptions, and the functions then return False or 0.
Imports SyriRen.modApiBetfair
Imports SyriRen.modStrategie
Imports SyriRen.modApi_token_2
Imports SyriRen.modFunzioni
Imports SyriRen.modMain
Imports SyriRen.mod_Monitor_Autotrading
Imports SyriRen.Commessa_Helper.Commesse
Imports SyriRen.clsLiveMatchAPI


#Disable Warning IDE0079 ' Rimuovere la soppressione non necessaria
#Enable Warning IDE0079 ' Rimuovere la soppressione non necessaria
Partial Public Class clsBTMercato

    ''' <summary>
    ''' Returns True only when the index is positive, the market book and the runner both exist, and
    ''' the market book entry at the runner's idB0SuMarketBook position has status LOSER. It returns
    ''' False in every other case, including when a lookup throws, for example on an index out of
    ''' range.
    ''' </summary>
    Public Function EIBTRPerdente(ibtr As Integer) As Boolean
        Try
            If ibtr > 0 AndAlso btMarketbook IsNot Nothing AndAlso BTRunner(ibtr) IsNot Nothing Then
                Return btMarketbook.runners(BTRunner(ibtr).idB0SuMarketBook).status = RunnerStatus.LOSER
            End If
            Return False
        Catch ex As Exception
            ' The exception is swallowed and the function returns False. The formatted signature
            ' string is not kept.
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does work only when numberOfWinners is 2, 3, 4 or 5; for any other value the PREV_ fields
    ''' keep whatever they held before. For each runner, the nested loops add numberOfWinners-1
    ''' other runners in increasing index order and skip the runner itself, so each winner set
    ''' containing that runner is scored once. Example with 4 runners and 2 winners, for runner 1:
    ''' scenarios {1,2}, {1,3}, {1,4}.
    ''' </summary>
    Public Sub calcoloRangeEsitoL(iBTrB1_scomm As Integer, sv As Decimal, sp As Decimal)
        Try
            If btMarketbook.numberOfWinners > 1 And btMarketbook.numberOfWinners < 6 Then
                Dim listaVincenti As New List(Of Integer)
                For iBTR As Integer = 1 To numero_runners
                    With BTRunner(iBTR)
                        ' Sentinels of ±100,000,000 make sure the first scenario overwrites all
                        ' four fields. If the loops below find no scenario, for instance with
                        ' fewer runners than winners, the sentinels stay in place.
                        .PREV_esitoLMaxCompleto = -100000000D
                        .PREV_esitoLMinCompleto = 100000000D
                        .PREV_esitoLMaxThisBet = -100000000D
                        .PREV_esitoLMinThisBet = 100000000D
                    End With
                    ' The current runner is always part of the winner set, so every range stored
                    ' for it assumes that runner wins.
                    listaVincenti.Add(iBTR)
                    If btMarketbook.numberOfWinners = 2 Then
                        For j1 As Integer = 1 To numero_runners
                            If Not listaVincenti.Contains(j1) Then
                                listaVincenti.Add(j1)
                                calcoloRangeEsitoLScenario(listaVincenti, iBTR, iBTrB1_scomm, sv, sp)
                                listaVincenti.Remove(j1)
                            End If
                        Next
                    ElseIf btMarketbook.numberOfWinners = 3 Then
                        ' The upper bound numero_runners - 1 leaves room for j2 > j1. Example with
                        ' 4 runners and 3 winners, for runner 2: j1=1 gives {2,1,3} and {2,1,4},
                        ' j1=3 gives {2,3,4}, and j1=2 is skipped because runner 2 is already in
                        ' the list.
                        For j1 As Integer = 1 To numero_runners - 1
                            If Not listaVincenti.Contains(j1) Then
                                listaVincenti.Add(j1)
                                For j2 As Integer = j1 + 1 To numero_runners
                                    If Not listaVincenti.Contains(j2) Then
                                        listaVincenti.Add(j2)
                                        calcoloRangeEsitoLScenario(listaVincenti, iBTR, iBTrB1_scomm, sv, sp)
                                        listaVincenti.Remove(j2)
                                    End If
                                Next
                                ' Each Remove undoes the matching Add once the inner loops finish,
                                ' so the list goes back to holding only the current runner before
                                ' the next j1. The indices are distinct, so Remove always takes
                                ' out the intended entry.
                                listaVincenti.Remove(j1)
                            End If
                        Next
                    ElseIf btMarketbook.numberOfWinners = 4 Then
                        For j1 As Integer = 1 To numero_runners - 2
                            If Not listaVincenti.Contains(j1) Then
                                listaVincenti.Add(j1)
                                For j2 As Integer = j1 + 1 To numero_runners - 1
                                    If Not listaVincenti.Contains(j2) Then
                                        listaVincenti.Add(j2)
                                        For j3 As Integer = j2 + 1 To numero_runners
                                            If Not listaVincenti.Contains(j3) Then
                                                listaVincenti.Add(j3)
                                                calcoloRangeEsitoLScenario(listaVincenti, iBTR, iBTrB1_scomm, sv, sp)
                                                listaVincenti.Remove(j3)
                                            End If
                                        Next
                                        listaVincenti.Remove(j2)
                                    End If
                                Next
                                listaVincenti.Remove(j1)
                            End If
                        Next
                    ElseIf btMarketbook.numberOfWinners = 5 Then
                        For j1 As Integer = 1 To numero_runners - 3
                            If Not listaVincenti.Contains(j1) Then
                                listaVincenti.Add(j1)
                                For j2 As Integer = j1 + 1 To numero_runners - 2
                                    If Not listaVincenti.Contains(j2) Then
                                        listaVincenti.Add(j2)
                                        For j3 As Integer = j2 + 1 To numero_runners - 1
                                            If Not listaVincenti.Contains(j3) Then
                                                listaVincenti.Add(j3)
                                                For j4 As Integer = j3 + 1 To numero_runners
                                                    If Not listaVincenti.Contains(j4) Then
                                                        listaVincenti.Add(j4)
                                                        calcoloRangeEsitoLScenario(listaVincenti, iBTR, iBTrB1_scomm, sv, sp)
                                                        listaVincenti.Remove(j4)
                                                    End If
                                                Next
                                                listaVincenti.Remove(j3)
                                            End If
                                        Next
                                        listaVincenti.Remove(j2)
                                    End If
                                Next
                                listaVincenti.Remove(j1)
                            End If
                        Next
                    End If
                    ' Empties the list so the next runner starts from a single-entry set.
                    listaVincenti.Remove(iBTR)
                Next
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Scores one winner set. Runners in the set add FLUSSICASHOUT(1) and the others add
    ''' FLUSSICASHOUT(2). Then sv or sp is added, depending on whether the bet's runner
    ''' ibtrb1scommessa is in the set. The results only widen the ranges stored on ibtrb1, the
    ''' runner whose loop produced the set. The ranges therefore accumulate across every call made
    ''' since the last reset.
    ''' </summary>
    Private Sub calcoloRangeEsitoLScenario(listaidvin As List(Of Integer), ibtrb1 As Integer, ibtrb1scommessa As Integer, sv As Decimal, sp As Decimal)
        Try
            Dim esitoCompleto As Decimal = 0
            Dim esitoBet As Decimal = 0
            For iBTR As Integer = 1 To numero_runners
                If listaidvin.Contains(iBTR) Then
                    esitoCompleto += BTRunner(iBTR).FLUSSICASHOUT(1)
                Else
                    esitoCompleto += BTRunner(iBTR).FLUSSICASHOUT(2)
                End If
            Next
            ' Worked example: 3 runners each with FLUSSICASHOUT(1)=10 and (2)=-5, winners {1,2},
            ' bet on runner 3, sv=20, sp=-8. The runner sum is 10+10-5=15, the runner 3 bet loses
            ' so -8 is added, giving esitoCompleto=7 and esitoBet=-8.
            If listaidvin.Contains(ibtrb1scommessa) Then
                esitoCompleto += sv
                esitoBet = sv
            Else
                esitoCompleto += sp
                esitoBet = sp
            End If
            If esitoCompleto > BTRunner(ibtrb1).PREV_esitoLMaxCompleto Then
                BTRunner(ibtrb1).PREV_esitoLMaxCompleto = esitoCompleto
            End If
            If esitoCompleto < BTRunner(ibtrb1).PREV_esitoLMinCompleto Then
                BTRunner(ibtrb1).PREV_esitoLMinCompleto = esitoCompleto
            End If
            If esitoBet > BTRunner(ibtrb1).PREV_esitoLMaxThisBet Then
                BTRunner(ibtrb1).PREV_esitoLMaxThisBet = esitoBet
            End If
            If esitoBet < BTRunner(ibtrb1).PREV_esitoLMinThisBet Then
                BTRunner(ibtrb1).PREV_esitoLMinThisBet = esitoBet
            End If
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Reuses frmEditPreferito as a multiline note editor, hiding its other controls. NotaMonitor
    ''' is written back only when the dialog closes with OK; any other result leaves the note
    ''' unchanged.
    ''' </summary>
    Public Sub EditaNota(ByRef frmchiamante As Form)
        Try
            Dim frm As New frmEditPreferito
            frm.lbldescr.Text = My.Resources.RisorseBT.Nota_Mercato_Indicare
            frm.Text = getTitoloMercato(False)
            frm.txtNota.Multiline = True
            ' This height is worked out from the form's size before it is set to 250 below. The
            ' four-side anchor then resizes the box along with the form.
            frm.txtNota.Height = frm.Height - frm.txtNota.Top - 100
            frm.txtNota.ScrollBars = ScrollBars.Vertical
            frm.txtNota.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            frm.txtNota.Text = NotaMonitor
            frm.NUD_Secondi.Visible = False
            frm.chkPromemoria.Visible = False
            frm.Label1.Visible = False
            frm.txtNota.PlaceholderText = ""
            ' Puts the caret after the existing text so typing continues the note.
            frm.txtNota.SelectionStart = frm.txtNota.Text.Length
            frm.Height = 250
            ' ShowDialog blocks, so ReTopMostAll runs only once the dialog has returned.
            UnTopMostAll()
            frm.ShowDialog(frmchiamante)
            ReTopMostAll(frmchiamante)
            If frm.DialogResult = DialogResult.OK Then
                NotaMonitor = frm.txtNota.Text
            End If
            frm.Close()
            frm.Dispose()
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Returns a reference price from one runner's orders, filtered by side and fill state,
    ''' according to tiporifscprec. Returns 0 if no order qualifies, if there are no orders, or on
    ''' any exception.
    ''' </summary>
    Public Function getQuotaPrec(idrunner As Integer, tiporifscprec As STRTG_RifScPrec, lato As STRTG_tipoLato, totabb As Boolean, parzabb As Boolean, nonabb As Boolean) As Decimal
        Try
            ' Bet ids are compared as numbers through CLng. The starting values make the first
            ' qualifying order win, and a betId that does not parse as Long ends in the catch and
            ' returns 0.
            Dim ultimoBetId As String = "0"
            Dim primoBetId As String = "99999999999999"
            ' With the quotamin mode, an order priced at 10000 or above is never chosen. On equal
            ' prices the first order seen is kept.
            Dim quotaMin As Decimal = 10000D
            Dim quotaMax As Decimal = 0
            Dim quota As Decimal = 0
            Dim ordini As List(Of BookOrder)
            If ModoSIMULAZIONE Then
                ordini = BTRunner(idrunner).OrdiniSIMULAZIONE
            Else
                ordini = btMarketbook.runners(BTRunner(idrunner).idB0SuMarketBook).orders
            End If
            If ordini IsNot Nothing Then
                For Each ordine As BookOrder In ordini
                    ' In VB, And binds tighter than Or, so each fill flag is paired with its own
                    ' test. totabb means matched with nothing remaining, parzabb means partly
                    ' matched with some remaining, and nonabb means nothing matched. Setting
                    ' several flags accepts any of those states.
                    If (lato = STRTG_tipoLato.Entrambi Or lato = STRTG_tipoLato.Punta And ordine.side = Side.BACK Or lato = STRTG_tipoLato.Banca And ordine.side = Side.LAY) AndAlso (totabb And ordine.sizeMatched > 0 And ordine.sizeRemaining = 0 Or parzabb And ordine.sizeMatched > 0 And ordine.sizeRemaining > 0 Or nonabb And ordine.sizeMatched = 0) Then
                        Select Case tiporifscprec
                            Case STRTG_RifScPrec.primapiazzata
                                If CLng(ordine.betId) < CLng(primoBetId) Then
                                    primoBetId = ordine.betId
                                    quota = CDec(ordine.price)
                                End If
                            Case STRTG_RifScPrec.piurecpiazzata
                                If CLng(ordine.betId) > CLng(ultimoBetId) Then
                                    ultimoBetId = ordine.betId
                                    quota = CDec(ordine.price)
                                End If
                            Case STRTG_RifScPrec.quotamin
                                If ordine.price < quotaMin Then
                                    quotaMin = CDec(ordine.price)
                                    quota = quotaMin
                                End If
                            Case STRTG_RifScPrec.quotamax
                                If ordine.price > quotaMax Then
                                    quotaMax = CDec(ordine.price)
                                    quota = quotaMax
                                End If
                            ' Looks up the average matched price for the order's betId in the
                            ' partial and complete matched lists. ultimoBetId moves forward only
                            ' when a list entry is found, so an order with no entry leaves both
                            ' the cursor and the price as they were. When both flags are set and
                            ' both lists hold the id, the complete-list value wins because it is
                            ' read last.
                            Case STRTG_RifScPrec.pirecabb
                                If CLng(ordine.betId) > CLng(ultimoBetId) Then
                                    If parzabb Then
                                        For Each ordParz As OrdParzAbb In m_listaOrdParzAbb.FindAll(Function(x) x.betid = ordine.betId)
                                            ultimoBetId = ordParz.betid
                                            quota = ordParz.quotamediaabb
                                        Next
                                    End If
                                    If totabb Then
                                        For Each ordTot As OrdTotAbb In m_listaOrdComplAbb.FindAll(Function(x) x.betid = ordine.betId)
                                            ultimoBetId = ordTot.betid
                                            quota = ordTot.quotamediaabb
                                        Next
                                    End If
                                End If
                        End Select
                    End If
                Next
            End If
            Return quota
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Groups a bet id, a tag and a price into one record.
    ''' </summary>
    Private Class clPiazzateStrat
        Public BetID, tag As String
        Public quota As Decimal
    End Class




#Enable Warning IDE0051 ' Rimuovi i membri privati inutilizzati
#Enable Warning IDE0060 ' Rimuovere il parametro inutilizzato
    ''' <summary>
    ''' Groups the data for one timed order: runner index, start and end times, duration in seconds,
    ''' side, ladder row, stake and an id.
    ''' </summary>
    Private Class timerOrdine
        Public Property iBTR As Integer
        Public Property startTime As DateTime
        Public Property endTime As DateTime
        Public Property tempoSecondi As Integer
        Public Property betside As Side
        Public Property rigaLadder As Long
        Public Property stake As Decimal
        Public Property idPiazza As String
    End Class


End Class
