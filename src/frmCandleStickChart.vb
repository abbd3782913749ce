' Shows one runner of a market held by a clsBTMercato object on three linked plots: candlesticks
' with optional SMA and Bollinger overlays, volume bars, and an RSI line. setMercato must be
' called first. It builds the runner menu, creates the candle and volume plottables, and puts a
' price-ladder scale on the main Y axis; then it clicks the chosen runner's menu item, which loads
' that runner's data through RicreaPlots. After that, events from the market object keep the chart
' current: EventoAddOHLC merges new candles and extends the RSI incrementally, EventoRicreaOHLC
' rebuilds everything, and status changes draw vertical marker lines. The three AxesChanged
' handlers share the nosincroassi flag so that matching one plot's X axis to another does not
' bounce back.
Imports System.ComponentModel
Imports ScottPlot

Public Class frmCandleStickChart
    ''' <summary>
    ''' Supplies the candle lists, volume lists, timeframe and market status, and raises the events
    ''' handled at the bottom of the class. Setting it to Nothing on FormClosed also detaches those
    ''' WithEvents handlers.
    ''' </summary>
    Private WithEvents m_btmercato As clsBTMercato

    ''' <summary>
    ''' 1-based index into m_btmercato.BTRunner, the same value stored in each runner menu item's
    ''' Tag. calcolaRSI does nothing while it is 0.
    ''' </summary>
    Public indiceselezioneB1 As Integer
    ''' <summary>
    ''' Created once in setMercato and refilled in place afterwards; UpdateIndicators, the OHLC
    ''' event and RicreaPlots all read it without creating it.
    ''' </summary>
    Private candlestickplots As ScottPlot.Plottable.FinancePlot
    ''' <summary>
    ''' The SMA and Bollinger lines are created the first time enough candles exist, then only
    ''' updated or hidden, never removed.
    ''' </summary>
    Private smaplots As ScottPlot.Plottable.ScatterPlot
    Private bollingersmaplots As ScottPlot.Plottable.ScatterPlot
    Private bollingerlowerplots As ScottPlot.Plottable.ScatterPlot
    Private bollingerupperplots As ScottPlot.Plottable.ScatterPlot
    Private rsiplot As ScottPlot.Plottable.ScatterPlot
    ''' <summary>
    ''' Two draggable horizontal lines on the RSI plot, starting at 30 and 70, with labels formatted
    ''' by yTickLabels.
    ''' </summary>
    Private rsihlines As ScottPlot.Plottable.HLineVector

    Public eratopmost As Boolean 'segna lo stato precedente della cosa
    Private volumiplot As ScottPlot.Plottable.BarPlot
    ''' <summary>
    ''' Number of candles shown in the "recent data" zoom mode; the visible window spans this many
    ''' timeframes back from now.
    ''' </summary>
    Private QTADATIREC As Integer
    ''' <summary>
    ''' Top row index of the price ladder: 349 for the classic ladder, 99900 otherwise. It stays 0
    ''' until setMercato runs, and FormsPlot1_AxesChanged skips relabelling while it is 0.
    ''' </summary>
    Private rigamaxladder As Long
    ''' <summary>
    ''' Set while one plot's axes are being copied to the others, so the AxesChanged events this
    ''' raises on those plots do not copy back.
    ''' </summary>
    Private nosincroassi As Boolean
    Public rifFRMMKT As frmMercato
    ''' <summary>
    ''' One RSI value per candle of the selected runner. Slots before the first full period are
    ''' never written and keep the 0 that ReDim gives them.
    ''' </summary>
    Private rsi() As Double
    ''' <summary>
    ''' True once avgpos and avgneg have been seeded with a plain average over the first full
    ''' period; after that, each new candle only updates them.
    ''' </summary>
    Private rsifirstcalc As Boolean
    ''' <summary>
    ''' Smoothed average gain (avgpos) and loss (avgneg) per candle, as of the last candle computed.
    ''' </summary>
    Private avgpos As Double
    Private avgneg As Double
    ' Averages as of the candle before the last one computed: that candle may still be forming,
    ' so the next call computes it again from these.
    Private avgposprec As Double
    Private avgnegprec As Double

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'gestione grafico
        RemoveHandler FormsPlot1.RightClicked, AddressOf FormsPlot1.DefaultRightClickEvent
        ' Together with the line above, this detaches the library's default right-click handler
        ' from all three plots, so right-clicking a plot does nothing by default.
        RemoveHandler FormsPlot2.RightClicked, AddressOf FormsPlot2.DefaultRightClickEvent
        RemoveHandler FormsPlot3.RightClicked, AddressOf FormsPlot3.DefaultRightClickEvent
        ' Index 0 means the indicator is off in UpdateIndicators. Setting these already raises
        ' their SelectedIndexChanged handlers; with no market and index 0, those only reach the
        ' hide branches, which skip plottables that do not exist yet.
        TSCMB_NPeriodiSMA.SelectedIndex = 0
        TSCMB_NPeriodiBollinger.SelectedIndex = 0

        FormsPlot1.Plot.Style(ScottPlot.Style.Blue1)
        FormsPlot2.Plot.Style(ScottPlot.Style.Blue1)
        FormsPlot3.Plot.Style(ScottPlot.Style.Blue1)
        Dim anno As ScottPlot.Plottable.Annotation
        anno = FormsPlot1.Plot.AddAnnotation("© " & Now.Year.ToString & ChrW(160) & GLOB_APPNAME, ScottPlot.Alignment.LowerLeft)
        anno.BackgroundColor = Color.Transparent
        anno.Font.Size = 9
        anno.Font.Color = Color.White
        anno.Border = False

        'imposta le cose dei grafici selezionate a ripetizione e legge il boptions per creare un grafico anche in automatico
        MostraVolumiToolStripMenuItem.Checked = BTOptions.CandleStickCharts.Volume
        ' The main plot's date labels show only when the volume panel is hidden. Otherwise the
        ' volume plot below, which uses the same X range, carries the date axis.
        FormsPlot1.Plot.XAxis.Ticks(Not MostraVolumiToolStripMenuItem.Checked)
        For Each voceTimeframe As ToolStripMenuItem In TimeframeToolStripMenuItem.DropDownItems
            voceTimeframe.Checked = False
        Next
        ' Only the menu check mark follows the saved option. Unknown values check the 15-second
        ' item, and the market's TimeFrameGraficiSec is not changed here.
        Select Case BTOptions.CandleStickCharts.TimeframeSec
            Case 10
                Secondi10_TSMI.Checked = True
            Case 15
                Secondi15_TSMI.Checked = True
            Case 30
                Secondi30_TSMI.Checked = True
            Case 60
                Secondi60_TSMI.Checked = True
            Case 120
                Secondi120_TSMI.Checked = True
            Case 300
                Secondi300_TSMI.Checked = True
            Case 600
                Secondi600_TSMI.Checked = True
            Case 900
                Secondi900_TSMI.Checked = True
            Case Else
                Secondi15_TSMI.Checked = True
        End Select
        ' ZoomAuto picks the zoom mode: 0 none, 1 all data, 2 recent data. Each of the three items
        ' is checked only when its value matches.
        NessunoToolStripMenuItem.Checked = BTOptions.CandleStickCharts.ZoomAuto = 0
        ' The combo index is the period minus 4, so a period of 14 selects index 10. A period of
        ' 0, or any period outside 5 to 30, selects index 0, which RicreaPlots and impostaSplits
        ' treat as RSI off.
        Select Case BTOptions.CandleStickCharts.RSIPeriod
            Case 0
                TSCMB_NPeriodiRSI.SelectedIndex = 0
            Case 5 To 30
                TSCMB_NPeriodiRSI.SelectedIndex = BTOptions.CandleStickCharts.RSIPeriod - 4
            Case Else
                TSCMB_NPeriodiRSI.SelectedIndex = 0
        End Select
        TuttiIDatiToolStripMenuItem.Checked = BTOptions.CandleStickCharts.ZoomAuto = 1
        DatiRecentiToolStripMenuItem.Checked = BTOptions.CandleStickCharts.ZoomAuto = 2

        '*** limiti rsi ****
        FormsPlot2.Plot.SetAxisLimits(yMin:=0)
        FormsPlot2.Refresh()
        FormsPlot3.Plot.SetAxisLimits(yMin:=-20, yMax:=120)
        FormsPlot3.Refresh()

        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If

        ' This raises TS_QTARecenti_SelectedIndexChanged, whose RicreaPlots call does nothing yet
        ' because m_btmercato is still Nothing. The next line sets the count anyway.
        TS_QTARecenti.SelectedIndex = 2
        QTADATIREC = BTCint(TS_QTARecenti.SelectedItem)
        ' Drag-enabled, so the user can move the overbought and oversold thresholds.
        ' PositionLabelOppositeAxis puts their value labels on the right side.
        rsihlines = New ScottPlot.Plottable.HLineVector
        With rsihlines
            .Ys = {30, 70}
            .Color = Color.DarkCyan
            .PositionLabel = True
            .PositionLabelBackground = Color.Transparent
            .PositionLabelFont.Size = 9
            .PositionFormatter = AddressOf yTickLabels
            .PositionLabelOppositeAxis = True
            .DragEnabled = True

        End With
        FormsPlot3.Plot.Add(rsihlines)
    End Sub

    ''' <summary>
    ''' Formats a threshold line's position with no decimals in the application's number format, for
    ''' example 70 becomes "70". If formatting throws, ret is returned unassigned.
    ''' </summary>
    Private Shared Function yTickLabels(ByVal y As Double) As String
        Dim ret As String
        Try
            ret = y.ToString("#0", BTNUMBERFORMAT)
        Catch ex As Exception

        End Try
        Return ret
    End Function


    ''' <summary>
    ''' Binds the form to a market and selects a runner; it must run before any data event arrives.
    ''' ByRef is not used to replace the caller's reference. Any exception is swallowed, which
    ''' leaves the form partly set up.
    ''' </summary>
    Public Sub setMercato(ByRef mercato As clsBTMercato, ByVal indexB1dasel As Integer)
        Try
            ' Runner indices are 1-based, so 0 is taken to mean the first runner.
            If indexB1dasel = 0 Then
                indexB1dasel = 1
            End If

            m_btmercato = mercato
            indiceselezioneB1 = indexB1dasel

            'crea le voci di menu per questo mercato
            SelezioneToolStripMenuItem.DropDownItems.Clear()

            ' One menu item per runner, with its 1-based index in Tag. The status is read from the
            ' market book entry at the runner's idB0SuMarketBook position, and removed or hidden
            ' runners get a suffix on their label.
            For i = 1 To m_btmercato.numero_runners
                Dim noemcavallo As String = m_btmercato.BTRunner(i).selectionNameWH
                Dim idSuRunnerB0 = m_btmercato.BTRunner(i).idB0SuMarketBook
                If m_btmercato.btMarketbook.runners.Item(idSuRunnerB0).status = ESABet.ESAClient.Enums.RunnerStatus.REMOVED Then
                    noemcavallo &= " | " & My.Resources.RisorseBT.RIMOSSA
                ElseIf m_btmercato.btMarketbook.runners.Item(idSuRunnerB0).status = ESABet.ESAClient.Enums.RunnerStatus.HIDDEN Then
                    noemcavallo &= " | " & My.Resources.RisorseBT.NASCOSTA
                End If
                Dim scelta As ToolStripMenuItem = SelezioneToolStripMenuItem.DropDownItems.Add(noemcavallo)
                scelta.Tag = i
                scelta.Checked = (i = 1) 'seleziona il primo cavallo
                AddHandler scelta.Click, AddressOf mnuselezione_click
            Next

            candlestickplots = New ScottPlot.Plottable.FinancePlot
            With candlestickplots
                .Candle = True
                ' The option values go through a Pen only to get a Color out of them.
                .ColorUp = New Pen(BTOptions.Colori.COLOREGRAFICOQUOTACRESCENTE).Color
                .ColorDown = New Pen(BTOptions.Colori.COLOREGRAFICOQUOTADECRESCENTE).Color
                .WickColor = Color.DarkGray
                .IsVisible = True
            End With
            FormsPlot1.Plot.Add(candlestickplots)

            FormsPlot1.Refresh()
            ' Placeholder data of two zero bars; volumiplot.Replace swaps in real candle times and
            ' volumes on the first load.
            Dim xvolume(1) As Double
            Dim yvolume(1) As Double

            volumiplot = New ScottPlot.Plottable.BarPlot(xvolume, yvolume, Nothing, Nothing)
            With volumiplot
                .Color = Color.LightBlue
                .IsVisible = True
            End With
            FormsPlot2.Plot.Add(volumiplot)

            If GLOB_ISTEMASCURO Then ApplicaSchemaColoriAControllo(SelezioneToolStripMenuItem)

            Me.Text = m_btmercato.getTitoloMercato(False) & " | " & m_btmercato.BTRunner(indiceselezioneB1).selectionNameWH
            FormsPlot1.Plot.Title(m_btmercato.BTRunner(indiceselezioneB1).selectionNameWH)
            FormsPlot1.Plot.YLabel(My.Resources.RisorseBT.Quota)
            FormsPlot2.Plot.YLabel(System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(My.Resources.RisorseBT.VOLUME.ToLower) & "[" & BTNUMBERFORMAT.CurrencySymbol & "]")
            FormsPlot2.Plot.XAxis.DateTimeFormat(True)
            FormsPlot3.Plot.YLabel("RSI")
            ' The Y values of the candles are ladder rows, so the top row chosen here bounds the
            ' ticks and selects which quote table labels them.
            If m_btmercato.btMarketcatalogue.description.priceLadderDescription.type = ESABet.ESAClient.Enums.PriceLadderType.CLASSIC Then
                rigamaxladder = 349
            Else
                rigamaxladder = 99900
            End If

            'ladder
            Dim yTicks(m_btmercato.RigaLadderMax) As Double
            Dim yLabels(m_btmercato.RigaLadderMax) As String
            For idx1 = 0 To m_btmercato.RigaLadderMax
                'tick
                yTicks(idx1) = idx1
                If m_btmercato.btMarketcatalogue.description.priceLadderDescription.type = ESABet.ESAClient.Enums.PriceLadderType.CLASSIC Then
                    yLabels(idx1) = GLOB_QuotaDaRigaCLASSIC(349 - idx1).ToString("#0.##", BTNUMBERFORMAT)
                Else
                    yLabels(idx1) = GLOB_QuotaDaRigaFINEST(99900 - idx1).ToString("#0.##", BTNUMBERFORMAT)
                End If
            Next
            FormsPlot1.Plot.YAxis.ManualTickPositions(yTicks, yLabels)
            With FormsPlot1
                .Plot.YAxis.TickDensity(0.1)
                .Plot.XAxis.DateTimeFormat(True)
                .Plot.XAxis.Ticks(False)
                .Plot.AxisAuto(0.1, 0.1)
                .Refresh()
            End With


            With FormsPlot2
                ' The volume and RSI plots copy the main plot's X axis and horizontal layout, so
                ' candles, bars and RSI points line up vertically. Pan and zoom are disabled on
                ' them so that only the main plot drives the X range.
                .Plot.MatchAxis(FormsPlot1.Plot, True, False)
                .Plot.MatchLayout(FormsPlot1.Plot, True, False)
                .Refresh()
                .Configuration.Pan = False
                .Configuration.Zoom = False
            End With

            With FormsPlot3
                .Plot.MatchAxis(FormsPlot1.Plot, True, False)
                .Plot.MatchLayout(FormsPlot1.Plot, True, False)
                .Plot.XAxis.DateTimeFormat(True)
                .Plot.XAxis.Ticks(False)
                .Refresh()
                .Configuration.Pan = False
                .Configuration.Zoom = False
            End With


            ' Clicking the item whose Tag matches the selected runner runs mnuselezione_click,
            ' which loads that runner's candles through RicreaPlots. Without this, the plots stay
            ' empty until a data event arrives.
            For Each obj As ToolStripMenuItem In SelezioneToolStripMenuItem.DropDownItems
                If indiceselezioneB1 = obj.Tag Then
                    obj.PerformClick()
                    Exit For
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmCandleStickChart_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
    End Sub

    ''' <summary>
    ''' Switches the chart to the runner in the clicked item's Tag: it moves the check mark,
    ''' rebuilds all plots from that runner's data, then sets the title and applies the current zoom
    ''' mode.
    ''' </summary>
    Private Sub mnuselezione_click(sender As Object, e As EventArgs)
        Try
            For Each obj As ToolStripMenuItem In SelezioneToolStripMenuItem.DropDownItems
                obj.Checked = False
            Next

            indiceselezioneB1 = BTCint(sender.tag)
            Select Case m_btmercato.btMarketbook.status
                Case ESABet.ESAClient.Enums.MarketStatus.OPEN
                    Me.Text = m_btmercato.getTitoloMercato(False) & " | " & m_btmercato.BTRunner(indiceselezioneB1).selectionNameWH
                Case ESABet.ESAClient.Enums.MarketStatus.SUSPENDED
                    Me.Text = m_btmercato.getTitoloMercato(False) & " | " & m_btmercato.BTRunner(indiceselezioneB1).selectionNameWH & " | " & My.Resources.RisorseBT.MERCATO_SOSPESO
                Case ESABet.ESAClient.Enums.MarketStatus.CLOSED
                    Me.Text = m_btmercato.getTitoloMercato(False) & " | " & m_btmercato.BTRunner(indiceselezioneB1).selectionNameWH & " | " & My.Resources.RisorseBT.MERCATO_CHIUSO
            End Select
            sender.checked = True

            RicreaPlots()

            FormsPlot1.Plot.Title(sender.text)
            Me.Text = m_btmercato.getTitoloMercato(False) & " | " & sender.text
            ' In "all data" mode both axes autoscale. In "recent" mode the X window ends now and
            ' starts QTADATIREC timeframes earlier, for example 15 s × 50 gives the last 750
            ' seconds.
            If TuttiIDatiToolStripMenuItem.Checked Then
                FormsPlot1.Plot.AxisAuto(0.1, 0.1)
                FormsPlot2.Plot.AxisAutoY()
            ElseIf DatiRecentiToolStripMenuItem.Checked Then
                FormsPlot1.Plot.AxisAutoY(0.1)
                FormsPlot1.Plot.SetAxisLimitsX((Now.AddSeconds(-m_btmercato.TimeFrameGraficiSec * QTADATIREC)).ToOADate, Now.ToOADate)
                FormsPlot2.Plot.SetAxisLimitsX((Now.AddSeconds(-m_btmercato.TimeFrameGraficiSec * QTADATIREC)).ToOADate, Now.ToOADate)
            End If

            FormsPlot1.Update()
            FormsPlot1.Refresh()
            FormsPlot2.Update()
            FormsPlot2.Refresh()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Merges the runner's candle list into the chart without rebuilding it, then refreshes
    ''' volumes, RSI, indicators and zoom. Each step relies on setMercato having created
    ''' candlestickplots and volumiplot.
    ''' </summary>
    Private Sub m_btmercato_EventoAddOHLC(ByRef sender As Object) Handles m_btmercato.EventoAddOHLC
        Try
            Dim lastDateTime As DateTime
            ' With no candles yet, lastDateTime becomes DateTime.MinValue, so every candle in the
            ' list counts as new.
            If candlestickplots.OHLCs.Count > 0 Then
                lastDateTime = (candlestickplots.OHLCs.Last.DateTime)
            Else
                lastDateTime = Nothing
            End If
            ' Candles later than the last plotted one are appended. The candle with the same time
            ' overwrites the last plotted one in place, because it may still be forming. Earlier
            ' candles are skipped.
            For Each ohlc In m_btmercato.BTRunner(indiceselezioneB1).listaOHLC
                If ohlc.DateTime > lastDateTime Then
                    candlestickplots.Add(ohlc)
                ElseIf ohlc.DateTime = lastDateTime Then
                    With candlestickplots.OHLCs.Last
                        .Open = ohlc.Open
                        .High = ohlc.High
                        .Low = ohlc.Low
                        .Close = ohlc.Close
                        .DateTime = ohlc.DateTime
                        .TimeSpan = ohlc.TimeSpan
                    End With
                End If
            Next

            ' Bar X positions are the candle times as OLE dates, so bars sit under candles.
            ' Volumes are paired with candles by position in listaVolumiOHLC.
            Dim volX() = (From x In candlestickplots.OHLCs.ToArray() Select x.DateTime.ToOADate).ToArray
            volumiplot.Replace(volX, m_btmercato.BTRunner(indiceselezioneB1).listaVolumiOHLC.ToArray)


            ' OLE dates count in days, so the width is 70% of one timeframe in days. For 60 s that
            ' is 0.7 × 60 / 86400 ≈ 0.00049, which leaves a gap between bars.
            volumiplot.BarWidth = 0.7 * m_btmercato.TimeFrameGraficiSec / TimeSpan.FromDays(1).TotalSeconds

            If candlestickplots IsNot Nothing Then
                ' The RSI is extended incrementally from the averages kept in the fields. Only
                ' RicreaPlots forces a full recalculation.
                calcolaRSI()

                If rsi IsNot Nothing Then
                    If rsiplot Is Nothing Then
                        ' Created on the first data event only if RicreaPlots has not created it
                        ' already. NaN values break the line instead of joining across them.
                        rsiplot = FormsPlot3.Plot.AddScatter(volX, rsi, Color.FromArgb(100, 100, 255), 2, 0, MarkerShape.FilledCircle, LineStyle.Solid, "RSI")
                        rsiplot.OnNaN = ScottPlot.Plottable.ScatterPlot.NanBehavior.Gap
                        rsiplot.IsVisible = True
                    Else
                        rsiplot.Update(volX, rsi)
                        FormsPlot3.Plot.YLabel("RSI " & TSCMB_NPeriodiRSI.SelectedItem)
                    End If
                    FormsPlot3.Update()
                End If
            End If
            UpdateIndicators()

            FormsPlot1.Refresh()
            ' Unlike mnuselezione_click, the recent window here reaches one timeframe past now,
            ' leaving room on the right for the forming candle.
            If TuttiIDatiToolStripMenuItem.Checked Then
                FormsPlot1.Plot.AxisAuto(0.1, 0.1)
                FormsPlot2.Plot.AxisAutoY()
            ElseIf DatiRecentiToolStripMenuItem.Checked Then
                FormsPlot1.Plot.SetAxisLimitsX((Now.AddSeconds(-m_btmercato.TimeFrameGraficiSec * QTADATIREC)).ToOADate, (Now.AddSeconds(m_btmercato.TimeFrameGraficiSec)).ToOADate)
                FormsPlot1.Plot.AxisAutoY(0.1)
                FormsPlot2.Plot.AxisAutoY()
            End If
            FormsPlot1.Update()
            FormsPlot2.Update()
            FormsPlot1.Refresh()
            FormsPlot2.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Redraws the SMA and Bollinger overlays on the main plot from the current candles, creating
    ''' each line the first time it is needed. An overlay stays hidden until there are more candles
    ''' than its period, and it is hidden again when its combo is set to index 0.
    ''' </summary>
    Private Sub UpdateIndicators()
        Try
            'S.M.A.
            If TSCMB_NPeriodiSMA.SelectedIndex > 0 Then
                ' SelectedItem is converted implicitly to Integer, so the combo items must be
                ' numeric text.
                Dim nperiodi As Integer = TSCMB_NPeriodiSMA.SelectedItem
                If candlestickplots.OHLCs.Count > nperiodi Then
                    If smaplots Is Nothing Then
                        ' GetSMA returns a tuple of X values and averages. It is computed twice
                        ' here, once for each item.
                        smaplots = FormsPlot1.Plot.AddScatterLines(candlestickplots.GetSMA(nperiodi).Item1, candlestickplots.GetSMA(nperiodi).Item2, Color.Blue, 1)
                    Else
                        smaplots.Update(candlestickplots.GetSMA(nperiodi).Item1, candlestickplots.GetSMA(nperiodi).Item2)
                    End If
                    smaplots.IsVisible = candlestickplots.IsVisible
                ElseIf smaplots IsNot Nothing AndAlso smaplots.IsVisible Then
                    smaplots.IsVisible = False
                End If
            ElseIf smaplots IsNot Nothing AndAlso smaplots.IsVisible Then
                smaplots.IsVisible = False
            End If

            'Bollingers bands
            If TSCMB_NPeriodiBollinger.SelectedIndex > 0 Then
                ' Bollinger bands use 2 standard deviations. Item2 is drawn as the middle line,
                ' Item3 as the lower band and Item4 as the upper band, all against the X values in
                ' Item1.
                Dim nperiodi As Integer = TSCMB_NPeriodiBollinger.SelectedItem
                If candlestickplots.OHLCs.Count > nperiodi Then
                    If bollingersmaplots Is Nothing Then
                        bollingersmaplots = FormsPlot1.Plot.AddScatterLines(candlestickplots.GetBollingerBands(nperiodi, 2).Item1, candlestickplots.GetBollingerBands(nperiodi, 2).Item2, Color.Red, 1)
                    Else
                        bollingersmaplots.Update(candlestickplots.GetBollingerBands(nperiodi, 2).Item1, candlestickplots.GetBollingerBands(nperiodi, 2).Item2)
                    End If
                    If bollingerlowerplots Is Nothing Then
                        bollingerlowerplots = FormsPlot1.Plot.AddScatterLines(candlestickplots.GetBollingerBands(nperiodi, 2).Item1, candlestickplots.GetBollingerBands(nperiodi, 2).Item3, Color.Red, 1)
                    Else
                        bollingerlowerplots.Update(candlestickplots.GetBollingerBands(nperiodi, 2).Item1, candlestickplots.GetBollingerBands(nperiodi, 2).Item3)
                    End If
                    If bollingerupperplots Is Nothing Then
                        bollingerupperplots = FormsPlot1.Plot.AddScatterLines(candlestickplots.GetBollingerBands(nperiodi, 2).Item1, candlestickplots.GetBollingerBands(nperiodi, 2).Item4, Color.Red, 1)
                    Else
                        bollingerupperplots.Update(candlestickplots.GetBollingerBands(nperiodi, 2).Item1, candlestickplots.GetBollingerBands(nperiodi, 2).Item4)
                    End If
                    ' Overlays follow the candle plot's visibility, so they can never show without
                    ' the candles.
                    bollingersmaplots.IsVisible = candlestickplots.IsVisible
                    bollingerlowerplots.IsVisible = candlestickplots.IsVisible
                    bollingerupperplots.IsVisible = candlestickplots.IsVisible
                Else
                    If bollingersmaplots IsNot Nothing AndAlso bollingersmaplots.IsVisible Then
                        bollingersmaplots.IsVisible = False
                    End If
                    If bollingerlowerplots IsNot Nothing AndAlso bollingerlowerplots.IsVisible Then
                        bollingerlowerplots.IsVisible = False
                    End If
                    If bollingerupperplots IsNot Nothing AndAlso bollingerupperplots.IsVisible Then
                        bollingerupperplots.IsVisible = False
                    End If
                End If
            Else
                If bollingersmaplots IsNot Nothing Then
                    bollingersmaplots.IsVisible = False
                End If
                If bollingerlowerplots IsNot Nothing Then
                    bollingerlowerplots.IsVisible = False
                End If
                If bollingerupperplots IsNot Nothing Then
                    bollingerupperplots.IsVisible = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Computes a smoothed RSI over the close prices of the selected runner. The first full period
    ''' seeds the averages with a plain mean, and each later candle updates them as avg × (n−1)/n +
    ''' value/n. With n = 14, RSI appears from index 14. If avgpos = 0.6 and avgneg = 0.2, then RS =
    ''' 3 and RSI = 100 − 100/4 = 75.
    ''' </summary>
    Private Sub calcolaRSI()
        Try
            If indiceselezioneB1 = 0 Then Return

            ' pos is the index of the last candle. An empty list leaves rsi unchanged.
            Dim pos As Integer = m_btmercato.BTRunner(indiceselezioneB1).listaOHLC.Count - 1
            If pos < 0 Then Exit Sub


            Dim myval() As Double = (From x As BT_OHLC In m_btmercato.BTRunner(indiceselezioneB1).listaOHLC Select x.Close).ToArray

            ' Per-candle gains and losses are rebuilt on each call. Incremental passes fill only
            ' the slots they visit, which is enough because the smoothing step reads only the
            ' current slot.
            Dim rialzi(pos) As Double
            Dim ribassi(pos) As Double

            ' Preserve keeps RSI values computed on earlier calls, so the incremental pass only
            ' has to fill the slots from the last one computed before. The array length always
            ' equals the candle count of the runner.
            Dim posprec As Integer = If(rsi Is Nothing, 0, rsi.Length - 1)
            ReDim Preserve rsi(pos)

            Dim periodi As Integer
            periodi = BTCint(TSCMB_NPeriodiRSI.SelectedItem)
            ' rsifirstcalc is False after RicreaPlots resets it, or when the last candle computed
            ' was the one that seeded the averages; then the averages restart from zero and the
            ' whole history is walked again.
            If posprec <= periodi Then rsifirstcalc = False
            If rsifirstcalc = False Then
                avgpos = 0
                avgneg = 0
            Else
                avgpos = avgposprec
                avgneg = avgnegprec
            End If
            ' On the first pass the loop starts at 1 because each step needs the previous close;
            ' once seeded, it starts again from the last candle computed before (it may have
            ' changed since, while still forming), so a call with the same candle count does not
            ' advance the smoothed averages twice.
            For i = IIf(rsifirstcalc = False, 1, posprec) To pos
                ' Index i−1 is always valid because the loop never starts below 1.
                Dim delta As Double = myval(i) - (myval(i - 1))
                Dim positivo As Double
                Dim negativo As Double
                If delta >= 0 Then
                    positivo = delta
                    negativo = 0
                Else
                    positivo = 0
                    negativo = -1 * delta
                End If
                rialzi(i) = positivo
                ribassi(i) = negativo
                If i >= periodi Then
                    'media ewm
                    If rsifirstcalc = False Then
                        'calcola RSI con metodo EWM
                        Dim sommapos As Double = 0
                        Dim sommaneg As Double = 0
                        ' Sums the gains and losses of the periodi candles ending at i. When i
                        ' equals periodi this covers indices 1 to periodi, all filled by this same
                        ' pass.
                        For j = 1 To periodi
                            sommapos += rialzi(i - j + 1)
                            sommaneg += ribassi(i - j + 1)
                        Next
                        avgpos = sommapos / periodi
                        avgneg = sommaneg / periodi
                        rsifirstcalc = True
                    Else
                        'ricorda EWMa = EWM(i - 1) + a(t)/n = EWM(i - 1) *(n-1)/n + a(t)/n

                        avgposprec = avgpos
                        avgnegprec = avgneg
                        avgpos = avgpos * (periodi - 1) / periodi + rialzi(i) / periodi
                        avgneg = avgneg * (periodi - 1) / periodi + ribassi(i) / periodi
                    End If
                    ' With no losses in the window the RSI is 100, and 0 when the price did not
                    ' move at all.
                    rsi(i) = If(avgneg > 0, 100 - (100 / (1 + (avgpos / avgneg))), If(avgpos > 0, 100, 0))
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The eight timeframe handlers share one pattern: check only the clicked item, then pass the
    ''' sender's Tag to the market as the new candle length in seconds. Nothing is redrawn here.
    ''' </summary>
    Private Sub Secondi10_TSMI_Click(sender As Object, e As EventArgs) Handles Secondi10_TSMI.Click
        Secondi10_TSMI.Checked = True
        Secondi15_TSMI.Checked = False
        Secondi30_TSMI.Checked = False
        Secondi60_TSMI.Checked = False
        Secondi120_TSMI.Checked = False
        Secondi300_TSMI.Checked = False
        Secondi600_TSMI.Checked = False
        Secondi900_TSMI.Checked = False
        m_btmercato.TimeFrameGraficiSec = sender.tag
    End Sub

    Private Sub Secondi15_TSMI_Click(sender As Object, e As EventArgs) Handles Secondi15_TSMI.Click
        Secondi10_TSMI.Checked = False
        Secondi15_TSMI.Checked = True
        Secondi30_TSMI.Checked = False
        Secondi60_TSMI.Checked = False
        Secondi120_TSMI.Checked = False
        Secondi300_TSMI.Checked = False
        Secondi600_TSMI.Checked = False
        Secondi900_TSMI.Checked = False
        m_btmercato.TimeFrameGraficiSec = sender.tag

    End Sub

    Private Sub Secondi30_TSMI_Click(sender As Object, e As EventArgs) Handles Secondi30_TSMI.Click
        Secondi10_TSMI.Checked = False
        Secondi15_TSMI.Checked = False
        Secondi30_TSMI.Checked = True
        Secondi60_TSMI.Checked = False
        Secondi120_TSMI.Checked = False
        Secondi300_TSMI.Checked = False
        Secondi600_TSMI.Checked = False
        Secondi900_TSMI.Checked = False
        m_btmercato.TimeFrameGraficiSec = sender.tag
    End Sub

    Private Sub Secondi60_TSMI_Click(sender As Object, e As EventArgs) Handles Secondi60_TSMI.Click
        Secondi10_TSMI.Checked = False
        Secondi15_TSMI.Checked = False
        Secondi30_TSMI.Checked = False
        Secondi60_TSMI.Checked = True
        Secondi120_TSMI.Checked = False
        Secondi300_TSMI.Checked = False
        Secondi600_TSMI.Checked = False
        Secondi900_TSMI.Checked = False
        m_btmercato.TimeFrameGraficiSec = sender.tag

    End Sub

    Private Sub Secondi120_TSMI_Click(sender As Object, e As EventArgs) Handles Secondi120_TSMI.Click
        Secondi10_TSMI.Checked = False
        Secondi15_TSMI.Checked = False
        Secondi30_TSMI.Checked = False
        Secondi60_TSMI.Checked = False
        Secondi120_TSMI.Checked = True
        Secondi300_TSMI.Checked = False
        Secondi600_TSMI.Checked = False
        Secondi900_TSMI.Checked = False
        m_btmercato.TimeFrameGraficiSec = sender.tag

    End Sub

    Private Sub Secondi300_TSMI_Click(sender As Object, e As EventArgs) Handles Secondi300_TSMI.Click
        Secondi10_TSMI.Checked = False
        Secondi15_TSMI.Checked = False
        Secondi30_TSMI.Checked = False
        Secondi60_TSMI.Checked = False
        Secondi120_TSMI.Checked = False
        Secondi300_TSMI.Checked = True
        Secondi600_TSMI.Checked = False
        Secondi900_TSMI.Checked = False
        m_btmercato.TimeFrameGraficiSec = sender.tag

    End Sub

    Private Sub Secondi600_TSMI_Click(sender As Object, e As EventArgs) Handles Secondi600_TSMI.Click
        Secondi10_TSMI.Checked = False
        Secondi15_TSMI.Checked = False
        Secondi30_TSMI.Checked = False
        Secondi60_TSMI.Checked = False
        Secondi120_TSMI.Checked = False
        Secondi300_TSMI.Checked = False
        Secondi600_TSMI.Checked = True
        Secondi900_TSMI.Checked = False
        m_btmercato.TimeFrameGraficiSec = sender.tag

    End Sub

    Private Sub Secondi900_TSMI_Click(sender As Object, e As EventArgs) Handles Secondi900_TSMI.Click
        Secondi10_TSMI.Checked = False
        Secondi15_TSMI.Checked = False
        Secondi30_TSMI.Checked = False
        Secondi60_TSMI.Checked = False
        Secondi120_TSMI.Checked = False
        Secondi300_TSMI.Checked = False
        Secondi600_TSMI.Checked = False
        Secondi900_TSMI.Checked = True
        m_btmercato.TimeFrameGraficiSec = sender.tag

    End Sub
    ''' <summary>
    ''' Rebuilds the chart from scratch for the selected runner: it reloads the candles, replaces
    ''' the volume bars, recomputes the RSI with rsifirstcalc reset, and applies the zoom mode. It
    ''' does nothing before setMercato, because m_btmercato is still Nothing.
    ''' </summary>
    Private Sub RicreaPlots()
        Try
            If m_btmercato IsNot Nothing Then
                With candlestickplots
                    .Clear()
                    .AddRange(m_btmercato.BTRunner(indiceselezioneB1).listaOHLC.ToArray())
                    .Candle = True
                End With

                Dim volX() = (From x In candlestickplots.OHLCs.ToArray() Select x.DateTime.ToOADate).ToArray
                volumiplot.Replace(volX, m_btmercato.BTRunner(indiceselezioneB1).listaVolumiOHLC.ToArray)
                volumiplot.BarWidth = 0.7 * m_btmercato.TimeFrameGraficiSec / TimeSpan.FromDays(1).TotalSeconds
                ' With RSI off, the RSI line is left as it was; impostaSplits hides its panel
                ' instead.
                If TSCMB_NPeriodiRSI.SelectedIndex > 0 AndAlso candlestickplots IsNot Nothing Then
                    ' Forces the averages to be seeded again from the first candle. This is needed
                    ' because the runner, the period or the whole candle list may have changed.
                    rsifirstcalc = False
                    calcolaRSI()

                    If rsi IsNot Nothing Then
                        If rsiplot Is Nothing Then
                            rsiplot = FormsPlot3.Plot.AddScatter(volX, rsi, Color.FromArgb(100, 100, 255), 2, 0, MarkerShape.FilledCircle)
                        Else
                            rsiplot.Update(volX, rsi)
                        End If
                        FormsPlot3.Update()
                        FormsPlot3.Refresh()
                    End If
                End If

                ' The "recent" branch autoscales only the main Y axis; the volume plot's Y axis is
                ' left as it was.
                If TuttiIDatiToolStripMenuItem.Checked Then
                    FormsPlot1.Plot.AxisAuto(0.1, 0.1)
                    FormsPlot2.Plot.AxisAutoY()
                ElseIf DatiRecentiToolStripMenuItem.Checked Then
                    FormsPlot1.Plot.AxisAutoY()
                    FormsPlot1.Plot.SetAxisLimitsX((Now.AddSeconds(-m_btmercato.TimeFrameGraficiSec * QTADATIREC)).ToOADate, (Now.AddSeconds(m_btmercato.TimeFrameGraficiSec)).ToOADate)
                End If

                FormsPlot1.Update()
                FormsPlot1.Refresh()
                FormsPlot2.Update()
                FormsPlot2.Refresh()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Raised by the market when its candle data has to be rebuilt rather than extended.
    ''' </summary>
    Private Sub m_btmercato_EventoRicreaOHLC(ByRef sender As Object) Handles m_btmercato.EventoRicreaOHLC
        RicreaPlots()
    End Sub

    ''' <summary>
    ''' Relabels the price ladder for the rows now visible, then copies the main X axis to the lower
    ''' plots.
    ''' </summary>
    Private Sub FormsPlot1_AxesChanged(sender As Object, e As EventArgs) Handles FormsPlot1.AxesChanged
        Try
            'modifica ladder
            If rigamaxladder > 0 Then
                Dim ticks As Long = Math.Round(FormsPlot1.Plot.GetAxisLimits().YMax)
                Dim tickb As Long = Math.Round(FormsPlot1.Plot.GetAxisLimits().YMin)
                ' Aims for about 20 labelled ticks. For visible rows 100 to 300, delta is 10,
                ' giving ticks at 100, 110 … 300, plus the top ladder row if it is visible. Rows
                ' outside 0 to rigamaxladder get no tick.
                Dim delta As Long = (ticks - tickb) / 20
                If delta = 0 Then delta = 1
                ' The arrays are sized for every visible row, but only the first conta entries are
                ' filled.
                Dim yTicks(ticks - tickb) As Double
                Dim yLabels(ticks - tickb) As String
                Dim conta As Long = 0
                For idx1 = tickb To ticks
                    If (idx1 Mod delta = 0 Or idx1 = rigamaxladder) And idx1 >= 0 And idx1 <= rigamaxladder Then
                        yTicks(conta) = idx1
                        If rigamaxladder = 349 Then
                            yLabels(conta) = GLOB_QuotaDaRigaCLASSIC(349 - idx1).ToString("#0.##", BTNUMBERFORMAT)
                        Else
                            yLabels(conta) = GLOB_QuotaDaRigaFINEST(99900 - idx1).ToString("#0.##", BTNUMBERFORMAT)
                        End If
                        conta += 1
                    End If
                Next
                FormsPlot1.Plot.YAxis.ManualTickPositions(yTicks, yLabels)


            End If

            ' The guard stops FormsPlot2_AxesChanged and FormsPlot3_AxesChanged from matching back
            ' to this plot while it is being copied.
            If nosincroassi = False Then
                nosincroassi = True
                FormsPlot2.Plot.MatchAxis(FormsPlot1.Plot, True, False)
                FormsPlot2.Plot.MatchLayout(FormsPlot1.Plot, True, False)
                FormsPlot2.Refresh()
                FormsPlot3.Plot.MatchAxis(FormsPlot1.Plot, True, False)
                FormsPlot3.Refresh()
                nosincroassi = False
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub SempreInPrimoPianoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SempreInPrimoPianoToolStripMenuItem.Click
        SempreInPrimoPianoToolStripMenuItem.Checked = Not SempreInPrimoPianoToolStripMenuItem.Checked
        ' Toggles whether the form stays on top of other windows.
        Me.TopMost = SempreInPrimoPianoToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Shows or hides the volume panel. The main plot shows its own date labels only when the
    ''' volume panel is hidden.
    ''' </summary>
    Private Sub MostraVolumiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MostraVolumiToolStripMenuItem.Click
        MostraVolumiToolStripMenuItem.Checked = Not MostraVolumiToolStripMenuItem.Checked
        impostaSplits()
        FormsPlot1.Plot.XAxis.Ticks(Not MostraVolumiToolStripMenuItem.Checked)
        FormsPlot1.Refresh()
        FormsPlot2.Refresh()
    End Sub
    ''' <summary>
    ''' The lower split area collapses only when both volume and RSI are off. Otherwise each of its
    ''' two panels is collapsed on its own.
    ''' </summary>
    Private Sub impostaSplits()
        'imposta splits secondo le selezioni
        If MostraVolumiToolStripMenuItem.Checked = False And TSCMB_NPeriodiRSI.SelectedIndex = 0 Then
            SplitContainer1.Panel2Collapsed = True
        Else
            SplitContainer1.Panel2Collapsed = False
            SplitContainer2.Panel1Collapsed = Not MostraVolumiToolStripMenuItem.Checked
            SplitContainer2.Panel2Collapsed = TSCMB_NPeriodiRSI.SelectedIndex = 0
        End If

    End Sub

    Private Sub CentraIlGraficoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CentraIlGraficoToolStripMenuItem.Click
        FormsPlot1.Plot.AxisAuto(0.1, 0.1)
        FormsPlot1.Refresh()
    End Sub

    ''' <summary>
    ''' Only the main candle plot is saved, at full quality, starting in the common files folder.
    ''' </summary>
    Private Sub SalvaImmagineGraficoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvaImmagineGraficoToolStripMenuItem.Click
        SaveFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni
        SaveFileDialog1.Filter = My.Resources.RisorseBT.File_PNG_Filter
        SaveFileDialog1.DefaultExt = "png"
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            FormsPlot1.Plot.SaveFig(SaveFileDialog1.FileName, lowQuality:=False)
        End If

    End Sub

    ''' <summary>
    ''' Asks the market form to open another candlestick window, passing this window's size.
    ''' </summary>
    Private Sub NuovaFinestraGraficoACandeleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuovaFinestraGraficoACandeleToolStripMenuItem.Click
        rifFRMMKT.ApriGraficiCandele(True, Me.Size, 0)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Replaces the menu strip's renderer after the base load handling has run.
        MenuStrip1.Renderer = New clBTRender
    End Sub

    ''' <summary>
    ''' "None" only changes the check marks. The current axes stay as they are, and later data
    ''' events apply no zoom.
    ''' </summary>
    Private Sub NessunoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NessunoToolStripMenuItem.Click
        NessunoToolStripMenuItem.Checked = True
        TuttiIDatiToolStripMenuItem.Checked = False
        DatiRecentiToolStripMenuItem.Checked = False
    End Sub

    ''' <summary>
    ''' Rebuilding applies the newly chosen zoom mode right away.
    ''' </summary>
    Private Sub TuttiIDatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TuttiIDatiToolStripMenuItem.Click
        NessunoToolStripMenuItem.Checked = False
        TuttiIDatiToolStripMenuItem.Checked = True
        DatiRecentiToolStripMenuItem.Checked = False
        RicreaPlots()
    End Sub

    Private Sub DatiRecentiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatiRecentiToolStripMenuItem.Click
        NessunoToolStripMenuItem.Checked = False
        TuttiIDatiToolStripMenuItem.Checked = False
        DatiRecentiToolStripMenuItem.Checked = True
        RicreaPlots()
    End Sub

    ''' <summary>
    ''' A new count changes the width of the recent window, so the plots are rebuilt to apply it.
    ''' </summary>
    Private Sub TS_QTARecenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TS_QTARecenti.SelectedIndexChanged
        QTADATIREC = BTCint(TS_QTARecenti.SelectedItem)
        OpzioniToolStripMenuItem.HideDropDown()
        RicreaPlots()
    End Sub

    ''' <summary>
    ''' Pan and zoom are off on this plot, so only code changes its axes. The shared guard keeps the
    ''' copy to the main plot from bouncing back here.
    ''' </summary>
    Private Sub FormsPlot2_AxesChanged(sender As Object, e As EventArgs) Handles FormsPlot2.AxesChanged
        If nosincroassi = False Then
            nosincroassi = True
            FormsPlot1.Plot.MatchAxis(FormsPlot2.Plot, True, False)
            FormsPlot1.Plot.MatchLayout(FormsPlot2.Plot, True, False)
            FormsPlot1.Refresh()
            FormsPlot3.Plot.MatchAxis(FormsPlot2.Plot, True, False)
            nosincroassi = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the RSI plot's X range to the main plot only. The main plot's own handler then passes
    ''' it on to the volume plot.
    ''' </summary>
    Private Sub FormsPlot3_AxesChanged(sender As Object, e As EventArgs) Handles FormsPlot3.AxesChanged
        If nosincroassi = False Then
            nosincroassi = True
            FormsPlot1.Plot.MatchAxis(FormsPlot3.Plot, True, False)
            nosincroassi = False
        End If
    End Sub

    ''' <summary>
    ''' The overlays are computed from candles already on the chart; no data is reloaded.
    ''' </summary>
    Private Sub TSCMB_NPeriodiSMA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSCMB_NPeriodiSMA.SelectedIndexChanged
        UpdateIndicators()
        OpzioniToolStripMenuItem.HideDropDown()
    End Sub

    Private Sub TSCMB_NPeriodiBollinger_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSCMB_NPeriodiBollinger.SelectedIndexChanged
        UpdateIndicators()
        OpzioniToolStripMenuItem.HideDropDown()
    End Sub

    ''' <summary>
    ''' The smoothed averages depend on the period, so the RSI is recomputed from the first candle
    ''' rather than extended. The RSI panel is then shown or hidden to match.
    ''' </summary>
    Private Sub TSCMB_NPeriodiRSI_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TSCMB_NPeriodiRSI.SelectedIndexChanged
        Try
            RicreaPlots()
            OpzioniToolStripMenuItem.HideDropDown()
            impostaSplits()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the moment of suspension with a dashed line at the current time. The line stays on the
    ''' plot after the market reopens.
    ''' </summary>
    Private Sub m_btmercato_DivieneSospeso(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_btmercato.DivieneSospeso
        Me.Text = m_btmercato.getTitoloMercato(False) & " | " & m_btmercato.BTRunner(indiceselezioneB1).selectionNameWH & " | " & My.Resources.RisorseBT.MERCATO_SOSPESO
        FormsPlot1.Plot.AddVerticalLine(Now.ToOADate, BTOptions.Colori.COLOREMERCATOSOSPESO, 1, LineStyle.Dash)

    End Sub

    Private Sub m_btmercato_DivieneChiuso(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_btmercato.DivieneChiuso
        Me.Text = m_btmercato.getTitoloMercato(False) & " | " & m_btmercato.BTRunner(indiceselezioneB1).selectionNameWH & " | " & My.Resources.RisorseBT.MERCATO_CHIUSO
        FormsPlot1.Plot.AddVerticalLine(Now.ToOADate, BTOptions.Colori.COLOREMERCATOCHIUSO, 1, LineStyle.Dash)

    End Sub

    Private Sub m_btmercato_DivieneAperto(ByRef sender As Object, dastatoprecedente As Boolean) Handles m_btmercato.DivieneAperto
        Me.Text = m_btmercato.getTitoloMercato(False) & " | " & m_btmercato.BTRunner(indiceselezioneB1).selectionNameWH
        ' The reopening line uses the suspended colour and is drawn only when dastatoprecedente is
        ' True.
        If dastatoprecedente Then FormsPlot1.Plot.AddVerticalLine(Now.ToOADate, BTOptions.Colori.COLOREMERCATOSOSPESO, 1, LineStyle.Dash)
    End Sub

    Private Sub frmCandleStickChart_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Detaching from the market stops its events from reaching this closed form.
        m_btmercato = Nothing

    End Sub
End Class
