' Refreshes the live score, match-time and half-time columns of the market monitor list for
' football, tennis and basketball rows, and handles the toolbar and list actions that work on
' those rows: starting and stopping strategy executors, cancelling bets, a global cash-out,
' keyboard shortcuts, select-all and column sorting. Each list row carries its keys in subitem
' tags: the event id in subitem 0, the sport type in subitem 2 and the market id in subitem 3,
' which getBTMercatobyID turns back into a market object. The column index fields (COLONNARIS,
' COLONNATEMPO, COLONNAHT, COLONNASTATO and the numeric ones) are shared by every method here, and
' a column is only written when its index is zero or more. After a sort, AggiornaIndiciMercati is
' called because the rows have moved, and starting strategies may trigger an ESA market
' resubscription.
#Region "IMPORTS"

Imports Betfair
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports System.Web.HttpUtility
Imports System.Security.Cryptography
Imports Betfair.ESAClient.Auth
Imports System.Runtime.InteropServices
Imports ScottPlot.WinForms
Imports ScottPlot.Stylers
Imports System.Drawing.Configuration
Imports Betfair.ESAClient
Imports System.IO.Compression
Imports System.Reflection

#End Region
Partial Public Class frmMonitorMercati
    Inherits Form

    ''' <summary>
    ''' tiposport filters which rows are refreshed: "1" football, "2" tennis, "7522" basketball, and
    ''' an empty string refreshes all three. The result cell turns yellow with black text only when
    ''' it already held text and the new score differs. For example, "1 - 0" becoming "2 - 0" is
    ''' highlighted. The next refresh with the same score writes the theme colours back, so the
    ''' highlight lasts one cycle. A first fill from an empty cell is never highlighted.
    ''' </summary>
    Private Sub VariazioneRisFRMMONITOR(ByVal tiposport As String)
        ' The loop sits inside the Try, so an exception on one row also skips every row after it
        ' in this pass.
        Try

            ' The method exits only when all three result columns are absent. COLONNASTATO alone
            ' never keeps the loop running.
            If COLONNARIS < 0 And COLONNATEMPO < 0 And COLONNAHT < 0 Then Exit Sub
            For Each item As ListViewItem In lvmonitor.Items

                ' CStr of a missing tag gives an empty string, so a row without a sport tag
                ' matches none of the branches below and is left untouched.
                Dim idevento As String = CStr(item.SubItems(0).Tag)
                Dim idtype_sport As String = CStr(item.SubItems(2).Tag)
                If idtype_sport = "1" And (tiposport = "1" Or tiposport = "") Then '' CALCIO
                    ' Football needs the live-results option plus at least one of the two
                    ' availability flags. Otherwise all three columns are blanked in the Else
                    ' branch below.
                    If BTOptions.Risultati.RisultatiLiveAttivi And (BTRIS_RisultatiBTDisponibili Or BTRIS_RisultatiBFDisponibili) Then
                        Dim risbt As cls_BTRis = getRisBTEvento(idevento)
                        If risbt IsNot Nothing Then
                            If COLONNARIS > -1 Then
                                Dim chgris As Boolean = False
                                Dim risestratto As String = risbt.GetRisultato
                                If item.SubItems(COLONNARIS).Text <> "" AndAlso item.SubItems(COLONNARIS).Text <> risestratto Then chgris = True
                                SetLVSubItem(item.SubItems(COLONNARIS), risestratto, IIf(chgris, Color.Yellow, temaSelezionato.treeviewBG), IIf(chgris, Color.Black, temaSelezionato.treeviewFG), False)
                            End If
                            If COLONNATEMPO > -1 Then
                                SetLVSubItem(item.SubItems(COLONNATEMPO), risbt.StatoPartita, Nothing, temaSelezionato.listviewTesto, False)
                            End If
                            If COLONNAHT > -1 Then
                                ' The half-time score is shown only when both goal counts are zero
                                ' or more. For example, 1 and 0 give "1 - 0", while a -1 on either
                                ' side clears the cell.
                                If risbt.GoalF1T_H > -1 And risbt.GoalF1T_A > -1 Then
                                    SetLVSubItem(item.SubItems(COLONNAHT), risbt.GoalF1T_H.ToString & " - " & risbt.GoalF1T_A.ToString, Nothing, temaSelezionato.listviewTesto, False)
                                Else
                                    SetLVSubItem(item.SubItems(COLONNAHT), "", Nothing, temaSelezionato.listviewTesto, False)
                                End If
                            End If
                        Else
                            ' N/A

                            If COLONNARIS > -1 Then
                                ' With no score data for the event, the result cell is cleared,
                                ' except when a state column exists and shows the closed-market
                                ' text. In that case the last score stays visible. The half-time
                                ' column is not touched in this branch.
                                If COLONNASTATO > -1 Then
                                    If item.SubItems(COLONNASTATO).Text <> My.Resources.RisorseBT.STATO_MERCATO_CHIUSO Then
                                        ' non aggiorno pela colonna se il mercato è chiuso
                                        SetLVSubItem(item.SubItems(COLONNARIS), "", Nothing, temaSelezionato.listviewTesto, False)
                                    End If
                                Else
                                    SetLVSubItem(item.SubItems(COLONNARIS), "", Nothing, temaSelezionato.listviewTesto, False)
                                End If

                            End If
                            If COLONNATEMPO > -1 Then
                                SetLVSubItem(item.SubItems(COLONNATEMPO), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                        End If
                    Else
                        ' risultati calcio disattivati
                        If COLONNARIS > -1 Then SetLVSubItem(item.SubItems(COLONNARIS), "", Nothing, temaSelezionato.listviewTesto, False)
                        If COLONNATEMPO > -1 Then SetLVSubItem(item.SubItems(COLONNATEMPO), "", Nothing, temaSelezionato.listviewTesto, False)
                        If COLONNAHT > -1 Then SetLVSubItem(item.SubItems(COLONNAHT), "", Nothing, temaSelezionato.listviewTesto, False)
                    End If
                ElseIf idtype_sport = "2" And (tiposport = "2" Or tiposport = "") Then ' tennis
                    ' Tennis and basketball read from m_ricevitoreRis instead of the football
                    ' sources. AndAlso keeps its flag from being read when the receiver is
                    ' Nothing.
                    If BTOptions.Risultati.RisultatiLiveAttivi AndAlso m_ricevitoreRis IsNot Nothing AndAlso m_ricevitoreRis.RisultatiLiveTBDisponibili Then
                        Dim bfTBRes As BFTennisResult = getTBResultsByEventID(idevento)
                        If bfTBRes IsNot Nothing Then
                            If COLONNARIS > -1 Then
                                Dim chgris As Boolean = False
                                ' Tennis passes empty team names, while basketball below passes
                                ' the two names taken from the row.
                                Dim risestratto As String = getTennisBasketRis(bfTBRes, "", "")
                                If item.SubItems(COLONNARIS).Text <> "" AndAlso item.SubItems(COLONNARIS).Text <> risestratto Then chgris = True
                                SetLVSubItem(item.SubItems(COLONNARIS), risestratto, IIf(chgris, Color.Yellow, temaSelezionato.treeviewBG), IIf(chgris, Color.Black, temaSelezionato.treeviewFG), False)

                            End If
                            If COLONNATEMPO > -1 Then
                                ' The match status text comes from the receiver, built from the
                                ' same result object.
                                SetLVSubItem(item.SubItems(COLONNATEMPO), m_ricevitoreRis.getTBStatus(bfTBRes), Nothing, temaSelezionato.listviewTesto, False)
                            End If
                            If COLONNAHT > -1 Then
                                ' Tennis and basketball have no half-time score, so that column is
                                ' always blanked for them.
                                SetLVSubItem(item.SubItems(COLONNAHT), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                        Else
                            If COLONNARIS > -1 Then
                                SetLVSubItem(item.SubItems(COLONNARIS), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                            If COLONNATEMPO > -1 Then
                                SetLVSubItem(item.SubItems(COLONNATEMPO), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                            If COLONNAHT > -1 Then
                                SetLVSubItem(item.SubItems(COLONNAHT), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                        End If
                    Else
                        If COLONNARIS > -1 Then SetLVSubItem(item.SubItems(COLONNARIS), "", Nothing, temaSelezionato.listviewTesto, False)
                        If COLONNATEMPO > -1 Then SetLVSubItem(item.SubItems(COLONNATEMPO), "", Nothing, temaSelezionato.listviewTesto, False)
                        If COLONNAHT > -1 Then SetLVSubItem(item.SubItems(COLONNAHT), "", Nothing, temaSelezionato.listviewTesto, False)
                    End If
                ElseIf idtype_sport = "7522" And (tiposport = "7522" Or tiposport = "") Then ' basket
                    If BTOptions.Risultati.RisultatiLiveAttivi AndAlso m_ricevitoreRis IsNot Nothing AndAlso m_ricevitoreRis.RisultatiLiveTBDisponibili Then
                        Dim bfTBRes As BFTennisResult = getTBResultsByEventID(idevento)
                        If bfTBRes IsNot Nothing Then
                            If COLONNARIS > -1 Then
                                ' The team names come from the row's visible event text in subitem
                                ' 0, not from its tag. If they do not split into exactly two
                                ' names, the result cell is left as it was.
                                Dim nomisquadra() As String = getNomiSqByEvento(item.SubItems(0).Text)
                                If nomisquadra IsNot Nothing AndAlso nomisquadra.Length = 2 Then
                                    Dim risestratto As String = getTennisBasketRis(bfTBRes, nomisquadra(0), nomisquadra(1))
                                    Dim chgris As Boolean = False
                                    If item.SubItems(COLONNARIS).Text <> "" AndAlso item.SubItems(COLONNARIS).Text <> risestratto Then chgris = True
                                    SetLVSubItem(item.SubItems(COLONNARIS), risestratto, IIf(chgris, Color.Yellow, temaSelezionato.treeviewBG), IIf(chgris, Color.Black, temaSelezionato.treeviewFG), False)

                                End If
                            End If
                            If COLONNATEMPO > -1 Then
                                SetLVSubItem(item.SubItems(COLONNATEMPO), m_ricevitoreRis.getTBStatus(bfTBRes), Nothing, temaSelezionato.listviewTesto, False)
                            End If
                            If COLONNAHT > -1 Then
                                SetLVSubItem(item.SubItems(COLONNAHT), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                        Else
                            If COLONNARIS > -1 Then
                                SetLVSubItem(item.SubItems(COLONNARIS), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                            If COLONNATEMPO > -1 Then
                                SetLVSubItem(item.SubItems(COLONNATEMPO), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                            If COLONNAHT > -1 Then
                                SetLVSubItem(item.SubItems(COLONNAHT), "", Nothing, temaSelezionato.listviewTesto, False)
                            End If
                        End If
                    Else
                        If COLONNARIS > -1 Then SetLVSubItem(item.SubItems(COLONNARIS), "", Nothing, temaSelezionato.listviewTesto, False)
                        If COLONNATEMPO > -1 Then SetLVSubItem(item.SubItems(COLONNATEMPO), "", Nothing, temaSelezionato.listviewTesto, False)
                        If COLONNAHT > -1 Then SetLVSubItem(item.SubItems(COLONNAHT), "", Nothing, temaSelezionato.listviewTesto, False)
                    End If
                End If


            Next

        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim ErrMessage As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

        End Try

    End Sub

    ''' <summary>
    ''' Restart reuses the same activation path as StrategieAvvia, with the same selection and slot
    ''' rules.
    ''' </summary>
    Private Sub TSB_Restart_Click(sender As Object, e As EventArgs) Handles TSB_Restart.Click
        ' restart della strategia
        StrategieAvvia()
    End Sub
    ''' <summary>
    ''' Acts only on the selected rows. Each market is looked up through the subitem 3 tag, and rows
    ''' whose market is no longer found are skipped. The cancel call uses the both-sides option and
    ''' fixed arguments. Any error is logged and shown to the user in a message box.
    ''' </summary>
    Private Sub CancellaMieScommesse()
        Try
            For Each sel As ListViewItem In lvmonitor.SelectedItems
                Dim btMercato As clsBTMercato = getBTMercatobyID(sel.SubItems(3).Tag)

                If btMercato IsNot Nothing Then
                    btMercato.GestisciCancellaScommesse(0, STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "")
                End If
            Next
        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")

        End Try
    End Sub
    Private Sub StrategieAvvia()
        Try
            ' When this menu item is checked, only the executor whose slot index equals
            ' m_currentStrategySlot is switched on in each selected market. For example, with slot
            ' 3 current, only executor 3 is affected. When it is unchecked, every executor of
            ' those markets is affected.
            Dim StratSelected As Boolean = IPulsantiStrategiaTSMI.Checked
            For Each sel As ListViewItem In lvmonitor.SelectedItems
                Dim btMercato As clsBTMercato = getBTMercatobyID(sel.SubItems(3).Tag)
                If btMercato IsNot Nothing Then


                    For Each esa As clsEsecutoreStrat In btMercato.EsecutoriStrategia
                        If StratSelected = False Or esa.indiceEsecutore1to5 = m_currentStrategySlot Then
                            ' Only executors that have a strategy assigned and are currently off
                            ' are switched on. Executors with no strategy keep their state.
                            If esa.Strategia(False) IsNot Nothing Then
                                If esa.StatoStrategia = False Then


                                    esa.StatoStrategia = True

                                End If

                            End If
                        End If
                    Next

                End If
            Next

            ' Once activation finishes, markets are resubscribed only in ESA mode and when the
            ' pending-subscription flag is set. This runs once per call, not once per market.
            If BTOptions.Betfair.modoESA = True And GLOB_PrenotaSottoscrizioneESA Then
                ResubscribeMarkets()
            End If


        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, metodo)

        End Try
    End Sub
    Private Sub TSB_Stop_Click(sender As Object, e As EventArgs) Handles TSB_Stop.Click

        StrategieArresta()

    End Sub
    ''' <summary>
    ''' Mirrors StrategieAvvia with the same selection and slot rule, but switches running executors
    ''' off. There is no resubscription step and nothing is logged on error.
    ''' </summary>
    Private Sub StrategieArresta()

        Try

            Dim StratSelected As Boolean = IPulsantiStrategiaTSMI.Checked

            For Each sel As ListViewItem In lvmonitor.SelectedItems
                Dim btMercato As clsBTMercato = getBTMercatobyID(sel.SubItems(3).Tag)
                If btMercato IsNot Nothing Then

                    For Each esa As clsEsecutoreStrat In btMercato.EsecutoriStrategia

                        If esa.Strategia(False) IsNot Nothing Then
                            If (StratSelected = False Or esa.indiceEsecutore1to5 = m_currentStrategySlot) Then
                                If esa.StatoStrategia = True Then

                                    esa.StatoStrategia = False

                                End If
                            End If
                        End If

                    Next

                End If
            Next

        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim ErrMessage As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

        End Try

    End Sub


    Private Sub TSB_Cashout_Globale_Click(sender As Object, e As EventArgs) Handles TSB_Cashout_Globale.Click
        Try
            ' Proceeds only when the dialog returns Ok.
            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.QST_Cash_out_Globale, My.Resources.RisorseBT.QST_Cash_out_Globale_titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Ok Then
                ' Unlike the start, stop and cancel actions, cash-out walks every row in the list,
                ' not just the selected ones.
                For Each sel As ListViewItem In lvmonitor.Items
                    Dim btMkt As clsBTMercato = getBTMercatobyID(sel.SubItems(3).Tag)
                    ' A market is cashed out only when it is found, its book is OPEN, and the
                    ' executed back plus lay order amounts on the first runner add up to more than
                    ' zero. Other runners are not checked. AndAlso stops the book from being read
                    ' when the market is Nothing.
                    If btMkt IsNot Nothing AndAlso btMkt.btMarketbook.status = MarketStatus.OPEN AndAlso (btMkt.BTRunner(0).ImportoTotaleOrdiniBExec + (btMkt.BTRunner(0).ImportoTotaleOrdiniLExec)) > 0 Then
                        ' Each market's outcome text is written to the "Trading" log file under
                        ' that market's id, one entry per market cashed out.
                        Dim esitoCashout As String = btMkt.DoCashoutTotaleSilent("", Nothing, "", "", STRTG_tipoQuoteCashoutGlob.quotadisponibile, True, "", "", 1D)
                        ScriviLogFile("Trading", esitoCashout, btMkt.idMercato)
                    End If
                Next

            End If
        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            LogError(ex, metodo)
            ShowBT_MSGBOX(Me, ex.Message, My.Resources.RisorseBT.Errore, BTMSGBoxIcon.errore, "", "", Nothing, 0, 0, True, "")

        End Try
    End Sub

    Private Sub lvmonitor_KeyUp(sender As Object, e As KeyEventArgs) Handles lvmonitor.KeyUp

        Try

            ' KeyData must match exactly, so Delete with a modifier held does nothing. Both
            ' shortcuts reuse the toolbar buttons' click handlers through PerformClick.
            If e.KeyData = Keys.Delete Then
                TSB_Delete.PerformClick()
            ElseIf e.KeyData = Keys.Control + Keys.A Then
                TSB_Seleziona_Tutti.PerformClick()
            End If


        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim ErrMessage As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

        End Try

    End Sub
    Private Sub TSB_Seleziona_Tutti_Click(sender As Object, e As EventArgs) Handles TSB_Seleziona_Tutti.Click
        Try
            For Each it As ListViewItem In lvmonitor.Items
                ' Items are selected one at a time, so selection-change events fire once per row.
                it.Selected = True
            Next
        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim ErrMessage As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

        End Try
    End Sub

    Private Sub lvmonitor_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvmonitor.ColumnClick


        Try

            ' Sort direction is kept per column. A column that is unsorted or descending becomes
            ' ascending, and an ascending one becomes descending. The first click on any column
            ' therefore sorts it ascending.
            If ordinamento_LVMonitor(e.Column) = SortOrder.Descending Or ordinamento_LVMonitor(e.Column) = SortOrder.None Then
                ordinamento_LVMonitor(e.Column) = SortOrder.Ascending
            Else
                ordinamento_LVMonitor(e.Column) = SortOrder.Descending
            End If
            Dim ordinatore As clsListViewItemComparer = New clsListViewItemComparer(e.Column)

            ' These money, volume, percentage, delay and bet-count columns are compared as
            ' decimals, so "10" sorts after "9". Column 1 is compared as a date.
            ordinatore.isDecimal = (e.Column = COLONNACASHOUT Or e.Column = COLONNAPL Or e.Column = COLONNAMINPL Or e.Column = COLONNAMAXPL Or e.Column = COLONNAVOLUMI Or e.Column = COLONNAPERCPUNTA Or e.Column = COLONNAPERCBANCA Or e.Column = COLONNADELAY Or e.Column = COLONNASCOMM_NA Or e.Column = COLONNASCOMM_AP Or e.Column = COLONNASCOMM_A Or e.Column = COLONNASCOMM_TR Or e.Column = COLONNASCOMM_SL)

            ordinatore.isDate = (e.Column = 1)
            ordinatore.sortOrder = ordinamento_LVMonitor(e.Column)
            ' The comparer is attached only for this sort and removed right after. While a
            ' ListViewItemSorter is set, rows added or changed later would be reordered
            ' automatically.
            lvmonitor.ListViewItemSorter = ordinatore
            lvmonitor.Sort()
            lvmonitor.ListViewItemSorter = Nothing
            ' Called after every sort, because the rows' positions in the list have changed.
            AggiornaIndiciMercati()

        Catch ex As Exception

            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim ErrMessage As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().[Select](Function(o) $"{o.ParameterType} {o.Name}").ToArray()))

        End Try


    End Sub
End Class
