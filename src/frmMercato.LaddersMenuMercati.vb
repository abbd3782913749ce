' Keeps a market window in step with shared state. It flags which runners have valid back or lay
' signals, rebuilds the ladder controls from runner status, replays the market log into a list
' view, fills the context menu of other markets, labels the stake buttons and clears the football
' score display. RicreaLadders stores the ladders it builds in listaladders, which
' verificaPresenzaSegnali then walks, so signals only reach the ladders from the latest rebuild.
' Each method ends its own Try block with a Catch that does not rethrow, so a failure partway
' through leaves the controls partly updated rather than reaching the caller.
Imports Betfair.ESAClient.Protocol
Imports SyriRen.modMain
Imports SyriRen.modOpzioni

Partial Public Class frmMercato
    Inherits Form

#Region "Segnali"
    ''' <summary>
    ''' Attiva o disattiva i messaggi quando i segnali vengono presi in una operazione
    ''' </summary>
    Public Sub verificaPresenzaSegnali()

        Try

            ' The count of valid signals for this market id drives both the icon and its tooltip:
            ' zero hides the icon, and the tooltip then reads "0".
            Dim numsegnaliValidi As Integer = GLOB_GestoreSegnali.ContaSegnaliValidiMercato(Me.FRMMKT_idMercato)
            picSegnale.Visible = (numsegnaliValidi > 0)
            ToolTip1.SetToolTip(Me.picSegnale, numsegnaliValidi.ToString)

            ' Dettaglio Ladders: valuta segnali.
            For Each lad In listaladders
                ' Each ladder evaluates its own signals. If listaladders is still Nothing, the For
                ' Each throws, the Catch takes it, and every step below is skipped.
                lad.ValutaSegnali()
            Next


            ' segnali calcio
            For runNum = 1 To m_numero_runners
                ' Both flag arrays are indexed from 1 and are reset first, so a runner whose
                ' signal has expired or become invalid loses its flag on this pass.
                m_segnale_presente_punta(runNum) = False
                m_segnale_presente_banca(runNum) = False
            Next


            ' Only valid signals for this market are kept, and each one is matched against every
            ' runner by selectionId.
            For Each s In GLOB_GestoreSegnali.getListaSegnali.FindAll(Function(sg As modSegnali.cl_Segnale) sg.valido AndAlso
                                                                          sg.marketID = Me.FRMMKT_idMercato)

                For runNum = 1 To m_numero_runners
                    If m_btmercato.BTRunner(runNum).selectionId = s.selectionID Then
                        ' The comparison is exact, so a betType other than "BACK" or "LAY" sets no
                        ' flag. For example, a "LAY" signal whose selectionID equals runner 3's
                        ' sets m_segnale_presente_banca(3) to True.
                        If s.betType = "BACK" Then
                            m_segnale_presente_punta(runNum) = True
                        ElseIf s.betType = "LAY" Then
                            m_segnale_presente_banca(runNum) = True
                        End If
                    End If
                Next
            Next

            ' The Traderscopio control runs its own check after the per-runner flags have been
            ' rebuilt.
            CtlTraderscopio1.verificaPresenzaSegnali()
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim cs = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name,
                        String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

#End Region
#Region "Menu e Barra strumenti"


#End Region

#Region "Ladders, distribuzione grafiche"

    ''' <summary>
    ''' Ricrea i ladders in base allo stato del RUNNER nel mercato
    ''' 
    ''' </summary>
    Private Sub RicreaLadders()
        Try

            ' Ricrea la lista ladders
            listaladders = New List(Of bookladder)
            ' The ladder count is capped by the options. For example, 12 runners from
            ' numero_runners_AWLP with a maximum of 8 gives 8 ladders.
            m_numeroladders = Math.Min(m_btmercato.numero_runners_AWLP, BTOptions.Ladder.NUMEROMAXLADDERS)

            TableLayoutPanel_Ladders.SuspendLayout()

            ' FASE 1: crea la nuova tabella con il nuovo numero di colonne
            With TableLayoutPanel_Ladders
                If .Controls.Count > 0 Then
                    ' The old controls are copied to an array before the collection is cleared, so
                    ' they can still be disposed after they have been removed from the table.
                    Dim vecchiControlli = .Controls.Cast(Of Control)().ToArray()
                    .Controls.Clear()
                    For Each c In vecchiControlli
                        c.Dispose()
                    Next
                End If

                ' One column more than the ladder count. For example, 8 ladders gives 9 columns: 8
                ' absolute columns starting at width 0, then one 100% column that takes the
                ' remaining space.
                .ColumnCount = m_numeroladders + 1
                .ColumnStyles.Clear()

                For colNum = 0 To .ColumnCount - 2
                    .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 0))
                Next

                ' l'ultima colonna è sempre preceduta da un padding fisso, deve esserci sempre.
                .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            End With

            ' elenca i runners attivi o non rimossi.
            Dim listarunners As New List(Of Integer)
            ' Status is read from the market book through idB0SuMarketBook. Only ACTIVE, LOSER,
            ' PLACED and WINNER runners get a ladder; any other status is skipped, and the runner
            ' numbers that remain fill the list in order.
            For runnum = 1 To m_numero_runners
                Select Case m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(runnum).idB0SuMarketBook).status
                    Case RunnerStatus.ACTIVE, RunnerStatus.LOSER, RunnerStatus.PLACED, RunnerStatus.WINNER
                        listarunners.Add(runnum)
                End Select
            Next

            ' aggiunge i ladders mancanti e li posiziona

            For lad = 1 To Math.Min(m_numeroladders, listarunners.Count)
                ' The loop stops at the smaller of the cap and the filtered list. For example, a
                ' cap of 8 with 5 eligible runners builds 5 ladders, and the extra zero-width
                ' columns stay empty. listarunners(lad - 1) turns the ladder position into a
                ' runner number.
                Dim oBTLadder As New bookladder(m_RicevitoreRis)
                With oBTLadder
                    .SetMercato(m_btmercato, Me, listarunners(lad - 1), False, FRMMKT_ideventoRIS)
                    .Dock = DockStyle.Fill

                    listaladders.Add(oBTLadder)
                    ' colonnaPosizionamento records the same zero-based column the control is
                    ' placed in on the next line.
                    .colonnaPosizionamento = lad - 1

                    TableLayoutPanel_Ladders.Controls.Add(oBTLadder, lad - 1, 0)

                    ' A click on the ladder or on its grid brings this form in front of other
                    ' windows.
                    AddHandler .Click, Sub() Me.BringToFront()
                    AddHandler .PicGrid.Click, Sub() Me.BringToFront()
                End With
            Next

            ' Layout resumes only after every ladder has been added, so centraLadders works on the
            ' finished table.
            Me.TableLayoutPanel_Ladders.ResumeLayout()

            centraLadders()
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim cs = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name,
                        String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

#End Region

#Region "Log"
    Private Sub RiscriviLogMercato()
        Try
            ' The list is cleared before the replay because addItemLogFMKT numbers each row from
            ' the current item count.
            lvLog.Items.Clear()
            For Each lg In m_btmercato.ListaLog
                addItemLogFMKT(lg)
            Next
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim cs = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name,
                        String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


#End Region

#Region "Menu contestuale icona Mercati"
    Private Sub CreaMenuMercati()
        Try

            ' Sport id "7" with a horse card loaded lists markets from that card; the "4339"
            ' branch below does the same with the greyhound card.
            If m_btmercato.idSport = "7" AndAlso todayscard_horse IsNot Nothing Then
                AltriMercati_CMS.AutoSize = False
                Dim numelementi As Integer
                Dim nuovovoce As ToolStripItem
                For Each m In todayscard_horse.ToList _
                    .OrderBy(Function(mk) mk.marketStartTime)

                    ' A market is listed if it has the same market type as this form and starts at
                    ' or after the earlier of this market's start and now. For example, with this
                    ' market at 14:00 and now 14:10, the threshold is 14:00, so this market stays
                    ' in the list; at 13:00 the threshold would be 13:00.
                    If (m.marketStartTime.ToLocalTime.ToOADate >= Math.Min(m_btmercato.btMarketcatalogue.marketStartTime.ToLocalTime.ToOADate, Now.ToOADate)) _
                        AndAlso m.description.marketType = m_MarketType Then
                        numelementi += 1

                        nuovovoce = AltriMercati_CMS.Items.Add(m.marketName)
                        With nuovovoce
                            ' The caption is the local short time, then the venue, then "| " and
                            ' the market name, formatted with BTNUMBERFORMAT.
                            .Text = m.marketStartTime.ToLocalTime.ToString("t", BTNUMBERFORMAT) & " " & m.event.venue & " | " & m.marketName

                            ' The current market stays in the menu but is disabled, and further
                            ' down it is drawn with a highlight colour and a bold font.
                            If m.marketId = FRMMKT_idMercato Then
                                nuovovoce.Enabled = False
                            End If
                            ' In the card branches the Tag holds "eventId,marketId", while the
                            ' event branch below stores only the marketId, so the click handler
                            ' receives both forms.
                            .Tag = m.event.id & "," & m.marketId

                            .Image = getImageMarket(m.description.marketType)
                            .AutoSize = False
                            .Width = 350

                            AddHandler .Click, AddressOf mnumercatievento_click
                            AddHandler .Paint, AddressOf mnumercatievento_paint
                            If GLOB_ISTEMASCURO Then
                                ApplicaSchemaColoriAControllo(nuovovoce)
                            End If
                            If m.marketId = FRMMKT_idMercato Then
                                ' qui devo passare sotto il controllo della tabella.
                                If GLOB_ISTEMASCURO Then
                                    .BackColor = Color.DarkGray
                                Else
                                    .BackColor = Color.AliceBlue
                                End If
                                .Font = font8bold
                            End If
                        End With
                    End If
                    ' The counter rises only for markets that pass the filter. Markets arrive
                    ' sorted by start time, so the menu shows the first 20 matching ones.
                    If numelementi = 20 Then
                        Exit For
                    End If

                Next
                AltriMercati_CMS.Width = 350
                If AltriMercati_CMS.Items.Count > 0 Then
                    ' The height is the item count times the first item's height, plus 4. For
                    ' example, 20 items of 22 px give 444 px.
                    AltriMercati_CMS.Height = (AltriMercati_CMS.Items.Count * AltriMercati_CMS.Items(0).Height) + 4
                End If


            ElseIf m_btmercato.idSport = "4339" AndAlso todayscard_greyhounds IsNot Nothing Then
                AltriMercati_CMS.AutoSize = False
                Dim numelementi As Integer
                Dim nuovovoce As ToolStripItem
                For Each m In todayscard_greyhounds.ToList _
                    .OrderBy(Function(mk) mk.marketStartTime)

                    ' This uses the same start-time and market-type filter as the horse branch,
                    ' applied to the greyhound card.
                    If (m.marketStartTime.ToLocalTime.ToOADate >= Math.Min(m_btmercato.btMarketcatalogue.marketStartTime.ToLocalTime.ToOADate, Now.ToOADate)) _
                        AndAlso m.description.marketType = m_MarketType Then
                        numelementi += 1

                        nuovovoce = AltriMercati_CMS.Items.Add(m.marketName)
                        With nuovovoce
                            .Text = m.marketStartTime.ToLocalTime.ToString("t", BTNUMBERFORMAT) & " " & m.event.venue & " | " & m.marketName

                            If m.marketId = FRMMKT_idMercato Then
                                nuovovoce.Enabled = False
                            End If
                            .Tag = m.event.id & "," & m.marketId

                            .Image = getImageMarket(m.description.marketType)
                            .AutoSize = False
                            .Width = 350

                            AddHandler .Click, AddressOf mnumercatievento_click
                            AddHandler .Paint, AddressOf mnumercatievento_paint
                            If GLOB_ISTEMASCURO Then
                                ApplicaSchemaColoriAControllo(nuovovoce)
                            End If
                            If m.marketId = FRMMKT_idMercato Then
                                ' qui devo passare sotto il controllo della tabella.
                                If GLOB_ISTEMASCURO Then
                                    .BackColor = Color.DarkGray
                                Else
                                    .BackColor = Color.AliceBlue
                                End If
                                .Font = font8bold
                            End If
                        End With
                    End If
                    ' The greyhound list has the same 20-entry cap.
                    If numelementi = 20 Then
                        Exit For
                    End If

                Next
                AltriMercati_CMS.Width = 350
                If AltriMercati_CMS.Items.Count > 0 Then
                    AltriMercati_CMS.Height = (AltriMercati_CMS.Items.Count * AltriMercati_CMS.Items(0).Height) + 4
                End If

            Else
                ' Without a card for the sport, every market of the event is listed, sorted by
                ' name and with no cap.
                Dim lmcEvento = m_btmercato.listaMarketCatalogueEvento
                If lmcEvento IsNot Nothing Then

                    Dim nuovovoce As ToolStripItem
                    For Each m In lmcEvento.OrderBy(Function(mk) mk.marketName).ToList
                        If m.description.marketType = "MATCH_ODDS" Then
                            ' These five market ids are kept for use elsewhere. If two markets
                            ' share a type, the last one in name order wins.
                            idMKTMATCH_ODDS = m.marketId
                        ElseIf m.description.marketType = "OVER_UNDER_05" Then
                            idMKTUNDER_OVER_05 = m.marketId
                        ElseIf m.description.marketType = "OVER_UNDER_15" Then
                            idMKTUNDER_OVER_15 = m.marketId
                        ElseIf m.description.marketType = "OVER_UNDER_25" Then
                            idMKTUNDER_OVER_25 = m.marketId
                        ElseIf m.description.marketType = "OVER_UNDER_35" Then
                            idMKTUNDER_OVER_35 = m.marketId
                        End If
                        nuovovoce = AltriMercati_CMS.Items.Add(m.marketName)

                        With nuovovoce
                            ' Names longer than 30 characters are cut to their first 30.
                            If .Text.Length > 30 Then .Text = .Text.Substring(0, 30)
                            If m.marketId = FRMMKT_idMercato Then
                                nuovovoce.Enabled = False
                            End If
                            .Tag = m.marketId
                            .Image = getImageMarket(m.description.marketType)

                            AddHandler .Click, AddressOf mnumercatievento_click
                            AddHandler .Paint, AddressOf mnumercatievento_paint
                            If GLOB_ISTEMASCURO Then ApplicaSchemaColoriAControllo(nuovovoce)
                            If m.marketId = FRMMKT_idMercato Then
                                ' qui devo passare sotto il controllo della tabella.
                                If GLOB_ISTEMASCURO Then
                                    .BackColor = Color.DarkGray
                                Else
                                    .BackColor = Color.AliceBlue
                                End If

                                .Font = font8bold
                            End If
                        End With

                    Next
                End If
            End If
            ' The custom renderer is set after whichever branch ran, including when no items were
            ' added.
            AltriMercati_CMS.Renderer = New clBTRender
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim cs = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name,
                        String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


#End Region

#Region "Pannello Stake sulla griglia"
    Public Sub AggiornaPulsantiStakeGriglia()
        Try

            ' The panel's visibility follows the option, but the labels below are refreshed either
            ' way, so they are current when the panel is shown.
            PanelStakeGriglia.Visible = BTOptions.TradingGrid.PulsStake
            With BTOptions.Trading
                ' Stakes is read at indexes 1 to 10, one per button. The "#0.##" format drops
                ' trailing zeros: 5 shows "5", 2.50 shows "2.5" and 0.5 shows "0.5".
                RadioButton1.Text = .Stakes(1).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton2.Text = .Stakes(2).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton3.Text = .Stakes(3).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton4.Text = .Stakes(4).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton5.Text = .Stakes(5).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton6.Text = .Stakes(6).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton7.Text = .Stakes(7).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton8.Text = .Stakes(8).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton9.Text = .Stakes(9).ToString("#0.##", BTNUMBERFORMAT)
                RadioButton10.Text = .Stakes(10).ToString("#0.##", BTNUMBERFORMAT)
            End With

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim cs = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name,
                        String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try


    End Sub
#End Region

#Region "Log Mercato"

    Private Sub addItemLogFMKT(lg As cl_ElementoLogMercato)
        Try
            Dim lstItm As ListViewItem
            With Me.lvLog.Items
                ' The row number is the count before the add, plus one, so the first row reads
                ' "1".
                lstItm = .Add((Me.lvLog.Items.Count + 1).ToString)
                ' Turning this off lets each subitem keep the colour set in the loop below instead
                ' of inheriting the row style.
                lstItm.UseItemStyleForSubItems = False
                ' The Tag keeps the operation id so a selected row can be traced back to its
                ' operation.
                lstItm.Tag = lg.idOperazione
                lstItm.ForeColor = lg.coloreTesto
                With lstItm.SubItems
                    .Add(lg.data.ToString("G", BTDATEFORMAT))
                    .Add(lg.tagDescrittivo)
                    .Add(lg.descrizione)
                    ' A confirmation time equal to the default date gets an empty cell, which
                    ' keeps BetIdBF in its own column.
                    If lg.DataOraDiConferma <> Nothing Then
                        .Add(lg.DataOraDiConferma.ToString("G", BTDATEFORMAT))
                    Else
                        .Add("")
                    End If

                    .Add(lg.BetIdBF)
                End With
                ' Index 0 is the item itself, already coloured, so the loop colours the subitems
                ' from 1 up to the last column.
                For i = 1 To Me.lvLog.Columns.Count - 1
                    lstItm.SubItems(i).ForeColor = lg.coloreTesto
                Next
                ' Scrolls so the newest row is visible.
                lstItm.EnsureVisible()

                ' The tab caption shows the row count in brackets before the localized log title.
                Me.TP_LogEventi.Text = "[" & Me.lvLog.Items.Count.ToString & "] " & My.Resources.RisorseBT.Log_Eventi
            End With
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim cs = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name,
                        String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


#End Region
    ''' <summary>
    ''' Annulla risultati calcio e timer ultimi goal
    ''' </summary>
    Private Sub AnnullamentoRisultatiCalcio()
        Try

            ' ril records whether anything visible changed, so RiposizionaControlliForm runs once,
            ' and only when it is needed.
            Dim ril As Boolean = False

            ' prima nasconde il pannello con il punteggio
            If modo_FinMercato = modoFinMercato.normale AndAlso m_panelscore.Visible Then
                ' The score panel is hidden only in normal mode.
                m_panelscore.Visible = False
                ril = True
            End If
            ' poi eventualmente il timer
            If Me.BarraTempoTSMI.Enabled Then
                ' Unchecking and disabling the menu item stops the time bar from being turned back
                ' on until it is re-enabled.
                Me.BarraTempoTSMI.Checked = False
                Me.BarraTempoTSMI.Enabled = False
                ril = True
            End If
            If ril Then RiposizionaControlliForm()

            ' Nasconde i TSB per il calcio 
            If TSBFormazioni.Visible Then
                TSBFormazioni.Visible = False
            End If

            TP_Predictor.Enabled = False
            ' Resetting this flag together with disabling the Predictor tab returns the form to
            ' the state it has before any result has been received.
            m_prima_ricevuto_risultati = False

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
            Dim cs = String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name,
                        String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

#Region "Punteggio"

#End Region

End Class
