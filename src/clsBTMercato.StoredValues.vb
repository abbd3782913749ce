' Stores named values that strategies create or update, and keeps a football over/under ladder
' view and the pending orders tied to placed bets in step with this market.
' CreaAggiornaStoredValue picks one of four stores (the caller's strategy, the application, the
' market or a single runner) and writes the value into the field that matches its type. Market and
' runner stores raise EV_AUTOM_VariatoSV_MKT_SEL_FMKT after each write, and ResetStoredValues
' empties only those two stores. CompilaOverUnderFrmEventi copies best prices or a status letter
' into one column of the events form grid. CreaPendingDiScommesseSuRiga toggles a pending
' counter-order for each order on a ladder row side and raises EventoVariatiPendingSLMercato when
' the list changes.
Imports ScottPlot

Imports Newtonsoft.Json
Imports System.Net.Http

Partial Public Class clsBTMercato


#Region "DICHIARAZIONI VARIABILI E OGGETTI"


#End Region

#Region "proprietà"


#End Region

#Region "Metodi"


    ''' <summary>
    ''' Creates or updates the stored value called nome in one store and returns True when a new
    ''' item was added, False when an existing one was changed. The application branch returns True
    ''' in both cases, and any exception also returns False. The store is chosen by the flags first
    ''' and then by runnerid; every branch stamps the time and the name of the calling strategy on
    ''' the item, so esecutorechiamante must be set.
    ''' </summary>
    Public Function CreaAggiornaStoredValue(ByVal nome As String, ByVal valore As Object, ByVal tipo As STRTG_TipoStoredValue, ByVal runnerid As Integer, ByVal nota As String, ByVal memsustrategia As Boolean, ByVal memsuapplicazione As Boolean, ByVal sum_not_overwrite As Boolean, ByRef esecutorechiamante As clsEsecutoreStrat) As Boolean

        Try

            ' The strategy flag is tested first, so when both memsustrategia and memsuapplicazione
            ' are True the value goes only to the strategy store and the application store is left
            ' alone.
            If memsustrategia = True Then
                ' Lookup takes the first item whose nome equals the given name, so names act as
                ' keys within each store and a second item with the same name is never created
                ' here.
                Dim oStoredvalue As clBT_StoredValue = esecutorechiamante.ValoriMemorizzatiStrategia.Find(Function(x) x.nome = nome)

                If Not oStoredvalue Is Nothing Then
                    Select Case tipo
                        Case STRTG_TipoStoredValue.tipo_decimal
                            ' Summing applies only to decimal and integer values: with valoredec
                            ' 2.5 and valore 1.5 the stored value becomes 4.0. valore is an
                            ' Object, so a value that cannot be converted throws and ends in the
                            ' Catch, which returns False.
                            If sum_not_overwrite Then
                                oStoredvalue.valoredec += valore
                            Else
                                oStoredvalue.valoredec = valore
                            End If

                        Case STRTG_TipoStoredValue.tipo_integer
                            If sum_not_overwrite Then
                                oStoredvalue.valoreint += valore
                            Else
                                oStoredvalue.valoreint = valore
                            End If

                        ' String, odd and datetime values are always overwritten;
                        ' sum_not_overwrite has no effect on them.
                        Case STRTG_TipoStoredValue.tipo_string
                            oStoredvalue.valorestr = valore

                        Case STRTG_TipoStoredValue.tipo_odd
                            oStoredvalue.valoreodd = valore

                        Case STRTG_TipoStoredValue.tipo_datetime
                            oStoredvalue.valoredatetime = valore

                    End Select

                    ' The type is replaced after the matching field is written, so switching an
                    ' item from integer to decimal leaves the old valoreint in place and only
                    ' valoredec holds the new value.
                    oStoredvalue.tipo = tipo
                    oStoredvalue.nota = nota
                    oStoredvalue.dataoramod = Now
                    oStoredvalue.modificatoda = esecutorechiamante.Strategia(False).nome
                    ' False tells the caller that an existing item was updated rather than
                    ' created.
                    Return False
                Else
                    ' A new item starts with only type, name and note; the Select below fills the
                    ' single field that matches tipo, and an unknown tipo leaves every value field
                    ' at its default.
                    oStoredvalue = New clBT_StoredValue With {
                .tipo = tipo,
                .nome = nome,
                .nota = nota
            }

                    Select Case tipo
                        Case STRTG_TipoStoredValue.tipo_decimal
                            oStoredvalue.valoredec = valore

                        Case STRTG_TipoStoredValue.tipo_integer
                            oStoredvalue.valoreint = valore

                        Case STRTG_TipoStoredValue.tipo_string
                            oStoredvalue.valorestr = valore

                        Case STRTG_TipoStoredValue.tipo_odd
                            oStoredvalue.valoreodd = valore

                        Case STRTG_TipoStoredValue.tipo_datetime
                            oStoredvalue.valoredatetime = valore

                    End Select

                    oStoredvalue.dataoramod = Now
                    oStoredvalue.modificatoda = esecutorechiamante.Strategia(False).nome
                    ' The item joins the strategy's own list, so it is visible only through that
                    ' esecutorechiamante.
                    esecutorechiamante.ValoriMemorizzatiStrategia.Add(oStoredvalue)
                    Return True
                End If

            ElseIf memsuapplicazione = True Then
                ' Application values live in ValoriMemorizzatiApplicazione rather than in any
                ' strategy, so every strategy that calls with memsuapplicazione reads and writes
                ' the same items.
                Dim oStoredvalue As clBT_StoredValue = ValoriMemorizzatiApplicazione.Find(Function(x) x.nome = nome)

                If Not oStoredvalue Is Nothing Then
                    Select Case tipo
                        Case STRTG_TipoStoredValue.tipo_decimal
                            If sum_not_overwrite Then
                                oStoredvalue.valoredec += valore
                            Else
                                oStoredvalue.valoredec = valore
                            End If

                        Case STRTG_TipoStoredValue.tipo_integer
                            If sum_not_overwrite Then
                                oStoredvalue.valoreint += valore
                            Else
                                oStoredvalue.valoreint = valore
                            End If

                        Case STRTG_TipoStoredValue.tipo_string
                            oStoredvalue.valorestr = valore

                        Case STRTG_TipoStoredValue.tipo_odd
                            oStoredvalue.valoreodd = valore

                        Case STRTG_TipoStoredValue.tipo_datetime
                            oStoredvalue.valoredatetime = valore

                    End Select

                    oStoredvalue.tipo = tipo
                    oStoredvalue.nota = nota
                    oStoredvalue.dataoramod = Now
                    oStoredvalue.modificatoda = esecutorechiamante.Strategia(False).nome
                    Return False
                Else
                    oStoredvalue = New clBT_StoredValue With {
                .tipo = tipo,
                .nome = nome,
                .nota = nota
            }

                    Select Case tipo
                        Case STRTG_TipoStoredValue.tipo_decimal
                            oStoredvalue.valoredec = valore

                        Case STRTG_TipoStoredValue.tipo_integer
                            oStoredvalue.valoreint = valore

                        Case STRTG_TipoStoredValue.tipo_string
                            oStoredvalue.valorestr = valore

                        Case STRTG_TipoStoredValue.tipo_odd
                            oStoredvalue.valoreodd = valore

                        Case STRTG_TipoStoredValue.tipo_datetime
                            oStoredvalue.valoredatetime = valore

                    End Select

                    oStoredvalue.dataoramod = Now
                    oStoredvalue.modificatoda = esecutorechiamante.Strategia(False).nome
                    ValoriMemorizzatiApplicazione.Add(oStoredvalue)

                End If

                ' The GLOB_VM list is rebuilt only when that object exists, after an update or a
                ' creation alike, and then the branch returns True in both cases.
                If Not GLOB_VM Is Nothing Then GLOB_VM.CompilaElenco()

                Return True

            Else

                ' runnerid 0 selects the market-wide store; any other value is used directly as
                ' the BTRunner index for a single runner.
                If runnerid = 0 Then

                    Dim oStoredvalue As clBT_StoredValue = MarketStoredValues.Find(Function(x) x.nome = nome)

                    If Not oStoredvalue Is Nothing Then
                        Select Case tipo
                            Case STRTG_TipoStoredValue.tipo_decimal
                                If sum_not_overwrite Then
                                    oStoredvalue.valoredec += valore
                                Else
                                    oStoredvalue.valoredec = valore
                                End If

                            Case STRTG_TipoStoredValue.tipo_integer
                                If sum_not_overwrite Then
                                    oStoredvalue.valoreint += valore
                                Else
                                    oStoredvalue.valoreint = valore
                                End If
                            Case STRTG_TipoStoredValue.tipo_string
                                oStoredvalue.valorestr = valore

                            Case STRTG_TipoStoredValue.tipo_odd
                                oStoredvalue.valoreodd = valore

                            Case STRTG_TipoStoredValue.tipo_datetime
                                oStoredvalue.valoredatetime = valore

                        End Select

                        oStoredvalue.tipo = tipo
                        oStoredvalue.nota = nota
                        oStoredvalue.dataoramod = Now
                        oStoredvalue.modificatoda = esecutorechiamante.Strategia(False).nome

                        ' The Boolean True in the event marks an update of an existing item, so
                        ' listeners can tell it apart from the creation raised further down with
                        ' False.
                        RaiseEvent EV_AUTOM_VariatoSV_MKT_SEL_FMKT(Me, esecutorechiamante, True, oStoredvalue, runnerid)

                        Return False

                    Else
                        oStoredvalue = New clBT_StoredValue With {
                .tipo = tipo,
                .nome = nome,
                .nota = nota
            }

                        Select Case tipo
                            Case STRTG_TipoStoredValue.tipo_decimal
                                oStoredvalue.valoredec = valore

                            Case STRTG_TipoStoredValue.tipo_integer
                                oStoredvalue.valoreint = valore

                            Case STRTG_TipoStoredValue.tipo_string
                                oStoredvalue.valorestr = valore

                            Case STRTG_TipoStoredValue.tipo_odd
                                oStoredvalue.valoreodd = valore

                            Case STRTG_TipoStoredValue.tipo_datetime
                                oStoredvalue.valoredatetime = valore

                        End Select

                        oStoredvalue.dataoramod = Now
                        oStoredvalue.modificatoda = esecutorechiamante.Strategia(False).nome
                        MarketStoredValues.Add(oStoredvalue)

                        ' Raised after the Add, so a listener that looks up the name in
                        ' MarketStoredValues already finds the new item.
                        RaiseEvent EV_AUTOM_VariatoSV_MKT_SEL_FMKT(Me, esecutorechiamante, False, oStoredvalue, runnerid)

                        Return True

                    End If

                Else
                    ' BTRunner(runnerid) must exist; an index outside the runner array throws and
                    ' the Catch returns False without storing anything.
                    Dim oStoredvalue As clBT_StoredValue = BTRunner(runnerid).Runner_Stored_Values.Find(Function(x) x.nome = nome)

                    If Not oStoredvalue Is Nothing Then
                        Select Case tipo
                            Case STRTG_TipoStoredValue.tipo_decimal
                                If sum_not_overwrite Then
                                    oStoredvalue.valoredec += valore
                                Else
                                    oStoredvalue.valoredec = valore
                                End If

                            Case STRTG_TipoStoredValue.tipo_integer
                                If sum_not_overwrite Then
                                    oStoredvalue.valoreint += valore
                                Else
                                    oStoredvalue.valoreint = valore
                                End If
                            Case STRTG_TipoStoredValue.tipo_string
                                oStoredvalue.valorestr = valore

                            Case STRTG_TipoStoredValue.tipo_odd
                                oStoredvalue.valoreodd = valore

                            Case STRTG_TipoStoredValue.tipo_datetime
                                oStoredvalue.valoredatetime = valore

                        End Select

                        oStoredvalue.tipo = tipo
                        oStoredvalue.nota = nota
                        oStoredvalue.dataoramod = Now
                        oStoredvalue.modificatoda = esecutorechiamante.Strategia(False).nome

                        ' Runner-level writes raise the same event as market writes, passing
                        ' runnerid so listeners can tell which runner changed.
                        If memsustrategia = False And memsuapplicazione = False Then RaiseEvent EV_AUTOM_VariatoSV_MKT_SEL_FMKT(Me, esecutorechiamante, True, oStoredvalue, runnerid)

                        Return False

                    Else
                        oStoredvalue = New clBT_StoredValue With {
                            .tipo = tipo,
                            .nome = nome,
                            .nota = nota
                        }

                        Select Case tipo
                            Case STRTG_TipoStoredValue.tipo_decimal
                                oStoredvalue.valoredec = valore
                            Case STRTG_TipoStoredValue.tipo_integer
                                oStoredvalue.valoreint = valore
                            Case STRTG_TipoStoredValue.tipo_string
                                oStoredvalue.valorestr = valore
                            Case STRTG_TipoStoredValue.tipo_odd
                                oStoredvalue.valoreodd = valore

                            Case STRTG_TipoStoredValue.tipo_datetime
                                oStoredvalue.valoredatetime = valore

                        End Select

                        oStoredvalue.dataoramod = Now
                        oStoredvalue.modificatoda = esecutorechiamante.Strategia(False).nome

                        BTRunner(runnerid).Runner_Stored_Values.Add(oStoredvalue)

                        If memsustrategia = False And memsuapplicazione = False Then RaiseEvent EV_AUTOM_VariatoSV_MKT_SEL_FMKT(Me, esecutorechiamante, False, oStoredvalue, runnerid)

                        Return True

                    End If
                End If
            End If

            Return False

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Any failure ends here and returns False, the same result as a successful update, so
            ' callers cannot tell the two apart from the return value.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears the market store and the store of each runner by giving them new empty lists;
    ''' strategy and application stored values are not touched.
    ''' </summary>
    Public Sub ResetStoredValues()
        Try

            MarketStoredValues = New List(Of clBT_StoredValue)

            ' Runners are indexed from 1 to numero_runners here, matching CreaAggiornaStoredValue,
            ' where index 0 means the market rather than a runner.
            For i = 1 To numero_runners

                With BTRunner(i)

                    .Runner_Stored_Values = New List(Of clBT_StoredValue)
                End With

            Next

        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    ''' <summary>
    ''' Writes this market's best back and lay prices, or a status letter, into one column of the
    ''' over/under grid on the events form; the column is chosen by market type.
    ''' </summary>
    Public Sub CompilaOverUnderFrmEventi()
        Try


            ' The grid's Tag holds the event it is showing, so nothing is written unless the grid
            ' is tagged with this market's idEvento and already has rows.
            If GLOB_frmeventi?.lvOverUnder.Tag Is Nothing Then Exit Sub
            If GLOB_frmeventi?.lvOverUnder.Tag <> idEvento Then Exit Sub
            If GLOB_frmeventi?.lvOverUnder.Items.Count <= 0 Then Exit Sub

            Dim colonna_da_compilare As Integer

            ' Each over/under line maps to its own column, from OVER_UNDER_05 in column 1 up to
            ' OVER_UNDER_85 in column 9; any other market type leaves the grid untouched.
            If btMarketcatalogue.description.marketType = "OVER_UNDER_05" Then
                colonna_da_compilare = 1
            ElseIf btMarketcatalogue.description.marketType = "OVER_UNDER_15" Then
                colonna_da_compilare = 2
            ElseIf btMarketcatalogue.description.marketType = "OVER_UNDER_25" Then
                colonna_da_compilare = 3
            ElseIf btMarketcatalogue.description.marketType = "OVER_UNDER_35" Then
                colonna_da_compilare = 4
            ElseIf btMarketcatalogue.description.marketType = "OVER_UNDER_45" Then
                colonna_da_compilare = 5
            ElseIf btMarketcatalogue.description.marketType = "OVER_UNDER_55" Then
                colonna_da_compilare = 6
            ElseIf btMarketcatalogue.description.marketType = "OVER_UNDER_65" Then
                colonna_da_compilare = 7
            ElseIf btMarketcatalogue.description.marketType = "OVER_UNDER_75" Then
                colonna_da_compilare = 8
            ElseIf btMarketcatalogue.description.marketType = "OVER_UNDER_85" Then
                colonna_da_compilare = 9
            Else
                Exit Sub
            End If

            ' Cells use the configured back and lay background colours, with text colours chosen
            ' by IdealTextColor so the price stays readable.
            Dim colorefondopunta As Color = BTOptions.Colori.COLORESFONDOPUNTA
            Dim colorefondobanca As Color = BTOptions.Colori.COLORESFONDOBANCA
            Dim ColoreFontpunta As Color = IdealTextColor(colorefondopunta)
            Dim ColoreFontbanca As Color = IdealTextColor(colorefondobanca)

            ' Only OPEN, SUSPENDED and CLOSED change the grid; any other status leaves the cells
            ' as they were.
            If btMarketbook.status = MarketStatus.OPEN Then

                ' Item(0) of availableToBack is written as the best back price of the first runner
                ' in row 0; an empty list blanks the cell instead of keeping a stale price.
                If btMarketbook.runners(0).ex.availableToBack.Count > 0 Then
                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(0).SubItems(colonna_da_compilare), btMarketbook.runners(0).ex.availableToBack.Item(0).price.ToString, colorefondopunta, ColoreFontpunta, False)
                Else
                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(0).SubItems(colonna_da_compilare), "", colorefondopunta, ColoreFontpunta, False)
                End If

                If btMarketbook.runners(0).ex.availableToLay.Count > 0 Then
                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(1).SubItems(colonna_da_compilare), btMarketbook.runners(0).ex.availableToLay.Item(0).price.ToString, colorefondobanca, ColoreFontbanca, False)
                Else
                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(1).SubItems(colonna_da_compilare), "", colorefondobanca, ColoreFontbanca, False)
                End If

                ' The second runner fills rows 3 and 4, and row 2 is never written by this method,
                ' which keeps the two runners apart in the grid.
                If btMarketbook.runners(1).ex.availableToBack.Count > 0 Then
                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(3).SubItems(colonna_da_compilare), btMarketbook.runners(1).ex.availableToBack.Item(0).price.ToString, colorefondopunta, ColoreFontpunta, False)
                Else
                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(3).SubItems(colonna_da_compilare), "", colorefondopunta, ColoreFontpunta, False)
                End If

                If btMarketbook.runners(1).ex.availableToLay.Count > 0 Then
                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(4).SubItems(colonna_da_compilare), btMarketbook.runners(1).ex.availableToLay.Item(0).price.ToString, colorefondobanca, ColoreFontbanca, False)
                Else
                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(4).SubItems(colonna_da_compilare), "", colorefondobanca, ColoreFontbanca, False)
                End If

            ElseIf btMarketbook.status = MarketStatus.SUSPENDED Then

                ' A suspended market shows S in rows 0, 1, 3 and 4 of the column; row 2 is skipped
                ' as in the open case.
                For i = 0 To 4

                    If i = 2 Then Continue For

                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(i).SubItems(colonna_da_compilare), "S", BTOptions.Colori.COLOREMERCATOSOSPESO, IdealTextColor(BTOptions.Colori.COLOREMERCATOSOSPESO), False)

                Next

            ElseIf btMarketbook.status = MarketStatus.CLOSED Then

                ' A closed market shows C in the same four rows with the closed-market colour.
                For i = 0 To 4

                    If i = 2 Then Continue For

                    SetLVSubItem(GLOB_frmeventi.lvOverUnder.Items(i).SubItems(colonna_da_compilare), "C", BTOptions.Colori.COLOREMERCATOCHIUSO, IdealTextColor(BTOptions.Colori.COLOREMERCATOCHIUSO), False)

                Next

            End If


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    ''' <summary>
    ''' For each order on the given side of runner iBTR, adds a pending counter-order or removes the
    ''' one already there, then notifies listeners once if the pending list changed. rigascommessa
    ''' is not used by the code.
    ''' </summary>
    Public Sub CreaPendingDiScommesseSuRiga(ByVal rigascommessa As Long, ByVal latoscommessa As Side, ByVal iBTR As Integer)
        Try
            Dim px As List(Of BookOrder)

            ' In simulation the orders come from the runner's simulated list; otherwise from the
            ' live market book runner at idB0SuMarketBook, which may be Nothing and is then
            ' skipped.
            If ModoSIMULAZIONE = True Then
                px = BTRunner(iBTR).OrdiniSIMULAZIONE
            Else
                px = btMarketbook.runners(BTRunner(iBTR).idB0SuMarketBook).orders
            End If

            ' Despite its name, this flag only records that mkt_pendingOrders was changed, so the
            ' event below fires at most once per call.
            Dim erroreCreatodaScommessaIngressata As Boolean = False

            If Not px Is Nothing Then

                ' Only orders on latoscommessa are considered; each one is paired with at most one
                ' pending order through idOrdinePadre.
                For Each o In px.FindAll(Function(x) x.side = latoscommessa)

                    'per il pending lato punta ho l'ordine lato apposto es. se trovo ordine a 4.1 a 100, creo un ordine a 4 (quota aumentata di un tick) e va bene anche se parziale.
                    'per il pending banca idem ma al ribasso


                    Dim opending = mkt_pendingOrders.Find(Function(x) x.idOrdinePadre = o.betId)

                    ' The call toggles: an order without a pending gets one, and an order that
                    ' already has a pending loses it.
                    If opending Is Nothing Then

                        'PER stabilire la riga del pending parto dalla quota della riga sopra o sotto quella trovata: se sono un ordine in
                        'punta parto dalla riga sopra, se sono una banca parto da quella sotto (perche in punta lavoro sulla quota originale, in banca aumento)
                        Dim quotapendingriga As Long
                        ' The pending row is shifted from the parent order's row by TRADING_TICKS,
                        ' upward for a back order and downward for a lay: with the order on row
                        ' 120 and 2 ticks, a back gives row 122 and a lay gives row 118.
                        If latoscommessa = Side.BACK Then
                            quotapendingriga = getRigaQuota(o.price, RigaLadderMax = 349) + BTOptions.Trading.TRADING_TICKS
                        Else
                            quotapendingriga = getRigaQuota(o.price, RigaLadderMax = 349) - BTOptions.Trading.TRADING_TICKS
                        End If

                        ' A shifted row below 0 or above RigaLadderMax has no price on the ladder,
                        ' so no pending is created for that order.
                        If quotapendingriga <= RigaLadderMax And quotapendingriga >= 0 Then 'cioè sono rientrato o sono già nella scala ladder

                            ' The pending takes the opposite side of the parent, its price from
                            ' the target row, its stake from the parent's unmatched size and the
                            ' parent's persistence type.
                            Dim nuovopending As New pendingOrder() With {
                                .id = staccaID(),
                                .idOrdinePadre = o.betId,
                                .DataCreazione = Now,
                                .lato = IIf(latoscommessa = Side.LAY, Side.BACK, Side.LAY), 'il pending deve girare nella direzione opposta
                                .smart = BTOptions.Trading.TRADING_SMART,
                                .OrdinePadreQuota = o.price,
                                .OrdinePadreSize = o.sizeRemaining,
                                .iBTR = iBTR,
                                .QuotaPendingRiga = quotapendingriga,
                                .QuotaPending = getQuotaRiga(quotapendingriga, RigaLadderMax = 349),
                                .persistenza = o.persistenceType
                            }

                            'scatto ordine in pending:
                            'CONSIDERO ANCHE SE IL SETTAGGIO SMART E' ON.. 
                            If nuovopending.smart = True Then
                                '#SMARTST TOCCA CALCOLARE IN BASE ALLE QUOTE ROVESCIATE (pag. 728 opera)
                                nuovopending.qtaAncoraDaOrdinare = Math.Round(o.sizeRemaining * o.price / nuovopending.QuotaPending, 2)

                            Else
                                ' With smart off, the stake is the unmatched size as is. With
                                ' smart on, it is scaled by parent price over pending price: 100
                                ' at 4.1 with a pending at 4.0 gives 102.5.
                                nuovopending.qtaAncoraDaOrdinare = o.sizeRemaining
                            End If

                            ' Only added orders mark the list changed; orders whose row falls
                            ' outside the ladder leave it unchanged.
                            mkt_pendingOrders.Add(nuovopending)
                            erroreCreatodaScommessaIngressata = True

                        End If

                    Else

                        'l'ordine era stato già aggiunto: essendo quota pending stessa del padre rimuovo
                        mkt_pendingOrders.Remove(opending)
                        ' Removal also counts as a change, so the event fires on both adding and
                        ' removing.
                        erroreCreatodaScommessaIngressata = True

                    End If

                Next

            End If

            ' One notification covers all orders handled in this call.
            If erroreCreatodaScommessaIngressata = True Then RaiseEvent EventoVariatiPendingSLMercato(Me)


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim firmaMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


#End Region

End Class
