' Closing a market form either docks a floating window back into the main form or, for a docked
' window, asks for confirmation before tearing it down. Teardown asks about automatic cashouts,
' pending orders, stop losses and running strategies, then closes every child window and releases
' the detached forms tied to this market. It then unregisters the market, adjusts streaming or
' polling, saves grid and override options, and drops its references. Three public methods share
' the one lazily created chart window, bound to the market data, and pick a chart type by clicking
' its menu item.
Imports SyriRen.clsBTMercato
Imports SyriRen.ModApiBetfair
Imports SyriRen.modBetFairESA
Imports SyriRen.modMain
Imports SyriRen.modOpzioni
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

#Region "Attributi"

    ''' <summary>
    ''' INI section that the closing handler writes the form's checkbox, override-price and
    ''' grid-sort options to, so they are saved under the same section at every close.
    ''' </summary>
    Private Const MKTCONFIGSECTION As String = "MKTFORM"

#End Region


#Region "Events"

    ''' <summary>
    ''' [m_categoria:="mkt_piazzamento"] [m_nome:="frmMercato_Closing"]
    ''' </summary>
    ''' <param name="sender">Variabile di Sistema</param>
    ''' <param name="e">Variabile di Sistema</param>
    Private Sub frmMercato_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Any exception jumps to the Catch, which logs it with the method signature. e.Cancel keeps
        ' whatever value it had, so the window can still close with the rest of the cleanup
        ' skipped.
        Try
            ' The Excel check runs before the floating/docked split, so even docking a floating
            ' window requires disconnecting Excel first. Any answer other than Ok cancels the
            ' close outright.
            If Me.TSB_Excel.Checked Then
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Excel_Disconnetti, My.Resources.RisorseBT.Conferma_disconnessione, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 0, False, "") = MsgBoxResult.Ok Then
                    m_ExcelConnected = False
                    TSB_Excel.Checked = False
                    ' FinalReleaseComObject drops every reference the runtime wrapper holds on the
                    ' COM object. The fields are then cleared so no later code touches a released
                    ' wrapper.
                    If myExcelSheet IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(myExcelSheet)
                    If myExcelBook IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(myExcelBook)
                    myExcelSheet = Nothing
                    myExcelBook = Nothing
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' A floating window is never closed here. It is turned into a child control of the
            ' main form's Panel2, maximized, has its topmost state dropped and gets the detach
            ' button back, and e.Cancel keeps it alive. Only a docked window reaches the cleanup
            ' branch.
            If Me.TopLevel Then
                Me.TopLevel = False
                Me.BtnWindowDetach.Visible = True
                GLOB_MAINFORM.SplitContainerMain.Panel2.Controls.Add(Me)
                Me.WindowState = FormWindowState.Maximized
                Me.BtnTopMost.Visible = False
                Me.TopMost = False
                GLOB_MAINFORM.Show()
                e.Cancel = True
            Else

                'Non lo chiude se è aperto un ordine o se ci sono posizioni con cashout sulla selezione
                '2023-04-04 Chiede conferma in caso di cashout automatico Back e Lay o cashout auto sulla Selezione  
                'Anche l'esistenza di una strategia attiva da chiedere se procedere?
                If sessToken.Length > 0 AndAlso Not m_btmercato.monitor Then

                    'Controllo Cashout mercato
                    If m_btmercato.cashoutAutoTOT_ON Then
                        ' These prompts run only with a non-empty session token and when the
                        ' market is not in monitor mode. Each one cancels only on
                        ' MsgBoxResult.Cancel, and any other result lets the close continue.
                        If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Cash_Out_Auto_Mercato, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    ' Runners are read from index 1 through m_numero_runners. Each runner with
                    ' automatic cashout gets its own prompt, so three such runners can mean three
                    ' questions, and a Cancel on any of them stops the close.
                    For i = 1 To m_numero_runners
                        'Controllo CashoutSELautomaticoON
                        If m_btmercato.BTRunner(i).CashoutSELautomaticoON Then
                            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.Cash_Out_Auto_Selezione, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    Next
                    'Se c'è un ordine pending scrive

                    If m_btmercato.mkt_pendingOrders.Count > 0 Or m_btmercato.mkt_stopLosses.Count > 0 Then
                        ' Or evaluates both counts, and a single prompt covers pending orders and
                        ' stop losses together, e.g. 0 pending and 2 stop losses still asks.
                        If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.ChiusuraFMercatoOrdiniPending, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 300, False, "") = MsgBoxResult.Cancel Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    ' The scan only sets a flag so the user is asked once, however many executors
                    ' are running.
                    If m_btmercato.HaStrategiaApplicata(False) Then
                        Dim strategiaAttiva As Boolean = False
                        For Each es As clsEsecutoreStrat In m_btmercato.EsecutoriStrategia
                            If es.StatoStrategia Then
                                strategiaAttiva = True
                                Exit For
                            End If
                        Next
                        If strategiaAttiva Then
                            If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.ChiusuraFMercatoStrategia, My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI, Nothing, 0, 250, False, "") = MsgBoxResult.Cancel Then
                                e.Cancel = True
                                Exit Sub
                            End If

                            ' After confirmation, each executor whose StatoStrategia is True is
                            ' switched off and its default property indexed by False is cleared.
                            ' Inactive executors are left untouched.
                            For Each es As clsEsecutoreStrat In m_btmercato.EsecutoriStrategia
                                If es.StatoStrategia Then
                                    es.StatoStrategia = False
                                    es(False) = Nothing
                                End If
                            Next
                        End If

                    End If

                End If

                'Chiude Automazione
                For i = 0 To 4
                    ' Slots 0 to 4 of the automation array are closed, disposed and set to
                    ' Nothing, so a later open creates a fresh form instead of reusing a disposed
                    ' one.
                    If Not myfrmAutomazione(i) Is Nothing Then
                        myfrmAutomazione(i).Close()
                        myfrmAutomazione(i).Dispose()
                        myfrmAutomazione(i) = Nothing
                    End If
                Next


                'chiude Ordini Staccati
                If Not m_frmLVOrdiniStaccata Is Nothing Then
                    m_frmLVOrdiniStaccata.Close()
                    m_frmLVOrdiniStaccata.Dispose()
                    m_frmLVOrdiniStaccata = Nothing
                End If


                'chiude Anim
                If Not myfrmanimazione Is Nothing Then
                    ' The animation window's bounds are kept before it is closed so the next one
                    ' can reuse its position and size. Its WebView2 control is disposed ahead of
                    ' the form itself.
                    UltimaPosEDimDAnimazione = myfrmanimazione.DesktopBounds
                    myfrmanimazione.WebView21.Dispose()
                    myfrmanimazione.Close()
                    myfrmanimazione.Dispose()
                    myfrmanimazione = Nothing
                End If

                'chiude Formazioni
                If Not myfrmformazioni Is Nothing Then
                    myfrmformazioni.Close()
                    myfrmformazioni.Dispose()
                    myfrmformazioni = Nothing
                End If
                'chiude Grafici
                If Not myfrmchart Is Nothing Then
                    myfrmchart.Close()
                    myfrmchart.Dispose()
                    myfrmchart = Nothing
                End If
                'chiude Dettagli
                If Not myfrmDettagli Is Nothing Then
                    myfrmDettagli.Close()
                    myfrmDettagli.Dispose()
                    myfrmDettagli = Nothing
                End If

                ' Each candlestick window in the collection is closed and disposed.
                For Each so In myfrmsCandleStick
                    so.Close()
                    so.Dispose()
                Next


                'chiude timer
                If Not myfrmTimer Is Nothing Then
                    myfrmTimer.Close()
                    myfrmTimer.Dispose()
                    myfrmTimer = Nothing
                End If


                ' The closing entry goes to the market log while m_btmercato is still set, since
                ' it is cleared further down.
                m_btmercato.AddLogMercato("", My.Resources.RisorseBT.Log_Chiusura_FrmMkt, temaSelezionato.testoLVblu, False, "", "")

                'Stacca tutte le form del mercato
                Dim chiusaUnaStaccata As Boolean
                ' Enumeration restarts after every Close because closing a form removes it from
                ' Application.OpenForms, which would break an ongoing For Each. With two detached
                ' forms belonging to this market, the loop makes three passes, and the last one
                ' finds none and ends.
                Do
                    chiusaUnaStaccata = False
                    For Each frmResult As frmDetached In Application.OpenForms.OfType(Of frmDetached)()
                        If frmResult.rifFRMMercato Is Me Then
                            frmResult.Close()
                            chiusaUnaStaccata = True
                            Exit For
                        End If
                    Next
                Loop Until chiusaUnaStaccata = False

                ' The market's entry is removed from the main form's menu and its id from the list
                ' of open market windows. The Contains guard makes a missing id harmless.
                GLOB_MAINFORM.EliminaMenuFMercato(FRMMKT_idMercato)

                If listaIDFinestreMercato.Contains(FRMMKT_idMercato) Then listaIDFinestreMercato.Remove(FRMMKT_idMercato)

                'Stacca
                If m_btmercato.ValutaStopMercatoChiusFMKT() AndAlso BTOptions.Betfair.modoESA Then
                    ' In streaming mode, when ValutaStopMercatoChiusFMKT returns True, the
                    ' first-streaming flag is reset and the market subscriptions are sent again.
                    m_btmercato.PrimaNGStreaming = False
                    ResubscribeMarkets()
                End If

                ' Outside streaming mode, the polling timers for monitored markets are
                ' recalculated instead.
                If Not BTOptions.Betfair.modoESA Then RicalcolaTimersMonitoratiNG()

                ScriviLogFile("UI", My.Resources.RisorseBT.Log_Chiusura_FrmMkt & ": " & Me.Text, FRMMKT_idMercato)

                ' Form options are saved under MKTCONFIGSECTION. Combo indexes are stored as text,
                ' so an empty selection is written as "-1".
                scriviChiaveINIBool(MKTCONFIGSECTION, "NascondiImpossibili", Me.chkNascondiRisImposs.Checked)
                scriviChiaveINIBool(MKTCONFIGSECTION, "NascondiPerdenti", Me.chkHideLosers.Checked)
                scriviChiaveINIBool(MKTCONFIGSECTION, "SovrascriviQuotaPunta", Me.chkSovrascriviP.Checked)
                scriviChiaveINIBool(MKTCONFIGSECTION, "SovrascriviQuotaBanca", Me.chkSovrascriviB.Checked)
                scriviChiaveINI(MKTCONFIGSECTION, "QuotaPuntaSovr", Me.DUDPunta.Text)
                scriviChiaveINI(MKTCONFIGSECTION, "QuotaBancaSovr", Me.DUDBanca.Text)
                scriviChiaveINIBool(MKTCONFIGSECTION, "AutoSortGrid", Me.chkOrdinaGridAuto.Checked)
                scriviChiaveINI(MKTCONFIGSECTION, "AutoSortGridParameter", Me.cmbOrdinaGrid.SelectedIndex.ToString)
                scriviChiaveINI(MKTCONFIGSECTION, "AutoSortGridAscDesc", Me.CmbCrescDecresc.SelectedIndex.ToString)
                scriviChiaveINIBool(MKTCONFIGSECTION, "SPEnabled", Me.chkSP.Checked)
                scriviChiaveINIBool(MKTCONFIGSECTION, "BetPanelIsActive", Me.TSB_Abbinate.Checked)

                If Not myExcelBook Is Nothing Then myExcelBook = Nothing

                If Not myExcelSheet Is Nothing Then myExcelSheet = Nothing

                ' The market object and results receiver are released only after every step above
                ' that reads them.
                m_btmercato = Nothing
                m_RicevitoreRis = Nothing

                ReleaseGraphicsResources()

            End If

        Catch ex As Exception
            ' The logged name has the form "<ReflectedType full
            ' name>.frmMercato_Closing(System.Object sender, System.ComponentModel.CancelEventArgs
            ' e)", built from reflection on the current method and its parameters.
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            ScriviLogFile("UI", nomeMetodo & ": " & ex.ToString(), FRMMKT_idMercato)
        End Try

    End Sub

#End Region

#Region "Menu Interface"

    ''' <summary>
    ''' [m_categoria:="mkt_misc"] [m_nome:="MostraGraficoVolumi"]
    ''' 
    ''' </summary>
    Public Sub MostraGraficoVolumi()
        Try
            ' The chart form is created once and shared by MostraGraficoVolumi, MostraGraficoWOM
            ' and MostraGraficoUQS. Its title and market data are set only at creation, and
            ' closing the market form disposes it and sets it back to Nothing.
            If myfrmchart Is Nothing Then
                myfrmchart = New frmChart
                myfrmchart.Text = m_btmercato.getTitoloMercato(False)
                myfrmchart.SetDatiMercato(m_btmercato)
            End If
            ' Clicking the menu item selects the chart type on every call, even when the window
            ' already exists. Show and a Normal window state then bring back a hidden or minimized
            ' chart.
            myfrmchart.TotaleAbbinateToolStripMenuItem.PerformClick()
            myfrmchart.Show()
            myfrmchart.WindowState = FormWindowState.Normal
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' [m_categoria:="mkt_misc"] [m_nome:="MostraGraficoWOM"]
    ''' 
    ''' </summary>
    Public Sub MostraGraficoWOM()
        Try
            If myfrmchart Is Nothing Then
                myfrmchart = New frmChart
                myfrmchart.Text = m_btmercato.getTitoloMercato(False)
                myfrmchart.SetDatiMercato(m_btmercato)
            End If
            ' Same shared chart window as MostraGraficoVolumi. Only the menu item clicked differs.
            myfrmchart.WOMToolStripMenuItem.PerformClick()
            myfrmchart.Show()
            myfrmchart.WindowState = FormWindowState.Normal
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' [m_categoria:="mkt_misc"] [m_nome:="MostraGraficoUQS"]
    ''' 
    ''' </summary>
    Public Sub MostraGraficoUQS()
        Try
            If myfrmchart Is Nothing Then
                myfrmchart = New frmChart
                myfrmchart.Text = m_btmercato.getTitoloMercato(False)
                myfrmchart.SetDatiMercato(m_btmercato)
            End If
            ' Same shared chart window as MostraGraficoVolumi, here switched through
            ' UltimaQuotaScambiataToolStripMenuItem.
            myfrmchart.UltimaQuotaScambiataToolStripMenuItem.PerformClick()
            myfrmchart.Show()
            myfrmchart.WindowState = FormWindowState.Normal
        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

#End Region

End Class
