' Manages the market form's trading grid, its stake picker, its ladders and its two order list
' views. Grid rows are found through the runner index stored in each row's Tag. The paint handler
' draws labelled bands over the back and lay header columns, plus a scalper button. The two
' reorder routines first have the market object compute a ranking that is not yet available, then
' match each target position against each runner's rank to move grid rows or set ladder
' selections. Column clicks toggle a stored per-column sort order and sort once with a temporary
' comparer. Every routine catches any exception without rethrowing it.
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Protocol
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports System.Windows.Forms.VisualStyles
Imports SyriRen.myListView

Partial Public Class frmMercato
    Inherits Form


#Region " PROPRIETA' "
#End Region


#Region "Routines per gestione griglia trading"

    ''' <summary>
    ''' Scans the rows in display order and returns the zero-based index of the first row whose Tag
    ''' equals the runner index, using late-bound equality on the Object Tag. It returns -1 when no
    ''' row carries that runner, and also when the scan throws.
    ''' </summary>
    Private Function GetRigaGrigliaDaRunnerIndex(ByVal runnerindex As Integer) As Integer

        Try
            For C As Integer = 0 To griglia.Rows.Count - 1

                If (griglia.Rows(C).Tag = runnerindex) Then
                    GetRigaGrigliaDaRunnerIndex = C
                    Exit Function
                End If
            Next C
            GetRigaGrigliaDaRunnerIndex = -1
            Exit Function

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
            GetRigaGrigliaDaRunnerIndex = -1
        End Try
    End Function

    ''' <summary>
    ''' When the stake panel is visible, the result is the parsed text of the first checked radio
    ''' button and lato is ignored. Otherwise the main form's back box is read for BACK, which is
    ''' the default, and the lay box for any other side.
    ''' </summary>
    Private Function MKT_getGridStakeSelected(Optional ByVal lato As ModApiBetfair.Side = ModApiBetfair.Side.BACK) As Decimal

        Try

            If PanelStakeGriglia.Visible Then
                For Each rB As RadioButton In PanelStakeGriglia.Controls.OfType(Of RadioButton)()
                    If rB.Checked Then
                        MKT_getGridStakeSelected = ValoreDecDaTXT(rB.Text)
                        Exit Function
                    End If
                Next
            Else
                If lato = ModApiBetfair.Side.BACK Then
                    MKT_getGridStakeSelected = ValoreDecDaTXT(GLOB_MAINFORM.TSPUNTAText.Text)
                    Exit Function
                Else
                    MKT_getGridStakeSelected = ValoreDecDaTXT(GLOB_MAINFORM.TSBANCAText.Text)
                    Exit Function
                End If
            End If
            ' Reached only when the panel is visible but none of its radio buttons is checked, so
            ' the caller gets a stake of 0.
            MKT_getGridStakeSelected = 0


        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
            MKT_getGridStakeSelected = 0
        End Try
    End Function


    ''' <summary>
    ''' Draws over the column header row (row index -1) one band across the back columns and one
    ''' across the lay columns. When rbAbbina is checked, the left band uses the PUNTA colours and
    ''' label and the right band uses BANCA; otherwise they swap.
    ''' </summary>
    Private Sub griglia_Paint(sender As Object, e As PaintEventArgs) Handles griglia.Paint

        Dim myRect As Rectangle
        Try
            ' ### CALCOLO LA LARGHEZZA DELL'AREA PUNTA
            Dim W As Integer
            ' Stops at the first back column whose header rectangle has nonzero width, so the band
            ' starts at the first column actually on screen. If none qualifies, myRect is left as
            ' the last empty rectangle.
            For J As Integer = 1 To BTOptions.TradingGrid.NUMCOLONNEPUNTA
                myRect = griglia.GetCellDisplayRectangle(PRIMACOLONNAPUNTA - 1 + J, -1, False)
                If myRect.Width > 0 Then Exit For
            Next
            W = 0
            ' W adds up only the visible back columns. For example, three visible columns of 50 px
            ' give W = 150, and the band becomes 148 px wide, starts 1 px lower and is 2 px
            ' shorter than the header.
            For J As Integer = 1 To BTOptions.TradingGrid.NUMCOLONNEPUNTA
                If griglia.Columns(PRIMACOLONNAPUNTA - 1 + J).Visible Then
                    W += griglia.GetCellDisplayRectangle(PRIMACOLONNAPUNTA - 1 + J, -1, False).Width
                End If
            Next
            myRect.Y = myRect.Y + 1
            myRect.Height = myRect.Height - 2
            myRect.Width = W - 2
            If rbAbbina.Checked Then
                e.Graphics.FillRectangle(BRUSHSFONDOPUNTA, myRect)
                e.Graphics.DrawString(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, Me.font9bold, m_brushtestopunta, myRect, GLOB_sf_centrodx)
            Else
                e.Graphics.FillRectangle(BRUSHSFONDOBANCA, myRect)
                e.Graphics.DrawString(My.Resources.RisorseBT.STRTG_tipoLato_BANCA, Me.font9bold, m_brushtestobanca, myRect, GLOB_sf_centrodx)
            End If
            ' The book percentage is shown only when there is more than one back column, the
            ' market object reports the value as computable, and the market is open. It is drawn
            ' with the other alignment format from the label's. A value of 1.0234 becomes
            ' "102.3%", with the decimal mark coming from BTNUMBERFORMAT.
            If BTOptions.TradingGrid.NUMCOLONNEPUNTA > 1 Then
                If Not m_btmercato.PercPuntaNonCalcolabile Then
                    If m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                        e.Graphics.DrawString((m_btmercato.MKT_PercentualePunta * 100).ToString("#0.0", BTNUMBERFORMAT) & "%", Me.font8regular, Brushes.DarkBlue, myRect, GLOB_sf_centrosx)
                    End If
                End If
            End If


            ' ### CALCOLO LA LARGHEZZA DELL'AREA BANCA
            For J As Integer = 1 To BTOptions.TradingGrid.NUMCOLONNEPUNTA
                ' Lay columns start at NUMCOLONNEPUNTA + PRIMACOLONNAPUNTA + 1, one column past
                ' the last back column. For example, with PRIMACOLONNAPUNTA = 3 and three back
                ' columns, the back columns are 3–5, column 6 sits between the two areas, and the
                ' lay columns start at 7.
                myRect = griglia.GetCellDisplayRectangle(BTOptions.TradingGrid.NUMCOLONNEPUNTA + PRIMACOLONNAPUNTA + J, -1, False)
                If myRect.Width > 0 Then Exit For
            Next

            W = 0
            ' Unlike the back area, this sum takes every lay column without checking Visible, and
            ' the band is then made 1 px narrower than the total.
            For J As Integer = 1 To BTOptions.TradingGrid.NUMCOLONNEBANCA
                W += griglia.GetCellDisplayRectangle(BTOptions.TradingGrid.NUMCOLONNEPUNTA + PRIMACOLONNAPUNTA + J, -1, False).Width
            Next
            myRect.Y = myRect.Y + 1
            myRect.Height = myRect.Height - 2
            myRect.Width = W - 1
            If rbAbbina.Checked Then
                e.Graphics.FillRectangle(BRUSHSFONDOBANCA, myRect)
                e.Graphics.DrawString(My.Resources.RisorseBT.STRTG_tipoLato_BANCA, Me.font9bold, m_brushtestobanca, myRect, GLOB_sf_centrosx)
            Else
                e.Graphics.FillRectangle(BRUSHSFONDOPUNTA, myRect)
                e.Graphics.DrawString(My.Resources.RisorseBT.STRTG_tipoLato_PUNTA, Me.font9bold, m_brushtestopunta, myRect, GLOB_sf_centrosx)
            End If
            If BTOptions.TradingGrid.NUMCOLONNEBANCA > 1 Then
                If Not m_btmercato.PercBancaNonCalcolabile Then
                    If m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                        e.Graphics.DrawString((m_btmercato.MKT_PercentualeBanca * 100).ToString("#0.0", BTNUMBERFORMAT) & "%", Me.font8regular, Brushes.DarkBlue, myRect, GLOB_sf_centrodx)
                    End If
                End If
            End If


            ' Not binds before Or here. The button is therefore drawn disabled with grey text when
            ' the market is not open or bet confirmation is switched on; in every other case it is
            ' drawn active.
            If Not m_btmercato.btMarketbook.status = MarketStatus.OPEN Or BTOptions.Trading.CONFERMA_SCOMMESSA Then
                myRect = griglia.GetCellDisplayRectangle(GRIGLIACOLONNASCALPER, -1, False)
                ' Inflating by -2 removes 2 px from each edge, so the button is 4 px narrower and
                ' 4 px shorter than its header cell.
                myRect.Inflate(-2, -2)
                ButtonRenderer.DrawButton(e.Graphics, myRect, PushButtonState.Disabled)
                e.Graphics.DrawString("SCALPER", font7bold, Brushes.LightGray, myRect, GLOB_sf_centrato)
            Else
                myRect = griglia.GetCellDisplayRectangle(GRIGLIACOLONNASCALPER, -1, False)
                myRect.Inflate(-2, -2)
                ' Hot state is used only while the tracked mouse position is on the header row
                ' (-1) over the scalper column. IIf returns Object, which is converted late-bound
                ' to PushButtonState.
                ButtonRenderer.DrawButton(e.Graphics, myRect, IIf(m_grid_mouser = -1 AndAlso m_grid_mousec = GRIGLIACOLONNASCALPER, PushButtonState.Hot, PushButtonState.Normal))
                e.Graphics.DrawString("SCALPER", font7bold, Brushes.Black, myRect, GLOB_sf_centrato)
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the ten stake buttons side by side, 75 px wide with a 1 px gap. Their left edges
    ''' are 0, 76, 152 … up to 684 for the tenth, and the close button sits at 684 + 75 + 5 = 764.
    ''' </summary>
    Private Sub PanelStakeGriglia_Resize(sender As Object, e As EventArgs) Handles PanelStakeGriglia.Resize

        Dim larghezza As Integer
        Try
            larghezza = 75
            RadioButton1.Left = 0
            RadioButton2.Left = RadioButton1.Left + larghezza + 1
            RadioButton3.Left = RadioButton2.Left + larghezza + 1
            RadioButton4.Left = RadioButton3.Left + larghezza + 1
            RadioButton5.Left = RadioButton4.Left + larghezza + 1
            RadioButton6.Left = RadioButton5.Left + larghezza + 1
            RadioButton7.Left = RadioButton6.Left + larghezza + 1
            RadioButton8.Left = RadioButton7.Left + larghezza + 1
            RadioButton9.Left = RadioButton8.Left + larghezza + 1
            RadioButton10.Left = RadioButton9.Left + larghezza + 1
            BtnCloseStakes.Left = RadioButton10.Left + larghezza + 5
            For Each rB As RadioButton In PanelStakeGriglia.Controls.OfType(Of RadioButton)()
                rB.Width = larghezza
                With rB
                    ' The Gold highlight reflects each button's Checked state at the moment this
                    ' handler runs. Text colour is then chosen to contrast with whichever
                    ' background was set.
                    .BackColor = IIf(.Checked, Color.Gold, temaSelezionato.genericBG)
                End With
                rB.ForeColor = IdealTextColor(rB.BackColor)
                rB.FlatStyle = FlatStyle.Flat
                rB.Font = font9bold
                rB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                rB.Height = PanelStakeGriglia.Height - 4
            Next

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Only acts on an open market. For each ladder L (1-based), it finds the runner S whose rank
    ''' under the chosen ordering equals L, selects item S-1 in that ladder's title combo and
    ''' refreshes the ladder. This relies on the combo items being in runner-index order.
    ''' </summary>
    Public Sub OrdinaSelezioniLaddersPerPosizione(ByVal tipoposizione As STRTG_tipoSelezione, ByVal discendente As Boolean)

        Dim trovato As Boolean
        Dim numeroSelezioni As Integer
        Dim posizione As Integer
        Try
            If m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                ' The UQS and volume rankings are computed on demand when the market object flags
                ' them as unavailable; the other rankings are read as already stored on each
                ' runner.
                If tipoposizione = STRTG_tipoSelezione.PosUQS Then
                    If Not m_btmercato.ordinamentoUQSDisp Then
                        m_btmercato.CalcolaPosizioniUQS()
                    End If
                ElseIf tipoposizione = STRTG_tipoSelezione.PosVolume Then
                    If Not m_btmercato.ordinamentoVolumiDisp Then
                        m_btmercato.CalcolaPosizioniVolumi()
                    End If
                End If

                ' The runner count is taken from the first ladder's combo, so S covers exactly the
                ' items that combo offers.
                numeroSelezioni = listaladders(0).cmbTitolo.Items.Count
                For L As Integer = 1 To m_numeroladders
                    trovato = False
                    For S As Integer = 1 To numeroSelezioni
                        Select Case tipoposizione
                            Case STRTG_tipoSelezione.PosBetfair
                                ' Betfair order uses the runner index itself as the rank, so
                                ' ladder L simply shows runner L.
                                posizione = S
                            Case STRTG_tipoSelezione.PosQuoteP
                                posizione = m_btmercato.BTRunner(S).PosSelezioneQP
                            Case STRTG_tipoSelezione.PosQuoteB
                                posizione = m_btmercato.BTRunner(S).PosSelezioneQB
                            Case STRTG_tipoSelezione.PosVolume
                                posizione = m_btmercato.BTRunner(S).PosSelezione_V
                            Case STRTG_tipoSelezione.PosUQS
                                posizione = m_btmercato.BTRunner(S).PosSelezione_UQS
                        End Select
                        ' Descending flips the rank against the selection count. With 8
                        ' selections, rank 1 becomes 8 and rank 8 becomes 1.
                        If discendente Then
                            posizione = numeroSelezioni - posizione + 1
                        End If
                        If posizione = L Then
                            listaladders(L - 1).cmbTitolo.SelectedIndex = S - 1
                            trovato = True
                            listaladders(L - 1).AggiornaLadder()
                            Exit For
                        End If
                    Next
                    ' If no runner holds rank L, ladders L onward fall back to item K-1 and the
                    ' routine returns without centring. For example, with 3 ladders and no runner
                    ' ranked 3, ladder 3 gets index 2.
                    If Not trovato Then
                        For K As Integer = L To m_numeroladders
                            listaladders(K - 1).cmbTitolo.SelectedIndex = K - 1
                        Next
                        Exit Sub
                    End If
                Next
                centraLadders()
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Only acts on an open market. For positions C = 1 … numberOfActiveRunners, it moves the grid
    ''' row of the active runner ranked C to row index C-1. Rows are matched by runner index in Tag,
    ''' and righeOrdinate records which runners have already been placed.
    ''' </summary>
    Public Sub OrdinaSelezioniGrigliaPerPosizione(ByVal tipoposizione As STRTG_tipoSelezione, ByVal discendente As Boolean)

        Dim righeOrdinate As List(Of Integer)
        Dim trovato As Boolean
        Dim posizione As Integer
        Dim rigaDaSpostare As DataGridViewRow = Nothing
        Try
            If m_btmercato.btMarketbook.status = MarketStatus.OPEN Then
                righeOrdinate = New List(Of Integer)
                ' Saddle cloth, stall, UQS and volume rankings are computed first if the market
                ' object flags them as unavailable.
                If tipoposizione = STRTG_tipoSelezione.SaddleClothNumber Then
                    If Not m_btmercato.ordinamentoSaddleClothDisp Then
                        m_btmercato.CalcolaPosizioniSaddleClothN()
                    End If
                ElseIf tipoposizione = STRTG_tipoSelezione.StallNumber Then
                    If Not m_btmercato.ordinamentoStallNDisp Then
                        m_btmercato.CalcolaPosizioniStallN()
                    End If
                ElseIf tipoposizione = STRTG_tipoSelezione.PosUQS Then
                    If Not m_btmercato.ordinamentoUQSDisp Then
                        m_btmercato.CalcolaPosizioniUQS()
                    End If
                ElseIf tipoposizione = STRTG_tipoSelezione.PosVolume Then
                    If Not m_btmercato.ordinamentoVolumiDisp Then
                        m_btmercato.CalcolaPosizioniVolumi()
                    End If
                End If

                For C As Integer = 1 To m_btmercato.btMarketbook.numberOfActiveRunners
                    trovato = False
                    For R As Integer = 1 To m_numero_runners
                        ' Runners that are not ACTIVE in the market book are skipped entirely, so
                        ' they neither take a position nor get moved.
                        If m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(R).idB0SuMarketBook).status = RunnerStatus.ACTIVE Then
                            Select Case tipoposizione
                                Case STRTG_tipoSelezione.PosBetfair
                                    ' The Betfair rank is the zero-based catalogue index plus one,
                                    ' so inactive runners can leave gaps. If catalogue runner 2 is
                                    ' inactive, no active runner matches C = 2 and the fallback
                                    ' below takes over.
                                    posizione = m_btmercato.BTRunner(R).idB0SuMarketCat + 1
                                Case STRTG_tipoSelezione.PosQuoteP
                                    posizione = m_btmercato.BTRunner(R).PosSelezioneQP
                                Case STRTG_tipoSelezione.PosQuoteB
                                    posizione = m_btmercato.BTRunner(R).PosSelezioneQB
                                Case STRTG_tipoSelezione.PosVolume
                                    posizione = m_btmercato.BTRunner(R).PosSelezione_V
                                Case STRTG_tipoSelezione.PosUQS
                                    posizione = m_btmercato.BTRunner(R).PosSelezione_UQS
                                Case STRTG_tipoSelezione.SaddleClothNumber
                                    posizione = m_btmercato.BTRunner(R).PosSelezione_SaddleClothN
                                Case STRTG_tipoSelezione.StallNumber
                                    posizione = m_btmercato.BTRunner(R).PosSelezione_StallN
                            End Select
                            If discendente Then
                                ' Descending counts from the number of active runners. With 5
                                ' active runners, rank 1 goes to position 5.
                                posizione = m_btmercato.btMarketbook.numberOfActiveRunners - posizione + 1
                            End If
                            If posizione = C Then
                                Dim rigaTrovata As DataGridViewRow = Nothing
                                Dim indiceRiga As Integer = -1
                                For Each riga As DataGridViewRow In griglia.Rows
                                    If riga.Tag = R Then
                                        rigaTrovata = riga
                                        indiceRiga = riga.Index
                                        Exit For
                                    End If
                                Next
                                If rigaTrovata IsNot Nothing Then
                                    ' The same row object is removed and reinserted, so it keeps
                                    ' its cells and Tag. A row that is already at C-1 is left
                                    ' alone.
                                    If indiceRiga <> C - 1 Then
                                        griglia.Rows.Remove(rigaTrovata)
                                        griglia.Rows.Insert(C - 1, rigaTrovata)
                                    End If
                                    righeOrdinate.Add(R)
                                    trovato = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    ' When no active runner has rank C, the remaining unplaced active runners are
                    ' appended in runner-index order after the rows already sorted, and the
                    ' routine ends. For saddle cloth and stall numbers there is no fallback; the
                    ' loop just moves on to the next C.
                    If Not trovato AndAlso tipoposizione <> STRTG_tipoSelezione.SaddleClothNumber AndAlso tipoposizione <> STRTG_tipoSelezione.StallNumber Then
                        For R As Integer = 1 To m_numero_runners
                            If m_btmercato.btMarketbook.runners(m_btmercato.BTRunner(R).idB0SuMarketBook).status = RunnerStatus.ACTIVE AndAlso Not righeOrdinate.Contains(R) Then
                                For Each riga As DataGridViewRow In griglia.Rows
                                    If riga.Tag = R Then
                                        rigaDaSpostare = riga
                                        griglia.Rows.Remove(riga)
                                        Exit For
                                    End If
                                Next
                                ' Inserting at the current count of placed runners keeps each
                                ' appended row directly after the sorted block.
                                griglia.Rows.Insert(righeOrdinate.Count, rigaDaSpostare)
                                righeOrdinate.Add(R)
                            End If
                        Next
                        Exit Sub
                    End If
                Next
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

#End Region

    ' posizione colonna edit ordine listview
    Private Const ORDINICOLONNAEDIT As Integer = 16

#Region "routines ordinamento listview"

    ''' <summary>
    ''' Clicks on columns 10 and 11 of the pending list do not sort. For any other column, the
    ''' stored order toggles: None or Descending becomes Ascending, and Ascending becomes
    ''' Descending.
    ''' </summary>
    Private Sub lvpending_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvPending.ColumnClick

        Try
            If e.Column = 10 Or e.Column = 11 Then
                Exit Sub
            End If
            If lvPendingSort(e.Column) = SortOrder.Descending Or lvPendingSort(e.Column) = SortOrder.None Then
                lvPendingSort(e.Column) = SortOrder.Ascending
            Else
                lvPendingSort(e.Column) = SortOrder.Descending
            End If
            ' The comparer is given the clicked column and the new order, and column 3 is compared
            ' as a date. The sorter is detached right after Sort, so each click is a one-off sort.
            Dim comparatore As New clsListViewItemComparer(e.Column) With {.isDate = (e.Column = 3), .sortOrder = lvPendingSort(e.Column)}
            lvPending.ListViewItemSorter = comparatore
            lvPending.Sort()
            lvPending.ListViewItemSorter = Nothing

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle scheme as the pending list. Columns 15 and ORDINICOLONNAEDIT (16) are excluded,
    ''' and column 5 is compared as a date.
    ''' </summary>
    Private Sub lvOrdini_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvOrdini.ColumnClick

        Try
            If e.Column = 15 Or e.Column = ORDINICOLONNAEDIT Then
                Exit Sub
            End If
            If lvOrdiniSort(e.Column) = SortOrder.Descending Or lvOrdiniSort(e.Column) = SortOrder.None Then
                lvOrdiniSort(e.Column) = SortOrder.Ascending
            Else
                lvOrdiniSort(e.Column) = SortOrder.Descending
            End If
            Dim comparatore As New clsListViewItemComparer(e.Column) With {.isDate = (e.Column = 5), .sortOrder = lvOrdiniSort(e.Column)}
            lvOrdini.ListViewItemSorter = comparatore
            lvOrdini.Sort()
            lvOrdini.ListViewItemSorter = Nothing

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(par) String.Format("{0} {1}", par.ParameterType, par.Name)).ToArray()))
        End Try
    End Sub

#End Region


End Class
