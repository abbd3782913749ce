''' <summary>
''' Models a staking plan as a list of trades whose stakes are recomputed from a running bankroll
''' under one of four plan types, and shows them in a list view. The plan object m_MM is the shared
''' state: creating or editing a plan, opening a file, marking outcomes, changing odds or side, and
''' deleting trades each change it and then call AggiornaTabella. AggiornaTabella picks a rebuild
''' routine by plan type; that routine clears the list and recomputes every stake, P/L and bankroll
''' from the starting capital, then appends a new pending trade when the last one is settled and the
''' plan is still running. Plans are written and read with BinaryFormatter, and reading goes through
''' MMBinder so that only the plan's own types are bound. m_salvato tracks unsaved changes; closing
''' only hides the form and stores the current file path in an INI key, which the constructor reads
''' back to reopen that plan.
''' </summary>
Public Class frmMM

    ''' <summary>
    ''' Plan types. EditaPiano stores CmbTipoPIano.SelectedIndex straight into tipopiano, so these
    ''' values must keep the same order as the combo items added there. INDEFINITO has no branch in
    ''' AggiornaTabella, so a plan of that type never rebuilds the table.
    ''' </summary>
    <[Serializable]>
    Private Enum TipoPiano
        <ComponentModel.Description("MM_Tipo_Indefinito")> INDEFINITO = 0
        <ComponentModel.Description("MM_Tipo_PercFissaCassa")> PERCENTUALEFISSACASSA = 1
        <ComponentModel.Description("MM_Tipo_PercCassaDivisoQuota")> PERCENTUALECASSADIVQUOTA = 2
        <ComponentModel.Description("MM_Tipo_EsitiPosEsitiTot")> ESITIPOSITIVISUTOTALI = 3
        <ComponentModel.Description("MM_Tipo_RecuperoPerdite")> RECUPEROPERDITE = 4
    End Enum

    ''' <summary>
    ''' Trade outcome. INDEFINITO is a pending trade, whose P/L cell stays blank. ERRORE is set when
    ''' no stake can be computed (odds not above zero, or an EPST stake of 0.01 or less). PLTrade
    ''' returns 0 for both, so neither one moves the bankroll.
    ''' </summary>
    <[Serializable]>
    Private Enum esitoScommessa
        <ComponentModel.Description("MM_Esito_Indefinito")> INDEFINITO = 0
        <ComponentModel.Description("MM_Esito_Positivo")> POSITIVO = 1
        <ComponentModel.Description("MM_Esito_Negativo")> NEGATIVO = 2
        <ComponentModel.Description("MM_Esito_Errore")> ERRORE = 3
    End Enum

    ''' <summary>
    ''' The whole persisted plan: the parameters entered in frmMMEdit plus the ordered trades.
    ''' BinaryFormatter writes it by member name, so renaming a field or type, or adding a field of
    ''' a type not listed in MMBinder, changes what existing files can be read into.
    ''' </summary>
    <[Serializable]>
    Private Class cl_BT_MM
        Public tipopiano As TipoPiano
        Public trades As List(Of cl_BT_MM_Trade)
        ''' <summary>
        ''' Starting capital. Every rebuild restarts the running bankroll from this value, and loss
        ''' recovery measures its deficit against it.
        ''' </summary>
        Public cassaini As Decimal
        Public cassatarget As Decimal
        ''' <summary>
        ''' Commission as a percentage. It is taken off winnings in PLTrade, and EPST and
        ''' loss-recovery stakes are grossed up by 1 - commissione/100 to make up for it.
        ''' </summary>
        Public commissione As Decimal
        ''' <summary>
        ''' Odds given to each trade that a rebuild appends automatically, and to the first trade of
        ''' a new plan.
        ''' </summary>
        Public quotamedia As Decimal
        ''' <summary>
        ''' EPST only: the total number of events, and the number of wins the plan aims for within
        ''' them.
        ''' </summary>
        Public eventi_totali As Integer
        Public eventi_previsti As Integer
        ''' <summary>
        ''' Plan-level side, True for back. EPST uses it for every row; the other plan types use
        ''' each trade's own punta.
        ''' </summary>
        Public punta As Boolean
        ''' <summary>
        ''' Percentage of the working bankroll used as the stake in both percentage plans, and as
        ''' the minimum stake in loss recovery.
        ''' </summary>
        Public perc_stake As Decimal
        ''' <summary>
        ''' Number of future trades that loss recovery spreads the current deficit over; it is a
        ''' divisor, so zero makes the stake calculation throw.
        ''' </summary>
        Public eventi_recupero As Integer

        Public Sub New()
            ' A new plan starts with an empty list; EditaPiano adds the first trade only when a
            ' plan is created.
            trades = New List(Of cl_BT_MM_Trade)
        End Sub

    End Class

    <[Serializable]>
    Private Class cl_BT_MM_Trade
        Public punta As Boolean
        Public stake As Decimal
        Public quota As Decimal
        Public esito As esitoScommessa

        Public Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' Binder for reading plan files. It resolves the requested name and returns the type only if
    ''' it is one of the six plan types; any other type stops deserialization with a
    ''' SerializationException, which MMLeggiDaFile catches and reports.
    ''' </summary>
    Private NotInheritable Class MMBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            ' throwOnError False turns an unknown name into Nothing, which matches none of the
            ' allowed types and reaches the throw.
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If t Is GetType(cl_BT_MM) OrElse t Is GetType(cl_BT_MM_Trade) OrElse t Is GetType(List(Of cl_BT_MM_Trade)) OrElse t Is GetType(cl_BT_MM_Trade()) OrElse t Is GetType(TipoPiano) OrElse t Is GetType(esitoScommessa) Then Return t
            Throw New System.Runtime.Serialization.SerializationException(typeName)
        End Function
    End Class
    Public eratopmost As Boolean

    ''' <summary>
    ''' Nothing until a plan is created in EditaPiano or read by ApriFileMM; every rebuild both
    ''' reads and writes it.
    ''' </summary>
    Private m_MM As cl_BT_MM
    ''' <summary>
    ''' Path of the current plan file. Empty means the plan has no file yet, which makes MMSalva
    ''' show the save dialog; the closing handler stores it in the INI.
    ''' </summary>
    Dim m_nomefile As String = ""
    ''' <summary>
    ''' True when there are no unsaved changes. It sets TSB_Salva.Enabled and decides whether
    ''' closing asks for confirmation.
    ''' </summary>
    Dim m_salvato As Boolean
    ''' <summary>
    ''' Grows by one each time a save dialog opens and numbers the default file name offered in it.
    ''' </summary>
    Dim newfilescount As Integer = 0

    ''' <summary>
    ''' SubItem indexes of the table. They rely on the order in which each rebuild adds sub-items
    ''' (step, odds, bankroll, stake, side, then five blanks), and ListMM_MouseDown uses them to
    ''' find the clicked column.
    ''' </summary>
    Dim COLONNAPASSO As Integer = 0
    Dim COLONNAQUOTA As Integer = 1
    Dim COLONNACASSAINI As Integer = 2
    Dim COLONNASTAKE As Integer = 3
    Dim COLONNALATO As Integer = 4
    Dim COLONNAESITO As Integer = 5
    Dim COLONNAPL As Integer = 6
    Dim COLONNACASSAFIN As Integer = 7
    Dim COLONNAPOSITIVI As Integer = 8
    Dim COLONNANEGATIVI As Integer = 9

    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        TSB_Copia.Image = My.Resources.RisorseBT._16_copy
        TSB_Salva.Image = My.Resources.RisorseBT._16_save
        TSB_Apri.Image = My.Resources.RisorseBT._16_open
        TSB_EliminaTrade.Image = My.Resources.RisorseBT._16_trash
        TSB_SalvaCN.Image = My.Resources.RisorseBT._16_save_as
        ' Starts as saved, so closing the form before any plan exists does not ask for
        ' confirmation.
        m_salvato = True

        ' Stays disabled until a rebuild finds more than one trade to delete from.
        TSB_EliminaTrade.Enabled = False
        'apri l'ultimo file di MM aperto
        Dim lastFilePath As String = leggiChiaveINI("MoneyManagement", "lastFile", "")
        ' Reopens the plan that was open when the form was last closed. The closing handler may
        ' have stored an empty path, and the length test skips that case.
        If lastFilePath.Length > 0 AndAlso System.IO.File.Exists(lastFilePath) Then
            ApriFileMM(lastFilePath)
            TSB_SalvaCN.Enabled = True
        End If
        'colori
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Handle, True)
            ApplicaSchemaColori(Me, Controls)
        End If

        'Hlp
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("n7g1qcN4TGnrHhLh+rcn2u==" &
                                               "MVpCeqVpcyVavC7sCruVePekEikee9DOADzooN+" &
                                               "xe8zj0m9nmUZ3akKKHMkIRA8DFzaTBFc14ghQ6KL" &
                                               "DXq5ZO5R3ePyzZ0d5O6XUQt2S6LD+cnm4RUHWv5" &
                                               "mGTAA48jmwxadXm08YliERomsD1/7dhAbl2ULAg" &
                                               "6v4tQkxwgwMevs=", API_KEY)
        Else
            Select Case ExchangeJurisdiction
                Case "IT"
                    HelpProvider1.HelpNamespace = AESD("ZKgljYjnyKctvJtgQVOFLQ==" &
                                                       "Owc+I7qXN5EsbM8tcuziF9j9" &
                                                       "iinnYkcml2Zl2BsMUCrfPE6Re5XLfWp4ZaMXy+ddGrmrPO" &
                                                       "zL9eusNLTvOOHojgFQCx3hCfrL7UpCO8Lc" &
                                                       "/4pq2GR4qxme5P5Omwh/guwl8" &
                                                       "/nlWKfgD2+AigUDpu9t3C==", API_KEY)
                Case "ES"
                    HelpProvider1.HelpNamespace = AESD("MveRQtFYi4gd/ZuFcrr2tO==" &
                                                       "xLE3/gqTMZlca/GwU3MCQuVwK2ZUPyCu5fEyT2w2XG7gFPtwC/dj+dmnA0rPK+Wa/" &
                                                       "yFjLKoHc7X2LRVz1vAXEW62eZ2de38In9jN/F87KCa/HSFrQp/M0RN9l+gBvbQbi" &
                                                       "Yxyn+mSFEVnBLwytKNSBQ==", API_KEY)
                Case "COM"
                    HelpProvider1.HelpNamespace = AESD("NpkUmreA2t51SHr4kqcy9c==" &
                                                       "qmIjAhbNID6Go3SotjMkT7Py4s3X1QOiJr0" &
                                                       "WSaNth1wLF8Bh+jIV4p/vHALgS5D8wvl5qK3" &
                                                       "jfvOzp4GWdRun/g2LM32bZT85vMvPJas4QfV" &
                                                       "7E6Va/H0FJwGJ/GKivNJ//qmkitJ8VSfhUQB" &
                                                       "xWGvksg==", API_KEY)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Single entry point for redrawing the plan. Every change to m_MM goes through here, and the
    ''' rebuild routines call it again after appending a trade. The new trade is pending, so that
    ''' nested call does not append again, and the recursion stops after one level.
    ''' </summary>
    Private Sub AggiornaTabella()
        Try
            Select Case m_MM.tipopiano
                Case TipoPiano.PERCENTUALEFISSACASSA
                    aggiornaTabella_PercCassa(False)
                Case TipoPiano.PERCENTUALECASSADIVQUOTA
                    aggiornaTabella_PercCassa(True)
                Case TipoPiano.ESITIPOSITIVISUTOTALI
                    aggiornaTabella_EPST()
                Case TipoPiano.RECUPEROPERDITE
                    aggiornaTabella_Recupero()
            End Select
        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ' Profit or loss of a settled trade on the given side; a win is net of commission.
    Private Function PLTrade(trade As cl_BT_MM_Trade, punta As Boolean) As Decimal
        ' Back win is stake*(quota-1), lay win is the backer's stake, and both lose the
        ' commission: stake 10 at 2.5 with 5% gives 10*1.5*0.95 = 14.25 on the back side and
        ' 10*0.95 = 9.5 on the lay side. A lay loss at 2.5 is -10*1.5 = -15.
        If trade.esito = esitoScommessa.POSITIVO Then
            Return If(punta, trade.stake * (trade.quota - 1), trade.stake) * (1 - (m_MM.commissione / 100))
        ElseIf trade.esito = esitoScommessa.NEGATIVO Then
            Return If(punta, -trade.stake, -trade.stake * (trade.quota - 1))
        End If
        ' Pending and error trades return zero, so they leave the bankroll unchanged.
        Return 0
    End Function

    ''' <summary>
    ''' Loss recovery. Each stake is the larger of two amounts: the stake that wins back the current
    ''' deficit from cassaini over eventi_recupero trades, and perc_stake percent of the working
    ''' bankroll. Example: cassaini 100, working 80, back at 2.0, eventi_recupero 4, no commission
    ''' gives 20/1/4 = 5; with perc_stake 2 the floor is 1.6, so the stake is 5.
    ''' </summary>
    Private Sub aggiornaTabella_Recupero()

        Try

            Dim cassalavoro As Decimal = m_MM.cassaini
            Dim cassafinale As Decimal = 0
            Dim neg As Integer = 0
            Dim pos As Integer = 0
            Dim cassaterminata As Boolean

            Dim statooperativo As Decimal
            Dim stakedastaketrading As Decimal
            Dim PL As Decimal

            ' The table is always rebuilt from the first trade, because each stake depends on the
            ' bankroll left by all the earlier ones.
            ListMM.Items.Clear()

            For i As Integer = 1 To m_MM.trades.Count

                Dim riga As ListViewItem

                ' Sub-item 0 is the 1-based step number; row index i-1 always matches trades(i-1),
                ' and the click handlers depend on that.
                riga = ListMM.Items.Add(i.ToString)
                riga.UseItemStyleForSubItems = False
                riga.SubItems.Add(m_MM.trades(i - 1).quota.ToString("#.##", BTNUMBERFORMAT))

                riga.SubItems.Add(cassalavoro.ToString("C2", BTNUMBERFORMAT))
                ' Placeholder for the stake column; it is filled in after the stake is computed
                ' below.
                riga.SubItems.Add("")
                If m_MM.trades(i - 1).punta = True Then
                    riga.SubItems.Add(My.Resources.RisorseBT.Pos_Trading_P)
                    riga.SubItems(COLONNALATO).BackColor = BTOptions.Colori.COLORESFONDOPUNTA
                Else
                    riga.SubItems.Add(My.Resources.RisorseBT.Pos_Trading_B)
                    riga.SubItems(COLONNALATO).BackColor = BTOptions.Colori.COLORESFONDOBANCA
                End If

                riga.SubItems(COLONNALATO).ForeColor = IdealTextColor(riga.SubItems(COLONNALATO).BackColor)

                ' Five blank cells create columns 5 to 9, so SetLVSubItem has cells to write into
                ' for outcome, P/L, final bankroll and the two counters.
                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")

                ' A deficit-based stake applies only while the bankroll is below the starting
                ' capital. A back stake is divided by quota-1 so that its net win covers the
                ' share; at odds 1 or with eventi_recupero 0 the division throws and the rebuild
                ' stops at this row.
                If m_MM.cassaini - cassalavoro > 0 Then
                    If m_MM.trades(i - 1).punta = True Then
                        statooperativo = Math.Round((m_MM.cassaini - cassalavoro) / (m_MM.trades(i - 1).quota - 1) / (m_MM.eventi_recupero) / (1 - (m_MM.commissione / 100)), 2)
                    Else
                        statooperativo = Math.Round((m_MM.cassaini - cassalavoro) / (m_MM.eventi_recupero) / (1 - (m_MM.commissione / 100)), 2)
                    End If
                Else
                    statooperativo = 0
                End If
                ' Percentage floor: bankroll 80 at 2% gives 1.6.
                stakedastaketrading = Math.Round(cassalavoro * m_MM.perc_stake / 100, 2)

                ' The computed stake is stored in the trade, so a saved file holds the stakes of
                ' its last rebuild.
                m_MM.trades(i - 1).stake = Math.Max(statooperativo, stakedastaketrading)
                SetLVSubItem(riga.SubItems(COLONNASTAKE), m_MM.trades(i - 1).stake.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                SetLVSubItem(riga.SubItems(COLONNAESITO), GetEnumDescriptionLoc(m_MM.trades(i - 1).esito), Nothing, Nothing, False)

                PL = PLTrade(m_MM.trades(i - 1), m_MM.trades(i - 1).punta)
                ' Pending trades show no P/L, although PLTrade's zero still feeds the bankroll
                ' columns.
                If m_MM.trades(i - 1).esito <> esitoScommessa.INDEFINITO Then
                    SetLVSubItem(riga.SubItems(COLONNAPL), PL.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(PL, False), True)
                End If

                cassafinale = cassalavoro + PL
                SetLVSubItem(riga.SubItems(COLONNACASSAFIN), cassafinale.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                ' Once any row reaches zero or below, the plan counts as ended for the rest of
                ' this rebuild, even if later rows recover.
                If cassafinale <= 0 Then
                    cassaterminata = True
                End If

                ' The running bankroll carries into the next row's cassa and stake.
                cassalavoro = cassalavoro + PL


                Select Case m_MM.trades(i - 1).esito
                    Case esitoScommessa.NEGATIVO
                        riga.SubItems(COLONNAESITO).BackColor = Color.LightCoral
                        riga.SubItems(COLONNAESITO).ForeColor = IdealTextColor(riga.BackColor)
                        neg += 1
                    Case esitoScommessa.POSITIVO
                        riga.SubItems(COLONNAESITO).BackColor = Color.LightGreen
                        riga.SubItems(COLONNAESITO).ForeColor = Color.Black
                        pos += 1
                End Select
                SetLVSubItem(riga.SubItems(COLONNAPOSITIVI), pos.ToString, Nothing, Nothing, False)
                SetLVSubItem(riga.SubItems(COLONNANEGATIVI), neg.ToString, Nothing, Nothing, False)
            Next

            'finiti gli eventi: aggiungi un trade aggiuntivo se possibile
            If Not cassaterminata Then
                ' The last row's outcome text is compared with the localized text of INDEFINITO.
                ' Once that row is settled, a new trade is appended with the average odds and the
                ' side of the previous trade.
                If ListMM.Items(ListMM.Items.Count - 1).SubItems(COLONNAESITO).Text <> GetEnumDescriptionLoc(esitoScommessa.INDEFINITO) Then
                    m_MM.trades.Add(New cl_BT_MM_Trade With {.quota = m_MM.quotamedia, .punta = m_MM.trades.Last.punta})
                    AggiornaTabella()
                End If
            Else
                ' A bold final bankroll marks the row where the plan ended.
                ListMM.Items(ListMM.Items.Count - 1).SubItems(COLONNACASSAFIN).Font = New Font(ListMM.Font, FontStyle.Bold)
            End If

            ' At least one trade must always stay in the plan.
            TSB_EliminaTrade.Enabled = m_MM.trades.Count > 1


            'descrizione piano
            TSSL_Descrizione.Text = My.Resources.RisorseBT.MM_Tipo_RecuperoPerdite & " | "
            TSSL_Descrizione.Text &= My.Resources.RisorseBT.Percentuale & ": " & m_MM.perc_stake.ToString & " %"

            'esito:
            If cassaterminata Then
                If cassafinale > 0 Then
                    TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_Successo
                Else
                    TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_Perdita
                End If
            Else
                TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_In_Corso
            End If

        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Fixed-percentage plans: the stake is perc_stake percent of the working bankroll, divided by
    ''' the odds when divquota is True. Example: bankroll 200 and 5% gives 10 on the back side, or
    ''' 10/2.5 = 4 at odds 2.5 with divquota. On the lay side the same amount goes to
    ''' getStakeXResponsabilita together with the odds.
    ''' </summary>
    Private Sub aggiornaTabella_PercCassa(divquota As Boolean)
        Try

            Dim cassalavoro As Decimal = m_MM.cassaini
            Dim cassafinale As Decimal = 0
            Dim neg As Integer = 0
            Dim pos As Integer = 0
            Dim cassaterminata As Boolean

            ListMM.Items.Clear()

            For i As Integer = 1 To m_MM.trades.Count

                Dim riga As ListViewItem

                riga = ListMM.Items.Add(i.ToString)
                riga.UseItemStyleForSubItems = False
                riga.SubItems.Add(m_MM.trades(i - 1).quota.ToString("#.##", BTNUMBERFORMAT))

                riga.SubItems.Add(cassalavoro.ToString("C2", BTNUMBERFORMAT))
                riga.SubItems.Add("")
                If m_MM.trades(i - 1).punta = True Then
                    riga.SubItems.Add(My.Resources.RisorseBT.Pos_Trading_P)
                    riga.SubItems(COLONNALATO).BackColor = BTOptions.Colori.COLORESFONDOPUNTA
                Else
                    riga.SubItems.Add(My.Resources.RisorseBT.Pos_Trading_B)
                    riga.SubItems(COLONNALATO).BackColor = BTOptions.Colori.COLORESFONDOBANCA
                End If

                riga.SubItems(COLONNALATO).ForeColor = IdealTextColor(riga.SubItems(COLONNALATO).BackColor)

                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")

                If divquota Then
                    ' Odds of zero or less cannot be divided by, so the trade is marked ERRORE and
                    ' keeps its previous stake; PLTrade then gives it zero P/L.
                    If m_MM.trades(i - 1).quota > 0 Then
                        If m_MM.trades(i - 1).punta = True Then
                            m_MM.trades(i - 1).stake = Math.Round(((cassalavoro * m_MM.perc_stake / 100) / m_MM.trades(i - 1).quota), 2)
                        Else
                            m_MM.trades(i - 1).stake = getStakeXResponsabilita(m_MM.trades(i - 1).quota, (cassalavoro * m_MM.perc_stake / 100) / m_MM.trades(i - 1).quota)
                        End If
                    Else
                        m_MM.trades(i - 1).esito = esitoScommessa.ERRORE
                    End If
                Else
                    ' Without divquota a back stake needs no odds; only the lay branch uses quota,
                    ' so only that branch checks it.
                    If m_MM.trades(i - 1).punta Then
                        'se punta va cosi
                        m_MM.trades(i - 1).stake = Math.Round((cassalavoro * m_MM.perc_stake / 100), 2)
                    Else
                        If m_MM.trades(i - 1).quota > 0 Then
                            'Calcola lo stake in base alla responsabilita finanziaria 
                            m_MM.trades(i - 1).stake = getStakeXResponsabilita(m_MM.trades(i - 1).quota, (cassalavoro * m_MM.perc_stake / 100))

                        Else
                            m_MM.trades(i - 1).esito = esitoScommessa.ERRORE
                        End If
                    End If
                End If

                SetLVSubItem(riga.SubItems(COLONNASTAKE), m_MM.trades(i - 1).stake.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                SetLVSubItem(riga.SubItems(COLONNAESITO), GetEnumDescriptionLoc(m_MM.trades(i - 1).esito), Nothing, Nothing, False)

                Dim PL As Decimal

                ' Each trade's own side is used, because in these plans the side can be switched
                ' row by row in ListMM_MouseDown.
                PL = PLTrade(m_MM.trades(i - 1), m_MM.trades(i - 1).punta)

                If m_MM.trades(i - 1).esito <> esitoScommessa.INDEFINITO Then
                    SetLVSubItem(riga.SubItems(COLONNAPL), PL.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(PL, False), True)
                End If

                cassafinale = cassalavoro + PL
                SetLVSubItem(riga.SubItems(COLONNACASSAFIN), cassafinale.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                ' Same end rule as loss recovery: bankroll at or below zero.
                If cassafinale <= 0 Then
                    cassaterminata = True
                End If

                cassalavoro = cassalavoro + PL


                Select Case m_MM.trades(i - 1).esito
                    Case esitoScommessa.NEGATIVO
                        riga.SubItems(COLONNAESITO).BackColor = Color.LightCoral
                        riga.SubItems(COLONNAESITO).ForeColor = IdealTextColor(riga.BackColor)
                        neg += 1
                    Case esitoScommessa.POSITIVO
                        riga.SubItems(COLONNAESITO).BackColor = Color.LightGreen
                        riga.SubItems(COLONNAESITO).ForeColor = Color.Black
                        pos += 1
                End Select
                SetLVSubItem(riga.SubItems(COLONNAPOSITIVI), pos.ToString, Nothing, Nothing, False)
                SetLVSubItem(riga.SubItems(COLONNANEGATIVI), neg.ToString, Nothing, Nothing, False)
            Next

            'finiti gli eventi: aggiungi un trade aggiuntivo se possibile
            If Not cassaterminata Then
                ' Same append rule as loss recovery: a settled last row gets a new trade with
                ' quotamedia and the last side.
                If ListMM.Items(ListMM.Items.Count - 1).SubItems(COLONNAESITO).Text <> GetEnumDescriptionLoc(esitoScommessa.INDEFINITO) Then
                    m_MM.trades.Add(New cl_BT_MM_Trade With {.quota = m_MM.quotamedia, .punta = m_MM.trades.Last.punta})
                    AggiornaTabella()
                End If
            Else
                ListMM.Items(ListMM.Items.Count - 1).SubItems(COLONNACASSAFIN).Font = New Font(ListMM.Font, FontStyle.Bold)
            End If

            TSB_EliminaTrade.Enabled = m_MM.trades.Count > 1

            'descrizione piano
            TSSL_Descrizione.Text = My.Resources.RisorseBT.MM_Tipo_PercFissaCassa
            ' The status text names the plan type in use and its percentage.
            If Not divquota Then
                TSSL_Descrizione.Text = My.Resources.RisorseBT.MM_Tipo_PercFissaCassa & " | "
            Else
                TSSL_Descrizione.Text = My.Resources.RisorseBT.MM_Tipo_PercCassaDivisoQuota & " | "
            End If
            TSSL_Descrizione.Text &= My.Resources.RisorseBT.Percentuale & ": " & m_MM.perc_stake.ToString & " %"

            'esito:
            If cassaterminata Then
                If cassafinale > 0 Then
                    TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_Successo
                Else
                    TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_Perdita
                End If
            Else
                TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_In_Corso
            End If


        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Plan that aims to win eventi_previsti of eventi_totali events on one fixed side. Before each
    ''' trade it takes the reciprocals of BINOM_ALMENO_X_IN_N for the wins still needed in the
    ''' events left, and for one fewer win in one fewer event; their relative difference, delta, is
    ''' the fraction of the bankroll to put at risk. The plan ends when the target is met, more
    ''' losses occur than allowed, the events run out, or the bankroll reaches zero.
    ''' </summary>
    Private Sub aggiornaTabella_EPST()
        Try

            Dim cassalavoro As Decimal = m_MM.cassaini
            Dim neg As Integer = 0
            Dim pos As Integer = 0
            Dim cassafinale As Decimal = 0
            Dim cassaterminata As Boolean
            ' Losses still allowed: totali 10 and previsti 6 leave 4.
            Dim eventi_restanti_prev As Integer = m_MM.eventi_totali - m_MM.eventi_previsti
            Dim eventi_restanti_tot As Integer = m_MM.eventi_totali

            ListMM.Items.Clear()

            For i As Integer = 1 To m_MM.trades.Count

                Dim riga As ListViewItem

                riga = ListMM.Items.Add(i.ToString)
                riga.UseItemStyleForSubItems = False
                riga.SubItems.Add(m_MM.trades(i - 1).quota.ToString("#.##", BTNUMBERFORMAT))
                riga.SubItems.Add(cassalavoro.ToString("C2", BTNUMBERFORMAT))
                riga.SubItems.Add("")
                If m_MM.punta = True Then
                    riga.SubItems.Add(My.Resources.RisorseBT.Pos_Trading_P)
                    riga.SubItems(COLONNALATO).BackColor = BTOptions.Colori.COLORESFONDOPUNTA
                Else
                    riga.SubItems.Add(My.Resources.RisorseBT.Pos_Trading_B)
                    riga.SubItems(COLONNALATO).BackColor = BTOptions.Colori.COLORESFONDOBANCA
                End If

                riga.SubItems(COLONNALATO).ForeColor = IdealTextColor(riga.SubItems(COLONNALATO).BackColor)

                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")
                riga.SubItems.Add("")


                ' Wins still needed. At the start limite equals eventi_previsti; after 2 wins and
                ' 1 loss of 10 with target 6, tot is 7 and prev is 3, so limite is 4 = 6-2.
                Dim limite As Integer = eventi_restanti_tot - eventi_restanti_prev
                Dim probalmeno As Decimal
                Dim probsotto As Decimal
                Dim probinferioreobiettivo As Decimal
                ' Chance that the chosen side wins, taken from the odds: 1/quota for back,
                ' 1-1/quota for lay; at 2.5 that is 0.4 or 0.6.
                If m_MM.punta = True Then
                    probsotto = 1 / m_MM.trades(i - 1).quota
                Else
                    probsotto = 1 - (1 / m_MM.trades(i - 1).quota)
                End If
                probalmeno = 1 / BINOM_ALMENO_X_IN_N(probsotto, limite, eventi_restanti_tot)
                ' The same reciprocal for the state after winning this trade: one fewer win
                ' needed, one fewer event left.
                probinferioreobiettivo = 1 / (BINOM_ALMENO_X_IN_N(probsotto, limite - 1, eventi_restanti_tot - 1))


                Dim delta As Decimal

                If probinferioreobiettivo > 0 Then
                    ' Example: probalmeno 2.5 and probinferioreobiettivo 2 give delta 0.25. With
                    ' bankroll 100, a back at 3.0 stakes 100*0.25/2 = 12.5, so a win adds 25% of
                    ' the bankroll; a lay stakes 25, so its loss-free win is 25.
                    delta = (probalmeno - probinferioreobiettivo) / probinferioreobiettivo

                    If m_MM.punta = True Then
                        m_MM.trades(i - 1).stake = Math.Round((cassalavoro * delta / (m_MM.trades(i - 1).quota - 1)), 2)
                    Else
                        m_MM.trades(i - 1).stake = Math.Round((cassalavoro * delta), 2)
                    End If

                    ' Grossing up for commission comes after rounding, so 12.5 at 5% becomes
                    ' 13.1578..., which is stored unrounded.
                    m_MM.trades(i - 1).stake = m_MM.trades(i - 1).stake / (1 - (m_MM.commissione / 100))

                    ' The stake can never exceed the bankroll on hand.
                    If m_MM.trades(i - 1).stake > cassalavoro Then
                        m_MM.trades(i - 1).stake = cassalavoro
                    End If

                    ' A stake of 0.01 or less cannot be placed; the row is flagged ERRORE and a
                    ' message box is shown each time the table is rebuilt.
                    If m_MM.trades(i - 1).stake <= 0.01 Then
                        MsgBox(My.Resources.RisorseBT.MM_StakeBasso, MsgBoxStyle.Critical, My.Resources.RisorseBT.Errore)
                        m_MM.trades(i - 1).esito = esitoScommessa.ERRORE
                    End If
                End If
                SetLVSubItem(riga.SubItems(COLONNASTAKE), m_MM.trades(i - 1).stake.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                SetLVSubItem(riga.SubItems(COLONNAESITO), GetEnumDescriptionLoc(m_MM.trades(i - 1).esito), Nothing, Nothing, False)

                Dim PL As Decimal

                ' Every row uses the plan-level side, which is why ListMM_MouseDown does not let
                ' the side be switched for this plan type.
                PL = PLTrade(m_MM.trades(i - 1), m_MM.punta)
                If m_MM.trades(i - 1).esito <> esitoScommessa.INDEFINITO Then
                    SetLVSubItem(riga.SubItems(COLONNAPL), PL.ToString("C2", BTNUMBERFORMAT), Nothing, getColorFromDecimal(PL, False), True)
                End If

                cassafinale = cassalavoro + PL
                SetLVSubItem(riga.SubItems(COLONNACASSAFIN), cassafinale.ToString("C2", BTNUMBERFORMAT), Nothing, Nothing, False)
                If cassafinale <= 0 Then
                    cassaterminata = True
                End If
                ' Each row uses up one event, whatever its outcome; after eventi_totali rows the
                ' plan has ended.
                eventi_restanti_tot -= 1
                If eventi_restanti_tot = 0 Then cassaterminata = True
                cassalavoro = cassalavoro + PL
                Select Case m_MM.trades(i - 1).esito
                    Case esitoScommessa.NEGATIVO
                        riga.SubItems(COLONNAESITO).BackColor = Color.LightCoral
                        riga.SubItems(COLONNAESITO).ForeColor = IdealTextColor(riga.BackColor)
                        neg += 1
                        ' Only a loss uses up the loss allowance; going below zero means the
                        ' target can no longer be reached, and the check after the Select ends the
                        ' plan.
                        eventi_restanti_prev -= 1
                    Case esitoScommessa.POSITIVO
                        riga.SubItems(COLONNAESITO).BackColor = Color.LightGreen
                        riga.SubItems(COLONNAESITO).ForeColor = Color.Black
                        pos += 1
                    Case esitoScommessa.ERRORE
                        riga.SubItems(COLONNAESITO).BackColor = Color.Red
                        riga.SubItems(COLONNAESITO).ForeColor = IdealTextColor(riga.BackColor)
                End Select

                If eventi_restanti_prev < 0 Then cassaterminata = True

                SetLVSubItem(riga.SubItems(COLONNAPOSITIVI), pos.ToString, Nothing, Nothing, False)
                SetLVSubItem(riga.SubItems(COLONNANEGATIVI), neg.ToString, Nothing, Nothing, False)

                'caso di targer raggiunto: (l'obiettivo qua è vinciamo sempre almeno prev eventi...
                If pos = m_MM.eventi_previsti Then cassaterminata = True

            Next

            'finiti gli eventi: aggiungi un trade aggiuntivo se possibile
            If Not cassaterminata Then
                ' Unlike the other plans, this tests the trade's own outcome and appends nothing
                ' after an ERRORE row. The new trade gets no side, because the side comes from
                ' m_MM.punta.
                If m_MM.trades.Last.esito <> esitoScommessa.INDEFINITO And m_MM.trades.Last.esito <> esitoScommessa.ERRORE Then
                    m_MM.trades.Add(New cl_BT_MM_Trade With {.quota = m_MM.quotamedia})
                    AggiornaTabella()
                End If
            Else
                ListMM.Items(ListMM.Items.Count - 1).SubItems(COLONNACASSAFIN).Font = New Font(ListMM.Font, FontStyle.Bold)
            End If

            TSB_EliminaTrade.Enabled = m_MM.trades.Count > 1

            'descrizione piano
            TSSL_Descrizione.Text = My.Resources.RisorseBT.MM_Tipo_EsitiPosEsitiTot & " | " & My.Resources.RisorseBT.Lato & ": " & IIf(m_MM.punta = True, My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, My.Resources.RisorseBT.STRTG_tipoLato_BANCA) & " | " & String.Format(My.Resources.RisorseBT.MM_Indovinati_totali, m_MM.eventi_previsti.ToString, m_MM.eventi_totali.ToString)

            'esito:
            If cassaterminata Then
                If cassafinale > 0 Then
                    TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_Successo
                Else
                    TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_Perdita
                End If
            Else
                TSSL_Descrizione.Text &= " | " & My.Resources.RisorseBT.MM_Piano_In_Corso
            End If

        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_Apri_Click(sender As Object, e As EventArgs) Handles TSB_Apri.Click
        MMApri()
    End Sub

    ''' <summary>
    ''' Opens the dialog in the MoneyManagement subfolder of the shared files folder when it exists,
    ''' otherwise in the shared folder itself.
    ''' </summary>
    Private Sub MMApri()
        Try

            If IO.Directory.Exists(GLOBAL_cartellafilescomuni & "MoneyManagement") Then
                OpenFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni & "MoneyManagement"
            Else
                OpenFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni
            End If

            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = My.Resources.RisorseBT.File_Money_Management
            OpenFileDialog1.DefaultExt = "mmp"

            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim nomefile As String = OpenFileDialog1.FileName
                If nomefile.Length > 0 Then
                    If IO.File.Exists(nomefile) Then
                        ApriFileMM(nomefile)
                        ' Editing is enabled once a chosen file exists.
                        TSB_Edit.Enabled = True
                    End If
                End If
            End If


        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Replaces m_MM only when the read succeeds, so a file that cannot be read leaves the current
    ''' plan and its file name as they were.
    ''' </summary>
    Private Function ApriFileMM(filename As String) As Boolean
        Try
            Dim MM_Letta As cl_BT_MM = MMLeggiDaFile(filename)
            If MM_Letta Is Nothing = False Then
                m_nomefile = filename
                m_MM = MM_Letta
                AggiornaTabella()
                ' The plan is marked saved after the rebuild, so a trade that the rebuild appends
                ' does not count as an unsaved change.
                m_salvato = True
                TSB_Salva.Enabled = Not m_salvato
                TSB_SalvaCN.Enabled = True
                Text = "Money Management - " & System.IO.Path.GetFileName(m_nomefile)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function

    Private Function MMLeggiDaFile(nomefile As String) As cl_BT_MM
        Try
            ' The binder limits which types the stream may bind to, and a rejected type raises an
            ' exception that is caught below.
            Dim serial As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            serial.Binder = New MMBinder
            ' FileMode.Open throws if the file is missing; the catch block shows the message and
            ' returns Nothing.
            Using archimm As New IO.FileStream(nomefile, IO.FileMode.Open, IO.FileAccess.Read)

                Dim mm As New cl_BT_MM

                If System.IO.File.Exists(nomefile) Then
                    'rewind necessario altrimenti si trova con un bel file mm serializzato di 0 bytes
                    archimm.Position = 0
                    mm = DirectCast(serial.Deserialize(archimm), cl_BT_MM)
                    Return mm
                Else
                    Return Nothing
                End If
            End Using
        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Resources.RisorseBT.Errore)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' FileMode.Create truncates an existing file, and BinaryFormatter writes the whole plan
    ''' object. On failure the message is shown and False is returned, so MMSalva keeps the previous
    ''' name and saved state.
    ''' </summary>
    Private Function MMSalvaSuFile(nomefile As String, ByRef mm As cl_BT_MM) As Boolean
        Try
            Dim serial As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Using archimm As New IO.FileStream(nomefile, IO.FileMode.Create, IO.FileAccess.Write)
                serial.Serialize(archimm, mm)
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Resources.RisorseBT.Errore)
            Return False
        End Try
    End Function

    Private Sub TSB_OnTop_Click(sender As Object, e As EventArgs) Handles TSB_OnTop.Click
        ' The window's always-on-top state follows the button's checked state.
        TopMost = TSB_OnTop.Checked
    End Sub

    ''' <summary>
    ''' Creates a new plan (nuovo True) or edits the current one through frmMMEdit. When editing,
    ''' the plan type is locked and the trades are kept; the rebuild then recomputes every stake
    ''' with the new parameters.
    ''' </summary>
    Private Sub EditaPiano(nuovo As Boolean)

        Try
            Dim ed As New frmMMEdit

            With ed.CmbTipoPIano
                ' Items are added in TipoPiano order, so the selected index can be stored as the
                ' plan type.
                .Items.Add(My.Resources.RisorseBT.MM_Tipo_Indefinito)
                .Items.Add(My.Resources.RisorseBT.MM_Tipo_PercFissaCassa)
                .Items.Add(My.Resources.RisorseBT.MM_Tipo_PercCassaDivisoQuota)
                .Items.Add(My.Resources.RisorseBT.MM_Tipo_EsitiPosEsitiTot)
                .Items.Add(My.Resources.RisorseBT.MM_Tipo_RecuperoPerdite)
                .SelectedIndex = 0
            End With

            If nuovo = False Then
                ed.CmbTipoPIano.SelectedIndex = m_MM.tipopiano
                ' Index 0 of CmbLato is back, index 1 is lay; this matches how punta is read back
                ' below.
                ed.CmbLato.SelectedIndex = IIf(m_MM.punta = True, 0, 1)
                ed.CmbTipoPIano.Enabled = False
                ed.Nud_Capitale.Value = m_MM.cassaini
                ' The odds are chosen by formatted text, so this string must match an item of
                ' DUD_Quota.
                ed.DUD_Quota.SelectedItem = m_MM.quotamedia.ToString("#.##", BTNUMBERFORMAT)
                ed.NUD_EP.Value = m_MM.eventi_previsti
                ed.NUD_ET.Value = m_MM.eventi_totali
                ed.NUD_Perc_Stake.Value = m_MM.perc_stake
                ed.NUD_NRecupero.Value = m_MM.eventi_recupero
                ed.NUD_CommPerc.Value = m_MM.commissione

            End If

            ed.ShowDialog()

            If ed.DialogResult = Windows.Forms.DialogResult.OK Then

                If nuovo Then m_MM = New cl_BT_MM

                ' CmbTipoPIano's selected index is stored as the enum value.
                m_MM.tipopiano = ed.CmbTipoPIano.SelectedIndex
                m_MM.commissione = ed.NUD_CommPerc.Value
                m_MM.eventi_previsti = ed.NUD_EP.Value
                m_MM.eventi_totali = ed.NUD_ET.Value
                m_MM.cassaini = ed.Nud_Capitale.Value
                m_MM.quotamedia = CDec(ed.DUD_Quota.SelectedItem)
                m_MM.perc_stake = ed.NUD_Perc_Stake.Value
                m_MM.eventi_recupero = ed.NUD_NRecupero.Value
                m_MM.punta = If(ed.CmbLato.SelectedIndex = 0, True, False)
                If nuovo Then

                    ' A new plan starts with one pending trade at the chosen odds and side, so the
                    ' rebuild has a row to show.
                    m_MM.trades.Add(New cl_BT_MM_Trade With {.quota = ValoreDecDaTXT(CStr(ed.DUD_Quota.SelectedItem)), .punta = ed.CmbLato.SelectedIndex = 0})
                    Me.Text = "Money Management - " & My.Resources.RisorseBT.File_non_salvato
                    m_nomefile = ""
                    m_salvato = True
                    TSB_Salva.Enabled = False
                End If

                TSB_Edit.Enabled = True
                AggiornaTabella()

                If ListMM.Items.Count > 0 Then
                    ListMM.Items(ListMM.Items.Count - 1).Selected = True
                    ListMM.Select()
                End If

                ' Any confirmed edit, including a brand new plan, counts as an unsaved change.
                m_salvato = False
                TSB_Salva.Enabled = Not m_salvato
                TSB_SalvaCN.Enabled = True

            End If

        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_Nuovo_Click(sender As Object, e As EventArgs) Handles TSB_Nuovo.Click
        EditaPiano(True)
    End Sub

    Private Sub TSB_Salva_Click(sender As Object, e As EventArgs) Handles TSB_Salva.Click
        MMSalva(False)
    End Sub

    ''' <summary>
    ''' Asks for a file name when saving under a new name or when the plan has never been saved, and
    ''' otherwise overwrites the current file. The file name, the saved flag and the title change
    ''' only when the write succeeds.
    ''' </summary>
    Private Sub MMSalva(ConNome As Boolean)
        Try
            Dim salvato As Boolean
            Dim nomecostruito As String = ""
            Dim approved As Boolean

            If ConNome Or m_nomefile.Length = 0 Then
                newfilescount += 1
                ' Same start folder rule as the open dialog.
                If IO.Directory.Exists(GLOBAL_cartellafilescomuni & "MoneyManagement") Then SaveFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni & "MoneyManagement" Else SaveFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni
                SaveFileDialog1.FileName = String.Format(My.Resources.RisorseBT.MM_New_File, newfilescount.ToString)
                SaveFileDialog1.Filter = My.Resources.RisorseBT.File_Money_Management
                SaveFileDialog1.DefaultExt = "mmp"
                If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    nomecostruito = SaveFileDialog1.FileName
                    approved = True
                Else
                    approved = False
                End If
            Else
                nomecostruito = m_nomefile
                approved = True
            End If
            If approved Then
                salvato = MMSalvaSuFile(nomecostruito, m_MM)
                If salvato Then
                    m_nomefile = nomecostruito
                    m_salvato = True
                    TSB_Salva.Enabled = Not m_salvato
                    Me.Text = "Money Management - " & System.IO.Path.GetFileName(nomecostruito)
                End If
            End If
        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub frmMM_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' With unsaved changes, answering No cancels the close and keeps the form open; Yes goes
        ' on to close.
        If m_salvato = False Then
            Dim ris As MsgBoxResult = MsgBox(My.Resources.RisorseBT.MM_Non_Salvata, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text)
            If ris = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Stores the path even when it is empty, so the next start opens a plan only if one had
        ' been saved.
        scriviChiaveINI("MoneyManagement", "lastFile", m_nomefile)
        ' The close is always cancelled and the form hidden, so the same instance and its plan are
        ' kept for the next time the form is shown.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub ListMM_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles ListMM.DrawItem
        ' Items and sub-items keep default drawing; only the column headers are drawn by the
        ' shared routine.
        e.DrawDefault = True
    End Sub

    Private Sub ListMM_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListMM.DrawSubItem
        e.DrawDefault = True
    End Sub

    Private Sub ListMM_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles ListMM.DrawColumnHeader
        ' Passes the column's display index, so headers draw correctly after columns are
        ' reordered.
        BT_LV_DrawColumnHeader(sender, e, sender.Columns(e.ColumnIndex).DisplayIndex)
    End Sub

    Private Sub TSB_EsitoPositivo_Click(sender As Object, e As EventArgs) Handles TSB_EsitoPositivo.Click
        Try

            ' Works only with exactly one selected row whose outcome cell is not empty.
            If ListMM.SelectedItems.Count = 1 Then
                If Not ListMM.SelectedItems(0).SubItems(COLONNAESITO).Text = "" Then
                    Dim i As Integer = ListMM.SelectedItems(0).Index

                    ' Row index equals trade index, because each rebuild adds one row per trade in
                    ' order.
                    m_MM.trades(ListMM.SelectedItems(0).Index).esito = esitoScommessa.POSITIVO

                    m_salvato = False
                    TSB_Salva.Enabled = Not m_salvato


                    ' Rebuilding may append a new trade, so after settling the last row there is a
                    ' next row to select.
                    AggiornaTabella()

                    ' Moves the selection down one row so that outcomes can be entered one after
                    ' another.
                    If i + 1 < ListMM.Items.Count Then
                        ListMM.Items(i + 1).Selected = True
                        ListMM.Select()
                    End If
                End If
            End If

        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the positive-outcome handler, but it marks the selected trade NEGATIVO.
    ''' </summary>
    Private Sub TSB_EliminaTrade_Click(sender As Object, e As EventArgs) Handles TSB_EsitoNegativo.Click
        Try

            If ListMM.SelectedItems.Count = 1 Then
                If Not ListMM.SelectedItems(0).SubItems(COLONNAESITO).Text = "" Then
                    Dim i As Integer = ListMM.SelectedItems(0).Index

                    m_MM.trades(ListMM.SelectedItems(0).Index).esito = esitoScommessa.NEGATIVO

                    m_salvato = False
                    TSB_Salva.Enabled = Not m_salvato


                    AggiornaTabella()

                    If i + 1 < ListMM.Items.Count Then
                        ListMM.Items(i + 1).Selected = True
                        ListMM.Select()
                    End If
                End If
            End If

        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TSB_Edit_Click(sender As Object, e As EventArgs) Handles TSB_Edit.Click
        EditaPiano(False)
    End Sub

    Private Sub TSB_EliminaTrade_Click_1(sender As Object, e As EventArgs) Handles TSB_EliminaTrade.Click
        Try
            If Not m_MM Is Nothing Then
                If m_MM.trades.Count > 1 Then

                    ' Removes the last trade and sets the new last one back to pending. Otherwise
                    ' the rebuild would see a settled last row and append a trade again at once,
                    ' so deleting also undoes the last outcome.
                    m_MM.trades.Remove(m_MM.trades.Last)

                    m_MM.trades.Last.esito = esitoScommessa.INDEFINITO

                    AggiornaTabella()
                    m_salvato = False
                    TSB_Salva.Enabled = Not m_salvato

                    If ListMM.Items.Count > 0 Then
                        ListMM.Items(ListMM.Items.Count - 1).Selected = True
                        ListMM.Select()
                    End If

                End If
            End If
        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub ListMM_MouseDown(sender As Object, e As MouseEventArgs) Handles ListMM.MouseDown
        Try
            ' The hit test finds which cell was clicked; clicks outside any row return at once.
            Dim info As ListViewHitTestInfo = sender.HitTest(e.X, e.Y)

            If info.Item Is Nothing Then Exit Sub

            If info.Item.Index > -1 Then

                ' A click on the odds cell opens the odds editor. Clearing ERRORE after new odds
                ' lets that trade be computed again.
                If info.SubItem Is info.Item.SubItems(COLONNAQUOTA) Then
                    'quota
                    Dim edquota As New frmMMQuota
                    edquota.DUD_Quota.SelectedItem = m_MM.trades(info.Item.Index).quota.ToString("#.##", BTNUMBERFORMAT)
                    edquota.ShowDialog()
                    If edquota.DialogResult = Windows.Forms.DialogResult.OK Then
                        m_MM.trades(info.Item.Index).quota = ValoreDecDaTXT(CStr(edquota.DUD_Quota.SelectedItem))
                        If m_MM.trades(info.Item.Index).esito = esitoScommessa.ERRORE Then
                            m_MM.trades(info.Item.Index).esito = esitoScommessa.INDEFINITO
                        End If
                        AggiornaTabella()
                        m_salvato = False
                        TSB_Salva.Enabled = Not m_salvato
                    End If
                ElseIf info.SubItem Is info.Item.SubItems(COLONNALATO) Then
                    'lato
                    If m_MM.tipopiano = TipoPiano.PERCENTUALEFISSACASSA Or m_MM.tipopiano = TipoPiano.PERCENTUALECASSADIVQUOTA Or m_MM.tipopiano = TipoPiano.RECUPEROPERDITE Then
                        m_MM.trades(info.Item.Index).punta = Not m_MM.trades(info.Item.Index).punta
                        AggiornaTabella()
                        m_salvato = False
                        TSB_Salva.Enabled = Not m_salvato
                    End If
                End If

            End If

        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles TSB_SalvaCN.Click
        MMSalva(True)
    End Sub

    ''' <summary>
    ''' Copies the table as tab-separated text: one header line, then one line per row. Each cell is
    ''' followed by a tab, including the last one, and each line ends with CRLF.
    ''' </summary>
    Private Sub TSB_Copia_Click(sender As Object, e As EventArgs) Handles TSB_Copia.Click
        Try

            Dim output As String = ""

            For Each colheader As ColumnHeader In ListMM.Columns
                output &= colheader.Text & vbTab
            Next

            output &= vbCrLf

            For Each item As ListViewItem In ListMM.Items
                For Each subitem As ListViewItem.ListViewSubItem In item.SubItems
                    output &= subitem.Text & vbTab
                Next
                output &= vbCrLf
            Next

            Clipboard.SetText(output)

        Catch ex As Exception
            Dim currentMethodInfo = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramInfoList = currentMethodInfo.GetParameters()
            String.Format("{0}.{1}({2})", currentMethodInfo.ReflectedType.FullName, currentMethodInfo.Name, String.Join(",", paramInfoList.Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub ToolStripSeparator1_Paint(sender As Object, e As PaintEventArgs) Handles ToolStripSeparator1.Paint
        ' In the dark theme the separator is filled with its back colour, and a vertical line is
        ' drawn down its middle from 4 pixels below the top to 8 pixels above the bottom.
        If GLOB_ISTEMASCURO Then
            Using br As New SolidBrush(sender.backcolor)
                e.Graphics.FillRectangle(br, e.ClipRectangle)
            End Using
            e.Graphics.DrawLine(temaSelezionato.menuItemSeparator, CInt(e.ClipRectangle.Width / 2), 4, CInt(e.ClipRectangle.Width / 2), e.ClipRectangle.Height - 8)
        End If
    End Sub

    Private Sub frmMM_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' In the dark theme the list area outside the header is redrawn on resize and on first
        ' show.
        If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(ListMM)
    End Sub

    Private Sub frmMM_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If GLOB_ISTEMASCURO Then forzaRidisegnoOltreHeader(ListMM)
    End Sub

End Class
