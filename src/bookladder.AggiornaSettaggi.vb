' Part of the bookladder control that applies user options, reads the stake and switches the
' displayed runner. AggiornaSettaggi rebuilds the drawing pens and brushes from BTOptions and
' recomputes the column layout into shared fields. It then relabels and recolours the buttons, and
' re-runs resize, centring and splitter sizing so the ladder is drawn with the new layout.
' NuovaSceltaSelezione is reached through the cmbTitolo handler. It stores the chosen runner and
' its index into the market book, which later code uses to read prices. It then refreshes labels,
' charts and buttons according to market status. Most methods catch every exception, so a failure
' leaves the control partly updated rather than throwing.
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports Betfair.ESAClient.Protocol

Imports ScottPlot

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl


#Region " IMPOSTAZIONI ESTERNE "
    ''' <summary>
    ''' aggiornastakes relabels the ten stake radio buttons and aggiornacolori recolours the four
    ''' quick-bet buttons. The pens, brushes, column layout and panels are rebuilt on every call
    ''' whatever the flags.
    ''' </summary>
    Public Sub AggiornaSettaggi(aggiornastakes As Boolean, aggiornacolori As Boolean)
        Try
            With BTOptions

                ' Each GDI object is disposed before being replaced, so repeated calls do not leak
                ' handles. The ?. operator skips disposal on the first call, when the field is
                ' still Nothing.
                m_brushpredictorsfondo?.Dispose()
                m_brushpredictorsfondo = New SolidBrush(.Colori.COLOREPREDICTORSFONDO)
                m_brushpredictortesto?.Dispose()
                m_brushpredictortesto = New SolidBrush(.Colori.COLOREPREDICTORTESTO)
                m_pennalineawinner?.Dispose()
                m_pennalineawinner = New Pen(.Colori.COLORESELEZFAVORITA, 2)
                m_pennaLineeCrescente?.Dispose()
                m_pennaLineeCrescente = New Pen(.Colori.COLOREGRAFICOQUOTACRESCENTE, 2) 'circa 1 pixel
                m_pennaLineeDecrescente?.Dispose()
                m_pennaLineeDecrescente = New Pen(.Colori.COLOREGRAFICOQUOTADECRESCENTE, 2) 'circa 1 pixel
                m_pennaLineeCostante?.Dispose()
                m_pennaLineeCostante = New Pen(.Colori.COLOREGRAFICOQUOTACOSTANTE, 1) 'circa 1 pixel

                m_pennaCandeleCostante_sp5?.Dispose()
                m_pennaCandeleCostante_sp5 = New Pen(.Colori.COLOREGRAFICOQUOTACOSTANTE, 5) 'circa 5 pixel
                m_pennaCandeleCrescente_sp5?.Dispose()
                m_pennaCandeleCrescente_sp5 = New Pen(.Colori.COLOREGRAFICOQUOTACRESCENTE, 5) 'circa 5 pixel
                m_pennaCandeleDecrescente_sp5?.Dispose()
                m_pennaCandeleDecrescente_sp5 = New Pen(.Colori.COLOREGRAFICOQUOTADECRESCENTE, 5) 'circa 5 pixel


                m_penna_colorimiglquoteinplay?.Dispose()
                m_penna_colorimiglquoteinplay = New Pen(.Colori.COLOREMIGLIORIQUOTEINPLAY, 2)

                m_penback?.Dispose()
                m_penback = New Pen(.Colori.COLORECELLAMIGLIOREBANCA)
                m_penlay?.Dispose()
                m_penlay = New Pen(.Colori.COLORECELLAMIGLIOREPUNTA)


                'gestione colonne destra sinistra
                If .Ladder.ScommesseSuColPrezzo Then
                    COLONNAAVTOBACK = 0
                    COLONNAPREZZO = 1
                    COLONNASCOMMESSELAY = 1
                    COLONNASCOMMESSEBACK = 1 'serve sia per forzare pulsante prezzo
                    COLONNAAVTOLAY = 2
                    NUMEROCOLONNE = 3
                Else
                    COLONNAAVTOBACK = 1
                    COLONNAPREZZO = 2
                    COLONNAAVTOLAY = 3

                    If .Ladder.PuntaASX Then
                        COLONNASCOMMESSELAY = 4
                        COLONNASCOMMESSEBACK = 0
                    Else
                        COLONNASCOMMESSELAY = 0
                        COLONNASCOMMESSEBACK = 4
                    End If
                    NUMEROCOLONNE = 5
                End If

                ' Cell width and height come directly from the options, with no bounds check here.
                LARGHEZZACELLA = .Ladder.LarghCelle
                ALTEZZACELLA = .Ladder.AltCelle

                If .Ladder.GRAFICOSX Then
                    m_QuestoSpazioGrafico = .Ladder.GRAFICOSX_Spazio
                Else
                    m_QuestoSpazioGrafico = 0
                End If
                ' Reserves 35 for the probability area when GRAFICO_PROB is set, and 0 otherwise.
                m_QuestoSPazioPercentuale = IIf(.Ladder.GRAFICO_PROB = True, 35, 0)


                If aggiornastakes Then
                    With .Trading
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
                End If
                If aggiornacolori Then
                    With .Colori
                        BtnAvToBack.BackColor = .COLORESFONDOPUNTA
                        BtnAvToLay.BackColor = .COLORESFONDOBANCA
                        BtnPuntaATLm1.BackColor = .COLORESFONDOPUNTA
                        BtnBancaATBp1.BackColor = .COLORESFONDOBANCA

                    End With
                End If

                ' nuova configurazione 
                COLONNAVOLUMI = NUMEROCOLONNE
                COLONNAPIQ = NUMEROCOLONNE
                If .Ladder.ColonnaCashoutAttiva Then
                    COLONNACASHOUT = NUMEROCOLONNE
                    NUMEROCOLONNE += 1
                    COLONNAVOLUMI += 1
                    COLONNAPIQ += 1
                Else
                    COLONNACASHOUT = -1
                End If
                If .Ladder.ColonnaVolumiAttiva Then
                    NUMEROCOLONNE += 1
                    COLONNAPIQ += 1
                Else
                    COLONNAVOLUMI = -1
                End If
                If .Ladder.ColonnaPIQAttiva Then
                    NUMEROCOLONNE += 1
                Else
                    COLONNAPIQ = -1
                End If


                If .Ladder.GRAFICOSX Then
                    m_QuestoSpazioGrafico = .Ladder.GRAFICOSX_Spazio
                Else
                    m_QuestoSpazioGrafico = 0
                End If
                Panel1R.Visible = .Ladder.MostraPanel1R
                picBook.Visible = True
                BtnUP.Visible = True
                BtnDOWN.Visible = True
                BtnUPTo1000.Visible = True
                BtnDOWN_To1.Visible = True


                ' Runs the resize handler directly, with the control as sender, so layout is
                ' recomputed from the new column count and cell sizes before the ladder is
                ' centred.
                Call bookladder_Resize(Me, EventArgs.Empty)
                Call CentraLadder()

                ' The tab must be selected first because the splitter height below is looked up by
                ' SelectedIndex.
                TabGrafico.SelectedIndex = .Ladder.preselTab
                ' Fixing Panel2 keeps the tab area's height when the control is resized. For
                ' example, a height of 600 and AltezzaSchede of 200 puts the splitter at 400.
                SplitContainer1.FixedPanel = FixedPanel.Panel2
                SplitContainer1.SplitterDistance = SplitContainer1.Height - .Ladder.AltezzaSchede(TabGrafico.SelectedIndex)

                SplitContainerRTChart.Panel2Collapsed = Not .Ladder.RealTimeChartVolumes

                ' The two menu items are kept mutually exclusive, both derived from the same
                ' option.
                CashOutDistribuitoTSMI.Checked = .CashOut.ColCashOutLadderDistrib
                CashOutSelezioneTSMI.Checked = Not .CashOut.ColCashOutLadderDistrib

                ' The auto-centre timer interval is in milliseconds with a floor of two seconds.
                ' For example, 0 gives 2000 and 5 gives 5000.
                tmrAutoCentraL.Interval = Math.Max(2, .Ladder.Auto_Centra_Sec) * 1000

            End With
            ' Runs after the With block, once the layout and options above are in place.
            Call AggPulsanteVincita()


        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim message As String = String.Format("{0}.{1}({2})",
                                                  metodo.ReflectedType.FullName,
                                                  metodo.Name,
                                                  String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(message & ": " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stake from the first checked radio button in PanelStake when stake buttons are
    ''' active. A button labelled NET yields 0. Otherwise the stake comes from the main form's back
    ''' or lay text box, chosen by lato. The result is 0 when no button is checked or an exception
    ''' occurs.
    ''' </summary>
    Private Function BL_getStakeSelectedNonMod(Optional lato As ModApiBetfair.Side = ModApiBetfair.Side.BACK) As Decimal
        Try
            If BL_PulsantiStakeAttivi = True Then
                For Each R As RadioButton In PanelStake.Controls.OfType(Of RadioButton)()
                    If R.Checked Then

                        ' The NET label is compared literally, so it must match the text written
                        ' by setRBNET exactly.
                        If R.Text = "NET" Then
                            Return 0
                        Else
                            ' Converted with ValoreDecDaTXT, so the formatting applied to the
                            ' labels in AggiornaSettaggi must parse back correctly.
                            Return ValoreDecDaTXT(R.Text)
                        End If
                    End If
                Next
            Else
                If lato = ModApiBetfair.Side.BACK Then
                    Return ValoreDecDaTXT(GLOB_MAINFORM.TSPUNTAText.Text)
                Else
                    Return ValoreDecDaTXT(GLOB_MAINFORM.TSBANCAText.Text)
                End If
            End If
            Return 0
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim message As String = String.Format("{0}.{1}({2})",
                                                  metodo.ReflectedType.FullName,
                                                  metodo.Name,
                                                  String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return 0
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Recentres the ladder on demand. The same routine is also reached from AggiornaSettaggi and
    ''' on selection change.
    ''' </summary>
    Private Sub BtnCentraLadder_Click(sender As System.Object, e As System.EventArgs) Handles BtnCentraLadder.Click
        Call Me.CentraLadder()
    End Sub

    ''' <summary>
    ''' Clears three kinds of pending orders for the selected runner on both sides across the price
    ''' range 1.01 to 1000: regular bets, stop-loss trading entries and conditional bets. These are
    ''' three separate calls, so one can succeed before a later one throws.
    ''' </summary>
    Private Sub BtnDelScomm_Click(sender As System.Object, e As System.EventArgs) Handles BtnDelScomm.Click
        Try
            With BL_BTmercato
                .GestisciCancellaScommesse(iBTR_selezionato, STRTG_tipoLato.Entrambi, 1.01D, 1000D, 0, "") 'v.62

                'v.66 elimina auto mercato
                .DeleteStopLossTrading("", STRTG_tipoLato.Entrambi, iBTR_selezionato, 1.01D, 1000D, False)

                'v.65
                .DeleteScommessaCond("", False, STRTG_tipoLato.Entrambi, iBTR_selezionato, 1.01D, 1000D, False, "")
            End With
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim message As String = String.Format("{0}.{1}({2})",
                                                  metodo.ReflectedType.FullName,
                                                  metodo.Name,
                                                  String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub


    ''' <summary>
    ''' Switches the displayed runner to the combo's current item. centra_ladder controls whether
    ''' the ladder is recentred, which the combo handler always requests.
    ''' </summary>
    Private Sub NuovaSceltaSelezione(centra_ladder As Boolean)
        Try
            If cmbTitolo.SelectedItem Is Nothing Then Exit Sub

            ' Resets the cached "last shown" values to sentinels for the newly selected runner.
            primodisegnopostrading = False
            totalMatchedRappresentato = -1
            WOMrappresentato = -1000000
            CASHOUTrappresentato = -1000000

            ' The matched-bets list is cleared only when the selection id actually changes, so
            ' reselecting the same runner keeps its rows.
            If iBTR_selezionato.ToString <> cmbTitolo.SelectedItem.idSelezione Then lvMatched.Items.Clear()

            ' The runner's market-book index is stored right after the id. Every later runners()
            ' lookup in this method relies on it.
            iBTR_selezionato = cmbTitolo.SelectedItem.idSelezione
            m_mbook_runner_index_b0 = BL_BTmercato.BTRunner(iBTR_selezionato).idB0SuMarketBook

            Call SettaBackPulsCashoutAuto()
            Call SetRBColors()
            Call CompilaMYBets(False)
            SplitContainer1.Panel1.Invalidate()


            ' A closed or suspended market skips the chart, cash-out and centring refresh, but the
            ' last-traded label below is still updated.
            If BL_BTmercato.btMarketbook.status = MarketStatus.CLOSED Then
                Call SetChiuso()
            ElseIf BL_BTmercato.btMarketbook.status = MarketStatus.SUSPENDED Then
                Call SetSospeso()
            Else

                'richiama grafico postrading
                PBoxGrafico.ImageLocation = _
                   String.Format(AESD("k42AAAj645H8OuPh2C6bnP==LXgPWp1VF13tp+lQ48sVTmXE/zKPJHQa4bT/V0ERfKzfcxrFOO7QcJVQk4v51d1wlxY+o0T25likm4eUr4suMhORE9j/fnVBUnHPMqYinli0OLrBko0v/EwNTVpD5V9C", API_KEY), BL_BTmercato.btMarketcatalogue.marketId, BL_BTmercato.BTRunner(iBTR_selezionato).selectionId.ToString, BL_BTmercato.BTRunner(iBTR_selezionato).handicap.ToString)

                If BL_BTmercato IsNot Nothing AndAlso BL_BTmercato.btMarketbook IsNot Nothing Then
                    Call RicalcolaCashoutRigheEVisPuls()
                    Call AggPulsantiScRapidaLadder()
                    If centra_ladder Then Call CentraLadder()
                    Call AggPulsanteVincita()
                End If

                ' The label colours follow the selected theme only in the open-market branch.
                lbllast.BackColor = temaSelezionato.labelBG
                lbllast.ForeColor = temaSelezionato.labelFG
            End If

            ' With no recorded traded amount, only the price is shown, rounded to two places. For
            ' example, 1.876 shows as "@ 1.88" and the tooltip is cleared.
            If BL_BTmercato.BTRunner(iBTR_selezionato).LastTradedAmount = 0 Then
                lbllast.Text = "@ " & Math.Round(BL_BTmercato.btMarketbook.runners(m_mbook_runner_index_b0).lastPriceTraded, 2).ToString("#.##", BTNUMBERFORMAT)
                ToolTip1.SetToolTip(lbllast, "")

            ElseIf BL_BTmercato.btMarketbook.runners(m_mbook_runner_index_b0).lastPriceTraded > 0 Then
                Dim StrLato As String = ""
                Select Case BL_BTmercato.BTRunner(iBTR_selezionato).LastTradedSide
                    Case STRTG_tipoLato.Punta
                        StrLato = My.Resources.RisorseBT.Pos_Trading_P
                    Case STRTG_tipoLato.Banca
                        StrLato = My.Resources.RisorseBT.Pos_Trading_B
                    Case STRTG_tipoLato.Entrambi
                        StrLato = ""
                End Select

                lbllast.Text = IIf(StrLato.Length > 0, "(" & StrLato & ") ", "") & BL_BTmercato.BTRunner(iBTR_selezionato).LastTradedAmount.ToString("C2", BTNUMBERFORMAT) & " @ " & Math.Round(BL_BTmercato.btMarketbook.runners(m_mbook_runner_index_b0).lastPriceTraded, 2).ToString("#.##", BTNUMBERFORMAT)
                ' Date.MinValue marks an unknown trade time, in which case the tooltip omits the
                ' time.
                If BL_BTmercato.BTRunner(iBTR_selezionato).LastTradeTime > Date.MinValue Then
                    ToolTip1.SetToolTip(lbllast, My.Resources.RisorseBT.TipoValore_UVS & " (" & BL_BTmercato.BTRunner(iBTR_selezionato).LastTradeTime.ToString("T", BTNUMBERFORMAT) & ")")
                Else
                    ToolTip1.SetToolTip(lbllast, My.Resources.RisorseBT.TipoValore_UVS)
                End If

            End If

            'grafico asscoiato a selezione
            If BTOptions.Trading.NETButton Then Call setRBNET()
            ' The chart line takes the selected runner's own colour.
            scplot.LineColor = GetColoreSelezione(iBTR_selezionato)

            Call ValutaSegnali()
            ' The detached lower panel's caption follows the runner name and the market title.
            If pannelloInfStaccato Then f_pannelloinf_detached.Text = BL_BTmercato.BTRunner(iBTR_selezionato).selectionNameWH & " | " & BL_BTmercato.getTitoloMercato(False)
            ' Visibility is decided from the runner at index 0 and the market's forecast state,
            ' not from the selected runner.
            BtnSeVince.Visible = (BL_BTmercato.BTRunner(0).NroScAbbinateParzialmente > 0 Or _
                                  BL_BTmercato.BTRunner(0).NroScAbbinateTotalmente > 0 Or _
                                  BL_BTmercato.StatoPrevisioneVincita)

            ' Final gross results are applied only once the final P&L has been read.
            If BL_BTmercato.LettiPLFinali Then
                Call ImpostaRisultatiLordiFinali()
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim message As String = String.Format("{0}.{1}({2})",
                                                  metodo.ReflectedType.FullName,
                                                  metodo.Name,
                                                  String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            LogError(message & ": " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Ignores a cleared selection and always asks NuovaSceltaSelezione to recentre the ladder.
    ''' </summary>
    Private Sub cmbTitolo_SelectedValueChanged(sensder As Object, e As System.EventArgs) Handles cmbTitolo.SelectedValueChanged
        Try
            If Not cmbTitolo.SelectedItem Is Nothing Then Call NuovaSceltaSelezione(True)
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim message As String = String.Format("{0}.{1}({2})",
                                                  metodo.ReflectedType.FullName,
                                                  metodo.Name,
                                                  String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


End Class
