' Draws a live chart of predicted odds for each runner across the minutes of a football match,
' computed from a goal-expectation model, next to dots for the real best back and lay prices.
' DrawPredictorEvents puts goal and red-card icons at their minutes and stores the event list.
' DrawPredictorPlots reads that list to count goals and cards up to each minute, rebuilds every
' predicted curve and appends one back/lay sample per call. On its first run it creates the
' scatter plots and the current-minute line and sets m_PREDICTOR_primarappr_fatta; later runs only
' update their data. The y axis holds log10 of odds, which logTickLabels turns back into ladder
' prices.
Imports Betfair.ESAClient.Enums
Imports Betfair.ESAClient.Protocol
Imports ScottPlot
Imports ScottPlot.Plottable
Imports CalcoloProbabilita
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json
Imports System.Reflection
Imports Betfair.ESAClient.Cache

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared so that repeated redraws draw from one sequence instead of creating a new generator
    ''' each time; only runners past the 45th take their colour from it.
    ''' </summary>
    Private Shared ReadOnly m_rndColoriPredictor As New Random()


    ''' <summary>
    ''' Does nothing when risCalcio is Nothing or has no events, and in that case
    ''' ListaEventiPredictor keeps whatever list it held before.
    ''' </summary>
    Private Sub DrawPredictorEvents()
        Try


            If Not risCalcio Is Nothing Then
                If risCalcio.eventi.Count > 0 Then
                    ' Removes every Image plottable before re-adding the icons, so repeated calls
                    ' do not stack duplicate icons on the same minute.
                    FormsPlot1.Plot.Clear(GetType(ScottPlot.Plottable.Image))

                    For Each ev As EventoNelTempo In risCalcio.eventi
                        If ev.tipo = tipoeventibarratempo.goal Then
                            ' Icons sit at y = -0.1, just under log10(1) = 0, so they line up
                            ' along the bottom of the odds range and inside the -0.5 y boundary.
                            FormsPlot1.Plot.AddImage(My.Resources.RisorseBT._12_ball, ev.tempo, -0.1, 0, 1, ScottPlot.Alignment.MiddleCenter)
                        ElseIf ev.tipo = tipoeventibarratempo.cartellinorosso Then
                            FormsPlot1.Plot.AddImage(My.Resources.RisorseBT._12_redcard, ev.tempo, -0.1, 0, 1, ScottPlot.Alignment.MiddleCenter)
                        End If
                    Next


                    ' DrawPredictorPlots reads this list to count the goals and red cards up to
                    ' each minute, so the icons must be drawn before the plots are recomputed.
                    ListaEventiPredictor = risCalcio.eventi

                End If
            End If

        Catch ex As Exception
            ' The handler writes only the failing method's signature to the Debug output and then
            ' returns normally, so the exception itself is not rethrown.
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim messaggio As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Debug.WriteLine(messaggio)
        End Try
    End Sub


    ''' <summary>
    ''' Returns silently unless m_btmercato, risCalcio and listadatiypredictor are all set. Each
    ''' call appends one back/lay sample at the current minute and recomputes every predicted curve
    ''' from minute 0 to the end of the horizon.
    ''' </summary>
    Private Sub DrawPredictorPlots()
        If Not Me.m_btmercato Is Nothing Then
            If Not risCalcio Is Nothing Then
                If Not Me.listadatiypredictor Is Nothing Then
                    Try

                        ' The crosshair is created once and hidden; its formatters make its labels
                        ' show ladder odds on the log axis and whole minutes on the time axis.
                        If chplot Is Nothing Then
                            chplot = FormsPlot1.Plot.AddCrosshair(0, 0)
                            chplot.IsVisible = False
                            chplot.HorizontalLine.PositionFormatter = AddressOf logTickLabels
                            chplot.VerticalLine.PositionFormatter = AddressOf xTickLabels

                        End If

                        ' Expected number of further goals for each side from the minute being
                        ' evaluated to the end of the horizon.
                        Dim home_bpout As Decimal
                        Dim away_bpout As Decimal

                        ' Indices 0 to 10, so eleven slots: the model weight for exactly that many
                        ' more goals. Any outcome above 10 extra goals is not counted.
                        Dim predictor_home(10) As Double
                        Dim predictor_away(10) As Double
                        ' The horizon is 90 for most markets and 45 for HALF_TIME. It stretches to
                        ' MinutoVero once the real minute passes it, and axis boundaries are reset
                        ' only in those cases.
                        Dim ultimo_minuto As Integer = 90
                        If Me.m_MarketType = "HALF_TIME" Then
                            ultimo_minuto = 45
                            If Me.risCalcio.MinutoVero > 45 Then ultimo_minuto = Me.risCalcio.MinutoVero

                            Me.FormsPlot1.Plot.XAxis.SetBoundary(0, ultimo_minuto)
                            Me.FormsPlot1.Plot.YAxis.SetBoundary(-0.5, 3.5)

                        ElseIf Me.risCalcio.MinutoVero > 90 Then
                            ultimo_minuto = Me.risCalcio.MinutoVero
                            Me.FormsPlot1.Plot.XAxis.SetBoundary(0, ultimo_minuto)
                            Me.FormsPlot1.Plot.YAxis.SetBoundary(-0.5, 3.5)
                        End If

                        ' x values 0..ultimo_minuto are rebuilt on every call because the horizon
                        ' can grow in stoppage time.
                        ReDim datix90(ultimo_minuto)

                        Dim home_bpout_base As Decimal
                        Dim away_bpout_base As Decimal

                        For j = 0 To ultimo_minuto
                            datix90(j) = j
                        Next


                        ' Two points per call share the x value MinutoBarra. On the third call the
                        ' count becomes 6, so the back price goes to index 4 and the lay price to
                        ' index 5.
                        NumeroPuntiPredictor += 2
                        ReDim Preserve Me.xpuntipredictor(0 To NumeroPuntiPredictor - 1)
                        Me.xpuntipredictor(xpuntipredictor.Length - 2) = risCalcio.MinutoBarra
                        Me.xpuntipredictor(xpuntipredictor.Length - 1) = risCalcio.MinutoBarra

                        ' Runners are 1-based for getBestAvToBack and BTRunner but 0-based in
                        ' listadatiypredictor, predictorplots and pointsplots.
                        For k = 1 To m_numero_runners

                            ReDim Preserve Me.listadatiypredictor(k - 1).dati(0 To NumeroPuntiPredictor - 1)
                            Dim quota_rif_back As Double = Convert.ToDouble(m_btmercato.getBestAvToBack(k, False))
                            Dim quota_rif_lay As Double = Convert.ToDouble(m_btmercato.getBestAvToLay(k, False))

                            ' A price of zero or less is stored as NaN so that, with
                            ' NanBehavior.Gap, no dot is drawn for that side.
                            If quota_rif_back > 0 Then Me.listadatiypredictor(k - 1).dati(Me.NumeroPuntiPredictor - 2) = quota_rif_back Else Me.listadatiypredictor(k - 1).dati(Me.NumeroPuntiPredictor - 2) = Double.NaN
                            If quota_rif_lay > 0 Then Me.listadatiypredictor(k - 1).dati(Me.NumeroPuntiPredictor - 1) = quota_rif_lay Else Me.listadatiypredictor(k - 1).dati(Me.NumeroPuntiPredictor - 1) = Double.NaN
                        Next

                        ' Slider values are hundredths of goals: a value of 250 gives 2.5 expected
                        ' goals over the whole match.
                        home_bpout_base = TrackBar1.Value / 100
                        away_bpout_base = TrackBar2.Value / 100

                        For k = 1 To m_numero_runners

                            ' A fresh array per runner, holding one predicted price for each
                            ' minute of the horizon.
                            Dim datiy90(ultimo_minuto) As Double
                            ' Minutes evaluated are capped at 200, which bounds the QuotePredictor
                            ' index used below.
                            Dim maxbloccopredictor As Integer = System.Math.Min(200, ultimo_minuto)

                            For bloccopredictor = 0 To maxbloccopredictor
                                Dim cont_goal_home_gia_segnati As Integer = 0
                                Dim cont_goal_away_gia_segnati As Integer = 0
                                Dim cont_rossi_home As Integer = 0
                                Dim cont_rossi_away As Integer = 0

                                ' Expected goals fall linearly with the time left. Full match with
                                ' base 2.5 at minute 60: 2.5*30/90 ≈ 0.83. HALF_TIME divides by
                                ' 90, not 45, so at minute 0 it gives 2.5*45/90 = 1.25, half the
                                ' full-match figure.
                                If Me.m_MarketType = "HALF_TIME" Then
                                    home_bpout = (home_bpout_base * (ultimo_minuto - bloccopredictor)) / 90
                                    away_bpout = (away_bpout_base * (ultimo_minuto - bloccopredictor)) / 90
                                Else
                                    home_bpout = (home_bpout_base * (ultimo_minuto - bloccopredictor)) / ultimo_minuto
                                    away_bpout = (away_bpout_base * (ultimo_minuto - bloccopredictor)) / ultimo_minuto
                                End If

                                ' Only events at or before the minute being evaluated count. They
                                ' give the score already reached and the cards already shown at
                                ' that minute.
                                If Not Me.ListaEventiPredictor Is Nothing Then
                                    For Each ev As EventoNelTempo In Me.ListaEventiPredictor
                                        If ev.tempo <= bloccopredictor Then
                                            If ev.tipo = tipoeventibarratempo.goal Then
                                                If ev.home Then
                                                    cont_goal_home_gia_segnati += 1
                                                Else
                                                    cont_goal_away_gia_segnati += 1
                                                End If
                                            ElseIf ev.tipo = tipoeventibarratempo.cartellinorosso Then
                                                If ev.home Then
                                                    cont_rossi_home += 1
                                                Else
                                                    cont_rossi_away += 1
                                                End If
                                            End If

                                        End If


                                    Next


                                End If

                                ' Each red card multiplies that team's expectation by
                                ' TrackBar3/100 once. With a slider at 70 and two cards the factor
                                ' is 0.7^2 = 0.49.
                                If cont_rossi_home > 0 Then
                                    home_bpout *= (TrackBar3.Value / 100) ^ cont_rossi_home
                                End If
                                If cont_rossi_away > 0 Then
                                    away_bpout *= (TrackBar3.Value / 100) ^ cont_rossi_away
                                End If

                                ' ProbNGTRIM gives the weight for exactly i further goals from the
                                ' team's expectation; the grid below multiplies home and away
                                ' weights, treating the two sides as independent.
                                For i = 0 To 10
                                    predictor_home(i) = ProbNGTRIM(home_bpout, i)
                                    predictor_away(i) = ProbNGTRIM(away_bpout, i)
                                Next


                                ' cumulata adds up the weight of every pair (i home, j away) of
                                ' further goals whose final score, already scored plus further,
                                ' makes runner k win.
                                Dim cumulata As Double = 0

                                For i = 0 To 10
                                    For j = 0 To 10
                                        ' Runner 1 is the home win, runner 2 the away win and
                                        ' runner 3 the draw. With 1-0 already scored, the pair
                                        ' (0,1) counts for the draw.
                                        If Me.m_MarketType = "MATCH_ODDS" Or Me.m_MarketType = "HALF_TIME" Then

                                            If k = 1 Then
                                                If i + cont_goal_home_gia_segnati > j + cont_goal_away_gia_segnati Then cumulata += predictor_home(i) * predictor_away(j)

                                            ElseIf k = 2 Then
                                                'away win
                                                If j + cont_goal_away_gia_segnati > i + cont_goal_home_gia_segnati Then cumulata += predictor_home(i) * predictor_away(j)

                                            ElseIf k = 3 Then
                                                If i + cont_goal_home_gia_segnati = j + cont_goal_away_gia_segnati Then cumulata += predictor_home(i) * predictor_away(j)

                                            End If


                                        ElseIf Me.m_MarketType.StartsWith("OVER_UNDER_") Then
                                            ' Runner 1 is under and runner 2 is over, against
                                            ' PredictorNGRefUnderOver. With a line of 2.5 and 1-1
                                            ' already scored, only i = j = 0 counts for under.
                                            If k = 1 Then
                                                If i + cont_goal_home_gia_segnati + j + cont_goal_away_gia_segnati < PredictorNGRefUnderOver Then cumulata += predictor_home(i) * predictor_away(j)

                                            ElseIf k = 2 Then
                                                If (i + cont_goal_home_gia_segnati + j + cont_goal_away_gia_segnati) > Me.PredictorNGRefUnderOver Then cumulata += predictor_home(i) * predictor_away(j)
                                            End If
                                        ElseIf Me.m_MarketType = "TEAM_A_TO_SCORE" Then
                                            ' Only home goals decide this market. The j loop still
                                            ' adds across away outcomes, so the away weights scale
                                            ' the total.
                                            If k = 1 Then
                                                If (i + cont_goal_home_gia_segnati) > 0 Then cumulata += predictor_home(i) * predictor_away(j)
                                            ElseIf k = 2 Then
                                                If (i + cont_goal_home_gia_segnati) = 0 Then cumulata += predictor_home(i) * predictor_away(j)
                                            End If
                                        ElseIf Me.m_MarketType = "TEAM_B_TO_SCORE" Then
                                            If k = 1 Then

                                                If (j + cont_goal_away_gia_segnati) > 0 Then cumulata += predictor_home(i) * predictor_away(j)

                                            ElseIf k = 2 Then

                                                If (j + cont_goal_away_gia_segnati) = 0 Then cumulata += predictor_home(i) * predictor_away(j)
                                            End If
                                        ElseIf Me.m_MarketType = "BOTH_TEAMS_TO_SCORE" Then

                                            If k = 1 Then
                                                If (j + cont_goal_away_gia_segnati > 0 And i + cont_goal_home_gia_segnati > 0) Then cumulata += predictor_home(i) * predictor_away(j)

                                            ElseIf k = 2 Then
                                                If (j + cont_goal_away_gia_segnati = 0 Or i + cont_goal_home_gia_segnati = 0) Then cumulata += predictor_home(i) * predictor_away(j)

                                            End If

                                        ElseIf Me.m_MarketType = "CORRECT_SCORE" Or Me.m_MarketType = "CORRECT_SCORE_IT" Then
                                            ' Correct-score runners are matched on their
                                            ' lowercased name in the form "home - away" against
                                            ' the exact final score.
                                            Select Case Me.m_btmercato.btMarketcatalogue.runners(k - 1).runnerName.ToLower
                                                Case Is = "0 - 0"
                                                    If i + cont_goal_home_gia_segnati = 0 And j + cont_goal_away_gia_segnati = 0 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "1 - 0"
                                                    If i + cont_goal_home_gia_segnati = 1 And j + cont_goal_away_gia_segnati = 0 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "0 - 1"
                                                    If i + cont_goal_home_gia_segnati = 0 And j + cont_goal_away_gia_segnati = 1 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "2 - 0"
                                                    If i + cont_goal_home_gia_segnati = 2 And j + cont_goal_away_gia_segnati = 0 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "0 - 2"
                                                    If i + cont_goal_home_gia_segnati = 0 And j + cont_goal_away_gia_segnati = 2 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "3 - 0"
                                                    If i + cont_goal_home_gia_segnati = 3 And j + cont_goal_away_gia_segnati = 0 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "0 - 3"
                                                    If i + cont_goal_home_gia_segnati = 0 And j + cont_goal_away_gia_segnati = 3 Then cumulata += predictor_home(i) * predictor_away(j)

                                                Case Is = "1 - 1"
                                                    If i + cont_goal_home_gia_segnati = 1 And j + cont_goal_away_gia_segnati = 1 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "2 - 1"
                                                    If i + cont_goal_home_gia_segnati = 2 And j + cont_goal_away_gia_segnati = 1 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "1 - 2"
                                                    If i + cont_goal_home_gia_segnati = 1 And j + cont_goal_away_gia_segnati = 2 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "3 - 1"
                                                    If i + cont_goal_home_gia_segnati = 3 And j + cont_goal_away_gia_segnati = 1 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "1 - 3"
                                                    If i + cont_goal_home_gia_segnati = 1 And j + cont_goal_away_gia_segnati = 3 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "2 - 2"
                                                    If i + cont_goal_home_gia_segnati = 2 And j + cont_goal_away_gia_segnati = 2 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "3 - 2"
                                                    If i + cont_goal_home_gia_segnati = 3 And j + cont_goal_away_gia_segnati = 2 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "2 - 3"
                                                    If i + cont_goal_home_gia_segnati = 2 And j + cont_goal_away_gia_segnati = 3 Then cumulata += predictor_home(i) * predictor_away(j)
                                                Case Is = "3 - 3"
                                                    If i + cont_goal_home_gia_segnati = 3 And j + cont_goal_away_gia_segnati = 3 Then cumulata += predictor_home(i) * predictor_away(j)

                                                ' The names that fall through are checked for the
                                                ' resource texts for the other home-win, away-win
                                                ' and draw results. Home needs more than 3 home
                                                ' goals and a lead; away needs more than 3 away
                                                ' goals and a lead; draw needs more than 3 away
                                                ' goals and a level score.
                                                Case Else
                                                    'multipli di 4 non ho gestito le quote ladder che è un casino
                                                    If Me.m_btmercato.btMarketcatalogue.runners(k - 1).runnerName.ToLower().Contains(My.Resources.RisorseBT.Altro_Ris_Casa) Then
                                                        If i + cont_goal_home_gia_segnati > 3 And i + cont_goal_home_gia_segnati > j + cont_goal_away_gia_segnati Then cumulata += predictor_home(i) * predictor_away(j)
                                                    ElseIf Me.m_btmercato.btMarketcatalogue.runners(k - 1).runnerName.ToLower().Contains(My.Resources.RisorseBT.Altro_Ris_Ospite) Then
                                                        If j + cont_goal_away_gia_segnati > 3 And i + cont_goal_home_gia_segnati < j + cont_goal_away_gia_segnati Then cumulata += predictor_home(i) * predictor_away(j)
                                                    ElseIf Me.m_btmercato.btMarketcatalogue.runners(k - 1).runnerName.ToLower().Contains(My.Resources.RisorseBT.Altro_Ris_Pareggio) Then
                                                        If j + cont_goal_away_gia_segnati > 3 And i + cont_goal_home_gia_segnati = j + cont_goal_away_gia_segnati Then cumulata += predictor_home(i) * predictor_away(j)
                                                    End If

                                            End Select
                                        End If

                                    Next
                                Next


                                ' Odds are the reciprocal of the summed weight, capped at 1000: a
                                ' weight of 0.4 gives 2.5. A zero weight gives the 10,000,000
                                ' value, whose log of 7 lies above the 3.5 y boundary.
                                If cumulata > 0 Then
                                    datiy90(bloccopredictor) = Math.Min(1000, 1 / cumulata)
                                Else
                                    datiy90(bloccopredictor) = 10000000.0
                                End If

                                ' The raw price is snapped to the nearest valid ladder value and
                                ' stored per minute on the runner. The flag passed is whether
                                ' RigaLadderMax equals 349.
                                Me.m_btmercato.BTRunner(k).QuotePredictor(bloccopredictor) = QuotaValidaPiuVicina(CDec(datiy90(bloccopredictor)), Me.m_btmercato.RigaLadderMax = 349)

                            Next bloccopredictor
                            ' On the first draw the plottables are created; afterwards Update
                            ' swaps only their data, so colours and legend labels stay fixed.
                            If Me.m_PREDICTOR_primarappr_fatta = False Then
                                Dim mycolor As Drawing.Color
                                If k <= 45 Then
                                    ' The first 45 runners take colours from the options palette;
                                    ' later ones get a random RGB colour.
                                    mycolor = BTOptions.Colori.ColoriSel(k)
                                Else
                                    Dim r As Random = m_rndColoriPredictor


                                    mycolor = Drawing.Color.FromArgb(r.Next(0, 256), r.Next(0, 256), r.Next(0, 256))
                                End If

                                ' Both series plot log10 of odds, so the axis is effectively
                                ' logarithmic and logTickLabels converts the ticks back to prices.
                                predictorplots(k - 1) = Me.FormsPlot1.Plot.AddScatter(Me.datix90, ScottPlot.Tools.Log10(datiy90), color:=mycolor, lineWidth:=3, markerSize:=0, markerShape:=ScottPlot.MarkerShape.none, lineStyle:=ScottPlot.LineStyle.Solid, label:=Me.m_btmercato.BTRunner(k).selectionNameWH)
                                predictorplots(k - 1).OnNaN = ScottPlot.Plottable.ScatterPlot.NanBehavior.Gap
                                pointsplots(k - 1) = Me.FormsPlot1.Plot.AddScatter(Me.xpuntipredictor, ScottPlot.Tools.Log10(Me.listadatiypredictor(k - 1).dati), color:=mycolor, lineWidth:=1, markerSize:=8, markerShape:=ScottPlot.MarkerShape.filledCircle, lineStyle:=ScottPlot.LineStyle.None, label:=Me.m_btmercato.BTRunner(k).selectionNameWH & " [" & My.Resources.RisorseBT.Quote_reali & "]")
                                pointsplots(k - 1).OnNaN = ScottPlot.Plottable.ScatterPlot.NanBehavior.Gap
                            Else
                                predictorplots(k - 1).Update(Me.datix90, ScottPlot.Tools.Log10(datiy90))
                                pointsplots(k - 1).Update(Me.xpuntipredictor, ScottPlot.Tools.Log10(Me.listadatiypredictor(k - 1).dati))
                            End If
                            ' Real-price dots show only when the real-odds box is ticked and this
                            ' runner is ticked in chkLBSelezioni at index k-1.
                            pointsplots(k - 1).IsVisible = Me.chkPredictorQuoteReali.Checked And Me.chkLBSelezioni.GetItemChecked(k - 1)
                        Next k

                        ' A dashed blue vertical line marks the current minute; it is created once
                        ' and then only moved.
                        If Me.m_PREDICTOR_primarappr_fatta = False Then
                            vlineatt = FormsPlot1.Plot.AddVerticalLine(Me.risCalcio.MinutoBarra, Drawing.Color.Blue, 1, ScottPlot.LineStyle.Dash)


                            Me.FormsPlot1.Plot.YAxis.MinorGrid(True)

                            Me.FormsPlot1.Plot.YAxis.TickLabelFormat(AddressOf logTickLabels)
                            ' Minor ticks are spaced as log decades to match the log10 y values.
                            Me.FormsPlot1.Plot.YAxis.MinorLogScale(False, True, 10)
                            Me.FormsPlot1.Plot.XAxis.SetBoundary(0, 90)
                            Me.FormsPlot1.Plot.YAxis.SetBoundary(-0.5, 3.5)

                            ' AxisAuto fits the view to the data after the boundaries are set.
                            Me.FormsPlot1.Plot.AxisAuto()
                        Else
                            vlineatt.X = Me.risCalcio.MinutoBarra
                        End If

                        Me.FormsPlot1.Refresh()
                        ' The flag is set only after the refresh succeeds, and it switches later
                        ' calls onto the update path.
                        Me.m_PREDICTOR_primarappr_fatta = True

                    Catch ex As Exception
                        Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
                        Dim messaggio As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
                        Debug.WriteLine(messaggio)
                    End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets up the legend, detached at the upper left with its visibility from chklegenda, plus the
    ''' axis labels from resources and the market title.
    ''' </summary>
    Private Sub DrawPredictorElements()
        Try

            Dim plt As ScottPlot.Plot = Me.FormsPlot1.Plot
            Me.mylegend = plt.Legend(False, ScottPlot.Alignment.LowerCenter)
            Me.mylegend.Location = ScottPlot.Alignment.UpperLeft
            Me.mylegend.AntiAlias = True
            Me.mylegend.FontSize = 14
            Me.mylegend.FillColor = Color.White
            Me.mylegend.FontColor = Color.Black
            Me.mylegend.IsDetached = True
            Me.mylegend.IsVisible = Me.chklegenda.Checked

            Me.FormsPlot1.Plot.YAxis.Label(My.Resources.RisorseBT.FMKT_Quota_Prevista)
            Me.FormsPlot1.Plot.XAxis.Label(My.Resources.RisorseBT.TempoPartitaMinuto)
            Me.FormsPlot1.Plot.Title(Me.m_btmercato.getTitoloMercato(False), True)

        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim messaggio As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Debug.WriteLine(messaggio)
        End Try

    End Sub
    ''' <summary>
    ''' y is log10 of odds. Labels are given only for odds 1 to 1000, snapped to the nearest valid
    ''' ladder price with up to two decimals; other ticks get an empty string so they draw no text.
    ''' If an exception occurs, it returns Nothing.
    ''' </summary>
    Private Shared Function logTickLabels(y As Double) As String

        Try
            If 10 ^ y <= 1000 And 10 ^ y >= 1 Then
                Return QuotaValidaPiuVicina(CDec(10 ^ y), True).ToString("#0.##", BTNUMBERFORMAT)

            Else
                Return ""
            End If
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Dim messaggio As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Debug.WriteLine(messaggio)
        End Try
    End Function
    ''' <summary>
    ''' CInt rounds half to even, so a minute of 2.5 is labelled 2 and 3.5 is labelled 4.
    ''' </summary>
    Private Shared Function xTickLabels(y As Double) As String
        Return CInt(y).ToString

    End Function

    ''' <summary>
    ''' Toggling the box redraws, which also appends another back/lay sample at the current minute.
    ''' </summary>
    Private Sub chkLineeMisura_CheckedChanged(sender As Object, e As EventArgs) Handles chkLineeMisura.CheckedChanged
        Me.DrawPredictorPlots()


    End Sub

End Class
