Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient
Imports ScottPlot
Imports MKT = Betfair.ESAClient.Cache.MarketNode
Imports Betfair.ESAClient.Auth
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports mil = SyriRen.modMain.ILMarket
Imports mcf = SyriRen.modMain.clFiltroMercati
Imports EVE = Betfair.ESAClient.Cache.EventNode
Imports ev = SyriRen.modMain.clEvento
Imports BAL = Betfair.ESAClient.Protocol
Imports BF = SyriRen.ModApiBetfair
Imports System.Net.NetworkInformation
Imports System.IO.Compression
Imports ESA = Betfair.ESAClient
Imports Newtonsoft.Json
Imports SyriRen.modMain
Imports System.Reflection


Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles clicks on the market-type context menu. Tags "TU", "TUOU" and "NE" act as bulk
    ''' selectors, and any other entry toggles itself. The checked tags are then rebuilt into
    ''' m_listaMarketTypesSel, and the market catalogue for the current event is reloaded.
    ''' </summary>
    Private Async Sub mnumercati_click(sender As Object, e As EventArgs)
        Try
            ' A click is ignored unless an event id is set for the markets tab, so with an empty
            ' id not even the check state changes.
            If m_idevento_tab_mercati.Length > 0 Then

                If sender.tag = "TU" Then
                    For Each itm As ToolStripMenuItem In ContextMenu_TipiMKT.Items.OfType(Of ToolStripMenuItem)()
                        ' "TU" checks every ordinary type and leaves the three selector entries as
                        ' they are; it never unchecks anything.
                        If itm.Tag <> "TUOU" And itm.Tag <> "TU" And itm.Tag <> "NE" Then
                            itm.Checked = True
                        End If
                    Next
                ElseIf sender.tag = "TUOU" Then
                    For Each itm As ToolStripMenuItem In ContextMenu_TipiMKT.Items.OfType(Of ToolStripMenuItem)()
                        ' This is exclusive: only entries whose tag starts with OVER_UNDER end up
                        ' checked, and every other entry, selectors included, is unchecked.
                        itm.Checked = itm.Tag.StartsWith("OVER_UNDER")
                    Next
                ElseIf sender.tag = "NE" Then
                    For Each itm As ToolStripMenuItem In ContextMenu_TipiMKT.Items.OfType(Of ToolStripMenuItem)()
                        itm.Checked = False
                    Next
                Else
                    ' sender is late bound here, so this relies on it exposing a Checked property
                    ' as a ToolStripMenuItem does.
                    sender.checked = Not sender.checked
                End If

                LASTACTIVITYTIME = Now()

                m_listaMarketTypesSel = New List(Of String)
                Dim item As ToolStripMenuItem
                ' cnt is the size the list would reach if every ordinary type were checked, so it
                ' can be compared with the built list below.
                Dim cnt As Integer = 0
                For Each item In ContextMenu_TipiMKT.Items.OfType(Of ToolStripMenuItem)()
                    If item.Tag = "GAME_BY_GAME" Then
                        ' GAME_BY_GAME expands to 5 sets × 13 games = 65 entries below, so it adds
                        ' 65 to the expected total instead of 1.
                        cnt = cnt + 65
                    Else
                        ' Selector entries never add to the list, so they never add to the count
                        ' either.
                        If item.Tag = "TUOU" Or item.Tag = "TU" Or item.Tag = "NE" Then
                        Else
                            cnt = cnt + 1
                        End If
                    End If

                    If item.Checked = True Then
                        If item.Tag = "GAME_BY_GAME" Then
                            For set_ As Integer = 1 To 5
                                For game As Integer = 1 To 13
                                    ' Set and game use two-digit numbers, so set 2, game 7 gives
                                    ' GAME_BY_GAME_02_07.
                                    m_listaMarketTypesSel.Add("GAME_BY_GAME_" + set_.ToString("00") + "_" + game.ToString("00"))
                                Next
                            Next
                        Else
                            m_listaMarketTypesSel.Add(item.Tag)
                        End If
                    End If

                Next

                ' When every type is selected, the list is emptied, so an empty list means no type
                ' restriction. For example, 10 ordinary types plus GAME_BY_GAME all checked give
                ' 75 entries, which equals cnt, so the list is cleared.
                If m_listaMarketTypesSel.Count = cnt Then
                    m_listaMarketTypesSel = New List(Of String)
                End If


                ' The selection list is complete before this reload starts.
                Await SR_LeggiCatalogoMercati(False, m_idevento_tab_mercati)
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ' Errors here are shown to the user as a timed message and are not logged.
            MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try

    End Sub

    ''' <summary>
    ''' Index 0 works as the "no preset" entry and clears the market list and current event. Any
    ''' other entry saves the configuration, runs the preset search and then updates results, in
    ''' that order.
    ''' </summary>
    Private Async Sub CmbFiltriPredefiniti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbFiltriPredefiniti.SelectedIndexChanged
        Try
            If CmbFiltriPredefiniti.SelectedIndex > 0 Then
                Call SR_AggiornamentoCFG(True, False, False, False, False)
                ' True lets the search show its 100-market warning and its error messages.
                Await SR_RicercaFiltri(True)
                Call SR_VariazioneRisultati()

            Else

                lvMercati.Items.Clear()
                ' With the event id cleared, market-type menu clicks do nothing until an event is
                ' loaded again.
                m_idevento_tab_mercati = ""
                lbltitolomercati.Text = ""
                lblcompetizione.Text = ""
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            ' Exceptions here are swallowed without a log or a message.
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Turns the saved preset into JSON filter fragments and fetches a first catalogue to pick up
    ''' to 100 distinct markets that meet the minimum matched amount. It then fetches those markets
    ''' again by id and writes that second result to the list. msgover100 decides whether the user
    ''' sees the cap warning and errors.
    ''' </summary>
    Private Async Function SR_RicercaFiltri(ByVal msgover100 As Boolean) As Task
        Try
            Dim ilm As MarketCatalogue
            Dim listaIDm As List(Of String)

            m_lastAggMercati = Now()

            ' Matched by name against the combo text; with duplicate names the first
            ' one wins.
            Dim flt As mcf = ListaFiltriMercati.Find(Function(mkt) mkt.nomeFiltro = CmbFiltriPredefiniti.Text)

            If flt Is Nothing Then
                Exit Function
            End If

            Dim filtroSarannoInGioco As String = ""
            ' Each fragment is a quoted "key" : value text built with Chr(34). An empty string
            ' adds no constraint, which is also the result for any value outside 0–2.
            Select Case flt.operativita
                Case 0 'Solo in gioco
                    filtroSarannoInGioco = Chr(34) + "turnInPlayEnabled" + Chr(34) + " : true"
                Case 1 'Solo Pre Partita
                    filtroSarannoInGioco = Chr(34) + "turnInPlayEnabled" + Chr(34) + " : false"
                Case 2 'Entrambi
                    filtroSarannoInGioco = ""
            End Select

            Dim inplaytext As String = ""
            Select Case flt.ingioco
                Case 0 'No
                    inplaytext = Chr(34) + "inPlayOnly" + Chr(34) + " : false"
                Case 1 'Si
                    inplaytext = Chr(34) + "inPlayOnly" + Chr(34) + " : true"
                Case 2 'Entrambi
                    inplaytext = ""
            End Select


            ' Values 1 to 5 set both ends of the window in UTC, and 6 drops the time filter below.
            ' Any other value leaves both dates at their default DateTime value.
            Dim lastDateA As DateTime
            Dim nextdateA As DateTime
            If flt.tipoorario = 1 Then 'nelle 2 ore
                lastDateA = (CDate(Now)).ToUniversalTime
                nextdateA = CDate(Now).ToUniversalTime.AddHours(2)

            ElseIf flt.tipoorario = 2 Then 'nelle 6 ore

                lastDateA = CDate(Now).ToUniversalTime
                nextdateA = CDate(Now).ToUniversalTime.AddHours(6)

            ElseIf flt.tipoorario = 3 Then 'Giornata

                ' Day-based windows start at local midnight converted to UTC. On a UTC+1 machine,
                ' for example, the window starts at 23:00 UTC of the previous day and runs 24
                ' hours.
                lastDateA = CDate(DateSerial(Now.Year, Now.Month, Now.Day)).ToUniversalTime
                nextdateA = lastDateA.AddHours(24)

            ElseIf flt.tipoorario = 4 Then 'Domani

                ' Tomorrow starts 24 hours after today's local midnight, expressed in UTC, and
                ' lasts a further 24 hours.
                lastDateA = CDate(DateSerial(Now.Year, Now.Month, Now.Day)).ToUniversalTime.AddHours(24)
                nextdateA = lastDateA.AddHours(24)

            ElseIf flt.tipoorario = 5 Then 'Questa Settimana
                lastDateA = CDate(DateSerial(Now.Year, Now.Month, Now.Day)).ToUniversalTime
                nextdateA = lastDateA.AddDays(7)

            End If

            Dim filtroInizio As String
            If flt.tipoorario = 6 Then
                filtroInizio = ""
            Else
                filtroInizio = Chr(34) + "marketStartTime" + Chr(34) + " : {" + Chr(34) + "from" + Chr(34) + ":" + Chr(34) + ModApiBetfair.daDataAStringa(lastDateA) + Chr(34) + "," + Chr(34) + "to" + Chr(34) + ":" + Chr(34) + ModApiBetfair.daDataAStringa(nextdateA) + Chr(34) + "}"
            End If

            ' This first pass fetches up to 1000 catalogues for the current sport and is used only
            ' to choose market ids; the competition list is passed in two argument positions.
            Dim listamkt As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue("", New List(Of String) From {m_idsport}, Nothing, Nothing, flt.listanazioni, flt.listacompetizioni, flt.listacompetizioni, flt.listamarkettypes, filtroSarannoInGioco, flt.BSP, inplaytext, filtroInizio, flt.miescommesse, False, False, False, "", 1000, flt.listabetdelaymodels, flt.listaRaceTypes, flt.segnali, False)

            listaIDm = New List(Of String)
            If Not listamkt Is Nothing Then
                For Each ilm In listamkt
                    ' Convert.ToSingle throws if minimoabb is not numeric, which ends the whole
                    ' search through the Catch.
                    If ilm.totalMatched >= Convert.ToSingle(flt.minimoabb) Then 'Liquidità minima soddisfatta
                        If Not listaIDm.Contains(ilm.marketId) Then 'evitiamo doppioni
                            listaIDm.Add(ilm.marketId)
                            ' The loop stops at the hundredth distinct qualifying market, and the
                            ' warning appears as soon as the cap is hit, even if no further market
                            ' would have qualified.
                            If listaIDm.Count = 100 Then
                                If msgover100 = True Then
                                    MessaggioErroreTemporizzato(My.Resources.RisorseBT.SR_Over100, 300, 220, 10000, -1, -1, False)
                                End If
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If

            ' This second pass repeats the filters but restricts the call to the chosen ids, with
            ' different flag values from the first call.
            Dim nuovamkt As List(Of MarketCatalogue) = Await ModApiBetfair.ListMarketCatalogue("", New List(Of String) From {m_idsport}, Nothing, listaIDm, flt.listanazioni, flt.listacompetizioni, flt.listacompetizioni, flt.listamarkettypes, filtroSarannoInGioco, flt.BSP, inplaytext, filtroInizio, flt.miescommesse, False, True, False, "", 1000, flt.listabetdelaymodels, flt.listaRaceTypes, flt.segnali, True)

            ' Only this second-pass result is displayed; the first pass served only to select ids.
            Call SR_ScriviListaCatalogoMercati(False, nuovamkt, "")
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim firma As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(ex, metodo)
            ' Errors are always logged, but they are shown only when the caller asked for
            ' messages.
            If msgover100 Then MessaggioErroreTemporizzato(ex.Message, 300, 220, 10000, -1, -1, False)
        End Try

    End Function

    ''' <summary>
    ''' Resets the result filter text to "*-*" and checks the events-without-result option before
    ''' reloading, so the reload runs with the reset settings.
    ''' </summary>
    Private Async Sub CancellaTuttiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AzzeraTSMI.Click
        TS_TextRis.Text = "*-*"
        EventiSenzaRisultatoTSMI.Checked = True
        Await SR_LeggiListaEventi()
    End Sub

End Class
