' Shows a runner's catalogue metadata in a list window, places strategies loaded from file into
' executor slots, keeps tagged strategy orders, and reports on the slots. A strategy goes from
' ApplicaImmStrategia to ApplicaEdEseguiStrat as a clone. That function first rejects a duplicate,
' then takes the requested slot, else the first empty slot, else a stopped slot if replacement is
' allowed. EsecutoriStrategia is the shared executor list, and slot numbers are one-based: slot n
' is EsecutoriStrategia(n - 1). The subscribe and unsubscribe helpers attach and detach the same
' eight handlers, so they should be called in pairs.
Imports System.Data.Common
Imports System.Security.Cryptography
Imports System.Web
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports SyriRen.clsBTMercato
Imports SyriRen.clsEsecutoreStrat
Imports SyriRen.modMain

Partial Public Class clsBTMercato



    ''' <summary>
    ''' Builds a two-column label/value list for the runner at BTRunner(idBTR). The Catch swallows
    ''' every error, so a failure before Show leaves no window at all.
    ''' </summary>
    Public Sub ShowHorseDetail(ByVal idBTR As Integer)
        Try
            Dim oFF As cl_ricevitoreRIS = Nothing
            Dim frm As frmGenericList = New frmGenericList(oFF)
            With frm
                .FormBorderStyle = FormBorderStyle.Sizable
                .TopMost = True
                .modoHorseProperties = True
                .TSBRipristina.Visible = False
                .ToolStripSeparator7.Visible = False
                .ToolStrip1.Visible = False
                .ListView1.Dock = DockStyle.Fill
                .Text = BTRunner(idBTR).selectionNameWH
                .Width = 750 : .Height = 520
                .ListView1.Columns.Add("", 250)
                .ListView1.Columns.Add("", 300)
                .ListView1.HeaderStyle = ColumnHeaderStyle.None
                ' The icon is set only when the pettorine array exists and holds an entry for this
                ' runner; otherwise the form keeps its default icon.
                If pettorine IsNot Nothing Then
                    If pettorine(idBTR) IsNot Nothing Then
                        .ShowIcon = True : .Icon =
                         IconaDaImmagine(pettorine(idBTR))
                    End If
                End If

                ' idB0SuMarketCat locates the runner in btMarketcatalogue.runners. If that entry
                ' or its metadata is missing, the window still opens with an empty list.
                Dim idRunner As Integer = BTRunner(idBTR).idB0SuMarketCat
                With btMarketcatalogue
                    If .runners(idRunner) IsNot Nothing AndAlso .runners(idRunner).metadata IsNot Nothing Then
                        With .runners(idRunner).metadata
                            Dim its As ListViewItem
                            its = frm.ListView1.Items.Add("Cloth Number") : its.SubItems.Add(.CLOTH_NUMBER)
                            its = frm.ListView1.Items.Add("Stall Number") : its.SubItems.Add(.STALL_DRAW)
                            its = frm.ListView1.Items.Add("Age") : its.SubItems.Add(.AGE)
                            its = frm.ListView1.Items.Add("Horse recent form") : its.SubItems.Add(.FORM)
                            its = frm.ListView1.Items.Add("Country in wich the horse was born") : its.SubItems.Add(.BRED)
                            its = frm.ListView1.Items.Add("Weight") : its.SubItems.Add(.WEIGHT_VALUE & " " & .WEIGHT_UNITS)
                            its = frm.ListView1.Items.Add("Sex Type") : its.SubItems.Add(.SEX_TYPE)
                            its = frm.ListView1.Items.Add("Official Rating") : its.SubItems.Add(.OFFICIAL_RATING)
                            its = frm.ListView1.Items.Add("Adjusted Rating") : its.SubItems.Add(.ADJUSTED_RATING)
                            its = frm.ListView1.Items.Add("Days since last run") : its.SubItems.Add(.DAYS_SINCE_LAST_RUN)
                            its = frm.ListView1.Items.Add("Bred") : its.SubItems.Add(.BRED)
                            its = frm.ListView1.Items.Add("Wearing") : its.SubItems.Add(.WEARING)

                            its = frm.ListView1.Items.Add("Trainer Name") : its.SubItems.Add(.TRAINER_NAME)
                            its = frm.ListView1.Items.Add("Owner Name") : its.SubItems.Add(.OWNER_NAME)
                            its = frm.ListView1.Items.Add("Jockey Name") : its.SubItems.Add(.JOCKEY_NAME)
                            its = frm.ListView1.Items.Add("Jockey Claim") : its.SubItems.Add(.JOCKEY_CLAIM)
                            its = frm.ListView1.Items.Add("Colour Type") : its.SubItems.Add(.COLOUR_TYPE)
                            its = frm.ListView1.Items.Add("Jockey Silk") : its.SubItems.Add(.COLOURS_DESCRIPTION)

                            its = frm.ListView1.Items.Add("Sire Name") : its.SubItems.Add(.SIRE_NAME)
                            its = frm.ListView1.Items.Add("Sire Bred") : its.SubItems.Add(.SIRE_BRED)
                            its = frm.ListView1.Items.Add("Dam Name") : its.SubItems.Add(.DAM_NAME)
                            its = frm.ListView1.Items.Add("Dam Sire Name") : its.SubItems.Add(.DAMSIRE_NAME)
                            its = frm.ListView1.Items.Add("Dam Sire Bred") : its.SubItems.Add(.DAMSIRE_BRED)

                            its = frm.ListView1.Items.Add("Forecast Price")
                            ' Converts fractional forecast odds to decimal as numerator /
                            ' denominator + 1. For example, 5/2 gives 2.5 + 1 = 3.5, shown as
                            ' "3.5". VB's / on integers returns a Double, so the fraction is not
                            ' truncated. A zero denominator leaves the cell empty instead of
                            ' dividing by zero.
                            If BTCint(.FORECASTPRICE_DENOMINATOR) > 0 Then
                                its.SubItems.Add((BTCint(.FORECASTPRICE_NUMERATOR) / BTCint(.FORECASTPRICE_DENOMINATOR) + 1).ToString("###.##", BTNUMBERFORMAT))
                            Else
                                its.SubItems.Add("")
                            End If
                        End With
                    End If
                End With

                ' Runs after every row is added, so the widths fit the actual contents and replace
                ' the initial 250 and 300 pixel widths.
                .ListView1.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)

                .Show()
                ' The dark-theme redraw is requested only after the form is shown.
                If GLOB_ISTEMASCURO Then
                    Call forzaRidisegnoOltreHeader(.ListView1)
                End If
            End With

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the strategy file and switches market monitoring on if it was off. It then applies a
    ''' clone, so the slot gets the object returned by Clone rather than the loaded one. The call
    ''' always asks ApplicaEdEseguiStrat to run the strategy, with messages shown.
    ''' </summary>
    Public Sub ApplicaImmStrategia(ByVal slot As Integer, ByVal nomefile As String, ByVal iBTR As Integer, ByVal seslotfermosostituisci As Boolean)
        Try
            Dim strategiaDaApplicare As clStrategia = LeggiStrategiaDaFile(nomefile)
            If strategiaDaApplicare IsNot Nothing Then
                If Not monitor Then
                    monitor = True
                    GLOB_PrenotaNotificaVarMercMonitor = True
                End If
                Dim strategiaClonata As clStrategia = CType(strategiaDaApplicare.Clone(), clStrategia)
                With strategiaClonata
                    ' A start selection is recorded only for a real runner index and a strategy
                    ' that needs one; otherwise both fields are zeroed. These values take part in
                    ' the duplicate check in ApplicaEdEseguiStrat.
                    If iBTR > 0 AndAlso .StrategiaRichiedeStartDaSelezione Then
                        .ESEC_StartSelectionId = BTRunner(iBTR).selectionId
                        .ESEC_StartSelectionHandicap = BTRunner(iBTR).handicap
                    Else
                        .ESEC_StartSelectionId = 0
                        .ESEC_StartSelectionHandicap = 0
                    End If
                    Dim res As Integer = ApplicaEdEseguiStrat(slot, strategiaClonata, True, seslotfermosostituisci, True, False)
                    ' Resubscription happens here on success because ApplicaEdEseguiStrat returns
                    ' early from every successful branch, before reaching its own resubscribe
                    ' code.
                    If res > 0 Then
                        If BTOptions.Betfair.modoESA AndAlso GLOB_PrenotaSottoscrizioneESA Then
                            Call ResubscribeMarkets()
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Appends without checking for duplicates, so the same bet id and tag can be stored more than
    ''' once.
    ''' </summary>
    Public Sub AddOrdineTaggato(idBF As String, tag As String, quota As Decimal)
        m_ordiniStratTaggati.Add(New clPiazzateStrat With {.BetID = idBF, .tag = tag, .quota = quota})
    End Sub

    ''' <summary>
    ''' Concatenates the tags of every entry whose price equals quota exactly, each followed by a
    ''' newline. For example, two orders at 2.5 tagged A and B give "A" newline "B" newline. No
    ''' match gives "".
    ''' </summary>
    Public Function getTagOrdine(quota As Decimal) As String
        Try
            Dim s As String = ""
            For Each tg In m_ordiniStratTaggati.FindAll(Function(p) p.quota = quota)
                s &= tg.tag & vbNewLine
            Next
            Return s
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the price of the first entry matching both bet id and tag, or 0 when none matches.
    ''' Return Nothing in a Decimal function also yields 0, so an error and a miss look the same.
    ''' </summary>
    Public Function ceOrdineTaggato(betid As String, tag As String) As Decimal
        Try
            If m_ordiniStratTaggati.Find(Function(p) p.BetID = betid AndAlso p.tag = tag) IsNot Nothing Then
                Return m_ordiniStratTaggati.Find(Function(p) p.BetID = betid AndAlso p.tag = tag).quota
            Else
                Return 0
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


#Region "ESECUZIONE AUTOMATICA STRATEGIE IN BACKGROUND"


    ''' <summary>
    ''' Counts executors whose StatoStrategia is True; on error, Nothing converts to 0.
    ''' </summary>
    Public Function contastrategiePLAY() As Integer
        Try
            Return EsecutoriStrategia.FindAll(Function(p) p.StatoStrategia).Count
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Counts executors whose StatoStrategia is False, without checking whether a strategy is
    ''' loaded in them.
    ''' </summary>
    Public Function contastrategieSTOP() As Integer
        Try
            Return EsecutoriStrategia.FindAll(Function(p) p.StatoStrategia = False).Count
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' With soloinesec True, checks for any running executor; otherwise, for any executor holding a
    ''' strategy. Errors give False.
    ''' </summary>
    Public Function HaStrategiaApplicata(Optional soloinesec As Boolean = False) As Boolean
        Try
            If soloinesec Then
                Return EsecutoriStrategia.Any(Function(p) p.StatoStrategia = True)
            Else
                Return EsecutoriStrategia.Any(Function(p) p.Strategia(False) IsNot Nothing)
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns -1 for a duplicate, the one-based slot used on success, or 0 when nothing is placed.
    ''' An exception also gives 0, because Nothing converts to 0 for Integer.
    ''' </summary>
    Public Function ApplicaEdEseguiStrat(ByVal slot1to5 As Integer,
        ByRef strategia As clStrategia, ByVal esegui As Boolean, ByVal seslotfermosostituisci As Boolean, ByVal risottoscrivisubito As Boolean,
                                         Optional ByVal silente As Boolean = False) As Integer
        Try
            For Each esec As clsEsecutoreStrat In EsecutoriStrategia
                ' A duplicate has the same FileName and either does not need a start selection or
                ' matches it. OrElse binds looser than And, so a start-selection strategy needs
                ' both the id and the handicap to match. That lets one file run once per distinct
                ' start runner.
                If esec.Strategia(False) IsNot Nothing AndAlso esec.Strategia(False).FileName = strategia.FileName Then
                        If esec.Strategia(False).StrategiaRichiedeStartDaSelezione = False OrElse
                            esec.Strategia(False).ESEC_StartSelectionId = strategia.ESEC_StartSelectionId And esec.Strategia(False).ESEC_StartSelectionHandicap = strategia.ESEC_StartSelectionHandicap Then
                            If Not silente Then
                                Call MessaggioErroreTemporizzato(My.Resources.RisorseBT.Strategia_Gia_Applicata, 300, 220, 5000, -1, -1, False)
                            End If
                                Return -1
                        End If
                    End If
            Next

            ' An explicit slot is read as index slot1to5 - 1, so slot 3 is EsecutoriStrategia(2).
            ' An out-of-range slot throws and ends in the Catch, giving 0.
            If slot1to5 > 0 Then
                If EsecutoriStrategia(slot1to5 - 1).Strategia(False) Is Nothing Then
                    ' The Strategia setter receives Not silente, the same flag that gates the
                    ' messages in this function.
                    EsecutoriStrategia(slot1to5 - 1).Strategia(Not silente) = strategia
                    If esegui Then EsecutoriStrategia(slot1to5 - 1).StatoStrategia = True
                    GLOB_PrenotaMonitorAggLista = True : Return slot1to5
                Else
                    ' An occupied slot is replaced only when replacement is allowed and the slot
                    ' is stopped, so a running strategy is never overwritten. The property is set
                    ' to Nothing before the new strategy is assigned.
                    If seslotfermosostituisci AndAlso Not EsecutoriStrategia(slot1to5 - 1).StatoStrategia Then
                        EsecutoriStrategia(slot1to5 - 1).StatoStrategia = False
                        EsecutoriStrategia(slot1to5 - 1).Strategia(Not silente) = Nothing
                        EsecutoriStrategia(slot1to5 - 1).Strategia(Not silente) = strategia
                        If esegui Then EsecutoriStrategia(slot1to5 - 1).StatoStrategia = True
                        GLOB_PrenotaMonitorAggLista = True : Return slot1to5
                    End If
                End If
            Else
                ' Without a requested slot, the first empty executor in list order wins. If none
                ' is empty and replacement is allowed, the first stopped executor is reused;
                ' otherwise a message is shown and 0 is returned.
                For Each esec As clsEsecutoreStrat In EsecutoriStrategia
                    If esec.Strategia(False) Is Nothing Then
                        esec.Strategia(Not silente) = strategia
                        If esegui Then esec.StatoStrategia = True
                        GLOB_PrenotaMonitorAggLista = True : Return esec.indiceEsecutore1to5
                    End If
                Next
                If seslotfermosostituisci Then
                    For Each esec As clsEsecutoreStrat In EsecutoriStrategia
                        If esec.StatoStrategia = False Then
                            esec.Strategia(Not silente) = Nothing
                            esec.Strategia(Not silente) = strategia
                            If esegui Then esec.StatoStrategia = True
                            GLOB_PrenotaMonitorAggLista = True : Return esec.indiceEsecutore1to5
                        End If
                    Next
                End If
                If Not silente Then
                    Call MessaggioErroreTemporizzato(My.Resources.RisorseBT.Strategie_Slot_Occupati, 300, 150, 5000, -1, -1, False)
                End If
                Return 0
            End If


            ' Reached only when the requested slot was occupied and could not be replaced.
            If slot1to5 > 0 AndAlso Not silente Then Call MessaggioErroreTemporizzato(My.Resources.RisorseBT.Strategie_Slot_In_Esecuzione, 300, 150, 5000, -1, -1, False)

            ' This resubscription runs only on that failure path, since every success has already
            ' returned.
            If BTOptions.Betfair.modoESA Then
                If risottoscrivisubito AndAlso GLOB_PrenotaSottoscrizioneESA Then Call ResubscribeMarkets()
            End If

            Return 0
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Counts executors with no strategy loaded; on error it returns 0.
    ''' </summary>
    Public Function ContaSlotStrategieVuoti() As Integer
        Try
            Dim contaSlotVuoti As Integer
            For Each esec As clsEsecutoreStrat In EsecutoriStrategia
                If esec.Strategia(False) Is Nothing Then contaSlotVuoti += 1
            Next
            Return contaSlotVuoti
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Does nothing for Nothing. AddHandler does not skip handlers already attached, so subscribing
    ''' the same executor twice would deliver each event twice.
    ''' </summary>
    Private Sub SubscribeEsecutoreHandlers(es As clsEsecutoreStrat)
        If es Is Nothing Then Exit Sub
        AddHandler es.LogAdded, AddressOf EsecutoreStrategia_LogAdded
        AddHandler es.VariataStrategia, AddressOf EsecutoreStrategia_VariataStrategia
        AddHandler es.VariatoSV_STRAT, AddressOf EsecutoreStrategia_VariatoSV_STRAT
        AddHandler es.VariatoIDSEL_STRAT, AddressOf EsecutoreStrategia_VariatoIDSEL_STRAT
        AddHandler es.EseguitaAzione, AddressOf EsecutoreStrategia_EseguitaAzione
        AddHandler es.ElaborataRegola, AddressOf EsecutoreStrategia_ElaborataRegola
        AddHandler es.ElaborataCondizione, AddressOf EsecutoreStrategia_ElaborataCondizione
        AddHandler es.CambiatoRunnersSpecificiStrategia, AddressOf EsecutoreStrategia_CambiatoRunnersSpecificiStrategia
    End Sub

    ''' <summary>
    ''' Detaches the eight handlers that SubscribeEsecutoreHandlers attached. Removing a handler
    ''' that was never attached has no effect.
    ''' </summary>
    Private Sub UnsubscribeEsecutoreHandlers(es As clsEsecutoreStrat)
        If es Is Nothing Then Exit Sub
        RemoveHandler es.LogAdded, AddressOf EsecutoreStrategia_LogAdded
        RemoveHandler es.VariataStrategia, AddressOf EsecutoreStrategia_VariataStrategia
        RemoveHandler es.VariatoSV_STRAT, AddressOf EsecutoreStrategia_VariatoSV_STRAT
        RemoveHandler es.VariatoIDSEL_STRAT, AddressOf EsecutoreStrategia_VariatoIDSEL_STRAT
        RemoveHandler es.EseguitaAzione, AddressOf EsecutoreStrategia_EseguitaAzione
        RemoveHandler es.ElaborataRegola, AddressOf EsecutoreStrategia_ElaborataRegola
        RemoveHandler es.ElaborataCondizione, AddressOf EsecutoreStrategia_ElaborataCondizione
        RemoveHandler es.CambiatoRunnersSpecificiStrategia, AddressOf EsecutoreStrategia_CambiatoRunnersSpecificiStrategia
    End Sub

    ''' <summary>
    ''' True when the runner's market-book status is WINNER or PLACED. The runner is looked up by
    ''' idB0SuMarketBook, which is separate from the catalogue index used in ShowHorseDetail. Or
    ''' evaluates both comparisons, and errors give False.
    ''' </summary>
    Public Function EIBTRVincente(ibtr As Integer) As Boolean
        Try
            If ibtr > 0 AndAlso btMarketbook IsNot Nothing AndAlso BTRunner(ibtr) IsNot Nothing Then
                Return btMarketbook.runners(BTRunner(ibtr).idB0SuMarketBook).status = RunnerStatus.WINNER Or btMarketbook.runners(BTRunner(ibtr).idB0SuMarketBook).status = RunnerStatus.PLACED
            Else
                Return False
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region


End Class
